' Builds a printable planning of rented items for the active chantiers as a PdfSharp document,
' then saves it and passes the saved file name to AfficheDocumentPdf. ImprimePlanning drives a
' run: it creates the document and a first A4 landscape page, then dessinePlanning loads
' chantiers, holidays, the locations of one or two displayed months and each chantier's items
' through the service layer. It draws a grid per chantier and calendar on two GDI+ bitmaps,
' records every cell's coordinates, marks the day cells covered by a location, and paints event
' bars over them. The two calendar bitmaps are merged into one image, which
' DecoupeImageForMultiplePage cuts into page-sized strips drawn through m_gfx, adding pages as it
' goes. The steps share state through fields: the chantier lists, each chantier's
' ParamCal1/ParamCal2 with their coordinate lists, the month bounds, and the current page with its
' XGraphics. They therefore only work in the order dessinePlanning calls them.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd

Imports galrarix.soltetia.ServiceStd
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Math

''' <summary>
''' Each print run rebuilds its own data and layout. dessinePlanning reloads chantiers, items,
''' holidays and locations, and resets the pens, brushes, fonts, margins and cell sizes, so most
''' values set through the properties below are replaced before they are read. The values that reach
''' the drawing are HauteurLigneItem, the restriction properties, ModeAffichagePlanning,
''' NbPlanningAAfficher, CalendarSelectionStart and AppContext, together with a list object in
''' ListChantierAvecItem.
''' </summary>
Public Class PlanningPrinting
    ''' <summary>
    ''' The document under construction. CreateDocument replaces it, AddPage appends each new page
    ''' to it, and EnregistreDocument hands it to m_pdfTools, so it must exist before the first
    ''' AddPage.
    ''' </summary>
    Protected m_DocumentPdf As PdfSharp.Pdf.PdfDocument
    ''' <summary>
    ''' The page most recently added by AddPage. DecoupeImageForMultiplePage reads its width and
    ''' height in points to scale each strip over the whole page.
    ''' </summary>
    Protected m_page As PdfSharp.Pdf.PdfPage
    ''' <summary>
    ''' Drawing surface for m_page, reopened by every AddPage. Anything drawn through it lands only
    ''' on the newest page, which is why each strip is drawn before the next page is added.
    ''' </summary>
    Protected m_gfx As PdfSharp.Drawing.XGraphics
    Protected m_helperAppContext As New ParametrageGeneralHelper
    ''' <summary>
    ''' Saves the finished document and opens the saved file in EnregistreDocument. The same
    ''' PdfTools type also supplies ToXImage, which is called as a shared member when a strip is
    ''' placed on a page.
    ''' </summary>
    Protected m_pdfTools As New PdfTools
    ''' <summary>
    ''' Page height times 100, which is the page's pixel count at 100 pixels per inch. For A4
    ''' landscape (8.27 inches high) this gives about 827, and it sets the height of
    ''' m_ImagePageVierge.
    ''' </summary>
    Protected m_HauteurPage As Single
    Protected m_HauteurPageCourante As Single
    ''' <summary>
    ''' Page width times 100. For A4 landscape (11.69 inches wide) this gives about 1169, the width
    ''' of m_ImagePageVierge and the basis of the 1149-column strip width.
    ''' </summary>
    Protected m_LargeurPage As Single
    Protected m_nombrePageDocument As Int16
    Protected m_numPageCourante As Int16
    Protected m_ParamPageCourante As ParamPageContratLoc
    ''' <summary>
    ''' Bitmap the size of the current page at 100 pixels per inch. AddPage recreates it, so each
    ''' strip is painted onto a fresh bitmap before that bitmap is scaled onto the PDF page.
    ''' </summary>
    Protected m_ImagePageVierge As Bitmap

#Region "Declaration des service"
    ' Déclaration e toutes les services requis par la page
    ' Service Metier de l'objet
    Protected m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' InitialiseInterface assigns every service field from ServiceFactory. The queries made in
    ''' this class go through svcChantier, svcLocation, svcItem, svcJourFerie and
    ''' svcLienItemAccessoireEvt.
    ''' </summary>
    Protected svcChantier As IServiceChantier
    Protected svcItemGrosMatTP As IServiceMaterielTP
    Protected svcGenericItem As IServiceGenericItem
    Protected svcBienImmobilier As IServiceBienImmobilier
    Protected svcLocation As IserviceLocation
    Protected svcItem As IServiceItem
    Protected svcJourFerie As IServiceJourFerie
    Protected svcParametrageGeneral As IServiceParametrageGeneral
    Protected svcAlarme As IserviceAlarme
    Protected svcTarification As IServiceTarification
    Protected svcLienEvt As IServiceLienEvenement
    Protected svcCaution As IserviceCaution
    Protected svcLivraison As IserviceLivraison
    Protected svcEvt As IServiceEvenement
    Protected svcLienItemAccessoireEvt As IServiceLienItemAccessoireEvent
    Protected svcClient As IServiceClient
    Private svcInstaller As IServiceInstaller
    Protected svcLocalisation As IServiceLocalisation

#End Region

    ''' <summary>
    ''' Assigns every service field from ServiceFactory. The constructor calls it, and
    ''' dessinePlanning calls it again after loading chantiers, so the later queries of a run use
    ''' services reassigned at that point.
    ''' </summary>
    Protected Sub InitialiseInterface()
        svcChantier = ServiceFactory.CreateServiceChantier
        svcJourFerie = ServiceFactory.CreateServiceJourFerie
        svcParametrageGeneral = ServiceFactory.CreateServiceParametrageGeneral

        svcLocation = ServiceFactory.CreateServiceLocation
        svcCaution = ServiceFactory.CreateServiceCaution
        svcTarification = ServiceFactory.CreateServiceTarification
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement
        svcAlarme = ServiceFactory.CreateServiceAlarme
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement
        svcLivraison = ServiceFactory.CreateServiceLivraison

        svcTarification = ServiceFactory.CreateServiceTarification

        svcEvt = ServiceFactory.CreateServiceEvenement

        svcItem = ServiceFactory.CreateServiceItem

        svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent
        svcItemGrosMatTP = ServiceFactory.CreateServiceMaterielTP
        svcGenericItem = ServiceFactory.CreateServiceGenericItem

        svcBienImmobilier = ServiceFactory.CreateServiceBienImmobilier
        svcClient = ServiceFactory.CreateServiceClient
        svcInstaller = ServiceFactory.CreateServiceInstaller
        svcLocalisation = ServiceFactory.CreateServiceLocalisation
    End Sub
    ''' <summary>
    ''' Services must be ready at construction, because dessinePlanning calls ChargeChantier, which
    ''' uses svcChantier, before it reassigns the services itself.
    ''' </summary>
    Public Sub New()

        InitialiseInterface()

    End Sub

    ''' <summary>
    ''' CreateDocument must come first because AddPage adds to m_DocumentPdf. AddPage must precede
    ''' the drawing because page cutting draws through m_gfx and m_ImagePageVierge. When there are
    ''' no active chantiers, or none with a shown item, the saved document holds one blank page.
    ''' </summary>
    Public Sub ImprimePlanning()
        CreateDocument()
        AddPage()
        GenereAndPrintPlanning()
        ' Runs whatever dessinePlanning drew, including nothing. When CalendarSelectionStart is
        ' not after the cutoff tested there, the single blank page from AddPage is what gets saved
        ' and shown. An exception raised during drawing propagates and this call is never reached.
        EnregistreDocument()

    End Sub

#Region "Declaration des variables/constante"

    ''' <summary>
    ''' Vertical gap in pixels left below each chantier block. Initialise_ImgCalendrier sets it to
    ''' 30. DetermineHauteurImgCalendrier adds it once per chantier to the image height, and
    ''' Initialise_ImgParamDeChaqueChantier adds it when moving down to the next block.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_EspaceEntreChantier As Integer
    ''' <summary>
    ''' Active chantiers from ChargeChantier, in the order the service returns them. dessinePlanning
    ''' gives each one its calendar settings, and DessineRectangleAvantJourSemaine looks up chantier
    ''' codes in it by id.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_ListChantier As ChantierList
    ''' <summary>
    ''' Chantiers that kept at least one displayed item, filled by ChargeItemDuChantier in the order
    ''' of m_ListChantier. This list decides every image size and the top-to-bottom order of the
    ''' blocks. dessinePlanning empties it with Clear rather than creating it, so a list object must
    ''' already be assigned, for instance through ListChantierAvecItem, before printing.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_ListChantierAvecItem As ChantierList
    ''' <summary>
    ''' Every location returned for the first calendar's month bounds, loaded once per run.
    ''' ChargeLocationDuChantier then splits it per chantier by IdChantier.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_ListAllLocationPeriodeCal1 As LocationList
    ''' <summary>
    ''' Every location returned for the second calendar's month bounds. It is loaded only when
    ''' NbPlanningAAfficher is 2; otherwise it keeps whatever value it already had.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_ListAllLocationPeriodeCal2 As LocationList
    ''' <summary>
    ''' Initialise_ImgParamDeChaqueChantier leaves here the first-calendar settings of the last
    ''' chantier it laid out, overwriting the value once per chantier.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_CurrentParamCal1 As ParametrageCalendrier
    ''' <summary>
    ''' Likewise holds the second-calendar settings of the last chantier laid out.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_CurrentParamCal2 As ParametrageCalendrier
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_PremierJourAddNewLoc As CoordonneeCalendrier
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_DernierJourAddNewLoc As CoordonneeCalendrier

