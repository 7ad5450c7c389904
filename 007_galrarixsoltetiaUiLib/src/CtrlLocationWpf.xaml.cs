/*
 * Edits one rental (location) event in a WPF user control. PerformLoad fills the reference lists,
 * combo boxes and default dates from the ParametrageGeneral context. When a Location is assigned,
 * it also loads that location's master, delivery, deposits, payments and pricing through the
 * service layer. ShowLocation pushes that state into the controls, CheckValues validates the form
 * and gathers every error into one message box, and UpdateLocation copies the controls back into
 * the Location and MasterLocation objects. AppContext must be set before PerformLoad, and
 * PerformLoad must run before ShowLocation or UpdateLocation, because most methods read
 * m_AppContext, m_CurrentMasterLocation and the cached lists directly.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Printing;
using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.UiLibForm;
using Cursors = System.Windows.Input.Cursors;
using File = System.IO.File;
using FormStartPosition = System.Windows.Forms.FormStartPosition;
using Screen = System.Windows.Forms.Screen;
using TextBox = System.Windows.Controls.TextBox;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Logique d'interaction pour CtrlLocation.xaml
    /// </summary>
    public partial class CtrlLocationWpf : UserControl, IContainable
    {

        #region ListHistoriqueBeforeUpdate

        /// <summary>
        /// Stays false until the constructor's last line, so the contract numbering radio handlers
        /// ignore any Checked event raised while InitializeComponent builds the controls.
        /// </summary>
        private Boolean m_EstCharger;

        #region Services

        //var globales pour les historiques
        public int _IdTarification2018BeforUpdate;
        /// <summary>
        /// Together with the Tarification2018 id just above, set from the loaded Tarification2018
        /// in ChercheInfosLocation. Both are passed to EvenementHelper.UpdateLocation and to
        /// Tarification2018Helper.UpdateTarification2018, and both stay 0 when the location had no
        /// pricing when it was loaded.
        /// </summary>
        public int _IdTarificationBeforUpdate;
        /// <summary>
        /// Event id of the delivery linked to the loaded location; ChercheInfosLocation resets it
        /// to 0 when no delivery is found.
        /// </summary>
        public int _IdLivraisonBeforUpdate;
        public ItemList _lstItemALIvrerBeforUpdate;
        /// <summary>
        /// Caution, arrhes, deposit and down-payment ids as stored on the loaded Location. Each is
        /// written only when the matching id on the location is positive, otherwise it keeps 0.
        /// SaveInfosLocation hands each one to EvenementHelper.UpdateLocation next to the current
        /// object of the same kind, so the helper receives both the id stored before the edit and
        /// the edited object.
        /// </summary>
        public int _IdCautionBeforUpdate;
        /// <summary>
        /// Client to invoice as loaded, captured in ChercheInfosLocation before the client combo
        /// can change it.
        /// </summary>
        public int _IdClientBeforUpdate;
        public int _IdArrhesBeforUpdate;
        public int _IdDepotGarantieBeforUpdate;
        public int _IdAcompteBeforUpdate;

        /// <summary>
        /// Chantier at load time: the location's own chantier for an existing rental, or for a new
        /// one the chantier clicked in the planning image (set in PerformLoad).
        /// </summary>
        public int _IdChantierBeforUpdate;
        /// <summary>
        /// Set by the caller when a location is being added to an existing linked set.
        /// GereBlocageCauseUpdateLocliee then locks the client while leaving the tree view
        /// editable, and GereAffichageLibelle ignores any custom label and shows the numbered or
        /// plain default.
        /// </summary>
        public bool _EstAjoutLocLiee;

        /// <summary>
        /// Service proxies, one per domain, created from ServiceFactory by InitialiseInterface
        /// during construction. The client service is the only one created again later, just before
        /// a new client is inserted.
        /// </summary>
        private galrarix.soltetia.ServiceStd.IserviceLivraison m_svcLivraison;
        private galrarix.soltetia.ServiceStd.IServiceClient m_svcClient;
        private galrarix.soltetia.ServiceStd.ITarification2018Service m_svcTarification2018;
        private galrarix.soltetia.ServiceStd.IServiceTarification m_svcTarification;
        private galrarix.soltetia.ServiceStd.IServiceTarificationSpecifique m_svcTarificationSpe;
        private galrarix.soltetia.ServiceStd.IServiceLienEvenement m_svcLienEvt;
        private galrarix.soltetia.ServiceStd.IServiceItem m_svcItem;
        private IserviceCaution m_svcCaution;
        private IServiceArrhes m_svcArrhes;
        private IServiceDepotGarantie m_svcDepotGarantie;
        private galrarix.soltetia.ServiceStd.IServiceAcompte m_svcAcompte;
        private galrarix.soltetia.ServiceStd.IServiceLienItemAccessoireEvent m_svcLienItemAccessoireEvt;
        private galrarix.soltetia.ServiceStd.IServiceEvenement m_svcEvenement;
        private galrarix.soltetia.ServiceStd.IServiceAccessoire m_svcAccessoire;
        private galrarix.soltetia.ServiceStd.IServiceInstaller m_svcInstaller;
        private galrarix.soltetia.ServiceStd.IServiceChantier m_svcChantier;
        private galrarix.soltetia.ServiceStd.IServiceAgence m_svcAgence;
        private galrarix.soltetia.ServiceStd.IServiceMasterLocation m_svcMasterLocation;
        private galrarix.soltetia.ServiceStd.ITravelService m_svcTravel;
        #endregion
        #region DataStd
        /// <summary>
        /// Active chantiers only (ChantierFiltre.UniquementActif), fetched by PerformLoad when the
        /// caller left the list null or empty. It is used to resolve the location's chantier by id
        /// and is shared with the delivery steps editor.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ChantierList m_LstAllChantiers;

        public ChantierList LstAllChantiers
        {
            get { return m_LstAllChantiers; }
            set { m_LstAllChantiers = value; }
        }
        #endregion

        #region DataListAuxiliaires


        /// <summary>
        /// All items in the AppContext's classification order. It supplies item labels and stock
        /// quantities to the checks. If PerformLoad has not filled it, the quantity conflict check
        /// loads it on demand.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ItemList m_LstAllItems;

        public ItemList LstAllItems
        {
            get { return m_LstAllItems; }
            set { m_LstAllItems = value; }
        }
        /// <summary>
        /// Agencies used to attach an Agence object to each rented link in
        /// GereAffichageTreeViewItem; loaded by PerformLoad when empty.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.AgenceList m_LstAllAgences;

        public AgenceList LstAllAgences
        {
            get { return m_LstAllAgences; }
            set { m_LstAllAgences = value; }
        }

        #endregion

        #region Data

        /// <summary>
        /// Location being edited; null means a new rental, and UpdateLocation creates the object on
        /// its first call.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Location m_CurrentLocation;

        public Location CurrentLocation
        {
            get { return m_CurrentLocation; }
            set { m_CurrentLocation = value; }
        }

        /// <summary>
        /// Master record that groups linked locations and holds every contract option.
        /// ShowOptionsContratLoc, UpdateInfosContratLoc and btnTarifLoc_Click dereference it
        /// directly, so it must be set, by LoadMasterLocation or by the caller, before any of them
        /// run.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.MasterLocation m_CurrentMasterLocation;

        public MasterLocation CurrentMasterLocation
        {
            get { return m_CurrentMasterLocation; }
            set { m_CurrentMasterLocation = value; }
        }

        /// <summary>
        /// Delivery event reached through the first child link of the location event, with its own
        /// list of links to deliver.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.Livraison m_CurrentLivraison;

        public Livraison CurrentLivraison
        {
            get { return m_CurrentLivraison; }
            set { m_CurrentLivraison = value; }
        }

        /// <summary>
        /// Pricing attached to the location event, either loaded by event id in
        /// ChercheInfosLocation or replaced by the pricing editor in btnTarifLoc_Click.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.Tarification2018 m_CurrentTarification2018;

        public Tarification2018 CurrentTarification2018
        {
            get { return m_CurrentTarification2018; }
            set { m_CurrentTarification2018 = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.MasterTarification m_CurrentMasterTarification;

        public MasterTarification CurrentMasterTarification
        {
            get { return m_CurrentMasterTarification; }
            set { m_CurrentMasterTarification = value; }
        }


        /// <summary>
        /// Automatic location pricing taken from the Tarification2018 (TarificationLocationAuto);
        /// the save helper receives it separately from the Tarification2018 itself.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.Tarification m_CurrentTarification;

        public Tarification CurrentTarification
        {
            get { return m_CurrentTarification; }
            set { m_CurrentTarification = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.ItemList m_CurrentListItemALIvrer;

        public ItemList CurrentListItemALIvrer
        {
            get { return m_CurrentListItemALIvrer; }
            set { m_CurrentListItemALIvrer = value; }
        }

        /// <summary>
        /// Each of the four deposit objects (caution here, then arrhes, deposit, acompte) is either
        /// loaded from its id in ChercheInfosLocation or replaced whole by its editor dialog. A
        /// Montant above zero decides whether the matching text box shows an amount.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private CoreStd.Caution m_CurrentCaution;

        public CoreStd.Caution CurrentCaution
        {
            get { return m_CurrentCaution; }
            set { m_CurrentCaution = value; }
        }

        //c'est pour capturer l'arrhes courante
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Arrhes m_CurrentArrhes;

        public Arrhes CurrentArrhes
        {
            get { return m_CurrentArrhes; }
            set { m_CurrentArrhes = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.DepotGarantie m_CurrentDepotGarantie;

        public DepotGarantie CurrentDepotGarantie
        {
            get { return m_CurrentDepotGarantie; }
            set { m_CurrentDepotGarantie = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.Acompte m_CurrentAcompte;

        public Acompte CurrentAcompte
        {
            get { return m_CurrentAcompte; }
            set { m_CurrentAcompte = value; }
        }

        /// <summary>
        /// Application settings read by nearly every method; PerformLoad throws when it is missing,
        /// and the checks, display and save code all assume it is set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.ParametrageGeneral m_AppContext;

        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set
            {
                // Forwards the context to both long-lived helpers so pricing lookups and address
                // formatting use the same settings as the control.
                m_AppContext = value;
                m_helperTarification2018.AppContext = m_AppContext;
                m_helperFact2018.AppContext = m_AppContext;
            }
        }

        #endregion

        #region Propriétés

        /// <summary>
        /// Item and chantier clicked in the planning image. When both are positive and the location
        /// has no rented links yet, GereAffichageTreeViewItem pre-checks that item under that
        /// chantier.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdItemDeImagePlanning;

        public int IdItemDeImagePlanning
        {
            get { return m_IdItemDeImagePlanning; }
            set { m_IdItemDeImagePlanning = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdChantierDeImagePlanning;

        public int IdChantierDeImagePlanning
        {
            get { return m_IdChantierDeImagePlanning; }
            set { m_IdChantierDeImagePlanning = value; }
        }

        /// <summary>
        /// Chantier of the location, resolved from m_LstAllChantiers. Its agency preselects the
        /// departure and return combos in PerformLoad, and its client is the fallback client in
        /// GereAffichageClient.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Chantier m_CurrentChantier;

        public Chantier CurrentChantier
        {
            get { return m_CurrentChantier; }
            set { m_CurrentChantier = value; }
        }

        /// <summary>
        /// Puts error marks on controls through SetCrontrolAddErreur in the checks; the change
        /// handlers further down remove them one control at a time.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ErrorHelper m_ErrorHelper = new ErrorHelper();

        public ErrorHelper ErrorHelper
        {
            get { return m_ErrorHelper; }
            set { m_ErrorHelper = value; }
        }

        /// <summary>
        /// Turns accessory handling on in the duplicate check and in the accessory id list sent to
        /// the conflict query; PerformLoad overwrites the default true with
        /// AppContext.ControleAccessoire.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_ControleDispoAccessoire = true;

        public bool ControleDispoAccessoire
        {
            get { return m_ControleDispoAccessoire; }
            set { m_ControleDispoAccessoire = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TitreForm = "";

        public string TitreForm
        {
            get { return m_TitreForm; }
            set { m_TitreForm = value; }
        }

        #endregion

        #region UserRight
        /// <summary>
        /// Copied onto the pricing editor each time btnTarifLoc_Click opens it.
        /// </summary>
        private bool DEV_TARIFICATION_LIBRE_EN_COURS = true;
        /// <summary>
        /// Checks user rights against AppContext before client creation, contract printing,
        /// invoices and quotes.
        /// </summary>
        private UtilisateurDroitHelper m_UserDroitHelper = new UtilisateurDroitHelper();
        private List<int> m_lstRestrictionItemAfficherInTV = new List<int>();
        #endregion

        #region Version Free
        /// <summary>
        /// Set in PerformLoad from the installer service for the registered user; when false,
        /// VerifiyRestrictionClientAutorisationPro caps the number of clients that may exist.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AutorisePro;

        public bool AutorisePro
        {
            get { return m_AutorisePro; }
            set { m_AutorisePro = value; }
        }

        /// <summary>
        /// Client cap without the pro authorisation. With 15, creation is refused as soon as
        /// GetClientList returns 15 or more clients, so 14 existing clients still allow one more.
        /// </summary>
        private int m_nbClientrMaxVersionFree = 15;
        /// <summary>
        /// Agency whose address fills the contract header, taken from CboAgenceSurContrat when it
        /// changes or when ShowOptionsContratLoc computes a default.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Agence m_AgenceSurContrat;

        public Agence AgenceSurContrat
        {
            get { return m_AgenceSurContrat; }
            set { m_AgenceSurContrat = value; }
        }

        #endregion

        #region Helper

        /// <summary>
        /// Helpers kept for the control's lifetime. The pricing and invoice helpers receive
        /// AppContext through the AppContext setter; the event helper resolves linked locations
        /// into a master.
        /// </summary>
        private Tarification2018Helper m_helperTarification2018 = new Tarification2018Helper();
        private EvenementHelper m_helperEvt = new EvenementHelper();
        private Facture2018Helper m_helperFact2018 = new Facture2018Helper();

        #endregion

        #region MasterLocationHistoTarification

        /// <summary>
        /// Set by GereBlocageCauseUpdateLocliee: true when other linked locations share the master
        /// and the current one is not being added, false during an addition.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_InterdireModifTV = false;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_MasterIdLoc;

        public int IdMasterLoc
        {
            get { return m_MasterIdLoc; }
            set { m_MasterIdLoc = value; }
        }

        #endregion


        #endregion

        /// <summary>
        /// Rented links as loaded, added one by one in ChercheInfosLocation before any edit and
        /// later passed to EvenementHelper.UpdateLocation as the state before the update.
        /// </summary>
        public CoreStd.LienItemAccessoireChantierEventEtapeList _lstLienItemAccessoireEvtLouerBeforUpdate = new LienItemAccessoireChantierEventEtapeList();

        /// <summary>
        /// Links of the linked delivery as loaded, filled the same way from m_CurrentLivraison in
        /// ChercheInfosLocation.
        /// </summary>
        public CoreStd.LienItemAccessoireChantierEventEtapeList _lstLienItemAccessoireEvtALivrerBeforUpdate = new LienItemAccessoireChantierEventEtapeList();

        /// <summary>
        /// Services are created right after the XAML so later code can use them. The tree view
        /// click handler is attached in code to clear its error mark, and m_EstCharger is set last
        /// so radio events raised during construction are ignored.
        /// </summary>
        public CtrlLocationWpf()
        {
            InitializeComponent();
            m_helperFact2018.AppContext = m_AppContext;

            InitialiseInterface();

            lblMessModifInterdite.Content = "";
            CtrlItemTvWpf1.TVIsClicked += CtrlItemTvWpf1_TVIsClicked;
            m_EstCharger = true;
        }


        /// <summary>
        /// Creates every service proxy from ServiceFactory; it is called once from the constructor,
        /// and only m_svcClient is created again afterwards.
        /// </summary>
        private void InitialiseInterface()
        {
            m_svcItem = ServiceFactory.CreateServiceItem();
            m_svcLienEvt = ServiceFactory.CreateServiceLienEvenement();
            m_svcLivraison = ServiceFactory.CreateServiceLivraison();
            m_svcCaution = ServiceFactory.CreateServiceCaution();
            m_svcArrhes = ServiceFactory.CreateServiceArrhes();
            m_svcDepotGarantie = ServiceFactory.CreateServiceDepotGarantie();
            m_svcAcompte = ServiceFactory.CreateServiceAcompte();
            m_svcTarification2018 = ServiceFactory.CreateTarification2018Service();
            m_svcTarification = ServiceFactory.CreateServiceTarification();
            m_svcTarificationSpe = ServiceFactory.CreateServiceTarificationSpecifique();
            m_svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent();
            m_svcEvenement = ServiceFactory.CreateServiceEvenement();
            m_svcAccessoire = ServiceFactory.CreateServiceAccessoire();
            m_svcInstaller = ServiceFactory.CreateServiceInstaller();
            m_svcClient = ServiceFactory.CreateServiceClient();
            m_svcChantier = ServiceFactory.CreateServiceChantier();
            m_svcAgence = ServiceFactory.CreateServiceAgence();
            m_svcMasterLocation = ServiceFactory.CreateServiceMasterLocation();
            m_svcTravel = ServiceFactory.CreateServiceTravel();
        }


        #region Iconainable

        /// <summary>
        /// Settings for the hosting container. The close button is shown only when
        /// GetAutorisationModifByAppContext refuses editing, and that call also writes the warning
        /// label, so reading this property can change the label text.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                ContainableProperties properties = new ContainableProperties();
                properties.Title = "Gestion Location ... ";
                properties.NoAcceptBouton = true;

                if (!GetAutorisationModifByAppContext())
                {
                    properties.AffichageBoutonFermer = true;
                }
                else
                {
                    properties.AffichageBoutonFermer = false;
                }
                return properties;
            }
        }

        ContainableEvents IContainable.CustomEvents
        {
            get { return new ContainableEvents(); }
        }

        /// <summary>
        /// The container's OK runs full validation; false keeps the dialog open after CheckValues
        /// has shown the error box.
        /// </summary>
        bool IContainable.PerformOK()
        {
            if (CheckValues())
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Closing is never blocked from here.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }

        #endregion

        #region Check

        /// <summary>
        /// Runs every check with &amp;= rather than &amp;&amp;, so each failing check adds its line
        /// to the message and marks its control even after an earlier failure. Example: an empty
        /// label and no client produce one box listing both errors. The quantity conflict check,
        /// which queries the event service, runs only when all earlier checks passed.
        /// </summary>
        public bool CheckValues()
        {
            bool ok = true;
            StringBuilder sb = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);

            ok &= CheckLibelle(sb);
            ok &= CheckDate(sb);
            ok &= CheckClient(sb);
            ok &= CheckAutorisationAjoutByAppContext(sb);

            ok &= CheckItemCheckedInMultipleChantier(sb);
            ok &= CheckDoublonAccessoire(sb);
            ok &= CheckAuMoins1ItemChecked(sb);
            ok &= CheckChantierUniqueForLocNonLiee(sb);
            ok &= CheckDepassementStockSimple(sb);
            if (ok)
            {
                ok &= CheckConflitLocation_WidthQty(sb);
            }

            if (!ok)
            {
                System.Windows.MessageBox.Show(sb.ToString());
            }
            return ok;
        }


        /// <summary>
        /// The label is required; any non-empty text passes, spaces included.
        /// </summary>
        private bool CheckLibelle(StringBuilder _st)
        {

            if (TxtLibelle.Text != "")
            {
                return true;
            }
            _st.AppendLine(" - Le libellé est un champ obligatoire.");
            m_ErrorHelper.SetCrontrolAddErreur(TxtLibelle);
            return false;
        }

        /// <summary>
        /// Requires the end to be strictly after the start, then normalises an end that falls on
        /// the hour.
        /// </summary>
        private bool CheckDate(StringBuilder _st)
        {
            bool ok = true;
            ok &= CheckDateDebut(_st);
            ok &= CheckDateFin(_st);
            if (ok)
            {
                if (CtrlDTP_DebutLoc.GetDateTime() < CtrlDTP_FinLoc.GetDateTime())
                {
                    // An end exactly on the hour is moved back one minute in the picker itself, so
                    // 18:00 becomes 17:59, while 18:30 is left alone. Validation therefore changes
                    // the value that UpdateDateDebutFin later saves.
                    if (CtrlDTP_FinLoc.GetDateTime().Minute == 0)
                    {
                        CtrlDTP_FinLoc.SetDateTime(CtrlDTP_FinLoc.GetDateTime().AddMinutes(-1));
                    }
                    ok = true;
                }
                else
                {
                    // An end not after the start puts the error mark on the start picker border.
                    m_ErrorHelper.SetCrontrolAddErreur(BorderDTPDateDebut);
                    _st.AppendLine(" - La date/heure de fin doit être supérieure à la date/Heure de début location.");
                    ok = false;
                }
            }

            return ok;

        }
        private bool CheckDateDebut(StringBuilder _st)
        {
            CtrlDTP_DebutLoc.GetDateTime();
            return true;
        }
        private bool CheckDateFin(StringBuilder _st)
        {
            CtrlDTP_FinLoc.GetDateTime();
            return true;
        }

        /// <summary>
        /// A client is required: no selection, or a selected client whose id is 0 or below, fails.
        /// </summary>
        private bool CheckClient(StringBuilder _st)
        {
            bool ok = true;
            if (CboClient1.SelectedClient == null || CboClient1.SelectedClient.idClient <= 0)
            {
                m_ErrorHelper.SetCrontrolAddErreur(BorderCboClient);
                _st.AppendLine(" - Le client est obligatoire.");
                ok = false;
            }

            return ok;
        }

        // si on modifie mais qu'on a pas les droits, ne pas valider
        private bool CheckAutorisationAjoutByAppContext(StringBuilder _st)
        {
            bool ok = true;
            // A location running now (start before now, end after now) needs
            // AutoriseModifEvtEnCours; one entirely in the past needs AutoriseModifEvtAnterieur;
            // anything starting later passes. Example: start yesterday, end tomorrow and the flag
            // off gives an error on the start picker.
            if (CtrlDTP_DebutLoc.GetDateTime() < DateTime.Now && CtrlDTP_FinLoc.GetDateTime() > DateTime.Now)
            {
                if (!m_AppContext.AutoriseModifEvtEnCours)
                {
                    m_ErrorHelper.SetCrontrolAddErreur(BorderDTPDateDebut);
                    _st.AppendLine(" - Votre paramétrage ne permet pas de modifier un évènement déjà commencé.");
                    ok = false;
                }
            }
            else if ((CtrlDTP_DebutLoc.GetDateTime() < DateTime.Now && CtrlDTP_FinLoc.GetDateTime() < DateTime.Now))
            {
                if (!m_AppContext.AutoriseModifEvtAnterieur)
                {
                    m_ErrorHelper.SetCrontrolAddErreur(BorderDTPDateFin);
                    _st.AppendLine(" - Votre paramétrage ne permet pas de modifier un évènement antérieur à la date du jour.");
                    ok = false;
                }
            }

            return ok;
        }

        /// <summary>
        /// At least one item or accessory must be checked in the tree view; a null or empty
        /// selection fails.
        /// </summary>
        private bool CheckAuMoins1ItemChecked(StringBuilder _st)
        {
            LienItemAccessoireList lstLienItemAccesssoireSelected = new LienItemAccessoireList();
            lstLienItemAccesssoireSelected = CtrlItemTvWpf1.GetItemAccessoireCheckedInTV();
            if (lstLienItemAccesssoireSelected != null && lstLienItemAccesssoireSelected.Count > 0)
            {
                return true;
            }

            m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
            _st.AppendLine(" - Aucun élément louable sélectionné");
            return false;
        }

        private Boolean CheckRegexDecimal(string _str)
        {
            Regex regex = new Regex(@"^[0-9]\d*(\,\d+)?$");

            return regex.IsMatch(_str);
        }

        //  pas d'item sur plusieurs chantiers
        private bool CheckItemCheckedInMultipleChantier(StringBuilder _st)
        {
            // Maps each item to the first chantier it was checked under. A later link of the same
            // item under another chantier is an error. Example: item 7 checked under chantier 3
            // and then under chantier 5 fails. Links with no item or no chantier are ignored.
            bool ok = true;
            var lstAll = CtrlItemTvWpf1.GetItemAccessoireChantierCheckedInTV();
            if (lstAll != null && lstAll.Count > 0)
            {
                var dicoChantierParItem = new Dictionary<int, int>();
                foreach (var lien in lstAll)
                {
                    if (lien != null && lien.IdChantier > 0 && lien.IdItem > 0)
                    {
                        if (!dicoChantierParItem.ContainsKey(lien.IdItem))
                        {
                            dicoChantierParItem.Add(lien.IdItem, lien.IdChantier);
                        }
                        else
                        {
                            var idChantier = dicoChantierParItem[lien.IdItem];
                            if (idChantier > 0 && idChantier != lien.IdChantier)
                            {
                                // The message names the item by its label when the item is known
                                // and labelled, otherwise by its number.
                                var item = this.m_LstAllItems.getById(lien.IdItem);
                                if (item != null && item.Libelle != "")
                                {
                                    _st.AppendLine(" - Elément <" + item.Libelle.Trim() + "> sélectionné dans plusieurs chantiers ");
                                }
                                else
                                {
                                    _st.AppendLine(" - Elément n° " + lien.IdItem.ToString() + " sélectionné dans plusieurs chantiers ");
                                }
                                ok = false;
                            }
                        }
                    }
                }
            }

            if (!ok)
            {
                m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
            }

            return ok;
        }

        /// <summary>
        /// Counts each positive accessory id once and sends every further occurrence to the
        /// duplicate list; example: accessories 2, 5, 2 flag 2. The whole check is skipped when
        /// accessory control is off.
        /// </summary>
        private bool CheckDoublonAccessoire(StringBuilder _st)
        {
            bool ok = true;
            if (m_ControleDispoAccessoire)
            {
                List<int> lstIdAccessoire = new List<int>();
                List<int> lstIdAccessoireDoublon = null;
                LienItemAccessoireList lstSelected = new LienItemAccessoireList();
                lstSelected = CtrlItemTvWpf1.GetItemAccessoireCheckedInTV();
                foreach (LienItemAccessoire item in lstSelected)
                {
                    if (item.IdAccessoire > 0)
                    {
                        if (lstIdAccessoire.Contains(item.IdAccessoire))
                        {
                            if (lstIdAccessoireDoublon == null)
                            {
                                lstIdAccessoireDoublon = new List<int>();
                            }
                            lstIdAccessoireDoublon.Add(item.IdAccessoire);
                        }
                        else
                        {
                            lstIdAccessoire.Add(item.IdAccessoire);
                        }
                    }
                }

                if (lstIdAccessoireDoublon != null && lstIdAccessoireDoublon.Count > 0)
                {
                    ok = false;
                    string strTmp = "";
                    foreach (int item in lstIdAccessoireDoublon)
                    {
                        strTmp += Environment.NewLine;
                        // Labels come from the accessory service, one call per duplicate
                        // occurrence, each on its own line of the message.
                        strTmp += " " + m_svcAccessoire.GetAccessoireById(item).Libelle;
                    }
                    if (strTmp != "")
                    {
                        m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
                        _st.AppendLine(" - Accessoire(s) selectionné(s) plusieurs fois : " + strTmp);
                    }
                    else
                    {
                        m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
                        _st.AppendLine(" - Certains accessoires ont été selectionnés plusieurs fois !");
                    }
                }
            }
            return ok;
        }

        /// <summary>
        /// Without linked locations, every checked link must belong to a single chantier; links
        /// with no chantier are ignored. Example: links in chantiers 3, 3 and 5 give two distinct
        /// ids and fail. With linked locations enabled the check always passes.
        /// </summary>
        private bool CheckChantierUniqueForLocNonLiee(StringBuilder _st)
        {
            bool ok = true;
            if (!m_AppContext.UseLocationLiee)
            {
                List<int> lstIdChantier = new List<int>();
                var lstSelected = CtrlItemTvWpf1.GetItemAccessoireChantierCheckedInTV();
                if (lstSelected != null && lstSelected.Count > 0)
                {
                    foreach (var lien in lstSelected)
                    {
                        if (lien != null && lien.IdChantier > 0 && !lstIdChantier.Contains(lien.IdChantier))
                        {
                            lstIdChantier.Add(lien.IdChantier);
                        }
                    }
                }

                if (lstIdChantier.Count > 1)
                {
                    m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
                    _st.AppendLine(" - En mode location non liée, tous les éléments loués doivent faire parties du même code chantier.");
                    ok = false;
                }
            }

            return ok;
        }

        /// <summary>
        /// For each distinct item, compares the quantity of its first checked link with the item's
        /// stock. Example: StockQty 5 with QtyItemLouerInEvt 6 adds Stock insufisant (5 en stock).
        /// Items missing from m_LstAllItems are skipped, and quantities booked by other events are
        /// left to the conflict check.
        /// </summary>
        private bool CheckDepassementStockSimple(StringBuilder _st)
        {
            bool ok = true;
            var lstIdItem = new List<int>();
            var lstItemChecked = CtrlItemTvWpf1.GetItemAccessoireChantierCheckedInTV();
            if (lstItemChecked != null && lstItemChecked.Count > 0)
            {
                foreach (var lien in lstItemChecked)
                {
                    if (lien != null && lien.IdItem > 0 && !lstIdItem.Contains(lien.IdItem))
                    {
                        lstIdItem.Add(lien.IdItem);

                        var item = this.m_LstAllItems.getById(lien.IdItem);
                        if (item != null && item.StockQty < lien.QtyItemLouerInEvt)
                        {
                            // decimal.ToInt32 truncates toward zero, so a stock of 5.8 is shown as
                            // 5.
                            _st.AppendLine(" - Elément <" + item.Libelle.Trim() + "> : Stock insufisant (" + decimal.ToInt32(item.StockQty).ToString() + " en stock)");
                            ok = false;
                        }
                    }
                }
            }
            if (!ok)
            {
                m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
            }
            return ok;
        }

        private bool CheckConflitLocation(StringBuilder _st)
        {
            bool ok = true;
            List<Evenement> lstEvtDejaPlannifier = m_svcEvenement.GetEvenementListByTypeAndDate((short)EvenementTypeEnum.Location, CtrlDTP_DebutLoc.GetDateTime(), CtrlDTP_FinLoc.GetDateTime());
            if (lstEvtDejaPlannifier != null && lstEvtDejaPlannifier.Count > 0)
            {
                LienItemAccessoireList liItemAccNewLoc = CtrlItemTvWpf1.GetItemAccessoireCheckedInTV();
                string lstIdEvt = GetListIdEvtDejaPlannifier(lstEvtDejaPlannifier);
                string lstIdItem = GetListidItemInNewLoc(liItemAccNewLoc);
                string lstIdAcc = GetListidAccInNewLoc(liItemAccNewLoc);
                var liEvtAccItemEnConflit = m_svcLienItemAccessoireEvt.GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(lstIdEvt, lstIdItem, lstIdAcc);
                ok = CheckConflitLocationFinal(liEvtAccItemEnConflit, liItemAccNewLoc, _st);
            }

            return ok;
        }

        /// <summary>
        /// Loads location-type events for the chosen start and end. It then asks the link service
        /// for links of those events that share an item or accessory with the new selection, and
        /// lets CheckConflitLocationFinal_WidthQty weigh the quantities. No event in the period
        /// means no conflict.
        /// </summary>
        private bool CheckConflitLocation_WidthQty(StringBuilder _st)
        {
            bool ok = true;
            List<Evenement> lstEvtDejaPlannifier = m_svcEvenement.GetEvenementListByTypeAndDate((short)EvenementTypeEnum.Location, CtrlDTP_DebutLoc.GetDateTime(), CtrlDTP_FinLoc.GetDateTime());
            if (lstEvtDejaPlannifier != null && lstEvtDejaPlannifier.Count > 0)
            {
                // Unlike the other checks, the selection is read together with the quantities
                // entered in the tree view.
                LienItemAccessoireList liItemAccNewLoc = CtrlItemTvWpf1.GetItemAccessoireCheckedInTV_WithQty();
                string lstIdEvt = GetListIdEvtDejaPlannifier(lstEvtDejaPlannifier);
                string lstIdItem = GetListidItemInNewLoc(liItemAccNewLoc);
                string lstIdAcc = GetListidAccInNewLoc(liItemAccNewLoc);
                var liEvtAccItemEnConflit = m_svcLienItemAccessoireEvt.GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(lstIdEvt, lstIdItem, lstIdAcc);
                ok = CheckConflitLocationFinal_WidthQty(liEvtAccItemEnConflit, liItemAccNewLoc, _st);
            }

            return ok;
        }

        /// <summary>
        /// Joins event ids with commas, leaving out the location being edited so it never conflicts
        /// with its own stored links. Example: events 12, 15 and 20 while editing 15 give 12,20; a
        /// new location keeps all three. A null or empty list gives an empty string.
        /// </summary>
        private string GetListIdEvtDejaPlannifier(List<Evenement> _lstEvtDejaPlannifier)
        {
            string lstEvt = "";

            if (_lstEvtDejaPlannifier != null && _lstEvtDejaPlannifier.Count > 0)
            {
                if (m_CurrentLocation != null && m_CurrentLocation.IdEvenement > 0)
                {
                    foreach (var item in _lstEvtDejaPlannifier)
                    {
                        if (item.IdEvenement != m_CurrentLocation.IdEvenement)
                        {
                            if (lstEvt != "")
                            {
                                lstEvt += ",";
                            }

                            lstEvt += item.IdEvenement.ToString();
                        }
                    }
                }
                else
                {
                    foreach (var item in _lstEvtDejaPlannifier)
                    {
                        if (lstEvt != "")
                        {
                            lstEvt += ",";
                        }

                        lstEvt += item.IdEvenement.ToString();
                    }
                }
            }

            return lstEvt;
        }

        /// <summary>
        /// Distinct positive item ids joined by commas. Ids of 0, from links carrying only an
        /// accessory, are remembered but never written. Example: 4, 4, 0, 9 give 4,9.
        /// </summary>
        private string GetListidItemInNewLoc(LienItemAccessoireList _lstLienItemAccessoireNewLoc)
        {
            string lstItem = "";
            List<int> lstIdItemTmp = new List<int>();
            if (_lstLienItemAccessoireNewLoc != null && _lstLienItemAccessoireNewLoc.Count > 0)
            {
                foreach (var item in _lstLienItemAccessoireNewLoc)
                {
                    if (!lstIdItemTmp.Contains(item.IdItem))
                    {
                        lstIdItemTmp.Add(item.IdItem);
                        if(item.IdItem > 0)
                        {
                            if (lstItem != "")
                            {
                                lstItem += ",";
                            }

                            lstItem += item.IdItem.ToString();
                        }
                    }
                }
            }

            return lstItem;
        }

        /// <summary>
        /// Positive accessory ids joined by commas, repeats kept, so 2, 0, 2 give 2,2. When
        /// accessory control is off it returns an empty string and no accessory id goes into the
        /// conflict query.
        /// </summary>
        private string GetListidAccInNewLoc(LienItemAccessoireList _lstLienItemAccessoireNewLoc)
        {
            string lstAcc = "";
            if (m_ControleDispoAccessoire && _lstLienItemAccessoireNewLoc != null && _lstLienItemAccessoireNewLoc.Count > 0)
            {
                foreach (var item in _lstLienItemAccessoireNewLoc)
                {
                    if (item.IdAccessoire > 0)
                    {
                        if (lstAcc != "")
                        {
                            lstAcc += ",";
                        }

                        lstAcc += item.IdAccessoire.ToString();
                    }
                }
            }

            return lstAcc;
        }

        private bool CheckConflitLocationFinal(LienItemAccessoireChantierEventEtapeList _liEvtAccItemEnConflit, LienItemAccessoireList _lstLienItemAccessoireNewLoc, StringBuilder _st)
        {
            bool ok = true;
            string strConflit = "";
            List<int> lstIdAccItemTmp = new List<int>();
            Evenement evt = null;
            if (_liEvtAccItemEnConflit != null && _liEvtAccItemEnConflit.Count > 0)
            {

                foreach (var liEvtAccItemEnConflit in _liEvtAccItemEnConflit)
                {
                    foreach (var itemAccNewLoc in _lstLienItemAccessoireNewLoc)
                    {
                        if (liEvtAccItemEnConflit.IdItem == itemAccNewLoc.IdItem)
                        {
                            if (evt == null || evt.IdEvenement != liEvtAccItemEnConflit.IdEvenement)
                            {
                                evt = m_svcEvenement.GetEvenementByIdEvt(liEvtAccItemEnConflit.IdEvenement);
                            }
                            if (evt != null)
                            {
                                if (!lstIdAccItemTmp.Contains(itemAccNewLoc.IdItem))
                                {
                                    lstIdAccItemTmp.Add(itemAccNewLoc.IdItem);
                                    if (strConflit != "")
                                    {
                                        strConflit += Environment.NewLine;
                                    }

                                    strConflit += "Conflit avec location n° " + evt.IdEvenement + " (" + evt.Libelle + ")" + " => " + m_svcItem.GetItemById(itemAccNewLoc.IdItem).Libelle + " déjà loué ";
                                }

                                ok = false;
                            }

                        }


                        if (liEvtAccItemEnConflit.IdAccessoire == itemAccNewLoc.IdAccessoire)
                        {
                            if (evt == null || evt.IdEvenement != liEvtAccItemEnConflit.IdEvenement)
                            {
                                evt = m_svcEvenement.GetEvenementByIdEvt(liEvtAccItemEnConflit.IdEvenement);
                            }
                            if (evt != null)
                            {
                                if (strConflit != "")
                                {
                                    strConflit += Environment.NewLine;
                                }

                                strConflit += "Conflit avec location n° " + evt.IdEvenement + " (" + evt.Libelle + ")" + " => accessoire " + m_svcAccessoire.GetAccessoireById(itemAccNewLoc.IdAccessoire).Libelle + " déjà loué ";

                            }

                            ok = false;
                        }
                    }
                }
                if (!ok)
                {
                    m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
                    _st.AppendLine(" - " + strConflit);
                }

            }

            return ok;
        }

        /// <summary>
        /// Works in two passes over the conflicting links. The first totals, per item, the quantity
        /// already rented by other events. The second compares that total plus the new quantity
        /// with stock and, while no stock error has been found and accessory control is on, reports
        /// each accessory already rented elsewhere.
        /// </summary>
        private bool CheckConflitLocationFinal_WidthQty(LienItemAccessoireChantierEventEtapeList _liEvtAccItemEnConflit, LienItemAccessoireList _lstLienItemAccessoireNewLoc, StringBuilder _st)
        {
            bool ok = true;
            string strConflit = "";
            List<int> lstIdAccItemTmp = new List<int>();
            Evenement evt = null;
            Dictionary<int, int> previouslyInEvt = new Dictionary<int, int>();
            if (_liEvtAccItemEnConflit != null && _liEvtAccItemEnConflit.Count > 0)
            {
                // Stock values are needed here, so the item list is loaded when PerformLoad has
                // not done so; a null answer becomes an empty list, which makes every item lookup
                // return nothing.
                if (m_LstAllItems == null || m_LstAllItems.Count == 0)
                {
                    m_LstAllItems = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);
                    if (m_LstAllItems == null)
                    {
                        m_LstAllItems = new ItemList();
                    }
                }

                foreach (var liEvtAccItemEnConflit in _liEvtAccItemEnConflit)
                {
                    // Every link of another event adds its quantity. The current location is
                    // skipped so it never conflicts with itself.
                    if (liEvtAccItemEnConflit.IdEvenement > 0 && liEvtAccItemEnConflit.IdItem > 0 &&
                        liEvtAccItemEnConflit.QtyItemLouerInEvt > 0 && (m_CurrentLocation == null || liEvtAccItemEnConflit.IdEvenement != m_CurrentLocation.IdEvenement))
                    {
                        // Example: two other events renting item 4 with quantities 3 and 2 give
                        // previouslyInEvt[4] = 5. Links with no event, no item or no quantity add
                        // nothing.
                        if (previouslyInEvt.ContainsKey(liEvtAccItemEnConflit.IdItem))
                        {
                            var valeur = previouslyInEvt[liEvtAccItemEnConflit.IdItem];
                            previouslyInEvt[liEvtAccItemEnConflit.IdItem] = valeur + liEvtAccItemEnConflit.QtyItemLouerInEvt;
                        }
                        else
                        {
                            previouslyInEvt.Add(liEvtAccItemEnConflit.IdItem, liEvtAccItemEnConflit.QtyItemLouerInEvt);
                        }
                    }
                }

                foreach (var liEvtAccItemEnConflit in _liEvtAccItemEnConflit)
                {
                    foreach (var itemAccNewLoc in _lstLienItemAccessoireNewLoc)
                    {
                        if (liEvtAccItemEnConflit.IdItem == itemAccNewLoc.IdItem)
                        {
                            // Items with zero or unknown stock are not checked for quantity.
                            var item = this.m_LstAllItems.getById(itemAccNewLoc.IdItem);
                            if (item != null && item.StockQty > 0)
                            {
                                int qtyDejaPlannifie;
                                // TryGetValue leaves 0 when no other event rents the item, so only
                                // the new quantity is compared with stock.
                                previouslyInEvt.TryGetValue(item.IdItem, out qtyDejaPlannifie);
                                int qtyARajouter = itemAccNewLoc.QtyItem;
                                // Example: stock 10, 6 already planned and 5 asked gives 11 > 10,
                                // so the message shows 4 en stock (10 − 6).
                                if ((qtyDejaPlannifie + qtyARajouter) > item.StockQty)
                                {
                                    decimal newQty = item.StockQty - qtyDejaPlannifie;
                                    strConflit += item.Libelle + " : Stock insufisant (" + decimal.ToInt32(newQty).ToString() + " en stock)";
                                    ok = false;
                                }
                            }
                        }


                        // Accessories are checked only while no stock error has been found and
                        // AppContext.ControleAccessoire is on; any positive accessory id shared
                        // with a conflicting link is an error.
                        if ((ok && m_AppContext.ControleAccessoire) && liEvtAccItemEnConflit.IdAccessoire > 0 && liEvtAccItemEnConflit.IdAccessoire == itemAccNewLoc.IdAccessoire)
                        {
                            // The event is read again only when this conflicting link belongs to a
                            // different event than the one fetched last.
                            if (evt == null || evt.IdEvenement != liEvtAccItemEnConflit.IdEvenement)
                            {
                                evt = m_svcEvenement.GetEvenementByIdEvt(liEvtAccItemEnConflit.IdEvenement);
                            }
                            if (evt != null)
                            {
                                if (strConflit != "")
                                {
                                    strConflit += Environment.NewLine;
                                }

                                strConflit += "Conflit avec location n° " + evt.IdEvenement + " (" + evt.Libelle + ")" + " => accessoire " + m_svcAccessoire.GetAccessoireById(itemAccNewLoc.IdAccessoire).Libelle + " déjà loué ";

                            }

                            ok = false;
                        }
                    }
                }
                if (!ok)
                {
                    m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
                    _st.AppendLine(" - " + strConflit);
                }

            }

            return ok;
        }


        #endregion

        #region Load

        /// <summary>
        /// Must run after AppContext is set and throws otherwise. It fills missing reference lists,
        /// configures and shows the tree view, and selects the first agency in each combo. It sets
        /// default start and end from the parameter hours, then loads an existing location or the
        /// planning chantier, and finally preselects agencies from the chantier.
        /// </summary>
        public void PerformLoad()
        {
            if (m_AppContext != null)
            {
                // Read before any client can be created, because
                // VerifiyRestrictionClientAutorisationPro depends on it.
                m_AutorisePro = m_svcInstaller.GetAutaurisationPro(m_AppContext.CurrentUserRegister);
                m_ControleDispoAccessoire = m_AppContext.ControleAccessoire;

                TxtLibelle.Text = "Location";
                // Default bar colour; UpdateCouleurBarre falls back to the same ARGB values when
                // the background is not a solid brush.
                TxtPictureBox1.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(180, 230, 230, 250));
                // The closed checkbox is editable only when automatic extension of rentals is on.
                ChkCloturee.IsEnabled = m_AppContext.UseProlongationAutoLoc;

                // Lists already provided by the caller are kept; only null or empty ones are
                // fetched from the services.
                if (m_LstAllChantiers == null || m_LstAllChantiers.Count == 0)
                {
                    var cf = new ChantierFiltre();
                    cf.UniquementActif = true;
                    m_LstAllChantiers = m_svcChantier.GetChantierList(cf);
                }
                if (m_LstAllAgences == null || m_LstAllAgences.Count == 0)
                {
                    m_LstAllAgences = m_svcAgence.GetAgenceList();
                }
                if (m_LstAllItems == null || m_LstAllItems.Count == 0)
                {
                    m_LstAllItems = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);
                }
                // Display settings must be set before PerformLoad and ShowTV build the tree, which
                // shows chantiers, items and accessories with item quantities.
                CtrlItemTvWpf1.AppContext = m_AppContext;
                CtrlItemTvWpf1.ModeAffichageItemTreeView = ModeAffichageItemTreeView.ChantierAndItemAndAccessoire_WithItemQty;
                CtrlItemTvWpf1.AfficheNodeTousLesElements = false;
                CtrlItemTvWpf1.AfficherUniquementIteGroupemDisplayed = true;
                CtrlItemTvWpf1.PerformLoad();
                CtrlItemTvWpf1.ShowTV();

                CboAgenceDepart.ShowElementAucun = false;
                CboAgenceDepart.ShowAgence();
                CboAgenceDepart.SelectFirst();

                CboAgenceRetour.ShowElementAucun = false;
                CboAgenceRetour.ShowAgence();
                CboAgenceRetour.SelectFirst();

                CboAgenceSurContrat.ShowElementAucun = false;
                CboAgenceSurContrat.ShowAgence();
                CboAgenceSurContrat.SelectFirst();

                if (m_AppContext.HeureDebutLoc.HasValue)
                {
                    // Today at the configured start hour; without a start hour, today at midnight.
                    DateTime dTmp = new DateTime(DateTime.Now.Date.Year, DateTime.Now.Date.Month, DateTime.Now.Date.Day, m_AppContext.HeureDebutLoc.Value.Hour, m_AppContext.HeureDebutLoc.Value.Minute, m_AppContext.HeureDebutLoc.Value.Second);
                    CtrlDTP_DebutLoc.SetDateTime(dTmp);
                }
                else
                {
                    CtrlDTP_DebutLoc.SetDateTime(DateTime.Now.Date);
                }
                if (m_AppContext.HeureFinLoc.HasValue)
                {
                    DateTime dTmp = new DateTime(DateTime.Now.Date.Year, DateTime.Now.Date.Month, DateTime.Now.Date.Day, m_AppContext.HeureFinLoc.Value.Hour, m_AppContext.HeureFinLoc.Value.Minute, m_AppContext.HeureFinLoc.Value.Second);
                    // An end hour of 00:00:00 means end of day, so the end becomes today 23:59:59
                    // rather than the same midnight as the start. Without an end hour the same
                    // 23:59:59 is used.
                    if (dTmp.Hour == 0 && dTmp.Minute == 0 && dTmp.Second == 0)
                    {
                        dTmp = dTmp.AddDays(1).AddSeconds(-1);
                    }

                    CtrlDTP_FinLoc.SetDateTime(dTmp);
                }
                else
                {
                    CtrlDTP_FinLoc.SetDateTime(DateTime.Now.Date.AddDays(1).AddSeconds(-1));
                }

                CboClient1.ShowElementAucun = false;
                CboClient1.ShowClients();
                DTP_DateContrat.SelectedDate = DateTime.Now.Date;

                // An existing location loads its master and related records; otherwise a chantier
                // clicked in the planning becomes the current chantier. Both run after the combos
                // are filled so their selections can be applied.
                if (m_CurrentLocation != null)
                {
                    LoadMasterLocation();
                    ChercheInfosLocation();
                }
                else if (m_IdChantierDeImagePlanning > 0)
                {
                    _IdChantierBeforUpdate = m_IdChantierDeImagePlanning;
                    m_CurrentChantier = m_LstAllChantiers.GetById(m_IdChantierDeImagePlanning);
                }

                // The chantier's agency replaces the first-agency defaults for departure and
                // return; ShowLocation can later apply the location's own agencies on top.
                if (m_CurrentChantier != null && m_CurrentChantier.IdAgence > 0)
                {
                    CboAgenceDepart.SelectAgenceById(m_CurrentChantier.IdAgence);
                    CboAgenceRetour.SelectAgenceById(m_CurrentChantier.IdAgence);
                }

                // For an existing location, LoadMasterLocation has already set this box from the
                // master; this line replaces that with the AppContext default until ShowLocation
                // runs ShowOptionsContratLoc again.
                chkShowPageCG.IsChecked = m_AppContext.ShowPageCG;
            }
            else
            {
                throw new NullReferenceException("Chargement AppContext impossible, merci de contacter l'assistance");
            }
        }

        #region Affichage

        /// <summary>
        /// True unless the current location is running now or already over and the matching
        /// AppContext flag forbids changing it; new or future locations are always editable. When
        /// it refuses, it also writes the reason to lblMessModifInterdite.
        /// </summary>
        private bool GetAutorisationModifByAppContext()
        {
            if (m_CurrentLocation != null)
            {
                if (m_CurrentLocation.DateDebut < DateTime.Now && m_CurrentLocation.DateFin > DateTime.Now)
                {
                    if (!AppContext.AutoriseModifEvtEnCours)
                    {
                        lblMessModifInterdite.Content = "Votre paramétrage ne permet pas la modification d'un évènement en cours, aucune modification ne sera enregistrée";
                        return false;
                    }
                }
                else if ((m_CurrentLocation.DateDebut < DateTime.Now && m_CurrentLocation.DateFin < DateTime.Now))
                {
                    if (!AppContext.AutoriseModifEvtAnterieur)
                    {
                        lblMessModifInterdite.Content = "Votre paramétrage ne permet pas la modification d'un évènement antérieur à la date du jour, aucune modification ne sera enregistrée";
                        return false;
                    }
                }

                return true;
            }
            return true;
        }


        /// <summary>
        /// Requires both the location and its master and throws NullReferenceException otherwise. A
        /// new location first gets the default hours applied to its own days, then each part of the
        /// form is filled from the loaded objects in turn.
        /// </summary>
        public void ShowLocation()
        {
            if (m_CurrentLocation == null || m_CurrentMasterLocation == null)
            {
                throw new NullReferenceException("Aucune location / master-location assignée au control");
            }

            if (m_CurrentLocation.IdEvenement > 0)
            {
                TxtIdEvt.Text = Convert.ToString(m_CurrentLocation.IdEvenement);
            }
            else
            {
                // Only unsaved locations have their times replaced by the parameter hours; saved
                // ones keep their stored times and show their id.
                GereAffichageDateLocation();
            }

            if (m_CurrentLocation.IdMasterLocation > 0)
            {
                TxtIdMasterEvt.Text = Convert.ToString(m_CurrentLocation.IdMasterLocation);
            }

            CtrlDTP_DebutLoc.SetDateTime(m_CurrentLocation.DateDebut);
            CtrlDTP_FinLoc.SetDateTime(m_CurrentLocation.DateFin);
            ChkCloturee.IsChecked = m_CurrentLocation.EstCloturee;

            // Runs before the client is displayed, so a locked combo still receives the location's
            // client afterwards.
            GereBlocageCauseUpdateLocliee();
            GereAffichageCboAgences();
            GereAffichageLibelle();
            GereAffichageCouleurBarre();


            GereAffichageClient();


            GereAffichageCaution();
            GereAffichageArrhes();
            GereAffichageAcompte();
            GereAffichageDepotGarantie();

            GereAffichageTreeViewItem();

            ShowOptionsContratLoc();

            txtRemarque.Text = m_CurrentLocation.Remarque;
        }

        private void GereBlocageCauseUpdateLocliee()
        {
            // Applies only to a location already attached to a master, and only when linked
            // locations are enabled.
            if (m_CurrentLocation.IdMasterLocation > 0 && m_AppContext.UseLocationLiee)
            {
                //Check s'il y a une location lié
                var master = m_helperEvt.GetAllLocationLieeAnCreateMasterLoc(m_CurrentLocation.IdMasterLocation);

                // Locks the client choice when the master groups more than one location, or when a
                // location is being added to the set; during an addition the tree view stays
                // editable.
                if (master != null && master.ListeLocationLiee != null
                    && (master.ListeLocationLiee.Count > 1 || _EstAjoutLocLiee))
                {
                    CboClient1.Enabled = false;
                    btnCreateNewClient.IsEnabled =false;
                    if (_EstAjoutLocLiee)
                    {
                        m_InterdireModifTV = false;
                    }
                    else
                    {
                        m_InterdireModifTV = true;
                    }
                }
            }
        }

        /// <summary>
        /// Gives each rented link the location's chantier and that chantier's agency before the
        /// tree view checks them; failed lookups leave fresh empty Chantier and Agence objects.
        /// With no links, the item clicked in the planning is checked under its chantier instead.
        /// </summary>
        private void GereAffichageTreeViewItem()
        {
            if (m_CurrentLocation.LstItemAccessoireChantierLouer != null && m_CurrentLocation.LstItemAccessoireChantierLouer.Count > 0)
            {
                foreach (var item in m_CurrentLocation.LstItemAccessoireChantierLouer)
                {
                    item.Chantier = new CoreStd.Chantier();
                    item.Agence = new Agence();
                    Chantier chantier = null;
                    if (m_LstAllChantiers != null && m_LstAllChantiers.Count > 0)
                    {

                        chantier = m_LstAllChantiers.GetById(m_CurrentLocation.IdChantier);

                        if (chantier != null)
                        {
                            item.Chantier = chantier;
                            item.IdChantier = chantier.IdChantier;
                        }
                    }

                    Agence agence = null;
                    if (m_LstAllAgences != null && m_LstAllAgences.Count > 0 && chantier != null && chantier.IdChantier > 0)
                    {
                        agence = m_LstAllAgences.GetById(chantier.IdAgence);

                        if (agence != null)
                        {
                            item.Agence = agence;
                        }
                    }
                }

                CtrlItemTvWpf1.SetItemAccessoireACheckedByLstLien(m_CurrentLocation.LstItemAccessoireChantierLouer);
            }
            else if (IdItemDeImagePlanning > 0 && IdChantierDeImagePlanning > 0)
            {
                CtrlItemTvWpf1.SetItemAccessoireACheckedByIdItem(IdItemDeImagePlanning, null, IdChantierDeImagePlanning);
            }
        }

        private void GereAffichageDepotGarantie()
        {
            // Amounts above zero are shown with two decimals in the current culture, so 150
            // appears as 150.00 or 150,00; zero or no object clears the box. Acompte, arrhes and
            // caution below follow the same rule.
            if (m_CurrentDepotGarantie != null && m_CurrentDepotGarantie.Montant > 0)
            {
                TxtDepotGarantie.Text = string.Format("{0:0.00}", m_CurrentDepotGarantie.Montant);
            }
            else
            {
                TxtDepotGarantie.Text = "";
            }
        }

        private void GereAffichageAcompte()
        {
            if (m_CurrentAcompte != null && m_CurrentAcompte.Montant > 0)
            {
                TxtAcompte.Text = string.Format("{0:0.00}", m_CurrentAcompte.Montant);
            }
            else
            {
                TxtAcompte.Text = "";
            }
        }

        private void GereAffichageArrhes()
        {
            if (m_CurrentArrhes != null && m_CurrentArrhes.Montant > 0)
            {
                TxtArrhes.Text = string.Format("{0:0.00}", m_CurrentArrhes.Montant);
            }
            else
            {
                TxtArrhes.Text = "";
            }
        }

        private void GereAffichageCaution()
        {
            if (m_CurrentCaution != null && m_CurrentCaution.Montant > 0)
            {
                TxtCaution.Text = string.Format("{0:0.00}", m_CurrentCaution.Montant);
            }
            else
            {
                TxtCaution.Text = "";
            }
        }

        private void GereAffichageCouleurBarre()
        {
            // CouleurFond holds the colour as the decimal text of a 32-bit ARGB value, as
            // UpdateCouleurBarre writes it; null or empty keeps the default brush.
            if (m_CurrentLocation.CouleurFond != null && m_CurrentLocation.CouleurFond != "")
            {
                System.Drawing.Color color = System.Drawing.Color.FromArgb(Convert.ToInt32(m_CurrentLocation.CouleurFond));
                TxtPictureBox1.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(color.A, color.R, color.G, color.B));
            }
        }

        private void GereAffichageLibelle()
        {
            // A custom label is kept. The default text Location, a null label, or any label while
            // adding a linked location becomes Location n° followed by the id, e.g. Location n°42,
            // or plain Location when unsaved.
            if (m_CurrentLocation.Libelle != null && m_CurrentLocation.Libelle != "Location" && !_EstAjoutLocLiee)
            {
                TxtLibelle.Text = m_CurrentLocation.Libelle;
            }
            else if (m_CurrentLocation.IdEvenement > 0)
            {
                TxtLibelle.Text = "Location n°" + Convert.ToString(m_CurrentLocation.IdEvenement);
            }
            else
            {
                TxtLibelle.Text = "Location";
            }
        }

        private void GereAffichageCboAgences()
        {
            // Only positive ids change the combos; otherwise the selections from PerformLoad stay.
            if (m_CurrentLocation.IdAgenceDepart > 0)
            {
                CboAgenceDepart.SelectAgenceById(m_CurrentLocation.IdAgenceDepart);
            }
            if (m_CurrentLocation.IdAgenceRetour > 0)
            {
                CboAgenceRetour.SelectAgenceById(m_CurrentLocation.IdAgenceRetour);
            }
        }

        private void GereAffichageClient()
        {
            // Falls back to the chantier's client when the location has no client to invoice.
            if (m_CurrentLocation.IdClientAFacturer > 0)
            {
                CboClient1.SelectClientById(m_CurrentLocation.IdClientAFacturer);
            }
            else if (m_CurrentChantier != null && m_CurrentChantier.IdChantier > 0 && m_CurrentChantier.IdClient > 0)
            {
                CboClient1.SelectClientById(m_CurrentChantier.IdClient);
            }
        }

        /// <summary>
        /// Copies the master's contract options into the contract tab. It runs from
        /// LoadMasterLocation and again from ShowLocation. Addresses stored on the master are
        /// applied after the agency and client addresses computed here, so stored text wins.
        /// </summary>
        private void ShowOptionsContratLoc()
        {
            if (m_CurrentMasterLocation.ContratLoc_IdAgence > 0)
            {
                CboAgenceSurContrat.SelectAgenceById(m_CurrentMasterLocation.ContratLoc_IdAgence);
            }
            else if (m_CurrentLocation.IdEvenement > 0)
            {
                // Only when no agency address is shown yet; the address is built from the current
                // selection of CboAgenceSurContrat.
                if (txtCoordonneesAgence.Text == "" && CboAgenceDepart.SelectedAgence != null && CboAgenceDepart.SelectedAgence.IdAgence > 0)
                {
                    m_AgenceSurContrat = CboAgenceSurContrat.SelectedAgence;

                    txtCoordonneesAgence.Text = m_helperFact2018.GetCoordonneeAdresse(m_AgenceSurContrat.Adresse, m_AgenceSurContrat.Libelle);
                }
            }
            if (m_CurrentLocation.IdEvenement > 0)
            {
                // If the client combo has nothing selected yet, the location's client is selected
                // and its address written into the client block.
                if (CboClient1.SelectedClient == null)
                {
                    CboClient1.SelectClientById(m_CurrentLocation.IdClientAFacturer);

                    if (CboClient1.SelectedClient != null && CboClient1.SelectedClient.idClient > 0)
                    {
                        txtCoordonneesClient.Text = m_helperFact2018.GetCoordonneeAdresse(CboClient1.SelectedClient.Adresse, CboClient1.SelectedClient.Libelle);
                    }
                }
            }

            if (m_CurrentMasterLocation.ContratLoc_CoordonneesAgence != null && m_CurrentMasterLocation.ContratLoc_CoordonneesAgence != "")
            {
                txtCoordonneesAgence.Text = m_CurrentMasterLocation.ContratLoc_CoordonneesAgence;
            }
            if (m_CurrentMasterLocation.ContratLoc_CoordonneesClient != null && m_CurrentMasterLocation.ContratLoc_CoordonneesClient != "")
            {
                txtCoordonneesClient.Text = m_CurrentMasterLocation.ContratLoc_CoordonneesClient;
            }

            chkForceQty1.IsChecked = m_CurrentMasterLocation.ContratLoc_ForcerQtyJourLoc1;
            chkShowPageCG.IsChecked = m_CurrentMasterLocation.ContratLoc_AfficherPageCG;
            if (m_CurrentMasterLocation.ContratLoc_AfficherTarif)
            {
                RadioAfficherTarif_oui.IsChecked = true;
            }
            else
            {
                RadioAfficherTarif_non.IsChecked = true;
            }

            txtTitreContrat.Text = m_CurrentMasterLocation.ContratLoc_Titre;
            DTP_DateContrat.SelectedDate = m_CurrentMasterLocation.ContratLoc_Date.Date;
            // Manual numbering shows the stored number and keeps it editable; automatic shows it
            // read-only; no numbering clears and locks the box. Other values leave the radios
            // unchanged.
            switch (m_CurrentMasterLocation.ContratLoc_ModeNumerotation)
            {
                case (short)ModeNumerotationContratEnum.Manuelle:
                    RadioNumContrat_Manuel.IsChecked = true;
                    txtNumContrat.Text = m_CurrentMasterLocation.ContratLoc_Numero;
                    txtNumContrat.IsEnabled = true;
                    break;
                case (short)ModeNumerotationContratEnum.Auto:
                    RadioNumContrat_Auto.IsChecked = true;
                    txtNumContrat.Text = m_CurrentMasterLocation.ContratLoc_Numero;
                    txtNumContrat.IsEnabled = false;
                    break;
                case (short)ModeNumerotationContratEnum.PasDeNumero:
                    RadioNumContrat_Aucun.IsChecked = true;
                    txtNumContrat.Text = "";
                    txtNumContrat.IsEnabled = false;
                    break;
            }

            // Selects the long-term rent mode radio; values other than the three handled cases
            // leave the radios as they were.
            switch (m_CurrentMasterLocation.ContratLoc_TypeLoyerLLD)
            {
                case (short)EnumTypeTotalTarification.LLD_1erLoyer:
                    RadioLLD_1erLoyer.IsChecked = true;
                    break;
                case (short)EnumTypeTotalTarification.LLD_LoyerSuivant:
                    RadioLLD_MoisSuivant.IsChecked = true;
                    break;
                case (short)EnumTypeTotalTarification.Total_LLD:
                    RadioLLD_Totalite.IsChecked = true;
                    break;
            }

            chkRegroupeLivraison.IsChecked = m_CurrentMasterLocation.ContratLoc_RegroupeLignesLivraison;
            txtTabPiedTitre1.Text = m_CurrentMasterLocation.ContratLoc_PiedTitre1;
            txtTabPiedTitre2.Text = m_CurrentMasterLocation.ContratLoc_PiedTitre2;
            txtTabPiedSousTitre1.Text = m_CurrentMasterLocation.ContratLoc_PiedTitre3;
            txtTabPiedSousTitre2.Text = m_CurrentMasterLocation.ContratLoc_PiedTitre4;
            txtRemarqueSurContrat.Text = m_CurrentMasterLocation.ContratLoc_Remarque;

            //first master loc
            if (m_CurrentMasterLocation.IdMasterLoc <= 0)
            {
                // An unsaved master (IdMasterLoc 0 or below) takes the CG page default from
                // AppContext; a saved one keeps its own flag.
                chkShowPageCG.IsChecked = m_AppContext.ShowPageCG;
            }
            else
            {
                chkShowPageCG.IsChecked = m_CurrentMasterLocation.ContratLoc_AfficherPageCG;
            }
        }

        /// <summary>
        /// Keeps the location's days and replaces both times with the configured hours, and only
        /// when both hours are set. Example: day 3 to day 5 with hours 08:00 and 00:00 become day 3
        /// at 08:00 to day 5 at 23:59:59.
        /// </summary>
        private void GereAffichageDateLocation()
        {
            if (m_AppContext.HeureDebutLoc.HasValue)
            {
                if (m_AppContext.HeureFinLoc.HasValue)
                {
                    DateTime dTmpDebut = new DateTime(m_CurrentLocation.DateDebut.Year, m_CurrentLocation.DateDebut.Month,
                        m_CurrentLocation.DateDebut.Day, m_AppContext.HeureDebutLoc.Value.Hour, m_AppContext.HeureDebutLoc.Value.Minute, m_AppContext.HeureDebutLoc.Value.Second);
                    DateTime dTmpFin = new DateTime(m_CurrentLocation.DateFin.Year, m_CurrentLocation.DateFin.Month,
                        m_CurrentLocation.DateFin.Day, m_AppContext.HeureFinLoc.Value.Hour, m_AppContext.HeureFinLoc.Value.Minute, m_AppContext.HeureFinLoc.Value.Second);
                    if (dTmpFin.Hour == 0 && dTmpFin.Minute == 0 && dTmpFin.Second == 0)
                    {
                        dTmpFin = dTmpFin.AddDays(1).AddSeconds(-1);
                    }
                    m_CurrentLocation.DateDebut = dTmpDebut;
                    m_CurrentLocation.DateFin = dTmpFin;
                }
            }
        }

        #endregion

        #region LoadDatabase

        /// <summary>
        /// Builds the master from all linked locations when the location has a master id.
        /// Otherwise, or when nothing comes back, it starts a new master with the default contract
        /// remark from AppContext, then shows its contract options.
        /// </summary>
        private void LoadMasterLocation()
        {
            if (m_CurrentLocation.IdMasterLocation > 0)
            {
                m_CurrentMasterLocation = m_helperEvt.GetAllLocationLieeAnCreateMasterLoc(m_CurrentLocation.IdMasterLocation);
            }

            if (m_CurrentMasterLocation == null)
            {
                m_CurrentMasterLocation = new MasterLocation();
                m_CurrentMasterLocation.ContratLoc_Remarque = m_AppContext.RemarqueContratLoc;
            }

            ShowOptionsContratLoc();
        }

        /// <summary>
        /// Loads everything hanging off the location and records the before-update ids. The rented
        /// links must be fetched before they are copied into the before-update list, and the
        /// delivery must be found before its own links can be read.
        /// </summary>
        private void ChercheInfosLocation()
        {
            //get client
            _IdClientBeforUpdate = m_CurrentLocation.IdClientAFacturer;

            _IdChantierBeforUpdate = m_CurrentLocation.IdChantier;
            m_CurrentChantier = m_LstAllChantiers.GetById(m_CurrentLocation.IdChantier);

            if (m_CurrentLocation.LstItemAccessoireChantierLouer == null)
            {
                m_CurrentLocation.LstItemAccessoireChantierLouer = new LienItemAccessoireChantierEventEtapeList();
            }

            if (m_CurrentLocation.IdEvenement > 0)
            {
                // A saved event reloads its rented links from the service, replacing any list the
                // caller supplied.
                m_CurrentLocation.LstItemAccessoireChantierLouer = m_svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(m_CurrentLocation.IdEvenement);
            }

            if (m_CurrentLocation.LstItemAccessoireChantierLouer != null && m_CurrentLocation.LstItemAccessoireChantierLouer.Count > 0)
            {
                foreach (var itemLienALouer in m_CurrentLocation.LstItemAccessoireChantierLouer)
                {
                    _lstLienItemAccessoireEvtLouerBeforUpdate.Add(itemLienALouer);
                }
            }

            //LienTransportEvt

            LienEvenementList lstLienEvt = new LienEvenementList();

            lstLienEvt = m_svcLienEvt.GetListLienEvenementByIdParent(m_CurrentLocation.IdEvenement);

            // The child of the first link of the location event is taken as the delivery.
            if (lstLienEvt.Count > 0)
            {
                m_CurrentLivraison = new Livraison();
                m_CurrentLivraison = m_svcLivraison.GetLivraisonByIdEvt(lstLienEvt[0].EvtEnfant);
            }

            //pour le suivi sur les historiques
            if (m_CurrentLivraison != null)
            {
                _IdLivraisonBeforUpdate = m_CurrentLivraison.IdEvenement;
                m_CurrentLivraison.LstLienItemAccessoireALivrer = m_svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(m_CurrentLivraison.IdEvenement);
                if (m_CurrentLivraison.LstLienItemAccessoireALivrer != null && m_CurrentLivraison.LstLienItemAccessoireALivrer.Count > 0)
                {
                    foreach (var itemLienALouer in m_CurrentLivraison.LstLienItemAccessoireALivrer)
                    {
                        _lstLienItemAccessoireEvtALivrerBeforUpdate.Add(itemLienALouer);
                    }
                }
            }
            else
            {
                _IdLivraisonBeforUpdate = 0;
            }

            //caution
            if (m_CurrentLocation.IdCaution > 0)
            {
                // Caution, arrhes, deposit and acompte are each fetched by the id on the location,
                // their id recorded, and their raw amount written with ToString; ShowLocation
                // later reformats these boxes with two decimals.
                if (m_CurrentCaution == null)
                {
                    m_CurrentCaution = new CoreStd.Caution();
                }
                m_CurrentCaution = m_svcCaution.GetCautionByIdCaution(m_CurrentLocation.IdCaution);
                _IdCautionBeforUpdate = m_CurrentLocation.IdCaution;
                if (m_CurrentCaution.Montant > 0)
                {
                    TxtCaution.Text = m_CurrentCaution.Montant.ToString();
                }
                else
                {
                    TxtCaution.Text = "";
                }
            }

            //Arrhes
            if (m_CurrentLocation.IdArrhes > 0)
            {
                if (m_CurrentArrhes == null)
                {
                    m_CurrentArrhes = new Arrhes();
                }
                m_CurrentArrhes = m_svcArrhes.GetArrhesByIdArrhes(m_CurrentLocation.IdArrhes);
                _IdArrhesBeforUpdate = m_CurrentLocation.IdArrhes;
                if (m_CurrentArrhes.Montant > 0)
                {
                    TxtArrhes.Text = m_CurrentArrhes.Montant.ToString();
                }
                else
                {
                    TxtArrhes.Text = "";
                }
            }

            //DepotGarantie
            if (m_CurrentLocation.IdDepotGarantie > 0)
            {
                if (m_CurrentDepotGarantie == null)
                {
                    m_CurrentDepotGarantie = new CoreStd.DepotGarantie();
                }
                m_CurrentDepotGarantie = m_svcDepotGarantie.GetDepotGarantieByIdDepotGarantie(m_CurrentLocation.IdDepotGarantie);
                _IdDepotGarantieBeforUpdate = m_CurrentLocation.IdDepotGarantie;
                if (m_CurrentDepotGarantie.Montant > 0)
                {
                    TxtDepotGarantie.Text = m_CurrentDepotGarantie.Montant.ToString();
                }
                else
                {
                    TxtDepotGarantie.Text = "";
                }
            }

            //Acompte
            if (m_CurrentLocation.IdAcompte > 0)
            {
                if (m_CurrentAcompte == null)
                {
                    m_CurrentAcompte = new CoreStd.Acompte();
                }
                m_CurrentAcompte = m_svcAcompte.GetAcompteByIdAcompte(m_CurrentLocation.IdAcompte);
                _IdAcompteBeforUpdate = m_CurrentLocation.IdAcompte;
                if (m_CurrentAcompte.Montant > 0)
                {
                    TxtAcompte.Text = m_CurrentAcompte.Montant.ToString();
                }
                else
                {
                    TxtAcompte.Text = "";
                }
            }

            //pour tarif en cours
            if (m_CurrentLocation != null && m_CurrentLocation.IdEvenement > 0)
            {
                // For a saved event, its pricing gives the automatic location pricing and the two
                // pricing ids kept for the save.
                m_CurrentTarification2018 = m_helperTarification2018.GetTarification2018ByIdEvt(m_CurrentLocation.IdEvenement);
                if (m_CurrentTarification2018 != null)
                {
                    if (m_CurrentMasterTarification == null)
                    {
                        m_CurrentMasterTarification = new MasterTarification();
                    }

                    m_CurrentTarification = m_CurrentTarification2018.TarificationLocationAuto;
                    _IdTarificationBeforUpdate = m_CurrentTarification2018.IdTarificationAuto_Loc;
                    _IdTarification2018BeforUpdate = m_CurrentTarification2018.IdTarification2018;
                }
            }
        }

        #endregion

        #endregion

        #region Update

        // maj Location est obligatoirement en dernier car dépendant des éléments précédemment implantés
        public void UpdateLocation()
        {
            // Copies the form into m_CurrentLocation, creating it for a new rental, and updates
            // the master's contract options last. m_CurrentMasterLocation must already exist,
            // since UpdateInfosContratLoc writes to it.
            if (m_CurrentLocation == null)
            {
                m_CurrentLocation = new Location();
            }
            m_CurrentLocation.IdTypeEvenement = (short)EvenementTypeEnum.Location;
            m_CurrentLocation.EstCloturee = ChkCloturee.IsChecked.Value;
            m_CurrentLocation.Remarque = txtRemarque.Text;

            // Ids come from the id boxes, so a location shown by ShowLocation keeps its event and
            // master ids, and a new one stays at 0.
            UpdateIdEvenement();
            UpdateLibelle();
            UpdateAgenceDepartRetour();
            UpdateDateDebutFin();
            UpdateClient();
            UpdateCouleurBarre();
            UpdateItemAccessoireCheckedInTV();

            UpdateTarification2018();

            UpdateInfosContratLoc();
        }

        /// <summary>
        /// Writes every contract option from the tab into the master. An unselected contract agency
        /// keeps the previous id, and an empty contract date falls back to the current time.
        /// </summary>
        private void UpdateInfosContratLoc()
        {
            if (CboAgenceSurContrat.SelectedAgence != null)
            {
                m_CurrentMasterLocation.ContratLoc_IdAgence = CboAgenceSurContrat.SelectedAgence.IdAgence;
            }
            m_CurrentMasterLocation.ContratLoc_CoordonneesAgence = txtCoordonneesAgence.Text;
            m_CurrentMasterLocation.ContratLoc_CoordonneesClient = txtCoordonneesClient.Text;

            m_CurrentMasterLocation.ContratLoc_ForcerQtyJourLoc1 = chkForceQty1.IsChecked.Value;
            m_CurrentMasterLocation.ContratLoc_Titre = txtTitreContrat.Text;
            if (RadioAfficherTarif_oui.IsChecked == true)
            {
                m_CurrentMasterLocation.ContratLoc_AfficherTarif = true;
            }
            else
            {
                m_CurrentMasterLocation.ContratLoc_AfficherTarif = false;
            }

            if (RadioNumContrat_Manuel.IsChecked == true)
            {
                m_CurrentMasterLocation.ContratLoc_ModeNumerotation = (short)ModeNumerotationContratEnum.Manuelle;
            }
            else if (RadioNumContrat_Auto.IsChecked == true)
            {
                m_CurrentMasterLocation.ContratLoc_ModeNumerotation = (short)ModeNumerotationContratEnum.Auto;
            }
            else if (RadioNumContrat_Aucun.IsChecked == true)
            {
                m_CurrentMasterLocation.ContratLoc_ModeNumerotation = (short)ModeNumerotationContratEnum.PasDeNumero;
            }
            m_CurrentMasterLocation.ContratLoc_Numero = txtNumContrat.Text;

            if (RadioLLD_1erLoyer.IsChecked == true)
            {
                m_CurrentMasterLocation.ContratLoc_TypeLoyerLLD = (short)EnumTypeTotalTarification.LLD_1erLoyer;
            }
            else if (RadioLLD_MoisSuivant.IsChecked == true)
            {
                m_CurrentMasterLocation.ContratLoc_TypeLoyerLLD = (short)EnumTypeTotalTarification.LLD_LoyerSuivant;
            }
            else if (RadioLLD_Totalite.IsChecked == true)
            {
                m_CurrentMasterLocation.ContratLoc_TypeLoyerLLD = (short)EnumTypeTotalTarification.Total_LLD;
            }

            if (DTP_DateContrat.SelectedDate.HasValue)
            {
                m_CurrentMasterLocation.ContratLoc_Date = DTP_DateContrat.SelectedDate.Value;
            }
            else
            {
                m_CurrentMasterLocation.ContratLoc_Date = DateTime.Now;
            }
            m_CurrentMasterLocation.ContratLoc_RegroupeLignesLivraison = chkRegroupeLivraison.IsChecked.Value;
            m_CurrentMasterLocation.ContratLoc_AfficherPageCG = chkShowPageCG.IsChecked.Value;
            m_CurrentMasterLocation.ContratLoc_PiedTitre1 = txtTabPiedTitre1.Text;
            m_CurrentMasterLocation.ContratLoc_PiedTitre2 = txtTabPiedTitre2.Text;
            m_CurrentMasterLocation.ContratLoc_PiedTitre3 = txtTabPiedSousTitre1.Text;
            m_CurrentMasterLocation.ContratLoc_PiedTitre4 = txtTabPiedSousTitre2.Text;
            m_CurrentMasterLocation.ContratLoc_Remarque = txtRemarqueSurContrat.Text;
        }

        /// <summary>
        /// Acts only when pricing exists. It takes the automatic location pricing and makes sure
        /// TarificationSpecifique and its Immo and MatTP parts exist, creating empty objects where
        /// null. When the automatic pricing was null, m_CurrentTarification and the new
        /// TarificationLocationAuto are two separate new objects.
        /// </summary>
        private void UpdateTarification2018()
        {
            if (m_CurrentTarification2018 != null)
            {
                if (m_CurrentMasterTarification == null)
                {
                    m_CurrentMasterTarification = new MasterTarification();
                }

                m_CurrentTarification = m_CurrentTarification2018.TarificationLocationAuto;


                if (m_CurrentTarification == null)
                {
                    m_CurrentTarification = new Tarification();
                }

                //pour spécifique
                if (m_CurrentTarification2018.TarificationLocationAuto == null)
                {
                    m_CurrentTarification2018.TarificationLocationAuto = new Tarification();
                }
                // The specific pricing object is shared by reference with the automatic pricing,
                // not copied.
                m_CurrentTarification.TarificationSpecifique = m_CurrentTarification2018.TarificationLocationAuto.TarificationSpecifique;


                if (m_CurrentTarification2018.TarificationLocationAuto.TarificationSpecifique != null)
                {
                    //for Immo
                    m_CurrentTarification.TarificationSpecifique.TarificationImmo = m_CurrentTarification2018.TarificationLocationAuto.TarificationSpecifique.TarificationImmo;

                    //for mat tp
                    m_CurrentTarification.TarificationSpecifique.TarificationMatTP = m_CurrentTarification2018.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP;
                    m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisNettoyage = m_CurrentTarification2018.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisNettoyage;
                    m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisCarburant = m_CurrentTarification2018.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisCarburant;
                    m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisReparation = m_CurrentTarification2018.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisReparation;
                    m_CurrentTarification.TarificationSpecifique.TarificationMatTP.FraisDivers = m_CurrentTarification2018.TarificationLocationAuto.TarificationSpecifique.TarificationMatTP.FraisDivers;
                }

                if (m_CurrentTarification.TarificationSpecifique == null)
                {
                    m_CurrentTarification.TarificationSpecifique = new TarificationSpecifique();
                }

                if (m_CurrentTarification.TarificationSpecifique.TarificationImmo == null)
                {
                    m_CurrentTarification.TarificationSpecifique.TarificationImmo = new TarificationSpecifImmo();
                }

                if (m_CurrentTarification.TarificationSpecifique.TarificationMatTP == null)
                {
                    m_CurrentTarification.TarificationSpecifique.TarificationMatTP = new TarificationSpecifMaterielTP();
                }
            }
        }

        private void UpdateCouleurBarre()
        {
            // Stores the bar colour as the decimal text of its ARGB integer; the fallback matches
            // the PerformLoad default with alpha 180.
            SolidColorBrush selectedBrush = TxtPictureBox1.Background as SolidColorBrush;
            if (selectedBrush != null)
            {
                m_CurrentLocation.CouleurFond = System.Drawing.Color.FromArgb(selectedBrush.Color.A, selectedBrush.Color.R, selectedBrush.Color.G, selectedBrush.Color.B).ToArgb().ToString();
            }
            else
            {
                m_CurrentLocation.CouleurFond = System.Drawing.Color.FromArgb(180, 230, 230, 250).ToArgb().ToString();
            }

        }

        private void UpdateClient()
        {
            // CheckClient rejects a missing client, so the fallback below applies only when
            // UpdateLocation runs without CheckValues, as it does from SaveInfosLocation and
            // btnLivraisonTravel_Click's callers.
            if (CboClient1.SelectedClient != null)
            {
                m_CurrentLocation.IdClientAFacturer = CboClient1.SelectedClient.idClient;
            }
            else
            {
                m_CurrentLocation.IdClientAFacturer = 1; //dans CB
            }
        }

        private void UpdateDateDebutFin()
        {
            // Copies the picker values as they are, including any one-minute adjustment CheckDate
            // made.
            m_CurrentLocation.DateDebut = CtrlDTP_DebutLoc.GetDateTime();
            m_CurrentLocation.DateFin = CtrlDTP_FinLoc.GetDateTime();
        }

        private void UpdateAgenceDepartRetour()
        {
            // A null selection leaves the previous agency id on the location.
            if (CboAgenceDepart.SelectedAgence != null)
            {
                m_CurrentLocation.IdAgenceDepart = CboAgenceDepart.SelectedAgence.IdAgence;
            }
            if (CboAgenceRetour.SelectedAgence != null)
            {
                m_CurrentLocation.IdAgenceRetour = CboAgenceRetour.SelectedAgence.IdAgence;
            }
        }

        //part 1 - libellé
        private void UpdateLibelle()
        {
            if (TxtLibelle.Text != "")
            {
                m_CurrentLocation.Libelle = TxtLibelle.Text;
            }
            else
            {
                m_CurrentLocation.Libelle = "";
            }
        }

        private void UpdateIdEvenement()
        {
            // Parses the id boxes; text that is not a whole number makes Convert.ToInt32 throw
            // FormatException. Empty boxes mean 0, an unsaved event or master.
            if (TxtIdEvt.Text != "")
            {
                m_CurrentLocation.IdEvenement = System.Convert.ToInt32(TxtIdEvt.Text);
            }
            else
            {
                m_CurrentLocation.IdEvenement = 0;
            }
            if (TxtIdMasterEvt.Text != "")
            {
                m_CurrentLocation.IdMasterLocation = System.Convert.ToInt32(TxtIdMasterEvt.Text);

            }
            else
            {
                m_CurrentLocation.IdMasterLocation = 0;
            }
        }

        private void UpdateItemAccessoireCheckedInTV()
        {
            // Replaces the rented links with the checked ones that carry both an item and a
            // chantier, dropping accessory-only links. When nothing is checked, the previous list
            // is left as it was.
            var lstItemInTV = CtrlItemTvWpf1.GetItemAccessoireChantierCheckedInTV();

            if (lstItemInTV != null && lstItemInTV.Count > 0)
            {
                if (m_CurrentLocation.LstItemAccessoireChantierLouer == null)
                {
                    m_CurrentLocation.LstItemAccessoireChantierLouer = new LienItemAccessoireChantierEventEtapeList();
                }
                else
                {
                    m_CurrentLocation.LstItemAccessoireChantierLouer.Clear();
                }

                foreach (var itemInTv in lstItemInTV)
                {
                    if (itemInTv.IdItem > 0 && itemInTv.IdChantier > 0)
                    {
                        m_CurrentLocation.LstItemAccessoireChantierLouer.Add(itemInTv);
                    }
                }
            }

        }

        #endregion

        private void RadioNumContrat_Manuel_Checked(object sender, RoutedEventArgs e)
        {
            // Manual mode enables the number box and restores the master's stored number, if a
            // master is set.
            if (m_EstCharger)
            {
                if (RadioNumContrat_Manuel.IsChecked == true)
                {
                    txtNumContrat.IsEnabled = true;
                    if (m_CurrentMasterLocation != null)
                    {
                        txtNumContrat.Text = m_CurrentMasterLocation.ContratLoc_Numero;
                    }
                }
            }
        }

        private void RadioNumContrat_Aucun_Checked(object sender, RoutedEventArgs e)
        {
            // Choosing no number clears and locks the box.
            if (m_EstCharger)
            {
                if (RadioNumContrat_Aucun.IsChecked == true)
                {
                    txtNumContrat.IsEnabled = false;
                    txtNumContrat.Text = "";
                }
            }
        }

        private void RadioNumContrat_Auto_Checked(object sender, RoutedEventArgs e)
        {
            // Automatic mode also clears and locks the box; the number is taken from the master
            // contract when the contract is printed.
            if (m_EstCharger)
            {
                if (RadioNumContrat_Auto.IsChecked == true)
                {
                    txtNumContrat.IsEnabled = false;
                    txtNumContrat.Text = "";
                }
            }
        }

        private void CboAgenceSurContrat_AgenceSelected(object sender, EventArgs e)
        {

            // A real agency choice rewrites the agency address block on the contract, replacing
            // any text typed there.
            if (CboAgenceSurContrat.SelectedAgence != null && CboAgenceSurContrat.SelectedAgence.IdAgence > 0)
            {
                m_AgenceSurContrat = CboAgenceSurContrat.SelectedAgence;

                txtCoordonneesAgence.Text = m_helperFact2018.GetCoordonneeAdresse(m_AgenceSurContrat.Adresse, m_AgenceSurContrat.Libelle);
            }
        }

        private void CboAgenceRetour_AgenceSelected(object sender, EventArgs e)
        {
            // Each change handler below removes the error mark CheckValues put on its own control,
            // so marks disappear as the user corrects fields.
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboAgenceRetour);
        }

        private void CboAgenceDepart_AgenceSelected(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboAgenceDepart);
        }

        private void CtrlDTP_DebutLoc_DTP_DateChanged(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateDebut);
        }

        private void CtrlDTP_DebutLoc_DTP_TimeChanged(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateDebut);
        }

        private void CtrlDTP_FinLoc_DTP_DateChanged(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateFin);
        }

        private void CtrlDTP_FinLoc_DTP_TimeChanged(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateFin);
        }

        private void CboClient1_ClientSelected(object sender, EventArgs e)
        {
            // Besides clearing the error mark, a real client choice rewrites the client address
            // block on the contract.
            m_ErrorHelper.SetCrontrolRemoveErreur(BorderCboClient);
            if (CboClient1.SelectedClient != null && CboClient1.SelectedClient.idClient > 0)
            {
                txtCoordonneesClient.Text = m_helperFact2018.GetCoordonneeAdresse(CboClient1.SelectedClient.Adresse, CboClient1.SelectedClient.Libelle);
            }
        }

        private void CtrlItemTvWpf1_TVIsClicked(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(CtrlItemTvWpf1);
        }

        private void TxtLibelle_TextChanged(object sender, System.Windows.Controls.TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(TxtLibelle);
        }

        private void BtnCreateNewClient_Click(object sender, RoutedEventArgs e)
        {
            // Requires the create-client right, then the free-version cap. On OK, the client is
            // built from the dialog and inserted; the combo's list is cleared and filled again so
            // it contains the new row before it is selected.
            if (m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanCreateClient, m_AppContext))
            {
                if (VerifiyRestrictionClientAutorisationPro())
                {
                    CtrlClientWpf ctrlClient = new CtrlClientWpf();
                    ctrlClient.AppContext = m_AppContext;
                    ctrlClient.PerformLoad();
                    WpfContainer container = new WpfContainer(ctrlClient, UtilisateurDroitEnum.CanUpdateClient, m_AppContext, false);

                    // The new client's id is the one the insert gave the new row.
                    if (container.ShowDialog() == true)
                    {
                        ctrlClient.UpdateClient();
                        var client = ctrlClient.CurrentClient;
                        m_svcClient = ServiceFactory.CreateServiceClient();
                        client.idClient = m_svcClient.InsertClient(client);

                        CboClient1.Clients = null;
                        CboClient1.ShowClients();
                        CboClient1.SelectClientById(client.idClient);
                    }
                }
                else
                {
                    System.Windows.MessageBox.Show("Nombre maximum de client autorisé par la version gratuite atteint.");
                }
            }
            else
            {
                System.Windows.MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanCreateClient));
            }
        }

        private bool VerifiyRestrictionClientAutorisationPro()
        {
            // Applies only without the pro authorisation: returns false once the client count
            // reaches m_nbClientrMaxVersionFree; a null list is treated as under the cap.
            if (!m_AutorisePro)
            {
                var lstCli = m_svcClient.GetClientList();
                if (lstCli != null && lstCli.Count >= m_nbClientrMaxVersionFree)
                {
                    return false;
                }
            }

            return true;
        }

        private void TxtPictureBox1_PreviewMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Opens a colour dialog on the current bar colour, offering the parameter palette as
            // custom colours, and on OK applies the chosen colour.
            System.Windows.Forms.ColorDialog colorDlg = new System.Windows.Forms.ColorDialog();
            colorDlg.AllowFullOpen = true;
            // Allow the user to get help. (The default is false.)
            colorDlg.ShowHelp = false;
            // Allow the user to create custom colors. (The default is false.)
            colorDlg.AnyColor = true;
            SolidColorBrush selectedBrush = TxtPictureBox1.Background as SolidColorBrush;
            if (selectedBrush != null)
            {
                colorDlg.Color = System.Drawing.Color.FromArgb(selectedBrush.Color.A, selectedBrush.Color.R, selectedBrush.Color.G, selectedBrush.Color.B);
            }
            else
            {
                // Starting colour when the background is not a solid brush.
                colorDlg.Color = System.Drawing.Color.FromArgb(1, 185, 209, 234);
            }

            System.Drawing.Color jeuCouleur1 = System.Drawing.Color.Transparent;
            System.Drawing.Color jeuCouleur2 = System.Drawing.Color.Transparent;
            System.Drawing.Color jeuCouleur3 = System.Drawing.Color.Transparent;
            System.Drawing.Color jeuCouleur4 = System.Drawing.Color.Transparent;
            System.Drawing.Color jeuCouleur5 = System.Drawing.Color.Transparent;
            System.Drawing.Color jeuCouleur6 = System.Drawing.Color.Transparent;
            System.Drawing.Color jeuCouleur7 = System.Drawing.Color.Transparent;
            System.Drawing.Color jeuCouleur8 = System.Drawing.Color.Transparent;
            // Each palette entry is the decimal text of an ARGB integer, parsed with
            // Convert.ToInt32; a null entry stays transparent.
            if (m_AppContext.JeuCouleur.Couleur1 != null)
            {
                jeuCouleur1 = System.Drawing.Color.FromArgb(Convert.ToInt32(m_AppContext.JeuCouleur.Couleur1));
            }
            if (m_AppContext.JeuCouleur.Couleur2 != null)
            {
                jeuCouleur2 = System.Drawing.Color.FromArgb(Convert.ToInt32(m_AppContext.JeuCouleur.Couleur2));
            }
            if (m_AppContext.JeuCouleur.Couleur3 != null)
            {
                jeuCouleur3 = System.Drawing.Color.FromArgb(Convert.ToInt32(m_AppContext.JeuCouleur.Couleur3));
            }
            if (m_AppContext.JeuCouleur.Couleur4 != null)
            {
                jeuCouleur4 = System.Drawing.Color.FromArgb(Convert.ToInt32(m_AppContext.JeuCouleur.Couleur4));
            }
            if (m_AppContext.JeuCouleur.Couleur5 != null)
            {
                jeuCouleur5 = System.Drawing.Color.FromArgb(Convert.ToInt32(m_AppContext.JeuCouleur.Couleur5));
            }
            if (m_AppContext.JeuCouleur.Couleur6 != null)
            {
                jeuCouleur6 = System.Drawing.Color.FromArgb(Convert.ToInt32(m_AppContext.JeuCouleur.Couleur6));
            }
            if (m_AppContext.JeuCouleur.Couleur7 != null)
            {
                jeuCouleur7 = System.Drawing.Color.FromArgb(Convert.ToInt32(m_AppContext.JeuCouleur.Couleur7));
            }
            if (m_AppContext.JeuCouleur.Couleur8 != null)
            {
                jeuCouleur8 = System.Drawing.Color.FromArgb(Convert.ToInt32(m_AppContext.JeuCouleur.Couleur8));
            }

            // ColorDialog.CustomColors takes Win32 COLORREF integers, hence
            // ColorTranslator.ToWin32 for each of the eight entries.
            var monJeuCouleur = new int[8] { System.Drawing.ColorTranslator.ToWin32(jeuCouleur1), System.Drawing.ColorTranslator.ToWin32(jeuCouleur2), System.Drawing.ColorTranslator.ToWin32(jeuCouleur3), System.Drawing.ColorTranslator.ToWin32(jeuCouleur4), System.Drawing.ColorTranslator.ToWin32(jeuCouleur5), System.Drawing.ColorTranslator.ToWin32(jeuCouleur6), System.Drawing.ColorTranslator.ToWin32(jeuCouleur7), System.Drawing.ColorTranslator.ToWin32(jeuCouleur8) };

            colorDlg.CustomColors = monJeuCouleur;
            // Update the text box color if the user clicks OK 
            if (colorDlg.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                // Only red, green and blue come from the dialog; alpha is set to 200, and that
                // alpha is what UpdateCouleurBarre stores.
                TxtPictureBox1.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(200, colorDlg.Color.R, colorDlg.Color.G, colorDlg.Color.B));
            }
        }

        #region Caution / Dépôt de garantie / Acompte / Arrhes

        private void BtnModifCaution_Click(object sender, RoutedEventArgs e)
        {
            // Edits the caution when one with a positive id exists, otherwise creates a new one;
            // deposit, acompte and arrhes below use the same choice on their own ids.
            if (m_CurrentCaution != null && m_CurrentCaution.IdCaution > 0)
            {
                ModifierCaution();
            }
            else
            {
                AjouterCaution();
            }
        }

        /// <summary>
        /// The new caution lives only in this control until the location is saved; on OK the box
        /// shows its raw amount.
        /// </summary>
        public void AjouterCaution()
        {
            CtrlCaution ctrlCaution = new CtrlCaution();
            ctrlCaution.PerformLoad();
            FrmContainer container = new FrmContainer(ctrlCaution);
            if (container.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                ctrlCaution.updateCaution();
                m_CurrentCaution = ctrlCaution.CurrentCaution;
                TxtCaution.Text = m_CurrentCaution.Montant.ToString();
            }
        }

        /// <summary>
        /// The editor receives the current object; on OK the field takes whatever object the editor
        /// holds afterwards and the box shows its raw amount.
        /// </summary>
        public void ModifierCaution()
        {
            CtrlCaution ctrlCaution = new CtrlCaution();
            ctrlCaution.CurrentCaution = m_CurrentCaution;
            ctrlCaution.PerformLoad();
            ctrlCaution.ShowCaution();
            FrmContainer container = new FrmContainer(ctrlCaution);
            if (container.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                ctrlCaution.updateCaution();
                m_CurrentCaution = ctrlCaution.CurrentCaution;
                TxtCaution.Text = m_CurrentCaution.Montant.ToString();
            }
        }

        private void BtnModifDepotGarantie_Click(object sender, RoutedEventArgs e)
        {
            // Edits the deposit when it has a positive id, otherwise creates one.
            if (m_CurrentDepotGarantie != null && m_CurrentDepotGarantie.IdDepotGarantie > 0)
            {
                ModifierDepotGarantie();
            }
            else
            {
                AjouterDepotGarantie();
            }
        }

        /// <summary>
        /// On OK the new deposit replaces m_CurrentDepotGarantie and its raw amount is shown; it is
        /// saved with the location.
        /// </summary>
        public void AjouterDepotGarantie()
        {
            CtrlDepotGarantie ctrlDepot = new CtrlDepotGarantie();
            ctrlDepot.PerformLoad();
            FrmContainer container = new FrmContainer(ctrlDepot);
            if (container.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                ctrlDepot.updateDepotGarantie();
                m_CurrentDepotGarantie = ctrlDepot.CurrentDepotGarantie;
                TxtDepotGarantie.Text = m_CurrentDepotGarantie.Montant.ToString();
            }
        }

        /// <summary>
        /// The editor receives the current deposit; on OK the field takes the editor's object.
        /// </summary>
        public void ModifierDepotGarantie()
        {
            CtrlDepotGarantie ctrlDepot = new CtrlDepotGarantie();
            ctrlDepot.CurrentDepotGarantie = m_CurrentDepotGarantie;
            ctrlDepot.PerformLoad();
            ctrlDepot.ShowDepotGarantie();
            FrmContainer container = new FrmContainer(ctrlDepot);
            if (container.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                ctrlDepot.updateDepotGarantie();
                m_CurrentDepotGarantie = ctrlDepot.CurrentDepotGarantie;
                TxtDepotGarantie.Text = m_CurrentDepotGarantie.Montant.ToString();
            }
        }

        private void BtnModifAcompte_Click(object sender, RoutedEventArgs e)
        {
            // Edits the acompte when it has a positive id, otherwise creates one.
            if (m_CurrentAcompte != null && m_CurrentAcompte.IdAcompte > 0)
            {
                ModifierAcompte();
            }
            else
            {
                AjouterAcompte();
            }
        }

        /// <summary>
        /// On OK the new acompte replaces m_CurrentAcompte and its raw amount is shown.
        /// </summary>
        public void AjouterAcompte()
        {
            CtrlAcompte ctrlAcompte = new CtrlAcompte();
            ctrlAcompte.PerformLoad();
            FrmContainer container = new FrmContainer(ctrlAcompte);
            if (container.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                ctrlAcompte.updateAcompte();
                m_CurrentAcompte = ctrlAcompte.CurrentAcompte;
                TxtAcompte.Text = m_CurrentAcompte.Montant.ToString();
            }
        }

        /// <summary>
        /// The editor receives the current acompte; on OK the field takes the editor's object.
        /// </summary>
        public void ModifierAcompte()
        {
            CtrlAcompte ctrlAcompte = new CtrlAcompte();
            ctrlAcompte.CurrentAcompte = m_CurrentAcompte;
            ctrlAcompte.PerformLoad();
            ctrlAcompte.ShowAcompte();
            FrmContainer container = new FrmContainer(ctrlAcompte);
            if (container.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                ctrlAcompte.updateAcompte();
                m_CurrentAcompte = ctrlAcompte.CurrentAcompte;
                TxtAcompte.Text = m_CurrentAcompte.Montant.ToString();
            }
        }

        private void BtnModifAhrres_Click(object sender, RoutedEventArgs e)
        {
            // Edits the arrhes when they have a positive id, otherwise creates them.
            if (m_CurrentArrhes != null && m_CurrentArrhes.IdArrhes > 0)
            {
                ModifierArrhes();
            }
            else
            {
                AjouterAhrres();
            }
        }

        /// <summary>
        /// On OK the new arrhes replace m_CurrentArrhes and their raw amount is shown.
        /// </summary>
        public void AjouterAhrres()
        {
            CtrlArrhes ctrlArrhes = new CtrlArrhes();
            ctrlArrhes.PerformLoad();
            FrmContainer container = new FrmContainer(ctrlArrhes);
            if (container.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                ctrlArrhes.updateArrhes();
                m_CurrentArrhes = ctrlArrhes.CurrentArrhes;
                TxtArrhes.Text = m_CurrentArrhes.Montant.ToString();
            }
        }

        /// <summary>
        /// The editor receives the current arrhes; on OK the field takes the editor's object.
        /// </summary>
        public void ModifierArrhes()
        {
            CtrlArrhes ctrlArrhes = new CtrlArrhes();
            ctrlArrhes.CurrentArrhes = m_CurrentArrhes;
            ctrlArrhes.PerformLoad();
            ctrlArrhes.ShowArrhes();
            FrmContainer container = new FrmContainer(ctrlArrhes);
            if (container.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                ctrlArrhes.updateArrhes();
                m_CurrentArrhes = ctrlArrhes.CurrentArrhes;
                TxtArrhes.Text = m_CurrentArrhes.Montant.ToString();
            }
        }

        #endregion

        #region Boutons

        private void btnShowStock_Click(object sender, RoutedEventArgs e)
        {
            // Opens a modeless stock view filtered on the chosen period; equal start and end are
            // accepted here, unlike in CheckDate.
            if (CtrlDTP_DebutLoc.GetDateTime() <= CtrlDTP_FinLoc.GetDateTime())
            {
                CtrlEtatStock ctrlStock = new CtrlEtatStock();
                ctrlStock.AppContext = m_AppContext;
                ctrlStock.DateDebutFiltre = CtrlDTP_DebutLoc.GetDateTime();
                ctrlStock.DateFinFiltre = CtrlDTP_FinLoc.GetDateTime();
                ctrlStock.PerformLoad();
                ctrlStock.ShowEtatStock();
                ctrlStock.MinWidth = 950;
                ctrlStock.MinHeight = 500;
                ctrlStock.Width = 950;
                ctrlStock.Height = 500;
                WpfContainer container = new WpfContainer(ctrlStock);
                container.Show();
            }
            else
            {
                System.Windows.MessageBox.Show("La date de début doit être inférieur à la date de fin");
            }
        }

        private void BtnDocuments_Click(object sender, RoutedEventArgs e)
        {
            // Opens the attached files of this event in a modeless window; a new location passes
            // event id 0. It sets which storage modes are listed and which may be used to save,
            // and any exception is reported in a message box.
            try
            {
                CtrlFichierJoints ctrlFichiers = new CtrlFichierJoints();
                ctrlFichiers.AppContext = m_AppContext;
                ctrlFichiers.IdItem = 0;
                ctrlFichiers.IdEvt = 0;
                ctrlFichiers.IdClient = 0;
                if (m_AppContext != null && m_AppContext.CurrentUserRegister != null)
                {
                    ctrlFichiers.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister;
                }
                if (m_CurrentLocation != null)
                {
                    ctrlFichiers.IdEvt = m_CurrentLocation.IdEvenement;
                }
                ctrlFichiers.TypeUtilisation = 2;
                ctrlFichiers.ListModeStockageAAfficher.Add((short)FichierJointModeStockageEnum.LocalPath);
                ctrlFichiers.ListModeStockageAAfficher.Add((short)FichierJointModeStockageEnum.Bdd_Base64);
                ctrlFichiers.ListModeStockageAAfficher.Add((short)FichierJointModeStockageEnum.Bdd_Blob);
                ctrlFichiers.ListModeStockageAAfficher.Add((short)FichierJointModeStockageEnum.FTP);
                ctrlFichiers.ListModeStockageAUtiliserForSave.Add((short)FichierJointModeStockageEnum.LocalPath);
                ctrlFichiers.ListModeStockageAUtiliserForSave.Add((short)FichierJointModeStockageEnum.Bdd_Blob);
                ctrlFichiers.ListModeStockageAUtiliserForSave.Add((short)FichierJointModeStockageEnum.FTP);
                ctrlFichiers.OnlyForIdClientSuperieurAZero = false;
                ctrlFichiers.OnlyForIdItemSuperieurAZero = false;
                ctrlFichiers.OnlyForIdEvtSuperieurAZero = true;
                ctrlFichiers.OnlyForIdUserRegisterSuperieurAZero = true;
                ctrlFichiers.OnlyForIdUserRegisterSuperieurAUn = true;
                ctrlFichiers.PerformLoad();
                ctrlFichiers.ShowFichierJoint();
                ctrlFichiers.Width = 800;
                ctrlFichiers.MinWidth = 800;
                ctrlFichiers.Height = 500;
                ctrlFichiers.MinHeight = 500;
                WpfContainer container = new WpfContainer(ctrlFichiers);
                container.Show();
            }
            catch (Exception ex)
            {
                System.Windows.MessageBox.Show("Erreur :" + ex.Message);
            }
        }

        private void BtnEditerContratLoc_Click(object sender, RoutedEventArgs e)
        {
            // Printing needs a saved event; otherwise the user is told and nothing else happens.
            if (m_CurrentLocation == null || m_CurrentLocation.IdEvenement <= 0)
            {
                System.Windows.MessageBox.Show("L'évenement doit être créé avant de pouvoir éditer le contrat de location");
                return;
            }

            GenereNewContratLocTravel();
        }

        private void GenereNewContratLocTravel()
        {
            try
            {
                // Without the print right nothing happens. It saves first so the contract reflects
                // the form, builds the master contract, then gathers options from the master and
                // the form. It prints only when the contract got a positive number, and any
                // exception is shown in a message box.
                if (m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanPrintContrat, m_AppContext))
                {
                    SaveInfosLocation();
                    if (m_CurrentLocation != null && m_CurrentLocation.IdEvenement > 0 && m_CurrentMasterLocation != null && m_CurrentMasterLocation.IdMasterLoc > 0)
                    {
                        ContratLocation2018Helper helperContrat = new ContratLocation2018Helper();
                        helperContrat.AppContext = AppContext;
                        MasterContratLocation masterContrat = helperContrat.CreateMasterContratLocation(m_CurrentLocation.IdEvenement);

                        OptionsPrinting options = new OptionsPrinting();
                        options.CoordonneesAgence = m_CurrentMasterLocation.ContratLoc_CoordonneesAgence;
                        options.CoordonneesClient = m_CurrentMasterLocation.ContratLoc_CoordonneesClient;
                        options.RemarqueLibre = m_CurrentMasterLocation.ContratLoc_Remarque;
                        options.HeureDebutFacturationJour = m_AppContext.HeureDebutJournee;
                        options.HeureFinFacturationJour = m_AppContext.HeureFinJournee;
                        options.AutorisationPro = m_AppContext.CurrentUserRegister.AutorisationPro_OK;
                        options.TitreContrat = m_CurrentMasterLocation.ContratLoc_Titre;
                        options.ContratLoc_Date = m_CurrentMasterLocation.ContratLoc_Date;
                        options.AfficherHeureLivraison = chkAfficheHeureLivr.IsChecked.Value;
                        options.AfficherTarif = RadioAfficherTarif_oui.IsChecked.Value;
                        options.AfficherPageCG = chkShowPageCG.IsChecked.Value;
                        options.BlocObservationTitreSignature1 = m_CurrentMasterLocation.ContratLoc_PiedTitre1;
                        options.BlocObservationTitreSignature2 = m_CurrentMasterLocation.ContratLoc_PiedTitre2;
                        options.BlocObservationTitreSignature3 = m_CurrentMasterLocation.ContratLoc_PiedTitre3;
                        options.BlocObservationTitreSignature4 = m_CurrentMasterLocation.ContratLoc_PiedTitre4;
                        options.LundiEstAFacturer = chkLundiAFacturer.IsChecked.Value;
                        options.MardiEstAFacturer = chkMardiAFacturer.IsChecked.Value;
                        options.MercrediEstAFacturer = chkMercrediAFacturer.IsChecked.Value;
                        options.JeudiEstAFacturer = chkJeudiAFacturer.IsChecked.Value;
                        options.VendrediEstAFacturer = chkVendrediAFacturer.IsChecked.Value;
                        options.SamediEstAFacturer = chkSamediAFacturer.IsChecked.Value;
                        options.DimancheEstAFacturer = chkDimancheAFacturer.IsChecked.Value;
                        options.RegrouperLigneLivraison = chkRegroupeLivraison.IsChecked.Value;
                        options.ForcerQtyJourLoc1 = chkForceQty1.IsChecked.Value;
                        options.LibelleAssurance = m_AppContext.LibelleAssurance;

                        // Contract number: no numbering gives empty text, manual uses the box,
                        // otherwise the master contract's number when positive; when that is 0,
                        // NumContrat keeps its default.
                        if (RadioNumContrat_Aucun.IsChecked == true)
                        {
                            options.NumContrat = "";
                        }
                        else if (RadioNumContrat_Manuel.IsChecked == true)
                        {
                            options.NumContrat = txtNumContrat.Text;
                        }
                        else if (masterContrat != null && masterContrat.NumMasterContrat > 0)
                        {
                            options.NumContrat = masterContrat.NumMasterContrat.ToString();
                        }

                        // Only the first-rent option is passed as such; any other selection is
                        // passed as LoyerSuivant.
                        if (RadioLLD_1erLoyer.IsChecked == true)
                        {
                            options.LLD_TypeLoyerFacturer = (short)EnumTypeTotalTarification.LLD_1erLoyer;
                        }
                        else
                        {
                            options.LLD_TypeLoyerFacturer = (short)EnumTypeTotalTarification.LLD_LoyerSuivant;
                        }

                        if (masterContrat != null && masterContrat.NumMasterContrat > 0)
                        {
                            StringBuilder sbErreur = new StringBuilder();
                            RapportData rapport = helperContrat.PreparePrintableContratLoc(masterContrat, sbErreur, 0, options);
                            rapport.NumMasterContratLocation = options.NumContrat;
                            rapport.Titre = options.TitreContrat;
                            rapport.DateDocument = options.ContratLoc_Date;
                            rapport.LibelleDateFacture = "Date";
                            rapport.TabPiedPageTitre1 = txtTabPiedTitre1.Text;
                            rapport.TabPiedPageTitre2 = txtTabPiedTitre2.Text;
                            rapport.TabPiedPageTitre3 = txtTabPiedSousTitre1.Text;
                            rapport.TabPiedPageTitre4 = txtTabPiedSousTitre2.Text;
                            rapport.RemarqueContatLocation = txtRemarqueSurContrat.Text;
                            AfficheRapport(rapport);
                        }
                        else
                        {
                            System.Windows.MessageBox.Show("Echec création contrat location, merci d'enregistrer la location et de réessayer");
                        }
                    }
                    else
                    {
                        System.Windows.MessageBox.Show("Echec création contrat location, merci d'enregistrer la location et de réessayer");
                    }
                }
            }
            catch (Exception ex)
            {
                System.Windows.MessageBox.Show("Erreur :" + ex.Message);
            }
        }

        private void AfficheRapport(RapportData rdata)
        {
            FrmRapportContainer frmRapport = new FrmRapportContainer();
            frmRapport.Width = 700;
            // Report window 700 wide, as tall as the primary screen's working area minus 50,
            // centred.
            frmRapport.Height = Screen.PrimaryScreen.WorkingArea.Height - 50;
            frmRapport.StartPosition = FormStartPosition.CenterScreen;
            frmRapport.Text = rdata.Titre;
            frmRapport.AfficheRapport(rdata);
        }

        private void SaveInfosLocation()
        {
            // Saves only a location and master that already exist in storage. UpdateLocation
            // copies the form, EvenementHelper.UpdateLocation receives the edited objects with the
            // before-update ids, and the master is read again from the service by the location's
            // master id.
            if (m_CurrentLocation != null && m_CurrentLocation.IdEvenement > 0 && m_CurrentMasterLocation != null && m_CurrentMasterLocation.IdMasterLoc > 0)
            {
                UpdateLocation();
                EvenementHelper helper = new EvenementHelper();
                helper.AppContext = m_AppContext;
                m_CurrentLocation = helper.UpdateLocation(m_CurrentMasterLocation, m_CurrentLocation, m_CurrentCaution, _IdCautionBeforUpdate, m_CurrentTarification, m_CurrentTarification2018, _IdTarificationBeforUpdate, _IdTarification2018BeforUpdate, _lstLienItemAccessoireEvtLouerBeforUpdate, m_CurrentArrhes, _IdArrhesBeforUpdate, m_CurrentDepotGarantie, _IdDepotGarantieBeforUpdate, m_CurrentAcompte, _IdAcompteBeforUpdate);
                m_CurrentMasterLocation = m_svcMasterLocation.GetMasterLocationByIdMaster(m_CurrentLocation.IdMasterLocation);
            }
        }

        private void btnTarifLoc_Click(object sender, RoutedEventArgs e)
        {
            // Opens the pricing editor modally. On OK it takes the edited pricing; for a saved
            // location it also saves at once and reloads it, keeping the location's IdTarification
            // in step. A save result of 0 clears both pricing fields and the location's pricing
            // id.
            CtrlTarificationLoc2018 ctrlTarif = new CtrlTarificationLoc2018();
            ctrlTarif.DEV_TARIFICATION_LIBRE_EN_COURS = DEV_TARIFICATION_LIBRE_EN_COURS;
            ctrlTarif.AppContext = m_AppContext;
            ctrlTarif.TypeElementTarifer = (short)TypeElementTariferEnum.Location;
            ctrlTarif.CurrentTarification = m_CurrentTarification2018;
            ctrlTarif.CurrentMasterTarification = m_CurrentMasterTarification;
            ctrlTarif.CurrentLocation = m_CurrentLocation;
            // Reads the master, so m_CurrentMasterLocation must be set before this button is used.
            ctrlTarif._IdTarificationGlobaleInMasterLoc = m_CurrentMasterLocation.IdTarification2018Globale;
            ctrlTarif.PerformLoad();
            ctrlTarif.ShowTarification();
            ctrlTarif.Width = 1020;
            ctrlTarif.MinWidth = 1020;
            ctrlTarif.Height = 650;
            ctrlTarif.MinHeight = 650;
            WpfContainer container = new WpfContainer(ctrlTarif);
            container.ShowDialog();

            if (container.DialogResult.HasValue && container.DialogResult.Value)
            {
                ctrlTarif.UpdateTarification();
                m_CurrentTarification2018 = ctrlTarif.CurrentTarification;
                m_CurrentMasterTarification = ctrlTarif.CurrentMasterTarification;

                if (m_CurrentLocation != null && m_CurrentLocation.IdEvenement > 0)
                {
                    int idTarification2018 = m_helperTarification2018.UpdateTarification2018(m_CurrentTarification2018, _IdTarification2018BeforUpdate, _IdTarificationBeforUpdate);
                    if (idTarification2018 > 0)
                    {
                        m_CurrentTarification2018 = m_helperTarification2018.GetTarification2018ByIdTarification2018(idTarification2018);
                        if (m_CurrentTarification2018 == null)
                        {
                            m_CurrentTarification2018 = new Tarification2018();
                        }
                        m_CurrentLocation.IdTarification = m_CurrentTarification2018.IdTarificationAuto_Loc;
                        // No automatic location pricing on the saved record leaves no Tarification
                        // for the save helper.
                        if (m_CurrentTarification2018.IdTarificationAuto_Loc == 0)
                        {
                            m_CurrentTarification = null;
                        }
                    }
                    else
                    {
                        m_CurrentTarification2018 = null;
                        m_CurrentTarification = null;
                        m_CurrentLocation.IdTarification = 0;
                    }
                }
            }
        }

        private void btnFacture_Click(object sender, RoutedEventArgs e)
        {
            // Needs the invoice right and a saved event. It builds a master contract and generates
            // lines, header and foot from it. It opens a modeless invoice window even when no
            // lines were produced, after showing a warning.
            if (m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext))
            {
                if (m_CurrentLocation != null && m_CurrentLocation.IdEvenement > 0)
                {
                    FacturationHelper helperFacturation = new FacturationHelper();
                    Facture2018Helper helperFact = new Facture2018Helper();
                    helperFacturation.AppContext = m_AppContext;
                    helperFact.AppContext = m_AppContext;
                    MasterContratLocation masterContrat = helperFacturation.CreateMasterContratLocation(m_CurrentLocation.IdEvenement);
                    if (masterContrat != null)
                    {
                        masterContrat.AppContext = AppContext;
                        FactLigne2018List lstLignes = helperFact.GenereFactLigneFromContratLoc(masterContrat.NumMasterContrat);
                        FactEntete2018 entete = helperFact.GenereEnteteFromContratLoc(masterContrat);
                        FactPied2018 pied = helperFact.GenerePiedFromContratLoc(masterContrat);
                        if (lstLignes == null || lstLignes.Count == 0)
                        {
                            StringBuilder sb = new StringBuilder();
                            sb.AppendLine("Contrat de location non généré ou inexistant.");
                            sb.AppendLine("Certaines informations n'ont pas pu être générées automatiquement");
                            System.Windows.MessageBox.Show(sb.ToString(), "Contrat location non généré", MessageBoxButton.OK, MessageBoxImage.Asterisk);
                        }

                        CtrlFactureWpf ctrlFacture = new CtrlFactureWpf();
                        ctrlFacture.Properties.AffichageBoutonFermer = true;
                        ctrlFacture.TypeFacture = (short)FactureTypeEnum.Facture;
                        ctrlFacture.TitreFormulaire = "Facture...";
                        ctrlFacture.EnteteFactureFromContratLoc = entete;
                        ctrlFacture.LstLigneFactureFromContratLoc = lstLignes;
                        ctrlFacture.PiedFactureFromContratLoc = pied;
                        ctrlFacture.AppContext = m_AppContext;
                        ctrlFacture.PerformLoad();
                        FrmContainerWpf frmFacture = new FrmContainerWpf(ctrlFacture, false);
                        frmFacture.Size = new System.Drawing.Size(1280, 850);
                        frmFacture.Show();
                    }
                    else
                    {
                        System.Windows.MessageBox.Show("Echec création facture");
                    }
                }
                else
                {
                    System.Windows.MessageBox.Show("L'évenement doit être créé avant de pouvoir éditer la facture");
                }
            }
            else
            {
                System.Windows.MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact));
            }
        }

        private void BtnDevis_Click(object sender, RoutedEventArgs e)
        {
            // Same flow as the invoice button, using the quote type, quote title and quote
            // messages.
            if (m_UserDroitHelper.IsAutoriser(UtilisateurDroitEnum.CanFact, m_AppContext))
            {
                if (m_CurrentLocation != null && m_CurrentLocation.IdEvenement > 0)
                {
                    FacturationHelper helperFacturation = new FacturationHelper();
                    Facture2018Helper helperFact = new Facture2018Helper();
                    helperFacturation.AppContext = m_AppContext;
                    helperFact.AppContext = m_AppContext;
                    MasterContratLocation masterContrat = helperFacturation.CreateMasterContratLocation(m_CurrentLocation.IdEvenement);
                    if (masterContrat != null)
                    {
                        masterContrat.AppContext = AppContext;
                        FactLigne2018List lstLignes = helperFact.GenereFactLigneFromContratLoc(masterContrat.NumMasterContrat);
                        FactEntete2018 entete = helperFact.GenereEnteteFromContratLoc(masterContrat);
                        FactPied2018 pied = helperFact.GenerePiedFromContratLoc(masterContrat);
                        if (lstLignes == null || lstLignes.Count == 0)
                        {
                            StringBuilder sb = new StringBuilder();
                            sb.AppendLine("Contrat de location non généré ou inexistant.");
                            sb.AppendLine("Certaines informations n'ont pas pu être générées automatiquement");
                            System.Windows.MessageBox.Show(sb.ToString(), "Contrat location non généré", MessageBoxButton.OK, MessageBoxImage.Asterisk);
                        }

                        CtrlFactureWpf ctrlDevis = new CtrlFactureWpf();
                        ctrlDevis.Properties.AffichageBoutonFermer = true;
                        ctrlDevis.TypeFacture = (short)FactureTypeEnum.Devis;
                        ctrlDevis.TitreFormulaire = "Devis...";
                        ctrlDevis.EnteteFactureFromContratLoc = entete;
                        ctrlDevis.LstLigneFactureFromContratLoc = lstLignes;
                        ctrlDevis.PiedFactureFromContratLoc = pied;
                        ctrlDevis.AppContext = m_AppContext;
                        ctrlDevis.PerformLoad();
                        FrmContainerWpf frmDevis = new FrmContainerWpf(ctrlDevis, false);
                        frmDevis.Size = new System.Drawing.Size(1280, 850);
                        frmDevis.Show();
                    }
                    else
                    {
                        System.Windows.MessageBox.Show("Echec création devis");
                    }
                }
                else
                {
                    System.Windows.MessageBox.Show("L'évenement doit être créé avant de pouvoir éditer le devis");
                }
            }
            else
            {
                System.Windows.MessageBox.Show(UtilisateurDroitEnumTools.GetMessageErreurDroitInsufisant(UtilisateurDroitEnum.CanFact));
            }
        }

        private void btnLivraisonTravel_Click(object sender, RoutedEventArgs e)
        {
            // Refreshes the rented links from the tree view first, so the delivery steps editor
            // sees the current selection; the editor is limited to the current master.
            UpdateItemAccessoireCheckedInTV();
            CtrlTravelEtapes ctrlTravel = new CtrlTravelEtapes();
            ctrlTravel.AppContext = m_AppContext;
            ctrlTravel.CurrentLocation = m_CurrentLocation;
            ctrlTravel.CurrentMasterLocation = m_CurrentMasterLocation;
            ctrlTravel.LstAllAgences = m_LstAllAgences;
            ctrlTravel.LstAllChantiers = m_LstAllChantiers;
            ctrlTravel.LstAllItems = m_LstAllItems;
            ctrlTravel.RestreindreAMasterLocEnCours = true;
            ctrlTravel.PerformLoad();
            ctrlTravel.ShowTravelEtapes();
            ctrlTravel.MinWidth = 1000;
            ctrlTravel.MinHeight = 400;
            ctrlTravel.Width = 1300;
            ctrlTravel.Height = 400;
            WpfContainer container = new WpfContainer(ctrlTravel);
            container.ShowDialog();

            // When the dialog closes with a false result, the master's travel steps are replaced
            // by the planned steps that have a positive id. A true or null result keeps the
            // previous steps.
            if (container.DialogResult.HasValue && !container.DialogResult.Value)
            {
                if (m_CurrentMasterLocation == null)
                {
                    m_CurrentMasterLocation = new MasterLocation();
                }
                if (m_CurrentMasterLocation.LstTravelEtapes == null)
                {
                    m_CurrentMasterLocation.LstTravelEtapes = new TravelEtapeList();
                }
                m_CurrentMasterLocation.LstTravelEtapes.Clear();

                var lstEtapes = ctrlTravel.GetAllTravelEtapePlannifiee();
                if (lstEtapes != null && lstEtapes.Count > 0)
                {
                    foreach (var etape in lstEtapes)
                    {
                        if (etape.IdEtape > 0)
                        {
                            m_CurrentMasterLocation.LstTravelEtapes.Add(etape);
                        }
                    }
                }
            }
        }

        #endregion
    }
}
