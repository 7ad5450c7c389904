' Builds a rental contract as a three-page A4 PDF with PdfSharp and hands it to
' EnregistreEtAfficheContrat. createDocumentAImprimer drives the process: it shows a progress
' dialog, records per-page settings on the contract with CreateCustomParamForAllPages, and creates
' the PDF pages, drawing surfaces and fonts with createPagesDocument. For each page number it then
' looks up that page's settings and draws either the full contract layout (pages 1 and 3) or the
' general conditions (page 2). CreateBlocDeLaPage stacks blocks from top to bottom. Each Create
' method fills a data block through its Construit method and renders it at a position taken from
' InfosDernierRectangleDessiner, the rectangle of the previous block, while m_HauteurPageRestante
' tracks the height still free. The call order matters because the page fields, graphics and fonts
' exist only after createPagesDocument has run.
Imports galrarix.soltetia.CoreStd
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms

Imports System.Drawing.Drawing2D
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts


Partial Public Class MasterContratLoc3BlocSimplifierPrinting
    Inherits DocumentPrintingAbstract


#Region "attributes"
    ''' <summary>
    ''' PDF pages taken from the new document by createPagesDocument. The layout methods use page1's
    ''' width and height as the reference size for every page, since all pages are set to A4.
    ''' </summary>
    Protected page1 As PdfPage
    Protected page2 As PdfPage
    Protected page3 As PdfPage
    Protected page4 As PdfPage

    ''' <summary>
    ''' createPagesDocument builds g1, g2 and g3 from page1 to page3, and createDocumentAImprimer
    ''' passes them to the drawing method for the matching page.
    ''' </summary>
    Protected g1 As XGraphics
    Protected g2 As XGraphics
    Protected g3 As XGraphics
    Protected g4 As XGraphics


#End Region

