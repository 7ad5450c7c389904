Imports galrarix.soltetia.UI
Imports System.Windows.Forms
Imports lorritro.Service
Imports lorritro.Entity
Imports System.Globalization
Imports System.Security.Permissions
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Configuration
Imports System.Net.Mail
Namespace Global.lorritro.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MDIPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the designer's non-visual components. Components added here are released when the
    ''' container is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents PériodesNonFacturableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CautionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ArrhesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepotDeGarantieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcomptesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ModèlesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeleTarificationLivraisonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LignesFacturationManuellesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GestionDesRetoursÉlémentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonChantier As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Follows the same threading rules as BackgroundWorkerMDI: controls may be touched only from
    ''' ProgressChanged or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents BackgroundWorkerShadowEmail As System.ComponentModel.BackgroundWorker
    Friend WithEvents FacturesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReglementsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EcrituresComptablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvoirsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArticlesComptablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DevisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FacturesDacompteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChiffreAffaireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonItem2018 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupeObjetAttributToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ObjetAttributBaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElementALouerMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Item2018ToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImmobilierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaterielTPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenericItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetConnexionStringToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonStock As System.Windows.Forms.ToolStripButton
    Friend WithEvents ForfaitsTarificationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' As a Const this value is copied into each place that uses it at compile time, so changing it
    ''' needs a rebuild of every assembly that reads it.
    ''' </summary>
    Private Const m_VersionLogicielMajeur As Int16 = 2
    ''' <summary>
    ''' As a Const the folder name is fixed at compile time and cannot come from configuration.
    ''' </summary>
    Private Const m_NomDossierRacine As String = "LocaPlanning_v5"


    Dim m_TmpLocalPathWhereMAJLogicielIsDownloaded As String

    ''' <summary>
    ''' Because the field is WithEvents, its Handles clauses follow it: assigning a new instance
    ''' moves the handlers to that instance, and setting it to Nothing detaches them.
    ''' </summary>
    Private WithEvents m_Webclient As lorritro.UiLib.WebClientWithTimeout
    Dim CtrlProgressBarBgw_MajLogiciel As lorritro.UiLibForm.CtrlProgressBarBgw
    Dim m_NetHelper As lorritro.UiLib.NetHelper
    Dim m_DownlodedFinish As Boolean
  
    Dim m_NomBddLocalParDefaut As String

    ''' <summary>
    ''' These flags are for the dwFlags argument of mouse_event and combine with Or. Sending
    ''' LEFTDOWN and then LEFTUP makes one left click at the cursor; sending only LEFTDOWN leaves
    ''' the button held until a LEFTUP follows. With no As clause both constants are Integer.
    ''' </summary>
    Public Const MOUSEEVENTF_LEFTDOWN = &H2
    Public Const MOUSEEVENTF_LEFTUP = &H4
    ''' <summary>
    ''' The body is empty because DllImport supplies the implementation from user32's mouse_event.
    ''' ExactSpelling is set, so no A or W suffix is searched; the Ansi charset has no effect since
    ''' no argument is a string. SetLastError lets Marshal.GetLastWin32Error read the failure code
    ''' after a call.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32", _
     CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
     SetLastError:=True, _
     ExactSpelling:=True)> _
    Public Shared Sub mouse_event( _
     ByVal dwFlags As Int32, _
     ByVal dx As Int32, _
     ByVal dy As Int32, _
     ByVal cButtons As Int32, _
     ByVal dwExtraInfo As Int32)
        ' No return
    End Sub 'mouse_event

    Public m_CultureInfoOrigine As CultureInfo
    ''' <summary>
    ''' CultureInfo.Clone returns a writable copy even when the source is read-only. That lets
    ''' number and date formats be changed on the clone while m_CultureInfoOrigine keeps the
    ''' unchanged settings.
    ''' </summary>
    Public m_CultureInfoClone As CultureInfo


    Public frmSplashScreen As UiLibForm.frmCustomSplashScreen

    Public m_ShawdowRapport As String

    Public m_logicielTotalementCharger As Boolean


    Public m_ModeHttpPortOnly As Boolean
    ''' <summary>
    ''' Integer defaults to 0, and TCP port 0 cannot be used as a destination. The field must be
    ''' assigned before it is used to connect.
    ''' </summary>
    Public m_PortOpenAUtiliser As Integer
    ''' <summary>
    ''' False by default, so port 587 counts as closed until something sets this flag.
    ''' </summary>
    Public m_IsPortOpen587 As Boolean
    Private m_userDroitHelper As ServiceStd.UtilisateurDroitHelper

  
#Region "Affichage Visuel"


#End Region


#Region "Action Item à associer avec les Menu/BtnBar"

#End Region


#Region "help"

#End Region


#Region "Action client"

#End Region

#Region "Action locationg"

#End Region

#Region "action fournisseur"


#End Region


#Region "Log in Log off"


#End Region

#Region "User  Registration"

#End Region


  
#Region "Help"

#End Region

    ''' <summary>
    ''' Public and WithEvents, so code outside the form can replace this item and any Handles
    ''' clauses move to the new instance.
    ''' </summary>
    Public WithEvents DynamicPluginMenu As System.Windows.Forms.ToolStripMenuItem
  

#Region "  client / restore setting /setting "



#Region "création base "


#End Region

#End Region

#Region "  form MDI management  "
  
    ''' <summary>
    ''' Int32 defaults to 0, so the count starts at zero for each new MDIPrincipal instance.
    ''' </summary>
    Private m_ChildFormNumber As Int32
