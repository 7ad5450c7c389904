Imports System.Net
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib
Imports galrarix.soltetia.UiLibForm

Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form

#Region "Membres"

    Public Event MessageAlerteModified As EventHandler

    Public WithEvents DynamicPluginMenu As ToolStripMenuItem

    'Services devant etre partager entre les differents form
    Private m_svcVersionLogiciel As IVersionLogicielService
    ''' <summary>
    ''' Installer service used most in this file. It reads and writes the network mode stored in the
    ''' installer xml file, clears or updates the connection strings and VPS information in that
    ''' file, looks up users on the VPS side, and records and creates the free VPS accounts and
    ''' their databases.
    ''' </summary>
    Private m_svcInstaller As IServiceInstaller
    Private m_svcPaiementBase As IServicePaiementBase
    Private m_svcLocalisation As IServiceLocalisation
    Private m_svcChantier As IServiceChantier
    ''' <summary>
    ''' Has the same interface as m_svcLocalisation and is filled by the same factory method in
    ''' InitialiseInterface, but it is kept in its own field.
    ''' </summary>
    Private m_svcAdresse As IServiceLocalisation
    Private m_svcImageStored As IServiceImageStored
    Private m_svcAnnonce As IServicePetiteAnnonce
    Private m_svcFichierJoint As IServiceFichierJoint
    Private m_svcItem As IServiceItem
    Private m_svcMatTP As IServiceMaterielTP
    Private m_svcObjetAttribut As IObjetAttributService
    Private m_svcGenericItem As IServiceGenericItem
    Private m_svcUtilisateur As IServiceUtilisateur
    Private m_svcBienImmo As IServiceBienImmobilier

    Private m_TmpLocalPathWhereMAJLogicielIsDownloaded As String = ""
    Private m_NetHelper As New NetHelper()
    Private m_DownlodedFinish As Boolean = False
    ''' <summary>
    ''' Database name passed to TestAndInitialiseConnectionSGBD by LanceControleUpdate. It only
    ''' matters on the classic network path, where no VPS configuration is held.
    ''' </summary>
    Private m_NomBddLocalParDefaut As String = "md_locaplan5"
    Private frmSplashScreen As New frmCustomSplashScreen()
    ''' <summary>
    ''' Collects HTML fragments that mark where the startup ended early. EnvoiShadowMail sends it
    ''' when the general conditions are refused or when VPS mode is picked without internet access.
    ''' </summary>
    Private m_ShawdowRapport As String = ""
    Private m_logicielTotalementCharger As Boolean = False
    Private m_ModeHttpPortOnly As Boolean = False
    Private m_PortOpenAUtiliser As Integer = 0
    Private m_IsPortOpen587 As Boolean = False
    ''' <summary>
    ''' Checks the CanParam right against m_AppContext before
    ''' DefiniModeFonctionnementNetworkDepuisMDI opens its dialog.
    ''' </summary>
    Private m_userDroitHelper As New UtilisateurDroitHelper()
    Private m_LibelleCurrentServeurBdd As String = ""
    Private m_ModeAffichageCalendrier As Int16 = ModeAffichagePlanningEnum.MensuelMulti
    ''' <summary>
    ''' When True, GereUpdateSoftware calls GereAcceptConditionGeneral right after the
    ''' general-conditions check, and a False result there stops the startup.
    ''' </summary>
    Private m_conditionGeneraleAccepteeEnAttente As Boolean = False
    Private m_ShowTableauBordInDemarrage As Boolean = False
    Private m_NbMoisAbonnementAcheter As Integer = 1
    Private m_crypto As New CryptoTools()
    ''' <summary>
    ''' Set to True only when the startup dialog returns the VPS configuration with IdVpsConfig = 1.
    ''' GereUpdateSoftware uses it to pick the test-server label.
    ''' DefiniModeFonctionnementNetworkDepuisMDI uses it to skip a repeated choice of that same
    ''' configuration.
    ''' </summary>
    Private m_EstSurServeurDeTest As Boolean = False
    Private m_AuMoinsUnMasterHostAccessible As Boolean = False
    ''' <summary>
    ''' Passed to the mode dialog as ConnexionInternet_Ok, but only by the startup path in
    ''' DefiniModeFonctionnementNetwork.
    ''' </summary>
    Private m_ConnectionInternet_OK As Boolean = False
    Private m_MasterHostPrimaire_OK As Boolean = False
    Private m_MasterHostSecondaire_OK As Boolean = False
    Private m_MasterHostTertiaire_OK As Boolean = False
    Private m_MasterHostSimpleBdd_Secours_OK As Boolean = False
    Private m_HelperVPS As New VPShelper()
    Private m_TimeoutConnectionVPSEnCours As Boolean = False
    ''' <summary>
    ''' Thirty seconds: the TimeSpan constructor used here takes hours, minutes and seconds.
    ''' </summary>
    Private m_DureeMaxOperationVPS As TimeSpan = New TimeSpan(0, 0, 30)
    Private m_chronoVPS As New Stopwatch()
    ''' <summary>
    ''' The endpoint fields below are resolved once, when the form instance is built, before the
    ''' constructor body runs. The two-operand If returns the AppSettings value when the key exists
    ''' and the literal after the comma when AppSettings gives Nothing for a missing key.
    ''' </summary>
    Private m_MasterHostVPS_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("MasterHostVPS_Principal"), "203.0.113.1")
    Private m_MasterHostVPS_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("MasterHostVPS_Secondaire"), "203.0.113.2")
    Private m_MasterHostVPS_Tertiaire As String = If(System.Configuration.ConfigurationManager.AppSettings("MasterHostVPS_Tertiaire"), "203.0.113.3")
    Private m_MasterHostSimpleBdd_Secours As String = If(System.Configuration.ConfigurationManager.AppSettings("MasterHostSimpleBdd_Secours"), "203.0.113.4")
    ''' <summary>
    ''' The master connection strings follow the same Principal, Secondaire, Tertiaire order as the
    ''' master host names, plus a Secours entry. Each key is looked up on its own, so a host and its
    ''' connection string can be overridden independently.
    ''' </summary>
    Private m_MasterConnectionStringVPS_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("MasterConnectionStringVPS_Principal"), "server=203.0.113.1;user id=app_user;password=YOUR_PASSWORD;port=3414;database=locagest2020;Allow User Variables=true;SslMode=none;")
    Private m_MasterConnectionStringVPS_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("MasterConnectionStringVPS_Secondaire"), "server=203.0.113.2;user id=app_user;password=YOUR_PASSWORD;port=3414;database=locagest2020;Allow User Variables=true;SslMode=none;")
    Private m_MasterConnectionStringVPS_Tertiaire As String = If(System.Configuration.ConfigurationManager.AppSettings("MasterConnectionStringVPS_Tertiaire"), "server=203.0.113.3;user id=app_user;password=YOUR_PASSWORD;port=3414;database=locagest2020;Allow User Variables=true;SslMode=none;")
    Private m_MasterConnectionStringSimpleBdd_Secours As String = If(System.Configuration.ConfigurationManager.AppSettings("MasterConnectionStringSimpleBdd_Secours"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest_secours2020;convert zero datetime=True;SslMode=none;")
    Private m_ConnectionStringSmarterASP As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringSmarterASP"), "server=mysql.hosting.example;database=YOUR_DATABASE;Uid=YOUR_USER_ID;Pwd=YOUR_PASSWORD;port=3306;convert zero datetime=True;SslMode=none;")
    ''' <summary>
    ''' The WWW entries are grouped by data area: general, image, attached file, payment, ad and
    ''' geo. Each area has a Principal and a Secondaire connection string and host, resolved with
    ''' the same configuration-or-literal rule.
    ''' </summary>
    Private m_ConnectionStringWWW_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Principal"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_ConnectionStringWWW_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Secondaire"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_HostWWW_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Principal"), "203.0.113.4")
    Private m_HostWWW_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Secondaire"), "203.0.113.4")
    Private m_ConnectionStringWWW_Image_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Image_Principal"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_ConnectionStringWWW_Image_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Image_Secondaire"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_HostWWW_Image_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Image_Principal"), "203.0.113.4")
    Private m_HostWWW_Image_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Image_Secondaire"), "203.0.113.4")
    Private m_ConnectionStringWWW_FichierJoint_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_FichierJoint_Principal"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_ConnectionStringWWW_FichierJoint_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_FichierJoint_Secondaire"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_HostWWW_FichierJoint_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_FichierJoint_Principal"), "203.0.113.4")
    Private m_HostWWW_FichierJoint_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_FichierJoint_Secondaire"), "203.0.113.4")
    Private m_ConnectionStringWWW_Paiement_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Paiement_Principal"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_ConnectionStringWWW_Paiement_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Paiement_Secondaire"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_HostWWW_Paiement_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Paiement_Principal"), "203.0.113.4")
    Private m_HostWWW_Paiement_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Paiement_Secondaire"), "203.0.113.4")
    Private m_ConnectionStringWWW_Annonce_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Annonce_Principal"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_ConnectionStringWWW_Annonce_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Annonce_Secondaire"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest2020;convert zero datetime=True;SslMode=none;")
    Private m_HostWWW_Annonce_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Annonce_Principal"), "203.0.113.4")
    Private m_HostWWW_Annonce_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Annonce_Secondaire"), "203.0.113.4")
    Private m_ConnectionStringWWW_Geo_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Geo_Principal"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest_geo;convert zero datetime=True;SslMode=none;")
    Private m_ConnectionStringWWW_Geo_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("ConnectionStringWWW_Geo_Secondaire"), "server=203.0.113.4;user id=app_user;password=YOUR_PASSWORD;port=3306;database=wwwlocagest_geo;convert zero datetime=True;SslMode=none;")
    Private m_HostWWW_Geo_Principal As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Geo_Principal"), "203.0.113.4")
    Private m_HostWWW_Geo_Secondaire As String = If(System.Configuration.ConfigurationManager.AppSettings("HostWWW_Geo_Secondaire"), "203.0.113.4")
    Private m_CurrentMasterHostVPS As String = ""
    ''' <summary>
    ''' Set to True by TestAndInitialiseConnectionSGBD when a VPS configuration is held and its
    ''' database is found.
    ''' </summary>
    Private m_FirstInstallationBddOk As Boolean = False
    Private m_UpdateInstallationBddOk As Boolean = False
    Private m_helperAppContext As New ParametrageGeneralHelper()
    Private strRapportErreurEnvoiBugTracking As String = String.Empty


