Public Class frmCustomSplashScreen

    ''' <summary>
    ''' The design-time Version text is the format string. It may use indexes 0 to 3 (major, minor,
    ''' build, revision), and any higher index throws.
    ''' </summary>
    Private Sub frmCustomSplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set up the dialog text at runtime according to the application's assembly information.  

        Copyright.Text = My.Application.Info.Copyright

        'Format the version information using the text set into the Version control at design time as the
        '  formatting string.  This allows for effective localization if desired.

        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)

    End Sub

    ''' <summary>
    ''' Closes on the first tick, 6000 ms after the timer starts.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub
End Class
