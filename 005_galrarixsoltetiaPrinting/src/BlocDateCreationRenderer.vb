' Draws a one-line creation-date label on a PDF page. The label prefix and the bloc's short date
' are measured, the bloc's rectangle is grown to fit that text, and the text is drawn
' right-aligned in it through the PdfTools helper. The rectangle actually used is returned to the
' caller.
Option Strict On
Option Explicit On
Imports galrarix.soltetia.CoreStd
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp
Imports PdfSharp.Pdf

Public Class BlocDateCreationRenderer
    Inherits BlocRenderer

    ''' <summary>
    ''' Prefix placed before the date; the measuring and drawing calls each build the same
    ''' concatenation, so both must change together.
    ''' </summary>
    Private Const cstLib As String = "Date création : "
    Private m_Bloc As BlocDateCreation
    Private m_Font As Font
    Private m_VerticalEspacement As Single 'marge top, mais aussi entre deux lignes
    Private m_dateCreation As DateTime

    Private m_pdfTools As PdfTools
    ''' <summary>
    ''' A missing date falls back to the clock time at the moment of construction.
    ''' </summary>
    Sub New(ByVal _bloc As BlocDateCreation, ByVal _font As Font, ByVal _dateCreation As Nullable(Of DateTime), ByVal _pdfTools As PdfTools)
        m_Bloc = _bloc
        m_Font = _font
        m_pdfTools = _pdfTools

        If _dateCreation.HasValue Then
            m_dateCreation = _dateCreation.Value
        Else
            m_dateCreation = DateTime.Now
        End If

    End Sub


    Public Overrides Function Render(ByVal g As XGraphics, ByVal rendering As Boolean) As RectangleF

        ' Starts at the bloc's top-left corner with zero size; width and height are filled in
        ' below.
        Dim resultat As New RectangleF(m_Bloc.Rectangle.Location, Size.Empty)

        Dim _font As XFont = PdfTools.ToXFont(m_Font, New XPdfFontOptions(PdfFontEmbedding.Automatic))
        Dim _color As XColor = XColors.Black
        Dim _brush As XBrush = New XSolidBrush(_color)
        Dim _pen As XPen = New XPen(XColor.FromArgb(0, 0, 0), 1)
        Dim _Position As PointF = m_Bloc.Rectangle.Location()
        Dim tf As XTextFormatter = New XTextFormatter(g) 'Met le texte dans un rectangle
        Dim tfCenter As XTextFormatter = New XTextFormatter(g)

        tf.Alignment = XParagraphAlignment.Center
        tfCenter.Alignment = XParagraphAlignment.Left


        'Calcul de la hauteur du texte
        Dim tailleTexte As XSize = g.MeasureString(cstLib & m_Bloc.DateCreation.ToShortDateString, _font, XStringFormats.TopLeft)


        resultat.Width = CType(tailleTexte.Width, Single)
        resultat.Height = CType(tailleTexte.Height, Single)

        ' Each side takes the larger of the text size and the bloc size, so the result never
        ' shrinks below the declared rectangle: text 80×12 in a 100×10 bloc gives 100×12.
        If m_Bloc.Rectangle.Width > resultat.Width Then resultat.Width = m_Bloc.Rectangle.Width
        If m_Bloc.Rectangle.Height > resultat.Height Then resultat.Height = m_Bloc.Rectangle.Height
        m_pdfTools.DessineTextInInvisibleRectangle(g, _font, cstLib & m_Bloc.DateCreation.ToShortDateString, resultat, XBrushes.Black, XParagraphAlignment.Right)

        Return resultat

    End Function

End Class
