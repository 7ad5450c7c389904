' Lays out one rental contract page on a PdfSharp XGraphics surface and builds its price grid,
' reusing the material-contract printer it inherits from. CreateBlocDeLaPage draws the header,
' title, client, rental, grid, signature and remark blocks from top to bottom. Each block is
' placed from InfosDernierRectangleDessiner, the rectangle of the block drawn just before it. The
' grid is built in a fixed order: columns, rental rows, delivery rows, complement rows (specific
' fees, manual lines, discounts, insurance, deposits, VAT), then totals. These steps pass amounts
' to each other through running totals on the ContratLocation (TotalHTBlocLoc, TotalHTBlocLivr,
' ToTalHTBloComplement and the VAT totals), so each step relies on what earlier steps wrote there.
Imports System.Drawing
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Imports PdfSharp
Imports PdfSharp.Drawing


''' <summary>
''' Overrides the page composition and several line builders of ContratLocMaterielPrinting. The
''' other members used here, such as page1, m_Font, m_pdfTools and InfosDernierRectangleDessiner,
''' are read and written as printing state shared across one page build.
''' </summary>
Public Class ContratLocImmoPrinting
    Inherits ContratLocMaterielPrinting

#Region "Repertiore de page d'impression"
    ''' <summary>
    ''' Crée l'entete de la page
    ''' </summary>
    ''' <param name="_g"></param>
    ''' <param name="_contrat"></param>
    ''' <param name="_options">Options de l'impression</param>
    ''' <remarks></remarks>
    Protected Overrides Sub CreateBlocDeLaPage(_g As XGraphics, _contrat As ContratLocation, _options As OptionsPrinting)
        ' Holds the logo block's height, or 0 when no logo is printed. The company and date blocks
        ' are stretched to at least this height, so the next block starts below the logo even when
        ' their own text is shorter.
        Dim HauteurLogo As Single = 0.0

#Region "Création du bloc Logo"
        If _options.ImprimerLogo = True Then
            ' InfosDernierRectangleDessiner holds the rectangle of the most recently drawn block.
            ' Later blocks read its Y + Height to place themselves underneath, so each assignment
            ' in this method moves the layout cursor down.
            InfosDernierRectangleDessiner = CreateBloclogo(_g, _contrat, _options)
            HauteurLogo = InfosDernierRectangleDessiner.Height
        End If
#End Region

#Region "Création du bloc Infos Société"
        If _options.ImprimerBlocInfoSociete = True Then
            InfosDernierRectangleDessiner = CreateBlocInfosSociete(_g, _contrat)
            ' Only the height is raised, not Y. Example: a 60-high logo and a 40-high company
            ' block leave the rectangle at the company block's Y with height 60.
            If InfosDernierRectangleDessiner.Height < HauteurLogo Then
                InfosDernierRectangleDessiner.Height = HauteurLogo
            End If
        End If
#End Region

#Region "Création du bloc Date Document"
        ' The date block goes through the same stretch as the company block. Whichever of the two
        ' is drawn last decides the cursor that the blocks below start from.
        If _options.ImprimerBlocDateEdition = True Then
            InfosDernierRectangleDessiner = CreateBlocDateCreation(_g, _contrat)
            If InfosDernierRectangleDessiner.Height < HauteurLogo Then
                InfosDernierRectangleDessiner.Height = HauteurLogo
            End If
        End If
#End Region

        ' Applies the configured header height as a minimum for the cursor rectangle, whichever
        ' header blocks were drawn. A HauteurEntete lower than the current height changes nothing.
        If InfosDernierRectangleDessiner.Height < _options.HauteurEntete Then
            InfosDernierRectangleDessiner.Height = _options.HauteurEntete
        End If

#Region "Création du bloc Titre"
        ' AndAlso binds tighter than OrElse, so the condition reads as three pairs: page 1 with
        ' TitrePage1 set, page 2 with TitrePage2 set, or page 3 with TitrePage3 set. From page 4
        ' on, no title block is drawn.
        If m_numPageCourante = 1 AndAlso _options.TitrePage1 <> "" OrElse m_numPageCourante = 2 AndAlso _options.TitrePage2 <> "" OrElse m_numPageCourante = 3 AndAlso _options.TitrePage3 <> "" Then
            InfosDernierRectangleDessiner = CreateBlocTitre(_g, _contrat)
        End If
#End Region

#Region "Création du bloc Infos Client"
        ' The client, rental and grid blocks are drawn unconditionally and in this order, because
        ' each one is placed under the rectangle left by the one before.
        InfosDernierRectangleDessiner = CreateBlocInfosClient(_g, _contrat)
#End Region

#Region "Création du bloc Infos Location"
        InfosDernierRectangleDessiner = CreateBlocInfosLoc(_g, _contrat)
#End Region

#Region "Création du bloc Grille de donnée"
        ' The rectangle returned for the grid becomes the anchor for the signature and remark
        ' blocks that follow.
        InfosDernierRectangleDessiner = CreateBlocGrilleOneCol(_g, _contrat, _options)
#End Region

#Region "Création du bloc Signature Client"
        ' Each optional block after the grid updates the cursor only when it is printed. A skipped
        ' block leaves the next one anchored to the last block that was actually drawn.
        If (_options.ImprimerBlocSignatureClient = True) Then
            InfosDernierRectangleDessiner = CreateBlocSignatureClient(_g, _contrat)
        End If
#End Region

#Region "Création du bloc Signature Société"
        If (_options.ImprimerBlocSignatureSociete = True) Then
            InfosDernierRectangleDessiner = CreateBlocSignatureSociete(_g, _contrat)
        End If
#End Region

#Region "Création du bloc Observation"
        If (_options.ImprimerBlocObservation = True) Then
            InfosDernierRectangleDessiner = CreateBlocObservation(_g, _contrat, _options)
        End If
#End Region

#Region "Ajout d'une mention indiquant l'impression non destiné aux professionnels"
        ' The result of this call is not assigned to InfosDernierRectangleDessiner, so it does not
        ' move the cursor for anything drawn after it.
        If _options.AutorisationPro = False Then
            CreateTexteRestrictionPro(_g)
        End If
#End Region

    End Sub


#End Region


#Region "CreateBloc"


#Region "Bloc Grille Elements Loués"
    ''' <summary>
    ''' Crée le bloc contenant les éléments loués
    ''' </summary>
    ''' <param name="_g"></param>
    ''' <param name="_contrat"></param>
    ''' <remarks></remarks>
    Protected Function CreateBlocGrilleOneCol(_g As XGraphics, _contrat As ContratLocation, _options As OptionsPrinting) As RectangleF

        'Calcul du nombre total de jour de location pour application tarifaire à l'item
        m_NbJourLocationForTarificationBienImmo = CalculNombreJourLocation(_contrat, _options, Nothing)

        ' The day count must be stored before this call. The per-day property fee rows built
        ' inside read m_NbJourLocationForTarificationBienImmo instead of computing it themselves.
        m_BlocGrilleOneCol = constuitBlocGrilleOneCol(_contrat, _options)

        ' The grid starts 10 units below the last block, with 20 units of margin on the left and
        ' 20 on the right (width = page width − 40). The height of 0 is left for the renderer to
        ' resolve. Example: a last block at Y 200 with height 120 puts the grid top at 330.
        Dim RectTarif As Rectangle = New Rectangle(20, InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 10, CInt(page1.Width) - 40, 0)
        m_BlocGrilleOneCol.Rectangle = RectTarif

        ' The height allowed for the grid is the page height minus the bottom of the last block
        ' minus 20. Example: a page height of 842 and a last block ending at 320 leave 502.
        Dim TarifbBlocGrilleOneColRenderer As New BlocGrilleOneColRenderer(m_BlocGrilleOneCol, m_Font, m_FontBold, m_Font, CInt(page1.Height) - CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), False, m_pdfTools, m_hauteurLigneMiniBlocGrille, True, True)
        ' Render returns the rectangle actually drawn. The caller stores it as the new cursor for
        ' the blocks after the grid.
        Return TarifbBlocGrilleOneColRenderer.Render(_g, True)

    End Function

