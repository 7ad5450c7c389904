' Declares the state of a Windows Forms UserControl that paints a planning image with GDI+. The
' declarations cover designer-created menu items, buttons, tooltips and a BackgroundWorker, along
' with service interface references and drawing pens, brushes, fonts and string formats. They also
' hold filter and layout values, two parallel sets of lists and dates (suffixed Cal1/Cal2 or 1/2),
' cached bitmaps, and the events the control raises to its listeners. Every field starts at its
' type's default (Nothing, 0, False or DateTime.MinValue) until assigned. Most fields are
' Protected, so subclasses share this state directly, while a few service fields are Private.
Imports System.ComponentModel
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.UiLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CtrlImgPlanningAbstract
    Inherits System.Windows.Forms.UserControl
    Implements INotifyPropertyChanged

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend WithEvents fields let methods attach handlers with a Handles clause. If a field is
    ''' reassigned, those handlers follow the new instance and stop firing for the old one. Friend
    ''' also exposes each control to any code in the same assembly.
    ''' </summary>
    Friend WithEvents AjouterLocationToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SupprimerToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjouterAlarmeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerLocationToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifierLocationToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' One of two ToolTip components, the other being ToolTipBarreEvt. Each keeps its own delays
    ''' and per-control text, so setting text on one leaves the other untouched.
    ''' </summary>
    Friend WithEvents ToolTipInfoEvent As System.Windows.Forms.ToolTip
    Friend WithEvents SupprimerLivraisonToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CarteGPSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItineraireLivraisonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlanDestinationLivraisonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnLoad As System.Windows.Forms.Button

    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so it must not touch these controls or the GDI+ objects
    ''' declared below while painting uses them. ProgressChanged and RunWorkerCompleted are raised
    ''' on the thread that called RunWorkerAsync when that thread has a Windows Forms
    ''' synchronization context. ReportProgress throws unless WorkerReportsProgress is True.
    ''' </summary>
    Friend WithEvents bgw_ProgressBarr As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnShowDetailEvtPanneauMobile As System.Windows.Forms.Button
    Friend WithEvents btnFermerPanneauMobile As System.Windows.Forms.Button
    Friend WithEvents lblDescriptionEvenement As System.Windows.Forms.Label
    ''' <summary>
    ''' The menu items around here are plain fields. Which strip owns an item is decided by adding
    ''' it to a strip's Items collection, not by the order of these declarations.
    ''' </summary>
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FicheÉlémentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmplacementElementsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfficherDétailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AfficherImagesPhotosElémentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfficherPetiteAnnonceDeLélémentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AfficherFichePrésentationÉlémentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjouterLocationLieeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloturerLaLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IsolerLaLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AfficherInfosRapideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FacturationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContratLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreerContratLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjouterLigneContratManuelle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreerFactureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjouterReglementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreerAvoirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DevisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreerDevisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CréerContratLocation2018ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolTipBarreEvt As ToolTip

    ''' <summary>
    ''' Services are held as interfaces, so any implementation can be assigned. Each is Nothing
    ''' until assigned, and a call through it before then throws NullReferenceException.
    ''' </summary>
    Protected svcImageStored As IServiceImageStored
    Private svcLienItemAccessoire As IServiceLienItemAccessoire
    ''' <summary>
    ''' m_svcLocation and the Protected svcLocation below share a type but are separate fields.
    ''' Assigning one leaves the other Nothing, and subclasses can reach only svcLocation.
    ''' </summary>
    Private m_svcLocation As IserviceLocation
    Private m_svcMasterLocation As IServiceMasterLocation

    ''' <summary>
    ''' Implements INotifyPropertyChanged so data bindings can subscribe. Raising it with a property
    ''' name makes bound controls reread that property.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Point is a value type starting at (0, 0). Changing a local copy of it leaves this field
    ''' unchanged.
    ''' </summary>
    Protected Position As Point
    ''' <summary>
    ''' A public field rather than a property, so setting it raises no PropertyChanged and any
    ''' holder of the control can change it. It starts False.
    ''' </summary>
    Public BlockEvent_WhileDessinePlanningEnCours As Boolean

    ''' <summary>
    ''' These events use EventHandler, so handlers take (sender, e). RaiseEvent on an event with no
    ''' subscriber does nothing rather than throwing.
    ''' </summary>
    Public Event ImagePlanningClicked As EventHandler
    Public Event ImagePlanningIsLoaded As EventHandler
    Public Event ResetInfoDescriptionEvtSelected As EventHandler
    Public Event DeclencheRaffraichissementMessage As EventHandler
    ''' <summary>
    ''' BarreEventSelected and BoutonDetailEventSelected share the BarreEventSelectedEventHandler
    ''' delegate. One handler with that signature can therefore be attached to both.
    ''' </summary>
    Public Event BarreEventSelected As BarreEventSelectedEventHandler
    Public Event BoutonDetailEventSelected As BarreEventSelectedEventHandler

    ''' <summary>
    ''' Protected service references let subclasses call the same services without obtaining them
    ''' again. Like the Private ones above, each is Nothing until assigned.
    ''' </summary>
    Protected svcChantier As IServiceChantier
    Protected svcAgence As IServiceAgence
    Protected svcItemGrosMatTP As IServiceMaterielTP
    Protected svcGenericItem As IServiceGenericItem
    Protected svcBienImmobilier As IServiceBienImmobilier
    Protected svcItem2018 As IItem2018Service
    Protected svcLocation As IserviceLocation
    Protected svcObjetAttribut As IObjetAttributService
    Protected svcItem As IServiceItem
    Protected svcJourFerie As IServiceJourFerie
    Protected svcParametrageGeneral As IServiceParametrageGeneral
    Protected svcAlarme As IserviceAlarme
    Protected svcTarification As IServiceTarification
    Protected svcLienEvt As IServiceLienEvenement
    Protected svcCaution As IserviceCaution
    Protected svcLivraison As IserviceLivraison
    Protected frm As FrmContainer
    Protected svcEvt As IServiceEvenement
    Protected svcLienItemAccessoireEvt As IServiceLienItemAccessoireEvent
    Protected svcClient As IServiceClient
    ''' <summary>
    ''' Private, unlike its neighbours, so subclasses cannot reach svcInstaller.
    ''' </summary>
    Private svcInstaller As IServiceInstaller
    Protected svcLocalisation As IServiceLocalisation

    ''' <summary>
    ''' Pen, SolidBrush, Font, StringFormat and Bitmap all wrap GDI+ resources and implement
    ''' IDisposable. Assigning a new object to one of these fields does not dispose the object it
    ''' replaces, which keeps its handle until finalization. DebuggerBrowsable(Never) only hides a
    ''' field from debugger variable windows and has no run-time effect.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_PenForJourNormal As Pen
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_PenForJourWeekEnd As Pen
    Protected m_PenForNomMois As Pen
    Protected m_PenForNomItem As Pen
    Protected m_PenForJourCaseDeTravail As Pen
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_PenForBarreEvent As Pen
    Protected m_PenForLocationSelected As Pen
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_PenForCaseSelected As Pen
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_PenForContourPlanning As Pen

    ''' <summary>
    ''' SolidBrush.Color can be changed in place. If one brush is reused by several drawing steps,
    ''' recolouring it changes all of them at once.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForJourNormalInBarreTitre As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForRemplissageJourNormalInBarreTitre As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForRemplissageCodeChantier As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForJourWeekendInBarreTitre As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForRemplissageJourWeekendInBarreTitre As SolidBrush
    Protected m_BrushForNomMois As SolidBrush
    Protected m_BrushForRemplissageNomMois As SolidBrush
    Protected m_BrushForNomItem As SolidBrush
    Protected m_BrushForRemplissageNomItem As SolidBrush
    Protected m_BrushForJourCaseTravail As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForRemplissageJourNormalInCaseTravail As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForRemplissageJourWeekendInCaseTravail As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForRemplissageBarreEvent As SolidBrush
    Protected m_BrushForTexteBarreEvent As SolidBrush
    Protected m_BrushForTexteLocationSelected As SolidBrush
    Protected m_BrushForRemplissageLocationSelected As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForCaseSelected As SolidBrush
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushForRemplissageCaseSelected As SolidBrush
    ''' <summary>
    ''' Color is a value type held apart from m_BrushCouleurFondPlanning. Changing this field does
    ''' not recolour that brush; the brush's Color must be set separately to keep the two in step.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_CouleurFondPlanning As Color
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_BrushCouleurFondPlanning As SolidBrush

    ''' <summary>
    ''' Font properties are read-only once the Font is built. A different size or style needs a new
    ''' Font, and the old one then has to be disposed.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_FontForLettreJourNormal As Font
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_FontForLettreJourWeekEnd As Font
    Protected m_FontForNomMois As Font
    Protected m_FontForNomItem As Font
    Protected m_FontForQtyItem As Font
    Protected m_FontForNomItemHorsLoc As Font
    Protected m_FontForJourCaseTravail As Font
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_FontForBarreEvent As Font
    Protected m_FontForLocationSelected As Font
    Protected m_FontForLettreHeure As Font
    Protected m_FontForLettreQuartHeure As Font

    ''' <summary>
    ''' Each StringFormat carries its own Alignment and LineAlignment. With DrawString and a
    ''' RectangleF, text is placed inside the rectangle by those settings; with a PointF, Center
    ''' alignment centres the text on that point.
    ''' </summary>
    Protected m_FormatTextCenter As StringFormat
    Protected m_FormatTextLeft As StringFormat
    Protected m_FormatTextRight As StringFormat
    Protected m_FormatTextTop As StringFormat
    Protected m_FormatTextMiddle As StringFormat
    Protected m_FormatTextBottom As StringFormat
    Protected m_FormatTextMiddleAndCenter As StringFormat
    Protected m_FormatTextVerticalAndMiddle As StringFormat

    ''' <summary>
    ''' The Integer restriction fields start at 0 and the String ones at Nothing. Code testing them
    ''' before assignment sees those values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_RestrictionAffichageIdChantier As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_RestrictionAffichageIdAgence As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_RestrictionAffichageIdGroupItem As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_RestrictionAffichageIdItem As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_RestrictionAffichageMotCle As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_RestrictionAffichageItemRef As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_RestrictionAffichageItemImmat As String
    ''' <summary>
    ''' m_ModeAffichagePlanning is a Short, so converting an Integer outside -32768 to 32767 into it
    ''' throws OverflowException while integer overflow checks are on.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ModeAffichagePlanning As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_NbPlanningAAfficher As Integer

    ''' <summary>
    ''' Each list field is Nothing until assigned. Reading a member such as Count on it before then
    ''' throws NullReferenceException.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListAllItem As ItemList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListAllAgence As AgenceList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListAllLienItemChantier As LienChantierItemList
    ''' <summary>
    ''' The Cal1 and Cal2 fields are independent copies of the same kinds of data. Nothing links
    ''' them, so refreshing one set leaves the other holding its previous contents.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListIdEvtCal1 As List(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListIdEvtCal2 As List(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListAllLienEvtItemCal1 As LienItemAccessoireChantierEventEtapeList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListAllLienEvtItemCal2 As LienItemAccessoireChantierEventEtapeList

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_CurrentChantier As Chantier
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_EspaceEntreChantier As Integer
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListChantier As ChantierList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListChantierAvecItem As ChantierList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListAllLocationPeriodeCal1 As LocationList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_ListAllLocationPeriodeCal2 As LocationList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_CurrentParamCal1 As ParametrageCalendrier
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_CurrentParamCal2 As ParametrageCalendrier
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_PremierJourAddNewLoc As CoordonneeCalendrier
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_DernierJourAddNewLoc As CoordonneeCalendrier

    ''' <summary>
    ''' DateTime fields default to DateTime.MinValue, so an unassigned start or end date compares
    ''' earlier than any real date.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_CalendarSelectionStart As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_DateDebutMois1 As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_DateDebutMois2 As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_DateFinMois1 As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_DateFinMois2 As DateTime
    ''' <summary>
    ''' Layout sizes are Integer pixels. Dividing two of them with / yields a Double, while \
    ''' truncates: 7 \ 2 is 3, but CInt(7 / 2) is 4.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_MargeX As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_MargeY As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_EspaceEntreCalendrier As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_HauteurLigneNomJour As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_HauteurLigneNomMois As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_LargeurCaseJour As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_NbPeriodeInJour As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_LargeurPeriodeDecompositionJour As Integer
    ''' <summary>
    ''' m_HauteurLigneJourSemaine and m_HauteurLigneHeureJour are Single, while the neighbouring
    ''' sizes are Integer. Adding one of them to an Integer gives a Single, and CInt rounds halves
    ''' to even when converting back, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_HauteurLigneJourSemaine As Single
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_HauteurLigneItem As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_LargeurCaseHeure As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_LargeurImgCalendrier As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_HauteurImgCalendrier As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_HauteurLigneHeureJour As Single
    Protected m_ListJourFerie As JourFerieList
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' A Bitmap keeps its pixel memory and GDI+ handle until disposed. Replacing one of these
    ''' fields leaves the previous bitmap allocated until the garbage collector finalizes it.
    ''' </summary>
    Protected m_ImageCalendrierVierge As Bitmap
    Protected m_ImageCalendrierViergeCal1 As Bitmap
    Protected m_ImageCalendrierViergeCal2 As Bitmap
    Protected m_ImageSelectionElement As Bitmap
    Protected m_ImagePanneauMobile As Bitmap
    ''' <summary>
    ''' m_IdEventSelected starts at 0 and m_CurrentObjetSelected at Nothing. Code checking for a
    ''' selection before one is made sees those values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_IdEventSelected As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Protected m_CurrentObjetSelected As InfosEvtSelected
    ''' <summary>
    ''' Starts False until assigned.
    ''' </summary>
    Protected m_FormEstEnCoursUtilisation As Boolean

    ''' <summary>
    ''' Uses MyDelegatePersoTooltipEventHandler, so handlers must match that delegate's parameter
    ''' list rather than the (sender, EventArgs) form of the events above.
    ''' </summary>
    Public Event OnItemClick As MyDelegatePersoTooltipEventHandler
End Class
