Imports galrarix.soltetia.UiLibForm
Imports galrarix.soltetia.CoreStd
Imports galrarix.soltetia.ServiceStd
Imports galrarix.soltetia.UiLib
Imports System.Windows.Forms.Integration


''' <summary>
''' Edits one rental inside a UiLibForm container. The expected sequence is: assign AppContext, and
''' optionally CurrentLocation, InterdireModifTV and the two planning ids; call PerformLoad; then
''' call ShowLocation. On OK, PerformOK runs CheckValues, and UpdateLocation copies the screen back
''' into CurrentLocation and the m_Current* records. The loaded linked records and the BeforUpdate
''' snapshots are shared state. ChercheInfosLocation fills them during PerformLoad, ShowLocation
''' reads them to tick the option boxes, and UpdateLocation overwrites the m_Current* fields.
''' </summary>
Public Class CtrlLocation
    Implements UiLibForm.IContainable

#Region "Declarations"
    '######################## Evenement #######################################
    Private myEvents As New UiLibForm.ContainableEvents

    Protected chrono As New Stopwatch
    Protected strChrono As New Text.StringBuilder
    ''' <summary>
    ''' Consulted only before creating a client, to check the CanCreateClient right against
    ''' AppContext.
    ''' </summary>
    Dim m_UserDroitHelper As New UtilisateurDroitHelper


    '####### Service

    Private svcLocation As IserviceLocation
    ''' <summary>
    ''' Used only by ChercheInfosLocation, to fetch the delivery record of the event linked as a
    ''' child of the rental.
    ''' </summary>
    Private svcLivraison As IserviceLivraison

    ''' <summary>
    ''' InitialiseInterface creates these service fields from ServiceFactory when the control is
    ''' constructed. svcClient is created again just before a client insert.
    ''' </summary>
    Private svcClient As IServiceClient
    Private svcTarification As IServiceTarification
    Private svcTarificationSpe As IServiceTarificationSpecifique

    Private svcLienEvt As IServiceLienEvenement
    Private svcItem As IServiceItem
    Private svcCaution As IserviceCaution
    Private svcArrhes As IServiceArrhes
    Private svcDepotGarantie As IServiceDepotGarantie
    Private svcAcompte As IServiceAcompte

    ''' <summary>
    ''' Reads the item and accessory lines attached to an event, for the rental and its delivery. It
    ''' also finds the links that clash with the current selection in CheckConflitLocation.
    ''' </summary>
    Private svcLienItemAccessoireEvt As IServiceLienItemAccessoireEvent

    ''' <summary>
    ''' Lists the rentals overlapping the entered period, and fetches single events to name them in
    ''' conflict messages.
    ''' </summary>
    Private svcEvenement As IServiceEvenement
    Private svcAccessoire As IServiceAccessoire

    Private m_MessageConflit As String
    ''' <summary>
    ''' Queried once in PerformLoad to decide m_AutorisePro for the current user register.
    ''' </summary>
    Private svcInstaller As IServiceInstaller
    '########### Modif cahng datas #################
    Public _IdTarificationBeforUpdate As Integer = 0
    ''' <summary>
    ''' The event id of the delivery found by ChercheInfosLocation, or 0 when the rental has no
    ''' linked child event.
    ''' </summary>
    Public _IdLivraisonBeforUpdate As Integer = 0
    Public _lstItemALIvrerBeforUpdate As CoreStd.ItemList
    ''' <summary>
    ''' ChercheInfosLocation sets these ids from the loaded rental, and only when the rental's id
    ''' for that record is above 0. Otherwise they stay 0. _IdClientBeforUpdate is the exception: it
    ''' is always set from IdClientAFacturer.
    ''' </summary>
    Public _IdCautionBeforUpdate As Integer = 0
    Public _IdClientBeforUpdate As Integer = 0

    Public _IdArrhesBeforUpdate As Integer = 0
    Public _IdDepotGarantieBeforUpdate As Integer = 0
    Public _IdAcompteBeforUpdate As Integer = 0

    'END Modif

    Public _lstLienItemAccessoireEvtLouerBeforUpdate As New LienItemAccessoireChantierEventEtapeList
    ''' <summary>
    ''' ChercheInfosLocation fills this with the lines of the linked delivery. It stays empty when
    ''' there is no delivery or the delivery has no lines.
    ''' </summary>
    Public _lstLienItemAccessoireEvtALivrerBeforUpdate As New LienItemAccessoireChantierEventEtapeList
    ''' <summary>
    ''' When True, ShowLocation ignores the stored title and shows a default one.
    ''' </summary>
    Public _EstAjoutLocLiee As Boolean = False


    ''' <summary>
    ''' Handed to CtrlItemsTV1 as lstRestrictionIdItemInTV on every chantier selection. This class
    ''' creates it empty and adds nothing to it.
    ''' </summary>
    Private m_lstRestrictionItemAfficherInTV As New List(Of Integer)
    ''' <summary>
    ''' When True, CheckDoublonAccessoire runs and accessory ids are sent to the conflict query.
    ''' When False, only items are compared for availability.
    ''' </summary>
    Private m_ControleDispoAccessoire As Boolean = True

    ''' <summary>
    ''' PerformLoad overwrites this from AppContext.ControleAccessoire, so an override must be set
    ''' after loading.
    ''' </summary>
    Public Property ControleDispoAccessoire As Boolean
        Get
            Return m_ControleDispoAccessoire
        End Get
        Set(value As Boolean)
            m_ControleDispoAccessoire = value
        End Set
    End Property
    ''' <summary>
    ''' The rental being edited. It may be Nothing before load for a new rental, but ShowLocation
    ''' throws in that case. UpdateLocation creates one if it is still Nothing.
    ''' </summary>
    Private m_CurrentLocation As CoreStd.Location
    ''' <summary>
    ''' Set only from the rental's linked child event in ChercheInfosLocation. Nothing in this class
    ''' writes screen values back into it.
    ''' </summary>
    Private m_CurrentLivraison As CoreStd.Livraison
    ''' <summary>
    ''' It has several sources: the stored record in ChercheInfosLocation, the chosen model in
    ''' ChargeModeleTarification, and CtrlTarificationLocation1 in UpdateLocation. It becomes
    ''' Nothing when pricing is unticked at update.
    ''' </summary>
    Private m_CurrentTarification As CoreStd.Tarification
    Private m_CurrentListItemALIvrer As CoreStd.ItemList
    ''' <summary>
    ''' Nothing means the rental has no caution, so ShowLocation leaves ChkUseCaution unticked. The
    ''' same convention holds for the arrhes, deposit and acompte fields below.
    ''' </summary>
    Private m_CurrentCaution As CoreStd.Caution
    Private m_CurrentArrhes As CoreStd.Arrhes
    Private m_CurrentDepotGarantie As CoreStd.DepotGarantie
    Private m_CurrentAcompte As CoreStd.Acompte

    ''' <summary>
    ''' Holds the configuration and the current user register. PerformLoad, ShowLocation and the
    ''' authorisation checks read it without testing for Nothing.
    ''' </summary>
    Private m_AppContext As CoreStd.ParametrageGeneral
    ''' <summary>
    ''' The item clicked on the planning, or 0. It is ticked in the tree only when the rental has no
    ''' saved lines.
    ''' </summary>
    Private m_IdItemDeImagePlanning As Integer = 0
    ''' <summary>
    ''' The chantier clicked on the planning, or 0. PerformLoad selects it and both agencies from
    ''' it. ShowLocation falls back to it when the rental stores no chantier.
    ''' </summary>
    Private m_IdChantierDeImagePlanning As Integer = 0
    Private m_CurrentChantier As CoreStd.Chantier
    ''' <summary>
    ''' Recomputed by PerformLoad. When False, VerifiyRestrictionClientAutorisationPro caps the
    ''' number of clients that can be created.
    ''' </summary>
    Private m_AutorisePro As Boolean = False
    ''' <summary>
    ''' Copied to CtrlItemsTV1 once, during PerformLoad.
    ''' </summary>
    Private m_InterdireModifTV As Boolean = False
    Private m_GriserCboClient As Boolean = False
    Private m_MasterIdLoc As Integer = 0
    ''' <summary>
    ''' An empty string makes Properties use the default title.
    ''' </summary>
    Private m_TitreForm As String = ""

    ''' <summary>
    ''' Must be set before PerformLoad for the linked records to be loaded, and before ShowLocation,
    ''' which throws without it.
    ''' </summary>
    Public Property CurrentLocation() As CoreStd.Location
        Get
            Return m_CurrentLocation
        End Get
        Set(ByVal value As CoreStd.Location)
            m_CurrentLocation = value
        End Set
    End Property

    Public Property CurrentLivraison() As CoreStd.Livraison
        Get
            Return m_CurrentLivraison
        End Get
        Set(ByVal value As CoreStd.Livraison)
            m_CurrentLivraison = value
        End Set
    End Property

    Public Property CurrentTarification() As CoreStd.Tarification
        Get
            Return m_CurrentTarification
        End Get
        Set(ByVal value As CoreStd.Tarification)
            m_CurrentTarification = value
        End Set
    End Property

    Public Property CurrentListItemALIvrer() As CoreStd.ItemList
        Get
            Return m_CurrentListItemALIvrer
        End Get
        Set(ByVal value As CoreStd.ItemList)
            m_CurrentListItemALIvrer = value
        End Set
    End Property

    Public Property CurrentCaution() As CoreStd.Caution
        Get
            Return m_CurrentCaution
        End Get
        Set(ByVal value As CoreStd.Caution)
            m_CurrentCaution = value
        End Set
    End Property

    Public Property CurrentArrhes() As CoreStd.Arrhes
        Get
            Return m_CurrentArrhes
        End Get
        Set(ByVal value As CoreStd.Arrhes)
            m_CurrentArrhes = value
        End Set
    End Property

    Public Property CurrentDepotGarantie() As CoreStd.DepotGarantie
        Get
            Return m_CurrentDepotGarantie
        End Get
        Set(ByVal value As CoreStd.DepotGarantie)
            m_CurrentDepotGarantie = value
        End Set
    End Property

    Public Property CurrentAcompte() As CoreStd.Acompte
        Get
            Return m_CurrentAcompte
        End Get
        Set(ByVal value As CoreStd.Acompte)
            m_CurrentAcompte = value
        End Set
    End Property

    ''' <summary>
    ''' PerformLoad hands this object to the currency labels, the tree, the pricing controls and the
    ''' attachments control. Assigning another one afterwards reaches only the tree, which receives
    ''' AppContext again on each chantier selection.
    ''' </summary>
    Public Property AppContext() As CoreStd.ParametrageGeneral
        Get
            Return m_AppContext
        End Get
        Set(ByVal value As CoreStd.ParametrageGeneral)
            m_AppContext = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the caller before PerformLoad and ShowLocation, which both read it.
    ''' </summary>
    Public Property IdItemDeImagePlanning() As Integer
        Get
            Return m_IdItemDeImagePlanning
        End Get
        Set(ByVal value As Integer)
            m_IdItemDeImagePlanning = value
        End Set
    End Property

    Public Property IdChantierDeImagePlanning() As Integer
        Get
            Return m_IdChantierDeImagePlanning
        End Get
        Set(ByVal value As Integer)
            m_IdChantierDeImagePlanning = value
        End Set
    End Property

    Public Property CurrentChantier() As CoreStd.Chantier
        Get
            Return m_CurrentChantier
        End Get
        Set(ByVal value As CoreStd.Chantier)
            m_CurrentChantier = value
        End Set
    End Property

    Public Property AutorisePro() As Boolean
        Get
            Return m_AutorisePro
        End Get
        Set(ByVal value As Boolean)
            m_AutorisePro = value
        End Set
    End Property

    Public Property InterdireModifTV() As Boolean
        Get
            Return m_InterdireModifTV
        End Get
        Set(ByVal value As Boolean)
            m_InterdireModifTV = value
        End Set
    End Property

    Public Property GriserCboClient() As Boolean
        Get
            Return m_GriserCboClient
        End Get
        Set(ByVal value As Boolean)
            m_GriserCboClient = value
        End Set
    End Property

    Public Property IdMasterLoc() As Integer
        Get
            Return m_MasterIdLoc
        End Get
        Set(ByVal value As Integer)
            m_MasterIdLoc = value
        End Set
    End Property

    Public Property TitreForm() As String
        Get
            Return m_TitreForm
        End Get
        Set(ByVal value As String)
            m_TitreForm = value
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' The services are created here, so they exist before any PerformLoad call. AppContext and the
    ''' current records are not, and must be assigned by the caller afterwards.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        InitialiseInterface()

        ' The banner starts empty and is filled only when modification is refused.
        lblMessModifInterdite.Text = ""

    End Sub
#End Region

#Region "Implementation I containable"

    ''' <summary>
    ''' Only validates; writing the values into the objects is done by UpdateLocation.
    ''' </summary>
    Public Function PerformOK() As Boolean Implements UiLibForm.IContainable.PerformOK
        ' Returns exactly what CheckValues returns. By the time it returns False, the failing
        ' check has marked its control through ErrorProvider1, or the user has answered No to the
        ' agency warning.
        If CheckValues() = True Then

            Return True
        Else
            Return False
        End If
    End Function

    Public Function PerformClosing() As Boolean Implements UiLibForm.IContainable.PerformClosing
        ' Closing is never blocked and nothing is saved here.
        Return True
    End Function

    Public ReadOnly Property Properties() As UiLibForm.ContainableProperties Implements UiLibForm.IContainable.Properties
        Get
            ' A fresh properties object is built on each read. The title and close-button choice
            ' therefore follow the current TitreForm and the current rental dates.
            Dim prop As New UiLibForm.ContainableProperties

            If Not m_TitreForm = "" Then
                prop.Title = m_TitreForm
            Else
                prop.Title = "Gestion Location "
            End If

            prop.BackColor = System.Drawing.Color.Transparent
            ' The container gets no accept button from this control.
            prop.NoAcceptBouton = True

            ' When modification is refused, only a close button is offered.
            If Me.GetAutorisationModifByAppContext = False Then
                prop.AffichageBoutonFermer = True
            Else
                prop.AffichageBoutonFermer = False
            End If


            Return prop
        End Get
    End Property

    Public ReadOnly Property CustomEvents() As UiLibForm.ContainableEvents Implements UiLibForm.IContainable.CustomEvents
        Get
            Return myEvents
        End Get
    End Property

