' Holds the appearance, layout, filter and data settings of a planning image control, and the
' hooks that redraw it and announce that it has loaded. InitialiseInterface fills the service
' fields from ServiceFactory. Each property setter only stores its backing field, except
' CalendarSelectionStart. That setter, when its checks pass, goes through NotifyPropertyChanged,
' which raises PropertyChanged; the control handles its own event in RecupPropertyChanged and
' calls DessinePlanning. So a new selection date is redrawn at once, while changes to pens,
' brushes, fonts, sizes, filters or lists only show on the next DessinePlanning call made by other
' code. OnImagePlanningLoaded raises ImagePlanningIsLoaded.
Imports System.Drawing.Drawing2D
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.Printing
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UI.CommunForm
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Deployment

Partial Public Class CtrlImgPlanningAbstract
    Inherits UserControl
    Implements INotifyPropertyChanged

#Region "Constructeur"

#Region "Variables WinForms"

#End Region

#End Region

#Region "Fonctions et sub propres"

#Region "INotify"

#End Region

#Region "Events"
    ''' <summary>
    ''' Central raise point for PropertyChanged. The setters pass the property name, and
    ''' RecupPropertyChanged picks its work by that name, so the string must match the property
    ''' exactly. With no subscribers, VB's RaiseEvent does nothing, so calling this early in the
    ''' control's life is harmless.
    ''' </summary>
    Protected Sub NotifyPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub


    ''' <summary>
    ''' Moves focus to SplitContainer1 whenever the control's own surface is clicked. In WinForms,
    ''' clicks that land on a child control go to that child and do not raise the UserControl's
    ''' MouseClick, so this only covers the uncovered area of the control.
    ''' </summary>
    Protected Sub CtrlImgPlanningLoc_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        SplitContainer1.Select()
    End Sub

    ''' <summary>
    ''' The control listens to its own PropertyChanged event. Any NotifyPropertyChanged call made
    ''' from any part of the class comes through here, and a setter that raises the event causes a
    ''' synchronous redraw before it returns.
    ''' </summary>
    Protected Sub RecupPropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles Me.PropertyChanged
        ' Only the CalendarSelectionStart name triggers work. Any other name, Nothing or an empty
        ' string matches no Case and is ignored, so adding a property that must redraw means
        ' adding a Case here as well as raising the event in its setter.
        Select Case e.PropertyName
            Case NameOf(CalendarSelectionStart)
                DessinePlanning()
        End Select
    End Sub

#End Region

