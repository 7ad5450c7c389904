' BlocRecapFactureRenderer draws a fixed two-column table at the block's location. It fills the
' block rectangle in gray, writes four labelled rows with a rule under each, and then writes a
' total row whose label depends on the sign of TotalGeneral, underlined twice. The amounts of the
' first four rows are literal constants in the code, and every amount goes through
' MontantToString. Column widths are fixed in points, so the table does not follow the block's
' width.
Imports System.Drawing

Partial Public Class BlocRecapFactureRenderer
 Inherits BlocRenderer

 Private m_Bloc As BlocRecapFacture
 Private m_font As Font
 Private m_fontTotal As Font

 ''' <summary>
 ''' Leaves every field as Nothing, so Render throws on m_Bloc unless the fields are filled some
 ''' other way.
 ''' </summary>
 Public Sub New()
 End Sub

 Public Sub New(ByVal _bloc As BlocRecapFacture, ByVal _fontTotal As Font, ByVal _FontLignes As Font)
  m_Bloc = _bloc
  m_font = _FontLignes
  m_fontTotal = _fontTotal
 End Sub

 ''' <summary>
 ''' Uses the same font for the rows and the total.
 ''' </summary>
 Public Sub New(ByVal _bloc As BlocRecapFacture, ByVal _font As Font)
  m_Bloc = _bloc
  m_font = _font
  m_fontTotal = _font
 End Sub


 ''' <summary>
 ''' Draws a horizontal rule at the bottom of a row, from the row's left X to the right edge of the
 ''' amount column, with position1.Y used for both ends. Example: position1 (50,100), position2.X
 ''' 450, height 20 and column 100 give a line from (50,120) to (550,120), plus a second one at Y
 ''' 123 when doubled.
 ''' </summary>
 Private Sub DrawTrait(ByVal _g As PdfSharp.Drawing.XGraphics, _
                       ByVal _pen As PdfSharp.Drawing.XPen, _
                       ByVal position1 As PointF, _
                       ByVal position2 As PointF, _
                       ByVal _HauteurLigne As Double, _
                       ByVal _TaileColonneMontant As Double, _
                       ByVal _doubleTraite As Boolean)

  Dim x1 As New PdfSharp.Drawing.XPoint(position1.X, position1.Y + _HauteurLigne)
  Dim x2 As New PdfSharp.Drawing.XPoint(position2.X + _TaileColonneMontant, position1.Y + _HauteurLigne)

  _g.DrawLine(_pen, x1, x2)

  If (_doubleTraite) Then
   x1.Y += 3
   x2.Y += 3
   _g.DrawLine(_pen, x1, x2)
  End If

 End Sub


 ''' <summary>
 ''' Draws on every call, whatever the value of rendering, and returns a copy of the block
 ''' rectangle, so the reported size never depends on the content.
 ''' </summary>
 Public Overrides Function Render(ByVal g As PdfSharp.Drawing.XGraphics, ByVal rendering As Boolean) As RectangleF
  Dim resultRectangle As New RectangleF(m_Bloc.Rectangle.Location, m_Bloc.Rectangle.Size)

  ' Both fonts are rebuilt as bold from the family name and size of the supplied fonts;
  ' resizetotal 1.2 only stretches the total row.
  Dim xFont As PdfSharp.Drawing.XFont = New PdfSharp.Drawing.XFont(m_font.OriginalFontName, m_font.Size, PdfSharp.Drawing.XFontStyleEx.Bold)
  Dim resizetotal As Double = 1.2
  Dim xFontTotal As PdfSharp.Drawing.XFont = New PdfSharp.Drawing.XFont(m_fontTotal.OriginalFontName, m_fontTotal.Size, PdfSharp.Drawing.XFontStyleEx.Bold)


  Dim xColor As PdfSharp.Drawing.XColor = PdfSharp.Drawing.XColors.Black
  Dim xBrush As PdfSharp.Drawing.XBrush = New PdfSharp.Drawing.XSolidBrush(xColor)
  Dim xBrushFoodGrey As PdfSharp.Drawing.XBrush = PdfSharp.Drawing.XBrushes.Transparent
  Dim xBrushFoodWhite As PdfSharp.Drawing.XBrush = PdfSharp.Drawing.XBrushes.Transparent

  Dim pen As New PdfSharp.Drawing.XPen(xColor)
  pen.Width = 1

  Dim tfLigneRight As New PdfSharp.Drawing.Layout.XTextFormatter(g)
  tfLigneRight.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Right

  Dim tfLigneCenter As New PdfSharp.Drawing.Layout.XTextFormatter(g)
  tfLigneCenter.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left

  ' One row height, derived from the row font size, is shared by every row and by the rule
  ' offsets.
  Dim heightLigne As Double = CalculHauteurLigne(xFont.Size)

  ' The amount column starts 400 points right of each row's start and is 100 wide, so the table
  ' spans 500 points.
  Dim widthColonneNom As Double = 400
  Dim widthColonneMontant As Double = 100

  Dim startPosition As PointF
  startPosition = m_Bloc.Rectangle.Location
  Dim newPosition, textPosition As PointF
  textPosition = startPosition
  ' A 5-point inset moves label text right and down and amount text left and down inside their
  ' cells.
  Dim pointNum As Integer = 5
  Dim textPoint As PointF
  textPoint = m_Bloc.Rectangle.Location

  ' Filling the whole block in gray happens before any text, so the text is drawn on top of it.
  g.DrawRectangle(PdfSharp.Drawing.XBrushes.Gray, New PdfSharp.Drawing.XRect(resultRectangle.X, resultRectangle.Y, resultRectangle.Width, resultRectangle.Height))


  tfLigneCenter.DrawString("Prestations ", xFont, xBrush, New PdfSharp.Drawing.XRect(startPosition.X + pointNum, startPosition.Y + pointNum, widthColonneNom, heightLigne))
  newPosition = textPosition + New SizeF(widthColonneNom, 0)
  tfLigneRight.DrawString(MontantToString(999.99D), xFont, xBrush, New PdfSharp.Drawing.XRect(newPosition.X - pointNum, newPosition.Y + pointNum, widthColonneMontant, heightLigne))
  DrawTrait(g, pen, startPosition, newPosition, heightLigne, widthColonneMontant, False)

  textPosition += New SizeF(0, heightLigne)
  tfLigneCenter.DrawString("Régularisations ", xFont, xBrush, New PdfSharp.Drawing.XRect(textPosition.X + pointNum, textPosition.Y + pointNum, widthColonneNom, heightLigne))
  newPosition = textPosition + New SizeF(widthColonneNom, 0)
  tfLigneRight.DrawString(MontantToString(999.98D), xFont, xBrush, New PdfSharp.Drawing.XRect(newPosition.X - pointNum, newPosition.Y + pointNum, widthColonneMontant, heightLigne))
  DrawTrait(g, pen, textPosition, newPosition, heightLigne, widthColonneMontant, False)

  textPosition += New SizeF(0, heightLigne)
  tfLigneCenter.DrawString("Régularisations2 ", xFont, xBrush, New PdfSharp.Drawing.XRect(textPosition.X + pointNum, textPosition.Y + pointNum, widthColonneNom, heightLigne))
  newPosition = textPosition + New SizeF(widthColonneNom, 0)
  tfLigneRight.DrawString(MontantToString(999.97D), xFont, xBrush, New PdfSharp.Drawing.XRect(newPosition.X - pointNum, newPosition.Y + pointNum, widthColonneMontant, heightLigne))
  DrawTrait(g, pen, textPosition, newPosition, heightLigne, widthColonneMontant, False)

  ' The double step leaves one blank row between the regularisation rows and the next line.
  textPosition += New SizeF(0, heightLigne * 2)
  tfLigneCenter.DrawString("Factures antérieures non soldées", xFont, xBrush, New PdfSharp.Drawing.XRect(textPosition.X + pointNum, textPosition.Y + pointNum, widthColonneNom, heightLigne))
  newPosition = textPosition + New SizeF(widthColonneNom, 0)
  tfLigneRight.DrawString(MontantToString(999.96D), xFont, xBrush, New PdfSharp.Drawing.XRect(newPosition.X - pointNum, newPosition.Y + pointNum, widthColonneMontant, heightLigne))
  DrawTrait(g, pen, textPosition, newPosition, heightLigne, widthColonneMontant, False)


  ' The total row starts 1.2 row heights further down, and its text boxes are 1.2 rows tall.
  ' DrawTrait still gets heightLigne, so with a height of 20 its rules sit at 20 and 23 below the
  ' row's top.
  textPosition += New SizeF(0, heightLigne * resizetotal)
  Dim message As String = "SOLDE A PAYER EN EUROS"
  ' A negative total only changes the label; the amount keeps its sign, so -12.5 prints as
  ' "-12.50".
  If m_Bloc.TotalGeneral < 0 Then
   message = "SOLDE EN VOTRE FAVEUR EN EUROS"
  End If

  tfLigneCenter.DrawString(message, xFontTotal, xBrush, New PdfSharp.Drawing.XRect(textPosition.X + pointNum, textPosition.Y + pointNum, widthColonneNom, heightLigne * resizetotal))
  newPosition = textPosition + New SizeF(widthColonneNom, 0)
  tfLigneRight.DrawString(MontantToString(m_Bloc.TotalGeneral), xFontTotal, xBrush, New PdfSharp.Drawing.XRect(newPosition.X - pointNum, newPosition.Y + pointNum, widthColonneMontant, heightLigne * resizetotal))
  DrawTrait(g, pen, textPosition, newPosition, heightLigne, widthColonneMontant, True)

  Return resultRectangle

 End Function

 ''' <summary>
 ''' Zero prints as "-"; any other value gets exactly two decimals with no thousands separator and
 ''' the current culture's decimal separator, so 1234.5 gives "1234.50".
 ''' </summary>
 Private Shared Function MontantToString(ByVal value As Decimal) As String
  If (value <> Decimal.Zero) Then
   Return String.Format("{0:0.00}", value)
  End If
  Return "-"
 End Function

End Class