#End Region

#Region "Private and protected methodes"

    Private Sub InitialiseInterface()
        ' Every service comes from ServiceFactory. ChargeModeleTarification and BtnCreateNewClient
        ' obtain svcTarification and svcClient again when they need them.
        svcItem = ServiceFactory.CreateServiceItem
        svcLienEvt = ServiceFactory.CreateServiceLienEvenement
        svcLivraison = ServiceFactory.CreateServiceLivraison
        svcCaution = ServiceFactory.CreateServiceCaution
        svcArrhes = ServiceFactory.CreateServiceArrhes
        svcDepotGarantie = ServiceFactory.CreateServiceDepotGarantie
        svcAcompte = ServiceFactory.CreateServiceAcompte
        svcTarification = ServiceFactory.CreateServiceTarification
        svcTarificationSpe = ServiceFactory.CreateServiceTarificationSpecifique
        svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent

        svcEvenement = ServiceFactory.CreateServiceEvenement
        svcAccessoire = ServiceFactory.CreateServiceAccessoire
        svcInstaller = ServiceFactory.CreateServiceInstaller
        svcClient = ServiceFactory.CreateServiceClient
    End Sub

    ''' <summary>
    ''' Uses the stored dates of the loaded rental, whereas CheckAutorisationAjoutByAppContext uses
    ''' the dates entered on screen. It returns True when there is no current location and for any
    ''' rental that has not started. Example: start yesterday 08:00, end tomorrow 18:00, with
    ''' AutoriseModifEvtEnCours False, gives False and the in-progress banner.
    ''' </summary>
    Private Function GetAutorisationModifByAppContext() As Boolean

        If Not m_CurrentLocation Is Nothing Then
            ' Start before now and end after now means the rental is in progress. Both before now
            ' means it is past. A future rental is always allowed. As a side effect this fills the
            ' banner text, and it is called from the Properties getter.
            If m_CurrentLocation.DateDebut < Date.Now And m_CurrentLocation.DateFin > Date.Now Then
                ' An allowed in-progress rental falls through to the final True.
                If AppContext.AutoriseModifEvtEnCours = True Then

                Else
                    lblMessModifInterdite.Text = "Votre paramétrage ne permet pas la modification d'un évènement en cours, aucune modification ne sera enregistrée"
                    Return False
                End If


            ElseIf m_CurrentLocation.DateDebut < Date.Now And m_CurrentLocation.DateFin < Date.Now Then
                If AppContext.AutoriseModifEvtAnterieur = False Then
                    lblMessModifInterdite.Text = "Votre paramétrage ne permet pas la modification d'un évènement antérieur à la date du jour, aucune modification ne sera enregistrée"
                    Return False
                End If

            End If


            Return True
        End If
        Return True
    End Function

    ''' <summary>
    ''' The order matters. Child controls receive AppContext before their own PerformLoad, and
    ''' defaults are set before the linked records are loaded. The chantier combo is filled after
    ''' that, and its selection rebuilds the items tree. The attachments control comes last.
    ''' ShowLocation is meant to run after this to replace the defaults with the rental's values.
    ''' </summary>
    Public Sub PerformLoad()

        ' AppContext must be set before PerformLoad, which reads it without a null test.
        ' AutorisePro and ControleDispoAccessoire set earlier are overwritten here.
        m_AutorisePro = svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister)
        m_ControleDispoAccessoire = m_AppContext.ControleAccessoire
        txtLibelle.Text = "Location"
        ' Each currency label receives AppContext before its PerformLoad, which reads it.
        CtrlLabelUniteMonnaie1.AppContext = Me.AppContext
        CtrlLabelUniteMonnaie2.AppContext = Me.AppContext
        CtrlLabelUniteMonnaie3.AppContext = Me.AppContext
        CtrlLabelUniteMonnaie4.AppContext = Me.AppContext
        CtrlLabelUniteMonnaie5.AppContext = Me.AppContext
        CtrlLabelUniteMonnaie1.PerformLoad()
        CtrlLabelUniteMonnaie2.PerformLoad()
        CtrlLabelUniteMonnaie3.PerformLoad()
        CtrlLabelUniteMonnaie4.PerformLoad()
        CtrlLabelUniteMonnaie5.PerformLoad()


        ' AfficheAccessoire lets accessories be ticked under items. This gives the selected lines
        ' accessory ids for the duplicate and conflict checks.
        CtrlItemsTV1.AppContext = Me.AppContext
        CtrlItemsTV1.AfficheAccessoire = True
        ' InterdireModifTV is taken only at load, so set it before calling PerformLoad.
        CtrlItemsTV1.InterdireModifTV = m_InterdireModifTV

        ' As for every combo in this method, ShowElementAucun is set before the list is filled.
        CboAgenceDepart.ShowElementAucun = False
        CboAgenceDepart.ShowAgence()
        ' With the "none" entry hidden, SelectFirst selects the first real agency.
        CboAgenceDepart.SelectFirst()

        CboAgenceRetour.ShowElementAucun = False
        CboAgenceRetour.ShowAgence()
        CboAgenceRetour.SelectFirst()

        ' The default start is today at the configured start hour. For example, HeureDebutLoc
        ' 08:30:00 gives today 08:30:00. With no hour configured, it is today at midnight.
        If Not AppContext.HeureDebutLoc Is Nothing Then
            Dim DateDebut As Date = New Date(DateTime.Now.Date.Year, DateTime.Now.Date.Month, DateTime.Now.Date.Day, AppContext.HeureDebutLoc.Value.Hour, AppContext.HeureDebutLoc.Value.Minute, AppContext.HeureDebutLoc.Value.Second)
            CtrlDTP_DebutLoc.SetDateTime(DateDebut)
        Else
            CtrlDTP_DebutLoc.SetDateTime(DateTime.Now.Date)

        End If

        If Not AppContext.HeureFinLoc Is Nothing Then
            Dim DateFin As Date = New Date(DateTime.Now.Date.Year, DateTime.Now.Date.Month, DateTime.Now.Date.Day, AppContext.HeureFinLoc.Value.Hour, AppContext.HeureFinLoc.Value.Minute, AppContext.HeureFinLoc.Value.Second)
            ' A configured end hour of midnight means the whole day. For example 00:00:00 today
            ' becomes 23:59:59 today.
            If DateFin.Hour = 0 And DateFin.Minute = 0 And DateFin.Second = 0 Then
                DateFin = DateFin.AddDays(1).AddSeconds(-1)
            End If

            CtrlDTP_FinLoc.SetDateTime(DateFin)
        Else
            ' With no configured end hour, the default end is the last second of today, 23:59:59.
            CtrlDTP_FinLoc.SetDateTime(DateTime.Now.Date.AddDays(1).AddSeconds(-1))
        End If


        ' Unlike the agency combos, no SelectFirst is called here. ShowLocation or the user picks
        ' the client, and CheckClient rejects an empty selection.
        CboClient1.ShowElementAucun = False
        CboClient1.ShowClients()

        ' Each money-guarantee control is loaded, and its id box is shown disabled, so a stored id
        ' is visible but cannot be edited.
        CtrlCaution1.PerformLoad()
        CtrlCaution1.txtIdCaution.Visible = True
        CtrlCaution1.lblIdCaution.Visible = True
        CtrlCaution1.txtIdCaution.Enabled = False
        CtrlCaution1.lblIdCaution.Enabled = False


        CtrlArrhes1.PerformLoad()
        CtrlArrhes1.txtIdArrhes.Visible = True
        CtrlArrhes1.lblIdArrhes.Visible = True
        CtrlArrhes1.txtIdArrhes.Enabled = False
        CtrlArrhes1.lblIdArrhes.Enabled = False

        CtrlDepotGarantie1.PerformLoad()
        CtrlDepotGarantie1.txtIdDepotGarantie.Visible = True
        CtrlDepotGarantie1.lblIdDepotGarantie.Visible = True
        CtrlDepotGarantie1.txtIdDepotGarantie.Enabled = False
        CtrlDepotGarantie1.lblIdDepotGarantie.Enabled = False
        CtrlAcompte1.PerformLoad()
        CtrlAcompte1.txtIdAcompte.Visible = True
        CtrlAcompte1.lblIdAcompte.Visible = True
        CtrlAcompte1.txtIdAcompte.Enabled = False
        CtrlAcompte1.lblIdAcompte.Enabled = False


        ' The pricing control receives AppContext before its PerformLoad. Its id box is hidden,
        ' unlike those of the guarantee controls.
        CtrlTarificationLocation1.AppContext = Me.AppContext
        CtrlTarificationLocation1.txtIdTarification.Visible = False
        CtrlTarificationLocation1.lblIdTarification.Visible = False
        CtrlTarificationLocation1.PerformLoad()

        ' If SelectFirst raises ModeleTarificationSelected, the first model's tarification is
        ' loaded into m_CurrentTarification here. For an existing rental, ChercheInfosLocation
        ' runs later and replaces it with the stored tarification.
        CboModeleTarification1.ShowElementAucun = False
        CboModeleTarification1.ShowModeleTarificationsByIdSourceModele(SourceModeleTarificationEnum.Location)
        CboModeleTarification1.SelectFirst()


        CtrlTarificationSpecifBienImmo1.AppContext = Me.AppContext
        CtrlTarificationSpecifBienImmo1.PerformLoad()

        ' Only an existing rental loads its linked records. ShowLocation reads the m_Current*
        ' fields filled here to tick the option boxes.
        If Not m_CurrentLocation Is Nothing AndAlso m_CurrentLocation.IdEvenement > 0 Then

            If m_CurrentLocation.IdEvenement > 0 Then

                ChercheInfosLocation()

            End If

        End If

        ' When the combo raises ChantierSelected, CboChantier1_ChantierSelected rebuilds the items
        ' tree for the selected chantier. The selection made here therefore decides which items
        ' can be ticked.
        CboChantier1.ShowElementAucun = False
        CboChantier1.ShowChantier()
        ' A chantier chosen from the planning also sets both agencies to that chantier's agency,
        ' overriding the SelectFirst above.
        If m_IdChantierDeImagePlanning > 0 Then
            CboChantier1.SelectChantierById(m_IdChantierDeImagePlanning)
            ' The agencies are overridden only when the planning chantier is found and has an
            ' agency id above 0. Otherwise the first agencies stay selected.
            If Not CboChantier1.SelectedChantier Is Nothing AndAlso CboChantier1.SelectedChantier.IdAgence > 0 Then
                CboAgenceDepart.SelectAgenceById(CboChantier1.SelectedChantier.IdAgence)
                CboAgenceRetour.SelectAgenceById(CboChantier1.SelectedChantier.IdAgence)
            End If
        Else
            CboChantier1.SelectFirst()
        End If


        'Control Document location client 
        CtrlFichierJoints1.AppContext = m_AppContext

        If Not m_AppContext Is Nothing Then
            CtrlFichierJoints1.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister
        End If

        ' For a new rental IdEvt is not assigned here, and OnlyForIdEvtSuperieurAZero is set
        ' below.
        If Not m_CurrentLocation Is Nothing Then
            CtrlFichierJoints1.IdEvt = m_CurrentLocation.IdEvenement
        End If

        ' The item and client filters are 0, so the attachments are those tied to the rental event
        ' itself.
        CtrlFichierJoints1.IdItem = 0
        CtrlFichierJoints1.IdClient = 0

        'Params control Document 
        CtrlFichierJoints1.TypeUtilisation = CoreStd.FichierJointTypeUtilisationEnum.PieceJointeEvt
        ' The wBDD mode is displayed but not used for saving; saves use only the three modes
        ' listed next.
        CtrlFichierJoints1.ListModeStockageAAfficher.Add(CoreStd.FichierJointModeStockageEnum.Bdd_Blob)
        CtrlFichierJoints1.ListModeStockageAAfficher.Add(CoreStd.FichierJointModeStockageEnum.Bdd_Base64)
        CtrlFichierJoints1.ListModeStockageAAfficher.Add(CoreStd.FichierJointModeStockageEnum.FTP)
        CtrlFichierJoints1.ListModeStockageAAfficher.Add(CoreStd.FichierJointModeStockageEnum.LocalPath)

        CtrlFichierJoints1.ListModeStockageAUtiliserForSave.Add(CoreStd.FichierJointModeStockageEnum.Bdd_Blob)
        CtrlFichierJoints1.ListModeStockageAUtiliserForSave.Add(CoreStd.FichierJointModeStockageEnum.FTP)
        CtrlFichierJoints1.ListModeStockageAUtiliserForSave.Add(CoreStd.FichierJointModeStockageEnum.LocalPath)

        CtrlFichierJoints1.OnlyForIdClientSuperieurAZero = False
        CtrlFichierJoints1.OnlyForIdItemSuperieurAZero = False
        CtrlFichierJoints1.OnlyForIdEvtSuperieurAZero = True 'A zero on affiche les doc location (client et item à zero)
        CtrlFichierJoints1.OnlyForIdUserRegisterSuperieurAZero = True
        CtrlFichierJoints1.OnlyForIdUserRegisterSuperieurAUn = True
        ' All filters and storage modes are set before PerformLoad, and ShowFichierJoint comes
        ' after it.
        CtrlFichierJoints1.PerformLoad()
        CtrlFichierJoints1.ShowFichierJoint()
    End Sub


