' BlocInfosLocation carries rental dates, four amounts and a contract number, and
' BlocInfosLocationRendere turns one such block into a stacked text block on a PdfSharp page.
' Render first measures a title, the contract line, two empty placeholder lines and each amount
' line. From those measurements it derives a rectangle whose width is the widest line and whose
' height is the sum of all heights, never smaller than the block's own rectangle. The same method
' only measures when rendering is False and also draws when it is True, so callers can size the
' block before placing it. Fonts are supplied as System.Drawing fonts and converted to embedded
' PdfSharp fonts on every call.
Imports System.Drawing

''' <summary>
''' Only Caution, Arrhes, DepotGarantie, Acompte and NumeroContrat are read by the renderer in this
''' file; DebutLoc and FinLoc are not used there.
''' </summary>
Public Class BlocInfosLocation
 Inherits Bloc

 Public Property DebutLoc As DateTime
 Public Property FinLoc As DateTime

 Public Property Caution As Decimal
 Public Property Arrhes As Decimal
 Public Property DepotGarantie As Decimal
 Public Property Acompte As Decimal

 ''' <summary>
 ''' Must be set before Render runs, because the renderer calls ToString on it, which throws a
 ''' NullReferenceException when it is Nothing.
 ''' </summary>
 Public Property NumeroContrat As String
End Class

