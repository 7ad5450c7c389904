' Builds A4 PDF documents with PDFsharp, asks the user where to save them, opens them with the
' system viewer, and draws lines, rectangles and text on an XGraphics. An instance keeps state
' across calls: AddPages keeps the last added page in Page and its size in HauteurPage and
' LargeurPage, and DessineLigne and DessineText resolve negative coordinates against that page, so
' pages must be added before those calls. The constructor's default pen and font serve the drawing
' methods that take none. Integer codes from callers become brushes, alignments and font styles
' through appliqueCouleur, appliqueAlignement and appliqueStylePolice.
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports System.IO


Public Class PdfTools

    Private document As PdfSharp.Pdf.PdfDocument
    Private fileName, fileTitre As String
    ''' <summary>
    ''' Last page added by AddPages, Nothing until then. DessineLigne and DessineText read its width
    ''' and height in points, so negative coordinates fail before any page exists.
    ''' </summary>
    Private Page As PdfSharp.Pdf.PdfPage
    Private gfx As XGraphics
    ''' <summary>
    ''' Reset to 0 by CreateNewPdfDocument; apart from the PageNumber setter, no member here changes
    ''' it.
    ''' </summary>
    Private m_PageNumber As Integer

    Public Property PageNumber As Integer
        Get
            Return m_PageNumber
        End Get
        Set(ByVal value As Integer)
            m_PageNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Used by DessineLigne, and by DessineRectangle when no pen is passed.
    ''' </summary>
    Private m_penDefaut As XPen
    ''' <summary>
    ''' Used by DessineText, which takes no font of its own.
    ''' </summary>
    Private m_FontDefaut As XFont

    Public Property PenDefaut As XPen
        Get
            Return m_penDefaut
        End Get
        Set(ByVal value As XPen)
            m_penDefaut = value
        End Set
    End Property

    Public Property FontDefaut As XFont
        Get
            Return m_FontDefaut
        End Get
        Set(ByVal value As XFont)
            m_FontDefaut = value
        End Set
    End Property

    ''' <summary>
    ''' Size of the last page added, in hundredths of an inch. For A4 that is about 826.8 wide and
    ''' 1169.3 high.
    ''' </summary>
    Private m_HauteurPage As Single
    Private m_LargeurPage As Single

    Public Property HauteurPage As Single
        Get
            Return m_HauteurPage
        End Get
        Set(ByVal value As Single)
            m_HauteurPage = value
        End Set
    End Property

    Public Property LargeurPage As Single
        Get
            Return m_LargeurPage
        End Get
        Set(ByVal value As Single)
            m_LargeurPage = value
        End Set
    End Property

    Shared Sub New()
        ' Runs once, before the first instance or shared member of PdfTools is used, so every font
        ' created by this class comes after it.
        LiberationFontResolver.Installe()
    End Sub

    ''' <summary>
    ''' The XFont of a GDI font of the documents (GraphicsUnit.World, so its size is in points):
    ''' same name, size and style.
    ''' </summary>
    Public Shared Function ToXFont(ByVal _font As Font, Optional ByVal _options As XPdfFontOptions = Nothing) As XFont
        If _options Is Nothing Then
            ' The cast keeps the numeric value of the GDI style flags as the PDFsharp style.
            Return New XFont(_font.Name, _font.Size, CType(_font.Style, XFontStyleEx))
        End If
        Return New XFont(_font.Name, _font.Size, CType(_font.Style, XFontStyleEx), _options)
    End Function

    ''' <summary>
    ''' The XImage of a GDI image, passed as PNG.
    ''' </summary>
    Public Shared Function ToXImage(ByVal _image As Image) As XImage
        Dim ms As New MemoryStream()
        _image.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        ' Save leaves the stream at its end; without rewinding, FromStream would read nothing.
        ms.Position = 0
        Return XImage.FromStream(ms)
    End Function

    Public Sub New()
        ' Black pen, 0.5 point wide.
        m_penDefaut = New XPen(XColor.FromArgb(0, 0, 0), 0.5)
        m_FontDefaut = New XFont("Verdana", 8, XFontStyleEx.Regular)
    End Sub
    ''' <summary>
    ''' Page d'origine portrait
    ''' </summary>
    Public Function CreateNewPdfDocument(ByVal _sTitreFichier As String, ByVal _nbPageACreer As Integer) As PdfSharp.Pdf.PdfDocument
        Dim documentReturn As PdfSharp.Pdf.PdfDocument

        'Ajout titre
        documentReturn = New Pdf.PdfDocument

        ' The counter restarts with each new document.
        m_PageNumber = 0

        documentReturn.Info.Title = _sTitreFichier

        'ajoute des pages
        documentReturn = AddPages(documentReturn, _nbPageACreer, True)

        Return documentReturn

    End Function

    Public Function AddPages(ByVal _doc As PdfDocument, ByVal _nbPageACreer As Integer, Optional ByVal _isPortrait As Boolean = True) As PdfSharp.Pdf.PdfDocument
        If Not _doc Is Nothing Then
            ' With zero or a negative count the loop never runs and the document comes back
            ' unchanged.
            For i As Integer = 1 To _nbPageACreer
                Page = New Pdf.PdfPage
                'Initialisation du document
                Page.Size = PdfSharp.PageSize.A4
                ' Read before the orientation is set, as 100 times the size in inches: 11.69 in
                ' gives about 1169.
                Me.HauteurPage = 100 * Page.Height.Inch
                Me.LargeurPage = 100 * Page.Width.Inch
                'Initialisation de l'orientation
                If _isPortrait Then
                    Page.Orientation = PdfSharp.PageOrientation.Portrait
                Else
                    Page.Orientation = PdfSharp.PageOrientation.Landscape
                End If
                ' The same page object also stays in Page, so later negative coordinates are
                ' measured against the last page added.
                _doc.AddPage(Page)
            Next

            ' The document passed in is returned, not a copy, so the return value can be ignored.
            Return _doc

        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Enregistre le document Pdf à l'emplacement defini par l'utilisateur
    ''' </summary>
    Public Function EnregistreDocumentPdf(ByVal _doc As PdfDocument) As String
        Dim myDlg As New System.Windows.Forms.SaveFileDialog
        Dim sFullPath As String = String.Empty

        myDlg.Filter = "tous les fichiers pdf |*.pdf"
        ' The document title is offered as the file name.
        myDlg.FileName = _doc.Info.Title
        If myDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            sFullPath = myDlg.FileName
            If sFullPath <> String.Empty Then
                _doc.Save(sFullPath)
            End If
        End If

        ' Empty when the user cancels, and in that case nothing is saved.
        Return sFullPath

    End Function

    ''' <summary>
    ''' Donne le chemin pour enregistré un fichier pdf
    ''' </summary>
    Public Function GetPathForSavePdf(Optional ByVal _filename As String = "") As String
        Dim myDlg As New System.Windows.Forms.SaveFileDialog
        Dim sFullPath As String = String.Empty

        myDlg.Filter = "tous les fichiers pdf |*.pdf"
        myDlg.FileName = _filename
        If myDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            sFullPath = myDlg.FileName
        End If
        ' Only the chosen path is returned; nothing is written. Empty when the user cancels.
        Return sFullPath

    End Function

    Public Sub AfficheDocumentPdf(ByVal _ChemminDocPdf As String)
        ' A missing file is ignored without any message. Process.Start with a file path opens it
        ' in the application Windows associates with its extension. Mono cannot start a document
        ' (it throws "Access denied"), so there the desktop's opener, xdg-open, is given the path.
        If System.IO.File.Exists(_ChemminDocPdf) Then

            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' The quotes keep a path with spaces as a single argument to xdg-open.
                System.Diagnostics.Process.Start("xdg-open", """" & _ChemminDocPdf & """")
            Else
                System.Diagnostics.Process.Start(_ChemminDocPdf)
            End If

        End If
    End Sub

    ''' <param name="iXDebut"> Lorsque le paramètre est negatif sa vaeur brute est ajoutée à la largeur de la page</param>
    ''' <param name="iYDebut">Lorsque le paramètre est negatif sa vaeur brute est ajoutée à la hauteur de la page</param>
    ''' <param name="iXFin">Lorsque le paramètre est negatif sa vaeur brute est ajoutée à la largeur de la page</param>
    ''' <param name="iYFin">Lorsque le paramètre est negatif sa vaeur brute est ajoutée à la hauteur de la page</param>
    Public Sub DessineLigne(ByVal _g As XGraphics, ByVal iXDebut As Double, ByVal iYDebut As Double, ByVal iXFin As Double, ByVal iYFin As Double)
        'PointD pour integrer des valeurs decimales
        If iXDebut < 0 Then
            ' A negative value counts back from the right edge. On an A4 portrait page (595.28
            ' points wide), -20 gives 575.28.
            iXDebut = Page.Width.Point + iXDebut
        End If
        If iXFin < 0 Then
            iXFin = Page.Width.Point + iXFin
        End If
        If iYDebut < 0 Then
            ' Negative Y counts up from the bottom edge, for example -30 on A4 (841.89 points
            ' high) gives 811.89.
            iYDebut = Page.Height.Point + iYDebut
        End If
        If iYFin < 0 Then
            iYFin = Page.Height.Point + iYFin
        End If

        _g.DrawLine(m_penDefaut, New XPoint(iXDebut, iYDebut), New XPoint(iXFin, iYFin))

    End Sub

    Public Sub DessineRectangle(ByVal _g As XGraphics, ByVal _rect As RectangleF, ByVal _colorFond As XBrush, ByVal _PenContour As XPen)

        ' A missing fill gives a white, opaque rectangle, not a transparent one.
        If _colorFond Is Nothing Then _colorFond = XBrushes.White
        If _PenContour Is Nothing Then _PenContour = Me.m_penDefaut
        ' The System.Drawing RectangleF is copied field by field into an XRect, with no change of
        ' unit.
        _g.DrawRectangle(_PenContour, _colorFond, New XRect(_rect.X, _rect.Y, _rect.Width, _rect.Height))

    End Sub

    Public Sub DessineText(ByVal _g As XGraphics, ByVal sMonText As String, ByVal iXDebut As Double, ByVal iYDebut As Double, ByVal iXFin As Double, ByVal iYFin As Double, _
                           Optional ByVal iCouleurText As Integer = 9)
        'PointD pour integre des valeurs decimales

        If iXDebut < 0 Then
            iXDebut = Page.Width.Point + iXDebut
        End If
        If iXFin < 0 Then
            iXFin = Page.Width.Point + iXFin
        End If
        If iYDebut < 0 Then
            iYDebut = Page.Height.Point + iYDebut
        End If
        If iYFin < 0 Then
            iYFin = Page.Height.Point + iYFin
        End If

        'Gère la couleur du texte
        Dim couleur As XBrush = appliqueCouleur(iCouleurText)


        ' Always drawn with the default font and anchored at the top left.
        _g.DrawString(sMonText, m_FontDefaut, couleur, New XRect(iXDebut, iYDebut, iXFin, iYFin), XStringFormats.TopLeft)

    End Sub

    Public Sub DessineTextWithRectangleContour(ByVal _g As XGraphics, ByVal _font As XFont, ByVal _text As String, ByVal _rect As RectangleF, ByVal _colorFond As XBrush, ByVal _PenContour As XPen,
                                               ByVal _CouleurText As XBrush, ByVal _Align As XParagraphAlignment)
        Dim ColorFond As XBrush = _colorFond
        Dim CouleurText As XBrush = _CouleurText
        Dim PenContour As XPen = _PenContour

        Dim tf As XTextFormatter = New XTextFormatter(_g)

        ' The frame is drawn before the text so that its fill does not cover the text. Pen and
        ' brush are used as given, with no defaults.
        _g.DrawRectangle(_PenContour, ColorFond, New XRect(_rect.X, _rect.Y, _rect.Width, _rect.Height))
        tf.Alignment = _Align
        ' XTextFormatter wraps the text inside the rectangle and aligns it with the chosen
        ' paragraph alignment.
        tf.DrawString(_text, _font, CouleurText, New XRect(_rect.X, _rect.Y, _rect.Width, _rect.Height))

    End Sub

    Public Sub DessineTextInInvisibleRectangle(ByVal _g As XGraphics, ByVal _font As XFont, ByVal _text As String, ByVal _rect As RectangleF,
                                               ByVal _CouleurText As XBrush, ByVal _Align As XParagraphAlignment)
        ' A Nothing text draws nothing, but an empty string still goes to the formatter.
        If Not _text Is Nothing Then
            Dim CouleurText As XBrush = _CouleurText

            Dim tf As XTextFormatter = New XTextFormatter(_g)

            tf.Alignment = _Align
            tf.DrawString(_text, _font, CouleurText, New XRect(_rect.X, _rect.Y, _rect.Width, _rect.Height))
        End If
    End Sub
    ''' <summary>
    ''' calcul le nombre de ligne utilisées localier dans un conteneur de largeur _largeurConteneur
    ''' </summary>
    Public Function CalculNombreLigneUtilisee(ByVal _size As XSize, _largeurConteneur As Single) As Integer
        ' A default XSize (width and height 0) or a zero-wide container gives 0 lines, which also
        ' avoids dividing by zero below.
        If _size = Nothing Or _largeurConteneur = 0 Then
            Return 0
        Else
            Dim nbLigne As Integer = 1
            If _size.Width > _largeurConteneur Then
                ' Adds whole container widths to the first line: a width of 250 in a container of
                ' 100 gives 1 + Floor(2.5) = 3 lines, and a width of 80 gives 1.
                nbLigne += Math.Floor(_size.Width / _largeurConteneur)
            End If
            Return nbLigne
        End If

    End Function

    Public Function MesureLaChaine(ByVal _g As XGraphics, ByVal _chaine As String, ByVal _xf As XFont, _
                                   ByVal _format As XStringFormat) As XSize
        ' In VB, Nothing compares equal to "", so a Nothing string also gets XSize.Empty without
        ' being measured.
        If _chaine <> "" Then
            Return _g.MeasureString(_chaine, _xf, _format)
        Else
            Return XSize.Empty
        End If
    End Function
    ''' <summary>
    ''' Conversion de pixel en point (idéalement il faudrait faire l'inverse via l'api GDI)
    ''' </summary>
    Public Function ConvertiPixelToPoint(ByVal _tailleEnPx As Single) As Single
        ' 72 points per inch over an assumed 96 pixels per inch: 96 px gives 72 pt, and 12 px
        ' gives 9 pt.
        Return (_tailleEnPx * 72) / 96
    End Function

#Region "gestionCouleur"

    Public Function appliqueCouleur(ByVal iCouleur As Integer) As XBrush
        ' Codes 0 to 9 pick a fixed brush; any other code gives white.
        Select Case iCouleur
            Case 0
                appliqueCouleur = XBrushes.Transparent
            Case 1
                appliqueCouleur = XBrushes.LightBlue
            Case 2
                appliqueCouleur = XBrushes.LightYellow
            Case 3
                appliqueCouleur = XBrushes.Gray
            Case 4
                appliqueCouleur = XBrushes.LightGray
            Case 5
                appliqueCouleur = XBrushes.SeaShell
            Case 6
                appliqueCouleur = XBrushes.DarkSlateGray
            Case 7
                appliqueCouleur = XBrushes.LightGreen
            Case 8
                appliqueCouleur = XBrushes.Red
            Case 9
                appliqueCouleur = XBrushes.Black
            Case Else
                appliqueCouleur = XBrushes.White
        End Select
    End Function

#End Region

#Region "gestion Align"
    Public Function appliqueAlignement(ByVal iAlign As Integer) As XParagraphAlignment
        ' Any code outside 0 to 4 gives Left, the same as code 1.
        Select Case iAlign
            Case 0
                appliqueAlignement = XParagraphAlignment.Default
            Case 1
                appliqueAlignement = XParagraphAlignment.Left
            Case 2
                appliqueAlignement = XParagraphAlignment.Center
            Case 3
                appliqueAlignement = XParagraphAlignment.Justify
            Case 4
                appliqueAlignement = XParagraphAlignment.Right
            Case Else
                appliqueAlignement = XParagraphAlignment.Left
        End Select
    End Function

#End Region

#Region "gestion Style Bordures"
    Public Function appliqueStylePolice(ByVal iStylePolice As Integer) As XFontStyleEx
        ' Each code gives a single style, so no code combines bold and italic; an unknown code
        ' gives Regular.
        Select Case iStylePolice
            Case 0
                appliqueStylePolice = XFontStyleEx.Regular
            Case 1
                appliqueStylePolice = XFontStyleEx.Bold
            Case 2
                appliqueStylePolice = XFontStyleEx.Italic
            Case 3
                appliqueStylePolice = XFontStyleEx.Underline
            Case 4
                appliqueStylePolice = XFontStyleEx.Strikeout
            Case Else
                appliqueStylePolice = XFontStyleEx.Regular
        End Select
    End Function
#End Region


End Class
