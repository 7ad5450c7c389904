' Builds one PDF page of a master rental contract with PdfSharp, where a single grid lists the
' rental, delivery and complement rows of every contract it holds. CreateBlocDeLaPage draws the
' blocks from top to bottom and keeps m_HauteurPageRestante up to date as each block is drawn.
' constuitBlocGrilleOneCol prepares the grid data: it resets the master totals, sets the columns,
' builds the rental rows, then the delivery rows, then the complement rows, computes the totals
' and finally sorts the rows by type. Each line builder adds display rows to the block's
' LigneGrilleList and rows for saving to m_LstLigneGrilleForBdd, and it adds HT amounts to the
' totals of the contract and of the master contract. Reductions, insurance, TVA and deposit rows
' read the totals that earlier steps have already built, so the order of calls matters.
Imports System.Drawing
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

''' <summary>
''' Overrides the page layout and the rental line builders of
''' MasterContratLoc3BlocSimplifierPrinting. Rental, delivery and complement charges then share one
''' grid, with the Designation, Qty, unit price and amount columns.
''' </summary>
Public Class MasterContratLoc1BlocSimplifierPrinting
  Inherits MasterContratLoc3BlocSimplifierPrinting

#Region "Constructeur"


#End Region

#Region "Creation Page"
  ''' <summary>
  ''' Each Create... call returns the RectangleF it drew, and the result goes into
  ''' InfosDernierRectangleDessiner. The next block, and the grid in particular, starts from the Y
  ''' and Height of that rectangle. Space for the bottom blocks is taken from the remaining height
  ''' before any block is drawn, so the grid knows how much room it has.
  ''' </summary>
  Protected Overrides Sub CreateBlocDeLaPage(_g As XGraphics, _Mastercontrat As MasterContratLocation, _options As OptionsPrinting)
    Me.m_HauteurPage = Me.page1.Height
    ' The remaining height starts from the full page height on every call. Nothing left over from
    ' an earlier page is carried into the layout.
    Me.m_HauteurPageRestante = Me.m_HauteurPage

    ' Height is reserved at the bottom of the page. The observation bloc takes 170 (150 plus a 20
    ' gap). Without it, the signature row takes 70 (50 plus 20). Example: with a page height of
    ' 842 and observations printed, 672 remains before the header is drawn.
    If _options.ImprimerBlocObservation Then
      Me.m_HauteurPageRestante = Me.m_HauteurPageRestante - 150 - 20
    Else
      If _options.ImprimerBlocSignatureClient OrElse _options.ImprimerBlocSignatureSociete Then
        Me.m_HauteurPageRestante = Me.m_HauteurPageRestante - 50 - 20
      End If
    End If

    ' hauteurTmp holds the taller of the client and rental info blocks. hauteurMaxEntete holds the
    ' height that the header blocks are stretched to.
    Dim hauteurTmp As Single = 0
    Dim hauteurMaxEntete As Single = 0

    ' When the logo is printed, its height is the reference height for the company and date blocks
    ' that follow.
    If _options.ImprimerLogo Then
      Me.InfosDernierRectangleDessiner = CreateBloclogo(_g, _Mastercontrat, _options)
      hauteurMaxEntete = Me.InfosDernierRectangleDessiner.Height
    End If

    If _options.ImprimerBlocInfoSociete Then
      Me.InfosDernierRectangleDessiner = CreateBlocInfosSociete(_g, _Mastercontrat, _options)
      ' The first header block drawn sets the reference height. A later block that is shorter is
      ' stretched up to that height, and a taller one keeps its own height.
      If hauteurMaxEntete = 0 Then
        hauteurMaxEntete = Me.InfosDernierRectangleDessiner.Height
      Else
        If Me.InfosDernierRectangleDessiner.Height < hauteurMaxEntete Then
          Me.InfosDernierRectangleDessiner.Height = hauteurMaxEntete
        End If
      End If
    End If

    If _options.ImprimerBlocDateEdition Then
      Me.InfosDernierRectangleDessiner = CreateBlocDateCreation(_g, _Mastercontrat, _options)
      If hauteurMaxEntete = 0 Then
        hauteurMaxEntete = Me.InfosDernierRectangleDessiner.Height
      Else
        If Me.InfosDernierRectangleDessiner.Height < hauteurMaxEntete Then
          Me.InfosDernierRectangleDessiner.Height = hauteurMaxEntete
        End If
      End If
    End If

    ' The options set a minimum header height. The last header rectangle is raised to that minimum
    ' before its height is taken from the page.
    If Me.InfosDernierRectangleDessiner.Height < _options.HauteurEntete Then
      Me.InfosDernierRectangleDessiner.Height = _options.HauteurEntete
    End If

    ' The header blocks are treated as one row, so only the height of the last header rectangle is
    ' taken from the remaining space.
    Me.m_HauteurPageRestante -= Me.InfosDernierRectangleDessiner.Height
    ' Only pages 1, 2 and 3 can have a title, and only when the matching option text is not empty.
    ' On any other page no title bloc is drawn.
    If (Me.m_numPageCourante = 1 AndAlso _options.TitrePage1 <> "") OrElse
      (Me.m_numPageCourante = 2 AndAlso _options.TitrePage2 <> "") OrElse
      (Me.m_numPageCourante = 3 AndAlso _options.TitrePage3 <> "") Then
      Me.InfosDernierRectangleDessiner = CreateBlocTitre(_g, _Mastercontrat)
      Me.m_HauteurPageRestante -= Me.InfosDernierRectangleDessiner.Height
    End If

    ' With no billed client, hauteurTmp stays 0, so the rental info block alone sets the height of
    ' that row.
    If _Mastercontrat.ClientFacturer IsNot Nothing Then
      Me.InfosDernierRectangleDessiner = CreateBlocInfosClient(_g, _Mastercontrat)
      hauteurTmp = Me.InfosDernierRectangleDessiner.Height
    End If

    Me.InfosDernierRectangleDessiner = CreateBlocInfosLoc(_g, _Mastercontrat, _options)
    ' The client and rental info blocks form one row. The taller of the two becomes the height of
    ' the last rectangle, so the grid starts below both of them.
    If Me.InfosDernierRectangleDessiner.Height > hauteurTmp Then
      hauteurTmp = Me.InfosDernierRectangleDessiner.Height
    End If
    Me.InfosDernierRectangleDessiner.Height = hauteurTmp
    Me.m_HauteurPageRestante -= hauteurTmp

    ' The grid may need a second page. In that case CreateBlocGrilleOneCol resets
    ' InfosDernierRectangleDessiner and m_HauteurPageRestante for the new page before it returns,
    ' and the blocks below use those values.
    Me.InfosDernierRectangleDessiner = CreateBlocGrilleOneCol(_g, _Mastercontrat, _options)
    Me.m_HauteurPageRestante -= Me.InfosDernierRectangleDessiner.Height


    If _options.ImprimerBlocRemarque Then
      Me.InfosDernierRectangleDessiner = CreateBlocRemarque(_g, _Mastercontrat, _options)
    End If
    Me.m_HauteurPageRestante -= Me.InfosDernierRectangleDessiner.Height

    ' When both signatures are printed, the company rectangle is the last one stored. Its height
    ' is the one taken from the page, and it is taken only once for the signature row.
    If _options.ImprimerBlocSignatureClient Then
      Me.InfosDernierRectangleDessiner = CreateBlocSignatureClient(_g, _Mastercontrat)
    End If

    If _options.ImprimerBlocSignatureSociete Then
      Me.InfosDernierRectangleDessiner = CreateBlocSignatureSociete(_g, _Mastercontrat)
    End If

    If _options.ImprimerBlocSignatureClient OrElse _options.ImprimerBlocSignatureSociete Then
      Me.m_HauteurPageRestante -= Me.InfosDernierRectangleDessiner.Height
    End If

    ' The observation bloc is drawn last among the content blocks, in the space that was reserved
    ' at the start of the method.
    If _options.ImprimerBlocObservation Then
      Me.InfosDernierRectangleDessiner = CreateBlocObservation(_g, _Mastercontrat, _options)
      Me.m_HauteurPageRestante -= Me.InfosDernierRectangleDessiner.Height
    End If

    ' Sauvegarde en base de données des lignes du contrat
    SaveLigneContrat(_Mastercontrat)

    'Si pas autorisation pro => Impression de restriction
    If Not _options.AutorisationPro Then
      Me.CreateTexteRestrictionPro(_g)
    End If

  End Sub

  ''' <summary>
  ''' Builds the grid data, places it 10 below the last drawn block and renders it. If the rows do
  ''' not all fit, the method renders the part that fits, adds a page and renders the rest there. It
  ''' returns the rectangle of the final render.
  ''' </summary>
  Protected Function CreateBlocGrilleOneCol(_g As XGraphics, _MasterContrat As MasterContratLocation,
                                    _options As OptionsPrinting) As RectangleF
    ' The grid is rebuilt on each call, so the totals and row lists always come from the master
    ' contract's current data.
    Me.m_BlocGrilleOneCol = constuitBlocGrilleOneCol(_MasterContrat, _options)

    ' The rectangle has a left margin of 20 and a width equal to the page width minus 40, with a
    ' height of 0. Example: on a page 595 wide the grid is 555 wide, which matches LargeurTableau
    ' set in DefinitStructureTableauVierge.
    Dim rect As New Rectangle(20, CInt(Me.InfosDernierRectangleDessiner.Y + Me.InfosDernierRectangleDessiner.Height + 10), CInt(Me.page1.Width) - 40, 0)
    Me.m_BlocGrilleOneCol.Rectangle = rect

    ' The renderer gets the remaining page height minus 40 as the room it has. Because the
    ' remaining height was already reduced by the header and info blocks, the grid stops before
    ' the reserved bottom blocks.
    Dim renderer = New BlocGrilleOneColRenderer(Me.m_BlocGrilleOneCol, Me.m_Font, Me.m_FontBold, Me.m_Font, Me.m_HauteurPageRestante - 40, False, Me.m_pdfTools, Me.m_hauteurLigneMiniBlocGrille, True, True)
    ' The rectangle from this first call is thrown away. Only the count it leaves in
    ' EnregistrementDejaEcrit is checked against the number of rows.
    Dim rectangleRetourFictif = renderer.Render(_g, False)
    ' When the count equals the number of rows, every row fits. The count is reset to 0 so the
    ' second call starts again from the first row, and that call's rectangle is returned.
    If Me.m_BlocGrilleOneCol.EnregistrementDejaEcrit = Me.m_BlocGrilleOneCol.LigneGrilleList.Count Then
      Me.m_BlocGrilleOneCol.EnregistrementDejaEcrit = 0
      Return renderer.Render(_g, True)
    End If

    ' Not every row fits. The current page is rendered as it stands, and the count is not reset,
    ' so the renderer set up below picks up from there.
    renderer.Render(_g, True)

    ' Le reste du tableau n'a pas pu etre imprime entierement
    ' on remet donc a jour les parametres de positionnement + ceux de la page 
    Me.InfosDernierRectangleDessiner.Y = 10
    Me.InfosDernierRectangleDessiner.Height = 20
    Me.m_HauteurPageRestante = CInt(Me.page1.Height) - CInt(Me.InfosDernierRectangleDessiner.Y + Me.InfosDernierRectangleDessiner.Height + 20)

    ' The rest of the grid starts at Y 50, which is 10 plus 20 plus a 20 gap, with the same side
    ' margins as on the first page.
    rect = New Rectangle(20, CInt(Me.InfosDernierRectangleDessiner.Y + Me.InfosDernierRectangleDessiner.Height + 20), CInt(Me.page1.Width) - 40, 0)
    Me.m_BlocGrilleOneCol.Rectangle = rect
    ' This renderer gets the full usable height of the new page, not m_HauteurPageRestante,
    ' because the bottom blocks were already accounted for on the first page.
    renderer = New BlocGrilleOneColRenderer(Me.m_BlocGrilleOneCol, Me.m_Font, Me.m_FontBold, Me.m_Font, CInt(Me.page1.Height) - CInt(Me.InfosDernierRectangleDessiner.Y + Me.InfosDernierRectangleDessiner.Height + 20), True, Me.m_pdfTools, Me.m_hauteurLigneMiniBlocGrille, True, True)

    ' Creation d'une nouvelle page pour la suite de l'impression
    Me.AddPage(_MasterContrat, _options, Me.m_numPageCourante + 1)
    ' _g is passed ByVal, so pointing it at gxPageDouble changes only this call.
    ' CreateBlocDeLaPage keeps drawing the remark, signature and observation blocks on its own
    ' graphics object.
    _g = Me.gxPageDouble

    ' A single extra page is added here. The rectangle returned is the one from the render on that
    ' page.
    Return renderer.Render(_g, True)

  End Function


  ''' <summary>
  ''' Returns an empty BlocGrilleOneCol when there is no contract. The master totals are then left
  ''' untouched, because they are reset only after this check.
  ''' </summary>
  Protected Function constuitBlocGrilleOneCol(_MasterContrat As MasterContratLocation, _options As OptionsPrinting) As BlocGrilleOneCol
    Dim b As New BlocGrilleOneCol

    If _MasterContrat.lstContratLoc Is Nothing OrElse _MasterContrat.lstContratLoc.Count <= 0 Then
      Return b
    End If

    ' Initialisation des parametres pour totaux
    _MasterContrat.TotalBlocOneGrille = 0
    _MasterContrat.TotalHTBlocLoc = 0
    _MasterContrat.TotalHTBlocLivr = 0
    _MasterContrat.ToTalHTBlocComplement = 0

    _MasterContrat.TotalReducClientLivr = 0
    _MasterContrat.TotalReducClientLoc = 0

    _MasterContrat.TotalTvaLoc = 0
    _MasterContrat.TotalTvaLivr = 0

    _MasterContrat.lstLigneBlocLoc.Clear()
    _MasterContrat.lstLigneBlocLivr.Clear()
    _MasterContrat.lstLigneBlocComplement.Clear()

    ' Order matters here. The column setup writes option flags that DefinitStructureTableauVierge
    ' reads. Rental and delivery rows set TotalHTBlocLoc and TotalHTBlocLivr, which the complement
    ' step uses for reductions, insurance and TVA. ConstruitTotal needs all of those amounts. The
    ' regrouping runs last because it reorders the finished list.
    Me.ConfigureParamBlocOneGrilleWithOptions(b, _options)
    Me.DefinitStructureTableauVierge(b, _options)
    Me.ConstruitLignesLoc(_MasterContrat, b, _options)
    Me.ConstruitLignesLivr(_MasterContrat, b, _options)
    Me.ConstruitLignesComplement(_MasterContrat, b, _options)

    Me.ConstruitTotal(_MasterContrat, b, _options)

    Me.RegroupeLignesBloc(b)
    Return b
  End Function

  ''' <summary>
  ''' Sets the visibility flags on the shared options object. Later steps, and any later reader of
  ''' the same _options instance, therefore see column 1 and columns 10 to 12 as the only visible
  ''' ones.
  ''' </summary>
  Private Sub ConfigureParamBlocOneGrilleWithOptions(b As BlocGrilleOneCol, _options As OptionsPrinting)
    _options.AfficherElementLouerCol1 = True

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

    ' Column 1 gets a starting width of 150. DefinitStructureTableauVierge later replaces it with
    ' the width left over after the other columns.
    b.TailleCol1 = 150
    ' An empty option title falls back to the built-in French header, and the same rule applies to
    ' columns 11 and 12.
    If _options.ElementLouerTitreCol1 <> "" Then
      b.TitreCol1 = _options.ElementLouerTitreCol1
    Else
      b.TitreCol1 = "Désignation"
    End If

    b.TailleCol10 = 50
    If _options.ElementLouerTitreCol10 <> "" Then
      b.TitreCol10 = "Qty / Durée"
    Else
      b.TitreCol10 = "Qty / Durée"
    End If

    ' Columns 11 and 12 are the unit price and amount columns, each 40 wide. Together with the 50
    ' of column 10 they use 130 of the table width.
    b.TailleCol11 = 40
    If _options.ElementLouerTitreCol11 <> "" Then
      b.TitreCol11 = _options.ElementLouerTitreCol11
    Else
      b.TitreCol11 = "Prix Unit. HT"
    End If

    b.TailleCol12 = 40
    If _options.ElementLouerTitreCol12 <> "" Then
      b.TitreCol12 = _options.ElementLouerTitreCol12
    Else
      b.TitreCol12 = "Montant HT"
    End If

  End Sub

#End Region

#Region "Creation Tableau"

  ''' <summary>
  ''' Sets the fixed heights of the header, footer and title, sets the table width, and sets every
  ''' hidden column's width to zero. Column 1 or column 7 is then given whatever width is left, so
  ''' the columns always add up to LargeurTableau.
  ''' </summary>
  Private Sub DefinitStructureTableauVierge(b As BlocGrilleOneCol, _options As OptionsPrinting)
    b.HauteurEnteteTableau = 30
    b.HauteurPiedTableau = 20
    b.HauteurTitreBloc = 15
    b.HauteurTotalTableau = 0

    ' Defintion taille de page standard
    b.LargeurTableau = CInt(Me.page1.Width) - 40

    ' ajusement taille colonne selon les options 
    If _options.AfficherElementLouerCol1 = False Then
      b.TailleCol1 = 0
    End If

    If _options.AfficherElementLouerCol2 = False Then
      b.TailleCol2 = 0
    End If

    If _options.AfficherElementLouerCol3 = False Then
      b.TailleCol3 = 0
    End If

    If _options.AfficherElementLouerCol4 = False Then
      b.TailleCol4 = 0
    End If

    If _options.AfficherElementLouerCol5 = False Then
      b.TailleCol5 = 0
    End If

    If _options.AfficherElementLouerCol6 = False Then
      b.TailleCol6 = 0
    End If

    ' 8 = prix Uni
    If _options.AfficherElementLouerCol9 = False Then
      b.TailleCol8 = 0
    End If

    ' 9 = Qty
    If _options.AfficherElementLouerCol2 = False Then
      b.TailleCol9 = 0
    End If

    If _options.AfficherElementLouerCol10 = False Then
      b.TailleCol10 = 0
    End If

    If _options.AfficherElementLouerCol11 = False Then
      b.TailleCol11 = 0
    End If

    If _options.AfficherElementLouerCol12 = False Then
      b.TailleCol12 = 0
    End If

    ' The total cell below the table is 90 wide, whatever the width of the columns above it.
    b.TailleCaseTotal = 90

    Dim tmp As String = "Qty / Durée"
    If _options.ElementLouerTitreCol10 <> "" Then
      b.TitreCol10 = tmp
    Else
      b.TitreCol10 = tmp
    End If

    ' Column titles set from options here override what ConfigureParamBlocOneGrilleWithOptions set
    ' only when the option text is not empty.
    If _options.ElementLouerTitreCol11 <> "" Then
      b.TitreCol11 = _options.ElementLouerTitreCol11
    End If

    If _options.ElementLouerTitreCol12 <> "" Then
      b.TitreCol12 = _options.ElementLouerTitreCol12
    End If

    ' The block title comes from the options. When that text is empty, the default "Eléments
    ' loués" is used.
    If _options.TitreBlocElementLouer <> "" Then
      b.TitreBloc = _options.TitreBlocElementLouer
    Else
      b.TitreBloc = "Eléments loués"
    End If

    ' TotalGeneral starts at 0 because the line builders add row amounts to it as they create
    ' rows.
    b.TitreLigneTotal = ""
    b.TotalGeneral = 0

    ' REcalcul des tailles de colonne si besoin
    If _options.AfficherElementLouerCol7 = False Then
      b.TailleCol7 = 0
      b.TailleCol1 = b.LargeurTableau - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12
    Else
      b.TailleCol7 = b.LargeurTableau - b.TailleCol1 - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12
    End If

  End Sub

