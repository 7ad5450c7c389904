' Builds the "items rented" grid of a master rental contract printout and draws it onto PDF pages.
' CreateBlocGrilleItemsLoues asks constuitBlocGrilleItemLouer for a block, which sets column
' titles and widths from the print options, fits the widths to the page, then turns each rented
' item of each contract into grid rows priced by the contract's tariff type. Pricing writes into
' shared state: the block's TotalGeneral, each contract's TotalHTBlocLoc, the master contract's
' lstLigneBlocLoc, and m_LstLigneGrilleForBdd, which receives a second, differently shaped row per
' priced item. Rendering places the block below the last drawn rectangle and continues on one
' added page when the rows do not all fit.
Imports galrarix.soltetia.CoreStd
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Drawing

Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract

#Region " Variables "


#End Region

#Region " Méthodes "

#Region " Bloc item loué "

    ''' <summary>
    ''' Returns the rectangle from the last Render call. The grid starts 15 below
    ''' InfosDernierRectangleDessiner, 20 from the left edge and 40 narrower than the page. The
    ''' renderer is given the page height left below the previous rectangle's bottom, minus 20.
    ''' Example: with a page height of 842 and a last rectangle at Y 600 of height 100, the grid
    ''' starts at 715 and is given 122.
    ''' </summary>
    Private Function CreateBlocGrilleItemsLoues(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation,
                                         ByVal _options As OptionsPrinting) As RectangleF

        ' Building the block reruns pricing, so every call appends to m_LstLigneGrilleForBdd again
        ' and replaces the master contract's lstLigneBlocLoc.
        m_BlocGrilleItemLouer = constuitBlocGrilleItemLouer(_Mastercontrat, _options)

        ' Height is left at 0. The room available is passed to the renderer as a separate
        ' argument.
        Dim rect As New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 15),
                                      CInt(page1.Width) - 40, 0)

        m_BlocGrilleItemLouer.Rectangle = rect

        ' The sixth argument is False here and True for the continuation renderer built below. All
        ' other settings are the same.
        Dim blocRenderer As New BlocGrilleItemLouerRenderer(m_BlocGrilleItemLouer, m_Font, m_FontBold, m_Font,
                                                            CInt(page1.Height) - CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20),
                                                            False, m_pdfTools, m_hauteurLigneMiniBlocGrille, True, False)
        ' This first Render, with False, has its result discarded. Afterwards
        ' EnregistrementDejaEcrit is compared with the row count to decide whether the grid fits.
        Dim res As RectangleF = blocRenderer.Render(_g, False)



        ' Equal counts take the single-page path.
        If m_BlocGrilleItemLouer.EnregistrementDejaEcrit = m_BlocGrilleItemLouer.LigneGrilleList.Count Then

            ' The counter returns to 0 before drawing with True, so the drawing pass starts with
            ' no rows counted as written.
            m_BlocGrilleItemLouer.EnregistrementDejaEcrit = 0
            Return blocRenderer.Render(_g, True)

        Else
            ' Rows are drawn on the current page. The counter is not reset, so the renderer built
            ' below receives the block with that count already set.
            blocRenderer.Render(_g, True)

            ' Y 10 and height 20 mark the top of the new page. Later blocks and the remaining
            ' height are measured from there.
            InfosDernierRectangleDessiner.Y = 10
            InfosDernierRectangleDessiner.Height = 20

            ' With these values the remaining height is the page height minus 50, for example 792
            ' for a page height of 842.
            m_HauteurPageRestante = CInt(page1.Height) -
                                    CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20)

            ' The continuation starts at Y 50, which is 20 below the reset rectangle instead of
            ' the 15 used on the first page.
            rect = New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20),
                                      CInt(page1.Width) - 40, 0)

            m_BlocGrilleItemLouer.Rectangle = rect

            blocRenderer = New BlocGrilleItemLouerRenderer(m_BlocGrilleItemLouer, m_Font, m_FontBold, m_Font,
                                                           CInt(page1.Height) - CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20),
                                                           True, m_pdfTools, m_hauteurLigneMiniBlocGrille, True, False)

            ' The added page is numbered from m_numPageCourante plus the pages already added. The
            ' counter is then bumped, so a later overflow gets the next number.
            AddPage(_Mastercontrat, _options, m_numPageCourante + nbPageSupplementaire)
            nbPageSupplementaire += 1
            ' After AddPage the rest of the grid is drawn through gxPageDouble instead of the
            ' caller's graphics, in a single pass whose rectangle is returned.
            _g = gxPageDouble
            Return blocRenderer.Render(_g, True)
        End If

    End Function

    ''' <summary>
    ''' The order matters. DefinitStructureTableauItemLocVierge gives column 1 whatever width the
    ''' other columns leave, so it must run after ConfigureParamBlocItemLouerWithOptions has set
    ''' those widths. Rows are built last.
    ''' </summary>
    Private Function constuitBlocGrilleItemLouer(ByVal _MasterContrat As MasterContratLocation,
                                                ByVal _options As OptionsPrinting) As BlocGrilleItemLouer

        Dim b As New BlocGrilleItemLouer

        ConfigureParamBlocItemLouerWithOptions(b, _options)

        DefinitStructureTableauItemLocVierge(b, _MasterContrat, _options)

        ConstruitLignesBlocItemLouer(_MasterContrat, b, _options)

        Return b
    End Function

    ''' <summary>
    ''' Empty option titles fall back to French default labels. Columns 2, 7 and 8 exist only when
    ''' their option title is set; otherwise their width and title are cleared. The other columns
    ''' always get a fixed starting width, which DefinitStructureTableauItemLocVierge may later set
    ''' to 0 or, for column 1, replace.
    ''' </summary>
    Private Sub ConfigureParamBlocItemLouerWithOptions(ByVal b As BlocGrilleItemLouer,
                                                       ByVal _options As OptionsPrinting)

        b.TailleCol1 = 250
        If _options.ElementLouerTitreCol1 <> "" Then
            b.TitreCol1 = _options.ElementLouerTitreCol1
        Else
            b.TitreCol1 = "Désignation"
        End If

        If _options.ElementLouerTitreCol2 <> "" Then
            b.TailleCol2 = 35
            b.TitreCol2 = _options.ElementLouerTitreCol2
        Else
            b.TailleCol2 = 0
            b.TitreCol2 = ""
        End If

        b.TailleCol3 = 35
        If _options.ElementLouerTitreCol3 <> "" Then
            b.TitreCol3 = _options.ElementLouerTitreCol3
        Else
            b.TitreCol3 = "Aller"
        End If

        b.TailleCol4 = 35
        If _options.ElementLouerTitreCol4 <> "" Then
            b.TitreCol4 = _options.ElementLouerTitreCol4
        Else
            b.TitreCol4 = "Retour"
        End If

        ' The over-titles span the column pairs 3-4 and 5-6, and they also fall back to default
        ' text when empty.
        If _options.ElementLouerSurTitreCol3et4 <> "" Then
            b.SurTitreCol3et4 = _options.ElementLouerSurTitreCol3et4
        Else
            b.SurTitreCol3et4 = "Hrs/Kms Machine"
        End If

        b.TailleCol5 = 35
        If _options.ElementLouerTitreCol5 <> "" Then
            b.TitreCol5 = _options.ElementLouerTitreCol5
        Else
            b.TitreCol5 = "Aller"
        End If

        b.TailleCol6 = 35
        If _options.ElementLouerTitreCol6 <> "" Then
            b.TitreCol6 = _options.ElementLouerTitreCol6
        Else
            b.TitreCol6 = "Retour"
        End If

        If _options.ElementLouerSurTitreCol5et6 <> "" Then
            b.SurTitreCol5et6 = _options.ElementLouerSurTitreCol5et6
        Else
            b.SurTitreCol5et6 = "Niveau Carburant"
        End If

        If _options.ElementLouerTitreCol7 <> "" Then
            b.TailleCol7 = 40
            b.TitreCol7 = _options.ElementLouerTitreCol7
        Else
            b.TailleCol7 = 0
            b.TitreCol7 = ""
        End If

        If _options.ElementLouerTitreCol8 <> "" Then
            b.TailleCol8 = 40
            b.TitreCol8 = _options.ElementLouerTitreCol8
        Else
            b.TailleCol8 = 0
            b.TitreCol8 = ""
        End If

        b.TailleCol9 = 30
        If _options.ElementLouerTitreCol9 <> "" Then
            b.TitreCol9 = _options.ElementLouerTitreCol9
        Else
            b.TitreCol9 = "Nb Elément"
        End If

        b.TailleCol10 = 30
        If _options.ElementLouerTitreCol10 <> "" Then
            b.TitreCol10 = _options.ElementLouerTitreCol10
        Else
            b.TitreCol10 = "Durée"
        End If

        b.TailleCol11 = 50
        If _options.ElementLouerTitreCol11 <> "" Then
            b.TitreCol11 = _options.ElementLouerTitreCol11
        Else
            b.TitreCol11 = "Prix Unit. HT"
        End If

        b.TailleCol12 = 40
        If _options.ElementLouerTitreCol12 <> "" Then
            b.TitreCol12 = _options.ElementLouerTitreCol12
        Else
            b.TitreCol12 = "Total HT"
        End If

    End Sub

    ''' <summary>
    ''' Sets fixed heights for the header and title, sets the table width to match the rectangle
    ''' used when drawing, applies the visibility flags, and finally lets column 1 take the leftover
    ''' width.
    ''' </summary>
    Private Sub DefinitStructureTableauItemLocVierge(ByVal b As BlocGrilleItemLouer,
                                                     ByVal _MasterContrat As MasterContratLocation,
                                                     ByVal _options As OptionsPrinting)

        b.HauteurEnteteTableau = 30
        b.HauteurPiedTableau = 0
        b.HauteurTitreBloc = 15
        b.HauteurTotalTableau = 0
        b.LargeurTableau = CInt(page1.Width) - 40

        ' Hiding a column only sets its width to 0; its title stays. Column 7 has no visibility
        ' flag, so it shows whenever its option title is set. Column 1's flag is overwritten by
        ' the final width computation.
        If Not _options.AfficherElementLouerCol1 Then b.TailleCol1 = 0
        If Not _options.AfficherElementLouerCol2 Then b.TailleCol2 = 0
        If Not _options.AfficherElementLouerCol3 Then b.TailleCol3 = 0
        If Not _options.AfficherElementLouerCol4 Then b.TailleCol4 = 0
        If Not _options.AfficherElementLouerCol5 Then b.TailleCol5 = 0
        If Not _options.AfficherElementLouerCol6 Then b.TailleCol6 = 0
        If Not _options.AfficherElementLouerCol8 Then b.TailleCol8 = 0
        If Not _options.AfficherElementLouerCol9 Then b.TailleCol9 = 0
        If Not _options.AfficherElementLouerCol10 Then b.TailleCol10 = 0
        If Not _options.AfficherElementLouerCol11 Then b.TailleCol11 = 0
        If Not _options.AfficherElementLouerCol12 Then b.TailleCol12 = 0

        b.TailleCaseTotal = 90

        Dim libelleNbElement As String = "Nb Elément"
        Dim libelleDuree As String = "Durée"

        ' Titles are taken from the options again, so a non-empty option always wins. Empty ones
        ' keep the values already set, except columns 9 and 10, which fall back to
        ' libelleNbElement and libelleDuree.
        If _options.ElementLouerSurTitreCol3et4 <> "" Then b.SurTitreCol3et4 = _options.ElementLouerSurTitreCol3et4
        If _options.ElementLouerSurTitreCol5et6 <> "" Then b.SurTitreCol5et6 = _options.ElementLouerSurTitreCol5et6
        If _options.ElementLouerTitreCol1 <> "" Then b.TitreCol1 = _options.ElementLouerTitreCol1
        If _options.ElementLouerTitreCol2 <> "" Then b.TitreCol2 = _options.ElementLouerTitreCol2
        If _options.ElementLouerTitreCol3 <> "" Then b.TitreCol3 = _options.ElementLouerTitreCol3
        If _options.ElementLouerTitreCol4 <> "" Then b.TitreCol4 = _options.ElementLouerTitreCol4
        If _options.ElementLouerTitreCol5 <> "" Then b.TitreCol5 = _options.ElementLouerTitreCol5
        If _options.ElementLouerTitreCol6 <> "" Then b.TitreCol6 = _options.ElementLouerTitreCol6
        If _options.ElementLouerTitreCol7 <> "" Then b.TitreCol7 = _options.ElementLouerTitreCol7
        If _options.ElementLouerTitreCol8 <> "" Then b.TitreCol8 = _options.ElementLouerTitreCol8

        If _options.ElementLouerTitreCol9 <> "" Then
            b.TitreCol9 = _options.ElementLouerTitreCol9
        Else
            b.TitreCol9 = libelleNbElement
        End If

        If _options.ElementLouerTitreCol10 <> "" Then
            b.TitreCol10 = _options.ElementLouerTitreCol10
        Else
            b.TitreCol10 = libelleDuree
        End If

        If _options.ElementLouerTitreCol11 <> "" Then b.TitreCol11 = _options.ElementLouerTitreCol11
        If _options.ElementLouerTitreCol12 <> "" Then b.TitreCol12 = _options.ElementLouerTitreCol12

        ' Without an option the block title defaults to "Eléments loués".
        If _options.TitreBlocElementLouer <> "" Then
            b.TitreBloc = _options.TitreBlocElementLouer
        Else
            b.TitreBloc = "Eléments loués"
        End If

        ' The grand total starts at 0 here. Only the pricing methods that run afterwards increase
        ' it.
        b.TitreLigneTotal = ""
        b.TotalGeneral = 0

        ' Example: with page1.Width at 595 the table is 555 wide. With default widths, columns 2,
        ' 7 and 8 at 0 and nothing hidden, the other columns sum to 290, so column 1 gets 265.
        b.TailleCol1 = b.LargeurTableau - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 -
                       b.TailleCol7 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12

    End Sub

    ''' <summary>
    ''' Rebuilds the grid rows for every contract of the master contract. When the contract list is
    ''' Nothing or empty, nothing is cleared and b.LigneGrilleList is not assigned.
    ''' </summary>
    Private Sub ConstruitLignesBlocItemLouer(ByVal _MasterContrat As MasterContratLocation,
                                         ByVal b As BlocGrilleItemLouer,
                                         ByVal _options As OptionsPrinting)

        Dim lstLigneGrille As List(Of LigneGrille)


        If _MasterContrat.lstContratLoc IsNot Nothing AndAlso _
            _MasterContrat.lstContratLoc.Count > 0 Then
            lstLigneGrille = New List(Of LigneGrille)
            ' The delivery and complement line lists are emptied as well, although only the rental
            ' list is refilled here.
            _MasterContrat.lstLigneBlocLoc.Clear()
            _MasterContrat.lstLigneBlocLivr.Clear()
            _MasterContrat.lstLigneBlocComplement.Clear()

            ' Null contracts are skipped. Every other contract has its totals zeroed before any
            ' pricing, so rebuilding does not add onto earlier totals.
            For Each contrat As ContratLocation In _MasterContrat.lstContratLoc
                If contrat IsNot Nothing Then
                    contrat.TotalHTBlocLoc = 0
                    contrat.TotalReducClientLoc = 0
                    ' Only contracts whose location has a positive IdEvenement and at least one
                    ' rented item produce rows.
                    If contrat.Location IsNot Nothing AndAlso _
                        contrat.Location.IdEvenement > 0 Then

                        'construction bloc articles
                        If contrat.ListItemLouer IsNot Nothing AndAlso _
                            contrat.ListItemLouer.Count > 0 Then
                            CreateLignesBlocItemLouer(contrat, b, _options, lstLigneGrille)
                        End If
                    End If
                End If
            Next contrat
            ' The same list instance goes to the master contract and to the block, so changes made
            ' through one are seen through the other.
            _MasterContrat.lstLigneBlocLoc = lstLigneGrille
            b.LigneGrilleList = lstLigneGrille
        End If

    End Sub
    ''' <summary>
    ''' Appends the rows for one contract and updates the totals. A tariff with a positive
    ''' IdTarification selects pricing by TypeTotal. Without such a tariff, rows carry only a label
    ''' and a quantity.
    ''' </summary>
    Private Sub CreateLignesBlocItemLouer(ByVal _contrat As ContratLocation,
                                          ByVal b As BlocGrilleItemLouer,
                                          ByVal _options As OptionsPrinting,
                                          ByVal _lstLigneGrille As List(Of LigneGrille))

        Dim lgFactTempo As LigneGrille = Nothing
        Dim montantTTCFixe As Decimal

        If _contrat.TarificationLoc IsNot Nothing AndAlso _
            _contrat.TarificationLoc.IdTarification > 0 Then


            ' montantTTCFixe starts at 0 for every tariff type.
            montantTTCFixe = 0
            ' A TypeTotal not listed here adds no rows.
            Select Case _contrat.TarificationLoc.TypeTotal
                Case EnumTypeTotalTarification.TotalFixe 'forfait fixe
                    montantTTCFixe = 0
                    ' Each item gets one row, and the same montantTTCFixe variable is passed to
                    ' each call and then to the subtotal row.
                    For Each it As Item In _contrat.ListItemLouer
                        lgFactTempo = CreateFactLigneLocWithTotalFixe(_contrat,
                                                                      it,
                                                                      _contrat.ListItemLouer.Count, _options, montantTTCFixe)
                        _lstLigneGrille.Add(lgFactTempo)

                    Next
                    ' A subtotal row is added only when there is more than one item.
                    If _contrat.ListItemLouer.Count > 1 Then
                        lgFactTempo = CreateLigneSousTotalForfaitFixe(_contrat,
                                                            montantTTCFixe,
                                                            _contrat.ListItemLouer.Count,
                                                            _options)
                        _lstLigneGrille.Add(lgFactTempo)
                    End If
                    ' Only the last row added counts toward the totals: the subtotal when there
                    ' are several items, otherwise the single item row. The individual item rows
                    ' are not summed here.
                    b.TotalGeneral += CDec(lgFactTempo.TotalLigne)
                    _contrat.TotalHTBlocLoc += CDec(lgFactTempo.TotalLigne)


                ' Follows the same pattern as the fixed package, using the per-day helpers.
                ' montantTTCFixe is still 0 from before the Select.
                Case EnumTypeTotalTarification.TotalFixeJournalier 'forfait fixe journalier
                    For Each it As Item In _contrat.ListItemLouer
                        lgFactTempo = CreateFactLigneLocWithTotalFixeJournalier(_contrat,
                                                                      it,
                                                                      _contrat.ListItemLouer.Count, _options, montantTTCFixe)
                        _lstLigneGrille.Add(lgFactTempo)

                    Next

                    If _contrat.ListItemLouer.Count > 1 Then
                        lgFactTempo = CreateLigneSousTotalForfaitJournalier(_contrat,
                                                                            montantTTCFixe,
                                                                            _contrat.ListItemLouer.Count,
                                                                            _options)
                        _lstLigneGrille.Add(lgFactTempo)
                    End If
                    b.TotalGeneral += CDec(lgFactTempo.TotalLigne)
                    _contrat.TotalHTBlocLoc += CDec(lgFactTempo.TotalLigne)


                ' For formula pricing, CreateFactLigneLocWithTotalFormule adds each row's amount
                ' to both totals itself.
                Case EnumTypeTotalTarification.TotalCalculerParFormule 'forfait avec formule
                    CreateFactLigneLocWithTotalFormule(_contrat, b, _options, _lstLigneGrille)

                ' LLD rows add to the contract total only; b.TotalGeneral is left unchanged.
                Case EnumTypeTotalTarification.Total_LLD
                    If _options.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.LLD_1erLoyer Then
                        For Each _item As Item In _contrat.ListItemLouer
                            lgFactTempo = CreateFactLigneLocWithTotal_LLD1erLoyer(_contrat, _item,
                                                                              _contrat.ListItemLouer.Count, _options)
                            _lstLigneGrille.Add(lgFactTempo)
                            _contrat.TotalHTBlocLoc += CDec(lgFactTempo.TotalLigne)
                        Next
                    Else
                        ' Any value other than LLD_1erLoyer is rewritten in the shared options to
                        ' LLD_LoyerSuivant, so the helper and all later contracts see that value.
                        _options.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.LLD_LoyerSuivant
                        For Each _item As Item In _contrat.ListItemLouer
                            lgFactTempo = CreateFactLigneLocWithTotal_LLDLoyerSuivant(_contrat, _item,
                                                                              _contrat.ListItemLouer.Count, _options)
                            _lstLigneGrille.Add(lgFactTempo)
                            _contrat.TotalHTBlocLoc += CDec(lgFactTempo.TotalLigne)
                        Next
                    End If

            End Select

        Else


            ' Without a tariff, each item row has its label in column 1 and its quantity in column
            ' 9. The quantity comes from DicoQtyItemLouer, or is 1 when the item id is absent.
            For Each _item As Item In _contrat.ListItemLouer
                Dim qty As Integer = 1

                If _contrat.DicoQtyItemLouer.ContainsKey(_item.IdItem) Then
                    qty = _contrat.DicoQtyItemLouer.Item(_item.IdItem)
                End If
                lgFactTempo = New LigneGrille
                lgFactTempo.ValeurCol1 = _item.Libelle
                lgFactTempo.ValeurCol9 = String.Format("{0:0}", qty)

                _lstLigneGrille.Add(lgFactTempo)

            Next


            ' The contract's rental total stays 0 because these rows carry no amounts.
            _contrat.TotalHTBlocLoc = 0

        End If
    End Sub

    ''' <summary>
    ''' Chooses the base-price source by TypeTarifBase and adds each row's TotalLigne to both the
    ''' block and contract totals. Other TypeTarifBase values add no rows.
    ''' </summary>
    Private Sub CreateFactLigneLocWithTotalFormule(ByVal _contrat As ContratLocation,
                                           ByVal b As BlocGrilleItemLouer,
                                           ByVal _options As OptionsPrinting,
                                           ByVal _lstLigneGrille As List(Of LigneGrille))

        Dim lgFactTempo As LigneGrille = Nothing


        Select Case _contrat.TarificationLoc.TypeTarifBase
            Case EnumTypeTarifBase.TarifUniqueFixeParItem   'tarif de base est un tarif fixe.

                For Each it As Item In _contrat.ListItemLouer
                    lgFactTempo = CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(_contrat, it, _contrat.ListItemLouer.Count, _options)
                    _lstLigneGrille.Add(lgFactTempo)
                    b.TotalGeneral += CDec(lgFactTempo.TotalLigne)
                    _contrat.TotalHTBlocLoc += CDec(lgFactTempo.TotalLigne)

                Next

            Case EnumTypeTarifBase.TarifRenseignerDansFicheItem   'tarif de base est un tarif sur la fiche item

                For Each it As Item In _contrat.ListItemLouer
                    lgFactTempo = CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(_contrat, it,
                                                                                      _contrat.ListItemLouer.Count, _options)
                    _lstLigneGrille.Add(lgFactTempo)
                    b.TotalGeneral += CDec(lgFactTempo.TotalLigne)
                    _contrat.TotalHTBlocLoc += CDec(lgFactTempo.TotalLigne)
                Next

        End Select

    End Sub

