' Sizes and draws a block holding one text. Render takes the block's own rectangle as its size
' and, when rendering, frames it with the PdfTools default pen and writes the text left-aligned
' inside it. The text is never measured, so the returned size depends only on the block rectangle.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout

Public Class BlocSignatureRenderer
    Inherits BlocRenderer

    Private m_Bloc As BlocSignature = Nothing
    Private m_Font As Font
    Private m_VerticalEspacement As Single
    Private m_pdfTools As PdfTools

    Public Sub New(_bloc As BlocSignature, _font As Font, _pdfTools As PdfTools)
        m_Bloc = _bloc
        m_Font = _font
        m_pdfTools = _pdfTools
    End Sub

    Public Overrides Function Render(g As XGraphics, rendering As Boolean) As RectangleF
        Dim result As New RectangleF(m_Bloc.Rectangle.Location, Size.Empty)
        Dim mFont As XFont = PdfTools.ToXFont(m_Font, New XPdfFontOptions(PdfSharp.Pdf.PdfFontEmbedding.Automatic))
        Dim mColor As XColor = XColors.Black
        Dim mFontBrush As XBrush = New XSolidBrush(mColor)
        Dim mPen As XPen = New XPen(XColor.FromArgb(0, 0, 0), 1)

        Dim gaucheFormatter As XTextFormatter = New XTextFormatter(g)
        Dim centreFormatter As XTextFormatter = New XTextFormatter(g)

        gaucheFormatter.Alignment = XParagraphAlignment.Center
        centreFormatter.Alignment = XParagraphAlignment.Left


        ' Zero or negative dimensions are not copied, so result keeps the empty size and a block
        ' with no rectangle measures as 0 by 0 at its location.
        If m_Bloc.Rectangle.Width > 0 Then
            result.Width = m_Bloc.Rectangle.Width
        End If
        If m_Bloc.Rectangle.Height > 0 Then
            result.Height = m_Bloc.Rectangle.Height
        End If
        Dim locationTIC As PointF = m_Bloc.Rectangle.Location
        ' A measuring pass only returns the size; the frame and the text are drawn when rendering.
        If rendering Then
            m_pdfTools.DessineRectangle(g, result, XBrushes.Transparent, m_pdfTools.PenDefaut)
            ' The text box starts at the block's location, which is also result's origin.
            m_pdfTools.DessineTextInInvisibleRectangle(g, mFont, m_Bloc.Texte, New RectangleF(locationTIC.X, locationTIC.Y, result.Width, result.Height), XBrushes.Black, XParagraphAlignment.Left)
        End If
        Return result
    End Function

End Class
