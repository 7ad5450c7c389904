' BlocLogo pairs an image with an alignment, and BlocLogoRenderer places that image inside the
' block's rectangle. The image is scaled to the largest size that fits the rectangle while keeping
' its pixel aspect ratio. It is then positioned at one of nine anchor points chosen by the
' alignment. Render draws it only when rendering is True, and returns the image rectangle either
' way. Without a logo it returns the block rectangle unchanged.
Imports System.Drawing

Public Class BlocLogo
 Inherits Bloc

 Public Property Logo As Image
 Public Property LogoAlignment As ContentAlignment

End Class

Public Class BlocLogoRenderer
 Inherits BlocRenderer

 Private m_Bloc As BlocLogo

 Public Sub New(ByVal _bloc As BlocLogo)
  m_Bloc = _bloc
 End Sub

 ''' <summary>
 ''' Measurement and drawing share one path: the image rectangle is computed first and then either
 ''' drawn or just returned.
 ''' </summary>
 Public Overrides Function Render(ByVal g As PdfSharp.Drawing.XGraphics, ByVal rendering As Boolean) As System.Drawing.RectangleF

  If m_Bloc.Logo IsNot Nothing Then
   Dim xImg As PdfSharp.Drawing.XImage = PdfTools.ToXImage(m_Bloc.Logo)
   Dim recImgResult As RectangleF = ComputeImageRectangle(xImg)
   If rendering Then
    g.DrawImage(xImg, New PdfSharp.Drawing.XRect(recImgResult.X, recImgResult.Y, recImgResult.Width, recImgResult.Height))
   End If
   Return recImgResult
  Else
   Return m_Bloc.Rectangle
  End If

 End Function

 ''' <summary>
 ''' Size is computed before location because the alignment offsets depend on the scaled width and
 ''' height.
 ''' </summary>
 Private Function ComputeImageRectangle(ByVal img As PdfSharp.Drawing.XImage) As RectangleF
  Dim result As RectangleF
  Dim size As SizeF = ComputeImageSize(img)
  Dim loc As PointF = ComputeImageLocation(size)
  result = New RectangleF(loc, size)
  Return result
 End Function

 ''' <summary>
 ''' Fills the width when the image is relatively wider than the block, otherwise fills the height.
 ''' Example: block 200 by 100 (ratio 2) with an image of 400 by 100 pixels (ratio 4) gives 200 by
 ''' 50; a square image (ratio 1) gives 100 by 100.
 ''' </summary>
 Private Function ComputeImageSize(ByVal img As PdfSharp.Drawing.XImage) As SizeF
  Dim result As SizeF
  Dim ratioImg As Double = GetRatioImage(img)
  Dim ratioRec As Double = GetRatioRectangle()
  If ratioImg > ratioRec Then
   result.Width = m_Bloc.Rectangle.Width
   result.Height = Convert.ToSingle(result.Width / ratioImg)

  Else
   result.Height = m_Bloc.Rectangle.Height
   result.Width = Convert.ToSingle(result.Height * ratioImg)
  End If
  Return result
 End Function

 Private Function ComputeImageLocation(ByVal size As SizeF) As PointF
  Dim result As PointF
  Dim pX As Single = 0
  Dim pY As Single = 0
  ' Any alignment value outside these nine cases leaves both coordinates at zero, which places the
  ' image at the page origin.
  Select Case m_Bloc.LogoAlignment
   Case ContentAlignment.BottomCenter
    pX = GetX_Center(size)
    pY = GetY_Bottom(size)
   Case ContentAlignment.BottomLeft
    pX = GetX_Left(size)
    pY = GetY_Bottom(size)
   Case ContentAlignment.BottomRight
    pX = GetX_Right(size)
    pY = GetY_Bottom(size)
   Case ContentAlignment.MiddleCenter
    pX = GetX_Center(size)
    pY = GetY_Middle(size)
   Case ContentAlignment.MiddleLeft
    pX = GetX_Left(size)
    pY = GetY_Middle(size)
   Case ContentAlignment.MiddleRight
    pX = GetX_Right(size)
    pY = GetY_Middle(size)
   Case ContentAlignment.TopCenter
    pX = GetX_Center(size)
    pY = GetY_Top(size)
   Case ContentAlignment.TopLeft
    pX = GetX_Left(size)
    pY = GetY_Top(size)
   Case ContentAlignment.TopRight
    pX = GetX_Right(size)
    pY = GetY_Top(size)
  End Select
  result = New PointF(pX, pY)
  Return result
 End Function

 Private Function GetX_Left(ByVal size As SizeF) As Single
  Return m_Bloc.Rectangle.Left
 End Function

 ''' <summary>
 ''' Centers the spare width, for example Left 10, block width 200 and image width 100 give X = 10 +
 ''' 50 = 60.
 ''' </summary>
 Private Function GetX_Center(ByVal size As SizeF) As Single
  Return m_Bloc.Rectangle.Left + (m_Bloc.Rectangle.Width - size.Width) / 2
 End Function

 Private Function GetX_Right(ByVal size As SizeF) As Single
  Return m_Bloc.Rectangle.Right - size.Width
 End Function

 Private Function GetY_Top(ByVal size As SizeF) As Single
  Return m_Bloc.Rectangle.Top
 End Function

 Private Function GetY_Middle(ByVal size As SizeF) As Single
  Return m_Bloc.Rectangle.Top + (m_Bloc.Rectangle.Height - size.Height) / 2
 End Function

 Private Function GetY_Bottom(ByVal size As SizeF) As Single
  Return m_Bloc.Rectangle.Bottom - size.Height
 End Function

 ''' <summary>
 ''' Uses pixel counts, so the ratio does not depend on the image's stored resolution.
 ''' </summary>
 Private Function GetRatioImage(ByVal img As PdfSharp.Drawing.XImage) As Double
  Return CDbl(img.PixelWidth) / CDbl(img.PixelHeight)
 End Function

 Private Function GetRatioRectangle() As Double
  Return m_Bloc.Rectangle.Width() / m_Bloc.Rectangle.Height()
 End Function

End Class