#Region "Construction des valeurs"

    ''' <summary>
    ''' Construit le bloc contenant la décomposition du montant TTC de la location
    ''' </summary>
    ''' <param name="_contrat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function constuitBlocGrilleOneCol(_contrat As ContratLocation, _options As OptionsPrinting) As BlocGrilleOneCol
        ' The build order matters. The column flags are written into _options before the structure
        ' step reads them. Rental totals must exist before delivery is built. The complement steps
        ' compute discounts, insurance and VAT from the rental and delivery totals already stored
        ' on _contrat. ConstruitTotal then adds up whatever those steps left.
        Dim BlocGrilleOneCol As New BlocGrilleOneCol


        '_________________________________________________
        'Paramétrage des options de la grille à une col
        ConfigureParamBlocOneGrilleWithOptions(BlocGrilleOneCol, _options)

        'Définition de la structure du tableau 
        DefinitStructureTableauVierge(BlocGrilleOneCol, _contrat, _options)

        '____________________________________________________________
        'Construction des lignes du bloc
        ConstruitLignesLoc(_contrat, BlocGrilleOneCol, _options)
        ' Delivery follows rental so its rows appear after the rental section. It writes
        ' TotalHTBlocLivr, which the discount and VAT steps of the complement section read.
        ConstruitLignesLivr(_contrat, BlocGrilleOneCol, _options)
        ' Complement comes last among the row builders, so its discount, insurance and VAT steps
        ' see the final rental and delivery totals.
        ConstruitLignesComplement(_contrat, BlocGrilleOneCol, _options)


        '___________________________________________________
        'Construction du Total
        ConstruitTotal(_contrat, BlocGrilleOneCol, _options)


        ' The block is returned without a position. CreateBlocGrilleOneCol assigns its Rectangle
        ' afterwards, once the previous block's bottom is known.
        Return BlocGrilleOneCol

    End Function

    ''' <summary>
    ''' Configure les param du bloc en fonction des options
    ''' </summary>
    ''' <param name="_options"></param>
    ''' <remarks></remarks>
    Private Sub ConfigureParamBlocOneGrilleWithOptions(b As BlocGrilleOneCol, _options As OptionsPrinting)
        '----------------------------------------
        'Configuration des colonnes à afficher
        _options.AfficherElementLouerCol1 = True
        ' Forces the column visibility flags on _options regardless of what the caller set: only
        ' column 1 and columns 10 to 12 stay on. DefinitStructureTableauVierge reads these flags
        ' to zero the widths of the hidden columns.
        _options.AfficherElementLouerCol2 = False
        _options.AfficherElementLouerCol3 = False
        _options.AfficherElementLouerCol4 = False
        _options.AfficherElementLouerCol5 = False
        _options.AfficherElementLouerCol6 = False
        _options.AfficherElementLouerCol7 = False
        _options.AfficherElementLouerCol8 = False
        _options.AfficherElementLouerCol9 = False
        _options.AfficherElementLouerCol10 = True
        _options.AfficherElementLouerCol11 = True
        _options.AfficherElementLouerCol12 = True

        'Définition du Titre de la Col 1
        b.TailleCol1 = 150
        ' An empty custom title falls back to the built-in label. Columns 10, 11 and 12 follow the
        ' same rule below, each with its own fixed width.
        If _options.ElementLouerTitreCol1 <> "" Then
            b.TitreCol1 = _options.ElementLouerTitreCol1
        Else
            b.TitreCol1 = "Désignation"
        End If

        'Définition du Titre et de la largeur de la col 10
        b.TailleCol10 = 30
        If _options.ElementLouerTitreCol10 <> "" Then
            b.TitreCol10 = _options.ElementLouerTitreCol10
        Else
            b.TitreCol10 = "Qty"
        End If

        'Définition du Titre et de la largeur de la col 11
        b.TailleCol11 = 40
        If _options.ElementLouerTitreCol11 <> "" Then
            b.TitreCol11 = _options.ElementLouerTitreCol11
        Else
            b.TitreCol11 = "Prix Unit. HT"
        End If

        'Définition du Titre et de la largeur de la col 12
        b.TailleCol12 = 40
        If _options.ElementLouerTitreCol12 <> "" Then
            b.TitreCol12 = _options.ElementLouerTitreCol12
        Else
            b.TitreCol12 = "Montant HT"
        End If

    End Sub

    ''' <summary>
    ''' Crée la structure vierge du tableau 
    ''' </summary>
    ''' <param name="b"></param>
    ''' <param name="_contrat"></param>
    ''' <remarks></remarks>
    Private Sub DefinitStructureTableauVierge(b As BlocGrilleOneCol, _contrat As ContratLocation, _options As OptionsPrinting)
        b.HauteurEnteteTableau = 30
        b.HauteurPiedTableau = 0
        b.HauteurTitreBloc = 15
        b.HauteurTotalTableau = 0
        ' The table spans the page width minus 40, matching the rectangle width set in
        ' CreateBlocGrilleOneCol.
        b.LargeurTableau = CInt(page1.Width) - 40

        '______________________________________________________________ 
        'Condition d'affichage des colonnes en fonction des options .... basiquement on donne une largeur de 0 
        'si la colonne ne doit pas être affichée
        If _options.AfficherElementLouerCol1 = False Then b.TailleCol1 = 0
        ' A hidden column gets width 0 rather than being dropped, so the width formulas at the end
        ' of this method can subtract every column unconditionally.
        If _options.AfficherElementLouerCol2 = False Then b.TailleCol2 = 0
        If _options.AfficherElementLouerCol3 = False Then b.TailleCol3 = 0
        If _options.AfficherElementLouerCol4 = False Then b.TailleCol4 = 0
        If _options.AfficherElementLouerCol5 = False Then b.TailleCol5 = 0
        If _options.AfficherElementLouerCol6 = False Then b.TailleCol6 = 0
        If _options.AfficherElementLouerCol9 = False Then b.TailleCol8 = 0
        If _options.AfficherElementLouerCol2 = False Then b.TailleCol9 = 0

        If _options.AfficherElementLouerCol10 = False Then b.TailleCol10 = 0
        If _options.AfficherElementLouerCol11 = False Then b.TailleCol11 = 0
        If _options.AfficherElementLouerCol12 = False Then b.TailleCol12 = 0

        ' Width reserved for the total cell. It is not part of the column sum used to size column
        ' 1 or column 7 below.
        b.TailleCaseTotal = 90


        '______________________________________________________________________________
        'Paramétrage des Titres et des texte standards

        Dim strTitreColQty As String = "Qty"
        ' A fixed-total rental tariff relabels the quantity column "Qty (Forfait)". This overrides
        ' the "Qty" set during configuration, unless the options carry a custom title.
        If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TypeTotal = EnumTypeTotalTarification.TotalFixe Then
            strTitreColQty = "Qty (Forfait)"
        End If
        If _options.ElementLouerTitreCol10 <> "" Then
            b.TitreCol10 = _options.ElementLouerTitreCol10
        Else
            b.TitreCol10 = strTitreColQty
        End If
        If _options.ElementLouerTitreCol11 <> "" Then
            b.TitreCol11 = _options.ElementLouerTitreCol11
        End If
        If _options.ElementLouerTitreCol12 <> "" Then
            b.TitreCol12 = _options.ElementLouerTitreCol12
        End If


        ' The block title falls back to "Eléments loués" when the options leave it empty.
        If _options.TitreBlocElementLouer <> "" Then
            b.TitreBloc = _options.TitreBlocElementLouer
        Else
            b.TitreBloc = "Eléments loués"
        End If

        b.TitreLigneTotal = ""
        ' TotalGeneral starts at 0 because the rental builders add to it with +=. ConstruitTotal
        ' later replaces it with the full contract total.
        b.TotalGeneral = 0

        ' The column 7 flag is forced off in ConfigureParamBlocOneGrilleWithOptions, so this first
        ' branch runs and column 1 takes all the remaining width. Example: a table width of 560
        ' with every hidden column already at 0, and columns 10 to 12 at 30, 40 and 40, makes
        ' column 1 560 − 110 = 450, replacing the 150 set earlier.
        If _options.AfficherElementLouerCol7 = False Then
            b.TailleCol7 = 0
            b.TailleCol1 = b.LargeurTableau - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12
        Else
            b.TailleCol7 = b.LargeurTableau - b.TailleCol1 - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12
        End If

    End Sub

    ''' <summary>
    ''' Construit la partie location du bloc 
    ''' </summary>
    ''' <param name="_contrat"></param>
    ''' <param name="b"></param>
    ''' <param name="_options"></param>
    ''' <remarks></remarks>
    Private Sub ConstruitLignesLoc(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)
        ' Rental rows are built only when the contract has a rental event with a positive id and
        ' at least one rented item. Otherwise there is no rental section, no title row, and
        ' TotalHTBlocLoc is left unchanged. The non-empty list also guarantees a non-zero divisor
        ' in CreateLigneSousTotalForfaitJournalier.
        If Not _contrat Is Nothing Then
            If Not _contrat.Location Is Nothing AndAlso _contrat.Location.IdEvenement > 0 Then
                If Not _contrat.ListItemLouer Is Nothing AndAlso _contrat.ListItemLouer.Count > 0 Then
                    Dim TitreLoc As Boolean = False

                    Dim StrInfosLivraison As New System.Text.StringBuilder()
                    StrInfosLivraison.AppendLine()
                    StrInfosLivraison.Append("-----------")
                    StrInfosLivraison.Append(" Location : ")
                    StrInfosLivraison.Append("-----------")
                    StrInfosLivraison.AppendLine()

                    ' The dashed title row is prepared here but not inserted. The first builder
                    ' that adds rental rows inserts it and sets TitreLoc. TitreLoc is passed
                    ' ByRef, so the next builder sees it set and does not insert the title twice.
                    Dim LignetitreLoc As New LigneGrille()
                    LignetitreLoc.ValeurCol1 = StrInfosLivraison.ToString()


                    CreateLignesTarifBase(_contrat, b, _options, LignetitreLoc, TitreLoc)
                    CreateLignesTarificationSpecifiques(_contrat, b, _options, LignetitreLoc, TitreLoc)


                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the rental rows from the contract's base tariff and stores the resulting amount in
    ''' TotalHTBlocLoc. With a tariff that has a positive id, the rows depend on TypeTotal. Without
    ''' one, each item gets a label-only row and the rental total is 0. In both paths a closing
    ''' information row is appended after the item rows.
    ''' </summary>
    Private Sub CreateLignesTarifBase(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreLoc As LigneGrille, ByRef _titrePartieLocEnPlace As Boolean)
        Dim ligneGrille As LigneGrille = Nothing
        If b.LigneGrilleList Is Nothing Then
            b.LigneGrilleList = New List(Of LigneGrille)()
        End If


        ' The builder starts with a single space rather than being empty.
        ' CompleteLigneInfoTarificationAvecLibelleQty therefore always finds text and adds " - ".
        ' In the two fixed-total cases nothing else is appended, so the closing row shows only
        ' that space.
        Dim strInfoTarification As New System.Text.StringBuilder(" ")
        If Not _contrat.TarificationLoc Is Nothing AndAlso _contrat.TarificationLoc.IdTarification > 0 Then

            If _titrePartieLocEnPlace = False Then
                'Insertion de la ligne qui indique la présence du bloc location
                b.LigneGrilleList.Add(_LignetitreLoc)
                _titrePartieLocEnPlace = True
            End If

            'Création de la ligne de Sous Totale si nécessaire
            Dim TotalLigneLoc As Decimal = 0

            'et ajout des lignes par item:
            'et incrémenation du total pour le sous total de la sous partie Loc
            Select Case _contrat.TarificationLoc.TypeTotal

                ' Fixed total: each item gets a label-only row, and one subtotal row carries the
                ' whole amount at quantity 1. Example: three items and a TotalFixeHT of 300 give
                ' three "Location …" rows, then 1.00 × 300.00 = 300.00, and TotalGeneral grows by
                ' 300.
                Case EnumTypeTotalTarification.TotalFixe
                    TotalLigneLoc = 0
                    For Each it As Item In _contrat.ListItemLouer
                        ligneGrille = CreateFactLigneLocWithTotalFixe(_contrat, it, _contrat.ListItemLouer.Count, _options, TotalLigneLoc)
                        b.LigneGrilleList.Add(ligneGrille)
                    Next
                    ligneGrille = CreateLigneSousTotalForfaitFixe(_contrat, TotalLigneLoc, _contrat.ListItemLouer.Count, _options)
                    b.LigneGrilleList.Add(ligneGrille)
                    ' The value read from TotalLigne is the two-decimal text produced by
                    ' String.Format. CDec converts it back, so the amount added is the rounded
                    ' figure shown on the row.
                    b.TotalGeneral += CDec(ligneGrille.TotalLigne)
                    _contrat.TotalHTBlocLoc = b.TotalGeneral

                ' Daily fixed total: each item adds its day quantity to TotalLigneLoc, and the
                ' subtotal row prices the average days per item at TotalFixeJournalierHT. Example:
                ' two items of 2.5 and 3.5 days give 6 / 2 = 3.00 days × 50.00 = 150.00.
                Case EnumTypeTotalTarification.TotalFixeJournalier
                    TotalLigneLoc = 0
                    For Each it As Item In _contrat.ListItemLouer
                        ligneGrille = CreateFactLigneLocWithTotalFixeJournalier(_contrat, it, _contrat.ListItemLouer.Count, _options, TotalLigneLoc)
                        b.LigneGrilleList.Add(ligneGrille)
                    Next
                    ligneGrille = CreateLigneSousTotalForfaitJournalier(_contrat, TotalLigneLoc, _contrat.ListItemLouer.Count, _options)
                    b.LigneGrilleList.Add(ligneGrille)
                    b.TotalGeneral += CDec(ligneGrille.TotalLigne)
                    _contrat.TotalHTBlocLoc = b.TotalGeneral

                ' Formula total: one priced row per item, each added to TotalGeneral inside
                ' CreateFactLigneLocWithTotalFormule. The closing information row then receives
                ' the billing frequency label.
                Case EnumTypeTotalTarification.TotalCalculerParFormule
                    CreateFactLigneLocWithTotalFormule(_contrat, b, _options)
                    strInfoTarification.Append("strInfoTarification : Nb élément")
                    CompleteLigneInfoTarificationAvecLibelleQty(_contrat, strInfoTarification)

            End Select

            ' Stores the rental total for every tariff type, including the formula path, which
            ' does not set it inside its own branch. The discount, insurance and VAT steps later
            ' read and change this value.
            _contrat.TotalHTBlocLoc = b.TotalGeneral

            Dim ligneGrillePrec As New LigneGrille()
            ligneGrillePrec.ValeurCol1 = strInfoTarification.ToString
            b.LigneGrilleList.Add(ligneGrillePrec)
        Else


            'Tarification inexistante 
            For Each it As Item In _contrat.ListItemLouer
                ' With no tariff, item rows carry only the label, with no quantity, price or
                ' TotalLigne.
                Dim lg As New LigneGrille()
                lg.ValeurCol1 = "Location " & it.Libelle
                b.LigneGrilleList.Add(lg)
            Next

            'Indique la valeur à zero du total car tarif non défini
            b.TotalGeneral = 0
            _contrat.TotalHTBlocLoc = b.TotalGeneral

            strInfoTarification.Append("Tarification non définie ")

            ' The closing row shows 1.00 × 0.00 = 0.00, so the quantity, price and amount columns
            ' are filled even though nothing is charged.
            Dim ligneGrillePrec As New LigneGrille()
            ligneGrillePrec.ValeurCol1 = strInfoTarification.ToString
            ligneGrillePrec.ValeurCol10 = "1.00"
            ligneGrillePrec.ValeurCol11 = "0.00"
            ligneGrillePrec.ValeurCol12 = "0.00"

            b.LigneGrilleList.Add(ligneGrillePrec)

        End If

    End Sub

    ''' <summary>
    ''' Appends a French label for the base tariff's billing frequency. The " - " separator is added
    ''' before the Select whenever the builder already holds text, so a frequency that matches no
    ''' Case leaves a trailing " - ". Nothing at all is appended when the contract has no rental
    ''' tariff.
    ''' </summary>
    Protected Sub CompleteLigneInfoTarificationAvecLibelleQty(_contrat As ContratLocation, _str As System.Text.StringBuilder)
        If Not _contrat.TarificationLoc Is Nothing Then
            If _str.ToString() <> "" Then
                _str.Append(" - ")
            End If
            Select Case _contrat.TarificationLoc.FrequenceTarifBase

                Case FrequenceTarificationEnum.Demi_Heure
                    _str.Append("Facturation à la 1/2 heure")
                Case FrequenceTarificationEnum.Heure
                    _str.Append("Facturation à l'heure")
                Case FrequenceTarificationEnum.Demi_Journee
                    _str.Append("Facturation à la demi-journée")
                Case FrequenceTarificationEnum.Jour
                    _str.Append("Facturation à la journée")
                Case FrequenceTarificationEnum.Trois_Jour
                    _str.Append("Facturation par période de 3 jours")
                Case FrequenceTarificationEnum.Cinq_Jour
                    _str.Append("Facturation par période de 5 jours")
                Case FrequenceTarificationEnum.Semaine
                    _str.Append("Facturation à la semaine")
                Case FrequenceTarificationEnum.Mois
                    _str.Append("Facturation au mois")
                Case FrequenceTarificationEnum.Trimestre
                    _str.Append("Facturation par trimestre")
                Case FrequenceTarificationEnum.Annee
                    _str.Append("Facturation à l'année")
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Picks the row builder from TypeTarifBase. A single fixed rate per item goes through
    ''' CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe, which is not overridden here. A rate
    ''' taken from each item's record goes through the override below. Any other base type adds no
    ''' rows and leaves TotalGeneral unchanged. TarificationLoc is not re-checked, because the only
    ''' caller reaches this path after testing it.
    ''' </summary>
    Private Sub CreateFactLigneLocWithTotalFormule(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)
        Dim ligneGrille As LigneGrille = Nothing
        If b.LigneGrilleList Is Nothing Then
            b.LigneGrilleList = New List(Of LigneGrille)()
        End If
        Select Case _contrat.TarificationLoc.TypeTarifBase
            Case EnumTypeTarifBase.TarifUniqueFixeParItem

                For Each it As Item In _contrat.ListItemLouer
                    ligneGrille = CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(_contrat, it, _contrat.ListItemLouer.Count, _options)
                    b.LigneGrilleList.Add(ligneGrille)
                    b.TotalGeneral += CDec(ligneGrille.TotalLigne)
                Next
            Case EnumTypeTarifBase.TarifRenseignerDansFicheItem

                For Each it As Item In _contrat.ListItemLouer
                    ligneGrille = CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(_contrat, it, _contrat.ListItemLouer.Count, _options)
                    b.LigneGrilleList.Add(ligneGrille)
                    b.TotalGeneral += CDec(ligneGrille.TotalLigne)
                Next
        End Select

    End Sub

    ''' <summary>
    ''' The quantity comes from GetQtyTarifBaseSelonFrequence and the unit price from
    ''' GetTarifBaseInFicheItem. The displayed amount and TotalLigne are both their product
    ''' formatted to two decimals. Example: 4.00 periods at 25.00 gives 100.00.
    ''' </summary>
    Protected Overrides Function CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
        Dim NbJour As Decimal = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it)
        Dim tarifBaseSelonItem As Decimal = GetTarifBaseInFicheItem(_it, _contrat)
        Dim ligneGrille As New LigneGrille()
        ligneGrille.ValeurCol1 = "Location " & _it.Libelle
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", NbJour)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", tarifBaseSelonItem)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", tarifBaseSelonItem * NbJour)
        ligneGrille.TotalLigne = String.Format("{0:0.00}", tarifBaseSelonItem * NbJour)
        Return ligneGrille
    End Function

    ''' <summary>
    ''' In the fixed-total scheme an item row carries no figures. It only adds 1 to the running
    ''' quantity, so after the loop _qtyTotal equals the item count. The price is shown once, on the
    ''' subtotal row.
    ''' </summary>
    Protected Overrides Function CreateFactLigneLocWithTotalFixe(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting, ByRef _qtyTotal As Decimal) As LigneGrille
        Dim qty As Decimal = 1
        'Création de la ligne de l'itemListe
        Dim ligneGrille As New LigneGrille()
        ligneGrille.ValeurCol1 = "Location " & _it.Libelle
        _qtyTotal += qty
        Return ligneGrille

    End Function

    ''' <summary>
    ''' The row always shows quantity 1 and the amount TotalFixeHT, whatever the item count or the
    ''' quantity gathered by the item rows. Example: a TotalFixeHT of 300 gives 1.00 × 300.00 =
    ''' 300.00.
    ''' </summary>
    Protected Overrides Function CreateLigneSousTotalForfaitFixe(_contrat As ContratLocation, _nbJourTotal As Decimal, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
        Dim montant As Decimal = _contrat.TarificationLoc.TotalFixeHT
        Dim nbjour As Decimal = 1
        Dim ligneGrille As New LigneGrille()
        ligneGrille.ValeurCol1 = "Tarification appliquée : Forfait "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", nbjour)

        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", montant)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", montant * nbjour)
        ligneGrille.TotalLigne = String.Format("{0:0.00}", montant * nbjour)
        Return ligneGrille

    End Function


    ''' <summary>
    ''' Each item's day quantity comes from CalculQtyJours. When the application context asks for
    ''' rounding, it is first raised to the next whole number, so 2.5 becomes 3. The row shows only
    ''' the label; the quantity goes into _qtyTotal.
    ''' </summary>
    Protected Overrides Function CreateFactLigneLocWithTotalFixeJournalier(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting, ByRef _qtyTotal As Decimal) As LigneGrille
        Dim qty As Decimal
        If (_contrat.AppContext.ArrondirQtyUnitaire = True) Then
            qty = Math.Ceiling(CalculQtyJours(_contrat, _options, _it))
        Else
            qty = CalculQtyJours(_contrat, _options, _it)
        End If

        'Création de la ligne de l'itemListe
        Dim ligneGrille As New LigneGrille()
        ligneGrille.ValeurCol1 = "Location " & _it.Libelle
        _qtyTotal += qty
        Return ligneGrille
    End Function

    Protected Overrides Function CreateLigneSousTotalForfaitJournalier(_contrat As ContratLocation, _nbJourTotal As Decimal, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
        Dim montantJournalier As Decimal = _contrat.TarificationLoc.TotalFixeJournalierHT
        ' Average days per item: the accumulated days divided by the item count. Example with
        ' rounding on: items of 2.5 and 3.5 days count as 3 and 4, giving 7 / 2 = 3.50 × 50.00 =
        ' 175.00.
        Dim prixUnitjour As Decimal = _nbJourTotal / _nbItem
        Dim ligneGrille As New LigneGrille()
        ligneGrille.ValeurCol1 = "Tarification appliquée : Forfait journalier "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", prixUnitjour)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", montantJournalier)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", montantJournalier * prixUnitjour)
        ligneGrille.TotalLigne = String.Format("{0:0.00}", montantJournalier * prixUnitjour)
        Return ligneGrille

    End Function
    ''' <summary>
    ''' Crée les lignes liés à la tarification Spécifique
    ''' </summary>
    ''' <param name="_contrat"></param>
    ''' <param name="b"></param>
    ''' <param name="_options"></param>
    ''' <remarks></remarks>
    Private Sub CreateLignesTarificationSpecifiques(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreLoc As LigneGrille, ByRef _titrePartieLocEnPlace As Boolean)

    End Sub
