' Builds the complement block of a rental master-contract printout: the grid lines below the main
' rental lines, covering fees, item services, manual entries, client reductions, insurance,
' deposit and advance deductions, and VAT. ConstruitLigneBlocComplement is the entry point; it
' zeroes the master-contract and block totals, then calls the line builders in a fixed order, each
' appending to one shared result list. The specific-pricing builders walk each contract and its
' rented items, look items up through service-factory services, and turn every positive fee into a
' LigneGrille. The TotalLigne string of each such line is parsed back to add into the block total
' and the contract's HT complement total. Each line built here is also added to
' m_LstLigneGrilleForBdd, a class-level list kept apart from the printed result.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

#Region "Contrat Loc - Construction des lignes bloc complement"

    ''' <summary>
    ''' Returns the complete ordered line list for the complement block of one master contract, and
    ''' leaves the master contract's totals filled in as a side effect.
    ''' </summary>
    Private Function ConstruitLigneBlocComplement(ByVal _MasterContrat As MasterContratLocation, ByVal b As BlocGrilleComplement, ByVal _options As OptionsPrinting) As List(Of LigneGrille)
        Dim res As New List(Of LigneGrille)
        ' Every total is reset first because the builders below only add to them with +=, so
        ' calling this twice for the same master contract would otherwise double every amount.
        _MasterContrat.ToTalHTBlocComplement = 0
        _MasterContrat.TotalReducClientLoc = 0
        _MasterContrat.TotalReducClientLivr = 0
        _MasterContrat.TotalTvaComplement = 0
        _MasterContrat.TotalTvaLivr = 0
        _MasterContrat.TotalTvaLoc = 0
        ' b.TotalGeneral is the running HT sum that the specific-pricing builders increase line by
        ' line; it must be zero before they run.
        b.TotalGeneral = 0
        'tarifications spécifiques
        ConstruitLignesTarificationSpecifique(_MasterContrat, b, res, _options)
        'ligne saisies manuellement
        ConstruitLignesSaisiesManuellement(_MasterContrat, b, res)
        'ligne reduc client
        ConstruitLignesReductionClient(_MasterContrat, b, res)
        'lignes assurance loc
        CreateLignesAssuranceLoc(_MasterContrat, b, res, _options)
        'on regroupe
        res = RegroupeLignesBlocComplement(res)
        'ligne arrhes
        CreateLignesArrhes(_MasterContrat, b, res)
        'lignes acomptes
        CreateLignesAcomptes(_MasterContrat, b, res)
        'on construit le resume HT / TVA / TTC
        ConstruitTotalMasterContrat(_MasterContrat)
        'on construit les lignes TVA
        ConstruitLignesTva(_MasterContrat, b, res)
        ' res was replaced by the list returned from RegroupeLignesBlocComplement, so the deposit,
        ' advance and VAT lines were appended to that regrouped list after the call returned and
        ' never went through the regrouping step themselves.
        Return res
    End Function
