Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Windows.Forms

''' <summary>
''' Builds the multi-site rental planning as a PDF and opens it for preview. Set AppContext and
''' the display properties, then call ImprimePlanning. This class never assigns AppContext
''' itself, yet item loading, the duplicate search and the day drawing all read it.
''' </summary>
Public Class PlanningPrintingMulti

    ''' <summary>
    ''' Variable de gestion de l'impression
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_DocumentPdf As PdfDocument
    Protected m_page As PdfPage
    Protected m_gfx As XGraphics
    Protected m_pdfTools As New PdfTools

    Protected m_HauteurPage As Single
    Protected m_HauteurPageCourante As Single
    Protected m_LargeurPage As Single
    Protected m_nombrePageDocument As Short
    Protected m_numPageCourante As Short
    Protected m_ParamPageCourante As ParamPageContratLoc
    ''' <summary>
    ''' Page-sized bitmap of the current page; AddPage replaces it for each new page.
    ''' </summary>
    Protected m_ImagePageVierge As Bitmap

    ''' <summary>
    ''' Contient les paramètres generaux de l'application
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_AppContext As ParametrageGeneral

    ''' <summary>
    ''' Services
    ''' </summary>
    ''' <remarks></remarks>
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
    Protected svcInstaller As IServiceInstaller
    Protected svcLocalisation As IServiceLocalisation
    Protected svcAgence As IServiceAgence

    ''' <summary>
    ''' Must be set before printing. Item order, displayed groups, periods per day, and whether
    ''' Saturday and Sunday are working days all come from it.
    ''' </summary>
    Public Property AppContext() As ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

#Region " Variable pour le contrôle QuadrillageCalendrier "

    ''' <summary>
    ''' Variables privées utilisées pour les propriétés du Contrôle 
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_PenForJourNormal As System.Drawing.Pen
    Public Property PenForJourNormal() As System.Drawing.Pen
        Get
            Return m_PenForJourNormal
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForJourNormal = value
        End Set
    End Property

    Protected m_PenForJourWeekEnd As System.Drawing.Pen
    Public Property PenForJourWeekEnd() As System.Drawing.Pen
        Get
            Return m_PenForJourWeekEnd
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForJourWeekEnd = value
        End Set
    End Property

    Protected m_PenForNomMois As System.Drawing.Pen
    Public Property PenforNomMois() As System.Drawing.Pen
        Get
            Return m_PenForNomMois
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForNomMois = value
        End Set
    End Property

    Protected m_PenForNomItem As System.Drawing.Pen
    Public Property PenForNomItem() As System.Drawing.Pen
        Get
            Return m_PenForNomItem
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForNomItem = value
        End Set
    End Property

    Protected m_PenForJourCaseDeTravail As System.Drawing.Pen
    Public Property PenForJourCaseDeTravail() As System.Drawing.Pen
        Get
            Return m_PenForJourCaseDeTravail
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForJourCaseDeTravail = value
        End Set
    End Property

    Protected m_PenForBarreEvent As System.Drawing.Pen
    Public Property PenForBarreEvent() As System.Drawing.Pen
        Get
            Return m_PenForBarreEvent
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForBarreEvent = value
        End Set
    End Property

    Protected m_PenForLocationSelected As System.Drawing.Pen
    Public Property PenForLocationSelected() As System.Drawing.Pen
        Get
            Return m_PenForLocationSelected
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForLocationSelected = value
        End Set
    End Property

    Protected m_PenForCaseSelected As System.Drawing.Pen
    Public Property PenForCaseSelected() As System.Drawing.Pen
        Get
            Return m_PenForCaseSelected
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForCaseSelected = value
        End Set
    End Property

    Protected m_PenForContourPlanning As System.Drawing.Pen
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property PenForContourPlanning() As System.Drawing.Pen
        Get
            Return m_PenForContourPlanning
        End Get
        Set(ByVal value As System.Drawing.Pen)
            m_PenForContourPlanning = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau pour les jours ouvrables dans la barre de periode de travail (en haut du planning)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForJourNormalInBarreTitre As System.Drawing.SolidBrush
    Public Property BrushForJourNormalInBarreTitre() As System.Drawing.SolidBrush
        Get
            Return m_BrushForJourNormalInBarreTitre
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForJourNormalInBarreTitre = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de remplissage des jours ouvrables dans la barre de periode de travail (en haut du planning)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageJourNormalInBarreTitre As System.Drawing.SolidBrush
    Public Property BrushForRemplissageJourNormalInBarreTitre() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageJourNormalInBarreTitre
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageJourNormalInBarreTitre = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de remplissage des Codes chantier dans la première colonne
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageCodeChantier As System.Drawing.SolidBrush
    Public Property BrushForRemplissageCodeChantier() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageCodeChantier
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageCodeChantier = value
        End Set
    End Property


    ''' <summary>
    ''' Pinceau remplissage des jours ouvrables dans la barre de periode de travail (en haut du planning)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForJourWeekendInBarreTitre As System.Drawing.SolidBrush
    Public Property BrushForJourWeekendInBarreTitre() As System.Drawing.SolidBrush
        Get
            Return m_BrushForJourWeekendInBarreTitre
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForJourWeekendInBarreTitre = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de remplissage des jours ouvrables dans la barre de periode de travail (en haut du planning)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageJourWeekendInBarreTitre As System.Drawing.SolidBrush
    Public Property BrushForRemplissageJourWeekendInBarreTitre() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageJourWeekendInBarreTitre
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageJourWeekendInBarreTitre = value
        End Set
    End Property


    ''' <summary>
    ''' Pinceau d'ecriture nom mois dans cellule globale
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForNomMois As System.Drawing.SolidBrush
    Public Property BrushForNomMois() As System.Drawing.SolidBrush
        Get
            Return m_BrushForNomMois
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForNomMois = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de remplissage du nom du mois dans la case global (en haut a gauche calendrier)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageNomMois As System.Drawing.SolidBrush
    Public Property BrushForRemplissageNomMois() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageNomMois
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageNomMois = value
        End Set
    End Property


    ''' <summary>
    ''' Pinceau used to write an item Name in calendar
    ''' </summary>
    ''' <remarks>An item is a ressource to act with in any location or a chantier</remarks>
    Protected m_BrushForNomItem As System.Drawing.SolidBrush
    Public Property BrushForNomItem() As System.Drawing.SolidBrush
        Get
            Return m_BrushForNomItem
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForNomItem = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de remplissage du nom de l'item dans la case global (en haut a gauche calendrier)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageNomItem As System.Drawing.SolidBrush
    Public Property BrushForRemplissageNomItem() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageNomItem
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageNomItem = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau used to write a work day in calendar
    ''' </summary>
    ''' <remarks>An item is a ressource to act with in any location</remarks>
    Protected m_BrushForJourCaseTravail As System.Drawing.SolidBrush
    Public Property BrushForJourCaseTravail() As System.Drawing.SolidBrush
        Get
            Return m_BrushForJourCaseTravail
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForJourCaseTravail = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de remplissage des jours ouvrables dans les case de journées
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageJourNormalInCaseTravail As System.Drawing.SolidBrush
    Public Property BrushForRemplissageJourNormalInCaseTravail() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageJourNormalInCaseTravail
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageJourNormalInCaseTravail = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de remplissage des jours weekend dans les case de journées
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageJourWeekendInCaseTravail As System.Drawing.SolidBrush
    Public Property BrushForRemplissageJourWeekendInCaseTravail() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageJourWeekendInCaseTravail
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageJourWeekendInCaseTravail = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de remplissage de la barre d'evenement (location)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageBarreEvent As System.Drawing.SolidBrush
    Public Property BrushForRemplissageBarreEvent() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageBarreEvent
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageBarreEvent = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau ecriture libelle de la barre d'evenement (location)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForTexteBarreEvent As System.Drawing.SolidBrush
    Public Property BrushForTexteBarreEvent() As System.Drawing.SolidBrush
        Get
            Return m_BrushForTexteBarreEvent
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForTexteBarreEvent = value
        End Set
    End Property

    ''' <summary>
    ''' Pinceau de l'ecriture du libelle de la location lorsqu'elle est selectionnee
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForTexteLocationSelected As System.Drawing.SolidBrush
    Public Property BrushForTexteLocationSelected() As System.Drawing.SolidBrush
        Get
            Return m_BrushForTexteLocationSelected
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForTexteLocationSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Le pinceau de remplissage de la location selectionnee
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageLocationSelected As System.Drawing.SolidBrush
    Public Property BrushForRemplissageLocationSelected() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageLocationSelected
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageLocationSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Le pinceau de la case lorsqu'elle est selectionnée
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForCaseSelected As System.Drawing.SolidBrush
    Public Property BrushForCaseSelected() As System.Drawing.SolidBrush
        Get
            Return m_BrushForCaseSelected
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForCaseSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Le pinceau du remplissage de la case lorsqu'elle est selectionnee
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushForRemplissageCaseSelected As System.Drawing.SolidBrush
    Public Property BrushForRemplissageCaseSelected() As System.Drawing.SolidBrush
        Get
            Return m_BrushForRemplissageCaseSelected
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushForRemplissageCaseSelected = value
        End Set
    End Property

    ''' <summary>
    ''' La couleur du fond de planning (arriere plan des cases)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_CouleurFondPlanning As Color = Color.LightSteelBlue
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CouleurFondPlanning() As Color
        Get
            Return m_CouleurFondPlanning
        End Get
        Set(ByVal value As Color)
            m_CouleurFondPlanning = value
        End Set
    End Property

    ''' <summary>
    ''' Le pinceau du fond du planning
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_BrushCouleurFondPlanning As System.Drawing.SolidBrush
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property BrushCouleurFondPlanning() As System.Drawing.SolidBrush
        Get
            Return m_BrushCouleurFondPlanning
        End Get
        Set(ByVal value As System.Drawing.SolidBrush)
            m_BrushCouleurFondPlanning = value
        End Set
    End Property


    ''' <summary>
    ''' Used to write letters into the calendar
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForLettreJourNormal As System.Drawing.Font
    Public Property FontForLettreJourNormal() As System.Drawing.Font
        Get
            Return m_FontForLettreJourNormal
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForLettreJourNormal = value
        End Set
    End Property

    ''' <summary>
    ''' police utilisée en barre de temps pour ecrire le nom des jours
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForLettreJourWeekEnd As System.Drawing.Font
    Public Property FontForLettreJourWeekEnd() As System.Drawing.Font
        Get
            Return m_FontForLettreJourWeekEnd
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForLettreJourWeekEnd = value
        End Set
    End Property

    ''' <summary>
    ''' police utilisée pour ecrire le nom du mois dans la case haut gauche
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForNomMois As System.Drawing.Font
    Public Property FontForNomMois() As System.Drawing.Font
        Get
            Return m_FontForNomMois
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForNomMois = value
        End Set
    End Property

    ''' <summary>
    ''' Police utilisée pour ecrire le nom d'un item loué en barre de temps
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForNomItem As System.Drawing.Font
    Public Property FontForNomItem() As System.Drawing.Font
        Get
            Return m_FontForNomItem
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForNomItem = value
        End Set
    End Property

    Protected m_FontForNomItemHorsLoc As System.Drawing.Font
    Public Property FontForNomItemHorsLoc() As System.Drawing.Font
        Get
            Return m_FontForNomItemHorsLoc
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForNomItemHorsLoc = value
        End Set
    End Property

    ''' <summary>
    ''' Police utilisée pour ecrire le jour dans les cases de journées
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForJourCaseTravail As System.Drawing.Font
    Public Property FontForJourCaseTravail() As System.Drawing.Font
        Get
            Return m_FontForJourCaseTravail
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForJourCaseTravail = value
        End Set
    End Property

    ''' <summary>
    ''' Police utilisée pour ecrire le libellé de la barre d'evenement
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForBarreEvent As System.Drawing.Font
    Public Property FontForBarreEvent() As System.Drawing.Font
        Get
            Return m_FontForBarreEvent
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForBarreEvent = value
        End Set
    End Property

    ''' <summary>
    ''' Police utilisée pour ecrire le libéllé de la location sélectionnée
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForLocationSelected As System.Drawing.Font
    Public Property FontForLocationSelected() As System.Drawing.Font
        Get
            Return m_FontForLocationSelected
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForLocationSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Police utilisée pour ecrire les heure quand la recherche d'heure est active
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForLettreHeure As System.Drawing.Font
    Public Property FontForLettreHeure() As System.Drawing.Font
        Get
            Return m_FontForLettreHeure
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForLettreHeure = value
        End Set
    End Property


    ''' <summary>
    ''' Police utilisée pour ecrire les quart d'heure quand la recherche d'heure est active
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_FontForLettreQuartHeure As System.Drawing.Font
    Public Property FontForLettreQuartHeure() As System.Drawing.Font
        Get
            Return m_FontForLettreQuartHeure
        End Get
        Set(ByVal value As System.Drawing.Font)
            m_FontForLettreQuartHeure = value
        End Set
    End Property

    Protected m_FormatTextCenter As StringFormat
    Protected m_FormatTextLeft As StringFormat
    Protected m_FormatTextRight As StringFormat
    Protected m_FormatTextTop As StringFormat
    Protected m_FormatTextMiddle As StringFormat
    Protected m_FormatTextBottom As StringFormat
    Protected m_FormatTextMiddleAndCenter As StringFormat
    Protected m_FormatTextVerticalAndMiddle As StringFormat

#End Region