#End Region

#End Region

#Region "Partie Livraision"
    ''' <summary>
    ''' Construction de la partie livraison du bloc détail Tarif du contrat
    ''' </summary>
    ''' <param name="_contrat"></param>
    ''' <param name="b"></param>
    ''' <remarks></remarks>
    Private Sub ConstruitLignesLivr(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)
        ' The delivery section requires a contract, a delivery event with a positive id and at
        ' least one item to deliver. CreateLignesLivrBase repeats the same test on its own.
        If CheckIfLivraisonPresente(_contrat) = True Then
            Dim ligneGrille As New LigneGrille()

            Dim nbJour As Integer = 0
            Dim montantTotalLigneLivr As Decimal = 0
            Dim TitreLivr As Boolean = False

            Dim StrInfosLivraison As New System.Text.StringBuilder()
            StrInfosLivraison.AppendLine()
            StrInfosLivraison.Append("-----------")
            StrInfosLivraison.Append(" Livraison : ")
            StrInfosLivraison.Append("-----------")
            StrInfosLivraison.AppendLine()
            Dim LignetitreLivr As New LigneGrille()
            LignetitreLivr.ValeurCol1 = StrInfosLivraison.ToString()


            ' TitreLivr is passed ByRef, so the dashed delivery title is inserted once, by
            ' whichever builder adds a row first.
            CreateLignesLivrBase(_contrat, b, _options, LignetitreLivr, TitreLivr)
            CreateLignesLivrSpecifique(_contrat, b, _options, LignetitreLivr, TitreLivr)

        End If
    End Sub


    ''' <summary>
    ''' Adds one delivery row with a multi-line description in column 1 and records the delivery
    ''' amount in TotalHTBlocLivr. Without a delivery tariff, or with tariff id 0, the row is priced
    ''' 1.00 × 0.00 and the delivery total is 0.
    ''' </summary>
    Private Sub CreateLignesLivrBase(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreLivr As LigneGrille, ByRef _titrePartieLivrEnPlace As Boolean)
        If CheckIfLivraisonPresente(_contrat) Then


            If _titrePartieLivrEnPlace = False Then
                'Insertion de la ligne qui indique la présence du bloc livraison
                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(_LignetitreLivr)
                _titrePartieLivrEnPlace = True
            End If

            'Création de la ligne de Sous Totale si nécessaire
            Dim nbJour As Integer = 0
            Dim montantTotalLigneLivr As Decimal = 0
            Dim ligneGrille As New LigneGrille()

            Dim strInfos As New System.Text.StringBuilder()

            If Not _contrat.TarificationLivr Is Nothing AndAlso _contrat.TarificationLivr.IdTarification > 0 Then

                'Calcul du total des fixes si nécessaire 
                If _contrat.TarificationLivr.TypeTotal = EnumTypeTotalTarification.TotalFixe Then
                    ' The unit amount per trip is the fixed total when TypeTotal is TotalFixe,
                    ' otherwise the base price plus the distance cost. Example: a base of 20.00
                    ' plus 0.50 per km over 40 km gives 40.00.
                    montantTotalLigneLivr = _contrat.TarificationLivr.TotalFixeHT
                Else
                    montantTotalLigneLivr = _contrat.TarificationLivr.TarifBaseHT + (_contrat.TarificationLivr.PrixKM * _contrat.TarificationLivr.Distance)
                End If

                'Création des options de tarif 
                strInfos.Append("Aller : " & _contrat.Livraison.DateDebut.ToString())
                strInfos.Append(" - Retour : " & _contrat.Livraison.DateFin.ToString())
                strInfos.AppendLine()
                strInfos.Append("Adresse livraison : " & ConstruitInfosAdresseLivraison(_contrat))
                strInfos.AppendLine()
                strInfos.Append("Nombre trajet(s) : " & _contrat.TarificationLivr.NbTrajetLivr.ToString())
                strInfos.AppendLine()
                strInfos.Append("Nombre élément livré :" & _contrat.ListItemALivrer.Count.ToString())
                strInfos.AppendLine()
                strInfos.Append("Tarification appliquée : ")
                ' The quantity is the number of trips for a flat-rate delivery, otherwise items ×
                ' trips. Example: 3 items and 2 trips, not flat-rate, give 6 × 40.00 = 240.00.
                If _contrat.TarificationLivr.Forfait_Livr Then
                    strInfos.Append("Forfait x nb trajet")
                    nbJour = _contrat.TarificationLivr.NbTrajetLivr
                Else
                    strInfos.Append("Nb élément x nb trajet")
                    nbJour = _contrat.ListItemALivrer.Count * _contrat.TarificationLivr.NbTrajetLivr
                End If
                ligneGrille.ValeurCol1 = strInfos.ToString()
                ' The two leading line breaks push the figures two text lines down inside the row,
                ' beside the multi-line description rather than level with its first line.
                ligneGrille.ValeurCol10 = System.Environment.NewLine + System.Environment.NewLine + nbJour.ToString()
                ligneGrille.ValeurCol11 = System.Environment.NewLine + System.Environment.NewLine + String.Format("{0:0.00}", montantTotalLigneLivr)
                ligneGrille.ValeurCol12 = System.Environment.NewLine + System.Environment.NewLine + String.Format("{0:0.00}", nbJour * montantTotalLigneLivr)


                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(ligneGrille)
                ' TotalGeneral is replaced here, not added to. TotalHTBlocLivr takes the delivery
                ' amount from it. The rental amount is already kept in TotalHTBlocLoc, and
                ' ConstruitTotal later rebuilds TotalGeneral from the per-block totals.
                b.TotalGeneral = nbJour * montantTotalLigneLivr
                'Récuparation du total HT Livraison pour calcul de la Tva
                _contrat.TotalHTBlocLivr = b.TotalGeneral
            Else
                strInfos.Append("Aller : " & _contrat.Livraison.DateDebut.ToString())
                strInfos.Append(" - Retour : " & _contrat.Livraison.DateFin.ToString())
                strInfos.AppendLine()
                strInfos.Append("Adresse livraison : " & ConstruitInfosAdresseLivraison(_contrat))
                strInfos.AppendLine()
                ' Without a tariff the description stops after the address. The trip and item
                ' counts are not listed, and the pricing rule reads "indéfinie".
                strInfos.Append("Tarification appliquée : indéfinie")
                ligneGrille.ValeurCol1 = strInfos.ToString()
                ligneGrille.ValeurCol10 = System.Environment.NewLine + System.Environment.NewLine + "1.00"
                ligneGrille.ValeurCol11 = System.Environment.NewLine + System.Environment.NewLine + "0.00"
                ligneGrille.ValeurCol12 = System.Environment.NewLine + System.Environment.NewLine + "0.00"

                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(ligneGrille)
                b.TotalGeneral = 0
                'Récuparation du total HT Livraison pour calcul de la Tva
                _contrat.TotalHTBlocLivr = b.TotalGeneral
            End If

        End If
    End Sub
    Private Sub CreateLignesLivrSpecifique(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreLivr As LigneGrille, ByRef _titrePartieLivrEnPlace As Boolean)

    End Sub


    ''' <summary>
    ''' Returns True only when a contract, a delivery event with a positive id and a non-empty list
    ''' of items to deliver are all present. A Nothing at any level returns False instead of
    ''' throwing.
    ''' </summary>
    Private Function CheckIfLivraisonPresente(_contrat As ContratLocation) As Boolean
        If Not _contrat Is Nothing Then
            If Not _contrat.Livraison Is Nothing AndAlso _contrat.Livraison.IdEvenement > 0 Then
                If Not _contrat.ListItemALivrer Is Nothing AndAlso _contrat.ListItemALivrer.Count > 0 Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