#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Start of the displayed period. Its month, and in the daily modes its day, feed
    ''' initialise_date. dessinePlanning draws only when this value is later than the cutoff it
    ''' tests, so anything earlier produces an empty document.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_CalendarSelectionStart As Date = New Date(2016, 5, 1)
    ''' <summary>
    ''' First and last day of the first calendar's month, both with a zero time, written by
    ''' initialise_date. ChargeAllLocationInPeriodeCal1 queries locations between them, and while
    ''' either bound is still Date.MinValue that query is skipped.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_DateDebutMois1 As Date
    ''' <summary>
    ''' Bounds of the second calendar's month, written by initialise_date and read only by
    ''' ChargeAllLocationInPeriodeCal2.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_DateDebutMois2 As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_DateFinMois1 As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_DateFinMois2 As Date

    ''' <summary>
    ''' Must be set before printing. ChargeItemDuChantier reads ModeClassementItem and
    ''' DisplayedIdtemGroupList from it, and the grid code reads SamediEstJourOuvrer and
    ''' DimancheEstJourOuvrer from it for every day cell, so leaving it Nothing fails at the first
    ''' of those reads.
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    ' Pin utilisé par le planning

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_PenForJourNormal As Pen

    ''' <summary>
    ''' Initialise_PenBrushFont creates new pens, brushes and fonts for the fields behind this
    ''' property and the similar ones that follow on every run. Any value assigned through them
    ''' before printing is replaced before drawing starts.
    ''' </summary>
    Public Property PenForJourNormal() As Pen
        Get
            Return m_PenForJourNormal
        End Get
        Set(ByVal value As Pen)
            m_PenForJourNormal = value
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_PenForJourWeekEnd As Pen

    Public Property PenForJourWeekEnd() As Pen
        Get
            Return m_PenForJourWeekEnd
        End Get
        Set(ByVal value As Pen)
            m_PenForJourWeekEnd = value
        End Set
    End Property


    Protected m_PenForNomMois As Pen

    Public Property PenforNomMois() As Pen
        Get
            Return m_PenForNomMois
        End Get
        Set(ByVal value As Pen)
            m_PenForNomMois = value
        End Set
    End Property


    Protected m_PenForNomItem As Pen

    Public Property PenForNomItem() As Pen
        Get
            Return m_PenForNomItem
        End Get
        Set(ByVal value As Pen)
            m_PenForNomItem = value
        End Set
    End Property
    Protected m_PenForJourCaseDeTravail As Pen

    Public Property PenForJourCaseDeTravail() As Pen
        Get
            Return m_PenForJourCaseDeTravail
        End Get
        Set(ByVal value As Pen)
            m_PenForJourCaseDeTravail = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_PenForBarreEvent As Pen

    Public Property PenForBarreEvent() As Pen
        Get
            Return m_PenForBarreEvent
        End Get
        Set(ByVal value As Pen)
            m_PenForBarreEvent = value
        End Set
    End Property


    Protected m_PenForLocationSelected As Pen

    Public Property PenForLocationSelected() As Pen
        Get
            Return m_PenForLocationSelected
        End Get
        Set(ByVal value As Pen)
            m_PenForLocationSelected = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_PenForCaseSelected As Pen

    Public Property PenForCaseSelected() As Pen
        Get
            Return m_PenForCaseSelected
        End Get
        Set(ByVal value As Pen)
            m_PenForCaseSelected = value
        End Set
    End Property

    ' Brush utilisé par le planning
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_PenForContourPlanning As Pen

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PenForContourPlanning() As Pen
        Get
            Return m_PenForContourPlanning
        End Get
        Set(ByVal value As Pen)
            m_PenForContourPlanning = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForJourNormalInBarreTitre As SolidBrush

    Public Property BrushForJourNormalInBarreTitre() As SolidBrush
        Get
            Return m_BrushForJourNormalInBarreTitre
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForJourNormalInBarreTitre = value
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForRemplissageJourNormalInBarreTitre As SolidBrush

    Public Property BrushForRemplissageJourNormalInBarreTitre() As SolidBrush
        Get
            Return m_BrushForRemplissageJourNormalInBarreTitre
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageJourNormalInBarreTitre = value
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForRemplissageCodeChantier As SolidBrush

    Public Property BrushForRemplissageCodeChantier() As SolidBrush
        Get
            Return m_BrushForRemplissageCodeChantier
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageCodeChantier = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForJourWeekendInBarreTitre As SolidBrush

    Public Property BrushForJourWeekendInBarreTitre() As SolidBrush
        Get
            Return m_BrushForJourWeekendInBarreTitre
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForJourWeekendInBarreTitre = value
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForRemplissageJourWeekendInBarreTitre As SolidBrush

    Public Property BrushForRemplissageJourWeekendInBarreTitre() As SolidBrush
        Get
            Return m_BrushForRemplissageJourWeekendInBarreTitre
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageJourWeekendInBarreTitre = value
        End Set
    End Property


    Protected m_BrushForNomMois As SolidBrush
    Public Property BrushForNomMois() As SolidBrush
        Get
            Return m_BrushForNomMois
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForNomMois = value
        End Set
    End Property


    Protected m_BrushForRemplissageNomMois As SolidBrush

    Public Property BrushForRemplissageNomMois() As SolidBrush
        Get
            Return m_BrushForRemplissageNomMois
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageNomMois = value
        End Set
    End Property


    Protected m_BrushForNomItem As SolidBrush

    Public Property BrushForNomItem() As SolidBrush
        Get
            Return m_BrushForNomItem
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForNomItem = value
        End Set
    End Property


    Protected m_BrushForRemplissageNomItem As SolidBrush

    Public Property BrushForRemplissageNomItem() As SolidBrush
        Get
            Return m_BrushForRemplissageNomItem
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageNomItem = value
        End Set
    End Property


    Protected m_BrushForJourCaseTravail As SolidBrush
    Public Property BrushForJourCaseTravail() As SolidBrush
        Get
            Return m_BrushForJourCaseTravail
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForJourCaseTravail = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForRemplissageJourNormalInCaseTravail As SolidBrush

    Public Property BrushForRemplissageJourNormalInCaseTravail() As SolidBrush
        Get
            Return m_BrushForRemplissageJourNormalInCaseTravail
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageJourNormalInCaseTravail = value
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForRemplissageJourWeekendInCaseTravail As SolidBrush

    Public Property BrushForRemplissageJourWeekendInCaseTravail() As SolidBrush
        Get
            Return m_BrushForRemplissageJourWeekendInCaseTravail
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageJourWeekendInCaseTravail = value
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForRemplissageBarreEvent As SolidBrush

    Public Property BrushForRemplissageBarreEvent() As SolidBrush
        Get
            Return m_BrushForRemplissageBarreEvent
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageBarreEvent = value
        End Set
    End Property


    Protected m_BrushForTexteBarreEvent As SolidBrush

    Public Property BrushForTexteBarreEvent() As SolidBrush
        Get
            Return m_BrushForTexteBarreEvent
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForTexteBarreEvent = value
        End Set
    End Property

    Protected m_BrushForTexteLocationSelected As SolidBrush

    Public Property BrushForTexteLocationSelected() As SolidBrush
        Get
            Return m_BrushForTexteLocationSelected
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForTexteLocationSelected = value
        End Set
    End Property

    Protected m_BrushForRemplissageLocationSelected As SolidBrush

    Public Property BrushForRemplissageLocationSelected() As SolidBrush
        Get
            Return m_BrushForRemplissageLocationSelected
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageLocationSelected = value
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForCaseSelected As SolidBrush

    Public Property BrushForCaseSelected() As SolidBrush
        Get
            Return m_BrushForCaseSelected
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForCaseSelected = value
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushForRemplissageCaseSelected As SolidBrush

    Public Property BrushForRemplissageCaseSelected() As SolidBrush
        Get
            Return m_BrushForRemplissageCaseSelected
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushForRemplissageCaseSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Initialise_PenBrushFont does not reassign this colour, so the value set here, LightSteelBlue
    ''' by default, stays in place across runs.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_CouleurFondPlanning As Color = Color.LightSteelBlue

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CouleurFondPlanning() As Color
        Get
            Return m_CouleurFondPlanning
        End Get
        Set(ByVal value As Color)
            m_CouleurFondPlanning = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_BrushCouleurFondPlanning As SolidBrush

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BrushCouleurFondPlanning() As SolidBrush
        Get
            Return m_BrushCouleurFondPlanning
        End Get
        Set(ByVal value As SolidBrush)
            m_BrushCouleurFondPlanning = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_FontForLettreJourNormal As Font

    Public Property FontForLettreJourNormal() As Font
        Get
            Return m_FontForLettreJourNormal
        End Get
        Set(ByVal value As Font)
            m_FontForLettreJourNormal = value
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_FontForLettreJourWeekEnd As Font

    Public Property FontForLettreJourWeekEnd() As Font
        Get
            Return m_FontForLettreJourWeekEnd
        End Get
        Set(ByVal value As Font)
            m_FontForLettreJourWeekEnd = value
        End Set
    End Property

    Protected m_FontForNomMois As Font

    Public Property FontForNomMois() As Font
        Get
            Return m_FontForNomMois
        End Get
        Set(ByVal value As Font)
            m_FontForNomMois = value
        End Set
    End Property

    Protected m_FontForNomItem As Font

    Public Property FontForNomItem() As Font
        Get
            Return m_FontForNomItem
        End Get
        Set(ByVal value As Font)
            m_FontForNomItem = value
        End Set
    End Property

    Protected m_FontForNomItemHorsLoc As Font

    Public Property FontForNomItemHorsLoc() As Font
        Get
            Return m_FontForNomItemHorsLoc
        End Get
        Set(ByVal value As Font)
            m_FontForNomItemHorsLoc = value
        End Set
    End Property

    Protected m_FontForJourCaseTravail As Font

    Public Property FontForJourCaseTravail() As Font
        Get
            Return m_FontForJourCaseTravail
        End Get
        Set(ByVal value As Font)
            m_FontForJourCaseTravail = value
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_FontForBarreEvent As Font

    Public Property FontForBarreEvent() As Font
        Get
            Return m_FontForBarreEvent
        End Get
        Set(ByVal value As Font)
            m_FontForBarreEvent = value
        End Set
    End Property

    Protected m_FontForLocationSelected As Font

    Public Property FontForLocationSelected() As Font
        Get
            Return m_FontForLocationSelected
        End Get
        Set(ByVal value As Font)
            m_FontForLocationSelected = value
        End Set
    End Property

    Protected m_FontForLettreHeure As Font

    Public Property FontForLettreHeure() As Font
        Get
            Return m_FontForLettreHeure
        End Get
        Set(ByVal value As Font)
            m_FontForLettreHeure = value
        End Set
    End Property

    Protected m_FontForLettreQuartHeure As Font

    Public Property FontForLettreQuartHeure() As Font
        Get
            Return m_FontForLettreQuartHeure
        End Get
        Set(ByVal value As Font)
            m_FontForLettreQuartHeure = value
        End Set
    End Property

    ''' <summary>
    ''' String formats are created by Initialise_PenBrushFont, each with NoClip so text may overflow
    ''' its layout rectangle. They control horizontal alignment (Alignment) and vertical alignment
    ''' (LineAlignment) of labels inside cells.
    ''' </summary>
    Protected m_FormatTextCenter As StringFormat

    Protected m_FormatTextLeft As StringFormat

    Protected m_FormatTextRight As StringFormat

    Protected m_FormatTextTop As StringFormat

    Protected m_FormatTextMiddle As StringFormat

    Protected m_FormatTextBottom As StringFormat

    Protected m_FormatTextMiddleAndCenter As StringFormat

    Protected m_FormatTextVerticalAndMiddle As StringFormat

#Region "Propriétés Extérieur au Planning"
    ''' <summary>
    ''' 0, the default, loads every active chantier. A positive value is passed to ChargeChantier as
    ''' the only chantier id to load, and a negative value acts like 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_RestrictionAffichageIdChantier As Integer = 0
    Public Property RestrictionAffichageIdChantier() As Integer
        Get
            Return m_RestrictionAffichageIdChantier
        End Get
        Set(ByVal value As Integer)
            m_RestrictionAffichageIdChantier = value
        End Set
    End Property
    ''' <summary>
    ''' 0 keeps every item group listed in AppContext.DisplayedIdtemGroupList. A positive value
    ''' keeps that group only if it is in the list. For example, with list {3, 5}, a value of 5
    ''' keeps group 5, while 7 keeps nothing, so no chantier gets items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_RestrictionAffichageIdGroupItem As Integer = 0
    Public Property RestrictionAffichageIdGroupItem() As Integer
        Get
            Return m_RestrictionAffichageIdGroupItem
        End Get
        Set(ByVal value As Integer)
            m_RestrictionAffichageIdGroupItem = value
        End Set
    End Property

    ''' <summary>
    ''' 0 applies no single-item filter. A positive value is passed to
    ''' getListItemByIdChantierAndGroupItemAAfficher as the one item to keep, and a negative value
    ''' behaves like 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_RestrictionAffichageIdItem As Integer = 0
    Public Property RestrictionAffichageIdItem() As Integer
        Get
            Return m_RestrictionAffichageIdItem
        End Get
        Set(ByVal value As Integer)
            m_RestrictionAffichageIdItem = value
        End Set
    End Property

    ''' <summary>
    ''' An empty string loads all items in ModeClassementItem order. Any other text loads items
    ''' through an ItemFiltre whose MotCle is this text.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_RestrictionAffichageMotCle As String = String.Empty
    Public Property RestrictionAffichageMotCle() As String
        Get
            Return m_RestrictionAffichageMotCle
        End Get
        Set(ByVal value As String)
            m_RestrictionAffichageMotCle = value
        End Set
    End Property
    ''' <summary>
    ''' Selects the branch of initialise_date. Mensuel and MensuelMulti show the selection's month
    ''' and the month after it. Journalier and JournalierAvecChantier offset the second calendar by
    ''' one day. Any other value leaves the calendar fields untouched.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_ModeAffichagePlanning As Short = ModeAffichagePlanningEnum.MensuelMulti

    Public Property ModeAffichagePlanning() As Short
        Get
            Return m_ModeAffichagePlanning
        End Get
        Set(ByVal value As Short)
            m_ModeAffichagePlanning = value
        End Set
    End Property

    ''' <summary>
    ''' The value 2 loads, lays out, draws and bars a second calendar to the right of the first. Any
    ''' other value gives the second calendar a zero width, leaves its bitmap undrawn and skips its
    ''' bars.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_NbPlanningAAfficher As Integer = 1

    Public Property NbPlanningAAfficher() As Integer
        Get
            Return m_NbPlanningAAfficher
        End Get
        Set(ByVal value As Integer)
            m_NbPlanningAAfficher = value
        End Set
    End Property

#End Region

#Region "Propriétés Intérieur au Planning"
    ''' <summary>
    ''' Per-run cache of all items. dessinePlanning sets it to Nothing, so the first
    ''' ChargeItemDuChantier call loads it and later chantiers reuse it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_ListAllItem As ItemList
    Public Property ListAllItem() As ItemList
        Get
            Return m_ListAllItem
        End Get
        Set(ByVal value As ItemList)
            m_ListAllItem = value
        End Set
    End Property
    ''' <summary>
    ''' Per-run cache of all chantier-item links, reset and loaded the same way as ListAllItem.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_ListAllLienItemChantier As LienChantierItemList
    Public Property ListAllLienItemChantier() As LienChantierItemList
        Get
            Return m_ListAllLienItemChantier
        End Get
        Set(ByVal value As LienChantierItemList)
            m_ListAllLienItemChantier = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_CurrentChantier As Chantier
    Public Property CurrentChantier() As Chantier
        Get
            Return m_CurrentChantier
        End Get
        Set(ByVal value As Chantier)
            m_CurrentChantier = value
        End Set
    End Property
    Public Property EspaceEntreChantier() As Integer
        Get
            Return m_EspaceEntreChantier
        End Get
        Set(ByVal value As Integer)
            m_EspaceEntreChantier = value
        End Set
    End Property
    Public Property ListChantier() As ChantierList
        Get
            Return m_ListChantier
        End Get
        Set(ByVal value As ChantierList)
            m_ListChantier = value
        End Set
    End Property

    Public Property ListChantierAvecItem() As ChantierList
        Get
            Return m_ListChantierAvecItem
        End Get
        Set(ByVal value As ChantierList)
            m_ListChantierAvecItem = value
        End Set
    End Property

    Public Property ListAllLocationPeriodeCal1() As LocationList
        Get
            Return m_ListAllLocationPeriodeCal1
        End Get
        Set(ByVal value As LocationList)
            m_ListAllLocationPeriodeCal1 = value
        End Set
    End Property
    Public Property ListAllLocationPeriodeCal2() As LocationList
        Get
            Return m_ListAllLocationPeriodeCal2
        End Get
        Set(ByVal value As LocationList)
            m_ListAllLocationPeriodeCal2 = value
        End Set
    End Property

    Public Property CurrentParamCal1() As ParametrageCalendrier
        Get
            Return m_CurrentParamCal1
        End Get
        Set(ByVal value As ParametrageCalendrier)
            m_CurrentParamCal1 = value
        End Set
    End Property
    Public Property CurrentParamCal2() As ParametrageCalendrier
        Get
            Return m_CurrentParamCal2
        End Get
        Set(ByVal value As ParametrageCalendrier)
            m_CurrentParamCal2 = value
        End Set
    End Property

    Public Property PremierJourAddNewLoc() As CoordonneeCalendrier
        Get
            Return m_PremierJourAddNewLoc
        End Get
        Set(ByVal value As CoordonneeCalendrier)
            m_PremierJourAddNewLoc = value
        End Set
    End Property
    Public Property DernierJourAddNewLoc() As CoordonneeCalendrier
        Get
            Return m_DernierJourAddNewLoc
        End Get
        Set(ByVal value As CoordonneeCalendrier)
            m_DernierJourAddNewLoc = value
        End Set
    End Property
#End Region
#End Region

    Public Property CalendarSelectionStart() As Date
        Get
            Return m_CalendarSelectionStart
        End Get
        Set(ByVal value As Date)
            m_CalendarSelectionStart = value
        End Set
    End Property

    Public Property DateDebutMois1() As Date
        Get
            Return m_DateDebutMois1
        End Get
        Set(ByVal value As Date)
            m_DateDebutMois1 = value
        End Set
    End Property

    Public Property DateDebutMois2() As Date
        Get
            Return m_DateDebutMois2
        End Get
        Set(ByVal value As Date)
            m_DateDebutMois2 = value
        End Set
    End Property

    Public Property DateFinMois1() As Date
        Get
            Return m_DateFinMois1
        End Get
        Set(ByVal value As Date)
            m_DateFinMois1 = value
        End Set
    End Property

    Public Property DateFinMois2() As Date
        Get
            Return m_DateFinMois2
        End Get
        Set(ByVal value As Date)
            m_DateFinMois2 = value
        End Set
    End Property

    ''' <summary>
    ''' Initialise_ImgCalendrier reassigns MargeX, MargeY, EspaceEntreCalendrier,
    ''' HauteurLigneNomMois, LargeurCaseJour, HauteurLigneJourSemaine and EspaceEntreChantier on
    ''' every run, so values set through these properties do not reach the drawing.
    ''' </summary>
    Public Property MargeX() As Integer
        Get
            Return m_MargeX
        End Get
        Set(ByVal value As Integer)
            m_MargeX = value
        End Set
    End Property

    Public Property MargeY() As Integer
        Get
            Return m_MargeY
        End Get
        Set(ByVal value As Integer)
            m_MargeY = value
        End Set
    End Property

    Public Property EspaceEntreCalendrier() As Integer
        Get
            Return m_EspaceEntreCalendrier
        End Get
        Set(ByVal value As Integer)
            m_EspaceEntreCalendrier = value
        End Set
    End Property

    Public Property HauteurLigneNomJour() As Integer
        Get
            Return m_HauteurLigneNomJour
        End Get
        Set(ByVal value As Integer)
            m_HauteurLigneNomJour = value
        End Set
    End Property

    Public Property HauteurLigneNomMois() As Integer
        Get
            Return m_HauteurLigneNomMois
        End Get
        Set(ByVal value As Integer)
            m_HauteurLigneNomMois = value
        End Set
    End Property

    Public Property LargeurCaseJour() As Integer
        Get
            Return m_LargeurCaseJour
        End Get
        Set(ByVal value As Integer)
            m_LargeurCaseJour = value
        End Set
    End Property

    Public Property NbPeriodeInJour() As Integer
        Get
            Return m_NbPeriodeInJour
        End Get
        Set(ByVal value As Integer)
            m_NbPeriodeInJour = value
        End Set
    End Property

    Public Property LargeurPeriodeDecompositionJour() As Integer
        Get
            Return m_LargeurPeriodeDecompositionJour
        End Get
        Set(ByVal value As Integer)
            m_LargeurPeriodeDecompositionJour = value
        End Set
    End Property

    Public Property HauteurLigneJourSemaine() As Single
        Get
            Return m_HauteurLigneJourSemaine
        End Get
        Set(ByVal value As Single)
            m_HauteurLigneJourSemaine = value
        End Set
    End Property

    ''' <summary>
    ''' Row height of every item line, 25 by default. Initialise_ImgCalendrier does not reassign it,
    ''' so a value set here before printing changes both the row height and the image height.
    ''' </summary>
    Public Property HauteurLigneItem() As Integer
        Get
            Return m_HauteurLigneItem
        End Get
        Set(ByVal value As Integer)
            m_HauteurLigneItem = value
        End Set
    End Property

    Public Property LargeurCaseHeure() As Integer
        Get
            Return m_LargeurCaseHeure
        End Get
        Set(ByVal value As Integer)
            m_LargeurCaseHeure = value
        End Set
    End Property

    ''' <summary>
    ''' Full width of the assembled calendar image. Initialise_ImgParamDeChaqueChantier computes it
    ''' as the first calendar's width plus the second's plus 20, for example 880 + 610 + 20 = 1510
    ''' with two calendars.
    ''' </summary>
    Public Property LargeurImgCalendrier() As Integer
        Get
            Return m_LargeurImgCalendrier
        End Get
        Set(ByVal value As Integer)
            m_LargeurImgCalendrier = value
        End Set
    End Property

    ''' <summary>
    ''' Full height of the assembled image, computed by DetermineHauteurImgCalendrier from the
    ''' number of chantiers and items.
    ''' </summary>
    Public Property HauteurImgCalendrier() As Integer
        Get
            Return m_HauteurImgCalendrier
        End Get
        Set(ByVal value As Integer)
            m_HauteurImgCalendrier = value
        End Set
    End Property

    Public Property NHauteurLigneJourSemaine() As Single
        Get
            Return m_HauteurLigneHeureJour
        End Get
        Set(ByVal value As Single)
            m_HauteurLigneHeureJour = value
        End Set
    End Property

    ''' <summary>
    ''' Holiday dates from the service, replaced by ChargeJourFerie on each run and consulted by
    ''' IsJourFerie after its fixed dates.
    ''' </summary>
    Public Property ListJourFerie() As JourFerieList
        Get
            Return m_ListJourFerie
        End Get
        Set(ByVal value As JourFerieList)
            m_ListJourFerie = value
        End Set
    End Property

    ''' <summary>
    ''' Merged image of both calendars for all chantiers, which DecoupeImageForMultiplePage cuts
    ''' into page strips.
    ''' </summary>
    Public Property ImageCalendrierVierge() As Bitmap
        Get
            Return m_ImageCalendrierVierge
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierVierge = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the first-calendar grid and bars of every chantier, each block drawn at its own
    ''' MargeY. Initialise_ImgCalendrier recreates it on every run.
    ''' </summary>
    Public Property ImageCalendrierViergeCal1() As Bitmap
        Get
            Return m_ImageCalendrierViergeCal1
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierViergeCal1 = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the second-calendar grids and bars, at the same size as the first bitmap, so that both
    ''' can be drawn at the origin of the merged image.
    ''' </summary>
    Public Property ImageCalendrierViergeCal2() As Bitmap
        Get
            Return m_ImageCalendrierViergeCal2
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierViergeCal2 = value
        End Set
    End Property