#Region "construction de la définition du document a dessiner"

    ''' <summary>
    ''' Replaces the contract's page settings with entries numbered 1 to 3, the numbers that
    ''' GetCustomParamDeLaPage later looks up. The entries are added only at the end, so an
    ''' exception earlier leaves the new list empty, and the Catch discards the error.
    ''' </summary>
    Protected Sub CreateCustomParamForAllPages(ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting)
        Try
            ' A fresh list is assigned on every call, so generating the same contract twice does
            ' not accumulate duplicate page entries.
            _Mastercontrat.ListParamPageContrarLoc = New ParamPageContratLocList
            'Page GARDE
            Dim _Page1 As New ParamPageContratLoc
            _Page1.NumPage = 1
            _Page1.OrientationPage = PageOrientation.Portrait
            _Page1.AutorisationPro = _options.AutorisationPro

            ' Worked example: TitrePage1 "Contrat", manual numbering and NumContrat "A12" give
            ' "Contrat ( n° A12 )". With an empty TitrePage1 the result is " ( n° A12 )",
            ' including the leading space.
            If Not (_options Is Nothing) AndAlso _options.TitrePage1 <> "" Then
                _Page1.TitrePage = _options.TitrePage1
            Else
                _Page1.TitrePage = String.Empty
            End If

            If Not (_options Is Nothing) AndAlso _options.MettreNumContratDansTitre Then
                ' Manual mode needs a non-empty NumContrat, otherwise no suffix is added. Auto
                ' mode uses the contract's own NumMasterContrat. Any other mode leaves the title
                ' unchanged.
                If _options.ModeNumerotationContrat = ModeNumerotationContratEnum.Manuelle AndAlso _options.NumContrat <> "" Then
                    _Page1.TitrePage = _Page1.TitrePage + " ( n° " + _options.NumContrat + " )"
                ElseIf _options.ModeNumerotationContrat = ModeNumerotationContratEnum.Auto Then
                    _Page1.TitrePage = _Page1.TitrePage & " ( n° " & _Mastercontrat.NumMasterContrat & " )"
                End If

            End If
            _Page1.DessinerLaPage = True

            'page condition geneales
            '----------------------------
            Dim _Page2 As New ParamPageContratLoc
            _Page2.NumPage = 2
            _Page2.OrientationPage = PageOrientation.Portrait
            _Page2.AutorisationPro = _options.AutorisationPro
            _Page2.TitrePage = String.Empty
            ' Page 2 holds the general conditions. Whether it is drawn depends only on
            ' ImprimerConditionGenerales.
            If _options.ImprimerConditionGenerales Then
                _Page2.DessinerLaPage = True
            Else
                _Page2.DessinerLaPage = False
            End If
            'DETAIL DES ITEMS
            '-------------------------
            Dim _Page3 As New ParamPageContratLoc
            _Page3.NumPage = 3
            _Page3.OrientationPage = PageOrientation.Portrait
            _Page3.AutorisationPro = _options.AutorisationPro
            If Not (_options Is Nothing) AndAlso _options.TitrePage3 <> "" Then
                _Page3.TitrePage = _options.TitrePage3
            Else
                _Page3.TitrePage = String.Empty
            End If
            ' Unlike page 1, this suffix ignores the numbering mode and always uses
            ' NumMasterContrat. For example, 57 appends " (ref:loca-57)".
            If Not (_options Is Nothing) AndAlso _options.MettreNumContratDansTitre Then
                _Page3.TitrePage = _Page3.TitrePage & " (ref:loca-" & _Mastercontrat.NumMasterContrat & ")"
            End If
            _Page3.DessinerLaPage = True


          

            ' The entries are looked up by NumPage, not by position, but they are added in page
            ' order.
            _Mastercontrat.ListParamPageContrarLoc.Add(_Page1)
            _Mastercontrat.ListParamPageContrarLoc.Add(_Page2)
            _Mastercontrat.ListParamPageContrarLoc.Add(_Page3)


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reads m_numPageCourante, so the caller must set the page number first. The result goes into
    ''' m_ParamPageCourante, which ConstruitBlocTitre also reads. Any exception leaves it Nothing,
    ''' and createDocumentAImprimer treats Nothing as "draw the page".
    ''' </summary>
    Private Sub GetCustomParamDeLaPage(ByVal _Mastercontrat As MasterContratLocation)
        Try

            m_ParamPageCourante = _Mastercontrat.ListParamPageContrarLoc.GetByNumPage(m_numPageCourante)

        Catch ex As Exception
            m_ParamPageCourante = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Entry point. It validates the inputs, builds the page settings and PDF pages, draws each
    ''' page in order while advancing the progress bar, then closes the dialog and saves and shows
    ''' the result. Errors are reported in message boxes and are not rethrown.
    ''' </summary>
    Public Sub createDocumentAImprimer(ByVal _doc As MasterContratLocation, ByVal _options As OptionsPrinting)

        Dim _frmcontainer As FrmContainer = Nothing
        Try
            If Not (_doc Is Nothing) Then
                ' The progress bar runs from 0 to 10. The later values 4, 6, 7, 8 and 10 mark the
                ' steps that have finished, not a measured fraction of the work.
                Dim _ProgressBar As New CtrlProgressBarSimple
                _ProgressBar.ProgressBar1.Value = 0
                _ProgressBar.ProgressBar1.Maximum = 10
                _ProgressBar.TitreProgressBar = "Génération du document, merci de patienter..."
                _ProgressBar.Label1.Text = ""
                _ProgressBar.Label1.Visible = False
                _ProgressBar.AfficheUniquementBoutonFermer = True
                _frmcontainer = New FrmContainer(_ProgressBar)
                _frmcontainer.StartPosition = FormStartPosition.CenterScreen
                _frmcontainer.FormBorderStyle = FormBorderStyle.FixedDialog
                ' Show is non-modal, so generation continues while the dialog stays visible.
                _frmcontainer.Show()
                CType(_frmcontainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                ' The contract's AppContext is required because the logo and currency code read
                ' from it. The options object is required by every layout method.
                If Not (_doc.AppContext Is Nothing) AndAlso Not (_options Is Nothing) Then
                    ' This caps which page steps run. The page 4 step compares 4 <= 3 and is
                    ' skipped.
                    m_nombrePageDocument = 3

                    ' The page settings must exist before drawing, and createPagesDocument must
                    ' run before any drawing because it creates m_DocumentPdf, the graphics g1 to
                    ' g3 and the fonts.
                    CreateCustomParamForAllPages(_doc, _options)
                    createPagesDocument(_doc, _options)
                    CType(_frmcontainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                    'dessiner la page 1
                    m_numPageCourante = 1
                    If m_numPageCourante <= m_nombrePageDocument Then

                        GetCustomParamDeLaPage(_doc)

                        ' Settings that were found decide through DessinerLaPage. When no settings
                        ' were found, the page is drawn anyway.
                        If Not (m_ParamPageCourante Is Nothing) Then
                            If m_ParamPageCourante.DessinerLaPage Then
                                CreateBlocDeLaPage(g1, _doc, _options)
                            End If
                        Else
                            CreateBlocDeLaPage(g1, _doc, _options)
                        End If

                    End If
                    CType(_frmcontainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
                    'dessiner la page 2 (VERSO 1)
                    m_numPageCourante = 2
                    If m_numPageCourante <= m_nombrePageDocument Then

                        GetCustomParamDeLaPage(_doc)

                        If Not (m_ParamPageCourante Is Nothing) Then
                            If m_ParamPageCourante.DessinerLaPage Then
                                ' Page 2 does not use the full contract layout and draws only the
                                ' general conditions block.
                                CreateBlocConditionGeneral(g2, _doc, _options)
                            End If
                        Else
                            CreateBlocConditionGeneral(g2, _doc, _options)
                        End If
                       
                    End If

                    CType(_frmcontainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                    'dessiner la page 3
                    m_numPageCourante = 3
                    If m_numPageCourante <= m_nombrePageDocument Then

                        GetCustomParamDeLaPage(_doc)

                        If Not (m_ParamPageCourante Is Nothing) Then
                            If m_ParamPageCourante.DessinerLaPage Then
                                CreateBlocDeLaPage(g3, _doc, _options)
                            End If
                        Else
                            CreateBlocDeLaPage(g3, _doc, _options)
                        End If

                        
                    End If

                   
                    CType(_frmcontainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10

                    'dessiner la page 4
                    m_numPageCourante = 4
                    If m_numPageCourante <= m_nombrePageDocument Then

                        GetCustomParamDeLaPage(_doc)

                        If Not (m_ParamPageCourante Is Nothing) Then
                            If m_ParamPageCourante.DessinerLaPage Then
                                CreateBlocDeLaPage(g4, _doc, _options)
                            End If
                        Else
                            CreateBlocDeLaPage(g4, _doc, _options)
                        End If

                    End If


                    ' The progress form is closed before EnregistreEtAfficheContrat so it does not
                    ' stay over the shown contract.
                    _frmcontainer.Close()
                    EnregistreEtAfficheContrat()

                Else
                    ' The dialog is hidden rather than closed before the error message is shown.
                    _frmcontainer.Hide()
                    MessageBox.Show("Erreur impression contrat location (Code: AppContext manquant)")
                End If

            Else
                MessageBox.Show("Erreur impression contrat location (Code: informations du contrat manquantes)")
            End If
        Catch ex As Exception
            ' On any exception the progress dialog is disposed if it was created, and only the
            ' exception message is shown to the user.
            If _frmcontainer IsNot Nothing Then
                _frmcontainer.Dispose()
            End If
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Asks m_pdfTools for a three-page document named "Contrat_Location_" followed by the contract
    ''' number. Both ImprimerRectoVerso branches make this same request.
    ''' </summary>
    Protected Sub createPagesDocument(ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting)
        If _options.ImprimerRectoVerso Then
            m_DocumentPdf = m_pdfTools.CreateNewPdfDocument("Contrat_Location_" & _Mastercontrat.NumMasterContrat, 3)
        Else
            m_DocumentPdf = m_pdfTools.CreateNewPdfDocument("Contrat_Location_" & _Mastercontrat.NumMasterContrat, 3)
        End If
        ' Pages(0) to Pages(2) rely on the document having been created with three pages. Each
        ' page is set to A4 before its XGraphics is created from it.
        page1 = m_DocumentPdf.Pages(0)
        page1.Size = PageSize.A4

        g1 = XGraphics.FromPdfPage(page1)

        page2 = m_DocumentPdf.Pages(1)
        page2.Size = PageSize.A4

        g2 = XGraphics.FromPdfPage(page2)

        page3 = m_DocumentPdf.Pages(2)
        page3.Size = PageSize.A4

        g3 = XGraphics.FromPdfPage(page3)

        '--------------------
        '  definir les fonts
        '--------------------
        m_Font = New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.World)
        ' The fonts use GraphicsUnit.World: size 7 for regular text and size 10 for the bold
        ' variants. The block renderers share them.
        m_FontBold = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.World)
        m_FontBoldUnderline = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Underline, GraphicsUnit.World)
        m_FontBoldItalicUnderline = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline, GraphicsUnit.World)


    End Sub

    ''' <summary>
    ''' Lays out one contract page from top to bottom: header, title, client and rental row, items
    ''' grid, accessories, delivery, complement and remarks, then observation or signatures. After
    ''' each block its height is taken from m_HauteurPageRestante. If 20 or less remains, a page is
    ''' added and drawing continues on gxPageDouble.
    ''' </summary>
    Protected Overridable Sub CreateBlocDeLaPage(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting)
        ' page1's height serves as the reference for every page because all pages are A4.
        m_HauteurPage = page1.Height
        m_HauteurPageRestante = m_HauteurPage

        ' Space is reserved at the bottom for the closing block: 150 plus a 20 margin for the
        ' observation block, otherwise 50 plus 20 for signatures. For an A4 height of 842 points
        ' this leaves 672 or 772.
        If _options.ImprimerBlocObservation Then
            'reserver 150 + marge pour le block de signature
            m_HauteurPageRestante = m_HauteurPageRestante - 150 - 20
        ElseIf _options.ImprimerBlocSignatureClient OrElse _options.ImprimerBlocSignatureSociete Then
            'reserver 50 + marge  pour le block de signature
            m_HauteurPageRestante = m_HauteurPageRestante - 50 - 20
        End If

        Dim _HauteurBlockMax As Single = 0
        Dim _hauteurBlockEnteteMax As Single = 0

        '-------------------------- ENTETE DU DOCUMENT ------------------------------------
        If _options.ImprimerLogo Then
            'dessiner le logo
            InfosDernierRectangleDessiner = CreateBloclogo(_g, _Mastercontrat, _options)
            ' _hauteurBlockEnteteMax holds the height of the first header block drawn. The
            ' following header blocks are compared against it.
            _hauteurBlockEnteteMax = InfosDernierRectangleDessiner.Height
        End If


        'dessiner l'entete 1 (les info societe)
        If _options.ImprimerBlocInfoSociete Then
            If Not _Mastercontrat.Societe Is Nothing Then
                ' If the company block is shorter than the logo, its recorded height is raised to
                ' match. For example, a logo of 50 and a company block of 40 give 50, so the next
                ' rows start below the tallest header block.
                InfosDernierRectangleDessiner = CreateBlocInfosSociete(_g, _Mastercontrat, _options)
                If _hauteurBlockEnteteMax = 0 Then
                    _hauteurBlockEnteteMax = InfosDernierRectangleDessiner.Height
                Else
                    If InfosDernierRectangleDessiner.Height < _hauteurBlockEnteteMax Then
                        '> on compare avec le max pour que le next block est la meme hauteur
                        InfosDernierRectangleDessiner.Height = _hauteurBlockEnteteMax
                    End If

                End If

            End If
        End If
      
        '---------------------- BLOCK DATE DE CREATION -------------------------

        If _options.ImprimerBlocDateEdition Then
            ' The date block is placed at the Y of the previous header block so it sits on the
            ' same row. Its recorded height is raised the same way when it is shorter than the
            ' first header block.
            InfosDernierRectangleDessiner = CreateBlocDateCreation(_g, _Mastercontrat, _options)
            If _hauteurBlockEnteteMax = 0 Then
                _hauteurBlockEnteteMax = InfosDernierRectangleDessiner.Height
            Else
                If InfosDernierRectangleDessiner.Height < _hauteurBlockEnteteMax Then
                    '> on compare avec le max pour que le next block est la meme hauteur
                    InfosDernierRectangleDessiner.Height = _hauteurBlockEnteteMax
                End If

            End If
        End If
       

        ' HauteurEntete sets a minimum header height. For example, a rectangle of 50 with
        ' HauteurEntete 80 becomes 80.
        If InfosDernierRectangleDessiner.Height < _options.HauteurEntete Then
            InfosDernierRectangleDessiner.Height = _options.HauteurEntete
        End If

     
        m_HauteurPageRestante -= InfosDernierRectangleDessiner.Height

        ' AndAlso binds tighter than OrElse, so the condition reads as three pairs of page number
        ' and title option. The title block is drawn only when the current page's own option title
        ' is non-empty, although the drawn text comes from the page settings.
        If m_numPageCourante = 1 AndAlso _options.TitrePage1 <> "" OrElse m_numPageCourante = 2 AndAlso _options.TitrePage2 <> "" OrElse m_numPageCourante = 3 AndAlso _options.TitrePage3 <> "" Then
            '--------------------------------
            '   dessiner le titre du contrat
            '--------------------------------
            InfosDernierRectangleDessiner = CreateBlocTitre(_g, _Mastercontrat)
        End If

        m_HauteurPageRestante -= InfosDernierRectangleDessiner.Height

        '------------------------ BLOC INFOS CLIENT ET BLOCA INFOS LOCATION ------------------------
        Dim _hauteurBlockClientInfoLocationMax As Single = 0
        ' The client block is drawn only when a billing client exists. Its height starts the row
        ' height.
        If Not _Mastercontrat.ClientFacturer Is Nothing Then
            InfosDernierRectangleDessiner = CreateBlocInfosClient(_g, _Mastercontrat)
            _hauteurBlockClientInfoLocationMax = InfosDernierRectangleDessiner.Height
        End If
        ' CreateBlocInfosLoc reads only the Y of the rectangle just returned, so the rental block
        ' sits beside the client block rather than below it.
        InfosDernierRectangleDessiner = CreateBlocInfosLoc(_g, _Mastercontrat, _options)

   
        If InfosDernierRectangleDessiner.Height > _hauteurBlockClientInfoLocationMax Then
            _hauteurBlockClientInfoLocationMax = InfosDernierRectangleDessiner.Height
        End If
        ' The row takes the taller of the two blocks. For example, client 60 and rental 45 give
        ' 60, so the next block starts below both.
        InfosDernierRectangleDessiner.Height = _hauteurBlockClientInfoLocationMax

        '-----------------------------------------------------------------------------------
        m_HauteurPageRestante -= _hauteurBlockClientInfoLocationMax

    
        'dessiner le block : liste des items loues
        '-----------------------------------------
        If _options.ImprimerBlocElementLouer Then
            ' The items grid can run over several pages. When nbPageSupplementaire is greater than
            ' 1, drawing switches to gxPageDouble and the remaining height restarts from a full
            ' page minus the grid's last rectangle.
            InfosDernierRectangleDessiner = CreateBlocGrilleItemsLoues(_g, _Mastercontrat, _options)
        End If

        If nbPageSupplementaire > 1 Then
            _g = gxPageDouble
            m_HauteurPageRestante = m_HauteurPage - InfosDernierRectangleDessiner.Height
        Else
            m_HauteurPageRestante -= InfosDernierRectangleDessiner.Height
        End If


    
        ' dessiner le block : accessoire louer
        '-------------------------------------------
        If _options.ImprimerBlocAccessoire Then
            InfosDernierRectangleDessiner = CreateBlocAccessoireLouer(_g, _Mastercontrat)
        End If

        m_HauteurPageRestante -= InfosDernierRectangleDessiner.Height


        If _options.ImprimerBlocLivraison Then
            InfosDernierRectangleDessiner = CreateBlocGrilleLivraison(_g, _Mastercontrat)
        End If

        ' An extra 80 is taken off after the delivery block, on top of its height.
        m_HauteurPageRestante = m_HauteurPageRestante - InfosDernierRectangleDessiner.Height - 80


        ' dessiner le Block : acompte et complement de prix
        '------------------------------------------------------
        If _options.ImprimerBlocComplement Then
            InfosDernierRectangleDessiner = CreateBlocGrilleComplement(_g, _Mastercontrat, _options)
        End If
        m_HauteurPageRestante -= InfosDernierRectangleDessiner.Height


        'dessiner le block remarque à ce point
        '----------------------------------------------
        If _options.ImprimerBlocRemarque Then
            InfosDernierRectangleDessiner = CreateBlocRemarque(_g, _Mastercontrat, _options)
        End If

        m_HauteurPageRestante -= InfosDernierRectangleDessiner.Height


      

        ' When 20 or less remains, a page is added, numbered the current page plus
        ' nbPageSupplementaire. The remaining height restarts from a full page, and drawing moves
        ' to gxPageDouble, so the closing blocks land on the new page.
        If m_HauteurPageRestante <= 20 Then
            m_HauteurPageRestante = m_HauteurPage - InfosDernierRectangleDessiner.Height
            AddPage(_Mastercontrat, _options, m_numPageCourante + nbPageSupplementaire)
            _g = gxPageDouble
        End If

   

      
        'dessiner le block signature
        '---------------------------------
        If _options.ImprimerBlocObservation Then
            ' The observation block takes precedence over both signature blocks. This matches the
            ' larger space reserved at the top of the method.
            InfosDernierRectangleDessiner = CreateBlocObservation(_g, _Mastercontrat, _options)
        Else

            If _options.ImprimerBlocSignatureClient Then
                InfosDernierRectangleDessiner = CreateBlocSignatureClient(_g, _Mastercontrat)
            End If

            If _options.ImprimerBlocSignatureSociete Then
                InfosDernierRectangleDessiner = CreateBlocSignatureSociete(_g, _Mastercontrat)
            End If

        End If

        ' Called after all blocks are drawn, once per page on which this method runs.
        SaveLigneContrat(_Mastercontrat)

        ' The restriction text is drawn only when AutorisationPro is False.
        If _options.AutorisationPro = False Then
            CreateTexteRestrictionPro(_g)
        End If

    End Sub

#End Region

#Region "Entete du document"

#Region "Logo"

    ''' <summary>
    ''' The logo occupies a fixed box at (20, 20), 150 wide and 50 high, in the top-left corner. The
    ''' rectangle returned by the renderer becomes the caller's last drawn rectangle.
    ''' </summary>
    Protected Function CreateBloclogo(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As RectangleF
        m_BlocLogo = ConstruitBlocLogo(_Mastercontrat, _options)

        Dim _rec As New Rectangle(20, 20, 150, 50)
        m_BlocLogo.Rectangle = _rec
        Dim _BlocRender As New BlocLogoRenderer(m_BlocLogo)


        Return _BlocRender.Render(_g, True)

    End Function

    ''' <summary>
    ''' Chooses the logo source in a fixed order. With ForcerMajLogoEtCG set, it uses the options
    ''' file, and a missing path or file yields a blank 10x10 bitmap, which also prevents the
    ''' resource fallback. Otherwise it tries the AppContext bytes, then the AppContext file. If
    ''' neither yields a logo, it falls back to the embedded "Loca_256" resource. Failures show a
    ''' message and return the block with whatever logo was set so far.
    ''' </summary>
    Private Function ConstruitBlocLogo(ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As BlocLogo
        Dim _bloclogo As New BlocLogo
        _bloclogo.LogoAlignment = ContentAlignment.MiddleCenter
        _bloclogo.Logo = Nothing

        Try
            If _options.ForcerMajLogoEtCG Then
                If Not _options.CheminLogo Is Nothing AndAlso _options.CheminLogo <> "" Then
                    If File.Exists(_options.CheminLogo) Then
                        ' The image is copied into a new Bitmap so the source file or stream can
                        ' be released by Using. GDI+ keeps a file or stream tied to an image that
                        ' is loaded directly from it.
                        Using _img As Image = Image.FromFile(_options.CheminLogo)
                            _bloclogo.Logo = New Bitmap(_img)
                        End Using
                    Else
                        _bloclogo.Logo = New Bitmap(10, 10)
                    End If
                Else
                    _bloclogo.Logo = New Bitmap(10, 10)
                End If
              
            Else
                If Not _Mastercontrat.AppContext.ImageLogoByte Is Nothing AndAlso _Mastercontrat.AppContext.ImageLogoByte.Length > 0 Then
                    Using _memstr As New MemoryStream(_Mastercontrat.AppContext.ImageLogoByte), _img As Image = Image.FromStream(_memstr)
                        _bloclogo.Logo = New Bitmap(_img)
                    End Using
                Else
                    If Not _Mastercontrat.AppContext.CheminLogo Is Nothing AndAlso _Mastercontrat.AppContext.CheminLogo <> "" Then
                        If File.Exists(_Mastercontrat.AppContext.CheminLogo) Then
                            Using _img As Image = Image.FromFile(_Mastercontrat.AppContext.CheminLogo)
                                _bloclogo.Logo = New Bitmap(_img)
                            End Using

                        End If
                    End If

                End If
            End If

            If _bloclogo.Logo Is Nothing Then
                Dim currentassembly As System.Reflection.Assembly = Me.[GetType]().Assembly
                Dim rm As New System.Resources.ResourceManager("galrarix.soltetia.Printing.Resources", currentassembly)
                Dim rs As System.Resources.ResourceSet = rm.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)
                If rs.GetObject("Loca_256") IsNot Nothing Then
                    _bloclogo.Logo = New Bitmap(TryCast(rs.GetObject("Loca_256"), Image))
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Echec création logo contrat location : " + ex.Message.ToString)
        End Try

        Return _bloclogo
    End Function
