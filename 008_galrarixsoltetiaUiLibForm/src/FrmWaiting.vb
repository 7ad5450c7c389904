' Shows a waiting GIF from the application folder by writing a small HTML page that wraps the
' image into the form's browser control.
Imports System.IO
Public Class FrmWaiting

    Private imgWaitPath As String = My.Application.Info.DirectoryPath & "\Installer\Images\waiting-17.gif"

    Public Sub AfficheWaitingImage()
        ' If the image is missing, nothing is written and the browser keeps its previous content.
        If File.Exists(imgWaitPath) Then
            Dim _html As String = "<div style=""width=100%;heigth=100%;text-align:center;vertical-align:middle;margin:0;padding:0"">"
            _html &= String.Concat("<img src=""", imgWaitPath, """ width=""100%"" heigth=""100%"" />")
            _html &= "</div>"
            WebBrowser1.DocumentText = _html
        End If
    End Sub

End Class