#Region "Général"
    ''' <summary>
    ''' Fills one calendar's year, month, day count, first and last day and month name from
    ''' m_CalendarSelectionStart. IdCalendrier 1 uses the selection itself; any other id uses the
    ''' selection plus one month in the monthly modes, or plus one day in the daily modes. It also
    ''' writes the module month bounds of that calendar.
    ''' </summary>
    Protected Sub initialise_date(_objParamCal As ParametrageCalendrier)
        Dim CalendarSelectionStart As Date
        CalendarSelectionStart = m_CalendarSelectionStart

        If m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then

            ' Mode d'affichage par mois et par semaine
            ' 2 vues sont disponibles avec un mois de décalage
            If _objParamCal.IdCalendrier = 1 Then

                ' Month one follows the selection directly. NbJourDansMois is the number of day
                ' columns drawn, for example 29 for February of a leap year, and NomMoisCourant is
                ' the month name in the current culture.
                _objParamCal.AnneeCourante = CalendarSelectionStart.Year
                _objParamCal.MoisCourant = CalendarSelectionStart.Month
                _objParamCal.NbJourDansMois = Date.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                'récupère le dernier jour du mois 
                _objParamCal.DernierJourDuMois = getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                'récupère le 1er jour du mois 
                _objParamCal.PremierJourDuMois = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = CalendarSelectionStart.ToString("MMMM")

                ' These bounds are shared fields, so the last call for a calendar decides them.
                ' Every chantier derives them from the same selection, so all calls agree.
                m_DateDebutMois1 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                m_DateFinMois1 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day)
            Else

                ' Ajoute un mois a la date de selection pr obtenir les infos de du second mois
                Dim SelectionStartCalenderPlusUnMois As Date
                ' AddMonths clamps the day: a selection on the 31st followed by a 30-day month
                ' lands on the 30th. Only Month and Year are kept, so the second calendar always
                ' shows the next whole month.
                SelectionStartCalenderPlusUnMois = m_CalendarSelectionStart.AddMonths(1)
                _objParamCal.MoisCourant = SelectionStartCalenderPlusUnMois.Month
                _objParamCal.AnneeCourante = SelectionStartCalenderPlusUnMois.Year
                _objParamCal.NbJourDansMois = Date.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                'récupère le dernier jour du mois 
                _objParamCal.DernierJourDuMois = getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                'récupère le 1er jour du mois 
                _objParamCal.PremierJourDuMois = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = SelectionStartCalenderPlusUnMois.ToString("MMMM")
                m_DateDebutMois2 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                m_DateFinMois2 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day)

            End If
        ElseIf m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Journalier OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.JournalierAvecChantier Then

            ' Mode d'affichage par semaine
            ' 2 vues sont disponibles avec une semaine de décalage

            If _objParamCal.IdCalendrier = 1 Then

                ' In the daily modes JourCourant is also filled; the monthly branch leaves it as
                ' it was.
                _objParamCal.AnneeCourante = CalendarSelectionStart.Year
                _objParamCal.MoisCourant = CalendarSelectionStart.Month
                _objParamCal.JourCourant = CalendarSelectionStart.Day
                _objParamCal.NbJourDansMois = Date.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                'récupère le dernier jour du mois 
                _objParamCal.DernierJourDuMois = getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                'récupère le 1er jour du mois 
                _objParamCal.PremierJourDuMois = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = CalendarSelectionStart.ToString("MMMM")
                m_DateDebutMois1 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                m_DateFinMois1 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day)

            Else


                ' Ajoute un demi mois au jour de la selection pr obtenir les infos de du second mois
                Dim SelectionStartCalenderPlusUnJour As Date
                ' The second calendar starts one day after the selection. It shows the same month
                ' unless the selection is the last day of its month. For example, a selection on
                ' the 15th gives both calendars the same month, while one on the 31st of a 31-day
                ' month moves the second calendar to the next month, and from December to the next
                ' year.
                SelectionStartCalenderPlusUnJour = m_CalendarSelectionStart.AddDays(1)
                _objParamCal.MoisCourant = SelectionStartCalenderPlusUnJour.Month
                _objParamCal.AnneeCourante = SelectionStartCalenderPlusUnJour.Year
                _objParamCal.JourCourant = SelectionStartCalenderPlusUnJour.Day
                _objParamCal.NbJourDansMois = Date.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                'récupère le dernier jour du mois 
                _objParamCal.DernierJourDuMois = getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                'récupère le 1er jour du mois 
                _objParamCal.PremierJourDuMois = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = SelectionStartCalenderPlusUnJour.ToString("MMMM")
                m_DateDebutMois2 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                m_DateFinMois2 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does for one chantier, in a single call, what the other overload does per calendar:
    ''' ParamCal1 gets the selection's month and ParamCal2 the following period. Both ParamCal1 and
    ''' ParamCal2 must already exist, which dessinePlanning ensures before calling it.
    ''' </summary>
    Protected Sub initialise_date(_Chantier As Chantier)
        Dim CalendarSelectionStart As Date
        CalendarSelectionStart = m_CalendarSelectionStart

        If m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then

            ' Mode d'affichage par mois et par semaine
            ' 2 vues sont disponibles avec un mois de décalage
            _Chantier.ParamCal1.AnneeCourante = CalendarSelectionStart.Year
            _Chantier.ParamCal1.MoisCourant = CalendarSelectionStart.Month
            _Chantier.ParamCal1.NbJourDansMois = Date.DaysInMonth(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            'récupère le dernier jour du mois 
            _Chantier.ParamCal1.DernierJourDuMois = getDernierJourMois(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            'récupère le 1er jour du mois 
            _Chantier.ParamCal1.PremierJourDuMois = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            _Chantier.ParamCal1.NomMoisCourant = CalendarSelectionStart.ToString("MMMM")

            m_DateDebutMois1 = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            m_DateFinMois1 = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, _Chantier.ParamCal1.DernierJourDuMois.Day)

            ' Ajoute un mois a la date de selection pr obtenir les infos de du second mois
            Dim SelectionStartCalenderPlusUnMois As Date
            ' ParamCal2 is derived from m_CalendarSelectionStart again, not from ParamCal1, so the
            ' AddMonths clamping described for the other overload applies here too.
            SelectionStartCalenderPlusUnMois = m_CalendarSelectionStart.AddMonths(1)
            _Chantier.ParamCal2.MoisCourant = SelectionStartCalenderPlusUnMois.Month
            _Chantier.ParamCal2.AnneeCourante = SelectionStartCalenderPlusUnMois.Year
            _Chantier.ParamCal2.NbJourDansMois = Date.DaysInMonth(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            'récupère le dernier jour du mois 
            _Chantier.ParamCal2.DernierJourDuMois = getDernierJourMois(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            'récupère le 1er jour du mois 
            _Chantier.ParamCal2.PremierJourDuMois = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            _Chantier.ParamCal2.NomMoisCourant = SelectionStartCalenderPlusUnMois.ToString("MMMM")
            m_DateDebutMois2 = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            m_DateFinMois2 = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, _Chantier.ParamCal2.DernierJourDuMois.Day)


        ElseIf m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Journalier OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.JournalierAvecChantier Then

            ' Mode d'affichage par semaine
            ' 2 vues sont disponibles avec une semaine de décalage
            _Chantier.ParamCal1.AnneeCourante = CalendarSelectionStart.Year
            _Chantier.ParamCal1.MoisCourant = CalendarSelectionStart.Month
            _Chantier.ParamCal1.JourCourant = CalendarSelectionStart.Day
            _Chantier.ParamCal1.NbJourDansMois = Date.DaysInMonth(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            'récupère le dernier jour du mois 

            _Chantier.ParamCal1.DernierJourDuMois = getDernierJourMois(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            'récupère le 1er jour du mois 
            _Chantier.ParamCal1.PremierJourDuMois = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            _Chantier.ParamCal1.NomMoisCourant = CalendarSelectionStart.ToString("MMMM")
            m_DateDebutMois1 = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            m_DateFinMois1 = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, _Chantier.ParamCal1.DernierJourDuMois.Day)

            ' Ajoute un demi mois au jour de la selection pr obtenir les infos de du second mois
            Dim SelectionStartCalenderPlusUnJour As Date
            ' As in the other overload, the day after the selection decides the second month,
            ' which is the same month except on a month's last day.
            SelectionStartCalenderPlusUnJour = m_CalendarSelectionStart.AddDays(1)
            _Chantier.ParamCal2.MoisCourant = SelectionStartCalenderPlusUnJour.Month
            _Chantier.ParamCal2.AnneeCourante = SelectionStartCalenderPlusUnJour.Year
            _Chantier.ParamCal2.JourCourant = SelectionStartCalenderPlusUnJour.Day
            _Chantier.ParamCal2.NbJourDansMois = Date.DaysInMonth(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            'récupère le dernier jour du mois 
            _Chantier.ParamCal2.DernierJourDuMois = getDernierJourMois(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            'récupère le 1er jour du mois 
            _Chantier.ParamCal2.PremierJourDuMois = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            _Chantier.ParamCal2.NomMoisCourant = SelectionStartCalenderPlusUnJour.ToString("MMMM")
            m_DateDebutMois2 = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            m_DateFinMois2 = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, _Chantier.ParamCal2.DernierJourDuMois.Day)

        End If
    End Sub

    ''' <summary>
    ''' The returned date's Day gives the last day used for each month's end bound, while the
    ''' day-column count comes separately from Date.DaysInMonth.
    ''' </summary>
    Private Function getDernierJourMois(_annee As Integer, ByVal _mois As Int32) As Date
        Dim pdt As PersoDateTools = New PersoDateTools

        Return pdt.GetLastDayOfThisMonth(_annee, _mois)

    End Function
#End Region
#Region "Impression"
    ''' <summary>
    ''' Replaces any previous document. AddPage appends to the document it creates, so this call
    ''' must come first.
    ''' </summary>
    Protected Sub CreateDocument()
        m_DocumentPdf = New PdfSharp.Pdf.PdfDocument
    End Sub
    ''' <summary>
    ''' Appends an A4 landscape page, resizes the page bitmap to match and rebinds m_gfx. After this
    ''' call everything drawn through m_gfx goes to the new page.
    ''' </summary>
    Protected Sub AddPage()
        ' Create an empty page
        m_page = New PdfSharp.Pdf.PdfPage
        m_page.Size = PdfSharp.PageSize.A4
        m_page.Orientation = PdfSharp.PageOrientation.Landscape
        ' Page sizes in inches times 100 give pixel counts at 100 pixels per inch, so a bitmap of
        ' these sizes maps one pixel to a hundredth of an inch when stretched over the page.
        m_HauteurPage = 100 * m_page.Height.Inch
        m_LargeurPage = 100 * m_page.Width.Inch
        m_DocumentPdf.AddPage(m_page)
        ' A new, empty 32-bit ARGB bitmap per page, so a strip never shows pixels from the strip
        ' before it.
        m_ImagePageVierge = New Bitmap(CInt(m_LargeurPage), CInt(m_HauteurPage), PixelFormat.Format32bppArgb)
        ' Get an XGraphics object for drawing
        m_gfx = PdfSharp.Drawing.XGraphics.FromPdfPage(m_page)

    End Sub
    ''' <summary>
    ''' The file name returned by EnregistreDocumentPdf is passed straight to AfficheDocumentPdf, so
    ''' whatever the save call returns is what gets opened.
    ''' </summary>
    Private Sub EnregistreDocument()
        Dim strFilePdfName As String = String.Empty
        strFilePdfName = m_pdfTools.EnregistreDocumentPdf(m_DocumentPdf)
        m_pdfTools.AfficheDocumentPdf(strFilePdfName)
    End Sub
    ''' <summary>
    ''' Only delegates to dessinePlanning, which performs the whole load-and-draw sequence.
    ''' </summary>
    Protected Sub GenereAndPrintPlanning()
        ' Pour faire un apercu

        dessinePlanning()

    End Sub

