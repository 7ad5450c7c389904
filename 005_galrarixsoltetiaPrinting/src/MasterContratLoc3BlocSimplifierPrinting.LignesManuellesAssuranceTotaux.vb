Imports galrarix.soltetia.CoreStd
Imports PdfSharp
Imports Microsoft.Reporting.WinForms
Imports galrarix.soltetia.ServiceStd

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract


    ''' <summary>
    ''' Builds the extra-children line. The quantity is person-days, so 2 children over
    ''' m_NbJourLocationForTarificationBienImmo = 3 days gives qty 6, and a TarifEnfantSupp of 10
    ''' gives a line total of 60. The line is added to m_LstLigneGrilleForBdd and also returned, so
    ''' the caller can display it and the same instance is kept for persistence.
    ''' </summary>
    Protected Function CreateLigneEnfantSupp(_tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligne As New LigneGrille

        ' The day count comes from the class field, so it must already be set for the current
        ' contract before this is called; if it is zero, qty and the total are zero.
        Dim qty As Decimal = _t.NombreEnfantSupp * m_NbJourLocationForTarificationBienImmo
        ligne.ValeurCol1 = "Enfants Supplémentaires (" & _t.NombreEnfantSupp & ")"
        ligne.ValeurCol10 = String.Format("{0:0.00}", qty) 'Qty
        ligne.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifEnfantSupp)
        ligne.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifEnfantSupp * qty)
        ligne.TotalLigne = _tarifBase.TarifEnfantSupp * qty
        ligne.TypeLigneGrille = BlocItemType.EnfantSupplementaine
        ' Libelle spells out both factors of the quantity (persons x days), while ValeurCol1 shows
        ' only the person count.
        ligne.Libelle = "Enfants Supplémentaires (" & _t.NombreEnfantSupp & " pers. x " & m_NbJourLocationForTarificationBienImmo & " jrs)"
        ligne.MontantUnitaire = _tarifBase.TarifEnfantSupp
        ligne.Duree = qty  'uniquement pour affichage libelle dans LigneCorpsFacture (format multilocation)
        ' The quantity and base amount are stored separately from the display columns, so the
        ' persisted line can rebuild qty x unit without parsing the formatted strings.
        ligne.QtyForLigneContrat = qty
        ligne.MontantBaseForLigneContrat = _tarifBase.TarifEnfantSupp
        ligne.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        ligne.PourcentageReduction = 0
        ligne.IdItem = _tmpItem.IdItem
        ligne.IdEvt = _contrat.Location.IdEvenement
        ligne.IdFactEntete = 0
        ligne.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(ligne)

        Return ligne
    End Function
    ''' <summary>
    ''' Vehicle surcharge: a flat amount with quantity fixed at 1, so the line total equals
    ''' MontantVehicule. IdItem is 0 because the line is tied to the contract rather than to a
    ''' rented item.
    ''' </summary>
    Protected Function CreateLigneVehicule(_contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligne As New LigneGrille

        Dim qty As Decimal = 1
        ' The trailing space in this label is also carried into Libelle, because Libelle is copied
        ' from ValeurCol1.
        ligne.ValeurCol1 = "Supplément véhicules "
        ligne.ValeurCol10 = String.Format("{0:0.00}", qty) 'Qty
        ligne.ValeurCol11 = String.Format("{0:0.00}", _t.MontantVehicule)
        ligne.ValeurCol12 = String.Format("{0:0.00}", _t.MontantVehicule * qty)
        ligne.TotalLigne = _t.MontantVehicule * qty
        ligne.TypeLigneGrille = BlocItemType.Vehicule
        ligne.Libelle = ligne.ValeurCol1
        ligne.MontantUnitaire = _t.MontantVehicule
        ligne.Duree = qty   'uniquement pour affichage libelle dans LigneCorpsFacture (format multilocation)
        ligne.QtyForLigneContrat = qty
        ligne.MontantBaseForLigneContrat = _t.MontantVehicule
        ligne.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        ligne.PourcentageReduction = 0
        ligne.IdItem = 0
        ligne.IdEvt = _contrat.Location.IdEvenement
        ligne.IdFactEntete = 0
        ligne.IdMasterEvt = _contrat.Location.IdMasterLocation
        Me.m_LstLigneGrilleForBdd.Add(ligne)

        Return ligne
    End Function
    ''' <summary>
    ''' Leisure surcharge, built the same way as the vehicle line: qty 1, so the total equals
    ''' MontantLoisir, with no item link.
    ''' </summary>
    Protected Function CreateLigneLoisirSupp(_contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligne As New LigneGrille

        Dim qty As Decimal = 1
        ligne.ValeurCol1 = "Supplément Loisirs "
        ligne.ValeurCol10 = String.Format("{0:0.00}", qty) 'Qty
        ligne.ValeurCol11 = String.Format("{0:0.00}", _t.MontantLoisir)
        ligne.ValeurCol12 = String.Format("{0:0.00}", _t.MontantLoisir * qty)
        ligne.TotalLigne = _t.MontantLoisir * qty
        ligne.TypeLigneGrille = BlocItemType.Loisir
        ligne.Libelle = ligne.ValeurCol1
        ligne.MontantUnitaire = _t.MontantLoisir
        ligne.Duree = qty   'uniquement pour affichage libelle dans LigneCorpsFacture (format multilocation)
        ligne.QtyForLigneContrat = qty
        ligne.MontantBaseForLigneContrat = _t.MontantLoisir
        ligne.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        ligne.PourcentageReduction = 0
        ligne.IdItem = 0
        ligne.IdEvt = _contrat.Location.IdEvenement
        ligne.IdFactEntete = 0
        ligne.IdMasterEvt = _contrat.Location.IdMasterLocation
        Me.m_LstLigneGrilleForBdd.Add(ligne)

        Return ligne
    End Function
    ''' <summary>
    ''' Phone surcharge, built the same way: qty 1, total equals MontantTel, IdItem 0.
    ''' </summary>
    Protected Function CreateLigneTelSupp(_contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligne As New LigneGrille

        Dim qty As Decimal = 1
        ligne.ValeurCol1 = "Supplément téléphones "
        ligne.ValeurCol10 = String.Format("{0:0.00}", qty) 'Qty
        ligne.ValeurCol11 = String.Format("{0:0.00}", _t.MontantTel)
        ligne.ValeurCol12 = String.Format("{0:0.00}", _t.MontantTel * qty)
        ligne.TotalLigne = _t.MontantTel * qty
        ligne.TypeLigneGrille = BlocItemType.Tel
        ligne.Libelle = ligne.ValeurCol1
        ligne.MontantUnitaire = _t.MontantTel
        ligne.Duree = qty   'uniquement pour affichage libelle dans LigneCorpsFacture (format multilocation)
        ligne.QtyForLigneContrat = qty
        ligne.MontantBaseForLigneContrat = _t.MontantTel
        ligne.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        ligne.PourcentageReduction = 0
        ligne.IdItem = 0
        ligne.IdEvt = _contrat.Location.IdEvenement
        ligne.IdFactEntete = 0
        ligne.IdMasterEvt = _contrat.Location.IdMasterLocation
        Me.m_LstLigneGrilleForBdd.Add(ligne)

        Return ligne
    End Function
    ''' <summary>
    ''' Miscellaneous-fees surcharge: qty 1, total equals MontantFraisDivers. The VAT rate is taken
    ''' from the contract's rental tariff, like the other surcharge lines.
    ''' </summary>
    Protected Function CreateLigneFraisDiversImmo(_contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligne As New LigneGrille


        Dim qty As Decimal = 1
        ligne.ValeurCol1 = "Supplément frais divers "
        ligne.ValeurCol10 = String.Format("{0:0.00}", qty) 'Qty
        ligne.ValeurCol11 = String.Format("{0:0.00}", _t.MontantFraisDivers)
        ligne.ValeurCol12 = String.Format("{0:0.00}", _t.MontantFraisDivers * qty)
        ligne.TotalLigne = _t.MontantFraisDivers * qty
        ligne.TypeLigneGrille = BlocItemType.FraisDivers
        ligne.Libelle = ligne.ValeurCol1
        ligne.MontantUnitaire = _t.MontantFraisDivers
        ligne.Duree = qty   'uniquement pour affichage libelle dans LigneCorpsFacture (format multilocation)
        ligne.QtyForLigneContrat = qty
        ligne.MontantBaseForLigneContrat = _t.MontantFraisDivers
        ligne.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        ligne.PourcentageReduction = 0
        ligne.IdItem = 0
        ligne.IdEvt = _contrat.Location.IdEvenement
        ligne.IdFactEntete = 0
        ligne.IdMasterEvt = _contrat.Location.IdMasterLocation
        Me.m_LstLigneGrilleForBdd.Add(ligne)

        Return ligne
    End Function


    ''' <summary>
    ''' Converts each contract's hand-entered complement lines into grid lines and adds their signed
    ''' amounts to both b.TotalGeneral and the contract's ToTalHTBloComplement. Lines go to _lstLg,
    ''' not to m_LstLigneGrilleForBdd. A missing or empty contract list, or a missing or empty
    ''' complement list, simply adds nothing.
    ''' </summary>
    Private Sub ConstruitLignesSaisiesManuellement(ByVal _MasterContrat As MasterContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))

        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            For Each cont In _MasterContrat.lstContratLoc
                If cont.ListLigneComplementFacture IsNot Nothing AndAlso cont.ListLigneComplementFacture.Count > 0 Then
                    For Each Lig In cont.ListLigneComplementFacture
                        ' A LigneGrille is created for every complement line, but it is only
                        ' filled and added when TypeLigne is LigneManuelle; other types are left
                        ' out of the list.
                        Dim ligne As New LigneGrille

                        Select Case Lig.TypeLigne
                            Case EnumTypeLigneComplFacture.LigneManuelle
                                ligne.TypeLigneGrille = BlocItemType.LigneSaisieManuelle 'typeLigneManuelle pour un controlPrintingComplement
                                ligne.ValeurCol1 = Lig.Libelle
                                ' In this layout the quantity sits in column 9 and the unit price
                                ' in column 10, one column to the left of the CreateLigne*
                                ' surcharge lines.
                                ligne.ValeurCol9 = String.Format("{0:0.00}", Lig.Qty)
                                ligne.ValeurCol10 = String.Format("{0:0.00}", Lig.MontantUnitaireHT) 'MontantUnitaire
                                ' A reduction line keeps a positive unit amount in the source, but
                                ' the grid line carries a negative unit price. Its total is
                                ' written with a literal minus sign, e.g. 15 x 2 shows "-30.00",
                                ' and 30 is subtracted from both totals.
                                If Lig.EstReduction Then
                                    ligne.MontantUnitaire = 0 - Lig.MontantUnitaireHT
                                    ligne.ValeurCol12 = String.Format("-{0:0.00}", Lig.MontantUnitaireHT * Lig.Qty)
                                    ' TotalLigne receives formatted text here, so its numeric
                                    ' value comes from converting that string, including the
                                    ' leading minus sign.
                                    ligne.TotalLigne = String.Format("-{0:0.00}", Lig.MontantUnitaireHT * Lig.Qty)
                                    b.TotalGeneral = b.TotalGeneral - (Lig.MontantUnitaireHT * Lig.Qty)
                                    cont.ToTalHTBloComplement = cont.ToTalHTBloComplement - (Lig.MontantUnitaireHT * Lig.Qty)
                                Else
                                    ligne.MontantUnitaire = Lig.MontantUnitaireHT
                                    ligne.ValeurCol12 = String.Format("{0:0.00}", Lig.MontantUnitaireHT * Lig.Qty)
                                    ligne.TotalLigne = String.Format("{0:0.00}", Lig.MontantUnitaireHT * Lig.Qty)
                                    b.TotalGeneral = b.TotalGeneral + (Lig.MontantUnitaireHT * Lig.Qty)
                                    cont.ToTalHTBloComplement = cont.ToTalHTBloComplement + (Lig.MontantUnitaireHT * Lig.Qty)
                                End If
                                ligne.Libelle = ligne.ValeurCol1
                                ligne.Duree = Lig.Qty 'uniquement pour affichage libelle dans LigneCorpsFacture (format multilocation)
                                ' Uses a 20% VAT rate only when the contract has no rental tariff;
                                ' otherwise the tariff's TauxTVA is used.
                                Dim _taux As Decimal = 20
                                If cont.TarificationLoc IsNot Nothing Then
                                    _taux = cont.TarificationLoc.TauxTVA
                                End If
                                ligne.QtyForLigneContrat = Lig.Qty
                                ligne.MontantBaseForLigneContrat = ligne.MontantUnitaire
                                ligne.TauxTvaLigne = _taux
                                ligne.PourcentageReduction = 0
                                ligne.IdItem = 0
                                ligne.IdEvt = cont.Location.IdEvenement
                                ligne.IdFactEntete = 0
                                ligne.IdMasterEvt = cont.Location.IdMasterLocation
                                ' NumLigne links the grid line back to the manual complement line
                                ' it came from.
                                ligne.IdLigneManuelle = Lig.NumLigne
                                _lstLg.Add(ligne)
                        End Select

                    Next
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Adds one discount line per contract for the rental block and one for the delivery block when
    ''' the tariff percentage and the block's HT total are both positive. Each block's HT total is
    ''' lowered in place, e.g. 500 at 10% records a reduction of 50 and leaves TotalHTBlocLoc at
    ''' 450. Because of this, running the sub again would discount the already-reduced total.
    ''' </summary>
    Private Sub ConstruitLignesReductionClient(ByVal _Mastercontrat As MasterContratLocation, _b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            ' Master discount totals are only zeroed here; ConstruitTotalMasterContrat later fills
            ' them by summing each contract's values.
            _MasterContrat.TotalReducClientLoc = 0
            _MasterContrat.TotalReducClientLivr = 0
            For Each cont In _MasterContrat.lstContratLoc
                cont.TotalReducClientLoc = 0
                cont.TotalReducClientLivr = 0
                ' With no target list, each contract's discount totals stay at 0 and its HT totals
                ' are left unchanged.
                If _lstLg IsNot Nothing Then
                    If cont.TarificationLoc IsNot Nothing AndAlso cont.TarificationLoc.PourcentageReduction > 0 Then
                        If cont.TotalHTBlocLoc > 0 Then
                            Dim ligne As New LigneGrille
                            ligne.TypeLigneGrille = BlocItemType.ReductionLoc
                            ligne.ValeurCol1 = "Réduction sur location (n° " & cont.Location.IdEvenement & ")"
                            ligne.ValeurCol11 = String.Format("{0:0.00}", cont.TarificationLoc.PourcentageReduction)
                            ' The amount is shown with a literal leading minus sign. These lines
                            ' set no TotalLigne, unit amount or ids, only the label, the
                            ' percentage and the displayed amount.
                            ligne.ValeurCol12 = String.Format("-{0:0.00}", ((cont.TotalHTBlocLoc * cont.TarificationLoc.PourcentageReduction) / 100))
                            _lstLg.Add(ligne)
                            cont.TotalReducClientLoc = (cont.TotalHTBlocLoc * cont.TarificationLoc.PourcentageReduction) / 100
                            ' The rental total is reduced only after the reduction has been
                            ' computed from the original total, so the displayed amount and the
                            ' stored reduction match.
                            cont.TotalHTBlocLoc = cont.TotalHTBlocLoc - cont.TotalReducClientLoc
                        End If
                    End If
                    If cont.TarificationLivr IsNot Nothing AndAlso cont.TarificationLivr.PourcentageReduction > 0 Then
                        If cont.TotalHTBlocLivr > 0 Then
                            Dim ligne As New LigneGrille
                            ligne.TypeLigneGrille = BlocItemType.ReductionLivr
                            ligne.ValeurCol1 = "Réduction sur livraison (n° " & cont.Location.IdEvenement & ")"
                            ligne.ValeurCol11 = String.Format("{0:0.00}", cont.TarificationLivr.PourcentageReduction)
                            ligne.ValeurCol12 = String.Format("-{0:0.00}", ((cont.TotalHTBlocLivr * cont.TarificationLivr.PourcentageReduction) / 100))
                            _lstLg.Add(ligne)
                            cont.TotalReducClientLivr = (cont.TotalHTBlocLivr * cont.TarificationLivr.PourcentageReduction) / 100
                            cont.TotalHTBlocLivr = cont.TotalHTBlocLivr - cont.TotalReducClientLivr
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Resets each contract's TotalAssuranceLoc and builds its insurance lines, either from
    ''' per-item insurance tariffs or as a percentage of the rental total, depending on
    ''' UseAssuranceDefinieInFicheItem. Contracts without a rental tariff are skipped and keep their
    ''' previous TotalAssuranceLoc. When _lstLg is Nothing, the total is reset to 0 and no line is
    ''' built.
    ''' </summary>
    Private Sub CreateLignesAssuranceLoc(_MasterContrat As MasterContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille), _options As OptionsPrinting)
        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            For Each cont In _MasterContrat.lstContratLoc
                If cont.TarificationLoc Is Nothing Then
                    Continue For
                End If
                cont.TotalAssuranceLoc = 0
                If _lstLg IsNot Nothing Then
                    If cont.TarificationLoc IsNot Nothing Then
                        If cont.TarificationLoc.UseAssuranceDefinieInFicheItem Then
                            ConstruitLigneAssurance_TarifFicheItem(cont, b, _lstLg, _options)
                        Else
                            ConstruitLigneAssurance_Pourcentage(cont, b, _lstLg)
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds one insurance line per rented item whose first-day insurance tariff is positive, and
    ''' adds each item's HT amount to _Contrat.TotalAssuranceLoc. Each line has quantity 1 and a
    ''' unit price equal to the item's whole insurance amount for the rental period.
    ''' </summary>
    Private Sub ConstruitLigneAssurance_TarifFicheItem(_Contrat As ContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille), _options As OptionsPrinting)


        Dim tarifFirstDay As Decimal = 0
        Dim tarifNxtDay As Decimal = 0

        Dim tarifFirstDayTTC As Decimal = 0
        Dim tarifNxtDayTTC As Decimal = 0
        Dim tarifIsTTC As Boolean = False

        For Each _it In _Contrat.ListItemLouer

            ' The TTC flag is reset for every item, because items can carry tax-inclusive or
            ' tax-exclusive tariffs independently.
            tarifIsTTC = False
            tarifFirstDay = Me.GetTarifAssurance_1erJour_InFicheItem(_it, _Contrat)
            tarifNxtDay = Me.GetTarifAssurance_JourSuivant_InFicheItem(_it, _Contrat)

            tarifFirstDayTTC = Me.GetTarifAssurance_TTC_1erJour_InFicheItem(_it, _Contrat)
            tarifNxtDayTTC = Me.GetTarifAssurance_TTC_JourSuivant_InFicheItem(_it, _Contrat)
            ' A positive TTC first-day tariff replaces both HT tariffs. The next-day TTC value is
            ' used even when it is 0, and in that case the first-day price is multiplied by the
            ' number of days.
            If tarifFirstDayTTC > 0 Then
                tarifFirstDay = tarifFirstDayTTC
                tarifNxtDay = tarifNxtDayTTC
                tarifIsTTC = True
            End If

            ' Defaults to one unit when the item has no entry in DicoQtyItemLouer.
            Dim _qtyItem As Integer = 1
            If _Contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
                _qtyItem = _Contrat.DicoQtyItemLouer(_it.IdItem)
            End If

            If tarifFirstDay > 0 Then
                Dim nbJourPriceFirstDay As Decimal = Nothing
                Dim nbJoursLocBase As Decimal = Nothing

                ' ForcerQtyJourLoc1 bills exactly one day at the first-day tariff, ignoring the
                ' computed duration and the next-day tariff.
                If _options.ForcerQtyJourLoc1 Then
                    nbJoursLocBase = 1
                    nbJourPriceFirstDay = tarifFirstDay
                Else
                    If _Contrat.AppContext.ArrondirQtyUnitaire Then
                        ' With rounding on, a fractional duration is rounded up to whole days,
                        ' e.g. 2.5 days becomes 3.
                        nbJoursLocBase = Math.Ceiling(Me.CalculQtyJours(_Contrat, _options, _it))
                    Else
                        nbJoursLocBase = Me.CalculQtyJours(_Contrat, _options, _it)
                    End If

                    If tarifNxtDay > 0 Then 'si nbre jours = 1 => qty totale = tarif 1er jour
                        ' The first day is charged at the first-day tariff and the remaining days
                        ' at the next-day tariff, e.g. 10 + (3 - 1) x 6 = 22. With a 1-day rental,
                        ' only the first-day tariff applies.
                        nbJourPriceFirstDay = tarifFirstDay + (nbJoursLocBase - 1) * tarifNxtDay
                    Else
                        ' Without a next-day tariff, every day is charged at the first-day rate,
                        ' e.g. 10 x 3 = 30.
                        nbJourPriceFirstDay = tarifFirstDay * nbJoursLocBase
                    End If
                End If

                Dim TotalThisItem As Decimal = 0

                If tarifIsTTC Then
                    'extraction du montant de TVA
                    Dim tarifTTC As Decimal = nbJourPriceFirstDay * _qtyItem
                    ' Removes VAT from a tax-inclusive amount. With 22 per unit, 2 units and 20%
                    ' VAT: 44 / 1.2 = 36.666..., displayed as 36.67. The unrounded value is kept
                    ' for the totals.
                    Dim tarifSansTva = tarifTTC / (1 + (_Contrat.TarificationLoc.TauxTVA / 100))
                    TotalThisItem = tarifSansTva
                Else
                    TotalThisItem = nbJourPriceFirstDay * _qtyItem
                End If

                ' This accumulates across items, relying on CreateLignesAssuranceLoc having reset
                ' the total to 0 before the loop.
                _Contrat.TotalAssuranceLoc += TotalThisItem

                Dim ligne As New LigneGrille
                ligne.TypeLigneGrille = BlocItemType.LigneAssurance
                ligne.ValeurCol1 = "Assurance location (n° " & _Contrat.Location.IdEvenement & ")"
                ' The inner format already produces the string "1", which the outer numeric format
                ' leaves as "1", so column 9 shows a plain quantity of one.
                ligne.ValeurCol9 = String.Format("{0:0.00}", String.Format("{0:0}", 1))
                ligne.ValeurCol10 = String.Format("{0:0.00}", TotalThisItem) 'MontantUnitaire
                ligne.ValeurCol12 = String.Format("{0:0.00}", TotalThisItem)
                ligne.TotalLigne = String.Format("{0:0.00}", TotalThisItem)
                ligne.Libelle = ligne.ValeurCol1
                ligne.MontantUnitaire = TotalThisItem
                ligne.Duree = 1 'uniquement pour affichage libelle dans LigneCorpsFacture (format multilocation)
                ligne.QtyForLigneContrat = 1
                ligne.MontantBaseForLigneContrat = TotalThisItem
                ligne.TauxTvaLigne = _Contrat.TarificationLoc.TauxTVA
                ligne.PourcentageReduction = 0
                ligne.IdItem = _it.IdItem
                ligne.IdEvt = _Contrat.Location.IdEvenement
                ligne.IdFactEntete = 0
                ligne.IdMasterEvt = _Contrat.Location.IdMasterLocation
                _lstLg.Add(ligne)
            End If
        Next


    End Sub
    ''' <summary>
    ''' Computes insurance as a percentage of the contract's rental HT total as it stands when
    ''' called. If discounts were applied first, the rate applies to the discounted total, e.g. 450
    ''' x 5 / 100 = 22.50. Nothing is produced when the rate or the rental total is not positive,
    ''' and in that case TotalAssuranceLoc stays at its reset value.
    ''' </summary>
    Private Sub ConstruitLigneAssurance_Pourcentage(_Contrat As ContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        If _lstLg IsNot Nothing Then
            If _Contrat.TarificationLoc IsNot Nothing AndAlso _Contrat.TarificationLoc.TauxAssurance > 0 Then
                If _Contrat.TotalHTBlocLoc > 0 Then
                    _Contrat.TotalAssuranceLoc = (_Contrat.TotalHTBlocLoc * _Contrat.TarificationLoc.TauxAssurance) / 100
                    Dim ligne As New LigneGrille
                    ligne.TypeLigneGrille = BlocItemType.LigneAssurance
                    ligne.ValeurCol1 = "Assurance location (n°" & _Contrat.Location.IdEvenement & ")"
                    ' Column 9 shows the rate with a percent sign instead of a quantity, and the
                    ' label repeats the rate.
                    ligne.ValeurCol9 = String.Format("{0:0.00}", _Contrat.TarificationLoc.TauxAssurance) & "%"
                    ligne.ValeurCol12 = String.Format("{0:0.00}", _Contrat.TotalAssuranceLoc)
                    ligne.TotalLigne = String.Format("{0:0.00}", _Contrat.TotalAssuranceLoc)
                    ligne.Libelle = ligne.ValeurCol1 & " - " & _Contrat.TarificationLoc.TauxAssurance & "%"
                    ligne.MontantUnitaire = _Contrat.TotalAssuranceLoc
                    ligne.Duree = 1 'uniquement pour affichage libelle dans LigneCorpsFacture (format multilocation)
                    ligne.QtyForLigneContrat = 1
                    ligne.MontantBaseForLigneContrat = _Contrat.TotalAssuranceLoc
                    ligne.TauxTvaLigne = _Contrat.TarificationLoc.TauxTVA
                    ligne.PourcentageReduction = 0
                    ligne.IdItem = 0
                    ligne.IdEvt = _Contrat.Location.IdEvenement
                    ligne.IdFactEntete = 0
                    ligne.IdMasterEvt = _Contrat.Location.IdMasterLocation
                    _lstLg.Add(ligne)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the master deposit as the sum of the contracts' positive Arrhes amounts. Only the
    ''' master total changes; no grid line is produced, and missing or non-positive deposits are
    ''' skipped.
    ''' </summary>
    Private Sub CreateLignesArrhes(ByVal _MasterContrat As MasterContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            _MasterContrat.Arrhes = 0
            For Each c In _MasterContrat.lstContratLoc
                If c.Arrhes IsNot Nothing AndAlso c.Arrhes.Montant > 0 Then
                    _MasterContrat.Arrhes += c.Arrhes.Montant
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the master down payment as the sum of the contracts' positive Acompte amounts.
    ''' This works like the deposit sum, with no grid line produced.
    ''' </summary>
    Private Sub CreateLignesAcomptes(ByVal _MasterContrat As MasterContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            _MasterContrat.Acompte = 0
            For Each c In _MasterContrat.lstContratLoc
                If c.Acompte IsNot Nothing AndAlso c.Acompte.Montant > 0 Then
                    _MasterContrat.Acompte += c.Acompte.Montant
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the master's discount, rental, delivery and complement totals by summing the
    ''' current per-contract values. It therefore reflects whatever earlier steps have already
    ''' written onto each contract. When the contract list is missing or empty, the master totals
    ''' are left unchanged.
    ''' </summary>
    Private Sub ConstruitTotalMasterContrat(ByVal _MasterContrat As MasterContratLocation)
        'CONTROLE / TOTAUX /
        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            Dim TpHtLoc As Decimal = 0
            Dim TpHtLivr As Decimal = 0

            Dim ToTalHTBlocComplement As Decimal = 0

            Dim ToTalReducClientLoc As Decimal = 0
            Dim ToTalReducClientLivr As Decimal = 0
            For Each c In _MasterContrat.lstContratLoc
                ToTalReducClientLoc = ToTalReducClientLoc + c.TotalReducClientLoc
                ToTalReducClientLivr = ToTalReducClientLivr + c.TotalReducClientLivr

                TpHtLoc += c.TotalHTBlocLoc
                TpHtLivr += c.TotalHTBlocLivr

                ' Insurance is added on top of each contract's complement total here.
                ' ConstruitLignesTva also folds TotalAssuranceLoc into ToTalHTBloComplement in
                ' place, so the master complement total depends on which of the two runs first.
                ToTalHTBlocComplement = ToTalHTBlocComplement + c.ToTalHTBloComplement + c.TotalAssuranceLoc 'Assurance est dans un bloc spécifique,
            Next
            _MasterContrat.TotalReducClientLoc = ToTalReducClientLoc
            _MasterContrat.TotalReducClientLivr = ToTalReducClientLivr
            _MasterContrat.TotalHTBlocLoc = TpHtLoc
            _MasterContrat.TotalHTBlocLivr = TpHtLivr
            _MasterContrat.ToTalHTBlocComplement = ToTalHTBlocComplement
        End If
    End Sub

    ''' <summary>
    ''' Computes rental, delivery and complement TVA for each contract as HT x rate / 100, e.g. 450
    ''' x 20 / 100 = 90, then sums them into the master totals, which are zeroed first. Per-contract
    ''' TVA fields are not reset. When a condition fails, the contract keeps its previous value, and
    ''' that value is still added to the master sum.
    ''' </summary>
    Private Sub ConstruitLignesTva(_MasterContrat As MasterContratLocation, _b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            _MasterContrat.TotalTvaLoc = 0
            _MasterContrat.TotalTvaLivr = 0
            _MasterContrat.TotalTvaComplement = 0
            For Each c In _MasterContrat.lstContratLoc
                ' When _lstLg is Nothing, no per-contract TVA is computed, but the existing
                ' per-contract values are still added to the master totals.
                If _lstLg IsNot Nothing Then
                    If c.TarificationLoc IsNot Nothing AndAlso c.TarificationLoc.TauxTVA > 0 Then
                        If c.TotalHTBlocLoc > 0 Then
                            c.TotalTvaLoc = (c.TotalHTBlocLoc * c.TarificationLoc.TauxTVA) / 100
                        End If
                    End If
                    If c.TarificationLivr IsNot Nothing AndAlso c.TarificationLivr.TauxTVA > 0 Then
                        If c.TotalHTBlocLivr > 0 Then
                            c.TotalTvaLivr = (c.TotalHTBlocLivr * c.TarificationLivr.TauxTVA) / 100
                        End If
                    End If
                    If c.TarificationLoc IsNot Nothing AndAlso c.TarificationLoc.TauxTVA > 0 Then
                        ' Adds insurance into the contract's complement HT before taxing it, so
                        ' insurance is taxed at the rental VAT rate. Because the addition is made
                        ' in place, running this sub twice would add the insurance twice.
                        c.ToTalHTBloComplement += c.TotalAssuranceLoc
                        c.TotalTvaComplement = (c.ToTalHTBloComplement * c.TarificationLoc.TauxTVA) / 100
                    End If
                End If
                _MasterContrat.TotalTvaLoc += c.TotalTvaLoc
                _MasterContrat.TotalTvaLivr += c.TotalTvaLivr
                _MasterContrat.TotalTvaComplement += c.TotalTvaComplement
            Next
        End If
    End Sub

End Class
