' Sizes and draws a title block. Render builds a bold font 1.4 times the size of the configured
' font and measures the title on one line. It then widens or heightens that size to the block
' rectangle when the rectangle is larger. When rendering, the title is drawn centred in a
' transparent frame outlined with the PdfTools default pen; otherwise only the size is returned.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout

Public Class BlocTitreRenderer
    Inherits BlocRenderer

    Private m_Bloc As BlocTitre = Nothing
    Private m_Font As Font
    Private m_FontBold As Font
    Private m_FontBoldUnderline As Font
    Private m_FontBoldItalicUnderline As Font
    Private m_VerticalEspacement As Single
    Private m_pdfTools As PdfTools

    Public Sub New(_bloc As BlocTitre, _font As Font, _fontBold As Font, _fontBoldUnderline As Font, _fontBoldItalicUnderline As Font, _pdfTools As PdfTools)
        m_Bloc = _bloc
        m_Font = _font
        m_FontBold = _fontBold
        m_pdfTools = _pdfTools
        m_FontBoldItalicUnderline = _fontBoldItalicUnderline
    End Sub

    Public Overrides Function Render(g As XGraphics, rendering As Boolean) As RectangleF
        Dim result As New RectangleF(m_Bloc.Rectangle.Location, Size.Empty)
        ' With a 10-point configured font the title is measured and drawn at 14 points in bold;
        ' the style of the configured font is not carried over.
        Dim coef As Double = 1.4
        Dim mFont As XFont = New XFont(m_Font.OriginalFontName, m_Font.Size * coef, XFontStyleEx.Bold)
        Dim mColor As XColor = XColors.Blue
        Dim mFontBrush As XBrush = New XSolidBrush(mColor)

        Dim locationTIC As PointF = m_Bloc.Rectangle.Location


        Dim gaucheFormatter As XTextFormatter = New XTextFormatter(g)
        Dim centreFormatter As XTextFormatter = New XTextFormatter(g)

        gaucheFormatter.Alignment = XParagraphAlignment.Center
        centreFormatter.Alignment = XParagraphAlignment.Left

        Dim tailleTitre As XSize = g.MeasureString(m_Bloc.Titre, mFont, XStringFormats.Center)
        Dim nbLignes As Integer = m_pdfTools.CalculNombreLigneUtilisee(tailleTitre, m_Bloc.Rectangle.Width)
        'on mesure la largeur
        result.Width = tailleTitre.Width
        result.Height = tailleTitre.Height + 1

        'si rectangle plus large que le texte mis en forme dans une ligne
        'on le redimensionne retenant la largeur du rectangle
        If m_Bloc.Rectangle.Width > result.Width Then
            result.Width = m_Bloc.Rectangle.Width
        End If
        ' A title measured 16.8 high in a rectangle 30 high gets a height of 30; the result never
        ' shrinks below the measured text.
        If m_Bloc.Rectangle.Height > result.Height Then
            result.Height = m_Bloc.Rectangle.Height
        End If
        ' A measuring pass only returns the size; the frame and the title are drawn when rendering.
        If rendering Then
            ' The title is laid out in result, not in the block rectangle, so a title wider than
            ' the block keeps its measured width.
            m_pdfTools.DessineTextWithRectangleContour(g, mFont, m_Bloc.Titre, result, XBrushes.Transparent, m_pdfTools.PenDefaut, XBrushes.Black, XParagraphAlignment.Center)
        End If
        Return result
    End Function
End Class