#Region "gestion blocITems facturer si tarif de base fixe"
    ''' <summary>
    ''' Prices one item at the tariff's fixed HT base: base times qtyBase times element count.
    ''' Returns the displayed row and also appends a storage row to m_LstLigneGrilleForBdd.
    ''' </summary>
    Protected Overridable Function CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(ByVal _contrat As ContratLocation,
                                                                                      ByVal _it As Item,
                                                                                      ByVal _nbItem As Integer,
                                                                                      ByVal _options As OptionsPrinting) As LigneGrille

        Dim tarifBase As Decimal = _contrat.TarificationLoc.TarifBaseHT
        ' qtyBase, from GetQtyTarifBaseSelonFrequence, is the multiplier shown in column 10.
        Dim qtyBase As Decimal = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it)

        ' The element count defaults to 1 when DicoQtyItemLouer has no entry for the item id.
        Dim nbElement As Integer = 1
        If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
            nbElement = _contrat.DicoQtyItemLouer.Item(_it.IdItem)
        End If

        Dim lgFacturer As New LigneGrille
        lgFacturer.TypeLigneGrille = BlocItemType.LigneLocation
        ' Column 1 holds the item label, the rental dates and the location number, then, on a
        ' second line, the text from AddLibelleUniteTemps.
        lgFacturer.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString() & " au " & _contrat.Location.DateFin.ToShortDateString() & " - loc n° " & _contrat.Location.IdEvenement & ") " + System.Environment.NewLine + AddLibelleUniteTemps(_contrat, "Tarification ") + " - par élément"
        lgFacturer.ValeurCol9 = String.Format("{0:0}", nbElement)
        lgFacturer.ValeurCol10 = String.Format("{0:0.00}", qtyBase)
        lgFacturer.ValeurCol11 = String.Format("{0:0.00}", tarifBase)
        ' Example: a base of 12.50, qtyBase 3 and two elements give 75.00 in column 12 and
        ' TotalLigne. Amounts use two decimals in the current culture and are later read back with
        ' CDec.
        lgFacturer.ValeurCol12 = String.Format("{0:0.00}", (tarifBase * qtyBase * nbElement))
        lgFacturer.TotalLigne = String.Format("{0:0.00}", (tarifBase * qtyBase * nbElement))
        lgFacturer.Libelle = lgFacturer.ValeurCol1
        lgFacturer.NombreElement = nbElement
        lgFacturer.Duree = qtyBase
        ' On the displayed row, MontantUnitaire is the price of one element over the whole
        ' duration (37.50 in the example). The storage row below keeps the bare base (12.50).
        lgFacturer.MontantUnitaire = tarifBase * qtyBase
        lgFacturer.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lgFacturer.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        lgFacturer.IdItem = _it.IdItem
        lgFacturer.IdEvt = _contrat.Location.IdEvenement
        lgFacturer.IdFactEntete = 0
        lgFacturer.IdMasterEvt = _contrat.Location.IdMasterLocation

        ' The storage row sets no display columns. Its label adds "Location" and the element
        ' count, and QtyForLigneContrat is elements times qtyBase (6 in the example).
        Dim lgBdd As New LigneGrille
        lgBdd.TypeLigneGrille = BlocItemType.LigneLocation
        lgBdd.Libelle = "Location " & _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString() & " au " & _contrat.Location.DateFin.ToShortDateString() & " - loc n°" & _contrat.Location.IdEvenement & ") - ( X" & nbElement & " )"
        lgBdd.NombreElement = nbElement
        lgBdd.Duree = qtyBase
        lgBdd.MontantUnitaire = tarifBase
        lgBdd.QtyForLigneContrat = nbElement * qtyBase
        lgBdd.MontantBaseForLigneContrat = tarifBase
        lgBdd.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lgBdd.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        lgBdd.IdItem = _it.IdItem
        lgBdd.IdEvt = _contrat.Location.IdEvenement
        lgBdd.IdFactEntete = 0
        lgBdd.IdMasterEvt = _contrat.Location.IdMasterLocation

        ' Appended on every call; none of these methods clears this list.
        m_LstLigneGrilleForBdd.Add(lgBdd)

        Return lgFacturer

    End Function