#End Region

#Region "BugTracking"

#End Region

#Region "liste documents200 dernier documents ouvert"
#End Region

#Region "gestion locale "
    Protected m_LibelleCurrentServeurBdd As String

    Dim m_svcLocalisation As lorritro.ServiceStd.IServiceLocalisation

    ''' <summary>
    ''' Int16, so the display mode is limited to values from -32768 to 32767.
    ''' </summary>
    Dim m_ModeAffichageCalendrier As Int16

    '""" temp """"
    Dim m_CurrentUserRegisterTmp As lorritro.CoreStd.UserRegister

    Dim m_conditionGeneraleAccepteeEnAttente As Boolean

#End Region


    Dim m_ShowTableauBordInDemarrage As Boolean

    ''' <summary>
    ''' Int16 holds at most 32767; a larger count overflows when it is assigned.
    ''' </summary>
    Dim m_NbMoisAbonnementAcheter As Int16

    Dim m_crypto As lorritro.CoreStd.CryptoTools


    Dim m_listeAllServeurVPS As CoreStd.VPSHostList
    Public m_EstSurServeurDeTest As Boolean

    ''' <summary>
    ''' These flags default to False. Until the host checks run, every master host reads as
    ''' unreachable.
    ''' </summary>
    Private m_AuMoinsUnMasterHostAccessible As Boolean
    Private m_ConnectionInternet_OK As Boolean

    Private m_MasterHostPrimaire_OK As Boolean
    Private m_MasterHostSecondaire_OK As Boolean
    Private m_MasterHostTertiaire_OK As Boolean
    Private m_MasterHostSimpleBdd_Secours_OK As Boolean


    Dim m_VPSConfigNewUser As CoreStd.VPSUserConfig
    Dim m_oldVPSUserConfig As CoreStd.VPSUserConfig
    Dim m_HelperVPS As lorritro.ServiceStd.VPShelper

    Protected m_TimeoutConnectionVPSEnCours As Boolean
    ''' <summary>
    ''' As a TimeSpan this starts as TimeSpan.Zero, not Nothing. If m_chronoVPS.Elapsed is compared
    ''' with it before it is set, even one tick of elapsed time counts as over the limit.
    ''' </summary>
    Protected m_DureeMaxOperationVPS As TimeSpan
    ''' <summary>
    ''' Stays Nothing until a Stopwatch is created; reading Elapsed before that throws
    ''' NullReferenceException.
    ''' </summary>
    Protected m_chronoVPS As Stopwatch

    ''' <summary>
    ''' Each host field defaults to Nothing, not an empty string. A check written as = "" treats
    ''' Nothing as equal in Visual Basic, but String.IsNullOrEmpty is clearer.
    ''' </summary>
    Private m_MasterHostVPS_Principal As String
    Private m_MasterHostVPS_Secondaire As String
    Private m_MasterHostVPS_Tertiaire As String
    Private m_MasterHostSimpleBdd_Secours As String


    ''' <summary>
    ''' Like the host fields, these connection strings stay Nothing until assigned; passing Nothing
    ''' to a connection constructor leaves the connection with no server to open.
    ''' </summary>
    Private m_MasterConnectionStringVPS_Principal As String
    Private m_MasterConnectionStringVPS_Secondaire As String
    Private m_MasterConnectionStringVPS_Tertiaire As String
    Private m_MasterConnectionStringSimpleBdd_Secours As String

    Private m_ConnectionStringSmarterASP As String

 

    ''' <summary>
    ''' Each WWW service below (image, attached file, payment, listing, geo) has a Principal and a
    ''' Secondaire connection string plus matching host fields. A new service should add all four
    ''' fields so it keeps the same shape.
    ''' </summary>
    Private m_ConnectionStringWWW_Principal As String
    Private m_ConnectionStringWWW_Secondaire As String

    Private m_HostWWW_Principal As String
    Private m_HostWWW_Secondaire As String


    Private m_ConnectionStringWWW_Image_Principal As String
    Private m_ConnectionStringWWW_Image_Secondaire As String


    Private m_HostWWW_Image_Principal As String
    Private m_HostWWW_Image_Secondaire As String

    Private m_ConnectionStringWWW_FichierJoint_Principal As String
    Private m_ConnectionStringWWW_FichierJoint_Secondaire As String


    Private m_HostWWW_FichierJoint_Principal As String
    Private m_HostWWW_FichierJoint_Secondaire As String

    Private m_ConnectionStringWWW_Paiement_Principal As String
    Private m_ConnectionStringWWW_Paiement_Secondaire As String

    Private m_HostWWW_Paiement_Principal As String
    Private m_HostWWW_Paiement_Secondaire As String

    Private m_ConnectionStringWWW_Annonce_Principal As String
    Private m_ConnectionStringWWW_Annonce_Secondaire As String

    Private m_HostWWW_Annonce_Principal As String
    Private m_HostWWW_Annonce_Secondaire As String

    Private m_ConnectionStringWWW_Geo_Principal As String
    Private m_ConnectionStringWWW_Geo_Secondaire As String

    Private m_HostWWW_Geo_Principal As String
    Private m_HostWWW_Geo_Secondaire As String


    Private m_CurrentMasterHostVPS As String

#Region "  installer "
    Dim m_svcInstaller As lorritro.ServiceStd.IServiceInstaller
    Dim CtrlProgressBarBgw1 As UiLibForm.CtrlProgressBarBgw
    Dim CtrlProgressBarBgw2 As UiLibForm.CtrlProgressBarBgw

    Dim ParamInstallationPrecedente As CoreStd.InstallerParam
    Dim m_FirstInstallationBddOk As Boolean
    Dim m_UpdateInstallationBddOk As Boolean


    ''' <summary>
    ''' Both versions default to 0 until assigned; a comparison of m_NouvelleVersionSQL with
    ''' m_AncienneVersionSQL means nothing before both are set.
    ''' </summary>
    Dim m_AncienneVersionSQL As Int32
    Dim m_NouvelleVersionSQL As Int32
    ''' <summary>
    ''' Stays Nothing until a StringBuilder is created; calling Append before that throws.
    ''' </summary>
    Dim strRapport As System.Text.StringBuilder