''' <summary>
''' Keeps its block, fonts and drawing helper for its whole life; nothing is recomputed between
''' calls except inside Render.
''' </summary>
Public Class BlocInfosLocationRendere
 Inherits BlocRenderer

 Private m_Bloc As BlocInfosLocation

 Private m_Font As Font
 Private m_FontBold As Font
 Private m_FontBoldUnderline As Font
 Private m_FontBoldItalicUnderline As Font

 Private m_VerticalEspacement As Single
 Private m_pdfTools As PdfTools
 ''' <summary>
 ''' When True, Render outlines the final result rectangle with the helper's default pen and a
 ''' transparent fill before any text is drawn.
 ''' </summary>
 Private m_DessineContour As Boolean

 ''' <summary>
 ''' Stores the references as given, with no validation, so a Nothing font or helper only fails
 ''' later inside Render.
 ''' </summary>
 Public Sub New(ByVal _bloc As BlocInfosLocation, _
                ByVal _font As Font, _
                ByVal _fontBold As Font, _
                ByVal _fontBoldUnderline As Font, _
                ByVal _fontBoldItalicUnderline As Font, _
                ByVal _pdfTools As PdfTools, _
                ByVal _dessineContour As Boolean)

  m_Bloc = _bloc
  m_Font = _font
  m_pdfTools = _pdfTools
  m_FontBold = _fontBold
  m_DessineContour = _dessineContour

  m_FontBoldUnderline = _fontBoldUnderline
  m_FontBoldItalicUnderline = _fontBoldItalicUnderline

 End Sub

 ''' <summary>
 ''' Width starts at zero and only ever grows, first to each measured line and then to the block's
 ''' own width; height is the sum of the eight measured heights, raised to the block's height if
 ''' that is larger.
 ''' </summary>
 Public Overrides Function Render(ByVal g As PdfSharp.Drawing.XGraphics, ByVal rendering As Boolean) As System.Drawing.RectangleF

  Dim resultRectangle As New RectangleF(m_Bloc.Rectangle.Location, Size.Empty)

  ' Embedding is set to Always so the produced PDF carries the font data instead of relying on
  ' fonts installed where it is opened.
  Dim xFont As PdfSharp.Drawing.XFont = PdfTools.ToXFont(m_Font, New PdfSharp.Drawing.XPdfFontOptions(PdfSharp.Pdf.PdfFontEmbedding.Always))
  Dim xFontBol As PdfSharp.Drawing.XFont = PdfTools.ToXFont(m_FontBold, New PdfSharp.Drawing.XPdfFontOptions(PdfSharp.Pdf.PdfFontEmbedding.Always))

  Dim xFontBolUnderline As PdfSharp.Drawing.XFont = PdfTools.ToXFont(m_FontBoldUnderline, New PdfSharp.Drawing.XPdfFontOptions(PdfSharp.Pdf.PdfFontEmbedding.Always))
  Dim xFontBolItalicUnderline As PdfSharp.Drawing.XFont = PdfTools.ToXFont(m_FontBoldItalicUnderline, New PdfSharp.Drawing.XPdfFontOptions(PdfSharp.Pdf.PdfFontEmbedding.Always))

  Dim xColor As PdfSharp.Drawing.XColor = PdfSharp.Drawing.XColors.Black
  Dim xBrush As PdfSharp.Drawing.XBrush = New PdfSharp.Drawing.XSolidBrush(xColor)

  Dim pen As PdfSharp.Drawing.XPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(0, 0, 0), 1)


  Dim tfTitle As New PdfSharp.Drawing.Layout.XTextFormatter(g)
  Dim tfCNumLoc As New PdfSharp.Drawing.Layout.XTextFormatter(g)
  Dim tfCaution As New PdfSharp.Drawing.Layout.XTextFormatter(g)

  tfTitle.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Center
  tfCNumLoc.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left

  tfCaution.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Right

  ' The title measurement seeds the width, and each following measurement replaces it only when
  ' wider, so the final width is the maximum over all lines.
  Dim xSizeTitle As PdfSharp.Drawing.XSize = g.MeasureString("Location ", xFontBolItalicUnderline, PdfSharp.Drawing.XStringFormats.TopLeft)
  resultRectangle.Width = xSizeTitle.Width

  Dim xSizeNumLoc As PdfSharp.Drawing.XSize = g.MeasureString("N° contrat: " & m_Bloc.NumeroContrat.ToString(), xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  If (xSizeTitle.Width < xSizeNumLoc.Width) Then resultRectangle.Width = xSizeNumLoc.Width

  ' The date and price placeholders measure an empty string, yet their heights still take part in
  ' the height sum below, exactly like real lines.
  Dim xSizeDateLoc As PdfSharp.Drawing.XSize = g.MeasureString("", xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  If (resultRectangle.Width < xSizeDateLoc.Width) Then resultRectangle.Width = xSizeDateLoc.Width

  Dim xSizePrix As PdfSharp.Drawing.XSize = g.MeasureString("", xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  If (resultRectangle.Width < xSizePrix.Width) Then resultRectangle.Width = xSizePrix.Width

  Dim xSizeCaution As PdfSharp.Drawing.XSize
  ' An amount line exists only for a strictly positive amount; zero or negative falls back to
  ' measuring an empty string. For example Caution 150 with Devise "EUR" gives "Caution: 150 EUR",
  ' where the number follows the current culture's decimal formatting.
  If m_Bloc.Caution > 0 Then
   xSizeCaution = g.MeasureString("Caution: " & m_Bloc.Caution.ToString() & " " & m_Bloc.Devise, xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  Else
   xSizeCaution = g.MeasureString("", xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  End If

  If (resultRectangle.Width < xSizeCaution.Width) Then resultRectangle.Width = xSizeCaution.Width

  Dim xSizeAcompte As PdfSharp.Drawing.XSize
  If m_Bloc.Acompte > 0 Then
   xSizeAcompte = g.MeasureString("Acompte: " & m_Bloc.Acompte.ToString() & " " & m_Bloc.Devise, xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  Else
   xSizeAcompte = g.MeasureString("", xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  End If

  If (resultRectangle.Width < xSizeAcompte.Width) Then resultRectangle.Width = xSizeAcompte.Width

  Dim xSizeDepotGarantie As PdfSharp.Drawing.XSize
  If m_Bloc.DepotGarantie > 0 Then
   xSizeDepotGarantie = g.MeasureString("Dépot Garantie: " & m_Bloc.DepotGarantie.ToString() & " " & m_Bloc.Devise, xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  Else
   xSizeDepotGarantie = g.MeasureString("", xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  End If

  If (resultRectangle.Width < xSizeDepotGarantie.Width) Then resultRectangle.Width = xSizeDepotGarantie.Width

  Dim xSizeArrhes As PdfSharp.Drawing.XSize
  If m_Bloc.Arrhes > 0 Then
   xSizeArrhes = g.MeasureString("Arrhes: " & m_Bloc.Arrhes.ToString() & " " & m_Bloc.Devise, xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  Else
   xSizeArrhes = g.MeasureString("", xFont, PdfSharp.Drawing.XStringFormats.TopLeft)
  End If

  If (resultRectangle.Width < xSizeArrhes.Width) Then resultRectangle.Width = xSizeArrhes.Width

  Dim nLigneTitle As Integer = m_pdfTools.CalculNombreLigneUtilisee(xSizeTitle, m_Bloc.Rectangle.Width)
  Dim nLigneNumLoc As Integer = m_pdfTools.CalculNombreLigneUtilisee(xSizeNumLoc, m_Bloc.Rectangle.Width)
  Dim nLigneDateLoc As Integer = m_pdfTools.CalculNombreLigneUtilisee(xSizeDateLoc, m_Bloc.Rectangle.Width)
  Dim nLignePrix As Integer = m_pdfTools.CalculNombreLigneUtilisee(xSizePrix, m_Bloc.Rectangle.Width)
  Dim nLigneCaution As Integer = m_pdfTools.CalculNombreLigneUtilisee(xSizeCaution, m_Bloc.Rectangle.Width)
  Dim nLigneAcompte As Integer = m_pdfTools.CalculNombreLigneUtilisee(xSizeAcompte, m_Bloc.Rectangle.Width)
  Dim nLigneDepotGarantie As Integer = m_pdfTools.CalculNombreLigneUtilisee(xSizeDepotGarantie, m_Bloc.Rectangle.Width)
  Dim nLigneArrhes As Integer = m_pdfTools.CalculNombreLigneUtilisee(xSizeArrhes, m_Bloc.Rectangle.Width)

  Dim nLigne As Integer = nLigneTitle + _
                          nLigneNumLoc + _
                          nLigneDateLoc + _
                          nLignePrix + _
                          nLigneCaution + _
                          nLigneAcompte + _
                          nLigneDepotGarantie + _
                          nLigneArrhes

  ' Because placeholders and skipped amount lines are measured too, the reserved height covers
  ' every slot even when fewer lines are actually drawn.
  Dim hauteurTexte As Double = (xSizeTitle.Height + _
                                xSizeNumLoc.Height + _
                                xSizeDateLoc.Height + _
                                xSizePrix.Height + _
                                xSizeCaution.Height + _
                                xSizeAcompte.Height + _
                                xSizeDepotGarantie.Height + _
                                xSizeArrhes.Height)

  resultRectangle.Height = hauteurTexte

  ' Example: a block of 200 by 50 with text measuring 150 wide and 80 high yields a result of 200
  ' by 80, since each dimension keeps the larger value.
  If (m_Bloc.Rectangle.Width > resultRectangle.Width) Then resultRectangle.Width = m_Bloc.Rectangle.Width
  If (m_Bloc.Rectangle.Height > resultRectangle.Height) Then resultRectangle.Height = m_Bloc.Rectangle.Height

  Dim point As PointF
  ' Drawing starts at the block's top-left corner, and each drawn line moves the Y coordinate down
  ' by its own measured height.
  point = m_Bloc.Rectangle.Location

  ' With rendering False nothing is drawn, and the caller only receives the computed rectangle.
  If rendering Then

   If (m_DessineContour) Then m_pdfTools.DessineRectangle(g, resultRectangle, PdfSharp.Drawing.XBrushes.Transparent, m_pdfTools.PenDefaut)

   ' Each line gets a text rectangle as wide as the whole result and as tall as its measured
   ' height, left-aligned.
   m_pdfTools.DessineTextInInvisibleRectangle(g, xFontBolItalicUnderline, "Location", _
                                              New RectangleF(point.X, point.Y, resultRectangle.Width, xSizeTitle.Height), PdfSharp.Drawing.XBrushes.Black, _
                                              PdfSharp.Drawing.Layout.XParagraphAlignment.Left)

   point.Y += xSizeTitle.Height
   m_pdfTools.DessineTextInInvisibleRectangle(g, xFont, "N° contrat: " & m_Bloc.NumeroContrat.ToString(), _
                                              New RectangleF(point.X, point.Y, resultRectangle.Width, xSizeNumLoc.Height), PdfSharp.Drawing.XBrushes.Black, _
                                              PdfSharp.Drawing.Layout.XParagraphAlignment.Left)

   point.Y += xSizeNumLoc.Height

   ' Y advances only when a line is drawn, so the visible amount lines stack with no gaps, in the
   ' order caution, acompte, dépôt garantie, arrhes.
   If m_Bloc.Caution > 0 Then
    m_pdfTools.DessineTextInInvisibleRectangle(g, xFont, "Caution: " & m_Bloc.Caution.ToString() & " " & m_Bloc.Devise, _
                                               New RectangleF(point.X, point.Y, resultRectangle.Width, xSizeCaution.Height), PdfSharp.Drawing.XBrushes.Black, _
                                               PdfSharp.Drawing.Layout.XParagraphAlignment.Left)

    point.Y += xSizeCaution.Height
   End If

   If m_Bloc.Acompte > 0 Then
    m_pdfTools.DessineTextInInvisibleRectangle(g, xFont, "Acompte: " & m_Bloc.Acompte.ToString() & " " & m_Bloc.Devise, _
                                               New RectangleF(point.X, point.Y, resultRectangle.Width, xSizeCaution.Height), PdfSharp.Drawing.XBrushes.Black, _
                                               PdfSharp.Drawing.Layout.XParagraphAlignment.Left)


    point.Y += xSizeAcompte.Height
   End If

   If m_Bloc.DepotGarantie > 0 Then
    m_pdfTools.DessineTextInInvisibleRectangle(g, xFont, "Dépot Garantie: " & m_Bloc.DepotGarantie.ToString() & " " & m_Bloc.Devise, _
                                               New RectangleF(point.X, point.Y, resultRectangle.Width, xSizeCaution.Height), PdfSharp.Drawing.XBrushes.Black, _
                                               PdfSharp.Drawing.Layout.XParagraphAlignment.Left)

    point.Y += xSizeDepotGarantie.Height
   End If

   If m_Bloc.Arrhes > 0 Then
    m_pdfTools.DessineTextInInvisibleRectangle(g, xFont, "Arrhes: " & m_Bloc.Arrhes.ToString() & " " & m_Bloc.Devise, _
                                               New RectangleF(point.X, point.Y, resultRectangle.Width, xSizeCaution.Height), PdfSharp.Drawing.XBrushes.Black, _
                                               PdfSharp.Drawing.Layout.XParagraphAlignment.Left)

    point.Y += xSizeArrhes.Height
   End If

  End If


  ' The same rectangle is returned whether or not anything was drawn, which keeps the measuring
  ' call and the drawing call consistent.
  Return resultRectangle
 End Function


End Class
