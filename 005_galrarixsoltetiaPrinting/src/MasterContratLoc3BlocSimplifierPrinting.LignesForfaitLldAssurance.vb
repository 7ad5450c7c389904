' Builds invoice grid lines for a rental contract under three pricing modes (global flat rate,
' daily flat rate, and first or following long-term lease rent), plus an insurance line charged as
' a percentage of the rental block total. It also looks up base and insurance prices from the item
' record that matches each item's group. Each line-building method returns a LigneGrille for
' display and appends a line to m_LstLigneGrilleForBdd. The flat-rate methods append a second,
' separate line holding the item's share of the contract amount, while the lease and insurance
' methods append the very line they return. The flat-rate item methods add each item's quantity to
' a caller-owned ByRef accumulator, and the subtotal methods take a total quantity and an item
' count as parameters. GetQtyTarifBaseSelonFrequence maps the contract's base pricing frequency to
' a CalculQty helper and rounds up when the application context asks for whole quantities.
Imports System.Drawing
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

#Region "Méthodes client FORFAIT"


    ''' <summary>
    ''' Création d'une ligne de facturation forfaitaire
    ''' </summary>
    Protected Overridable Function CreateFactLigneLocWithTotalFixe(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting, ByRef _qtyTotal As Decimal) As LigneGrille
        ' Number of distinct rented items in the contract. It decides whether this display line
        ' carries amounts, and it is the divisor that splits the global flat rate into per-item
        ' shares.
        Dim nbItemTotal As Integer = _contrat.ListItemLouer.Count
        Dim tarif As Decimal = _contrat.TarificationLoc.TotalFixeHT
        ' Defaults to 1 when the item has no entry in DicoQtyItemLouer. The quantity only feeds
        ' labels and column 9, never an amount, so a global flat rate does not grow with it.
        Dim nbItem As Integer = 1
        ' A flat rate is billed once, so the unit quantity is fixed at 1 whatever the rental dates
        ' are.
        Dim QtyUnitaire As Decimal = 1
        If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
            nbItem = _contrat.DicoQtyItemLouer.Item(_it.IdItem)
        End If

        Dim lignelocation As New LigneGrille

        ' The display label holds the item name, the rental period and the event id, with the
        ' pricing mode placed on a second line through Environment.NewLine.
        lignelocation.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement.ToString & ") " & System.Environment.NewLine & "Tarification : Forfait global"

        ' Column 9 is filled before the branch, so the item quantity shows even when the contract
        ' has several items and the amount columns stay empty.
        lignelocation.ValeurCol9 = String.Format("{0:0}", nbItem)

        ' Amounts appear on the item line only for a single-item contract; with several items the
        ' total is shown once on the CreateLigneSousTotalForfaitFixe line. Example: TotalFixeHT
        ' 300 with one item gives columns 10 to 12 as 1.00, 300.00 and 300.00.
        If nbItemTotal = 1 Then
            lignelocation.ValeurCol9 = String.Format("{0:0}", nbItem)
            lignelocation.ValeurCol10 = String.Format("{0:0.00}", QtyUnitaire)
            lignelocation.ValeurCol11 = String.Format("{0:0.00}", tarif)
            lignelocation.ValeurCol12 = String.Format("{0:0.00}", tarif)
            lignelocation.TotalLigne = String.Format("{0:0.00}", tarif)

        End If

        ' Each item adds exactly 1 to the caller's running quantity, so three items raise the
        ' accumulator by 3.
        _qtyTotal = _qtyTotal + QtyUnitaire

        ' A separate line is built for m_LstLigneGrilleForBdd; it is not the one returned, so its
        ' amounts differ from the display line above.
        Dim itemLigneLocation As New LigneGrille
        itemLigneLocation.TypeLigneGrille = BlocItemType.LigneLocation
        ' The stored label starts with the item quantity, for example "Location 2 ...", while the
        ' display label puts the quantity in column 9 instead.
        itemLigneLocation.Libelle = "Location " & nbItem & " " & _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement.ToString & ") " & System.Environment.NewLine & " - Forfait"
        ' NombreElement and QtyForLigneContrat are 1 whatever nbItem is, so the stored amount is
        ' the item's whole share and is not multiplied by its quantity.
        itemLigneLocation.NombreElement = 1
        itemLigneLocation.Duree = QtyUnitaire
        itemLigneLocation.QtyForLigneContrat = 1
        ' The flat rate is split evenly across the distinct items: TotalFixeHT 300 over 3 items
        ' gives 100 as base, unit amount and line total, so the three stored lines add back to
        ' 300. The contract needs at least one rented item here, since Decimal division by zero
        ' throws.
        itemLigneLocation.MontantBaseForLigneContrat = _contrat.TarificationLoc.TotalFixeHT / New Decimal(_contrat.ListItemLouer.Count)

        itemLigneLocation.MontantUnitaire = _contrat.TarificationLoc.TotalFixeHT / New Decimal(_contrat.ListItemLouer.Count)
        itemLigneLocation.TotalLigne = (_contrat.TarificationLoc.TotalFixeHT / New Decimal(_contrat.ListItemLouer.Count))
        itemLigneLocation.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        itemLigneLocation.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        itemLigneLocation.IdItem = _it.IdItem
        itemLigneLocation.IdEvt = _contrat.Location.IdEvenement
        ' IdFactEntete is set to 0 on every line built in this file.
        itemLigneLocation.IdFactEntete = 0
        itemLigneLocation.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(itemLigneLocation)

        Return lignelocation
    End Function

    Protected Overridable Function CreateLigneSousTotalForfaitFixe(_contrat As ContratLocation, _nbJourTotal As Decimal, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille

        Dim tarif As Decimal = _contrat.TarificationLoc.TotalFixeHT
        ' nbJour is fixed at 1, so columns 11 and 12 and the total all show the full TotalFixeHT,
        ' e.g. 300.00 three times, whatever values the other parameters carry.
        Dim nbJour As Decimal = 1
        Dim lignejourlocation As New LigneGrille
        lignejourlocation.ValeurCol1 = "Total Forfait "
        lignejourlocation.ValeurCol11 = String.Format("{0:0.00}", tarif)
        lignejourlocation.ValeurCol12 = String.Format("{0:0.00}", tarif * nbJour)
        lignejourlocation.TotalLigne = String.Format("{0:0.00}", tarif * nbJour)
        Return lignejourlocation
    End Function
#End Region


#Region "Méthodes client forfait Journalier"

    Protected Overridable Function CreateFactLigneLocWithTotalFixeJournalier(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting, ByRef _qtyTotal As Decimal) As LigneGrille
        Dim nbItemTotal As Integer = _contrat.ListItemLouer.Count
        ' A daily flat rate for the whole contract. Stored lines split it per item, and the day
        ' count then multiplies it.
        Dim tarif As Decimal = _contrat.TarificationLoc.TotalFixeJournalierHT
        Dim nbItem As Integer = 1

        If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
            nbItem = _contrat.DicoQtyItemLouer.Item(_it.IdItem)
        End If

        Dim QtyUnitaire As Decimal

        ' When ArrondirQtyUnitaire is set, partial days are rounded up, so a computed 2.1 days
        ' becomes 3; otherwise the fractional day count is billed as is.
        If (_contrat.AppContext.ArrondirQtyUnitaire) Then

            QtyUnitaire = Math.Ceiling(CalculQtyJours(_contrat, _options, _it))

        Else

            QtyUnitaire = CalculQtyJours(_contrat, _options, _it)
        End If

        ' Unlike the global flat rate, each item adds its day count to the running total, so two
        ' items over 3 days add 6.
        _qtyTotal = _qtyTotal + QtyUnitaire
        Dim lignelocation As New LigneGrille
        lignelocation.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement.ToString & ") " & System.Environment.NewLine & "Tarification : Forfait journalier"

        ' A single-item contract shows the full amount on this line: 50 per day over 3 days gives
        ' 150.00. With several items the amount columns, VAT rate and discount are left unset
        ' here, and the amount goes on the CreateLigneSousTotalForfaitJournalier line.
        If nbItemTotal = 1 Then
            lignelocation.ValeurCol9 = String.Format("{0:0} ", nbItem)
            lignelocation.ValeurCol10 = String.Format("{0:0.00}", QtyUnitaire)
            lignelocation.ValeurCol11 = String.Format("{0:0.00}", tarif)
            lignelocation.ValeurCol12 = String.Format("{0:0.00}", tarif * QtyUnitaire)
            lignelocation.TotalLigne = String.Format("{0:0.00}", tarif * QtyUnitaire)
            lignelocation.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
            lignelocation.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        End If

        Dim itemLigneLocation As New LigneGrille
        itemLigneLocation.TypeLigneGrille = BlocItemType.LigneLocation
        itemLigneLocation.Libelle = "Location " & nbItem & " " & _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement.ToString & ") " & System.Environment.NewLine & "Forfait journalier"
        itemLigneLocation.NombreElement = 1
        itemLigneLocation.Duree = QtyUnitaire
        itemLigneLocation.QtyForLigneContrat = QtyUnitaire
        ' The per-item share of the daily rate is multiplied by the day count. For example, 50 per
        ' day over 2 items and 3 days gives a unit amount of 25 and a stored total of 75.
        ' QtyForLigneContrat is the day count here, not the 1 used for the global flat rate.
        itemLigneLocation.MontantBaseForLigneContrat = tarif / New Decimal(_contrat.ListItemLouer.Count)
        itemLigneLocation.MontantUnitaire = tarif / New Decimal(_contrat.ListItemLouer.Count)
        itemLigneLocation.TotalLigne = (tarif / New Decimal(_contrat.ListItemLouer.Count)) * QtyUnitaire
        itemLigneLocation.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        itemLigneLocation.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        itemLigneLocation.IdItem = _it.IdItem
        itemLigneLocation.IdEvt = _contrat.Location.IdEvenement
        itemLigneLocation.IdFactEntete = 0
        itemLigneLocation.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(itemLigneLocation)

        Return lignelocation
    End Function

    Protected Overridable Function CreateLigneSousTotalForfaitJournalier(_contrat As ContratLocation, _nbJourTotal As Decimal, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille

        Dim tarif As Decimal = _contrat.TarificationLoc.TotalFixeJournalierHT
        ' Averages the accumulated day count over the items: 6 days accumulated for 2 items gives
        ' 3, and 50 per day then yields 150.00. _nbItem must be non-zero, because Decimal division
        ' by zero throws.
        Dim nbJour As Decimal = _nbJourTotal / New Decimal(_nbItem)
        Dim lignejourlocation As New LigneGrille
        lignejourlocation.ValeurCol1 = "Total Forfait journalier "
        lignejourlocation.ValeurCol11 = String.Format("{0:0.00}", tarif)
        lignejourlocation.ValeurCol12 = String.Format("{0:0.00}", tarif * nbJour)
        lignejourlocation.TotalLigne = String.Format("{0:0.00}", tarif * nbJour)
        Return lignejourlocation
    End Function


#End Region

#Region "Méthodes client LLD"

    Protected Overridable Function CreateFactLigneLocWithTotal_LLD1erLoyer(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille

        ' A lease rent is charged per period, so the unit quantity stays 1 and only the item
        ' quantity scales the amount.
        Dim QtyUnitaire As Decimal = 1
        Dim nbItem As Integer = 1
        ' The first-rent price is read per item rather than from the contract's TarificationLoc,
        ' while VAT and discount below still come from TarificationLoc.
        Dim Tarif As Decimal = Me.GetTarifLLD_1erLoyer_InFicheItem(_it, _contrat)

        If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
            nbItem = _contrat.DicoQtyItemLouer.Item(_it.IdItem)

        End If

        Dim lignelocation As New LigneGrille
        lignelocation.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement.ToString & ") - LLD 1er Loyer"
        lignelocation.ValeurCol9 = String.Format("{0:0}", nbItem)
        lignelocation.ValeurCol10 = String.Format("{0:0.00}", QtyUnitaire)
        lignelocation.ValeurCol11 = String.Format("{0:0.00}", Tarif)
        ' The total is price times item quantity, so a rent of 40 for 3 units gives 120.00. Unlike
        ' the flat-rate methods, the amount is shown whatever the number of items in the contract.
        lignelocation.ValeurCol12 = String.Format("{0:0.00}", Tarif * QtyUnitaire * nbItem)
        lignelocation.TotalLigne = String.Format("{0:0.00}", Tarif * QtyUnitaire * nbItem)

        ' No separate stored line is built: the fields below go onto the display line, and that
        ' same line is appended to m_LstLigneGrilleForBdd.
        lignelocation.TypeLigneGrille = BlocItemType.LigneLocation
        lignelocation.Libelle = lignelocation.ValeurCol1
        lignelocation.MontantUnitaire = Tarif
        lignelocation.Duree = QtyUnitaire
        lignelocation.NombreElement = nbItem
        lignelocation.QtyForLigneContrat = nbItem * QtyUnitaire
        ' MontantUnitaire and MontantBaseForLigneContrat hold the unit rent, not the total.
        ' QtyForLigneContrat carries the quantity (3 in the example), so unit times quantity gives
        ' back the 120.
        lignelocation.MontantBaseForLigneContrat = Tarif

        lignelocation.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lignelocation.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        lignelocation.IdItem = _it.IdItem
        lignelocation.IdEvt = _contrat.Location.IdEvenement
        lignelocation.IdFactEntete = 0
        lignelocation.IdMasterEvt = _contrat.Location.IdMasterLocation
        ' The line appended here is the one returned, built the same way as in
        ' CreateFactLigneLocWithTotal_LLDLoyerSuivant.
        m_LstLigneGrilleForBdd.Add(lignelocation)
        Return lignelocation
    End Function

    Protected Overridable Function CreateFactLigneLocWithTotal_LLDLoyerSuivant(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille

        Dim QtyUnitaire As Decimal = 1
        Dim nbItem As Integer = 1
        ' Same construction as the first-rent method, but priced with the following-rent tariff
        ' and labelled "LLD Loyer".
        Dim Tarif As Decimal = Me.GetTarifLLD_LoyerSuivant_InFicheItem(_it, _contrat)

        If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
            nbItem = _contrat.DicoQtyItemLouer.Item(_it.IdItem)

        End If

        Dim lignelocation As New LigneGrille
        lignelocation.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement.ToString & ") - LLD Loyer"
        lignelocation.ValeurCol9 = String.Format("{0:0}", nbItem)
        lignelocation.ValeurCol10 = String.Format("{0:0.00}", QtyUnitaire)
        lignelocation.ValeurCol11 = String.Format("{0:0.00}", Tarif)
        lignelocation.ValeurCol12 = String.Format("{0:0.00}", Tarif * QtyUnitaire * nbItem)
        lignelocation.TotalLigne = String.Format("{0:0.00}", Tarif * QtyUnitaire * nbItem)

        lignelocation.TypeLigneGrille = BlocItemType.LigneLocation
        lignelocation.Libelle = lignelocation.ValeurCol1
        lignelocation.MontantUnitaire = Tarif
        lignelocation.Duree = QtyUnitaire
        lignelocation.NombreElement = nbItem
        lignelocation.QtyForLigneContrat = nbItem * QtyUnitaire
        lignelocation.MontantBaseForLigneContrat = Tarif
        lignelocation.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lignelocation.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        lignelocation.IdItem = _it.IdItem
        lignelocation.IdEvt = _contrat.Location.IdEvenement
        lignelocation.IdFactEntete = 0
        lignelocation.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(lignelocation)
        Return lignelocation
    End Function

    Protected Overridable Function CreateFactLigneAssurance(_contrat As ContratLocation) As LigneGrille

        ' Insurance is a percentage of the rental block's HT total: TotalHTBlocLoc 1000 at
        ' TauxAssurance 4.4 gives 44.00. The result reflects TotalHTBlocLoc as it stands when this
        ' method runs.
        Dim montantAssurance As Decimal = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxAssurance) / 100

        Dim lignelocation As New LigneGrille
        lignelocation.ValeurCol1 = "Assurance sur éléments loués"
        ' The rate is printed with no decimals, so 4.4 shows as "4%", while the amount uses the
        ' exact 4.4.
        lignelocation.ValeurCol10 = String.Format("{0:0}", _contrat.TarificationLoc.TauxAssurance) & "%"
        lignelocation.ValeurCol11 = String.Format("{0:0.00}", montantAssurance)
        lignelocation.ValeurCol12 = String.Format("{0:0.00}", montantAssurance)
        lignelocation.TotalLigne = String.Format("{0:0.00}", montantAssurance)

        lignelocation.TypeLigneGrille = BlocItemType.LigneAssurance
        lignelocation.Libelle = lignelocation.ValeurCol1
        lignelocation.MontantUnitaire = montantAssurance
        lignelocation.NombreElement = 1
        lignelocation.Duree = 1
        lignelocation.QtyForLigneContrat = 1
        lignelocation.MontantBaseForLigneContrat = montantAssurance

        lignelocation.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        ' The contract discount is not applied to insurance, and IdItem is 0 because the line
        ' covers the rented items as a whole rather than one of them.
        lignelocation.PourcentageReduction = 0
        lignelocation.IdItem = 0
        lignelocation.IdEvt = _contrat.Location.IdEvenement
        lignelocation.IdFactEntete = 0
        lignelocation.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(lignelocation)

        Return lignelocation

    End Function

#End Region


#Region "Récup des prix dans les fiches Item"

    Protected Function GetQtyTarifBaseSelonFrequence(_contrat As ContratLocation, _options As OptionsPrinting, _it As Item) As Decimal

        ' Stays 0 when the contract has no TarificationLoc or when FrequenceTarifBase matches none
        ' of the cases, so the caller gets a zero quantity rather than an error.
        Dim qtyTarif As Decimal = 0
        'Selon le type de grille application on calcule la qty
        If (Not _contrat.TarificationLoc Is Nothing) Then
            ' Each frequency calls its own CalculQty helper and, when ArrondirQtyUnitaire is set,
            ' rounds up with Math.Ceiling, so 1.2 weeks becomes 2.
            Select Case _contrat.TarificationLoc.FrequenceTarifBase

                Case FrequenceTarificationEnum.Demi_Heure
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyDemiHeure(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyDemiHeure(_contrat, _options, _it)
                    End If

                Case FrequenceTarificationEnum.Heure
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyHeure(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyHeure(_contrat, _options, _it)
                    End If

                Case FrequenceTarificationEnum.Demi_Journee
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyDemiJour(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyDemiJour(_contrat, _options, _it)
                    End If


                Case FrequenceTarificationEnum.Jour
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyJours(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyJours(_contrat, _options, _it)
                    End If

                ' Jour_TTC uses the same day count as Jour.
                Case FrequenceTarificationEnum.Jour_TTC
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyJours(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyJours(_contrat, _options, _it)
                    End If

                Case FrequenceTarificationEnum.Deux_Jour
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQty2Jour(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQty2Jour(_contrat, _options, _it)
                    End If

                Case FrequenceTarificationEnum.Trois_Jour
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQty3Jour(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQty3Jour(_contrat, _options, _it)
                    End If


                Case FrequenceTarificationEnum.Quatre_Jour
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQty4Jour(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQty4Jour(_contrat, _options, _it)
                    End If

                Case FrequenceTarificationEnum.Cinq_Jour
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQty5Jour(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQty5Jour(_contrat, _options, _it)
                    End If

                Case FrequenceTarificationEnum.Weekend
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyWeekendFacturable(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyWeekendFacturable(_contrat, _options, _it)
                    End If


                Case FrequenceTarificationEnum.Semaine
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtySemaine(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtySemaine(_contrat, _options, _it)
                    End If

                Case FrequenceTarificationEnum.Mois
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyMois(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyMois(_contrat, _options, _it)
                    End If

                Case FrequenceTarificationEnum.Trimestre
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyTrimestre(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyTrimestre(_contrat, _options, _it)
                    End If


                Case FrequenceTarificationEnum.Annee
                    If (_contrat.AppContext.ArrondirQtyUnitaire) Then
                        qtyTarif = Math.Ceiling(CalculQtyAnnee(_contrat, _options, _it))
                    Else
                        qtyTarif = CalculQtyAnnee(_contrat, _options, _it)
                    End If

            End Select
        End If

        Return qtyTarif

    End Function

    Protected Function GetTarifAssurance_1erJour_InFicheItem(_Item As Item, _contrat As ContratLocation) As Decimal

        ' Only Item2018 items yield an insurance price. Generic, MaterielTP and BienImmobilier
        ' items, unlisted groups, and Item2018 ids with no record all return 0.
        Select Case _Item.IdItemGroup
            Case ItemGroupTypeEnum.Generic, ItemGroupTypeEnum.MaterielTP
                Return 0
            Case ItemGroupTypeEnum.Item2018
                ' A new service is created and the record is fetched by IdItem on every call, so
                ' pricing several items repeats the lookup.
                Dim serviceItem As IItem2018Service = ServiceFactory.CreateServiceItem2018
                Dim itfound As Item2018 = serviceItem.GetItem2018ByIdItem(_Item.IdItem)
                If (Not itfound Is Nothing) Then
                    Return GetTarifInFicheItem_Assurance_1erJour(itfound, _contrat)
                End If
            Case ItemGroupTypeEnum.BienImmobilier
                Return 0
        End Select
        ' Reached for unlisted groups, and also when the Item2018 lookup returns Nothing, because
        ' that branch has no Return of its own.
        Return 0
    End Function

    Protected Function GetTarifAssurance_JourSuivant_InFicheItem(_Item As Item, _contrat As ContratLocation) As Decimal

        ' Same dispatch as GetTarifAssurance_1erJour_InFicheItem, but it returns the following-day
        ' HT insurance price.
        Select Case _Item.IdItemGroup
            Case ItemGroupTypeEnum.Generic, ItemGroupTypeEnum.MaterielTP
                Return 0
            Case ItemGroupTypeEnum.Item2018
                Dim serviceItem As IItem2018Service = ServiceFactory.CreateServiceItem2018
                Dim itfound As Item2018 = serviceItem.GetItem2018ByIdItem(_Item.IdItem)
                If (Not itfound Is Nothing) Then
                    Return GetTarifInFicheItem_Assurance_JourSuivant(itfound, _contrat)
                End If
            Case ItemGroupTypeEnum.BienImmobilier
                Return 0
        End Select
        Return 0
    End Function

    Protected Function GetTarifAssurance_TTC_1erJour_InFicheItem(_Item As Item, _contrat As ContratLocation) As Decimal

        ' Same dispatch as the HT version, but it returns the first-day TTC insurance price.
        Select Case _Item.IdItemGroup
            Case ItemGroupTypeEnum.Generic, ItemGroupTypeEnum.MaterielTP
                Return 0
            Case ItemGroupTypeEnum.Item2018
                Dim serviceItem As IItem2018Service = ServiceFactory.CreateServiceItem2018
                Dim itfound As Item2018 = serviceItem.GetItem2018ByIdItem(_Item.IdItem)
                If (Not itfound Is Nothing) Then
                    Return GetTarifInFicheItem_Assurance_TTC_1erJour(itfound, _contrat)
                End If
            Case ItemGroupTypeEnum.BienImmobilier
                Return 0
        End Select
        Return 0
    End Function

    Protected Function GetTarifAssurance_TTC_JourSuivant_InFicheItem(_Item As Item, _contrat As ContratLocation) As Decimal

        ' Same dispatch as the HT version, but it returns the following-day TTC insurance price.
        Select Case _Item.IdItemGroup
            Case ItemGroupTypeEnum.Generic, ItemGroupTypeEnum.MaterielTP
                Return 0
            Case ItemGroupTypeEnum.Item2018
                Dim serviceItem As IItem2018Service = ServiceFactory.CreateServiceItem2018
                Dim itfound As Item2018 = serviceItem.GetItem2018ByIdItem(_Item.IdItem)
                If (Not itfound Is Nothing) Then
                    Return GetTarifInFicheItem_Assurance_TTC_JourSuivant(itfound, _contrat)
                End If
            Case ItemGroupTypeEnum.BienImmobilier
                Return 0
        End Select
        Return 0
    End Function

    Private Function GetTarifInFicheItem_Assurance_1erJour(_Item As Item2018, _contrat As ContratLocation) As Decimal

        ' Reads Assurance_1erJour from the record's TarifBaseItem and returns 0 when no record is
        ' given.
        If (Not _Item Is Nothing) Then
            Return _Item.TarifBaseItem.Assurance_1erJour
        End If
        Return 0
    End Function

    Private Function GetTarifInFicheItem_Assurance_JourSuivant(_Item As Item2018, _contrat As ContratLocation) As Decimal

        ' Reads Assurance_JourSuivant from TarifBaseItem, or returns 0 when no record is given.
        If (Not _Item Is Nothing) Then
            Return _Item.TarifBaseItem.Assurance_JourSuivant
        End If
        Return 0
    End Function

    Private Function GetTarifInFicheItem_Assurance_TTC_1erJour(_Item As Item2018, _contrat As ContratLocation) As Decimal

        ' Reads AssuranceTTC_1erJour from TarifBaseItem, or returns 0 when no record is given.
        If (Not _Item Is Nothing) Then
            Return _Item.TarifBaseItem.AssuranceTTC_1erJour
        End If
        Return 0
    End Function

    Private Function GetTarifInFicheItem_Assurance_TTC_JourSuivant(_Item As Item2018, _contrat As ContratLocation) As Decimal

        ' Reads AssuranceTTC_JourSuivant from TarifBaseItem, or returns 0 when no record is given.
        If (Not _Item Is Nothing) Then
            Return _Item.TarifBaseItem.AssuranceTTC_JourSuivant
        End If
        Return 0
    End Function


    Protected Function GetTarifBaseInFicheItem(_Item As Item, _contrat As ContratLocation) As Decimal

        ' Each item group has its own service and record type; the record is fetched by IdItem and
        ' passed to that group's price reader. Unlike the insurance lookups, all four groups can
        ' yield a base price.
        Select Case _Item.IdItemGroup
            Case ItemGroupTypeEnum.Generic
                Dim serviceGenericItem As IServiceGenericItem = ServiceFactory.CreateServiceGenericItem()
                Dim genericItem As GenericItem = serviceGenericItem.GetGenericItemByIdItem(_Item.IdItem)
                If (Not genericItem Is Nothing) Then
                    Return GetTarifBaseGenericItemInFiche(genericItem, _contrat)
                End If
            Case ItemGroupTypeEnum.MaterielTP
                Dim serviceMaterielTP As IServiceMaterielTP = ServiceFactory.CreateServiceMaterielTP()
                Dim materielTP As MaterielTP = serviceMaterielTP.GetMaterielTPByIdItem(_Item.IdItem)
                If (Not materielTP Is Nothing) Then
                    Return GetTarifBaseGrosMatTPInFiche(materielTP, _contrat)
                End If
            Case ItemGroupTypeEnum.BienImmobilier
                Dim serviceBienImmo As IServiceBienImmobilier = ServiceFactory.CreateServiceBienImmobilier()
                Dim bienImmo As BienImmobilier = serviceBienImmo.GetBienImmobilierByIdItem(_Item.IdItem)
                If (Not bienImmo Is Nothing) Then
                    Return GetTarifBaseBienImmoInFiche(bienImmo, _contrat)
                End If
            Case ItemGroupTypeEnum.Item2018
                Dim serviceItem As IItem2018Service = ServiceFactory.CreateServiceItem2018()
                Dim itfound As Item2018 = serviceItem.GetItem2018ByIdItem(_Item.IdItem)
                If (Not itfound Is Nothing) Then
                    Return GetTarifBaseItem2018InFiche(itfound, _contrat)
                End If


        End Select
        ' Reached when the group matches no case or when the record lookup returns Nothing, so
        ' either one gives a base price of 0.
        Return 0
    End Function
#End Region

End Class