#End Region


#Region "gestion blocITems facturer si tarif de base est un tarif à la fiche item"
    ''' <summary>
    ''' Prices one item from the base price on its item record, obtained through
    ''' GetTarifBaseInFicheItem. It builds the same two rows as the fixed-base method, but a per-day
    ''' TTC price is first converted to HT.
    ''' </summary>
    Protected Overridable Function CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(ByVal _contrat As ContratLocation,
                                                                                      ByVal _it As Item,
                                                                                      ByVal _nbItem As Integer,
                                                                                      ByVal _options As OptionsPrinting) As LigneGrille

        Dim qtyBase As Decimal = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it)
        Dim nbElement As Integer = 1


        Dim tarifBase As Decimal = GetTarifBaseInFicheItem(_it, _contrat)


        Dim priceItemUnitaireTTC As Boolean = False

        ' Only the Jour_TTC frequency marks the item price as including tax.
        If _contrat.TarificationLoc.FrequenceTarifBase = FrequenceTarificationEnum.Jour_TTC Then
            priceItemUnitaireTTC = True
        End If


        If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
            nbElement = _contrat.DicoQtyItemLouer.Item(_it.IdItem)
        End If
        Dim tarifBasePourUnElement As Decimal
        If priceItemUnitaireTTC Then

            ' The TTC total is divided by 1 + rate/100, then spread back per element and per
            ' qtyBase unit, so the result equals base / (1 + rate/100). Example: base 24, rate 20,
            ' two elements and qtyBase 3 give 144 TTC, 120 HT and 20 per unit. A zero element
            ' count or qtyBase raises DivideByZeroException.
            Dim _totalTTC As Decimal = tarifBase * nbElement * qtyBase
            Dim _totalHT As Decimal = _totalTTC / (1 + (_contrat.TarificationLoc.TauxTVA / 100))
            tarifBasePourUnElement = (_totalHT / nbElement) / qtyBase
        Else
            ' Otherwise the item price is used as an HT price unchanged.
            tarifBasePourUnElement = tarifBase
        End If


        Dim lgFacturer As New LigneGrille
        lgFacturer.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString() & " au " & _contrat.Location.DateFin.ToShortDateString() & " - loc n° " & _contrat.Location.IdEvenement & ") " + System.Environment.NewLine + AddLibelleUniteTemps(_contrat, "Tarification ") + " - par élément"
        lgFacturer.TypeLigneGrille = BlocItemType.LigneLocation
        lgFacturer.ValeurCol9 = String.Format("{0:0}", nbElement)
        lgFacturer.ValeurCol10 = String.Format("{0:0.00}", qtyBase)
        ' Columns 11 and 12 and TotalLigne use the HT unit price, so in the example the row shows
        ' 20.00 and 120.00.
        lgFacturer.ValeurCol11 = String.Format("{0:0.00}", tarifBasePourUnElement)
        lgFacturer.ValeurCol12 = String.Format("{0:0.00}", (tarifBasePourUnElement * qtyBase * nbElement))
        lgFacturer.TotalLigne = String.Format("{0:0.00}", (tarifBasePourUnElement * qtyBase * nbElement))
        lgFacturer.MontantUnitaire = tarifBasePourUnElement * qtyBase
        lgFacturer.Duree = qtyBase
        lgFacturer.NombreElement = nbElement
        lgFacturer.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lgFacturer.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        lgFacturer.IdItem = _it.IdItem
        lgFacturer.IdEvt = _contrat.Location.IdEvenement
        lgFacturer.IdFactEntete = 0
        lgFacturer.IdMasterEvt = _contrat.Location.IdMasterLocation

        Dim lgBdd As New LigneGrille
        lgBdd.TypeLigneGrille = BlocItemType.LigneLocation
        lgBdd.Libelle = "Location " & _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString() & " au " & _contrat.Location.DateFin.ToShortDateString() & " - loc n°" & _contrat.Location.IdEvenement & ") - ( X" & nbElement & " )"
        lgBdd.NombreElement = nbElement
        lgBdd.Duree = qtyBase
        ' The storage row keeps the HT unit price as both MontantUnitaire and
        ' MontantBaseForLigneContrat.
        lgBdd.MontantUnitaire = tarifBasePourUnElement
        lgBdd.QtyForLigneContrat = nbElement * qtyBase
        lgBdd.MontantBaseForLigneContrat = tarifBasePourUnElement
        lgBdd.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        lgBdd.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
        lgBdd.IdItem = _it.IdItem
        lgBdd.IdEvt = _contrat.Location.IdEvenement
        lgBdd.IdFactEntete = 0
        lgBdd.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(lgBdd)

        Return lgFacturer

    End Function

#End Region

#End Region

#End Region

End Class