#Region "Methodes"

    ''' <summary>
    ''' Fills every service field by calling the matching ServiceFactory method, one call per
    ''' assignment. Calling it again replaces all the instances with fresh results from the factory.
    ''' Fields not assigned here keep whatever value they had before the call.
    ''' </summary>
    Protected Sub InitialiseInterface()

        ' Services for agencies, sites, public holidays and general settings, as named by their
        ' factory methods.
        svcAgence = ServiceFactory.CreateServiceAgence()
        svcChantier = ServiceFactory.CreateServiceChantier()
        svcJourFerie = ServiceFactory.CreateServiceJourFerie()
        svcParametrageGeneral = ServiceFactory.CreateServiceParametrageGeneral()

        ' Rental, deposit and pricing services. svcLocation here and m_svcLocation at the end of
        ' the method each get their own CreateServiceLocation call.
        svcLocation = ServiceFactory.CreateServiceLocation()
        svcCaution = ServiceFactory.CreateServiceCaution()
        svcTarification = ServiceFactory.CreateServiceTarification()

        ' Services for event links, alarms, deliveries and pricing.
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement()
        svcAlarme = ServiceFactory.CreateServiceAlarme()
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement()
        svcLivraison = ServiceFactory.CreateServiceLivraison()
        svcTarification = ServiceFactory.CreateServiceTarification()

        ' The event service gets its own factory call, separate from the event-link service above.
        svcEvt = ServiceFactory.CreateServiceEvenement()

        ' The item service and the service linking item accessories to events.
        svcItem = ServiceFactory.CreateServiceItem()
        svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent()

        ' Services for the item kinds named by these factory methods: TP equipment, generic items
        ' and real estate.
        svcItemGrosMatTP = ServiceFactory.CreateServiceMaterielTP()
        svcGenericItem = ServiceFactory.CreateServiceGenericItem()
        svcBienImmobilier = ServiceFactory.CreateServiceBienImmobilier()


        ' The second item service and the object-attribute service are created separately from
        ' svcItem, so both item services exist side by side.
        svcItem2018 = ServiceFactory.CreateServiceItem2018()
        svcObjetAttribut = ServiceFactory.CreateServiceObjetAttribut()


        ' Client, installer and location services.
        svcClient = ServiceFactory.CreateServiceClient()
        svcInstaller = ServiceFactory.CreateServiceInstaller()
        svcLocalisation = ServiceFactory.CreateServiceLocalisation()

        ' Stored-image service.
        svcImageStored = ServiceFactory.CreateServiceImageStored()

        ' Service for item-accessory links, separate from the event-bound link service created
        ' above.
        svcLienItemAccessoire = ServiceFactory.CreateServiceLienItemAccessoire()

        ' These two use the m_ naming rather than svc, and m_svcLocation receives its own
        ' CreateServiceLocation result, separate from svcLocation.
        m_svcMasterLocation = ServiceFactory.CreateServiceMasterLocation()
        m_svcLocation = ServiceFactory.CreateServiceLocation()
    End Sub

#End Region

#End Region

#Region "Propriétés"

    ''' <summary>
    ''' All the Pen properties below follow one pattern. The setter swaps the stored reference and
    ''' does nothing else: it does not redraw, raise a notification or dispose the previous pen. A
    ''' Nothing value is stored as is.
    ''' </summary>
    Public Property PenForJourNormal As Pen
        Get
            Return m_PenForJourNormal
        End Get
        Set(value As Pen)
            m_PenForJourNormal = value
        End Set
    End Property

    Public Property PenForJourWeekEnd As Pen
        Get
            Return m_PenForJourWeekEnd
        End Get
        Set(value As Pen)
            m_PenForJourWeekEnd = value
        End Set
    End Property

    Public Property PenforNomMois As Pen
        Get
            Return m_PenForNomMois
        End Get
        Set(value As Pen)
            m_PenForNomMois = value
        End Set
    End Property

    Public Property PenForNomItem As Pen
        Get
            Return m_PenForNomItem
        End Get
        Set(value As Pen)
            m_PenForNomItem = value
        End Set
    End Property

    Public Property PenForJourCaseDeTravail As Pen
        Get
            Return m_PenForJourCaseDeTravail
        End Get
        Set(value As Pen)
            m_PenForJourCaseDeTravail = value
        End Set
    End Property

    Public Property PenForBarreEvent As Pen
        Get
            Return m_PenForBarreEvent
        End Get
        Set(value As Pen)
            m_PenForBarreEvent = value
        End Set
    End Property

    Public Property PenForLocationSelected As Pen
        Get
            Return m_PenForLocationSelected
        End Get
        Set(value As Pen)
            m_PenForLocationSelected = value
        End Set
    End Property

    Public Property PenForCaseSelected As Pen
        Get
            Return m_PenForCaseSelected
        End Get
        Set(value As Pen)
            m_PenForCaseSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False) hides this property from the designer's Properties grid.
    ''' DesignerSerializationVisibility.Hidden keeps the designer from writing it into generated
    ''' code. So its value has to be set at run time, unlike the pens above, which the designer
    ''' shows and serializes.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PenForContourPlanning As Pen
        Get
            Return m_PenForContourPlanning
        End Get
        Set(value As Pen)
            m_PenForContourPlanning = value
        End Set
    End Property

    ''' <summary>
    ''' The SolidBrush properties from here on work the same way as the pens: the setter only
    ''' replaces the reference. Pairs such as BrushForJourNormalInBarreTitre and
    ''' BrushForRemplissageJourNormalInBarreTitre are separate fields, and setting one leaves the
    ''' other unchanged.
    ''' </summary>
    Public Property BrushForJourNormalInBarreTitre As SolidBrush
        Get
            Return m_BrushForJourNormalInBarreTitre
        End Get
        Set(value As SolidBrush)
            m_BrushForJourNormalInBarreTitre = value
        End Set
    End Property

    Public Property BrushForRemplissageJourNormalInBarreTitre As SolidBrush
        Get
            Return m_BrushForRemplissageJourNormalInBarreTitre
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageJourNormalInBarreTitre = value
        End Set
    End Property

    Public Property BrushForRemplissageCodeChantier As SolidBrush
        Get
            Return m_BrushForRemplissageCodeChantier
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageCodeChantier = value
        End Set
    End Property

    Public Property BrushForJourWeekendInBarreTitre As SolidBrush
        Get
            Return m_BrushForJourWeekendInBarreTitre
        End Get
        Set(value As SolidBrush)
            m_BrushForJourWeekendInBarreTitre = value
        End Set
    End Property

    Public Property BrushForRemplissageJourWeekendInBarreTitre As SolidBrush
        Get
            Return m_BrushForRemplissageJourWeekendInBarreTitre
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageJourWeekendInBarreTitre = value
        End Set
    End Property

    Public Property BrushForNomMois As SolidBrush
        Get
            Return m_BrushForNomMois
        End Get
        Set(value As SolidBrush)
            m_BrushForNomMois = value
        End Set
    End Property

    Public Property BrushForRemplissageNomMois As SolidBrush
        Get
            Return m_BrushForRemplissageNomMois
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageNomMois = value
        End Set
    End Property

    Public Property BrushForNomItem As SolidBrush
        Get
            Return m_BrushForNomItem
        End Get
        Set(value As SolidBrush)
            m_BrushForNomItem = value
        End Set
    End Property


    Public Property BrushForRemplissageNomItem As SolidBrush
        Get
            Return m_BrushForRemplissageNomItem
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageNomItem = value
        End Set
    End Property

    Public Property BrushForJourCaseTravail As SolidBrush
        Get
            Return m_BrushForJourCaseTravail
        End Get
        Set(value As SolidBrush)
            m_BrushForJourCaseTravail = value
        End Set
    End Property

    Public Property BrushForRemplissageJourNormalInCaseTravail As SolidBrush
        Get
            Return m_BrushForRemplissageJourNormalInCaseTravail
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageJourNormalInCaseTravail = value
        End Set
    End Property

    Public Property BrushForRemplissageJourWeekendInCaseTravail As SolidBrush
        Get
            Return m_BrushForRemplissageJourWeekendInCaseTravail
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageJourWeekendInCaseTravail = value
        End Set
    End Property

    Public Property BrushForRemplissageBarreEvent As SolidBrush
        Get
            Return m_BrushForRemplissageBarreEvent
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageBarreEvent = value
        End Set
    End Property

    Public Property BrushForTexteBarreEvent As SolidBrush
        Get
            Return m_BrushForTexteBarreEvent
        End Get
        Set(value As SolidBrush)
            m_BrushForTexteBarreEvent = value
        End Set
    End Property

    Public Property BrushForTexteLocationSelected As SolidBrush
        Get
            Return m_BrushForTexteLocationSelected
        End Get
        Set(value As SolidBrush)
            m_BrushForTexteLocationSelected = value
        End Set
    End Property

    Public Property BrushForRemplissageLocationSelected As SolidBrush
        Get
            Return m_BrushForRemplissageLocationSelected
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageLocationSelected = value
        End Set
    End Property

    Public Property BrushForCaseSelected As SolidBrush
        Get
            Return m_BrushForCaseSelected
        End Get
        Set(value As SolidBrush)
            m_BrushForCaseSelected = value
        End Set
    End Property

    Public Property BrushForRemplissageCaseSelected As SolidBrush
        Get
            Return m_BrushForRemplissageCaseSelected
        End Get
        Set(value As SolidBrush)
            m_BrushForRemplissageCaseSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer and not serialized, like PenForContourPlanning. The setter does not
    ''' update BrushCouleurFondPlanning, so the Color and the brush can hold different colours until
    ''' both are set.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CouleurFondPlanning As Color
        Get
            Return m_CouleurFondPlanning
        End Get
        Set(value As Color)
            m_CouleurFondPlanning = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer as well. This is stored independently of CouleurFondPlanning, and
    ''' nothing here builds one from the other.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BrushCouleurFondPlanning As SolidBrush
        Get
            Return m_BrushCouleurFondPlanning
        End Get
        Set(value As SolidBrush)
            m_BrushCouleurFondPlanning = value
        End Set
    End Property

    ''' <summary>
    ''' The Font properties only store the reference, with no redraw and no disposal of the previous
    ''' font. The day, hour and quarter-hour fonts are all independent fields.
    ''' </summary>
    Public Property FontForLettreJourNormal As Font
        Get
            Return m_FontForLettreJourNormal
        End Get
        Set(value As Font)
            m_FontForLettreJourNormal = value
        End Set
    End Property

    Public Property FontForLettreJourWeekEnd As Font
        Get
            Return m_FontForLettreJourWeekEnd
        End Get
        Set(value As Font)
            m_FontForLettreJourWeekEnd = value
        End Set
    End Property

    Public Property FontForNomMois As Font
        Get
            Return m_FontForNomMois
        End Get
        Set(value As Font)
            m_FontForNomMois = value
        End Set
    End Property

    Public Property FontForNomItem As Font
        Get
            Return m_FontForNomItem
        End Get
        Set(value As Font)
            m_FontForNomItem = value
        End Set
    End Property

    Public Property FontForQtyItem As Font
        Get
            Return m_FontForQtyItem
        End Get
        Set(value As Font)
            m_FontForQtyItem = value
        End Set
    End Property

    Public Property FontForNomItemHorsLoc As Font
        Get
            Return m_FontForNomItemHorsLoc
        End Get
        Set(value As Font)
            m_FontForNomItemHorsLoc = value
        End Set
    End Property

    Public Property FontForJourCaseTravail As Font
        Get
            Return m_FontForJourCaseTravail
        End Get
        Set(value As Font)
            m_FontForJourCaseTravail = value
        End Set
    End Property

    Public Property FontForBarreEvent As Font
        Get
            Return m_FontForBarreEvent
        End Get
        Set(value As Font)
            m_FontForBarreEvent = value
        End Set
    End Property

    Public Property FontForLocationSelected As Font
        Get
            Return m_FontForLocationSelected
        End Get
        Set(value As Font)
            m_FontForLocationSelected = value
        End Set
    End Property

    Public Property FontForLettreHeure As Font
        Get
            Return m_FontForLettreHeure
        End Get
        Set(value As Font)
            m_FontForLettreHeure = value
        End Set
    End Property

    Public Property FontForLettreQuartHeure As Font
        Get
            Return m_FontForLettreQuartHeure
        End Get
        Set(value As Font)
            m_FontForLettreQuartHeure = value
        End Set
    End Property

    ''' <summary>
    ''' The integer display filters accept any value, including zero and negatives, with no check.
    ''' Setting one neither reloads data nor redraws, so any filtering happens only in code that
    ''' reads these fields later.
    ''' </summary>
    Public Property RestrictionAffichageIdChantier As Integer
        Get
            Return m_RestrictionAffichageIdChantier
        End Get
        Set(value As Integer)
            m_RestrictionAffichageIdChantier = value

        End Set
    End Property

    Public Property RestrictionAffichageIdAgence As Integer
        Get
            Return m_RestrictionAffichageIdAgence
        End Get
        Set(value As Integer)
            m_RestrictionAffichageIdAgence = value
        End Set
    End Property

    Public Property RestrictionAffichageIdGroupItem As Integer
        Get
            Return m_RestrictionAffichageIdGroupItem
        End Get
        Set(value As Integer)
            m_RestrictionAffichageIdGroupItem = value
        End Set
    End Property

    Public Property RestrictionAffichageIdItem As Integer
        Get
            Return m_RestrictionAffichageIdItem
        End Get
        Set(value As Integer)
            m_RestrictionAffichageIdItem = value
        End Set
    End Property

    ''' <summary>
    ''' The text filters store the given string as is, including Nothing or an empty string, with no
    ''' trimming or case change here.
    ''' </summary>
    Public Property RestrictionAffichageMotCle As String
        Get
            Return m_RestrictionAffichageMotCle
        End Get
        Set(value As String)
            m_RestrictionAffichageMotCle = value
        End Set
    End Property

    Public Property RestrictionAffichageItemRef As String
        Get
            Return m_RestrictionAffichageItemRef
        End Get
        Set(value As String)
            m_RestrictionAffichageItemRef = value
        End Set
    End Property


    Public Property RestrictionAffichageItemImmat As String
        Get
            Return m_RestrictionAffichageItemImmat
        End Get
        Set(value As String)
            m_RestrictionAffichageItemImmat = value
        End Set
    End Property

    ''' <summary>
    ''' A Short, so the value is limited to -32768 through 32767 by its type. No other range check
    ''' is made and no redraw follows.
    ''' </summary>
    Public Property ModeAffichagePlanning As Short
        Get
            Return m_ModeAffichagePlanning
        End Get
        Set(value As Short)
            m_ModeAffichagePlanning = value
        End Set
    End Property

    ''' <summary>
    ''' Any integer is stored, including zero or negative counts. The setter does not compare it
    ''' with the number of calendars the other properties describe.
    ''' </summary>
    Public Property NbPlanningAAfficher As Integer
        Get
            Return m_NbPlanningAAfficher
        End Get
        Set(value As Integer)
            m_NbPlanningAAfficher = value
        End Set
    End Property

    ''' <summary>
    ''' The data-list properties from here store the list given, with no validation, filtering or
    ''' notification. Assigning a new list does not redraw the planning.
    ''' </summary>
    Public Property ListAllItem As ItemList
        Get
            Return m_ListAllItem
        End Get
        Set(value As ItemList)
            m_ListAllItem = value
        End Set
    End Property

    Public Property ListAllAgence As AgenceList
        Get
            Return m_ListAllAgence
        End Get
        Set(value As AgenceList)
            m_ListAllAgence = value
        End Set
    End Property

    Public Property ListAllLienItemChantier As LienChantierItemList
        Get
            Return m_ListAllLienItemChantier
        End Get
        Set(value As LienChantierItemList)
            m_ListAllLienItemChantier = value
        End Set
    End Property

    ''' <summary>
    ''' The Cal1 and Cal2 variants are separate fields, and setting one never touches the other. The
    ''' same split applies to the location lists and calendar settings below.
    ''' </summary>
    Public Property ListAllLienEvtItemCal1 As LienItemAccessoireChantierEventEtapeList
        Get
            Return m_ListAllLienEvtItemCal1
        End Get
        Set(value As LienItemAccessoireChantierEventEtapeList)
            m_ListAllLienEvtItemCal1 = value
        End Set
    End Property

    Public Property ListAllLienEvtItemCal2 As LienItemAccessoireChantierEventEtapeList
        Get
            Return m_ListAllLienEvtItemCal2
        End Get
        Set(value As LienItemAccessoireChantierEventEtapeList)
            m_ListAllLienEvtItemCal2 = value
        End Set
    End Property

    ''' <summary>
    ''' Stored with no check against ListChantier or ListChantierAvecItem, so the current site need
    ''' not appear in either list.
    ''' </summary>
    Public Property CurrentChantier As Chantier
        Get
            Return m_CurrentChantier
        End Get
        Set(value As Chantier)
            m_CurrentChantier = value
        End Set
    End Property

    ''' <summary>
    ''' The spacing between sites is stored as any integer, with no lower bound.
    ''' </summary>
    Public Property EspaceEntreChantier As Integer
        Get
            Return m_EspaceEntreChantier
        End Get
        Set(value As Integer)
            m_EspaceEntreChantier = value
        End Set
    End Property

    Public Property ListChantier As ChantierList
        Get
            Return m_ListChantier
        End Get
        Set(value As ChantierList)
            m_ListChantier = value
        End Set
    End Property

    Public Property ListChantierAvecItem As ChantierList
        Get
            Return m_ListChantierAvecItem
        End Get
        Set(value As ChantierList)
            m_ListChantierAvecItem = value
        End Set
    End Property

    ''' <summary>
    ''' Location lists for each calendar, set independently of the DateDebutMois and DateFinMois
    ''' ranges. Nothing here checks that their contents fall inside those dates.
    ''' </summary>
    Public Property ListAllLocationPeriodeCal1 As LocationList
        Get
            Return m_ListAllLocationPeriodeCal1
        End Get
        Set(value As LocationList)
            m_ListAllLocationPeriodeCal1 = value
        End Set
    End Property

    Public Property ListAllLocationPeriodeCal2 As LocationList
        Get
            Return m_ListAllLocationPeriodeCal2
        End Get
        Set(value As LocationList)
            m_ListAllLocationPeriodeCal2 = value
        End Set
    End Property

    ''' <summary>
    ''' Calendar settings per calendar, stored by reference with no redraw.
    ''' </summary>
    Public Property CurrentParamCal1 As ParametrageCalendrier
        Get
            Return m_CurrentParamCal1
        End Get
        Set(value As ParametrageCalendrier)
            m_CurrentParamCal1 = value
        End Set
    End Property

    Public Property CurrentParamCal2 As ParametrageCalendrier
        Get
            Return m_CurrentParamCal2
        End Get
        Set(value As ParametrageCalendrier)
            m_CurrentParamCal2 = value
        End Set
    End Property

    ''' <summary>
    ''' The first and last coordinates of a new-rental selection are set separately. Nothing here
    ''' checks that the first comes before the last, or that either is not Nothing.
    ''' </summary>
    Public Property PremierJourAddNewLoc As CoordonneeCalendrier
        Get
            Return m_PremierJourAddNewLoc
        End Get
        Set(value As CoordonneeCalendrier)
            m_PremierJourAddNewLoc = value
        End Set
    End Property

    Public Property DernierJourAddNewLoc As CoordonneeCalendrier
        Get
            Return m_DernierJourAddNewLoc
        End Get
        Set(value As CoordonneeCalendrier)
            m_DernierJourAddNewLoc = value
        End Set
    End Property

    ''' <summary>
    ''' The only setter here that triggers a redraw. Values that fail either check below are dropped
    ''' silently, leaving the stored date unchanged.
    ''' </summary>
    Public Property CalendarSelectionStart As Date
        Get
            Return m_CalendarSelectionStart
        End Get
        Set(value As Date)

            ' The comparison is strictly greater, so the default Date (1 Jan 0001) and 1 Jan 2000
            ' itself are rejected, while 2 Jan 2000 is accepted. The time of day does not count in
            ' this test.
            If (value.Date > New Date(2000, 1, 1)) Then

                ' Only the date part is compared. Take a stored value at 10:00 on some day and a
                ' new value at 15:00 on that same day: the dates are equal, so nothing is stored
                ' and the 15:00 time is lost. The exception is when ChangeHauteurLigneCalIsClicked
                ' is True, which forces storage and a redraw even for the same day. Or evaluates
                ' both sides every time.
                If m_CalendarSelectionStart.Date <> value.Date Or ChangeHauteurLigneCalIsClicked Then
                    ' The full value, time included, is stored, although the check above looked
                    ' only at its date part.
                    m_CalendarSelectionStart = value
                    ' The name is passed as a literal, while RecupPropertyChanged matches with
                    ' NameOf. Renaming the property would update the NameOf but not this string,
                    ' and then no redraw would happen.
                    NotifyPropertyChanged("CalendarSelectionStart")
                End If

            End If


        End Set
    End Property

    ''' <summary>
    ''' The four month boundary dates are plain storage, with no check that a start precedes its
    ''' end. Setting them does not change CalendarSelectionStart and does not redraw.
    ''' </summary>
    Public Property DateDebutMois1 As Date
        Get
            Return m_DateDebutMois1
        End Get
        Set(value As Date)
            m_DateDebutMois1 = value
        End Set
    End Property

    Public Property DateDebutMois2 As Date
        Get
            Return m_DateDebutMois2
        End Get
        Set(value As Date)
            m_DateDebutMois2 = value
        End Set
    End Property

    Public Property DateFinMois1 As Date
        Get
            Return m_DateFinMois1
        End Get
        Set(value As Date)
            m_DateFinMois1 = value
        End Set
    End Property

    Public Property DateFinMois2 As Date
        Get
            Return m_DateFinMois2
        End Get
        Set(value As Date)
            m_DateFinMois2 = value
        End Set
    End Property

    ''' <summary>
    ''' The margins are stored as any integer, negatives included.
    ''' </summary>
    Public Property MargeX As Integer
        Get
            Return m_MargeX
        End Get
        Set(value As Integer)
            m_MargeX = value
        End Set
    End Property

    Public Property MargeY As Integer
        Get
            Return m_MargeY
        End Get
        Set(value As Integer)
            m_MargeY = value
        End Set
    End Property

    ''' <summary>
    ''' The gap between calendars is stored without a bound, like the other spacing values.
    ''' </summary>
    Public Property EspaceEntreCalendrier As Integer
        Get
            Return m_EspaceEntreCalendrier
        End Get
        Set(value As Integer)
            m_EspaceEntreCalendrier = value
        End Set
    End Property

    ''' <summary>
    ''' The row heights and cell widths from here are plain integers. Setting one never recomputes
    ''' the others or the image size, and a zero or negative value is stored as given.
    ''' </summary>
    Public Property HauteurLigneNomJour As Integer
        Get
            Return m_HauteurLigneNomJour
        End Get
        Set(value As Integer)
            m_HauteurLigneNomJour = value
        End Set
    End Property

    Public Property HauteurLigneNomMois As Integer
        Get
            Return m_HauteurLigneNomMois
        End Get
        Set(value As Integer)
            m_HauteurLigneNomMois = value
        End Set
    End Property

    Public Property LargeurCaseJour As Integer
        Get
            Return m_LargeurCaseJour
        End Get
        Set(value As Integer)
            m_LargeurCaseJour = value
        End Set
    End Property

    ''' <summary>
    ''' NbPeriodeInJour and LargeurPeriodeDecompositionJour are independent fields. Nothing here
    ''' keeps their product equal to LargeurCaseJour, so callers must set all three consistently
    ''' themselves.
    ''' </summary>
    Public Property NbPeriodeInJour As Integer
        Get
            Return m_NbPeriodeInJour
        End Get
        Set(value As Integer)
            m_NbPeriodeInJour = value
        End Set
    End Property

    Public Property LargeurPeriodeDecompositionJour As Integer
        Get
            Return m_LargeurPeriodeDecompositionJour
        End Get
        Set(value As Integer)
            m_LargeurPeriodeDecompositionJour = value
        End Set
    End Property

    ''' <summary>
    ''' A Single, unlike the Integer heights around it, so a fractional row height is kept rather
    ''' than rounded.
    ''' </summary>
    Public Property HauteurLigneJourSemaine As Single
        Get
            Return m_HauteurLigneJourSemaine
        End Get
        Set(value As Single)
            m_HauteurLigneJourSemaine = value
        End Set
    End Property

    Public Property HauteurLigneItem As Integer
        Get
            Return m_HauteurLigneItem
        End Get
        Set(value As Integer)
            m_HauteurLigneItem = value
        End Set
    End Property

    Public Property LargeurCaseHeure As Integer
        Get
            Return m_LargeurCaseHeure
        End Get
        Set(value As Integer)
            m_LargeurCaseHeure = value
        End Set
    End Property

    ''' <summary>
    ''' The image width and height are stored separately from the control's own Size, and changing
    ''' them does not resize or redraw anything.
    ''' </summary>
    Public Property LargeurImgCalendrier As Integer
        Get
            Return m_LargeurImgCalendrier
        End Get
        Set(value As Integer)
            m_LargeurImgCalendrier = value
        End Set
    End Property

    Public Property HauteurImgCalendrier As Integer
        Get
            Return m_HauteurImgCalendrier
        End Get
        Set(value As Integer)
            m_HauteurImgCalendrier = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes m_HauteurLigneHeureJour, not m_HauteurLigneJourSemaine. This property and
    ''' HauteurLigneJourSemaine therefore hold independent values, and setting one leaves the other
    ''' unchanged.
    ''' </summary>
    Public Property NHauteurLigneJourSemaine As Single
        Get
            Return m_HauteurLigneHeureJour
        End Get
        Set(value As Single)
            m_HauteurLigneHeureJour = value
        End Set
    End Property

    ''' <summary>
    ''' The holiday list is stored by reference with no reload through svcJourFerie and no redraw.
    ''' </summary>
    Public Property ListJourFerie As JourFerieList
        Get
            Return m_ListJourFerie
        End Get
        Set(value As JourFerieList)
            m_ListJourFerie = value
        End Set
    End Property

#End Region

#Region "Events"

    'Declaration de l'event"Clicked"

#Region "Fonctions et sub chargées de declencher les Events"

    ''' <summary>
    ''' Overridable, so a derived control can extend it. An override that does not call the base
    ''' method stops ImagePlanningIsLoaded from being raised. Subscribers always receive
    ''' EventArgs.Empty, with no extra data.
    ''' </summary>
    Protected Overridable Sub OnImagePlanningLoaded()
        RaiseEvent ImagePlanningIsLoaded(Me, EventArgs.Empty)
    End Sub

#End Region

#Region "Déclaration Event"

#End Region

#End Region

End Class
