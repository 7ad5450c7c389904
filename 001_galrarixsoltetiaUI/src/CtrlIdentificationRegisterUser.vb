Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm

''' <summary>
''' Identification of the registered user of the program against the master server: user number,
''' e-mail or login, and password. OK succeeds only for an account the master server knows; the
''' caller then stores it (CurrentUserRegister). Cancel leaves CurrentUserRegister Nothing and the
''' caller counts a trial launch.
''' </summary>
Public Class CtrlIdentificationRegisterUser
    Implements IContainable

    Private m_svcInstaller As IServiceInstaller = ServiceFactory.CreateServiceInstaller()
    Private myEvents As New ContainableEvents

    Public Property AuMoinsUnMasterHostAccessible As Boolean

    Public Property CurrentUserRegister As UserRegister

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim p As New ContainableProperties
            p.Title = "Identification utilisateur enregistré ..."
            p.AcceptButtonText = "Valider"
            p.CancelButtonText = "Continuer sans identification"
            Return p
        End Get
    End Property

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        If Not AuMoinsUnMasterHostAccessible Then
            MessageBox.Show("Le serveur d'identification n'est pas accessible, l'identification est impossible pour le moment.", "Identification", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Dim _user As UserRegister = m_svcInstaller.GetUserRegisterInVpsByIdOrMailOrLogin(txtIdentifiant.Text.Trim(), txtPassword.Text)
        If _user IsNot Nothing AndAlso _user.IdUserRegister > 1 Then
            CurrentUserRegister = _user
            Return True
        End If
        MessageBox.Show("Identifiant ou mot de passe incorrect.", "Identification", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
    End Function

End Class
