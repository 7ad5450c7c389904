' A WinForms user control for an installer step where the user picks between a cloud-hosted
' database and their own MySQL/MariaDB database, and which checks that choice before moving on. On
' load it asks the installer service for the current operating mode and ticks the matching radio
' button. The two radio handlers collapse or expand the cloud account block and move the
' description label by the same fixed height, with a flag so each move happens once. performLaod
' tests the Internet connection and fills the account combo through the installer service, using
' either the registered user's id or id 1. PerformOK, the IContainable entry point, returns
' checkValues, which for the cloud option requires both account checks to pass.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
#Region "Namespace galrarix.soltetia.UiLibForm"
#End Region

#Region "Class ctrlInstallerModeNetwork "
Public Class ctrlInstallerModeNetworkVPS
    Implements IContainable
#Region "Attributes"
    ''' <summary>
    ''' Created by ServiceFactory in both constructors; every service call in the control goes
    ''' through this instance.
    ''' </summary>
    Private svcInstaller As IServiceInstaller
    ''' <summary>
    ''' Pixel height used both as the expanded height of TableLayoutPanel1 and as the shift applied
    ''' to lblDescriptif, so collapsing and expanding cancel each other out.
    ''' </summary>
    Private m_HauteurBlocDemandeInfoVPS As Integer = 60
    ''' <summary>
    ''' Tracks whether the cloud block is currently expanded; it starts True, so the first switch to
    ''' the network option collapses it and moves the label up by 60.
    ''' </summary>
    Private m_BlocDemandeInfVPSVisible As Boolean = True
    Private m_NbMoisAbonnementAcheter As Int16 = 1
    ''' <summary>
    ''' Holds the list from the last LoadListeCompteVPS call; it is reset to Nothing before each
    ''' fetch.
    ''' </summary>
    Private m_VpsUserConfigList As VPSUserConfigList
    Private m_ConnexionHelper As New ConnexionHelper
    ''' <summary>
    ''' Stays Nothing unless the second constructor receives props; Properties then builds defaults
    ''' instead.
    ''' </summary>
    Private m_props As ContainableProperties = Nothing
#End Region


#Region "Propertiees"

    ''' <summary>
    ''' Updated only when the combo selection has IdVpsConfig &gt; 0, so an invalid selection keeps
    ''' the previous value.
    ''' </summary>
    Public Property CurrentVpsUserConfig As VPSUserConfig

    ''' <summary>
    ''' Throughout the control, an IdUserRegister greater than 1 counts as a registered user;
    ''' Nothing or an id of 0 or 1 counts as unregistered.
    ''' </summary>
    Public Property CurrentUserRegister As UserRegister

    ''' <summary>
    ''' Once True it stays True, because performLaod only repeats the connection test while it is
    ''' False.
    ''' </summary>
    Public Property ConnexionInternet_Ok() As Boolean = False
#End Region

#Region "Constructeur"
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        svcInstaller = ServiceFactory.CreateServiceInstaller
    End Sub
    Public Sub New(ByVal _props As ContainableProperties)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        svcInstaller = ServiceFactory.CreateServiceInstaller
        ' A null argument leaves m_props as Nothing, so the Properties getter falls back to its
        ' built-in defaults.
        If Not _props Is Nothing Then
            m_props = _props
        End If
    End Sub

#End Region