#End Region

    ''' <summary>
    ''' Runs the whole planning pipeline under a progress form. It loads chantiers, dates, locations
    ''' and items, keeps only chantiers with displayed items, and lays out and draws their
    ''' calendars. It then marks the cells used by locations, draws the event bars, merges the
    ''' bitmaps and cuts them into PDF pages. Each step reads fields written by the steps before it.
    ''' </summary>
    Public Sub dessinePlanning()

        ' With a selection date not after this cutoff, no progress form is shown, nothing is
        ' loaded, and the document keeps only the page already added.
        If m_CalendarSelectionStart > #1/1/2000# Then
            ' The form is shown modeless with Show, so the work below runs straight after it on
            ' the same thread. Its bar goes from 0 to a Maximum of 10, and the values written
            ' later (1, 3, 4, 6, 7, 8, 10) mark the loading and drawing stages.
            Dim ctrlProgress As New CtrlProgressBarSimple
            ctrlProgress.ProgressBar1.Value = 0
            ctrlProgress.ProgressBar1.Maximum = 10
            ctrlProgress.TitreProgressBar = "Génération du planning, merci de patienter..."
            ctrlProgress.Label1.Text = ""
            ctrlProgress.Label1.Visible = False
            ctrlProgress.AfficheUniquementBoutonFermer = True
            Dim frm As New FrmContainer(ctrlProgress)
            frm.FormBorderStyle = FormBorderStyle.FixedDialog
            frm.Location = New Point(My.Computer.Screen.WorkingArea.Width / 2, My.Computer.Screen.WorkingArea.Height / 2)
            frm.Show()
            ' The Finally block disposes the progress form whether loading and drawing succeed or
            ' throw. An exception still propagates to ImprimePlanning.
            Try
            CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 1
            ' Chargement des données
            ' Chantier
            ChargeChantier(m_RestrictionAffichageIdChantier)
            ' Verifie que la liste de chantier a bien été chargé ?
            If m_ListChantier IsNot Nothing AndAlso m_ListChantier.Count > 0 Then

                ' A chantier without ParamCal1 gets both calendar settings, with ids 1 and 2,
                ' which pick the bitmap each one is drawn on. ParamCal2 is created only together
                ' with ParamCal1, so a chantier that arrives with ParamCal1 set must already carry
                ' ParamCal2.
                For Each chtr As Chantier In m_ListChantier
                    If chtr.ParamCal1 Is Nothing Then
                        chtr.ParamCal1 = New ParametrageCalendrier
                        chtr.ParamCal1.IdCalendrier = 1
                        chtr.ParamCal1.IdChantier = chtr.IdChantier
                        chtr.ParamCal2 = New ParametrageCalendrier
                        chtr.ParamCal2.IdCalendrier = 2
                        chtr.ParamCal2.IdChantier = chtr.IdChantier
                    End If
                Next

                ' The services are reassigned from ServiceFactory here, after the chantiers are
                ' loaded, and the remaining queries of the run use these assignments.
                InitialiseInterface()
                ' Jour Ferie
                ChargeJourFerie()
                CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3
                ' Dates must be set before the location queries, because
                ' ChargeAllLocationInPeriodeCal1 and ChargeAllLocationInPeriodeCal2 read the month
                ' bounds that initialise_date writes.
                For Each objChantier As Chantier In m_ListChantier
                    initialise_date(objChantier)
                Next
                ' Charge toutes les locations dans la périodes
                ChargeAllLocationInPeriodeCal1()
                ' The second period is queried only for two calendars. With one calendar, the
                ' second calendar's locations come from whatever list that field already held.
                If m_NbPlanningAAfficher = 2 Then
                    ChargeAllLocationInPeriodeCal2()
                End If

                ' charge tous les items puis tous les liens item chantier 
                m_ListAllItem = Nothing
                m_ListAllLienItemChantier = Nothing
                ' Vide la collection
                m_ListChantierAvecItem.Clear()
                ' Recupere les chantier ayant des items
                For Each chtr As Chantier In m_ListChantier
                    ' Each call adds its chantier to m_ListChantierAvecItem only if at least one
                    ' displayed item remains after filtering.
                    ChargeItemDuChantier(chtr)
                Next

                ' Charge les location du chantier
                For Each chtr As Chantier In m_ListChantierAvecItem
                    ' Locations are matched only for chantiers with items, because
                    ' RechercheItemLouer links a location to a row by searching the calendar's
                    ' ItemList.
                    ChargeLocationDuChantier(chtr)
                Next

                ' With no chantier left to show, nothing is drawn and the document keeps its blank page.
                If m_ListChantierAvecItem.Count > 0 Then
                ' From here on, Initialise_PenBrushFont must create the fonts and string formats,
                ' and Initialise_ImgCalendrier must fix the sizes and create the bitmaps, before
                ' any grid is drawn, because the grid code draws text with those formats and
                ' paints into those bitmaps.
                CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4
                'Initialisation Planning
                Initialise_PenBrushFont()

                '' Dessine calendrier
                Initialise_ImgCalendrier()
                ' Grids are drawn before the search because drawing each cell also records its
                ' coordinates in the calendar's CoordonneeList, the only list ChercheCaseUtilisee
                ' scans.
                DessineImgCalendrierVierge1()
                DessineImgCalendrierVierge2()
                CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6
                '' Cherche des CaseUtilise Calendrier 
                ChercheCaseUtiliseeCalendrier1()
                ' The search fills each calendar's lstCoordonneeTmp with the day cells that a
                ' location renting the row's item covers. The second calendar is searched whatever
                ' NbPlanningAAfficher says, but its bars are drawn only when the value is 2.
                ChercheCaseUtiliseeCalendrier2()

                CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7
                ' Dessine Barre Evènement Calendrier
                RegroupeCaseUtiliseeCalendrier1()
                ' Bars are painted over the grid already in the calendar bitmaps, so this step
                ' must follow the grid pass.
                RegroupeCaseUtiliseeCalendrier2()
                CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8
                ' Assemble les deux image calendrier 
                AssembleAllImageCalVierge()
                ' The merged image is built before cutting, because DecoupeImageForMultiplePage
                ' reads only m_ImageCalendrierVierge.
                CType(frm.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10
                DecoupeImageForMultiplePage()
                End If

                ' The form is hidden only on this path; the Finally block below disposes it on
                ' every path.
                frm.Hide()
            End If
            Finally
                frm.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Always restricts the query to active chantiers; a positive id narrows it further to one
    ''' chantier. The returned list replaces m_ListChantier and may be Nothing or empty, in which
    ''' case dessinePlanning draws nothing.
    ''' </summary>
    Protected Sub ChargeChantier(Optional _numChantier As Int32 = 0)
        Dim chantierFiltre As New ChantierFiltre
        chantierFiltre.UniquementActif = True
        If _numChantier > 0 Then
            chantierFiltre.IdChantier = _numChantier
        End If
        m_ListChantier = svcChantier.GetChantierList(chantierFiltre)

    End Sub

    ''' <summary>
    ''' Queries only when both first-month bounds have been set by initialise_date. Otherwise the
    ''' list keeps its previous value.
    ''' </summary>
    Protected Sub ChargeAllLocationInPeriodeCal1()

        If m_DateDebutMois1 <> Date.MinValue And m_DateFinMois1 <> Date.MinValue Then
            m_ListAllLocationPeriodeCal1 = svcLocation.GetLocationListByPlageDate(m_DateDebutMois1, m_DateFinMois1, True)
        End If

    End Sub
    ''' <summary>
    ''' Same guard for the second month's bounds, which initialise_date fills in every display mode
    ''' it handles.
    ''' </summary>
    Protected Sub ChargeAllLocationInPeriodeCal2()

        If m_DateDebutMois2 <> Date.MinValue And m_DateFinMois2 <> Date.MinValue Then
            m_ListAllLocationPeriodeCal2 = svcLocation.GetLocationListByPlageDate(m_DateDebutMois2, m_DateFinMois2, True)
        End If
    End Sub

    ''' <summary>
    ''' Decides which items a chantier shows and whether it appears at all. All three item lists
    ''' start empty, so a chantier that matches nothing still has countable lists. Items and links
    ''' are loaded once per run. Groups are narrowed by the group restriction, and the matching
    ''' items are sorted by OrdreAffichage. Only a chantier that keeps at least one item is added to
    ''' m_ListChantierAvecItem.
    ''' </summary>
    Protected Overridable Sub ChargeItemDuChantier(_Chantier As Chantier)
        _Chantier.ParamCal1.ItemList = New ItemList
        _Chantier.ParamCal2.ItemList = New ItemList
        _Chantier.LstItemRattacher = New ItemList

        ' The cache is refilled whenever it is Nothing or empty, so an empty result is queried
        ' again for every chantier. The keyword decides whether the filtered query or the full
        ' list is used.
        If m_ListAllItem Is Nothing OrElse m_ListAllItem.Count = 0 Then
            If m_RestrictionAffichageMotCle <> String.Empty Then
                Dim itemFilter As New ItemFiltre
                itemFilter.MotCle = m_RestrictionAffichageMotCle
                m_ListAllItem = svcItem.GetItemListByFiltre(itemFilter, m_AppContext.ModeClassementItem, "")
            Else
                m_ListAllItem = svcItem.GetItemList(m_AppContext.ModeClassementItem)
            End If

        End If
        ' Links are loaded by the same rule as items: once per run while the cache is Nothing or
        ' empty.
        If m_ListAllLienItemChantier Is Nothing OrElse m_ListAllLienItemChantier.Count = 0 Then

            m_ListAllLienItemChantier = svcChantier.GetLienChantierItemList()

        End If

        ' verifie que la liste des items et la liste des liens ont bien été chargé, 

        If m_ListAllItem IsNot Nothing AndAlso m_ListAllItem.Count > 0 AndAlso
            m_ListAllLienItemChantier IsNot Nothing AndAlso m_ListAllLienItemChantier.Count > 0 Then

            'Cherche si l'utilisateur a choisi un groupe d'item particulier a afficher dans la combobox par la MDI
            Dim LstIdItemGroupRetenu As List(Of Integer) = New List(Of Integer)
            ' The groups allowed for display come from the application context. With no group
            ' restriction the whole list is used as is, so if that list is Nothing or empty no
            ' chantier gets items.
            Dim LstIdItemGroupDB As List(Of Integer) = m_AppContext.DisplayedIdtemGroupList
            ' Only an exact id match keeps a group, so a restricted group missing from the
            ' displayed list leaves LstIdItemGroupRetenu empty and excludes every chantier.
            If m_RestrictionAffichageIdGroupItem > 0 Then
                If LstIdItemGroupDB IsNot Nothing AndAlso LstIdItemGroupDB.Count > 0 Then
                    For Each _idgroupitem As Integer In LstIdItemGroupDB
                        If _idgroupitem = m_RestrictionAffichageIdGroupItem Then
                            LstIdItemGroupRetenu.Add(_idgroupitem)
                        End If
                    Next

                End If
            Else
                LstIdItemGroupRetenu = LstIdItemGroupDB
            End If
            If LstIdItemGroupRetenu IsNot Nothing AndAlso LstIdItemGroupRetenu.Count > 0 Then
                Dim ListItemRattachésDuChantier As New ItemList
                ' Cherche si l'utilisateur a choisi un item particulier a afficher dans la combobox par la MDI
                If m_RestrictionAffichageIdItem > 0 Then
                    ' A positive item restriction is forwarded as the single item to keep; the
                    ' next branch passes 0 for no item restriction.
                    ListItemRattachésDuChantier = m_ListAllItem.getListItemByIdChantierAndGroupItemAAfficher(_Chantier.IdChantier, m_ListAllLienItemChantier, LstIdItemGroupRetenu, m_RestrictionAffichageIdItem)
                Else
                    ListItemRattachésDuChantier = m_ListAllItem.getListItemByIdChantierAndGroupItemAAfficher(_Chantier.IdChantier, m_ListAllLienItemChantier, LstIdItemGroupRetenu, 0)
                End If

                ' Rows are drawn in list order from top to bottom, so OrdreAffichage fixes the
                ' vertical position of each item in every calendar of the chantier.
                ListItemRattachésDuChantier.Sort(Function(x, y) x.OrdreAffichage.CompareTo(y.OrdreAffichage))
                _Chantier.ParamCal1.ItemList = ListItemRattachésDuChantier
                _Chantier.ParamCal2.ItemList = ListItemRattachésDuChantier
                _Chantier.LstItemRattacher = ListItemRattachésDuChantier
                ' The chantier is added once, and its position in m_ListChantierAvecItem becomes
                ' its vertical position on the image.
                If Not _Chantier.LstItemRattacher Is Nothing AndAlso _Chantier.LstItemRattacher.Count > 0 Then
                    m_ListChantierAvecItem.Add(_Chantier)
                End If
            End If

        End If
        ' Si le chantier a des items attachés Alors
        ' Ajout du chantier a la liste des chantiers Avec items,sinon on ne fait rien
    End Sub
    ''' <summary>
    ''' Gives each calendar of the chantier the locations of its own month that carry this
    ''' chantier's id. The lists are always recreated, so a chantier without locations ends with
    ''' empty lists instead of Nothing. RechercheItemLouer then links those locations to the
    ''' chantier's item rows.
    ''' </summary>
    Protected Sub ChargeLocationDuChantier(_chantier As Chantier)
        ' 1ere Barre de programmation
        ' Avant etre filtré par chantier, La liste ListAllLocationPeriodeCal1 n'est normalement chargée que pour les evènement qui interfère avec la période (premier jour du mois afficher jsuqu'au dernier)
        _chantier.ParamCal1.LocationList = New LocationList
        ' With an empty or missing period list, RechercheItemLouer is skipped and the calendar
        ' keeps an empty location list, so it draws no bars.
        If m_ListAllLocationPeriodeCal1 IsNot Nothing AndAlso m_ListAllLocationPeriodeCal1.Count > 0 Then


            'On filtre par rapport aux idchantier
            For Each Loc As Location In m_ListAllLocationPeriodeCal1
                ' Only the chantier id decides ownership here; which rows a location covers is
                ' decided later through LstItemLouer.
                If Loc.IdChantier = _chantier.IdChantier Then
                    _chantier.ParamCal1.LocationList.Add(Loc)
                End If
            Next

            ' Cherche les item louer sur la première programmation
            RechercheItemLouer(_chantier.ParamCal1)
        End If

        ' 2nd Barre de programmation
        ' Avant etre filtré par chantier, La liste ListAllLocationPeriodeCal2 n'est normalement chargée que pour les evènement qui interfère avec la période (premier jour du mois afficher jsuqu'au dernier)
        _chantier.ParamCal2.LocationList = New LocationList
        ' The same filtering applied to the second month's list, which may come from a previous
        ' query when only one calendar is shown.
        If m_ListAllLocationPeriodeCal2 IsNot Nothing AndAlso m_ListAllLocationPeriodeCal2.Count > 0 Then
            ' on filtre par rapport au chantier
            For Each loc As Location In m_ListAllLocationPeriodeCal2
                If loc.IdChantier = _chantier.IdChantier Then
                    _chantier.ParamCal2.LocationList.Add(loc)
                End If
            Next
            ' Cherche les items louer sur la 2le programmation
            RechercheItemLouer(_chantier.ParamCal2)
        End If

    End Sub

    ''' <summary>
    ''' For each location of the calendar, collects in LstItemLouer the displayed items rented by
    ''' its event. The links of all events are fetched in one service call, and then each location
    ''' scans them for its own IdEvenement. Items linked to the event but absent from the calendar's
    ''' ItemList are ignored. For example, event links to items 4, 4 and 9 with an ItemList holding
    ''' 4 and 7 give LstItemLouer = [4].
    ''' </summary>
    Protected Sub RechercheItemLouer(_objParamCal As ParametrageCalendrier)

        Dim IdItemDejaLookee As List(Of Integer)

        If _objParamCal.LocationList IsNot Nothing Then

            IdItemDejaLookee = New List(Of Integer)

            ' Event ids are collected for every location, duplicates included, so the service
            ' receives one id per location.
            Dim lstIdEvenemnt As New List(Of Integer)

            '' création de la list des Idevent des locations présentes dans le tableau
            For Each _Location In _objParamCal.LocationList
                lstIdEvenemnt.Add(_Location.IdEvenement)
            Next

            'récupération de la liste de liaison item/accessoire/evenement 
            Dim LstLienItemAccessoireEvtList As LienItemAccessoireChantierEventEtapeList = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByListIdEvent(lstIdEvenemnt)

            'récupère les items louer 
            For Each _Location As Location In _objParamCal.LocationList

                ''récupère les id items par evenement 
                IdItemDejaLookee.Clear()
                ' Every link is scanned for every location, so the work grows as locations times
                ' links.
                For Each LienItemAccessoireEvent As LienItemAccessoireChantierEtapeEvent In LstLienItemAccessoireEvtList
                    If LienItemAccessoireEvent.IdEvenement = _Location.IdEvenement Then

                        ' LstItemLouer is created only when the location has at least one link. A
                        ' location without links keeps whatever it had, and Nothing makes
                        ' ChercheCaseUtilisee skip it.
                        If _Location.LstItemLouer Is Nothing Then
                            _Location.LstItemLouer = New ItemList
                        End If

                        ' verifie que l'item n'a pas déja traiter pour ne l'ajouté qu'un fois au lieu de doublon
                        If IdItemDejaLookee.Contains(LienItemAccessoireEvent.IdItem) = False Then
                            ' recherche les items correspondante dans le tableau 
                            For Each itm In _objParamCal.ItemList
                                ' An item id is recorded as seen only when a matching row is
                                ' found, and IdItemDejaLookee is cleared per location, so each
                                ' item is added at most once to each location.
                                If itm.IdItem = LienItemAccessoireEvent.IdItem Then
                                    _Location.LstItemLouer.Add(itm)
                                    IdItemDejaLookee.Add(itm.IdItem)
                                End If
                            Next
                        End If

                    End If
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Replaces the holiday list for this run; IsJourFerie reads it after checking its fixed dates.
    ''' </summary>
    Protected Sub ChargeJourFerie()
        m_ListJourFerie = New JourFerieList
        m_ListJourFerie = svcJourFerie.GetJourFerieList()
    End Sub
    ''' <summary>
    ''' Used by the grid code when at least one of Saturday and Sunday is a working day: then only
    ''' Sundays and holidays are shaded, even if Sunday is flagged as a working day.
    ''' </summary>
    Protected Function IsDimancheOuJourFerie(value As DateTime) As Boolean

        ' Mise en forme des dimanches
        If value.DayOfWeek = DayOfWeek.Sunday Then
            Return True
        Else
            ' Mise en forme des jours fériés
            Return IsJourFerie(value)


        End If

    End Function
    ''' <summary>
    ''' Used when neither Saturday nor Sunday is a working day: then Saturdays, Sundays and holidays
    ''' are all shaded.
    ''' </summary>
    Protected Function IsSamediDimancheOuJourFerie(value As DateTime) As Boolean

        ' Mise en forme des weekend
        If value.DayOfWeek = DayOfWeek.Sunday Or value.DayOfWeek = DayOfWeek.Saturday Then
            Return True
        Else
            ' Mise en forme des jours fériés
            Return IsJourFerie(value)


        End If

    End Function
    ''' <summary>
    ''' The fixed holidays are checked by day and month alone, so they match in every year without
    ''' any service data. Any other date is a holiday only if it equals a DateJourFerie from
    ''' m_ListJourFerie, and when that list is Nothing the result is False.
    ''' </summary>
    Protected Function IsJourFerie(value As DateTime) As Boolean

        'Je liste les fêtes dites fixes(constantes annuelles) :
        '- 1er janvier : Jour de l'an
        '- 1er mai : Fête du Travail
        '- 8 mai : Victoire 1945
        '- 14 juillet : Fête nationale
        '- 15 aout : Assomption
        '- 1er novembre : Toussaint
        '- 11 novembre : Armistice
        '- 25 décembre : Noël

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

        Else
            If m_ListJourFerie IsNot Nothing Then
                For Each _jourFerie As JourFerie In m_ListJourFerie

                    ' value.Date drops the time of the tested value, so a day cell matches a
                    ' stored holiday on the same day.
                    If value.Date = _jourFerie.DateJourFerie Then
                        Return True
                    End If

                Next
            End If
            ' Reached when no fixed date and no listed holiday matches.
            Return False
        End If


    End Function

#Region "Variables/Constantes"

#Region "Variables: Précalculus/Déclaration"
    ' Prefence Utilisateur
    ' Speudo Constante
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_MargeX As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_MargeY As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_EspaceEntreCalendrier As Integer
    ' Constante Mise en forme en pixel
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_HauteurLigneNomJour As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_HauteurLigneNomMois As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_LargeurCaseJour As Integer

    ' Variable Calculer en fonction du nombre de jour dans le mois courant
    ' Nombre d'espace de travail (Intervale où une barre evenement ne pourras etre affiché)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_NbPeriodeInJour As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_LargeurPeriodeDecompositionJour As Integer

    ' Utiliser pour le label en montant du calendrier qui affiche les jours
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_HauteurLigneJourSemaine As Single
    ''' <summary>
    ''' Defaults to 25 and is the one layout size here that Initialise_ImgCalendrier does not
    ''' reassign. It sets every item row and, through DetermineHauteurImgCalendrier, the image
    ''' height.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_HauteurLigneItem As Integer = 25
    ' Utiliser pour le label en montant du calendrier qui affiche les jours
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_LargeurCaseHeure As Integer

    ''' <summary>
    ''' Set once per chantier inside Initialise_ImgParamDeChaqueChantier, so it keeps the last
    ''' chantier's value. Every chantier shows the same months, so the value is the same for all of
    ''' them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_LargeurImgCalendrier As Integer
    ''' <summary>
    ''' Sum computed by DetermineHauteurImgCalendrier; it fixes the height of all three calendar
    ''' bitmaps.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_HauteurImgCalendrier As Integer

    ' Utiliser pour le label au milieu du calendrier qui affiche les lettres pour chaque jour
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Protected m_HauteurLigneHeureJour As Single
#End Region

    ''' <summary>
    ''' Filled by ChargeJourFerie; may be Nothing if the service returns Nothing, which IsJourFerie
    ''' tolerates.
    ''' </summary>
    Protected m_ListJourFerie As JourFerieList
    Protected m_ImageCalendrierVierge As Bitmap
    Protected m_ImageCalendrierViergeCal1 As Bitmap
    Protected m_ImageCalendrierViergeCal2 As Bitmap


#End Region

#Region "Dessin du tableau"
    ''' <summary>
    ''' Creates the string formats, pens, brushes and fonts for one run. Text drawing in the grid
    ''' and bars reads the fonts and string formats created here, so this must run before any
    ''' Dessine method.
    ''' </summary>
    Private Sub Initialise_PenBrushFont()

        m_FormatTextCenter = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextLeft = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextRight = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextTop = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextMiddle = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextBottom = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextMiddleAndCenter = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextVerticalAndMiddle = New StringFormat(StringFormatFlags.NoClip)

        m_FormatTextCenter.Alignment = StringAlignment.Center
        m_FormatTextLeft.Alignment = StringAlignment.Near
        m_FormatTextRight.Alignment = StringAlignment.Far
        m_FormatTextTop.LineAlignment = StringAlignment.Near
        m_FormatTextMiddle.LineAlignment = StringAlignment.Center
        m_FormatTextBottom.LineAlignment = StringAlignment.Far
        m_FormatTextMiddleAndCenter.Alignment = StringAlignment.Center
        m_FormatTextMiddleAndCenter.LineAlignment = StringAlignment.Center
        m_FormatTextVerticalAndMiddle.Alignment = StringAlignment.Center
        m_FormatTextVerticalAndMiddle.LineAlignment = StringAlignment.Center
        ' Assigning FormatFlags replaces the NoClip flag passed to the constructor, leaving only
        ' DirectionVertical on this format.
        m_FormatTextVerticalAndMiddle.FormatFlags = StringFormatFlags.DirectionVertical

        m_PenForJourNormal = New Pen(Color.DarkRed, 1)
        m_PenForJourWeekEnd = New Pen(Color.DarkSlateBlue, 1)
        m_PenForNomMois = New Pen(Color.Red, 1)
        m_PenForNomItem = New Pen(Color.Red, 1)
        m_PenForJourCaseDeTravail = New Pen(Color.RoyalBlue, 1)
        m_PenForBarreEvent = New Pen(Color.Green, 1)
        m_PenForLocationSelected = New Pen(Color.Tomato, 1)
        m_PenForCaseSelected = New Pen(Color.Red, 1)

        m_BrushForJourNormalInBarreTitre = New SolidBrush(Color.DarkGreen)
        m_BrushForRemplissageJourNormalInBarreTitre = New SolidBrush(Color.Beige)

        m_BrushForRemplissageJourWeekendInBarreTitre = New SolidBrush(Color.Khaki)
        m_BrushForJourWeekendInBarreTitre = New SolidBrush(Color.DarkOliveGreen)
        m_BrushForNomMois = New SolidBrush(Color.White)
        m_BrushForRemplissageNomMois = New SolidBrush(Color.LightSalmon)
        m_BrushForNomItem = New SolidBrush(Color.DarkSlateGray)
        m_BrushForRemplissageNomItem = New SolidBrush(Color.LightSkyBlue)
        m_BrushForJourCaseTravail = New SolidBrush(Color.LightPink)
        m_BrushForRemplissageBarreEvent = New SolidBrush(Color.Bisque)
        m_BrushForTexteBarreEvent = New SolidBrush(Color.Black)
        m_BrushForRemplissageLocationSelected = New SolidBrush(Color.Blue)
        m_BrushForTexteLocationSelected = New SolidBrush(Color.DarkTurquoise)
        m_BrushForCaseSelected = New SolidBrush(Color.Yellow)
        m_BrushForRemplissageJourNormalInCaseTravail = New SolidBrush(Color.FloralWhite)
        m_BrushForRemplissageJourWeekendInCaseTravail = New SolidBrush(Color.Khaki)

        ' Alpha 40 out of 255 makes this a light, mostly see-through blue.
        m_BrushForRemplissageCaseSelected = New SolidBrush(Color.FromArgb(40, 0, 0, 255))
        m_BrushForRemplissageCodeChantier = New SolidBrush(Color.Silver)

        ' Font sizes are in points: 8 for weekday letters, 10 for month names and chantier codes,
        ' 7 for item names (bold if rented, struck out otherwise), 6 for day numbers and 8 for bar
        ' labels.
        m_FontForLettreJourNormal = New Font("Courrier New", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreJourWeekEnd = New Font("Courrier New", 8, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomMois = New Font("Verdana", 10, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomItem = New Font("Verdana", 7, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomItemHorsLoc = New Font("Verdana", 7, FontStyle.Strikeout, GraphicsUnit.Point)
        m_FontForJourCaseTravail = New Font("Courrier New", 6, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForBarreEvent = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLocationSelected = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)

    End Sub

    ''' <summary>
    ''' Fixes the layout constants, computes the image height and then each chantier's calendar
    ''' positions, and creates the three bitmaps at the resulting size.
    ''' DetermineHauteurImgCalendrier must run before Initialise_ImgParamDeChaqueChantier, because
    ''' the latter stacks blocks using the HauteurTotalChantier values that the former writes.
    ''' </summary>
    Private Sub Initialise_ImgCalendrier()

        ' A 10-pixel margin on the left and top of each block; a month row of 25 pixels; a day
        ' column of 20; a weekday row of 18; 10 pixels between the two calendars; and 30 between
        ' chantier blocks.
        m_MargeX = 10
        m_MargeY = 10

        m_HauteurLigneNomMois = 25

        ' Case unitée du calendrier représentant un jour
        m_LargeurCaseJour = 20
        m_HauteurLigneJourSemaine = 18

        ' Case unitée du calendrier représentant une heure
        m_EspaceEntreCalendrier = 10
        m_EspaceEntreChantier = 30
        ' Initialision des dimension de l'image du calendrier
        DetermineHauteurImgCalendrier()

        ' On set les coordonnée de la premiere programmation de chaque chantier
        Initialise_ImgParamDeChaqueChantier()

        ' Dimensionne l'image
        m_ImageCalendrierVierge = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)
        ' With no chantier in m_ListChantierAvecItem, the computed height is 0, and the Bitmap
        ' constructor throws ArgumentException for a zero size, so dessinePlanning skips the drawing then.
        m_ImageCalendrierViergeCal1 = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)
        ' All three bitmaps share one size, which lets AssembleAllImageCalVierge draw both
        ' calendar bitmaps at the origin of the merged one.
        m_ImageCalendrierViergeCal2 = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)


    End Sub


    ''' <summary>
    ''' Places every chantier block and both of its calendars on the image. Calendar 1 starts at the
    ''' left margin with a 250-pixel item column; calendar 2 starts 10 pixels after calendar 1 ends
    ''' and has no item column. Blocks stack downwards, each starting below the previous one's total
    ''' height plus the chantier gap, and the overall image width is taken from these calendars.
    ''' </summary>
    Private Sub Initialise_ImgParamDeChaqueChantier()
        ' Calcul de la Largeur et de la hauteur de l'image ayant le calendrier pour la liste de chantier existante
        Dim MargeXChantierArrondi As Integer = 0
        ' Running top offset of the next block: 0 for the first, then increased after each
        ' chantier.
        Dim CompteurPosVertical As Integer = 0
        Dim ItTmp As Integer
        ' initialise_date must already have filled NbJourDansMois for both calendars, since the
        ' widths below multiply by it.
        For Each Chtr In m_ListChantierAvecItem

            ' on set toutes les données de la première programmation de chaque chantier ayant un item rattaché
            With Chtr

                ' calcul des largeur et hauteur des ligne et colonne
                .ParamCal1.MargeX = m_MargeX
                ' Example: with a first chantier of 3 items, the second block's MargeY is 10 + 118
                ' + 30 = 158, where 118 is the first block's total height (3 × 25 + 25 + 18).
                .ParamCal1.MargeY = m_MargeY + CompteurPosVertical
                ' Item name column width: at 7-point Verdana this holds the labels DessineNomItem
                ' truncates to 44 characters plus "...".
                .ParamCal1.LargeurCaseItem = 250
                .ParamCal1.HauteurLigneNomMois = m_HauteurLigneNomMois
                .ParamCal1.HauteurLignejourSemaine = m_HauteurLigneJourSemaine
                .ParamCal1.LargeurCaseJour = m_LargeurCaseJour
                .ParamCal1.HauteurLigne = m_HauteurLigneItem

                ' calcul de X/Y Fin
                .ParamCal1.XFinCalendrier = .ParamCal1.MargeX + .ParamCal1.LargeurCaseItem + (.ParamCal1.LargeurCaseJour * (.ParamCal1.NbJourDansMois))
                ' Example for a 31-day month: XFinCalendrier = 10 + 250 + 31 × 20 = 880; with 3
                ' items and MargeY 10, YFinCalendrier = 10 + 25 + 18 + 75 = 128.
                .ParamCal1.YFinCalendrier = .ParamCal1.MargeY + .ParamCal1.HauteurLigneNomMois + .ParamCal1.HauteurLignejourSemaine + (.ParamCal1.ItemList.Count * .ParamCal1.HauteurLigne)

                ' calcul de largeur de la hauteur du calendrier
                .ParamCal1.LargeurImgCalendrier = CInt(.ParamCal1.XFinCalendrier) + MargeXChantierArrondi
                .ParamCal1.HauteurImgCalendrier = CInt(.ParamCal1.YFinCalendrier) + MargeXChantierArrondi

                ' The month header spans exactly the day columns: 880 − 250 − 10 = 620, which is
                ' 31 columns of 20 pixels.
                .ParamCal1.LargeurLigneNomMois = .ParamCal1.LargeurImgCalendrier - .ParamCal1.LargeurCaseItem - .ParamCal1.MargeX - MargeXChantierArrondi

                'FIN params de la position du calendrier sur l'image
                m_CurrentParamCal1 = .ParamCal1
                '' Parametrage du deuxieme calendrier

                ' calcul des largeur et hauteur des ligne et colonne
                .ParamCal2.MargeY = m_MargeY + CompteurPosVertical
                .ParamCal2.LargeurCaseItem = 0
                ' The second calendar begins 10 pixels after the first one's right edge, for
                ' example at 890 after an 880-pixel first calendar.
                .ParamCal2.MargeX = .ParamCal1.XFinCalendrier + m_EspaceEntreCalendrier
                .ParamCal2.HauteurLigneNomMois = m_HauteurLigneNomMois
                .ParamCal2.HauteurLignejourSemaine = m_HauteurLigneJourSemaine
                .ParamCal2.LargeurCaseJour = m_LargeurCaseJour
                .ParamCal2.HauteurLigne = m_HauteurLigneItem

                ' calcul de X/Y Fin
                .ParamCal2.XFinCalendrier = .ParamCal2.MargeX + .ParamCal2.LargeurCaseItem + (.ParamCal2.LargeurCaseJour * (.ParamCal2.NbJourDansMois))

                ' Both calendars share the same bottom edge because they show the same item rows.
                .ParamCal2.YFinCalendrier = .ParamCal1.YFinCalendrier

                ' calcul de largeur de la hauteur du calendrier
                .ParamCal2.LargeurImgCalendrier = CInt(.ParamCal2.XFinCalendrier - .ParamCal2.MargeX + m_EspaceEntreCalendrier) + MargeXChantierArrondi
                ' Example with a 30-day second month: XFinCalendrier = 890 + 600 = 1490, and the
                ' width above is 1490 − 890 + 10 = 610.
                .ParamCal2.HauteurImgCalendrier = CInt(.ParamCal2.YFinCalendrier) + MargeXChantierArrondi

                ' Header width for calendar 2: 610 − 10 = 600, the same as its 30 day columns.
                .ParamCal2.LargeurLigneNomMois = CInt(.ParamCal2.LargeurImgCalendrier - (2 * MargeXChantierArrondi)) - .ParamCal1.MargeX


                ' With one calendar, the second's width falls to zero so the image width covers
                ' only calendar 1; its positions are still computed.
                If m_NbPlanningAAfficher <> 2 Then
                    .ParamCal2.LargeurImgCalendrier = 0
                    .ParamCal2.HauteurImgCalendrier = 0

                End If

                'FIN params de la position du calendrier sur l'image
                m_CurrentParamCal2 = .ParamCal2

                ' Uses HauteurTotalChantier written by DetermineHauteurImgCalendrier; without that
                ' earlier call every block would start at the same height.
                CompteurPosVertical += .ParamCal1.HauteurTotalChantier + m_EspaceEntreChantier

                ' The image width becomes calendar 1 plus calendar 2 plus 20: 880 + 610 + 20 =
                ' 1510 with two calendars, or 900 with one.
                ItTmp = (.ParamCal1.LargeurImgCalendrier + .ParamCal2.LargeurImgCalendrier) + 20
                m_LargeurImgCalendrier = ItTmp
            End With

        Next

    End Sub

    ''' <summary>
    ''' Sums the image height over all chantiers with items: twice the top margin, one month row,
    ''' one weekday row, one 25-pixel row per item and one chantier gap per chantier. It also stores
    ''' each chantier's block height in both calendar settings.
    ''' </summary>
    Protected Sub DetermineHauteurImgCalendrier()

        ' With no chantier the height is 0; dessinePlanning avoids that case before calling this.
        Dim NbChantierAvecItem As Integer = m_ListChantierAvecItem.Count

        ' Example for two chantiers with 3 and 5 items: margins 10 × 2 × 2 = 40, month rows 50,
        ' weekday rows 36, items 8 × 25 = 200, gaps 60, giving 386. The second block actually ends
        ' at row 326, so the sum leaves space at the bottom.
        Dim HauteurNomMois As Integer = m_HauteurLigneNomMois * NbChantierAvecItem
        Dim HauteurJourSemaine As Integer = (m_HauteurLigneJourSemaine * NbChantierAvecItem)

        ' On calcule la hauteur provenant du margin
        Dim HauteurImgUsedParMargin As Integer = m_MargeY * NbChantierAvecItem * 2
        ' On calcule la hauteur provenant du nombre de ligne devenement
        Dim HauteurItem As Integer = 0
        For Each Chtr In m_ListChantierAvecItem
            If Not Chtr.LstItemRattacher Is Nothing Then
                Dim _HauteurImgUsedParLigneItem As Integer = m_HauteurLigneItem * CInt(Chtr.LstItemRattacher.Count)
                HauteurItem += _HauteurImgUsedParLigneItem

                ' Block height without margins or gap: 25 × 3 + 25 + 18 = 118 for 3 items.
                ' Initialise_ImgParamDeChaqueChantier uses it to move to the next block.
                Chtr.ParamCal1.HauteurTotalChantier = m_HauteurLigneItem * CInt(Chtr.LstItemRattacher.Count) + m_HauteurLigneNomMois + m_HauteurLigneJourSemaine
                Chtr.ParamCal2.HauteurTotalChantier = m_HauteurLigneItem * CInt(Chtr.LstItemRattacher.Count) + m_HauteurLigneNomMois + m_HauteurLigneJourSemaine

            End If
        Next



        ' La hauteur total de l'image est = NbCalendrier x (Hauteur NoMois + hauteurJour + HauteurItem) + Hauteur Margin
        m_HauteurImgCalendrier = HauteurImgUsedParMargin + HauteurNomMois + HauteurJourSemaine + HauteurItem + (NbChantierAvecItem * m_EspaceEntreChantier)
    End Sub

    ''' <summary>
    ''' All chantiers share the first calendar bitmap; each grid is drawn at its own MargeY, so the
    ''' blocks do not overlap.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge1()
        For Each Chtr In m_ListChantierAvecItem
            DessineImgCalendrierVierge(Chtr.ParamCal1)
        Next
    End Sub
    ''' <summary>
    ''' The second grid is drawn only for two calendars, so with one calendar nothing is painted on
    ''' the second bitmap.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge2()
        If m_NbPlanningAAfficher = 2 Then
            For Each Chtr In m_ListChantierAvecItem

                DessineImgCalendrierVierge(Chtr.ParamCal2)

            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws one chantier's calendar grid: month header, chantier code cell, weekday row, and then
    ''' per item its name cell and one day cell per day. Every cell drawn is also recorded in
    ''' CoordonneeList with its edges, item id and date. ChercheCaseUtilisee later relies on these
    ''' records, so the grid pass must come before the search.
    ''' </summary>
    Private Sub DessineImgCalendrierVierge(_objParamCal As ParametrageCalendrier)

        Dim g As Graphics
        ' IdCalendrier 1 draws on the first bitmap and any other id on the second. This Graphics
        ' is not shared with other methods.
        If _objParamCal.IdCalendrier = 1 Then
            g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
        Else
            g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
        End If

        g.SmoothingMode = SmoothingMode.HighQuality
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        g.CompositingQuality = CompositingQuality.HighQuality

        ' The header sits to the right of the item column: at x = 10 + 250 = 260 on calendar 1,
        ' and at its own MargeX on calendar 2, which has no item column.
        Dim Xdebut As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim Largeur As Single = _objParamCal.LargeurLigneNomMois
        Dim Hauteur As Single = _objParamCal.HauteurLigneNomMois


        Dim Y As Single = _objParamCal.MargeY


        Dim HauteurLignejourSemaine As Single = _objParamCal.HauteurLignejourSemaine


        ' Ligne ou doit etre affiché le jour de la semaine "L M M J V"
        Dim XdebutLJS As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        ' The weekday row sits directly below the 25-pixel month header.
        Dim YdebutLJS As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim LargeurCase As Single = _objParamCal.LargeurCaseJour


        ' Rectangle de gauche contenant le code du chantier
        Dim XdebutLNI As Single = _objParamCal.MargeX
        ' The chantier code cell fills the item column on the weekday row, so it lines up with the
        ' day letters.
        Dim YdebutLNI As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim LargeurLNI As Single = _objParamCal.LargeurCaseItem
        Dim HauteurLNI As Single = _objParamCal.HauteurLignejourSemaine

        '' Ligne contentant le nom des items 

        Dim XdebutLI As Single = _objParamCal.MargeX
        ' The top of the first item row lies below both header rows, for example 10 + 25 + 18 = 53
        ' with MargeY 10.
        Dim YdebutLI As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine
        Dim LargeurLI As Single = _objParamCal.LargeurCaseItem
        Dim HauteurLI As Single = _objParamCal.HauteurLigne

        ' Zone de travail (ou l'utilisateur peut faire des action) ou sont affiché les jours de travail 
        Dim XdebutTD As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim LargeurTD As Single = _objParamCal.LargeurCaseJour
        Dim YdebutTD As Single = YdebutLI
        Dim HauteurTD As Single = _objParamCal.HauteurLigne

        ' Ligne contentant le nom des items 
        Dim CompteurItem As Int16 = 0 ' Sert a avancer le pointeur en Y a chaque boucle

        Dim Xdebut2 As Single
        Dim YDebut2 As Single
        Dim Xdebutloc As Single
        Dim YDebutLoc As Single
        Dim XFinLoc As Single
        Dim YFinLoc As Single
        Dim NumJour As Short = 0
        Dim dtCaseLoc As DateTime
        Dim dtCase As DateTime

        Dim objPersoDateTools As New PersoDateTools

        ' En fonction du mois et de la semaine 

        initialise_date(_objParamCal)

        ' RenseigneListeCoordoneeCalendrier adds to CoordonneeList without creating it, so the
        ' calendar settings must provide the list. Clearing it keeps the cells of an earlier run
        ' from staying in it.
        If Not _objParamCal.CoordonneeList Is Nothing Then
            _objParamCal.CoordonneeList.Clear()
        End If

        dtCaseLoc = "01" & "/" & _objParamCal.MoisCourant & "/" & _objParamCal.AnneeCourante


        ' Dessine seulement les parties fixes

        '' Dessine une case NomMois 
        DessineNomMois(g, _objParamCal, Xdebut, Y, Largeur, Hauteur)

        ' With these arguments the header's record gets the header's start point as its start and
        ' the weekday row's origin as its end.
        Xdebutloc = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        YDebutLoc = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        ' The fixed early date given to non-day cells lies before the cutoff that
        ' ChercheCaseUtilisee tests, so header, code and name cells are never matched with a
        ' location.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, NumJour, Xdebut, Y, Xdebutloc, YDebutLoc, New DateTime(1900, 1, 1))

        ' Dessine les rectangle avant sur la ligne 
        DessineRectangleAvantJourSemaine(g, _objParamCal, XdebutLNI, YdebutLNI, LargeurLNI, HauteurLNI)

        ' The code cell is recorded for both calendars, although DessineRectangleAvantJourSemaine
        ' draws it only on calendar 1.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, NumJour, XdebutLNI, YdebutLNI, LargeurLNI, HauteurLNI, New DateTime(1900, 1, 1), False, False, True)

        ' Dessine la ligne contenant les premieres lettre des jours de la semaine
        DessineLigneLettreJourSemaine(g, _objParamCal, XdebutLJS, YdebutLJS, LargeurCase, HauteurLignejourSemaine)

        '' Parcour la list d'items afficher sur la programmation
        For Each it In _objParamCal.ItemList

            ' CompteurItem starts at 1 for the first row, so expressions using it give a row's
            ' bottom edge rather than its top.
            CompteurItem += 1
            NumJour = 0

            ' YdebutLoc is the same variable as YDebutLoc declared above, since VB names ignore
            ' case. Here it is the row's bottom edge, for example 53 + 25 = 78 for the first row.
            YdebutLoc = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine + (CompteurItem * _objParamCal.HauteurLigne)
            XFinLoc = _objParamCal.MargeX + _objParamCal.LargeurCaseItem

            ' The name cell is recorded from the row's left margin and top to the item column's
            ' right edge and the row's bottom.
            RenseigneListeCoordoneeCalendrier(_objParamCal, it.IdItem, NumJour, XdebutLI, YdebutLI, XFinLoc, YdebutLoc, New DateTime(1900, 1, 1), False, True, False)

            DessineNomItem(it, g, _objParamCal, XdebutLI, YdebutLI, LargeurLI, HauteurLI)
            NumJour = 0

            ' En fonction du nbr de jour
            For Lj As Short = 1 To _objParamCal.NbJourDansMois

                ' NumJour runs with Lj from 1 to NbJourDansMois, the same range
                ' DessineCaseDeTravail relies on to build a valid date.
                NumJour = Lj

                dtCase = Lj & "/" & _objParamCal.MoisCourant & "/" & _objParamCal.AnneeCourante

                'coordonée X/Y du point debut et Fin de travail
                Xdebut2 = _objParamCal.MargeX + _objParamCal.LargeurCaseItem + (NumJour * _objParamCal.LargeurCaseJour)
                YDebut2 = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine + (_objParamCal.HauteurLigne * CompteurItem)

                ' Only day cells carry a real date and the selectable flag, so they are the only
                ' records ChercheCaseUtilisee can match; XFin and YFin are the cell's right and
                ' bottom edges used by the bars.
                RenseigneListeCoordoneeCalendrier(_objParamCal, it.IdItem, NumJour, XdebutTD, YdebutTD, Xdebut2, YDebut2, dtCase, True)
                'Dessine la case où  l'utilisateur peut travailler 
                DessineCaseDeTravail(Lj, g, _objParamCal, XdebutTD, YdebutTD, LargeurTD, HauteurTD)


                ' Moves to the next day column; XdebutTD is reset to the start of the day area
                ' after the row.
                XdebutTD += _objParamCal.LargeurCaseJour

            Next

            ' Moves down one row for both the name cell and the day cells, and resets the x
            ' position to the first day column.
            YdebutTD += _objParamCal.HauteurLigne
            YdebutLI = YdebutTD
            XdebutTD = _objParamCal.MargeX + _objParamCal.LargeurCaseItem

        Next

    End Sub

    ''' <summary>
    ''' Draws one day cell with its day number. The fill depends on the working-day flags:
    ''' Saturdays, Sundays and holidays are shaded when neither weekend day is worked; otherwise
    ''' only Sundays and holidays are. The pen and brushes are local and disposed before returning.
    ''' </summary>
    Private Sub DessineCaseDeTravail(ByVal NumJour As Short, _
                                     ByVal _g As Graphics, _
                                     ByVal _objParamCal As ParametrageCalendrier, _
                                     ByVal _xDebutCase As Single, _
                                     ByVal _yDebutCase As Single, _
                                     ByVal _largeurCase As Single, _
                                     ByVal _hauteurCase As Single)

        Dim dtCase As DateTime
        ' NumJour comes from a 1-to-NbJourDansMois loop, so this date is always valid for the
        ' calendar's month.
        dtCase = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, NumJour)

        Dim r As New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
        Dim BrushjourNormal As New SolidBrush(Color.Beige)
        Dim BrushjourWeekEnd As New SolidBrush(Color.Khaki)
        Dim BrushCodeFont As New SolidBrush(Color.DarkKhaki)
        Dim Pen As New Pen(Color.RoyalBlue, 1)

        _g.DrawRectangle(Pen, r)
        ' The saturday-and-sunday rule applies only when both days are flagged as non-working. If
        ' either one is a working day, the else branch shades only Sundays and holidays.
        If m_AppContext.SamediEstJourOuvrer = False And m_AppContext.DimancheEstJourOuvrer = False Then
            If IsSamediDimancheOuJourFerie(dtCase) Then

                _g.FillRectangle(BrushjourWeekEnd, r)

            Else
                _g.FillRectangle(BrushjourNormal, r)
            End If
        Else

            If IsDimancheOuJourFerie(dtCase) Then
                _g.FillRectangle(BrushjourWeekEnd, r)

            Else
                _g.FillRectangle(BrushjourNormal, r)
            End If

        End If


        ' The day number is centred in the cell with the 6-point font from
        ' Initialise_PenBrushFont.
        _g.DrawString(NumJour.ToString, m_FontForJourCaseTravail, BrushCodeFont, r, m_FormatTextMiddleAndCenter)
        BrushjourNormal.Dispose()
        BrushjourWeekEnd.Dispose()
        BrushCodeFont.Dispose()
        Pen.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the weekday row: one cell per day of the month with the two-letter day name from
    ''' PersoDateTools. Weekend and holiday cells get the bold font and Khaki fill, following the
    ''' same rule as the day cells. Pens and brushes are local to this call.
    ''' </summary>
    Private Sub DessineLigneLettreJourSemaine(ByVal _g As Graphics, _
                                              ByVal _objParamCal As ParametrageCalendrier, _
                                              ByVal _xDebutCase As Single, _
                                              ByVal _yDebutCase As Single, _
                                              ByVal _largeurCase As Single, _
                                              ByVal _hauteurCase As Single)
        Dim NumJour As Short = 0
        Dim dtCase As DateTime
        Dim objPersoDateTools As New PersoDateTools

        Dim Pen As New Pen(Color.DarkSlateBlue, 1)
        Dim PenNormal As New Pen(Color.DarkRed, 1)
        Dim BrushjourWeekEnd As New SolidBrush(Color.Khaki)
        Dim BrushjourNormal As New SolidBrush(Color.Beige)
        Dim BrushCodeFontWeekEnd As New SolidBrush(Color.DarkOliveGreen)
        Dim BrushCodeFontNormal As New SolidBrush(Color.DarkGreen)

        ' One cell per day of the month, matching the day columns of the item rows below.
        For Lj As Integer = 1 To _objParamCal.NbJourDansMois

            Dim r As New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)

            NumJour = NumJour + 1
            dtCase = NumJour & "/" & _objParamCal.MoisCourant & "/" & _objParamCal.AnneeCourante

            If m_AppContext.SamediEstJourOuvrer = False And m_AppContext.DimancheEstJourOuvrer = False Then
                If IsSamediDimancheOuJourFerie(dtCase) Then
                    _g.DrawRectangle(Pen, r)
                    _g.FillRectangle(BrushjourWeekEnd, r)
                    _g.DrawString(objPersoDateTools.GetNomJourSemaine2Lettre(dtCase.DayOfWeek), m_FontForLettreJourWeekEnd, BrushCodeFontWeekEnd, r, m_FormatTextMiddleAndCenter)

                Else
                    _g.DrawRectangle(PenNormal, r)
                    _g.FillRectangle(BrushjourNormal, r)
                    _g.DrawString(objPersoDateTools.GetNomJourSemaine2Lettre(dtCase.DayOfWeek), m_FontForLettreJourNormal, BrushCodeFontNormal, r, m_FormatTextMiddleAndCenter)
                End If
            Else

                If IsDimancheOuJourFerie(dtCase) Then
                    _g.DrawRectangle(Pen, r)
                    _g.FillRectangle(BrushjourWeekEnd, r)
                    _g.DrawString(objPersoDateTools.GetNomJourSemaine2Lettre(dtCase.DayOfWeek), m_FontForLettreJourWeekEnd, BrushCodeFontWeekEnd, r, m_FormatTextMiddleAndCenter)

                Else
                    _g.DrawRectangle(PenNormal, r)
                    _g.FillRectangle(BrushjourNormal, r)
                    _g.DrawString(objPersoDateTools.GetNomJourSemaine2Lettre(dtCase.DayOfWeek), m_FontForLettreJourNormal, BrushCodeFontNormal, r, m_FormatTextMiddleAndCenter)
                End If

            End If

            ' _xDebutCase is passed ByVal, so advancing it here does not move the caller's
            ' position.
            _xDebutCase += _objParamCal.LargeurCaseJour
        Next
    End Sub
    ''' <summary>
    ''' Draws the chantier code cell on calendar 1 only; calendar 2 sits to its right under the same
    ''' code.
    ''' </summary>
    Private Sub DessineRectangleAvantJourSemaine(ByVal _g As Graphics, _
                                             ByVal _objParamCal As ParametrageCalendrier, _
                                             ByVal _xDebutCase As Single, _
                                             ByVal _yDebutCase As Single, _
                                             ByVal _largeurCase As Single, _
                                             ByVal _hauteurCase As Single)

        ' Active l'anti crenelage pour que le text soit plus net
        _g.SmoothingMode = SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = CompositingQuality.HighQuality

        Dim r As Rectangle
        Dim Pen As New Pen(Color.Red, 1)
        Dim Brush As New SolidBrush(Color.Silver)
        Dim BrushTexte As New SolidBrush(Color.DarkSlateGray)

        ' Only calendar 1 has an item column; for calendar 2 LargeurCaseItem is 0, so a cell here
        ' would have no width anyway.
        If _objParamCal.IdCalendrier = 1 Then

            r = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            _g.DrawRectangle(Pen, r)
            _g.FillRectangle(Brush, r)

            ' GetById always finds the chantier, because every drawn calendar belongs to a
            ' chantier taken from m_ListChantier.
            _g.DrawString(m_ListChantier.GetById(_objParamCal.IdChantier).CodeAffaire, m_FontForNomMois, BrushTexte, r, m_FormatTextMiddleAndCenter)

        Else
            ' Il n'y a pas besoin de dessiner une case vu que c'est le deuxieme calendrier qui à le meme nom que le premier
        End If


    End Sub

    ''' <summary>
    ''' Draws the month header with a sunken 3D border and the month name followed by the year, both
    ''' taken from the calendar settings filled by initialise_date.
    ''' </summary>
    Private Sub DessineNomMois(ByVal _g As Graphics, _
                                             ByVal _objParamCal As ParametrageCalendrier, _
                                             ByVal _xDebutCase As Single, _
                                             ByVal _yDebutCase As Single, _
                                             ByVal _largeurCase As Single, _
                                             ByVal _hauteurCase As Single)


        ' Active l'anti crenelage pour que le text soit plus net
        _g.SmoothingMode = SmoothingMode.HighQuality
        _g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = CompositingQuality.HighQuality

        Dim r As Rectangle
        Dim Pen As New Pen(Color.Red, 1)
        Dim Brush As New SolidBrush(Color.LightSalmon)
        Dim BrushTexte As New SolidBrush(Color.White)

        r = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)


        _g.DrawRectangle(Pen, r)
        _g.FillRectangle(Brush, r)
        ControlPaint.DrawBorder3D(_g, r, Border3DStyle.SunkenInner)
        ' The text is NomMoisCourant, in the current culture, then a space and the four-digit
        ' year.
        _g.DrawString(_objParamCal.NomMoisCourant & " " & _objParamCal.AnneeCourante, m_FontForNomMois, BrushTexte, r, m_FormatTextMiddleAndCenter)

    End Sub
    ''' <summary>
    ''' Draws an item's name cell on calendar 1 only. Long labels are shortened, and the font shows
    ''' the item's rental state: bold when EtatLocation is True, struck out otherwise.
    ''' </summary>
    Private Sub DessineNomItem(ByVal _it As Item, ByVal _g As Graphics, _
                                       ByVal _objParamCal As ParametrageCalendrier, _
                                       ByVal _xDebutCase As Single, _
                                       ByVal _yDebutCase As Single, _
                                       ByVal _largeurCase As Single, _
                                       ByVal _hauteurCase As Single)


        ' Dessin du label contenant le nom de la ressource
        If _objParamCal.IdCalendrier = 1 Then
            Dim r As New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            Dim BrushTextItem As New SolidBrush(Color.DarkSlateGray)
            Dim PenRemplissage As New Pen(Color.Red, 1)
            Dim BrushRemplissageItem As New SolidBrush(Color.LightSkyBlue)
            _g.DrawRectangle(PenRemplissage, r)
            _g.FillRectangle(BrushRemplissageItem, r)

            ' Labels longer than 45 characters keep their first 44 plus "...": a 50-character
            ' label is drawn as 47 characters, while one of exactly 45 is drawn in full.
            If _it.Libelle.Length > 45 Then
                If _it.EtatLocation = True Then
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItem, BrushTextItem, r, m_FormatTextMiddle)
                Else
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItemHorsLoc, BrushTextItem, r, m_FormatTextMiddle)
                End If
            Else
                If _it.EtatLocation = True Then
                    _g.DrawString(_it.Libelle, m_FontForNomItem, BrushTextItem, r, m_FormatTextMiddle)
                Else
                    _g.DrawString(_it.Libelle, m_FontForNomItemHorsLoc, BrushTextItem, r, m_FormatTextMiddle)
                End If
            End If

        Else
            ' Il n'y a pas besoin de dessiner une case vu que c'est le deuxieme calendrier qui à le meme nom que le premier
        End If

    End Sub

    ''' <summary>
    ''' Appends one cell record to the calendar's CoordonneeList with its ids, edges, date and kind
    ''' flags. NumLigneDoublon starts at 0 and ConfigureCaseCoordonneeTemp increments it for each
    ''' location found on the cell.
    ''' </summary>
    Private Sub RenseigneListeCoordoneeCalendrier(ByVal _objParamCal As ParametrageCalendrier, _
                                  ByVal _IdItem As Integer, _
                                  ByVal _idCase As Integer, _
                                  ByVal _xDebutCase As Single, _
                                  ByVal _yDebutCase As Single, _
                                  ByVal _xFinCase As Single, _
                                  ByVal _yFinCase As Single, _
                                  ByVal _dateCase As DateTime, _
                                  Optional ByVal _caseSelectionnable As Boolean = False, _
                                  Optional ByVal _caseEstNomItem As Boolean = False, _
                                  Optional ByVal _caseEstCodeChantier As Boolean = False)

        ' Ajoute les coordonée de la case a la liste
        Dim _coordCalendrier As New CoordonneeCalendrier
        _coordCalendrier.IdCalendrier = _objParamCal.IdCalendrier
        _coordCalendrier.IdItem = _IdItem
        _coordCalendrier.IdChantier = _objParamCal.IdChantier
        _coordCalendrier.IdCase = _idCase
        _coordCalendrier.XDebutCase = _xDebutCase
        _coordCalendrier.XFinCase = _xFinCase
        _coordCalendrier.YDebutCase = _yDebutCase
        _coordCalendrier.YFinCase = _yFinCase
        _coordCalendrier.DateCase = _dateCase
        _coordCalendrier.CaseSelectionnable = _caseSelectionnable
        _coordCalendrier.CaseEstNomItem = _caseEstNomItem
        _coordCalendrier.CaseEstCodeChantier = _caseEstCodeChantier
        ' par defaut, Egal a 0, incrémenté pour chaque location trouvée sur la case
        _coordCalendrier.NumLigneDoublon = 0

        ' Records keep the order in which cells are drawn (header, code, then each item's name
        ' cell followed by its days), and RegroupeCaseUtiliseeAndDessineBarreEvent depends on that
        ' order.
        _objParamCal.CoordonneeList.Add(_coordCalendrier)

    End Sub

    ''' <summary>
    ''' Each chantier gets a new empty lstCoordonneeTmp before the search, so only this run's
    ''' matches are collected.
    ''' </summary>
    Private Sub ChercheCaseUtiliseeCalendrier1()
        For Each Chtr In m_ListChantierAvecItem

            ' Met a jour la liste temporaire
            Chtr.ParamCal1.lstCoordonneeTmp = New CoordonneeCalendrierList
            ChercheCaseUtilisee(Chtr.ParamCal1)
        Next

    End Sub
    ''' <summary>
    ''' Same for the second calendar, which is searched even when only one calendar is shown.
    ''' </summary>
    Private Sub ChercheCaseUtiliseeCalendrier2()
        For Each Chtr In m_ListChantierAvecItem

            ' Met a jour la liste temporaire
            Chtr.ParamCal2.lstCoordonneeTmp = New CoordonneeCalendrierList
            ChercheCaseUtilisee(Chtr.ParamCal2)
        Next

    End Sub
    ''' <summary>
    ''' Finds every day cell covered by a location that rents the cell's row item. For each dated
    ''' cell it tests every location of the calendar, compares dates only, and hands each match to
    ''' ConfigureCaseCoordonneeTemp. Cells come in CoordonneeList order, so matches arrive row by
    ''' row and day by day.
    ''' </summary>
    Private Sub ChercheCaseUtilisee(_objParamCal As ParametrageCalendrier)

        ' On cherche si une case est utilisé par une location et stocke dans une liste temporaire les infos
        ' sur la barre d'évènement a dessiné et ses coordonnée

        ' Loop qui teste chaque case utlisé
        If Not _objParamCal.CoordonneeList Is Nothing Then

            ' Records without a date after this cutoff (header, code and name cells) are skipped.
            For Each cor As CoordonneeCalendrier In _objParamCal.CoordonneeList
                ' Exclue du filtre, les cases ou aucune date n'a été assigner, cela évite de prendre en resultat des cases qui apparaissent en bas a droite hors tableau
                If cor.DateCase.Date > New DateTime(2000, 1, 1) Then

                    ' Verifie qu'il y a une liste de Location pour cette instantiation de calendrier
                    If Not _objParamCal.LocationList Is Nothing AndAlso _objParamCal.LocationList.Count > 0 Then

                        ' Chercher si une case a un evenement et cherche lequel
                        For Each Loc As Location In _objParamCal.LocationList
                            ' A cell matches when its day lies between the location's first and
                            ' last day inclusive; times are ignored.
                            If cor.DateCase.Date >= Loc.DateDebut.Date AndAlso cor.DateCase.Date <= Loc.DateFin.Date Then

                                ' on Verifie que la Location est reliée au chantier
                                If Not Loc.LstItemLouer Is Nothing AndAlso Loc.LstItemLouer.Count > 0 Then
                                    ' LstItemLouer ne sert uniquement pas au cas ou plusieurs items sont louer et sont objet d'un evenement qui sera reliée au chantier 
                                    ' Une foi que l'on a trouver un ID item qui correspond a l'ID item current on arrete la recherche et on dessine la location
                                    ' Verifie si l'item de la location ne sont pas rattacher au chantier

                                    For Each objItem As Item In Loc.LstItemLouer
                                        ' A cell belongs to a location only if the location rents
                                        ' that row's item, so a location shows only on the rows of
                                        ' its rented items.
                                        If (objItem.IdItem = cor.IdItem) Then
                                            ConfigureCaseCoordonneeTemp(_objParamCal, cor, Loc, objItem)
                                            ' Stops after the first matching item of this
                                            ' location; other locations are still tested against
                                            ' the same cell.
                                            Exit For
                                        End If
                                    Next
                                End If

                            End If
                        Next

                    End If
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Sets a matched cell's place in its bar and adds it to lstCoordonneeTmp. A cell is a start
    ''' when it is the location's first day or the month's first day. It is also an end when the
    ''' location lasts one day, starts on the month's last day or ends on its first day. The
    ''' location's last day or the month's last day is an end only; anything else is a middle. A
    ''' location spanning two months therefore ends on the last day of the first calendar and
    ''' restarts on the first day of the second.
    ''' </summary>
    Private Sub ConfigureCaseCoordonneeTemp(_objParamCal As ParametrageCalendrier, ByVal cor As CoordonneeCalendrier, ByVal Loc As Location, ByVal it As Item)
        ' chercher si c'est une loc qui commence le jour ou finit
        'Même un 2éme calendrier
        'Si  c'est le cas, afficher le nom de la location sur la barre

        ' Case 1 La case commence par l'evènement et se termine l'interieur de l'evènement
        If cor.DateCase.Date = Loc.DateDebut.Date Or cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date Then

            ' On Verifie que la Location ne se termine pas le même jour que l'evènenement
            If Loc.DateDebut.Date = Loc.DateFin.Date Or Loc.DateDebut.Date = _objParamCal.DernierJourDuMois.Date Or Loc.DateFin.Date = _objParamCal.PremierJourDuMois.Date Then
                ' Example: a location that began last month and ends on the 1st becomes a start on
                ' the 1st because that is the month's first day, and also an end because it
                ' finishes there, so the bar fills that single cell.
                cor.PremierJourLoc = True
                cor.DernierJourLoc = True
            Else
                ' Example: a location running from the 28th of last month to the 3rd of this one
                ' starts on the 1st here and ends on the 3rd through the branch below.
                cor.PremierJourLoc = True
                cor.DernierJourLoc = False
            End If

            cor.IdEvenementCase = Loc.IdEvenement
            cor.CouleurFondBarreEvent = Loc.CouleurFond
            ' Every branch counts the location on the cell, so a cell covered by two locations of
            ' the same item ends with NumLigneDoublon 2.
            cor.NumLigneDoublon += 1
            cor.LibelleBarreEvent = Loc.Libelle

            ' Case 2 La case commence l'interieur de l'evènement et se termine  par l'evènement
        ElseIf cor.DateCase.Date = Loc.DateFin.Date Or cor.DateCase.Date = _objParamCal.DernierJourDuMois.Date Then

            ' An end cell closes the bar opened by the most recent start cell in
            ' RegroupeCaseUtiliseeAndDessineBarreEvent.
            cor.PremierJourLoc = False
            cor.DernierJourLoc = True

            cor.IdEvenementCase = Loc.IdEvenement
            cor.CouleurFondBarreEvent = Loc.CouleurFond

            cor.LibelleBarreEvent = Loc.Libelle

            ' on cherche si une case est déja utilisé car plusieurs locs ne peuvent etre sur le meme item
            cor.NumLigneDoublon += 1

            ' Case 3 Toutes les autres cases
        Else

            ' Middle cells are kept in the list but skipped when bars are drawn, since a bar is
            ' drawn from its start cell to its end cell.
            cor.PremierJourLoc = False
            cor.DernierJourLoc = False

            cor.IdEvenementCase = Loc.IdEvenement
            cor.CouleurFondBarreEvent = Loc.CouleurFond

            cor.LibelleBarreEvent = Loc.Libelle

            ' on cherche si une case est déja utilisé car plusieurs locs ne peuvent etre sur le meme item
            cor.NumLigneDoublon += 1

        End If
        ' A cell matched by several locations is added once per match.
        _objParamCal.lstCoordonneeTmp.Add(cor)

    End Sub

    ''' <summary>
    ''' Draws the bars of every chantier's first calendar onto the first bitmap.
    ''' </summary>
    Private Sub RegroupeCaseUtiliseeCalendrier1()
        For Each Chtr In m_ListChantierAvecItem

            RegroupeCaseUtiliseeAndDessineBarreEvent(Chtr.ParamCal1)
        Next
    End Sub

    ''' <summary>
    ''' The second calendar's bars are drawn only when two calendars are shown.
    ''' </summary>
    Private Sub RegroupeCaseUtiliseeCalendrier2()

        If m_NbPlanningAAfficher = 2 Then
            For Each Chtr In m_ListChantierAvecItem

                RegroupeCaseUtiliseeAndDessineBarreEvent(Chtr.ParamCal2)
            Next
        End If


    End Sub

    ''' <summary>
    ''' Draws one bar per location run. A start cell remembers its top-left corner, an end cell
    ''' draws from that corner to its own bottom-right corner, and a start-and-end cell draws within
    ''' itself; middle cells are skipped. Bars are inset by 5 pixels inside the cells.
    ''' </summary>
    Private Sub RegroupeCaseUtiliseeAndDessineBarreEvent(_objParamCal As ParametrageCalendrier)

        ' On cherche s'il y a des case utilisé, si oui, on va creuser pour savoir si des locations occupe plusieurs case, si c'est le cas
        ' on regroupe les case pour n'en afficher qu'une fois la location lisible

        Dim XdebutLoc As Single = 0
        Dim XFinLoc As Single = 0

        Dim YDebutLoc As Single = 0
        Dim YFinLoc As Single = 0
        ' Entries arrive row by row and day by day, so within a row a location's start cell comes
        ' before its end cell.
        If Not _objParamCal.lstCoordonneeTmp Is Nothing AndAlso _objParamCal.lstCoordonneeTmp.Count > 0 Then

            ' Boucle qui va etre lu 24 fois si 24 case utilisé par l'evènement
            For Each cor As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                ' Premier jour de loc : on mémorise le début de la barre
                If cor.PremierJourLoc = True And cor.DernierJourLoc = False Then

                    ' The start corner is held in locals until the next end cell arrives, so each
                    ' end pairs with the latest start seen.
                    XdebutLoc = cor.XDebutCase + 5
                    YDebutLoc = cor.YDebutCase + 5


                ElseIf cor.PremierJourLoc = True And cor.DernierJourLoc = True Then
                    ' Example: a one-day location on day 3 of row 1 of calendar 1, a cell from
                    ' (300, 53) to (320, 78), gives a bar at (305, 58) of 10 by 15 pixels.
                    XdebutLoc = cor.XDebutCase + 5
                    YDebutLoc = cor.YDebutCase + 5

                    XFinLoc = cor.XFinCase - 5
                    YFinLoc = cor.YFinCase - 5

                    ' L'évènement commence et finit sur la même case : on dessine directement la barre
                    DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, XdebutLoc, YDebutLoc, XFinLoc - XdebutLoc, YFinLoc - YDebutLoc)

                ElseIf cor.PremierJourLoc = False And cor.DernierJourLoc = True Then
                    ' Example: a location from day 3 to day 5 on row 1 starts at (305, 58) and
                    ' ends at (355, 73), giving a bar 50 pixels wide and 15 high.
                    XFinLoc = cor.XFinCase - 5

                    YFinLoc = cor.YFinCase - 5

                    ' The last two arguments are differences, which DessineBarreEvent hands to the
                    ' Rectangle constructor as width and height.
                    DessineBarreEvent(_objParamCal, cor.CouleurFondBarreEvent, cor.LibelleBarreEvent, XdebutLoc, YDebutLoc, XFinLoc - XdebutLoc, YFinLoc - YDebutLoc)

                Else
                    ' Ici, on ne traite pas les cases au milieu de la location
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Paints one event bar on the calendar's bitmap: a green border, a fill in the location's
    ''' colour, and the location label in 8-point Verdana from the bar's top-left corner. All
    ''' drawing objects, the Graphics included, are disposed before returning.
    ''' </summary>
    Private Sub DessineBarreEvent(ByVal _objParamCal As ParametrageCalendrier, _
                                  ByVal _couleurBarre As String, _
                                  ByVal _LibelleBarre As String, _
                                  ByVal _XDebutLoc As Integer, _
                                  ByVal _YDebutLoc As Integer, _
                                  ByVal _XFinLoc As Integer, _
                                  ByVal _YFinLoc As Integer)

        ' The colour arrives as text and CInt turns it into an ARGB integer, so it must hold a
        ' number: for example "-16776961" gives opaque blue. Non-numeric text throws
        ' InvalidCastException.
        Dim BrushBarre As New SolidBrush(Color.FromArgb(CInt(_couleurBarre)))
        ' _XFinLoc and _YFinLoc reach the Rectangle constructor as its width and height, matching
        ' the differences the caller passes.
        Dim r As New Rectangle(_XDebutLoc, _YDebutLoc, _XFinLoc, _YFinLoc)
        Dim g As Graphics
        If _objParamCal.IdCalendrier = 1 Then
            g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
        Else
            g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
        End If

        Dim PenBarre As New Pen(Color.Green, 1)
        Dim BrushTexte As New SolidBrush(Color.Black)
        g.DrawRectangle(PenBarre, r)
        g.FillRectangle(BrushBarre, r)
        ' With a layout rectangle, DrawString wraps the label inside the bar.
        g.DrawString(_LibelleBarre, m_FontForBarreEvent, BrushTexte, r)
        BrushBarre.Dispose()
        PenBarre.Dispose()
        BrushTexte.Dispose()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Runs DessineCaseEvtMultiple for each chantier's first calendar.
    ''' </summary>
    Private Sub DessineCaseEvtMultipleCalendrier1()

        For Each Chtr In m_ListChantierAvecItem

            DessineCaseEvtMultiple(Chtr.ParamCal1)
        Next

    End Sub
    ''' <summary>
    ''' Runs it for the second calendars only when two calendars are shown.
    ''' </summary>
    Private Sub DessineCaseEvtMultipleCalendrier2()
        If m_NbPlanningAAfficher = 2 Then
            For Each Chtr In m_ListChantierAvecItem

                DessineCaseEvtMultiple(Chtr.ParamCal2)
            Next
        End If

    End Sub


    ''' <summary>
    ''' Marks with a red "||" each cell that more than one location occupies, drawing on the
    ''' calendar's bitmap.
    ''' </summary>
    Private Sub DessineCaseEvtMultiple(_objParamCal As ParametrageCalendrier)

        ' Attention! Cette methode traite aussi crée à tord par PolyLigneCoordoneeCalendrier des cases invalides mais ne sont en fait aucune location n'y est attacher
        ' Tous ces claculs prennent en compte le fait que la liste est equipé de ces cases invalides... Du coup avec la polylignecoordonneecalendrier, il y a tjrs un probleme de 
        ' Dessiner une barre d'evtnm multiple qui affiche un autre item...
        If Not _objParamCal.lstCoordonneeTmp Is Nothing AndAlso _objParamCal.lstCoordonneeTmp.Count > 0 Then

            Dim g As Graphics

            If _objParamCal.IdCalendrier = 1 Then
                g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
            Else
                g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
            End If

            ' Active l'anti crenelage pour que le text soit plus net
            g.SmoothingMode = SmoothingMode.HighQuality
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            g.CompositingQuality = CompositingQuality.HighQuality

            Dim BrushRougeClair As New SolidBrush(Color.Pink)
            ' Boucle qui va etre lu 24 fois si 24 case utilisé par l'evènement
            For Each cor As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                ' On dessine un symbole seulement si plusieurs locations occupent la case
                If cor.NumLigneDoublon > 1 Then

                    ' With 20-pixel day columns the marker sits 8 pixels into the cell, 2 below
                    ' its top, and is 12 pixels wide and one row high.
                    Dim rSymboleLoc As New Rectangle(CInt(cor.XDebutCase + (_objParamCal.LargeurCaseJour / 2) - 2), CInt(cor.YDebutCase + 2), _
                                                     CInt((_objParamCal.LargeurCaseJour / 2) + 2), CInt(_objParamCal.HauteurLigne))
                    g.DrawString("||", m_FontForNomItem, Brushes.Red, rSymboleLoc)
                End If

            Next
        End If


    End Sub
    ''' <summary>
    ''' Builds the merged image by drawing both calendar bitmaps at the origin. Their content lies
    ''' in different x ranges, the second calendar starting at its own MargeX, so the two drawings
    ''' combine side by side.
    ''' </summary>
    Private Sub AssembleAllImageCalVierge()

        Dim g As Graphics = Graphics.FromImage(m_ImageCalendrierVierge)
        g.DrawImage(m_ImageCalendrierViergeCal1, 0, 0)
        ' The second bitmap is drawn last, so it lies on top wherever the two overlap.
        g.DrawImage(m_ImageCalendrierViergeCal2, 0, 0)

    End Sub

    ''' <summary>
    ''' Cuts the calendar image into strips, one per PDF page, at 100 px per inch. The page bitmap
    ''' is about 1169 × 827 px. Each strip is 1149 px wide and 747 px high, taken from row y1 of the
    ''' image. It is drawn at (20, 20) on a fresh page bitmap, and that bitmap is drawn over the
    ''' whole page. An image wider than a strip (two calendars, about 1510 px) is also cut across:
    ''' each band of rows gives a page per 1149 columns, from column 0 rightwards.
    ''' </summary>
    Private Sub DecoupeImageForMultiplePage()
        ' Source and destination rectangles are rebuilt for every strip.
        Dim srcR As Rectangle
        Dim destR As Rectangle
        ' 827 − 100 = 727 pixels, the vertical step between bands.
        Dim HeightA4 As Decimal = m_ImagePageVierge.Height - 100
        Dim HeightPrint As Integer = m_ImageCalendrierVierge.Height
        Dim NbPage As Double = (HeightPrint - 20) / HeightA4
        Dim y1 As Integer = 0
        ' NbPage divides the image height, less the 20 rows each strip repeats from the one
        ' before, by the 727 px step. An image 2000 px high gives 2.7, rounded up to 3 strips:
        ' 0, 1 and 2.
        Dim DernierePage As Integer = Math.Ceiling(NbPage) - 1
        ' One calendar (about 900 px) fits in one strip's 1149 columns; two (about 1510 px) need two.
        Dim DerniereColonne As Integer = CInt(Math.Ceiling(m_ImageCalendrierVierge.Width / (m_ImagePageVierge.Width - 20))) - 1
        For NumPage As Integer = 0 To DernierePage
            ' The first band starts at row 0. Each later band moves down 727 rows while a strip is
            ' 747 high, so band 1 covers rows 0 to 746 and band 2 rows 727 to 1473.
            If NumPage > 0 Then
                y1 += m_ImagePageVierge.Height - 100
            End If
            For NumColonne As Integer = 0 To DerniereColonne
                ' Columns step by 1149: column 0 covers x 0 to 1148 and column 1 starts at x 1149.
                ' For a 1510-pixel image, the second column holds the last 361 columns.
                srcR = New Rectangle(NumColonne * (m_ImagePageVierge.Width - 20), y1, m_ImagePageVierge.Width - 20, m_ImagePageVierge.Height - 80)
                ' The destination has the source's size, so the strip is copied 1:1 and placed 20
                ' pixels in. Its right edge reaches 1169 and its bottom 767, leaving 60 pixels
                ' free at the bottom.
                destR = New Rectangle(20, 20, m_ImagePageVierge.Width - 20, m_ImagePageVierge.Height - 80)
                ' The Graphics on the page bitmap is disposed after each strip. AddPage then
                ' replaces the bitmap itself, so each strip is drawn on an empty page bitmap.
                Using g As Graphics = Graphics.FromImage(m_ImagePageVierge)
                    g.DrawImage(m_ImageCalendrierVierge, destR, srcR, GraphicsUnit.Pixel)
                    ' m_gfx belongs to the page most recently added. The strip must therefore be drawn
                    ' here, before AddPage below moves m_gfx to the next page. The bitmap is the page
                    ' at 100 px per inch, so it is drawn at the page's size.
                    m_gfx.DrawImage(PdfTools.ToXImage(m_ImagePageVierge), 0, 0, m_page.Width.Point, m_page.Height.Point)
                    ' A page is added after every strip but the last.
                    If NumPage < DernierePage OrElse NumColonne < DerniereColonne Then
                        ' After the last strip no page is added, so the document never ends with
                        ' an empty page.
                        AddPage()
                    End If
                End Using
            Next
        Next
    End Sub

#End Region
End Class