#End Region

#Region "Proprietes"

    ''' <summary>
    ''' Reads and writes m_AppContext, the same context that
    ''' DefiniModeFonctionnementNetworkDepuisMDI passes to the rights check.
    ''' </summary>
    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

#End Region

#Region "Constructeur"

    Public Sub New()
        Try
            InitializeComponent()
            ' The designer controls are built before the services are created. Any exception from
            ' either step is shown in a message box and swallowed, so the form still exists, and
            ' every service field not yet assigned stays Nothing.
            InitialiseInterface()
        Catch ex As Exception
            MessageBox.Show("Une erreur c'est produite au chargement du formulaire mdi : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes one factory call per shared service field. The localisation factory is called twice,
    ''' once for m_svcLocalisation and once for m_svcAdresse.
    ''' </summary>
    Private Sub InitialiseInterface()
        m_svcVersionLogiciel = ServiceFactory.CreateVersionLogicielService()
        m_svcInstaller = ServiceFactory.CreateServiceInstaller()
        m_svcPaiementBase = ServiceFactory.CreateServicePaiementBase()
        m_svcLocalisation = ServiceFactory.CreateServiceLocalisation()
        m_svcChantier = ServiceFactory.CreateServiceChantier()
        m_svcAdresse = ServiceFactory.CreateServiceLocalisation()
        m_svcImageStored = ServiceFactory.CreateServiceImageStored()
        m_svcAnnonce = ServiceFactory.CreateServicePetiteAnnonce()
        m_svcFichierJoint = ServiceFactory.CreateServiceFichierJoint()
        m_svcItem = ServiceFactory.CreateServiceItem()
        m_svcMatTP = ServiceFactory.CreateServiceMaterielTP()
        m_svcObjetAttribut = ServiceFactory.CreateServiceObjetAttribut()
        m_svcGenericItem = ServiceFactory.CreateServiceGenericItem()
        m_svcUtilisateur = ServiceFactory.CreateServiceUtilisateur()
        m_svcBienImmo = ServiceFactory.CreateServiceBienImmobilier()
    End Sub

#End Region

#Region "Methodes et fonctions publiques"


#Region "Update software"

    ''' <summary>
    ''' Runs the startup gates in a fixed order: general conditions, pending acceptance, xml guid
    ''' file, user registration, then the network mode stored in the installer xml file. A mode
    ''' branch may reopen the mode dialog through DefiniModeFonctionnementNetwork, and each branch
    ''' sets m_LibelleCurrentServeurBdd. The mode is then read again; if it is still undecided the
    ''' method returns False, otherwise it returns the result of LanceControleUpdate. Every gate
    ''' failure returns False.
    ''' </summary>
    Public Function GereUpdateSoftware() As Boolean

        Try

            ' A new builder on each call, so strRapport only holds the messages of this startup
            ' attempt.
            strRapport = New StringBuilder

            'First : if not accpeted in this session, ask user accepting CG 
            If Not GereConditionsGenerales() Then
                ' A refusal is final for this run: the shadow report gets a closing marker and is
                ' mailed, then the form is closed. False is still returned, so the caller sees the
                ' refusal as a failed start.
                MessageBox.Show("Il est obligatoire d'accepter les conditions générales d'utilisation pour installer et utiliser le logiciel" & Environment.NewLine _
                & Environment.NewLine _
                & "Le logiciel va maintenant ce fermer", "Conditions d'utilisation non acceptées", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                m_ShawdowRapport &= "<br/><br /> ---------- Fin prématurée : refus CG ----------<br/><br /> "
                EnvoiShadowMail(m_ShawdowRapport)

                Me.Close()
                Return False
            End If

            'if GCU accpeted in first launching, is pending because user wasn't registered, treat accept GCU
            If m_conditionGeneraleAccepteeEnAttente AndAlso GereAcceptConditionGeneral() = False Then
                ' AndAlso means GereAcceptConditionGeneral runs only when an acceptance is
                ' pending; when no acceptance is pending this gate is skipped.
                Return False
            End If


            'Gere creation/find xml file with guid 
            GereCreationXmlGuid()


            'Check if user is register
            If Not GereEnregistrementUtilisateur() Then
                ' GereCreationXmlGuid runs just before this and its result is not checked. A
                ' failed registration returns False without adding anything to strRapport.
                Return False
            End If

            'Set network mode in xml file => if file migrate from an old version => defaut value is in file InstallerNetworkEnum.PasEncoreDefini
            Dim _modeFonctionnementNetwork As Int16 = m_svcInstaller.GetFonctionnementNetwork() 'File in : Common Application :  DATA : => connectionStringUpdated.xml

            ' The stored mode is an Int16 compared against InstallerNetworkEnum values. An
            ' undecided mode opens the dialog, then the database label is built from its outcome.
            ' Label rules: a test server gives the test label; no VPS configuration gives the
            ' local label; a configuration with a server gives "Cloud " plus that server's label;
            ' a configuration without a server gives an empty label.
            If _modeFonctionnementNetwork = InstallerNetworkEnum.PasEncoreDefini Then
                'Define or ask user what kind of network he use
                DefiniModeFonctionnementNetwork()


                If m_EstSurServeurDeTest Then
                    m_LibelleCurrentServeurBdd = "Bdd : serveur de test"
                Else

                    If m_VPSConfigNewUser Is Nothing Then
                        m_LibelleCurrentServeurBdd = "Bdd : serveur local"
                    ElseIf m_VPSConfigNewUser IsNot Nothing AndAlso m_VPSConfigNewUser.ServeurVPSUtiliser IsNot Nothing Then
                        m_LibelleCurrentServeurBdd = "Bdd : Cloud " & m_VPSConfigNewUser.ServeurVPSUtiliser.LibelleCboCompteVPSExistant
                    Else
                        m_LibelleCurrentServeurBdd = ""
                    End If


                End If

            ElseIf _modeFonctionnementNetwork = InstallerNetworkEnum.serveurDeTest Then
                ' A stored test-server mode is not kept silently. The dialog is shown again on
                ' every start in that mode, and the label is rebuilt from whatever the user
                ' chooses this time.
                DefiniModeFonctionnementNetwork()
                If m_EstSurServeurDeTest Then
                    m_LibelleCurrentServeurBdd = "Bdd : serveur de test"
                Else

                    If m_VPSConfigNewUser Is Nothing Then
                        m_LibelleCurrentServeurBdd = "Bdd : serveur local"
                    ElseIf m_VPSConfigNewUser IsNot Nothing AndAlso m_VPSConfigNewUser.ServeurVPSUtiliser IsNot Nothing Then
                        m_LibelleCurrentServeurBdd = "Bdd : Cloud " & m_VPSConfigNewUser.ServeurVPSUtiliser.LibelleCboCompteVPSExistant
                    Else
                        m_LibelleCurrentServeurBdd = ""
                    End If


                End If

            ElseIf _modeFonctionnementNetwork = InstallerNetworkEnum.networkVPS Then
                ' VPS mode sets the cloud label first; the checks that follow may replace it.
                m_LibelleCurrentServeurBdd = "Bdd : serveur cloud"
                'Control connexion internet
                If Not My.Computer.Network.IsAvailable OrElse Not CheckForInternetConnection() Then
                    ' Offline in VPS mode ends the startup with False, with no dialog and no
                    ' report line. Online, if GerePresenceUserVpsKeyInXmlFileAndModeConnexionVPS
                    ' returns True, the label is built directly from
                    ' m_VPSConfigNewUser.ServeurVPSUtiliser. If either is Nothing at that point,
                    ' the exception goes to the Catch and the method returns False.
                    Return False
                End If

                '------------ if user just update software and is migrating => check if xml file have the info about network mode vps

                If Not GerePresenceUserVpsKeyInXmlFileAndModeConnexionVPS() Then

                    'Define or ask user what kind of network he use
                    DefiniModeFonctionnementNetwork()


                    ' Reached when the xml file lacks the VPS information this mode needs, so the
                    ' user must choose a mode again.
                    If m_EstSurServeurDeTest Then
                        m_LibelleCurrentServeurBdd = "Bdd : serveur de test"
                    Else

                        If m_VPSConfigNewUser Is Nothing Then
                            m_LibelleCurrentServeurBdd = "Bdd : serveur local"
                        ElseIf m_VPSConfigNewUser IsNot Nothing AndAlso m_VPSConfigNewUser.ServeurVPSUtiliser IsNot Nothing Then
                            m_LibelleCurrentServeurBdd = "Bdd : Cloud " & m_VPSConfigNewUser.ServeurVPSUtiliser.LibelleCboCompteVPSExistant
                        Else
                            m_LibelleCurrentServeurBdd = ""
                        End If


                    End If

                Else
                    'just infirm user on tilte : database
                    m_LibelleCurrentServeurBdd = "Bdd : Cloud " & m_VPSConfigNewUser.ServeurVPSUtiliser.LibelleCboCompteVPSExistant

                End If

            ElseIf _modeFonctionnementNetwork = InstallerNetworkEnum.bdd_local Then
                ' In local database mode nothing is checked while offline, and the stored mode is
                ' kept. Online, GereInfoUserVpsKeyInXmlFileAndModeConnexionReseauNormal decides
                ' whether the mode dialog has to be reopened.
                m_LibelleCurrentServeurBdd = "Bdd : serveur local"
                'Control connexion internet
                If My.Computer.Network.IsAvailable AndAlso CheckForInternetConnection() Then
                    '-------------- if user just update software and is migrating => check if xml file have the info about network mode vps

                    If Not GereInfoUserVpsKeyInXmlFileAndModeConnexionReseauNormal() Then

                        'Define or ask user what kind of network he use
                        DefiniModeFonctionnementNetwork()


                        ' Same label rules as the undecided-mode branch, applied after the dialog
                        ' has been reopened.
                        If m_EstSurServeurDeTest Then
                            m_LibelleCurrentServeurBdd = "Bdd : serveur de test"
                        Else

                            If m_VPSConfigNewUser Is Nothing Then
                                m_LibelleCurrentServeurBdd = "Bdd : serveur local"
                            ElseIf m_VPSConfigNewUser IsNot Nothing AndAlso m_VPSConfigNewUser.ServeurVPSUtiliser IsNot Nothing Then
                                m_LibelleCurrentServeurBdd = "Bdd : Cloud " & m_VPSConfigNewUser.ServeurVPSUtiliser.LibelleCboCompteVPSExistant
                            Else
                                m_LibelleCurrentServeurBdd = ""
                            End If


                        End If

                    End If

                End If

            ElseIf _modeFonctionnementNetwork = InstallerNetworkEnum.OrdiSeul Then
                'the user was on local accessible network, but he not have access anymore.
                If Not GereAbandonAncienServeurInterne() Then
                    ' When GereAbandonAncienServeurInterne declines, the start stops here.
                    ' Otherwise the stored mode is reset to undecided before the dialog, so a
                    ' cancelled dialog leaves the file undecided rather than in the old mode.
                    Return False
                Else

                    'Update network mode in xml file
                    m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                    ' The value read back here is replaced by the second read after all the
                    ' branches.
                    _modeFonctionnementNetwork = m_svcInstaller.GetFonctionnementNetwork()

                    'Define or ask user what kind of network he use
                    DefiniModeFonctionnementNetwork()


                    If m_EstSurServeurDeTest Then
                        m_LibelleCurrentServeurBdd = "Bdd : serveur de test"
                    Else

                        If m_VPSConfigNewUser Is Nothing Then
                            m_LibelleCurrentServeurBdd = "Bdd : serveur local"
                        ElseIf m_VPSConfigNewUser IsNot Nothing AndAlso m_VPSConfigNewUser.ServeurVPSUtiliser IsNot Nothing Then
                            m_LibelleCurrentServeurBdd = "Bdd : Cloud " & m_VPSConfigNewUser.ServeurVPSUtiliser.LibelleCboCompteVPSExistant
                        Else
                            m_LibelleCurrentServeurBdd = ""
                        End If


                    End If

                End If

            End If

            'Check and update mode connexion
            _modeFonctionnementNetwork = m_svcInstaller.GetFonctionnementNetwork()

            'control if think is not done
            If _modeFonctionnementNetwork = InstallerNetworkEnum.PasEncoreDefini Then

                'in this case quit
                strRapport.Append("Erreur lors de confiruration du mode réseau :: InstallerNetworkEnum.PasEncoreDefini toujours present")
                strRapport.AppendLine()
                strRapport.AppendLine()
                ' The mode is read a second time because DefiniModeFonctionnementNetwork writes
                ' its outcome to the xml file. Undecided at this point means the dialog was
                ' cancelled, failed, or needed a registered user, so no database connection is
                ' attempted.
                Return False

            End If

            'Control and execute update
            Return LanceControleUpdate(_modeFonctionnementNetwork)

        Catch ex As Exception

            ' Any exception from the steps above ends here. Only a fixed line is added to
            ' strRapport and the method returns False.
            strRapport.Append("Erreur exception catch lors  de la mise à jour du logiciel :: GereUpdateSoftware")
            strRapport.AppendLine()
            strRapport.AppendLine()
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Shows the mode dialog modally and writes the result to the installer xml file. A classic
    ''' network choice stores bdd_local. A VPS choice needs internet and then branches on
    ''' IdVpsConfig: 1 is the test server, 2 creates a free basic account and database, and above 2
    ''' uses an existing configuration. Cancel, an unexpected configuration or an exception stores
    ''' PasEncoreDefini, which GereUpdateSoftware then treats as a failure.
    ''' </summary>
    Private Sub DefiniModeFonctionnementNetwork()
        Try

            Dim ctrlInstallerModeNetworkVPS As New ctrlInstallerModeNetworkVPS

            ' These properties are assigned before performLaod, so the control loads with the
            ' current user and the internet state found at startup.
            ctrlInstallerModeNetworkVPS.CurrentUserRegister = m_CurrentUserRegisterTmp
            ctrlInstallerModeNetworkVPS.ConnexionInternet_Ok = m_ConnectionInternet_OK
            ctrlInstallerModeNetworkVPS.performLaod()


            Dim fct As Form = New FrmContainer(ctrlInstallerModeNetworkVPS)
            ' Places the dialog 100 pixels right and 100 pixels down from the top-left corner of
            ' the primary screen's working area.
            fct.Location = New Point(My.Computer.Screen.WorkingArea.Left + 100, My.Computer.Screen.WorkingArea.Top + 100)

            ' ShowDialog blocks until the container closes; the radio buttons and the selected
            ' configuration are read afterwards.
            Dim result As DialogResult = fct.ShowDialog()


            If result = DialogResult.OK Then

                If ctrlInstallerModeNetworkVPS.RadioNetwork.Checked Then
                    ' Only the classic network choice is recorded in the shadow report, with motif
                    ' ChoixModeConnexionBddPendantInstallation. The mode is written before the two
                    ' xml connection strings are cleared.
                    CompleteShadowRapport(motifEnvoiMailEnum.ChoixModeConnexionBddPendantInstallation, 0, "")
                    m_EstSurServeurDeTest = False
                    m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.bdd_local)
                    'set xml to connectionStringLight updated string and connectionStringComplete updated strig erased, and then => init string connexion to network local
                    Me.ResetXmlConnectionStringForModeReseauClassic()

                ElseIf ctrlInstallerModeNetworkVPS.RadioVPS.Checked Then

                    ' OrElse skips CheckForInternetConnection when the machine reports no network
                    ' at all.
                    If Not My.Computer.Network.IsAvailable OrElse Not CheckForInternetConnection() Then
                        'if no access network but user start program with new account then demand to user if he want continue without connexion to internet and with account already exist, or if i's a mistake
                        'and create new file xml if he think'a a mistake or if he think nat (case 90% of the casa i think....)
                        ShowMsgProblemeConnectionInternet()

                        ' When DemandeAndReinitialisationFichierXml returns True, the shadow
                        ' report is mailed and the form closes. When it returns False, nothing is
                        ' written here, so the stored mode stays as it was and the caller re-reads
                        ' it.
                        If DemandeAndReinitialisationFichierXml() Then

                            m_ShawdowRapport &= "<br/><br /> ---------- Fin prématurée : definiModeConnexion => mode vps checked mais pas de connexion internet ----------<br/><br /> "
                            EnvoiShadowMail(m_ShawdowRapport)

                            'if yes destroy all and close app, if no return false
                            Me.Close()
                        End If


                    Else
                        'internet connexion is ok
                        If ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig IsNot Nothing AndAlso ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig.IdVpsConfig = 1 Then

                            ' IdVpsConfig = 1 is handled as the shared test server. Both the flag
                            ' and the chosen configuration are kept for the label and for
                            ' LanceControleUpdate.
                            m_EstSurServeurDeTest = True

                            m_VPSConfigNewUser = ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig

                            '2 cas possibles : soit le User était déjà innstancié car on avait constaté sa création avant ce point là
                            'soit c'est la première installation et il faut lui assigner la licence test
                            'l'UserRegisterTmp  de MDI marche pour tout (new user M@J, création nouvel user car plus local...)



                            If m_CurrentUserRegisterTmp Is Nothing OrElse m_CurrentUserRegisterTmp.IdUserRegister <= 1 Then
                                'Le user existe pas ou pas encore connu
                                m_CurrentUserRegisterTmp = m_svcInstaller.GetUserRegisterInVpsByIdOrMail(1, "", "")
                                ' With no known user, or an IdUserRegister of 1 or less, the user
                                ' record with id 1 is loaded from the VPS and AjouteTrial is
                                ' called. For a known user, for example id 57, the record is kept
                                ' and only the Licence is copied from user 1. If that lookup
                                ' returns Nothing, the Catch stores PasEncoreDefini.
                                AjouteTrial()
                            Else
                                'Le user existe déjà ou a été récemment modifié => sa version du serveur peut ne pas avoir sa licence
                                Dim userFromVps As UserRegister
                                userFromVps = m_svcInstaller.GetUserRegisterInVpsByIdOrMail(1, "", "")
                                m_CurrentUserRegisterTmp.Licence = userFromVps.Licence
                            End If

                            'changmement de nomenclature
                            m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.serveurDeTest)

                        ElseIf ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig IsNot Nothing AndAlso ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig.IdVpsConfig = 2 Then
                            'Show message vous etes inscrit en locale, rendez vous pour des equipements plus important sur le site web.

                            If m_CurrentUserRegisterTmp Is Nothing Then
                                ' The free basic server needs a registered user, because
                                ' CreateCompteServeurDeBaseGratuit builds the account from
                                ' IdUserRegister and Email1. Without one, the mode is left
                                ' undecided.
                                MessageBox.Show("Vous devez être inscrit pour utiliser un hébergement cloud")
                                m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                            Else
                                m_EstSurServeurDeTest = False

                                Try
                                    ' m_VPSConfigNewUser keeps the newly recorded account even if
                                    ' database creation then fails. The undecided mode written in
                                    ' that case still makes GereUpdateSoftware return before
                                    ' LanceControleUpdate. A throw, for example when no free
                                    ' server exists, lands in this inner Catch without closing the
                                    ' form.
                                    m_VPSConfigNewUser = CreateCompteServeurDeBaseGratuit()

                                    ' The VPS information and the networkVPS mode are written only
                                    ' after the database has been created, so the xml file never
                                    ' points to an account without a database.
                                    If CreateBddVPSNewUser() Then
                                        m_svcInstaller.UpdateInfoVpsInXmlFile(m_VPSConfigNewUser)
                                        m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.networkVPS)
                                    Else
                                        m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                                    End If
                                Catch ex As Exception
                                    m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                                End Try



                            End If

                        ElseIf ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig IsNot Nothing AndAlso ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig.IdVpsConfig > 2 Then

                            ' Configurations above 2 are existing accounts. They are stored in the
                            ' xml file as returned by the control, and no database is created
                            ' here.
                            m_EstSurServeurDeTest = False
                            m_VPSConfigNewUser = ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig
                            m_svcInstaller.UpdateInfoVpsInXmlFile(m_VPSConfigNewUser)
                            'changmement de nomenclature
                            m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.networkVPS)

                        Else

                            ' A missing configuration, or an IdVpsConfig of 0 or less, is treated
                            ' as an account or subscription problem.
                            m_EstSurServeurDeTest = False
                            m_VPSConfigNewUser = Nothing
                            ShowMsgProblemeAbonnementCompte()
                            'demande user, reinit du réseau et quitte ?????? 

                            m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                            ' The user is informed after the mode is reset, then the form closes.
                            Me.InformeReinitialisationFichierXml()

                            Me.Close()

                        End If


                    End If

                Else
                    'must not be append but just in case
                    m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                    ' Reached when OK is returned with neither radio button checked: the mode is
                    ' reset and the form closes.
                    Me.Close()
                End If

            Else
                ' Any result other than OK, such as cancel, resets the mode and closes the form.
                m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                Me.Close()
            End If

        Catch ex As Exception
            ' An exception anywhere in the dialog handling leaves the mode undecided. The form is
            ' not closed here, so the caller's second read of the mode stops the startup.
            m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
        End Try

    End Sub

    ''' <summary>
    ''' Creates in the master database the account of the registered user on the free basic
    ''' server: a database and a database login of its own on that server.
    ''' </summary>
    Private Function CreateCompteServeurDeBaseGratuit() As VPSUserConfig
        ' The account only gets a server, port, names and password here, and is then recorded
        ' through InsertVPSUserConfig. The database itself is created afterwards by
        ' CreateBddVPSNewUser.
        Dim _compte As New VPSUserConfig
        ' The first server flagged EstServeurBaseGratuit is taken, and the database port comes
        ' from that server; later free servers are ignored.
        For Each _serveur As VPSHost In m_svcInstaller.GetServeurVPSList()
            If _serveur.EstServeurBaseGratuit Then
                _compte.IdServeurVPS = _serveur.IdServeurVPS
                _compte.ServeurVPSUtiliser = _serveur
                _compte.Port_bdd = _serveur.ServeurBddPort
                Exit For
            End If
        Next
        ' Throws when no free server is listed or the chosen one has no positive id.
        ' DefiniModeFonctionnementNetwork catches this and stores PasEncoreDefini.
        If _compte.ServeurVPSUtiliser Is Nothing OrElse _compte.IdServeurVPS <= 0 Then
            Throw New Exception("Aucun serveur de base gratuit disponible")
        End If
        _compte.Libelle = "Serveur de base gratuit"
        _compte.IdUserLogiciel = m_CurrentUserRegisterTmp.IdUserRegister
        _compte.Email = m_CurrentUserRegisterTmp.Email1
        ' Names are derived from the user id: for IdUserRegister 42, the database is "lp_42" and
        ' the login is "lp_u42".
        _compte.Name_bdd = "lp_" & m_CurrentUserRegisterTmp.IdUserRegister.ToString()
        _compte.Login_bdd = "lp_u" & m_CurrentUserRegisterTmp.IdUserRegister.ToString()
        ' The "N" format gives 32 hexadecimal digits without hyphens; the first 16 are kept, so
        ' each call produces a new 16-character password.
        _compte.Password_bdd = Guid.NewGuid().ToString("N").Substring(0, 16)
        _compte.DateCreation = Date.Now
        ' The id returned by the insert becomes IdVpsConfig. CreateBddVPSNewUser refuses to go on
        ' when that id is 0 or less.
        _compte.IdVpsConfig = m_svcInstaller.InsertVPSUserConfig(_compte)
        Return _compte
    End Function

    ''' <summary>
    ''' Creates the database and the database login of the new account on its server.
    ''' </summary>
    Private Function CreateBddVPSNewUser() As Boolean
        ' Returns False without calling the service when no account is held or its insert produced
        ' no positive id.
        If m_VPSConfigNewUser Is Nothing OrElse m_VPSConfigNewUser.IdVpsConfig <= 0 Then
            Return False
        End If
        Return m_svcInstaller.CreateBddNewUserVPS(m_VPSConfigNewUser)
    End Function

    ''' <summary>
    ''' Changes the connection mode from the running MDI form, for users with the CanParam right on
    ''' m_AppContext. Unlike the startup dialog it never closes the form and never creates an
    ''' account. It reports that the change takes effect at the next start, and any exception is
    ''' shown in a message box.
    ''' </summary>
    Public Sub DefiniModeFonctionnementNetworkDepuisMDI()
        Try
            'si user droit 7 ???????

            If m_userDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanParam, m_AppContext) Then
                ' This dialog gets explicit container properties: a title, a cancel text, an
                ' accept text and a sizable frame.
                Dim properties As New UiLibForm.ContainableProperties

                properties.Title = "Gestion mode connection Bdd "
                properties.BackColor = Color.Transparent
                properties.NoAcceptBouton = True
                properties.AffichageBoutonFermer = False
                properties.CancelButtonText = "Annuler"
                properties.IsSizable = True
                properties.AcceptButtonText = "Ok"

                Dim ctrlInstallerModeNetworkVPS As New ctrlInstallerModeNetworkVPS(properties)
                ' ConnexionInternet_Ok is not assigned here, unlike in the startup dialog.
                ctrlInstallerModeNetworkVPS.CurrentUserRegister = m_CurrentUserRegisterTmp
                ctrlInstallerModeNetworkVPS.performLaod()


                Dim fct As Form = New FrmContainer(ctrlInstallerModeNetworkVPS)
                fct.Location = New Point(My.Computer.Screen.WorkingArea.Left + 100, My.Computer.Screen.WorkingArea.Top + 100)

                Dim result As DialogResult = fct.ShowDialog()


                If result = DialogResult.OK Then
                    If ctrlInstallerModeNetworkVPS.RadioNetwork.Checked Then

                        ' The classic network choice writes bdd_local and clears both xml
                        ' connection strings; the new mode is applied at the next start.
                        m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.bdd_local)
                        Me.ResetXmlConnectionStringForModeReseauClassic()
                        Me.ShowMsgParamEffectifAuProchainDemarrge()

                    ElseIf ctrlInstallerModeNetworkVPS.RadioVPS.Checked Then

                        ' Offline, only the message is shown, and the stored mode and xml
                        ' information are left unchanged.
                        If Not My.Computer.Network.IsAvailable OrElse Not CheckForInternetConnection() Then
                            'if no access network but user start program with new account then demand to user if he want continue without connexion to internet and with account already exist, or if i's a mistake
                            'and create new file xml if he think'a a mistake or if he think nat (case 90% of the casa i think....)
                            ShowMsgProblemeConnectionInternet()


                        Else
                            'internet connexion is ok
                            If ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig IsNot Nothing AndAlso ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig.IdVpsConfig = 1 Then

                                ' m_EstSurServeurDeTest reflects the startup choice of this
                                ' session, so picking the test server again while already on it
                                ' exits without writing anything.
                                If m_EstSurServeurDeTest Then
                                    MessageBox.Show("Vous êtes déjà connecté sur le serveur de test, aucune modification n'a été effectuée.")
                                    Exit Sub
                                Else

                                    'reset in xml file BddLocaPlanning tag of connexion info
                                    m_svcInstaller.ResetInfosUserVpsInXmlFile()

                                    '--- COnfigure un mode existant : ceci ne passe pas par UpdateVpsSoftware ==> il faut que les infos soeint présetnes à ce point dans le fcihier xml
                                    m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.serveurDeTest)
                                    ' The VPS information in the xml file is cleared before
                                    ' serveurDeTest is stored, so the next start finds the test
                                    ' mode without any account information.
                                    Me.ShowMsgParamServeurTestAuProchainDemarrge()

                                End If

                            ElseIf ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig IsNot Nothing AndAlso ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig.IdVpsConfig > 1 Then

                                ' Any IdVpsConfig above 1 is stored as an existing account,
                                ' including 2. Unlike at startup, no free basic account or
                                ' database is created here.
                                m_VPSConfigNewUser = ctrlInstallerModeNetworkVPS.CurrentVpsUserConfig
                                m_svcInstaller.UpdateInfoVpsInXmlFile(m_VPSConfigNewUser)
                                m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.networkVPS)
                                Me.ShowMsgParamEffectifAuProchainDemarrge()

                            Else
                                ' A missing configuration, or an IdVpsConfig of 0 or less, only
                                ' shows the account message and changes nothing.
                                ShowMsgProblemeAbonnementCompte()

                            End If

                        End If
                    End If

                End If


            Else
                ' Without the CanParam right, only the insufficient-rights message is shown.
                MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanParam))
            End If



        Catch ex As Exception
            MessageBox.Show("Une erreur s'est produite lors du changement du mode de connexion : " & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Clears both the light and the complete connection strings in the xml file. Both mode dialogs
    ''' call it right after storing bdd_local.
    ''' </summary>
    Public Sub ResetXmlConnectionStringForModeReseauClassic()
        m_svcInstaller.ResetXmlConnectionStringLight()
        m_svcInstaller.ResetXmlConnectionStringComplete()
    End Sub


    ''' <summary>
    ''' Picks the connection strings for the stored mode, then either tests and initialises the
    ''' database or falls back to GereInstallationAvecParametrageAccesBdd. Returns True only when
    ''' that fallback succeeds, or when the connection works and ExecuteSQLUpdateBdd succeeds. Every
    ''' failure lets the user reset the mode to undecided and close, or adds a line to strRapport.
    ''' </summary>
    Private Function LanceControleUpdate(_ModeFonctionnementNetwork As Int16) As Boolean

        ' A held configuration with a positive id is written back to the xml file on every start,
        ' before any connection string is read.
        Dim connectionIsCorrect As Boolean = False

        '---------------- control if is new user or object is alrealdy create
        If m_VPSConfigNewUser IsNot Nothing AndAlso m_VPSConfigNewUser.IdVpsConfig > 0 Then
            'je cloud
            m_svcInstaller.UpdateInfoVpsInXmlFile(m_VPSConfigNewUser)
        End If

        Dim stringConnectionLight As String
        Dim stringConnectionComplete As String
        ' OrdiSeul reads the local connection-string getters; every other mode reads the general
        ' ones.
        If _ModeFonctionnementNetwork = InstallerNetworkEnum.OrdiSeul Then
            'le new user local et non abonné n'avait pas encore décider et viens de créer sa basse => donc Ok 
            stringConnectionLight = m_svcInstaller.GetconnectionStringLightLocal()
            stringConnectionComplete = m_svcInstaller.GetconnectionStringCompleteLocal()
        Else 'les autres on passé par les defines existant du menu installation avant de créer la base si c'était prévu, donc on fait simple les strings on pas changé 
            stringConnectionLight = m_svcInstaller.GetconnectionStringLight()
            stringConnectionComplete = m_svcInstaller.GetconnectionStringComplete()

        End If

        ' Both strings and the default local database name are passed on.
        ' TestAndInitialiseConnectionSGBD uses the name only when no VPS configuration is held.
        If Not TestAndInitialiseConnectionSGBD(stringConnectionLight, stringConnectionComplete, m_NomBddLocalParDefaut) Then

            ' When the first test fails, GereInstallationAvecParametrageAccesBdd gets the same two
            ' strings. Its success counts as a correct connection without the SQL update below
            ' being run here.
            If GereInstallationAvecParametrageAccesBdd(stringConnectionLight, stringConnectionComplete) Then

                connectionIsCorrect = True

            Else

                ' Answering Yes stores PasEncoreDefini, so the next start reopens the mode dialog,
                ' and then the form closes. Answering No keeps the mode and only adds the error to
                ' strRapport.
                If MessageBox.Show(" Aucune connexion n'a pu être établie avec votre base de données " & Environment.NewLine _
                       & Environment.NewLine _
                       & " Le problème est peut être provoquée par une version précédente du logiciel ou un paramétrage qui se serait mal enregistré." & Environment.NewLine _
                       & Environment.NewLine _
                       & " Voulez-vous réinitialiser tous les anciens paramètres pour retenter une installation propre ?", "Erreur connexion base de données", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then

                    'reset xml file values
                    m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                    connectionIsCorrect = False
                    MessageBox.Show("Le fichier de configuration a été réinitialisé avec succès. Merci de relancer le logiciel pour retenter une nouvelle installation")
                    Me.Close()

                Else

                    strRapport.Append("Erreur connexion à la base de données, vous pouvez consulter les  éventuels messages d'erreurs rencontrés lors de l'installation pour vous aider  à corriger le problème  => erreur : aucune connexion valide n'a pu être établie pour faire la mise à jour de la base de données")
                    strRapport.AppendLine()
                    strRapport.AppendLine()

                    connectionIsCorrect = False

                End If

            End If

        Else

            ' The schema update uses only the light connection string.
            If ExecuteSQLUpdateBdd(stringConnectionLight) Then
                connectionIsCorrect = True
            Else
                ' An update failure on a working connection offers the same choice: reset and
                ' close, or report and keep the mode. Either way the result is False.
                If MessageBox.Show("Une erreur s'est produite lors de la mise à jour de la base de données malgré un paramétrage correct et fonctionnel de connexion à la base de données." & Environment.NewLine _
                       & Environment.NewLine _
                       & "Le problème a peut être été causé par une coupure réseau ou un défaut de structure de base de données " & Environment.NewLine _
                       & Environment.NewLine _
                   & "Si vous avez souscris à l'offre d'hébergement des données sur internet merci de contacter le support par email ""contact@support.example"" ou via le forum ""http://www.support.example""" & Environment.NewLine _
                   & Environment.NewLine _
                  & "Si vous hébergez vous même la base de données, la réinstallation du logiciel en changeant le nom de la base de données peu peut être corriger le problème " & Environment.NewLine _
                   & Environment.NewLine _
                   & " Voulez-vous réinitialiser les anciens paramètres et retenter une nouvelle installation ?", "Erreur mise à jour base de données", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    'reset xml file values
                    m_svcInstaller.UpdateFonctionnementNetwork(InstallerNetworkEnum.PasEncoreDefini)
                    connectionIsCorrect = False
                    MessageBox.Show("Le fichier de configuration a été réinitialisé avec succès. Merci de relancer le logiciel pour retenter une nouvelle installation")
                    Me.Close()
                Else
                    strRapport.Append("Erreur connexion à la base de données, vous pouvez consulter les  éventuels messages d'erreurs rencontrés lors de l'installation pour vous aider  à corriger le problème  => erreur : connexion valide mais echec mise à jour base de données")
                    strRapport.AppendLine()
                    strRapport.AppendLine()
                    connectionIsCorrect = False
                End If

                connectionIsCorrect = False
            End If
        End If

        ' False when the form was closed after a reset, so GereUpdateSoftware returns a failure in
        ' that case as well.
        Return connectionIsCorrect

    End Function

    'Testing or create local database
    Private Function TestAndInitialiseConnectionSGBD(_StringConnectionLight As String, _StringConnectionComplete As String, _BddNameModeNetworkClassic As String) As Boolean

        ' No VPS configuration means the classic network route: the light and complete strings and
        ' the default name go to the first-install routine.
        If m_VPSConfigNewUser Is Nothing Then

            'First installation on network classique
            Return GereTestAndFirstInstallModeNetworkClassic(_StringConnectionLight, _StringConnectionComplete, _BddNameModeNetworkClassic)

        Else

            'User passed canal VPS : so BDD is supose already created..... Test if is
            If TestPresenceBaseLocaPlanning(_StringConnectionComplete) = True Then

                ' With a VPS configuration the database is expected to exist already. Only its
                ' presence is checked, through the complete string; a hit also sets
                ' m_FirstInstallationBddOk.
                m_FirstInstallationBddOk = True
                Return True

            Else
                ' Nothing is created on the VPS path. A missing database returns False, which
                ' sends LanceControleUpdate to GereInstallationAvecParametrageAccesBdd.
                Return False

            End If

        End If

    End Function

#End Region

#End Region

End Class
