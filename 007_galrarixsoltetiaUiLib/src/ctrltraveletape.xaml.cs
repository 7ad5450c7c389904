/*
 * Edits one travel stage (trajet/étape) of a rental inside a WPF user control, exposed to a
 * hosting container through IContainable. PerformLoad reads the context properties, so AppContext,
 * the location objects, the cached lists and the aller/retour hints are set before it runs. It
 * fills both geopoint combos and the item tree, then ChercheInfosTravelEtape either reloads the
 * delivery lines of a saved stage or builds a new stage seeded from the rental's lines and dates.
 * ShowTravelEtape copies the stage into the controls, and CheckValues, reached through
 * IContainable.PerformOK, validates every field in one pass. UpdateTravelEtape copies the controls
 * back into CurrentTravelEtape and adds the VAT rate and the checked tree lines, while the event
 * handlers clear error markers and rebuild an automatic label as the user edits.
 */
using System;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Diagnostics;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using galrarix.soltetia.UiLibForm;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Interaction logic for CtrlTravelEtape.xaml
    /// </summary>
    public partial class CtrlTravelEtape : UserControl, IContainable
    {
        /// <summary>
        /// Stage being edited. ChercheInfosTravelEtape swaps it for a new TravelEtape when it is
        /// null or has no IdEtape above 0, and ShowTravelEtape throws while it is null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private TravelEtape m_CurrentTravelEtape;
        /// <summary>
        /// Context handed to the combos, the item tree and the geopoint dialog; PerformLoad does
        /// nothing at all while it is null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// Rental the stage belongs to: a new stage copies its rented lines and takes its dates as
        /// defaults, and its IdChantier picks the chantier and agence attached to every delivery
        /// line in GereAffichageTreeViewItem.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Location m_CurrentLocation;
        /// <summary>
        /// Only IdMasterLoc is read from this object, copied into the hidden TxtIdMasterLoc when it
        /// is above 0.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private MasterLocation m_CurrentMasterLocation;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TitreFormulaire = "";
        /// <summary>
        /// Marks fields in error during CheckValues; the change handlers below remove the marks as
        /// soon as the user edits the field.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ErrorHelper m_ErrorHelper = new ErrorHelper();
        /// <summary>
        /// PerformLoad queries the item service only when this is null or empty, so a caller can
        /// supply an already loaded list and skip the query.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ItemList m_LstAllItems = null;
        /// <summary>
        /// Lookup used by GereAffichageTreeViewItem; while it is null or empty, delivery lines keep
        /// an empty Chantier and Agence.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ChantierList m_LstAllChantiers = null;
        /// <summary>
        /// Lookup for the agence of the rental's chantier; used only once the chantier itself was
        /// found in LstAllChantiers.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private AgenceList m_LstAllAgences = null;
        /// <summary>
        /// Defaults to true, so without other settings PerformLoad proposes an outbound trip; when
        /// both hints are true, this one wins because it is tested first.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstProbablementTrajetAller = true;
        /// <summary>
        /// Tested only when the outbound hint is false; selects the return layout and the rental
        /// end date as defaults.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstProbablementTrajetRetour = false;
        /// <summary>
        /// False while InitializeComponent builds the controls and set true at the end of the
        /// constructor; every handler tests it, so change events raised during XAML construction do
        /// nothing.
        /// </summary>
        private bool isFormLoaded = false;
        /// <summary>
        /// Last label built from the two geopoints as "départ ---&gt; arrivée"; it keeps its
        /// initial value until a geopoint selection runs with the auto-label box checked.
        /// </summary>
        private String m_LibelleAuto = "";
        /// <summary>
        /// Created once in the constructor; used only to insert a geopoint from
        /// BtnCreateNewGeoPoint_Click.
        /// </summary>
        private ITravelService m_svcTravel = null;
        /// <summary>
        /// Used by PerformLoad to load the item list with the context's sort mode.
        /// </summary>
        private IServiceItem m_svcItem = null;
        /// <summary>
        /// Loads delivery lines by stage id for a saved stage, or by event id for the rental.
        /// </summary>
        private IServiceLienItemAccessoireEvent m_svcLienItemAccessoireEvt = null;
        /// <summary>
        /// Reads the accounting article, its family and its VAT rate in UpdateTauxTva.
        /// </summary>
        private IServiceFacture2018 m_svcFact2018 = null;
        /// <summary>
        /// Filled by ChercheInfosTravelEtape with the lines loaded for a saved stage, so a later
        /// save can compare them with the lines checked at that point; lines are appended on each
        /// call.
        /// </summary>
        public LienItemAccessoireChantierEventEtapeList _lstLienItemAccessoireEtapeALivrerBeforUpdate = new LienItemAccessoireChantierEventEtapeList();
        private EvenementHelper m_helperEvt = new EvenementHelper();

        #region Declaration des acesseurs
        public TravelEtape CurrentTravelEtape
        {
            get { return m_CurrentTravelEtape; }
            set { m_CurrentTravelEtape = value; }
        }

        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }

        public Location CurrentLocation
        {
            get { return m_CurrentLocation; }
            set { m_CurrentLocation = value; }
        }

        public MasterLocation CurrentMasterLocation
        {
            get { return m_CurrentMasterLocation; }
            set { m_CurrentMasterLocation = value; }
        }

        public string TitreFormulaire
        {
            get { return m_TitreFormulaire; }
            set { m_TitreFormulaire = value; }
        }

        public ErrorHelper ErrorHelper
        {
            get { return m_ErrorHelper; }
            set { m_ErrorHelper = value; }
        }

        public ItemList LstAllItems
        {
            get { return m_LstAllItems; }
            set { m_LstAllItems = value; }
        }

        public ChantierList LstAllChantiers
        {
            get { return m_LstAllChantiers; }
            set { m_LstAllChantiers = value; }
        }

        public AgenceList LstAllAgences
        {
            get { return m_LstAllAgences; }
            set { m_LstAllAgences = value; }
        }

        /// <summary>
        /// Read only while PerformLoad and ChercheInfosTravelEtape run, so setting it afterwards
        /// does not change defaults already applied to the combos, radios and dates.
        /// </summary>
        public bool EstProbablementTrajetAller
        {
            get { return m_EstProbablementTrajetAller; }
            set { m_EstProbablementTrajetAller = value; }
        }

        public bool EstProbablementTrajetRetour
        {
            get { return m_EstProbablementTrajetRetour; }
            set { m_EstProbablementTrajetRetour = value; }
        }

        #endregion

        #region Constructeurs

        /// <summary>
        /// Builds the XAML tree, creates the services and hides the technical id fields; no data is
        /// loaded here, that waits for PerformLoad.
        /// </summary>
        public CtrlTravelEtape()
        {
            InitializeComponent();

            // Each service comes from ServiceFactory and is kept for the life of the control.
            m_svcTravel = ServiceFactory.CreateServiceTravel();
            m_svcItem = ServiceFactory.CreateServiceItem();
            m_svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent();
            m_svcFact2018 = ServiceFactory.CreateServiceFacture2018();

            //GESTION DES consignes utilisateur non lu par défaut
            lblMessModifInterdite.Visibility = Visibility.Hidden;

            //Cache les TxtBox de gestions de l'Id pour l'utilisateur
            TxtId.Visibility = Visibility.Hidden;
            // The id labels and boxes stay in the visual tree while hidden, so ShowTravelEtape can
            // still write ids into them and UpdateTravelEtape can read them back.
            LblId.Visibility = Visibility.Hidden;
            TxtIdMasterLoc.Visibility = Visibility.Hidden;
            LblIdEvt.Visibility = Visibility.Hidden;
            // Set last: any TextChanged or Checked events raised above saw the flag still false
            // and skipped the error-helper calls.
            isFormLoaded = true;
        }

        #endregion

        #region Implements members IContainable
        /// <summary>
        /// A new properties object is built on every read: no accept button, no close button and a
        /// fixed title for the hosting container.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get { return new ContainableProperties() { NoAcceptBouton = true, AffichageBoutonFermer = false, Title = "Trajet / livraison... " }; }
        }

        ContainableEvents IContainable.CustomEvents
        {
            get { return new ContainableEvents(); }
        }

        /// <summary>
        /// Passes the container's OK straight to CheckValues, which has already shown the error
        /// message box when it returns false.
        /// </summary>
        bool IContainable.PerformOK()
        {
            if (this.CheckValues()) { return true; }
            else { return false; }
        }

        /// <summary>
        /// Closing is never refused by this control.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }

        #endregion

        //Récupère les Evénements depuis la bdd
        public void PerformLoad()
        {
            //récupère les données et rempli les combos
            if (m_AppContext != null)
            {
                // The stage's own IdMasterLoc, when above 0, later overwrites this value in
                // ShowTravelEtape.
                if (m_CurrentMasterLocation != null && m_CurrentMasterLocation.IdMasterLoc > 0)
                {
                    TxtIdMasterLoc.Text = m_CurrentMasterLocation.IdMasterLoc.ToString();
                }

                // Context and display option are set before ShowGeopoints so the list it builds
                // uses them; the arrival combo below is prepared the same way.
                CboGeoPointDepart.AppContext = m_AppContext;
                CboGeoPointDepart.ShowElementAucun = false;
                CboGeoPointDepart.ShowGeopoints();

                CboGeoPointArrivee.AppContext = m_AppContext;
                CboGeoPointArrivee.ShowElementAucun = false;
                CboGeoPointArrivee.ShowGeopoints();

                // Outbound: agence to client address with RadioTrajetAller. Return: client address
                // to agence with RadioTrajetRetour. Neither hint: same points as outbound but
                // RadioTrajetAutre is checked.
                if (m_EstProbablementTrajetAller)
                {
                    CboGeoPointDepart.SelectGeoPointAgence();
                    CboGeoPointArrivee.SelectGeoPointAdresseClient();
                    RadioTrajetAller.IsChecked = true;
                }
                else if (m_EstProbablementTrajetRetour)
                {
                    CboGeoPointDepart.SelectGeoPointAdresseClient();
                    CboGeoPointArrivee.SelectGeoPointAgence();
                    RadioTrajetRetour.IsChecked = true;
                }
                else
                {
                    CboGeoPointDepart.SelectGeoPointAgence();
                    CboGeoPointArrivee.SelectGeoPointAdresseClient();
                    RadioTrajetAutre.IsChecked = true;
                }

                //Charge la list des items
                if (m_LstAllItems == null || m_LstAllItems.Count == 0)
                {
                    // Loaded only when no list was supplied, so repeated PerformLoad calls with a
                    // filled list hit the service once.
                    m_LstAllItems = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);
                }

                //affiche le treeview
                CtrlItemTvWpf1.AppContext = m_AppContext;
                // Display options must be set before PerformLoad and ShowTV, which build the tree
                // from them.
                CtrlItemTvWpf1.ModeAffichageItemTreeView = ModeAffichageItemTreeView.ChantierAndItemAndAccessoire;
                CtrlItemTvWpf1.AfficheNodeTousLesElements = false;
                CtrlItemTvWpf1.AfficherUniquementIteGroupemDisplayed = true;
                CtrlItemTvWpf1.PerformLoad();
                CtrlItemTvWpf1.ShowTV();

                // Runs after the tree is shown because GereAffichageTreeViewItem checks nodes in
                // it; calling it earlier would leave the tree unchecked.
                this.ChercheInfosTravelEtape();
            }
        }

        //Charge les informations d'un travel etape en cours
        public void ChercheInfosTravelEtape()
        {
            // A stage with IdEtape above 0 is treated as saved and its lines are reloaded;
            // otherwise a fresh stage is created and seeded from the rental.
            if (m_CurrentTravelEtape != null && m_CurrentTravelEtape.IdEtape > 0)
            {
                //recupere les items des trajets depuis la bdd
                if (m_CurrentTravelEtape.IdEtape > 0)
                {
                    // Replaces whatever lines the caller put on the stage with the lines stored
                    // for this stage id.
                    m_CurrentTravelEtape.LstItemAccessoireChantierALivrer = m_svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEtape(m_CurrentTravelEtape.IdEtape);
                }

                // The service can hand back null; an empty list keeps the later loops and the tree
                // code from failing.
                if (m_CurrentTravelEtape.LstItemAccessoireChantierALivrer == null)
                {
                    m_CurrentTravelEtape.LstItemAccessoireChantierALivrer = new LienItemAccessoireChantierEventEtapeList();
                }

                //garde cette liste en cache pour faire un mise a jour par différence
                if (m_CurrentTravelEtape.LstItemAccessoireChantierALivrer != null && m_CurrentTravelEtape.LstItemAccessoireChantierALivrer.Count > 0)
                {
                    // Each loaded line is appended to the public snapshot list, which keeps the
                    // state before the user edits.
                    foreach (LienItemAccessoireChantierEtapeEvent ligneUpd in m_CurrentTravelEtape.LstItemAccessoireChantierALivrer)
                    {
                        _lstLienItemAccessoireEtapeALivrerBeforUpdate.Add(ligneUpd);
                    }
                }

            }
            else
            { //Génération d'une ligne s'il n'y a pas d'enregistrement dans la bdd,

              //Les etapes affichés ci-dessous ou créer dans les méthode au dessus seront utilisé pour la mise à jour dans les méthodes de la vue de travel etape
              m_CurrentTravelEtape = new TravelEtape();

                //On essaye de remplir la grid des items avec les données de la location
                //affiche le treeview
                m_CurrentTravelEtape.LstItemAccessoireChantierALivrer = new LienItemAccessoireChantierEventEtapeList();

                // Without a rental the new stage keeps an empty line list and the date pickers
                // keep their own defaults.
                if (m_CurrentLocation != null)
                {
                    // Normalised to an empty list first, then replaced from the database only when
                    // the rental has an event id above 0; the service result may itself be null,
                    // hence the check below.
                    if (m_CurrentLocation.LstItemAccessoireChantierLouer == null)
                    {
                        m_CurrentLocation.LstItemAccessoireChantierLouer = new LienItemAccessoireChantierEventEtapeList();
                    }

                    if (m_CurrentLocation.IdEvenement > 0)
                    {
                        m_CurrentLocation.LstItemAccessoireChantierLouer = m_svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(m_CurrentLocation.IdEvenement);
                    }

                    if (m_CurrentLocation.LstItemAccessoireChantierLouer != null && m_CurrentLocation.LstItemAccessoireChantierLouer.Count > 0)
                    {
                        foreach (LienItemAccessoireChantierEtapeEvent ligne in m_CurrentLocation.LstItemAccessoireChantierLouer)
                        {
                            // Each rented line becomes a new stage line with the same item,
                            // accessory, chantier and quantities; IdEvenement is set to 0 so the
                            // copy is not bound to the rental's event.
                            LienItemAccessoireChantierEtapeEvent ligneEtapeACreer = new LienItemAccessoireChantierEtapeEvent();
                            ligneEtapeACreer.IdAccessoire = ligne.IdAccessoire;
                            ligneEtapeACreer.IdItem = ligne.IdItem;
                            ligneEtapeACreer.IdChantier = ligne.IdChantier;
                            ligneEtapeACreer.IdEvenement = 0;
                            ligneEtapeACreer.QtyItemLouerInEvt = ligne.QtyItemLouerInEvt;
                            ligneEtapeACreer.QtyAccessoireLouerInEvt = ligne.QtyAccessoireLouerInEvt;
                            ligneEtapeACreer.Agence = ligne.Agence;
                            ligneEtapeACreer.Chantier = ligne.Chantier;
                            m_CurrentTravelEtape.LstItemAccessoireChantierALivrer.Add(ligneEtapeACreer);
                        }

                        // The tree is updated only when at least one line was copied; an empty
                        // rental leaves every node unchecked.
                        this.GereAffichageTreeViewItem();
                    }

                    // Example with DateDebut 08:00 and DateFin 17:00: outbound gives 08:00 to
                    // 08:30, return gives 17:00 to 17:30, and "autre" gives 08:00 to 17:30.
                    if (m_EstProbablementTrajetAller)
                    {
                        CtrlDTP_Depart.SetDateTime(m_CurrentLocation.DateDebut);
                        CtrlDTP_Arrivee.SetDateTime(m_CurrentLocation.DateDebut.AddMinutes(30));
                    }
                    else if (m_EstProbablementTrajetRetour)
                    {
                        CtrlDTP_Depart.SetDateTime(m_CurrentLocation.DateFin);
                        CtrlDTP_Arrivee.SetDateTime(m_CurrentLocation.DateFin.AddMinutes(30));
                    }
                    else
                    {
                        CtrlDTP_Depart.SetDateTime(m_CurrentLocation.DateDebut);
                        CtrlDTP_Arrivee.SetDateTime(m_CurrentLocation.DateFin.AddMinutes(30));
                    }
                }
            }
        }

        #region Methodes de validations de la saisie
        //Validee 1 seul fois a la sortie du formulaire.
        public bool CheckValues()
        {
            // Starts true so the combined expression below depends only on the individual checks.
            bool isOk = true;
            StringBuilder st = new StringBuilder("Certains champs contiennent des erreurs :"
                + Environment.NewLine + Environment.NewLine);

            // Uses non-short-circuit & so every check runs even after a failure: each faulty field
            // gets its marker and its message in a single pass, where && would stop at the first
            // error.
            bool IsPassAll = isOk & this.CheckLibelle(st) & this.CheckGeoPoint(st) & this.CheckDate(st) & this.CheckFormatTarif(st) & this.CheckAuMoins1ItemChecked(st);

            if (!IsPassAll)
            {
                // One message box lists the header followed by every message the checks appended.
                MessageBox.Show(st.ToString());
            }
            return IsPassAll;
        }

        /// <summary>
        /// An empty label passes only when automatic labelling is checked; IsChecked != true treats
        /// an indeterminate box as unchecked.
        /// </summary>
        private bool CheckLibelle(StringBuilder _st)
        {
            if (TxtLibelle.Text == "" && ChkGenereLibeleAuto.IsChecked != true)
            {
                _st.AppendLine(" - Le libellé est obligatoire. ");
                m_ErrorHelper.SetBorderAddErreur(TxtLibelle);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Both required checks run first, and the equality test runs only when both passed, which
        /// guarantees two non-null selections with ids above 0. Example: départ 12 and arrivée 12
        /// fails and marks both combos.
        /// </summary>
        private bool CheckGeoPoint(StringBuilder _st)
        {
            bool IsPassGPD = true;
            IsPassGPD &= this.CheckGeoPointDepart(_st);
            IsPassGPD &= this.CheckGeoPointArrivee(_st);

            // Les points de départ et d'arrivée ne doivent pas être identiques.
            if (IsPassGPD == true && (CboGeoPointDepart.SelectedGeopoint.IdGeoPoint == CboGeoPointArrivee.SelectedGeopoint.IdGeoPoint))
            {
                _st.AppendLine(" - Le point de départ et d'arrivée sont identiques. ");
                m_ErrorHelper.SetBorderAddErreur(CboGeoPointDepart);
                m_ErrorHelper.SetBorderAddErreur(CboGeoPointArrivee);
                IsPassGPD = false;
            }

            return IsPassGPD;
        }

        private bool CheckGeoPointDepart(StringBuilder _st)
        {
            // A selection with IdGeoPoint 0 or less counts as missing, the same as no selection.
            if (CboGeoPointDepart.SelectedGeopoint != null && CboGeoPointDepart.SelectedGeopoint.IdGeoPoint > 0)
            {
                return true;
            }
            else
            {
                _st.AppendLine(" - Le point de départ est obligatoire. ");
                m_ErrorHelper.SetBorderAddErreur(CboGeoPointDepart);
                return false;
            }
        }

        private bool CheckGeoPointArrivee(StringBuilder _st)
        {
            // Same rule as for the departure point, applied to the arrival combo.
            if (CboGeoPointArrivee.SelectedGeopoint != null && CboGeoPointArrivee.SelectedGeopoint.IdGeoPoint > 0)
            {
                return true;
            }
            else
            {
                _st.AppendLine(" - Le point d'arrivée est obligatoire. ");
                m_ErrorHelper.SetBorderAddErreur(CboGeoPointArrivee);
                return false;
            }
        }

        /// <summary>
        /// The ordering test runs only when both date sub-checks passed.
        /// </summary>
        private bool CheckDate(StringBuilder _st)
        {
            bool isPassDephArrivDate = true;

            isPassDephArrivDate &= this.CheckDateDepart(_st);
            isPassDephArrivDate &= this.CheckDateArrivee(_st);

            if (isPassDephArrivDate == true)
            {
                DateTime dtpDepart = CtrlDTP_Depart.GetDateTime();
                DateTime dtpArivee = CtrlDTP_Arrivee.GetDateTime();

                // Equal times are rejected too: départ 10:00 and arrivée 10:00 fails; only the
                // departure border receives the marker.
                if (dtpDepart >= dtpArivee)
                {
                    m_ErrorHelper.SetCrontrolAddErreur(BorderDTPDateDepart);
                    _st.AppendLine(" - La date/heure d'arrivée doit être supérieure à la date/Heure de départ.");
                    return false;
                }
            }
            return true;
        }

        private bool CheckDateDepart(StringBuilder _st)
        {
            DateTime dtp = CtrlDTP_Depart.GetDateTime();

            return true;
        }

        private bool CheckDateArrivee(StringBuilder _st)
        {
            DateTime dtp = CtrlDTP_Arrivee.GetDateTime();

            return true;
        }

        /// <summary>
        /// Runs ten amount boxes through CheckFormatDecimal_FromString, marks each one that fails,
        /// and adds a single generic message when any failed; &amp; keeps testing the remaining
        /// boxes after a failure.
        /// </summary>
        private bool CheckFormatTarif(StringBuilder _st)
        {
            bool isOk = true;
            bool montantValidate;
            string mess = "Le format de certain(s) champ(s) est incorrect";

            // 1 - Tarif Fixe Hors taxe
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarifFixe_HT.Text);

            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarifFixe_HT);
            }

            isOk = isOk & montantValidate;

            // 2
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarifFixe_TTC.Text);

            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarifFixe_TTC);
            }

            isOk = isOk & montantValidate;

            // 3
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarif1erArticle_HT.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarif1erArticle_HT);
            }

            isOk = isOk & montantValidate;

            // 4
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarif1erArticle_TTC.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarif1erArticle_TTC);
            }

            isOk = isOk & montantValidate;

            // 5
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarifArticleSuivant_HT.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarifArticleSuivant_HT);
            }

            isOk = isOk & montantValidate;

            // 5 bis
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarifArticleSuivant_TTC.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarifArticleSuivant_TTC);
            }

            isOk = isOk & montantValidate;

            // 6
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarifChauffeur_HT.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarifChauffeur_HT);
            }

            isOk = isOk & montantValidate;

            // 7
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarifChauffeur_TTC.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarifChauffeur_TTC);
            }

            isOk = isOk & montantValidate;

            // 8
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarifVehicule_HT.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarifVehicule_HT);
            }

            isOk = isOk & montantValidate;

            // 9
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtTarifVehicule_TTC.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtTarifVehicule_TTC);
            }

            isOk = isOk & montantValidate;

            // 10
            montantValidate = CustomFonctionHelper.CheckFormatDecimal_FromString(TxtCoeffTrajetRetour.Text);
            if (montantValidate == false)
            {
                m_ErrorHelper.SetBorderAddErreur(TxtCoeffTrajetRetour);
            }

            isOk = isOk & montantValidate;

            // The message is added once, whatever the number of failing boxes.
            if (isOk == false)
            {
                _st.AppendLine(mess);
            }

            return isOk;
        }

        /// <summary>
        /// Requires at least one checked item or accessory in the tree; on failure the tree control
        /// is marked as a whole, not the individual nodes.
        /// </summary>
        private bool CheckAuMoins1ItemChecked(StringBuilder _st)
        {
            LienItemAccessoireList lstCheckedItemAccessoire = CtrlItemTvWpf1.GetItemAccessoireCheckedInTV();

            // S'il y a un item sélectionné...
            if (lstCheckedItemAccessoire != null && lstCheckedItemAccessoire.Count > 0)
            {
                return true;
            }
            else
            {
                m_ErrorHelper.SetCrontrolAddErreur(CtrlItemTvWpf1);
                _st.AppendLine(" - Aucun élément à livrer sélectionné");
                return false;
            }
        }

        #endregion

        #region evts des controles
        /// <summary>
        /// Any click in the tree removes its error marker, whether or not the click checked a node.
        /// </summary>
        private void CtrlItemTvWpf1_TVIsClicked(object sender, EventArgs e)
        {
            m_ErrorHelper.SetCrontrolRemoveErreur(CtrlItemTvWpf1);
        }

        /// <summary>
        /// Typing in the label box clears its marker immediately, before the next validation.
        /// </summary>
        private void TxtLibelle_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetBorderRemoveErreur(TxtLibelle); }
        }

        /// <summary>
        /// Checking auto-label disables manual entry and writes the last computed label into the
        /// box, replacing what the user typed.
        /// </summary>
        private void ChkGenereLibeleAuto_Checked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded)
            {
                TxtLibelle.IsEnabled = !(bool)ChkGenereLibeleAuto.IsChecked;
                TxtLibelle.Text = m_LibelleAuto;
            }
        }

        /// <summary>
        /// Unchecking only re-enables the box; the automatic text stays and can then be edited.
        /// </summary>
        private void ChkGenereLibeleAuto_Unchecked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded) { TxtLibelle.IsEnabled = !(bool)ChkGenereLibeleAuto.IsChecked; }
        }

        /// <summary>
        /// Any change to the departure date or time clears the departure border that CheckDate
        /// marks.
        /// </summary>
        private void CtrlDTP_Depart_TimeChanged(object sender, EventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateDepart); }
        }

        private void CtrlDTP_Depart_DateChanged(object sender, EventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateDepart); }
        }

        /// <summary>
        /// Arrival changes clear the arrival border, which CheckDate itself does not mark.
        /// </summary>
        private void CtrlDTP_Arrivee_TimeChanged(object sender, EventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateArrivee); }
        }

        private void CtrlDTP_Arrivee_DateChanged(object sender, EventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(BorderDTPDateArrivee); }
        }

        /// <summary>
        /// Clears the departure marker and, with auto-label on, rebuilds the label from both
        /// combos. Example: "P1" and "P2" give "P1 ---&gt; P2", only "P1" gives "P1 ---&gt; ", and
        /// two empty selections leave the previous label, which is still written to the box.
        /// </summary>
        private void CboGeoPointDepart_GeopointSelected(object sender, EventGeopointSelectedEventArgs e)
        {
            if (isFormLoaded)
            {
                m_ErrorHelper.SetCrontrolRemoveErreur(CboGeoPointDepart);
                if (ChkGenereLibeleAuto.IsChecked == true)
                {
                    if (CboGeoPointDepart.SelectedGeopoint != null && CboGeoPointArrivee.SelectedGeopoint != null)
                    {
                        m_LibelleAuto = CboGeoPointDepart.SelectedGeopoint.LibelleCbo + " ---> " + CboGeoPointArrivee.SelectedGeopoint.LibelleCbo;
                    }
                    else if (CboGeoPointDepart.SelectedGeopoint != null && CboGeoPointArrivee.SelectedGeopoint == null)
                    {
                        m_LibelleAuto = CboGeoPointDepart.SelectedGeopoint.LibelleCbo + " ---> ";
                    }
                    else if (CboGeoPointDepart.SelectedGeopoint == null && CboGeoPointArrivee.SelectedGeopoint != null)
                    {
                        m_LibelleAuto = " ---> " + CboGeoPointArrivee.SelectedGeopoint.LibelleCbo;
                    }

                    TxtLibelle.Text = m_LibelleAuto;
                }
            }
        }

        /// <summary>
        /// Same label rules as the departure handler, triggered from the arrival side; both
        /// handlers build the text the same way and must change together.
        /// </summary>
        private void CboGeoPointArrivee_GeopointSelected(object sender, EventGeopointSelectedEventArgs e)
        {
            if (isFormLoaded)
            {
                m_ErrorHelper.SetCrontrolRemoveErreur(CboGeoPointArrivee);

                if (ChkGenereLibeleAuto.IsChecked == true)
                {
                    if (CboGeoPointDepart.SelectedGeopoint != null && CboGeoPointArrivee.SelectedGeopoint != null)
                    {
                        m_LibelleAuto = CboGeoPointDepart.SelectedGeopoint.LibelleCbo + " ---> " + CboGeoPointArrivee.SelectedGeopoint.LibelleCbo;
                    }
                    else if (CboGeoPointDepart.SelectedGeopoint != null && CboGeoPointArrivee.SelectedGeopoint == null)
                    {
                        m_LibelleAuto = CboGeoPointDepart.SelectedGeopoint.LibelleCbo + " ---> ";
                    }
                    else if (CboGeoPointDepart.SelectedGeopoint == null && CboGeoPointArrivee.SelectedGeopoint != null)
                    {
                        m_LibelleAuto = " ---> " + CboGeoPointArrivee.SelectedGeopoint.LibelleCbo;
                    }

                    TxtLibelle.Text = m_LibelleAuto;
                }
            }
        }

        /// <summary>
        /// Each amount box clears its own marker on the first edit, so the border set by
        /// CheckFormatTarif disappears while the user corrects the value.
        /// </summary>
        private void TxtTarifFixe_TTC_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifFixe_TTC); }
        }

        private void TxtTarifFixe_HT_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifFixe_HT); }
        }

        private void TxtTarif1erArticle_HT_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarif1erArticle_HT); }
        }

        private void TxtTarif1erArticle_TTC_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarif1erArticle_TTC); }
        }

        private void TxtTarifArticleSuivant_HT_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifArticleSuivant_HT); }
        }

        private void TxtTarifArticleSuivant_TTC_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifArticleSuivant_TTC); }
        }

        private void TxtTarifChauffeur_HT_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifChauffeur_HT); }
        }

        private void TxtTarifChauffeur_TTC_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifChauffeur_TTC); }
        }

        private void TxtTarifVehicule_HT_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifVehicule_HT); }
        }

        private void TxtTarifVehicule_TTC_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifVehicule_TTC); }
        }

        /// <summary>
        /// The return coefficient box follows the same rule as the amount boxes.
        /// </summary>
        private void TxtCoeffTrajetRetour_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtCoeffTrajetRetour); }
        }

        private void RadioTrajetAutre_Unchecked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(TxtTarifVehicule_HT); }
        }

        /// <summary>
        /// Selecting a direction radio clears any marker on that radio.
        /// </summary>
        private void RadioTrajetAutre_Checked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(RadioTrajetAutre); }
        }

        private void RadioTrajetRetour_Checked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(RadioTrajetRetour); }
        }

        private void RadioTrajetRetour_Unchecked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(RadioTrajetRetour); }
        }

        private void RadioTrajetAller_Unchecked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(RadioTrajetAller); }
        }

        private void RadioTrajetAller_Checked(object sender, RoutedEventArgs e)
        {
            if (isFormLoaded) { m_ErrorHelper.SetCrontrolRemoveErreur(RadioTrajetAller); }
        }
        #endregion
        
        #region Manipulation d'objets en mémoire : AFFICHE / MODIFIE
        /// <summary>
        /// Affiche dans le formulaire les valeurs du Trajet/étape.
        /// </summary>
        public void ShowTravelEtape()
        {
            // Thrown explicitly with a message rather than letting the first property access fail.
            if (m_CurrentTravelEtape == null)
            {
                throw new NullReferenceException("Aucun trajet assigné au control");
            }

            if (m_CurrentTravelEtape != null)
            {
                // Ids are written only when above 0; otherwise the hidden boxes keep their current
                // text, including the master location id written by PerformLoad.
                if (m_CurrentTravelEtape.IdEtape > 0)
                {
                    TxtId.Text = m_CurrentTravelEtape.IdEtape.ToString();
                }

                if (m_CurrentTravelEtape.IdMasterLoc > 0)
                {
                    TxtIdMasterLoc.Text = m_CurrentTravelEtape.IdMasterLoc.ToString();
                }

                // Maps the stored type to a radio; an unknown positive value matches no case and
                // leaves the radios as PerformLoad set them, while 0 or less selects "autre".
                if (m_CurrentTravelEtape.IdTypeEtape > 0)
                {
                    switch (m_CurrentTravelEtape.IdTypeEtape)
                    {
                        case (short)TravelEtapeTypeEnum.TrajetAllerArriveeChezClient:
                            RadioTrajetAller.IsChecked = true;
                            break;

                        case (short)TravelEtapeTypeEnum.TrajetRetourDepartClient:
                            RadioTrajetRetour.IsChecked = true;
                            break;

                        case (short)TravelEtapeTypeEnum.Divers:
                            RadioTrajetAutre.IsChecked = true;
                            break;
                    }
                }
                else
                {
                    RadioTrajetAutre.IsChecked = true;
                }

                if (m_CurrentTravelEtape.Libelle != null)
                {
                    TxtLibelle.Text = m_CurrentTravelEtape.Libelle;
                }

                // Id 0 is passed on too, since the test is >= 0; a negative id leaves the combo's
                // default choice.
                if (m_CurrentTravelEtape.IdGeopointDepart >= 0)
                {
                    CboGeoPointDepart.SelectGeopointById(m_CurrentTravelEtape.IdGeopointDepart);
                }

                if (m_CurrentTravelEtape.IdGeopointArrivee >= 0)
                {
                    CboGeoPointArrivee.SelectGeopointById(m_CurrentTravelEtape.IdGeopointArrivee);
                }

                // Null dates keep whatever the pickers hold, such as the defaults set in
                // ChercheInfosTravelEtape.
                if (m_CurrentTravelEtape.DateDepart != null)
                {
                    CtrlDTP_Depart.SetDateTime((DateTime)(m_CurrentTravelEtape.DateDepart));
                }

                if (m_CurrentTravelEtape.DateArrivee != null)
                {
                    CtrlDTP_Arrivee.SetDateTime((DateTime)(m_CurrentTravelEtape.DateArrivee));
                }

                // Driver and vehicle lists are joined into one text by the helper; an empty list
                // leaves the box unchanged.
                if (m_CurrentTravelEtape.ListChauffeurs.Count > 0)
                {
                    TxtListChauffeurs.Text = CustomFonctionHelper.ConvertiListStringToString(m_CurrentTravelEtape.ListChauffeurs);
                }

                if (m_CurrentTravelEtape.ListVehicules.Count > 0)
                {
                    TxtListVehicules.Text = CustomFonctionHelper.ConvertiListStringToString(m_CurrentTravelEtape.ListVehicules);
                }

                // Distance and duration are shown only when positive; 0 keeps the box as it was.
                if (m_CurrentTravelEtape.DistanceMetre > 0M)
                {
                    TxtDistanceTrajet.Text = m_CurrentTravelEtape.DistanceMetre.ToString();
                }

                if (m_CurrentTravelEtape.DistanceHeure > 0M)
                {
                    TxtTempsTrajet.Text = m_CurrentTravelEtape.DistanceHeure.ToString();
                }

                //Coefficiant du trajet de retour
                if (m_CurrentTravelEtape.CoefficiantTrajetRetour > 0)
                {
                    TxtCoeffTrajetRetour.Text = m_CurrentTravelEtape.CoefficiantTrajetRetour.ToString();
                }

                //TARIFS
                if (m_CurrentTravelEtape.TarifFixe_HT > 0)
                {
                    TxtTarifFixe_HT.Text = m_CurrentTravelEtape.TarifFixe_HT.ToString();
                }

                if (m_CurrentTravelEtape.TarifFixe_TTC > 0)
                {
                    TxtTarifFixe_TTC.Text = m_CurrentTravelEtape.TarifFixe_TTC.ToString();
                }

                if (m_CurrentTravelEtape.TarifFirstItem_HT > 0)
                {
                    TxtTarif1erArticle_HT.Text = m_CurrentTravelEtape.TarifFirstItem_HT.ToString();
                }

                if (m_CurrentTravelEtape.TarifFirstItem_TTC > 0)
                {
                    TxtTarif1erArticle_TTC.Text = m_CurrentTravelEtape.TarifFirstItem_TTC.ToString();
                }

                if (m_CurrentTravelEtape.TarifItemSuivant_HT > 0)
                {
                    TxtTarifArticleSuivant_HT.Text = m_CurrentTravelEtape.TarifItemSuivant_HT.ToString();
                }

                if (m_CurrentTravelEtape.TarifItemSuivant_TTC > 0)
                {
                    TxtTarifArticleSuivant_TTC.Text = m_CurrentTravelEtape.TarifItemSuivant_TTC.ToString();
                }

                if (m_CurrentTravelEtape.TarifChauffeurs_HT > 0)
                {
                    TxtTarifChauffeur_HT.Text = m_CurrentTravelEtape.TarifChauffeurs_HT.ToString();
                }

                if (m_CurrentTravelEtape.TarifChauffeurs_TTC > 0)
                {
                    TxtTarifChauffeur_TTC.Text = m_CurrentTravelEtape.TarifChauffeurs_TTC.ToString();
                }

                if (m_CurrentTravelEtape.TarifVehiculesLivr_HT > 0)
                {
                    TxtTarifVehicule_HT.Text = m_CurrentTravelEtape.TarifVehiculesLivr_HT.ToString();
                }

                if (m_CurrentTravelEtape.TarifVehiculesLivr_TTC > 0)
                {
                    TxtTarifVehicule_TTC.Text = m_CurrentTravelEtape.TarifVehiculesLivr_TTC.ToString();
                }

                //Print Remarque, Remarque
                ChkPrintRemarque.IsChecked = m_CurrentTravelEtape.PrintRemarque;
                if (m_CurrentTravelEtape.Remarque != null)
                {
                    TxtRemarque.Text = m_CurrentTravelEtape.Remarque;
                }

                // Re-applies the stage lines to the tree after the fields are filled.
                this.GereAffichageTreeViewItem();
            }

        }

        /// <summary>
        /// Gère l'affichage des items et accessoires de livraison dans le treeview (méthode déportée)
        /// </summary>
        private void GereAffichageTreeViewItem()
        {
            //Si on a déjà des items sélectionné. on le met dans la treeview.
            //On test avec la Location, si elle est sauvegardé ont prendra les items dans la bdd si non on prend les item lier a cette étape pour une éventuel sauvegarde
            if (m_CurrentTravelEtape.LstItemAccessoireChantierALivrer != null && m_CurrentTravelEtape.LstItemAccessoireChantierALivrer.Count > 0)
            {
                // Every line gets fresh empty Chantier and Agence objects first, so a line keeps a
                // real chantier only when the lookup below succeeds.
                foreach (LienItemAccessoireChantierEtapeEvent ligneAmettreChecked in m_CurrentTravelEtape.LstItemAccessoireChantierALivrer)
                {
                    ligneAmettreChecked.Chantier = new Chantier();
                    ligneAmettreChecked.Agence = new Agence();

                    // The chantier comes from the rental's IdChantier, not from the line's own,
                    // and overwrites the line's IdChantier when found.
                    if (m_CurrentLocation != null && m_CurrentLocation.IdChantier > 0)
                    {
                        Chantier tmpChantier = null;
                        //Recupère le chantier ou on a loué
                        if (m_LstAllChantiers != null && m_LstAllChantiers.Count > 0)
                        {
                            tmpChantier = m_LstAllChantiers.GetById(m_CurrentLocation.IdChantier);
                            if (tmpChantier != null)
                            {
                                ligneAmettreChecked.Chantier = tmpChantier;
                                ligneAmettreChecked.IdChantier = tmpChantier.IdChantier;
                            }
                        }

                        // The agence is found through the chantier's IdAgence, so it stays empty
                        // whenever the chantier lookup failed.
                        Agence tmpAgence = null;
                        //recupere l'agence concerné dans la ligne correspondante
                        if (m_LstAllAgences != null && m_LstAllAgences.Count > 0 && tmpChantier != null && tmpChantier.IdChantier > 0)
                        {
                            tmpAgence = m_LstAllAgences.GetById(tmpChantier.IdAgence);
                            if (tmpAgence != null)
                            {
                                ligneAmettreChecked.Agence = tmpAgence;
                            }
                        }
                    }
                }

                // Hands the whole line list to the tree so the matching item and accessory nodes
                // are checked.
                CtrlItemTvWpf1.SetItemAccessoireACheckedByLstLien(m_CurrentTravelEtape.LstItemAccessoireChantierALivrer);
            }
        }

        #endregion

        #region Manipulation d'objets en mémoire : RECUPERE

        /// <summary>
        /// Récupère les valeurs su formulaire dans l'objet Trajet/Etape courant.
        /// </summary>
        public void UpdateTravelEtape()
        {
            // Creates a stage when none exists, so this method works even if PerformLoad was never
            // called.
            if (m_CurrentTravelEtape == null)
            {
                m_CurrentTravelEtape = new TravelEtape();
            }

            //récupérer les valeurs du formulaire
            m_CurrentTravelEtape.IdEtape = 0;
            // IdEtape is reset to 0 and read back from the hidden TxtId, which only
            // ShowTravelEtape fills; int.Parse throws on text that is not an integer.
            if (TxtId.Text != "")
            {
                m_CurrentTravelEtape.IdEtape = int.Parse(TxtId.Text);
            }

            // Unlike IdEtape, IdMasterLoc is not reset: an empty box keeps the value already on
            // the stage.
            if (TxtIdMasterLoc.Text != "")
            {
                m_CurrentTravelEtape.IdMasterLoc = int.Parse(TxtIdMasterLoc.Text);
            }

            // Stays 0 when no direction radio is checked.
            m_CurrentTravelEtape.IdTypeEtape = 0;
            if (RadioTrajetAller.IsChecked == true)
            {
                m_CurrentTravelEtape.IdTypeEtape = (short)TravelEtapeTypeEnum.TrajetAllerArriveeChezClient;
            }
            else if (RadioTrajetRetour.IsChecked == true)
            {
                m_CurrentTravelEtape.IdTypeEtape = (short)TravelEtapeTypeEnum.TrajetRetourDepartClient;
            }
            else if (RadioTrajetAutre.IsChecked == true)
            {
                m_CurrentTravelEtape.IdTypeEtape = (short)TravelEtapeTypeEnum.Divers;
            }            

            m_CurrentTravelEtape.Libelle = TxtLibelle.Text;

            // Without a selection the stage keeps its previous geopoint ids.
            if (CboGeoPointDepart.SelectedGeopoint != null)
            {
                m_CurrentTravelEtape.IdGeopointDepart = CboGeoPointDepart.SelectedGeopoint.IdGeoPoint;
            }

            if (CboGeoPointArrivee.SelectedGeopoint != null)
            {
                m_CurrentTravelEtape.IdGeopointArrivee = CboGeoPointArrivee.SelectedGeopoint.IdGeoPoint;
            }

            // Dates always come from the pickers, whatever the stage held before.
            m_CurrentTravelEtape.DateDepart = CtrlDTP_Depart.GetDateTime();
            m_CurrentTravelEtape.DateArrivee = CtrlDTP_Arrivee.GetDateTime();
            // Lists are cleared before being refilled from the text, so a value removed in the box
            // is removed from the stage.
            m_CurrentTravelEtape.ListChauffeurs.Clear();
            CustomFonctionHelper.RempliListStringFromString(TxtListChauffeurs.Text, m_CurrentTravelEtape.ListChauffeurs);
            m_CurrentTravelEtape.ListVehicules.Clear();
            CustomFonctionHelper.RempliListStringFromString(TxtListVehicules.Text, m_CurrentTravelEtape.ListVehicules);
            // Distance, duration, coefficient and prices are converted by
            // GetDecimalValue_FromString.
            m_CurrentTravelEtape.DistanceMetre = CustomFonctionHelper.GetDecimalValue_FromString(TxtDistanceTrajet.Text);
            m_CurrentTravelEtape.DistanceHeure = CustomFonctionHelper.GetDecimalValue_FromString(TxtTempsTrajet.Text);
            m_CurrentTravelEtape.CoefficiantTrajetRetour = CustomFonctionHelper.GetDecimalValue_FromString(TxtCoeffTrajetRetour.Text);

            m_CurrentTravelEtape.TarifFixe_HT = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifFixe_HT.Text);
            m_CurrentTravelEtape.TarifFixe_TTC = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifFixe_TTC.Text);
            m_CurrentTravelEtape.TarifFirstItem_HT = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarif1erArticle_HT.Text);
            m_CurrentTravelEtape.TarifFirstItem_TTC = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarif1erArticle_TTC.Text);
            m_CurrentTravelEtape.TarifItemSuivant_HT = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifArticleSuivant_HT.Text);
            m_CurrentTravelEtape.TarifItemSuivant_TTC = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifArticleSuivant_TTC.Text);
            m_CurrentTravelEtape.TarifChauffeurs_HT = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifChauffeur_HT.Text);
            m_CurrentTravelEtape.TarifChauffeurs_TTC = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifChauffeur_TTC.Text);
            m_CurrentTravelEtape.TarifVehiculesLivr_HT = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifVehicule_HT.Text);
            m_CurrentTravelEtape.TarifVehiculesLivr_TTC = CustomFonctionHelper.GetDecimalValue_FromString(TxtTarifVehicule_TTC.Text);
            m_CurrentTravelEtape.PrintRemarque = (bool)ChkPrintRemarque.IsChecked;
            m_CurrentTravelEtape.Remarque = TxtRemarque.Text;

            // Both steps write into m_CurrentTravelEtape, which is guaranteed non-null by the
            // first lines of this method.
            this.UpdateTauxTva();
            //Avant de mettre a jour on supprimer les items mise a jour précédement afin de les remettre
            this.UpdateItemAccessoireCheckedInTV();
        }

        /// <summary>
        /// Permet de récupérer le taux de tva de l'article comptable des livraisons
        /// </summary>
        private void UpdateTauxTva()
        {
            // Filters the accounting articles to those flagged for delivery contract lines.
            ArticleComptableFiltre filtreArtCompta = new ArticleComptableFiltre();
            filtreArtCompta.EstForLigneContrat_Livraison = true;

            //On récupère les article pour les livraisons/traje
            ArticleComptableList lstArticle = m_svcFact2018.GetArticleComptableByFiltre(filtreArtCompta);

            //Normalement on en récupère juste un
            ArticleComptable artCompta = null;
            // The rate is taken only when exactly one article matches; none or several leave
            // TauxTva unchanged.
            if (lstArticle != null && lstArticle.Count == 1)
            {
                artCompta = lstArticle[0];
                // The family is loaded by id because the article returned by the filter is used
                // through its Famille property below.
                if (artCompta.IdFamille > 0)
                {
                    artCompta.Famille = m_svcFact2018.GetFamilleComptableById((int)artCompta.IdFamille);
                }
            }

            // A rate is read only when the family has a VAT id above 0; any failed step along the
            // chain leaves the stage's earlier TauxTva in place.
            if (artCompta != null && artCompta.Famille != null && artCompta.Famille.IdTauxTva > 0)
            {
                //on recupere le taux TVA associé
                TauxTVA tauxTVA = m_svcFact2018.GetTauxTVAById((int)artCompta.Famille.IdTauxTva);

                if (tauxTVA != null)
                {
                    // Stores the rate's two-decimal value on the stage.
                    m_CurrentTravelEtape.TauxTva = tauxTVA.Taux2Decimal;
                }
            }
        }

        /// <summary>
        /// Méthode de mise à jour pour les livraisons d'items et accessoires lors de l'étape travel
        /// </summary>
        private void UpdateItemAccessoireCheckedInTV()
        {
            // Uses the chantier-aware getter, unlike CheckAuMoins1ItemChecked, so each returned
            // line carries its chantier link.
            LienItemAccessoireChantierEventEtapeList lstCheckedItemEtape = CtrlItemTvWpf1.GetItemAccessoireChantierCheckedInTV();

            // With nothing checked, the stage's existing lines are kept as they are rather than
            // cleared.
            if (lstCheckedItemEtape != null && lstCheckedItemEtape.Count > 0)
            {
                if (m_CurrentTravelEtape.LstItemAccessoireChantierALivrer == null)
                {
                    m_CurrentTravelEtape.LstItemAccessoireChantierALivrer = new LienItemAccessoireChantierEventEtapeList();
                }
                else
                {
                    // Otherwise the list is emptied and rebuilt only from the lines checked now.
                    m_CurrentTravelEtape.LstItemAccessoireChantierALivrer.Clear();
                }

                foreach (LienItemAccessoireChantierEtapeEvent ligneChanged in lstCheckedItemEtape)
                {
                    // Lines whose IdItem is 0 or less are skipped. Example: three checked lines,
                    // one with IdItem 0, leave two lines on the stage.
                    if (ligneChanged.IdItem > 0)
                    {
                        //Ajout et supp dans ce travelEtape
                        m_CurrentTravelEtape.LstItemAccessoireChantierALivrer.Add(ligneChanged);
                    }
                }
            }
        }

        #endregion


        #region Gestion des évenements Boutons
        /// <summary>
        /// Opens a modal geopoint form, saves the new point, reloads both combos and selects the
        /// new point as arrival.
        /// </summary>
        private void BtnCreateNewGeoPoint_Click(object sender, RoutedEventArgs e)
        {
            //crée une nouveau géopoint
            CtrlGeopoint ctrlGeoPt = new CtrlGeopoint();
            ctrlGeoPt.AppContext = m_AppContext;
            ctrlGeoPt.PerformLoad();
            // Fixed size for the hosted form.
            ctrlGeoPt.Width = 1000.0;
            ctrlGeoPt.Height = 600.0;
            WpfContainer wpfCont = new WpfContainer(ctrlGeoPt);
            // Blocks until the container closes; DialogResult is read afterwards.
            wpfCont.ShowDialog();

            //Valide sur un boutton valider du conteneur
            if (wpfCont.DialogResult != null)
            {
                // Only an explicit true result saves; false or null discards the form.
                if ((bool)wpfCont.DialogResult == true)
                {
                    // Copies the form fields into CurrentGeopoint before it is inserted.
                    ctrlGeoPt.UpdateGeopoint();

                    Geopoint newGeopoint = ctrlGeoPt.CurrentGeopoint;

                    //Sauegarde si bonne validation du formulaire ***
                    newGeopoint.IdGeoPoint = m_svcTravel.InsertGeopoint(newGeopoint, null);

                    // The insert returns the new id; an id of 0 or less is reported as a failure,
                    // but the combos are still refreshed.
                    if (newGeopoint.IdGeoPoint > 0)
                    {
                        MessageBox.Show("Point de livraison ajouté avec succès");
                    }
                    else
                    {
                        MessageBox.Show("Erreur lors de la création du point de livraison");
                    }

                    // Current selections are saved first because ShowGeopoints reloads the combo
                    // lists.
                    int selectedGeopointIdDepart = 0;
                    if (CboGeoPointDepart.SelectedGeopoint != null && CboGeoPointDepart.SelectedGeopoint.IdGeoPoint > 0)
                    {
                        selectedGeopointIdDepart = CboGeoPointDepart.SelectedGeopoint.IdGeoPoint;
                    }

                    int selectedGeopointIdArrivee = 0;
                    if (CboGeoPointArrivee.SelectedGeopoint != null && CboGeoPointArrivee.SelectedGeopoint.IdGeoPoint > 0)
                    {
                        selectedGeopointIdArrivee = CboGeoPointArrivee.SelectedGeopoint.IdGeoPoint;
                    }

                    //Rafraichit les 2 combos...
                    CboGeoPointDepart.ShowGeopoints();
                    CboGeoPointArrivee.ShowGeopoints();

                    // Restores the departure choice after the reload.
                    if (selectedGeopointIdDepart > 0)
                    {
                        CboGeoPointDepart.SelectGeopointById(selectedGeopointIdDepart);
                    }

                    //Sélectionne  le géopoint dans la combo de d'arrivé...
                    if (newGeopoint != null && newGeopoint.IdGeoPoint > 0)
                    {
                        // The new point becomes the arrival. If the insert failed, the previous
                        // arrival is restored instead: arrivée 5 with an insert returning 0
                        // reselects 5.
                        CboGeoPointArrivee.SelectGeopointById(newGeopoint.IdGeoPoint);
                    }
                    else if (selectedGeopointIdArrivee > 0)
                    {
                        CboGeoPointArrivee.SelectGeopointById(selectedGeopointIdArrivee);
                    }
                }
            }
        }

        #endregion

    }
}
