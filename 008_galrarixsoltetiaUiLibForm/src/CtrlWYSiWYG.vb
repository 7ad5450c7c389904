Imports galrarix.soltetia.CoreStd

''' <summary>
''' Editeur de texte mis en forme (gras, italique, souligné) d'un RichTextBoxContent : RTF, texte
''' brut et HTML sont tenus ensemble par UpdateRichTextBoxContent.
''' </summary>
Public Class CtrlWYSiWYG

    <Browsable(False)>
    Public Property CurrentRichTextBoxContent As RichTextBoxContent

    Public Sub PerformLoad()
        RichTextBox1.Clear()
    End Sub

    ''' <summary>
    ''' Shows the RTF of CurrentRichTextBoxContent, or its plain text when it has no RTF.
    ''' </summary>
    Public Sub ShowRichTextBoxContent()
        If CurrentRichTextBoxContent Is Nothing Then Return
        If Not String.IsNullOrEmpty(CurrentRichTextBoxContent.ContentRTF) AndAlso CurrentRichTextBoxContent.ContentRTF.StartsWith("{\rtf") Then
            RichTextBox1.Rtf = CurrentRichTextBoxContent.ContentRTF
        Else
            RichTextBox1.Text = CurrentRichTextBoxContent.ContentRTF
        End If
    End Sub

    ''' <summary>
    ''' Writes the editor back into CurrentRichTextBoxContent (created when Nothing) in its three
    ''' forms.
    ''' </summary>
    Public Sub UpdateRichTextBoxContent()
        If CurrentRichTextBoxContent Is Nothing Then CurrentRichTextBoxContent = New RichTextBoxContent
        CurrentRichTextBoxContent.ContentRTF = RichTextBox1.Rtf
        CurrentRichTextBoxContent.ContentTexteBrut = RichTextBox1.Text
        CurrentRichTextBoxContent.ContentTexteHtml = "<p>" & System.Net.WebUtility.HtmlEncode(RichTextBox1.Text).Replace(vbLf, "<br />") & "</p>"
    End Sub

    Private Sub ChangeStyle(ByVal _style As FontStyle)
        Dim police As Font = If(RichTextBox1.SelectionFont, RichTextBox1.Font)
        RichTextBox1.SelectionFont = New Font(police, police.Style Xor _style)
    End Sub

    Private Sub btnGras_Click(sender As Object, e As EventArgs) Handles btnGras.Click
        ChangeStyle(FontStyle.Bold)
    End Sub

    Private Sub btnItalique_Click(sender As Object, e As EventArgs) Handles btnItalique.Click
        ChangeStyle(FontStyle.Italic)
    End Sub

    Private Sub btnSouligne_Click(sender As Object, e As EventArgs) Handles btnSouligne.Click
        ChangeStyle(FontStyle.Underline)
    End Sub
End Class
