' Draws a fixed-layout observation block with PdfSharp onto an XGraphics surface, anchored at the
' block's own rectangle. Render frames the block and then hands off to a layout method. That
' method cuts the block into stacked bands: a title, a split subtitle row, two side-by-side
' content panes and a four-cell signature row. Each band has a dedicated drawing method. Every
' position is an absolute offset from m_Bloc.Rectangle.Location, so the layout never grows with
' the length of the texts. All strokes and text go through the shared PdfTools instance, using
' fonts prepared in the constructor.
Imports galrarix.soltetia.ServiceStd
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports galrarix.soltetia.CoreStd

Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports galrarix.soltetia.Printing.mdStyle
Imports PdfSharp.Fonts




Public Class BlocObservationRenderer
    Inherits BlocRenderer

    ''' <summary>
    ''' Supplies both the anchor rectangle and every string drawn; each layout method reads
    ''' m_Bloc.Rectangle directly rather than the rectangle it is passed.
    ''' </summary>
    Dim m_Bloc As BlocObservation

    Dim m_Font As Font
    Dim m_FontBold As Font
    Dim m_FontBoldUnderline As Font
    Dim m_FontBoldItalicUnderline As Font
    Dim m_MiniFont As Font
    ''' <summary>
    ''' The only font kept as an XFont from the start; every other font is converted with
    ''' PdfTools.ToXFont at each draw call.
    ''' </summary>
    Dim m_MiniFontBold As XFont

    Dim m_StyleBoldUnderline As FontStyle = FontStyle.Bold Or FontStyle.Underline
    Dim m_StyleBoldItalicUnderline As FontStyle = FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline

    Dim m_VerticalEspacement As Single
    Dim m_pdfTools As PdfTools

    ''' <summary>
    ''' Brush, color, pen and font set up in the constructor; m_xf is derived from the caller's font
    ''' before m_Font is replaced below.
    ''' </summary>
    Dim m_xf As XFont
    Dim m_xc As XColor
    Dim m_xb As XBrush

    Dim m_pen As XPen

    ''' <summary>
    ''' Bound to a specific XGraphics, so Render recreates both formatters on every call.
    ''' </summary>
    Dim m_tfCenter As XTextFormatter
    Dim m_tfLeft As XTextFormatter

    Public Sub New(_bloc As BlocObservation, _font As Font, _pdfTools As PdfTools)
        m_Bloc = _bloc
        m_Font = _font
        m_pdfTools = _pdfTools

        ' Runs while m_Font still holds the font passed in, so m_xf reflects the caller's font
        ' rather than the Arial 8 assigned afterwards.
        m_xf = PdfTools.ToXFont(m_Font, New XPdfFontOptions(PdfFontEmbedding.Automatic))

        m_xc = XColors.Black
        m_xb = New XSolidBrush(m_xc)


        m_pen = New XPen(XColor.FromArgb(0, 0, 0), 1.0)



        ' Replaces the caller's font, so all regular body text is Arial 8 in world units (drawing
        ' units) whatever _font was.
        m_Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.World)
        m_FontBold = New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.World)
        ' Must come after the reassignment above because it reads m_Font: 8 × 0.9 gives a 7.2 bold
        ' font for the signature labels.
        m_MiniFontBold = New XFont(m_Font.OriginalFontName, m_Font.Size * 0.9, XFontStyleEx.Bold)
        m_FontBoldUnderline = New Font("Arial", 10, m_StyleBoldUnderline, GraphicsUnit.World)
        m_FontBoldItalicUnderline = New Font("Arial", 10, m_StyleBoldItalicUnderline, GraphicsUnit.World)

        ' Tiny 4-unit font used for the line repeated under each signature label.
        m_MiniFont = New Font("Arial", 4, FontStyle.Regular, GraphicsUnit.World)

    End Sub

    Public Overrides Function Render(g As XGraphics, rendering As Boolean) As RectangleF

        m_tfCenter = New XTextFormatter(g)
        m_tfLeft = New XTextFormatter(g)

        m_tfCenter.Alignment = XParagraphAlignment.Center
        m_tfLeft.Alignment = XParagraphAlignment.Left

        ' Starts at the block location with zero size and copies width and height only when
        ' positive. For example, a Rectangle of (10, 50, 400, -1) yields (10, 50, 400, 0).
        Dim _result As New RectangleF(m_Bloc.Rectangle.Location, Size.Empty)
        If m_Bloc.Rectangle.Width > 0 Then
            _result.Width = m_Bloc.Rectangle.Width
        End If
        If m_Bloc.Rectangle.Height > 0 Then
            _result.Height = m_Bloc.Rectangle.Height
        End If

        ' Transparent fill, so only the outline of the whole block is drawn.
        m_pdfTools.DessineRectangle(g, _result, XBrushes.Transparent, m_pdfTools.PenDefaut)

        ' The bands below always span 150 units in height (20 + 20 + 60 + 50), regardless of the
        ' height returned in _result.
        DessineContenuBlocObservation(g, rendering, _result)

        Return _result
    End Function


    Private Sub DessineContenuBlocObservation(g As XGraphics, rendering As Boolean, _result As RectangleF)
        ' Bands start at y offsets 0, 20, 40 and 100. Because the content panes are 60 tall, the
        ' signature row begins exactly where they end. With a width of 400, the right pane starts
        ' at X + 200.
        Dim Locpos1 As PointF = m_Bloc.Rectangle.Location
        Dim Locpos2 As New PointF(m_Bloc.Rectangle.Location.X, m_Bloc.Rectangle.Location.Y + 20)
        Dim Locpos3 As New PointF(m_Bloc.Rectangle.Location.X, m_Bloc.Rectangle.Location.Y + 40)
        Dim Locpos4 As New PointF(m_Bloc.Rectangle.Location.X + m_Bloc.Rectangle.Width / 2, m_Bloc.Rectangle.Location.Y + 40)
        Dim Locpos5 As New PointF(m_Bloc.Rectangle.Location.X, m_Bloc.Rectangle.Location.Y + 100)

        ' CInt rounds half-widths with banker's rounding. For example, a width of 401 gives 200.5,
        ' which becomes 200, while the right pane still starts at X + 200.5.
        Dim blocTitre As RectangleF = New RectangleF(Locpos1, New Size(CInt(m_Bloc.Rectangle.Width), 20))
        Dim blocSousTitreAllerRetour As RectangleF = New RectangleF(Locpos2, New Size(CInt(m_Bloc.Rectangle.Width), 20))
        Dim blocContenuAller As RectangleF = New RectangleF(Locpos3, New Size(CInt(m_Bloc.Rectangle.Width / 2), 60))
        Dim blocContenuRetour As RectangleF = New RectangleF(Locpos4, New Size(CInt(m_Bloc.Rectangle.Width / 2), 60))
        Dim blocSignature As RectangleF = New RectangleF(Locpos5, New Size(CInt(m_Bloc.Rectangle.Width), 50))

        ' Later calls paint over earlier ones, so the order fixes which fills stay visible where
        ' bands meet.
        DessineTitreBloc(g, rendering, blocTitre)
        DessineAllBlocSousTitreAllerRetour(g, rendering, blocSousTitreAllerRetour)
        DessineContenuAller(g, rendering, blocContenuAller)
        DessineContenuRetour(g, rendering, blocContenuRetour)
        DessineAllBlocSignature(g, rendering, blocSignature)
    End Sub

    Private Sub DessineTitreBloc(g As XGraphics, rendering As Boolean, _rectTitre As RectangleF)
        m_pdfTools.DessineRectangle(g, _rectTitre, XBrushes.SlateGray, m_pdfTools.PenDefaut)
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_FontBold), m_Bloc.Titrebloc, New RectangleF(_rectTitre.Location.X, _rectTitre.Location.Y, _rectTitre.Width, _rectTitre.Height), XBrushes.Black, XParagraphAlignment.Center)
    End Sub

    Private Sub DessineAllBlocSousTitreAllerRetour(g As XGraphics, rendering As Boolean, _rectSousTitreAllerRetour As RectangleF)
        ' Recomputes the two halves from m_Bloc.Rectangle at y + 20, the same row as the rectangle
        ' passed in.
        Dim LocSousTitres1 As New PointF(m_Bloc.Rectangle.Location.X, m_Bloc.Rectangle.Location.Y + 20)
        Dim LocSousTitres2 As New PointF(m_Bloc.Rectangle.Location.X + m_Bloc.Rectangle.Width / 2, m_Bloc.Rectangle.Location.Y + 20)
        Dim blocSousTitreAller As RectangleF = New RectangleF(LocSousTitres1, New Size(CInt(m_Bloc.Rectangle.Width / 2), 20))
        Dim blocSousTitreRetour As RectangleF = New RectangleF(LocSousTitres2, New Size(CInt(m_Bloc.Rectangle.Width / 2), 20))

        ' The full-width khaki band is drawn first and then painted over by the two light gray
        ' halves.
        m_pdfTools.DessineRectangle(g, _rectSousTitreAllerRetour, XBrushes.Khaki, m_pdfTools.PenDefaut)

        m_pdfTools.DessineRectangle(g, blocSousTitreAller, XBrushes.LightGray, m_pdfTools.PenDefaut)
        m_pdfTools.DessineRectangle(g, blocSousTitreRetour, XBrushes.LightGray, m_pdfTools.PenDefaut)

        ' The text box is moved 5 units down and shortened by 5, so the text starts below the top
        ' edge while the bottom edge stays put.
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_FontBold), m_Bloc.SousTitreAller, _
                                                    New RectangleF(blocSousTitreAller.Location.X, blocSousTitreAller.Location.Y + 5, _
                                                    blocSousTitreAller.Width, blocSousTitreAller.Height - 5), _
                                                    XBrushes.Black, XParagraphAlignment.Center)
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_FontBold), m_Bloc.SousTitreRetour, _
                                            New RectangleF(blocSousTitreRetour.Location.X, blocSousTitreRetour.Location.Y + 5, _
                                            blocSousTitreRetour.Width, blocSousTitreRetour.Height - 5), _
                                            XBrushes.Black, XParagraphAlignment.Center)
    End Sub

    Private Sub DessineContenuAller(g As XGraphics, rendering As Boolean, _rectContenuAller As RectangleF)
        ' The outer frame is drawn and then a second frame starting 15 units lower, which splits
        ' the pane into a 15-unit header strip and a 45-unit body.
        m_pdfTools.DessineRectangle(g, _rectContenuAller, XBrushes.Transparent, m_pdfTools.PenDefaut)
        m_pdfTools.DessineRectangle(g, _
                                    New RectangleF(_rectContenuAller.Location.X, _rectContenuAller.Location.Y + 15, _rectContenuAller.Width, _rectContenuAller.Height - 15), _
                                    XBrushes.Transparent, m_pdfTools.PenDefaut)

        ' The date sits inside the header strip at +5, and the observation starts at +20, 5 units
        ' below the divider. Both boxes are inset 5 units from the left, and their right edges
        ' stay on the pane edge.
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_Font), m_Bloc.TexteDateLivraisonReelle, New RectangleF(_rectContenuAller.Location.X + 5, _rectContenuAller.Location.Y + 5, _rectContenuAller.Width - 5, _rectContenuAller.Height - 5), XBrushes.Black, XParagraphAlignment.Left)
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_Font), m_Bloc.TexteObservation1, New RectangleF(_rectContenuAller.Location.X + 5, _rectContenuAller.Location.Y + 20, _rectContenuAller.Width - 5, _rectContenuAller.Height - 20), XBrushes.Black, XParagraphAlignment.Left)

    End Sub

    Private Sub DessineContenuRetour(g As XGraphics, rendering As Boolean, _rectContenuRetour As RectangleF)
        ' Mirrors the left pane: same 15-unit header split and +5 and +20 text offsets, but with
        ' the return date and the second observation.
        m_pdfTools.DessineRectangle(g, _rectContenuRetour, XBrushes.Transparent, m_pdfTools.PenDefaut)
        m_pdfTools.DessineRectangle(g, _
            New RectangleF(_rectContenuRetour.Location.X, _rectContenuRetour.Location.Y + 15, _rectContenuRetour.Width, _rectContenuRetour.Height - 15), _
            XBrushes.Transparent, m_pdfTools.PenDefaut)

        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_Font), m_Bloc.TexteDateRetourReel, New RectangleF(_rectContenuRetour.Location.X + 5, _rectContenuRetour.Location.Y + 5, _rectContenuRetour.Width - 5, _rectContenuRetour.Height - 5), XBrushes.Black, XParagraphAlignment.Left)
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_Font), m_Bloc.TexteObservation2, New RectangleF(_rectContenuRetour.Location.X + 5, _rectContenuRetour.Location.Y + 20, _rectContenuRetour.Width - 5, _rectContenuRetour.Height - 20), XBrushes.Black, XParagraphAlignment.Left)
    End Sub

    Private Sub DessineAllBlocSignature(g As XGraphics, rendering As Boolean, _rectAllSignature As RectangleF)
        ' Four quarter-width cells on the row at y + 100. With a width of 400, they start at X, X
        ' + 100, X + 200 and X + 300, each 100 wide and 50 tall.
        Dim LocSignature1 As New PointF(m_Bloc.Rectangle.Location.X, m_Bloc.Rectangle.Location.Y + 100)
        Dim LocSignature2 As New PointF(m_Bloc.Rectangle.Location.X + m_Bloc.Rectangle.Width / 4, m_Bloc.Rectangle.Location.Y + 100)
        Dim LocSignature3 As New PointF(m_Bloc.Rectangle.Location.X + 2 * (m_Bloc.Rectangle.Width / 4), m_Bloc.Rectangle.Location.Y + 100)
        Dim LocSignature4 As New PointF(m_Bloc.Rectangle.Location.X + 3 * (m_Bloc.Rectangle.Width / 4), m_Bloc.Rectangle.Location.Y + 100)

        Dim blocSignature1 As RectangleF = New RectangleF(LocSignature1, New Size(CInt(m_Bloc.Rectangle.Width / 4), 50))
        Dim blocSignature2 As RectangleF = New RectangleF(LocSignature2, New Size(CInt(m_Bloc.Rectangle.Width / 4), 50))
        Dim blocSignature3 As RectangleF = New RectangleF(LocSignature3, New Size(CInt(m_Bloc.Rectangle.Width / 4), 50))
        Dim blocSignature4 As RectangleF = New RectangleF(LocSignature4, New Size(CInt(m_Bloc.Rectangle.Width / 4), 50))

        ' The full-row frame is drawn before the four cells, whose outlines are then stroked on
        ' top.
        m_pdfTools.DessineRectangle(g, _rectAllSignature, XBrushes.Transparent, m_pdfTools.PenDefaut)

        m_pdfTools.DessineRectangle(g, blocSignature1, XBrushes.Transparent, m_pdfTools.PenDefaut)
        m_pdfTools.DessineRectangle(g, blocSignature2, XBrushes.Transparent, m_pdfTools.PenDefaut)
        m_pdfTools.DessineRectangle(g, blocSignature3, XBrushes.Transparent, m_pdfTools.PenDefaut)
        m_pdfTools.DessineRectangle(g, blocSignature4, XBrushes.Transparent, m_pdfTools.PenDefaut)

        ' Each cell gets its own label in the prebuilt 7.2 bold font, centred and 5 units below
        ' the cell's top.
        m_pdfTools.DessineTextInInvisibleRectangle(g, m_MiniFontBold, m_Bloc.TexteSignature1, _
                                        New RectangleF(blocSignature1.Location.X, blocSignature1.Location.Y + 5, _
                                        blocSignature1.Width, blocSignature1.Height - 5), _
                                        XBrushes.Black, XParagraphAlignment.Center)
        m_pdfTools.DessineTextInInvisibleRectangle(g, m_MiniFontBold, m_Bloc.TexteSignature2, _
                                    New RectangleF(blocSignature2.Location.X, blocSignature2.Location.Y + 5, _
                                    blocSignature2.Width, blocSignature2.Height - 5), _
                                    XBrushes.Black, XParagraphAlignment.Center)
        m_pdfTools.DessineTextInInvisibleRectangle(g, m_MiniFontBold, m_Bloc.TexteSignature3, _
                                    New RectangleF(blocSignature3.Location.X, blocSignature3.Location.Y + 5, _
                                    blocSignature3.Width, blocSignature3.Height - 5), _
                                    XBrushes.Black, XParagraphAlignment.Center)
        m_pdfTools.DessineTextInInvisibleRectangle(g, m_MiniFontBold, m_Bloc.TexteSignature4, _
                                    New RectangleF(blocSignature4.Location.X, blocSignature4.Location.Y + 5, _
                                    blocSignature4.Width, blocSignature4.Height - 5), _
                                    XBrushes.Black, XParagraphAlignment.Center)

        ' The same TexteSousSignature string is repeated in all four cells, 15 units below the
        ' top. The box height is only reduced by 5, so each text box reaches 10 units past the
        ' bottom of its 50-unit cell.
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_MiniFont), m_Bloc.TexteSousSignature, _
                                        New RectangleF(blocSignature1.Location.X, blocSignature1.Location.Y + 15, _
                                        blocSignature1.Width, blocSignature1.Height - 5), _
                                        XBrushes.Black, XParagraphAlignment.Center)
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_MiniFont), m_Bloc.TexteSousSignature, _
                                                New RectangleF(blocSignature2.Location.X, blocSignature2.Location.Y + 15, _
                                                blocSignature2.Width, blocSignature2.Height - 5), _
                                                XBrushes.Black, XParagraphAlignment.Center)
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_MiniFont), m_Bloc.TexteSousSignature, _
                                                New RectangleF(blocSignature3.Location.X, blocSignature3.Location.Y + 15, _
                                                blocSignature3.Width, blocSignature3.Height - 5), _
                                                XBrushes.Black, XParagraphAlignment.Center)
        m_pdfTools.DessineTextInInvisibleRectangle(g, PdfTools.ToXFont(m_MiniFont), m_Bloc.TexteSousSignature, _
                                                New RectangleF(blocSignature4.Location.X, blocSignature4.Location.Y + 15, _
                                                blocSignature4.Width, blocSignature4.Height - 5), _
                                                XBrushes.Black, XParagraphAlignment.Center)
    End Sub

End Class
