' Builds a rental contract as a three-page PDF with PdfSharp: pages 1 and 3 receive the same stack
' of contract blocks, and page 2 receives a general-conditions image. createDocumentAImprimer is
' the entry point: it stores per-page parameters on the contract, creates the pages and their
' XGraphics, then for each page number looks up those parameters and draws, ending with
' EnregistreEtAfficheContrat. Blocks are laid out one after another through the shared field
' InfosDernierRectangleDessiner, which each Create… method reads to position itself and whose
' value is replaced by the rectangle it returns, so call order decides placement. The pricing
' helpers write running totals back into the contract (TotalHTBlocLoc, TotalHTBlocLivr,
' ToTalHTBloComplement and the TVA totals), and the complement grid reads them, so the item and
' delivery grids must run before it on a page.
Imports galrarix.soltetia.CoreStd
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Text
Imports galrarix.soltetia.ServiceStd
Imports System.IO
''' <summary>
''' Keeps one PdfPage and one XGraphics per page so each drawing method can be handed the surface of
''' the page being filled, while page1's Width and Height serve as the page size for layout on every
''' page.
''' </summary>
Public Class ContratLocMaterielPrinting
    Inherits DocumentPrintingAbstract

    ''' <summary>
    ''' Pages 1 to 3 are taken from the PDF by createPagesDocument; page1 is also read by nearly
    ''' every block method for its size, so it must be set before any block is drawn.
    ''' </summary>
    Protected page1 As PdfPage
    Protected page2 As PdfPage
    Protected page3 As PdfPage
    ''' <summary>
    ''' The fourth page and its graphics are reached only by the page-4 step of
    ''' createDocumentAImprimer, which is skipped while m_nombrePageDocument is 3.
    ''' </summary>
    Protected page4 As PdfPage
    ''' <summary>
    ''' Each XGraphics is created from its page in createPagesDocument and is the surface the block
    ''' renderers draw onto.
    ''' </summary>
    Protected g1 As XGraphics
    Protected g2 As XGraphics
    Protected g3 As XGraphics
    Protected g4 As XGraphics

    ''' <summary>
    ''' Does no setup; pages, graphics and fonts are prepared by createPagesDocument, so
    ''' createDocumentAImprimer has to run before any block method is used.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Replaces the contract's page parameter list with three entries numbered 1 to 3, which
    ''' GetCustomParamDeLaPage later looks up by page number. Pages 1 and 3 take their titles from
    ''' the options and are always marked to be drawn; page 2 gets an empty title and is drawn only
    ''' when general conditions are to be printed. Any exception is swallowed, and since the three
    ''' entries are added only at the end, a failure before that leaves the new list empty.
    ''' </summary>
    Protected Sub CreateCustomParamForAllPages(_contrat As ContratLocation, _options As OptionsPrinting)
        Try
            _contrat.ListParamPageContrarLoc = New ParamPageContratLocList
            Dim pp As New ParamPageContratLoc
            pp.NumPage = 1
            pp.OrientationPage = PdfSharp.PageOrientation.Portrait
            ' _options is read here before the Nothing checks below; createDocumentAImprimer calls
            ' this only after confirming the options object is not Nothing.
            pp.AutorisationPro = _options.AutorisationPro
            ' An empty TitrePage1 gives an empty page title, which ConstruitBlocTitre later
            ' replaces by its default text.
            If _options IsNot Nothing AndAlso _options.TitrePage1 <> "" Then
                pp.TitrePage = _options.TitrePage1
            Else
                pp.TitrePage = String.Empty
            End If
            ' The suffix is appended even to an empty title: with TitrePage1 "Contrat" and
            ' IdEvenement 42 the title becomes "Contrat (ref:loca-42)", and with no title it
            ' becomes " (ref:loca-42)".
            If _options IsNot Nothing AndAlso _options.MettreNumContratDansTitre Then pp.TitrePage += " (ref:loca-" & _contrat.Location.IdEvenement & ")"
            pp.DessinerLaPage = True

            Dim pp2 As New ParamPageContratLoc
            pp2.NumPage = 2
            pp2.OrientationPage = PdfSharp.PageOrientation.Portrait
            pp2.AutorisationPro = _options.AutorisationPro
            pp2.TitrePage = String.Empty
            ' Page 2 is the page drawn by CreateBlocConditionGeneral, so whether it is drawn
            ' follows ImprimerConditionGenerales alone.
            If _options.ImprimerConditionGenerales Then
                pp2.DessinerLaPage = True
            Else
                pp2.DessinerLaPage = False
            End If

            Dim pp3 As New ParamPageContratLoc
            pp3.NumPage = 3
            pp3.OrientationPage = PdfSharp.PageOrientation.Portrait
            pp3.AutorisationPro = _options.AutorisationPro
            ' Page 3 repeats the rule of page 1 with TitrePage3, including the optional reference
            ' suffix below.
            If _options IsNot Nothing AndAlso _options.TitrePage3 <> "" Then
                pp3.TitrePage = _options.TitrePage3
            Else
                pp3.TitrePage = String.Empty
            End If
            If _options IsNot Nothing AndAlso _options.MettreNumContratDansTitre Then pp3.TitrePage += " (ref:loca-" & _contrat.Location.IdEvenement & ")"
            pp3.DessinerLaPage = True

            ' Entries are added together after all three are built, so a partial failure above
            ' never leaves a list with only some pages.
            _contrat.ListParamPageContrarLoc.Add(pp)
            _contrat.ListParamPageContrarLoc.Add(pp2)
            _contrat.ListParamPageContrarLoc.Add(pp3)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets the shared m_ParamPageCourante for the current m_numPageCourante, which must be
    ''' assigned first; ConstruitBlocTitre reads this field when the title block is built.
    ''' </summary>
    Private Sub GetCustomParamDeLaPage(_contrat As ContratLocation)
        Try
            ' If the lookup throws, for example because the list is Nothing, the field becomes
            ' Nothing and the caller draws the page unconditionally.
            m_ParamPageCourante = _contrat.ListParamPageContrarLoc.GetByNumPage(m_numPageCourante)
        Catch ex As Exception
            m_ParamPageCourante = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Prints the whole contract: requires a contract with an AppContext and non-null options,
    ''' otherwise a message box is shown and no PDF is built. Pages are processed in order 1, 2, 3,
    ''' 4, each gated by the page count and by the DessinerLaPage flag of its parameters; any
    ''' exception ends in a message box showing its text.
    ''' </summary>
    Public Sub createDocumentAImprimer(_doc As ContratLocation, _options As OptionsPrinting)
        Try
            If _doc IsNot Nothing Then
                If _doc.AppContext IsNot Nothing AndAlso _options IsNot Nothing Then
                    ' Contrat de location
                    m_nombrePageDocument = 3


                    ' Page parameters must exist before the per-page lookups below, and
                    ' createPagesDocument must run before any block so that page1, the graphics
                    ' objects and the fonts are set.
                    CreateCustomParamForAllPages(_doc, _options)
                    createPagesDocument(_doc, _options)
                    ' The snapshot is taken before page 1 draws anything; page 2 draws no grid, so
                    ' restoring the snapshot just before page 3 gives it the same starting totals
                    ' page 1 had.
                    Dim totalHTLocInitial = _doc.TotalHTBlocLoc
                    Dim totalHTLivrInitial = _doc.TotalHTBlocLivr
                    m_numPageCourante = 1
                    ' With m_nombrePageDocument set to 3 this test holds for pages 1 to 3; a
                    ' Nothing parameter entry still draws the page, and only an explicit
                    ' DessinerLaPage False skips it.
                    If m_numPageCourante <= m_nombrePageDocument Then
                        GetCustomParamDeLaPage(_doc)
                        If m_ParamPageCourante IsNot Nothing Then
                            If m_ParamPageCourante.DessinerLaPage Then
                                CreateBlocDeLaPage(g1, _doc, _options)
                            End If
                        Else
                            CreateBlocDeLaPage(g1, _doc, _options)
                        End If
                    End If

                    ' Page 2 receives only the general-conditions image on g2, not the contract
                    ' blocks.
                    m_numPageCourante = 2
                    If m_numPageCourante <= m_nombrePageDocument Then
                        GetCustomParamDeLaPage(_doc)
                        If m_ParamPageCourante IsNot Nothing Then
                            If m_ParamPageCourante.DessinerLaPage Then
                                CreateBlocConditionGeneral(g2, _doc, _options)
                            End If
                        Else
                            CreateBlocConditionGeneral(g2, _doc, _options)
                        End If
                    End If

                    ' The page number is set before drawing because CreateBlocDeLaPage uses it to
                    ' decide whether a title is printed, here from TitrePage3.
                    m_numPageCourante = 3
                    _doc.TotalHTBlocLoc = totalHTLocInitial
                    _doc.TotalHTBlocLivr = totalHTLivrInitial
                    If m_numPageCourante <= m_nombrePageDocument Then
                        GetCustomParamDeLaPage(_doc)
                        If m_ParamPageCourante IsNot Nothing Then
                            If m_ParamPageCourante.DessinerLaPage Then
                                CreateBlocDeLaPage(g3, _doc, _options)
                            End If
                        Else
                            CreateBlocDeLaPage(g3, _doc, _options)
                        End If
                    End If

                    ' Skipped while the page count is 3.
                    m_numPageCourante = 4
                    If m_numPageCourante <= m_nombrePageDocument Then
                        GetCustomParamDeLaPage(_doc)
                        If m_ParamPageCourante IsNot Nothing Then
                            If m_ParamPageCourante.DessinerLaPage Then
                                CreateBlocDeLaPage(g4, _doc, _options)
                            End If
                        Else
                            CreateBlocDeLaPage(g4, _doc, _options)
                        End If
                    End If
                    ' Reached only when both AppContext and options are present and no exception
                    ' occurred while drawing.
                    EnregistreEtAfficheContrat()
                Else
                    ' A contract without AppContext stops here because the logo, currency and
                    ' general-conditions code read settings from it.
                    MessageBox.Show("Erreur impression contrat location (Code: AppContext manquant)")
                End If
            Else
                MessageBox.Show("Erreur impression contrat location (Code: informations du contrat manquantes)")
            End If
        Catch ex As Exception
            ' Any exception from building or drawing lands here as a message, and
            ' EnregistreEtAfficheContrat is then not called.
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a PDF named "Contrat_Location_" followed by the contract number, with three pages,
    ''' binds g1 to g3 to pages 1 to 3, and creates the four fonts handed to every renderer.
    ''' </summary>
    Protected Sub createPagesDocument(_contrat As ContratLocation, _options As OptionsPrinting)

        If _options.ImprimerRectoVerso Then
            ' Both branches of the recto-verso option pass the same name and page count.
            m_DocumentPdf = m_pdfTools.CreateNewPdfDocument("Contrat_Location_" & _contrat.NumContrat, 3)
        Else
            m_DocumentPdf = m_pdfTools.CreateNewPdfDocument("Contrat_Location_" & _contrat.NumContrat, 3)
        End If
        ' Indices 0 to 2 rely on the document holding at least three pages, the count passed as
        ' the second argument.
        page1 = m_DocumentPdf.Pages(0)
        g1 = XGraphics.FromPdfPage(page1)

        page2 = m_DocumentPdf.Pages(1)
        g2 = XGraphics.FromPdfPage(page2)

        page3 = m_DocumentPdf.Pages(2)
        g3 = XGraphics.FromPdfPage(page3)

        ' Fonts are System.Drawing fonts in world units (8 regular, 10 bold and the underlined
        ' variants); each call replaces the previous ones.
        m_Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular, GraphicsUnit.World)
        m_FontBold = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold, GraphicsUnit.World)
        m_FontBoldUnderline = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, GraphicsUnit.World)
        m_FontBoldItalicUnderline = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline, GraphicsUnit.World)
    End Sub

    ''' <summary>
    ''' Draws one contract page top to bottom. Each Create… call returns the rectangle it drew,
    ''' stored in InfosDernierRectangleDessiner, and the next block positions itself below or beside
    ''' it, so reordering these calls changes the layout. Overridable so a derived printer can
    ''' change the block sequence.
    ''' </summary>
    Protected Overridable Sub CreateBlocDeLaPage(_g As XGraphics, _contrat As ContratLocation, _options As OptionsPrinting)
        ' Tracks the height of the first header block drawn, so later header blocks in the same
        ' row are stretched to at least that height.
        Dim hauteurEnete As Single = 0
        If _options.ImprimerLogo Then
            ' The logo occupies a fixed 150 x 50 rectangle at the top left, and its height seeds
            ' the header height.
            InfosDernierRectangleDessiner = CreateBloclogo(_g, _contrat, _options)
            hauteurEnete = InfosDernierRectangleDessiner.Height
        End If
        If _options.ImprimerBlocInfoSociete Then
            InfosDernierRectangleDessiner = CreateBlocInfosSociete(_g, _contrat)
            If hauteurEnete = 0 Then
                hauteurEnete = InfosDernierRectangleDessiner.Height
            Else
                ' Stretches the recorded rectangle to the earlier header height so blocks placed
                ' below start under the taller one; with a 50-high logo and a 40-high company
                ' block, 50 is kept.
                If InfosDernierRectangleDessiner.Height < hauteurEnete Then InfosDernierRectangleDessiner.Height = hauteurEnete
            End If
        End If
        If _options.ImprimerBlocDateEdition Then
            ' The date block reads InfosDernierRectangleDessiner.Y, so it sits on the same row as
            ' the logo or company block drawn just before.
            InfosDernierRectangleDessiner = CreateBlocDateCreation(_g, _contrat)
            If hauteurEnete = 0 Then
                hauteurEnete = InfosDernierRectangleDessiner.Height
            Else
                ' Same stretch as above; hauteurEnete itself is not raised, so it keeps the height
                ' of the first header block drawn.
                If InfosDernierRectangleDessiner.Height < hauteurEnete Then InfosDernierRectangleDessiner.Height = hauteurEnete
            End If
        End If
        ' Enforces the minimum header height from the options; with HauteurEntete 80 and header
        ' blocks 50 high, the next block starts 80 below the header top plus its own gap. When no
        ' header block is enabled, the field still holds the last rectangle of the previously
        ' drawn page and this adjustment applies to it.
        If InfosDernierRectangleDessiner.Height < _options.HauteurEntete Then InfosDernierRectangleDessiner.Height = _options.HauteurEntete

        ' The title appears only when the options title for the current page number is non-empty;
        ' its text then comes from m_ParamPageCourante, so it may carry the reference suffix.
        If (m_numPageCourante = 1 AndAlso _options.TitrePage1 <> "") OrElse (m_numPageCourante = 2 AndAlso _options.TitrePage2 <> "") OrElse (m_numPageCourante = 3 AndAlso _options.TitrePage3 <> "") Then
            InfosDernierRectangleDessiner = CreateBlocTitre(_g, _contrat)
        End If
        ' The client block goes below the title or header, and the rental information block then
        ' reuses the client block's Y to sit on the same row at the right.
        InfosDernierRectangleDessiner = CreateBlocInfosClient(_g, _contrat)
        InfosDernierRectangleDessiner = CreateBlocInfosLoc(_g, _contrat)
        ' The rented-items grid resets TotalHTBlocLoc, and the delivery grid resets
        ' TotalHTBlocLivr. The complement grid then subtracts the discount from
        ' TotalHTBlocLoc. Because page 3 runs this same sequence again, createDocumentAImprimer
        ' restores the totals held before page 1, so a disabled grid leaves its total at the
        ' value the contract held before printing.
        If _options.ImprimerBlocElementLouer Then InfosDernierRectangleDessiner = CreateBlocGrilleItemsLoues(_g, _contrat, _options)
        ' Accessories are placed directly under the item grid with no gap.
        If _options.ImprimerBlocAccessoire Then InfosDernierRectangleDessiner = CreateBlocAccessoireLouer(_g, _contrat)
        If _options.ImprimerBlocLivraison Then InfosDernierRectangleDessiner = CreateBlocGrilleLivraison(_g, _contrat)
        ' The complement grid must come after the item and delivery grids because it reads the
        ' totals they wrote into the contract.
        If _options.ImprimerBlocComplement Then InfosDernierRectangleDessiner = CreateBlocGrilleComplement(_g, _contrat)
        ' The observation block includes its own signature captions, so when it is printed the two
        ' separate signature blocks are not drawn.
        If _options.ImprimerBlocObservation Then
            InfosDernierRectangleDessiner = CreateBlocObservation(_g, _contrat, _options)
        Else
            If _options.ImprimerBlocSignatureClient Then InfosDernierRectangleDessiner = CreateBlocSignatureClient(_g, _contrat)
            If _options.ImprimerBlocSignatureSociete Then InfosDernierRectangleDessiner = CreateBlocSignatureSociete(_g, _contrat)
        End If
        ' The watermark rotates and translates _g and leaves those transforms in place, so it is
        ' drawn last on the page.
        If Not _options.AutorisationPro Then
            CreateTexteRestrictionPro(_g)
        End If
    End Sub

#Region "Impression Bloc Logo"
    ''' <summary>
    ''' Places the logo in a fixed rectangle at (20, 20), 150 wide and 50 high, and returns the
    ''' rectangle the renderer reports after drawing.
    ''' </summary>
    Protected Function CreateBloclogo(_g As XGraphics, _contrat As ContratLocation, _options As OptionsPrinting) As RectangleF
        m_BlocLogo = ConstruitBlocLogo(_contrat, _options)
        Dim r = New Rectangle(20, 20, 150, 50)
        m_BlocLogo.Rectangle = r
        Dim renderer = New BlocLogoRenderer(m_BlocLogo)
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Picks the logo by priority: with ForcerMajLogoEtCG set, the options file or a blank 10 x 10
    ''' bitmap; otherwise the AppContext image bytes, then the AppContext file path. The embedded
    ''' "Loca_256" resource is used when no image was found, which in practice happens only in the
    ''' non-forced branch, because every forced path assigns a bitmap. Errors are shown in a message
    ''' box and the block is still returned with whatever logo was set.
    ''' </summary>
    Private Function ConstruitBlocLogo(_contrat As ContratLocation, _options As OptionsPrinting) As BlocLogo
        Dim bloc As New BlocLogo
        bloc.LogoAlignment = ContentAlignment.MiddleCenter
        bloc.Logo = Nothing
        Try
            If _options.ForcerMajLogoEtCG Then
                If _options.CheminLogo IsNot Nothing AndAlso _options.CheminLogo <> "" Then
                    If File.Exists(_options.CheminLogo) Then
                        ' Copying into a new Bitmap lets the Using block dispose the loaded image
                        ' and release its hold on the file.
                        Using img = Bitmap.FromFile(_options.CheminLogo)
                            bloc.Logo = New Bitmap(img)
                        End Using
                    Else
                        ' A forced path that does not exist yields a blank 10 x 10 bitmap instead
                        ' of the default logo.
                        bloc.Logo = New Bitmap(10, 10)
                    End If
                Else
                    bloc.Logo = New Bitmap(10, 10)
                End If
            Else


                If _contrat.AppContext.ImageLogoByte IsNot Nothing AndAlso _contrat.AppContext.ImageLogoByte.Length > 0 Then
                    ' GDI+ needs the stream open while the image is read, so the copy is made
                    ' inside the Using before both are disposed.
                    Using ms = New MemoryStream(_contrat.AppContext.ImageLogoByte), img = Bitmap.FromStream(ms)
                        bloc.Logo = New Bitmap(img)
                    End Using
                Else
                    If _contrat.AppContext.CheminLogo IsNot Nothing AndAlso _contrat.AppContext.CheminLogo <> "" Then
                        If File.Exists(_contrat.AppContext.CheminLogo) Then
                            Using img = Bitmap.FromFile(_contrat.AppContext.CheminLogo)
                                bloc.Logo = New Bitmap(img)
                            End Using
                        End If
                    End If
                End If
            End If

            If bloc.Logo Is Nothing Then
                Dim assembly = Me.GetType().Assembly
                ' Looks up the printing assembly's own resources; the resource set is requested
                ' for the current UI culture, with creation and parent-culture fallback allowed.
                Dim resman As System.Resources.ResourceManager = New System.Resources.ResourceManager("galrarix.soltetia.Printing.Resources", assembly)
                Dim resourceSet As System.Resources.ResourceSet = resman.GetResourceSet(System.Globalization.CultureInfo.CurrentUICulture, True, True)

                If resourceSet.GetObject("Loca_256") IsNot Nothing Then
                    bloc.Logo = New Bitmap(TryCast(resourceSet.GetObject("Loca_256"), System.Drawing.Image))
                End If
            End If
        Catch ex As Exception
            ' The failure is reported but not rethrown, so the page continues with a possibly
            ' empty logo.
            MessageBox.Show("Echec création logo contrat location : " & ex.Message.ToString)
        End Try


        Return bloc
    End Function

