' Defines the contract shared by the block renderers. Render is called with rendering False to get
' the size a block would take and with rendering True to draw it, returning the rectangle either
' way. The helpers let subclasses stack strings vertically while growing a result rectangle, and
' map a font size to a line height.
Imports System.Drawing
Imports PdfSharp.Drawing

Public MustInherit Class BlocRenderer

    Public MustOverride Function Render(g As XGraphics, rendering As Boolean) As RectangleF

    ''' <summary>
    ''' Same as the overload below, using XStringFormats.Center.
    ''' </summary>
    Protected Sub RenderString(g As XGraphics,
                               rendering As Boolean,
                               xf As XFont,
                               xb As XBrush,
                               ByRef currentPosition As PointF,
                               ByRef result As RectangleF,
                               value As String,
                               verticalEspacement As Single,
                               maxWidth As Single)

        RenderString(g, rendering, xf, xb, currentPosition, result, value, verticalEspacement, maxWidth, XStringFormats.Center)

    End Sub

    ''' <summary>
    ''' Does nothing for Nothing or an empty value; otherwise moves currentPosition down and grows
    ''' result. Both are passed ByRef, so successive calls stack lines one under another.
    ''' </summary>
    Protected Sub RenderString(g As XGraphics,
                              rendering As Boolean,
                              xf As XFont,
                              xb As XBrush,
                              ByRef currentPosition As PointF,
                              ByRef result As RectangleF,
                              value As String,
                              verticalEspacement As Single,
                              maxWidth As Single,
                              format As XStringFormat)

        If Not String.IsNullOrEmpty(value) Then
            Dim size As XSize = g.MeasureString(value, xf, format)
            ' Each line takes at least verticalEspacement: a measured height of 12 with a spacing
            ' of 15 moves the cursor down by 15.
            Dim lineHeight As Single = Math.Max(size.Height, verticalEspacement)
            Dim rectLigne As RectangleF = New RectangleF(currentPosition, New SizeF(maxWidth, 0))
            If rendering Then
                g.DrawString(value, xf, xb, New XRect(rectLigne.X, rectLigne.Y, rectLigne.Width, rectLigne.Height), format)
            End If
            currentPosition.Y = currentPosition.Y + lineHeight
            If result.Width < size.Width Then
                result.Width = size.Width
            End If
            result.Height = result.Height + lineHeight
        End If

    End Sub

    ''' <summary>
    ''' Maps exact sizes 14 to 19 to 22, 24 or 26 in pairs; any other size, including a fractional
    ''' one such as 14.5, gives 20.
    ''' </summary>
    Protected Function CalculHauteurLigne(_TaillePolice As Double) As Double
        Dim taille As Double = _TaillePolice
        If taille = 14 OrElse taille = 15 Then
            Return 22
        ElseIf taille = 16 OrElse taille = 17 Then
            Return 24
        ElseIf taille = 18 OrElse taille = 19 Then
            Return 26
        End If
        Return 20
    End Function

End Class