#End Region

#Region "Construit Lignes Partie Location"

  ''' <summary>
  ''' Adds the rental rows of every contract in the master contract. The title row is built once,
  ''' before the loop, and passed down together with a ByRef flag, so it goes into the list at most
  ''' once, just before the first priced rental row.
  ''' </summary>
  Private Sub ConstruitLignesLoc(_MasterContrat As MasterContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)
    ' Rectangle qui contient nos lignes
    Dim rectDessin As RectangleF

    If _MasterContrat.lstContratLoc Is Nothing OrElse _MasterContrat.lstContratLoc.Count <= 0 Then
      Exit Sub
    End If

    Dim llgGrille As New List(Of LigneGrille)
    Dim titrePartieLocEnPlace As Boolean = False


    ' ****************************************
    '  Creation texte avec infos Tarification
    ' ****************************************
    Dim strb As New System.Text.StringBuilder
    ' The blank line before and after the dashed label gives the rental title row some vertical
    ' space inside its cell.
    strb.AppendLine()
    strb.Append("-----------")
    strb.Append(" Location : ")
    strb.Append("-----------")
    strb.AppendLine()

    ' La ligne titre "Location" est creee a l'avance car elle n'est
    ' ajoutee que si une ligne de location est imprimee
    Dim LigneTitreLoc As New LigneGrille
    LigneTitreLoc.TypeLigneGrille = LigneGrilleTypeEnum.TitreBlocElementLouer
    LigneTitreLoc.ValeurCol1 = strb.ToString


    For Each _contrat In _MasterContrat.lstContratLoc

      ' On Ne prend en compte que les Contrats de locations 
      '  - Avec Location 
      '  - Avec Des items loues 

      Me.m_NbJourLocationForTarificationBienImmo = 0
      ' The rental day count is worked out again for each contract, before any of its rows are
      ' built.
      Me.m_NbJourLocationForTarificationBienImmo = Me.CalculNombreJourLocation(_contrat, _options, Nothing)

      ' Le total est contenu dans l'objet _contrat : on le reinitialise pour chaque location
      _contrat.TotalHTBlocLoc = 0
      _contrat.TotalReducClientLoc = 0

      If _contrat IsNot Nothing Then
        ' A contract adds rows only when it has a rental event with an id above 0 and at least one
        ' rented item. Other contracts add nothing to this section.
        If _contrat.Location IsNot Nothing AndAlso _contrat.Location.IdEvenement > 0 Then
          If _contrat.ListItemLouer IsNot Nothing AndAlso _contrat.ListItemLouer.Count > 0 Then
            Me.CreateLignesTarifBase(_contrat, b, _options, LigneTitreLoc, titrePartieLocEnPlace)
            Me.CreateLignesTarificationSpecifiques(_contrat, b, _options, LigneTitreLoc, titrePartieLocEnPlace)
          End If
        End If
      End If

    Next

  End Sub


  ''' <summary>
  ''' For a contract with a tariff (IdTarification &gt; 0), builds the rows according to the
  ''' tariff's TypeTotal and then adds an info row. Without a tariff, it adds one label row per item
  ''' and a zero-priced row that says the tariff is not set.
  ''' </summary>
  Private Sub CreateLignesTarifBase(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreLoc As LigneGrille, ByRef _titrePartieLocEnPlace As Boolean)
    Dim ligneTmp As LigneGrille = Nothing
    If b.LigneGrilleList Is Nothing Then
      b.LigneGrilleList = New List(Of LigneGrille)
    End If

    ' The builder starts with a single space. For the formula case it gets the frequency text; for
    ' the other cases the info row added after the Select holds just that space.
    Dim strb As New System.Text.StringBuilder(" ")

    '
    ' On ne prend en compte que les contrats qui ont une tarification
    ' Les lignes sont construites selon le type de total :
    ' forfait global, forfait journalier, au detail ou LLD
    '

    If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.IdTarification > 0 Then
      ' The shared title row goes in just before the first priced rental row of all the contracts.
      ' The ByRef flag then stops any other contract from adding it again.
      If Not _titrePartieLocEnPlace Then
        b.LigneGrilleList.Add(_LignetitreLoc)
        _titrePartieLocEnPlace = True
      End If

      Dim _MontantTotalHT As Decimal = 0


      Select Case _contrat.TarificationLoc.TypeTotal
        ' In the fixed-price case each item row shows only its label, and the subtotal row below
        ' carries the price. Example: a 300 fixed price on 3 items shows 1.00 x 300.00 = 300.00,
        ' while each of the 3 saved rows gets 100.
        Case EnumTypeTotalTarification.TotalFixe 'Fixe
          _MontantTotalHT = 0
          For Each _it As Item In _contrat.ListItemLouer
            ligneTmp = Me.CreateFactLigneLocWithTotalFixe(_contrat, _it, _contrat.ListItemLouer.Count, _options, _MontantTotalHT)
            ' Ajout de la ligne chez le client
            b.LigneGrilleList.Add(ligneTmp)
          Next

          ' Calcul du sous-total lignes (Forfait global)
          ligneTmp = Me.CreateLigneSousTotalForfaitFixe(_contrat, _MontantTotalHT, _contrat.ListItemLouer.Count, _options)

          b.LigneGrilleList.Add(ligneTmp)

          ' Cumul du montant en bas de Bloc
          b.TotalGeneral += CDec(ligneTmp.TotalLigne)

          _contrat.TotalHTBlocLoc += CDec(ligneTmp.TotalLigne)

        ' In the fixed daily case each item adds its day count to _MontantTotalHT, and the
        ' subtotal divides that sum by the number of items. Example: 2 items of 3 and 5 days at 40
        ' a day give 4.00 x 40.00 = 160.00.
        Case EnumTypeTotalTarification.TotalFixeJournalier 'Fixe Jounalier
          _MontantTotalHT = 0

          For Each _it As Item In _contrat.ListItemLouer
            ligneTmp = CreateFactLigneLocWithTotalFixeJournalier(_contrat, _it, _contrat.ListItemLouer.Count, _options, _MontantTotalHT)
            ' Ajout de la ligne chez le client
            b.LigneGrilleList.Add(ligneTmp)
          Next

          ligneTmp = Me.CreateLigneSousTotalForfaitJournalier(_contrat, _MontantTotalHT, _contrat.ListItemLouer.Count, _options)

          b.LigneGrilleList.Add(ligneTmp)

          ' Cumul du montant en bas de Bloc
          b.TotalGeneral += CDec(ligneTmp.TotalLigne)
          _contrat.TotalHTBlocLoc += CDec(ligneTmp.TotalLigne)

        ' In the formula case the rows and totals are added inside
        ' CreateFactLigneLocWithTotalFormule. The builder then gets the frequency text and the
        ' "par élément" suffix for the info row.
        Case EnumTypeTotalTarification.TotalCalculerParFormule ' Detail

          ' Tarification a la Formule 
          Me.CreateFactLigneLocWithTotalFormule(_contrat, b, _options)

          Dim strTypeLigne As String = ""
          Me.CompleteLigneInfoTarificationAvecLibelleQty(_contrat, strb)
          strb.Append(strTypeLigne & " - par élément")

        Case EnumTypeTotalTarification.Total_LLD ' Tarification LLD


          ' The first-rent option picks the first-rent tariff of each item. Any other value is
          ' written back to the shared options as LoyerSuivant, so every contract after this one
          ' is also billed the following rent.
          If _options.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.LLD_1erLoyer Then
            'Type Loyer facture : Le 1er loyer
            For Each _it As Item In _contrat.ListItemLouer
              ligneTmp = Me.CreateFactLigneLocWithTotal_LLD1erLoyer(_contrat, _it, _contrat.ListItemLouer.Count, _options)
              ' Ajout de la ligne chez le client
              b.LigneGrilleList.Add(ligneTmp)

              b.TotalGeneral += CDec(ligneTmp.TotalLigne)
              _contrat.TotalHTBlocLoc += CDec(ligneTmp.TotalLigne)
            Next

          Else
            'Type Loyer facture : Loyer suivant 
            _options.LLD_TypeLoyerFacturer = EnumTypeTotalTarification.LLD_LoyerSuivant
            For Each _it As Item In _contrat.ListItemLouer
              ligneTmp = Me.CreateFactLigneLocWithTotal_LLDLoyerSuivant(_contrat, _it, _contrat.ListItemLouer.Count, _options)
              ' Ajout de la ligne chez le client
              b.LigneGrilleList.Add(ligneTmp)

              b.TotalGeneral += CDec(ligneTmp.TotalLigne)
              _contrat.TotalHTBlocLoc += CDec(ligneTmp.TotalLigne)
            Next
          End If

      End Select

      ' Every priced contract ends with this info row of type LigneLocation. RegroupeLignesBloc
      ' puts it in the same bucket as the item rows.
      ligneTmp = New LigneGrille
      ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
      ligneTmp.ValeurCol1 = strb.ToString
      b.LigneGrilleList.Add(ligneTmp)
    Else
      ' Il n'y a pas de tarification associée.
      For Each _it As Item In _contrat.ListItemLouer
        ligneTmp = New LigneGrille
        ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
        ligneTmp.ValeurCol1 = "Location " & _it.Libelle
        b.LigneGrilleList.Add(ligneTmp)
      Next

      _contrat.TotalHTBlocLoc = 0
      strb.Append("Tarification non définie")

      ligneTmp = New LigneGrille
      ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
      ligneTmp.ValeurCol1 = strb.ToString
      ligneTmp.ValeurCol10 = "1.00"
      ligneTmp.ValeurCol11 = "0.00"
      ligneTmp.ValeurCol12 = "0.00"
      b.LigneGrilleList.Add(ligneTmp)

    End If


  End Sub

  ''' <summary>
  ''' Adds a French label for the tariff's base frequency to the builder, after a space when the
  ''' builder is not empty. A frequency not listed here, such as Jour_TTC, adds only that space.
  ''' </summary>
  Protected Sub CompleteLigneInfoTarificationAvecLibelleQty(_contrat As ContratLocation, _str As System.Text.StringBuilder)
    If _contrat.TarificationLoc IsNot Nothing Then

      If _str.ToString <> "" Then
        _str.Append(" ")
      End If


      Select Case _contrat.TarificationLoc.FrequenceTarifBase
        Case FrequenceTarificationEnum.Demi_Heure
          _str.Append("Tarification à la 1/2 heure")
        Case FrequenceTarificationEnum.Heure
          _str.Append("Tarification à l'heure")
        Case FrequenceTarificationEnum.Demi_Journee
          _str.Append("Tarification à la demi-journée")
        Case FrequenceTarificationEnum.Jour
          _str.Append("Tarification à la journée")
        Case FrequenceTarificationEnum.Weekend
          _str.Append("Tarification par week-end")
        Case FrequenceTarificationEnum.Deux_Jour
          _str.Append("Tarification par période de 2 jours")
        Case FrequenceTarificationEnum.Trois_Jour
          _str.Append("Tarification par période de 3 jours")
        Case FrequenceTarificationEnum.Quatre_Jour
          _str.Append("Tarification par période de 4 jours")
        Case FrequenceTarificationEnum.Cinq_Jour
          _str.Append("Tarification par période de 5 jours")
        Case FrequenceTarificationEnum.Semaine
          _str.Append("Tarification à la semaine")
        Case FrequenceTarificationEnum.Mois
          _str.Append("Tarification au mois")
        Case FrequenceTarificationEnum.Trimestre
          _str.Append("Tarification par trimestre")
        Case FrequenceTarificationEnum.Annee
          _str.Append("Tarification à l'année")
      End Select
    End If

  End Sub


  ''' <summary>
  ''' TypeTarifBase chooses where the unit price comes from: a single price on the tariff, or the
  ''' price on each item's own record. Any other value adds no rows and leaves the totals unchanged.
  ''' </summary>
  Private Sub CreateFactLigneLocWithTotalFormule(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)
    Dim ligneTmp As LigneGrille = Nothing
    If b.LigneGrilleList Is Nothing Then
      b.LigneGrilleList = New List(Of LigneGrille)
    End If


    Select Case _contrat.TarificationLoc.TypeTarifBase
      Case EnumTypeTarifBase.TarifUniqueFixeParItem
        ' Construction des lignes 
        For Each _it As Item In _contrat.ListItemLouer
          ligneTmp = Me.CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(_contrat, _it, _contrat.ListItemLouer.Count, _options)
          b.LigneGrilleList.Add(ligneTmp)

          ' Cumul du montant en bas de Bloc
          b.TotalGeneral += CDec(ligneTmp.TotalLigne)
          _contrat.TotalHTBlocLoc += CDec(ligneTmp.TotalLigne)
        Next

      Case EnumTypeTarifBase.TarifRenseignerDansFicheItem
        ' Construction des lignes
        For Each _it As Item In _contrat.ListItemLouer
          ligneTmp = Me.CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(_contrat, _it, _contrat.ListItemLouer.Count, _options)
          b.LigneGrilleList.Add(ligneTmp)

          ' Cumul du montant en bas de Bloc
          b.TotalGeneral += CDec(ligneTmp.TotalLigne)
          _contrat.TotalHTBlocLoc += CDec(ligneTmp.TotalLigne)
        Next
    End Select
  End Sub

  ''' <summary>
  ''' Unit price is TarifBaseHT and the quantity comes from the tariff frequency. The element count
  ''' comes from DicoQtyItemLouer, or 1 when the item is not in it. Example: 25 x 3 days x 2
  ''' elements gives 150.00.
  ''' </summary>
  Protected Overrides Function CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
    Dim prixUnitaire As Decimal = _contrat.TarificationLoc.TarifBaseHT
    Dim qtyTarifBase As Decimal = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it)
    Dim nbElement As Integer = 1

    If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
      nbElement = _contrat.DicoQtyItemLouer(_it.IdItem)
    End If

    ' Ligne affichee
    Dim ligneTmp As New LigneGrille
    ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
    ligneTmp.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement & ") - ( " & nbElement & "x )"
    ' The argument is already a string, so the "0.00" format has no effect and the cell reads
    ' something like "3 x 2el.".
    ligneTmp.ValeurCol10 = String.Format("{0:0.00}", qtyTarifBase & " x " & nbElement & "el.")
    ligneTmp.ValeurCol11 = String.Format("{0:0.00}", prixUnitaire)
    ligneTmp.ValeurCol12 = String.Format("{0:0.00}", prixUnitaire * qtyTarifBase * nbElement)
    ligneTmp.TotalLigne = String.Format("{0:0.00}", prixUnitaire * qtyTarifBase * nbElement)

    ' Ligne pour la base de donnees
    Dim ligneBdd As New LigneGrille
    ligneBdd.TypeLigneGrille = BlocItemType.LigneLocation
    ligneBdd.Libelle = "Location " & ligneTmp.ValeurCol1
    ligneBdd.NombreElement = nbElement
    ligneBdd.Duree = nbElement * qtyTarifBase
    ligneBdd.MontantUnitaire = prixUnitaire
    ligneBdd.QtyForLigneContrat = nbElement * qtyTarifBase
    ligneBdd.MontantBaseForLigneContrat = prixUnitaire
    ligneBdd.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
    ligneBdd.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
    ligneBdd.IdItem = _it.IdItem
    ligneBdd.IdEvt = _contrat.Location.IdEvenement
    ligneBdd.IdFactEntete = 0
    ligneBdd.IdMasterEvt = _contrat.Location.IdMasterLocation
    m_LstLigneGrilleForBdd.Add(ligneBdd)

    Return ligneTmp
  End Function

  ''' <summary>
  ''' The price comes from the item's own record. When the frequency is Jour_TTC, that price is read
  ''' as including tax and turned into an HT unit price before the row is built.
  ''' </summary>
  Protected Overrides Function CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
    Dim qtyTarifBase As Decimal = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it)
    Dim nbElement As Integer = 1
    Dim tarifFicheItem As Decimal = GetTarifBaseInFicheItem(_it, _contrat)
    Dim tarifEnTTC As Boolean = False

    If _contrat.TarificationLoc.FrequenceTarifBase = FrequenceTarificationEnum.Jour_TTC Then
      tarifEnTTC = True
    End If

    If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
      nbElement = _contrat.DicoQtyItemLouer(_it.IdItem)
    End If

    Dim prixUnitaireHT As Decimal
    Dim ligneTmp As LigneGrille

    ' The whole TTC amount is taken back to HT and then divided down to a unit price. Example: 12
    ' TTC x 2 elements x 5 days = 120 TTC, which at 20% TVA is 100 HT, so the unit price is 10. A
    ' zero quantity here makes the Decimal division throw DivideByZeroException.
    If tarifEnTTC Then
      ' Conversion du tarif TTC en HT
      Dim totalTTC As Decimal = tarifFicheItem * nbElement * qtyTarifBase
      Dim totalHT As Decimal = totalTTC / (CDec(1) + (_contrat.TarificationLoc.TauxTVA / CDec(100)))
      prixUnitaireHT = totalHT / nbElement / qtyTarifBase
    Else
      prixUnitaireHT = tarifFicheItem
    End If

    ' Unlike the fixed-tariff variant, this single object is both shown in the grid and saved, so
    ' its display and saving fields must stay consistent.
    ligneTmp = New LigneGrille
    ligneTmp.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement & ") - ( " & nbElement & "x )"
    ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
    ligneTmp.ValeurCol10 = String.Format("{0:0.00}", qtyTarifBase & " x " & nbElement & "el.")
    ligneTmp.ValeurCol11 = String.Format("{0:0.00}", prixUnitaireHT)
    ligneTmp.ValeurCol12 = String.Format("{0:0.00}", prixUnitaireHT * qtyTarifBase * nbElement)
    ligneTmp.TotalLigne = String.Format("{0:0.00}", prixUnitaireHT * qtyTarifBase * nbElement)
    ligneTmp.Libelle = "Location " & ligneTmp.ValeurCol1
    ligneTmp.NombreElement = nbElement
    ligneTmp.Duree = nbElement * qtyTarifBase
    ligneTmp.MontantUnitaire = prixUnitaireHT
    ligneTmp.QtyForLigneContrat = nbElement * qtyTarifBase
    ligneTmp.MontantBaseForLigneContrat = prixUnitaireHT
    ligneTmp.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
    ligneTmp.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
    ligneTmp.IdItem = _it.IdItem
    ligneTmp.IdEvt = _contrat.Location.IdEvenement
    ligneTmp.IdFactEntete = 0
    ligneTmp.IdMasterEvt = _contrat.Location.IdMasterLocation
    m_LstLigneGrilleForBdd.Add(ligneTmp)

    Return ligneTmp
  End Function

  ''' <summary>
  ''' A fixed-price item row shows only the label. The saved row for each item gets an equal share
  ''' of the fixed price. _qtyTotal goes up by 1 per item for the subtotal call.
  ''' </summary>
  Protected Overrides Function CreateFactLigneLocWithTotalFixe(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting, ByRef _qtyTotal As Decimal) As LigneGrille
    Dim nbItemLouer As Integer = _contrat.ListItemLouer.Count
    Dim montantFixe As Decimal = _contrat.TarificationLoc.TotalFixeHT
    Dim nbElement As Integer = 1
    Dim qty As Decimal = 1D

    If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
      nbElement = _contrat.DicoQtyItemLouer(_it.IdItem)
    End If

    ' Ligne affichee
    Dim ligneTmp As New LigneGrille
    ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
    ligneTmp.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement & ") - ( " & nbElement & "x )"

    _qtyTotal += qty

    ' Ligne pour la base de donnees : le forfait est reparti sur les items loues
    Dim ligneBdd As New LigneGrille
    ligneBdd.TypeLigneGrille = BlocItemType.LigneLocation
    ligneBdd.Libelle = "Location (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement & ") - Forfait"
    ligneBdd.NombreElement = 1
    ligneBdd.Duree = 1D
    ligneBdd.MontantUnitaire = montantFixe / nbItemLouer
    ligneBdd.QtyForLigneContrat = 1D
    ligneBdd.MontantBaseForLigneContrat = montantFixe / nbItemLouer
    ' CStr gives the amount unformatted, so a share such as 1000/3 keeps all its Decimal digits in
    ' TotalLigne.
    ligneBdd.TotalLigne = CStr(montantFixe / nbItemLouer)
    ligneBdd.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
    ligneBdd.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
    ligneBdd.IdItem = _it.IdItem
    ligneBdd.IdEvt = _contrat.Location.IdEvenement
    ligneBdd.IdFactEntete = 0
    ligneBdd.IdMasterEvt = _contrat.Location.IdMasterLocation
    m_LstLigneGrilleForBdd.Add(ligneBdd)

    Return ligneTmp
  End Function

  ''' <summary>
  ''' The fixed-price subtotal is always quantity 1 at TotalFixeHT, so the displayed amount equals
  ''' the fixed price.
  ''' </summary>
  Protected Overrides Function CreateLigneSousTotalForfaitFixe(_contrat As ContratLocation, _nbJourTotal As Decimal, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
    Dim montantFixe As Decimal = _contrat.TarificationLoc.TotalFixeHT
    Dim qty As Decimal = 1D

    Dim ligneTmp As New LigneGrille
    ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
    ligneTmp.ValeurCol1 = "Tarification : Forfait global "
    ligneTmp.ValeurCol10 = String.Format("{0:0.00}", qty)
    ligneTmp.ValeurCol11 = String.Format("{0:0.00}", montantFixe)
    ligneTmp.ValeurCol12 = String.Format("{0:0.00}", montantFixe * qty)
    ligneTmp.TotalLigne = String.Format("{0:0.00}", montantFixe * qty)
    Return ligneTmp
  End Function

  ''' <summary>
  ''' The day count is rounded up when the application context asks for whole units. Example: 2.3
  ''' days becomes 3. The count is added to _qtyTotal so the subtotal can average it.
  ''' </summary>
  Protected Overrides Function CreateFactLigneLocWithTotalFixeJournalier(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting, ByRef _qtyTotal As Decimal) As LigneGrille
    Dim qtyJours As Decimal
    Dim nbItemLouer As Integer = _contrat.ListItemLouer.Count
    Dim nbElement As Integer = 1

    If _contrat.AppContext.ArrondirQtyUnitaire Then
      qtyJours = Math.Ceiling(Me.CalculQtyJours(_contrat, _options, _it))
    Else
      qtyJours = Me.CalculQtyJours(_contrat, _options, _it)
    End If

    If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
      nbElement = _contrat.DicoQtyItemLouer(_it.IdItem)
    End If

    ' Ligne affichee
    Dim ligneTmp As New LigneGrille
    ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
    ligneTmp.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement & ") - ( " & nbElement & "x )"

    _qtyTotal += qtyJours

    ' Ligne pour la base de donnees : le forfait journalier est reparti sur les items loues
    Dim ligneBdd As New LigneGrille
    ligneBdd.TypeLigneGrille = BlocItemType.LigneLocation
    ligneBdd.Libelle = "Location  (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement & ")" & System.Environment.NewLine & "Forfait journalier"
    ligneBdd.NombreElement = 1
    ligneBdd.Duree = qtyJours
    ligneBdd.MontantUnitaire = _contrat.TarificationLoc.TotalFixeJournalierHT / _contrat.ListItemLouer.Count
    ligneBdd.QtyForLigneContrat = qtyJours
    ligneBdd.MontantBaseForLigneContrat = _contrat.TarificationLoc.TotalFixeJournalierHT / _contrat.ListItemLouer.Count
    ligneBdd.TotalLigne = CStr(_contrat.TarificationLoc.TotalFixeJournalierHT / _contrat.ListItemLouer.Count)
    ligneBdd.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
    ligneBdd.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
    ligneBdd.IdItem = _it.IdItem
    ligneBdd.IdEvt = _contrat.Location.IdEvenement
    ligneBdd.IdFactEntete = 0
    ligneBdd.IdMasterEvt = _contrat.Location.IdMasterLocation
    m_LstLigneGrilleForBdd.Add(ligneBdd)

    Return ligneTmp
  End Function

  Protected Overrides Function CreateLigneSousTotalForfaitJournalier(_contrat As ContratLocation, _nbJourTotal As Decimal, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
    Dim montantJournalier As Decimal = _contrat.TarificationLoc.TotalFixeJournalierHT
    ' The displayed quantity is the average day count over the items. Example: a total of 8 days
    ' over 2 items shows 4.00.
    Dim qtyJours As Decimal = _nbJourTotal / _nbItem

    Dim ligneTmp As New LigneGrille
    ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
    ligneTmp.ValeurCol1 = "Tarification : Forfait journalier "
    ligneTmp.ValeurCol10 = String.Format("{0:0.00}", qtyJours)
    ligneTmp.ValeurCol11 = String.Format("{0:0.00}", montantJournalier)
    ligneTmp.ValeurCol12 = String.Format("{0:0.00}", montantJournalier * qtyJours)
    ligneTmp.TotalLigne = String.Format("{0:0.00}", montantJournalier * qtyJours)
    Return ligneTmp
  End Function

  ''' <summary>
  ''' A long-term lease row on the first-rent tariff of the item's record. The duration is fixed at
  ''' 1, so the quantity is the element count. Example: 2 elements at 450 give 900.00. The same
  ''' object is saved and returned.
  ''' </summary>
  Protected Overrides Function CreateFactLigneLocWithTotal_LLD1erLoyer(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
    Dim duree As Decimal = 1D
    Dim nbElement As Integer = 1
    Dim loyer As Decimal = GetTarifLLD_1erLoyer_InFicheItem(_it, _contrat)

    If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
      nbElement = _contrat.DicoQtyItemLouer(_it.IdItem)
    End If

    Dim ligneTmp As New LigneGrille
    ligneTmp.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement & ") - LLD 1er Loyer"
    ligneTmp.ValeurCol10 = String.Format("{0:0.00}", nbElement * duree)
    ligneTmp.ValeurCol11 = String.Format("{0:0.00}", loyer)
    ligneTmp.ValeurCol12 = String.Format("{0:0.00}", loyer * duree * nbElement)
    ligneTmp.TotalLigne = String.Format("{0:0.00}", loyer * duree * nbElement)
    ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
    ligneTmp.Libelle = ligneTmp.ValeurCol1
    ligneTmp.MontantUnitaire = loyer
    ligneTmp.Duree = duree
    ligneTmp.NombreElement = nbElement
    ligneTmp.QtyForLigneContrat = nbElement * duree
    ligneTmp.MontantBaseForLigneContrat = loyer
    ligneTmp.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
    ligneTmp.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
    ligneTmp.IdItem = _it.IdItem
    ligneTmp.IdEvt = _contrat.Location.IdEvenement
    ligneTmp.IdFactEntete = 0
    ligneTmp.IdMasterEvt = _contrat.Location.IdMasterLocation
    m_LstLigneGrilleForBdd.Add(ligneTmp)

    Return ligneTmp
  End Function

  ''' <summary>
  ''' Same as the first-rent row, but with the following-rent tariff and the "LLD Loyer" label.
  ''' </summary>
  Protected Overrides Function CreateFactLigneLocWithTotal_LLDLoyerSuivant(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
    Dim duree As Decimal = 1D
    Dim nbElement As Integer = 1
    Dim loyer As Decimal = GetTarifLLD_LoyerSuivant_InFicheItem(_it, _contrat)

    If _contrat.DicoQtyItemLouer.ContainsKey(_it.IdItem) Then
      nbElement = _contrat.DicoQtyItemLouer(_it.IdItem)
    End If

    Dim ligneTmp As New LigneGrille
    ligneTmp.ValeurCol1 = _it.Libelle & " (" & _contrat.Location.DateDebut.ToShortDateString & " au " & _contrat.Location.DateFin.ToShortDateString & " - loc n° " & _contrat.Location.IdEvenement & ") - LLD Loyer"
    ligneTmp.ValeurCol10 = String.Format("{0:0.00}", nbElement * duree)
    ligneTmp.ValeurCol11 = String.Format("{0:0.00}", loyer)
    ligneTmp.ValeurCol12 = String.Format("{0:0.00}", loyer * duree * nbElement)
    ligneTmp.TotalLigne = String.Format("{0:0.00}", loyer * duree * nbElement)
    ligneTmp.TypeLigneGrille = BlocItemType.LigneLocation
    ligneTmp.Libelle = ligneTmp.ValeurCol1
    ligneTmp.MontantUnitaire = loyer
    ligneTmp.Duree = duree
    ligneTmp.NombreElement = nbElement
    ligneTmp.QtyForLigneContrat = nbElement * duree
    ligneTmp.MontantBaseForLigneContrat = loyer
    ligneTmp.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
    ligneTmp.PourcentageReduction = _contrat.TarificationLoc.PourcentageReduction
    ligneTmp.IdItem = _it.IdItem
    ligneTmp.IdEvt = _contrat.Location.IdEvenement
    ligneTmp.IdFactEntete = 0
    ligneTmp.IdMasterEvt = _contrat.Location.IdMasterLocation
    m_LstLigneGrilleForBdd.Add(ligneTmp)

    Return ligneTmp
  End Function

  Private Sub CreateLignesTarificationSpecifiques(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreLoc As LigneGrille, ByRef _titrePartieLocEnPlace As Boolean)

  End Sub

#End Region

#Region "Construit Lignes Partie Livraison"

  ''' <summary>
  ''' Adds one delivery row per contract that has a delivery and items to deliver. Each contract's
  ''' delivery total is reset first, and the shared title row goes in just before the first delivery
  ''' row.
  ''' </summary>
  Private Sub ConstruitLignesLivr(_MasterContrat As MasterContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)
    If _MasterContrat.lstContratLoc Is Nothing OrElse _MasterContrat.lstContratLoc.Count <= 0 Then
      Exit Sub
    End If

    ' Initalisation colonnes pour livraison
    _MasterContrat.TotalHTBlocLivr = 0

    Dim LigneTitreLivr As New LigneGrille
    Dim nbElementLivrer As Integer = 0
    Dim montantTTCLivraison As Decimal = 0
    Dim titrePartieLivrEnPlace As Boolean = False

    Dim strb As New System.Text.StringBuilder
    strb.AppendLine()
    strb.Append("-----------")
    strb.Append(" Livraison : ")
    strb.Append("-----------")
    strb.AppendLine()


    Dim LigneTitreLivraison As New LigneGrille
    LigneTitreLivraison.TypeLigneGrille = LigneGrilleTypeEnum.TitreBlocElementALivrer
    LigneTitreLivraison.ValeurCol1 = strb.ToString


    For Each _contrat In _MasterContrat.lstContratLoc
      _contrat.TotalHTBlocLivr = 0
      ' CheckIfLivraisonPresente requires a delivery event with an id above 0 and a non-empty list
      ' of items to deliver. Other contracts are skipped.
      If Me.CheckIfLivraisonPresente(_contrat) Then

        Me.CreateLignesLivrBase(_contrat, b, _options, LigneTitreLivraison, titrePartieLivrEnPlace)
        Me.CreateLignesLivrSpecifique(_contrat, b, _options, LigneTitreLivraison, titrePartieLivrEnPlace)

      End If
    Next
  End Sub

  ''' <summary>
  ''' Builds the delivery designation text, the quantity, unit price and amount cells, and a row for
  ''' saving. It then adds the amount to the grid and contract totals. Without a delivery tariff it
  ''' adds a zero-priced row that is not saved.
  ''' </summary>
  Private Sub CreateLignesLivrBase(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreLivr As LigneGrille, ByRef _titrePartieLivrEnPlace As Boolean)

    ' The presence check is repeated here, so calling this method on its own does nothing for a
    ' contract with no delivery.
    If Me.CheckIfLivraisonPresente(_contrat) Then

      ' ****************************************
      '  Creation texte avec infos Tarification
      ' ****************************************
      If Not _titrePartieLivrEnPlace Then
        If b.LigneGrilleList Is Nothing Then
          b.LigneGrilleList = New List(Of LigneGrille)
        End If
        b.LigneGrilleList.Add(_LignetitreLivr)
        _titrePartieLivrEnPlace = True
      End If


      Dim ligneTmp As New LigneGrille

      Dim MontantHTLivraison As Integer = 0
      Dim PrixUnitaireNow As Decimal = 0

      Dim strb As New System.Text.StringBuilder

      Dim nbItemEnLivraison As Integer = 0
      Dim nbItemEnLivraisonTotal As Integer = 0
      Dim strElemEnLivraison As String = ""
      Dim nbItemTraite As Integer = 0

      ' The total number of elements delivered is the sum of the dictionary quantities. An item
      ' missing from DicoQtyItemALivrer counts 0 here, whereas rental rows count a missing item as
      ' 1.
      If _contrat.ListItemALivrer.Count > 0 Then
        For Each _it As Item In _contrat.ListItemALivrer
          If _contrat.DicoQtyItemALivrer.ContainsKey(_it.IdItem) Then
            nbItemEnLivraisonTotal += _contrat.DicoQtyItemALivrer.Item(_it.IdItem)
          End If
        Next
      End If

      ' Builds the list of items to deliver, for example "Tente ( 2x ),Chaise ( 1x )". A comma
      ' separates the items, with none after the last.
      If _contrat.ListItemALivrer.Count > 0 Then
        For Each _it As Item In _contrat.ListItemALivrer
          nbItemEnLivraison = 0

          If _contrat.DicoQtyItemALivrer.ContainsKey(_it.IdItem) Then
            nbItemEnLivraison += _contrat.DicoQtyItemALivrer.Item(_it.IdItem)
          End If
          strElemEnLivraison &= _it.Libelle & " ( " & nbItemEnLivraison & "x )"

          nbItemTraite += 1

          ' S'il reste des items a traiter continuer avec ","
          If nbItemTraite < _contrat.ListItemALivrer.Count Then
            strElemEnLivraison &= ","
          End If
        Next

      End If

      Dim datedeb As String = ""
      Dim datefin As String = ""
      ' Formatage avec prise ne compte si heure a 0 on met uniquement la date 
      If _contrat.Livraison.DateDebut.Hour = 0 AndAlso _contrat.Livraison.DateDebut.Minute = 0 AndAlso _contrat.Livraison.DateDebut.Second = 0 Then
        datedeb = _contrat.Livraison.DateDebut.ToShortDateString
      Else
        datedeb = _contrat.Livraison.DateDebut.ToString
      End If

      If _contrat.Livraison.DateFin.Hour = 0 AndAlso _contrat.Livraison.DateFin.Minute = 0 AndAlso _contrat.Livraison.DateFin.Second = 0 Then
        datefin = _contrat.Livraison.DateFin.ToShortDateString
      Else
        If _contrat.Livraison.DateFin.Minute = 59 And _contrat.Livraison.DateFin.Second = 0 Then
          datefin = _contrat.Livraison.DateFin.AddMinutes(1).ToString
        ElseIf _contrat.Livraison.DateFin.Second = 59 Then
          datefin = _contrat.Livraison.DateFin.AddSeconds(1).ToString
        Else
          datefin = _contrat.Livraison.DateFin.ToString
        End If
      End If


      Dim nbElementTrajet As Integer = 1

      If _contrat.TarificationLivr IsNot Nothing AndAlso _contrat.TarificationLivr.IdTarification > 0 Then
        ' Nombre d'elements livres pris en compte par trajet
        If _contrat.TarificationLivr.Forfait_Livr Then
          nbElementTrajet = 1
        Else
          nbElementTrajet = nbItemEnLivraisonTotal
        End If

        ' Recuperation cout unitaire selon mode de calcul defini
        If _contrat.TarificationLivr.TypeTotal = EnumTypeTotalTarification.TotalFixe Then
          PrixUnitaireNow = _contrat.TarificationLivr.TotalFixeHT
        Else
          PrixUnitaireNow = _contrat.TarificationLivr.TarifBaseHT + _contrat.TarificationLivr.PrixKM * _contrat.TarificationLivr.Distance
        End If

        strb.Append(strElemEnLivraison)
        If _contrat.TarificationLivr.Forfait_Livr Then
          strb.Append(" - Tarification : Forfait - par trajet")
        Else
          strb.Append(" - Tarification : Nb élément x Nb trajet")
        End If

        strb.AppendLine()
        strb.Append("Adresse livraison : " & ConstruitInfosAdresseLivraison(_contrat))
        strb.AppendLine()

        strb.Append("Aller : " & datedeb)
        strb.Append(" - Retour : " & datefin)

        ' ************************************
        ' Ecriture lignes dans bloc
        ' *************************************
        MontantHTLivraison = _contrat.TarificationLivr.NbTrajetLivr

        ligneTmp.ValeurCol1 = strb.ToString

        ligneTmp.TypeLigneGrille = BlocItemType.Livraison


        ' Info qty EL - qty Trajets
        If _contrat.TarificationLivr.Forfait_Livr Then
          ' The designation cell has three lines (items, address, dates). The two leading line
          ' breaks put the figures on the third line.
          ligneTmp.ValeurCol10 = System.Environment.NewLine & System.Environment.NewLine &
                           MontantHTLivraison & " tr."
        Else
          ligneTmp.ValeurCol10 = System.Environment.NewLine & System.Environment.NewLine &
                             MontantHTLivraison & " tr. x " & nbElementTrajet & " el."
        End If

        ' Cout unitaire - prix livraison 
        ligneTmp.ValeurCol11 = System.Environment.NewLine & System.Environment.NewLine & String.Format("{0:0.00}", PrixUnitaireNow)

        ligneTmp.ValeurCol12 = System.Environment.NewLine & System.Environment.NewLine & String.Format("{0:0.00}", MontantHTLivraison * PrixUnitaireNow * nbElementTrajet)

        If b.LigneGrilleList Is Nothing Then b.LigneGrilleList = New List(Of LigneGrille)
        b.LigneGrilleList.Add(ligneTmp)

        ' Ligne pour la base de donnees
        Dim LigneInfoLivraison As New LigneGrille
        LigneInfoLivraison.TypeLigneGrille = BlocItemType.Livraison

        LigneInfoLivraison.Libelle = "Livraison des éléments de la location " & " n° " & _contrat.Location.IdEvenement &
                                      System.Environment.NewLine & "Elément à livrer: " & nbItemEnLivraisonTotal & " | Nb Trajet: " & CInt(_contrat.TarificationLivr.NbTrajetLivr)

        If _contrat.TarificationLivr.Forfait_Livr Then
          LigneInfoLivraison.Libelle &= System.Environment.NewLine & "Tarification : Forfait - par trajet"
        Else
          LigneInfoLivraison.Libelle &= System.Environment.NewLine & "Tarification : Nb élément x Nb trajet"
        End If

        LigneInfoLivraison.Duree = MontantHTLivraison
        LigneInfoLivraison.MontantUnitaire = PrixUnitaireNow * nbElementTrajet
        LigneInfoLivraison.QtyForLigneContrat = MontantHTLivraison
        LigneInfoLivraison.MontantBaseForLigneContrat = PrixUnitaireNow * nbElementTrajet
        LigneInfoLivraison.TotalLigne = CStr(MontantHTLivraison * PrixUnitaireNow * nbElementTrajet)
        LigneInfoLivraison.TauxTvaLigne = _contrat.TarificationLivr.TauxTVA
        LigneInfoLivraison.PourcentageReduction = _contrat.TarificationLivr.PourcentageReduction

        LigneInfoLivraison.IdItem = 0
        LigneInfoLivraison.IdEvt = _contrat.Livraison.IdEvenement
        LigneInfoLivraison.IdFactEntete = 0
        LigneInfoLivraison.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(LigneInfoLivraison)

        ' The grid total and the contract's delivery total get the same amount. The delivery
        ' reduction and TVA are later computed from the contract total.
        b.TotalGeneral += MontantHTLivraison * PrixUnitaireNow * nbElementTrajet

        _contrat.TotalHTBlocLivr += MontantHTLivraison * PrixUnitaireNow * nbElementTrajet

      Else
        ' Il y a pas de tarif associé
        strb.Append("Elément(s) livré(s) :" & strElemEnLivraison)
        strb.AppendLine()
        strb.Append("Aller : " & datedeb)
        strb.Append(" - Retour : " & datefin)

        strb.AppendLine()
        strb.Append("Adresse livraison : " & ConstruitInfosAdresseLivraison(_contrat))
        strb.AppendLine()

        strb.Append("Tarification : non définie")

        ligneTmp.ValeurCol1 = strb.ToString

        ligneTmp.TypeLigneGrille = BlocItemType.Livraison

        ligneTmp.ValeurCol10 = System.Environment.NewLine & System.Environment.NewLine & "1.00"
        ligneTmp.ValeurCol11 = System.Environment.NewLine & System.Environment.NewLine & "0.00"
        ligneTmp.ValeurCol12 = System.Environment.NewLine & System.Environment.NewLine & "0.00"

        If b.LigneGrilleList Is Nothing Then b.LigneGrilleList = New List(Of LigneGrille)
        b.LigneGrilleList.Add(ligneTmp)

        b.TotalGeneral += 0

        _contrat.TotalHTBlocLivr += 0

      End If

    End If

  End Sub


  Private Sub CreateLignesLivrSpecifique(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreLivr As LigneGrille, ByRef _titrePartieLivrEnPlace As Boolean)

  End Sub

  ''' <summary>
  ''' Returns True only when the contract, its delivery and at least one item to deliver are
  ''' present, and the delivery event id is above 0.
  ''' </summary>
  Private Function CheckIfLivraisonPresente(_contrat As ContratLocation) As Boolean
    ' Livraison 
    If _contrat IsNot Nothing AndAlso _contrat.Livraison IsNot Nothing AndAlso _contrat.Livraison.IdEvenement > 0 Then
      If _contrat.ListItemALivrer IsNot Nothing AndAlso _contrat.ListItemALivrer.Count > 0 Then
        Return True
      End If
    End If
    Return False
  End Function


#End Region

#Region "Construit Lignes Complement"

  ' Construit lignes partie complement
  Private Sub ConstruitLignesComplement(_MasterContrat As MasterContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)

    ' With no contract, none of the complement totals, reductions, TVA or deposits are reset or
    ' computed.
    If _MasterContrat.lstContratLoc Is Nothing OrElse _MasterContrat.lstContratLoc.Count <= 0 Then
      Exit Sub
    End If

    ' Initalisation colonnes pour complement
    _MasterContrat.ToTalHTBlocComplement = 0
    _MasterContrat.TotalReducClientLoc = 0
    _MasterContrat.TotalReducClientLivr = 0

    _MasterContrat.TotalTvaComplement = 0
    _MasterContrat.TotalTvaLivr = 0
    _MasterContrat.TotalTvaLoc = 0


    ' Contenu ligne titre complément 
    Dim strb As New System.Text.StringBuilder
    ' Indicateur titre de partie complement deja mis 
    Dim titreComplementDejaEcrit As Boolean = False


    strb.AppendLine()
    strb.Append("------------")
    strb.Append(" Complément : ")
    strb.Append("------------")
    strb.AppendLine()

    ' La ligne titre "Complément" est creee a l'avance car elle n'est
    ' ajoutee que si une ligne de complement est imprimee
    Dim ligneTitreComplement As New LigneGrille
    ligneTitreComplement.TypeLigneGrille = LigneGrilleTypeEnum.TitreBlocComplement
    ligneTitreComplement.ValeurCol1 = strb.ToString

    ' On raz les arrhes et acompte afin de ne pas avoir de doublons 
    _MasterContrat.Acompte = 0
    _MasterContrat.Arrhes = 0

    ' For each contract: specific tariff rows, then manual rows, then reductions, then insurance.
    ' Reductions come before insurance, so percentage insurance is worked out on the rental total
    ' after the discount. Example: 1000 rental with 10% off gives 900, and 5% insurance on that
    ' gives 45.
    For Each _contrat In _MasterContrat.lstContratLoc

      ' Initialisation 
      _contrat.ToTalHTBloComplement = 0
      _contrat.TotalReducClientLoc = 0
      _contrat.TotalReducClientLivr = 0

      _contrat.TotalTvaLoc = 0
      _contrat.TotalTvaLivr = 0
      _contrat.TotalTvaComplement = 0

      Me.ConstruitLignesTarificationSpecifique(_contrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)

      Me.ConstruitLignesSaisiesManuellement(_contrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)

      'Lignes Réductions avant la tva
      Me.ConstruitLignesReductionClient(_contrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)

      'Lignes Assurance Location 
      Me.CreateLignesAssuranceLoc(_contrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)

      ' ************************************************
      ' Recuperation montant Arrhes / et Acompte Pour totaux
      ' ************************************************
      _MasterContrat.Arrhes += Me.GetContratArrhes(_contrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)
      ' The deposit amounts of all contracts are added into the master contract. Only a single
      ' arrhes row and a single acompte row are then built from these sums.
      _MasterContrat.Acompte += Me.GetContratAcompte(_contrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)

    Next

    ' Cumul des totaux HT de la location, de la livraison et du complement
    ConstruitTotalMasterContrat(_MasterContrat)

    ' *****************************************
    ' Calcul des montants TVA (par contrat)
    ' *****************************************
    ConstruitLignesTva(_MasterContrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)

    'Arrhes
    ConstruitLigneUniqueArrhes(_MasterContrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)
    'Acompte
    ConstruitLigneUniqueAcompte(_MasterContrat, b, _options, ligneTitreComplement, titreComplementDejaEcrit)

  End Sub

  ''' <summary>
  ''' Runs only when the rental tariff has a specific part. For each rented item, the item group
  ''' picks the specific record and the per-item builder. After the loop, the one-off charges of the
  ''' contract are added once.
  ''' </summary>
  Private Sub ConstruitLignesTarificationSpecifique(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)

    If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TarificationSpecifique IsNot Nothing Then
      ' The services are created through ServiceFactory on every call. Each rented item in a
      ' matching group triggers one lookup by IdItem.
      Dim _svcGI As IServiceGenericItem = ServiceFactory.CreateServiceGenericItem()
      Dim _svcMTP As IServiceMaterielTP = ServiceFactory.CreateServiceMaterielTP()
      Dim _svcImmo As IServiceBienImmobilier = ServiceFactory.CreateServiceBienImmobilier()
      Dim _svcItem2018 As IItem2018Service = ServiceFactory.CreateServiceItem2018()


      For Each tmpItemLouer As Item In _contrat.ListItemLouer

        ' Par item, selon le groupe :
        '    - Tarif Générique
        '    - Tarif Matériel Travaux Publics 
        '    - Tarif Bien Immobilier 
        Select Case tmpItemLouer.IdItemGroup
          Case ItemGroupTypeEnum.Generic

            Dim tmpGI As GenericItem = _svcGI.GetGenericItemByIdItem(tmpItemLouer.IdItem)
            If tmpGI IsNot Nothing Then
            End If

          Case ItemGroupTypeEnum.MaterielTP
            ' Per-item construction-equipment rows need the equipment part of the specific tariff
            ' and a record found for the item. Otherwise the item adds nothing.
            If _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP IsNot Nothing Then

              Dim tmpMatTP As MaterielTP = _svcMTP.GetMaterielTPByIdItem(tmpItemLouer.IdItem)

              If tmpMatTP IsNot Nothing Then
                ' Ligne tarification specifique
                Me.CreateLigneTarificationSpecifiqueMatTP_ParItem(tmpMatTP, tmpMatTP.TarifBaseItem, _contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)
              End If

            End If

          Case ItemGroupTypeEnum.BienImmobilier
            ' Per-item property rows need the property part of the specific tariff and a property
            ' record found for the item.
            If _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo IsNot Nothing Then
              Dim tmpImmo As BienImmobilier = _svcImmo.GetBienImmobilierByIdItem(tmpItemLouer.IdItem)

              If tmpImmo IsNot Nothing Then
                ' Ligne tarification specifique
                Me.CreateLigneTarificationSpecifiqueImmo_ParItem(tmpImmo, tmpImmo.TarifBaseItem, _contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)
              End If

            End If

          Case ItemGroupTypeEnum.Item2018
            If _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo IsNot Nothing Then
              Dim tmpItem2018 As Item2018 = _svcItem2018.GetItem2018ByIdItem(tmpItemLouer.IdItem)

              ' An Item2018 record is passed to both the property builder and the equipment
              ' builder, each reading prices from the same TarifBaseItem.
              If tmpItem2018 IsNot Nothing Then
                ' Ligne tarification specifique
                Me.CreateLigneTarificationSpecifiqueImmo_ParItem(tmpItem2018, tmpItem2018.TarifBaseItem, _contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)
                Me.CreateLigneTarificationSpecifiqueMatTP_ParItem(tmpItem2018, tmpItem2018.TarifBaseItem, _contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)
              End If
            End If

        End Select
      Next


      ' One-off charges are added once per contract, after all its per-item rows, for each part of
      ' the specific tariff that is present.
      If _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP IsNot Nothing Then
        Me.CreateLigneTarificationSpecifiqueMatTP_Unique(_contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)
      End If

      If _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo IsNot Nothing Then
        Me.CreateLigneTarificationSpecifiqueImmo_Unique(_contrat, b, _options, _LignetitreComplement, _titrePartieComplementEnPlace)

      End If
    End If
  End Sub

#Region "Création Ligne Tarif Spécifique : Bien Immobilier"

  ''' <summary>
  ''' Adds the contract's one-off property charges (vehicle, leisure, phone, various fees). Only
  ''' those with an amount above 0 are kept. The rows are gathered first so that the title goes in
  ''' only when at least one row exists.
  ''' </summary>
  Private Sub CreateLigneTarificationSpecifiqueImmo_Unique(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)

    Dim immo As TarificationSpecifImmo = _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo

    Dim LstLigneGrille As New List(Of LigneGrille)
    Dim ligneTmp As LigneGrille

    If immo.MontantVehicule > 0 Then
      ligneTmp = CreateLigneVehicule(_contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.MontantLoisir > 0 Then
      ligneTmp = CreateLigneLoisirSupp(_contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.MontantTel > 0 Then
      ligneTmp = CreateLigneTelSupp(_contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.MontantFraisDivers > 0 Then
      ligneTmp = CreateLigneFraisDiversImmo(_contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If


    If LstLigneGrille.Count > 0 Then
      If Not _titrePartieComplementEnPlace Then
        If b.LigneGrilleList Is Nothing Then
          b.LigneGrilleList = New List(Of LigneGrille)
        End If
        b.LigneGrilleList.Add(_LignetitreComplement)
        _titrePartieComplementEnPlace = True
      End If

      ' These rows add to the contract's complement total, which later feeds its TVA and the
      ' master complement total.
      For Each ligneBasse As LigneGrille In LstLigneGrille
        b.LigneGrilleList.Add(ligneBasse)
        _contrat.ToTalHTBloComplement += CDec(ligneBasse.TotalLigne)
      Next
    End If

  End Sub

  ''' <summary>
  ''' Adds the per-item property services. A service applies when its flag is set on the tariff and
  ''' the item's base price for it is above 0. Charges based on counts, such as tourist tax, pets
  ''' and extra adults or children, need a count above 0.
  ''' </summary>
  Private Sub CreateLigneTarificationSpecifiqueImmo_ParItem(_tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
    Dim immo = _contrat.TarificationLoc.TarificationSpecifique.TarificationImmo


    Dim LstLigneGrille As New List(Of LigneGrille)
    Dim ligneTmp As LigneGrille


    ' Environnement Immobilier
    If immo.AppliquerHonoraireAgence AndAlso _tarifBase.TarifHonoraireAgence > 0D Then
      ligneTmp = CreateLigneHonoraireAgence(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerNettoyageFinSejour AndAlso _tarifBase.TarifNettoyageFinSejour > 0D Then
      ligneTmp = CreateLigneNettoyageFinSejour(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerFournitureDrap AndAlso _tarifBase.TarifFournitureDrap > 0D Then
      ligneTmp = CreateLigneFournitureDrap(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerMenageJournalier AndAlso _tarifBase.TarifFemmeMenage > 0D Then
      ligneTmp = CreateLigneMenageJournalier(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerFournitureLinge AndAlso _tarifBase.TarifFournitureLinge > 0D Then
      ligneTmp = CreateLigneFournitureLinge(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerFournitureVaisselle AndAlso _tarifBase.TarifFournitureVaisselle > 0D Then
      ligneTmp = CreateLigneFournitureVaisselle(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerFournitureOrdi AndAlso _tarifBase.TarifOrdinateur > 0D Then
      ligneTmp = CreateLigneFournitureOrdinateur(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerInternet AndAlso _tarifBase.TarifInternet > 0D Then
      ligneTmp = CreateLigneInternet(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerWifi AndAlso _tarifBase.TarifWifi > 0D Then
      ligneTmp = CreateLigneWifi(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerElec AndAlso _tarifBase.TarifElec > 0D Then
      ligneTmp = CreateLigneElec(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerChauffage AndAlso _tarifBase.TarifChauffage > 0D Then
      ligneTmp = CreateLigneChauffage(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerEau AndAlso _tarifBase.TarifEau > 0D Then
      ligneTmp = CreateLigneEau(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.AppliquerGaz AndAlso _tarifBase.TarifGaz > 0D Then
      ligneTmp = CreateLigneGaz(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    ' Taxe de sejour
    If immo.NombrePersTaxeSejour > 0 AndAlso _tarifBase.TarifTaxeSejour > 0D Then
      ligneTmp = CreateLigneTaxeSejour(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.NombreAnimaux > 0 AndAlso _tarifBase.TarifAnimal > 0D Then
      ligneTmp = CreateLigneAnimaux(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.NombreAdultSupp > 0 AndAlso _tarifBase.TarifAdultSupp > 0D Then
      ligneTmp = CreateLigneAdultSupp(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If

    If immo.NombreEnfantSupp > 0 AndAlso _tarifBase.TarifEnfantSupp > 0D Then
      ligneTmp = CreateLigneEnfantSupp(_tmpItem, _tarifBase, _contrat, immo)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If


    ' The rows are added only after all services are checked, so the title appears once and the
    ' services of one item stay together.
    If LstLigneGrille.Count > 0 Then
      If Not _titrePartieComplementEnPlace Then
        If b.LigneGrilleList Is Nothing Then
          b.LigneGrilleList = New List(Of LigneGrille)
        End If
        b.LigneGrilleList.Add(_LignetitreComplement)
        _titrePartieComplementEnPlace = True
      End If

      For Each ligneBasse As LigneGrille In LstLigneGrille
        b.LigneGrilleList.Add(ligneBasse)
        _contrat.ToTalHTBloComplement += CDec(ligneBasse.TotalLigne)
      Next
    End If

  End Sub


#End Region

#Region "Création Ligne Tarif Spécifique : Materiel Travaux Publics"

  Private Sub CreateLigneTarificationSpecifiqueMatTP_ParItem(_tmpItem As Item, _tarifBase As TarifsBaseItem, _contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)

    Dim MatTP = _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP


    Dim LstLigneGrille As New List(Of LigneGrille)

    If LstLigneGrille.Count > 0 Then
      If Not _titrePartieComplementEnPlace Then
        If b.LigneGrilleList Is Nothing Then
          b.LigneGrilleList = New List(Of LigneGrille)
        End If
        b.LigneGrilleList.Add(_LignetitreComplement)
        _titrePartieComplementEnPlace = True
      End If

      For Each ligneBasse As LigneGrille In LstLigneGrille
        b.LigneGrilleList.Add(ligneBasse)
        b.TotalGeneral += CDec(ligneBasse.TotalLigne)
        _contrat.ToTalHTBloComplement += CDec(ligneBasse.TotalLigne)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Adds the contract's one-off construction-equipment fees (commissioning, cleaning, fuel,
  ''' repair, various). Each fee above 0 gives one row, and a fee of 0 or less gives none.
  ''' </summary>
  Private Sub CreateLigneTarificationSpecifiqueMatTP_Unique(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)

    Dim MatTP = _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP


    Dim LstLigneGrille As New List(Of LigneGrille)
    Dim ligneTmp As LigneGrille

    ' Materiel TP Unique
    If MatTP.FraisMiseEnService > 0D Then
      ligneTmp = CreateLigneFraisMiseEnRoute(_contrat, MatTP)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If


    If MatTP.FraisNettoyage > 0D Then
      ligneTmp = CreateLigneFraisNettoyage(_contrat, MatTP)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If


    If MatTP.FraisCarburant > 0D Then
      ligneTmp = CreateLigneFraisCarburant(_contrat, MatTP)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If


    If MatTP.FraisReparation > 0D Then
      ligneTmp = CreateLigneFraisReparation(_contrat, MatTP)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If


    If MatTP.FraisDivers > 0D Then
      ligneTmp = CreateLignefraisDivers(_contrat, MatTP)
      If ligneTmp IsNot Nothing Then
        LstLigneGrille.Add(ligneTmp)
      End If
    End If


    ' Each row goes into both the grid's running total and the contract's complement total, in the
    ' order the fees were checked.
    If LstLigneGrille.Count > 0 Then
      If Not _titrePartieComplementEnPlace Then
        If b.LigneGrilleList Is Nothing Then
          b.LigneGrilleList = New List(Of LigneGrille)
        End If
        b.LigneGrilleList.Add(_LignetitreComplement)
        _titrePartieComplementEnPlace = True
      End If

      For Each ligneBasse As LigneGrille In LstLigneGrille
        b.LigneGrilleList.Add(ligneBasse)
        b.TotalGeneral += CDec(ligneBasse.TotalLigne)
        _contrat.ToTalHTBloComplement += CDec(ligneBasse.TotalLigne)
      Next
    End If

  End Sub

#End Region


  ''' <summary>
  ''' Turns the manual lines entered on the contract into grid rows. The title goes in as soon as
  ''' the list is not empty. Only lines of type LigneManuelle get values and are saved; a line of
  ''' any other type is added to the grid as a blank row.
  ''' </summary>
  Private Sub ConstruitLignesSaisiesManuellement(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
    Dim ligneGrilleTmp As LigneGrille
    ' ******************************************************
    ' S'il y a des lignes COMPLEMENT à IMPRIMER
    ' ******************************************************
    If _contrat.ListLigneComplementFacture IsNot Nothing AndAlso _contrat.ListLigneComplementFacture.Count > 0 Then

      If Not _titrePartieComplementEnPlace Then
        If b.LigneGrilleList Is Nothing Then
          b.LigneGrilleList = New List(Of LigneGrille)
        End If
        b.LigneGrilleList.Add(_LignetitreComplement)
        _titrePartieComplementEnPlace = True
      End If


      For Each _LigneSaiManuelle As LigneComplementFacture In _contrat.ListLigneComplementFacture

        ligneGrilleTmp = New LigneGrille
        Select Case _LigneSaiManuelle.TypeLigne
          Case EnumTypeLigneComplFacture.LigneManuelle
            '1 Libelle
            ligneGrilleTmp.ValeurCol1 = _LigneSaiManuelle.Libelle
            ligneGrilleTmp.TypeLigneGrille = BlocItemType.LigneSaisieManuelle
            '2 QTY
            ligneGrilleTmp.ValeurCol10 = String.Format("{0:0.00}", _LigneSaiManuelle.Qty)
            '3 Prix Unitaire
            ligneGrilleTmp.ValeurCol11 = String.Format("{0:0.00}", _LigneSaiManuelle.MontantUnitaireHT)
            '7 Total
            If _LigneSaiManuelle.EstReduction Then
              ' A reduction line shows a negative amount and is taken off the totals. Example: 15
              ' x 2 shows "-30.00" and lowers the complement total by 30.
              ligneGrilleTmp.MontantUnitaire = 0D - _LigneSaiManuelle.MontantUnitaireHT
              ligneGrilleTmp.ValeurCol12 = String.Format("-{0:0.00}", _LigneSaiManuelle.MontantUnitaireHT * _LigneSaiManuelle.Qty)
              ligneGrilleTmp.TotalLigne = String.Format("-{0:0.00}", _LigneSaiManuelle.MontantUnitaireHT * _LigneSaiManuelle.Qty)


              b.TotalGeneral -= _LigneSaiManuelle.MontantUnitaireHT * _LigneSaiManuelle.Qty
              _contrat.ToTalHTBloComplement -= _LigneSaiManuelle.MontantUnitaireHT * _LigneSaiManuelle.Qty
            Else
              ligneGrilleTmp.MontantUnitaire = _LigneSaiManuelle.MontantUnitaireHT
              ligneGrilleTmp.ValeurCol12 = String.Format("{0:0.00}", _LigneSaiManuelle.MontantUnitaireHT * _LigneSaiManuelle.Qty)
              ligneGrilleTmp.TotalLigne = String.Format("{0:0.00}", _LigneSaiManuelle.MontantUnitaireHT * _LigneSaiManuelle.Qty)
              b.TotalGeneral += _LigneSaiManuelle.MontantUnitaireHT * _LigneSaiManuelle.Qty
              _contrat.ToTalHTBloComplement += _LigneSaiManuelle.MontantUnitaireHT * _LigneSaiManuelle.Qty
            End If

            ligneGrilleTmp.Libelle = ligneGrilleTmp.ValeurCol1
            ligneGrilleTmp.Duree = _LigneSaiManuelle.Qty
            ' A manual line takes the rental tariff's TVA rate. When the contract has no rental
            ' tariff, the rate is 20.
            Dim tauxTVA As Decimal = CDec(20)
            If _contrat.TarificationLoc IsNot Nothing Then
              tauxTVA = _contrat.TarificationLoc.TauxTVA
            End If
            ligneGrilleTmp.QtyForLigneContrat = _LigneSaiManuelle.Qty
            ligneGrilleTmp.MontantBaseForLigneContrat = ligneGrilleTmp.MontantUnitaire
            ligneGrilleTmp.TauxTvaLigne = tauxTVA
            ligneGrilleTmp.PourcentageReduction = CDec(0)
            ligneGrilleTmp.IdItem = 0
            ligneGrilleTmp.IdEvt = _contrat.Location.IdEvenement
            ligneGrilleTmp.IdFactEntete = 0
            ligneGrilleTmp.IdMasterEvt = _contrat.Location.IdMasterLocation
            ' NumLigne ties the saved row back to the manual line it came from.
            ligneGrilleTmp.IdLigneManuelle = _LigneSaiManuelle.NumLigne
            m_LstLigneGrilleForBdd.Add(ligneGrilleTmp)
        End Select

        If b.LigneGrilleList Is Nothing Then
          b.LigneGrilleList = New List(Of LigneGrille)
        End If
        b.LigneGrilleList.Add(ligneGrilleTmp)

      Next

    End If
  End Sub




  ' Calcul des montants TVA pour Location - Livraison - Complement

  Private Sub ConstruitLignesTva(_Mastercontrat As MasterContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)


    ' Computes TVA per contract for rental, delivery and complement, then sums it into the master
    ' contract. Complement TVA uses the rental tariff's rate. Example: 945 rental HT at 20% gives
    ' 189, and 50 complement HT gives 10.
    If _Mastercontrat.lstContratLoc Is Nothing OrElse _Mastercontrat.lstContratLoc.Count <= 0 Then
      Exit Sub
    End If

    ' The master TVA totals are cleared because the loop below adds to them.
    _Mastercontrat.TotalTvaLoc = 0
    _Mastercontrat.TotalTvaLivr = 0
    _Mastercontrat.TotalTvaComplement = 0

    For Each _contrat In _Mastercontrat.lstContratLoc

      ' With no grid rows, the per-contract TVA values are not recomputed. They still hold the
      ' zeros set in ConstruitLignesComplement, and those zeros are what gets summed.
      If b.LigneGrilleList IsNot Nothing Then

        ' Total Tva Loc 
        If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TauxTVA > 0D Then
          _contrat.TotalTvaLoc = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxTVA) / CDec(100)
        End If

        ' Cumul Tva Livr
        If _contrat.TarificationLivr IsNot Nothing AndAlso _contrat.TarificationLivr.TauxTVA > 0D Then
          _contrat.TotalTvaLivr = (_contrat.TotalHTBlocLivr * _contrat.TarificationLivr.TauxTVA) / CDec(100)
        End If

        ' Cumul Tva Complement
        If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TauxTVA > 0D Then
          _contrat.TotalTvaComplement = (_contrat.ToTalHTBloComplement * _contrat.TarificationLoc.TauxTVA) / CDec(100)
        End If

      End If

      ' Cumul des montants TVA de chaque contrat
      _Mastercontrat.TotalTvaLoc += _contrat.TotalTvaLoc
      _Mastercontrat.TotalTvaLivr += _contrat.TotalTvaLivr
      _Mastercontrat.TotalTvaComplement += _contrat.TotalTvaComplement

    Next

  End Sub

  ''' <summary>
  ''' Applies the tariff reduction percentage to the rental total and to the delivery total, for
  ''' each total above 0. It shows a negative row and takes the reduction off the contract total, so
  ''' insurance and TVA are computed on the net amount. No reduction row is added to
  ''' m_LstLigneGrilleForBdd.
  ''' </summary>
  Private Sub ConstruitLignesReductionClient(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)
    'Ligne Reduc Location et/ou reduction livraison 

    _contrat.TotalReducClientLoc = 0
    _contrat.TotalReducClientLivr = 0
    '**************************************
    'Creation de lignes reduction client 
    '**************************************
    If b.LigneGrilleList IsNot Nothing Then
      ' Reduction sur montant Location uniquement 
      If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.PourcentageReduction > 0D Then
        'Calcul que si HT location > 0 
        If _contrat.TotalHTBlocLoc > 0D Then
          'Cree ligne titre
          If Not _titrePartieComplementEnPlace Then
            If b.LigneGrilleList Is Nothing Then
              b.LigneGrilleList = New List(Of LigneGrille)
            End If
            b.LigneGrilleList.Add(_LignetitreComplement)
            _titrePartieComplementEnPlace = True
          End If

          Dim ligneReducLoc As New LigneGrille
          ligneReducLoc.TypeLigneGrille = BlocItemType.ReductionLoc
          ligneReducLoc.ValeurCol1 = "Réduction sur location"
          ligneReducLoc.ValeurCol10 = ""
          ' Pourcentage de remise 
          ligneReducLoc.ValeurCol11 = String.Format("{0:0.00}", _contrat.TarificationLoc.PourcentageReduction) & "%"

          ' Example: a rental total of 1000 at 10% shows "-100.00", the contract's
          ' TotalReducClientLoc becomes 100 and TotalHTBlocLoc becomes 900.
          ligneReducLoc.ValeurCol12 = String.Format("-{0:0.00}", (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.PourcentageReduction) / 100)

          b.LigneGrilleList.Add(ligneReducLoc)

          _contrat.TotalReducClientLoc = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.PourcentageReduction) / 100
          _contrat.TotalHTBlocLoc -= _contrat.TotalReducClientLoc

        End If
      End If

      ' Reduction sur montant Livraison uniquement 
      If _contrat.TarificationLivr IsNot Nothing AndAlso _contrat.TarificationLivr.PourcentageReduction > 0D Then
        'Calcul que si HT livraison > 0 
        If _contrat.TotalHTBlocLivr > 0D Then
          'Cree ligne titre
          If Not _titrePartieComplementEnPlace Then
            If b.LigneGrilleList Is Nothing Then
              b.LigneGrilleList = New List(Of LigneGrille)
            End If
            b.LigneGrilleList.Add(_LignetitreComplement)
            _titrePartieComplementEnPlace = True
          End If

          Dim ligneReducLoc As New LigneGrille
          ligneReducLoc.TypeLigneGrille = BlocItemType.ReductionLivr
          ligneReducLoc.ValeurCol1 = "Réduction sur livraison"
          ligneReducLoc.ValeurCol10 = ""
          ' Pourcentage de remise 
          ligneReducLoc.ValeurCol11 = String.Format("{0:0.00}", _contrat.TarificationLivr.PourcentageReduction) & "%"

          ' The delivery reduction works like the rental one but uses the delivery tariff's
          ' percentage and TotalHTBlocLivr. Example: 300 at 5% gives -15.00.
          ligneReducLoc.ValeurCol12 = String.Format("-{0:0.00}", (_contrat.TotalHTBlocLivr * _contrat.TarificationLivr.PourcentageReduction) / 100)

          b.LigneGrilleList.Add(ligneReducLoc)

          _contrat.TotalReducClientLivr = (_contrat.TotalHTBlocLivr * _contrat.TarificationLivr.PourcentageReduction) / 100
          _contrat.TotalHTBlocLivr -= _contrat.TotalReducClientLivr
        End If
      End If
    End If

  End Sub


  ''' <summary>
  ''' TotalAssuranceLoc is reset first, so the insurance builders start from 0. The complement title
  ''' is added whenever a rental tariff exists, even if no insurance row comes out.
  ''' </summary>
  Private Sub CreateLignesAssuranceLoc(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)

    _contrat.TotalAssuranceLoc = 0
    If _contrat.TarificationLoc IsNot Nothing Then

      Dim ligneTmp As LigneGrille = Nothing

      If _contrat.TarificationLoc IsNot Nothing Then
        If Not _titrePartieComplementEnPlace Then
          If b.LigneGrilleList Is Nothing Then
            b.LigneGrilleList = New List(Of LigneGrille)
          End If
          b.LigneGrilleList.Add(_LignetitreComplement)
          _titrePartieComplementEnPlace = True
        End If


        ' The tariff picks the insurance mode: per item from each item's record, or a percentage
        ' of the rental total when TauxAssurance is above 0.
        If (_contrat.TarificationLoc.UseAssuranceDefinieInFicheItem) Then
          Dim LstLigneAssurance = ConstruitLigneAssurance_TarifFicheItem(_contrat, _options)
          If LstLigneAssurance IsNot Nothing AndAlso LstLigneAssurance.Count > 0 Then
            For Each ligneTmpAssurance As LigneGrille In LstLigneAssurance
              If ligneTmpAssurance IsNot Nothing Then
                b.LigneGrilleList.Add(ligneTmpAssurance)
              End If
            Next
          End If

        Else
          ' Calcul que si % Assurance > 0 
          If _contrat.TarificationLoc.TauxAssurance > 0D Then
            ligneTmp = ConstruitLigneAssurance_Pourcentage(_contrat, _options)
            If ligneTmp IsNot Nothing Then
              b.LigneGrilleList.Add(ligneTmp)
            End If
          End If
        End If

      End If
    End If

  End Sub

#End Region

#Region "Assurance via la fiche item"

  ''' <summary>
  ''' Builds one insurance row per rented item that has a positive first-day price on its record.
  ''' TTC prices take precedence over HT prices and are turned into HT. Each amount is added to the
  ''' contract's TotalAssuranceLoc.
  ''' </summary>
  Protected Function ConstruitLigneAssurance_TarifFicheItem(_contrat As ContratLocation, _options As OptionsPrinting) As List(Of LigneGrille)
    Dim MontantHT As Decimal = 0
    Dim MontantHT_Congele As Decimal = 0
    Dim MontantTTC As Decimal = 0
    Dim MontantTTC_Congele As Decimal = 0
    Dim LetarifEstEnTTC As Boolean = False

    Dim montantHTForQuantite As Decimal = 0
    Dim nbJourForQte As Decimal = 0

    ' Tableau pour collecter les lignes assurances (1 ligne pour chaque element)
    Dim LstLignes As New List(Of LigneGrille)

    Dim ligneTmp As LigneGrille

    For Each _contrat_Item As Item In _contrat.ListItemLouer

      LetarifEstEnTTC = False

      MontantHT = GetTarifAssurance_1erJour_InFicheItem(_contrat_Item, _contrat)
      MontantHT_Congele = GetTarifAssurance_JourSuivant_InFicheItem(_contrat_Item, _contrat)

      MontantTTC = GetTarifAssurance_TTC_1erJour_InFicheItem(_contrat_Item, _contrat)
      MontantTTC_Congele = GetTarifAssurance_TTC_JourSuivant_InFicheItem(_contrat_Item, _contrat)

      ' A positive first-day TTC price replaces both HT prices with the TTC ones. The flag then
      ' makes the total below be divided back to HT.
      If MontantTTC > 0 Then
        MontantHT = MontantTTC
        MontantHT_Congele = MontantTTC_Congele
        LetarifEstEnTTC = True
      End If

      Dim nbElement As Integer = 1

      ' Calcul qty item louer 
      If _contrat.DicoQtyItemLouer.ContainsKey(_contrat_Item.IdItem) Then
        nbElement = _contrat.DicoQtyItemLouer(_contrat_Item.IdItem)
      End If


      If MontantHT > 0 Then
        ' Calcul qty ou NB jour

        If _options.ForcerQtyJourLoc1 Then
          nbJourForQte = 1
          montantHTForQuantite = MontantHT

        Else

          If _contrat.AppContext.ArrondirQtyUnitaire Then
            nbJourForQte = Math.Ceiling(Me.CalculQtyJours(_contrat, _options, _contrat_Item))
          Else
            nbJourForQte = Me.CalculQtyJours(_contrat, _options, _contrat_Item)
          End If


          ' The first day is charged at the first-day price and each later day at the
          ' following-day price. Example: 10 + (5 - 1) x 4 = 26 for five days.
          If MontantHT_Congele > 0 Then
            montantHTForQuantite = MontantHT + ((nbJourForQte - 1) * MontantHT_Congele)
          Else
            ' Pas de montant congele => le montant du 1er jour s'applique a chaque jour
            montantHTForQuantite = MontantHT * nbJourForQte
          End If
        End If

        Dim MontantTotalHT As Decimal = 0D

        ' The amount times the element count is taken back to HT when the prices were TTC.
        ' Example: 26 x 2 = 52 TTC, which at 20% TVA is 43.33 HT.
        If LetarifEstEnTTC Then
          Dim Total_HT As Decimal = montantHTForQuantite * CDec(nbElement)
          Dim CalculHT As Decimal = Total_HT / (CDec(1) + (_contrat.TarificationLoc.TauxTVA / CDec(100)))
          MontantTotalHT = CalculHT
        Else
          MontantTotalHT = montantHTForQuantite * CDec(nbElement)
        End If

        ' ConstruitTotalMasterContrat later adds this sum into the contract's rental total, so the
        ' insurance is taxed with the rental.
        _contrat.TotalAssuranceLoc += MontantTotalHT

        'Construit lignes 
        ligneTmp = New LigneGrille
        ligneTmp.TypeLigneGrille = BlocItemType.LigneAssurance
        ligneTmp.ValeurCol1 = "Assurance location " & "(n° " & _contrat.Location.IdEvenement & ")"
        ' Column 9 is filled, but this layout gives it a width of 0.
        ligneTmp.ValeurCol9 = String.Format("{0:0.00}", String.Format("{0:0}", 1))

        ligneTmp.ValeurCol10 = String.Format("{0:0.00}", 1D)
        ligneTmp.ValeurCol11 = String.Format("{0:0.00}", MontantTotalHT)
        ligneTmp.ValeurCol12 = String.Format("{0:0.00}", MontantTotalHT)
        ligneTmp.TotalLigne = String.Format("{0:0.00}", MontantTotalHT)
        ligneTmp.Libelle = ligneTmp.ValeurCol1

        ' The row is shown and saved as quantity 1 with the whole item insurance as its unit
        ' price. The TVA rate is the rental tariff's and no reduction is applied.
        ligneTmp.MontantUnitaire = MontantTotalHT
        ligneTmp.Duree = 1
        ligneTmp.QtyForLigneContrat = 1
        ligneTmp.MontantBaseForLigneContrat = MontantTotalHT

        ligneTmp.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
        ligneTmp.PourcentageReduction = 0

        ligneTmp.IdItem = _contrat_Item.IdItem
        ligneTmp.IdEvt = _contrat.Location.IdEvenement
        ligneTmp.IdFactEntete = 0
        ligneTmp.IdMasterEvt = _contrat.Location.IdMasterLocation

        m_LstLigneGrilleForBdd.Add(ligneTmp)

        LstLignes.Add(ligneTmp)

      End If
    Next

    Return LstLignes

  End Function

#Region "Assurance % location"
  ''' <summary>
  ''' Insurance is the tariff percentage of the contract's rental total at call time, which is after
  ''' the reduction step. Example: 900 at 5% gives 45.00. The row is saved with IdItem 0.
  ''' </summary>
  Protected Function ConstruitLigneAssurance_Pourcentage(_contrat As ContratLocation, _options As OptionsPrinting) As LigneGrille

    Dim ligneTmp As New LigneGrille

    'Cree texte 
    _contrat.TotalAssuranceLoc = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxAssurance) / CDec(100)

    ligneTmp = New LigneGrille
    ligneTmp.TypeLigneGrille = BlocItemType.LigneAssurance
    ligneTmp.ValeurCol1 = "Assurance Location "
    ligneTmp.ValeurCol10 = ""
    ligneTmp.ValeurCol11 = String.Format("{0:0.00}", _contrat.TarificationLoc.TauxAssurance) & "%"
    ligneTmp.ValeurCol12 = String.Format("{0:0.00}", _contrat.TotalAssuranceLoc)
    ligneTmp.TotalLigne = String.Format("{0:0.00}", _contrat.TotalAssuranceLoc)

    ligneTmp.Libelle = ligneTmp.ValeurCol1 & "(loc n° " & _contrat.Location.IdEvenement & ") - " & _contrat.TarificationLoc.TauxAssurance & "%"
    ligneTmp.MontantUnitaire = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxAssurance) / CDec(100)
    ligneTmp.Duree = CDec(1)
    ligneTmp.QtyForLigneContrat = CDec(1)
    ligneTmp.MontantBaseForLigneContrat = ligneTmp.MontantUnitaire

    ligneTmp.TauxTvaLigne = _contrat.TarificationLoc.TauxTVA
    ligneTmp.PourcentageReduction = CDec(0)

    ligneTmp.IdItem = 0
    ligneTmp.IdEvt = _contrat.Location.IdEvenement
    ligneTmp.IdFactEntete = 0
    ligneTmp.IdMasterEvt = _contrat.Location.IdMasterLocation

    Me.m_LstLigneGrilleForBdd.Add(ligneTmp)

    Return ligneTmp


  End Function
#End Region
#End Region

#Region "Arrhes "
  ''' <summary>
  ''' Returns the contract's arrhes amount, or 0 when there is no arrhes or its amount is not
  ''' positive. The sum goes into the master contract's Arrhes.
  ''' </summary>
  Private Function GetContratArrhes(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean) As Decimal
    Dim montantTTCArrhes As Decimal = 0
    If _contrat IsNot Nothing Then
      If _contrat.Arrhes IsNot Nothing AndAlso _contrat.Arrhes.Montant > 0 Then
        montantTTCArrhes = _contrat.Arrhes.Montant
      End If
    End If
    Return montantTTCArrhes
  End Function

  ' Procedure qui construit la ligne (negative) Arrhes 
  Private Sub ConstruitLigneUniqueArrhes(_Mastercontrat As MasterContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)

    ' With no contract or no grid row, no arrhes row is built, even if Arrhes holds an amount.
    If _Mastercontrat.lstContratLoc Is Nothing OrElse _Mastercontrat.lstContratLoc.Count <= 0 Then
      Exit Sub
    End If

    If b.LigneGrilleList Is Nothing Then Exit Sub

    ' On ne met le montant qu'une fois : on prend les arrhes du master contrat
    If _Mastercontrat.Arrhes > 0 Then
      ' The row is added to the grid before its saving fields are filled. Both lists refer to the
      ' same object, so the grid row gets those values too. TVA is 0, IdEvt is 0, and the row is
      ' tied to the master contract number.
      Dim ligneArrhes As New LigneGrille

      ligneArrhes.TypeLigneGrille = BlocItemType.Ahrres
      ligneArrhes.ValeurCol1 = "Déduction arrhes déjà versés (Montant TTC) "
      ligneArrhes.ValeurCol12 = String.Format("-{0:0.00}", _Mastercontrat.Arrhes)
      ligneArrhes.TotalLigne = String.Format("-{0:0.00}", _Mastercontrat.Arrhes)
      b.LigneGrilleList.Add(ligneArrhes)

      ligneArrhes.Libelle = ligneArrhes.ValeurCol1
      ligneArrhes.MontantUnitaire = -_Mastercontrat.Arrhes
      ligneArrhes.Duree = CDec(1)
      ligneArrhes.QtyForLigneContrat = CDec(1)
      ligneArrhes.MontantBaseForLigneContrat = ligneArrhes.MontantUnitaire
      ligneArrhes.TauxTvaLigne = CDec(0)
      ligneArrhes.PourcentageReduction = CDec(0)
      ligneArrhes.IdItem = 0
      ligneArrhes.IdEvt = 0
      ligneArrhes.IdFactEntete = 0
      ligneArrhes.IdMasterEvt = _Mastercontrat.NumMasterContrat

      m_LstLigneGrilleForBdd.Add(ligneArrhes)
    End If
  End Sub

#End Region

#Region "Acompte "
  ''' <summary>
  ''' Returns the contract's acompte amount, or 0 when there is none or it is not positive. The sum
  ''' goes into the master contract's Acompte.
  ''' </summary>
  Private Function GetContratAcompte(_contrat As ContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean) As Decimal
    Dim montantTTCAcompte As Decimal = 0
    If _contrat IsNot Nothing Then
      If _contrat.Acompte IsNot Nothing AndAlso _contrat.Acompte.Montant > 0 Then
        montantTTCAcompte = _contrat.Acompte.Montant
      End If
    End If
    Return montantTTCAcompte
  End Function

  ' Procedure qui construit la ligne (negative) acompte 
  Private Sub ConstruitLigneUniqueAcompte(_Mastercontrat As MasterContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting, _LignetitreComplement As LigneGrille, ByRef _titrePartieComplementEnPlace As Boolean)

    ' With no contract or no grid row, no acompte row is built, whatever the amount in Acompte.
    If _Mastercontrat.lstContratLoc Is Nothing OrElse _Mastercontrat.lstContratLoc.Count <= 0 Then
      Exit Sub
    End If

    If b.LigneGrilleList Is Nothing Then Exit Sub

    ' On ne met le montant qu'une fois : on prend l'acompte du master contrat
    If _Mastercontrat.Acompte > 0 Then
      ' A single negative row for the summed master acompte, with TVA 0 and tied to the master
      ' contract number, as for the arrhes row.
      Dim ligneAcompte As New LigneGrille

      ligneAcompte.TypeLigneGrille = BlocItemType.Acompte
      ligneAcompte.ValeurCol1 = "Déduction acompte déjà versé (Montant TTC) "
      ligneAcompte.ValeurCol12 = String.Format("-{0:0.00}", _Mastercontrat.Acompte)
      ligneAcompte.TotalLigne = String.Format("-{0:0.00}", _Mastercontrat.Acompte)
      b.LigneGrilleList.Add(ligneAcompte)

      ligneAcompte.Libelle = ligneAcompte.ValeurCol1
      ligneAcompte.MontantUnitaire = -_Mastercontrat.Acompte
      ligneAcompte.Duree = CDec(1)
      ligneAcompte.QtyForLigneContrat = CDec(1)
      ligneAcompte.MontantBaseForLigneContrat = ligneAcompte.MontantUnitaire
      ligneAcompte.TauxTvaLigne = CDec(0)
      ligneAcompte.PourcentageReduction = CDec(0)
      ligneAcompte.IdItem = 0
      ligneAcompte.IdEvt = 0
      ligneAcompte.IdFactEntete = 0
      ligneAcompte.IdMasterEvt = _Mastercontrat.NumMasterContrat

      m_LstLigneGrilleForBdd.Add(ligneAcompte)
    End If
  End Sub


#End Region

#Region "Construit Total"


  ''' <summary>
  ''' Sums the per-contract totals into the master contract. It also changes each contract, adding
  ''' its insurance to TotalHTBlocLoc. Calling it twice without rebuilding the rows would therefore
  ''' add the insurance twice.
  ''' </summary>
  Private Sub ConstruitTotalMasterContrat(_MasterContrat As MasterContratLocation)

    If _MasterContrat.lstContratLoc Is Nothing OrElse _MasterContrat.lstContratLoc.Count <= 0 Then
      Exit Sub
    End If

    Dim TotalHTLocEstim As Decimal = 0
    Dim TotalHTLivrEstim As Decimal = 0
    Dim TotalHTCompEstim As Decimal = 0

    Dim TotalReducClientLoc As Decimal = 0
    Dim TotalReducClientLivr As Decimal = 0
    Dim TotalAssuranceLoc As Decimal = 0

    For Each _contrat In _MasterContrat.lstContratLoc
      TotalReducClientLoc += _contrat.TotalReducClientLoc
      TotalReducClientLivr += _contrat.TotalReducClientLivr
      TotalAssuranceLoc += _contrat.TotalAssuranceLoc
      ' The insurance is added to the contract's rental HT before that HT is summed. The master
      ' rental total therefore includes insurance, and so does the TVA computed afterwards.
      _contrat.TotalHTBlocLoc += _contrat.TotalAssuranceLoc
      TotalHTLocEstim += _contrat.TotalHTBlocLoc
      TotalHTLivrEstim += _contrat.TotalHTBlocLivr
      TotalHTCompEstim += _contrat.ToTalHTBloComplement
    Next

    _MasterContrat.TotalReducClientLoc = TotalReducClientLoc
    _MasterContrat.TotalReducClientLivr = TotalReducClientLivr
    _MasterContrat.TotalAssuranceLoc = TotalAssuranceLoc

    '- Pour Loc - Livr - Complement :
    '    -> HT base 
    '        Via sommes de tous les contrats inclus
    _MasterContrat.TotalHTBlocLoc = TotalHTLocEstim
    _MasterContrat.TotalHTBlocLivr = TotalHTLivrEstim
    _MasterContrat.ToTalHTBlocComplement = TotalHTCompEstim

  End Sub

  ''' <summary>
  ''' Sets the currency symbol and the HT and TVA totals. TotalGeneral is assigned afresh as HT plus
  ''' TVA minus the deposits, replacing what the line builders added to it.
  ''' </summary>
  Private Sub ConstruitTotal(_MasterContrat As MasterContratLocation, b As BlocGrilleOneCol, _options As OptionsPrinting)
    ' Calcul devise 
    b.Devise = DeviseEnumTools.GetLibelleCourtSymbole(_MasterContrat.AppContext.Devise)

    ' Total HT = Location + Livraison + Complement
    b.TotalHT = _MasterContrat.TotalHTBlocLoc + _MasterContrat.TotalHTBlocLivr + _MasterContrat.ToTalHTBlocComplement
    b.TotalTva = _MasterContrat.TotalTvaLoc + _MasterContrat.TotalTvaLivr + _MasterContrat.TotalTvaComplement

    ' Example: rental 945, delivery 300 and complement 50 give 1295 HT; TVA 189 + 60 + 10 gives
    ' 259. The total is 1554, and arrhes of 200 bring it to 1354.
    b.TotalGeneral = _MasterContrat.TotalHTBlocLoc + _MasterContrat.TotalHTBlocLivr + _MasterContrat.ToTalHTBlocComplement + _MasterContrat.TotalTvaLoc +
                     _MasterContrat.TotalTvaLivr + _MasterContrat.TotalTvaComplement
    ' On retranche les arrhes et l'acompte du total general
    If _MasterContrat.Arrhes > 0 Then
      b.TotalGeneral = b.TotalGeneral - _MasterContrat.Arrhes
    End If
    If _MasterContrat.Acompte > 0 Then
      b.TotalGeneral = b.TotalGeneral - _MasterContrat.Acompte
    End If

  End Sub

#End Region

  ''' <summary>
  ''' Sorts the finished rows into one list per row type, passes each list to its Regroupe function,
  ''' and replaces LigneGrilleList with the list that ReconstruitLignes rebuilds from them. An empty
  ''' or missing list is left as it is.
  ''' </summary>
  Protected Sub RegroupeLignesBloc(b As BlocGrilleOneCol)

    If b.LigneGrilleList Is Nothing OrElse b.LigneGrilleList.Count <= 0 Then
      Exit Sub
    End If
    Dim lstLigneGrilleReorg As New List(Of LigneGrille)
    ' Initialisations tableaux 
    Dim zoneLstTitreLoc As New List(Of LigneGrille)
    Dim zoneLstTitreLivr As New List(Of LigneGrille)
    Dim zoneLstTitreComplement As New List(Of LigneGrille)
    Dim zoneLstLignesItemLouer As New List(Of LigneGrille)
    Dim zoneLstLignesItemALivrer As New List(Of LigneGrille)
    Dim zoneLstFrasAssurance As New List(Of LigneGrille)
    Dim zoneSstotalTva As New List(Of LigneGrille)
    Dim zoneLstFrasSaisieManuelle As New List(Of LigneGrille)
    Dim zoneLigneRedcutionLoc As New List(Of LigneGrille)
    Dim zoneLigneRedcutionLivr As New List(Of LigneGrille)
    Dim zoneLstFraisAcompte As New List(Of LigneGrille)
    Dim zoneLstFraisArrhes As New List(Of LigneGrille)


    Dim zoneLigneFraisCarburant As New List(Of LigneGrille)
    Dim zoneLigneFraisMiseEnRoute As New List(Of LigneGrille)
    Dim zoneLigneFraisNettoyage As New List(Of LigneGrille)
    Dim zoneLigneFraisReparation As New List(Of LigneGrille)
    Dim zoneLigneFraisDivers As New List(Of LigneGrille)

    Dim zoneLigneHonoraireAgence As New List(Of LigneGrille)
    Dim zoneLigneNettoyageFinSejour As New List(Of LigneGrille)
    Dim zoneLigneFournitureDrap As New List(Of LigneGrille)
    Dim zoneLigneFournitureLinge As New List(Of LigneGrille)
    Dim zoneLigneFournitureVaisselle As New List(Of LigneGrille)
    Dim zoneLigneFournitureOrdi As New List(Of LigneGrille)
    Dim zoneLigneFemmeMenage As New List(Of LigneGrille)
    Dim zoneLigneInternet As New List(Of LigneGrille)
    Dim zoneLigneWifi As New List(Of LigneGrille)
    Dim zoneLigneElec As New List(Of LigneGrille)
    Dim zoneLigneChauffage As New List(Of LigneGrille)
    Dim zoneLigneEau As New List(Of LigneGrille)
    Dim zoneLigneGaz As New List(Of LigneGrille)
    Dim zoneLigneTaxeSejour As New List(Of LigneGrille)
    Dim zoneLigneAnimaux As New List(Of LigneGrille)
    Dim zoneLigneAdult As New List(Of LigneGrille)
    Dim zoneLigneEnfant As New List(Of LigneGrille)

    Dim zoneLigneVehicule As New List(Of LigneGrille)
    Dim zoneLigneLoisir As New List(Of LigneGrille)
    Dim zoneLigneTel As New List(Of LigneGrille)


    ' Parcours et alimentation des différentes collections
    For Each lg As LigneGrille In b.LigneGrilleList
      ' TypeLigneGrille is compared with both LigneGrilleTypeEnum and BlocItemType values. A row
      ' whose type matches no case, like types 2, 3 and 4, goes into no list.
      Select Case lg.TypeLigneGrille
        Case 2 'Constantes.TYPE_LIGNE_SPECIALE_ENTETE

        Case 3 'Constantes.TYPE_LIGNE_SPECIALE_PIEDCOL

        Case 4 'Constantes.TYPE_LIGNE_SPECIALE_TOTAL

        Case LigneGrilleTypeEnum.TitreBlocElementLouer ' Constantes.TYPE_LIGNE_TITRE_LOC
          zoneLstTitreLoc.Add(lg)
        Case LigneGrilleTypeEnum.TitreBlocElementALivrer ' Constantes.TYPE_LIGNE_TITRE_LIVR
          zoneLstTitreLivr.Add(lg)
        Case LigneGrilleTypeEnum.TitreBlocComplement ' Constantes.TYPE_LIGNE_TITRE_COMPLEMENT
          zoneLstTitreComplement.Add(lg)
        Case BlocItemType.LigneLocation ' Constantes.TYPE_LIGNE_INFO_TARIF
          'Construction du contenu Location
          zoneLstLignesItemLouer.Add(lg)
        Case BlocItemType.Livraison 'Constantes.TYPE_LIGNE_INFO_LIVR
          'Construction du contenu Livraison
          zoneLstLignesItemALivrer.Add(lg)
        Case BlocItemType.LigneSaisieManuelle ' Constantes.TYPE_LIGNE_SAISIE_MANUELLE
          zoneLstFrasSaisieManuelle.Add(lg)
        Case BlocItemType.LigneAssurance ' Constantes.TYPE_LIGNE_ASSURANCE_LOC
          zoneLstFrasAssurance.Add(lg)
        Case BlocItemType.LigneTva
          zoneSstotalTva.Add(lg)
        Case BlocItemType.ReductionLivr ' Constantes.TYPE_LIGNE_REDUC_LIVR
          zoneLigneRedcutionLivr.Add(lg)
        Case BlocItemType.ReductionLoc ' Constantes.TYPE_LIGNE_REDUC_LOC
          zoneLigneRedcutionLoc.Add(lg)
        Case BlocItemType.Acompte ' Constantes.TYPE_LIGNE_ACOMPTE
          zoneLstFraisAcompte.Add(lg)
        Case BlocItemType.Ahrres ' Constantes.TYPE_LIGNE_ARRHES
          zoneLstFraisArrhes.Add(lg)
        Case BlocItemType.FraisCarburant ' Constantes.TYPE_FRAIS_CARBURANT
          zoneLigneFraisCarburant.Add(lg)
        Case BlocItemType.FraisMiseEnRoute ' Constantes.TYPE_FRAIS_MISE_ENROUTE
          zoneLigneFraisMiseEnRoute.Add(lg)
        Case BlocItemType.NettoyageRestitution ' Constantes.TYPE_FRAIS_NETTOYAGE
          zoneLigneFraisNettoyage.Add(lg)
        Case BlocItemType.FraisReparation ' Constantes.TYPE_FRAIS_REPARATION
          zoneLigneFraisReparation.Add(lg)
        Case BlocItemType.FraisDivers ' Constantes.TYPE_FRAIS_DIVERS
          zoneLigneFraisDivers.Add(lg)
        Case BlocItemType.HonoraireAgence ' Constantes.TYPE_PRESTATION_HONORAIRE_AGENCE
          zoneLigneHonoraireAgence.Add(lg)
        Case BlocItemType.NettoyageFinSejour ' Constantes.TYPE_PRESTATION_NETTOYAGE_FIN_SEJOUR
          zoneLigneNettoyageFinSejour.Add(lg)
        Case BlocItemType.FournitureDrap ' Constantes.TYPE_PRESTATION_FOURNITURE_DRAP
          zoneLigneFournitureDrap.Add(lg)
        Case BlocItemType.FournitureLinge ' Constantes.TYPE_PRESTATION_FOURNITURE_LINGE
          zoneLigneFournitureLinge.Add(lg)
        Case BlocItemType.FournitureVaisselle ' Constantes.TYPE_PRESTATION_FOURNITURE_VAISSELLE
          zoneLigneFournitureVaisselle.Add(lg)
        Case BlocItemType.FournitureOrdi ' Constantes.TYPE_PRESTATION_FOURNITURE_ORDI
          zoneLigneFournitureOrdi.Add(lg)
        Case BlocItemType.FemmeMenage ' Constantes.TYPE_PRESTATION_FEMME_MENAGE
          zoneLigneFemmeMenage.Add(lg)
        Case BlocItemType.Internet ' Constantes.TYPE_PRESTATION_INTERNET
          zoneLigneInternet.Add(lg)
        Case BlocItemType.Wifi ' Constantes.TYPE_PRESTATION_WIFI
          zoneLigneWifi.Add(lg)
        Case BlocItemType.Elec ' Constantes.TYPE_PRESTATION_ELEC
          zoneLigneElec.Add(lg)
        Case BlocItemType.Chauffage ' Constantes.TYPE_PRESTATION_CHAUFFAGE
          zoneLigneChauffage.Add(lg)
        Case BlocItemType.Eau ' Constantes.TYPE_PRESTATION_EAU
          zoneLigneEau.Add(lg)
        Case BlocItemType.Gaz ' Constantes.TYPE_PRESTATION_GAZ
          zoneLigneGaz.Add(lg)
        Case BlocItemType.TaxeSejour ' Constantes.TYPE_PRESTATION_TAXE_SEJOUR
          zoneLigneTaxeSejour.Add(lg)
        Case BlocItemType.Animaux ' Constantes.TYPE_PRESTATION_ANIMAUX
          zoneLigneAnimaux.Add(lg)
        Case BlocItemType.AdulteSupplementaire ' Constantes.TYPE_PRESTATION_ADULT_SUP
          zoneLigneAdult.Add(lg)
        Case BlocItemType.EnfantSupplementaine ' Constantes.TYPE_PRESTATION_ENFANT_SUP
          zoneLigneEnfant.Add(lg)
        Case BlocItemType.Vehicule ' Constantes.TYPE_PRESTATION_VEHICULE
          zoneLigneVehicule.Add(lg)
        Case BlocItemType.Loisir ' Constantes.TYPE_PRESTATION_LOISIR
          zoneLigneLoisir.Add(lg)
        Case BlocItemType.Tel ' Constantes.TYPE_PRESTATION_TEL
          zoneLigneTel.Add(lg)
      End Select
    Next

    ' Reorganisation des cellules 
    zoneLstTitreLoc = RegroupeTitreLoc(zoneLstTitreLoc)
    zoneLstTitreLivr = RegroupeTitreLivr(zoneLstTitreLivr)
    zoneLstTitreComplement = RegroupeTitreComplement(zoneLstTitreComplement)

    zoneLstLignesItemLouer = RegroupeLigneItemLouer(zoneLstLignesItemLouer)
    zoneLstLignesItemALivrer = RegroupeLigneItemALivrer(zoneLstLignesItemALivrer)

    zoneLstFrasSaisieManuelle = RegroupeLigneSaisieManuelle(zoneLstFrasSaisieManuelle)
    zoneLstFrasAssurance = RegroupeLigneAssurance(zoneLstFrasAssurance)

    zoneSstotalTva = RegroupeLigneTva(zoneSstotalTva)
    zoneLigneRedcutionLivr = RegroupeLigneRedcutionLivr(zoneLigneRedcutionLivr)
    zoneLigneRedcutionLoc = RegroupeLigneRedcutionLoc(zoneLigneRedcutionLoc)

    zoneLstFraisAcompte = RegroupeLigneAcompte(zoneLstFraisAcompte)
    zoneLstFraisArrhes = RegroupeLigneAhrres(zoneLstFraisArrhes)


    zoneLigneFraisCarburant = RegroupeLigneFraisCarburant(zoneLigneFraisCarburant)
    zoneLigneFraisMiseEnRoute = RegroupeLigneFraisMiseEnRoute(zoneLigneFraisMiseEnRoute)
    zoneLigneFraisNettoyage = RegroupeLigneFraisNettoyage(zoneLigneFraisNettoyage)

    zoneLigneFraisReparation = RegroupeLigneFraisReparation(zoneLigneFraisReparation)
    zoneLigneFraisDivers = RegroupeLigneFraisDivers(zoneLigneFraisDivers)

    zoneLigneHonoraireAgence = RegroupeLigneHonoraireAgence(zoneLigneHonoraireAgence)
    zoneLigneNettoyageFinSejour = RegroupeLigneNettoyageFinSejour(zoneLigneNettoyageFinSejour)
    zoneLigneFournitureDrap = RegroupeLigneFournitureDrap(zoneLigneFournitureDrap)
    zoneLigneFournitureLinge = RegroupeLigneFournitureLinge(zoneLigneFournitureLinge)
    zoneLigneFournitureVaisselle = RegroupeLigneFournitureVaisselle(zoneLigneFournitureVaisselle)
    zoneLigneFournitureOrdi = RegroupeLigneFournitureOrdi(zoneLigneFournitureOrdi)
    zoneLigneFemmeMenage = RegroupeLigneFemmeMenage(zoneLigneFemmeMenage)
    zoneLigneInternet = RegroupeLigneInternet(zoneLigneInternet)
    zoneLigneWifi = RegroupeLigneWifi(zoneLigneWifi)
    zoneLigneElec = RegroupeLigneElec(zoneLigneElec)
    zoneLigneChauffage = RegroupeLigneChauffage(zoneLigneChauffage)
    zoneLigneEau = RegroupeLigneEau(zoneLigneEau)
    zoneLigneGaz = RegroupeLigneGaz(zoneLigneGaz)
    zoneLigneTaxeSejour = RegroupeLigneTaxeSejour(zoneLigneTaxeSejour)

    zoneLigneAdult = RegroupeLigneAdulteSupplementaire(zoneLigneAdult)
    zoneLigneEnfant = RegroupeLigneEnfantSupplementaire(zoneLigneEnfant)
    zoneLigneAnimaux = RegroupeLigneAnimaux(zoneLigneAnimaux)

    zoneLigneVehicule = RegroupeLigneVehicule(zoneLigneVehicule)
    zoneLigneLoisir = RegroupeLigneLoisir(zoneLigneLoisir)
    zoneLigneTel = RegroupeLigneTel(zoneLigneTel)


    ' The lists are passed one by one, in a fixed order, to ReconstruitLignes, which builds the
    ' list the renderer will draw.
    lstLigneGrilleReorg = ReconstruitLignes(zoneLstTitreLoc, zoneLstTitreLivr, zoneLstTitreComplement,
                                            zoneLstLignesItemLouer, zoneLstLignesItemALivrer,
                                            zoneLstFrasSaisieManuelle, zoneLstFrasAssurance,
                                            zoneSstotalTva, zoneLigneRedcutionLivr, zoneLigneRedcutionLoc,
                                            zoneLstFraisAcompte, zoneLstFraisArrhes,
                                            zoneLigneFraisCarburant, zoneLigneFraisMiseEnRoute, zoneLigneFraisNettoyage, zoneLigneFraisReparation, zoneLigneFraisDivers,
                                            zoneLigneHonoraireAgence, zoneLigneNettoyageFinSejour, zoneLigneFournitureDrap, zoneLigneFournitureLinge, zoneLigneFournitureVaisselle,
                                            zoneLigneFournitureOrdi, zoneLigneFemmeMenage, zoneLigneInternet, zoneLigneWifi, zoneLigneElec, zoneLigneChauffage,
                                            zoneLigneEau, zoneLigneGaz, zoneLigneTaxeSejour, zoneLigneAdult, zoneLigneEnfant,
                                            zoneLigneAnimaux, zoneLigneVehicule, zoneLigneLoisir, zoneLigneTel)

    ' The rebuilt list replaces the original one, which CreateBlocGrilleOneCol then renders and
    ' pages.
    b.LigneGrilleList = lstLigneGrilleReorg

  End Sub
End Class