#End Region

    ''' <summary>
    ''' Returns the contract's deposit amount, or 0 when the contract or its Arrhes object is
    ''' Nothing or when the amount is zero or negative; for example an Arrhes.Montant of -5 gives 0
    ''' and 120 gives 120.
    ''' </summary>
    Private Function GetContratArrhes(ByVal _contrat As ContratLocation, ByVal b As BlocGrilleOneCol) As Decimal
        If _contrat IsNot Nothing Then
            If _contrat.Arrhes IsNot Nothing Then
                If _contrat.Arrhes.Montant > 0 Then
                    Return _contrat.Arrhes.Montant
                End If
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Adds one deduction line for the deposit already paid on the whole master contract, not one
    ''' per contract. It needs at least one contract, an existing line list on the block, and a
    ''' positive MasterContrat.Arrhes.
    ''' </summary>
    Private Sub ConstruitLigneUniqueArrhes(ByVal _Mastercontrat As MasterContratLocation, ByVal b As BlocGrilleComplement)
        If _Mastercontrat.lstContratLoc IsNot Nothing AndAlso _Mastercontrat.lstContratLoc.Count > 0 Then
            If b.LigneGrilleList IsNot Nothing Then
                ' The positive-amount guard also keeps the display strings correct: the minus sign
                ' is a literal in the format, so an Arrhes of 150 gives "-150.00", while a
                ' negative value would print with a double sign.
                If _Mastercontrat.Arrhes > 0 Then
                    Dim ligne As New LigneGrille
                    ligne.TypeLigneGrille = BlocItemType.Ahrres
                    ligne.ValeurCol1 = "Déduction arrhes déjà versés (Montant TTC) "
                    ligne.ValeurCol12 = String.Format("-{0:0.00}", _Mastercontrat.Arrhes)
                    ligne.TotalLigne = String.Format("-{0:0.00}", _Mastercontrat.Arrhes)
                    b.LigneGrilleList.Add(ligne)
                    ligne.Libelle = ligne.ValeurCol1
                    ' The stored unit and base amounts are negative so that a consumer summing
                    ' MontantBaseForLigneContrat subtracts the deposit, and a TVA rate of 0 keeps
                    ' the deduction out of any VAT base, since the amount is already TTC.
                    ligne.MontantUnitaire = -_Mastercontrat.Arrhes
                    ligne.Duree = 1
                    ligne.QtyForLigneContrat = 1
                    ligne.MontantBaseForLigneContrat = -_Mastercontrat.Arrhes
                    ligne.TauxTvaLigne = 0
                    ligne.PourcentageReduction = 0
                    ligne.IdItem = 0
                    ligne.IdEvt = 0
                    ligne.IdFactEntete = 0
                    ' No single event or item owns this line, so IdItem and IdEvt are 0 and the
                    ' line is attached to the master contract number instead.
                    ligne.IdMasterEvt = _Mastercontrat.NumMasterContrat
                    m_LstLigneGrilleForBdd.Add(ligne)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as GetContratArrhes, but for the advance payment: Nothing or a non-positive
    ''' Acompte.Montant yields 0.
    ''' </summary>
    Private Function GetContratAcompte(ByVal _contrat As ContratLocation, ByVal b As BlocGrilleComplement) As Decimal
        If _contrat IsNot Nothing Then
            If _contrat.Acompte IsNot Nothing Then
                If _contrat.Acompte.Montant > 0 Then
                    Return _contrat.Acompte.Montant
                End If
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Builds the advance-payment deduction line the same way ConstruitLigneUniqueArrhes builds the
    ''' deposit line. It has the same three guards, negative amounts, a TVA rate of 0, attachment to
    ''' the master contract number, and the same double registration in the block list and in
    ''' m_LstLigneGrilleForBdd.
    ''' </summary>
    Private Sub ConstruitLigneUniqueAcompte(ByVal _Mastercontrat As MasterContratLocation, ByVal b As BlocGrilleComplement)
        If _Mastercontrat.lstContratLoc IsNot Nothing AndAlso _Mastercontrat.lstContratLoc.Count > 0 Then
            If b.LigneGrilleList IsNot Nothing Then
                If _Mastercontrat.Acompte > 0 Then
                    Dim ligne As New LigneGrille
                    ligne.TypeLigneGrille = BlocItemType.Acompte
                    ligne.ValeurCol1 = "Déduction acompte déjà versé (Montant TTC) "
                    ligne.ValeurCol12 = String.Format("-{0:0.00}", _Mastercontrat.Acompte)
                    ligne.TotalLigne = String.Format("-{0:0.00}", _Mastercontrat.Acompte)
                    b.LigneGrilleList.Add(ligne)
                    ligne.Libelle = ligne.ValeurCol1
                    ligne.MontantUnitaire = -_Mastercontrat.Acompte
                    ligne.Duree = 1
                    ligne.QtyForLigneContrat = 1
                    ligne.MontantBaseForLigneContrat = -_Mastercontrat.Acompte
                    ligne.TauxTvaLigne = 0
                    ligne.PourcentageReduction = 0
                    ligne.IdItem = 0
                    ligne.IdEvt = 0
                    ligne.IdFactEntete = 0
                    ligne.IdMasterEvt = _Mastercontrat.NumMasterContrat
                    m_LstLigneGrilleForBdd.Add(ligne)
                End If
            End If
        End If
    End Sub

