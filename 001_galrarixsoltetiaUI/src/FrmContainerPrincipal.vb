' Hosts the calendar control, the planning control CtrlImgPlanning and the tabs control
' ctrlonglets1 in two split containers, and passes events between them. A calendar date change is
' stored in m_MSCAlendarSelectionStart, pushed to CtrlImgPlanning.CalendarSelectionStart and
' raised again as MSCalendarDateChanged. Selecting an event bar in the planning shows its details
' on the first tab. The lower panel of splitcontainer1 moves through the states Milieu, Haut and
' Bas, held in m_PositionSpliter1, which also decides which resize buttons show and where.
' AppContext must be set before Load, which reads its default display mode; refresh and message
' requests go on to MDIPrincipal.
Imports System.Threading
Imports galrarix.soltetia.CoreStd

''' <summary>
''' Formulaire contenant : mscalendar,im
''' </summary>
Public Class FrmContainerPrincipal

#Region "Constructeur"


    ''' <summary>
    ''' Cleared when the planning reports its image loaded; nothing in this form sets it to True.
    ''' </summary>
    Public m_ChargementNouveauPlanningBloque As Boolean = False
    Private m_evtSelectetInPlanning As galrarix.soltetia.CoreStd.EventInPlanningSelectedEventArgs
    Private m_Thread2 As Thread
    Private m_IdEvtBarreSelected As Integer
    ''' <summary>
    ''' The calendar's date event is wired with AddHandler rather than a Handles clause, so each
    ''' constructor must add it exactly once.
    ''' </summary>
    Sub New()
        InitializeComponent()
        InitialiseInterface()
        AddHandler ctrlcalandarwpf1.CalendarDateChanged, AddressOf ctrlmscalendar1_calendardatechanged
    End Sub
    ''' <summary>
    ''' The mode is stored before InitializeComponent but handed to CtrlImgPlanning only after it,
    ''' because the child control exists only once InitializeComponent has run.
    ''' </summary>
    Sub New(ByVal _modeaffichagePlanning As Short)
        ModeAffichagePlanning = _modeaffichagePlanning
        InitializeComponent()
        AddHandler ctrlcalandarwpf1.CalendarDateChanged, AddressOf ctrlmscalendar1_calendardatechanged
        CtrlImgPlanning.ModeAffichagePlanning = _modeaffichagePlanning
        InitialiseInterface()
    End Sub

    ''' <summary>
    ''' Loads the planning control first, then the tabs control.
    ''' </summary>
    Public Sub PerformLoad()
        CtrlImgPlanning.performLoad()
        ctrlonglets1.PerformLoad()

    End Sub

#End Region

#Region "Déclaration des Evenements"
    Public Event MSCalendarDateChanged As EventHandler

    Public Event LinkDefinitionJeuCouleurCliked As EventHandler
#End Region

#Region "Déclaration des Proprietes"

    ''' <summary>
    ''' Starts as MensuelMulti but is replaced by the context's default whenever AppContext is set
    ''' and again in Load.
    ''' </summary>
    Public m_ModeAffichagePlanning As Short = ModeAffichagePlanningEnum.MensuelMulti
    Public Property ModeAffichagePlanning() As Short 'Mode d'affichagePlanning au premier chargement : Semaine, multiagence,mensuelmultI,bari
        Set(ByVal value As Short)
            m_ModeAffichagePlanning = value
        End Set
        Get
            Return m_ModeAffichagePlanning
        End Get
    End Property

    ''' <summary>
    ''' Splitter state read by both resize buttons and by the resize handler; Load sets it to Haut.
    ''' </summary>
    Private m_PositionSpliter1 As EnumPosition
    Public Property PositionSpliter1 As EnumPosition
        Set(ByVal value As EnumPosition)
            m_PositionSpliter1 = value
        End Set
        Get
            Return m_PositionSpliter1
        End Get
    End Property

    Private m_MSCAlendarSelectionStart As Date
    Public Property MSCAlendarSelectionStart As Date
        Set(ByVal value As Date)
            m_MSCAlendarSelectionStart = value
        End Set
        Get
            Return m_MSCAlendarSelectionStart
        End Get
    End Property

    Private m_AppContext As galrarix.soltetia.CoreStd.ParametrageGeneral
    Public Property AppContext() As galrarix.soltetia.CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As galrarix.soltetia.CoreStd.ParametrageGeneral)
            m_AppContext = value
            ' Setting the context overwrites the display mode, so a mode given to the constructor
            ' does not survive it. The value is dereferenced here, so it must not be Nothing.
            Me.m_ModeAffichagePlanning = m_AppContext.ModeAffichagePlanningParDefaut
            CtrlImgPlanning.AppContext = value
            ctrlonglets1.AppContext = value
        End Set
    End Property

