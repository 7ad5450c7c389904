''' <summary>
''' Each time the form loads, it opens maximized and shows in the taskbar.
''' </summary>
Public Class FrmWebBrowser

    Private Sub FrmWebBrowser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Me.ShowInTaskbar = True
    End Sub

End Class