#Region " Propriétés d'affichage "

    ''' <summary>
    ''' Contient la liste des identifiants des événements (Locations pour le contrôle de type Planning, Install/Dépose, pour le contrôle Planning en pose, etc...
    ''' qui doivent être affichés sur le calendrier n° 1
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ListIdEvtCal1 As New List(Of Integer)

    ''' <summary>
    ''' Contient la liste des identifiants des événements (Locations pour le contrôle de type Planning, Install/Dépose, pour le contrôle Planning en pose, etc...) 
    ''' qui doivent êtres affichés sur le calendrier n° 2
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ListIdEvtCal2 As New List(Of Integer)

    ''' <summary>
    ''' Permet d'afficher uniquement le planning d'un chantier (Sera affecté au IdChantier de la variable ctxChantier)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_RestrictionAffichageIdChantier As Integer = 0
    ''' <summary>
    ''' 0 prints every active site; a positive value prints that site only.
    ''' </summary>
    Public Property RestrictionAffichageIdChantier() As Integer
        Get
            Return m_RestrictionAffichageIdChantier
        End Get
        Set(ByVal value As Integer)
            m_RestrictionAffichageIdChantier = value
        End Set
    End Property

    ''' <summary>
    ''' Permet d'afficher uniquement un groupe d'item (Groupe A - Groupe B - Groupe C , etc...)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_RestrictionAffichageIdGroupItem As Integer = 0
    ''' <summary>
    ''' 0 uses every group in AppContext.DisplayedIdtemGroupList. Any other value must be in
    ''' that list, or no item is printed.
    ''' </summary>
    Public Property RestrictionAffichageIdGroupItem() As Integer
        Get
            Return m_RestrictionAffichageIdGroupItem
        End Get
        Set(ByVal value As Integer)
            m_RestrictionAffichageIdGroupItem = value
        End Set
    End Property

    ''' <summary>
    ''' Permet d'afficher uniquement un item (Sera affecté au IdItem de la variable ctxItem)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_RestrictionAffichageIdItem As Integer = 0
    ''' <summary>
    ''' 0 means all items.
    ''' </summary>
    Public Property RestrictionAffichageIdItem() As Integer
        Get
            Return m_RestrictionAffichageIdItem
        End Get
        Set(ByVal value As Integer)
            m_RestrictionAffichageIdItem = value
        End Set
    End Property

    ''' <summary>
    ''' Permet d'afficher les planning correspondant à un mot clé (Correspond au critère de recherche du controle qui affiche la liste de items)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_RestrictionAffichageMotCle As String = String.Empty
    ''' <summary>
    ''' An empty keyword loads all items; otherwise only the items found by the keyword are
    ''' loaded.
    ''' </summary>
    Public Property RestrictionAffichageMotCle() As String
        Get
            Return m_RestrictionAffichageMotCle
        End Get
        Set(ByVal value As String)
            m_RestrictionAffichageMotCle = value
        End Set
    End Property

    ''' <summary>
    ''' Contient soit 1 soit 2.
    ''' 1 = Planning par mois
    ''' 2 = Planning par quinzaine
    ''' 3 = Planning multi mois.
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ModeAffichagePlanning As Short = ModeAffichagePlanningEnum.MensuelMulti
    ''' <summary>
    ''' initialise_date treats 1 and 3 alike, where calendar 2 is the next month, and 2 and 4
    ''' alike, where calendar 2 starts from the next day. Other values leave the month fields
    ''' unset.
    ''' </summary>
    Public Property ModeAffichagePlanning() As Short
        Get
            Return m_ModeAffichagePlanning
        End Get
        Set(ByVal value As Short)
            m_ModeAffichagePlanning = value
        End Set
    End Property

    ''' <summary>
    ''' Le nombre de planning à afficher (1 ou 2), pour le module planning multi mois le nombre de planning à afficher devra être de 1
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_NbPlanningAAfficher As Integer = 1
    ''' <summary>
    ''' Only the value 2 draws calendar 2. Any other value prints calendar 1 alone and gives
    ''' calendar 2 no width.
    ''' </summary>
    Public Property NbPlanningAAfficher() As Integer
        Get
            Return m_NbPlanningAAfficher
        End Get
        Set(ByVal value As Integer)
            m_NbPlanningAAfficher = value
        End Set
    End Property


#End Region

#Region " Propriétés Données "

    ''' <summary>
    ''' Contient la liste de tous les item 
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ListAllItem As ItemList
    Public Property ListAllItem() As ItemList
        Get
            Return m_ListAllItem
        End Get
        Set(ByVal value As ItemList)
            m_ListAllItem = value
        End Set
    End Property

    Protected m_ListAllAgence As AgenceList
    Public Property ListAllAgence() As AgenceList
        Get
            Return m_ListAllAgence
        End Get
        Set(ByVal value As AgenceList)
            m_ListAllAgence = value
        End Set
    End Property

    ''' <summary>
    ''' Contient la liste de tous les items associés aux chantiers (Equivalent à la table LienChantierItem)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ListAllLienItemChantier As LienChantierItemList
    Public Property ListAllLienItemChantier() As LienChantierItemList
        Get
            Return m_ListAllLienItemChantier
        End Get
        Set(ByVal value As LienChantierItemList)
            m_ListAllLienItemChantier = value
        End Set
    End Property

    ''' <summary>
    ''' Contient la liste de tous les Liens Evénement - Item du calendrier1
    ''' (Equivalent à la table LienItemAccessoireChantierEventEtape pour les événements du chantier considéré.Cette liste recence les liens qui sont présents dans les locations de la période affichée).
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ListAllLienEvtItemCal1 As LienItemAccessoireChantierEventEtapeList
    Public Property ListAllLienEvtItemCal1() As LienItemAccessoireChantierEventEtapeList
        Get
            Return m_ListAllLienEvtItemCal1
        End Get
        Set(ByVal value As LienItemAccessoireChantierEventEtapeList)
            m_ListAllLienEvtItemCal1 = value
        End Set
    End Property

    ''' <summary>
    ''' Contient la liste de tous les Liens Evénement - Item du calendrier2
    ''' (Equivalent à la table LienItemAccessoireChantierEventEtape pour les événements du chantier considéré. Cette liste recence les liens qui sont présents dans les locations de la période affichée).
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ListAllLienEvtItemCal2 As LienItemAccessoireChantierEventEtapeList
    Public Property ListAllLienEvtItemCal2() As LienItemAccessoireChantierEventEtapeList
        Get
            Return m_ListAllLienEvtItemCal2
        End Get
        Set(ByVal value As LienItemAccessoireChantierEventEtapeList)
            m_ListAllLienEvtItemCal2 = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_CurrentChantier As Chantier
    Public Property CurrentChantier() As Chantier
        Get
            Return m_CurrentChantier
        End Get
        Set(ByVal value As Chantier)
            m_CurrentChantier = value
        End Set
    End Property

    ''' <summary>
    ''' Variable should be set before dessine planning
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_EspaceEntreChantier As Integer
    ''' <summary>
    ''' Initialise_ImgCalendrier sets this to 30 on each run.
    ''' </summary>
    Public Property EspaceEntreChantier() As Integer
        Get
            Return m_EspaceEntreChantier
        End Get
        Set(ByVal value As Integer)
            m_EspaceEntreChantier = value
        End Set
    End Property

    ''' <summary>
    ''' Contient la liste des chantiers devant êtres intégrés au planning.
    ''' cette liste sera utilisée pour dimensionner l'image vierge contenant tout les chantiers à imprimer.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_ListChantier As ChantierList
    Public Property ListChantier() As ChantierList
        Get
            Return m_ListChantier
        End Get
        Set(ByVal value As ChantierList)
            m_ListChantier = value
        End Set
    End Property

    ''' <summary>
    ''' Contient la liste des chantiers contenant les items devant êtres intégrés au planning.
    ''' (Exemple un filtrage par item peut nous conduire à restreindre la liste aux seuls chantiers contenant cet item)
    ''' cette liste sera utilisée pour dimensionner l'image vierge contenant tout les chantiers à imprimer.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_ListChantierAvecItem As New ChantierList
    Public Property ListChantierAvecItem() As ChantierList
        Get
            Return m_ListChantierAvecItem
        End Get
        Set(ByVal value As ChantierList)
            m_ListChantierAvecItem = value
        End Set
    End Property


    ''' <summary>
    ''' Cette propriété contient l'intégralité des location saisie en base pour la periode de recherche des calendrier 1
    ''' Cette variable est utilisée pour le calcul des doublons, afin de déterminer la hauteur de l'image (affichage en cours)
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_ListAllLocationPeriodeCal1 As LocationList
    Public Property ListAllLocationPeriodeCal1() As LocationList
        Get
            Return m_ListAllLocationPeriodeCal1
        End Get
        Set(ByVal value As LocationList)
            m_ListAllLocationPeriodeCal1 = value
        End Set
    End Property

    ''' <summary>
    ''' Cette propriété contient l'intégralité des location saisie en base pour la periode de recherche des calendrier 2
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_ListAllLocationPeriodeCal2 As LocationList
    Public Property ListAllLocationPeriodeCal2() As LocationList
        Get
            Return m_ListAllLocationPeriodeCal2
        End Get
        Set(ByVal value As LocationList)
            m_ListAllLocationPeriodeCal2 = value
        End Set
    End Property

    ''' <summary>
    ''' Contient le parametrage du calendrier 1 pour le chantier à imprimer
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_CurrentParamCal1 As ParametrageCalendrier
    Public Property CurrentParamCal1() As ParametrageCalendrier
        Get
            Return m_CurrentParamCal1
        End Get
        Set(ByVal value As ParametrageCalendrier)
            m_CurrentParamCal1 = value
        End Set
    End Property

    ''' <summary>
    ''' Contient le parametrage du calendrier 2 pour le chantier à imprimer
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_CurrentParamCal2 As ParametrageCalendrier
    Public Property CurrentParamCal2() As ParametrageCalendrier
        Get
            Return m_CurrentParamCal2
        End Get
        Set(ByVal value As ParametrageCalendrier)
            m_CurrentParamCal2 = value
        End Set
    End Property

    ''' <summary>
    ''' Contient la case de départ du clique pour permettre la création d'une nouvelle location
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_PremierJourAddNewLoc As CoordonneeCalendrier
    Public Property PremierJourAddNewLoc() As CoordonneeCalendrier
        Get
            Return m_PremierJourAddNewLoc
        End Get
        Set(ByVal value As CoordonneeCalendrier)
            m_PremierJourAddNewLoc = value
        End Set
    End Property

    ''' <summary>
    ''' Contient la case de relachement du clique pour permettre la création d'une nouvelle location
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Protected m_DernierJourAddNewLoc As CoordonneeCalendrier
    Public Property DernierJourAddNewLoc() As CoordonneeCalendrier
        Get
            Return m_DernierJourAddNewLoc
        End Get
        Set(ByVal value As CoordonneeCalendrier)
            m_DernierJourAddNewLoc = value
        End Set
    End Property

    ''' <summary>
    ''' Contient la date initiale du calendrier à afficher
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_CalendarSelectionStart As New Date(2016, 5, 1)
    ''' <summary>
    ''' Its month and year drive both calendars. dessinePlanning draws nothing unless it is
    ''' after a fixed early cutoff.
    ''' </summary>
    Public Property CalendarSelectionStart() As Date
        Get
            Return m_CalendarSelectionStart
        End Get
        Set(ByVal value As Date)
            m_CalendarSelectionStart = value
        End Set
    End Property

    ''' <summary>
    ''' Début du premier mois
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_DateDebutMois1 As Date
    Public Property DateDebutMois1() As Date
        Get
            Return m_DateDebutMois1
        End Get
        Set(ByVal value As Date)
            m_DateDebutMois1 = value
        End Set
    End Property

    ''' <summary>
    ''' Premier mois à afficher (à partir du jour de départ) de type DateDuPremierJour
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_DateDebutMois2 As Date
    Public Property DateDebutMois2() As Date
        Get
            Return m_DateDebutMois2
        End Get
        Set(ByVal value As Date)
            m_DateDebutMois2 = value
        End Set
    End Property

    ''' <summary>
    ''' Fin du premier mois
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_DateFinMois1 As Date
    Public Property DateFinMois1() As Date
        Get
            Return m_DateFinMois1
        End Get
        Set(ByVal value As Date)
            m_DateFinMois1 = value
        End Set
    End Property

    ''' <summary>
    ''' Deuxieme mois à afficher (à partir du jour de départ) de type DateDuPremierJour
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_DateFinMois2 As Date
    Public Property DateFinMois2() As Date
        Get
            Return m_DateFinMois2
        End Get
        Set(ByVal value As Date)
            m_DateFinMois2 = value
        End Set
    End Property

    ''' <summary>
    ''' La marge gauche du calendrier en pixel
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_MargeX As Integer
    ''' <summary>
    ''' MargeX, MargeY, EspaceEntreCalendrier and the row and day sizes are all set by
    ''' Initialise_ImgCalendrier on each run.
    ''' </summary>
    Public Property MargeX() As Integer
        Get
            Return m_MargeX
        End Get
        Set(ByVal value As Integer)
            m_MargeX = value
        End Set
    End Property

    ''' <summary>
    ''' La marge superieure du calendrier en pixel
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_MargeY As Integer
    Public Property MargeY() As Integer
        Get
            Return m_MargeY
        End Get
        Set(ByVal value As Integer)
            m_MargeY = value
        End Set
    End Property

    ''' <summary>
    ''' l'espace entre les deux calendriers
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_EspaceEntreCalendrier As Integer
    Public Property EspaceEntreCalendrier() As Integer
        Get
            Return m_EspaceEntreCalendrier
        End Get
        Set(ByVal value As Integer)
            m_EspaceEntreCalendrier = value
        End Set
    End Property

    Protected m_HauteurLigneNomJour As Integer
    Public Property HauteurLigneNomJour() As Integer
        Get
            Return m_HauteurLigneNomJour
        End Get
        Set(ByVal value As Integer)
            m_HauteurLigneNomJour = value
        End Set
    End Property

    Protected m_HauteurLigneNomMois As Integer
    Public Property HauteurLigneNomMois() As Integer
        Get
            Return m_HauteurLigneNomMois
        End Get
        Set(ByVal value As Integer)
            m_HauteurLigneNomMois = value
        End Set
    End Property

    Protected m_LargeurCaseJour As Integer
    Public Property LargeurCaseJour() As Integer
        Get
            Return m_LargeurCaseJour
        End Get
        Set(ByVal value As Integer)
            m_LargeurCaseJour = value
        End Set
    End Property

    Protected m_NbPeriodeInJour As Integer
    Public Property NbPeriodeInJour() As Integer
        Get
            Return m_NbPeriodeInJour
        End Get
        Set(ByVal value As Integer)
            m_NbPeriodeInJour = value
        End Set
    End Property

    Protected m_LargeurPeriodeDecompositionJour As Integer
    Public Property LargeurPeriodeDecompositionJour() As Integer
        Get
            Return m_LargeurPeriodeDecompositionJour
        End Get
        Set(ByVal value As Integer)
            m_LargeurPeriodeDecompositionJour = value
        End Set
    End Property

    Protected m_HauteurLigneJourSemaine As Single
    Public Property HauteurLigneJourSemaine() As Single
        Get
            Return m_HauteurLigneJourSemaine
        End Get
        Set(ByVal value As Single)
            m_HauteurLigneJourSemaine = value
        End Set
    End Property

    ''' <summary>
    ''' Height of every item row; event bars take this height minus 10.
    ''' </summary>
    Protected m_HauteurLigneItem As Integer = 25
    Public Property HauteurLigneItem() As Integer
        Get
            Return m_HauteurLigneItem
        End Get
        Set(ByVal value As Integer)
            m_HauteurLigneItem = value
        End Set
    End Property

    Protected m_LargeurCaseHeure As Integer
    Public Property LargeurCaseHeure() As Integer
        Get
            Return m_LargeurCaseHeure
        End Get
        Set(ByVal value As Integer)
            m_LargeurCaseHeure = value
        End Set
    End Property

    ''' <summary>
    ''' Largeur totale de l'image contenant toutle planning (dimenssion max de la page)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_LargeurImgCalendrier As Integer
    ''' <summary>
    ''' Set by Initialise_ImgParamDeChaqueChantier from the calendar widths plus 20.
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
    ''' Hauteur totale de l'image contenant tout le planning (dimmenssion max de la page)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_HauteurImgCalendrier As Integer
    ''' <summary>
    ''' Set by DetermineHauteurImgCalendrier, then raised by 1000 for the layer bitmaps.
    ''' </summary>
    Public Property HauteurImgCalendrier() As Integer
        Get
            Return m_HauteurImgCalendrier
        End Get
        Set(ByVal value As Integer)
            m_HauteurImgCalendrier = value
        End Set
    End Property

    Protected m_HauteurLigneHeureJour As Single
    Public Property NHauteurLigneJourSemaine() As Single
        Get
            Return m_HauteurLigneHeureJour
        End Get
        Set(ByVal value As Single)
            m_HauteurLigneHeureJour = value
        End Set
    End Property

    ''' <summary>
    ''' La liste contenant l'ensemble des jours fériés de l'annee en cours
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ListJourFerie As JourFerieList
    Public Property ListJourFerie() As JourFerieList
        Get
            Return m_ListJourFerie
        End Get
        Set(ByVal value As JourFerieList)
            m_ListJourFerie = value
        End Set
    End Property

    ''' <summary>
    ''' Cette image sera utilisée pour dessiner le calendrier vierge (Image complete du planning de l'ensemble des chantiers concernés avec 1 ou 2 mois par chantier)
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ImageCalendrierVierge As Bitmap
    ''' <summary>
    ''' The assembled image, created before the layers. It receives both layers and is then cut
    ''' into pages.
    ''' </summary>
    Property ImageCalendrierVierge() As Bitmap
        Get
            Return m_ImageCalendrierVierge
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierVierge = value
        End Set
    End Property

    ''' <summary>
    ''' Cette image sera utilisée pour dessiner le calendrier vierge du calendrier 1 du chantier à imprimer
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ImageCalendrierViergeCal1 As Bitmap
    ''' <summary>
    ''' Layer holding calendar 1 of every site; transparent wherever nothing is drawn.
    ''' </summary>
    Property ImageCalendrierViergeCal1() As Bitmap
        Get
            Return m_ImageCalendrierViergeCal1
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierViergeCal1 = value
        End Set
    End Property

    ''' <summary>
    ''' Cette image sera utilisée pour dessiner le calendrier vierge du calendrier 2 du chantier à imprimer
    ''' </summary>
    ''' <remarks></remarks>
    Protected m_ImageCalendrierViergeCal2 As Bitmap
    Property ImageCalendrierViergeCal2() As Bitmap
        Get
            Return m_ImageCalendrierViergeCal2
        End Get
        Set(ByVal value As Bitmap)
            m_ImageCalendrierViergeCal2 = value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Creates every service through ServiceFactory. It is called by the constructor and again
    ''' at the start of each dessinePlanning.
    ''' </summary>
    Protected Sub InitialiseInterface()
        svcAgence = ServiceFactory.CreateServiceAgence()
        svcChantier = ServiceFactory.CreateServiceChantier
        svcJourFerie = ServiceFactory.CreateServiceJourFerie()
        svcParametrageGeneral = ServiceFactory.CreateServiceParametrageGeneral()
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
        svcInstaller = ServiceFactory.CreateServiceInstaller()
        svcLocalisation = ServiceFactory.CreateServiceLocalisation()
    End Sub

    Sub New()
        InitialiseInterface()
    End Sub

    ''' <summary>
    ''' controle d'impression
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ImprimePlanning()
        ' Order matters here. The document must exist before AddPage, and the first page must
        ' exist before drawing, because DecoupeImageForMultiplePage draws its first strip onto
        ' that page and adds the other pages itself. Saving comes last, once all pages exist.
        CreateDocument()
        AddPage()
        GenereAndPrintPlanning()
        EnregistreDocument()
    End Sub

    ''' <summary>
    ''' Methode permettant de déterminer les dates de début et fin d'affichage (correspondant au mois1 et mois2)
    ''' Ces dates seront utilisées pour requeter les locations à afficher dans le planning.
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <remarks></remarks>
    Protected Sub initialise_date(ByVal _objParamCal As ParametrageCalendrier)
        ' Sets one calendar's month fields and the matching m_DateDebutMoisN and
        ' m_DateFinMoisN from CalendarSelectionStart. Modes 1 and 3 behave alike, as do 2 and
        ' 4; any other mode changes nothing.
        Dim currentDate As Date = m_CalendarSelectionStart
        If m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then

            ' Calendar 1 shows the month of CalendarSelectionStart; the day is ignored in
            ' these modes.
            If _objParamCal.IdCalendrier = 1 Then
                _objParamCal.AnneeCourante = currentDate.Year
                _objParamCal.MoisCourant = currentDate.Month
                _objParamCal.NbJourDansMois = Date.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.DernierJourDuMois = getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.PremierJourDuMois = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                ' Month name in the current culture.
                _objParamCal.NomMoisCourant = currentDate.ToString("MMMM")
                m_DateDebutMois1 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                ' The month ends at midnight on its last day.
                m_DateFinMois1 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day)

            Else
                ' Calendar 2 shows the following month. AddMonths carries the year over, so
                ' month 12 is followed by month 1 of the next year.
                Dim dt As Date = m_CalendarSelectionStart.AddMonths(1)
                _objParamCal.MoisCourant = dt.Month
                _objParamCal.AnneeCourante = dt.Year
                _objParamCal.NbJourDansMois = Date.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.DernierJourDuMois = getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.PremierJourDuMois = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = dt.ToString("MMMM")
                m_DateDebutMois2 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                m_DateFinMois2 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day)
            End If
        ElseIf m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Journalier OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.JournalierAvecChantier Then
            ' In modes 2 and 4 the day is also kept in JourCourant, but the bounds still cover
            ' the whole month.
            If _objParamCal.IdCalendrier = 1 Then
                _objParamCal.AnneeCourante = currentDate.Year
                _objParamCal.MoisCourant = currentDate.Month
                _objParamCal.JourCourant = currentDate.Day
                _objParamCal.NbJourDansMois = Date.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.DernierJourDuMois = getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.PremierJourDuMois = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = currentDate.ToString("MMMM")
                m_DateDebutMois1 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                m_DateFinMois1 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day)
            Else
                ' Calendar 2 starts from the next day, which lies in the same month except on
                ' a month's last day.
                Dim dt As Date = m_CalendarSelectionStart.AddDays(1)
                _objParamCal.MoisCourant = dt.Month
                _objParamCal.AnneeCourante = dt.Year
                _objParamCal.JourCourant = dt.Day
                _objParamCal.NbJourDansMois = Date.DaysInMonth(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.DernierJourDuMois = getDernierJourMois(_objParamCal.AnneeCourante, _objParamCal.MoisCourant)
                _objParamCal.PremierJourDuMois = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                _objParamCal.NomMoisCourant = dt.ToString("MMMM")
                m_DateDebutMois2 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, 1)
                m_DateFinMois2 = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, _objParamCal.DernierJourDuMois.Day)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Methode permettant de déterminer les dates de début et fin d'affichage (correspondant au mois1 et mois2)
    ''' Ces dates seront utilisées pour requeter les locations à afficher dans le planning.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub initialise_date(ByVal _Chantier As Chantier)
        ' Same rules as the ParametrageCalendrier overload, applied to both calendars of the
        ' site at once. m_DateDebutMois1/2 end with this site's values, which are the same for
        ' every site.
        Dim currentDate As Date = m_CalendarSelectionStart
        If m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Mensuel OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.MensuelMulti Then

            _Chantier.ParamCal1.AnneeCourante = currentDate.Year
            _Chantier.ParamCal1.MoisCourant = currentDate.Month
            _Chantier.ParamCal1.NbJourDansMois = Date.DaysInMonth(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            _Chantier.ParamCal1.DernierJourDuMois = getDernierJourMois(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            _Chantier.ParamCal1.PremierJourDuMois = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            _Chantier.ParamCal1.NomMoisCourant = currentDate.ToString("MMMM")
            m_DateDebutMois1 = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            m_DateFinMois1 = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, _Chantier.ParamCal1.DernierJourDuMois.Day)


            Dim dt As Date = m_CalendarSelectionStart.AddMonths(1)
            _Chantier.ParamCal2.MoisCourant = dt.Month
            _Chantier.ParamCal2.AnneeCourante = dt.Year
            _Chantier.ParamCal2.NbJourDansMois = Date.DaysInMonth(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            _Chantier.ParamCal2.DernierJourDuMois = getDernierJourMois(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            _Chantier.ParamCal2.PremierJourDuMois = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            _Chantier.ParamCal2.NomMoisCourant = dt.ToString("MMMM")
            m_DateDebutMois2 = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            m_DateFinMois2 = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, _Chantier.ParamCal2.DernierJourDuMois.Day)

        ElseIf m_ModeAffichagePlanning = ModeAffichagePlanningEnum.Journalier OrElse m_ModeAffichagePlanning = ModeAffichagePlanningEnum.JournalierAvecChantier Then
            _Chantier.ParamCal1.AnneeCourante = currentDate.Year
            _Chantier.ParamCal1.MoisCourant = currentDate.Month
            _Chantier.ParamCal1.JourCourant = currentDate.Day
            _Chantier.ParamCal1.NbJourDansMois = Date.DaysInMonth(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            _Chantier.ParamCal1.DernierJourDuMois = getDernierJourMois(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant)
            _Chantier.ParamCal1.PremierJourDuMois = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            _Chantier.ParamCal1.NomMoisCourant = currentDate.ToString("MMMM")
            m_DateDebutMois1 = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, 1)
            m_DateFinMois1 = New Date(_Chantier.ParamCal1.AnneeCourante, _Chantier.ParamCal1.MoisCourant, _Chantier.ParamCal1.DernierJourDuMois.Day)

            Dim dt As Date = m_CalendarSelectionStart.AddDays(1)
            _Chantier.ParamCal2.MoisCourant = dt.Month
            _Chantier.ParamCal2.AnneeCourante = dt.Year
            _Chantier.ParamCal2.JourCourant = dt.Day
            _Chantier.ParamCal2.NbJourDansMois = Date.DaysInMonth(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            _Chantier.ParamCal2.DernierJourDuMois = getDernierJourMois(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant)
            _Chantier.ParamCal2.PremierJourDuMois = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            _Chantier.ParamCal2.NomMoisCourant = dt.ToString("MMMM")
            m_DateDebutMois2 = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, 1)
            m_DateFinMois2 = New Date(_Chantier.ParamCal2.AnneeCourante, _Chantier.ParamCal2.MoisCourant, _Chantier.ParamCal2.DernierJourDuMois.Day)
        End If
    End Sub


    Private Function getDernierJourMois(ByVal _annee As Integer, ByVal _mois As Integer) As Date
        Dim outilsDate As New PersoDateTools()
        Return outilsDate.GetLastDayOfThisMonth(_annee, _mois)
    End Function

    ''' <summary>
    ''' Crée un nouveau document Pdf
    ''' </summary>
    ''' <remarks></remarks> 
    Protected Sub CreateDocument()
        'Crée un document 
        m_DocumentPdf = New Pdf.PdfDocument()
    End Sub


    ''' <summary>
    ''' Ajoute une page supplémentaire au document
    ''' </summary>
    ''' <remarks></remarks> 
    Protected Sub AddPage()
        'Ajoute une nouvelle page 
        m_page = New PdfSharp.Pdf.PdfPage
        ' Each call adds an A4 landscape page and replaces m_page, m_gfx and
        ' m_ImagePageVierge, so later drawing always targets the newest page.
        m_page.Size = PdfSharp.PageSize.A4
        m_page.Orientation = PdfSharp.PageOrientation.Landscape
        ' Page size in pixels at 100 per inch: a page 8.27 inches high gives about 827.
        m_HauteurPage = 100.0 * m_page.Height.Inch
        m_LargeurPage = 100.0 * m_page.Width.Inch
        m_DocumentPdf.AddPage(m_page)
        'Création d'une image en mémoire pour préparer l'impression
        m_ImagePageVierge = New Bitmap(m_LargeurPage, m_HauteurPage, PixelFormat.Format32bppArgb)
        ' Each page gets its own new transparent bitmap and XGraphics, so nothing from a
        ' previous strip carries over.
        m_gfx = XGraphics.FromPdfPage(m_page)
    End Sub

    ''' <summary>
    ''' Enregistre le Document et affiche l'apercu dans Adobe Reader
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnregistreDocument()
        ' The path comes back from PdfTools.EnregistreDocumentPdf and is opened for preview.
        Dim pdfFileName As String = String.Empty
        pdfFileName = m_pdfTools.EnregistreDocumentPdf(m_DocumentPdf)
        m_pdfTools.AfficheDocumentPdf(pdfFileName)
    End Sub

    ''' <summary>
    ''' Créer un planning et l'envoie sur l'imprimante choisie
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub GenereAndPrintPlanning()
        'Création du planning vierge
        dessinePlanning()
    End Sub

    ''' <summary>
    ''' Créé l'image contenant le planning
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub dessinePlanning()


        ' Nothing is drawn unless CalendarSelectionStart is after a fixed early cutoff.
        ' ImprimePlanning then saves the page it already added, left blank.
        If m_CalendarSelectionStart > New Date(2000, 1, 1) Then

            Dim MyCtrlProgressBarSimple As New CtrlProgressBarSimple()
            MyCtrlProgressBarSimple.ProgressBar1.Value = 0
            MyCtrlProgressBarSimple.ProgressBar1.Maximum = 10
            MyCtrlProgressBarSimple.TitreProgressBar = "Génération du planning, merci de patienter..."
            MyCtrlProgressBarSimple.Label1.Text = ""
            MyCtrlProgressBarSimple.Label1.Visible = False
            MyCtrlProgressBarSimple.AfficheUniquementBoutonFermer = True

            Dim frmMyContainer As FrmContainer = New FrmContainer(MyCtrlProgressBarSimple)

            frmMyContainer.FormBorderStyle = FormBorderStyle.FixedDialog
            frmMyContainer.Location = New Point(My.Computer.Screen.WorkingArea.Width / 2, My.Computer.Screen.WorkingArea.Height / 2)
            frmMyContainer.Show()
            Try

            ''... Charge le chantier
            CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 1

            ' The services are created again on every run, in addition to the creation in the
            ' constructor.
            InitialiseInterface()
            ' Active sites only. 0 keeps all of them; a positive value keeps just that site.
            ChargeChantier(m_RestrictionAffichageIdChantier)

            '... Charge les jours feriés
            ChargeJourFerie()

            '... Charge les Agences
            ChargeAgence()

            CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 2


            ' Clears the caches that ChargeItemDuChantier fills on its first call and reuses
            ' for the following sites, so each run loads items and links once.
            m_ListAllLienEvtItemCal1 = Nothing
            m_ListAllLienEvtItemCal2 = Nothing
            m_ListAllItem = Nothing
            m_ListAllLienItemChantier = Nothing
            m_ListChantierAvecItem.Clear()

            If m_ListChantier IsNot Nothing AndAlso m_ListChantier.Count > 0 Then

                ' initialise_date also sets m_DateDebutMois1/2 and m_DateFinMois1/2. They
                ' depend only on CalendarSelectionStart, so every site gets the same months,
                ' and the location query below can use them.
                For Each ch As Chantier In m_ListChantier

                    ' ParamCal2 is created only together with ParamCal1. A site whose
                    ' ParamCal1 is already set is expected to have ParamCal2 too.
                    If ch.ParamCal1 Is Nothing Then
                        ch.ParamCal1 = New ParametrageCalendrier
                        ch.ParamCal1.IdCalendrier = 1
                        ch.ParamCal1.IdChantier = ch.IdChantier
                        ch.ParamCal2 = New ParametrageCalendrier
                        ch.ParamCal2.IdCalendrier = 2
                        ch.ParamCal2.IdChantier = ch.IdChantier

                    End If
                    '... Initialise les paramètres des calendriers du chantier
                    initialise_date(ch)

                    ''... Charge la liste des items du chantier à partir des iditem déjà chargés
                    ChargeItemDuChantier(ch)

                Next
                CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 3

                ''... Charge toutes les locations (locations non liées à un chantier) du calendrier 1
                ChargeAllLocationInPeriodeCal1()
                ChargeAllLocationInPeriodeCal2()

                CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 4


                ' When no site has items, all loaded sites are kept. After this line both
                ' fields refer to the same list object.
                If m_ListChantierAvecItem.Count = 0 Then m_ListChantierAvecItem = m_ListChantier
                ' This loop must follow ChargeAllLocationInPeriodeCal1, because each site's
                ' locations are picked from m_ListAllLocationPeriodeCal1.
                For Each ch As Chantier In m_ListChantierAvecItem

                    ''... Charge les locations du chantier (A ce stade, si on determine que le chantier ne contient pas de location
                    ''... le chantier est retiré de la liste des chantiers à integrer a l'affichage)
                    ChargeLocationDuChantier(ch)

                Next
                CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 5

                '... Initialise les caracteristiques des pinceaux, polices, etc... 
                Initialise_PenBrushFont()

                ' The duplicate counts must exist before Initialise_ImgCalendrier, which sizes
                ' the images from them.
                For Each ch As Chantier In m_ListChantierAvecItem
                    ''... Recherche les location en doublon par jour
                    ChercheDoublonLocItemInSameDayCal1(ch)
                Next


                '... Initialise les parametres des images de chaque chantier puis celles des images elles mêmes
                Initialise_ImgCalendrier()

                CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 6

                '... Draw Planning (Dessine l'image vierge du planning pour l'ensemble des chantiers à dessiner)
                DessineImgCalendrierVierge1()
                ' Drawing the blank grids also builds each calendar's CoordonneeList, which
                ' the case search below reads, so the grids come first.
                DessineImgCalendrierVierge2()

                CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 7

                ' Fills lstCoordonneeTmp with the cases holding a location, in grid order.
                ChercheCaseUtiliseeCalendrier1()
                ChercheCaseUtiliseeCalendrier2()


                '... Dessine (remplissage des cases de couleurs et ecriture des libellé sur la barre d'evenement)
                RegroupeCaseUtiliseeCalendrier1()
                ' The bars are painted on the layers over the grid.
                RegroupeCaseUtiliseeCalendrier2()

                CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 8

                ''... Assemble les différent dessins en un seul a savoir :
                ''... Image planning - Mois 1 --> ImageCalendrierCal1
                ''... Image planning - Mois 2 --> ImageCalendrierCal2
                ''... Image planning - Mois 1 + Mois 2 --> ImageCalendrierVierge
                AssembleAllImageCalVierge()

                CType(frmMyContainer.InnerControl, CtrlProgressBarSimple).ProgressBar1.Value = 10

                '... Redimensionne l'image à imprimer par rapport à la page A4, puis coupe l'image
                '... si elle est trop longue (car trop de location) pour contenue sur une page
                DecoupeImageForMultiplePage()

                frmMyContainer.Hide()

            End If
            Finally
                frmMyContainer.Dispose()
            End Try
        End If

    End Sub


#Region "Gestion des services"

    ''' <summary>
    ''' Charge toutes les agences
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ChargeAgence()

        ' The agency list feeds the site colour strips and the bar edges. GetCouleurAgence is
        ' called on it without a null test, so it must be loaded before the bars are drawn.
        m_ListAllAgence = svcAgence.GetAgenceList()

    End Sub

    ''' <summary>
    ''' Charge tous les chantiers à afficher
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ChargeChantier(Optional ByVal _numChantier As Integer = 0)
        Dim filtreChantier As New ChantierFiltre()
        ' Only active sites are loaded.
        filtreChantier.UniquementActif = True
        If _numChantier > 0 Then
            filtreChantier.IdChantier = _numChantier
        End If
        '... Charge uniquement les chantiers actifs (à ce stade car le chargement s'effectue à partir de la liste des items)
        m_ListChantier = svcChantier.GetChantierList(filtreChantier)

    End Sub

    ''' <summary>
    ''' Charge toutes les locations concernées par la periode d'affichage du planning
    ''' </summary>
    ''' <remarks>La location n'est pas forcément associée à un chantier mais contient au moins un item qui doit être loué sur le chantier considéré</remarks>
    Protected Sub ChargeAllLocationInPeriodeCal1()

        ' A Date compared with Nothing is compared with its default value. This only checks
        ' that initialise_date has set the month bounds.
        If m_DateDebutMois1 <> Nothing And m_DateFinMois1 <> Nothing Then
            m_ListIdEvtCal1.Clear()

            '... Charge toutes les locations de la base en intervertissant les dates de debut et fin de manière à avoir les location 
            '... qui possede une date de debut ou une date de fin comprise dans le mois à afficher ou une date de debut inferieur au début du mois 
            '... à afficher et date de fin superieure à la fin du mois affichée
            m_ListAllLocationPeriodeCal1 = svcLocation.GetLocationListByPlageDate(m_DateDebutMois1, m_DateFinMois1, True)

            ' Collects the event ids of all locations in the month, whichever site they belong
            ' to.
            If m_ListAllLocationPeriodeCal1 IsNot Nothing AndAlso m_ListAllLocationPeriodeCal1.Count > 0 Then
                '... Pour chaque location de l'intervale à afficher
                For Each loc As Location In m_ListAllLocationPeriodeCal1
                    ''... récupère les identifiants des locations
                    m_ListIdEvtCal1.Add(loc.IdEvenement)
                Next

                ' Links for all these events are fetched in one call.
                m_ListAllLienEvtItemCal1 = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByListIdEvent(m_ListIdEvtCal1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Charge toutes les locations concernées par la periode d'affichage du planning
    ''' </summary>
    ''' <remarks>La location n'est pas forcément associée à un chantier mais contient au moins un item qui doit être loué sur le chantier considéré</remarks>
    Protected Sub ChargeAllLocationInPeriodeCal2()

        If m_DateDebutMois2 <> Nothing And m_DateFinMois2 <> Nothing Then
            '... Charge toutes les locations de la base en intervertissant les dates de debut et fin de manière à avoir les location 
            '... qui possede une date de debut ou une date de fin comprise dans le mois à afficher ou une date de debut inferieur au début du mois 
            '... à afficher et date de fin superieure à la fin du mois affichée
            m_ListAllLocationPeriodeCal2 = svcLocation.GetLocationListByPlageDate(m_DateDebutMois2, m_DateFinMois2, True)

        End If

    End Sub

    ''' <summary>
    ''' Cherche les locations non commencée ou terminée durant une meme journée avec des items identiques
    ''' Si oui incrémente la dictionnary avec le nombre d'items identiques par jour
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ChercheDoublonLocItemInSameDayCal1(ByVal _Chantier As Chantier)

        ' Fills ParamCal1.DictionnaryDoublonItemInSameDay with, for each item, the largest
        ' number of locations renting it within one period of the displayed month. It also
        ' adds these counts to NbLigneSuppCauseDoublonLoc. It needs LocationList and each
        ' location's LstItemLouer, so it runs after ChargeLocationDuChantier and before the
        ' image sizes are computed. Only calendar 1 is scanned.
        If _Chantier.ParamCal1.LocationList.Count > 0 Then
            ''... Init une liste d'idItem afin de recupere ceux dont le nb est superieur à 1 chez un meme loueur pour une meme période
            Dim lstEvtUnic As New List(Of Integer)
            Dim lstItemDoublons As New ItemList
            Dim lstCoupleEvtItem As New CoupleEvtItemEnDoubleInPlanningList
            Dim loc As Location
            Dim itemLoue As Item
            ' Period length in hours comes from AppContext.NbPeriodeInJour, not from
            ' m_NbPeriodeInJour: 1 gives 24 hours, 3 gives 8.
            Dim duree As Double = 24 / m_AppContext.NbPeriodeInJour
            Dim dateCase As Date = m_DateDebutMois1
            Dim dictionnaryDoublonItemInSameDay As New Dictionary(Of Integer, Integer)
            ' Steps from midnight on day 1 through the last period of the month's last day;
            ' m_DateFinMois1 is midnight on that day.
            Do While dateCase < m_DateFinMois1.AddDays(1)
                Dim dateDebutPeriode As Date = dateCase
                Dim dateFinPeriode As Date = dateCase.AddHours(duree)
                For Each loc In _Chantier.ParamCal1.LocationList
                    ' A location counts for a period when its start lies inside the period
                    ' (period start included), its end lies inside it (period end included),
                    ' or when it starts before the period and ends after it.
                    If (loc.DateDebut >= dateDebutPeriode AndAlso loc.DateDebut < dateFinPeriode) _
                        Or (loc.DateFin > dateDebutPeriode AndAlso loc.DateFin <= dateFinPeriode) _
                        Or (loc.DateDebut < dateDebutPeriode AndAlso loc.DateFin > dateFinPeriode) Then
                        '... récupère tous les items contenu dans la location
                        For Each itemLoue In If(loc.LstItemLouer, New ItemList)
                            '... Détermine le nombre d'item identiques par journée (plusieurs fois le meme idItem dans une même journée)
                            If dictionnaryDoublonItemInSameDay.ContainsKey(itemLoue.IdItem) Then
                                ' Counts every location renting the item in this period,
                                ' whether or not the pair was seen before.
                                dictionnaryDoublonItemInSameDay(itemLoue.IdItem) += 1
                            Else
                                dictionnaryDoublonItemInSameDay.Add(itemLoue.IdItem, 1)
                            End If

                            ' lstCoupleEvtItem is kept for the whole month. A (location, item)
                            ' pair already recorded as a duplicate in an earlier period is not
                            ' examined again.
                            If Not lstCoupleEvtItem.IsCoupleDejaPresent(loc.IdEvenement, itemLoue.IdItem) Then
                                ' lstEvtUnic holds the item ids met once in this period.
                                ' Meeting the same item again through another location marks
                                ' it as duplicated.
                                If lstEvtUnic.Contains(itemLoue.IdItem) Then
                                    lstItemDoublons.Add(itemLoue)
                                    lstCoupleEvtItem.Add(New CoupleEvtItemEnDoubleInPlanning(loc.IdEvenement, itemLoue.IdItem))
                                Else
                                    lstEvtUnic.Add(itemLoue.IdItem)
                                End If
                            End If
                        Next
                    End If
                Next

                '... Détermine le nombre maximum d'items identiques au sein d'une journée 
                '... (peut être plus d'une location par item. dans ce cas il faut déterminer le nombre de fois qu'est loué un item dans la journée)
                If lstItemDoublons.Count > 0 Then
                    Dim nbItemInSameDay As Integer
                    For Each it As Item In lstItemDoublons
                        nbItemInSameDay = 0
                        If dictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then
                            ' The period's count for the item, e.g. 3 when three locations
                            ' rent it that day.
                            nbItemInSameDay = (dictionnaryDoublonItemInSameDay(it.IdItem))
                        End If

                        ' Keep the largest count over all periods of the month.
                        If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then
                            If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay(it.IdItem) < nbItemInSameDay Then
                                _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay(it.IdItem) = nbItemInSameDay
                            End If
                        Else
                            _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Add(it.IdItem, nbItemInSameDay)
                        End If
                    Next

                End If
                ' The per-period working sets are emptied here; lstCoupleEvtItem is not.
                lstEvtUnic.Clear()
                lstItemDoublons.Clear()
                dictionnaryDoublonItemInSameDay.Clear()
                dateCase = dateCase.AddHours(duree)
            Loop


            ''... Calcul le nombre de ligne supplementaire nécessaire pour contenir
            ''... les lignes supplementaires dues aux doublons
            If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count > 0 Then
                ' Each duplicated item adds its full count here, and
                ' DetermineHauteurImgCalendrier later subtracts one row per duplicated item
                ' for the row it already has. An item rented by 3 locations on the same day
                ' ends with 3 rows: +3 here, -1 there.
                For Each pairDoublon As KeyValuePair(Of Integer, Integer) In _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay
                    _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc += pairDoublon.Value
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Compare les valeurs de Doublon entre mois 1 et mois 2, si mois 1 > mois 2, mois 1 prend la valeur de mois 2 et inversement
    ''' </summary>
    ''' <param name="_Chantier"></param>
    ''' <remarks></remarks>
    Protected Sub EgaliseDoublonCa1AndCal2(ByVal _Chantier As Chantier)

        Dim dictionnaryDoublonItemInSameDay As New Dictionary(Of Integer, Integer)

        If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay IsNot Nothing AndAlso _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay IsNot Nothing Then
            ''... Si les deux planning ont des dictionnary de donblon renseigné et non vide
            If _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count > 0 _
                AndAlso _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.Count > 0 Then
                dictionnaryDoublonItemInSameDay = _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay
                ''... Egaliser le nombre d'item au nb d'items identiques le plus grand pour un Idem identique
                For Each pairDoublon As KeyValuePair(Of Integer, Integer) In _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay
                    ''... Si due côté le dictionary contient le même id item : Si valeur cal1 < valeur cal2 valeur cal1 = valeur cal2
                    If dictionnaryDoublonItemInSameDay.ContainsKey(pairDoublon.Key) Then

                        Dim currentPair = dictionnaryDoublonItemInSameDay.Single(Function(paire) paire.Key = pairDoublon.Key)
                        If currentPair.Value < pairDoublon.Value Then
                            dictionnaryDoublonItemInSameDay(pairDoublon.Key) = pairDoublon.Value
                        End If
                    Else
                        ''... Si l'item id n'existe pas, on ajout dans le dico
                        dictionnaryDoublonItemInSameDay.Add(pairDoublon.Key, pairDoublon.Value)
                    End If
                Next
            ElseIf _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count > 0 _
                AndAlso _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.Count = 0 Then
                dictionnaryDoublonItemInSameDay = _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay
            ElseIf _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay.Count = 0 _
                AndAlso _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay.Count > 0 Then
                dictionnaryDoublonItemInSameDay = _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay
            Else
                '... Si aucun des dictionnary n'est renseigné, ca porte pas a conséquence, 
                '... puisque les deux dictionnary seront affectés avec un dictionnary vide
            End If

            ''... Détermine le nombre de ligne nécessaire pour contenir les doublons
            If dictionnaryDoublonItemInSameDay.Count > 0 Then
                For Each pairDoublon As KeyValuePair(Of Integer, Integer) In dictionnaryDoublonItemInSameDay
                    _Chantier.ParamCal1.NbLigneSuppCauseDoublonLoc += pairDoublon.Value - 1
                    _Chantier.ParamCal2.NbLigneSuppCauseDoublonLoc += pairDoublon.Value - 1
                Next
            End If

            _Chantier.ParamCal1.DictionnaryDoublonItemInSameDay = dictionnaryDoublonItemInSameDay
            _Chantier.ParamCal2.DictionnaryDoublonItemInSameDay = dictionnaryDoublonItemInSameDay
        End If


    End Sub

    ''' <summary>
    ''' Charge les items légués sur le chantier considéré
    ''' </summary>
    ''' <param name="_Chantier"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub ChargeItemDuChantier(ByVal _Chantier As Chantier)

        ' The lists are reset first, so a site with no matching item ends with empty lists and
        ' is not added to m_ListChantierAvecItem.
        _Chantier.ParamCal1.ItemList = New ItemList
        _Chantier.ParamCal2.ItemList = New ItemList
        _Chantier.LstItemRattacher = New ItemList

        ' Items are loaded for the first site of a run and reused for the following ones.
        If m_ListAllItem Is Nothing OrElse m_ListAllItem.Count = 0 Then

            ' A keyword restricts the loaded items; an empty keyword loads all of them.
            If m_RestrictionAffichageMotCle <> String.Empty Then
                Dim filtreItem As New ItemFiltre
                filtreItem.MotCle = m_RestrictionAffichageMotCle
                m_ListAllItem = svcItem.GetItemListByFiltre(filtreItem, m_AppContext.ModeClassementItem, "")
            Else
                m_ListAllItem = svcItem.GetItemList(m_AppContext.ModeClassementItem)
            End If
        End If

        ' Site-item links are loaded once per run, like the items.
        If m_ListAllLienItemChantier Is Nothing OrElse m_ListAllLienItemChantier.Count = 0 Then
            ''... Recupere tous les liens entre Chantier et item
            m_ListAllLienItemChantier = svcChantier.GetLienChantierItemList()
        End If

        ''... Si on a un item pour un chantier donnés
        ''... et si ce chantier a des items lié, on ajoute ce chantier à la liste des items à imprimer
        If m_ListAllItem IsNot Nothing AndAlso m_ListAllItem.Count > 0 _
            AndAlso m_ListAllLienItemChantier IsNot Nothing AndAlso m_ListAllLienItemChantier.Count > 0 _
            Then


            Dim lstGroupeItemInt As New List(Of Integer)
            Dim lstIdGroupeItemAffiche As List(Of Integer) = m_AppContext.DisplayedIdtemGroupList


            ' With a group restriction, the list holds that id only if it is among
            ' AppContext's displayed groups. Otherwise the list stays empty and the site gets
            ' no items.
            If m_RestrictionAffichageIdGroupItem > 0 Then
                ''... Si on dois filtre sur un groupe particulié, on initialise la liste avec l'id recu
                If lstIdGroupeItemAffiche IsNot Nothing AndAlso lstIdGroupeItemAffiche.Count > 0 Then
                    For Each idGroupe As Integer In lstIdGroupeItemAffiche

                        If idGroupe = m_RestrictionAffichageIdGroupItem Then
                            lstGroupeItemInt.Add(idGroupe)
                        End If

                    Next
                End If
            Else
                ' Without a restriction, all displayed groups are used. This is the AppContext
                ' list itself, not a copy.
                lstGroupeItemInt = lstIdGroupeItemAffiche
            End If


            If lstGroupeItemInt IsNot Nothing AndAlso lstGroupeItemInt.Count > 0 Then


                ''... Recupere tous les items du chantier en cours en base
                Dim lstItemDuChantierRech As New ItemList
                ' RestrictionAffichageIdItem > 0 narrows the site's items to that one item; 0
                ' applies no item filter.
                If m_RestrictionAffichageIdItem > 0 Then
                    lstItemDuChantierRech = m_ListAllItem.getListItemByIdChantierAndGroupItemAAfficher(_Chantier.IdChantier, m_ListAllLienItemChantier, lstGroupeItemInt, m_RestrictionAffichageIdItem)
                Else
                    lstItemDuChantierRech = m_ListAllItem.getListItemByIdChantierAndGroupItemAAfficher(_Chantier.IdChantier, m_ListAllLienItemChantier, lstGroupeItemInt, 0)
                End If

                ''... Trie la liste par rapport au champ Ordre 
                lstItemDuChantierRech.Sort(Function(x As Item, y As Item) x.OrdreAffichage.CompareTo(y.OrdreAffichage))

                ''... Affecte les item au calendrier1 
                _Chantier.ParamCal1.ItemList = lstItemDuChantierRech
                ''... Affecte les items au calendrier 2
                _Chantier.ParamCal2.ItemList = lstItemDuChantierRech

                ''... Sauve la liste des items rattaché au chantier
                _Chantier.LstItemRattacher = lstItemDuChantierRech

                ' One ItemList object is shared by both calendars and LstItemRattacher. It is
                ' sorted by OrdreAffichage with List.Sort, which is not stable, so items with
                ' equal order may swap. Only sites with at least one item are printed.
                If _Chantier.LstItemRattacher IsNot Nothing AndAlso _Chantier.LstItemRattacher.Count > 0 Then
                    ''... Ajoute le chantier à présenter à la liste des chantier à imprimer
                    m_ListChantierAvecItem.Add(_Chantier)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recupère les locations pour le chantier en cours
    ''' </summary>
    ''' <param name="_chantier"></param>
    ''' <remarks></remarks>
    Protected Sub ChargeLocationDuChantier(ByVal _chantier As Chantier)


        ''... On sauve les location dans le parametre calendrier 
        ''... (pour se le fera au fur et à mesure du chargement des locations )

        ''' ''... Pour la liste des locations à travailler dans l'onglet Gestion des Chantier
        _chantier.ParamCal1.LocationList = New LocationList
        ' Picks the site's own locations from the month-wide list; locations of other sites
        ' are left out.
        If m_ListAllLocationPeriodeCal1 IsNot Nothing AndAlso m_ListAllLocationPeriodeCal1.Count > 0 Then
            For Each loc As Location In m_ListAllLocationPeriodeCal1
                If loc.IdChantier = _chantier.IdChantier Then
                    _chantier.ParamCal1.LocationList.Add(loc)
                End If
            Next

            ''... Recherche tous les items loues sur la location
            RechercheItemLouer(_chantier.ParamCal1)
        End If

        ''' ''... Pour la liste des locations à travailler dans l'onglet Gestion des Chantier
        _chantier.ParamCal2.LocationList = New LocationList
        ' When m_ListAllLocationPeriodeCal2 is Nothing or empty, calendar 2 keeps an empty
        ' list and no item search is made.
        If m_ListAllLocationPeriodeCal2 IsNot Nothing AndAlso m_ListAllLocationPeriodeCal2.Count > 0 Then
            For Each loc As Location In m_ListAllLocationPeriodeCal2
                If loc.IdChantier = _chantier.IdChantier Then
                    _chantier.ParamCal2.LocationList.Add(loc)
                End If
            Next

            ''... Recherche tous les item associé par leur id et idItem à la location
            ''... et somme leur quantité a la quantité déjà affecté si ils sont deja presents dans la location
            RechercheItemLouer(_chantier.ParamCal2)
        End If
    End Sub

    ''' <summary>
    ''' Charge les items loués par location
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <remarks></remarks>
    Protected Sub RechercheItemLouer(ByVal _objParamCal As ParametrageCalendrier)

        ''' version avec LienItemAccessoireChantierEventEtape

        ''... Contient la liste des items déjà associés à la location
        Dim lstItemDeLaLoc As New List(Of Integer)
        ''... Contient la liste des identifiant de toutes les locations
        Dim lstIdEvtDeLaLoc As New List(Of Integer)

        ''... Si la location contient des location
        If _objParamCal.LocationList IsNot Nothing Then

            ''... Pour chaque location
            For Each loc As Location In _objParamCal.LocationList
                ''... Ajoute l'id de la location dans la liste
                lstIdEvtDeLaLoc.Add(loc.IdEvenement)
            Next


            ''... Alimente la varible m_ListLienEvtItemCal1 ou m_ListLienEvtItemCal2 suivant l'id du calendrier
            Dim lstLienItemAccessoireEvtCal As LienItemAccessoireChantierEventEtapeList = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByListIdEvent(lstIdEvtDeLaLoc)


            ''... Pour chaque location
            For Each loc As Location In _objParamCal.LocationList
                ''... Détermine le nombre de même item dans la location pour connaitre
                ''... si son dédoublement à affecter ou non à l'événement considéré

                lstItemDeLaLoc.Clear()

                ''... Pour chaque lien trouvé entre l'item et l'evenement
                For Each lien In lstLienItemAccessoireEvtCal
                    ''... Si on à le même événement
                    If lien.IdEvenement = loc.IdEvenement Then
                        ''... Et que la lsite des item de la location est à nothing
                        ''... On instancie la liste des item de la location
                        If loc.LstItemLouer Is Nothing Then
                            ' LstItemLouer is created only when at least one link points to
                            ' this location.
                            loc.LstItemLouer = New ItemList
                        End If

                        ''... Si pour cet événement, on a pas déjà traituter avec cet item
                        If Not lstItemDeLaLoc.Contains(lien.IdItem) Then
                            ''... On affecte l'item à la location
                            For Each itemTmp As Item In _objParamCal.ItemList
                                ' Only items shown for this site are attached; links to other
                                ' items are ignored.
                                If itemTmp.IdItem = lien.IdItem Then
                                    ' The attached objects are the same Item instances as in
                                    ' the calendar's ItemList.
                                    loc.LstItemLouer.Add(itemTmp)
                                    ' Each item is attached once per location, however many
                                    ' links point to it; quantities are not summed.
                                    lstItemDeLaLoc.Add(itemTmp.IdItem)
                                End If
                            Next
                        End If
                    End If
                Next
            Next


        End If
    End Sub


#End Region

#Region " Access to base donnée "

    ''' <summary>
    ''' Charge les jours feriés de la base Access
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ChargeJourFerie()
        m_ListJourFerie = New JourFerieList
        m_ListJourFerie = svcJourFerie.GetJourFerieList()
    End Sub

    ''' <summary>
    ''' Return True si Dimanche ou Jour fériés
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function IsDimancheOuJourFerie(ByVal value As Date) As Boolean

        If value.DayOfWeek = DayOfWeek.Sunday Then
            Return True
        Else
            Return IsJourFerie(value)
        End If

    End Function

    ''' <summary>
    ''' Return True si Samedi - Dimanche ou Jour fériés
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function IsSamediDimancheOuJourFerie(ByVal value As Date) As Boolean
        If value.DayOfWeek = DayOfWeek.Sunday Or value.DayOfWeek = DayOfWeek.Saturday Then
            Return True
        Else
            Return IsJourFerie(value)
        End If
    End Function


    ''' <summary>
    ''' Return True si Jour fériés
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function IsJourFerie(ByVal value As Date) As Boolean

        ' These fixed days count as holidays in every year, whatever the holiday list holds.
        If value.Day = 1 And value.Month = 1 Then Return True   'Jour de l'An on Fermé
        If value.Day = 1 And value.Month = 5 Then Return True   '1er Mai Fete du travail on ferme
        If value.Day = 8 And value.Month = 5 Then Return True   '8 Mai pot de départ en vacance
        If value.Day = 14 And value.Month = 7 Then Return True   '14 Juillet On ferme
        If value.Day = 15 And value.Month = 8 Then Return True   '15 Aout On ferme
        If value.Day = 1 And value.Month = 11 Then Return True   '1 Novembre On ferme
        If value.Day = 11 And value.Month = 11 Then Return True   '11 Novembre On ferme
        If value.Day = 25 And value.Month = 12 Then Return True   '25 décembre On ferme

        If Me.m_ListJourFerie IsNot Nothing Then
            For Each jf As JourFerie In Me.m_ListJourFerie
                ' Compares with value.Date, so a list entry matches only when it is stored
                ' without a time part.
                If value.Date = jf.DateJourFerie Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function


#End Region

    ''' <summary>
    ''' Initialisation des variables de Pinceaux, de Pen et de Font
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Initialise_PenBrushFont()

        ' These formats, pens, brushes and fonts are recreated on each run. The drawing
        ' routines read them, so this must run before DessineImgCalendrierVierge.
        m_FormatTextCenter = New StringFormat(StringFormatFlags.NoClip) 'Texte centré
        m_FormatTextLeft = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextRight = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextTop = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextMiddle = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextBottom = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextMiddleAndCenter = New StringFormat(StringFormatFlags.NoClip)
        m_FormatTextVerticalAndMiddle = New StringFormat(StringFormatFlags.NoClip) 'Texte Vertical dans sa case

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
        ' Setting FormatFlags replaces the NoClip flag given to the constructor.
        m_FormatTextVerticalAndMiddle.FormatFlags = StringFormatFlags.DirectionVertical

        ' in real world, you should be aware that pens,
        ' brushes and Fonts belong to the operating system,
        m_PenForJourNormal = New Pen(Color.DarkRed, 1)
        m_PenForJourWeekEnd = New Pen(Color.DarkSlateBlue, 1)
        m_PenForNomMois = New Pen(Color.Red, 1)
        m_PenForNomItem = New Pen(Color.Red, 1)
        m_PenForJourCaseDeTravail = New Pen(Color.RoyalBlue, 1)
        m_PenForBarreEvent = New Pen(Color.Green, 1)
        m_PenForLocationSelected = New Pen(Color.Tomato, 1)
        m_PenForCaseSelected = New Pen(Color.Red, 1)


        ' so they should be disposed when Not
        ' needed to free operating system resources. 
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

        ' Alpha 40 out of 255 gives a translucent blue over the case.
        m_BrushForRemplissageCaseSelected = New SolidBrush(Color.FromArgb(40, 0, 0, 255))
        m_BrushForRemplissageCodeChantier = New SolidBrush(Color.Silver)

        m_FontForLettreJourNormal = New Font("Courrier New", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLettreJourWeekEnd = New Font("Courrier New", 8, FontStyle.Bold, GraphicsUnit.Point)

        m_FontForNomMois = New System.Drawing.Font("Verdana", 10, FontStyle.Bold Or FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomItem = New Font("Verdana", 7, FontStyle.Bold, GraphicsUnit.Point)
        m_FontForNomItemHorsLoc = New Font("Verdana", 7, FontStyle.Strikeout, GraphicsUnit.Point)
        m_FontForJourCaseTravail = New Font("Courrier New", 6, FontStyle.Regular, GraphicsUnit.Point)

        m_FontForBarreEvent = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
        m_FontForLocationSelected = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)

    End Sub


    ''' <summary>
    ''' Initialise les paramètre de construction de l'image d'impression
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Initialise_ImgCalendrier()

        ' Base day width in pixels for one period per day.
        Dim hauteurLigneItemBase As Integer = 20

        ' Always one period per day here. The day and period widths below derive from it, so
        ' it must be set first.
        m_NbPeriodeInJour = 1

        m_MargeX = 10
        m_MargeY = 10
        m_HauteurLigneNomMois = 25
        ' Day width = 20 + 10 per extra period: 20 pixels for 1 period, 30 for 2.
        m_LargeurCaseJour = hauteurLigneItemBase + ((NbPeriodeInJour - 1) * 10)    '20px
        ' Period width = day width / number of periods: 20 for 1 period, 15 for 2.
        m_LargeurPeriodeDecompositionJour = m_LargeurCaseJour / m_NbPeriodeInJour
        m_HauteurLigneJourSemaine = 18
        m_EspaceEntreCalendrier = 10

        ' Replaces any value given through EspaceEntreChantier.
        m_EspaceEntreChantier = 30

        ''... Determine la hauteur de l'image par rapport au contenue 
        ''... cette procedure initialise aussi quelques variables de dimenssion de l'image
        DetermineHauteurImgCalendrier()

        ' This step needs HauteurTotalChantier from DetermineHauteurImgCalendrier, and it sets
        ' m_LargeurImgCalendrier, which the bitmaps below use. Keep the three steps in this
        ' order.
        Initialise_ImgParamDeChaqueChantier()

        ''... Redefini la hauteur de l'image calendrier à partir des valeurs
        ''... initialisées par la procedure précedente a savoir 
        ''... hauteurImageCalendrier (variable drivée de la variable globale hauteur)  qui contient la hauteur en fonction de l'ensemble
        ''... du planning initialisé dans la variable m_hauteurImageCalendrier et qui pourra changer en fonction de la page suivante d'affichage
        m_ImageCalendrierVierge = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier + 500, PixelFormat.Format32bppArgb)

        ' The calendar layers get 1000 spare rows and the assembled image 500. Rows of a layer
        ' below the assembled image's height are not copied onto it.
        m_HauteurImgCalendrier = m_HauteurImgCalendrier + 1000
        ' A new Format32bppArgb bitmap starts fully transparent, which lets both layers be
        ' drawn onto the assembled image without hiding each other.
        m_ImageCalendrierViergeCal1 = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)
        m_ImageCalendrierViergeCal2 = New Bitmap(m_LargeurImgCalendrier, m_HauteurImgCalendrier, PixelFormat.Format32bppArgb)

    End Sub

    ''' <summary>
    ''' Initialise pour chaque chantier les paramètres necessaire à l'affichage
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Initialise_ImgParamDeChaqueChantier()

        ' X stays 0, so the X terms below add nothing. Y is the running top of the current
        ' site.
        Dim X As Integer = 0
        Dim Y As Integer = 0

        For Each chantierCourant As Chantier In m_ListChantierAvecItem

            chantierCourant.ParamCal1.MargeX = m_MargeX
            ' Sites are stacked vertically. Each one starts at the previous site's top plus
            ' its HauteurTotalChantier plus m_EspaceEntreChantier.
            chantierCourant.ParamCal1.MargeY = m_MargeY + Y
            ' The item-name column is 250 pixels wide, on calendar 1 only.
            chantierCourant.ParamCal1.LargeurCaseItem = 250
            chantierCourant.ParamCal1.HauteurLigneNomMois = m_HauteurLigneNomMois
            chantierCourant.ParamCal1.HauteurLignejourSemaine = m_HauteurLigneJourSemaine
            chantierCourant.ParamCal1.LargeurCaseJour = m_LargeurCaseJour                   '20px
            chantierCourant.ParamCal1.LargeurPeriodeInJour = m_LargeurPeriodeDecompositionJour
            chantierCourant.ParamCal1.HauteurLigne = m_HauteurLigneItem
            ' Right edge of calendar 1: 10 + 250 + 20 x 31 = 880 for a 31-day month with the
            ' default sizes.
            chantierCourant.ParamCal1.XFinCalendrier = chantierCourant.ParamCal1.MargeX + chantierCourant.ParamCal1.LargeurCaseItem + (chantierCourant.ParamCal1.LargeurCaseJour * chantierCourant.ParamCal1.NbJourDansMois)
            ' The bottom edge uses HauteurTotalChantier, so DetermineHauteurImgCalendrier must
            ' have run first.
            chantierCourant.ParamCal1.YFinCalendrier = chantierCourant.ParamCal1.MargeY + chantierCourant.ParamCal1.HauteurTotalChantier
            chantierCourant.ParamCal1.LargeurImgCalendrier = chantierCourant.ParamCal1.XFinCalendrier + X
            chantierCourant.ParamCal1.HauteurImgCalendrier = chantierCourant.ParamCal1.YFinCalendrier + X
            ' The month header width equals the day columns: 880 - 250 - 10 = 620 = 20 x 31.
            chantierCourant.ParamCal1.LargeurLigneNomMois = chantierCourant.ParamCal1.LargeurImgCalendrier - chantierCourant.ParamCal1.LargeurCaseItem - chantierCourant.ParamCal1.MargeX - X

            m_CurrentParamCal1 = chantierCourant.ParamCal1

            ''.. Simulate ImgCal2
            chantierCourant.ParamCal2.MargeY = m_MargeY + Y
            ' Calendar 2 has no item-name column and shares calendar 1's rows.
            chantierCourant.ParamCal2.LargeurCaseItem = 0
            ' Calendar 2 starts 10 pixels right of calendar 1, at 890 in the example above.
            chantierCourant.ParamCal2.MargeX = chantierCourant.ParamCal1.XFinCalendrier + m_EspaceEntreCalendrier
            chantierCourant.ParamCal2.HauteurLigneNomMois = m_HauteurLigneNomMois
            chantierCourant.ParamCal2.HauteurLignejourSemaine = m_HauteurLigneJourSemaine
            chantierCourant.ParamCal2.LargeurCaseJour = m_LargeurCaseJour
            chantierCourant.ParamCal2.LargeurPeriodeInJour = m_LargeurPeriodeDecompositionJour
            chantierCourant.ParamCal2.HauteurLigne = m_HauteurLigneItem
            chantierCourant.ParamCal2.XFinCalendrier = chantierCourant.ParamCal2.MargeX + chantierCourant.ParamCal2.LargeurCaseItem + (chantierCourant.ParamCal2.LargeurCaseJour * chantierCourant.ParamCal2.NbJourDansMois)
            ' Calendar 2 gets the same bottom as calendar 1, so both months share row
            ' positions.
            chantierCourant.ParamCal2.YFinCalendrier = chantierCourant.ParamCal1.YFinCalendrier
            ' Width of calendar 2 plus the gap: for a 30-day month, 1490 - 890 + 10 = 610.
            chantierCourant.ParamCal2.LargeurImgCalendrier = chantierCourant.ParamCal2.XFinCalendrier - chantierCourant.ParamCal2.MargeX + m_EspaceEntreCalendrier + X
            chantierCourant.ParamCal2.HauteurImgCalendrier = chantierCourant.ParamCal2.YFinCalendrier + X
            ' Header width of calendar 2: 610 - 10 = 600 = 20 x 30.
            chantierCourant.ParamCal2.LargeurLigneNomMois = chantierCourant.ParamCal2.LargeurImgCalendrier - (2 * X) - chantierCourant.ParamCal1.MargeX

            ''... En cas de mode d'affichage 1
            If Not m_NbPlanningAAfficher = 2 Then
                ''... Initialise le calendrier 2 comme un calendrier vide, (en largeur et hauteur)
                chantierCourant.ParamCal2.LargeurImgCalendrier = 0
                ' With one planning, calendar 2 takes no width in the image.
                chantierCourant.ParamCal2.HauteurImgCalendrier = 0
            End If

            m_CurrentParamCal2 = chantierCourant.ParamCal2

            ''... Affecte l'espace entre les chantier a imprimer
            Y = Y + chantierCourant.ParamCal1.HauteurTotalChantier + m_EspaceEntreChantier
            ' Image width = both calendars + 20: 880 + 610 + 20 = 1510 with two plannings, 900
            ' with one. All sites show the same months, so the value left by the last site
            ' equals any other.
            m_LargeurImgCalendrier = chantierCourant.ParamCal1.LargeurImgCalendrier + chantierCourant.ParamCal2.LargeurImgCalendrier + 20

        Next

    End Sub


    ''' <summary>
    ''' Determine la hauteur de l'image à imprimer
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub DetermineHauteurImgCalendrier()

        ' Computes the pixel height of the assembled image and, for each site,
        ' HauteurTotalChantier for both calendars. It needs LstItemRattacher and the duplicate
        ' counts, so it runs after ChercheDoublonLocItemInSameDayCal1.
        Dim nbChantier As Integer = m_ListChantierAvecItem.Count

        Dim hauteurTotaleLigneNomMois As Integer = m_HauteurLigneNomMois * nbChantier
        Dim hauteurTotaleLigneNomJour As Integer = m_HauteurLigneJourSemaine * nbChantier
        ' Top and bottom margin for each site.
        Dim hauteurMargeY As Integer = (m_MargeY * nbChantier) * 2
        Dim nbLigneSuppCauseDoublonLoc As Integer = 0
        Dim yHauteurLigneItem As Integer = 0
        Dim NbLigneMasquant As Integer = 0
        Dim totalLigneSuppDoublon As Integer = 0
        For Each chantierCourant As Chantier In m_ListChantierAvecItem

            If chantierCourant.LstItemRattacher IsNot Nothing Then
                yHauteurLigneItem = yHauteurLigneItem + (m_HauteurLigneItem * chantierCourant.LstItemRattacher.Count)
                nbLigneSuppCauseDoublonLoc = (m_HauteurLigneItem * chantierCourant.ParamCal1.NbLigneSuppCauseDoublonLoc)
                NbLigneMasquant = (m_HauteurLigneItem * chantierCourant.ParamCal1.DictionnaryDoublonItemInSameDay.Count)

                ' Site height = item rows + month line + weekday line + extra duplicate rows -
                ' one row per duplicated item. With 4 items, one of them on 3 rows, and a
                ' 25-pixel row: 100 + 25 + 18 + 75 - 25 = 193.
                chantierCourant.ParamCal1.HauteurTotalChantier = (m_HauteurLigneItem * chantierCourant.LstItemRattacher.Count) _
                    + m_HauteurLigneNomMois + m_HauteurLigneJourSemaine + nbLigneSuppCauseDoublonLoc - NbLigneMasquant
                chantierCourant.ParamCal2.HauteurTotalChantier = (m_HauteurLigneItem * chantierCourant.LstItemRattacher.Count) _
                    + m_HauteurLigneNomMois + m_HauteurLigneJourSemaine + nbLigneSuppCauseDoublonLoc - NbLigneMasquant
                totalLigneSuppDoublon += nbLigneSuppCauseDoublonLoc - NbLigneMasquant
            End If

        Next

        ' The total adds the margins, the two header lines per site, the item rows and one gap
        ' per site.
        m_HauteurImgCalendrier = hauteurMargeY + hauteurTotaleLigneNomMois + hauteurTotaleLigneNomJour _
            + yHauteurLigneItem + (nbChantier * m_EspaceEntreChantier) + totalLigneSuppDoublon
        ' Keeps the bitmap height above zero, since Bitmap rejects a zero dimension.
        If m_HauteurImgCalendrier = 0 Then m_HauteurImgCalendrier = 500 'contrôle en cas de depassement de capacité
    End Sub

    ''' <summary>
    ''' Dessine le calendrier (Fond du planning) du premier calendrier
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DessineImgCalendrierVierge1()

        ' Sites whose EstActif is False get no grid, even though they are in the list.
        For Each chantierCourant As Chantier In m_ListChantierAvecItem
            If chantierCourant.EstActif Then
                DessineImgCalendrierVierge(chantierCourant.ParamCal1)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Dessine le calendrier (Fond du planning) du second calendrier
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DessineImgCalendrierVierge2()

        ' Calendar 2 is drawn only when two plannings are requested.
        If m_NbPlanningAAfficher = 2 Then

            For Each chantierCourant As Chantier In m_ListChantierAvecItem
                If chantierCourant.EstActif Then
                    DessineImgCalendrierVierge(chantierCourant.ParamCal2)
                End If
            Next

        End If


    End Sub

    ''' <summary>
    ''' Dessine le calendrier vierge (correspondant à l'image qui contient le planning vierge)
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <remarks></remarks>
    Private Sub DessineImgCalendrierVierge(ByVal _objParamCal As ParametrageCalendrier)
        ' Create a Graphics object to draw on bitmap
        Dim g As Graphics
        ' Each calendar draws on its own layer bitmap.
        If _objParamCal.IdCalendrier = 1 Then
            g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
        Else
            g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
        End If


        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        'coordonnée de la case Nom mois (en haut a gauche)
        Dim xDebutCaseMois As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        ' From here the *Fin* values are widths and heights passed to the drawing routines,
        ' not end coordinates.
        Dim xFinCaseMois As Single = _objParamCal.LargeurLigneNomMois
        Dim yDebutCaseMois As Single = _objParamCal.MargeY
        Dim yFinCaseMois As Single = _objParamCal.HauteurLigneNomMois

        'coordonnée de la case Jour semaine (lettre)
        Dim xDebutCaseLettreJour As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim xFinCaseLettreJour As Single = _objParamCal.LargeurCaseJour
        Dim yDebutCaseLettreJour As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim yFinCaseLettreJour As Single = _objParamCal.HauteurLignejourSemaine

        ''... Coordonnée de la case rectangle avant case lettre jour
        Dim xDebutCaseRectangleAvantLettreJour As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim xFinCaseRectangleAvantLettreJour As Single = _objParamCal.LargeurPeriodeInJour
        Dim yDebutCaseRectangleAvantLettreJour As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim yFinCaseRectangleAvantLettreJour As Single = _objParamCal.HauteurLignejourSemaine

        ''... Coordonnées de la case code chantier (dans la colonne des items, sur la ligne des lettres jour)
        Dim xDebutCaseCodeChantier As Single = _objParamCal.MargeX
        Dim xFinCaseCodeChantier As Single = _objParamCal.LargeurCaseItem
        Dim yDebutCaseCodeChantier As Single = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        Dim yFinCaseCodeChantier As Single = _objParamCal.HauteurLignejourSemaine


        ''... Coordonnées des cases de calendrier 1 pour les IdItem
        Dim xDebutCaseItem As Single = _objParamCal.MargeX
        Dim xFinCaseItem As Single = _objParamCal.LargeurCaseItem
        ' Item rows start below the month line and the weekday line.
        Dim yDebutCaseItem As Single = (_objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine)
        Dim yFinCaseItem As Single = _objParamCal.HauteurLigne

        ''... Coordonnée de la première case item, dans ce cas xDebutCaseItem represente la marge + taille de la case item
        Dim xDebutCaseJourLoc As Single = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        Dim xFinCaseJourLoc As Single = _objParamCal.LargeurCaseJour
        Dim yDebutCaseJourLoc As Single = yDebutCaseItem
        Dim yFinCaseJourLoc As Single = _objParamCal.HauteurLigne
        Dim xDebutCaseMoisSuivant As Single
        Dim yDebutCaseMoisSuivant As Single
        Dim xDebutCaseJour As Single
        Dim yDebutCaseJour As Single
        ' moisEnCours counts the rows drawn so far across all items of this calendar; it is
        ' not reset between items.
        Dim moisEnCours As Short = 0
        Dim jourEnCours As Short
        Dim dateJourEnCours As Date

        Dim pm As New PersoDateTools

        ' Recomputes this calendar's month fields and m_DateDebutMois1/2 from
        ' CalendarSelectionStart, giving the same values initialise_date(Chantier) set
        ' earlier.
        initialise_date(_objParamCal)


        ' Coordinates are rebuilt on each draw, so a later run does not append to earlier
        ' cases. CoordonneeList must already exist, because the Add calls do not create it.
        If _objParamCal.CoordonneeList IsNot Nothing Then _objParamCal.CoordonneeList.Clear()
        Dim dateEnCoursMois = CDate("01/" & CStr(_objParamCal.MoisCourant) & "/" & _objParamCal.AnneeCourante)
        ''dessine le mois en cours en dernier (Basé sur lle mois saisie en base de donnnée)
        DessineNomMois(g, _objParamCal, xDebutCaseMois, yDebutCaseMois, xFinCaseMois, yFinCaseMois)

        xDebutCaseMoisSuivant = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
        yDebutCaseMoisSuivant = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois
        ' Header cases get a placeholder date earlier than the cutoff tested in
        ' ChercheCaseUtilisee, so they never receive a location.
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, jourEnCours, xDebutCaseMois, yDebutCaseMois, xDebutCaseMoisSuivant, yDebutCaseMoisSuivant,
                                          New Date(1900, 1, 1), False, False, False, 1)
        DessineRectangleAvantJourSemaine(g, _objParamCal, xDebutCaseCodeChantier, yDebutCaseCodeChantier, xFinCaseCodeChantier, yFinCaseCodeChantier)
        RenseigneListeCoordoneeCalendrier(_objParamCal, 0, jourEnCours, xDebutCaseCodeChantier, yDebutCaseCodeChantier, xFinCaseCodeChantier, yFinCaseCodeChantier,
                                          New Date(1900, 1, 1), False, False, True, 1)
        DessineLigneLettreJourSemaine(g, _objParamCal, xDebutCaseLettreJour, yDebutCaseLettreJour, xFinCaseLettreJour, yFinCaseLettreJour)


        ''... dessine les jours de travail pour chaque items
        Dim currentNumItem As Integer
        Dim YDebutCaseInitial As Single
        Dim dimensionEntreeCase As Single
        ' Items are drawn in ItemList order, which ChargeItemDuChantier sorted by
        ' OrdreAffichage.
        For Each it As Item In _objParamCal.ItemList

            currentNumItem = 1

            If _objParamCal.DictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then
                ' An item with duplicates gets as many rows as its largest same-day count;
                ' every other item gets one row.
                currentNumItem = _objParamCal.DictionnaryDoublonItemInSameDay.Single(Function(x) x.Key = it.IdItem).Value
            End If

            For idcaseItem As Integer = 1 To currentNumItem
                jourEnCours = 0
                ' moisEnCours is incremented before use, so the y values computed from it
                ' below are the bottom edge of the current row.
                moisEnCours += 1

                xDebutCaseJour = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
                yDebutCaseJour = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine + (moisEnCours * _objParamCal.HauteurLigne)
                ' The name cell is stored by its bottom-right corner: its right edge is where
                ' the day area starts, and yDebutCaseJour is the row's bottom.
                RenseigneListeCoordoneeCalendrier(_objParamCal, it.IdItem, jourEnCours, xDebutCaseItem, yDebutCaseItem, xDebutCaseJour, yDebutCaseJour,
                                                  New Date(1900, 1, 1), False, True, False, idcaseItem)

                ''... changer certaine variable pour le cas ou il y à plusieurs locations pour un items sur un même jour
                If currentNumItem = 1 Then
                    ' A single-row item gets its name cell at once.
                    DessineNomItem(it, g, _objParamCal, xDebutCaseItem, yDebutCaseItem, xFinCaseItem, yFinCaseItem)
                Else
                    If idcaseItem = 1 Then
                        ' For a multi-row item the name cell is drawn once, at its last row,
                        ' from the first row's top with the summed height. Three rows of 25
                        ' give one 75-pixel cell.
                        YDebutCaseInitial = yDebutCaseItem
                        dimensionEntreeCase = 0
                    End If
                    dimensionEntreeCase = dimensionEntreeCase + yFinCaseItem
                    If idcaseItem = currentNumItem Then
                        DessineNomItem(it, g, _objParamCal, xDebutCaseItem, YDebutCaseInitial, xFinCaseItem, dimensionEntreeCase)
                    End If
                End If

                jourEnCours = 0
                ' One column per day of the month; initialise_date set NbJourDansMois.
                For jour As Short = 1 To _objParamCal.NbJourDansMois

                    jourEnCours = jour
                    ' Built from year, month and day numbers, so it does not depend on culture.
                    dateJourEnCours = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, jourEnCours)


                    ' End corner of the day case: x just after this day's column, y at the
                    ' row's bottom.
                    xDebutCaseMoisSuivant = _objParamCal.MargeX + _objParamCal.LargeurCaseItem + (jourEnCours * _objParamCal.LargeurCaseJour)
                    yDebutCaseMoisSuivant = _objParamCal.MargeY + _objParamCal.HauteurLigneNomMois + _objParamCal.HauteurLignejourSemaine + (_objParamCal.HauteurLigne * moisEnCours)
                    ' Day cases are selectable and carry the duplicate row number of their
                    ' row.
                    RenseigneListeCoordoneeCalendrier(_objParamCal, it.IdItem, jourEnCours, xDebutCaseJourLoc, yDebutCaseJourLoc, xDebutCaseMoisSuivant, yDebutCaseMoisSuivant,
                                                      dateJourEnCours, True, False, False, idcaseItem)
                    ' The day width is passed, but DessineCaseDeTravail sizes each period with
                    ' the period width instead.
                    DessineCaseDeTravail(jour, g, _objParamCal, xDebutCaseJourLoc, yDebutCaseJourLoc, xFinCaseJourLoc, yFinCaseJourLoc, currentNumItem, idcaseItem)

                    xDebutCaseJourLoc = xDebutCaseJourLoc + _objParamCal.LargeurCaseJour

                Next
                ' Next row: move down one row and back to the first day column.
                yDebutCaseItem = yDebutCaseItem + _objParamCal.HauteurLigne
                yDebutCaseJourLoc = yDebutCaseItem
                xDebutCaseJourLoc = _objParamCal.MargeX + _objParamCal.LargeurCaseItem
            Next

        Next ''... fin boucle sur les items à afficher
    End Sub

    ''' <summary>
    ''' Dessine une case de travail et le jour qui lui correspond
    ''' </summary>
    ''' <param name="NumJour">correspond au numéro du jour à traiter du mois</param>
    ''' <param name="_g">corespond à l'image sur laquelle on dessine</param>
    ''' <param name="_objParamCal">correspond au parametrage du calendrier</param>
    ''' <param name="_xDebutCase"></param>
    ''' <param name="_yDebutCase"></param>
    ''' <param name="_largeurCase"></param>
    ''' <param name="_hauteurCase"></param>
    ''' <remarks></remarks>
    Private Sub DessineCaseDeTravail(ByVal NumJour As Int16, ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier,
                                     ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single,
                                     Optional ByVal _nbLignePourItem As Integer = 1, Optional ByVal _NumLigneDoublon As Integer = 1)

        ' Built from year, month and day numbers, so it does not depend on culture.
        Dim dateJour As New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, NumJour)

        Dim myRect As Rectangle
        Dim brushRemplissageJourNormal As New SolidBrush(Color.MintCream)
        Dim brushRemplissageJourWeekend As New SolidBrush(Color.OldLace)
        Dim brushTexteJour As New SolidBrush(Color.DarkKhaki)
        Dim penContourCase As New Pen(Color.RoyalBlue, 1)
        Dim penForNumLigneDoublon As New Pen(Color.DarkKhaki, 1)
        Dim penForNumLigneHid As New Pen(Color.Turquoise, 2)
        penForNumLigneHid.DashStyle = Drawing2D.DashStyle.Dash

        '... La case représente une journée, il faut donc dessiner le nombre de période par jour
        For i As Integer = 0 To NbPeriodeInJour - 1
            ' One rectangle per period: with 2 periods and a 30-pixel day, rectangles at x and
            ' x + 15, each 15 pixels wide.
            myRect = New Rectangle(_xDebutCase + (m_LargeurPeriodeDecompositionJour * i), _yDebutCase, m_LargeurPeriodeDecompositionJour, _hauteurCase)
            _g.DrawRectangle(penContourCase, myRect)

            ''... Si un item est présent plus d'une fois par jour il faut ajouter une ligne de 
            ''... different couleur qui indique qu'un doublon existe
            If _nbLignePourItem > 1 AndAlso _NumLigneDoublon > 1 Then
                ''... Ligne normale ajoutée pour la case du doublon
                _g.DrawLine(penForNumLigneDoublon, New Point(_xDebutCase + (m_LargeurPeriodeDecompositionJour * i), _yDebutCase), New Point(_xDebutCase + (m_LargeurPeriodeDecompositionJour * i) + m_LargeurPeriodeDecompositionJour, _yDebutCase))
                ' Rows after the first of a duplicated item get a solid top line, overdrawn by
                ' a 2-pixel dashed line that marks them as extra rows.
                _g.DrawLine(penForNumLigneHid, New Point(_xDebutCase + (m_LargeurPeriodeDecompositionJour * i), _yDebutCase), New Point(_xDebutCase + (m_LargeurPeriodeDecompositionJour * i) + m_LargeurPeriodeDecompositionJour, _yDebutCase))
            End If
            ' Saturdays are shaded as non-working only when neither Saturday nor Sunday is a
            ' working day. Otherwise only Sundays and holidays are shaded.
            If Not m_AppContext.SamediEstJourOuvrer And Not m_AppContext.DimancheEstJourOuvrer Then
                If (IsSamediDimancheOuJourFerie(dateJour)) Then
                    _g.FillRectangle(brushRemplissageJourWeekend, myRect)
                Else
                    _g.FillRectangle(brushRemplissageJourNormal, myRect)
                End If
            Else
                If (IsDimancheOuJourFerie(dateJour)) Then
                    _g.FillRectangle(brushRemplissageJourWeekend, myRect)
                Else
                    _g.FillRectangle(brushRemplissageJourNormal, myRect)
                End If
            End If
            ' The day number is repeated in every period of every row.
            _g.DrawString(NumJour.ToString, m_FontForJourCaseTravail, brushTexteJour, myRect, m_FormatTextMiddleAndCenter)
        Next
        brushRemplissageJourNormal.Dispose()
        brushRemplissageJourWeekend.Dispose()
        brushTexteJour.Dispose()
        penContourCase.Dispose()
        penForNumLigneDoublon.Dispose()
        penForNumLigneHid.Dispose()
    End Sub
    ''' <summary>
    ''' Dessine la ligne de 29, ..., 31 janv..., 1 à 28 fév...., 1 à 31 mars... etc...
    ''' </summary>
    ''' <param name="_g"></param>
    ''' <param name="_objParamCal"></param>
    ''' <param name="_xDebutCase"></param>
    ''' <param name="_yDebutCase"></param>
    ''' <param name="_largeurCase"></param>
    ''' <param name="_hauteurCase"></param>
    ''' <remarks></remarks>
    Private Sub DessineLigneLettreJourSemaine(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier,
                                              ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)

        Dim myRect As Rectangle
        Dim jourEnCours As Int16 = 0
        Dim dateJourEnCours As Date
        Dim pm As New PersoDateTools

        Dim penContourJourWeekEnd As New Pen(Color.DarkSlateBlue, 1)
        Dim penContourJourNormal As New Pen(Color.DarkRed, 1)

        Dim brushRemplissageJourWeekend As New SolidBrush(Color.Khaki)
        Dim brushRemplissageJourNormal As New SolidBrush(Color.Beige)

        Dim BrushForTexteLettreJourWeekEnd As New SolidBrush(Color.DarkOliveGreen)
        Dim BrushForLettreJourNormal As New SolidBrush(Color.DarkGreen)

        ' One weekday cell per day, moving right by LargeurCaseJour. The colours follow the
        ' same weekend rule as the work cases.
        For jour As Integer = 1 To _objParamCal.NbJourDansMois

            myRect = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)

            jourEnCours += 1
            ' Built from numbers, as for the day cases.
            dateJourEnCours = New Date(_objParamCal.AnneeCourante, _objParamCal.MoisCourant, jourEnCours)

            If Not m_AppContext.SamediEstJourOuvrer And Not m_AppContext.DimancheEstJourOuvrer Then
                If (IsSamediDimancheOuJourFerie(dateJourEnCours)) Then
                    _g.DrawRectangle(penContourJourWeekEnd, myRect)
                    _g.FillRectangle(brushRemplissageJourWeekend, myRect)
                    ' The weekday is passed as a number, with Sunday as 0.
                    _g.DrawString(pm.GetNomJourSemaine2Lettre(CType(dateJourEnCours.DayOfWeek, Int16)), m_FontForLettreJourWeekEnd, BrushForTexteLettreJourWeekEnd, myRect, m_FormatTextMiddleAndCenter)
                Else
                    _g.DrawRectangle(penContourJourNormal, myRect)
                    _g.FillRectangle(brushRemplissageJourNormal, myRect)
                    _g.DrawString(pm.GetNomJourSemaine2Lettre(CType(dateJourEnCours.DayOfWeek, Int16)), m_FontForLettreJourNormal, BrushForLettreJourNormal, myRect, m_FormatTextMiddleAndCenter)

                End If

            Else
                If (IsDimancheOuJourFerie(dateJourEnCours)) Then
                    _g.DrawRectangle(penContourJourWeekEnd, myRect)
                    _g.FillRectangle(brushRemplissageJourWeekend, myRect)
                    _g.DrawString(pm.GetNomJourSemaine2Lettre(CType(dateJourEnCours.DayOfWeek, Int16)), m_FontForLettreJourWeekEnd, BrushForTexteLettreJourWeekEnd, myRect, m_FormatTextMiddleAndCenter)
                Else
                    _g.DrawRectangle(penContourJourNormal, myRect)
                    _g.FillRectangle(brushRemplissageJourNormal, myRect)
                    _g.DrawString(pm.GetNomJourSemaine2Lettre(CType(dateJourEnCours.DayOfWeek, Int16)), m_FontForLettreJourNormal, BrushForLettreJourNormal, myRect, m_FormatTextMiddleAndCenter)
                End If

            End If

            _xDebutCase = _xDebutCase + _objParamCal.LargeurCaseJour

        Next

    End Sub


    ''' <summary>
    ''' Dessine un rectangle avant la ligne des lettre jour semaine
    ''' </summary>
    ''' <param name="_g"></param>
    ''' <param name="_objParamCal"></param>
    ''' <param name="_xDebutCase"></param>
    ''' <param name="_yDebutCase"></param>
    ''' <param name="_largeurCase"></param>
    ''' <param name="_hauteurCase"></param>
    ''' <remarks></remarks>
    Private Sub DessineRectangleAvantJourSemaine(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier,
                                                 ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)

        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        Dim myRect As Rectangle
        Dim penContourCodeChantier As New Pen(Color.Red, 1)
        Dim BrushForFilForeNomMois As New SolidBrush(Color.Silver)
        Dim brushTexteCodeChantier As New SolidBrush(Color.DarkSlateGray)

        ' Only calendar 1 has the item column, so only calendar 1 shows the site code.
        If _objParamCal.IdCalendrier = 1 Then
            ''dessine le mois en cours en dernier (Basé sur lle mois saisie en base de donnnée)
            myRect = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            _g.FillRectangle(BrushForFilForeNomMois, myRect)
            ' GetById looks the site up in m_ListChantier. The sites drawn here come from that
            ' list in dessinePlanning.
            _g.DrawString(m_ListChantier.GetById(_objParamCal.IdChantier).CodeAffaire, m_FontForNomMois, brushTexteCodeChantier, myRect, m_FormatTextMiddleAndCenter)


            ' The agency border is drawn after the text, over the cell's edge.
            AjouteCouleurAgence(_g, _objParamCal, _xDebutCase, _yDebutCase, _largeurCase, _hauteurCase, myRect)

        Else
        End If
    End Sub

    ''' <summary>
    ''' Ajoute la couleur de l'agence autour du nom du chantier s'il est renseigné
    ''' </summary>
    ''' <param name="_g"></param>
    ''' <param name="_objParamCal"></param>
    ''' <param name="_xDebutCase"></param>
    ''' <param name="_yDebutCase"></param>
    ''' <param name="_largeurCase"></param>
    ''' <param name="_hauteurCase"></param>
    ''' <param name="rectAvantJourSemaine"></param>
    ''' <remarks></remarks>
    Private Sub AjouteCouleurAgence(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier,
                                                 ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single,
                                                 ByVal rectAvantJourSemaine As Rectangle)
        ' Nothing is drawn unless the site, its agency and a non-empty agency colour all
        ' exist.
        If m_ListChantier IsNot Nothing AndAlso m_ListAllAgence IsNot Nothing AndAlso _objParamCal.IdChantier > 0 Then

            Dim ch As Chantier = m_ListChantier.GetById(_objParamCal.IdChantier)

            If ch IsNot Nothing Then

                If ch.IdAgence > 0 Then

                    Dim ag As Agence = m_ListAllAgence.GetById(ch.IdAgence)
                    If ag IsNot Nothing AndAlso ag.CouleurAgence IsNot Nothing AndAlso ag.CouleurAgence <> "" Then

                        ' CouleurAgence must hold an Integer in text form; a non-numeric value
                        ' throws InvalidCastException.
                        Dim PenForCouleurAgence As New Pen(Color.FromArgb(CType(ag.CouleurAgence, Integer)), 1)
                        Dim brushForCouleurAgence As New SolidBrush(Color.FromArgb(CType(ag.CouleurAgence, Integer)))

                        ' A 5-pixel strip of the agency colour goes on the left of the code
                        ' cell, and a 1-pixel border in the same colour goes round the whole
                        ' cell.
                        Dim rect As New Rectangle(_xDebutCase, _yDebutCase, 5, _hauteurCase)
                        _g.DrawRectangle(PenForCouleurAgence, rectAvantJourSemaine)
                        _g.FillRectangle(brushForCouleurAgence, rect)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Private post read headings for both Calendar -- Cal 1 --> month one  / Cal 2 --> month two
    ''' </summary>
    ''' <param name="_g"></param>
    ''' <param name="_objParamCal"></param>
    ''' <param name="_xDebutCase"></param>
    ''' <param name="_yDebutCase"></param>
    ''' <param name="_largeurCase"></param>
    ''' <param name="_hauteurCase"></param>
    ''' <remarks></remarks>
    Private Sub DessineNomMois(ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier,
                               ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)

        _g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        _g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        _g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

        ' The width is LargeurLigneNomMois, the span of the day columns: 620 pixels for 31
        ' days.
        Dim myRect As Rectangle = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
        Dim penContourMois As New Pen(Color.Red, 1)
        Dim BrushForFilForeNomMois As New SolidBrush(Color.DarkSlateGray)
        Dim brushTexteMois As New SolidBrush(Color.White)

        ''dessine le mois en cours en dernier (Basé sur lle mois saisie en base de donnnée)
        _g.DrawRectangle(penContourMois, myRect)
        _g.FillRectangle(BrushForFilForeNomMois, myRect)
        ControlPaint.DrawBorder3D(_g, myRect, Border3DStyle.SunkenInner)
        ' Month name in the current culture, followed by the year.
        _g.DrawString(_objParamCal.NomMoisCourant & " " & _objParamCal.AnneeCourante, m_FontForNomMois, brushTexteMois, myRect, m_FormatTextMiddleAndCenter)

    End Sub

    ''' <summary>
    ''' Dessine une case par rapport à un item pour le premier calendrier à sa ligne correspondante 
    ''' </summary>
    ''' <param name="_it"></param>
    ''' <param name="_g"></param>
    ''' <param name="_objParamCal"></param>
    ''' <param name="_xDebutCase"></param>
    ''' <param name="_yDebutCase"></param>
    ''' <param name="_largeurCase"></param>
    ''' <param name="_hauteurCase"></param>
    ''' <remarks></remarks>
    Private Sub DessineNomItem(ByVal _it As Item, ByVal _g As Graphics, ByVal _objParamCal As ParametrageCalendrier,
                               ByVal _xDebutCase As Single, ByVal _yDebutCase As Single, ByVal _largeurCase As Single, ByVal _hauteurCase As Single)


        ' Calendar 2 has no item column, so nothing is drawn for it.
        If _objParamCal.IdCalendrier = 1 Then
            Dim myRect As Rectangle = New Rectangle(_xDebutCase, _yDebutCase, _largeurCase, _hauteurCase)
            Dim brushTexteItem As New SolidBrush(Color.DarkRed)
            Dim penContourItem As New Pen(Color.Red, 1)
            Dim BrushForFilForeNomMois As New SolidBrush(Color.WhiteSmoke)


            _g.DrawRectangle(penContourItem, myRect)
            _g.FillRectangle(BrushForFilForeNomMois, myRect)
            ' Labels over 45 characters are cut to 44 plus "..."; a label of exactly 45
            ' characters is drawn whole.
            If _it.Libelle.Length > 45 Then
                ' Items not in rental state are drawn struck through.
                If _it.EtatLocation Then
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItem, brushTexteItem, myRect, m_FormatTextMiddle)
                Else
                    _g.DrawString(_it.Libelle.Substring(0, 44) & "...", m_FontForNomItemHorsLoc, brushTexteItem, myRect, m_FormatTextMiddle)
                End If

            Else
                If _it.EtatLocation Then
                    _g.DrawString(_it.Libelle, m_FontForNomItem, brushTexteItem, myRect, m_FormatTextMiddle)
                Else
                    _g.DrawString(_it.Libelle, m_FontForNomItemHorsLoc, brushTexteItem, myRect, m_FormatTextMiddle)
                End If

            End If

        Else


        End If


    End Sub


    ''' <summary>
    ''' Renseigne la position des case du calendrier en fonction de la date, de l'id item, de l'id de la case
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <param name="_idItem"></param>
    ''' <param name="_idCase"></param>
    ''' <param name="_xDebutCase"></param>
    ''' <param name="_yDebutCase"></param>
    ''' <param name="_xFinCase"></param>
    ''' <param name="_yFinCase"></param>
    ''' <param name="_dateCase"></param>
    ''' <param name="_caseSelectionnable"></param>
    ''' <param name="_caseEstNomItem"></param>
    ''' <param name="_caseEstCodeChantier"></param>
    ''' <param name="_numLigneDoublonLoc"></param>
    ''' <remarks></remarks>
    Private Sub RenseigneListeCoordoneeCalendrier(ByVal _objParamCal As ParametrageCalendrier, ByVal _IdItem As Integer, ByVal _idCase As Integer,
                                                  ByVal _xDebutCase As Single, ByVal _yDebutCase As Single,
                                                  ByVal _xFinCase As Single, ByVal _yFinCase As Single,
                                                  ByVal _dateCase As Date, ByVal _caseSelectionnable As Boolean,
                                                  ByVal _caseEstNomItem As Boolean, ByVal _caseEstCodeChantier As Boolean,
                                                  ByVal _numLigneDoublonLoc As Integer)

        ' Records one rectangle per case, with its dates and ids, for the case search. Only
        ' item day cases are split into one entry per period of the day: item id > 0,
        ' selectable, and not a name or code cell.
        Dim coord As CoordonneeCalendrier

        If _IdItem > 0 And Not _caseEstCodeChantier And Not _caseEstNomItem And _caseSelectionnable Then

            ' IdPeriodeInJour is 1-based. ConfigureCaseCoordonneeTemp tests 1 for the first
            ' period and NbPeriodeInJour for the last.
            For i As Integer = 1 To m_NbPeriodeInJour
                coord = New CoordonneeCalendrier
                coord.IdCalendrier = _objParamCal.IdCalendrier
                coord.IdItem = _IdItem
                coord.IdChantier = _objParamCal.IdChantier
                coord.IdCase = _idCase
                coord.IdPeriodeInJour = i
                ' With 2 periods of 15 pixels on a case starting at x = 260, the entries span
                ' 260 to 275 and 275 to 290.
                coord.XDebutCase = _xDebutCase + (m_LargeurPeriodeDecompositionJour * (i - 1))
                coord.XFinCase = _xDebutCase + (m_LargeurPeriodeDecompositionJour * i)
                coord.YDebutCase = _yDebutCase
                coord.YFinCase = _yFinCase
                ' Start time of the period: 00:00 and 12:00 with 2 periods.
                coord.DateCase = _dateCase.AddHours(24 / m_NbPeriodeInJour * (i - 1))
                coord.CaseSelectionnable = _caseSelectionnable
                coord.CaseEstNomItem = _caseEstNomItem
                coord.CaseEstCodeChantier = _caseEstCodeChantier
                coord.NumLigneDoublon = _numLigneDoublonLoc
                _objParamCal.CoordonneeList.Add(coord)
            Next

        Else

            ' Every other case is stored as a single entry, with the end values exactly as the
            ' caller passed them.
            coord = New CoordonneeCalendrier
            coord.IdCalendrier = _objParamCal.IdCalendrier
            coord.IdItem = _IdItem
            coord.IdChantier = _objParamCal.IdChantier
            coord.IdCase = _idCase

            coord.XDebutCase = _xDebutCase
            coord.XFinCase = _xFinCase
            coord.YDebutCase = _yDebutCase
            coord.YFinCase = _yFinCase
            coord.DateCase = _dateCase
            coord.CaseSelectionnable = _caseSelectionnable
            coord.CaseEstNomItem = _caseEstNomItem
            coord.CaseEstCodeChantier = _caseEstCodeChantier
            coord.NumLigneDoublon = _numLigneDoublonLoc
            _objParamCal.CoordonneeList.Add(coord)
        End If

    End Sub

    ''' <summary>
    ''' Recherche les cases ou un évenement est présent
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChercheCaseUtiliseeCalendrier1()

        '... créeation d'une liste d'id Element
        '... Récupere les éléments associé à l'id chantier
        '... a partir des elements récuperé, récupere les libéllés dans une liste de descripteur de liens

        '... Pour chaque chantier
        For Each ch As Chantier In m_ListChantierAvecItem

            ' The temporary list is rebuilt on each run. It receives cases in CoordonneeList
            ' order, which the bar grouping relies on.
            ch.ParamCal1.lstCoordonneeTmp = New CoordonneeCalendrierList
            ChercheCaseUtilisee(ch.ParamCal1)

            ''... 1°) Synthèse des différentes configuration possible
            'Si (MoisCoordcell > PremierJourLocMois ET MoisFincell <= DernierJourLocMois) 
            '   OU  (MoisCoordcell = PremierJourLocMois AND JourCoord = DernierJourLocJour) Then
            ''... Le mois en cours (dans la case mois) et compris entre le mois de debut et le mois de fin de la location
            ''... on accepte aussi une config particuliere ou le mois en cours est le même que le mois de début mais que le mois de fin de la loc
            ''... correspond au mois précedent. Dans ce cas il faut venir colorer la case en cours avec pour couleur l'agence de debut
            ''... 2°) Synthèse du coloriage des cases de début et de fin
            ''... Le jour en cours (dans la case de journée correspondant à la case coordonnée) doit
            ''... == au jour de début soit == au jour de fin
            ''...     A) == au jour de début
            ''... Couleur de la case sur la moitié haut droite = agence de la ville de départ
            ''...     B) == au premier jour 
            ''... Couleur de la case sur la moitié haut gauche = agence de la ville de début
            ''...     C) == au dernier du mois
            ''... Couleur de la case sur la moitié haut droite = agence de la ville de fin
            ''...     D) == au jour de fin et != au premier du mois de début
            ''... Couleur de la case sur la moitié haut gauche = agence de la ville de début
            ''...     E) == au jour de départ et != au dernier du mois de fin
            ''... Couleur de la case sur la moitié haut droite = agence de la ville de fin
        Next
    End Sub

    ''' <summary>
    ''' Recherche les cases ou un évenement est présent
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChercheCaseUtiliseeCalendrier2()

        '... Pour chaque chantier
        For Each ch As Chantier In m_ListChantierAvecItem
            ' Same as calendar 1, on calendar 2's coordinates.
            ch.ParamCal2.lstCoordonneeTmp = New CoordonneeCalendrierList
            ChercheCaseUtilisee(ch.ParamCal2)

            ''... 1°) Synthèse des différentes configuration possible
            'Si (MoisCoordcell > PremierJourLocMois ET MoisFincell <= DernierJourLocMois) 
            '   OU  (MoisCoordcell = PremierJourLocMois AND JourCoord = DernierJourLocJour) Then
            ''... Le mois en cours (dans la case mois) et compris entre le mois de debut et le mois de fin de la location
            ''... on accepte aussi une config particuliere ou le mois en cours est le même que le mois de début mais que le mois de fin de la loc
            ''... correspond au mois précedent. Dans ce cas il faut venir colorer la case en cours avec pour couleur l'agence de debut
            ''... 2°) Synthèse du coloriage des cases de début et de fin
            ''... Le jour en cours (dans la case de journée correspondant à la case coordonnée) doit
            ''... == au jour de début soit == au jour de fin
            ''...     A) == au jour de début
            ''... Couleur de la case sur la moitié haut droite = agence de la ville de départ
            ''...     B) == au premier jour 
            ''... Couleur de la case sur la moitié haut gauche = agence de la ville de début
            ''...     C) == au dernier du mois
            ''... Couleur de la case sur la moitié haut droite = agence de la ville de fin
            ''...     D) == au jour de fin et != au premier du mois de début
            ''... Couleur de la case sur la moitié haut gauche = agence de la ville de début
            ''...     E) == au jour de départ et != au dernier du mois de fin
            ''... Couleur de la case sur la moitié haut droite = agence de la ville de fin
        Next


    End Sub

    ''' <summary>
    ''' Cherche les cases ou des events sont présent
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <remarks></remarks>
    Private Sub ChercheCaseUtilisee(ByVal _objParamCal As ParametrageCalendrier)

        ' Visits cases in CoordonneeList order (row, then day, then period) and, for each
        ' case, the locations in LocationList order. This order decides which location takes
        ' which duplicate row.
        If _objParamCal.CoordonneeList IsNot Nothing Then

            For Each coordcell As CoordonneeCalendrier In _objParamCal.CoordonneeList

                ' Skips header and name cases, which carry a placeholder date earlier than
                ' this cutoff.
                If (coordcell.DateCase.Date > New Date(2000, 1, 1)) Then


                    If _objParamCal.LocationList IsNot Nothing AndAlso _objParamCal.LocationList.Count > 0 Then
                        For Each loc As Location In _objParamCal.LocationList

                            ' Date-only comparison, so every period of the start and end days
                            ' is offered. ConfigureCaseCoordonneeTemp then leaves out the
                            ' periods before the start or after the end.
                            If coordcell.DateCase.Date >= loc.DateDebut.Date AndAlso coordcell.DateCase.Date <= loc.DateFin.Date Then

                                If loc.LstItemLouer IsNot Nothing AndAlso loc.LstItemLouer.Count > 0 Then


                                    For Each it As Item In loc.LstItemLouer
                                        ' Only cases on the row of an item rented by this
                                        ' location are considered.
                                        If it.IdItem = coordcell.IdItem Then

                                            ConfigureCaseCoordonneeTemp(_objParamCal, coordcell, loc, it)
                                            ' Leaves the item loop only. The next location is
                                            ' still tried, and it is taken only if this case is
                                            ' still empty.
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
    ''' Configure la coordonnée de la case correspondant à la location
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <param name="cor"></param>
    ''' <param name="Loc"></param>
    ''' <param name="it"></param>
    ''' <remarks></remarks>
    Private Sub ConfigureCaseCoordonneeTemp(ByVal _objParamCal As ParametrageCalendrier, ByVal cor As CoordonneeCalendrier, ByVal Loc As Location, ByVal it As Item)
        ''... s'il n'existe aucune location pour la case en cours du calendrier
        ''... Si une location à déjà été traitée pour la case en cours,
        ''... on cherche a connaitre si la location qui existe est identique à la location en cours 
        ''... ou si la même location avecauniquement une date de debut différente
        ''... dans ce cas on passe à l'événement suivant
        ''... car la situation est identique au moi précédent 
        ''... ex: location du 10/04 au 21/06 c'est le meme que du 01/05 au 21/06
        ''... Gestion de item rajouté manuellement à la location

        If cor.NbLocInCase < 1 Then

            ''... Est-ce qu'il existe un item doublon par jour -->  NbPresenceMaxParJourItem
            ''... Si oui --> + 1
            ''... Si non --> = 1
            Dim present As Boolean = True

            ''... Si il existe dans la dictionnary des item doublons pour un id item donné
            If _objParamCal.DictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then
                ''... Si le couple evenement item existe
                If _objParamCal.LstEvtDejaInLigneDoublon.GetPresenceDoublonInList(it.IdItem, Loc.IdEvenement) Then
                    ''... Ne rien faire, le couple Id item idEvent à déjà été traité
                    present = False
                Else

                    ''... Si l'evenement est different du numéro de ligne doublon de la case en cours
                    ''... et que la case en cours est postéireure à la date de debut de la loc
                    ''... Si on commence à manipuler une case autre que la premiere sur laquelle démarre une loc
                    ''... que j'aurai traité dans ce calendrier.
                    If Loc.NumLigneDoublon <> cor.NumLigneDoublon AndAlso cor.DateCase > Loc.DateDebut AndAlso cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1) > Loc.DateDebut AndAlso cor.DateCase.Month = Loc.DateDebut.Month Then

                        ''... Next et On passe a la location suivante
                        ''... case --> calendrier --> periode

                        present = False

                    End If

                    ''... Si il existe deux plannings 
                    ''... cette condition permet de s'assurer si il existe une location sur le calendrier 1
                    ''... que cette location à été traitée sur le calendrier 1 à partir du moment ou l'on travaile
                    ''... sur le calendrier 2
                    If _objParamCal.IdCalendrier = 2 Then

                        ' For calendar 2 the same skip also applies to a location that started
                        ' in the month before this case's month. A location carried over this
                        ' way keeps the duplicate row stored in its NumLigneDoublon.
                        If Loc.NumLigneDoublon <> cor.NumLigneDoublon AndAlso cor.DateCase > Loc.DateDebut AndAlso cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1) > Loc.DateDebut AndAlso cor.DateCase.AddMonths(-1).Month = Loc.DateDebut.Month Then
                            ''... Next et On passe a la location suivante
                            ''... case --> calendrier --> periode
                            present = False
                        End If
                    End If


                End If
            End If


            ' present is False in two cases, both only for an item that has duplicate rows.
            ' The first is when this (item, location) pair was already closed on another row.
            ' The second is when the location already sits on another duplicate row and this
            ' case lies after its start in the same month. The enclosing NbLocInCase test
            ' keeps only the first location accepted for a case. So a location rejected here
            ' leaves the case free, and a second location renting the same item can take this
            ' row.
            If present Then

                ''... Calcul de l'élongation avec le mois précedent
                Dim finLoc As Date = Loc.DateFin
                ' debutLoc and finLoc are working copies used for the tests below. The
                ' Location itself only gets its duplicate-row numbers written.
                Dim debutLoc As Date = Loc.DateDebut
                Dim intervalHorraireCase As Integer = 24 / NbPeriodeInJour  ''... En fonction du nombre d'heure par jour

                ''... On doit difference le cas ou la date de fin de la loc est à minuit
                ''... Ex 01/06/2016 00:00:00.000
                ''... dans ce cas la, la date de fin de la location est à reconverti à la veille
                ''... 30/05/2016 23:59:59.999
                If Loc.DateFin.Hour = 0 And Loc.DateFin.Minute = 0 And Loc.DateFin.Second = 0 Then
                    ' An end exactly at midnight keeps its whole end day: an end at 00:00 on
                    ' day 12 becomes 23:59:59 on day 12. Any other end loses one second, so
                    ' 14:00 becomes 13:59:59, and an end that falls on a case boundary stays
                    ' in the earlier case.
                    finLoc = (finLoc.AddDays(1)).AddSeconds(-1)
                Else
                    finLoc = (finLoc).AddSeconds(-1)
                End If

                ''... Si la case correspond au premier jour du planning do mois et que l'événement
                ''...commence avant la fin de plannning  (c'est a dire pourle mois avant le premier jour du mois
                ''... Si la case commence à partir du premier jour du mois cela signifie que la location
                ''... qui à debuté avant le 1 du mois, a la meme date de debut que la case en cours

                ''pour notre cas --> location --> du 2 mai jusqu'à la fin du mois.
                ''Premier jour du mois : 1 mai 2016
                ''Evenement commence avant la fin du planning 1 mai 2016
                ''Si la case commence à partir du premier jour du mois
                ''cela signifie que la location qui à debuté avant le 1 mai
                ''a la meme date de debut que la case en cour --> le 1 mai
                If cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date AndAlso Loc.DateDebut < cor.DateCase Then
                    ' A location that began before the displayed month is measured from the
                    ' first of the month. One starting on the 20th of the previous month gets
                    ' debutLoc at 00:00 on day 1, so the duration below counts only the
                    ' visible part.
                    debutLoc = _objParamCal.PremierJourDuMois.Date
                End If


                ''... Si la date du debut de la case est < ou = à la date de debut de la loc
                ''... (debut est situé après la date de debut de la case)
                ''... ET
                ''... Si la date de debut de la case + 8 ||12 ||16 ||24 heure < ou = à la date de debut de la loc
                ''... (en gros, on dois être placé sur la case ou la location démarre, en fonction des heures de la journée)
                If (cor.DateCase <= Loc.DateDebut AndAlso cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1) >= Loc.DateDebut) OrElse (cor.DateCase.Date = _objParamCal.PremierJourDuMois.Date AndAlso cor.IdPeriodeInJour = 1) Then

                    ' This branch is the opening case. It is either the period that contains
                    ' the location's start, or the first period of day 1 for a location
                    ' carried in from an earlier month. The duration is in whole hours: the
                    ' minute difference divided by 60 is rounded when stored in a Long, e.g.
                    ' 599 minutes gives 10.
                    Dim diffEnHeureEntreFin_DebutLoc As Long = DateDiff(DateInterval.Minute, debutLoc, finLoc) / 60
                    '... Si le delta total (Fin de loc - debut de loc) + le debut de loc est <= à la date de la case cor on doit mettre border à 1 
                    If debutLoc.Hour + diffEnHeureEntreFin_DebutLoc <= cor.DateCase.Hour + (24 / NbPeriodeInJour) OrElse (cor.DateCase.Date = _objParamCal.DernierJourDuMois.Date AndAlso cor.IdPeriodeInJour = NbPeriodeInJour) Then
                        ' The bar opens and closes in this one case when debutLoc's hour plus
                        ' the duration ends no later than the case's end hour, or when this is
                        ' the last period of the month's last day. With one period per day,
                        ' 08:00 to 17:59:59 gives 8 + 10 = 18 <= 0 + 24, a single case. 08:00
                        ' to 07:59:59 the next day gives 8 + 24 = 32 > 24, so this is an
                        ' opening case only.
                        cor.PremierJourLoc = True
                        cor.DernierJourLoc = True
                    Else
                        ' Opening case only. The matching closing case comes later on the same
                        ' row, and the bar is drawn when that closing case is met.
                        cor.PremierJourLoc = True
                        cor.DernierJourLoc = False
                    End If

                    ''... Ajoute 1 au nombre de location dans la coordonnee pour savoir combien de location doivent être rajouté apres ou lorsque le planning contiendra plusieurs mois
                    cor.NbLocInCase += 1

                    ''... Sauvegarde l'id, le libellé de la table Evenement et les fk agence de départ et de retour de la table location foreign key avec la colonne Evenement
                    cor.IdEvenementCase = Loc.IdEvenement
                    ' CouleurFond stays as text here; DessineBarreEvent converts it to an
                    ' Integer ARGB colour.
                    cor.CouleurFondBarreEvent = Loc.CouleurFond
                    ''... Affecte le libellé de la table Evenement sur la propriété de la coordonnee
                    cor.LibelleBarreEvent = Loc.Libelle

                    ' The departure and return agencies give the colours of the bar's left and
                    ' right edges.
                    cor.IdAgenceDebut = Loc.IdAgenceDepart
                    cor.IdAgenceFin = Loc.IdAgenceRetour

                    ''... Enregistre la coordonnée dans la dictionnary temporaire
                    _objParamCal.lstCoordonneeTmp.Add(cor)

                    ''... Si l'item est multiple le long d'une meme journée
                    ''... Alimente la DictionnaryDoublonItemInSameDay
                    If _objParamCal.DictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then
                        ' Once the bar closes on this row, the (item, location) pair is
                        ' recorded so the item's other duplicate rows skip this location.
                        If cor.DernierJourLoc Then _objParamCal.LstEvtDejaInLigneDoublon.Add(New EvtDejaInLigneDoublon(it.IdItem, Loc.IdEvenement))
                        If cor.PremierJourLoc Then
                            ' The location remembers the duplicate row where its bar started.
                            ' The skip tests above compare later cases against this number.
                            Loc.NumLigneDoublon = cor.NumLigneDoublon
                            If _objParamCal.IdCalendrier = 1 Then Loc.NumLigneDoublonInCal1 = Loc.NumLigneDoublon
                        End If
                    End If
                ElseIf (cor.DateCase <= finLoc AndAlso cor.DateCase.AddHours(24 / NbPeriodeInJour).AddSeconds(-1) >= finLoc) OrElse (cor.DateCase.Date = _objParamCal.DernierJourDuMois.Date AndAlso cor.IdPeriodeInJour = NbPeriodeInJour) Then

                    ' Closing case. It is either the period that contains finLoc, or the last
                    ' period of the month's last day for a location running past the month
                    ' end. It closes the bar opened earlier on the same row.
                    cor.PremierJourLoc = False
                    cor.DernierJourLoc = True


                    ''... Sauvegarde l'id, le libellé de la table Evenement et les fk agence de départ et de retour de la table location foreign key avec la colonne Evenement
                    cor.IdEvenementCase = Loc.IdEvenement
                    cor.CouleurFondBarreEvent = Loc.CouleurFond
                    ''... Affecte le libellé de la table Evenement sur la propriété de la coordonnee
                    cor.LibelleBarreEvent = Loc.Libelle

                    cor.IdAgenceDebut = Loc.IdAgenceDepart
                    cor.IdAgenceFin = Loc.IdAgenceRetour

                    ''... Ajoute 1 au nombre de location dans la coordonnee pour savoir combien de location doivent être rajouté apres ou lorsque le planning contiendra plusieurs mois
                    cor.NbLocInCase += 1
                    ' The row number is written on every accepted case, so it always names the
                    ' row currently carrying the location.
                    Loc.NumLigneDoublon = cor.NumLigneDoublon
                    If _objParamCal.IdCalendrier = 1 Then Loc.NumLigneDoublonInCal1 = Loc.NumLigneDoublon

                    ''... Enregistre la coordonnée dans la dictionnary temporaire
                    _objParamCal.lstCoordonneeTmp.Add(cor)

                    ''... Si l'item est multiple le long d'une meme journée
                    ''... Alimente la DictionnaryDoublonItemInSameDay
                    If _objParamCal.DictionnaryDoublonItemInSameDay.ContainsKey(it.IdItem) Then
                        If cor.DernierJourLoc Then _objParamCal.LstEvtDejaInLigneDoublon.Add(New EvtDejaInLigneDoublon(it.IdItem, Loc.IdEvenement))
                        If cor.PremierJourLoc Then
                            Loc.NumLigneDoublon = cor.NumLigneDoublon
                            If _objParamCal.IdCalendrier = 1 Then Loc.NumLigneDoublonInCal1 = Loc.NumLigneDoublon
                        End If
                    End If
                ElseIf (cor.DateCase.Date = (finLoc).Date AndAlso cor.DateCase > finLoc) OrElse (cor.DateCase.Date = (debutLoc).Date AndAlso cor.DateCase < debutLoc) Then   '... On doit egaliser avec la date de debut de la loc, car c'est celle-ci qui englobe le changement de mois

                    ''... Si nous n'avons pas différencié le champ case coordonnée ou


                Else

                    ' Any other accepted case is a middle segment of a bar. Both flags stay
                    ' False, and the bar grouping passes over it. The branch just before
                    ' leaves two kinds of case empty: a case on the end day after finLoc, and
                    ' a case on the start day before debutLoc.
                    cor.PremierJourLoc = False
                    cor.DernierJourLoc = False


                    ''... Sauvegarde l'id, le libellé de la table Evenement et les fk agence de départ et de retour de la table location foreign key avec la colonne Evenement
                    cor.IdEvenementCase = Loc.IdEvenement
                    cor.CouleurFondBarreEvent = Loc.CouleurFond

                    ''... Affecte le libellé de la table Evenement sur la propriété de la coordonnee
                    cor.LibelleBarreEvent = Loc.Libelle

                    cor.IdAgenceDebut = Loc.IdAgenceDepart
                    cor.IdAgenceFin = Loc.IdAgenceRetour

                    ''... Ajoute 1 au nombre de location dans la coordonnee pour savoir combien de location doivent être rajouté apres ou lorsque le planning contiendra plusieurs mois
                    cor.NbLocInCase += 1
                    Loc.NumLigneDoublon = cor.NumLigneDoublon
                    If _objParamCal.IdCalendrier = 1 Then Loc.NumLigneDoublonInCal1 = Loc.NumLigneDoublon


                    ''... Enregistre la coordonnée dans la dictionnary temporaire
                    _objParamCal.lstCoordonneeTmp.Add(cor)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Rassemble les cases contenant le meme événement d'une meme ligne puis colorie et dessine le rectangle correspond a un evénement commencant ou terminant par exemple
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RegroupeCaseUtiliseeCalendrier1()

        For Each ch As Chantier In m_ListChantierAvecItem

            RegroupeCaseUtiliseeAndDessineBarreEvent(ch.ParamCal1)

        Next

    End Sub

    ''' <summary>
    ''' Rassemble les cases contenant le meme événement d'une meme ligne puis colorie et dessine le rectangle correspond a un evénement commencant ou terminant par exemple
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RegroupeCaseUtiliseeCalendrier2()

        If m_NbPlanningAAfficher = 2 Then

            For Each ch As Chantier In m_ListChantierAvecItem
                RegroupeCaseUtiliseeAndDessineBarreEvent(ch.ParamCal2)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Rassemble les cases contenant le meme événement d'une meme ligne puis colorie et dessine le rectagle correspond a un evénement commencant ou terminant par exemple
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <remarks></remarks>
    Private Sub RegroupeCaseUtiliseeAndDessineBarreEvent(ByVal _objParamCal As ParametrageCalendrier)

        ' The x and y of the last opening case survive across iterations, and a bar is drawn
        ' when its closing case is met. This relies on two things. First, lstCoordonneeTmp is
        ' in row, day, period order. Second, ConfigureCaseCoordonneeTemp forces an opening on
        ' the first period of day 1 and a closing on the last period of the last day. Together
        ' these make opening and closing cases alternate along each row.
        Dim xDebutLoc As Single = 0
        Dim xFinLoc As Single = 0
        Dim yDebutLoc As Single = 0
        Dim yFinLoc As Single = 0

        If _objParamCal.lstCoordonneeTmp IsNot Nothing AndAlso _objParamCal.lstCoordonneeTmp.Count > 0 Then

            For Each coord As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                ' Opening case of a bar spanning several cases: a 1-pixel inset from the
                ' case's left edge and a 5-pixel drop from the row top.
                If coord.PremierJourLoc And Not coord.DernierJourLoc Then

                    ''... Changer pour une valeur relative par rapport a la position de la date de retour
                    ''... Propeudeutique (grossiere) à l'étude d'un colorage différents
                    ''... Permet de décortiquer les origines de la ville essayer aussi de réduire le nombre de case char
                    xDebutLoc = coord.XDebutCase + 1
                    yDebutLoc = coord.YDebutCase + 5

                ElseIf coord.PremierJourLoc And coord.DernierJourLoc Then

                    ' A bar that fits in one case is drawn at once between that case's edges,
                    ' 1 pixel in from each side.
                    xDebutLoc = coord.XDebutCase + 1
                    yDebutLoc = coord.YDebutCase + 5
                    xFinLoc = coord.XFinCase - 1

                    ''... Ajoute la premiere ligne en couleur agence (debut)
                    ''rectangle
                    coord.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(coord.IdAgenceDebut)
                    coord.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(coord.IdAgenceFin)

                    ' A location whose agency has no colour falls back to the colour of agency
                    ' 1.
                    If coord.CouleurAgenceDebut Is Nothing OrElse coord.CouleurAgenceDebut = "" Then coord.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(1)
                    If coord.CouleurAgenceFin Is Nothing OrElse coord.CouleurAgenceFin = "" Then coord.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(1)

                    ' Height is HauteurLigneItem - 10. With the default 25-pixel row the bar
                    ' is 15 pixels high, with 5 pixels above and below.
                    DessineBarreEvent(_objParamCal, coord.CouleurFondBarreEvent, coord.LibelleBarreEvent, xDebutLoc, yDebutLoc, xFinLoc - xDebutLoc, m_HauteurLigneItem - 10, coord.CouleurAgenceDebut, coord.CouleurAgenceFin)
                ElseIf Not coord.PremierJourLoc And coord.DernierJourLoc Then
                    ' Closing case: the bar runs from the x kept at its opening case to this
                    ' case's right edge less 1 pixel.
                    xFinLoc = coord.XFinCase - 1
                    ''... Ajoute la premiere ligne en couleur agence (debut)
                    coord.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(coord.IdAgenceDebut)
                    coord.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(coord.IdAgenceFin)

                    If coord.CouleurAgenceDebut Is Nothing OrElse coord.CouleurAgenceDebut = "" Then coord.CouleurAgenceDebut = m_ListAllAgence.GetCouleurAgence(1)
                    If coord.CouleurAgenceFin Is Nothing OrElse coord.CouleurAgenceFin = "" Then coord.CouleurAgenceFin = m_ListAllAgence.GetCouleurAgence(1)

                    DessineBarreEvent(_objParamCal, coord.CouleurFondBarreEvent, coord.LibelleBarreEvent, xDebutLoc, yDebutLoc, xFinLoc - xDebutLoc, m_HauteurLigneItem - 10, coord.CouleurAgenceDebut, coord.CouleurAgenceFin)
                Else

                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Dessine la barre d'événement
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <param name="_couleurBarre"></param>
    ''' <param name="_LibelleBarre"></param>
    ''' <param name="_XDebutLoc"></param>
    ''' <param name="_YDebutLoc"></param>
    ''' <param name="_XFinLoc"></param>
    ''' <param name="_YFinLoc"></param>
    ''' <remarks></remarks>
    Private Sub DessineBarreEvent(ByVal _objParamCal As ParametrageCalendrier, ByVal _couleurBarre As String, ByVal _LibelleBarre As String, ByVal _XDebutLoc As Integer,
                                  ByVal _YDebutLoc As Integer, ByVal _XFinLoc As Integer, ByVal _YFinLoc As Integer, ByVal _couleurAgenceDebut As String, ByVal _couleurAgenceFin As String)

        ' The colour text must hold an Integer; CType throws InvalidCastException otherwise.
        ' Color.FromArgb(Integer) reads alpha from the top byte, so a value without alpha bits
        ' gives a fully transparent fill.
        Dim BrushForLabelBackColorLabel As New SolidBrush(Color.FromArgb(CType(_couleurBarre, Integer)))
        ' _XFinLoc and _YFinLoc are a width and a height: the callers pass xFinLoc - xDebutLoc
        ' and HauteurLigneItem - 10.
        Dim myRect As Rectangle = New Rectangle(_XDebutLoc, _YDebutLoc, _XFinLoc, _YFinLoc)

        Dim g As Graphics
        ' Bars go onto the layer bitmap of their own calendar. AssembleAllImageCalVierge
        ' merges the layers afterwards.
        If _objParamCal.IdCalendrier = 1 Then
            g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
        Else
            g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
        End If

        Dim BrushForNomMoisInBarreHorraireEvent As New SolidBrush(Color.Black)
        Dim penBarreEvent As New Pen(Color.Green, 1)
        Dim penCouleurAgenceDebut As New Pen(Color.FromArgb(CType(_couleurAgenceDebut, Integer)), 4)
        Dim penCouleurAgenceFin As New Pen(Color.FromArgb(CType(_couleurAgenceFin, Integer)), 4)

        g.DrawRectangle(penBarreEvent, myRect)
        g.FillRectangle(BrushForLabelBackColorLabel, myRect)

        ' 4-pixel lines mark the left edge (departure agency) and the right edge (return
        ' agency). Each pen is centred on its edge.
        g.DrawLine(penCouleurAgenceDebut, _XDebutLoc, _YDebutLoc, _XDebutLoc, _YDebutLoc + _YFinLoc)
        g.DrawLine(penCouleurAgenceFin, _XDebutLoc + _XFinLoc, _YDebutLoc, _XDebutLoc + _XFinLoc, _YDebutLoc + _YFinLoc)

        Dim rectLibelle As Rectangle = myRect

        ''... Force pour affichage lisible
        If (BrushForLabelBackColorLabel.Color.R >= 0 AndAlso BrushForLabelBackColorLabel.Color.R <= 50 AndAlso BrushForLabelBackColorLabel.Color.G >= 0 AndAlso BrushForLabelBackColorLabel.Color.G <= 50) _
            OrElse (BrushForLabelBackColorLabel.Color.R >= 0 AndAlso BrushForLabelBackColorLabel.Color.R <= 50 AndAlso BrushForLabelBackColorLabel.Color.B >= 0 AndAlso BrushForLabelBackColorLabel.Color.B <= 50) _
            OrElse (BrushForLabelBackColorLabel.Color.G >= 0 AndAlso BrushForLabelBackColorLabel.Color.G <= 50 AndAlso BrushForLabelBackColorLabel.Color.B >= 0 AndAlso BrushForLabelBackColorLabel.Color.B <= 50) Then
            ' The text is white when at least two of R, G and B are 50 or below; the >= 0
            ' tests always hold for byte channels. Navy (0, 0, 128) and dark red (139, 0, 0)
            ' get white text, yellow (255, 255, 0) gets black.
            BrushForNomMoisInBarreHorraireEvent = New SolidBrush(Color.White)
        Else
            BrushForNomMoisInBarreHorraireEvent = New SolidBrush(Color.Black)
        End If

        ' No StringFormat is given, so the label starts at the bar's top-left, wraps inside
        ' the rectangle and is cut at its edges.
        g.DrawString(_LibelleBarre, m_FontForBarreEvent, BrushForNomMoisInBarreHorraireEvent, myRect)
        BrushForLabelBackColorLabel.Dispose()
        penBarreEvent.Dispose()
        penCouleurAgenceDebut.Dispose()
        penCouleurAgenceFin.Dispose()
        g.Dispose()

    End Sub


    ''' <summary>
    ''' Dessin de la case d'evenement multiple traité ou début soit par le module warning
    ''' soit par la synthèse (planning en retard, planning non confirmé, etc...), pour terminer
    ''' (pour indiquer que l'événement à une autre ligne (sur lequel il se passe la même chose, associé au même chantier dont il dépend)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DessineCaseEvtMultipleCalendrier1()

        For Each ch As Chantier In m_ListChantierAvecItem

            DessineCaseEvtMultiple(ch.ParamCal1)

        Next

    End Sub

    ''' <summary>
    ''' Dessin de la case d'evenement multiple traité ou début soit par le module warning
    ''' soit par la synthèse (planning en retard, planning non confirmé, etc...), pour terminer
    ''' (pour indiquer que l'événement à une autre ligne (sur lequel il se passe la même chose, associé au même chantier dont il dépend)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DessineCaseEvtMultipleCalendrier2()

        If m_NbPlanningAAfficher = 2 Then

            For Each ch As Chantier In m_ListChantierAvecItem
                DessineCaseEvtMultiple(ch.ParamCal2)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Dessin de la case d'evenement multiple traité ou début soit par le module warning
    ''' soit par la synthèse (planning en retard, planning non confirmé, etc...), pour terminer
    ''' (pour indiquer que l'événement à une autre ligne (sur lequel il se passe la même chose, associé au même chantier dont il dépend)
    ''' </summary>
    ''' <param name="_objParamCal"></param>
    ''' <remarks></remarks>
    Private Sub DessineCaseEvtMultiple(ByVal _objParamCal As ParametrageCalendrier)

        If _objParamCal.lstCoordonneeTmp IsNot Nothing AndAlso _objParamCal.lstCoordonneeTmp.Count > 0 Then

            Dim g As Graphics
            If _objParamCal.IdCalendrier = 1 Then
                g = Graphics.FromImage(m_ImageCalendrierViergeCal1)
            Else
                g = Graphics.FromImage(m_ImageCalendrierViergeCal2)
            End If

            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality

            Dim BrushForFondSynthese As SolidBrush = New SolidBrush(Color.Pink)
            Dim myRect As Rectangle

            For Each coord As CoordonneeCalendrier In _objParamCal.lstCoordonneeTmp

                If coord.NumLigneDoublon > 1 Then
                    myRect = New Rectangle(coord.XDebutCase + (_objParamCal.LargeurCaseJour / 2) - 2, coord.YDebutCase + 2, _objParamCal.LargeurCaseJour / 2 + 2, _objParamCal.HauteurLigne)
                    g.DrawString("||", m_FontForNomItem, Brushes.Red, myRect)
                End If
            Next

        End If

    End Sub


    ''' <summary>
    ''' Assemble les differents dessins du calendrier vierge
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AssembleAllImageCalVierge()

        ''... Draw img of calendar number one (contains 2 month if setting requiere it)
        Dim g As Graphics = Graphics.FromImage(m_ImageCalendrierVierge)
        ' Both layers are drawn at the origin. Calendar 2's drawing sits to the right of
        ' calendar 1, and the rest of each layer is transparent, so neither hides the other.
        g.DrawImage(m_ImageCalendrierViergeCal1, 0, 0)
        g.DrawImage(m_ImageCalendrierViergeCal2, 0, 0)

    End Sub

    ''' <summary>
    ''' Valide la capacité à mettre en une page une image 
    ''' si problème il faut découper le pdf en plusieur page
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DecoupeImageForMultiplePage()

        ' Cuts the assembled image into horizontal strips, one per PDF page. Each strip goes
        ' through the page-sized bitmap of the current page. An image wider than a strip (two
        ' plannings, about 1510 px) is also cut across, a page per Width - 20 columns.

        ''... Determine la capacité à stocker l'ensemble du calendrier en une page
        ''... la copie est fortement liée au format de page, dans notre cas, nous somme en impression format A4
        ''... depuis la variable page qui injecte une taille au contrôle global, puis par l'intermediaire des valeurs convertie dans la variable m_pdfTools
        Dim heigPage As Decimal = m_ImagePageVierge.Height - 100
        ''... Determine la hauteur de l'image réelle
        Dim heigImg As Integer = m_ImageCalendrierVierge.Height
        ' Ratio of the image height, less the 20 rows each strip repeats from the one before, to
        ' the strip step, e.g. 1.6 for a 1183-pixel image with an 827-pixel page bitmap.
        Dim nbPageNecessaired As Double = (heigImg - 20) / heigPage
        ''... Determine le pas de répétition pour boucle for
        Dim pas As Integer = Math.Ceiling(nbPageNecessaired) - 1
        Dim rectSource As Rectangle
        Dim rectDest As Rectangle
        Dim yBegin As Integer = 0
        Dim derniereColonne As Integer = CInt(Math.Ceiling(m_ImageCalendrierVierge.Width / (m_ImagePageVierge.Width - 20))) - 1

        ' pas is the ratio rounded up, less one, and the loop runs pas + 1 times. With 1.6,
        ' pas is 1 and two strips are drawn.
        For i = 0 To pas
            If i > 0 Then
                ' Each next strip starts Height - 100 rows lower while Height - 80 rows are
                ' copied, so consecutive strips share 20 rows. With an 827-pixel page bitmap
                ' that means steps of 727 and strips of 747.
                yBegin = yBegin + (m_ImagePageVierge.Height - 100)
            End If
            For colonne As Integer = 0 To derniereColonne
                rectSource = New Rectangle(colonne * (m_ImagePageVierge.Width - 20), yBegin, m_ImagePageVierge.Width - 20, m_ImagePageVierge.Height - 80)
                ' The strip lands 20 pixels in from the left and top of the page bitmap.
                rectDest = New Rectangle(20, 20, m_ImagePageVierge.Width - 20, m_ImagePageVierge.Height - 80)

                Using g As Graphics = Graphics.FromImage(m_ImagePageVierge)
                    g.DrawImage(m_ImageCalendrierVierge, rectDest, rectSource, GraphicsUnit.Pixel)
                    ' The page bitmap is the page at 100 px per inch, so it is drawn over the whole
                    ' PDF page, through the current page's XGraphics.
                    m_gfx.DrawImage(PdfTools.ToXImage(m_ImagePageVierge), 0, 0, m_page.Width.Point, m_page.Height.Point)

                    ' A page is added after every strip but the last: with 1.6, after strip 0 but not
                    ' after strip 1. AddPage swaps in the page, XGraphics and bitmap that the next strip
                    ' uses.
                    If i < pas OrElse colonne < derniereColonne Then AddPage()
                End Using
            Next
        Next

    End Sub

End Class