#End Region

#Region "Partie Complément"
    ''' <summary>
    ''' Construction de la partie complément du bloc détail Tarif du contrat
    ''' </summary>
    ''' <param name="_contrat"></param>
    ''' <param name="b"></param>
    ''' <remarks></remarks>
    Private Sub ConstruitLignesComplement(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)


        ' TitreComplement is shared ByRef by every complement builder below, so the dashed
        ' "Complément" title is inserted once, just before the first row any of them adds. If none
        ' of them inserts it, the section has no title.
        Dim TitreComplement As Boolean = False

        Dim StrInfosComplement As New System.Text.StringBuilder()
        StrInfosComplement.AppendLine()
        StrInfosComplement.Append("------------")
        StrInfosComplement.Append(" Complément : ")
        StrInfosComplement.Append("------------")
        StrInfosComplement.AppendLine()
        Dim LignetitreComplement As New LigneGrille()
        LignetitreComplement.ValeurCol1 = StrInfosComplement.ToString()

        ' The order of these calls matters. Specific fees and manual lines feed
        ' ToTalHTBloComplement. Discounts then lower the rental and delivery totals. Insurance is
        ' computed on the discounted rental total and added back to it. VAT comes last so it sees
        ' all of those changes. Example: rental 1000, 10% discount → 900, 5% insurance → 945, 20%
        ' VAT → 189.00.
        ConstruitLignesTarificationSpecifique(_contrat, b, _options, LignetitreComplement, TitreComplement)




        ConstruitLignesSaisiesManuellement(_contrat, b, _options, LignetitreComplement, TitreComplement)
        ConstruitLignesReductionClient(_contrat, b, _options, LignetitreComplement, TitreComplement)
        CreateLignesAssurance(_contrat, b, _options, LignetitreComplement, TitreComplement)
        CreateLignesArrhes(_contrat, b, _options, LignetitreComplement, TitreComplement)
        CreateLignesAcompte(_contrat, b, _options, LignetitreComplement, TitreComplement)
        ConstruitLignesTva(_contrat, b, _options, LignetitreComplement, TitreComplement)

        ' Recomputes the complement VAT from the rental VAT rate after all builders have run.
        ' Unlike the step in ConstruitLignesTva, this one does not require a positive complement
        ' total, so a complement made negative by reduction lines gives a negative VAT figure.
        If Not _contrat.TarificationLoc Is Nothing AndAlso _contrat.TarificationLoc.TauxTVA > 0 Then

            _contrat.TotalTvaComplement = _contrat.ToTalHTBloComplement * _contrat.TarificationLoc.TauxTVA / 100
        End If
    End Sub

    ''' <summary>
    ''' For each rented item, looks up its typed record through the service factory and adds
    ''' per-item fee rows for machinery and property items. After the loop, contract-wide fee rows
    ''' are added once for each specific tariff present. Nothing happens when the rental tariff has
    ''' no specific tariff.
    ''' </summary>
    Private Sub ConstruitLignesTarificationSpecifique(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        If Not _contrat.TarificationLoc Is Nothing AndAlso Not _contrat.TarificationLoc.TarificationSpecifique Is Nothing Then

            Dim serviceMateriel As IServiceGenericItem = ServiceFactory.CreateServiceGenericItem()
            Dim serviceMaterielTP As IServiceMaterielTP = ServiceFactory.CreateServiceMaterielTP()
            Dim serviceBienImmo As IServiceBienImmobilier = ServiceFactory.CreateServiceBienImmobilier()

            For Each itemLoue As Item In _contrat.ListItemLouer
                Select Case itemLoue.IdItemGroup
                    ' Generic items are looked up, but the result adds no rows.
                    Case ItemGroupTypeEnum.Generic
                        Dim materielGeneriq As GenericItem = serviceMateriel.GetGenericItemByIdItem(itemLoue.IdItem)
                        If Not materielGeneriq Is Nothing Then

                        End If
                    ' A per-item row requires both the matching specific tariff and a record found
                    ' for the item. When no record is found, the item is skipped without a row or
                    ' an error.
                    Case ItemGroupTypeEnum.MaterielTP
                        If Not _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP Is Nothing Then
                            Dim materielTP As MaterielTP = serviceMaterielTP.GetMaterielTPByIdItem(itemLoue.IdItem)
                            If Not materielTP Is Nothing Then
                                CreateLigneTarificationSpecifiqueMatTP_ParItem(materielTP, _contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)
                            End If
                        End If

                    Case ItemGroupTypeEnum.BienImmobilier
                        If Not _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo Is Nothing Then
                            Dim bienImmo As BienImmobilier = serviceBienImmo.GetBienImmobilierByIdItem(itemLoue.IdItem)
                            If Not bienImmo Is Nothing Then
                                CreateLigneTarificationSpecifiqueImmo_ParItem(bienImmo, _contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)
                            End If
                        End If
                End Select
            Next


            ' The contract-wide rows are added once, after all per-item rows. With two property
            ' items, the per-item fees therefore appear twice, but the vehicle, leisure, phone and
            ' miscellaneous extras appear only once.
            If Not _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP Is Nothing Then


                CreateLigneTarificationSpecifiqueMatTP_Unique(_contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)

            End If
            If Not _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo Is Nothing Then
                CreateLigneTarificationSpecifiqueImmo_Unique(_contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the flat extras of the property tariff: vehicle, leisure, phone and miscellaneous.
    ''' Each is added at quantity 1 and only when its amount is above 0. Rows are collected in a
    ''' local list first, so the section title is inserted only if at least one row exists. Each
    ''' row's TotalLigne is then added to ToTalHTBloComplement.
    ''' </summary>
    Private Sub CreateLigneTarificationSpecifiqueImmo_Unique(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        Dim tarifSpeImmo As TarificationSpecifImmo = _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo


        Dim listeLignes As New List(Of LigneGrille)()
        Dim ligneGrille As LigneGrille

        ' Créa de ligne véhicule
        If (tarifSpeImmo.MontantVehicule > 0) Then
            ligneGrille = CreateLigneVehicule(_contrat, tarifSpeImmo)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If

        ' Créa de ligne Loisir Supp
        If (tarifSpeImmo.MontantLoisir > 0) Then
            ligneGrille = CreateLigneLoisirSupp(_contrat, tarifSpeImmo)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If

        ' Créa de ligne Tel Supp 
        If (tarifSpeImmo.MontantTel > 0) Then
            ligneGrille = CreateLigneTelSupp(_contrat, tarifSpeImmo)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If

        ' Créa de ligne Frais divers
        If (tarifSpeImmo.MontantFraisDivers > 0) Then
            ligneGrille = CreateLigneFraisDivers(_contrat, tarifSpeImmo)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If
        ' Insert des lignes 
        If (listeLignes.Count > 0) Then
            If _titrePartieComplementEnPlace = False Then
                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(_LignetitreComplement)
                _titrePartieComplementEnPlace = True
            End If

            For Each ligne As LigneGrille In listeLignes
                b.LigneGrilleList.Add(ligne)
                _contrat.ToTalHTBloComplement += CDec(ligne.TotalLigne)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the property fee rows for one rented property. A service row needs both its flag on
    ''' the contract's specific tariff and a positive rate on the property. Collecting the rows in a
    ''' list before inserting them keeps the title out when no row qualifies.
    ''' </summary>
    Private Sub CreateLigneTarificationSpecifiqueImmo_ParItem(_tmpItem As BienImmobilier, _contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)

        Dim tarifSpeImmo As TarificationSpecifImmo = _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo


        Dim listeLignes As New List(Of LigneGrille)()
        Dim ligneGrille As LigneGrille

        ' Créa de ligne Honoraire agence
        If (tarifSpeImmo.AppliquerHonoraireAgence = True) Then
            If (_tmpItem.TarifHonoraireAgence > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneHonoraireAgence(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne Nettoyage Fin séjour
        If tarifSpeImmo.AppliquerNettoyageFinSejour = True Then
            If (_tmpItem.TarifNettoyageFinSejour > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneNettoyageFinSejour(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne fourniture drap
        If tarifSpeImmo.AppliquerFournitureDrap = True Then
            If (_tmpItem.TarifFournitureDrap > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneFournitureDrap(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne fourniture linge
        If tarifSpeImmo.AppliquerFournitureLinge = True Then
            If (_tmpItem.TarifFournitureLinge > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneFournitureLinge(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne fourniture vaisselle
        If tarifSpeImmo.AppliquerFournitureVaisselle = True Then
            If (_tmpItem.TarifFournitureVaisselle > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneFournitureVaisselle(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne fourniture ordinateur
        If tarifSpeImmo.AppliquerFournitureOrdi = True Then
            If (_tmpItem.TarifOrdinateur > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneFournitureOrdinateur(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne services Internet
        If tarifSpeImmo.AppliquerInternet = True Then
            If (_tmpItem.TarifInternet > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneInternet(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne services Wifi
        If tarifSpeImmo.AppliquerWifi = True Then
            If (_tmpItem.TarifWifi > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneWifi(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne services Eléctricité
        If tarifSpeImmo.AppliquerElec = True Then
            If (_tmpItem.TarifElec > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneElec(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne services Chauffage
        If tarifSpeImmo.AppliquerChauffage = True Then
            If (_tmpItem.TarifChauffage > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneChauffage(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne services Eau
        If tarifSpeImmo.AppliquerEau = True Then
            If (_tmpItem.TarifEau > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneEau(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne services Gaz
        If tarifSpeImmo.AppliquerGaz = True Then
            If (_tmpItem.TarifGaz > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneGaz(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne services Taxe Sejours
        If tarifSpeImmo.NombrePersTaxeSejour > 0 Then
            If (_tmpItem.TarifTaxeSejour > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneTaxeSejour(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne animaux
        If tarifSpeImmo.NombreAnimaux > 0 Then
            If (_tmpItem.TarifAnimal > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneAnimaux(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne adulte supp
        If tarifSpeImmo.NombreAdultSupp > 0 Then
            If (_tmpItem.TarifAdultSupp > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneAdultSupp(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Créa de ligne enfants supp
        If tarifSpeImmo.NombreEnfantSupp > 0 Then
            If (_tmpItem.TarifEnfantSupp > 0) Then 'le test de montant devrait se faire au niveau de l'UI ... mais on le laisse en doublon au cas ou ....
                ligneGrille = CreateLigneEnfantSupp(_tmpItem, _contrat, tarifSpeImmo)
                If (ligneGrille IsNot Nothing) Then
                    listeLignes.Add(ligneGrille)
                End If
            End If
        End If

        ' Insert des lignes 
        If (listeLignes.Count > 0) Then
            If _titrePartieComplementEnPlace = False Then
                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(_LignetitreComplement)
                _titrePartieComplementEnPlace = True
            End If

            ' Each row's amount is added to the complement total as it is inserted. The rental
            ' total is not touched, so these fees are taxed through TotalTvaComplement.
            For Each ligne As LigneGrille In listeLignes
                b.LigneGrilleList.Add(ligne)
                _contrat.ToTalHTBloComplement += CDec(ligne.TotalLigne)
            Next
        End If
    End Sub

    ''' <summary>
    ''' One-off fees (agency fees and end-of-stay cleaning) use quantity 1, so the amount equals the
    ''' property's rate. TotalLigne receives the Decimal product directly, whereas the rental tariff
    ''' rows store formatted text.
    ''' </summary>
    Private Function CreateLigneHonoraireAgence(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim qty As Decimal
        qty = 1
        ligneGrille.ValeurCol1 = "Honoraires"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", qty)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifHonoraireAgence)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifHonoraireAgence * qty)
        ligneGrille.TotalLigne = _tmpItem.TarifHonoraireAgence * qty


        Return ligneGrille
    End Function

    Private Function CreateLigneNettoyageFinSejour(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim qty As Decimal
        qty = 1
        ligneGrille.ValeurCol1 = "Nettoyage fin séjour"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", qty)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifNettoyageFinSejour)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifNettoyageFinSejour * qty)
        ligneGrille.TotalLigne = _tmpItem.TarifNettoyageFinSejour * qty

        Return ligneGrille
    End Function

    Private Function CreateLigneFournitureDrap(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        ' Per-day service rows (sheets, linen, dishes, computer, internet, wifi, electricity,
        ' heating, water, gas) use the day count stored by CreateBlocGrilleOneCol as their
        ' quantity. Example: 7 days at 10.00 gives 7.00 × 10.00 = 70.00.
        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Mise à dispositon draps"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifFournitureDrap)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifFournitureDrap * q)
        ligneGrille.TotalLigne = _tmpItem.TarifFournitureDrap * q

        Return ligneGrille
    End Function

    Private Function CreateLigneFournitureLinge(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Mise à dispositon linge"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifFournitureLinge)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifFournitureLinge * q)
        ligneGrille.TotalLigne = _tmpItem.TarifFournitureLinge * q

        Return ligneGrille
    End Function

    Private Function CreateLigneFournitureVaisselle(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Mise à dispositon vaisselle"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifFournitureVaisselle)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifFournitureVaisselle * q)
        ligneGrille.TotalLigne = _tmpItem.TarifFournitureVaisselle * q

        Return ligneGrille
    End Function

    Private Function CreateLigneFournitureOrdinateur(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Mise à dispositon ordinateur"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifOrdinateur)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifOrdinateur * q)
        ligneGrille.TotalLigne = _tmpItem.TarifOrdinateur * q

        Return ligneGrille
    End Function

    Private Function CreateLigneFemmeMenage(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        ' Same per-day pattern as the rows around it, for household tasks priced by
        ' TarifFemmeMenage.
        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Tâches ménagères"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifFemmeMenage)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifFemmeMenage * q)
        ligneGrille.TotalLigne = _tmpItem.TarifFemmeMenage * q

        Return ligneGrille
    End Function

    Private Function CreateLigneInternet(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Mise à disposition Internet"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifInternet)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifInternet * q)
        ligneGrille.TotalLigne = _tmpItem.TarifInternet * q

        Return ligneGrille
    End Function

    Private Function CreateLigneWifi(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Accès Wifi"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifWifi)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifWifi * q)
        ligneGrille.TotalLigne = _tmpItem.TarifWifi * q

        Return ligneGrille
    End Function

    Private Function CreateLigneElec(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Frais électricité"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifElec)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifElec * q)
        ligneGrille.TotalLigne = _tmpItem.TarifElec * q

        Return ligneGrille
    End Function

    Private Function CreateLigneChauffage(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Frais de chauffage"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifChauffage)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifChauffage * q)
        ligneGrille.TotalLigne = _tmpItem.TarifChauffage * q

        Return ligneGrille
    End Function

    Private Function CreateLigneEau(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Frais Eau"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifEau)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifEau * q)
        ligneGrille.TotalLigne = _tmpItem.TarifEau * q

        Return ligneGrille
    End Function

    Private Function CreateLigneGaz(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Frais gaz"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifGaz)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifGaz * q)
        ligneGrille.TotalLigne = _tmpItem.TarifGaz * q

        Return ligneGrille
    End Function

    Private Function CreateLigneTaxeSejour(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        ' The quantity is persons × days, so the rate applies per person per day. Example: 4
        ' persons over 7 days at 1.50 gives q = 28.00 and an amount of 42.00.
        Dim q = CDec(_t.NombrePersTaxeSejour) * m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Taxe de séjour (" & _t.NombrePersTaxeSejour & " personnes)"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifTaxeSejour)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifTaxeSejour * q)
        ligneGrille.TotalLigne = _tmpItem.TarifTaxeSejour * q

        Return ligneGrille
    End Function

    Private Function CreateLigneAnimaux(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        ' Pets, extra adults and extra children use the same count × days quantity. Example: 2
        ' animals over 7 days at 3.00 gives 14.00 × 3.00 = 42.00.
        Dim q = CDec(_t.NombreAnimaux) * m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Animaux (" & _t.NombreAnimaux & ")"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifAnimal)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifAnimal * q)
        ligneGrille.TotalLigne = _tmpItem.TarifAnimal * q

        Return ligneGrille
    End Function

    Private Function CreateLigneAdultSupp(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = CDec(_t.NombreAdultSupp) * m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Adultes Supplémentaires (" & _t.NombreAdultSupp & ")"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifAdultSupp)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifAdultSupp * q)
        ligneGrille.TotalLigne = _tmpItem.TarifAdultSupp * q

        Return ligneGrille
    End Function

    Private Function CreateLigneEnfantSupp(_tmpItem As BienImmobilier, _contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim q = CDec(_t.NombreEnfantSupp) * m_NbJourLocationForTarificationBienImmo
        ligneGrille.ValeurCol1 = "Enfants Supplémentaires (" & _t.NombreEnfantSupp & ")"
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", q)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _tmpItem.TarifEnfantSupp)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _tmpItem.TarifEnfantSupp * q)
        ligneGrille.TotalLigne = _tmpItem.TarifEnfantSupp * q

        Return ligneGrille
    End Function

    ''' <summary>
    ''' Contract-wide extras take their amount from the specific tariff itself rather than from the
    ''' property, and always use quantity 1.
    ''' </summary>
    Private Function CreateLigneVehicule(_contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Supplément véhicules "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.MontantVehicule)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.MontantVehicule * quantite)
        ligneGrille.TotalLigne = _t.MontantVehicule * quantite

        Return ligneGrille
    End Function

    Private Function CreateLigneLoisirSupp(_contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Supplément Loisirs "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.MontantLoisir)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.MontantLoisir * quantite)
        ligneGrille.TotalLigne = _t.MontantLoisir * quantite

        Return ligneGrille
    End Function

    Private Function CreateLigneTelSupp(_contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Supplément téléphones "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.MontantTel)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.MontantTel * quantite)
        ligneGrille.TotalLigne = _t.MontantTel * quantite

        Return ligneGrille
    End Function

    Private Function CreateLigneFraisDivers(_contrat As ContratLocation, _t As TarificationSpecifImmo) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Supplément frais divers "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.MontantFraisDivers)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.MontantFraisDivers * quantite)
        ligneGrille.TotalLigne = _t.MontantFraisDivers * quantite

        Return ligneGrille
    End Function

    Private Sub CreateLigneTarificationSpecifiqueMatTP_ParItem(_tmpItem As MaterielTP, _contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        Dim tarifSpeMatTp As TarificationSpecifMaterielTP = _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP

        Dim listeLignes As New List(Of LigneGrille)()

        If (listeLignes.Count > 0) Then
            If _titrePartieComplementEnPlace = False Then
                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(_LignetitreComplement)
                _titrePartieComplementEnPlace = True
            End If

            For Each ligne As LigneGrille In listeLignes
                b.LigneGrilleList.Add(ligne)
                _contrat.ToTalHTBloComplement += CDec(ligne.TotalLigne)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Machinery fees apply to the whole contract. Each of the five fees (start-up, cleaning, fuel,
    ''' repair, miscellaneous) gives a quantity-1 row when it is above 0. The rows follow the same
    ''' collect-then-insert pattern as the property extras.
    ''' </summary>
    Private Sub CreateLigneTarificationSpecifiqueMatTP_Unique(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        Dim tarifSpeMatTp As TarificationSpecifMaterielTP = _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP

        Dim listeLignes As New List(Of LigneGrille)()
        Dim ligneGrille As LigneGrille

        ' Créa de ligne Frais mise en route
        If (tarifSpeMatTp.FraisMiseEnService > 0) Then
            ligneGrille = CreateLigneFraisMiseEnRoute(_contrat, tarifSpeMatTp)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If

        ' Créa de ligne nettoyage
        If (tarifSpeMatTp.FraisNettoyage > 0) Then
            ligneGrille = CreateLigneFraisNettoyage(_contrat, tarifSpeMatTp)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If

        ' Créa de ligne carburant
        If (tarifSpeMatTp.FraisCarburant > 0) Then
            ligneGrille = CreateLigneFraisCarburant(_contrat, tarifSpeMatTp)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If

        ' Créa de ligne réparation
        If (tarifSpeMatTp.FraisReparation > 0) Then
            ligneGrille = CreateLigneFraisReparation(_contrat, tarifSpeMatTp)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If

        ' Créa de ligne divers
        If (tarifSpeMatTp.FraisDivers > 0) Then
            ' Overload resolution picks the machinery version of CreateLigneFraisDivers here, from
            ' the type of tarifSpeMatTp. The property version is chosen by a
            ' TarificationSpecifImmo argument and prints a different label.
            ligneGrille = CreateLigneFraisDivers(_contrat, tarifSpeMatTp)
            If (ligneGrille IsNot Nothing) Then
                listeLignes.Add(ligneGrille)
            End If
        End If

        ' Insert des lignes 
        If (listeLignes.Count > 0) Then
            If _titrePartieComplementEnPlace = False Then
                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(_LignetitreComplement)
                _titrePartieComplementEnPlace = True
            End If

            For Each ligne As LigneGrille In listeLignes
                b.LigneGrilleList.Add(ligne)
                _contrat.ToTalHTBloComplement += CDec(ligne.TotalLigne)
            Next
        End If
    End Sub

    Private Function CreateLigneFraisMiseEnRoute(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Frais de mise en service "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.FraisMiseEnService)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.FraisMiseEnService * quantite)
        ligneGrille.TotalLigne = _t.FraisMiseEnService * quantite

        Return ligneGrille
    End Function

    Private Function CreateLigneFraisNettoyage(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Nettoyage "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.FraisNettoyage)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.FraisNettoyage * quantite)
        ligneGrille.TotalLigne = _t.FraisNettoyage * quantite

        Return ligneGrille
    End Function

    Private Function CreateLigneFraisCarburant(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Carburant "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.FraisCarburant)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.FraisCarburant * quantite)
        ligneGrille.TotalLigne = _t.FraisCarburant * quantite

        Return ligneGrille
    End Function

    Private Function CreateLigneFraisReparation(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Réparation "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.FraisReparation)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.FraisReparation * quantite)
        ligneGrille.TotalLigne = _t.FraisReparation * quantite

        Return ligneGrille
    End Function

    Private Function CreateLigneFraisDivers(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim ligneGrille As New LigneGrille()

        Dim quantite As Decimal = 1

        ligneGrille.ValeurCol1 = "Frais divers "
        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", quantite)
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _t.FraisDivers)
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", _t.FraisDivers * quantite)
        ligneGrille.TotalLigne = _t.FraisDivers * quantite

        Return ligneGrille
    End Function

    ''' <summary>
    ''' Adds the lines entered by hand on the contract, inserting the section title first if needed.
    ''' Only lines of type LigneManuelle are filled. A line of any other type is still appended, as
    ''' an empty row, and changes no total.
    ''' </summary>
    Private Sub ConstruitLignesSaisiesManuellement(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        Dim ligneGrille As LigneGrille

        If Not _contrat.ListLigneComplementFacture Is Nothing AndAlso _contrat.ListLigneComplementFacture.Count > 0 Then


            'Complément ClientPro
            If _titrePartieComplementEnPlace = False Then
                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(_LignetitreComplement)
                _titrePartieComplementEnPlace = True
            End If

            ' Créa de ligne saisie manuellement 
            For Each ligneComplementFacture As LigneComplementFacture In _contrat.ListLigneComplementFacture

                'Création de la ligne de l'itemListe
                ligneGrille = New LigneGrille()

                Select Case ligneComplementFacture.TypeLigne

                    'Ligne de Complément 
                    Case EnumTypeLigneComplFacture.LigneManuelle

                        ligneGrille.ValeurCol1 = ligneComplementFacture.Libelle
                        ligneGrille.ValeurCol10 = String.Format("{0:0.00}", ligneComplementFacture.Qty)
                        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", ligneComplementFacture.MontantUnitaireHT)
                        ' A reduction line is shown with a leading minus and subtracted from the
                        ' complement total. Example: 2 × 15.00 marked as a reduction shows -30.00
                        ' and lowers ToTalHTBloComplement by 30.
                        If ligneComplementFacture.EstReduction = True Then
                            ligneGrille.ValeurCol12 = String.Format("-{0:0.00}", ligneComplementFacture.MontantUnitaireHT * ligneComplementFacture.Qty)
                            _contrat.ToTalHTBloComplement -= ligneComplementFacture.MontantUnitaireHT * ligneComplementFacture.Qty
                        Else
                            ligneGrille.ValeurCol12 = String.Format("{0:0.00}", ligneComplementFacture.MontantUnitaireHT * ligneComplementFacture.Qty)
                            _contrat.ToTalHTBloComplement += ligneComplementFacture.MontantUnitaireHT * ligneComplementFacture.Qty
                        End If

                End Select

                If b.LigneGrilleList Is Nothing Then
                    b.LigneGrilleList = New List(Of LigneGrille)()
                End If
                b.LigneGrilleList.Add(ligneGrille)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Computes VAT amounts only. It adds no VAT rows, just the section title when some VAT
    ''' applies. Each block's VAT is its HT total × rate / 100 and needs a positive rate and a
    ''' positive block total. Example: rental 945 at 20 gives 189.00. The whole method is skipped
    ''' when the grid has no rows.
    ''' </summary>
    Private Sub ConstruitLignesTva(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        If Not b.LigneGrilleList Is Nothing Then

#Region "liée à la location"
            If Not _contrat.TarificationLoc Is Nothing AndAlso _contrat.TarificationLoc.TauxTVA > 0 Then
                If _contrat.TotalHTBlocLoc > 0 Then
                    'Complément ClientPro
                    If _titrePartieComplementEnPlace = False Then
                        If b.LigneGrilleList Is Nothing Then
                            b.LigneGrilleList = New List(Of LigneGrille)()
                        End If
                        b.LigneGrilleList.Add(_LignetitreComplement)
                        _titrePartieComplementEnPlace = True
                    End If

                    _contrat.TotalTvaLoc = _contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxTVA / 100
                End If
            End If

#End Region

#Region "liée à la Livraision"
            If Not _contrat.TarificationLivr Is Nothing AndAlso _contrat.TarificationLivr.TauxTVA > 0 Then
                If _contrat.TotalHTBlocLivr > 0 Then
                    'Complément ClientPro
                    If _titrePartieComplementEnPlace = False Then
                        If b.LigneGrilleList Is Nothing Then
                            b.LigneGrilleList = New List(Of LigneGrille)()
                        End If
                        b.LigneGrilleList.Add(_LignetitreComplement)
                        _titrePartieComplementEnPlace = True
                    End If

                    ' Delivery VAT uses the delivery tariff's own rate. Example: 228 at 20 gives
                    ' 45.60.
                    _contrat.TotalTvaLivr = _contrat.TotalHTBlocLivr * _contrat.TarificationLivr.TauxTVA / 100
                End If
            End If

#End Region

#Region "Liée aux Compléments"
            If _contrat.ToTalHTBloComplement > 0 Then
                'Complément ClientPro
                If _titrePartieComplementEnPlace = False Then
                    If b.LigneGrilleList Is Nothing Then
                        b.LigneGrilleList = New List(Of LigneGrille)()
                    End If
                    b.LigneGrilleList.Add(_LignetitreComplement)
                    _titrePartieComplementEnPlace = True
                End If

                If Not _contrat.TarificationLoc Is Nothing Then
                    ' The complement uses the rental tariff's VAT rate. Example: 70 at 20 gives
                    ' 14.00. With no rental tariff, the complement VAT keeps its earlier value.
                    _contrat.TotalTvaComplement = _contrat.ToTalHTBloComplement * _contrat.TarificationLoc.TauxTVA / 100
                End If
            End If

#End Region


        End If
    End Sub

    ''' <summary>
    ''' Applies each tariff's customer discount percentage to the matching block total and shows it
    ''' as a negative row. The block total is reduced in place, so the insurance and VAT computed
    ''' later use the discounted amount. Example: rental 1000 at 10 shows "10.00%" and "-100.00",
    ''' sets TotalReducClientLoc to 100 and leaves TotalHTBlocLoc at 900.
    ''' </summary>
    Private Sub ConstruitLignesReductionClient(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        If Not b.LigneGrilleList Is Nothing Then

#Region "liée à la location"
            If Not _contrat.TarificationLoc Is Nothing AndAlso _contrat.TarificationLoc.PourcentageReduction > 0 Then
                If _contrat.TotalHTBlocLoc > 0 Then
                    'Complément ClientPro
                    If _titrePartieComplementEnPlace = False Then
                        If b.LigneGrilleList Is Nothing Then
                            b.LigneGrilleList = New List(Of LigneGrille)()
                        End If
                        b.LigneGrilleList.Add(_LignetitreComplement)
                        _titrePartieComplementEnPlace = True
                    End If

                    Dim ligneGrille As New LigneGrille()

                    ligneGrille.ValeurCol1 = "Réduction client sur location"
                    ligneGrille.ValeurCol10 = ""
                    ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _contrat.TarificationLoc.PourcentageReduction) & ("%")
                    ligneGrille.ValeurCol12 = String.Format("-{0:0.00}", _contrat.TotalHTBlocLoc * _contrat.TarificationLoc.PourcentageReduction / 100)
                    b.LigneGrilleList.Add(ligneGrille)
                    _contrat.TotalReducClientLoc = _contrat.TotalHTBlocLoc * _contrat.TarificationLoc.PourcentageReduction / 100

                    _contrat.TotalHTBlocLoc -= _contrat.TotalReducClientLoc

                End If
            End If

#End Region

#Region "liée à la Livraison"
            ' Same rule for delivery. Example: 240 at 5 shows "-12.00" and leaves TotalHTBlocLivr
            ' at 228.
            If Not _contrat.TarificationLivr Is Nothing AndAlso _contrat.TarificationLivr.PourcentageReduction > 0 Then
                If _contrat.TotalHTBlocLivr > 0 Then
                    'Complément ClientPro
                    If _titrePartieComplementEnPlace = False Then
                        If b.LigneGrilleList Is Nothing Then
                            b.LigneGrilleList = New List(Of LigneGrille)()
                        End If
                        b.LigneGrilleList.Add(_LignetitreComplement)
                        _titrePartieComplementEnPlace = True
                    End If

                    Dim ligneGrille As New LigneGrille()

                    ligneGrille.ValeurCol1 = "Réduction client sur livraison"
                    ligneGrille.ValeurCol10 = ""
                    ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _contrat.TarificationLivr.PourcentageReduction) & ("%")
                    ligneGrille.ValeurCol12 = String.Format("-{0:0.00}", _contrat.TotalHTBlocLivr * _contrat.TarificationLivr.PourcentageReduction / 100)
                    b.LigneGrilleList.Add(ligneGrille)
                    _contrat.TotalReducClientLivr = _contrat.TotalHTBlocLivr * _contrat.TarificationLivr.PourcentageReduction / 100

                    _contrat.TotalHTBlocLivr -= _contrat.TotalReducClientLivr

                End If
            End If

#End Region

        End If
    End Sub

    ''' <summary>
    ''' Insurance requires a positive rate and a positive rental total. Its amount is added to
    ''' TotalHTBlocLoc rather than to the complement total, so the rental VAT includes it.
    ''' </summary>
    Private Sub CreateLignesAssurance(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        If Not _contrat.TarificationLoc Is Nothing Then
            Dim ligneGrille As LigneGrille = Nothing
            If _contrat.TarificationLoc.TauxAssurance > 0 AndAlso _contrat.TotalHTBlocLoc > 0 Then

                'Complément ClientPro
                If _titrePartieComplementEnPlace = False Then
                    If b.LigneGrilleList Is Nothing Then
                        b.LigneGrilleList = New List(Of LigneGrille)()
                    End If
                    b.LigneGrilleList.Add(_LignetitreComplement)
                    _titrePartieComplementEnPlace = True
                End If

                ligneGrille = CreateFactLigneAssurance(_contrat)
                b.LigneGrilleList.Add(ligneGrille)
                _contrat.TotalHTBlocLoc += CDec(ligneGrille.TotalLigne)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The insurance amount is the rental total at the time of the call × rate / 100. Because this
    ''' runs after the discounts, 900 at 5 gives 45.00. Column 10 stays empty and column 11 shows
    ''' the rate followed by a percent sign.
    ''' </summary>
    Protected Overrides Function CreateFactLigneAssurance(_contrat As ContratLocation) As LigneGrille
        Dim MontantHtAssurance As Decimal = _contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxAssurance / 100
        Dim ligneGrille As New LigneGrille()

        ligneGrille.ValeurCol1 = "Assurance Location "
        ligneGrille.ValeurCol10 = ""
        ligneGrille.ValeurCol11 = String.Format("{0:0.00}", _contrat.TarificationLoc.TauxAssurance) & ("%")
        ligneGrille.ValeurCol12 = String.Format("{0:0.00}", MontantHtAssurance)
        ligneGrille.TotalLigne = String.Format("{0:0.00}", MontantHtAssurance)

        Return ligneGrille
    End Function

    ''' <summary>
    ''' Shows a deposit already paid as a negative TTC row. No HT total changes here; ConstruitTotal
    ''' subtracts the amount from the grand total instead.
    ''' </summary>
    Private Sub CreateLignesArrhes(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        If Not _contrat Is Nothing Then
            If Not _contrat.Arrhes Is Nothing AndAlso _contrat.Arrhes.IdArrhes > 0 Then

                'Complément ClientPro
                If _titrePartieComplementEnPlace = False Then
                    If b.LigneGrilleList Is Nothing Then
                        b.LigneGrilleList = New List(Of LigneGrille)()
                    End If
                    b.LigneGrilleList.Add(_LignetitreComplement)
                    _titrePartieComplementEnPlace = True
                End If

                ' m_LIgneVideAvantArrhesAccompte is shared with CreateLignesAcompte, so a single
                ' blank row separates the first of the two deduction rows from the rows above it.
                If m_LIgneVideAvantArrhesAccompte = False Then
                    AjouteLigneVide(b.LigneGrilleList)
                    m_LIgneVideAvantArrhesAccompte = True
                End If

                Dim ligneGrille As New LigneGrille()
                ligneGrille.ValeurCol1 = "Déduction arrhes déjà versés (Montant TTC) "
                ligneGrille.ValeurCol12 = String.Format("-{0:0.00}", _contrat.Arrhes.Montant)
                b.LigneGrilleList.Add(ligneGrille)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Same pattern as CreateLignesArrhes, for an advance payment: a negative TTC row that leaves
    ''' the HT totals unchanged.
    ''' </summary>
    Private Sub CreateLignesAcompte(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
        If Not _contrat Is Nothing Then
            If Not _contrat.Acompte Is Nothing AndAlso _contrat.Acompte.IdAcompte > 0 Then

                'Complément ClientPro
                If _titrePartieComplementEnPlace = False Then
                    If b.LigneGrilleList Is Nothing Then
                        b.LigneGrilleList = New List(Of LigneGrille)()
                    End If
                    b.LigneGrilleList.Add(_LignetitreComplement)
                    _titrePartieComplementEnPlace = True
                End If

                If m_LIgneVideAvantArrhesAccompte = False Then
                    AjouteLigneVide(b.LigneGrilleList)
                    m_LIgneVideAvantArrhesAccompte = True
                End If

                Dim ligneGrille As New LigneGrille()
                ligneGrille.ValeurCol1 = "Déduction acompte déjà versé (Montant TTC) "
                ligneGrille.ValeurCol12 = String.Format("-{0:0.00}", _contrat.Acompte.Montant)
                b.LigneGrilleList.Add(ligneGrille)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills the total fields from the per-block amounts stored on the contract, not from the rows.
    ''' A row that updated no contract total, such as an empty manual row, therefore has no effect
    ''' here. The currency symbol comes from the application context.
    ''' </summary>
    Private Sub ConstruitTotal(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)
        b.Devise = DeviseEnumTools.GetLibelleCourtSymbole(_contrat.AppContext.Devise)
        b.TotalHT = _contrat.TotalHTBlocLoc + _contrat.TotalHTBlocLivr + _contrat.ToTalHTBloComplement
        b.TotalTva = _contrat.TotalTvaLoc + _contrat.TotalTvaLivr + _contrat.TotalTvaComplement
        ' Grand total = HT + VAT − deposit − advance. Example: HT 945 + 228 + 70 = 1243, VAT 189 +
        ' 45.60 + 14 = 248.60, total 1491.60, and a 300 deposit brings it to 1191.60.
        b.TotalGeneral = _contrat.TotalHTBlocLoc + _contrat.TotalHTBlocLivr + _contrat.ToTalHTBloComplement + _contrat.TotalTvaLoc + _contrat.TotalTvaLivr + _contrat.TotalTvaComplement
        ' The deduction happens whenever the Arrhes object exists; its id is not checked here.
        If Not _contrat.Arrhes Is Nothing Then
            b.TotalGeneral -= _contrat.Arrhes.Montant
        End If
        If Not _contrat.Acompte Is Nothing Then
            b.TotalGeneral -= _contrat.Acompte.Montant
        End If
    End Sub

#End Region


#End Region

End Class
