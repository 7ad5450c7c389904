' Hosts a tab control whose child controls show planning display settings, quick details for a
' selected event, linked rental rows and messages. It relays their events outward with itself as
' the sender, so a parent form subscribes only here. AppContext is pushed down to three of the
' children. PerformLoad triggers the children's data loading, and OngletActif records the last tab
' the user selected.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.UiLibForm

<System.ComponentModel.DefaultEvent("SelectedOngletChanged")> _
Public Class CtrlOnglets
    Public Event RowHeightGridEvtSelectectChanged As DataGridViewCellEventHandler

    Public Event ctrlOngletInfosEvtClicked As EventHandler
    Public Event SelectedOngletChanged As EventHandler
    Public Event LinkDefinitionJeuCouleurCliked As EventHandler
    Public Event DeclencheRafraichissementPlanningDepuisMDI As EventHandler
    Public Event DeclencheRafraichissementMessageAlerteDepuisMDI As EventHandler

    Public Event ParamAffichagePlanningChanged(ByVal sender As Object, ByVal e As EventAffichageParamEventArgs)
    Public Event HauteurLignePlanningSelected(ByVal sender As Object, ByVal e As CoreStd.EventSimpleIntegerEventArgs)

    ''' <summary>
    ''' Holds the index captured when the selected tab changes. Setting it stores the value only and
    ''' does not switch the visible tab.
    ''' </summary>
    Public Property OngletActif As Integer
        Get
            Return m_OngletActif
        End Get
        Set(value As Integer)
            m_OngletActif = value
        End Set
    End Property

    Public Property AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
        Set(value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            ' The same ParametrageGeneral instance goes to the display settings, quick info and
            ' linked grid children. The message grid is not given it here.
            m_AppContext = value
            CtrlParamAffichagePlanning1.AppContext = m_AppContext
            CtrlInfosRapideLocation1.AppContext = m_AppContext
            CtrlGridLocationLiee1.AppContext = m_AppContext
        End Set
        Get
            Return m_AppContext
        End Get
    End Property

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        TabControl1.TabPages(0).ImageIndex = 0
        ' Each page's image index equals its position, so the tab control must hold at least four
        ' pages or this indexing throws.
        TabControl1.TabPages(1).ImageIndex = 1
        TabControl1.TabPages(2).ImageIndex = 2
        TabControl1.TabPages(3).ImageIndex = 3
    End Sub

    Function GetResumeEvenementSelectedInPlanning(ByVal _IdEvent As Integer) As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' Both panels are refreshed with the same event id, keeping the description and the linked
    ''' rows in step.
    ''' </summary>
    Sub ShowInfosEvenementSelectedInPlanning(ByVal _IdEvent As Integer)
        CtrlInfosRapideLocation1.ShowDescriptifEvtSelected(_IdEvent)
        CtrlGridLocationLiee1.ShowLocationsLiees(_IdEvent)
    End Sub

    ''' <summary>
    ''' Repeats the Load steps, then asks the settings control to refresh its key information
    ''' through its event-free refresh method.
    ''' </summary>
    Public Sub RefreshInfosInCtrlOngletSansFireEvent()
        CtrlParamAffichagePlanning1.Enabled = True
        CtrlGridMessages1.ShowMessages()
        CtrlParamAffichagePlanning1.RefreshInfosImportanteSansFiredEvt()
    End Sub

    ''' <summary>
    ''' Starts data loading in two children. It is separate from the Load event, so the caller
    ''' decides when it runs.
    ''' </summary>
    Sub PerformLoad()
        ' initialiser des données
        CtrlParamAffichagePlanning1.performLoad()
        CtrlGridLocationLiee1.performLoad()
    End Sub


#Region "Code utilisé par l'interface graphique"
    Private Sub CtrlOnglets_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CtrlParamAffichagePlanning1.Enabled = True
        CtrlGridMessages1.ShowMessages()
    End Sub

    Private Sub CtrlPanelInfosEvtSelected1_ctrlInfosEvtClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ctrlOngletInfosEvtClicked(Me, System.EventArgs.Empty)
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click
        RaiseEvent ctrlOngletInfosEvtClicked(Me, System.EventArgs.Empty)
    End Sub

    Private Sub CtrlOnglets_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' The index is stored before raising the event, so handlers that read OngletActif see the
        ' new tab.
        m_OngletActif = Me.TabControl1.SelectedIndex
        RaiseEvent SelectedOngletChanged(Me, System.EventArgs.Empty)
    End Sub

    Private Sub CtrlParamAffichagePlanning1_HauteurLignePlanningSelected(sender As Object, e As CoreStd.EventSimpleIntegerEventArgs) Handles CtrlParamAffichagePlanning1.HauteurLignePlanningSelected
        ' The argument object is passed on unchanged, so listeners receive the chosen height
        ' exactly as the child sent it.
        RaiseEvent HauteurLignePlanningSelected(Me, e)
    End Sub

    Private Sub CtrlParamAffichagePlanning1_ParamAffichagePlanningChanged(sender As Object, e As CoreStd.EventAffichageParamEventArgs) Handles CtrlParamAffichagePlanning1.ParamAffichagePlanningChanged
        RaiseEvent ParamAffichagePlanningChanged(Me, e)
    End Sub

    Private Sub CtrlParamAffichagePlanning1_LinkDefinitionJeuCouleurCliked(sender As Object, e As EventArgs) Handles CtrlParamAffichagePlanning1.LinkDefinitionJeuCouleurCliked
        ' This and the following relays replace the child's arguments with EventArgs.Empty, and
        ' only the sender identifies the source.
        RaiseEvent LinkDefinitionJeuCouleurCliked(Me, EventArgs.Empty)
    End Sub

    Private Sub CtrlGridLocationLiee1_DeclencheRafraichissementPlanningDepuisMDI(sender As Object, e As EventArgs) Handles CtrlGridLocationLiee1.DeclencheRafraichissementPlanningDepuisMDI
        RaiseEvent DeclencheRafraichissementPlanningDepuisMDI(Me, EventArgs.Empty)
    End Sub

    Private Sub CtrlGridMessages1_CtrlMessageAlerteChanged(sender As Object, e As EventArgs) Handles CtrlGridMessages1.MessagesAlerteChanged
        ' A change in the message grid is reported under the alert refresh event name.
        RaiseEvent DeclencheRafraichissementMessageAlerteDepuisMDI(Me, EventArgs.Empty)
    End Sub
#End Region

    Private m_OngletActif As Integer
    Private m_AppContext As CoreStd.ParametrageGeneral
End Class