#Region "Methodes Publiques"
    ''' <summary>
    ''' Tests the connection only while the cached flag is False and loads accounts only when
    ''' connected; without a connection the combo keeps whatever it already showed.
    ''' </summary>
    Public Sub performLaod()
        If Me._ConnexionInternet_Ok = False Then
            _ConnexionInternet_Ok = m_ConnexionHelper.CheckForInternetConnection
        End If
        If Me._ConnexionInternet_Ok = True Then
            LoadListeCompteVPS()
        End If
    End Sub

    Private Sub LoadListeCompteVPS()
        '1 Reinit 
        Me.CboVPSCompteExistant1.ClearVPSUserConfigList()
        ' The combo and the list are cleared first, so a fetch that returns nothing cannot leave
        ' entries from an earlier load on screen.
        m_VpsUserConfigList = Nothing
        '2 on vide le combo avant de le remplir
        If Not CurrentUserRegister Is Nothing AndAlso CurrentUserRegister.IdUserRegister > 1 Then
            m_VpsUserConfigList = svcInstaller.GetVPSUserConfigListByIdUserRegister(CurrentUserRegister.IdUserRegister, True, True, False)
        Else
            m_VpsUserConfigList = svcInstaller.GetVPSUserConfigListByIdUserRegister(1, True, True, False)
        End If



        'donc ici on a au moins la config de test
        If Not m_VpsUserConfigList Is Nothing AndAlso m_VpsUserConfigList.Count > 0 Then
            ' Both branches set the same button text and flag, so a count of one or many gives the
            ' same display.
            If m_VpsUserConfigList.Count = 1 Then
                btnGereAbonnementVPS.Text = ">> Gérer vos hébergements Cloud ici <<"
                CboVPSCompteExistant1.AddServeurDeBaseFictif = False
            Else
                btnGereAbonnementVPS.Text = ">> Gérer vos hébergements Cloud ici <<"
                CboVPSCompteExistant1.AddServeurDeBaseFictif = False
            End If

            CboVPSCompteExistant1.ShowElementAucun = False
            CboVPSCompteExistant1.ShowVPSUserConfigs(m_VpsUserConfigList)
            CboVPSCompteExistant1.SelectFirst()
        Else
            ' A null or empty list still populates the combo through ShowVPSUserConfigs(0) and
            ' selects its first entry.
            CboVPSCompteExistant1.ShowElementAucun = False
            CboVPSCompteExistant1.ShowVPSUserConfigs(0)
            CboVPSCompteExistant1.SelectFirst()
        End If
    End Sub

    Private Sub InstallerNetworkOrSingle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' bdd_local and OrdiSeul both select the network option; networkVPS and any other value
        ' select the cloud option.
        Dim mode As Int16 = svcInstaller.GetFonctionnementNetwork()
        If mode = InstallerNetworkEnum.bdd_local Then
            Me.RadioNetwork.Checked = True
            Me.lblDescriptif.Text = GetMessageNetwork()
        ElseIf mode = InstallerNetworkEnum.networkVPS Then
            Me.RadioVPS.Checked = True
            Me.lblDescriptif.Text = GetMessageNetworkVPS()
        ElseIf mode = InstallerNetworkEnum.OrdiSeul Then
            Me.RadioNetwork.Checked = True
            Me.lblDescriptif.Text = GetMessageNetwork()
        Else
            Me.RadioVPS.Checked = True
            Me.lblDescriptif.Text = GetMessageNetworkVPS()
        End If

    End Sub

    ''' <summary>
    ''' And does not short-circuit, so both checks always run and both may call SetError; the second
    ''' call replaces the first message on the combo. If neither radio is checked, the result is
    ''' False.
    ''' </summary>
    Public Function checkValues() As Boolean
        Dim ret As Boolean
        ret = True
        If RadioVPS.Checked Then
            ret = ret And CheckSelectionCompteVPS()
            ret = ret And CheckInscriptionUserSiHerbergCloud()
        ElseIf RadioNetwork.Checked Then
            ret = True
        Else
            ret = False
        End If
        Return ret
    End Function
    ''' <summary>
    ''' On autorise les gens à avoir le serveur fictif s'ils sont inscrits, 
    ''' mais uniquement s'ils sont inscrits. S'ils n'ont sélectionne le compte INACTIF qui est également inscrit, 
    ''' celui-ci n'est disponible que pour les personnes inscrites
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckInscriptionUserSiHerbergCloud() As Boolean
        Dim ret As Boolean = True
        If Me.RadioVPS.Checked Then
            If Me.CboVPSCompteExistant1.SelectedVPSUserConfig Is Nothing OrElse Me.CboVPSCompteExistant1.SelectedVPSUserConfig.IdVpsConfig = 0 Then
                Me.ErrorProvider1.SetError(Me.CboVPSCompteExistant1, "Aucun compte d'hébergement de données valide")
                ret = False
            Else
                'si inscrit et serveur fictif actif , on autorise
                If Not CurrentUserRegister Is Nothing AndAlso CurrentUserRegister.IdUserRegister > 1 Then
                    If Me.CboVPSCompteExistant1.SelectedVPSUserConfig.EstExpirer Then
                        Me.ErrorProvider1.SetError(Me.CboVPSCompteExistant1, "Le compte sélectionné est expiré, merci de le renouveler")
                        ret = False
                    End If
                Else
                    If Me.CboVPSCompteExistant1.SelectedVPSUserConfig.IdVpsConfig <> 1 Then
                        Me.ErrorProvider1.SetError(Me.CboVPSCompteExistant1, "Vous devez être inscrit pour utiliser un hébergement cloud")
                        ret = False
                    End If
                End If
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Verifie la coherence de la bdd en ligne selectionne s'il s'agit d'un hébergement Cloud
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckSelectionCompteVPS() As Boolean
        Dim ret As Boolean = True
        If Me.RadioVPS.Checked Then
            If Me.CboVPSCompteExistant1.SelectedVPSUserConfig Is Nothing OrElse Me.CboVPSCompteExistant1.SelectedVPSUserConfig.IdVpsConfig = 0 Then
                Me.ErrorProvider1.SetError(Me.CboVPSCompteExistant1, "Aucun compte d'hébergement de données valide")
                ret = False
            ElseIf Me.CboVPSCompteExistant1.SelectedVPSUserConfig.EstExpirer Then
                Me.ErrorProvider1.SetError(Me.CboVPSCompteExistant1, "Le compte sélectionné est expiré, merci de le renouveler")
                ret = False
            End If

        End If
        Return ret
    End Function

    Private Sub RadioNetwork_CheckedChanged(sender As Object, e As EventArgs) Handles RadioNetwork.CheckedChanged
        If Me.RadioNetwork.Checked Then
            ' The flag guard keeps a repeated CheckedChanged from moving the label up twice.
            If m_BlocDemandeInfVPSVisible Then
                ' The block is collapsed by setting its height to 0, not by hiding it, so its
                ' controls stay in the layout.
                Me.TableLayoutPanel1.Height = 0
                Me.lblDescriptif.Top -= m_HauteurBlocDemandeInfoVPS
            End If
            ' Errors from an earlier cloud validation are cleared, since they do not apply to the
            ' network option.
            Me.ErrorProvider1.SetError(Me.CboVPSCompteExistant1, "")
            Me.lblDescriptif.Text = GetMessageNetwork()
            m_BlocDemandeInfVPSVisible = False
        End If
    End Sub

    Private Sub RadioVPSCheckedChanged(sender As Object, e As EventArgs) Handles RadioVPS.CheckedChanged
        If Me.RadioVPS.Checked Then
            ' Mirrors the network handler: the block is restored and the label moved down only if
            ' it was collapsed.
            If Not m_BlocDemandeInfVPSVisible Then
                Me.TableLayoutPanel1.Height = m_HauteurBlocDemandeInfoVPS
                Me.lblDescriptif.Top += m_HauteurBlocDemandeInfoVPS
            End If
            lblDescriptif.Text = GetMessageNetworkVPS()
            Me.ErrorProvider1.SetError(Me.CboVPSCompteExistant1, "")
            m_BlocDemandeInfVPSVisible = True
        End If
    End Sub

    Private Sub CboCompteVPS1_VPSUserConfigSelected(sender As Object, e As EventArgs) Handles CboVPSCompteExistant1.VPSUserConfigSelected
        ' A missing selection or one with IdVpsConfig 0 leaves CurrentVpsUserConfig unchanged, but
        ' the error is cleared either way.
        If Not Me.CboVPSCompteExistant1.SelectedVPSUserConfig Is Nothing AndAlso Me.CboVPSCompteExistant1.SelectedVPSUserConfig.IdVpsConfig > 0 Then
            _CurrentVpsUserConfig = Me.CboVPSCompteExistant1.SelectedVPSUserConfig
        End If
        Me.ErrorProvider1.SetError(Me.CboVPSCompteExistant1, "")
    End Sub

    Private Sub btnGereAbonnementVPS_Click(sender As Object, e As EventArgs) Handles btnGereAbonnementVPS.Click
        ' Only registered users (id > 1) reach the subscription management screen; others get a
        ' message and nothing else happens.
        If Not Me.CurrentUserRegister Is Nothing AndAlso Me.CurrentUserRegister.IdUserRegister > 1 Then
            AfficheCtrlGestionCompteVPS()
        Else
            MessageBox.Show("Vous devez vous enregistrer pour pouvoir accéder aux offres d'hébergement Cloud")
            Return

        End If
    End Sub

    ''' <summary>
    ''' Builds the cloud-mode help text with a blank line between paragraphs; it is shown in
    ''' lblDescriptif whenever the cloud option is selected.
    ''' </summary>
    Public Function GetMessageNetworkVPS() As String
        Dim help As New Text.StringBuilder
        help.AppendLine()
        help.Append("Allez à l'essentiel avec une installation automatisée et des données accessibles 24h/24 !")
        help.AppendLine()
        help.AppendLine()
        help.Append("Dans ce mode de fonctionnement, vos données seront hébergées sur internet dans un environnement cloud sécurisé. Vos données seront ainsi accessibles à tout moment ")
        help.Append("quelque soit l'endroit où vous vous trouvez à condition de disposer d'une connexion Internet")
        help.AppendLine()
        help.AppendLine()
        help.Append("En utilisant un hébergement cloud, toute la partie installation et configuration de la base de données est automatisée. Il n'est plus ")
        help.Append("nécessaire de posséder des compétences informatiques et de consacrer du temps à la gestion de la base de données.")
        help.AppendLine()
        help.AppendLine()
        help.Append("Attention cependant à la qualité de votre connexion Internet, c'est elle qui fixera la rapidité et la fluidité du logiciel")
        help.AppendLine()


        Return help.ToString

    End Function

    ''' <summary>
    ''' Builds the local-database help text in the same paragraph layout, shown when the network
    ''' option is selected.
    ''' </summary>
    Public Function GetMessageNetwork() As String
        Dim help As New Text.StringBuilder
        help.AppendLine()
        help.Append("Ce mode de fonctionnement vous permet d'utiliser votre propre base de données MySQL, vous êtes ainsi libre d'administrer et de sauvegarder votre ")
        help.Append("base comme vous le souhaitez. Seules les bases de données MySQL (ou MariaDB) sont suportées.")
        help.AppendLine()
        help.AppendLine()
        help.Append("Attention, le logiciel ne gère pas l'installation et la configuration des bases de données locales.")
        help.Append(" La base de données devra être fonctionnelle et accessible avant de pouvoir poursuivre l'installation du logiciel.")
        help.AppendLine()
        help.AppendLine()
        help.Append("Pour une utilisation du logiciel en réseau avec partage des données entre utilisateurs, ")
        help.Append("La base de données devra être accessible depuis l'intégralité des postes où sera installé le logiciel.")

        help.AppendLine()

        Return help.ToString

    End Function


    ''' <summary>
    ''' Returns the result of checkValues; any error text the checks set on the combo stays visible
    ''' when this returns False.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        'lance le processus d'installation si tout est OK

        If checkValues() Then

            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Closing is never blocked by this control.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Returns the supplied props when given; otherwise it builds a new default object on each
    ''' read, so changes made to a returned default are not kept.
    ''' </summary>
    Public ReadOnly Property Properties As ContainableProperties Implements IContainable.Properties
        Get
            If Not m_props Is Nothing Then
                Return Me.m_props
            Else
                Dim ctrlProperties As ContainableProperties
                ctrlProperties = New ContainableProperties
                ctrlProperties.Title = "Gestion mode connection Bdd "
                ctrlProperties.BackColor = Color.Transparent
                ctrlProperties.NoAcceptBouton = True
                ctrlProperties.AffichageBoutonFermer = False
                ctrlProperties.CancelButtonText = "Annuler"
                ctrlProperties.IsSizable = True
                ctrlProperties.AcceptButtonText = "Continuer"
                Return ctrlProperties
            End If
        End Get
    End Property

    ''' <summary>
    ''' Created once with the control and returned on every read of CustomEvents.
    ''' </summary>
    Private myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
#End Region

#Region "Methodes Privées "
    ''' <summary>
    ''' Affiche le formulaire de gestion des abonnements
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AfficheCtrlGestionCompteVPS()

        Try
            ' The management control is given the current user and loaded before being wrapped in
            ' a FrmContainer and shown modally.
            Dim frmCredential As New CtrlGestionCompteVPSWpf
            frmCredential.CurrentUserRegister = CurrentUserRegister
            frmCredential.performLoad()
            Dim frm As New FrmContainer(frmCredential)
            Dim result As DialogResult = frm.ShowDialog
            ' The form is disposed right after its DialogResult is read; the result is kept in a
            ' local variable for the check below.
            frm.Dispose()
            ' Only a Cancel result reloads the account list; any other result leaves the combo as
            ' it was. Any exception in this sequence is shown in a message box.
            If result = Windows.Forms.DialogResult.Cancel Then
                'raz liste 
                LoadListeCompteVPS()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Returns False when no account has been selected or when the service call throws; True after
    ''' the service updates the XML file with the current account.
    ''' </summary>
    Private Function UpdateXmlConfigFileWithInfosUserVPS() As Boolean
        Try
            If Not Me._CurrentVpsUserConfig Is Nothing Then
                svcInstaller.UpdateInfoVpsInXmlFile(Me._CurrentVpsUserConfig)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Event Handlers"
    Private Sub btnGereAbonnementVPS_MouseHover(sender As Object, e As EventArgs) Handles btnGereAbonnementVPS.MouseHover
        ' Shows a hand cursor over the button while the mouse hovers on it.
        Me.btnGereAbonnementVPS.Cursor = Cursors.Hand
    End Sub


#End Region


End Class
#End Region

#Region "Namespace galrarix.soltetia.UiLibForm"
#End Region
