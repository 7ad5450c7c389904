''' <summary>
''' Label whose text is drawn turned by RotationAngle (Orientation.Rotate), or laid out along a
''' circle or a half circle inscribed in the label (Orientation.Circle / Arc). Direction.AntiClockwise
''' turns the other way.
''' </summary>
Public Class RotateLabel
    Inherits Label

    Public Property RotationAngle As Double

    Public Property TextDirection As Direction = Direction.Clockwise

    Public Property TextOrientation As Orientation = Orientation.Rotate

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim sens As Single = If(TextDirection = Direction.Clockwise, 1.0F, -1.0F)
        Using brush As New SolidBrush(Me.ForeColor)
            g.TranslateTransform(Me.Width / 2.0F, Me.Height / 2.0F)
            If TextOrientation = Orientation.Rotate Then
                g.RotateTransform(sens * CSng(RotationAngle))
                Dim taille As SizeF = g.MeasureString(Me.Text, Me.Font)
                g.DrawString(Me.Text, Me.Font, brush, -taille.Width / 2.0F, -taille.Height / 2.0F)
            ElseIf Me.Text.Length > 0 Then
                ' Circle spreads the characters over 360 degrees, Arc over 180, from RotationAngle.
                Dim etendue As Single = If(TextOrientation = Orientation.Circle, 360.0F, 180.0F)
                Dim rayon As Single = Math.Min(Me.Width, Me.Height) / 2.0F - Me.Font.Height
                Dim pas As Single = etendue / Me.Text.Length
                g.RotateTransform(CSng(RotationAngle))
                For Each c As Char In Me.Text
                    g.DrawString(c.ToString(), Me.Font, brush, 0, -rayon - Me.Font.Height / 2.0F)
                    g.RotateTransform(sens * pas)
                Next
            End If
            g.ResetTransform()
        End Using
    End Sub
End Class
