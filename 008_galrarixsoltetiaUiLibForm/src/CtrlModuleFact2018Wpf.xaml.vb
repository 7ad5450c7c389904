' Hosts the invoicing and accounting module as a WPF control that a container drives through
' IContainable. The constructor builds the service instances from ServiceFactory. AppContext has
' to be assigned before PerformLoad, because its setter passes the context to both helpers and
' PerformLoad reads its item ordering mode. PerformLoad then fills the reference lists from the
' services. Clicks on the tree items and the search button drive the embedded grid, either
' switching it between invoices and payments or filtering it by invoice number.
Imports System.Windows
Imports System.Windows.Input
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd

Public Class CtrlModuleFact2018Wpf
    Implements IContainable

    Public Event BoutonFiltreClicked_SearchFacture As btnSarchFactEventHandler

    ''' <summary>
    ''' The helpers are created here so that the AppContext setter can assign their context without
    ''' a null check.
    ''' </summary>
    Private m_UserDroitHelper As UtilisateurDroitHelper = New UtilisateurDroitHelper
    Private m_Fact2018Helper As Facture2018Helper = New Facture2018Helper

    Private m_svcLocalisation As IServiceLocalisation
    Private m_svcClient As IServiceClient
    Private m_svcFact2018 As IServiceFacture2018
    Private m_svcItem As IServiceItem
    Private m_svcTarification As IServiceTarification

    Private m_PaysList As PaysList
    Private m_LstFamilleComptable As FamilleComptableList
    Private m_LstCompteComptable As CompteComptableList
    Private m_LstTauxTva As TauxTVAList
    Private m_LstJournalComptable As JournalComptableList
    Private m_LstItem As ItemList
    Private m_LstTarifBaseItem As TarifsBaseItemList

    Private m_ErrorHelper As New ErrorHelperWPF

    Private m_AppContext As ParametrageGeneral

    Public Property AppContext As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(value As ParametrageGeneral)
            ' The same context object is shared by the control and both helpers, so they all see
            ' later changes to it.
            m_AppContext = value
            ' Ajouter l'initialisation du helper ici lorsque l'AppContext est défini
            m_Fact2018Helper.AppContext = m_AppContext
            m_UserDroitHelper.AppContext = m_AppContext
        End Set
    End Property

    Public Property AutorisePro As Boolean = False

    Public ReadOnly Property CustomEvents() As ContainableEvents Implements IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property
    Private myEvents As New ContainableEvents

    Public Function PerformClosing() As Boolean Implements IContainable.PerformClosing
        Return True
    End Function

    ''' <summary>
    ''' The container's OK depends only on checkValues, which returns True, so it never refuses.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements IContainable.PerformOK
        Return checkValues()
    End Function

    Public ReadOnly Property Properties() As ContainableProperties Implements IContainable.Properties
        Get
            ' A new instance is built on each read, so changes made by a caller to the returned
            ' object do not persist.
            Dim oProp As New ContainableProperties


            oProp.Title = "Facturation et Comptabilité... "
            ' The container shows no accept button, only a close button.
            oProp.NoAcceptBouton = True
            oProp.AffichageBoutonFermer = True
            Return (oProp)
        End Get
    End Property

    Private Sub CtrlWpfConditionUtilisationCtrlFactureWpf_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

    End Sub

    Private Sub InitialiseInterface()
        ' This runs in the constructor after InitializeComponent, so every service field is
        ' already set when PerformLoad is called.
        m_svcClient = ServiceFactory.CreateServiceClient
        m_svcFact2018 = ServiceFactory.CreateServiceFacture2018
        m_svcLocalisation = ServiceFactory.CreateServiceLocalisation
        m_svcItem = ServiceFactory.CreateServiceItem
        m_svcTarification = ServiceFactory.CreateServiceTarification

    End Sub

    Public Function checkValues() As Boolean
        Return True
    End Function

    Public Delegate Sub btnSarchFactEventHandler(ByVal sender As Object, ByVal e As EventFiltreFactSearchEventArgs)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitialiseInterface()

    End Sub


    Public Sub PerformLoad()

        ' Each call replaces the cached list. Calling PerformLoad again reloads every list.
        m_LstFamilleComptable = m_svcFact2018.GetFamilleComptableList
        m_LstCompteComptable = m_svcFact2018.GetCompteComptableList
        m_LstTauxTva = m_svcFact2018.GetTauxTVAList
        m_LstJournalComptable = m_svcFact2018.GetJournalComptableList
        m_PaysList = m_svcLocalisation.GetPaysList(False)

        ' m_AppContext must not be Nothing here, so AppContext has to be assigned before this
        ' method runs.
        m_LstItem = m_svcItem.GetItemList(m_AppContext.ModeClassementItem)
        m_LstTarifBaseItem = m_svcTarification.GetTarifBaseItemList

    End Sub


    Private Sub TVDocVenteItemFacture_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles TVDocVenteItemFacture.MouseLeftButtonUp

        Dim treeItem As System.Windows.Controls.TreeViewItem = CType(sender, System.Windows.Controls.TreeViewItem)
        If (treeItem IsNot Nothing) Then
            ' The grid control picks which data to show from the enum value: Facture for this tree
            ' item and Reglement for the payments item.
            Me.CtrlDataGridMainCommon1.ShowGridInfos(Fact2018TypeElementEnum.Facture)
        End If
    End Sub

    Private Sub TVDocVenteItemReglement_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles TVDocVenteItemReglement.MouseLeftButtonUp

        Dim treeItem As System.Windows.Controls.TreeViewItem = CType(sender, System.Windows.Controls.TreeViewItem)
        If (treeItem IsNot Nothing) Then
            Me.CtrlDataGridMainCommon1.ShowGridInfos(Fact2018TypeElementEnum.Reglement)
        End If
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As RoutedEventArgs) Handles btnSearch.Click
        Dim filtre As New FactEntete2018Filtre

        ' When the box is empty, NumFacture stays unset and the grid receives a filter with no
        ' invoice number criterion.
        If TxtSearch.Text <> "" Then
            filtre.NumFacture = TxtSearch.Text
        End If

        Me.CtrlDataGridMainCommon1.FiltreFactureData(filtre)

    End Sub
End Class