#End Region

#Region "Impression Bloc Info Societe"
    ''' <summary>
    ''' Renders the company block twice: a first pass without drawing measures its width, then the
    ''' block is centred horizontally and drawn. The x position is (page width minus the measured
    ''' width converted to points) halved, minus 10; on a page 600 wide with a converted width of
    ''' 200, x = 190.
    ''' </summary>
    Protected Function CreateBlocInfosSociete(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocInfosSociete = ConstruitBlocInfosSociete(_contrat)
        Dim r = New Rectangle(20, 20, 250, 0)
        m_BlocInfosSociete.Rectangle = r
        Dim renderer = New BlocCoordonneeRenderer(m_BlocInfosSociete, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, BlocCoordonneeTypeEnum.Societe, m_pdfTools, False)
        Dim Retour = renderer.Render(_g, False)

        Dim x As Integer = CInt((page1.Width - m_pdfTools.ConvertiPixelToPoint(Retour.Width)) / 2) - 10
        m_BlocInfosSociete.Rectangle = New Rectangle(x, 20, 250, 0)
        renderer = New BlocCoordonneeRenderer(m_BlocInfosSociete, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, BlocCoordonneeTypeEnum.Societe, m_pdfTools, False)
        ' The second pass draws only when a company with an id above 0 is set; otherwise it again
        ' just measures.
        If _contrat.Societe IsNot Nothing AndAlso _contrat.Societe.idClient > 0 Then
            Return renderer.Render(_g, True)
        Else
            Return renderer.Render(_g, False)
        End If

    End Function

    ''' <summary>
    ''' Copies the company name and address into the block; SIRET and phone get their labels only
    ''' when present, so empty values leave those fields untouched.
    ''' </summary>
    Private Function ConstruitBlocInfosSociete(_contrat As ContratLocation) As BlocCoordonnee
        Dim bloc As New BlocCoordonnee
        bloc.Libelle = _contrat.Societe.Libelle
        bloc.Adresse = _contrat.Societe.Adresse.AdresseLigne1
        bloc.CodePostal = _contrat.Societe.Adresse.CodePostal
        bloc.Ville = _contrat.Societe.Adresse.Ville
        If _contrat.Societe.SIRET <> "" Then bloc.Siret = "Siret: " & _contrat.Societe.SIRET
        If Trim(_contrat.Societe.Adresse.Tel1) <> "" Then bloc.Tel1 = "Tel: " & _contrat.Societe.Adresse.Tel1
        ' Uses += so the fax text starts with the " - Fax : " separator after whatever the block's
        ' Fax already held.
        If Trim(_contrat.Societe.Adresse.Fax) <> "" Then bloc.Fax += " - Fax : " & _contrat.Societe.Adresse.Fax
        Return bloc
    End Function
#End Region

#Region "Impression Bloc Date Creation"
    ''' <summary>
    ''' The date block is 100 wide and right-aligned with a 20 margin (x = page width - 120), on the
    ''' same Y as the block drawn before it.
    ''' </summary>
    Protected Function CreateBlocDateCreation(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocDateCreation = ConstruitBlocDateCreation(_contrat)
        Dim r = New Rectangle(page1.Width - 20 - 100, InfosDernierRectangleDessiner.Y, 100, 0)
        m_BlocDateCreation.Rectangle = r
        ' The renderer receives its own DateTime.Now, read separately from the one stored in the
        ' block.
        Dim renderer = New BlocDateCreationRenderer(m_BlocDateCreation, m_Font, DateTime.Now, m_pdfTools)
        Return renderer.Render(_g, True)
    End Function

    Private Function ConstruitBlocDateCreation(_contrat As ContratLocation) As BlocDateCreation
        Dim bloc As New BlocDateCreation
        bloc.DateCreation = DateTime.Now

        Return bloc
    End Function

#End Region

#Region "Impression Bloc Titre"
    ''' <summary>
    ''' The title spans the page width minus 20 on each side, 5 below the last block; since
    ''' ConstruitBlocTitre always sets a non-empty title, the drawing branch is the one taken.
    ''' </summary>
    Protected Function CreateBlocTitre(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocTitre = ConstruitBlocTitre(_contrat)
        Dim r = New Rectangle(20, InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 5, page1.Width - 40, 0)
        m_BlocTitre.Rectangle = r
        Dim renderer = New BlocTitreRenderer(m_BlocTitre, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, m_pdfTools)
        If m_BlocTitre.Titre <> "" Then
            Return renderer.Render(_g, True)
        Else
            Return renderer.Render(_g, False)
        End If


    End Function

    ''' <summary>
    ''' Uses the current page parameters: font size only when a positive size is given, otherwise
    ''' left at the block's own default, and the page title or "Contrat Location " when it is empty.
    ''' With no parameters at all, size 14 and the default title are used.
    ''' </summary>
    Private Function ConstruitBlocTitre(_contrat As ContratLocation) As BlocTitre
        Dim bloc As New BlocTitre
        If m_ParamPageCourante IsNot Nothing Then
            If m_ParamPageCourante.TaillePoliceTitre.HasValue AndAlso m_ParamPageCourante.TaillePoliceTitre.Value > 0 Then
                bloc.TaillePolice = m_ParamPageCourante.TaillePoliceTitre.Value
            End If
            If m_ParamPageCourante.TitrePage <> "" Then
                bloc.Titre = m_ParamPageCourante.TitrePage
            Else
                bloc.Titre = "Contrat Location "
            End If
        Else
            bloc.TaillePolice = 14
            bloc.Titre = "Contrat Location "
        End If
        bloc.NumContratFacture = _contrat.Location.IdEvenement
        Return bloc
    End Function

#End Region

#Region "Impression Bloc Info Client"
    ''' <summary>
    ''' The client block is indented to x = 30 and placed 5 below the previous block; it is drawn
    ''' only when the billed client has an id above 0, otherwise it is just measured.
    ''' </summary>
    Protected Function CreateBlocInfosClient(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocInfosClient = ConstruitBlocInfosClient(_contrat)
        Dim r = New Rectangle(30, InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 5, 250, 0)
        m_BlocInfosClient.Rectangle = r
        Dim renderer = New BlocCoordonneeRenderer(m_BlocInfosClient, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, BlocCoordonneeTypeEnum.Client, m_pdfTools, False)
        If _contrat.ClientFacturer IsNot Nothing AndAlso _contrat.ClientFacturer.idClient > 0 Then
            Return renderer.Render(_g, True)
        Else
            Return renderer.Render(_g, False)
        End If

    End Function

    ''' <summary>
    ''' Copies the billed client's name and address; both phones end up in Tel1, e.g. "Tel: 0102"
    ''' and "0304" give "Tel: 0102 / 0304".
    ''' </summary>
    Private Function ConstruitBlocInfosClient(_contrat As ContratLocation) As BlocCoordonnee
        Dim bloc As New BlocCoordonnee
        bloc.TitreInterne = "Client "
        bloc.Libelle = _contrat.ClientFacturer.Libelle
        bloc.Adresse = _contrat.ClientFacturer.Adresse.AdresseLigne1
        bloc.CodePostal = _contrat.ClientFacturer.Adresse.CodePostal
        bloc.Ville = _contrat.ClientFacturer.Adresse.Ville
        If Trim(_contrat.ClientFacturer.Adresse.Tel1) <> "" Then bloc.Tel1 = "Tel: " & _contrat.ClientFacturer.Adresse.Tel1
        ' When only Tel2 is set, Tel1 becomes its previous value followed by " / " and Tel2.
        If Trim(_contrat.ClientFacturer.Adresse.Tel2) <> "" Then bloc.Tel1 += " / " & _contrat.ClientFacturer.Adresse.Tel2
        Return bloc
    End Function
#End Region

#Region "Impression Bloc Info Loc"

    ''' <summary>
    ''' Renders once without drawing so the block's rectangle takes its measured size, then moves it
    ''' to the right edge (x = page width - 60 - width) on the same Y as the client block and draws.
    ''' With page width 600 and measured width 180, x = 360.
    ''' </summary>
    Protected Function CreateBlocInfosLoc(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocInfosLoc = ConstruitBlocInfosLocation(_contrat)
        Dim r = New Rectangle(20, InfosDernierRectangleDessiner.Y, 100, 0)
        m_BlocInfosLoc.Rectangle = r
        Dim renderer = New BlocInfosLocationRendere(m_BlocInfosLoc, m_Font, m_FontBold, m_FontBoldUnderline, m_FontBoldItalicUnderline, m_pdfTools, False)
        renderer.Render(_g, False)
        ' Reads the width back from m_BlocInfosLoc.Rectangle after the measuring pass; that is how
        ' the measured size reaches this method.
        r = New Rectangle(page1.Width - 60 - CInt(m_BlocInfosLoc.Rectangle.Width), InfosDernierRectangleDessiner.Y, m_BlocInfosLoc.Rectangle.Width, m_BlocInfosLoc.Rectangle.Height)
        m_BlocInfosLoc.Rectangle = r
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Fills contract number, rental dates and the short currency symbol; the deposit is set only
    ''' when a deposit exists with an amount above 0.
    ''' </summary>
    Private Function ConstruitBlocInfosLocation(_contrat As ContratLocation) As BlocInfosLocation
        Dim bloc As New BlocInfosLocation
        bloc.NumeroContrat = _contrat.Location.IdEvenement.ToString
        bloc.DebutLoc = _contrat.Location.DateDebut
        bloc.FinLoc = _contrat.Location.DateFin
        bloc.Devise = DeviseEnumTools.GetLibelleCourtSymbole(_contrat.AppContext.Devise)
        If _contrat.Caution IsNot Nothing AndAlso _contrat.Caution.Montant > 0 Then
            bloc.Caution = _contrat.Caution.Montant
        End If
        Return bloc
    End Function
#End Region

#Region "Impression Bloc Grille Elements Louer"
    ''' <summary>
    ''' The item grid starts 10 below the last block, spans the page width minus 40, and gets as
    ''' available height the page height minus the last block's bottom minus 20; with page height
    ''' 800 and a bottom at 300, that is 480.
    ''' </summary>
    Private Function CreateBlocGrilleItemsLoues(_g As XGraphics, _contrat As ContratLocation, _options As OptionsPrinting) As RectangleF
        m_BlocGrilleItemLouer = constuitBlocGrilleItemLouer(_contrat, _options)
        Dim r = New Rectangle(20, InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 10, page1.Width - 40, 0)
        m_BlocGrilleItemLouer.Rectangle = r
        Dim renderer = New BlocGrilleItemLouerRenderer(m_BlocGrilleItemLouer, m_Font, m_FontBold, m_Font, page1.Height - CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), False, m_pdfTools, m_hauteurLigneMiniBlocGrille, True, False)
        Return renderer.Render(_g, True)

    End Function

    ''' <summary>
    ''' Order matters: the first step sets default widths and titles, the second hides columns and
    ''' gives the leftover width to a flexible column, the third fills rows and may retitle column
    ''' 10.
    ''' </summary>
    Private Function constuitBlocGrilleItemLouer(_contrat As ContratLocation, _options As OptionsPrinting) As BlocGrilleItemLouer
        Dim bloc As New BlocGrilleItemLouer
        ConfigureParamBlocItemLouerWithOptions(bloc, _options)
        DefinitStructureTableauItemLocVierge(bloc, _contrat, _options)
        ConstruitLignesBlocItemLouer(_contrat, bloc, _options)
        Return bloc
    End Function

    ''' <summary>
    ''' Sets default widths and titles; columns 2, 8 and 9 get a width only when the options give
    ''' them a title, so an empty title hides them.
    ''' </summary>
    Private Sub ConfigureParamBlocItemLouerWithOptions(ByVal b As BlocGrilleItemLouer, _options As OptionsPrinting)
        b.TailleCol1 = 150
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
        b.TailleCol7 = 100
        If _options.ElementLouerTitreCol7 <> "" Then
            b.TitreCol7 = _options.ElementLouerTitreCol7
        Else
            b.TitreCol7 = "Observations"
        End If
        If _options.ElementLouerTitreCol8 <> "" Then
            b.TailleCol8 = 35
            b.TitreCol8 = _options.ElementLouerTitreCol8
        Else
            b.TailleCol8 = 0
            b.TitreCol8 = ""
        End If
        If _options.ElementLouerTitreCol9 <> "" Then
            b.TailleCol9 = 35
            b.TitreCol9 = _options.ElementLouerTitreCol9
        Else
            b.TailleCol9 = 0
            b.TitreCol9 = ""
        End If
        b.TailleCol10 = 30
        If _options.ElementLouerTitreCol10 <> "" Then
            b.TitreCol10 = _options.ElementLouerTitreCol10
        Else
            b.TitreCol10 = "Qty"
        End If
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
    ''' <summary>
    ''' Finishes the item grid layout: columns switched off in the options get width 0, option
    ''' titles are applied again, and column 10 falls back to a quantity label that depends on the
    ''' pricing mode. Column 7 is handled last: if shown, it takes all remaining width; if hidden,
    ''' column 1 takes it instead.
    ''' </summary>
    Private Sub DefinitStructureTableauItemLocVierge(ByVal b As BlocGrilleItemLouer, _contrat As ContratLocation, _options As OptionsPrinting)
        b.HauteurEnteteTableau = 30
        b.HauteurPiedTableau = 0
        b.HauteurTitreBloc = 15
        b.HauteurTotalTableau = 0
        b.LargeurTableau = page1.Width - 40
        If Not _options.AfficherElementLouerCol1 Then
            b.TailleCol1 = 0
        End If
        If Not _options.AfficherElementLouerCol2 Then
            b.TailleCol2 = 0
        End If
        If Not _options.AfficherElementLouerCol3 Then
            b.TailleCol3 = 0
        End If
        If Not _options.AfficherElementLouerCol4 Then
            b.TailleCol4 = 0
        End If
        If Not _options.AfficherElementLouerCol5 Then
            b.TailleCol5 = 0
        End If
        If Not _options.AfficherElementLouerCol6 Then
            b.TailleCol6 = 0
        End If
        If Not _options.AfficherElementLouerCol8 Then
            b.TailleCol8 = 0
        End If
        If Not _options.AfficherElementLouerCol9 Then
            b.TailleCol9 = 0
        End If
        If Not _options.AfficherElementLouerCol10 Then
            b.TailleCol10 = 0
        End If
        If Not _options.AfficherElementLouerCol11 Then
            b.TailleCol11 = 0
        End If
        If Not _options.AfficherElementLouerCol12 Then
            b.TailleCol12 = 0
        End If
        b.TailleCaseTotal = 90
        ' "Qty (jours)" is the default because day-based pricing is the general case; a
        ' fixed-total tariff switches the label to "Qty (Forfait)".
        Dim LibelleQty = "Qty (jours)"
        If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TypeTotal = EnumTypeTotalTarification.TotalFixe Then
            LibelleQty = "Qty (Forfait)"
        End If
        If _options.ElementLouerSurTitreCol3et4 <> "" Then
            b.SurTitreCol3et4 = _options.ElementLouerSurTitreCol3et4
        End If
        If _options.ElementLouerSurTitreCol5et6 <> "" Then
            b.SurTitreCol5et6 = _options.ElementLouerSurTitreCol5et6
        End If
        If _options.ElementLouerTitreCol1 <> "" Then
            b.TitreCol1 = _options.ElementLouerTitreCol1
        End If
        If _options.ElementLouerTitreCol2 <> "" Then
            b.TitreCol2 = _options.ElementLouerTitreCol2
        End If
        If _options.ElementLouerTitreCol3 <> "" Then
            b.TitreCol3 = _options.ElementLouerTitreCol3
        End If
        If _options.ElementLouerTitreCol4 <> "" Then
            b.TitreCol4 = _options.ElementLouerTitreCol4
        End If
        If _options.ElementLouerTitreCol5 <> "" Then
            b.TitreCol5 = _options.ElementLouerTitreCol5
        End If
        If _options.ElementLouerTitreCol6 <> "" Then
            b.TitreCol6 = _options.ElementLouerTitreCol6
        End If
        If _options.ElementLouerTitreCol7 <> "" Then
            b.TitreCol7 = _options.ElementLouerTitreCol7
        End If
        If _options.ElementLouerTitreCol8 <> "" Then
            b.TitreCol8 = _options.ElementLouerTitreCol8
        End If
        If _options.ElementLouerTitreCol9 <> "" Then
            b.TitreCol9 = _options.ElementLouerTitreCol9
        End If
        If _options.ElementLouerTitreCol10 <> "" Then
            b.TitreCol10 = _options.ElementLouerTitreCol10
        Else
            ' Overrides the "Qty" default from ConfigureParamBlocItemLouerWithOptions whenever the
            ' options leave column 10 untitled.
            b.TitreCol10 = LibelleQty
        End If
        If _options.ElementLouerTitreCol11 <> "" Then
            b.TitreCol11 = _options.ElementLouerTitreCol11
        End If
        If _options.ElementLouerTitreCol12 <> "" Then
            b.TitreCol12 = _options.ElementLouerTitreCol12
        End If
        If _options.TitreBlocElementLouer <> "" Then
            b.TitreBloc = _options.TitreBlocElementLouer
        Else
            b.TitreBloc = "Eléments loués"

        End If
        b.TitreLigneTotal = ""
        ' Starts the grid total at 0; the row builders add to it and copy it into the contract.
        b.TotalGeneral = 0
        ' With width 560 and defaults (col1 150, cols 3 to 6 35 each, col10 30, col11 and col12
        ' 40, cols 2, 8 and 9 at 0), column 7 gets 560 - 400 = 160; if column 7 is hidden, column
        ' 1 becomes 560 - 250 = 310.
        If Not _options.AfficherElementLouerCol7 Then
            b.TailleCol7 = 0
            b.TailleCol1 = b.LargeurTableau - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12
        Else
            b.TailleCol7 = b.LargeurTableau - b.TailleCol1 - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12

        End If
    End Sub

    ''' <summary>
    ''' Rows are built only for a contract whose rental event has an id above 0 and which has at
    ''' least one rented item; otherwise no rows are added and TotalHTBlocLoc keeps its current
    ''' value.
    ''' </summary>
    Private Sub ConstruitLignesBlocItemLouer(_contrat As ContratLocation, b As BlocGrilleItemLouer, _options As OptionsPrinting)
        If _contrat IsNot Nothing Then
            If _contrat.Location IsNot Nothing AndAlso _contrat.Location.IdEvenement > 0 Then
                If _contrat.ListItemLouer IsNot Nothing AndAlso _contrat.ListItemLouer.Count > 0 Then
                    CreateLignesBlocItemLouer(_contrat, b, _options)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the rows by pricing mode: a fixed total lists item names and then one flat subtotal
    ''' line, a daily fixed total lists names and one line charging the average days, and a formula
    ''' prices each item separately. Without a tariff only names are listed and the total is 0; in
    ''' every path the grid total ends up copied into TotalHTBlocLoc.
    ''' </summary>
    Private Sub CreateLignesBlocItemLouer(_contrat As ContratLocation, b As BlocGrilleItemLouer, _options As OptionsPrinting)
        Dim lstLg As New List(Of LigneGrille)
        Dim lg As LigneGrille = Nothing


        If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.IdTarification > 0 Then
            ' qtyTotal is passed ByRef to the per-item builders, which add each item's quantity to
            ' it for the subtotal line.
            Dim qtyTotal As Decimal = 0
            Select Case _contrat.TarificationLoc.TypeTotal
                Case EnumTypeTotalTarification.TotalFixe
                    qtyTotal = 0
                    For Each it As Item In _contrat.ListItemLouer
                        ' In fixed-total mode each item adds 1 to qtyTotal, so with three items
                        ' qtyTotal ends at 3.
                        lg = CreateFactLigneLocWithTotalFixe(_contrat, it, _contrat.ListItemLouer.Count, _options, qtyTotal)
                        lstLg.Add(lg)
                    Next
                    ' The subtotal line carries the full price; its TotalLigne text, formatted
                    ' with two decimals, is read back with CDec under the same current culture.
                    lg = CreateLigneSousTotalForfaitFixe(_contrat, qtyTotal, _contrat.ListItemLouer.Count, _options)
                    lstLg.Add(lg)
                    b.TotalGeneral += CDec(lg.TotalLigne)
                    _contrat.TotalHTBlocLoc = b.TotalGeneral
                    b.LigneGrilleList = lstLg
                ' TarificationTypeTotalEnumTools.ForfaitJournalier
                Case EnumTypeTotalTarification.TotalFixeJournalier

                    ' qtyTotal starts at 0 from its declaration, and each item adds its own number
                    ' of days.
                    For Each it As Item In _contrat.ListItemLouer
                        lg = CreateFactLigneLocWithTotalFixeJournalier(_contrat, it, _contrat.ListItemLouer.Count, _options, qtyTotal)
                        lstLg.Add(lg)
                    Next
                    ' Two items rented 3 and 5 days at a daily rate of 40 give an average of 4
                    ' days and a subtotal of 160.
                    lg = CreateLigneSousTotalForfaitJournalier(_contrat, qtyTotal, _contrat.ListItemLouer.Count, _options)
                    lstLg.Add(lg)
                    b.TotalGeneral += CDec(lg.TotalLigne)
                    _contrat.TotalHTBlocLoc = b.TotalGeneral
                    b.LigneGrilleList = lstLg

                ' TarificationTypeTotalEnumTools.Formule
                Case EnumTypeTotalTarification.TotalCalculerParFormule
                    ' The formula path adds each line's amount to b.TotalGeneral itself, then
                    ' suffixes the column 10 title with the time unit.
                    CreateFactLigneLocWithTotalFormule(_contrat, b, _options)
                    b.TitreCol10 = AddLibelleUniteTemps(_contrat, b.TitreCol10)
            End Select

            ' Runs for every pricing mode; it is the only write of the total in formula mode, and
            ' an unmatched TypeTotal leaves no rows and writes the 0 set when the grid was
            ' defined.
            _contrat.TotalHTBlocLoc = b.TotalGeneral
        Else
            ' Without a valid tariff each item appears by name only and the rental total is 0.
            For Each it As Item In _contrat.ListItemLouer
                lg = New LigneGrille
                lg.ValeurCol1 = it.Libelle
                lstLg.Add(lg)
            Next
            b.LigneGrilleList = lstLg
            b.TotalGeneral = 0
            _contrat.TotalHTBlocLoc = b.TotalGeneral
        End If
    End Sub

    ''' <summary>
    ''' Chooses the price source by TypeTarifBase: one base price for every item, or the price
    ''' stored in each item's record. Any other base type adds no rows and leaves the total
    ''' unchanged.
    ''' </summary>
    Private Sub CreateFactLigneLocWithTotalFormule(_contrat As ContratLocation, b As BlocGrilleItemLouer, _options As OptionsPrinting)
        Dim lstLg As New List(Of LigneGrille)
        Dim lg As LigneGrille = Nothing
        Select Case _contrat.TarificationLoc.TypeTarifBase
            Case EnumTypeTarifBase.TarifUniqueFixeParItem
                For Each it As Item In _contrat.ListItemLouer
                    lg = CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(_contrat, it, _contrat.ListItemLouer.Count, _options)
                    lstLg.Add(lg)
                    b.TotalGeneral += CDec(lg.TotalLigne)
                Next
                b.LigneGrilleList = lstLg

            Case EnumTypeTarifBase.TarifRenseignerDansFicheItem
                For Each it As Item In _contrat.ListItemLouer
                    lg = CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(_contrat, it, _contrat.ListItemLouer.Count, _options)
                    lstLg.Add(lg)
                    b.TotalGeneral += CDec(lg.TotalLigne)
                Next
                b.LigneGrilleList = lstLg
        End Select
    End Sub

    ''' <summary>
    ''' Quantity comes from the tariff frequency and price from TarifBaseHT; with a price of 30 and
    ''' a quantity of 2.5, columns 10, 11 and 12 show "2.50", "30.00" and "75.00".
    ''' </summary>
    Protected Function CreateFactLigneLocWithTotalFormuleAndTarifBaseFixe(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
        Dim tarifBase As Decimal = _contrat.TarificationLoc.TarifBaseHT
        Dim QtyTarifBase As Decimal = 0
        QtyTarifBase = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it)

        Dim lg As New LigneGrille
        lg.ValeurCol1 = _it.Libelle
        lg.ValeurCol10 = String.Format("{0:0.00}", QtyTarifBase)
        lg.ValeurCol11 = String.Format("{0:0.00}", tarifBase)
        lg.ValeurCol12 = String.Format("{0:0.00}", tarifBase * QtyTarifBase)
        lg.TotalLigne = String.Format("{0:0.00}", tarifBase * QtyTarifBase)
        Return lg
    End Function

    ''' <summary>
    ''' Same layout as the single-base-price line, but the unit price is read from the item's own
    ''' record for the tariff's frequency and A/B/C level, and is 0 when no record is found.
    ''' </summary>
    Protected Overridable Function CreateFactLigneLocWithTotalFormuleAndTarifBaseFicheItem(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
        Dim qtyTarifBase As Decimal = GetQtyTarifBaseSelonFrequence(_contrat, _options, _it)
        Dim tarifBase As Decimal = GetTarifBaseInFicheItem(_it, _contrat)
        Dim lg As New LigneGrille
        lg.ValeurCol1 = _it.Libelle
        lg.ValeurCol10 = String.Format("{0:0.00}", qtyTarifBase)
        lg.ValeurCol11 = String.Format("{0:0.00}", tarifBase)
        lg.ValeurCol12 = String.Format("{0:0.00}", tarifBase * qtyTarifBase)
        lg.TotalLigne = String.Format("{0:0.00}", tarifBase * qtyTarifBase)
        Return lg
    End Function

    ''' <summary>
    ''' Each item counts as exactly one unit toward _qtyTotal; the line carries only the item name,
    ''' and the price appears on the subtotal line.
    ''' </summary>
    Protected Overridable Function CreateFactLigneLocWithTotalFixe(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting, ByRef _qtyTotal As Decimal) As LigneGrille
        ' Ici qtytotal n'est pas affiché dans la grille mais il est stocké 
        ' pour être ensuite affiché dans la ligne totale
        Dim Qty As Decimal = 1
        Dim lg As New LigneGrille
        lg.ValeurCol1 = _it.Libelle
        _qtyTotal += Qty
        Return lg
    End Function

    ''' <summary>
    ''' The flat price is charged once, TotalFixeHT x 1, whatever the number of items; with
    ''' TotalFixeHT 250 the subtotal is 250 for one item or for ten.
    ''' </summary>
    Protected Overridable Function CreateLigneSousTotalForfaitFixe(_contrat As ContratLocation, _nbJourTotal As Decimal, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
        Dim tarifBase As Decimal = _contrat.TarificationLoc.TotalFixeHT
        Dim avgQty As Decimal = 1 'Et non pas _nbJourTotal / _nbItem
        Dim lg As New LigneGrille
        lg.ValeurCol1 = "Tarification appliquée : Forfait "

        lg.ValeurCol10 = String.Format("{0:0.00}", avgQty)
        lg.ValeurCol11 = String.Format("{0:0.00}", tarifBase)
        lg.ValeurCol12 = String.Format("{0:0.00}", tarifBase * avgQty)
        lg.TotalLigne = String.Format("{0:0.00}", tarifBase * avgQty)
        Return lg
    End Function

    ''' <summary>
    ''' The item's days come from CalculQtyJours, rounded up when ArrondirQtyUnitaire is set (2.2
    ''' days count as 3), and are added to _qtyTotal; the line shows only the name.
    ''' </summary>
    Protected Overridable Function CreateFactLigneLocWithTotalFixeJournalier(_contrat As ContratLocation, _it As Item, _nbItem As Integer, _options As OptionsPrinting, ByRef _qtyTotal As Decimal) As LigneGrille
        Dim nbJours As Decimal
        ' Calcul du nb de jours 
        If _contrat.AppContext.ArrondirQtyUnitaire Then
            nbJours = Math.Ceiling(CalculQtyJours(_contrat, _options, _it))
        Else
            nbJours = CalculQtyJours(_contrat, _options, _it)
        End If
        _qtyTotal += nbJours
        Dim lg As New LigneGrille
        lg.ValeurCol1 = _it.Libelle
        Return lg
    End Function

    ''' <summary>
    ''' Charges the daily rate times the average days per item; the division is safe from zero
    ''' because rows are built only when the item list is not empty.
    ''' </summary>
    Protected Overridable Function CreateLigneSousTotalForfaitJournalier(_contrat As ContratLocation, _nbJourTotal As Decimal, _nbItem As Integer, _options As OptionsPrinting) As LigneGrille
        Dim tarifBase As Decimal = _contrat.TarificationLoc.TotalFixeJournalierHT
        Dim avgQty As Decimal = _nbJourTotal / _nbItem
        Dim lg As New LigneGrille
        lg.ValeurCol1 = "Tarification appliquée : Forfait journalier "

        lg.ValeurCol10 = String.Format("{0:0.00}", avgQty)
        lg.ValeurCol11 = String.Format("{0:0.00}", tarifBase)
        lg.ValeurCol12 = String.Format("{0:0.00}", tarifBase * avgQty)
        lg.TotalLigne = String.Format("{0:0.00}", tarifBase * avgQty)
        Return lg
    End Function

    ''' <summary>
    ''' Computes insurance as a percentage of the current rental total; with 500 and a 5 % rate the
    ''' line shows 25.00, and the rate is displayed without decimals followed by "%".
    ''' </summary>
    Protected Overridable Function CreateFactLigneAssurance(_contrat As ContratLocation) As LigneGrille
        Dim mtAssur As Decimal = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxAssurance) / 100

        Dim lg As New LigneGrille
        lg.ValeurCol1 = "Assurance sur éléments loués"

        lg.ValeurCol10 = String.Format("{0:0}", _contrat.TarificationLoc.TauxAssurance) & "%"
        lg.ValeurCol11 = String.Format("{0:0.00}", mtAssur)
        lg.ValeurCol12 = String.Format("{0:0.00}", mtAssur)
        lg.TotalLigne = String.Format("{0:0.00}", mtAssur)

        Return lg
    End Function

    ''' <summary>
    ''' Turns the rental period into a quantity in the tariff's frequency unit by calling the
    ''' matching Calcul… method, rounded up with Math.Ceiling when ArrondirQtyUnitaire is set, so
    ''' 3.25 hours become 4. Returns 0 when there is no tariff or the frequency matches no case.
    ''' </summary>
    Protected Function GetQtyTarifBaseSelonFrequence(_contrat As ContratLocation, _options As OptionsPrinting, _it As Item) As Decimal
        Dim qtyTarifBase As Decimal = 0
        If _contrat.TarificationLoc IsNot Nothing Then

            Select Case _contrat.TarificationLoc.FrequenceTarifBase
                Case FrequenceTarificationEnum.Demi_Heure
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQtyDemiHeure(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQtyDemiHeure(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Heure
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQtyHeure(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQtyHeure(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Demi_Journee
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQtyDemiJour(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQtyDemiJour(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Jour
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQtyJours(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQtyJours(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Trois_Jour
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQty3Jour(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQty3Jour(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Cinq_Jour
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQty5Jour(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQty5Jour(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Semaine
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQtySemaine(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQtySemaine(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Mois
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQtyMois(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQtyMois(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Trimestre
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQtyTrimestre(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQtyTrimestre(_contrat, _options, _it)
                    End If
                Case FrequenceTarificationEnum.Annee
                    If _contrat.AppContext.ArrondirQtyUnitaire Then
                        qtyTarifBase = Math.Ceiling(CalculQtyAnnee(_contrat, _options, _it))
                    Else
                        qtyTarifBase = CalculQtyAnnee(_contrat, _options, _it)
                    End If
            End Select
        End If
        Return qtyTarifBase
    End Function

    ''' <summary>
    ''' Loads the item's full record through the service for its group and reads the base price from
    ''' it; an unknown group or a missing record leaves the result at 0.
    ''' </summary>
    Protected Function GetTarifBaseInFicheItem(_Item As Item, _contrat As ContratLocation) As Decimal
        Dim tarifBase As Decimal
        Select Case _Item.IdItemGroup
            ' TypeItemEnumTools.GenericItem
            Case ItemGroupTypeEnum.Generic
                Dim srvItm As IServiceGenericItem = ServiceFactory.CreateServiceGenericItem()
                Dim mat = srvItm.GetGenericItemByIdItem(_Item.IdItem)
                If mat IsNot Nothing Then
                    tarifBase = GetTarifBaseGenericItemInFiche(mat, _contrat)
                End If
            ' TypeItemEnumTools.MaterielTP
            Case ItemGroupTypeEnum.MaterielTP
                Dim srvItm As IServiceMaterielTP = ServiceFactory.CreateServiceMaterielTP()
                Dim mat = srvItm.GetMaterielTPByIdItem(_Item.IdItem)
                If mat IsNot Nothing Then
                    tarifBase = GetTarifBaseGrosMatTPInFiche(mat, _contrat)
                End If
            Case ItemGroupTypeEnum.BienImmobilier
                Dim srvItm As IServiceBienImmobilier = ServiceFactory.CreateServiceBienImmobilier()
                Dim mat = srvItm.GetBienImmobilierByIdItem(_Item.IdItem)
                If mat IsNot Nothing Then
                    tarifBase = GetTarifBaseBienImmoInFiche(mat, _contrat)
                End If


        End Select
        Return tarifBase
    End Function

    ''' <summary>
    ''' Looks up the price in the item's rate table by frequency and A/B/C level, e.g. Semaine with
    ''' TarifB gives Tarif_Semaine_B; any unmatched pair falls through to 0.
    ''' </summary>
    Private Function GetTarifBaseGenericItemInFiche(_Item As GenericItem, _contrat As ContratLocation) As Decimal
        Select Case _contrat.TarificationLoc.FrequenceTarifBase

            Case FrequenceTarificationEnum.Demi_Heure
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_DemiH_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_DemiH_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_DemiH_C
                End Select
            Case FrequenceTarificationEnum.Heure
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_1H_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_1H_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_1H_C
                End Select
            Case FrequenceTarificationEnum.Demi_Journee
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_DemiJ_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_DemiJ_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_DemiJ_C
                End Select
            Case FrequenceTarificationEnum.Jour
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_1J_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_1J_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_1J_C
                End Select
            Case FrequenceTarificationEnum.Trois_Jour
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_3J_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_3J_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_3J_C
                End Select
            Case FrequenceTarificationEnum.Cinq_Jour
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_5J_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_5J_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_5J_C
                End Select
            Case FrequenceTarificationEnum.Semaine
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_Semaine_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_Semaine_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_Semaine_C
                End Select
            Case FrequenceTarificationEnum.Mois
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_Mois_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_Mois_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_Mois_C
                End Select
            Case FrequenceTarificationEnum.Trimestre
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_Trimestre_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_Trimestre_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_Trimestre_C
                End Select
            Case FrequenceTarificationEnum.Annee
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_Annee_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_Annee_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_Annee_C
                End Select
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Same frequency x A/B/C lookup for a MaterielTP record, falling through to 0 when no pair
    ''' matches.
    ''' </summary>
    Private Function GetTarifBaseGrosMatTPInFiche(_Item As MaterielTP, _contrat As ContratLocation) As Decimal
        Select Case _contrat.TarificationLoc.FrequenceTarifBase

            Case FrequenceTarificationEnum.Demi_Heure
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_DemiH_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_DemiH_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_DemiH_C
                End Select
            Case FrequenceTarificationEnum.Heure
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_1H_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_1H_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_1H_C
                End Select
            Case FrequenceTarificationEnum.Demi_Journee
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_DemiJ_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_DemiJ_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_DemiJ_C
                End Select
            Case FrequenceTarificationEnum.Jour
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_1J_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_1J_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_1J_C
                End Select
            Case FrequenceTarificationEnum.Trois_Jour
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_3J_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_3J_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_3J_C
                End Select
            Case FrequenceTarificationEnum.Cinq_Jour
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_5J_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_5J_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_5J_C
                End Select
            Case FrequenceTarificationEnum.Semaine
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_Semaine_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_Semaine_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_Semaine_C
                End Select
            Case FrequenceTarificationEnum.Mois
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_Mois_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_Mois_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_Mois_C
                End Select
            Case FrequenceTarificationEnum.Trimestre
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_Trimestre_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_Trimestre_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_Trimestre_C
                End Select
            Case FrequenceTarificationEnum.Annee
                Select Case _contrat.TarificationLoc.NumTarifABC
                    Case TypeTarifEnum.TarifA
                        Return _Item.TarifBaseItem.Tarif_Annee_A
                    Case TypeTarifEnum.TarifB
                        Return _Item.TarifBaseItem.Tarif_Annee_B
                    Case TypeTarifEnum.TarifC
                        Return _Item.TarifBaseItem.Tarif_Annee_C
                End Select
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Same lookup for a BienImmobilier record; a record without a TarifBaseItem returns 0 instead
    ''' of being read.
    ''' </summary>
    Private Function GetTarifBaseBienImmoInFiche(_Item As BienImmobilier, _contrat As ContratLocation) As Decimal
        If _Item.TarifBaseItem IsNot Nothing Then
            Select Case _contrat.TarificationLoc.FrequenceTarifBase

                Case FrequenceTarificationEnum.Demi_Heure
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_DemiH_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_DemiH_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_DemiH_C
                    End Select
                Case FrequenceTarificationEnum.Heure
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_1H_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_1H_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_1H_C
                    End Select
                Case FrequenceTarificationEnum.Demi_Journee
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_DemiJ_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_DemiJ_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_DemiJ_C
                    End Select
                Case FrequenceTarificationEnum.Jour
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_1J_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_1J_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_1J_C
                    End Select
                Case FrequenceTarificationEnum.Trois_Jour
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_3J_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_3J_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_3J_C
                    End Select
                Case FrequenceTarificationEnum.Cinq_Jour
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_5J_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_5J_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_5J_C
                    End Select
                Case FrequenceTarificationEnum.Semaine
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_Semaine_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_Semaine_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_Semaine_C
                    End Select
                Case FrequenceTarificationEnum.Mois
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_Mois_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_Mois_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_Mois_C
                    End Select
                Case FrequenceTarificationEnum.Trimestre
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_Trimestre_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_Trimestre_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_Trimestre_C
                    End Select
                Case FrequenceTarificationEnum.Annee
                    Select Case _contrat.TarificationLoc.NumTarifABC
                        Case TypeTarifEnum.TarifA
                            Return _Item.TarifBaseItem.Tarif_Annee_A
                        Case TypeTarifEnum.TarifB
                            Return _Item.TarifBaseItem.Tarif_Annee_B
                        Case TypeTarifEnum.TarifC
                            Return _Item.TarifBaseItem.Tarif_Annee_C
                    End Select
            End Select
        End If

        Return 0
    End Function
#End Region

#Region "Impression Bloc Accessoire"
    ''' <summary>
    ''' Accessories are drawn directly under the previous block, with no gap, in a strip 30 high
    ''' across the page width minus 40.
    ''' </summary>
    Private Function CreateBlocAccessoireLouer(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocAccessoireLouer = ConstruitBlocAccessoireLouer(_contrat)
        Dim r = New Rectangle(20, InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height, page1.Width - 40, 30)
        m_BlocAccessoireLouer.Rectangle = r
        Dim renderer = New BlocAccessoireLouerRenderer(m_BlocAccessoireLouer, m_Font, m_pdfTools)
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Joins the accessory names with ", ", e.g. "Casque, Gants"; with no accessories TexteContenu
    ''' is left unset.
    ''' </summary>
    Private Function ConstruitBlocAccessoireLouer(_contrat As ContratLocation) As BlocAccessoireLouer
        Dim bloc As New BlocAccessoireLouer
        Dim sb As New Text.StringBuilder
        bloc.TitreInterne = "Accessoires fournis : "

        If _contrat.ListAccessoireLouer IsNot Nothing AndAlso _contrat.ListAccessoireLouer.Count > 0 Then
            Dim i As Integer = 1
            For Each ff As Accessoire In _contrat.ListAccessoireLouer
                ' The counter puts a separator before every name except the first.
                If i > 1 Then
                    sb.Append(", ")
                End If
                sb.Append(ff.Libelle)

                i += 1
            Next
            bloc.TexteContenu = sb.ToString
        End If

        Return bloc
    End Function

#End Region

#Region "Impression Bloc Livraison"
    ''' <summary>
    ''' The delivery grid starts 20 below the last block; its renderer gets the same
    ''' available-height rule as the item grid and 30 in the position where the item grid passes
    ''' m_hauteurLigneMiniBlocGrille.
    ''' </summary>
    Protected Function CreateBlocGrilleLivraison(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocGrilleLivraison = constuitBlocGrilleLivraison(_contrat)


        Dim r = New Rectangle(20, InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20, page1.Width - 40, 0)
        m_BlocGrilleLivraison.Rectangle = r
        Dim renderer = New BlocGrilleLivraisonRenderer(m_BlocGrilleLivraison, m_Font, m_FontBold, m_Font, page1.Height - CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), False, m_pdfTools, 30, True, True)
        Return renderer.Render(_g, True)
    End Function

    Private Function constuitBlocGrilleLivraison(_contrat As ContratLocation) As BlocGrilleLivraison
        Dim bloc As New BlocGrilleLivraison
        DefinitStructureTableauLivraisonVierge(bloc)
        CheckInfosBeforeCreateLigneBlocLivraison(_contrat, bloc)
        Return bloc
    End Function

    ''' <summary>
    ''' Fixed widths for dates, count, quantity and prices; column 3, the address, takes what is
    ''' left, so with a 560-wide table it gets 560 - 250 = 310.
    ''' </summary>
    Private Sub DefinitStructureTableauLivraisonVierge(ByVal b As BlocGrilleLivraison)
        b.HauteurEnteteTableau = 30
        b.HauteurPiedTableau = 0
        b.HauteurTitreBloc = 20
        b.HauteurTotalTableau = 0
        b.LargeurTableau = page1.Width - 40

        b.TailleCol1 = 50
        b.TailleCol2 = 50
        b.TailleCol4 = 0
        b.TailleCol5 = 0
        b.TailleCol6 = 0
        b.TailleCol7 = 0
        b.TailleCol8 = 0
        b.TailleCol9 = 40
        b.TailleCol10 = 30
        b.TailleCol11 = 40
        b.TailleCol12 = 40

        b.TailleCaseTotal = 0
        b.TitreCol1 = "Aller"
        b.TitreCol2 = "Retour"
        b.TitreCol3 = "Adresse Livraison"
        b.TitreCol4 = ""
        b.TitreCol5 = ""
        b.TitreCol6 = ""
        b.TitreCol7 = ""
        b.TitreCol8 = ""
        b.TitreCol9 = "Nb éléments livrés"
        b.TitreCol10 = "Qty"
        b.TitreCol11 = "Prix Unit. HT"
        b.TitreCol12 = "Montant HT"
        b.TitreBloc = "Livraison"
        b.TitreLigneTotal = ""
        b.TotalGeneral = 0
        b.TailleCol3 = b.LargeurTableau - b.TailleCol1 - b.TailleCol2 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol7 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12
    End Sub

    ''' <summary>
    ''' A delivery row is built only when the delivery event has an id above 0 and there are items
    ''' to deliver; otherwise TotalHTBlocLivr keeps its current value.
    ''' </summary>
    Private Sub CheckInfosBeforeCreateLigneBlocLivraison(_contrat As ContratLocation, b As BlocGrilleLivraison)
        If _contrat IsNot Nothing Then
            If _contrat.Livraison IsNot Nothing AndAlso _contrat.Livraison.IdEvenement > 0 Then
                If _contrat.ListItemALivrer IsNot Nothing AndAlso _contrat.ListItemALivrer.Count > 0 Then
                    CreateLigneBlocLivraison(_contrat, b)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the single delivery row. Quantity is the trip count for a flat delivery, otherwise
    ''' items times trips, and never less than 1. Unit price is either the fixed total or the base
    ''' price plus price per km times distance.
    ''' </summary>
    Private Sub CreateLigneBlocLivraison(ByRef _contrat As ContratLocation, b As BlocGrilleLivraison)
        Dim lg As New LigneGrille
        Dim qty As Integer = 0
        Dim prixUnitHT As Decimal = 0
        If _contrat.TarificationLivr IsNot Nothing AndAlso _contrat.TarificationLivr.IdTarification > 0 Then

            If _contrat.TarificationLivr.Forfait_Livr Then
                qty = _contrat.TarificationLivr.NbTrajetLivr
                b.TitreCol10 = "Nb Trajet"
            Else
                ' Three items and two trips give a quantity of 6; with a base of 20 and 0.5 per km
                ' over 40 km the unit price is 40, so the amount is 240.
                qty = _contrat.ListItemALivrer.Count * _contrat.TarificationLivr.NbTrajetLivr
                b.TitreCol10 = "Nb Trajet"
            End If
            ' Forces a minimum of one so a tariff with zero trips still charges its unit price
            ' once.
            If qty = 0 Then qty = 1
            If _contrat.TarificationLivr.TypeTotal = EnumTypeTotalTarification.TotalFixe Then
                prixUnitHT = _contrat.TarificationLivr.TotalFixeHT
            Else
                prixUnitHT = _contrat.TarificationLivr.TarifBaseHT + (_contrat.TarificationLivr.PrixKM * _contrat.TarificationLivr.Distance)
            End If

            lg.ValeurCol1 = _contrat.Livraison.DateDebut.ToString
            lg.ValeurCol2 = _contrat.Livraison.DateFin.ToString
            lg.ValeurCol3 = ConstruitInfosAdresseLivraison(_contrat)
            lg.ValeurCol9 = _contrat.ListItemALivrer.Count.ToString
            ' Column 10 shows the trip count, while the amount in column 12 uses qty, which for a
            ' non-flat delivery also multiplies by the number of items.
            lg.ValeurCol10 = _contrat.TarificationLivr.NbTrajetLivr.ToString
            lg.ValeurCol11 = String.Format("{0:0.00}", prixUnitHT)
            lg.ValeurCol12 = String.Format("{0:0.00}", qty * prixUnitHT)
            b.LigneGrilleList = New List(Of LigneGrille)
            b.LigneGrilleList.Add(lg)
            b.TotalGeneral = qty * prixUnitHT
            _contrat.TotalHTBlocLivr = b.TotalGeneral
        Else
            ' Without a delivery tariff the row shows only dates and address, and the delivery
            ' total is 0.
            lg.ValeurCol1 = _contrat.Livraison.DateDebut.ToString
            lg.ValeurCol2 = _contrat.Livraison.DateFin.ToString
            lg.ValeurCol3 = ConstruitInfosAdresseLivraison(_contrat)
            b.LigneGrilleList = New List(Of LigneGrille)
            b.LigneGrilleList.Add(lg)
            b.TotalGeneral = 0
            _contrat.TotalHTBlocLivr = b.TotalGeneral
        End If
    End Sub

    ''' <summary>
    ''' Joins street, postcode and city separated by spaces, followed by the delivery contact when
    ''' one is set; the result is empty unless the delivery event has an id above 0.
    ''' </summary>
    Protected Function ConstruitInfosAdresseLivraison(_contrat As ContratLocation) As String
        Dim sb As New Text.StringBuilder
        If _contrat.Livraison IsNot Nothing AndAlso _contrat.Livraison.IdEvenement > 0 Then
            sb.Append(_contrat.Livraison.AdresseLivraison & " " & _contrat.Livraison.CPLivraison & " " & _contrat.Livraison.VilleLivraison & " ")
            If _contrat.ContactLivraison IsNot Nothing Then sb.Append(_contrat.ContactLivraison)
        End If
        Return sb.ToString
    End Function
#End Region


#Region "Impression Bloc Grille Complement"
    ''' <summary>
    ''' The complement grid starts 20 below the last block and passes 10 as the minimum line height
    ''' where the delivery grid passes 30.
    ''' </summary>
    Protected Function CreateBlocGrilleComplement(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocGrilleComplement = constuitBlocGrilleComplement(_contrat)
        Dim r = New Rectangle(20, InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20, page1.Width - 40, 0)
        m_BlocGrilleComplement.Rectangle = r
        Dim renderer = New BlocGrilleComplementRenderer(m_BlocGrilleComplement, m_Font, m_FontBold, m_Font, page1.Height - CInt(InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20), False, m_pdfTools, 10, True, False)
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Rows are built first because building them updates TotalHTBlocLoc and TotalHTBlocLivr after
    ''' discounts, ToTalHTBloComplement and the TVA totals, which the overall figures below then
    ''' read. With rental 500 less 10 % = 450, delivery 100, complement 50 and 20 % TVA on all
    ''' three, TotalHT is 600, TVA is 120 and the grand total is 720.
    ''' </summary>
    Private Function constuitBlocGrilleComplement(_contrat As ContratLocation) As BlocGrilleComplement
        Dim bloc As New BlocGrilleComplement
        DefinitStructureTableauComplementVierge(bloc)
        bloc.LigneGrilleList = ConstruitLigneBlocComplement(_contrat, bloc)
        bloc.Devise = DeviseEnumTools.GetLibelleCourtSymbole(_contrat.AppContext.Devise)
        bloc.TotalHT = _contrat.TotalHTBlocLoc + _contrat.TotalHTBlocLivr + _contrat.ToTalHTBloComplement
        ' TVA totals are assigned only when both rate and base are positive, so otherwise they
        ' keep the value the contract already held.
        bloc.TotalTva = _contrat.TotalTvaLoc + _contrat.TotalTvaLivr + _contrat.TotalTvaComplement
        bloc.TotalGeneral = _contrat.TotalHTBlocLoc + _contrat.TotalHTBlocLivr + _contrat.ToTalHTBloComplement + _contrat.TotalTvaLoc + _contrat.TotalTvaLivr + _contrat.TotalTvaComplement
        Return bloc
    End Function

    ''' <summary>
    ''' Only designation, quantity, unit price, discount percentage and amount are shown; column 1
    ''' takes the remaining width, 560 - 150 = 410 for a 560-wide table.
    ''' </summary>
    Private Sub DefinitStructureTableauComplementVierge(ByVal b As BlocGrilleComplement)
        b.HauteurEnteteTableau = 20
        b.HauteurPiedTableau = 60
        b.HauteurTitreBloc = 20
        b.HauteurTotalTableau = 0
        b.LargeurTableau = page1.Width - 40
        b.TailleCol2 = 0
        b.TailleCol3 = 0
        b.TailleCol4 = 0
        b.TailleCol5 = 0
        b.TailleCol6 = 0
        b.TailleCol7 = 0
        b.TailleCol8 = 0
        b.TailleCol9 = 30
        b.TailleCol10 = 40
        b.TailleCol11 = 40
        b.TailleCol12 = 40

        b.TailleCaseTotal = 90

        b.TitreCol1 = "Designation"
        b.TitreCol2 = ""
        b.TitreCol3 = ""
        b.TitreCol4 = ""
        b.TitreCol5 = ""
        b.TitreCol6 = ""
        b.TitreCol7 = ""
        b.TitreCol8 = ""
        b.TitreCol9 = "Qty"
        b.TitreCol10 = "Prix Unitaire"
        b.TitreCol11 = "% Réduction"
        b.TitreCol12 = "Montant HT"

        b.TitreBloc = "Complément"

        b.TotalGeneral = 0

        b.TailleCol1 = b.LargeurTableau - b.TailleCol2 - b.TailleCol3 - b.TailleCol4 - b.TailleCol5 - b.TailleCol6 - b.TailleCol7 - b.TailleCol8 - b.TailleCol9 - b.TailleCol10 - b.TailleCol11 - b.TailleCol12
    End Sub


    ''' <summary>
    ''' Builds the complement rows in a fixed order: specific fees, manual lines, discounts,
    ''' insurance, then TVA. Insurance follows the discount so it is computed on the discounted
    ''' rental total, and TVA comes last because it needs every HT total.
    ''' </summary>
    Private Function ConstruitLigneBlocComplement(_contrat As ContratLocation, b As BlocGrilleComplement) As List(Of LigneGrille)
        Dim lstLg As New List(Of LigneGrille)
        Dim BlocComplSupp As Boolean = False
        Dim BlocSignatureSoc As Boolean = False
        Dim BlocObservation As Boolean = False
        ' Reset to 0 so that running the grid again on page 3 does not add the complement lines a
        ' second time.
        _contrat.ToTalHTBloComplement = 0
        ' Si TarificationSpecifique est renseignée pour le matériel TP :
        ' Attention, ici on est forcément en Loc et non en Vente
        ConstruitLignesTarificationSpecifique(_contrat, b, lstLg)

        ' Lignes de complément ajoutées manuellement 
        ' Les montants saisis: généralement hors taxe
        ConstruitLignesSaisiesManuellement(_contrat, b, lstLg)
        ' Application des réductions s'il y a un % de réduction 
        ConstruitLignesReductionClient(lstLg, _contrat)
        ' Application de l'assurance s'il y a une assurance précisée dans la tarification
        CreateLignesAssuranceLoc(lstLg, b, _contrat)
        ' Calcule la ligne TVA 
        ConstruitLignesTva(lstLg, _contrat)
        Return lstLg
    End Function

    ''' <summary>
    ''' Applies the specific tariff: per-item fees only for MaterielTP items when a MaterielTP
    ''' specific tariff exists, then the one-off fees once for the whole contract; generic and
    ''' real-estate items add no lines here.
    ''' </summary>
    Private Sub ConstruitLignesTarificationSpecifique(_contrat As ContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TarificationSpecifique IsNot Nothing Then
            ' Spécifique au matos TP
            Dim srvItemGen As IServiceGenericItem = ServiceFactory.CreateServiceGenericItem()
            Dim srvItemMatTP As IServiceMaterielTP = ServiceFactory.CreateServiceMaterielTP()
            Dim srvItemBxIm As IServiceBienImmobilier = ServiceFactory.CreateServiceBienImmobilier()
            For Each it As Item In _contrat.ListItemLouer
                Select Case it.IdItemGroup
                    ' TypeItemEnumTools.GenericItem
                    Case ItemGroupTypeEnum.Generic
                        Dim gnItem = srvItemGen.GetGenericItemByIdItem(it.IdItem)
                        If gnItem IsNot Nothing Then
                        End If


                    Case ItemGroupTypeEnum.MaterielTP 'TypeITemEnumTools.MaterielTP
                        If _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP IsNot Nothing Then
                            Dim matTpItem = srvItemMatTP.GetMaterielTPByIdItem(it.IdItem)
                            If matTpItem IsNot Nothing Then
                                CreateLigneTarificationSpecifiqueMatTP_ParItem(matTpItem, _contrat, b, _lstLg)
                            End If

                        End If
                    ' TypeITemEnumTools.Bx Immo
                    Case ItemGroupTypeEnum.BienImmobilier

                End Select

            Next

            ' Déterminer les lignes de complément :

            If _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP IsNot Nothing Then
                CreateLigneTarificationSpecifiqueMatTP_Unique(_contrat, b, _lstLg)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Lines gathered in lstLgTmp are appended to the grid, and each line's TotalLigne is added to
    ''' both the grid total and ToTalHTBloComplement.
    ''' </summary>
    Private Sub CreateLigneTarificationSpecifiqueMatTP_ParItem(_tmpItem As MaterielTP, _contrat As ContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        Dim t As TarificationSpecifMaterielTP = _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP
        Dim lstLgTmp As New List(Of LigneGrille)

        If lstLgTmp.Count > 0 Then
            For Each lg As LigneGrille In lstLgTmp
                _lstLg.Add(lg)
                b.TotalGeneral += CDec(lg.TotalLigne)
                _contrat.ToTalHTBloComplement += CDec(lg.TotalLigne)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds one line for each positive fee of the MaterielTP specific tariff, each with a quantity
    ''' of 1; cleaning at 35 and fuel at 20 add 55 to both the grid and the complement total.
    ''' </summary>
    Private Sub CreateLigneTarificationSpecifiqueMatTP_Unique(_contrat As ContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        Dim t As TarificationSpecifMaterielTP = _contrat.TarificationLoc.TarificationSpecifique.TarificationMatTP
        Dim lstLgTmp As New List(Of LigneGrille)
        Dim lg As LigneGrille

        ' Frais de mise en service :
        If t.FraisMiseEnService > 0 Then
            lg = CreateLigneFraisMiseEnRoute(_contrat, t)
            If lg IsNot Nothing Then lstLgTmp.Add(lg)
        End If
        ' Frais de nettoyage : 
        If t.FraisNettoyage > 0 Then
            lg = CreateLigneFraisNettoyage(_contrat, t)
            If lg IsNot Nothing Then lstLgTmp.Add(lg)
        End If
        ' frais de carburant
        If t.FraisCarburant > 0 Then
            lg = CreateLigneFraisCarburant(_contrat, t)
            If lg IsNot Nothing Then lstLgTmp.Add(lg)
        End If
        ' Frais de réparation
        If t.FraisReparation > 0 Then
            lg = CreateLigneFraisReparation(_contrat, t)
            If lg IsNot Nothing Then lstLgTmp.Add(lg)
        End If
        ' Frais Divers
        If t.FraisDivers > 0 Then
            lg = CreateLignefraisDivers(_contrat, t)
            If lg IsNot Nothing Then lstLgTmp.Add(lg)
        End If
        ' Each amount goes into the grid total and into ToTalHTBloComplement, keeping the two in
        ' step.
        If lstLgTmp.Count > 0 Then
            For Each lg_ As LigneGrille In lstLgTmp
                _lstLg.Add(lg_)
                b.TotalGeneral += CDec(lg_.TotalLigne)
                _contrat.ToTalHTBloComplement += CDec(lg_.TotalLigne)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Setup fee line: quantity in column 9, unit price in column 10, amount in column 12;
    ''' TotalLigne receives the raw amount, which the merge loop reads back with CDec.
    ''' </summary>
    Private Function CreateLigneFraisMiseEnRoute(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim qtyTarifBase As Decimal = 1
        lg.ValeurCol1 = "Frais de mise en service "
        lg.ValeurCol9 = String.Format("{0:0.00}", qtyTarifBase)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisMiseEnService)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisMiseEnService * qtyTarifBase)
        lg.TotalLigne = _t.FraisMiseEnService * qtyTarifBase
        Return lg
    End Function

    ''' <summary>
    ''' Cleaning fee line, same layout with a quantity of 1.
    ''' </summary>
    Private Function CreateLigneFraisNettoyage(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim qtyTarifBase As Decimal = 1
        lg.ValeurCol1 = "Nettoyage "
        lg.ValeurCol9 = String.Format("{0:0.00}", qtyTarifBase)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisNettoyage)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisNettoyage * qtyTarifBase)
        lg.TotalLigne = _t.FraisNettoyage * qtyTarifBase
        Return lg
    End Function

    ''' <summary>
    ''' Fuel fee line, same layout with a quantity of 1.
    ''' </summary>
    Private Function CreateLigneFraisCarburant(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim qtyTarifBase As Decimal = 1
        lg.ValeurCol1 = "Carburant "
        lg.ValeurCol9 = String.Format("{0:0.00}", qtyTarifBase)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisCarburant)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisCarburant * qtyTarifBase)
        lg.TotalLigne = _t.FraisCarburant * qtyTarifBase
        Return lg
    End Function

    ''' <summary>
    ''' Repair fee line, same layout with a quantity of 1.
    ''' </summary>
    Private Function CreateLigneFraisReparation(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim qtyTarifBase As Decimal = 1
        lg.ValeurCol1 = "Réparation "
        lg.ValeurCol9 = String.Format("{0:0.00}", qtyTarifBase)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisReparation)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisReparation * qtyTarifBase)
        lg.TotalLigne = _t.FraisReparation * qtyTarifBase
        Return lg
    End Function

    ''' <summary>
    ''' Miscellaneous fee line, same layout with a quantity of 1.
    ''' </summary>
    Private Function CreateLignefraisDivers(_contrat As ContratLocation, _t As TarificationSpecifMaterielTP) As LigneGrille
        Dim lg As New LigneGrille
        Dim qtyTarifBase As Decimal = 1
        lg.ValeurCol1 = "Frais divers "
        lg.ValeurCol9 = String.Format("{0:0.00}", qtyTarifBase)
        lg.ValeurCol10 = String.Format("{0:0.00}", _t.FraisDivers)
        lg.ValeurCol12 = String.Format("{0:0.00}", _t.FraisDivers * qtyTarifBase)
        lg.TotalLigne = _t.FraisDivers * qtyTarifBase
        Return lg
    End Function


    ''' <summary>
    ''' Adds one grid line per manual complement line; only lines of type LigneManuelle get values,
    ''' and a line of any other type is still added with its columns empty.
    ''' </summary>
    Private Sub ConstruitLignesSaisiesManuellement(_contrat As ContratLocation, b As BlocGrilleComplement, _lstLg As List(Of LigneGrille))
        Dim lg As LigneGrille
        If _contrat.ListLigneComplementFacture IsNot Nothing AndAlso _contrat.ListLigneComplementFacture.Count > 0 Then
            For Each lcf As LigneComplementFacture In _contrat.ListLigneComplementFacture
                lg = New LigneGrille

                Select Case lcf.TypeLigne
                    Case EnumTypeLigneComplFacture.LigneManuelle
                        lg.ValeurCol1 = lcf.Libelle
                        lg.ValeurCol9 = String.Format("{0:0.00}", lcf.Qty)
                        lg.ValeurCol10 = String.Format("{0:0.00}", lcf.MontantUnitaireHT)
                        ' A reduction shows a minus sign and is subtracted: quantity 2 at 15
                        ' displays "-30.00" and lowers the total by 30.
                        If lcf.EstReduction Then
                            lg.ValeurCol12 = String.Format("-{0:0.00}", lcf.MontantUnitaireHT * lcf.Qty)
                            b.TotalGeneral -= lcf.MontantUnitaireHT * lcf.Qty
                        Else
                            lg.ValeurCol12 = String.Format("{0:0.00}", lcf.MontantUnitaireHT * lcf.Qty)
                            b.TotalGeneral += lcf.MontantUnitaireHT * lcf.Qty
                        End If
                        ' Assignment rather than addition: b.TotalGeneral already holds the
                        ' specific-fee lines added before, so the two totals stay equal.
                        _contrat.ToTalHTBloComplement = b.TotalGeneral


                End Select
                _lstLg.Add(lg)
            Next


        End If
    End Sub
    ''' <summary>
    ''' Turns the tariff discount percentages into display lines and lowers the contract totals;
    ''' with a rental total of 500 and 10 %, the line shows "-50.00" and TotalHTBlocLoc becomes 450.
    ''' These lines change the contract totals, not b.TotalGeneral, and the overall figures are
    ''' later taken from the contract fields.
    ''' </summary>
    Private Sub ConstruitLignesReductionClient(_lstLg As List(Of LigneGrille), _contrat As ContratLocation)
        If _lstLg IsNot Nothing Then
            Dim lg As LigneGrille
            If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.PourcentageReduction > 0 Then
                If _contrat.TotalHTBlocLoc > 0 Then
                    lg = New LigneGrille
                    lg.ValeurCol1 = "Réduction location"
                    lg.ValeurCol11 = String.Format("{0:0.00}", _contrat.TarificationLoc.PourcentageReduction)
                    lg.ValeurCol12 = String.Format("-{0:0.00}", (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.PourcentageReduction) / 100)
                    _lstLg.Add(lg)
                    _contrat.TotalReducClientLoc = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.PourcentageReduction) / 100
                    ' Insurance is added after this step, so its base is the discounted rental
                    ' total.
                    _contrat.TotalHTBlocLoc -= _contrat.TotalReducClientLoc
                End If

            End If
            ' Same rule for delivery with its own percentage: 100 at 5 % shows "-5.00" and leaves
            ' 95.
            If _contrat.TarificationLivr IsNot Nothing AndAlso _contrat.TarificationLivr.PourcentageReduction > 0 Then
                If _contrat.TotalHTBlocLivr > 0 Then
                    lg = New LigneGrille
                    lg.ValeurCol1 = "Réduction livraison"
                    lg.ValeurCol11 = String.Format("{0:0.00}", _contrat.TarificationLivr.PourcentageReduction)
                    lg.ValeurCol12 = String.Format("-{0:0.00}", (_contrat.TotalHTBlocLivr * _contrat.TarificationLivr.PourcentageReduction) / 100)
                    _lstLg.Add(lg)
                    _contrat.TotalReducClientLivr = (_contrat.TotalHTBlocLivr * _contrat.TarificationLivr.PourcentageReduction) / 100
                    _contrat.TotalHTBlocLivr -= _contrat.TotalReducClientLivr
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Computes TVA from the final HT totals: rental and complement use the rental tariff's rate,
    ''' delivery uses its own; with 450 at 20 % the rental TVA is 90. Each total is written only
    ''' when its rate and base are positive.
    ''' </summary>
    Private Sub ConstruitLignesTva(_lstLg As List(Of LigneGrille), _contrat As ContratLocation)
        If _lstLg IsNot Nothing Then
            If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TauxTVA > 0 Then
                If _contrat.TotalHTBlocLoc > 0 Then
                    _contrat.TotalTvaLoc = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxTVA) / 100

                End If

            End If
            If _contrat.TarificationLivr IsNot Nothing AndAlso _contrat.TarificationLivr.TauxTVA > 0 Then
                If _contrat.TotalHTBlocLivr > 0 Then
                    _contrat.TotalTvaLivr = (_contrat.TotalHTBlocLivr * _contrat.TarificationLivr.TauxTVA) / 100
                End If

            End If
            If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TauxTVA > 0 Then
                If _contrat.ToTalHTBloComplement > 0 Then
                    _contrat.TotalTvaComplement = (_contrat.ToTalHTBloComplement * _contrat.TarificationLoc.TauxTVA) / 100
                End If

            End If
        End If
    End Sub

    ' Ajoute la ligne d'assurance 
    Private Sub CreateLignesAssuranceLoc(_lstLg As List(Of LigneGrille), b As BlocGrilleComplement, _contrat As ContratLocation)
        ' Adds insurance as a percentage of the discounted rental total, with the rate followed by
        ' "%" in column 9; 450 at 3 % gives 13.50, which goes into the grid total and the
        ' complement total and so is taxed later at the rental rate.
        If _lstLg IsNot Nothing Then
            If _contrat.TarificationLoc IsNot Nothing AndAlso _contrat.TarificationLoc.TauxAssurance > 0 Then
                If _contrat.TotalHTBlocLoc > 0 Then
                    Dim mtAssur As Decimal = (_contrat.TotalHTBlocLoc * _contrat.TarificationLoc.TauxAssurance) / 100
                    ' Créer ligne assurance 
                    Dim lg As New LigneGrille
                    lg.ValeurCol1 = "Assurance location "
                    lg.ValeurCol9 = String.Format("{0:0.00}", _contrat.TarificationLoc.TauxAssurance) & "%"
                    lg.ValeurCol12 = String.Format("{0:0.00}", mtAssur)
                    lg.TotalLigne = String.Format("{0:0.00}", mtAssur)
                    _lstLg.Add(lg)

                    b.TotalGeneral += mtAssur
                    _contrat.ToTalHTBloComplement += mtAssur

                End If

            End If
        End If
    End Sub

#End Region


#Region "Impression Bloc Signature Client"
    ''' <summary>
    ''' Fixed caption for the customer signature box.
    ''' </summary>
    Protected Function ConstruitBlocSignatureClient(_contrat As ContratLocation) As BlocSignature
        Dim bloc As New BlocSignature
        bloc.Texte = "Signature client"

        Return bloc

    End Function

    ''' <summary>
    ''' A 150 x 50 box at the left margin, 20 below the last block.
    ''' </summary>
    Protected Function CreateBlocSignatureClient(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocSignatureClient = ConstruitBlocSignatureClient(_contrat)
        Dim r = New Rectangle(20, InfosDernierRectangleDessiner.Y + InfosDernierRectangleDessiner.Height + 20, 150, 50)
        m_BlocSignatureClient.Rectangle = r
        Dim renderer = New BlocSignatureRenderer(m_BlocSignatureClient, m_Font, m_pdfTools)
        Return renderer.Render(_g, True)
    End Function
#End Region

#Region "Impression Bloc Signature Société"
    ''' <summary>
    ''' A 150 x 50 box right-aligned with a 20 margin, on the same Y as the block drawn just before,
    ''' so it sits level with the customer signature when both are printed.
    ''' </summary>
    Protected Function CreateBlocSignatureSociete(_g As XGraphics, _contrat As ContratLocation) As RectangleF
        m_BlocSignatureSociete = ConstruitBlocSignatureSociete(_contrat)
        Dim r = New Rectangle(page1.Width - 20 - 150, InfosDernierRectangleDessiner.Y, 150, 50)
        m_BlocSignatureSociete.Rectangle = r
        Dim renderer = New BlocSignatureRenderer(m_BlocSignatureSociete, m_Font, m_pdfTools)
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Fixed caption for the company signature box.
    ''' </summary>
    Private Function ConstruitBlocSignatureSociete(_contrat As ContratLocation) As BlocSignature
        Dim bloc As New BlocSignature
        bloc.Texte = "Signature société"

        Return bloc
    End Function


#End Region


#Region "Impression Bloc Observation"
    ''' <summary>
    ''' Anchored to the page bottom rather than to the last block: 150 high with a 20 margin, so on
    ''' a page 800 high it starts at y = 630.
    ''' </summary>
    Protected Function CreateBlocObservation(_g As XGraphics, _contrat As ContratLocation, _options As OptionsPrinting) As RectangleF
        m_BlocObservation = ConstruitBlocObservation(_contrat, _options)
        Dim r = New Rectangle(20, page1.Height - 150 - 20, page1.Width - 40, 150)
        m_BlocObservation.Rectangle = r
        Dim renderer = New BlocObservationRenderer(m_BlocObservation, m_Font, m_pdfTools)
        Return renderer.Render(_g, True)
    End Function

    ''' <summary>
    ''' Each caption takes the options text when it is non-empty, otherwise a French default;
    ''' signatures 1 and 3 default to the client and 2 and 4 to the lessor.
    ''' </summary>
    Private Function ConstruitBlocObservation(_contrat As ContratLocation, _options As OptionsPrinting) As BlocObservation
        Dim bloc As New BlocObservation
        If _options.TitreBlocObservation <> "" Then
            bloc.Titrebloc = _options.TitreBlocObservation
        Else
            bloc.Titrebloc = "Observations (dégats, incidents, usures, états des lieux …)"
        End If

        If _options.SousTitreBlocObservationCol1 <> "" Then
            bloc.SousTitreAller = _options.SousTitreBlocObservationCol1
        Else
            bloc.SousTitreAller = "Aller"
        End If
        If _options.SousTitreBlocObservationCol2 <> "" Then
            bloc.SousTitreRetour = _options.SousTitreBlocObservationCol2
        Else
            bloc.SousTitreRetour = "Retour"
        End If
        If _options.TextBlocObservationL2C1 <> "" Then
            bloc.TexteDateLivraisonReelle = _options.TextBlocObservationL2C1
        Else
            bloc.TexteDateLivraisonReelle = "Livraison réelle du matériel le :"
        End If
        If _options.TextBlocObservationL2C2 <> "" Then
            bloc.TexteDateRetourReel = _options.TextBlocObservationL2C2
        Else
            bloc.TexteDateRetourReel = "Retour réel du matériel le :"
        End If
        If _options.TextBlocObservationL3C1 <> "" Then
            bloc.TexteObservation1 = _options.TextBlocObservationL3C1
        Else
            bloc.TexteObservation1 = "Observation :"
        End If
        If _options.TextBlocObservationL3C2 <> "" Then
            bloc.TexteObservation2 = _options.TextBlocObservationL3C2
        Else
            bloc.TexteObservation2 = "Observation :"
        End If
        If _options.BlocObservationTitreSignature1 <> "" Then
            bloc.TexteSignature1 = _options.BlocObservationTitreSignature1
        Else
            bloc.TexteSignature1 = "Nom & Signature Client"
        End If
        If _options.BlocObservationTitreSignature2 <> "" Then
            bloc.TexteSignature2 = _options.BlocObservationTitreSignature2
        Else
            bloc.TexteSignature2 = "Nom & Signature Loueur"
        End If
        If _options.BlocObservationTitreSignature3 <> "" Then
            bloc.TexteSignature3 = _options.BlocObservationTitreSignature3
        Else
            bloc.TexteSignature3 = "Nom & Signature Client"
        End If
        If _options.BlocObservationTitreSignature4 <> "" Then
            bloc.TexteSignature4 = _options.BlocObservationTitreSignature4
        Else
            bloc.TexteSignature4 = "Nom & Signature Loueur"
        End If
        If _options.BlocObservationTextSousTitreSignature <> "" Then
            bloc.TexteSousSignature = _options.BlocObservationTextSousTitreSignature
        Else
            bloc.TexteSousSignature = "(Précédé de ""Lu et approuvé"" si inscription manuscrite sur le contrat)"
        End If


        Return bloc
    End Function

#End Region
#Region "Impression Bloc ConditionGeneral"

    ''' <summary>
    ''' Draws the "Version Pro Uniquement" watermark in large light-gray text; the rotation of -60
    ''' degrees and the translation stay applied to _g, and the text point is given in the
    ''' transformed coordinates.
    ''' </summary>
    Protected Sub CreateTexteRestrictionPro(_g As XGraphics)
        m_FontRestrictionPro = New System.Drawing.Font("Arial", 60, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline, GraphicsUnit.World)
        _g.RotateTransform(-60)
        _g.TranslateTransform(0, -300)
        _g.DrawString("Version Pro Uniquement", PdfTools.ToXFont(m_FontRestrictionPro), XBrushes.LightGray, New XPoint(-550, 750))
    End Sub

    ''' <summary>
    ''' The conditions image covers the page with a 10 margin; it is drawn only when an image was
    ''' loaded, otherwise the renderer is called without drawing.
    ''' </summary>
    Protected Function CreateBlocConditionGeneral(_g As XGraphics, _contrat As ContratLocation, _options As OptionsPrinting) As RectangleF
        m_BlocConditionGeneral = ConstruitBlocConditionGeneral(_contrat, _options)
        Dim r = New Rectangle(10, 10, page1.Width - 20, page1.Height - 20)
        m_BlocConditionGeneral.Rectangle = r
        Dim renderer = New BlocConditionGeneralRenderer(m_BlocConditionGeneral)
        If m_BlocConditionGeneral.Condition IsNot Nothing Then
            Return renderer.Render(_g, True)
        Else
            Return renderer.Render(_g, False)
        End If

    End Function
    ''' <summary>
    ''' Picks the conditions image with the same priority as the logo (forced options file, then
    ''' AppContext bytes, then AppContext path), but with no fallback image and no error handling.
    ''' Condition stays Nothing when nothing is found, and any load error reaches the catch in
    ''' createDocumentAImprimer.
    ''' </summary>
    Protected Function ConstruitBlocConditionGeneral(_contrat As ContratLocation, _options As OptionsPrinting) As BlocConditionGeneral
        Dim bloc As New BlocConditionGeneral
        bloc.LogoAlignment = ContentAlignment.TopLeft
        bloc.Condition = Nothing
        If _options.ForcerMajLogoEtCG Then
            If _options.CheminCG IsNot Nothing AndAlso _options.CheminCG <> "" Then
                If File.Exists(_options.CheminCG) Then
                    ' Copying into a new Bitmap lets the Using block dispose the loaded image and
                    ' release the file.
                    Using img = Bitmap.FromFile(_options.CheminCG)
                        bloc.Condition = New Bitmap(img)
                    End Using
                End If
            End If
        Else
            If _contrat.AppContext.ImageConditionGeneralByte IsNot Nothing AndAlso _contrat.AppContext.ImageConditionGeneralByte.Length > 0 Then
                ' The stream stays open until the copy is made, as GDI+ requires for images read
                ' from a stream.
                Using ms = New MemoryStream(_contrat.AppContext.ImageConditionGeneralByte), img = Bitmap.FromStream(ms)
                    bloc.Condition = New Bitmap(img)
                End Using
            Else
                If _contrat.AppContext.CheminConditionGeneral IsNot Nothing AndAlso _contrat.AppContext.CheminConditionGeneral <> "" Then
                    If File.Exists(_contrat.AppContext.CheminConditionGeneral) Then
                        Using img = Bitmap.FromFile(_contrat.AppContext.CheminConditionGeneral)
                            bloc.Condition = New Bitmap(img)
                        End Using
                    End If
                End If
            End If
        End If

        Return bloc
    End Function
#End Region
End Class