#End Region

#Region "info societe"
    Protected Function CreateBlocInfosSociete(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As RectangleF
        m_BlocInfosSociete = ConstruitBlocInfosSociete(_Mastercontrat, _options)

        Dim _rec As New Rectangle(20, 20, 250, 0)
        m_BlocInfosSociete.Rectangle = _rec
        Dim _BlocRender As New BlocCoordonneeRenderer(m_BlocInfosSociete, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, BlocCoordonneeTypeEnum.Societe, m_pdfTools, False)

        Dim _rectResult As RectangleF = _BlocRender.Render(_g, False)
        ' Centres the company block horizontally and shifts it 10 to the left. For example, a page
        ' width of 595 and a block width converting to 200 points give CInt(197.5) = 198, then
        ' 188.
        Dim _Xentreprise = CInt((CInt(page1.Width) - m_pdfTools.ConvertiPixelToPoint(_rectResult.Width)) / 2) - 10
        m_BlocInfosSociete.Rectangle = New Rectangle(_Xentreprise, 20, 250, 0)
        ' A new renderer is built for the re-positioned block. The first Render call served only
        ' to obtain the width.
        _BlocRender = New BlocCoordonneeRenderer(m_BlocInfosSociete, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, BlocCoordonneeTypeEnum.Societe, m_pdfTools, False)

        
        ' The final Render call passes True only for a company with an idClient greater than 0.
        If Not _Mastercontrat.Societe Is Nothing AndAlso _Mastercontrat.Societe.idClient > 0 Then
            Return _BlocRender.Render(_g, True)
        Else
            Return _BlocRender.Render(_g, False)
        End If


    End Function

    ''' <summary>
    ''' Requires Societe and its Adresse to be set; the caller checks only Societe. Trim makes
    ''' whitespace-only phone or fax values count as empty, so their lines are left out.
    ''' </summary>
    Private Function ConstruitBlocInfosSociete(ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As BlocCoordonnee
        Dim _blocInfosSociete As New BlocCoordonnee
        _blocInfosSociete.Libelle = _Mastercontrat.Societe.Libelle
        _blocInfosSociete.Adresse = _Mastercontrat.Societe.Adresse.AdresseLigne1
        _blocInfosSociete.CodePostal = _Mastercontrat.Societe.Adresse.CodePostal
        _blocInfosSociete.Ville = _Mastercontrat.Societe.Adresse.Ville
        If _Mastercontrat.Societe.SIRET <> "" Then
            _blocInfosSociete.Siret = "Siret: " + _Mastercontrat.Societe.SIRET
        End If

        If Trim(_Mastercontrat.Societe.Adresse.Tel1) <> "" Then
            _blocInfosSociete.Tel1 = "Tel: " + _Mastercontrat.Societe.Adresse.Tel1
        End If
        If Trim(_Mastercontrat.Societe.Adresse.Fax) <> "" Then
            ' The fax text is appended to the block's existing Fax value after the " - Fax : "
            ' separator.
            _blocInfosSociete.Fax = _blocInfosSociete.Fax + " - Fax : " + _Mastercontrat.Societe.Adresse.Fax
        End If

        Return _blocInfosSociete
    End Function

#End Region

#Region "date creation"

    Protected Function CreateBlocDateCreation(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As RectangleF
        m_BlocDateCreation = ConstruitBlocDateCreation(_Mastercontrat, _options)
        ' The date block is right-aligned: page width minus a 20 margin minus its 100 width. For
        ' example, 595 gives x = 475. Its Y comes from the previous header block, which keeps the
        ' header on one row.
        Dim _rec As New Rectangle(CInt(page1.Width) - 20 - 100, CInt(InfosDernierRectangleDessiner.Y), 100, 0)
        m_BlocDateCreation.Rectangle = _rec
        ' The renderer receives the current time in addition to the DateCreation taken from the
        ' options.
        Dim _BlocRender1 As New BlocDateCreationRenderer(m_BlocDateCreation, m_Font, DateTime.Now, m_pdfTools)

        Return _BlocRender1.Render(_g, True)

    End Function

    Private Function ConstruitBlocDateCreation(ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As BlocDateCreation
        Dim _blocdateCreation As New BlocDateCreation

        _blocdateCreation.DateCreation = _options.ContratLoc_Date

        Return _blocdateCreation
    End Function

#End Region

#End Region

#Region "Le titre du contrat"

    Protected Function CreateBlocTitre(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation) As RectangleF
        m_BlocTitre = ConstruitBlocTitre(_Mastercontrat)

        ' The title starts 5 below the previous block and spans the page width minus 20 on each
        ' side.
        Dim _rec As New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 5), CInt(page1.Width) - 40, 0)
        m_BlocTitre.Rectangle = _rec
        Dim _BlocRender1 As New BlocTitreRenderer(m_BlocTitre, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, m_pdfTools)

        ' The final Render call passes True only when the title text is non-empty.
        If m_BlocTitre.Titre <> "" Then
            Return _BlocRender1.Render(_g, True)
        Else
            Return _BlocRender1.Render(_g, False)
        End If

    End Function

    ''' <summary>
    ''' Takes the title from the current page settings, with "Contrat Location " as the fallback.
    ''' The font size is overridden only by a positive TaillePoliceTitre, otherwise BlocTitre keeps
    ''' its default. Without page settings the size is fixed at 14.
    ''' </summary>
    Private Function ConstruitBlocTitre(ByVal _Mastercontrat As MasterContratLocation) As BlocTitre
        Dim _blocTitre As New BlocTitre

        If Not m_ParamPageCourante Is Nothing Then

            If m_ParamPageCourante.TaillePoliceTitre.HasValue AndAlso m_ParamPageCourante.TaillePoliceTitre.Value > 0 Then
                _blocTitre.TaillePolice = m_ParamPageCourante.TaillePoliceTitre.Value
            End If
            If m_ParamPageCourante.TitrePage <> "" Then
                _blocTitre.Titre = m_ParamPageCourante.TitrePage
            Else
                _blocTitre.Titre = "Contrat Location "
            End If
        Else
            _blocTitre.TaillePolice = 14
            _blocTitre.Titre = "Contrat Location "
        End If

        _blocTitre.NumContratFacture = _Mastercontrat.NumMasterContrat

        Return _blocTitre

    End Function

#End Region

#Region "Info contact"

#Region "Block Client"

    Protected Function CreateBlocInfosClient(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation) As RectangleF
        m_BlocInfosClient = ConstruitBlocInfosClient(_Mastercontrat)

        ' The client block is placed at x = 30, 5 below the previous block, and is 250 wide.
        Dim _rec1 As New Rectangle(30, CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 5), 250, 0)
        m_BlocInfosClient.Rectangle = _rec1
        Dim _BlocRender1 As New BlocCoordonneeRenderer(m_BlocInfosClient, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, BlocCoordonneeTypeEnum.Client, m_pdfTools, False)

        ' The final Render call passes True only when the billing client has an idClient greater
        ' than 0.
        If Not _Mastercontrat.ClientFacturer Is Nothing AndAlso _Mastercontrat.ClientFacturer.idClient > 0 Then
            Return _BlocRender1.Render(_g, True)
        Else
            Return _BlocRender1.Render(_g, False)
        End If
    End Function

    Private Function ConstruitBlocInfosClient(ByVal _Mastercontrat As MasterContratLocation) As BlocCoordonnee
        Dim _blocInfosClient As New BlocCoordonnee

        _blocInfosClient.TitreInterne = "Client "
        _blocInfosClient.Libelle = _Mastercontrat.ClientFacturer.Libelle
        _blocInfosClient.Adresse = _Mastercontrat.ClientFacturer.Adresse.AdresseLigne1

        _blocInfosClient.CodePostal = _Mastercontrat.ClientFacturer.Adresse.CodePostal
        _blocInfosClient.Ville = _Mastercontrat.ClientFacturer.Adresse.Ville
        If Trim(_Mastercontrat.ClientFacturer.Adresse.Tel1) <> "" Then
            _blocInfosClient.Tel1 = "Tel: " + _Mastercontrat.ClientFacturer.Adresse.Tel1
        End If
        ' A second phone number is appended after " / " to whatever Tel1 already holds, including
        ' when the first number was blank.
        If Trim(_Mastercontrat.ClientFacturer.Adresse.Tel2) <> "" Then
            _blocInfosClient.Tel1 = _blocInfosClient.Tel1 + " / " + _Mastercontrat.ClientFacturer.Adresse.Tel2
        End If

        Return _blocInfosClient
    End Function

#End Region

#Region "Block information location"

    ''' <summary>
    ''' Renders once with the block at x = 20 to obtain its width and height, then right-aligns it
    ''' at page width minus 60 minus that width. For example, a width of 180 on a 595-wide page
    ''' gives x = 355. The same renderer is rendered again after m_BlocInfosLoc.Rectangle is
    ''' replaced.
    ''' </summary>
    Protected Function CreateBlocInfosLoc(ByVal _g As XGraphics, ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As RectangleF
        m_BlocInfosLoc = ConstruitBlocInfosLocation(_Mastercontrat, _options)
        Dim _rec As New Rectangle(20, CInt(InfosDernierRectangleDessiner.Y), 100, 0)
        m_BlocInfosLoc.Rectangle = _rec
        Dim _BlocRender1 As New BlocInfosLocationRendere(m_BlocInfosLoc, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, m_pdfTools, False)
        _BlocRender1.Render(_g, False)

        _rec = New Rectangle(CInt(page1.Width) - 60 - CInt(m_BlocInfosLoc.Rectangle.Width), CInt(InfosDernierRectangleDessiner.Y), CInt(m_BlocInfosLoc.Rectangle.Width), CInt(m_BlocInfosLoc.Rectangle.Height))
        m_BlocInfosLoc.Rectangle = _rec
        Return _BlocRender1.Render(_g, True)

    End Function

    Private Function ConstruitBlocInfosLocation(ByVal _Mastercontrat As MasterContratLocation, ByVal _options As OptionsPrinting) As BlocInfosLocation
        Dim _blocInfosLoc As New BlocInfosLocation
        ' These calls run before the contract's Caution, DepotGarantie, Arrhes and Acompte are
        ' read below.
        GenereCautionMasterContrat(_Mastercontrat)
        GenereDepotGarantieMasterContrat(_Mastercontrat)
        GenereAhrresMasterContrat(_Mastercontrat)
        GenereAcompteMasterContrat(_Mastercontrat)

        ' The contract number follows the same mode rules as the page 1 title. It is empty for
        ' manual mode without a number, and for any other mode.
        If _options.ModeNumerotationContrat = ModeNumerotationContratEnum.Manuelle AndAlso _options.NumContrat <> "" Then
            _blocInfosLoc.NumeroContrat = _options.NumContrat
        ElseIf _options.ModeNumerotationContrat = ModeNumerotationContratEnum.Auto Then
            _blocInfosLoc.NumeroContrat = _Mastercontrat.NumMasterContrat.ToString
        Else
            _blocInfosLoc.NumeroContrat = String.Empty
        End If
        ' Both rental dates are set to DateTime.MinValue rather than taken from the contract.
        _blocInfosLoc.DebutLoc = DateTime.MinValue
        _blocInfosLoc.FinLoc = DateTime.MinValue

        ' The currency is shown as the short symbol for the AppContext currency.
        _blocInfosLoc.Devise = DeviseEnumTools.GetLibelleCourtSymbole(_Mastercontrat.AppContext.Devise)

        ' Each amount is copied only when it is greater than 0. Zero or negative amounts leave the
        ' BlocInfosLocation default in place.
        If _Mastercontrat.Caution > 0 Then
            _blocInfosLoc.Caution = _Mastercontrat.Caution
        End If
        If _Mastercontrat.DepotGarantie > 0 Then
            _blocInfosLoc.DepotGarantie = _Mastercontrat.DepotGarantie
        End If

        If _Mastercontrat.Arrhes > 0 Then
            _blocInfosLoc.Arrhes = _Mastercontrat.Arrhes
        End If

        If _Mastercontrat.Acompte > 0 Then
            _blocInfosLoc.Acompte = _Mastercontrat.Acompte
        End If
        Return _blocInfosLoc

    End Function

#End Region

#End Region

End Class
