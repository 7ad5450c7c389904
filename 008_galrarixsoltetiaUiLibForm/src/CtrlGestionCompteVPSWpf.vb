Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

''' <summary>
''' Gestion des comptes d'hébergement (VPS) de l'utilisateur : la liste de ses comptes, avec leur
''' date d'expiration. Hosted in a FrmContainer; it only closes.
''' </summary>
Public Class CtrlGestionCompteVPSWpf
    Implements IContainable

    Private svcInstaller As IServiceInstaller
    Private myEvents As New ContainableEvents

    Public Property CurrentUserRegister As UserRegister

    Public Sub New()
        InitializeComponent()
        svcInstaller = ServiceFactory.CreateServiceInstaller
    End Sub

    ''' <summary>
    ''' Loads the accounts of CurrentUserRegister (the test server's user 1 when none is set), the
    ''' same list as the installer's account combo.
    ''' </summary>
    Public Sub performLoad()
        Dim idUser As Integer = 1
        If CurrentUserRegister IsNot Nothing AndAlso CurrentUserRegister.IdUserRegister > 1 Then idUser = CurrentUserRegister.IdUserRegister
        Dim lst As VPSUserConfigList = svcInstaller.GetVPSUserConfigListByIdUserRegister(idUser, True, True, False)
        DataGridView1.Rows.Clear()
        If lst IsNot Nothing Then
            For Each cpt As VPSUserConfig In lst
                DataGridView1.Rows.Add(cpt.Libelle, If(cpt.DateExpiration.HasValue, cpt.DateExpiration.Value.ToShortDateString, ""), If(cpt.EstExpirer, "Expiré", "Actif"))
            Next
        End If
    End Sub

    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return True
    End Function

    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            Dim prop As New ContainableProperties
            prop.Title = "Gestion de vos hébergements"
            prop.AffichageBoutonFermer = True
            Return prop
        End Get
    End Property
End Class
