' Provides an editable panel for database connection settings that checks the server, database
' name, user and port boxes and then tests a connection through a service installer. Each empty
' box gets its own ErrorProvider1 marker. When all boxes pass, TestConnection builds a connection
' string and asks the installer whether it opens. It shows the outcome in lblMessErrorConnection
' and PictStatutConectBdd, and keeps the string in ConnectionStringLight only on success. The host
' container reaches this path through PerformOK, and the test button reaches it after showing a
' waiting state, while PerformLoad only redraws the status from StatutConnection.
Imports System.Windows.Forms
Imports galrarix.soltetia.CoreStd
Imports System.Threading
Imports System.Drawing
Imports System.Data.Common

Public Class CtrlIdentifiantConnectBdd
    Implements IContainable

    ''' <summary>
    ''' Created once with the control, so CustomEvents hands the host the same object on every read.
    ''' </summary>
    Private myEvents As ContainableEvents = New ContainableEvents

    ''' <summary>
    ''' Every connection test in this control goes through this instance, obtained once in the
    ''' constructor.
    ''' </summary>
    Private svcInstaller As galrarix.soltetia.ServiceStd.IServiceInstaller

    Public Property AdressServer As String
    Public Property Identifiant As String
    Public Property Password As String
    Public Property Port As String
    Public Property NomBdd As String
    Public Property ConnectionStringLight As String
    ''' <summary>
    ''' Read only by PerformLoad to choose which status it draws.
    ''' </summary>
    Public Property StatutConnection As Boolean = False

    ''' <summary>
    ''' Redraws the status from StatutConnection alone, without checking boxes or contacting the
    ''' server; the icon is bottom-aligned with the label and placed 15 pixels to its right.
    ''' </summary>
    Public Sub PerformLoad()
        If StatutConnection Then
            lblMessErrorConnection.Text = GetMessageConnectionOk()
            PictStatutConectBdd.Image = My.Resources.icon_ok_32

            lblMessErrorConnection.BackColor = Color.Green
            lblMessErrorConnection.ForeColor = Color.DarkGreen
            PictStatutConectBdd.Top = lblMessErrorConnection.Bottom - PictStatutConectBdd.Height
            PictStatutConectBdd.Left = lblMessErrorConnection.Left + lblMessErrorConnection.Width + 15

            lblMessErrorConnection.Visible = True
            PictStatutConectBdd.Visible = True
        Else
            lblMessErrorConnection.Text = GetMessageConnectionNok()
            PictStatutConectBdd.Image = My.Resources.icon_Nok_32

            lblMessErrorConnection.BackColor = Color.Red
            lblMessErrorConnection.ForeColor = Color.DarkRed
            PictStatutConectBdd.Top = lblMessErrorConnection.Bottom - PictStatutConectBdd.Height
            PictStatutConectBdd.Left = lblMessErrorConnection.Left + lblMessErrorConnection.Width + 15

            lblMessErrorConnection.Visible = True
            PictStatutConectBdd.Visible = True
        End If
    End Sub

    Public Sub ShowInfosConnectionString()
    End Sub

    Sub New()
        InitializeComponent()

        svcInstaller = ServiceStd.ServiceFactory.CreateServiceInstaller

    End Sub

    ''' <summary>
    ''' Uses non-short-circuit And so every check runs and each empty box gets its marker; for
    ''' example, with server and port empty both are flagged, the result is False and TestConnection
    ''' is skipped.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim bResult As Boolean = True

        bResult = bResult And CheckAdressServeur()
        bResult = bResult And CheckBddName()
        bResult = bResult And CheckUser()
        bResult = bResult And CheckPort()

        If bResult Then
            bResult = TestConnection()
        End If

        Return bResult
    End Function

    ''' <summary>
    ''' Each Check function follows one rule: an empty box (spaces count as filled) gets an
    ''' ErrorProvider1 message and returns False, while a filled box returns True without clearing
    ''' an earlier marker.
    ''' </summary>
    Private Function CheckAdressServeur() As Boolean
        Dim bResult As Boolean = True
        'vérification de l'adresse du serveur
        If txtServer.Text = "" Then
            ErrorProvider1.SetError(txtServer, "L'adresse du serveur est obligatoire !")
            bResult = False
        End If

        Return bResult
    End Function

    Private Function CheckUser() As Boolean
        Dim bResult As Boolean = True

        'vérification de l'identifiant utilisateur
        If txtUserName.Text = "" Then
            ErrorProvider1.SetError(txtUserName, "L'identifiant utilisateur est obligatoire !")
            bResult = False
        End If

        Return bResult
    End Function

    Private Function CheckBddName() As Boolean
        Dim bResult As Boolean = True

        'vérification du nom de la base de données
        If txtBddName.Text = "" Then
            ErrorProvider1.SetError(txtBddName, "Le nom de la base de données est obligatoire !")
            bResult = False
        End If

        Return bResult
    End Function

    Private Function CheckPort() As Boolean
        Dim bResult As Boolean = True
        'Vérification port
        If txtPort.Text = "" Then
            ErrorProvider1.SetError(txtPort, "Le port est obligatoire !")
            bResult = False
        End If

        Return bResult
    End Function

    ''' <summary>
    ''' Builds the string from server, user id, password and port only, e.g. "server=db1;user
    ''' id=u;password=p;port=3306;" followed by "SslMode=none;" when chkSSL is unchecked.
    ''' </summary>
    Private Function TestConnection() As Boolean

        Dim builder As New DbConnectionStringBuilder()
        builder("server") = txtServer.Text
        builder("user id") = txtUserName.Text
        builder("password") = txtPassword.Text
        builder("port") = txtPort.Text
        ' The trailing semicolon lets SslMode be appended as a separate key.
        Dim ConnectionString As String = builder.ConnectionString & ";"
        If Not chkSSL.Checked Then
            ConnectionString = ConnectionString + "SslMode=none;"
        End If

        ' This result decides both the status display and what ConnectionStringLight holds.
        Dim bResult As Boolean = svcInstaller.TestOuvertureBddConnection(ConnectionString)
        If bResult Then
            lblMessErrorConnection.Text = GetMessageConnectionOk()
            PictStatutConectBdd.Image = My.Resources.icon_ok_32

            lblMessErrorConnection.BackColor = Color.LightGreen
            lblMessErrorConnection.ForeColor = Color.DarkGreen

            lblMessErrorConnection.Visible = True
            PictStatutConectBdd.Visible = True

            PictStatutConectBdd.Top = lblMessErrorConnection.Bottom - PictStatutConectBdd.Height
            PictStatutConectBdd.Left = lblMessErrorConnection.Left + lblMessErrorConnection.Width + 15

            ' Only a successful test stores the string here.
            Me.ConnectionStringLight = ConnectionString

            ' Repaints at once because the caller keeps the UI thread busy.
            Me.Refresh()
            Return True

        Else
            lblMessErrorConnection.Text = GetMessageConnectionNok()
            PictStatutConectBdd.Image = My.Resources.icon_Nok_32

            lblMessErrorConnection.BackColor = Color.LightSalmon
            lblMessErrorConnection.ForeColor = Color.DarkRed

            lblMessErrorConnection.Visible = True
            PictStatutConectBdd.Visible = True

            PictStatutConectBdd.Top = lblMessErrorConnection.Bottom - PictStatutConectBdd.Height
            PictStatutConectBdd.Left = lblMessErrorConnection.Left + lblMessErrorConnection.Width + 15

            ' Cleared so a string from an earlier successful test does not outlive a failed one.
            Me.ConnectionStringLight = String.Empty
            Me.Refresh()
            Return False

        End If


    End Function

    ''' <summary>
    ''' Used when the button handler's checks fail: it drops the wait message and hides the icon,
    ''' leaving the ErrorProvider1 markers as the feedback.
    ''' </summary>
    Private Sub ResetAffichageEcran()
        lblMessErrorConnection.Text = String.Empty
        PictStatutConectBdd.Visible = False
    End Sub

    ''' <summary>
    ''' The blank first and last lines pad the text inside the coloured label, as in the other two
    ''' message builders.
    ''' </summary>
    Private Function GetMessageConnectionNok() As String

        Dim sbMsg As System.Text.StringBuilder = New System.Text.StringBuilder
        sbMsg.Append(" ")
        sbMsg.AppendLine()
        sbMsg.Append(" Echec de la connection à la base de données. ")
        sbMsg.AppendLine()
        sbMsg.Append(" Merci de corriger les paramètres !")
        sbMsg.AppendLine()
        sbMsg.Append(" ")
        Return sbMsg.ToString

    End Function

    Private Function GetMessageConnectionOk() As String

        Dim sbMsg As System.Text.StringBuilder = New System.Text.StringBuilder
        sbMsg.Append(" ")
        sbMsg.AppendLine()
        sbMsg.Append(" Connection à la base de données réussie !")
        sbMsg.AppendLine()
        sbMsg.Append(" ")
        Return sbMsg.ToString

    End Function

    Private Function GetMessageWait() As String

        Dim sbMsg As System.Text.StringBuilder = New System.Text.StringBuilder
        sbMsg.Append(" ")
        sbMsg.AppendLine()
        sbMsg.Append(" Test connection à la base de données... ")
        sbMsg.AppendLine()
        sbMsg.Append(" ")
        Return sbMsg.ToString

    End Function

#Region "IContainable"


    ''' <summary>
    ''' Closing is never refused.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Accepting runs full field checks and a live connection test, and returns False when either
    ''' fails.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK

        If checkValues() Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' A fresh object is built on each read, so a caller's changes to it are not kept.
    ''' </summary>
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            Dim oProperties As ContainableProperties = New ContainableProperties
            oProperties.Title = "Gestion connection base de données "
            oProperties.BackColor = Drawing.Color.Transparent
            oProperties.NoAcceptBouton = True
            Return oProperties
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return Me.myEvents
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Editing clears the marker set by CheckPort; the server and user handlers below do the same
    ''' for their checks.
    ''' </summary>
    Private Sub txtPort_TextChanged(sender As Object, e As System.EventArgs) Handles txtPort.TextChanged
        ErrorProvider1.SetError(txtPort, String.Empty)
    End Sub

    Private Sub txtServer_TextChanged(sender As Object, e As System.EventArgs) Handles txtServer.TextChanged
        ErrorProvider1.SetError(txtServer, String.Empty)
    End Sub

    Private Sub txtUserName_TextChanged(sender As Object, e As System.EventArgs) Handles txtUserName.TextChanged
        ErrorProvider1.SetError(txtUserName, String.Empty)
    End Sub

    ''' <summary>
    ''' Runs entirely on the UI thread: it shows a wait message and timer icon, repaints, checks the
    ''' boxes, then tests.
    ''' </summary>
    Private Sub btnTestConnection_Click(sender As Object, e As System.EventArgs) Handles btnTestConnection.Click

        Dim check As Boolean = True

        lblMessErrorConnection.Text = GetMessageWait()
        PictStatutConectBdd.Image = My.Resources.timer_32

        Cursor.Current = Cursors.WaitCursor

        lblMessErrorConnection.BackColor = Color.LightBlue
        lblMessErrorConnection.ForeColor = Color.DarkBlue
        PictStatutConectBdd.Top = lblMessErrorConnection.Bottom - PictStatutConectBdd.Height

        lblMessErrorConnection.Visible = True
        PictStatutConectBdd.Visible = True

        ' Forces the waiting state to paint before the thread blocks in the sleep and the test.
        Me.Refresh()



        check = check And CheckAdressServeur()
        check = check And CheckBddName()
        check = check And CheckUser()
        check = check And CheckPort()

        ' Blocks the UI thread for two seconds, so the waiting state stays on screen at least that
        ' long even when the checks fail.
        Thread.Sleep(2000)

        If check Then
            ' The return value is ignored because TestConnection has already updated the display
            ' and ConnectionStringLight.
            TestConnection()
        Else
            ResetAffichageEcran()
        End If

        ' Restores the cursor set at the start of the handler.
        Cursor.Current = Cursors.Default


    End Sub


End Class
