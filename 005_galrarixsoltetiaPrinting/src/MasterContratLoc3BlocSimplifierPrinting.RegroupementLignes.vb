' Regroups the lines of the complement block of a three-block rental contract before printing.
' RegroupeLignesBlocComplement sorts the incoming LigneGrille items into one bucket per
' BlocItemType and passes each bucket through its own Overridable Regroupe function. It then hands
' every bucket, in a fixed argument order, to ReconstruitLignes. Some Regroupe functions return
' their input lines unchanged in a new list. Others collapse a whole bucket into one summary line
' whose ValeurCol12 holds the total. Manual, insurance, deposit and Ahrres lines are also appended
' to the shared m_LstLigneGrilleForBdd list during sorting.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO
Imports galrarix.soltetia.Printing.PageEventReportArgs
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WinForms
Imports System.Windows.Forms

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

#Region "Methods"

    ''' <summary>
    ''' Entry point for the complement block: sort into buckets, regroup each bucket, then rebuild
    ''' one ordered list through ReconstruitLignes, so the printed order comes from
    ''' ReconstruitLignes and not from the input order.
    ''' </summary>
    Protected Function RegroupeLignesBlocComplement(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        ' Default result: a Nothing or empty input returns this empty list, and ReconstruitLignes
        ' is never called.
        Dim lstLgRetour As New List(Of LigneGrille)

        ' Only inside this guard are lines appended to m_LstLigneGrilleForBdd, so an empty input
        ' leaves that shared list exactly as it was.
        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            ' One bucket per BlocItemType handled below; each bucket keeps its lines in input
            ' order because lines are appended as the loop meets them.
            Dim lstLgFiltreItemReductionLoc As New List(Of LigneGrille)
            Dim lstLgFiltreItemReductionLivr As New List(Of LigneGrille)
            Dim lstLgFiltreLigneSaisieManuelle As New List(Of LigneGrille)
            Dim lstLgFiltreLigneAssurance As New List(Of LigneGrille)
            Dim lstLgFiltreItemTva As New List(Of LigneGrille)
            Dim lstLgFiltreItemAcompte As New List(Of LigneGrille)
            Dim lstLgFiltreItemAhrres As New List(Of LigneGrille)
            Dim lstLgFiltreItemFraisCarburant As New List(Of LigneGrille)
            Dim lstLgFiltreItemFraisMiseEnRoute As New List(Of LigneGrille)
            Dim lstLgFiltreItemFraisNettoyage As New List(Of LigneGrille)
            Dim lstLgFiltreItemFraisReparations As New List(Of LigneGrille)
            Dim lstLgFiltreItemFraisDivers As New List(Of LigneGrille)
            Dim lstLgFiltreItemHonoraireAgence As New List(Of LigneGrille)
            Dim lstLgFiltreItemNettoyageFinSejour As New List(Of LigneGrille)
            Dim lstLgFiltreItemFournitureDrap As New List(Of LigneGrille)
            Dim lstLgFiltreItemFournitureLinge As New List(Of LigneGrille)
            Dim lstLgFiltreItemFournitureVaisselle As New List(Of LigneGrille)
            Dim lstLgFiltreItemFournitureOrdi As New List(Of LigneGrille)
            Dim lstLgFiltreItemFemmeMenage As New List(Of LigneGrille)
            Dim lstLgFiltreItemInternet As New List(Of LigneGrille)
            Dim lstLgFiltreItemWifi As New List(Of LigneGrille)
            Dim lstLgFiltreItemElec As New List(Of LigneGrille)
            Dim lstLgFiltreItemChauffage As New List(Of LigneGrille)
            Dim lstLgFiltreItemEau As New List(Of LigneGrille)
            Dim lstLgFiltreItemGaz As New List(Of LigneGrille)
            Dim lstLgFiltreItemTaxeSejour As New List(Of LigneGrille)
            Dim lstLgFiltreItemAnimaux As New List(Of LigneGrille)
            Dim lstLgFiltreItemAdulteSupplementaire As New List(Of LigneGrille)
            Dim lstLgFiltreItemEnfantSupplementaire As New List(Of LigneGrille)
            Dim lstLgFiltreItemVehicule As New List(Of LigneGrille)
            Dim lstLgFiltreItemLoisir As New List(Of LigneGrille)
            Dim lstLgFiltreItemTel As New List(Of LigneGrille)

            ' A line whose TypeLigneGrille matches none of the cases is put in no bucket, so it is
            ' absent from the returned list and from m_LstLigneGrilleForBdd.
            For Each oLigneGrille As LigneGrille In _lstLg
                Select Case oLigneGrille.TypeLigneGrille
                    'Bloc3 : Filtre des lignes
                    Case BlocItemType.LigneSaisieManuelle
                        ' Manual lines are both regrouped for printing and recorded for the
                        ' database list; this method only appends to m_LstLigneGrilleForBdd and
                        ' never clears it, so calling it twice with the same lines records them
                        ' twice.
                        lstLgFiltreLigneSaisieManuelle.Add(oLigneGrille)
                        m_LstLigneGrilleForBdd.Add(oLigneGrille)
                    Case BlocItemType.LigneAssurance
                        ' Insurance lines go to m_LstLigneGrilleForBdd individually here, before
                        ' RegroupeLigneAssurance folds them into a single printed line, so the
                        ' stored detail and the printed total come from the same lines.
                        lstLgFiltreLigneAssurance.Add(oLigneGrille)
                        m_LstLigneGrilleForBdd.Add(oLigneGrille)
                    Case BlocItemType.LigneTva
                        ' TVA lines and both reduction types are kept for printing only and are
                        ' never added to m_LstLigneGrilleForBdd.
                        lstLgFiltreItemTva.Add(oLigneGrille)
                    Case BlocItemType.ReductionLivr
                        lstLgFiltreItemReductionLivr.Add(oLigneGrille)
                    Case BlocItemType.ReductionLoc
                        lstLgFiltreItemReductionLoc.Add(oLigneGrille)
                    Case BlocItemType.Acompte
                        ' Deposit and Ahrres lines follow the same double path as manual lines: a
                        ' print bucket plus the database list.
                        lstLgFiltreItemAcompte.Add(oLigneGrille)
                        m_LstLigneGrilleForBdd.Add(oLigneGrille)
                    Case BlocItemType.Ahrres
                        lstLgFiltreItemAhrres.Add(oLigneGrille)
                        m_LstLigneGrilleForBdd.Add(oLigneGrille)
                        'Bloc3 : Filtre des lignes
                    Case BlocItemType.FraisCarburant
                        ' Every fee and supply type from here to the end of the Select only fills
                        ' its print bucket; none of them reaches m_LstLigneGrilleForBdd.
                        lstLgFiltreItemFraisCarburant.Add(oLigneGrille)
                    Case BlocItemType.FraisMiseEnRoute
                        lstLgFiltreItemFraisMiseEnRoute.Add(oLigneGrille)
                    Case BlocItemType.NettoyageRestitution
                        lstLgFiltreItemFraisNettoyage.Add(oLigneGrille)
                    Case BlocItemType.FraisReparation
                        lstLgFiltreItemFraisReparations.Add(oLigneGrille)
                    Case BlocItemType.FraisDivers
                        lstLgFiltreItemFraisDivers.Add(oLigneGrille)
                    Case BlocItemType.HonoraireAgence
                        lstLgFiltreItemHonoraireAgence.Add(oLigneGrille)
                    Case BlocItemType.NettoyageFinSejour
                        lstLgFiltreItemNettoyageFinSejour.Add(oLigneGrille)
                    Case BlocItemType.FournitureDrap
                        lstLgFiltreItemFournitureDrap.Add(oLigneGrille)
                    Case BlocItemType.FournitureLinge
                        lstLgFiltreItemFournitureLinge.Add(oLigneGrille)
                    Case BlocItemType.FournitureVaisselle
                        lstLgFiltreItemFournitureVaisselle.Add(oLigneGrille)
                    Case BlocItemType.FournitureOrdi
                        lstLgFiltreItemFournitureOrdi.Add(oLigneGrille)
                    Case BlocItemType.FemmeMenage
                        lstLgFiltreItemFemmeMenage.Add(oLigneGrille)
                    Case BlocItemType.Internet
                        lstLgFiltreItemInternet.Add(oLigneGrille)
                    Case BlocItemType.Wifi
                        lstLgFiltreItemWifi.Add(oLigneGrille)
                    Case BlocItemType.Elec
                        lstLgFiltreItemElec.Add(oLigneGrille)
                    Case BlocItemType.Chauffage
                        lstLgFiltreItemChauffage.Add(oLigneGrille)
                    Case BlocItemType.Eau
                        lstLgFiltreItemEau.Add(oLigneGrille)
                    Case BlocItemType.Gaz
                        lstLgFiltreItemGaz.Add(oLigneGrille)
                    Case BlocItemType.TaxeSejour
                        lstLgFiltreItemTaxeSejour.Add(oLigneGrille)
                    Case BlocItemType.Animaux
                        lstLgFiltreItemAnimaux.Add(oLigneGrille)
                    Case BlocItemType.AdulteSupplementaire
                        lstLgFiltreItemAdulteSupplementaire.Add(oLigneGrille)
                    Case BlocItemType.EnfantSupplementaine
                        lstLgFiltreItemEnfantSupplementaire.Add(oLigneGrille)
                    Case BlocItemType.Vehicule
                        lstLgFiltreItemVehicule.Add(oLigneGrille)
                    Case BlocItemType.Loisir
                        lstLgFiltreItemLoisir.Add(oLigneGrille)
                    Case BlocItemType.Tel
                        lstLgFiltreItemTel.Add(oLigneGrille)

                End Select
            Next

            'Bloc 3 : Regroupe les lignes par filtre
            lstLgFiltreLigneSaisieManuelle = RegroupeLigneSaisieManuelle(lstLgFiltreLigneSaisieManuelle)
            ' Each bucket is replaced by what its Overridable Regroupe function returns, so a
            ' subclass can change how one category prints without touching the sorting loop. For
            ' insurance the result holds at most one summed line.
            lstLgFiltreLigneAssurance = RegroupeLigneAssurance(lstLgFiltreLigneAssurance)
            ' TVA lines pass through unchanged.
            lstLgFiltreItemTva = RegroupeLigneTva(lstLgFiltreItemTva)
            ' Both reduction buckets collapse to one summary line each, totalling ValeurCol12 with
            ' its sign as stored.
            lstLgFiltreItemReductionLivr = RegroupeLigneRedcutionLivr(lstLgFiltreItemReductionLivr)
            lstLgFiltreItemReductionLoc = RegroupeLigneRedcutionLoc(lstLgFiltreItemReductionLoc)
            lstLgFiltreItemAcompte = RegroupeLigneAcompte(lstLgFiltreItemAcompte)
            lstLgFiltreItemAhrres = RegroupeLigneAhrres(lstLgFiltreItemAhrres)
            ' Each fee bucket shown below collapses to one labelled total; an empty bucket comes
            ' back empty, so that category prints nothing.
            lstLgFiltreItemFraisCarburant = RegroupeLigneFraisCarburant(lstLgFiltreItemFraisCarburant)
            lstLgFiltreItemFraisMiseEnRoute = RegroupeLigneFraisMiseEnRoute(lstLgFiltreItemFraisMiseEnRoute)
            lstLgFiltreItemFraisNettoyage = RegroupeLigneFraisNettoyage(lstLgFiltreItemFraisNettoyage)
            lstLgFiltreItemFraisReparations = RegroupeLigneFraisReparation(lstLgFiltreItemFraisReparations)
            lstLgFiltreItemFraisDivers = RegroupeLigneFraisDivers(lstLgFiltreItemFraisDivers)
            lstLgFiltreItemHonoraireAgence = RegroupeLigneHonoraireAgence(lstLgFiltreItemHonoraireAgence)
            lstLgFiltreItemNettoyageFinSejour = RegroupeLigneNettoyageFinSejour(lstLgFiltreItemNettoyageFinSejour)
            lstLgFiltreItemFournitureDrap = RegroupeLigneFournitureDrap(lstLgFiltreItemFournitureDrap)
            lstLgFiltreItemFournitureLinge = RegroupeLigneFournitureLinge(lstLgFiltreItemFournitureLinge)
            lstLgFiltreItemFournitureVaisselle = RegroupeLigneFournitureVaisselle(lstLgFiltreItemFournitureVaisselle)
            lstLgFiltreItemFournitureOrdi = RegroupeLigneFournitureOrdi(lstLgFiltreItemFournitureOrdi)
            lstLgFiltreItemFemmeMenage = RegroupeLigneFemmeMenage(lstLgFiltreItemFemmeMenage)
            lstLgFiltreItemInternet = RegroupeLigneInternet(lstLgFiltreItemInternet)
            lstLgFiltreItemWifi = RegroupeLigneWifi(lstLgFiltreItemWifi)
            lstLgFiltreItemElec = RegroupeLigneElec(lstLgFiltreItemElec)
            lstLgFiltreItemChauffage = RegroupeLigneChauffage(lstLgFiltreItemChauffage)
            lstLgFiltreItemEau = RegroupeLigneEau(lstLgFiltreItemEau)
            lstLgFiltreItemGaz = RegroupeLigneGaz(lstLgFiltreItemGaz)
            lstLgFiltreItemTaxeSejour = RegroupeLigneTaxeSejour(lstLgFiltreItemTaxeSejour)
            lstLgFiltreItemAdulteSupplementaire = RegroupeLigneAdulteSupplementaire(lstLgFiltreItemAdulteSupplementaire)
            lstLgFiltreItemEnfantSupplementaire = RegroupeLigneEnfantSupplementaire(lstLgFiltreItemEnfantSupplementaire)
            ' The buckets are regrouped independently of one another, so the order of these calls
            ' does not affect any result; only the argument order passed to ReconstruitLignes
            ' matters.
            lstLgFiltreItemAnimaux = RegroupeLigneAnimaux(lstLgFiltreItemAnimaux)
            lstLgFiltreItemVehicule = RegroupeLigneVehicule(lstLgFiltreItemVehicule)
            lstLgFiltreItemLoisir = RegroupeLigneLoisir(lstLgFiltreItemLoisir)
            lstLgFiltreItemTel = RegroupeLigneTel(lstLgFiltreItemTel)

            ' Arguments are matched by position, so they must stay in ReconstruitLignes's
            ' parameter order. The first five positions get Nothing, so this block supplies no
            ' lists there, and swapping two buckets here would place those lines in the wrong
            ' slot.
            lstLgRetour = ReconstruitLignes(Nothing, Nothing, Nothing, Nothing, Nothing, lstLgFiltreLigneSaisieManuelle, lstLgFiltreLigneAssurance, lstLgFiltreItemTva, lstLgFiltreItemReductionLivr,
                                              lstLgFiltreItemReductionLoc, lstLgFiltreItemAcompte, lstLgFiltreItemAhrres, lstLgFiltreItemFraisCarburant,
                                              lstLgFiltreItemFraisMiseEnRoute, lstLgFiltreItemFraisNettoyage, lstLgFiltreItemFraisReparations,
                                              lstLgFiltreItemFraisDivers, lstLgFiltreItemHonoraireAgence, lstLgFiltreItemNettoyageFinSejour,
                                              lstLgFiltreItemFournitureDrap, lstLgFiltreItemFournitureLinge, lstLgFiltreItemFournitureVaisselle,
                                              lstLgFiltreItemFournitureOrdi, lstLgFiltreItemFemmeMenage, lstLgFiltreItemInternet,
                                              lstLgFiltreItemWifi, lstLgFiltreItemElec, lstLgFiltreItemChauffage,
                                              lstLgFiltreItemEau, lstLgFiltreItemGaz, lstLgFiltreItemTaxeSejour,
                                              lstLgFiltreItemAdulteSupplementaire, lstLgFiltreItemEnfantSupplementaire, lstLgFiltreItemAnimaux,
                                              lstLgFiltreItemVehicule, lstLgFiltreItemLoisir, lstLgFiltreItemTel)
        End If

        ' Either the empty default or whatever ReconstruitLignes built from the regrouped buckets.
        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Returns a new list holding the same LigneGrille objects in the same order; Overridable so a
    ''' subclass can group these lines differently. Nothing or an empty input gives an empty list,
    ''' never Nothing.
    ''' </summary>
    Protected Overridable Function RegroupeLigneItemLouer(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Same pass-through as RegroupeLigneItemLouer: new list, same objects, same order, empty list
    ''' for Nothing.
    ''' </summary>
    Protected Overridable Function RegroupeLigneItemALivrer(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Pass-through: the returned list is new, but its items are the caller's objects, so changing
    ''' one changes the original line.
    ''' </summary>
    Protected Overridable Function RegroupeTitreLoc(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Pass-through with the same contract: empty list for Nothing or empty input.
    ''' </summary>
    Protected Overridable Function RegroupeTitreLivr(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Pass-through with the same contract as the title methods above.
    ''' </summary>
    Protected Overridable Function RegroupeTitreComplement(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Manual lines are printed one by one, never summed, so each keeps its own label and amount.
    ''' </summary>
    Protected Overridable Function RegroupeLigneSaisieManuelle(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Collapses all insurance lines into one line labelled "Assurance location", whose ValeurCol12
    ''' is the sum of the lines' ValeurCol12 and whose ValeurCol9 comes from the first line. Columns
    ''' other than ValeurCol1, ValeurCol9 and ValeurCol12 keep whatever a new LigneGrille holds.
    ''' </summary>
    Protected Overridable Function RegroupeLigneAssurance(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        ' The summary line is built even for an empty input, but it is added to the result only
        ' when at least one line exists, so an empty input returns an empty list.
        Dim oLigneGrilleTotalLigneAssurance As New LigneGrille
        Dim oLigneAssurance As LigneGrille
        Dim dclAssurance As Decimal = 1
        Dim dclAssuranceTotal As Decimal = 0
        Dim nbLigneAssuranceRegroupee As Integer = 1

        ' The label is set before the emptiness check; it has no effect unless the line is added
        ' below.
        oLigneGrilleTotalLigneAssurance.ValeurCol1 = "Assurance location"

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            For Each oLigneAssurance In _lstLg
                'RG_P_Ass_002 Affichage de la commission de l'agence pour la premiere ligne assurance visible
                If nbLigneAssuranceRegroupee = 1 Then
                    oLigneGrilleTotalLigneAssurance.ValeurCol9 = oLigneAssurance.ValeurCol9
                End If
                ' CDec converts with the current culture; a ValeurCol12 it cannot read as a number
                ' raises an exception and stops the whole regrouping.
                dclAssuranceTotal += CDec(oLigneAssurance.ValeurCol12)
                ' Counts the lines seen so far; it is read only to detect the first line.
                nbLigneAssuranceRegroupee += 1
            Next

            ' The total is written back as text with two decimals, for example 12.5 + 7.25 + 30 =
            ' 49.75 gives "49.75", and 10 alone gives "10.00". The separator follows the current
            ' culture, the same culture CDec reads with.
            oLigneGrilleTotalLigneAssurance.ValeurCol12 = String.Format("{0:0.00}", dclAssuranceTotal)

            ' Exactly one line is returned whatever the input count, so the printed grid never
            ' shows individual insurance lines.
            lstLgRetour.Add(oLigneGrilleTotalLigneAssurance)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' TVA lines are printed as they come, one line per input line, in input order.
    ''' </summary>
    Protected Overridable Function RegroupeLigneTva(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Collapses all delivery reduction lines into one line labelled "Reduction sur livraison" with
    ''' the summed ValeurCol12; an empty input returns an empty list.
    ''' </summary>
    Protected Overridable Function RegroupeLigneRedcutionLivr(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalReductionLivraison As New LigneGrille
        Dim oLigneRedcutionLivr As LigneGrille
        Dim dclReductionLivr As Decimal = 1
        Dim dclReductionLivrTotal As Decimal = 0
        Dim nbLigneReductionLivrRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            ' The counter is still 1 here, so the label is set whenever the bucket has lines.
            If nbLigneReductionLivrRegroupee = 1 Then
                oLigneGrilleTotalReductionLivraison.ValeurCol1 = "Reduction sur livraison"
            End If

            For Each oLigneRedcutionLivr In _lstLg
                ' Amounts are added with their stored sign: lines of -5.00 and -2.50 give -7.50,
                ' printed as "-7.50".
                dclReductionLivrTotal += CDec(oLigneRedcutionLivr.ValeurCol12)
            Next

            ' Formatted to two decimals with the current culture, like every summary in this file.
            oLigneGrilleTotalReductionLivraison.ValeurCol12 = String.Format("{0:0.00}", dclReductionLivrTotal)

            ' The detail lines are not returned, only this one total.
            lstLgRetour.Add(oLigneGrilleTotalReductionLivraison)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Same scheme as the delivery reduction, labelled "Reduction sur location": one summed line
    ''' for a non-empty bucket, none for an empty one.
    ''' </summary>
    Protected Overridable Function RegroupeLigneRedcutionLoc(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalReductionLoc As New LigneGrille
        Dim oLigneRedcutionLoc As LigneGrille
        Dim dclReductionLoc As Decimal = 1
        Dim dclReductionLocTotal As Decimal = 0
        Dim nbLigneReductionLocRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneReductionLocRegroupee = 1 Then
                oLigneGrilleTotalReductionLoc.ValeurCol1 = "Reduction sur location"
            End If

            For Each oLigneRedcutionLoc In _lstLg
                ' Each ValeurCol12 goes through CDec, so a single unreadable amount makes the
                ' whole call fail rather than being skipped.
                dclReductionLocTotal += CDec(oLigneRedcutionLoc.ValeurCol12)
            Next

            ' For example, -10 and -4.5 give "-14.50".
            oLigneGrilleTotalReductionLoc.ValeurCol12 = String.Format("{0:0.00}", dclReductionLocTotal)

            lstLgRetour.Add(oLigneGrilleTotalReductionLoc)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Deposit lines print individually; they were already recorded in m_LstLigneGrilleForBdd
    ''' during sorting, whatever this function returns.
    ''' </summary>
    Protected Overridable Function RegroupeLigneAcompte(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Ahrres lines print individually and, like deposits, were already recorded for the database
    ''' list before this call.
    ''' </summary>
    Protected Overridable Function RegroupeLigneAhrres(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)
        Dim lstLgRetour As New List(Of LigneGrille)

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then
            For Each oLigneGrille As LigneGrille In _lstLg
                lstLgRetour.Add(oLigneGrille)
            Next
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Collapses fuel fee lines into one "Frais de carburant" line whose ValeurCol12 is their
    ''' summed amount.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFraisCarburant(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalFraisCarburant As New LigneGrille
        Dim oLigneFraisCarburant As LigneGrille
        Dim dclFraisCarburant As Decimal = 1
        Dim dclFraisCarburantTotal As Decimal = 0
        Dim nbLigneFraisCarburantRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneFraisCarburantRegroupee = 1 Then
                oLigneGrilleTotalFraisCarburant.ValeurCol1 = "Frais de carburant"
            End If

            For Each oLigneFraisCarburant In _lstLg
                ' For example, 15.20 and 4.80 add up to 20.00 and are printed as "20.00".
                dclFraisCarburantTotal += CDec(oLigneFraisCarburant.ValeurCol12)
            Next

            oLigneGrilleTotalFraisCarburant.ValeurCol12 = String.Format("{0:0.00}", dclFraisCarburantTotal)

            lstLgRetour.Add(oLigneGrilleTotalFraisCarburant)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Same single-total scheme for start-up fees, labelled "Frais de mise en route".
    ''' </summary>
    Protected Overridable Function RegroupeLigneFraisMiseEnRoute(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalFraisMiseEnRoute As New LigneGrille
        Dim oLigneFraisMiseEnRoute As LigneGrille
        Dim dclFraisMiseEnRoute As Decimal = 1
        Dim dclFraisMiseEnRouteTotal As Decimal = 0
        Dim nbLigneFraisMiseEnRouteRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneFraisMiseEnRouteRegroupee = 1 Then
                oLigneGrilleTotalFraisMiseEnRoute.ValeurCol1 = "Frais de mise en route"
            End If

            For Each oLigneFraisMiseEnRoute In _lstLg
                ' A single input line still goes through the sum, so an amount of 8 comes back as
                ' "8.00".
                dclFraisMiseEnRouteTotal += CDec(oLigneFraisMiseEnRoute.ValeurCol12)
            Next

            oLigneGrilleTotalFraisMiseEnRoute.ValeurCol12 = String.Format("{0:0.00}", dclFraisMiseEnRouteTotal)

            lstLgRetour.Add(oLigneGrilleTotalFraisMiseEnRoute)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Return cleaning lines (BlocItemType.NettoyageRestitution) are summed into one "Frais de
    ''' nettoyage" line.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFraisNettoyage(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalFraisNettoyage As New LigneGrille
        Dim oLigneFraisNettoyage As LigneGrille
        Dim dclFraisNettoyage As Decimal = 1
        Dim dclFraisNettoyageTotal As Decimal = 0
        Dim nbLigneFraisNettoyageRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneFraisNettoyageRegroupee = 1 Then
                oLigneGrilleTotalFraisNettoyage.ValeurCol1 = "Frais de nettoyage"
            End If

            For Each oLigneFraisNettoyage In _lstLg
                ' For example, 25 and 25 give "50.00"; the two original lines are not returned.
                dclFraisNettoyageTotal += CDec(oLigneFraisNettoyage.ValeurCol12)
            Next

            oLigneGrilleTotalFraisNettoyage.ValeurCol12 = String.Format("{0:0.00}", dclFraisNettoyageTotal)

            lstLgRetour.Add(oLigneGrilleTotalFraisNettoyage)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Repair fee lines are summed into one "Frais de réparation" line.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFraisReparation(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalFraisReparation As New LigneGrille
        Dim oLigneFraisReparation As LigneGrille
        Dim dclFraisReparation As Decimal = 1
        Dim dclFraisReparationTotal As Decimal = 0
        Dim nbLigneFraisReparationRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneFraisReparationRegroupee = 1 Then
                oLigneGrilleTotalFraisReparation.ValeurCol1 = "Frais de réparation"
            End If

            For Each oLigneFraisReparation In _lstLg
                ' For example, 120.5 and 79.5 give "200.00".
                dclFraisReparationTotal += CDec(oLigneFraisReparation.ValeurCol12)
            Next

            oLigneGrilleTotalFraisReparation.ValeurCol12 = String.Format("{0:0.00}", dclFraisReparationTotal)

            lstLgRetour.Add(oLigneGrilleTotalFraisReparation)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Miscellaneous fee lines are summed into one "Frais divers" line; an empty bucket returns an
    ''' empty list, so no zero line is printed.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFraisDivers(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalFraisDivers As New LigneGrille
        Dim oLigneFraisDivers As LigneGrille
        Dim dclFraisDivers As Decimal = 1
        Dim dclFraisDiversTotal As Decimal = 0
        Dim nbLigneFraisDiversRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneFraisDiversRegroupee = 1 Then
                oLigneGrilleTotalFraisDivers.ValeurCol1 = "Frais divers"
            End If

            For Each oLigneFraisDivers In _lstLg
                ' Amounts of 3.333 and 1.1 add to 4.433, shown as "4.43" because the format keeps
                ' two decimals.
                dclFraisDiversTotal += CDec(oLigneFraisDivers.ValeurCol12)
            Next

            oLigneGrilleTotalFraisDivers.ValeurCol12 = String.Format("{0:0.00}", dclFraisDiversTotal)

            lstLgRetour.Add(oLigneGrilleTotalFraisDivers)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Agency fee lines are summed into one "Honoraire agence" line carrying only the label and the
    ''' total.
    ''' </summary>
    Protected Overridable Function RegroupeLigneHonoraireAgence(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalHonoraireAgence As New LigneGrille
        Dim oLigneHonoraireAgence As LigneGrille
        Dim dclHonoraireAgence As Decimal = 1
        Dim dclHonoraireAgenceTotal As Decimal = 0
        Dim nbLigneHonoraireAgenceRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneHonoraireAgenceRegroupee = 1 Then
                oLigneGrilleTotalHonoraireAgence.ValeurCol1 = "Honoraire agence"
            End If

            For Each oLigneHonoraireAgence In _lstLg
                ' For example, 50 and 25.5 give "75.50".
                dclHonoraireAgenceTotal += CDec(oLigneHonoraireAgence.ValeurCol12)
            Next

            oLigneGrilleTotalHonoraireAgence.ValeurCol12 = String.Format("{0:0.00}", dclHonoraireAgenceTotal)

            lstLgRetour.Add(oLigneGrilleTotalHonoraireAgence)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' End-of-stay cleaning lines are summed into one "Nettoyage fin séjour" line.
    ''' </summary>
    Protected Overridable Function RegroupeLigneNettoyageFinSejour(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalNettoyageFinSejour As New LigneGrille
        Dim oLigneNettoyageFinSejour As LigneGrille
        Dim dclNettoyageFinSejour As Decimal = 1
        Dim dclNettoyageFinSejourTotal As Decimal = 0
        Dim nbLigneNettoyageFinSejourRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneNettoyageFinSejourRegroupee = 1 Then
                oLigneGrilleTotalNettoyageFinSejour.ValeurCol1 = "Nettoyage fin séjour"
            End If

            For Each oLigneNettoyageFinSejour In _lstLg
                ' For example, 40 and 15 give "55.00".
                dclNettoyageFinSejourTotal += CDec(oLigneNettoyageFinSejour.ValeurCol12)
            Next

            oLigneGrilleTotalNettoyageFinSejour.ValeurCol12 = String.Format("{0:0.00}", dclNettoyageFinSejourTotal)

            lstLgRetour.Add(oLigneGrilleTotalNettoyageFinSejour)
        End If

        Return lstLgRetour
    End Function


    ''' <summary>
    ''' Sheet supply lines are summed into one "Fourniture draps" line; the per-line detail is
    ''' dropped.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFournitureDrap(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalFournitureDrap As New LigneGrille
        Dim oLigneFournitureDrap As LigneGrille
        Dim dclFournitureDrap As Decimal = 1
        Dim dclFournitureDrapTotal As Decimal = 0
        Dim nbLigneFournitureDrapRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneFournitureDrapRegroupee = 1 Then
                oLigneGrilleTotalFournitureDrap.ValeurCol1 = "Fourniture draps"
            End If

            For Each oLigneFournitureDrap In _lstLg
                ' For example, 12 for each of three lines gives "36.00".
                dclFournitureDrapTotal += CDec(oLigneFournitureDrap.ValeurCol12)
            Next

            oLigneGrilleTotalFournitureDrap.ValeurCol12 = String.Format("{0:0.00}", dclFournitureDrapTotal)

            lstLgRetour.Add(oLigneGrilleTotalFournitureDrap)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Linen supply lines are summed into one "Fourniture linge" line.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFournitureLinge(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalFournitureLinge As New LigneGrille
        Dim oLigneFournitureLinge As LigneGrille
        Dim dclFournitureLinge As Decimal = 1
        Dim dclFournitureLingeTotal As Decimal = 0
        Dim nbLigneFournitureLingeRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneFournitureLingeRegroupee = 1 Then
                oLigneGrilleTotalFournitureLinge.ValeurCol1 = "Fourniture linge"
            End If

            For Each oLigneFournitureLinge In _lstLg
                ' For example, 9.99 and 0.01 give "10.00".
                dclFournitureLingeTotal += CDec(oLigneFournitureLinge.ValeurCol12)
            Next

            oLigneGrilleTotalFournitureLinge.ValeurCol12 = String.Format("{0:0.00}", dclFournitureLingeTotal)

            lstLgRetour.Add(oLigneGrilleTotalFournitureLinge)
        End If

        Return lstLgRetour
    End Function

    ''' <summary>
    ''' Tableware supply lines are summed into one "Fourniture vaisselle" line, the last summarising
    ''' method in this file.
    ''' </summary>
    Protected Overridable Function RegroupeLigneFournitureVaisselle(_lstLg As List(Of LigneGrille)) As List(Of LigneGrille)

        Dim lstLgRetour As New List(Of LigneGrille)
        Dim oLigneGrilleTotalFournitureVaisselle As New LigneGrille
        Dim oLigneFournitureVaisselle As LigneGrille
        Dim dclFournitureVaisselle As Decimal = 1
        Dim dclFournitureVaisselleTotal As Decimal = 0
        Dim nbLigneFournitureVaisselleRegroupee As Integer = 1

        If _lstLg IsNot Nothing AndAlso _lstLg.Count > 0 Then

            If nbLigneFournitureVaisselleRegroupee = 1 Then
                oLigneGrilleTotalFournitureVaisselle.ValeurCol1 = "Fourniture vaisselle"
            End If

            For Each oLigneFournitureVaisselle In _lstLg
                ' For example, 18 and 7.5 give "25.50"; an empty bucket returns an empty list.
                dclFournitureVaisselleTotal += CDec(oLigneFournitureVaisselle.ValeurCol12)
            Next

            oLigneGrilleTotalFournitureVaisselle.ValeurCol12 = String.Format("{0:0.00}", dclFournitureVaisselleTotal)

            lstLgRetour.Add(oLigneGrilleTotalFournitureVaisselle)
        End If

        Return lstLgRetour
    End Function

#End Region

End Class
