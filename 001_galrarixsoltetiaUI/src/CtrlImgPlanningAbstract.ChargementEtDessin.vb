' Sets up the dates of the two calendars, tells weekends and public holidays apart, maps mouse
' positions to calendar cells, and draws selection overlays for a planning control.
' initialise_date fills a ParametrageCalendrier, or both calendars of a Chantier, from
' m_CalendarSelectionStart. The second calendar is set one month later in monthly modes and one
' day later in daily modes. A click on a rental goes through GetCasesDeLaLocationClicked, which
' fills LstCaseDeLaLocSelected, then SelectionneBarreLocation, which turns those cells into
' rounded bars through DessineLocationSelectionnee. All overlays are drawn on the shared
' m_ImageSelectionElement bitmap, which EffaceImgSelection replaces with a blank one and uses to
' clear every selection list.
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.ToolsEtTypeExt

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Imports galrarix.soltetia.Printing.PrintingCS

Imports System.ComponentModel

Partial Public Class CtrlImgPlanningAbstract
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region "Chrono"
    Private m_chrono As New Stopwatch
    Private m_strChrono As New Text.StringBuilder
#End Region

    ''' <summary>
    ''' The setter passes the same context to both event helpers. NbMoisAAfficher only replaces
    ''' m_NbPlanningAAfficher when it is positive, so a zero or negative value keeps the current
    ''' count. AppliqueRestrictionPro runs last because it reads CurrentUserRegister from the
    ''' context just stored.
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return (Me.m_AppContext)
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
            m_helperEvt.AppContext = m_AppContext
            m_helperEvtUI.AppContext = m_AppContext
            If m_AppContext.NbMoisAAfficher > 0 Then
                m_NbPlanningAAfficher = m_AppContext.NbMoisAAfficher
            End If
            AppliqueRestrictionPro()
        End Set
    End Property

    Public Property ImageCalendrierVierge() As Bitmap
        Get
            Return m_ImageCalendrierVierge
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierVierge = value
        End Set
    End Property

    Public Property ImageCalendrierViergeCal1() As Bitmap
        Get
            Return m_ImageCalendrierViergeCal1
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierViergeCal1 = value
        End Set
    End Property

    Public Property ImageCalendrierViergeCal2() As Bitmap
        Get
            Return m_ImageCalendrierViergeCal2
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierViergeCal2 = value
        End Set
    End Property

    ''' <summary>
    ''' The transparent overlay that the selection drawing methods paint on; EffaceImgSelection
    ''' replaces it, so keep no reference to an old instance.
    ''' </summary>
    Public Property ImageSelectionElement() As Bitmap
        Get
            Return m_ImageSelectionElement
        End Get
        Set(ByVal value As Bitmap)
            m_ImageSelectionElement = value
        End Set
    End Property

    Public Property m_ImagePanneau() As Bitmap
        Get
            Return m_ImagePanneauMobile
        End Get
        Set(ByVal value As Bitmap)
            m_ImagePanneauMobile = value
        End Set
    End Property

    Public Property IdEventSelected() As Integer
        Get
            Return m_IdEventSelected
        End Get
        Set(ByVal value As Integer)
            m_IdEventSelected = value
        End Set
    End Property

    Public Property CurrentObjetSelected() As InfosEvtSelected
        Get
            Return m_CurrentObjetSelected
        End Get
        Set(ByVal value As InfosEvtSelected)
            m_CurrentObjetSelected = value
        End Set
    End Property

    Public Property FormEstEnCoursUtilisation() As Boolean
        Get
            Return m_FormEstEnCoursUtilisation
        End Get
        Set(ByVal value As Boolean)
            m_FormEstEnCoursUtilisation = value
        End Set
    End Property

    Protected m_connexionHelper As New ConnexionHelper
    Protected m_EstModeLocal As Boolean

    Public frm_pb As New FrmWaiting

    'gestion des droit
    Private m_UserDroitHelper As New UtilisateurDroitHelper



    'image stokco
    Private m_ImageStoredHelper As New ImageStoredHelper


    ''' <summary>
    ''' Petite annonce
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_paHelper As New PetiteAnnonceHelper
    Protected m_paHelperWpf As New galrarix.soltetia.UiLib.PetiteAnnonceHelperWpf
#Region "Initialisation de l'interface"
    'Affectation des 2 pictureBox redimentionnable
    '"Calendrier vierge"
    '"Chantier avec son materiel"

    Protected m_helperAppContext As New ParametrageGeneralHelper

    Protected m_IdAgence As Integer = 1

    ''' <summary>
    ''' Both event helpers get their context only through the AppContext setter, so they have none
    ''' until that property is assigned.
    ''' </summary>
    Protected m_helperEvtUI As New EvenementHelperUI
    Protected m_helperEvt As New ServiceStd.EvenementHelper


    'Création du clic droit
    Protected m_IdNomItemSelectedInImage As Integer = 0

    Protected b_BloqueMouseEvent As Boolean = False

    Protected IdGroupForItemClicked As Integer = 0


    'variables
    Public ChangeHauteurLigneCalIsClicked As Boolean = False

    ''' <summary>
    ''' Stays False until AppliqueRestrictionPro stores the answer of svcInstaller for the current
    ''' user register.
    ''' </summary>
    Protected m_AutorisationPro As Boolean = False

    ''' <summary>
    ''' Fills one calendar's month fields and the shared month window fields. Calendar 1 takes the
    ''' month of m_CalendarSelectionStart and sets m_DateDebutMois1/m_DateFinMois1. Any other
    ''' IdCalendrier is treated as the second calendar and sets m_DateDebutMois2/m_DateFinMois2.
    ''' Modes outside the four listed change nothing.
    ''' </summary>
    Protected Sub initialise_date(ByVal _objParamCal As ParametrageCalendrier)
        Dim dateHelper As DateTime = m_CalendarSelectionStart
        If m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel Or m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then

            ' IdCalendrier 1 is the left calendar; every other value falls into the Else branch as
            ' the following period.
            If _objParamCal.IdCalendrier = 1 Then
                _objParamCal.AnneeCourante = dateHelper.Year
                _objParamCal.MoisCourant = CShort(dateHelper.Month)
                _objParamCal.NbJourDansMois = DateTime.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.DernierJourDuMois = Me.getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.PremierJourDuMois = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = dateHelper.ToString("MMMM")

                ' The window runs from midnight on the 1st to 23:59:59 on the last day, so an
                ' event ending late on the last day still falls inside.
                m_DateDebutMois1 = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1, 0, 0, 0)
                m_DateFinMois1 = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day, 23, 59, 59)

            Else
                ' AddMonths clamps the day, so a start on the 31st followed by a 30-day month
                ' lands on the 30th. Only the month and year are kept here, so the clamp has no
                ' effect on the result.
                Dim dateHelper2 As Date = m_CalendarSelectionStart.AddMonths(1)
                _objParamCal.MoisCourant = CShort(dateHelper2.Month)
                _objParamCal.AnneeCourante = dateHelper2.Year
                _objParamCal.NbJourDansMois = DateTime.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.DernierJourDuMois = Me.getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.PremierJourDuMois = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = dateHelper2.ToString("MMMM")


                m_DateDebutMois2 = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1, 0, 0, 0)
                m_DateFinMois2 = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day, 23, 59, 59)
            End If
        ElseIf m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Journalier Or m_ModeAffichagePlanning = ModeAffichagePlanningEnum.JournalierAvecChantier Then

            If _objParamCal.IdCalendrier = 1 Then
                _objParamCal.AnneeCourante = dateHelper.Year
                _objParamCal.MoisCourant = CShort(dateHelper.Month)
                _objParamCal.JourCourant = CShort(dateHelper.Day)
                _objParamCal.NbJourDansMois = DateTime.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.DernierJourDuMois = Me.getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.PremierJourDuMois = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = dateHelper.ToString("MMMM")

                m_DateDebutMois1 = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1, 0, 0, 0)
                m_DateFinMois1 = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day, 23, 59, 59)

            Else
                ' The second daily calendar shows the next day. From the last day of a month this
                ' moves into the next month, and then m_DateDebutMois2 and m_DateFinMois2 cover
                ' that new month.
                Dim dateHelper2 As Date = m_CalendarSelectionStart.AddDays(1)
                _objParamCal.MoisCourant = CShort(dateHelper2.Month)
                _objParamCal.AnneeCourante = dateHelper2.Year
                _objParamCal.JourCourant = CShort(dateHelper2.Day)
                _objParamCal.NbJourDansMois = DateTime.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.DernierJourDuMois = Me.getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.PremierJourDuMois = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = dateHelper2.ToString("MMMM")

                m_DateDebutMois2 = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1, 0, 0, 0)
                m_DateFinMois2 = New DateTime(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day, 23, 59, 59)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same computation as the ParametrageCalendrier overload, but it fills ParamCal1 and ParamCal2
    ''' of one Chantier in a single call. It also overwrites the shared month window fields, so the
    ''' last Chantier processed decides their final values.
    ''' </summary>
    Protected Sub initialise_date(ByVal _Chantier As Chantier)
        Dim dateHelper As DateTime = m_CalendarSelectionStart
        If m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel Or m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then


            _Chantier.ParamCal1.AnneeCourante = dateHelper.Year
            _Chantier.ParamCal1.MoisCourant = CShort(dateHelper.Month)
            _Chantier.ParamCal1.NbJourDansMois = DateTime.DaysInMonth(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            _Chantier.ParamCal1.DernierJourDuMois = Me.getDernierJourMois(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            _Chantier.ParamCal1.PremierJourDuMois = New DateTime(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            _Chantier.ParamCal1.NomMoisCourant = dateHelper.ToString("MMMM")

            m_DateDebutMois1 = New DateTime(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1, 0, 0, 0)
            m_DateFinMois1 = New DateTime(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, _Chantier.ParamCal1.DernierJourDuMois.Day, 23, 59, 59)


            Dim dateHelper2 As Date = m_CalendarSelectionStart.AddMonths(1)
            _Chantier.ParamCal2.MoisCourant = CShort(dateHelper2.Month)
            _Chantier.ParamCal2.AnneeCourante = dateHelper2.Year
            _Chantier.ParamCal2.NbJourDansMois = DateTime.DaysInMonth(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            _Chantier.ParamCal2.DernierJourDuMois = Me.getDernierJourMois(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            _Chantier.ParamCal2.PremierJourDuMois = New DateTime(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            _Chantier.ParamCal2.NomMoisCourant = dateHelper2.ToString("MMMM")

            m_DateDebutMois2 = New DateTime(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1, 0, 0, 0)
            m_DateFinMois2 = New DateTime(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, _Chantier.ParamCal2.DernierJourDuMois.Day, 23, 59, 59)

        ElseIf m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Journalier Or m_ModeAffichagePlanning = ModeAffichagePlanningEnum.JournalierAvecChantier Then


            _Chantier.ParamCal1.AnneeCourante = dateHelper.Year
            _Chantier.ParamCal1.MoisCourant = CShort(dateHelper.Month)
            _Chantier.ParamCal1.JourCourant = CShort(dateHelper.Day)
            _Chantier.ParamCal1.NbJourDansMois = DateTime.DaysInMonth(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            _Chantier.ParamCal1.DernierJourDuMois = Me.getDernierJourMois(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            _Chantier.ParamCal1.PremierJourDuMois = New DateTime(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            _Chantier.ParamCal1.NomMoisCourant = dateHelper.ToString("MMMM")

            m_DateDebutMois1 = New DateTime(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1, 0, 0, 0)
            m_DateFinMois1 = New DateTime(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, _Chantier.ParamCal1.DernierJourDuMois.Day, 23, 59, 59)

            Dim dateHelper2 As Date = m_CalendarSelectionStart.AddDays(1)
            _Chantier.ParamCal2.MoisCourant = CShort(dateHelper2.Month)
            _Chantier.ParamCal2.AnneeCourante = dateHelper2.Year
            _Chantier.ParamCal2.JourCourant = CShort(dateHelper2.Day)
            _Chantier.ParamCal2.NbJourDansMois = DateTime.DaysInMonth(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            _Chantier.ParamCal2.DernierJourDuMois = Me.getDernierJourMois(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            _Chantier.ParamCal2.PremierJourDuMois = New DateTime(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            _Chantier.ParamCal2.NomMoisCourant = dateHelper2.ToString("MMMM")

            m_DateDebutMois2 = New DateTime(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1, 0, 0, 0)
            m_DateFinMois2 = New DateTime(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, _Chantier.ParamCal2.DernierJourDuMois.Day, 23, 59, 59)

        End If
    End Sub
    ''' <summary>
    ''' Delegates to PersoDateTools, and callers use only the Day of the returned value to build the
    ''' 23:59:59 end of the month.
    ''' </summary>
    Private Function getDernierJourMois(ByVal _annee As Integer, ByVal _mois As Integer) As DateTime
        Dim pdt As New PersoDateTools
        Return pdt.GetLastDayOfThisMonth(_annee, _mois)
    End Function

    Protected Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' The freshly created list is replaced at once by the service result. If the service returns
    ''' Nothing, IsJourFerie falls back to its fixed dates only.
    ''' </summary>
    Protected Sub ChargeJourFerie()
        m_ListJourFerie = New JourFerieList
        m_ListJourFerie = svcJourFerie.GetJourFerieList()

    End Sub

    ''' <summary>
    ''' A Sunday returns True without looking at holidays; any other day goes through IsJourFerie.
    ''' </summary>
    Protected Function IsDimancheOuJourFerie(ByVal value As DateTime) As Boolean
        If value.DayOfWeek = System.DayOfWeek.Sunday Then
            Return True
        Else
            Return Me.IsJourFerie(value)
        End If
    End Function

    ''' <summary>
    ''' Saturday and Sunday short-circuit; weekdays are checked against the fixed dates and the
    ''' loaded holiday list.
    ''' </summary>
    Protected Function IsSamediDimancheOuJourFerie(ByVal value As DateTime) As Boolean
        If value.DayOfWeek = System.DayOfWeek.Sunday Or value.DayOfWeek = System.DayOfWeek.Saturday Then
            Return True
        Else
            Return Me.IsJourFerie(value)
        End If
    End Function

    ''' <summary>
    ''' The fixed day and month pairs match in every year with no lookup. The loaded list is then
    ''' compared on the date part only, so a 1 May of any year returns True even when
    ''' m_ListJourFerie is Nothing.
    ''' </summary>
    Protected Function IsJourFerie(ByVal value As DateTime) As Boolean

        If value.Day = 1 And value.Month = 1 Then
            Return True
        ElseIf value.Day = 1 And value.Month = 5 Then
            Return True
        ElseIf value.Day = 8 And value.Month = 5 Then
            Return True
        ElseIf value.Day = 14 And value.Month = 7 Then
            Return True
        ElseIf value.Day = 15 And value.Month = 8 Then
            Return True
        ElseIf value.Day = 1 And value.Month = 11 Then
            Return True
        ElseIf value.Day = 11 And value.Month = 11 Then
            Return True
        ElseIf value.Day = 25 And value.Month = 12 Then
            Return True
        End If
        If Not m_ListJourFerie Is Nothing Then


            For Each jour As JourFerie In m_ListJourFerie
                ' The time part of value is dropped before the comparison, so a timestamp in the
                ' afternoon still matches a holiday stored at midnight.
                If value.Date = jour.DateJourFerie Then

                    Return True
                End If
            Next
        End If

        Return False
    End Function

#End Region
    ''' <summary>
    ''' InitializeComponent must run first because InitialiseInterface works on the controls it
    ''' creates.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        InitialiseInterface()
    End Sub
    Public Sub performLoad()
    End Sub

    ''' <summary>
    ''' Queries the installer service with the current user register, so m_AppContext must be set
    ''' first. It is only called from the AppContext setter.
    ''' </summary>
    Private Sub AppliqueRestrictionPro()
        m_AutorisationPro = svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister)
        If Not m_AutorisationPro Then
            For Each objItem As Object In ContextMenuStrip1.Items
                If TypeOf (objItem) Is ToolStripMenuItem Then
                    Dim it As ToolStripMenuItem = CType(objItem, ToolStripMenuItem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The base body draws nothing, so the planning image comes only from an override.
    ''' </summary>
    Public Overridable Sub DessinePlanning()

    End Sub

    ''' <summary>
    ''' Walks the cells in LstCaseDeLaLocSelected in the order GetCasesDeLaLocationClicked added
    ''' them. Each cell that opens a segment stores its start corner, and each cell that closes a
    ''' segment draws the bar from that stored start. The first and last day of the displayed month
    ''' also count as segment bounds, so a rental crossing a month border is cut at the edge of the
    ''' calendar.
    ''' </summary>
    Protected Overridable Sub SelectionneBarreLocation(ByVal _objParamCal As ParametrageCalendrier)
        If Not _objParamCal.LstCaseDeLaLocSelected Is Nothing Then
            'je passe toutes les cases associé au numero d'événement trouvé
            Dim XDebutLoc As Single = 0
            Dim XFinLoc As Single = 0

            Dim YDebutLoc As Single = 0
            Dim YFinLoc As Single = 0

            Dim NbJourLoc As Integer = 0
            For Each objCoordonnee As CoordonneeCalendrier In _objParamCal.LstCaseDeLaLocSelected
                ' An opening cell that is not also a closing cell only records the start corner,
                ' inset 5 pixels, and a later closing cell draws the bar.
                If (objCoordonnee.PremierJourLoc Or objCoordonnee.DateCase.Date = _objParamCal.PremierJourDuMois.Date) And Not objCoordonnee.DernierJourLoc Then
                    NbJourLoc = 1
                    XDebutLoc = objCoordonnee.XDebutCase + 5
                    YDebutLoc = objCoordonnee.YDebutCase + 5

                ElseIf (objCoordonnee.PremierJourLoc Or objCoordonnee.DateCase.Date = _objParamCal.PremierJourDuMois.Date) And objCoordonnee.DernierJourLoc Then
                    NbJourLoc = 1
                    XDebutLoc = objCoordonnee.XDebutCase + 5
                    YDebutLoc = objCoordonnee.YDebutCase + 5
                    XFinLoc = objCoordonnee.XFinCase - 5
                    YFinLoc = objCoordonnee.YFinCase - 5
                    m_IdEventSelected = objCoordonnee.IdEvenementCase
                    Dim libellebarre = objCoordonnee.LibelleBarreEvent
                    Me.DessineLocationSelectionnee(_objParamCal, libellebarre, CInt(XDebutLoc), CInt(YDebutLoc), CInt(XFinLoc - XDebutLoc), CInt(YFinLoc - YDebutLoc))
                    NbJourLoc = 0
                ElseIf Not objCoordonnee.PremierJourLoc And (objCoordonnee.DernierJourLoc Or objCoordonnee.DateCase.Date = _objParamCal.DernierJourDuMois.Date) Then

                    NbJourLoc += 1
                    XFinLoc = objCoordonnee.XFinCase - 5
                    YFinLoc = objCoordonnee.YFinCase - 5
                    ' m_IdEventSelected keeps the event id of the last bar drawn.
                    m_IdEventSelected = objCoordonnee.IdEvenementCase
                    Dim libellebarre = objCoordonnee.LibelleBarreEvent
                    Me.DessineLocationSelectionnee(_objParamCal, libellebarre, CInt(XDebutLoc), CInt(YDebutLoc), CInt(XFinLoc - XDebutLoc), CInt(YFinLoc - YDebutLoc))
                    NbJourLoc = 0
                Else
                    NbJourLoc += 1
                End If
            Next
        End If
    End Sub
    ' prendre les coordonnées de la souris pour obtenir le chantier sélectionné.
    Protected Sub DefinitCurrentParamCal(ByVal e As MouseEventArgs)
        For Each objChant As Chantier In m_ListChantier
            If e.Y > objChant.ParamCal1.YFinCalendrier - objChant.ParamCal1.HauteurTotalChantier AndAlso e.Y < objChant.ParamCal1.YFinCalendrier Then
                m_CurrentParamCal1 = objChant.ParamCal1
                m_CurrentParamCal2 = objChant.ParamCal2
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first selectable or item-name cell under the point. X bounds are inclusive and Y
    ''' bounds are exclusive, so a point on a horizontal line between rows matches no cell. Returns
    ''' Nothing when the list is missing or nothing matches.
    ''' </summary>
    Protected Function GetInfosCaseSimple(ByVal _objParamCal As ParametrageCalendrier, ByVal _x As Single, ByVal _y As Single) As CoordonneeCalendrier
        If Not _objParamCal.CoordonneeList Is Nothing Then

            For Each objCoordonne As CoordonneeCalendrier In _objParamCal.CoordonneeList
                If (objCoordonne.CaseSelectionnable Or objCoordonne.CaseEstNomItem) AndAlso _x >= objCoordonne.XDebutCase AndAlso _x <= objCoordonne.XFinCase AndAlso _y > objCoordonne.YDebutCase AndAlso _y < objCoordonne.YFinCase Then
                    Return objCoordonne
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Reuses the existing list by clearing it rather than replacing it. lstCoordonneeTmp is used
    ''' whenever it exists, and CoordonneeList is used otherwise, so cells are gathered from only
    ''' one of the two lists.
    ''' </summary>
    Protected Overridable Sub GetCasesDeLaLocationClicked(ByVal _objParamCal As ParametrageCalendrier, ByVal _idLoc As Integer)
        If _objParamCal.LstCaseDeLaLocSelected Is Nothing Then
            _objParamCal.LstCaseDeLaLocSelected = New CoordonneeCalendrierList
        Else
            _objParamCal.LstCaseDeLaLocSelected.Clear()
        End If

        If Not _objParamCal.lstCoordonneeTmp Is Nothing Then
            For Each objCoordonnee As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp
                If objCoordonnee.IdEvenementCase = _idLoc Then
                    _objParamCal.LstCaseDeLaLocSelected.Add(objCoordonnee)
                End If
            Next
        Else
            For Each objCoordonnee As CoordonneeCalendrier In _objParamCal.CoordonneeList
                If objCoordonnee.IdEvenementCase = _idLoc Then
                    _objParamCal.LstCaseDeLaLocSelected.Add(objCoordonnee)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collects the selectable cells that contain the selection start X, lie fully between start
    ''' and end X, or contain the end X. All three tests check only YDebutSelection, so only the row
    ''' under the start point is selected. With cells 100-140, 140-180 and 180-220 and a drag from
    ''' 120 to 190, all three cells on that row are chosen.
    ''' </summary>
    Protected Sub SelectionneCases(ByVal _objParamCal As ParametrageCalendrier)
        _objParamCal.ListCaseSelected = Nothing
        _objParamCal.ListCaseSelected = New CoordonneeCalendrierList

        For Each objCoordonnee As CoordonneeCalendrier In _objParamCal.CoordonneeList
            If objCoordonnee.CaseSelectionnable AndAlso _
                ((objCoordonnee.XDebutCase <= _objParamCal.XDebutSelection And objCoordonnee.XFinCase >= _objParamCal.XDebutSelection And _objParamCal.YDebutSelection > objCoordonnee.YDebutCase And _objParamCal.YDebutSelection < objCoordonnee.YFinCase) Or _
                 (objCoordonnee.XDebutCase >= _objParamCal.XDebutSelection And objCoordonnee.XFinCase <= _objParamCal.XFinSelection And _objParamCal.YDebutSelection > objCoordonnee.YDebutCase And _objParamCal.YDebutSelection < objCoordonnee.YFinCase) Or _
                 (objCoordonnee.XDebutCase <= _objParamCal.XFinSelection And objCoordonnee.XFinCase >= _objParamCal.XFinSelection And _objParamCal.YDebutSelection > objCoordonnee.YDebutCase And _objParamCal.YDebutSelection < objCoordonnee.YFinCase)) Then
                _objParamCal.ListCaseSelected.Add(objCoordonnee)
            End If
        Next

        ' The actual highlighting is left to DessineCasesSelectionnees, whose base body draws
        ' nothing.
        DessineCasesSelectionnees(_objParamCal)
    End Sub

    Protected Overridable Sub DessineCasesSelectionnees(ByVal _objParamCal As ParametrageCalendrier)

    End Sub

    ''' <summary>
    ''' Draws on the shared selection bitmap, then invalidates PictureBoxCal1Vierge so it repaints.
    ''' With Nothing it still invalidates, which only repaints what is already there.
    ''' </summary>
    Protected Overridable Sub DessineCaseNomItemSelectionner(ByVal _infoCase As CoordonneeCalendrier)
        Dim g As Graphics = Graphics.FromImage(m_ImageSelectionElement)
        'dessiner le rectangle
        If Not _infoCase Is Nothing Then
            g.DrawRectangle(m_PenForCaseSelected, New Rectangle(CInt(_infoCase.XDebutCase), CInt(_infoCase.YDebutCase), CInt(_infoCase.XFinCase - _infoCase.XDebutCase), CInt(_infoCase.YFinCase - _infoCase.YDebutCase)))
            ' The fill starts 2 pixels in from the left and top edges but keeps the full right and
            ' bottom edges, because the width and height shrink by the same 2 pixels.
            g.FillRectangle(m_BrushForRemplissageCaseSelected, New Rectangle(CInt(_infoCase.XDebutCase + 2), CInt(_infoCase.YDebutCase + 2), CInt(_infoCase.XFinCase - _infoCase.XDebutCase - 2), CInt(_infoCase.YFinCase - _infoCase.YDebutCase - 2)))

        End If
        g.Dispose()
        PictureBoxCal1Vierge.Invalidate()   'redessine automatiquement
    End Sub

    ''' <summary>
    ''' The last two parameters receive a width and a height, because both callers pass end minus
    ''' start, and they go straight into the Rectangle. Unlike DessineCaseNomItemSelectionner, this
    ''' method does not invalidate any control.
    ''' </summary>
    Protected Sub DessineLocationSelectionnee(ByVal _objParamCal As ParametrageCalendrier, ByVal _LibelleBarre As String, ByVal _XDebutLoc As Integer, ByVal _YDebutLoc As Integer, ByVal _XFinLoc As Integer, ByVal _YFinLoc As Integer)
        Dim rect_main As Rectangle = New Rectangle(_XDebutLoc, _YDebutLoc, _XFinLoc, _YFinLoc)

        Dim g As Graphics = Graphics.FromImage(m_ImageSelectionElement)
        g.SmoothingMode = SmoothingMode.HighQuality

        Dim path As GraphicsPath = New GraphicsPath()

        ' Each corner arc is 20 pixels across, so a bar narrower or lower than 20 pixels has
        ' overlapping corners.
        Dim rounding As Integer = 10

        path.AddArc(rect_main.Left, rect_main.Top, rounding * 2, rounding * 2, 180, 90)
        path.AddArc(rect_main.Right - rounding * 2, rect_main.Top, rounding * 2, rounding * 2, 270, 90)
        path.AddArc(rect_main.Right - rounding * 2, rect_main.Bottom - rounding * 2, rounding * 2, rounding * 2, 0, 90)
        path.AddArc(rect_main.Left, rect_main.Bottom - rounding * 2, rounding * 2, rounding * 2, 90, 90)
        ' CloseAllFigures joins the four arcs with straight edges into one rounded outline, which
        ' the outline and fill then share.
        path.CloseAllFigures()

        g.DrawPath(m_PenForLocationSelected, path)
        g.FillPath(m_BrushForRemplissageLocationSelected, path)

        ' The text box is shifted 10 pixels right and 5 down and loses 10 pixels of width, so long
        ' labels are clipped at the bar's right end. The height is not reduced, so text may run 5
        ' pixels below the bar.
        Dim rect As Rectangle = New Rectangle(_XDebutLoc + 10, _YDebutLoc + 5, _XFinLoc - 10, _YFinLoc)
        g.DrawString(_LibelleBarre, FontForLocationSelected, BrushForTexteLocationSelected, rect)
        path.Dispose()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Clears both selection lists of both calendars of every Chantier and resets the selected item
    ''' id. A blank 32-bit ARGB bitmap of the calendar size replaces the overlay, so the overlay
    ''' starts fully transparent. Listeners are then told through ResetInfoDescriptionEvtSelected.
    ''' </summary>
    Protected Sub EffaceImgSelection()
        Me.m_ImageSelectionElement = Nothing


        m_IdNomItemSelectedInImage = 0

        For Each objParamCal As Chantier In ListChantier
            objParamCal.ParamCal1.ListCaseSelected = Nothing
            objParamCal.ParamCal1.LstCaseDeLaLocSelected = Nothing
            objParamCal.ParamCal2.ListCaseSelected = Nothing
            objParamCal.ParamCal2.LstCaseDeLaLocSelected = Nothing
        Next
        Me.m_ImageSelectionElement = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)
        RaiseEvent ResetInfoDescriptionEvtSelected(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Scrolls the left panel 50 pixels per wheel notch direction. AutoScrollPosition is set with
    ''' positive values but read back negative, so re-reading it brings Position back into the real
    ''' scroll range. At the bottom, Position.Y grows by 50 and is then reset to the maximum, which
    ''' keeps it from drifting past the limit.
    ''' </summary>
    Protected Sub SplitContainer1_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplitContainer1.MouseWheel
        If e.Delta < 0 Then
            Position.Y = Position.Y + 50
            SplitContainer1.Panel1.AutoScrollPosition = Position
            Position.Y = -SplitContainer1.Panel1.AutoScrollPosition.Y
        ElseIf e.Delta > 0 Then
            Position.Y = Position.Y - 50
            SplitContainer1.Panel1.AutoScrollPosition = Position
            Position.Y = -SplitContainer1.Panel1.AutoScrollPosition.Y
        End If
    End Sub
End Class