#Region "tarifications spécifiques"
    ''' <summary>
    ''' Produces the specific-pricing lines for every contract of the master contract: first the
    ''' per-item lines for each rented item, then once per contract the flat MatTP fees and flat
    ''' immo amounts. Each part runs only when the matching tarification object exists.
    ''' </summary>
    Private Sub ConstruitLignesTarificationSpecifique(ByVal _MasterContrat As MasterContratLocation, ByVal b As BlocGrilleComplement, ByVal _lstLg As List(Of LigneGrille), ByVal _options As OptionsPrinting)
        ' The four services are created once per call and reused for every contract and item,
        ' rather than once per lookup.
        Dim servGenaricItem As IServiceGenericItem = ServiceFactory.CreateServiceGenericItem()
        Dim servMatTP As IServiceMaterielTP = ServiceFactory.CreateServiceMaterielTP()
        Dim servImmo As IServiceBienImmobilier = ServiceFactory.CreateServiceBienImmobilier()
        Dim serviceItem2018 As IItem2018Service = ServiceFactory.CreateServiceItem2018()
        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _MasterContrat.lstContratLoc.Count > 0 Then
            For Each contrat As ContratLocation In _MasterContrat.lstContratLoc
                ' The contract's HT complement total starts from zero here, so it reflects only
                ' the lines that the builders below add for this contract.
                contrat.ToTalHTBloComplement = 0
                'pour chque contrat,  on recalcule le nbre de jour de location
                m_NbJourLocationForTarificationBienImmo = 0
                ' The day count is recomputed for each contract and kept in a class field rather
                ' than passed as an argument, so any line builder that reads it during this
                ' contract's iteration sees this contract's rental length.
                m_NbJourLocationForTarificationBienImmo = CalculNombreJourLocation(contrat, _options, Nothing)
                ' A contract with no TarificationLoc or no TarificationSpecifique gets no specific
                ' lines at all, neither per-item nor flat.
                If contrat.TarificationLoc IsNot Nothing AndAlso contrat.TarificationLoc.TarificationSpecifique IsNot Nothing Then
                    'on tarifie chque item loué
                    For Each itm As Item In contrat.ListItemLouer
                        ' Items are routed by IdItemGroup to the service that can load the full
                        ' typed item; a lookup that returns Nothing skips that item silently, and
                        ' a group not listed adds nothing.
                        Select Case itm.IdItemGroup
                            Case ItemGroupTypeEnum.Generic ' item simple categorie extended
                                Dim tmp_item As GenericItem = servGenaricItem.GetGenericItemByIdItem(itm.IdItem)
                                If tmp_item IsNot Nothing Then
                                End If
                            Case ItemGroupTypeEnum.MaterielTP 'mat tp
                                If contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP IsNot Nothing Then
                                    Dim tmp_item As MaterielTP = servMatTP.GetMaterielTPByIdItem(itm.IdItem)
                                    If tmp_item IsNot Nothing Then
                                        'on recupere les tarifs bqse de l'item
                                        CreateLigneTarificationSpecifiqueMatTP_ParItem(tmp_item, tmp_item.TarifBaseItem, contrat, b, _lstLg)
                                    End If
                                End If
                            ' An immo item gets per-item lines only when the contract has an immo
                            ' tarification; the item's own TarifBaseItem supplies the unit prices.
                            Case ItemGroupTypeEnum.BienImmobilier 'immo
                                If contrat.TarificationLoc.TarificationSpecifique.TarificationImmo IsNot Nothing Then
                                    Dim tmp_item As BienImmobilier = servImmo.GetBienImmobilierByIdItem(itm.IdItem)
                                    If tmp_item IsNot Nothing Then
                                        'on recupere les tarifs bqse de l'item
                                        CreateLigneTarificationSpecifiqueImmo_ParItem(tmp_item, tmp_item.TarifBaseItem, contrat, b, _lstLg)
                                    End If
                                End If
                            ' An Item2018 item goes through both the immo and the MatTP per-item
                            ' builders, in that order, and the whole case is gated on the
                            ' contract's immo tarification being present.
                            Case ItemGroupTypeEnum.Item2018 'materiel tp et immo
                                If contrat.TarificationLoc.TarificationSpecifique.TarificationImmo IsNot Nothing Then
                                    Dim tmp_item As Item2018 = serviceItem2018.GetItem2018ByIdItem(itm.IdItem)
                                    If tmp_item IsNot Nothing Then
                                        CreateLigneTarificationSpecifiqueImmo_ParItem(tmp_item, tmp_item.TarifBaseItem, contrat, b, _lstLg)
                                        CreateLigneTarificationSpecifiqueMatTP_ParItem(tmp_item, tmp_item.TarifBaseItem, contrat, b, _lstLg)
                                    End If
                                End If
                        End Select
                    Next
                    'tarification special sur mat tp  les groupes ou frais sur la location
                    If contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP IsNot Nothing Then
                        ' Flat fees are added after all item lines of the contract, so they appear
                        ' after the item lines in the result list.
                        CreateLigneTarificationSpecifiqueMatTP_Unique(contrat, b, _lstLg)
                    End If
                    'tarification special sur imm, les groupe ou frais sur la location
                    If contrat.TarificationLoc.TarificationSpecifique.TarificationImmo IsNot Nothing Then
                        CreateLigneTarificationSpecifiqueImmo_Unique(contrat, b, _lstLg)
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub CreateLigneTarificationSpecifiqueMatTP_ParItem(ByVal _tmpItem As Item, ByVal _tarifBase As TarifsBaseItem, ByVal _contrat As ContratLocation, ByVal b As BlocGrilleComplement, ByVal _lstLg As List(Of LigneGrille))
        Dim tarif As TarificationSpecifMaterielTP = _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP
        Dim lstSpec As New List(Of LigneGrille)
        If lstSpec.Count > 0 Then
            For Each lg As LigneGrille In lstSpec
                _lstLg.Add(lg)
                b.TotalGeneral += CDec(lg.TotalLigne)
                _contrat.ToTalHTBloComplement += CDec(lg.TotalLigne)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the flat MatTP fee lines of one contract in a fixed order: start-up, cleaning, fuel,
    ''' repair, then miscellaneous. A fee of zero or less produces no line.
    ''' </summary>
    Private Sub CreateLigneTarificationSpecifiqueMatTP_Unique(ByVal _contrat As ContratLocation, ByVal b As BlocGrilleComplement, ByVal _lstLg As List(Of LigneGrille))
        Dim tarif As TarificationSpecifMaterielTP = _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP
        Dim lstSpec As New List(Of LigneGrille)
        If tarif.FraisMiseEnService > 0 Then
            Dim ligne As LigneGrille = CreateLigneFraisMiseEnRoute(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.FraisNettoyage > 0 Then
            Dim ligne As LigneGrille = CreateLigneFraisNettoyage(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.FraisCarburant > 0 Then
            Dim ligne As LigneGrille = CreateLigneFraisCarburant(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.FraisReparation > 0 Then
            Dim ligne As LigneGrille = CreateLigneFraisReparation(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.FraisDivers > 0 Then
            Dim ligne As LigneGrille = CreateLignefraisDivers(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        ' Each line's TotalLigne string is converted back with CDec to feed the totals. For
        ' example, start-up 80, cleaning 0 and fuel 45.5 give two lines and add 125.5 to both
        ' b.TotalGeneral and the contract's HT total.
        If lstSpec.Count > 0 Then
            For Each lg As LigneGrille In lstSpec
                _lstLg.Add(lg)
                b.TotalGeneral += CDec(lg.TotalLigne)
                _contrat.ToTalHTBloComplement += CDec(lg.TotalLigne)
            Next
        End If

    End Sub


    ''' <summary>
    ''' Builds the start-up fee line. The duration is fixed at 1, so the line total equals the fee.
    ''' Column 9 holds the quantity, column 10 the unit price and column 12 the total.
    ''' </summary>
    Protected Function CreateLigneFraisMiseEnRoute(ByVal _contrat As ContratLocation, ByVal _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim dureeLocation As Decimal = 1
        lg.TypeLigneGrille = BlocItemType.FraisMiseEnRoute
        lg.ValeurCol1 = "Frais de mise en service (n° " & _contrat.Location.IdEvenement & ")"
        lg.ValeurCol9 = String.Format("{0:0.00}", dureeLocation)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisMiseEnService)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisMiseEnService * dureeLocation)
        ' TotalLigne keeps the unformatted value (45.5 stays "45.5") while ValeurCol12 shows two
        ' decimals ("45.50"). Because CStr here and CDec in the caller both use the current
        ' culture, the round trip gives back the same decimal.
        lg.TotalLigne = CStr(_t.FraisMiseEnService * dureeLocation)
        lg.Libelle = lg.ValeurCol1
        lg.MontantUnitaire = _t.FraisMiseEnService
        lg.Duree = dureeLocation
        lg.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lg.PourcentageReduction = 0
        lg.IdItem = 0
        lg.IdEvt = _contrat.Location.IdEvenement
        lg.IdFactEntete = 0
        lg.IdMasterEvt = _contrat.Location.IdMasterLocation
        ' The line is registered in m_LstLigneGrilleForBdd inside this function, whatever the
        ' caller does with the returned line, so each call adds one more entry to that list.
        m_LstLigneGrilleForBdd.Add(lg)
        Return lg
    End Function
    ''' <summary>
    ''' Cleaning fee line, with the same layout, unit duration, contract TVA rate and registration
    ''' as the start-up fee line; its label carries the rental event number.
    ''' </summary>
    Protected Function CreateLigneFraisNettoyage(ByVal _contrat As ContratLocation, ByVal _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim dureeLocation As Decimal = 1
        lg.TypeLigneGrille = BlocItemType.NettoyageRestitution
        lg.ValeurCol1 = "Nettoyage (n° " & _contrat.Location.IdEvenement & ")"
        lg.ValeurCol9 = String.Format("{0:0.00}", dureeLocation)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisNettoyage)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisNettoyage * dureeLocation)
        lg.TotalLigne = CStr(_t.FraisNettoyage * dureeLocation)
        lg.Libelle = lg.ValeurCol1
        lg.MontantUnitaire = _t.FraisNettoyage
        lg.Duree = dureeLocation
        lg.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lg.PourcentageReduction = 0
        lg.IdItem = 0
        lg.IdEvt = _contrat.Location.IdEvenement
        lg.IdFactEntete = 0
        lg.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(lg)
        Return lg
    End Function
    ''' <summary>
    ''' Fuel fee line, built like the other flat MatTP fees: quantity 1 in column 9, the fee in
    ''' columns 10 and 12, and the contract TVA rate.
    ''' </summary>
    Protected Function CreateLigneFraisCarburant(ByVal _contrat As ContratLocation, ByVal _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim dureeLocation As Decimal = 1
        lg.TypeLigneGrille = BlocItemType.FraisCarburant
        lg.ValeurCol1 = "Carburant (n° " & _contrat.Location.IdEvenement & ")"
        lg.ValeurCol9 = String.Format("{0:0.00}", dureeLocation)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisCarburant)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisCarburant * dureeLocation)
        lg.TotalLigne = CStr(_t.FraisCarburant * dureeLocation)
        lg.Libelle = lg.ValeurCol1
        lg.MontantUnitaire = _t.FraisCarburant
        lg.Duree = dureeLocation
        lg.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lg.PourcentageReduction = 0
        lg.IdItem = 0
        lg.IdEvt = _contrat.Location.IdEvenement
        lg.IdFactEntete = 0
        lg.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(lg)
        Return lg
    End Function
    ''' <summary>
    ''' Repair fee line, built like the other flat MatTP fees and tagged with the FraisReparation
    ''' line type.
    ''' </summary>
    Protected Function CreateLigneFraisReparation(ByVal _contrat As ContratLocation, ByVal _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim dureeLocation As Decimal = 1
        lg.TypeLigneGrille = BlocItemType.FraisReparation
        lg.ValeurCol1 = "Réparation (n° " & _contrat.Location.IdEvenement & ")"
        lg.ValeurCol9 = String.Format("{0:0.00}", dureeLocation)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisReparation)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisReparation * dureeLocation)
        lg.TotalLigne = CStr(_t.FraisReparation * dureeLocation)
        lg.Libelle = lg.ValeurCol1
        lg.MontantUnitaire = _t.FraisReparation
        lg.Duree = dureeLocation
        lg.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lg.PourcentageReduction = 0
        lg.IdItem = 0
        lg.IdEvt = _contrat.Location.IdEvenement
        lg.IdFactEntete = 0
        lg.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(lg)
        Return lg
    End Function
    ''' <summary>
    ''' Miscellaneous MatTP fee line, built like the other flat fees and tagged with the FraisDivers
    ''' line type.
    ''' </summary>
    Protected Function CreateLignefraisDivers(ByVal _contrat As ContratLocation, ByVal _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim dureeLocation As Decimal = 1
        lg.TypeLigneGrille = BlocItemType.FraisDivers
        lg.ValeurCol1 = "Frais divers (n° " & _contrat.Location.IdEvenement & ")"
        lg.ValeurCol9 = String.Format("{0:0.00}", dureeLocation)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisDivers)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisDivers * dureeLocation)
        lg.TotalLigne = CStr(_t.FraisDivers * dureeLocation)
        lg.Libelle = lg.ValeurCol1
        lg.MontantUnitaire = _t.FraisDivers
        lg.Duree = dureeLocation
        lg.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lg.PourcentageReduction = 0
        lg.IdItem = 0
        lg.IdEvt = _contrat.Location.IdEvenement
        lg.IdFactEntete = 0
        lg.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(lg)
        Return lg
    End Function
    ''' <summary>
    ''' Builds the immo service lines for one rented item. Each service line needs both the
    ''' contract-level switch or count and a positive base price on the item, and lines are appended
    ''' in the fixed order checked below.
    ''' </summary>
    Private Sub CreateLigneTarificationSpecifiqueImmo_ParItem(ByVal _tmpItem As Item, ByVal _tarifBase As TarifsBaseItem, ByVal _contrat As ContratLocation, ByVal b As BlocGrilleComplement, ByVal _lstLg As List(Of LigneGrille))
        Dim tarif As TarificationSpecifImmo = _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo
        Dim lstSpec As New List(Of LigneGrille)
        ' For the switch-based services, the flag comes from the contract's immo tarification
        ' while the price comes from the item. A flag set on an item whose base price is 0
        ' therefore produces no line.
        If tarif.AppliquerHonoraireAgence AndAlso _tarifBase.TarifHonoraireAgence > 0 Then
            Dim ligne As LigneGrille = CreateLigneHonoraireAgence(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerNettoyageFinSejour AndAlso _tarifBase.TarifNettoyageFinSejour > 0 Then
            Dim ligne As LigneGrille = CreateLigneNettoyageFinSejour(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerFournitureDrap AndAlso _tarifBase.TarifFournitureDrap > 0 Then
            Dim ligne As LigneGrille = CreateLigneFournitureDrap(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerMenageJournalier AndAlso _tarifBase.TarifFemmeMenage > 0 Then
            Dim ligne As LigneGrille = CreateLigneMenageJournalier(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerFournitureLinge AndAlso _tarifBase.TarifFournitureLinge > 0 Then
            Dim ligne As LigneGrille = CreateLigneFournitureLinge(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerFournitureVaisselle AndAlso _tarifBase.TarifFournitureVaisselle > 0 Then
            Dim ligne As LigneGrille = CreateLigneFournitureVaisselle(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerFournitureOrdi AndAlso _tarifBase.TarifOrdinateur > 0 Then
            Dim ligne As LigneGrille = CreateLigneFournitureOrdinateur(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerInternet AndAlso _tarifBase.TarifInternet > 0 Then
            Dim ligne As LigneGrille = CreateLigneInternet(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerWifi AndAlso _tarifBase.TarifWifi > 0 Then
            Dim ligne As LigneGrille = CreateLigneWifi(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerElec AndAlso _tarifBase.TarifElec > 0 Then
            Dim ligne As LigneGrille = CreateLigneElec(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerChauffage AndAlso _tarifBase.TarifChauffage > 0 Then
            Dim ligne As LigneGrille = CreateLigneChauffage(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerEau AndAlso _tarifBase.TarifEau > 0 Then
            Dim ligne As LigneGrille = CreateLigneEau(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.AppliquerGaz AndAlso _tarifBase.TarifGaz > 0 Then
            Dim ligne As LigneGrille = CreateLigneGaz(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        ' From here the gate is a count on the contract instead of a flag: tourist-tax persons,
        ' animals, extra adults and extra children. A count of 0 skips the line even when the item
        ' has a price.
        If tarif.NombrePersTaxeSejour > 0 AndAlso _tarifBase.TarifTaxeSejour > 0 Then
            Dim ligne As LigneGrille = CreateLigneTaxeSejour(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.NombreAnimaux > 0 AndAlso _tarifBase.TarifAnimal > 0 Then
            Dim ligne As LigneGrille = CreateLigneAnimaux(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.NombreAdultSupp > 0 AndAlso _tarifBase.TarifAdultSupp > 0 Then
            Dim ligne As LigneGrille = CreateLigneAdultSupp(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.NombreEnfantSupp > 0 AndAlso _tarifBase.TarifEnfantSupp > 0 Then
            Dim ligne As LigneGrille = CreateLigneEnfantSupp(_tmpItem, _tarifBase, _contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        ' The item's lines are added to the shared list and to both totals in the same pass, using
        ' the value parsed back from each TotalLigne.
        If lstSpec.Count > 0 Then
            For Each lg As LigneGrille In lstSpec
                _lstLg.Add(lg)
                b.TotalGeneral += CDec(lg.TotalLigne)
                _contrat.ToTalHTBloComplement += CDec(lg.TotalLigne)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the flat immo amounts of one contract: vehicle, leisure, telephone and miscellaneous.
    ''' Their amounts come from the contract's immo tarification itself, not from any item's base
    ''' prices, and zero or negative amounts are skipped.
    ''' </summary>
    Private Sub CreateLigneTarificationSpecifiqueImmo_Unique(ByVal _contrat As ContratLocation, ByVal b As BlocGrilleComplement, ByVal _lstLg As List(Of LigneGrille))
        Dim tarif As TarificationSpecifImmo = _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo
        Dim lstSpec As New List(Of LigneGrille)
        If tarif.MontantVehicule > 0 Then
            Dim ligne As LigneGrille = CreateLigneVehicule(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.MontantLoisir > 0 Then
            Dim ligne As LigneGrille = CreateLigneLoisirSupp(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.MontantTel > 0 Then
            Dim ligne As LigneGrille = CreateLigneTelSupp(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        If tarif.MontantFraisDivers > 0 Then
            Dim ligne As LigneGrille = CreateLigneFraisDiversImmo(_contrat, tarif)
            If ligne IsNot Nothing Then
                lstSpec.Add(ligne)
            End If
        End If
        ' As in the other builders, the contract-level lines join the shared list and raise both
        ' b.TotalGeneral and the contract's HT complement total by each line's parsed total.
        If lstSpec.Count > 0 Then
            For Each lg As LigneGrille In lstSpec
                _lstLg.Add(lg)
                b.TotalGeneral += CDec(lg.TotalLigne)
                _contrat.ToTalHTBloComplement += CDec(lg.TotalLigne)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the agency-fee line for one item. Unlike the flat MatTP fees, it puts the quantity in
    ''' column 10 and the unit price in column 11. For example, a base fee of 250 gives "1.00",
    ''' "250.00" and "250.00" in columns 10 to 12 and TotalLigne "250".
    ''' </summary>
    Protected Function CreateLigneHonoraireAgence(ByVal _tmpItem As Item, ByVal _tarifBase As TarifsBaseItem, ByVal _contrat As ContratLocation, ByVal _t As TarificationSpecifImmo) As LigneGrille
        Dim lg As New LigneGrille
        Dim dureeLocation As Decimal = 1
        lg.ValeurCol1 = "Honoraires agence"
        lg.ValeurCol10 = String.Format("{0:0.00}", dureeLocation)
        lg.ValeurCol11 = String.Format("{0:0.00}", _tarifBase.TarifHonoraireAgence)
        lg.ValeurCol12 = String.Format("{0:0.00}", _tarifBase.TarifHonoraireAgence * dureeLocation)
        lg.TotalLigne = CStr(_tarifBase.TarifHonoraireAgence * dureeLocation)
        lg.TypeLigneGrille = BlocItemType.HonoraireAgence
        lg.Libelle = lg.ValeurCol1
        lg.MontantUnitaire = _tarifBase.TarifHonoraireAgence
        lg.Duree = dureeLocation
        ' The contract-line quantity and base amount are filled here. These two fields are not set
        ' by the flat MatTP fee builders above.
        lg.QtyForLigneContrat = dureeLocation
        lg.MontantBaseForLigneContrat = _tarifBase.TarifHonoraireAgence
        lg.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lg.PourcentageReduction = 0
        ' The line carries the item's id, so a consumer can tie the fee to the rented item as well
        ' as to the rental event and master rental.
        lg.IdItem = _tmpItem.IdItem
        lg.IdEvt = _contrat.Location.IdEvenement
        lg.IdFactEntete = 0
        lg.IdMasterEvt = _contrat.Location.IdMasterLocation
        m_LstLigneGrilleForBdd.Add(lg)
        Return lg
    End Function

#End Region

End Class
