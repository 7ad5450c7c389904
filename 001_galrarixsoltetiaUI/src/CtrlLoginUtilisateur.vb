Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm

''' <summary>
''' Sign-in of a user of the program when the users are managed (AppContext.GererUtilisateur). OK
''' succeeds only for a login and password known in the program's database; the user found becomes
''' AppContext.CurrentUtilisateur, whose rights the screens check.
''' </summary>
Public Class CtrlLoginUtilisateur
    Implements IContainable

    Private m_AppContext As ParametrageGeneral
    ''' <summary>
    ''' The user service is created once, when the control is built, and serves every sign-in
    ''' attempt made through it.
    ''' </summary>
    Private m_svcUtilisateur As IServiceUtilisateur = ServiceFactory.CreateServiceUtilisateur()
    ''' <summary>
    ''' The same events object is returned on every read of CustomEvents, so handlers the container
    ''' attaches stay attached.
    ''' </summary>
    Private myEvents As New ContainableEvents

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            ' A new properties object is built on each read, so changing the returned object does
            ' not change what the control reports next time.
            Dim p As New ContainableProperties
            p.Title = "Connexion utilisateur ..."
            p.AcceptButtonText = "Connexion"
            p.CancelButtonText = "Quitter"
            Return p
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        ' Closing is never refused, so the user can leave without signing in.
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Dim _user As Utilisateur = m_svcUtilisateur.GetUtilisateurByLoginAndPassword(txtLogin.Text, txtPassword.Text, False)
        ' A user returned with an IdUserLogiciel of 0 or less is refused like a missing one.
        ' AppContext must be set before OK is pressed, because the user found is stored through
        ' it.
        If _user IsNot Nothing AndAlso _user.IdUserLogiciel > 0 Then
            m_AppContext.CurrentUtilisateur = _user
            Return True
        End If
        MessageBox.Show("Identifiant ou mot de passe incorrect.", "Connexion utilisateur", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ' Only the password is cleared. The login stays filled in for the next try.
        txtPassword.Clear()
        Return False
    End Function

End Class