#Region "Chercher infos avant modif location"
    ''' <summary>
    ''' Called only from PerformLoad, for a rental with IdEvenement above 0, so m_CurrentLocation is
    ''' non-null here. It refreshes the rental's lines from the service and loads the delivery,
    ''' caution, arrhes, deposit, acompte and tarification. Along the way it records each loaded id
    ''' or list in a BeforUpdate field.
    ''' </summary>
    Private Sub ChercheInfosLocation()


        ' These BeforUpdate fields keep the ids and lists as they were loaded.
        _IdClientBeforUpdate = m_CurrentLocation.IdClientAFacturer
        '########## Récupérer Les items loués lors de la location ################

        If m_CurrentLocation.LstItemAccessoireChantierLouer Is Nothing Then
            m_CurrentLocation.LstItemAccessoireChantierLouer = New CoreStd.LienItemAccessoireChantierEventEtapeList
        End If
        ' The service result replaces the list, so the empty list created just above is discarded.
        m_CurrentLocation.LstItemAccessoireChantierLouer = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(m_CurrentLocation.IdEvenement)

        ' The loaded lines are copied into a separate list. This matters because UpdateLocation
        ' clears the rental's own list and refills it with new link objects, while this list keeps
        ' the lines as they were loaded.
        If Not m_CurrentLocation.LstItemAccessoireChantierLouer Is Nothing AndAlso m_CurrentLocation.LstItemAccessoireChantierLouer.Count > 0 Then
            For Each LienItemAccessoireEvtLouerBeforUp As LienItemAccessoireChantierEtapeEvent In m_CurrentLocation.LstItemAccessoireChantierLouer
                _lstLienItemAccessoireEvtLouerBeforUpdate.Add(LienItemAccessoireEvtLouerBeforUp)
            Next
        End If
        '########## Récupérer la livraison liée à la location ################
        Dim lstLienEvtLivraison As New LienEvenementList
        ' These are the events recorded as children of the rental. With an empty result,
        ' m_CurrentLivraison keeps whatever it held before.
        lstLienEvtLivraison = svcLienEvt.GetListLienEvenementByIdParent(m_CurrentLocation.IdEvenement)
        If lstLienEvtLivraison.Count > 0 Then
            m_CurrentLivraison = New Livraison
            ' Only the first child event linked to the rental is taken as its delivery.
            m_CurrentLivraison = svcLivraison.GetLivraisonByIdEvt(lstLienEvtLivraison.Item(0).EvtEnfant)
        End If


        '############### Récupérer les items à livré de la livraison #############

        If Not m_CurrentLivraison Is Nothing Then
            _IdLivraisonBeforUpdate = m_CurrentLivraison.IdEvenement
            ' The delivery's lines replace its list, and are then copied into the delivery
            ' snapshot list in the same way as the rental's lines.
            m_CurrentLivraison.LstLienItemAccessoireALivrer = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(m_CurrentLivraison.IdEvenement)
            If Not m_CurrentLivraison.LstLienItemAccessoireALivrer Is Nothing AndAlso m_CurrentLivraison.LstLienItemAccessoireALivrer.Count > 0 Then
                For Each LienItemAccessoireEvtALivrerBeforUp As LienItemAccessoireChantierEtapeEvent In m_CurrentLivraison.LstLienItemAccessoireALivrer
                    _lstLienItemAccessoireEvtALivrerBeforUpdate.Add(LienItemAccessoireEvtALivrerBeforUp)
                Next
            End If
        Else
            _IdLivraisonBeforUpdate = 0
        End If

        '############## Récupérer et affecter les datas lié à la location ####################
        '################### Caution #####################

        If m_CurrentLocation.IdCaution > 0 Then
            If m_CurrentCaution Is Nothing Then
                m_CurrentCaution = New CoreStd.Caution
            End If

            ' The loaded record becomes m_CurrentCaution. ShowLocation ticks the caution box only
            ' if this lookup returned an object.
            m_CurrentCaution = svcCaution.GetCautionByIdCaution(m_CurrentLocation.IdCaution)

            ' The snapshot is taken from the rental's own id, not from the fetched record.
            _IdCautionBeforUpdate = m_CurrentLocation.IdCaution

        End If

        '###################  Arrhes ###############
        If m_CurrentLocation.IdArrhes > 0 Then
            If m_CurrentArrhes Is Nothing Then
                m_CurrentArrhes = New Arrhes
            End If
            m_CurrentArrhes = svcArrhes.GetArrhesByIdArrhes(m_CurrentLocation.IdArrhes)
            _IdArrhesBeforUpdate = m_CurrentLocation.IdArrhes
        End If


        '################## Dépôt de garantie #############
        If m_CurrentLocation.IdDepotGarantie > 0 Then
            If m_CurrentDepotGarantie Is Nothing Then
                m_CurrentDepotGarantie = New CoreStd.DepotGarantie
            End If
            m_CurrentDepotGarantie = svcDepotGarantie.GetDepotGarantieByIdDepotGarantie(m_CurrentLocation.IdDepotGarantie)
            _IdDepotGarantieBeforUpdate = m_CurrentLocation.IdDepotGarantie
        End If

        '################## Acompte #############
        If m_CurrentLocation.IdAcompte > 0 Then
            If m_CurrentAcompte Is Nothing Then
                m_CurrentAcompte = New CoreStd.Acompte
            End If
            m_CurrentAcompte = svcAcompte.GetAcompteByIdAcompte(m_CurrentLocation.IdAcompte)
            _IdAcompteBeforUpdate = m_CurrentLocation.IdAcompte
        End If

        '################## Tarification ########################
        m_CurrentTarification = svcTarification.GetTarificationByIdTarification(m_CurrentLocation.IdTarification)
        ' The lookup runs even when the rental's IdTarification is 0. The snapshot is the fetched
        ' record's id, or 0 when nothing came back. ShowLocation later resets it from the rental's
        ' id when it ticks pricing.
        _IdTarificationBeforUpdate = If(m_CurrentTarification Is Nothing, 0, m_CurrentTarification.IdTarification)

    End Sub
