' Coordinates a planning image control, a calendar and a tab control, passing events between them.
' A calendar date change is copied into CtrlImgPlanning.CalendarSelectionStart and raised again as
' MSCalendarDateChanged. A bar selected in the planning sends its event id to the tabs and
' switches to the first tab. New display parameters from the tabs set the planning's filters and
' redraw it, and refresh requests go to MDIPrincipal. AppContext must be assigned before Loaded
' fires, because the load handler reads its default display mode.
Imports System.Windows
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Public Class CtrlContainerPrincipal
    ''' <summary>
    ''' Public flag. Within this class it is only set back to False, when the planning reports
    ''' ImagePlanningIsLoaded.
    ''' </summary>
    Public m_ChargementNouveauPlanningBloque As Boolean = False

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")>
    Dim m_evtSelectetInPlanning As EventInPlanningSelectedEventArgs

    Private m_Thread2 As System.Threading.Thread
    Private m_IdEvtBarreSelected As Integer

    Public Event MSCalendarDateChanged As System.EventHandler
    Public Event LinkDefinitionJeuCouleurCliked As System.EventHandler

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1805:DoNotInitializeUnnecessarily")>
    Public m_ModeAffichagePlanning As Int16 = ModeAffichagePlanningEnum.MensuelMulti

    ''' <summary>
    ''' The setter also pushes the value to CtrlImgPlanning so the two stay in step. Code that
    ''' writes m_ModeAffichagePlanning directly skips that push.
    ''' </summary>
    Public Property ModeAffichagePlanning() As Int16
        Get
            Return m_ModeAffichagePlanning
        End Get
        Set(ByVal value As Int16)
            m_ModeAffichagePlanning = value
            CtrlImgPlanning.ModeAffichagePlanning = m_ModeAffichagePlanning
        End Set
    End Property

    Public Property MSCAlendarSelectionStart() As DateTime
        Get
            Return m_MSCAlendarSelectionStart
        End Get
        Set(ByVal value As DateTime)
            m_MSCAlendarSelectionStart = value
        End Set
    End Property

    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            ' Writes the field rather than the property, so CtrlImgPlanning's mode is not changed
            ' here. The Loaded handler later applies it through the property.
            m_ModeAffichagePlanning = m_AppContext.ModeAffichagePlanningParDefaut
            CtrlImgPlanning.AppContext = value
            ctrlonglets1.AppContext = value
        End Set
    End Property

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        InitialiseInterface()
        ' The calendar handler is attached by code in both constructors rather than with Handles.
        AddHandler ctrlcalandarwpf1.CalendarDateChanged, AddressOf ctrlmscalendar1_calendardatechanged
    End Sub

    ''' <summary>
    ''' The field is set before InitializeComponent because CtrlImgPlanning does not exist yet. The
    ''' mode is pushed to it explicitly once the components are built. The Loaded handler later
    ''' replaces this mode with the AppContext default.
    ''' </summary>
    Public Sub New(ByVal _modeaffichagePlanning As Int16)

        ' Cet appel est requis par le concepteur.
        m_ModeAffichagePlanning = _modeaffichagePlanning
        InitializeComponent()
        AddHandler ctrlcalandarwpf1.CalendarDateChanged, AddressOf ctrlmscalendar1_calendardatechanged
        CtrlImgPlanning.ModeAffichagePlanning = _modeaffichagePlanning
        InitialiseInterface()
    End Sub

    Public Sub PerformLoad()
        ' Loading is delegated to the planning first and then to the tabs.
        CtrlImgPlanning.performLoad()
        ctrlonglets1.PerformLoad()
    End Sub

    Private Sub InitialiseInterface()
    End Sub

    Private Sub FrmContainerPrincipal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Loaded
        CtrlImgPlanning.AppContext = AppContext
        ' Dereferences AppContext, so a null AppContext fails here. Going through the property
        ' keeps CtrlImgPlanning in step, and the calendar gets the same mode on the next line.
        ModeAffichagePlanning = AppContext.ModeAffichagePlanningParDefaut
        ctrlcalandarwpf1.ModeAffichagePlanning = ModeAffichagePlanning
        ctrlcalandarwpf1.SetDateMSCalendrier(Date.Now)
        ' Opens on the third tab, index 2, rather than the event details tab at index 0.
        ctrlonglets1.TabControl1.SelectedIndex = 2

    End Sub

    Dim m_MSCAlendarSelectionStart As Date
    Dim m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' Despite its name this also handles Loaded, so it runs alongside the other load handler. It
    ''' does the same date push as the calendar handler but without the MDI focus call.
    ''' </summary>
    Private Sub FrmContainerPrincipal_Activated(sender As Object, e As System.EventArgs) Handles Me.Loaded
        'On positionne de nouveau la date affichée par le calendrier au 1ere des dates du planning
        m_MSCAlendarSelectionStart = ctrlcalandarwpf1.DateSelected
        CtrlImgPlanning.CalendarSelectionStart = m_MSCAlendarSelectionStart
        RaiseEvent MSCalendarDateChanged(Me, EventArgs.Empty)
        CtrlImgPlanning.Focus()
    End Sub

    ''' <summary>
    ''' Runs on every calendar date change. It stores DateSelected, feeds it to the planning, and
    ''' then lets listeners of MSCalendarDateChanged read MSCAlendarSelectionStart.
    ''' </summary>
    Private Sub ctrlmscalendar1_calendardatechanged(ByVal sender As Object, ByVal e As EventArgs)
        m_MSCAlendarSelectionStart = ctrlcalandarwpf1.DateSelected
        CtrlImgPlanning.CalendarSelectionStart = m_MSCAlendarSelectionStart
        RaiseEvent MSCalendarDateChanged(Me, EventArgs.Empty)

        MDIPrincipal.SimuleMouseClickForLibererFocus()
    End Sub

    Private Sub ctrlimgplanning_ResetInfoDescriptionEvtSelected(sender As Object, e As System.EventArgs) Handles CtrlImgPlanning.ResetInfoDescriptionEvtSelected
        ' Id 0 is passed when the planning asks for the selected event's description to be reset.
        ctrlonglets1.ShowInfosEvenementSelectedInPlanning(0)
    End Sub

    'RaFraichissement L'info contenue dans les control ctrl de la partie du formulaire dédiés à afficher text (Dev Lyon) : GestionFichesdev.txt
    'Cette methode doit rafraichir les grids  et autres controles  qui contiennent des textes en information.
    Private Sub CtrlImgPlanning1_BarreEventSelected(ByVal sender As System.Object, ByVal e As CoreStd.EventInPlanningSelectedEventArgs) Handles CtrlImgPlanning.BarreEventSelected
        Dim str As String = String.Empty
        'Permet de trouver les infos qui serons utilisées pour assurer le fonctionement des onglets ouverts.
        ctrlonglets1.GetResumeEvenementSelectedInPlanning(e.IdEventSelected)
        ctrlonglets1.ShowInfosEvenementSelectedInPlanning(e.IdEventSelected)
        ctrlonglets1.Refresh()
        ctrlonglets1.TabControl1.SelectedIndex = 0
        ctrlonglets1.TabPage1.Select()


    End Sub
    'RaFraichissement L'info contenue dans les control ctrl de la partie du formulaire dédiés à afficher texte (Dev Lyon) : GestionFichesdev.txt
    'Cette methode doit rafraichir les grids  et autres controles  qui contiennent des textes en information.
    Private Sub CtrlImgPlanning1_BoutonDetailEventSelected(ByVal sender As Object, ByVal e As CoreStd.EventInPlanningSelectedEventArgs) Handles CtrlImgPlanning.BoutonDetailEventSelected
        ' Same sequence as the bar selection handler, minus the
        ' GetResumeEvenementSelectedInPlanning call.
        ctrlonglets1.ShowInfosEvenementSelectedInPlanning(e.IdEventSelected)
        ctrlonglets1.Refresh()
        ctrlonglets1.TabControl1.SelectedIndex = 0
        ctrlonglets1.TabPage1.Select()

    End Sub

    Private Sub CtrlImgPlanning1_ImagePlanningClicked(ByVal sender As System.Object,
           ByVal e As System.EventArgs) Handles CtrlImgPlanning.ImagePlanningClicked
        CtrlImgPlanning.Focus()
    End Sub

    Private Sub CtrlOnglets1_ctrlOngletClicked(ByVal sender As System.Object,
           ByVal e As System.EventArgs) Handles ctrlonglets1.ctrlOngletInfosEvtClicked
        ctrlonglets1.TabPage1.Focus()
    End Sub

    Private Sub CtrlOnglets1_HauteurLignePlanningChanged(ByVal sender As Object, ByVal e As EventSimpleIntegerEventArgs) Handles ctrlonglets1.HauteurLignePlanningSelected
        CtrlImgPlanning.HauteurLigneItem = e.IntValueParam
        ' The flag is True only while CalendarSelectionStart is reassigned with the current
        ' calendar date after the new row height is set. It is cleared straight afterwards.
        CtrlImgPlanning.ChangeHauteurLigneCalIsClicked = True
        CtrlImgPlanning.CalendarSelectionStart = ctrlcalandarwpf1.DateSelected
        CtrlImgPlanning.ChangeHauteurLigneCalIsClicked = False
    End Sub


    Private Sub CtrlOnglets1_ParamAffichagePlanningChanged(ByVal sender As Object, ByVal e As EventAffichageParamEventArgs) Handles ctrlonglets1.ParamAffichagePlanningChanged

        ' Journalier requests are ignored. Mensuel and MensuelMulti both end up as MensuelMulti;
        ' for example, e.ModeAffichagePlanning = Mensuel sets this control, the calendar and the
        ' planning to MensuelMulti. Any other mode does nothing.
        If e.ModeAffichagePlanning <> ModeAffichagePlanningEnum.Journalier Then

            If e.ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti OrElse e.ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel Then


                ' The mode is set through ModeAffichagePlanning, so
                ' CtrlImgPlanning.ModeAffichagePlanning follows it here.
                ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti
                ctrlcalandarwpf1.ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti
                ' All filters (agency, site, item group, item, keyword, reference, registration)
                ' are assigned before the single DessinePlanning call, so one redraw applies them
                ' together.
                CtrlImgPlanning.HauteurLigneItem = e.HauteurLigne
                CtrlImgPlanning.RestrictionAffichageIdAgence = e.IdAgence
                CtrlImgPlanning.RestrictionAffichageIdChantier = e.IdChantier
                CtrlImgPlanning.RestrictionAffichageIdGroupItem = e.IdGroupeItem
                CtrlImgPlanning.RestrictionAffichageIdItem = e.IdItem
                CtrlImgPlanning.RestrictionAffichageMotCle = e.MotCle
                CtrlImgPlanning.RestrictionAffichageItemRef = e.Reference
                CtrlImgPlanning.RestrictionAffichageItemImmat = e.Immatriculation
                CtrlImgPlanning.DessinePlanning()
                CtrlImgPlanning.Focus()
            End If
        End If

    End Sub


    Private Sub CtrlImgPlanning_ImagePlanningIsLoaded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtrlImgPlanning.ImagePlanningIsLoaded
        ' The only place the blocking flag is cleared, once the new planning image has loaded.
        m_ChargementNouveauPlanningBloque = False
        CtrlImgPlanning.Focus()
    End Sub

    'Lorsque le définition des jeux de couleurs et labels est demandée à partir de l'onglet "info affiche la barre de menu de saisie"
    Private Sub CtrlOnglets1_LinkDefinitionJeuCouleurCliked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctrlonglets1.LinkDefinitionJeuCouleurCliked
        ' Clicks on the colour set link are ignored while the planning is still drawing.
        If Not CtrlImgPlanning.BlockEvent_WhileDessinePlanningEnCours Then
            'Appel du formulaire deporté dans le MDI
            MDIPrincipal.OpenFormParamJeuCouleur()
        End If
    End Sub
    'Utilisé lorsqu'un rechargement du planning doit etre fait !
    Private Sub ctrlonglets1_DeclencheRafraichissementPlanningDepuisMDI(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctrlonglets1.DeclencheRafraichissementPlanningDepuisMDI
        ' The tabs cannot reload the planning themselves, so the request goes through
        ' MDIPrincipal.
        MDIPrincipal.DeclencheRafraichissementPlanningDepuisMDI()
    End Sub

    Private Sub CtrlImgPlanning_DeclencheRaffraichissementMessage(sender As Object, e As EventArgs) Handles CtrlImgPlanning.DeclencheRaffraichissementMessage
        ' Both the planning and the tabs route message refreshes to the same MDIPrincipal method.
        MDIPrincipal.DeclencheRaffraichissementMessageFromMDI()
    End Sub

    Private Sub ctrlonglets1_DeclencheRafraichissementMessageAlerteDepuisMDI(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctrlonglets1.DeclencheRafraichissementMessageAlerteDepuisMDI
        MDIPrincipal.DeclencheRaffraichissementMessageFromMDI()
    End Sub
    ''' <summary>
    ''' Starts True, so the first click shrinks the row.
    ''' </summary>
    Private m_isRowCalendarVisible As Boolean = True
    ''' <summary>
    ''' Toggles row 3 of GridPlanningImage between 50 and 250 pixels. Starting from True, the first
    ''' click gives 50, the second 250, and so on. The grid needs at least four row definitions.
    ''' </summary>
    Private Sub Image_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If m_isRowCalendarVisible Then
            GridPlanningImage.RowDefinitions(3).Height = New GridLength(50)
        Else
            GridPlanningImage.RowDefinitions(3).Height = New GridLength(250)
        End If
        m_isRowCalendarVisible = Not m_isRowCalendarVisible
    End Sub

    Public Delegate Sub RefreshInfoOngletdelegate()
End Class