#End Region

#Region " Global variable for payment"
    Dim m_svcPaiementBase As lorritro.ServiceStd.IServicePaiementBase

#End Region


    Dim m_helperAppContext As ServiceStd.ParametrageGeneralHelper

    Dim m_svcChantier As lorritro.ServiceStd.IServiceChantier
    Dim m_svcAdresse As lorritro.ServiceStd.IServiceLocalisation


    Dim m_svcImageStored As ServiceStd.IServiceImageStored
    Dim m_svcAnnonce As ServiceStd.IServicePetiteAnnonce

    Dim m_svcFichierJoint As ServiceStd.IServiceFichierJoint

    Dim m_svcItem As ServiceStd.IServiceItem
    Dim m_svcMatTP As ServiceStd.IServiceMaterielTP
    Dim m_svcBienImmo As ServiceStd.IServiceBienImmobilier
    Dim m_svcGenericItem As ServiceStd.IServiceGenericItem
    Dim m_svcObjetAttribut As ServiceStd.IObjetAttributService
    Dim m_svcVersionLogiciel As ServiceStd.IVersionLogicielService


    Dim m_svcUtilisateur As ServiceStd.IServiceUtilisateur


    ''' <summary>
    ''' This is an auto-implemented property despite the m_ prefix, so reflection and data binding
    ''' see it as a property. It is Nothing until assigned.
    ''' </summary>
    Public Property m_AppContext As CoreStd.ParametrageGeneral

    Dim strRapportErreurEnvoiBugTracking As String

#Region "   User resources "

#End Region

#Region "appel BAse Networking service"

#End Region
  
End Class
End Namespace