#End Region

#Region "Déclaration des méthodes"

    Private Sub btnMinimizePanel_Click(sender As Object, e As EventArgs) Handles btnminimizepanel.Click
        ' Steps the lower panel down one state: Milieu goes to Haut at Height - 350, Haut goes to
        ' Bas at Height - 30 and hides this button. Bas does nothing. For a height of 1000 the
        ' splitter goes to 650, then to 970. Both buttons show only in Haut, so this one is moved
        ' 15 pixels down there to stop them overlapping.
        Select Case m_PositionSpliter1
            Case EnumPosition.Milieu
                splitcontainer1.SplitterDistance = Me.Height - 350
                btnmaximisepanel.Visible = True
                btnminimizepanel.Visible = True
                m_PositionSpliter1 = EnumPosition.Haut
                btnminimizepanel.Top = btnmaximisepanel.Top + 15
            Case EnumPosition.Haut
                splitcontainer1.SplitterDistance = Me.Height - 30
                btnmaximisepanel.Visible = True
                btnminimizepanel.Visible = False
                m_PositionSpliter1 = EnumPosition.Bas
                btnminimizepanel.Top = btnmaximisepanel.Top
        End Select
    End Sub

    ''' <summary>
    ''' Permet d'aggrandir le panel
    ''' </summary>
    Private Sub BtnMaximiszePanel_Click(sender As Object, e As EventArgs) Handles btnmaximisepanel.Click
        ' Steps the lower panel up one state: Bas goes to Haut at Height - 350, Haut goes to
        ' Milieu at distance 50 and hides this button. Milieu does nothing.
        Select Case m_PositionSpliter1
            Case EnumPosition.Bas
                splitcontainer1.SplitterDistance = Me.Height - 350
                btnmaximisepanel.Visible = True
                btnminimizepanel.Visible = True
                m_PositionSpliter1 = EnumPosition.Haut
                btnminimizepanel.Top = btnmaximisepanel.Top + 15
            Case EnumPosition.Haut
                splitcontainer1.SplitterDistance = 50
                btnmaximisepanel.Visible = False
                btnminimizepanel.Visible = True
                m_PositionSpliter1 = EnumPosition.Milieu
                btnminimizepanel.Top = btnmaximisepanel.Top
        End Select
    End Sub

    Private Sub ReSizeForm_MeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged
        ' Only restores the button offset for the current state; the splitter distance is not
        ' recalculated after a resize.
        Select Case m_PositionSpliter1
            Case EnumPosition.Bas
                btnminimizepanel.Top = btnmaximisepanel.Top
            Case EnumPosition.Haut
                btnminimizepanel.Top = btnmaximisepanel.Top + 15
            Case EnumPosition.Milieu
                btnminimizepanel.Top = btnmaximisepanel.Top
        End Select
    End Sub

    Private Sub SplitContainer1_SplitterMoved1(sender As Object, e As SplitterEventArgs) Handles splitcontainer1.SplitterMoved
        ' Sorts a manual drag into the three states: up to 50 is Milieu, 50 to Height - 80 is
        ' Haut, Height - 80 or more is Bas. For a height of 900, a distance of 820 or more counts
        ' as Bas. Each branch sets the same buttons as the button handlers.
        If splitcontainer1.SplitterDistance <= 50 Then
            btnmaximisepanel.Visible = False
            btnminimizepanel.Visible = True
            m_PositionSpliter1 = EnumPosition.Milieu
            btnminimizepanel.Top = btnmaximisepanel.Top
            ctrlonglets1.Refresh()
        ElseIf splitcontainer1.SplitterDistance > 50 AndAlso splitcontainer1.SplitterDistance < Me.Height - 80 Then
            btnmaximisepanel.Visible = True
            btnminimizepanel.Visible = True
            btnminimizepanel.Top = btnmaximisepanel.Top + 15
            m_PositionSpliter1 = EnumPosition.Haut
            ctrlonglets1.Refresh()
        ElseIf splitcontainer1.SplitterDistance >= Me.Height - 80 Then
            btnmaximisepanel.Visible = True
            btnminimizepanel.Visible = False
            m_PositionSpliter1 = EnumPosition.Bas
            btnminimizepanel.Top = btnmaximisepanel.Top
            ctrlonglets1.Refresh()
        End If
    End Sub

    Private Sub FrmContainerPrincipal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' AppContext is read here without a check, so it must be assigned before the form loads.
        Me.CtrlImgPlanning.AppContext = AppContext
        Me.ModeAffichagePlanning = AppContext.ModeAffichagePlanningParDefaut
        Me.WindowState = FormWindowState.Maximized
        btnmaximisepanel.Visible = True
        btnminimizepanel.Visible = True
        m_PositionSpliter1 = EnumPosition.Haut
        Me.ctrlcalandarwpf1.ModeAffichagePlanning = Me.ModeAffichagePlanning
        Me.ctrlcalandarwpf1.SetDateMSCalendrier(Date.Now)
        ' The left panel is sized to the calendar's WPF ActualWidth plus 100 pixels; CInt rounds
        ' that Double to whole pixels.
        Me.splitcontainer2.SplitterDistance = CInt(Me.ctrlcalandarwpf1.ActualWidth) + 100
        ' The form opens on the third tab, index 2.
        ctrlonglets1.TabControl1.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached to Load, not Activated, so it runs once when the
    ''' form loads and not on each activation.
    ''' </summary>
    Private Sub FrmContainerPrincipal_Activated(sender As Object, e As EventArgs) Handles MyBase.Load
        m_MSCAlendarSelectionStart = ctrlcalandarwpf1.DateSelected
        CtrlImgPlanning.CalendarSelectionStart = m_MSCAlendarSelectionStart
        RaiseEvent MSCalendarDateChanged(Me, EventArgs.Empty)
        Me.CtrlImgPlanning.Focus()
    End Sub

    ''' <summary>
    ''' After updating the planning and raising the event, it asks MDIPrincipal to simulate a mouse
    ''' click to release focus from the calendar.
    ''' </summary>
    Private Sub ctrlmscalendar1_calendardatechanged(sender As Object, e As EventArgs)
        m_MSCAlendarSelectionStart = ctrlcalandarwpf1.DateSelected
        CtrlImgPlanning.CalendarSelectionStart = m_MSCAlendarSelectionStart
        RaiseEvent MSCalendarDateChanged(Me, EventArgs.Empty)
        MDIPrincipal.SimuleMouseClickForLibererFocus()
    End Sub

    Private Sub ctrlimgplanning_ResetInfoDescriptionEvtSelected(sender As Object, e As EventArgs) Handles CtrlImgPlanning.ResetInfoDescriptionEvtSelected
        ' Id 0 is passed to clear the details shown for the last selected event.
        ctrlonglets1.ShowInfosEvenementSelectedInPlanning(0)
    End Sub

    Private Sub CtrlImgPlanning1_BarreEventSelected(sender As Object, e As galrarix.soltetia.CoreStd.EventInPlanningSelectedEventArgs) Handles CtrlImgPlanning.BarreEventSelected
        Dim Message As String = String.Empty
        ' Fetches the event summary for the tabs first, then does the same steps as the detail
        ' button handler.
        ctrlonglets1.GetResumeEvenementSelectedInPlanning(e.IdEventSelected)
        ' Setting the planning's inner splitter to the control's full width pushes its second
        ' panel out of view.
        CtrlImgPlanning.SplitContainer1.SplitterDistance = CtrlImgPlanning.Width
        ctrlonglets1.ShowInfosEvenementSelectedInPlanning(e.IdEventSelected)
        ctrlonglets1.Refresh()
        ctrlonglets1.TabControl1.SelectedIndex = 0
        ctrlonglets1.TabPage1.Select()
    End Sub

    Private Sub CtrlImgPlanning1_BoutonDetailEventSelected(sender As Object, e As EventInPlanningSelectedEventArgs) Handles CtrlImgPlanning.BoutonDetailEventSelected
        CtrlImgPlanning.SplitContainer1.SplitterDistance = CtrlImgPlanning.Width
        ctrlonglets1.ShowInfosEvenementSelectedInPlanning(e.IdEventSelected)
        ctrlonglets1.Refresh()
        ctrlonglets1.TabControl1.SelectedIndex = 0
        ctrlonglets1.TabPage1.Select()
    End Sub

    Private Sub CtrlImgPlanning1_ImagePlanningClicked(sender As Object, e As EventArgs) Handles CtrlImgPlanning.ImagePlanningClicked
        CtrlImgPlanning.Focus()
    End Sub

    Private Sub CtrlOnglets1_ctrlOngletClicked(sender As Object, e As EventArgs) Handles ctrlonglets1.ctrlOngletInfosEvtClicked
        ctrlonglets1.TabPage1.Focus()
    End Sub

    ''' <summary>
    ''' The row height is applied by setting the flag to True, assigning the calendar's current date
    ''' to CalendarSelectionStart, then clearing the flag. The setter therefore sees the flag set,
    ''' and it is False again right after.
    ''' </summary>
    Private Sub CtrlOnglets1_HauteurLignePlanningChanged(sender As Object, e As EventSimpleIntegerEventArgs) Handles ctrlonglets1.HauteurLignePlanningSelected
        CtrlImgPlanning.HauteurLigneItem = e.IntValueParam
        CtrlImgPlanning.ChangeHauteurLigneCalIsClicked = True
        CtrlImgPlanning.CalendarSelectionStart = Me.ctrlcalandarwpf1.DateSelected
        CtrlImgPlanning.ChangeHauteurLigneCalIsClicked = False
    End Sub

    Private Sub CtrlOnglets1_ParamAffichagePlanningChanged(sender As Object, e As galrarix.soltetia.CoreStd.EventAffichageParamEventArgs) Handles ctrlonglets1.ParamAffichagePlanningChanged
        ' Only the monthly cases do anything; Journalier and JournalierAvecChantier are empty
        ' branches. Both Mensuel and MensuelMulti rebuild the planning as MensuelMulti.
        Select Case e.ModeAffichagePlanning
            Case ModeAffichagePlanningEnum.Journalier
            Case ModeAffichagePlanningEnum.MensuelMulti, ModeAffichagePlanningEnum.Mensuel
                ''Recharger le premier ctrl planning
                m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti
                ' The old control is disposed and a new one takes its place. Because
                ' CtrlImgPlanning is a WithEvents field used in Handles clauses, assigning the new
                ' instance moves every Handles handler in this form over to it.
                CtrlImgPlanning.Dispose()
                CtrlImgPlanning = New CtrlImgPlanningMensuelMulti
                ctrlcalandarwpf1.ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti
                Me.splitcontainer1.Panel1.Controls.Add(CtrlImgPlanning)
                ' The context is given to the new control before performLoad, matching the order
                ' used at startup.
                CtrlImgPlanning.AppContext = AppContext
                CtrlImgPlanning.performLoad()
                CtrlImgPlanning.HauteurLigneItem = e.HauteurLigne
                ''Restrection
                CtrlImgPlanning.RestrictionAffichageIdAgence = e.IdAgence
                CtrlImgPlanning.RestrictionAffichageIdChantier = e.IdChantier
                CtrlImgPlanning.RestrictionAffichageIdGroupItem = e.IdGroupeItem
                CtrlImgPlanning.RestrictionAffichageIdItem = e.IdItem
                CtrlImgPlanning.RestrictionAffichageMotCle = e.MotCle
                CtrlImgPlanning.RestrictionAffichageItemRef = e.Reference
                CtrlImgPlanning.RestrictionAffichageItemImmat = e.Immatriculation

                CtrlImgPlanning.ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti
                ' The calendar date is assigned only after the mode, row height and filters are in
                ' place.
                CtrlImgPlanning.CalendarSelectionStart = ctrlcalandarwpf1.DateSelected
                CtrlImgPlanning.Dock = DockStyle.Fill
                CtrlImgPlanning.Focus()
            Case ModeAffichagePlanningEnum.JournalierAvecChantier
        End Select
    End Sub

    Private Sub CtrlOnglets1_RowHeightGridEvtSelectectChanged(sender As Object, e As DataGridViewCellEventArgs) Handles ctrlonglets1.RowHeightGridEvtSelectectChanged
    End Sub

    Private Sub CtrlImgPlanning_ImagePlanningIsLoaded(sender As Object, e As EventArgs) Handles CtrlImgPlanning.ImagePlanningIsLoaded
        m_ChargementNouveauPlanningBloque = False
        CtrlImgPlanning.Focus()
    End Sub

    Private Sub CtrlOnglets1_LinkDefinitionJeuCouleurCliked(sender As Object, e As EventArgs) Handles ctrlonglets1.LinkDefinitionJeuCouleurCliked
        ' The colour-set form opens only while the planning is not drawing; a click during a draw
        ' is ignored.
        If CtrlImgPlanning.BlockEvent_WhileDessinePlanningEnCours = False Then
            MDIPrincipal.OpenFormParamJeuCouleur()
        End If
    End Sub

    Private Sub ctrlonglets1_DeclencheRafraichissementPlanningDepuisMDI(sender As Object, e As EventArgs) Handles ctrlonglets1.DeclencheRafraichissementPlanningDepuisMDI
        ' Refresh requests from the tabs are passed on to MDIPrincipal.
        MDIPrincipal.DeclencheRafraichissementPlanningDepuisMDI()
    End Sub

    Private Sub CtrlImgPlanning_DeclencheRaffraichissementMessage(sender As Object, e As EventArgs) Handles CtrlImgPlanning.DeclencheRaffraichissementMessage
        ' Message refreshes from the planning and alert refreshes from the tabs both end in the
        ' same MDIPrincipal method.
        MDIPrincipal.DeclencheRaffraichissementMessageFromMDI()
    End Sub

    Private Sub ctrlonglets1_DeclencheRafraichissementMessageAlerteDepuisMDI(sender As Object, e As EventArgs) Handles ctrlonglets1.DeclencheRafraichissementMessageAlerteDepuisMDI
        MDIPrincipal.DeclencheRaffraichissementMessageFromMDI()
    End Sub

    Private Sub InitialiseInterface()

    End Sub

    Private Sub splitcontainer2_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles splitcontainer2.SplitterMoved

    End Sub

    Public Delegate Sub RefreshInfoOngletdelegate()

#End Region

End Class
