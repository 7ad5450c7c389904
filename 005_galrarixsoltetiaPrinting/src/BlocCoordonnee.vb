Imports PdfSharp.Drawing

''' <summary>
''' Name, address and phone lines of the company or of the client.
''' </summary>
Public Class BlocCoordonnee
    Inherits Bloc

    Public Property TitreInterne As String
    Public Property Libelle As String
    Public Property Adresse As String
    Public Property CodePostal As String
    Public Property Ville As String
    Public Property Siret As String
    Public Property Tel1 As String
    Public Property Fax As String

End Class

''' <summary>
''' Draws the contact lines from the block's top-left corner, one under the other: the title
''' (client block), the name in bold, the address, postcode and town, the Siret, then phone and fax
''' on one line. The returned width is the widest line, so the caller can centre the block on it.
''' </summary>
Public Class BlocCoordonneeRenderer
    Inherits BlocRenderer

    Private m_Bloc As BlocCoordonnee
    Private m_Font As Font
    Private m_FontBold As Font
    Private m_FontBoldItalicUnderline As Font
    Private m_pdfTools As PdfTools
    Private m_DessineContour As Boolean

    Public Sub New(ByVal _bloc As BlocCoordonnee, ByVal _font As Font, ByVal _fontBold As Font, ByVal _fontBoldUnderline As Font,
                   ByVal _fontBoldItalicUnderline As Font, ByVal _type As BlocCoordonneeTypeEnum, ByVal _pdfTools As PdfTools,
                   ByVal _dessineContour As Boolean)
        m_Bloc = _bloc
        m_Font = _font
        m_FontBold = _fontBold
        m_FontBoldItalicUnderline = _fontBoldItalicUnderline
        m_pdfTools = _pdfTools
        m_DessineContour = _dessineContour
    End Sub

    Public Overrides Function Render(ByVal g As XGraphics, ByVal rendering As Boolean) As RectangleF
        Dim result As New RectangleF(m_Bloc.Rectangle.Location, Size.Empty)
        Dim position As PointF = m_Bloc.Rectangle.Location
        Dim xFont As XFont = PdfTools.ToXFont(m_Font)
        Dim largeur As Single = m_Bloc.Rectangle.Width

        RenderString(g, rendering, PdfTools.ToXFont(m_FontBoldItalicUnderline), XBrushes.Black, position, result, m_Bloc.TitreInterne, 0, largeur, XStringFormats.TopLeft)
        RenderString(g, rendering, PdfTools.ToXFont(m_FontBold), XBrushes.Black, position, result, m_Bloc.Libelle, 0, largeur, XStringFormats.TopLeft)
        RenderString(g, rendering, xFont, XBrushes.Black, position, result, m_Bloc.Adresse, 0, largeur, XStringFormats.TopLeft)
        RenderString(g, rendering, xFont, XBrushes.Black, position, result, Trim(m_Bloc.CodePostal & " " & m_Bloc.Ville), 0, largeur, XStringFormats.TopLeft)
        RenderString(g, rendering, xFont, XBrushes.Black, position, result, m_Bloc.Siret, 0, largeur, XStringFormats.TopLeft)
        RenderString(g, rendering, xFont, XBrushes.Black, position, result, m_Bloc.Tel1 & m_Bloc.Fax, 0, largeur, XStringFormats.TopLeft)

        If rendering AndAlso m_DessineContour Then
            m_pdfTools.DessineRectangle(g, result, XBrushes.Transparent, m_pdfTools.PenDefaut)
        End If
        Return result
    End Function

End Class