#End Region

    Private Sub ChargeModeleTarification(ByVal _idModele As Integer)
        If m_CurrentTarification Is Nothing Then
            m_CurrentTarification = New CoreStd.Tarification
        End If
        If svcTarification Is Nothing Then
            svcTarification = New ServiceStd.ServiceTarification
            svcTarification = ServiceFactory.CreateServiceTarification

        End If

        ' Choosing a model replaces the tarification being edited, including one loaded for an
        ' existing rental.
        m_CurrentTarification = svcTarification.GetTarificationByIdModele(_idModele)
        ' Only CtrlTarificationLocation1 is refreshed from the model. The immo control and the fee
        ' boxes keep their current contents.
        CtrlTarificationLocation1.CurrentTarification = m_CurrentTarification
        CtrlTarificationLocation1.ShowTarification()


    End Sub

    ''' <summary>
    ''' Pre-fills the dialog's custom palette with the eight configured colours. Each configured
    ''' colour is stored as a signed ARGB integer, so opaque red is -65536. The chosen colour
    ''' becomes the rental's background.
    ''' </summary>
    Private Sub PictOpenColorDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictOpenColorDialog.Click
        If ColorDialog1 Is Nothing Then
            Me.ColorDialog1 = New ColorDialog
        End If

        Dim oCustomColor1 As Color
        If Not m_AppContext.JeuCouleur.Couleur1 Is Nothing Then
            oCustomColor1 = Color.FromArgb(CInt(m_AppContext.JeuCouleur.Couleur1))
        End If
        Dim oCustomColor2 As Color
        If Not m_AppContext.JeuCouleur.Couleur2 Is Nothing Then
            oCustomColor2 = Color.FromArgb(CInt(m_AppContext.JeuCouleur.Couleur2))
        End If
        Dim oCustomColor3 As Color
        If Not m_AppContext.JeuCouleur.Couleur3 Is Nothing Then
            oCustomColor3 = Color.FromArgb(CInt(m_AppContext.JeuCouleur.Couleur3))
        End If
        Dim oCustomColor4 As Color
        If Not m_AppContext.JeuCouleur.Couleur4 Is Nothing Then
            oCustomColor4 = Color.FromArgb(CInt(m_AppContext.JeuCouleur.Couleur4))
        End If
        Dim oCustomColor5 As Color
        If Not m_AppContext.JeuCouleur.Couleur5 Is Nothing Then
            oCustomColor5 = Color.FromArgb(CInt(m_AppContext.JeuCouleur.Couleur5))
        End If
        Dim oCustomColor6 As Color
        If Not m_AppContext.JeuCouleur.Couleur6 Is Nothing Then
            oCustomColor6 = Color.FromArgb(CInt(m_AppContext.JeuCouleur.Couleur6))
        End If
        Dim oCustomColor7 As Color
        If Not m_AppContext.JeuCouleur.Couleur7 Is Nothing Then
            oCustomColor7 = Color.FromArgb(CInt(m_AppContext.JeuCouleur.Couleur7))
        End If
        Dim oCustomColor8 As Color
        If Not m_AppContext.JeuCouleur.Couleur8 Is Nothing Then
            oCustomColor8 = Color.FromArgb(CInt(m_AppContext.JeuCouleur.Couleur8))
        End If

        ' CustomColors expects Win32 BGR integers, hence ToWin32. A palette slot left unset stays
        ' Color.Empty, which converts to 0 (black).
        Dim cust(7) As Integer
        cust(0) = ColorTranslator.ToWin32(oCustomColor1)
        cust(1) = ColorTranslator.ToWin32(oCustomColor2)
        cust(2) = ColorTranslator.ToWin32(oCustomColor3)
        cust(3) = ColorTranslator.ToWin32(oCustomColor4)
        cust(4) = ColorTranslator.ToWin32(oCustomColor5)
        cust(5) = ColorTranslator.ToWin32(oCustomColor6)
        cust(6) = ColorTranslator.ToWin32(oCustomColor7)
        cust(7) = ColorTranslator.ToWin32(oCustomColor8)


        ColorDialog1.CustomColors = cust
        ' Cancelling leaves both the picture box and the colour text unchanged.
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox1.BackColor = ColorDialog1.Color
            ' The colour is stored as the signed ARGB integer in text. ShowLocation reads it back
            ' with Color.FromArgb(CInt(...)). MaxLength 11 fits the longest value, "-2147483648".
            txtCoulFond.Text = ColorDialog1.Color.ToArgb.ToString
        End If
    End Sub


    ''' <summary>
    ''' Checks the CanCreateClient right first, then the client-count limit. It then edits a new
    ''' client in a modal CtrlClient. On OK it inserts the client, reloads the client combo and
    ''' selects the new client, which raises the client selection handling like a manual pick.
    ''' </summary>
    Private Sub BtnCreateNewClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateNewClient.Click
        If m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateClient, m_AppContext) = True Then

            If VerifiyRestrictionClientAutorisationPro() = True Then
                Dim wContainableaAlimenter As New UiLibForm.CtrlClient
                Dim Client As CoreStd.Client


                '######## Saisie Client ######################

                'Alimentation du Control client

                wContainableaAlimenter.PerformLoad()

                Dim wFrm As New FrmContainer(wContainableaAlimenter)

                ' On cancel nothing is inserted and the combo keeps its selection.
                If wFrm.ShowDialog() = DialogResult.OK Then

                    wContainableaAlimenter.updateClient()
                    Client = wContainableaAlimenter.CurrentClient

                    svcClient = ServiceFactory.CreateServiceClient


                    ' The new client's id is the one the database gave its insert.
                    Client.idClient = svcClient.InsertClient(Client)

                    '############ Actualisation de la liste Client ####################
                    Me.CboClient1.Clients = Nothing
                    Me.CboClient1.ShowClients()

                    '################# Sélectionner Client saisie ########################
                    Me.CboClient1.SelectClientById(Client.idClient)
                End If
            Else
                MessageBox.Show("Nombre maximum de client autorisé par la version gratuite atteint.")
            End If

        Else
            ' A missing right only shows the standard message for CanCreateClient.
            MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateClient))

            Exit Sub

        End If


    End Sub
    Private Function VerifiyRestrictionClientAutorisationPro() As Boolean
        If m_AutorisePro = True Then
            Return True
        Else
            ' Without pro authorization, creation is refused once five or more clients exist. A
            ' Nothing list allows it.
            Dim lstClient As ClientList = svcClient.GetClientList
            If Not lstClient Is Nothing Then
                ' Example: with four clients on file a fifth can be created, but with five on file
                ' a sixth is refused.
                If lstClient.Count >= 5 Then
                    Return False
                End If
            End If

        End If

        Return True
    End Function

    Public Function GetFraisMiseEnService() As Decimal


        ' The dot is replaced by a comma and written back into the box, then parsed with the
        ' comma as the decimal separator whatever the culture: "12.5" becomes "12,5" and 12.5.
        ' Empty or rejected text returns 0.
        If txtFraisMiseEnService.Text <> "" Then
            txtFraisMiseEnService.Text = txtFraisMiseEnService.Text.Replace(".", ",")
            ' Text rejected by CheckRegexDecimal, such as "12,5 €" or "-3", returns 0 without a
            ' message. CheckTarificationSpeciMatTP is the check that marks the box.
            If Me.CheckRegexDecimal(txtFraisMiseEnService.Text) = True Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(txtFraisMiseEnService.Text)

            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Same conversion as the set-up fee, applied to the cleaning fee box.
    ''' </summary>
    Public Function GetFraisNettoyage() As Decimal


        If txtFraisNettoyage.Text <> "" Then
            txtFraisNettoyage.Text = txtFraisNettoyage.Text.Replace(".", ",")

            If Me.CheckRegexDecimal(txtFraisNettoyage.Text) = True Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(txtFraisNettoyage.Text)

            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Same conversion, applied to the fuel fee box.
    ''' </summary>
    Public Function GetFraisCarburant() As Decimal


        If txtFraisCarburant.Text <> "" Then
            txtFraisCarburant.Text = txtFraisCarburant.Text.Replace(".", ",")
            If Me.CheckRegexDecimal(txtFraisCarburant.Text) = True Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(txtFraisCarburant.Text)

            End If
        End If

        Return 0

    End Function


    ''' <summary>
    ''' Same conversion, applied to the repair fee box.
    ''' </summary>
    Public Function GetFraisReparation() As Decimal


        If txtFraisReparation.Text <> "" Then
            txtFraisReparation.Text = txtFraisReparation.Text.Replace(".", ",")

            If Me.CheckRegexDecimal(txtFraisReparation.Text) = True Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(txtFraisReparation.Text)

            End If
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Same conversion, applied to the damage box. UpdateLocation stores the result in
    ''' TarificationMatTP.FraisDivers.
    ''' </summary>
    Public Function GetMontantDegat() As Decimal


        If txtMontantDegat.Text <> "" Then

            txtMontantDegat.Text = txtMontantDegat.Text.Replace(".", ",")
            If Me.CheckRegexDecimal(txtMontantDegat.Text) = True Then
                Return CustomFonctionHelper.GetDecimalValue_FromString(txtMontantDegat.Text)

            End If
        End If


        Return 0

    End Function


#Region "Gestion des erreurs"

#End Region

#End Region

#Region "Public methodes"


    ''' <summary>
    ''' Pushes m_CurrentLocation and the linked m_Current* records into the controls. It relies on
    ''' PerformLoad having filled the combos and, for an existing rental, having loaded the linked
    ''' records. Values absent from the rental leave the PerformLoad defaults in place.
    ''' </summary>
    Public Sub ShowLocation()
        ' ShowLocation requires a location to have been assigned first.
        If m_CurrentLocation Is Nothing Then
            Throw New NullReferenceException("Aucune location assignée au control")
        End If


        If m_CurrentLocation.IdEvenement > 0 Then
            ' UpdateLocation reads the rental's id back from this box. An existing rental keeps
            ' its id between show and update through this box alone.
            txtIdLoc.Text = CStr(m_CurrentLocation.IdEvenement)

        Else
            ' For a new rental the days are kept and only the times are replaced. This happens
            ' only when both default hours are configured. If only one is set, the dates stay as
            ' given.
            If Not AppContext.HeureDebutLoc Is Nothing Then
                If Not AppContext.HeureFinLoc Is Nothing Then
                    Dim DateDebut As Date = New Date(m_CurrentLocation.DateDebut.Year, m_CurrentLocation.DateDebut.Month, m_CurrentLocation.DateDebut.Day, AppContext.HeureDebutLoc.Value.Hour, AppContext.HeureDebutLoc.Value.Minute, AppContext.HeureDebutLoc.Value.Second)

                    Dim DateFin As Date = New Date(m_CurrentLocation.DateFin.Year, m_CurrentLocation.DateFin.Month, m_CurrentLocation.DateFin.Day, AppContext.HeureFinLoc.Value.Hour, AppContext.HeureFinLoc.Value.Minute, AppContext.HeureFinLoc.Value.Second)
                    ' Example: end hour 00:00:00 on end day D gives D at 23:59:59, so the whole
                    ' end day is rented.
                    If DateFin.Hour = 0 And DateFin.Minute = 0 And DateFin.Second = 0 Then
                        DateFin = DateFin.AddDays(1).AddSeconds(-1)
                    End If

                    m_CurrentLocation.DateDebut = DateDebut
                    m_CurrentLocation.DateFin = DateFin

                End If
            End If
        End If
        ' The pickers now carry the rental's dates instead of the PerformLoad defaults.
        CtrlDTP_DebutLoc.SetDateTime(m_CurrentLocation.DateDebut)
        CtrlDTP_FinLoc.SetDateTime(m_CurrentLocation.DateFin)

        ' The chantier comes from the stored value first, then from the planning chantier. Failing
        ' both, it stays as PerformLoad selected it.
        If m_CurrentLocation.IdChantier > 0 Then
            CboChantier1.SelectChantierById(m_CurrentLocation.IdChantier)
        Else
            If m_IdChantierDeImagePlanning > 0 Then
                CboChantier1.SelectChantierById(m_IdChantierDeImagePlanning)
            End If
        End If


        chkCloturee.Checked = m_CurrentLocation.EstCloturee


        ' A stored agency id of 0 keeps the agency already selected by PerformLoad.
        If m_CurrentLocation.IdAgenceDepart > 0 Then
            CboAgenceDepart.SelectAgenceById(m_CurrentLocation.IdAgenceDepart)
        End If

        If m_CurrentLocation.IdAgenceRetour > 0 Then
            CboAgenceRetour.SelectAgenceById(m_CurrentLocation.IdAgenceRetour)
        End If

        ' A stored title is kept unless it is empty, equals the default "Location", or this is a
        ' linked rental being added. Otherwise an existing rental gets "Location n°" plus its id,
        ' for example "Location n°42".
        If Not String.IsNullOrEmpty(m_CurrentLocation.Libelle) AndAlso m_CurrentLocation.Libelle <> "Location" AndAlso _EstAjoutLocLiee = False Then
            txtLibelle.Text = m_CurrentLocation.Libelle
        Else
            If m_CurrentLocation.IdEvenement > 0 Then
                txtLibelle.Text = "Location n°" & m_CurrentLocation.IdEvenement
            Else
                txtLibelle.Text = "Location"
            End If

        End If

        ' CouleurFond is the signed ARGB integer in text that the colour dialog writes. CInt
        ' throws on text that is not a number.
        txtCoulFond.Text = m_CurrentLocation.CouleurFond
        ' When no colour is stored, the picture box's current colour is used and written to the
        ' text box, so UpdateLocation saves it.
        If txtCoulFond.Text <> "" Then
            PictureBox1.BackColor = Color.FromArgb(CInt(txtCoulFond.Text))
        Else
            txtCoulFond.Text = PictureBox1.BackColor.ToArgb.ToString
        End If

        ' With no client to invoice, the client of the selected chantier is proposed when it has
        ' one.
        If m_CurrentLocation.IdClientAFacturer > 0 Then
            CboClient1.SelectClientById(m_CurrentLocation.IdClientAFacturer)
        Else
            If Not CboChantier1.SelectedChantier Is Nothing Then
                If CboChantier1.SelectedChantier.IdChantier > 0 Then
                    If CboChantier1.SelectedChantier.IdClient > 0 Then
                        CboClient1.SelectClientById(CboChantier1.SelectedChantier.IdClient)
                    End If
                End If

            End If
        End If

        'Caution
        If Not m_CurrentCaution Is Nothing Then
            ' Setting Checked enables or disables GroupBoxCaution through
            ' ChkUseCaution_CheckedChanged when the value changes.
            ChkUseCaution.Checked = True
            CtrlCaution1.CurrentCaution = m_CurrentCaution
            CtrlCaution1.ShowCaution()
        Else

            ChkUseCaution.Checked = False
        End If
        ' The remark is copied as it is. UpdateLocation reads it back unchanged.
        txtRemarque.Text = m_CurrentLocation.Remarque
        If Not m_CurrentArrhes Is Nothing Then
            ChkAppliqArrhes.Checked = True
            CtrlArrhes1.CurrentArrhes = m_CurrentArrhes
            CtrlArrhes1.ShowArrhes()
        Else
            ChkAppliqArrhes.Checked = False

        End If

        If Not m_CurrentDepotGarantie Is Nothing Then
            ChkAppliqDepotGarantie.Checked = True
            CtrlDepotGarantie1.CurrentDepotGarantie = m_CurrentDepotGarantie
            CtrlDepotGarantie1.ShowDepotGarantie()
        Else
            ChkAppliqDepotGarantie.Checked = False

        End If

        If Not m_CurrentAcompte Is Nothing Then

            ChkAppliqueAcompte.Checked = True
            CtrlAcompte1.CurrentAcompte = m_CurrentAcompte
            CtrlAcompte1.ShowAcompte()
        Else
            ChkAppliqueAcompte.Checked = False
        End If

        ' The tree is ticked from the saved rental lines, or else from the item chosen on the
        ' planning.
        If Not m_CurrentLocation.LstItemAccessoireChantierLouer Is Nothing AndAlso m_CurrentLocation.LstItemAccessoireChantierLouer.Count > 0 Then
            CtrlItemsTV1.SetItemAccessoireACheckedByLstLien(m_CurrentLocation.LstItemAccessoireChantierLouer)
        Else
            If m_IdItemDeImagePlanning > 0 Then
                CtrlItemsTV1.SetItemAccessoireACheckedByIdItem(m_IdItemDeImagePlanning, Nothing)
            End If

        End If
        ' CheckedChanged does not fire when the value is unchanged, and the designer starts the
        ' box ticked. That is why Enabled is also set explicitly in both branches.
        If m_CurrentLocation.IdEvenement > 0 Then
            ' The stored pricing is shown only when the record was found and the rental references
            ' one. Otherwise pricing is unticked, and on update the rental's IdTarification
            ' becomes 0.
            If Not m_CurrentTarification Is Nothing AndAlso m_CurrentLocation.IdTarification > 0 Then
                ' The snapshot is reset from the rental's own IdTarification and replaces the
                ' value ChercheInfosLocation took from the fetched record.
                _IdTarificationBeforUpdate = m_CurrentLocation.IdTarification
                ChkUseTarification.Checked = True

                CtrlTarificationLocation1.CurrentTarification = m_CurrentTarification
                CtrlTarificationLocation1.ShowTarification()

                ' The immo part and the fee boxes are filled only when the corresponding
                ' sub-objects exist. Otherwise those controls keep their PerformLoad state.
                If Not m_CurrentTarification.TarificationSpecifique Is Nothing Then
                    If Not m_CurrentTarification.TarificationSpecifique.TarificationImmo Is Nothing Then
                        CtrlTarificationSpecifBienImmo1.CurrentTarificationImmo = m_CurrentTarification.TarificationSpecifique.TarificationImmo
                        CtrlTarificationSpecifBienImmo1.ShowTarificationImmo()
                    End If

                    If Not m_CurrentTarification.TarificationSpecifique.TarificationMatTP Is Nothing Then
                        ' A zero fee is shown as an empty box, and an empty box reads back as 0
                        ' when saving.
                        If m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisMiseEnService > 0 Then
                            ' CStr formats with the current culture. Under a comma culture 12.5
                            ' shows as "12,5", and under a dot culture as "12.5", which the Get*
                            ' functions turn back into "12,5".
                            txtFraisMiseEnService.Text = CStr(m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisMiseEnService)
                        Else
                            txtFraisMiseEnService.Text = Nothing
                        End If

                        If m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisNettoyage > 0 Then
                            txtFraisNettoyage.Text = CStr(m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisNettoyage)
                        Else
                            txtFraisNettoyage.Text = Nothing
                        End If

                        If m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisCarburant > 0 Then
                            txtFraisCarburant.Text = CStr(m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisCarburant)
                        Else
                            txtFraisCarburant.Text = Nothing
                        End If

                        If m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisReparation > 0 Then
                            txtFraisReparation.Text = CStr(m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisReparation)
                        Else
                            txtFraisReparation.Text = Nothing
                        End If

                        ' FraisDivers is edited through the damage box, txtMontantDegat.
                        If m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisDivers > 0 Then
                            txtMontantDegat.Text = CStr(m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisDivers)
                        Else
                            txtMontantDegat.Text = Nothing
                        End If

                    End If
                End If
            Else
                ' An existing rental without pricing is shown unticked, and both pricing groups
                ' are disabled explicitly.
                ChkUseTarification.Checked = False
                GroupBoxTarification.Enabled = False
                CtrlTarificationSpecifBienImmo1.Enabled = False
            End If

        Else
            ' A new rental always starts with pricing ticked and editable.
            ChkUseTarification.Checked = True
            GroupBoxTarification.Enabled = True
            CtrlTarificationSpecifBienImmo1.Enabled = True

        End If
    End Sub


    ''' <summary>
    ''' Unticking only disables the group and keeps its values. CheckCaution then skips the control,
    ''' and UpdateLocation sets IdCaution to 0.
    ''' </summary>
    Private Sub ChkUseCaution_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUseCaution.CheckedChanged
        If ChkUseCaution.Checked = True Then
            GroupBoxCaution.Enabled = True
        Else
            GroupBoxCaution.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' As for the caution: unticked arrhes are not validated, and UpdateLocation sets IdArrhes to
    ''' 0.
    ''' </summary>
    Private Sub ChkAppliqArrhes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAppliqArrhes.CheckedChanged
        If ChkAppliqArrhes.Checked = True Then
            GroupBoxArrhes.Enabled = True
        Else
            GroupBoxArrhes.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' No acompte check runs in CheckValues. Unticking makes UpdateLocation set IdAcompte to 0.
    ''' </summary>
    Private Sub ChkAppliqueAcompte_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkAppliqueAcompte.CheckedChanged
        If ChkAppliqueAcompte.Checked = True Then
            GroupBoxAcompte.Enabled = True
        Else
            GroupBoxAcompte.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unticked deposits are not validated, and UpdateLocation sets IdDepotGarantie to 0.
    ''' </summary>
    Private Sub ChkAppliqDepotGarantie_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkAppliqDepotGarantie.CheckedChanged
        If ChkAppliqDepotGarantie.Checked = True Then
            GroupBoxDepotGarantie.Enabled = True
        Else
            GroupBoxDepotGarantie.Enabled = False
        End If
    End Sub


    Private Sub ChkUseTarification_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUseTarification.CheckedChanged

        ' The base pricing and the immo pricing are enabled together.
        GroupBoxTarification.Enabled = ChkUseTarification.Checked

        CtrlTarificationSpecifBienImmo1.Enabled = ChkUseTarification.Checked

    End Sub

    ''' <summary>
    ''' A Nothing selection leaves the current tarification untouched.
    ''' </summary>
    Private Sub CboModeleTarification1_ModeleTarificationSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboModeleTarification1.ModeleTarificationSelected
        If Me.CboModeleTarification1.SelectedModeleTarification IsNot Nothing Then
            ChargeModeleTarification(Me.CboModeleTarification1.SelectedModeleTarification.IdModele)
        End If
    End Sub



    ''' <summary>
    ''' The first three checks use And, which does not short-circuit, so all three run and all their
    ''' error marks show at once. Later checks run only while everything before has passed. Service
    ''' lookups and the yes/no dialog of AlerteItemNotInAgence therefore happen only on otherwise
    ''' valid input.
    ''' </summary>
    Public Function CheckValues() As Boolean
        Dim Retour As Boolean = True

        Retour = Retour And CheckLibelle() And CheckDate() And CheckClient()

        If Retour = True Then
            ' Compares the entered dates with now, so it also applies to a rental being created.
            Retour = Retour And CheckAutorisationAjoutByAppContext()
        End If
        If Retour = True Then
            ' Runs only when ControleDispoAccessoire is on. Otherwise it returns True.
            Retour = Retour And CheckDoublonAccessoire()
        End If

        If Retour Then
            Retour = Retour And CheckCaution()
        End If


        If Retour Then
            Retour = Retour And CheckArrhes()
        End If


        If Retour Then
            Retour = Retour And CheckDepotGarantie()
        End If

        If Retour Then
            ' At least one ticked line is required before pricing and availability are examined.
            Retour = Retour And CheckAuMoins1ItemChecked()
        End If

        If Retour = True Then
            Retour = Retour And CheckTarification()
        End If

        If Retour = True Then
            Retour = Retour And CheckTarificationSpecifique()
        End If

        If Retour Then
            ' Queries the services for overlapping rentals. It runs only after all local checks
            ' have passed.
            Retour = Retour And CheckConflitLocation()
        End If
        If Retour Then
            ' The only step that can ask the user. Answering No fails the validation without
            ' marking any control.
            Retour = Retour And AlerteItemNotInAgence()
        End If

        Return Retour
    End Function

    ''' <summary>
    ''' The mark is cleared by CboClient1_ClientSelected.
    ''' </summary>
    Private Function CheckClient() As Boolean
        Dim Retour As Boolean = True

        If Me.CboClient1.SelectedClient Is Nothing Then
            ErrorProvider1.SetError(Me.CboClient1, "Le client est obligatoire")
            Retour = False
        End If

        Return Retour
    End Function

    Private Function AlerteItemNotInAgence() As Boolean

        Dim ListItemNonPresent As New Text.StringBuilder
        Dim Retour As Boolean = True
        Dim MustAlert As Boolean = False
        Dim lstIdItem As New List(Of Integer)
        Dim lstItemEmplacement As ItemEmplacementList = Nothing

        ' Each ticked item is compared with its last recorded location at the start date. An item
        ' with no location record is not reported. Only answering No blocks the save.
        Dim lstItemSelected As ItemList = Me.CtrlItemsTV1.GetSelectedItemInTV

        If Not lstItemSelected Is Nothing Then

            For Each myIt As CoreStd.Item In lstItemSelected

                lstIdItem.Add(myIt.IdItem)
            Next

            '############ Récupérer liste des items et leurs dernièr emplacement en fonction des sous millieux #########################

            If lstIdItem.Count > 0 Then lstItemEmplacement = svcItem.GetDernierEmplacementItem(lstIdItem, Me.CtrlDTP_DebutLoc.GetDateTime)

            'Comparer agence

            If Not lstItemEmplacement Is Nothing AndAlso lstItemEmplacement.Count > 0 Then

                ' Every location record returned for an item is compared with the departure
                ' agency. An item returned with several records can therefore be listed several
                ' times. Example: a ticked item whose last location is agency 3, while agency 1 is
                ' selected for departure, adds one line.
                For Each myIt As CoreStd.Item In lstItemSelected

                    For Each it As ItemEmplacement In lstItemEmplacement
                        If myIt.IdItem = it.IdItem Then

                            ' SelectedAgence is read without a null test. PerformLoad hides the
                            ' "none" entry and selects the first agency so that one is set.
                            If Not CboAgenceDepart.SelectedAgence.IdAgence = it.IdAgence Then
                                ListItemNonPresent.AppendLine("* " & myIt.Libelle & " n'est pas présent dans l'agence de départ")

                                MustAlert = True

                            End If
                        End If


                    Next

                Next

            End If
        End If


        If MustAlert = True Then

            If MessageBox.Show("Attention : " & Environment.NewLine & Environment.NewLine & ListItemNonPresent.ToString & Environment.NewLine & "Voulez-vous tout de même enregistrer cette location ? " & Environment.NewLine, "Eléments non présents detectés", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Retour = False
            End If

        End If

        Return Retour
    End Function

    ''' <summary>
    ''' The mark is cleared by TxtLibelle_TextChanged on the next edit.
    ''' </summary>
    Private Function CheckLibelle() As Boolean
        Dim Retour As Boolean = True
        If txtLibelle.Text = "" Then
            ErrorProvider1.SetError(Me.txtLibelle, "Le titre est obligatoire")
            Retour = False
        End If
        Return Retour
    End Function

    Private Function CheckTarification() As Boolean
        Dim Retour As Boolean = True

        If ChkUseTarification.Checked = True Then
            ' Delegates to the pricing control, which marks its own fields.
            Retour = CtrlTarificationLocation1.CheckValues
        End If


        Return Retour
    End Function

    Private Function CheckTarificationSpecifique() As Boolean
        Dim Retour As Boolean = True

        If ChkUseTarification.Checked = True Then
            ' And does not short-circuit here either, so the fee boxes are checked and marked even
            ' when the immo check fails.
            Retour = Me.CtrlTarificationSpecifBienImmo1.CheckValues
            Retour = Retour And Me.CheckTarificationSpeciMatTP
        End If


        Return Retour

    End Function

    ''' <summary>
    ''' And does not short-circuit, so an empty start and an empty end are both marked. The order
    ''' test runs only when both are set.
    ''' </summary>
    Private Function CheckDate() As Boolean
        Dim Retour As Boolean = True

        Retour = Retour And CheckDateDebut()
        Retour = Retour And CheckDateFin()

        If Retour = True Then
            ' Equal start and end fail. For example, start 08:00 and end 08:00 give the end-date
            ' error.
            If CtrlDTP_DebutLoc.GetDateTime < CtrlDTP_FinLoc.GetDateTime Then
                ' An end time on minute 0 is moved back one minute, and the picker shows the new
                ' value. For example 18:00 becomes 17:59, and 00:00 becomes 23:59 of the previous
                ' day. The strict start < end test runs before this shift.
                If CtrlDTP_FinLoc.GetDateTime.Minute = 0 Then
                    CtrlDTP_FinLoc.SetDateTime(CtrlDTP_FinLoc.GetDateTime.AddMinutes(-1))
                End If

                Retour = True
                ' The end mark is cleared only here, on a valid order.
                Me.ErrorProvider1.SetError(Me.CtrlDTP_FinLoc, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.CtrlDTP_FinLoc, "La date/heure de fin doit être supérieure à la date/Heure de début location ")
                Retour = False
            End If
        End If


        Return Retour
    End Function

    Private Function CheckDateDebut() As Boolean
        Dim Retour As Boolean = True

        ' Comparing a Date with Nothing compares it with Date.MinValue, so an unset picker is what
        ' this rejects.
        If Not CtrlDTP_DebutLoc.GetDateTime = Nothing Then
            Retour = True
        Else
            Me.ErrorProvider1.SetError(Me.CtrlDTP_DebutLoc, "La date/heure est obligatoire ")
            Retour = False
        End If

        Return Retour

    End Function

    ''' <summary>
    ''' Same rule as the start date, applied to the end picker.
    ''' </summary>
    Private Function CheckDateFin() As Boolean
        Dim Retour As Boolean = True
        If Not CtrlDTP_FinLoc.GetDateTime = Nothing Then
            Retour = True
        Else
            Me.ErrorProvider1.SetError(Me.CtrlDTP_FinLoc, "La date/heure est obligatoire ")
            Retour = False
        End If

        Return Retour
    End Function

    Private Function CheckAutorisationAjoutByAppContext() As Boolean
        Dim Retour As Boolean = True
        ' These are the same two periods as GetAutorisationModifByAppContext, but taken from the
        ' entered dates. They apply to new rentals too. A start or end exactly equal to now counts
        ' as neither in progress nor past, and a rental wholly in the future always passes.
        If CtrlDTP_DebutLoc.GetDateTime < Date.Now And CtrlDTP_FinLoc.GetDateTime > Date.Now Then

            If AppContext.AutoriseModifEvtEnCours = False Then
                ErrorProvider1.SetError(CtrlDTP_DebutLoc, "Votre paramétrage ne permet pas de modifier un évènement déjà commencé")
                Return False
            End If


        ElseIf CtrlDTP_DebutLoc.GetDateTime < Date.Now And CtrlDTP_FinLoc.GetDateTime < Date.Now Then
            If AppContext.AutoriseModifEvtAnterieur = False Then
                ErrorProvider1.SetError(CtrlDTP_FinLoc, "Votre paramétrage ne permet pas de modifier un évènement antérieur à la date du jour")
                Return False
            End If

        End If

        Return Retour

    End Function

    Private Function CheckDoublonAccessoire() As Boolean
        Dim Retour As Boolean = True

        ' Each extra occurrence of an accessory adds its id to the duplicate list again. An
        ' accessory ticked three times is listed twice, which also selects the plural message. Ids
        ' of 0 or less are ignored.
        If m_ControleDispoAccessoire = True Then
            Dim lstAccessoireId As New List(Of Integer)
            Dim lstAccessoireDoublonId As List(Of Integer) = Nothing
            Dim lstItemAccessoire As New LienItemAccessoireList
            ' The tree's current selection replaces the empty list created above.
            lstItemAccessoire = CtrlItemsTV1.GetLienItemAccessoireSelectedInTV

            For Each myItemAccessoire As LienItemAccessoire In lstItemAccessoire


                If myItemAccessoire.IdAccessoire > 0 Then
                    If lstAccessoireId.Contains(myItemAccessoire.IdAccessoire) = True Then
                        If lstAccessoireDoublonId Is Nothing Then
                            lstAccessoireDoublonId = New List(Of Integer)
                        End If
                        lstAccessoireDoublonId.Add(myItemAccessoire.IdAccessoire)
                    Else
                        lstAccessoireId.Add(myItemAccessoire.IdAccessoire)
                    End If
                End If
            Next
            If Not lstAccessoireDoublonId Is Nothing AndAlso lstAccessoireDoublonId.Count > 0 Then

                Dim AccessoireDoublon As String = ""
                ' Each duplicate id is resolved to its accessory label through svcAccessoire.
                ' Example: accessories 7 and 9, each ticked on two items, give the list 7,9 and
                ' the plural message with both labels.
                For Each myIdDoublon As Integer In lstAccessoireDoublonId
                    AccessoireDoublon &= Environment.NewLine
                    AccessoireDoublon &= " " & svcAccessoire.GetAccessoireById(myIdDoublon).Libelle
                Next

                If AccessoireDoublon <> "" Then
                    If lstAccessoireDoublonId.Count > 1 Then
                        ErrorProvider1.SetError(CtrlItemsTV1, "Accessoires selectionnés plusieurs fois : " & AccessoireDoublon)
                    Else
                        ErrorProvider1.SetError(CtrlItemsTV1, "Accessoire selectionné plusieurs fois : " & AccessoireDoublon)
                    End If

                Else
                    ErrorProvider1.SetError(CtrlItemsTV1, "Certains accessoires ont été selectionnés plusieurs fois !")
                End If

                Retour = False

            End If
        End If
        Return Retour
    End Function

    Private Function CheckCaution() As Boolean
        Dim Retour As Boolean
        ' An option is validated only while its box is ticked.
        If ChkUseCaution.Checked = True Then
            ' Delegates to the caution control, which marks its own fields.
            Retour = CtrlCaution1.checkValues
        Else
            Retour = True

        End If
        Return Retour
    End Function

    Private Function CheckArrhes() As Boolean
        Dim Retour As Boolean
        If ChkAppliqArrhes.Checked = True Then
            ' Delegates to the arrhes control.
            Retour = CtrlArrhes1.checkValues
        Else
            Retour = True

        End If
        Return Retour
    End Function


    Private Function CheckDepotGarantie() As Boolean
        Dim Retour As Boolean
        If ChkAppliqDepotGarantie.Checked = True Then
            ' Delegates to the deposit control.
            Retour = CtrlDepotGarantie1.checkValues
        Else
            Retour = True

        End If
        Return Retour
    End Function

    Private Function CheckRegexDecimal(ByVal _str As String) As Boolean
        ' Accepts digits with an optional comma fraction, such as "0" or "12,50". Rejects "-3",
        ' "12,", ",5" and "1 000", so negative amounts cannot be entered.
        Dim reg As New System.Text.RegularExpressions.Regex("^[0-9]\d*(\,\d+)?$")
        Return reg.IsMatch(_str)
    End Function


    Private Function CheckAuMoins1ItemChecked() As Boolean
        Dim Retour As Boolean
        ' Each element is one ticked line, so an item ticked with two accessories counts as
        ' several lines.
        Dim lstitemChecked As LienItemAccessoireList = Me.CtrlItemsTV1.GetLienItemAccessoireSelectedInTV
        ' GetLienItemAccessoireSelectedInTV is expected to return a list, possibly empty, never
        ' Nothing.
        If lstitemChecked.Count > 0 Then
            Retour = True
        Else
            Me.ErrorProvider1.SetError(Me.CtrlItemsTV1, "Aucune sélection ")
            Retour = False
        End If
        Return Retour
    End Function

    Private Function CheckConflitLocation() As Boolean
        Dim Retour As Boolean = True
        m_MessageConflit = ""
        ' The service returns the rental events for the entered period. The current rental is
        ' dropped from the id list, so editing a rental never conflicts with itself. Ids are
        ' joined with commas, for example events 12 and 15 give "12,15".
        Dim lstEvtDejaPlannifier As EvenementList = svcEvenement.GetEvenementListByTypeAndDate(CoreStd.EvenementTypeEnum.Location, CtrlDTP_DebutLoc.GetDateTime, CtrlDTP_FinLoc.GetDateTime)

        ' With no rental in the period, there is nothing to conflict with and the check passes
        ' without further service calls.
        If Not lstEvtDejaPlannifier Is Nothing AndAlso lstEvtDejaPlannifier.Count > 0 Then
            Dim lstLienItemAccessoireNewLoc As LienItemAccessoireList = CtrlItemsTV1.GetLienItemAccessoireSelectedInTV
            ' The three comma-joined strings are what the link query filters on. Item ids are
            ' deduplicated, and accessory ids are sent only when ControleDispoAccessoire is on.
            Dim lstIdEvt As String = GetListIdEvtDejaPlannifier(lstEvtDejaPlannifier)
            Dim strlstIdItem As String = GetListidItemInNewLoc(lstLienItemAccessoireNewLoc)
            Dim strlstIdAccessoire As String = GetListidAccInNewLoc(lstLienItemAccessoireNewLoc)

            ' When the only rental in the period is the one being edited, the event string is
            ' empty. The result then depends on what the service returns for it.
            Dim lstLienItemAccessoireChantierEventEnConflit As LienItemAccessoireChantierEventEtapeList = svcLienItemAccessoireEvt.GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(lstIdEvt, strlstIdItem, strlstIdAccessoire)

            Retour = CheckConflitLocationFinal(lstLienItemAccessoireChantierEventEnConflit, lstLienItemAccessoireNewLoc)

        End If

        Return Retour
    End Function

    ''' <summary>
    ''' Compares every conflicting link with every line ticked in the tree. An item conflict is
    ''' listed once per item, tracked in lstItemAccessoireAlerted. An accessory conflict is listed
    ''' each time it matches. An item conflict makes the check fail only when its event is found. An
    ''' accessory conflict fails it even when the event lookup returns Nothing.
    ''' </summary>
    Private Function CheckConflitLocationFinal(_liEvtAccItemEnConflit As LienItemAccessoireChantierEventEtapeList, _lstLienItemAccessoireNewLoc As LienItemAccessoireList) As Boolean

        Dim Retour As Boolean = True

        If Not _liEvtAccItemEnConflit Is Nothing AndAlso _liEvtAccItemEnConflit.Count > 0 Then

            '####################### Gérer les conflits et alerter #####################
            Dim ListItemAccDejaPresent As String = ""
            Dim lstItemAccessoireAlerted As New List(Of Integer)
            ' The fetched event is kept across both branches and across iterations, so consecutive
            ' links of the same event share one lookup.
            Dim evt As Evenement = Nothing

            For Each litem As LienItemAccessoireChantierEtapeEvent In _liEvtAccItemEnConflit
                For Each itAccNewLoc As LienItemAccessoire In _lstLienItemAccessoireNewLoc


                    If litem.IdItem = itAccNewLoc.IdItem Then
                        ' The event is fetched again only when the event id changes, so links
                        ' grouped by event cost one lookup per event.
                        If evt Is Nothing OrElse evt.IdEvenement <> litem.IdEvenement Then
                            evt = svcEvenement.GetEvenementByIdEvt(litem.IdEvenement)

                        End If

                        If Not evt Is Nothing Then

                            If lstItemAccessoireAlerted.Contains(itAccNewLoc.IdItem) = False Then
                                lstItemAccessoireAlerted.Add(itAccNewLoc.IdItem)


                                If ListItemAccDejaPresent <> "" Then
                                    ListItemAccDejaPresent = ListItemAccDejaPresent & Environment.NewLine
                                End If
                                ' Example: a link of event 12 on item 5, with item 5 ticked again,
                                ' adds one line naming event 12, its title and item 5's label.
                                ' Later matches on item 5 add nothing.
                                ListItemAccDejaPresent = ListItemAccDejaPresent & "Conflit avec location n° " & evt.IdEvenement & " (" & evt.Libelle & ")" & " => " & svcItem.GetItemById(itAccNewLoc.IdItem).Libelle & " déjà loué "

                            End If

                            Retour = False
                        End If
                    End If
                    ' This test is independent of the item match. A link matching both the item
                    ' and the accessory adds an item line (once) and an accessory line.
                    If litem.IdAccessoire > 0 AndAlso litem.IdAccessoire = itAccNewLoc.IdAccessoire Then

                        If evt Is Nothing OrElse evt.IdEvenement <> litem.IdEvenement Then
                            evt = svcEvenement.GetEvenementByIdEvt(litem.IdEvenement)

                        End If

                        If Not evt Is Nothing Then
                            If ListItemAccDejaPresent <> "" Then
                                ListItemAccDejaPresent = ListItemAccDejaPresent & Environment.NewLine & ""
                            End If

                            ListItemAccDejaPresent = ListItemAccDejaPresent & "Conflit avec location n° " & evt.IdEvenement & " (" & evt.Libelle & ")" & " => accessoire " & svcAccessoire.GetAccessoireById(itAccNewLoc.IdAccessoire).Libelle & " déjà loué "


                        End If
                        Retour = False
                    End If


                Next
            Next

            If Retour = False Then

                ' All conflict lines are shown in one mark on the tree. The mark is cleared when
                ' the tree is clicked.
                ErrorProvider1.SetError(Me.CtrlItemsTV1, ListItemAccDejaPresent)

            End If

        End If
        Return Retour

    End Function

    Private Function CheckTarificationSpeciMatTP() As Boolean
        Dim Retour As Boolean = True
        Dim ResulatReg As Boolean

        ' Every filled fee box is normalised and marked separately, so all format errors show at
        ' once.
        If txtFraisMiseEnService.Text <> "" Then
            txtFraisMiseEnService.Text = txtFraisMiseEnService.Text.Replace(".", ",")
            ResulatReg = Me.CheckRegexDecimal(txtFraisMiseEnService.Text)
            ' Once one box fails, Retour stays False while the remaining boxes are still
            ' normalised and marked.
            Retour = Retour And ResulatReg
            If ResulatReg = True Then
                Me.ErrorProvider1.SetError(Me.txtFraisMiseEnService, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtFraisMiseEnService, "Le format saisi est incorrect")
            End If

        End If

        If txtFraisNettoyage.Text <> "" Then
            txtFraisNettoyage.Text = txtFraisNettoyage.Text.Replace(".", ",")
            ResulatReg = Me.CheckRegexDecimal(txtFraisNettoyage.Text)
            Retour = Retour And ResulatReg
            If ResulatReg = True Then
                Me.ErrorProvider1.SetError(Me.txtFraisNettoyage, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtFraisNettoyage, "Le format saisi est incorrect")
            End If
        End If

        If txtFraisCarburant.Text <> "" Then
            txtFraisCarburant.Text = txtFraisCarburant.Text.Replace(".", ",")
            ResulatReg = Me.CheckRegexDecimal(txtFraisCarburant.Text)
            Retour = Retour And ResulatReg
            If ResulatReg = True Then
                Me.ErrorProvider1.SetError(Me.txtFraisCarburant, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtFraisCarburant, "Le format saisi est incorrect")
            End If
        End If

        If txtFraisReparation.Text <> "" Then
            txtFraisReparation.Text = txtFraisReparation.Text.Replace(".", ",")
            ResulatReg = Me.CheckRegexDecimal(txtFraisReparation.Text)
            Retour = Retour And ResulatReg
            If ResulatReg = True Then
                Me.ErrorProvider1.SetError(Me.txtFraisReparation, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtFraisReparation, "Le format saisi est incorrect")
            End If
        End If

        If txtMontantDegat.Text <> "" Then
            txtMontantDegat.Text = txtMontantDegat.Text.Replace(".", ",")
            ResulatReg = Me.CheckRegexDecimal(txtMontantDegat.Text)
            Retour = Retour And ResulatReg
            If ResulatReg = True Then
                Me.ErrorProvider1.SetError(Me.txtMontantDegat, String.Empty)
            Else
                Me.ErrorProvider1.SetError(Me.txtMontantDegat, "Le format saisi est incorrect")
            End If
        End If

        Return Retour

    End Function

    ''' <summary>
    ''' For an existing rental its own event id is left out. For a new rental (no current location
    ''' or id 0) every event is kept.
    ''' </summary>
    Private Function GetListIdEvtDejaPlannifier(ByVal _lstEvtDejaPlannifier As EvenementList) As String
        ' Example: events 12, 15 and 20 in the period while editing rental 15 give "12,20". For a
        ' new rental they give "12,15,20".
        Dim Retour As String = ""

        If Not _lstEvtDejaPlannifier Is Nothing AndAlso _lstEvtDejaPlannifier.Count > 0 Then
            If Not m_CurrentLocation Is Nothing AndAlso m_CurrentLocation.IdEvenement > 0 Then
                For Each myEvt As Evenement In _lstEvtDejaPlannifier
                    If Not myEvt.IdEvenement = m_CurrentLocation.IdEvenement Then
                        If Retour <> "" Then
                            Retour = Retour & ","
                        End If
                        Retour = Retour & myEvt.IdEvenement
                    End If

                Next
            Else
                For Each myEvt As Evenement In _lstEvtDejaPlannifier
                    If Retour <> "" Then
                        Retour = Retour & ","
                    End If
                    Retour = Retour & myEvt.IdEvenement
                Next

            End If

        End If

        Return Retour

    End Function

    ''' <summary>
    ''' Accessory ids are sent only when ControleDispoAccessoire is on. Otherwise the string is
    ''' empty and accessory availability is not compared.
    ''' </summary>
    Private Function GetListidAccInNewLoc(ByVal _lstLienItemAccessoireNewLoc As LienItemAccessoireList) As String
        ' Example: lines with accessories 4 and 0 and 9 give "4,9". With the control off, the
        ' string is "".
        Dim Retour As String = ""

        If m_ControleDispoAccessoire = True Then

            If Not _lstLienItemAccessoireNewLoc Is Nothing AndAlso _lstLienItemAccessoireNewLoc.Count > 0 Then
                For Each myLienItemAcc As LienItemAccessoire In _lstLienItemAccessoireNewLoc
                    If myLienItemAcc.IdAccessoire > 0 Then
                        If Retour <> "" Then
                            Retour = Retour & ","
                        End If
                        Retour = Retour & myLienItemAcc.IdAccessoire
                    End If
                Next
            End If
        End If
        Return Retour

    End Function

    ''' <summary>
    ''' Item ids are deduplicated. An item ticked with three accessories appears three times in the
    ''' list but once in the string. An id of 0 is recorded in lstId but never written out.
    ''' </summary>
    Private Function GetListidItemInNewLoc(ByVal _lstLienItemAccessoireNewLoc As LienItemAccessoireList) As String
        ' Example: lines on item 3, item 3 and item 8 give "3,8".
        Dim Retour As String = ""
        Dim lstId As New List(Of Integer)
        If Not _lstLienItemAccessoireNewLoc Is Nothing AndAlso _lstLienItemAccessoireNewLoc.Count > 0 Then
            For Each myLienItemAcc As LienItemAccessoire In _lstLienItemAccessoireNewLoc
                If lstId.Contains(myLienItemAcc.IdItem) = False Then
                    lstId.Add(myLienItemAcc.IdItem)

                    If myLienItemAcc.IdItem > 0 Then
                        If Retour <> "" Then
                            Retour = Retour & ","
                        End If
                        Retour = Retour & myLienItemAcc.IdItem
                    End If
                End If

            Next
        End If
        Return Retour

    End Function


#Region " Evenements Controls "

    ''' <summary>
    ''' Clicking the tree clears every mark set on it: no selection, duplicates or conflicts.
    ''' </summary>
    Private Sub CtrlItemsTV1_TVIsClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtrlItemsTV1.TVIsClicked
        Me.ErrorProvider1.SetError(Me.CtrlItemsTV1, String.Empty)
    End Sub

    Private Sub CboClient1_ClientSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboClient1.ClientSelected
        ' Any client selection clears the mandatory-client mark, including one made by code.
        Me.ErrorProvider1.SetError(Me.CboClient1, String.Empty)

        If Not Me.CboClient1.SelectedClient Is Nothing Then
            If Me.CboClient1.SelectedClient.idClient > 0 Then
                ' The client discount reaches the pricing control only for a client id above 0.
                CtrlTarificationLocation1.PoucentageReductionDuClient = Me.CboClient1.SelectedClient.PourcentageReductionLocation
            End If
        End If

    End Sub

    ''' <summary>
    ''' With no Handles clause, these run only when attached with AddHandler.
    ''' </summary>
    Private Sub CtrlDTP_DebutLoc_DTP_DateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A new start can resolve both the order error and the end error, so both marks are
        ' cleared.
        Me.ErrorProvider1.SetError(Me.CtrlDTP_DebutLoc, String.Empty)
        Me.ErrorProvider1.SetError(Me.CtrlDTP_FinLoc, String.Empty)
    End Sub

    Private Sub CtrlDTP_FinLoc_DTP_DateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only the start's mark is cleared. An end mark stays until the start changes or CheckDate
        ' passes.
        Me.ErrorProvider1.SetError(Me.CtrlDTP_DebutLoc, String.Empty)
    End Sub

    Private Sub TxtLibelle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLibelle.TextChanged
        Me.ErrorProvider1.SetError(Me.txtLibelle, String.Empty)
    End Sub


    ''' <summary>
    ''' Once the tree is rebuilt for the chosen chantier, the saved rental lines, or else the
    ''' planning item, are ticked again.
    ''' </summary>
    Private Sub CboChantier1_ChantierSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChantier1.ChantierSelected
        ' The tree is rebuilt only for a chantier id above 0. The restriction list and AppContext
        ' are handed over before ShowTV.
        If Not CboChantier1.SelectedChantier Is Nothing Then
            If CboChantier1.SelectedChantier.IdChantier > 0 Then
                m_CurrentChantier = CboChantier1.SelectedChantier
                Me.CtrlItemsTV1.AppContext = Me.AppContext
                Me.CtrlItemsTV1.CurrentChantier = m_CurrentChantier

                Me.CtrlItemsTV1.lstRestrictionIdItemInTV = m_lstRestrictionItemAfficherInTV
                Me.CtrlItemsTV1.ShowTV()

            End If
        End If

        If Not Me.CurrentLocation Is Nothing Then
            If Not Me.CurrentLocation.LstItemAccessoireChantierLouer Is Nothing AndAlso Me.CurrentLocation.LstItemAccessoireChantierLouer.Count > 0 Then
                CtrlItemsTV1.SetItemAccessoireACheckedByLstLien(Me.CurrentLocation.LstItemAccessoireChantierLouer)
            Else
                If Me.IdItemDeImagePlanning > 0 Then
                    CtrlItemsTV1.SetItemAccessoireACheckedByIdItem(Me.IdItemDeImagePlanning, Nothing)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckTarificationSpeciMatTP rewrites the text before it sets the mark, so that mark
    ''' survives, and the next edit removes it.
    ''' </summary>
    Private Sub TxtFraisMiseEnService_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFraisMiseEnService.TextChanged
        Me.ErrorProvider1.SetError(Me.txtFraisMiseEnService, String.Empty)
    End Sub

    Private Sub TxtFraisNettoyage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFraisNettoyage.TextChanged
        Me.ErrorProvider1.SetError(Me.txtFraisNettoyage, String.Empty)
    End Sub

    Private Sub TxtFraisCarburant_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFraisCarburant.TextChanged
        Me.ErrorProvider1.SetError(Me.txtFraisCarburant, String.Empty)
    End Sub

    Private Sub TxtFraisReparation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFraisReparation.TextChanged
        Me.ErrorProvider1.SetError(Me.txtFraisReparation, String.Empty)
    End Sub

    Private Sub TxtMontantDegat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMontantDegat.TextChanged
        Me.ErrorProvider1.SetError(Me.txtMontantDegat, String.Empty)
    End Sub

#End Region

    ''' <summary>
    ''' Copies the screen into the m_Current* objects. Nothing is saved here. An empty id box gives
    ''' IdEvenement 0.
    ''' </summary>
    Public Sub UpdateLocation()
        ' A location is created when none was assigned, so a blank form still produces a record.
        If m_CurrentLocation Is Nothing Then
            m_CurrentLocation = New CoreStd.Location
        End If
        'MAJ Location
        m_CurrentLocation.IdTypeEvenement = CoreStd.EvenementTypeEnum.Location
        ' The event type is always forced to Location, whatever the record held before.
        m_CurrentLocation.EstCloturee = chkCloturee.Checked
        If txtIdLoc.Text <> "" Then
            ' The id comes from the box ShowLocation filled. A new rental leaves it empty and gets
            ' 0.
            m_CurrentLocation.IdEvenement = CInt(txtIdLoc.Text)

        Else
            m_CurrentLocation.IdEvenement = 0
        End If

        If txtLibelle.Text <> "" Then
            m_CurrentLocation.Libelle = txtLibelle.Text
        Else
            ' An empty title is stored as Nothing. CheckLibelle rejects that case when CheckValues
            ' runs first.
            m_CurrentLocation.Libelle = Nothing
        End If
        If Not CboChantier1.SelectedChantier Is Nothing Then
            m_CurrentLocation.IdChantier = CboChantier1.SelectedChantier.IdChantier
        Else
            ' With no chantier selected, IdChantier is set to 1.
            m_CurrentLocation.IdChantier = 1
        End If


        ' With no agency selected, the rental keeps its previous agency ids.
        If Not CboAgenceDepart.SelectedAgence Is Nothing Then
            m_CurrentLocation.IdAgenceDepart = CboAgenceDepart.SelectedAgence.IdAgence
        End If

        If Not CboAgenceRetour.SelectedAgence Is Nothing Then
            m_CurrentLocation.IdAgenceRetour = CboAgenceRetour.SelectedAgence.IdAgence
        End If

        ' The dates are read after any minute shift CheckDate applied to the end picker.
        m_CurrentLocation.DateDebut = CtrlDTP_DebutLoc.GetDateTime
        m_CurrentLocation.DateFin = CtrlDTP_FinLoc.GetDateTime
        m_CurrentLocation.Remarque = txtRemarque.Text

        If Not CboClient1.SelectedClient Is Nothing Then
            m_CurrentLocation.IdClientAFacturer = CboClient1.SelectedClient.idClient
        Else
            m_CurrentLocation.IdClientAFacturer = 0
        End If
        ' The same fallback as in ShowLocation: the picture box's current colour, as signed ARGB
        ' text.
        If txtCoulFond.Text <> "" Then
            m_CurrentLocation.CouleurFond = txtCoulFond.Text
        Else
            m_CurrentLocation.CouleurFond = PictureBox1.BackColor.ToArgb.ToString
        End If

        '######## Sauvegarde des items à louer ####################
        Dim LstItemLouer As LienItemAccessoireList = CtrlItemsTV1.GetLienItemAccessoireSelectedInTV
        ' When nothing is ticked, the rental's previous line list is left as it was.
        If Not LstItemLouer Is Nothing AndAlso LstItemLouer.Count > 0 Then
            Dim lienItEvt As LienItemAccessoireChantierEtapeEvent
            If m_CurrentLocation.LstItemAccessoireChantierLouer Is Nothing Then
                ' The rental's list is rebuilt from the tree, so lines unticked since load are
                ' dropped. The BeforUpdate list still holds them for comparison.
                m_CurrentLocation.LstItemAccessoireChantierLouer = New LienItemAccessoireChantierEventEtapeList
            Else
                m_CurrentLocation.LstItemAccessoireChantierLouer.Clear()
            End If
            For Each itemAcc As LienItemAccessoire In LstItemLouer
                ' Only the item and accessory ids are copied into each new link.
                lienItEvt = New LienItemAccessoireChantierEtapeEvent
                lienItEvt.IdAccessoire = itemAcc.IdAccessoire
                lienItEvt.IdItem = itemAcc.IdItem
                m_CurrentLocation.LstItemAccessoireChantierLouer.Add(lienItEvt)
            Next
        End If

        '################## Caution #####################
        If ChkUseCaution.Checked = True Then
            CtrlCaution1.updateCaution()
            ' When ticked, the object is kept in m_CurrentCaution and IdCaution on the location is
            ' not changed here. Only an unticked box or a Nothing result sets it to 0.
            If Not CtrlCaution1.CurrentCaution Is Nothing Then
                m_CurrentCaution = CtrlCaution1.CurrentCaution

            Else
                m_CurrentLocation.IdCaution = 0
            End If
        Else
            m_CurrentLocation.IdCaution = 0
        End If

        '################## Arrhes ##################
        If ChkAppliqArrhes.Checked = True Then

            ' Same pattern as the caution, for the arrhes.
            CtrlArrhes1.updateArrhes()
            If Not CtrlArrhes1.CurrentArrhes Is Nothing Then
                m_CurrentArrhes = CtrlArrhes1.CurrentArrhes

            Else
                m_CurrentLocation.IdArrhes = 0
            End If
        Else
            m_CurrentLocation.IdArrhes = 0
        End If

        '################## Dépôt de garantie ##################
        If ChkAppliqDepotGarantie.Checked = True Then

            ' Same pattern as the caution, for the deposit.
            CtrlDepotGarantie1.updateDepotGarantie()
            If Not CtrlDepotGarantie1.CurrentDepotGarantie Is Nothing Then
                m_CurrentDepotGarantie = CtrlDepotGarantie1.CurrentDepotGarantie

            Else
                m_CurrentLocation.IdDepotGarantie = 0
            End If
        Else
            m_CurrentLocation.IdDepotGarantie = 0
        End If


        '################## Acompte #################
        If ChkAppliqueAcompte.Checked = True Then
            ' Same pattern as the caution, for the acompte.
            CtrlAcompte1.updateAcompte()
            If Not CtrlAcompte1.CurrentAcompte Is Nothing Then
                m_CurrentAcompte = CtrlAcompte1.CurrentAcompte

            Else
                m_CurrentLocation.IdAcompte = 0
            End If
        Else
            m_CurrentLocation.IdAcompte = 0
        End If


        '################## Tarification ########################

        If ChkUseTarification.Checked Then
            If m_CurrentTarification Is Nothing Then
                m_CurrentTarification = New CoreStd.Tarification
            End If
            ' The control's tarification replaces m_CurrentTarification, so the object created
            ' just above is dropped.
            CtrlTarificationLocation1.updateTarification()
            m_CurrentTarification = CtrlTarificationLocation1.CurrentTarification

            ' Missing specific and immo sub-objects are created so the assignments below have a
            ' target.
            If m_CurrentTarification.TarificationSpecifique Is Nothing Then
                m_CurrentTarification.TarificationSpecifique = New CoreStd.TarificationSpecifique

            End If

            If m_CurrentTarification.TarificationSpecifique.TarificationImmo Is Nothing Then
                m_CurrentTarification.TarificationSpecifique.TarificationImmo = New CoreStd.TarificationSpecifImmo
            End If

            Me.CtrlTarificationSpecifBienImmo1.UpdateTarificationImmo()
            m_CurrentTarification.TarificationSpecifique.TarificationImmo = Me.CtrlTarificationSpecifBienImmo1.CurrentTarificationImmo
            ' TarificationMatTP is not created here; it must already exist on
            ' TarificationSpecifique.
            m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisMiseEnService = Me.GetFraisMiseEnService
            m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisNettoyage = Me.GetFraisNettoyage
            m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisCarburant = Me.GetFraisCarburant
            m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisReparation = Me.GetFraisReparation
            m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisDivers = Me.GetMontantDegat
        Else
            ' Unticking pricing detaches it, with IdTarification 0.
            m_CurrentTarification = Nothing
            m_CurrentLocation.IdTarification = 0
        End If

    End Sub

#End Region


End Class
