' A WPF dashboard control in which each link click hands off to a matching MDIPrincipal method, so
' the control itself holds no navigation logic. It implements IContainable so a host window can
' read its title and display options from Properties, ask PerformClosing whether it may close, and
' validate through PerformOK. The constructor builds the visual tree and creates its services.
' PerformLoad must be called afterwards, once AppContext holds a usable value, to fill the pro
' authorisation flag from the installer service.
Imports System.Windows
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm

Partial Public Class CtrlTableauBordWpf : Inherits System.Windows.Controls.UserControl
    Implements IContainable

    Dim m_helperAppContext As New ParametrageGeneralHelper
    Public Event GenericItemChanged As System.EventHandler

    Dim m_UserDroitHelper As New UtilisateurDroitHelper
    Dim svcGenericItemLibelle As ServiceStd.IServiceGenericItemLibelle
    Dim svcUtilisateur As ServiceStd.IServiceUtilisateur
    Dim svcInstaller As ServiceStd.IServiceInstaller
    Dim svcItem As ServiceStd.IServiceItem
    Dim m_NomMaxItemVersionGratuite As Short = 6

    Public Property AfficherAuDemarrage As Boolean = True
    ''' <summary>
    ''' The initializer runs as the control is constructed, so it captures the
    ''' MDIPrincipal.AppContext reference current at that moment. A later reassignment on
    ''' MDIPrincipal is not seen unless this property is set again.
    ''' </summary>
    Public Property AppContext As CoreStd.ParametrageGeneral = MDIPrincipal.AppContext

    Dim m_AutorisePro As Boolean = False
    ''' <summary>
    ''' Stays False until PerformLoad runs. PerformLoad writes the backing field directly, so any
    ''' value set here beforehand is overwritten.
    ''' </summary>
    Public Property AutorisePro As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(value As Boolean)
            m_AutorisePro = value
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must run first: it builds the XAML tree and assigns the named lnk*
    ''' links, which attaches their Handles click handlers. Each instance then gets its own service
    ''' objects from ServiceFactory.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Création des services.
        Me.svcGenericItemLibelle = ServiceStd.ServiceFactory.CreateServiceGenericItemLibelle
        Me.svcUtilisateur = ServiceStd.ServiceFactory.CreateServiceUtilisateur
        Me.svcInstaller = ServiceStd.ServiceFactory.CreateServiceInstaller
        Me.svcItem = ServiceStd.ServiceFactory.CreateServiceItem


    End Sub
    Public Sub PerformLoad()

        ' Reads CurrentUserRegister through AppContext, so a Nothing AppContext raises
        ' NullReferenceException here.
        m_AutorisePro = svcInstaller.GetAutaurisationPro(Me.AppContext.CurrentUserRegister)

    End Sub
    ''' <summary>
    ''' This and the other lnk*_Click handlers pass no data along; MDIPrincipal performs the actual
    ''' screen or action.
    ''' </summary>
    Private Sub lnkItem2018_Click(sender As Object, e As RoutedEventArgs) Handles lnkItem2018.Click
        MDIPrincipal.GereItem2018DepuisMDI()
    End Sub

    Private Sub lnkAccessoires_Click(sender As Object, e As RoutedEventArgs) Handles lnkAccessoires.Click
        MDIPrincipal.GereAccessoiresDepuisMDI()
    End Sub

    Private Sub lnkStock_Click(sender As Object, e As RoutedEventArgs) Handles lnkStock.Click
        MDIPrincipal.GereStockDepuisMDI()
    End Sub

    Private Sub lnkLoc_Click(sender As Object, e As RoutedEventArgs) Handles lnkLoc.Click
        MDIPrincipal.GereLocationDepuisMDI()
    End Sub
    Public Sub ShowTableauDeBord()

    End Sub
    Public Sub UpdateTableauDeBord()


    End Sub
    Private Sub lnkCaracteristique_Click(sender As Object, e As RoutedEventArgs) Handles lnkCaracteristique.Click
        MDIPrincipal.GereAttributBaseItemFromMDI()
    End Sub

    Private Sub lnkChantier_Click(sender As Object, e As RoutedEventArgs) Handles lnkChantier.Click
        MDIPrincipal.GereChantierDepuisMDI()
    End Sub

    Private Sub lnkClient_Click(sender As Object, e As RoutedEventArgs) Handles lnkClient.Click
        MDIPrincipal.GereClientsDepuisMDI()
    End Sub

    Private Sub lnkStat_Click(sender As Object, e As RoutedEventArgs) Handles lnkStat.Click
        MDIPrincipal.GereImpressionFromMDI()
    End Sub

    Private Sub lnkParam_Click(sender As Object, e As RoutedEventArgs) Handles lnkParam.Click
        MDIPrincipal.GereParametrageDepuisMDI()
    End Sub

    Private Sub lnkSourceDonnee_Click(sender As Object, e As RoutedEventArgs) Handles lnkSourceDonnee.Click
        MDIPrincipal.DefiniModeFonctionnementNetworkDepuisMDI()
    End Sub

    Private Sub lnkResetConnectBdd_Click(sender As Object, e As RoutedEventArgs) Handles lnkResetConnectBdd.Click
        MDIPrincipal.ResetParamConnexionStringFromMDI()
    End Sub

    Private Sub lnkContactAssistance_Click(sender As Object, e As RoutedEventArgs) Handles lnkContactAssistance.Click
        MDIPrincipal.ContactSupportFromMDI()
    End Sub

    Private Sub lnkReglement_Click(sender As Object, e As RoutedEventArgs) Handles lnkReglement.Click
        MDIPrincipal.GereReglementsDepuisMDI()
    End Sub

    Private Sub lnkAvoir_Click(sender As Object, e As RoutedEventArgs) Handles lnkAvoir.Click
        MDIPrincipal.GereAvoirsDepuisMDI()
    End Sub

    Private Sub lnkFacture_Click(sender As Object, e As RoutedEventArgs) Handles lnkFacture.Click
        MDIPrincipal.GereFarcturesDepuisMDI()
    End Sub

    Private Sub lnkArticle_Click(sender As Object, e As RoutedEventArgs) Handles lnkArticle.Click
        MDIPrincipal.GereArticlesComptablesDepuisMDI()
    End Sub

    Private Sub lnkEcriture_Click(sender As Object, e As RoutedEventArgs) Handles lnkEcriture.Click
        MDIPrincipal.GereEcrituresComptablesDepuisMDI()
    End Sub

    Private Sub lnkCA_Click(sender As Object, e As RoutedEventArgs) Handles lnkCA.Click
        MDIPrincipal.GereChiffreAffaireFromMDI()
    End Sub

    ''' <summary>
    ''' Created once per instance, so the host always receives the same ContainableEvents object
    ''' from CustomEvents.
    ''' </summary>
    Dim myEvents As New ContainableEvents
    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

    ''' <summary>
    ''' Returns True unconditionally, so closing is never vetoed.
    ''' </summary>
    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' Acceptance depends only on checkValues, which currently returns True.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return checkValues()
    End Function
    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new ContainableProperties is built on every read, so changes a host makes to the
            ' returned object are not kept between reads.
            Return New ContainableProperties() With {.Title = "Tableau de Bord ", .BackColor = System.Drawing.Color.LightSteelBlue, .NoAcceptBouton = True, .AffichageBoutonFermer = True}
        End Get
    End Property

    Private Sub lnkSiteInternet_Click(sender As Object, e As RoutedEventArgs) Handles lnkSiteInternet.Click
        ' Process.Start is called directly in the click handler, so any failure to launch the page
        ' propagates out of the handler.
        System.Diagnostics.Process.Start("https://www.editeur-logiciel.example/locaplanning-presentation/")
    End Sub

    Private Sub lnkLicence_Click(sender As Object, e As RoutedEventArgs) Handles lnkLicence.Click
        MDIPrincipal.GereInfoLicenceDepuisMDI()
    End Sub

    ''' <summary>
    ''' Public so it can be called outside PerformOK; with no checks it returns True.
    ''' </summary>
    Public Function checkValues() As Boolean
        Return True
    End Function


End Class
