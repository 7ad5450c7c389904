/*
 * Provides a search panel that sends a keyword and three scope check boxes to the search-result
 * service, shows the returned rows in a grid, and opens an editor for a row on double-click.
 * ShowRechercheResult builds the filter and rebinds the grid. The double-click handler passes the
 * selected row to ShowDetailsRow, which dispatches on the result type; event and item rows are
 * dispatched a second time on their event type or item group. Each editor path reloads its record
 * through a service created in the constructor, shows it in a modal container, and reads back and
 * saves the edit only when the dialog is confirmed. The item editors also keep classified ads and
 * image links in step with the item's PublierSurInternet flag.
 */
namespace galrarix.soltetia.UiLib
{
    using galrarix.soltetia.CoreStd;
    using galrarix.soltetia.ServiceStd;
    using galrarix.soltetia.UiLibForm;
    using System;
    using System.Collections.Generic;
    using System.Text;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;

    /// <summary>
    /// Interaction logic for CtrlRecherche.xaml
    /// </summary>
    public partial class CtrlRecherche : UserControl, IContainable
    {
        /// <summary>
        /// Ad helper used by the item editors to update, delete and add ads and to insert their
        /// property rows; for material items it also builds the new ad.
        /// </summary>
        PetiteAnnonceHelper m_paHelper = new PetiteAnnonceHelper();
        /// <summary>
        /// WPF ad helper, used only to build a new ad from the Item2018 editor before m_paHelper
        /// stores it.
        /// </summary>
        PetiteAnnonceHelperWpf m_paHelperWpf = new PetiteAnnonceHelperWpf();
        /// <summary>
        /// Runs the search itself; the services below reload a record by id before its editor opens
        /// and save it after confirmation. All of them are created by InitialiseInterface when the
        /// control is constructed.
        /// </summary>
        IRechercheResultService m_svcRechercherResult;
        IServiceClient m_svcClient;
        IItem2018Service m_svcItem2018;
        IServiceLienItemAccessoire m_svcLienItemAccessoire;
        IServiceImageStored m_svcImageStored;
        IserviceLocation m_svcLocation;
        IserviceLivraison m_svcLivraison;
        IserviceAlarme m_svcAlarme;
        IServiceMaterielTP m_svcMaterielTP;
        IServiceGenericItem m_svcGenericItem;
        IServiceBienImmobilier m_svcBienImmo;
        IServicePersonne m_svcPersonne;
        IServiceFacture2018 m_svcFact2018;
        /// <summary>
        /// Both event helpers get the context through the AppContext setter. m_helperEvt saves
        /// location, delivery and alarm edits; m_helperEvtUI saves linked locations and the
        /// delivery derived from a location.
        /// </summary>
        EvenementHelper m_helperEvt = new EvenementHelper();
        EvenementHelperUI m_helperEvtUI = new EvenementHelperUI();

        #region Properties

        /// <summary>
        /// Bound as the grid's ItemsSource; each search clears it and then replaces it with a new
        /// instance.
        /// </summary>
        System.Collections.ObjectModel.ObservableCollection<RechercheResult> m_ObservableCollectionRechercheResults;
        /// <summary>
        /// Raw result of the last search. ShowRechercheResult casts it to
        /// List&lt;RechercheResult&gt;, so the service must return an instance of that type,
        /// otherwise the cast throws InvalidCastException.
        /// </summary>
        RechercheResultList m_LstAllRechercheResult;
        /// <summary>
        /// Hidden from the debugger's variable view; it is read and written only through
        /// AppContext.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// Setting the context also pushes it to both event helpers, so it must be assigned before
        /// any editor saves. Each editor takes the value that is current when it opens.
        /// </summary>
        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set
            {
                m_AppContext = value;
                m_helperEvt.AppContext = m_AppContext;
                m_helperEvtUI.AppContext = m_AppContext;
            }
        }

        #endregion

        #region Errors

        /// <summary>
        /// Hidden from the debugger's variable view; it is exposed through the ErrorHelper
        /// property.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ErrorHelper m_ErrorHelper = new ErrorHelper();
        /// <summary>
        /// Sets and clears the error border on the search box. Once it is replaced, later border
        /// changes go through the new helper.
        /// </summary>
        public ErrorHelper ErrorHelper
        {
            get
            {
                return m_ErrorHelper;
            }
            set
            {
                m_ErrorHelper = value;
            }
        }

        #endregion

        /// <summary>
        /// Builds the XAML tree and then creates the services once per control instance; the host
        /// must still assign AppContext before any editor is used.
        /// </summary>
        public CtrlRecherche()
        {
            InitializeComponent();
            InitialiseInterface();
        }

        /// <summary>
        /// Each call takes a fresh instance of every service from the factory, so calling it again
        /// would replace all of them.
        /// </summary>
        private void InitialiseInterface()
        {
            //Initialisation des services nécessaires
            m_svcRechercherResult = galrarix.soltetia.ServiceStd.ServiceFactory.CreateRechercheResultService();
            m_svcClient = ServiceFactory.CreateServiceClient();
            m_svcItem2018 = ServiceFactory.CreateServiceItem2018();
            m_svcLienItemAccessoire = ServiceFactory.CreateServiceLienItemAccessoire();
            m_svcImageStored = ServiceFactory.CreateServiceImageStored();
            m_svcLocation = ServiceFactory.CreateServiceLocation();
            m_svcLivraison = ServiceFactory.CreateServiceLivraison();
            m_svcAlarme = ServiceFactory.CreateServiceAlarme();
            m_svcMaterielTP = ServiceFactory.CreateServiceMaterielTP();
            m_svcGenericItem = ServiceFactory.CreateServiceGenericItem();
            m_svcBienImmo = ServiceFactory.CreateServiceBienImmobilier();
            m_svcPersonne = ServiceFactory.CreateServicePersonne();
            m_svcFact2018 = ServiceFactory.CreateServiceFacture2018();
        }

        /// <summary>
        /// Only an exactly empty string is rejected, so a box holding spaces is still searched. A
        /// rejected search shows the message and marks the box with the error border, which
        /// TxtSearch_TextChanged removes on the next edit.
        /// </summary>
        private void BtnRecherche_Click(object sender, RoutedEventArgs e)
        {
            if (TxtSearch.Text != "")
            {
                this.ShowRechercheResult();
            }
            else
            {
                MessageBox.Show("Le champ de recherche ne peut pas être vide");
                m_ErrorHelper.SetBorderAddErreur(TxtSearch);
            }
        }

        public void PerformLoad()
        {
            
        }

        #region IContainable Members

        /// <summary>
        /// A new properties object is built on each read: the title, no accept button, and a close
        /// button.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get
            {
                return new ContainableProperties() { Title = "Recherches... ", NoAcceptBouton = true, AffichageBoutonFermer = true };
            }
        }

        /// <summary>
        /// A new, empty events object is returned on each read, so this control adds no custom
        /// events to its host.
        /// </summary>
        ContainableEvents IContainable.CustomEvents
        {
            get { return new ContainableEvents(); }
        }

        /// <summary>
        /// Confirmation succeeds exactly when CheckValues returns true.
        /// </summary>
        bool IContainable.PerformOK()
        {
            if (this.CheckValues())
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Closing is never refused.
        /// </summary>
        bool IContainable.PerformClosing()
        {
            return true;
        }

        #endregion

        public bool CheckValues()
        {
            //Gestion des messages d'erreurs
            StringBuilder sb = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);
            bool isValid = true;

            if (!isValid)
            {
                MessageBox.Show(sb.ToString());
            }
            return isValid;
        }

        #region Evenement

        /// <summary>
        /// Clearing the collection first empties the bound grid at once, before the new query runs.
        /// </summary>
        public void ShowRechercheResult()
        {
            if (m_ObservableCollectionRechercheResults != null)
            {
                this.m_ObservableCollectionRechercheResults.Clear();
            }
            if (m_LstAllRechercheResult != null)
            {
                ((List<RechercheResult>)m_LstAllRechercheResult).Clear();
            }

            // The keyword always goes into the filter, and the three ids are set only for a
            // positive integer. For example, "42" sets MotCle, IdClient, IdEvt and IdItem to 42,
            // while "0", "-3" or "4a" set only MotCle. Each IsChecked must hold true or false,
            // because .Value on a null nullable throws.
            RechercheResultFiltre filter = new RechercheResultFiltre();
            filter.RechercheInClient = ChkChercheInClient.IsChecked.Value;
            filter.RechercheInEvt = ChkChercheInEvt.IsChecked.Value;
            filter.RechercheInItem = ChkChercheInItem.IsChecked.Value;
            filter.MotCle = TxtSearch.Text;
            int result;
            if(int.TryParse(TxtSearch.Text, out result) && result > 0)
            {
                filter.IdClient = result;
                filter.IdEvt = result;
                filter.IdItem = result;
            }

            // The second argument is passed as an empty string.
            m_LstAllRechercheResult = m_svcRechercherResult.GetRechercheResultListByFiltre(filter, "");

            // A new collection is built from the returned list instead of refilling the old one,
            // and the grid is rebound to it.
            this.m_ObservableCollectionRechercheResults = new System.Collections.ObjectModel.ObservableCollection<RechercheResult>((List<RechercheResult>)m_LstAllRechercheResult);
            DataGridRechercheResult.ItemsSource = this.m_ObservableCollectionRechercheResults;
        }
                
        #endregion

        #region Handlers

        /// <summary>
        /// Any edit clears the error border that an empty-search click set.
        /// </summary>
        private void TxtSearch_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(TxtSearch);
        }

        #endregion

        /// <summary>
        /// An editor opens only when the selected grid item is a RechercheResult; with no
        /// selection, nothing happens.
        /// </summary>
        private void DataGridRechercheResult_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            if (DataGridRechercheResult.SelectedItem is RechercheResult)
            {
                RechercheResult selectedR = DataGridRechercheResult.SelectedItem as RechercheResult;
                ShowDetailsRow(selectedR);
            }
        }

        /// <summary>
        /// Rows that are null or have an IdResult of zero or less are ignored. TypeResult is
        /// compared with each enum value cast to short, and unknown types fall to default, so
        /// nothing opens. Evenement and Item rows are dispatched again on the event type or the
        /// item group.
        /// </summary>
        private void ShowDetailsRow(RechercheResult _r)
        {
            if(_r != null && _r.IdResult > 0)
            {
                switch (_r.TypeResult)
                {
                    case (short)RechercheResultTypeEnum.Client:
                        ShowDetailsClient(_r);
                        break;
                    case (short)RechercheResultTypeEnum.Evenement:
                        ShowDetailsEvt(_r);
                        break;
                    case (short)RechercheResultTypeEnum.Location:
                        ShowDetailsEvtLoc(_r);
                        break;
                    case (short)RechercheResultTypeEnum.Livraison:
                        ShowDetailsEvtLivr(_r);
                        break;
                    case (short)RechercheResultTypeEnum.Panne:
                        ShowDetailsEvtAlarme(_r);
                        break;
                    case (short)RechercheResultTypeEnum.ArticleComtable:
                        ShowDetailsArticleComptable(_r);
                        break;
                    case (short)RechercheResultTypeEnum.FactureAcompte:
                        ShowDetailsAcompte(_r);
                        break;
                    case (short)RechercheResultTypeEnum.FactureAvoir:
                        ShowDetailsAvoir(_r);
                        break;
                    case (short)RechercheResultTypeEnum.Facture:
                        ShowDetailsFacture(_r);
                        break;
                    case (short)RechercheResultTypeEnum.Item:
                        ShowDetailsItem(_r);
                        break;
                    case (short)RechercheResultTypeEnum.ItemForm:
                        ShowDetailsItem2018(_r);
                        break;
                    case (short)RechercheResultTypeEnum.Materiel:
                        ShowDetailsItemMatTP(_r);
                        break;
                    case (short)RechercheResultTypeEnum.BienImmobilier:
                        ShowDetailsItemBienimmo(_r);
                        break;
                    case (short)RechercheResultTypeEnum.ItemGenerique:
                        ShowDetailsItemGeneric(_r);
                        break;
                    case (short)RechercheResultTypeEnum.Personne:
                        ShowDetailsItemPersonne(_r);
                        break;
                    default:
                        break;
                }
            }
        }

        /// <summary>
        /// The client is reloaded from the service and opened only when the returned id matches the
        /// row's id, so a missing client opens nothing.
        /// </summary>
        private void ShowDetailsClient(RechercheResult _r)
        {
            if (_r.Client != null && _r.Client.idClient > 0)
            {
                Client tmpClient = this.m_svcClient.GetClientById(_r.Client.idClient);
                if (tmpClient != null && tmpClient.idClient == _r.Client.idClient)
                {
                    // The context and the client must be set before PerformLoad and ShowClient,
                    // which fill the editor from them.
                    CtrlClientWpf _ctrlClient = new CtrlClientWpf();
                    _ctrlClient.AppContext = this.m_AppContext;
                    _ctrlClient.CurrentClient = tmpClient;
                    _ctrlClient.PerformLoad();
                    _ctrlClient.ShowClient();
                    // The container opens with the CanUpdateClient right. ShowDialog returns a
                    // nullable bool, and "?? false" turns null into a cancel.
                    WpfContainer _frmContainer = new WpfContainer(_ctrlClient, UtilisateurDroitEnum.CanUpdateClient, this.m_AppContext, false);
                    if (_frmContainer.ShowDialog() ?? false)
                    {
                        // UpdateClient copies the editor fields into CurrentClient, and that
                        // object, not the one loaded above, is what the service saves.
                        _ctrlClient.UpdateClient();
                        tmpClient = _ctrlClient.CurrentClient;
                        this.m_svcClient.UpdateClient(tmpClient);
                    }
                }
            }
        }

        /// <summary>
        /// Uses the same reload, id check and modal editing as the client path, and the container
        /// here also gets the CanUpdateClient right. After confirmation the accessory links are
        /// rebuilt and then the item's ad is synchronised.
        /// </summary>
        private void ShowDetailsItem2018(RechercheResult _r)
        {
            if (_r.Item != null && _r.Item.IdItem > 0)
            {
                Item2018 tmpItem2018 = this.m_svcItem2018.GetItem2018ByIdItem(_r.Item.IdItem);
                if (tmpItem2018 != null && tmpItem2018.IdItem == _r.Item.IdItem)
                {
                    CtrlItem2018 _ctrlItem2018 = new CtrlItem2018();
                    _ctrlItem2018.AppContext = this.m_AppContext;
                    // The editor opens on the existing item rather than on a duplicate being
                    // created.
                    _ctrlItem2018.EstCreationDupliquer = false;
                    _ctrlItem2018.CurrentItem2018 = tmpItem2018;
                    _ctrlItem2018.PerformLoad();
                    _ctrlItem2018.ShowItem2018();
                    WpfContainer _frmContainer = new WpfContainer(_ctrlItem2018, UtilisateurDroitEnum.CanUpdateClient, this.m_AppContext, false);
                    if (_frmContainer.ShowDialog() ?? false)
                    {
                        // UpdateItem2018 copies the editor fields into CurrentItem2018, which then
                        // replaces the local reference, so the link and ad steps work on the
                        // edited object.
                        _ctrlItem2018.UpdateItem2018();
                        tmpItem2018 = _ctrlItem2018.CurrentItem2018;

                        // Mise à jour des LienItemAccessoire pour tous les Items.
                        if (_ctrlItem2018.LstLienItemAccessoireCompatibleBeforUpdate != null)
                        {
                            // Every link held before editing is deleted first, so any link the
                            // user removed disappears; the current list is then inserted again
                            // from scratch.
                            foreach (LienItemAccessoire tmpLia in _ctrlItem2018.LstLienItemAccessoireCompatibleBeforUpdate)
                            {
                                this.m_svcLienItemAccessoire.DeleteLienItemAccessoire(tmpLia);
                            }
                        }

                        // Création (hors delete d'abords) des Items en rapport avec les LienItemAccessoire.
                        if (_ctrlItem2018.LstIdAccessoiresCompatibles != null && _ctrlItem2018.LstIdAccessoiresCompatibles.Count > 0)
                        {
                            // One link is created per compatible accessory id, each tied to the
                            // edited item's IdItem. A null or empty list leaves the item with no
                            // links once the deletions above have run.
                            foreach (int idAccessoire in _ctrlItem2018.LstIdAccessoiresCompatibles)
                            {
                                LienItemAccessoire tmpLienItemAccessoire = new LienItemAccessoire();
                                tmpLienItemAccessoire.IdAccessoire = idAccessoire;
                                tmpLienItemAccessoire.IdItem = tmpItem2018.IdItem;
                                this.m_svcLienItemAccessoire.InsertLienItemAccessoire(tmpLienItemAccessoire);
                            }
                        }

                        // The ad id picks the branch: an existing ad (id above zero) is updated or
                        // deleted, otherwise one may be created. For example, a null PetiteAnnonce
                        // or an IdAnnonce of 0 leaves the id at 0 and goes to the creation branch.
                        int tmpIdAnnonce = 0;
                        if(tmpItem2018.PetiteAnnonce != null && tmpItem2018.PetiteAnnonce.IdAnnonce >0)
                        {
                            tmpIdAnnonce = tmpItem2018.PetiteAnnonce.IdAnnonce;
                        }
                        if (tmpIdAnnonce > 0)//Modification annonce
                        {
                            // An existing ad is kept and refreshed from the item while publishing
                            // stays on.
                            if (tmpItem2018.PublierSurInternet)
                            {
                                this.m_paHelper.UpdateAnnonceItem2018(tmpItem2018.PetiteAnnonce, tmpItem2018);
                            }
                            else //Suppression annonce
                            {
                                // When publishing is off, the ad is deleted and every stored image
                                // is detached from it by setting IdPetiteAnnonce to 0 and saving
                                // the image.
                                this.m_paHelper.DeleteAnnonce(tmpItem2018.PetiteAnnonce);

                                //On supprime les liens des photos
                                if (tmpItem2018.ListImageItem != null && tmpItem2018.ListImageItem.Count > 0)
                                {
                                    foreach (ImageStored tmpImageItem in tmpItem2018.ListImageItem)
                                    {
                                        tmpImageItem.IdPetiteAnnonce = 0;
                                        this.m_svcImageStored.UpdateImageStored(tmpImageItem);
                                    }
                                }
                            }
                        }
                        else
                        {
                            if (tmpItem2018.PublierSurInternet) //création d'une annonce
                            {
                                // A null ad from the WPF helper, or an AddAnnonce result of zero
                                // or less, switches PublierSurInternet off on the in-memory item,
                                // and no properties or image links are written.
                                PetiteAnnonce tmpPetiteAnnonce = m_paHelperWpf.CreateAnnonceItem2018(_ctrlItem2018, tmpItem2018, this.m_AppContext);
                                // Création d'une petite annonce.
                                if (tmpPetiteAnnonce != null)
                                {
                                    tmpIdAnnonce = this.m_paHelper.AddAnnonce(tmpPetiteAnnonce, tmpItem2018);
                                }
                                else
                                {
                                    tmpItem2018.PublierSurInternet = false;
                                    tmpIdAnnonce = 0;
                                }

                                // Création des propriétés pour la ligne vente.
                                if (tmpIdAnnonce > 0)
                                {
                                    // Properties are generated only once the ad has an id, and are
                                    // then inserted as one list.
                                    tmpPetiteAnnonce.LstItemPropertyAnnonce = this.m_paHelper.CreateItemPropertyItem2018ForAnnonce(tmpPetiteAnnonce, tmpItem2018);
                                    this.m_paHelper.InsertPropertyItemAnnonceList(tmpPetiteAnnonce.LstItemPropertyAnnonce);

                                    // Update image item with IdPetiteAnnonce of new annonce.
                                    if (tmpItem2018.ListImageItem != null && tmpItem2018.ListImageItem.Count > 0)
                                    {
                                        // Each image is bound to the new ad and to the item and
                                        // stamped with the current user's IdUserRegister. When no
                                        // registered user with a positive id is set, the value 1
                                        // is written instead.
                                        foreach (ImageStored tmpImageItem in tmpItem2018.ListImageItem)
                                        {
                                            tmpImageItem.IdPetiteAnnonce = tmpIdAnnonce;
                                            tmpImageItem.IdItem = tmpItem2018.IdItem;
                                            if (this.m_AppContext.CurrentUserRegister != null && this.m_AppContext.CurrentUserRegister.IdUserRegister > 0)
                                            {
                                                tmpImageItem.IdUserRegister = this.m_AppContext.CurrentUserRegister.IdUserRegister;
                                            }
                                            else
                                            {
                                                tmpImageItem.IdUserRegister = 1;
                                            }
                                            this.m_svcImageStored.UpdateImageStored(tmpImageItem);
                                        }
                                    }
                                }
                                else
                                {
                                    tmpItem2018.PublierSurInternet = false;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Only events typed Location open here; if the service returns null, ModifierLocation
        /// opens nothing.
        /// </summary>
        private void ShowDetailsEvtLoc(RechercheResult _r)
        {
            if (_r.Evt != null && _r.Evt.IdEvenement > 0 && _r.Evt.IdTypeEvenement == (short)EvenementTypeEnum.Location)
            {
                Location tmpLocation = this.m_svcLocation.GetLocationByIdEvt(_r.Evt.IdEvenement);
                ModifierLocation(tmpLocation);
            }
        }

        /// <summary>
        /// prise en compte des locations principales et liées
        /// </summary>
        private void ModifierLocation(Location tmpLocation)
        {
            // While the location editor loads, a WinForms progress popup is shown without
            // blocking. Its bar steps through 4, 7, 8, 9 and 10 out of 10, and the popup is hidden
            // before the modal WPF editor opens.
            if (tmpLocation != null && tmpLocation.IdEvenement > 0)
            {
                FrmContainer popup = new FrmContainer(new CtrlProgressBarSimple()
                {
                    ProgressBar1 = { Value = 0, Maximum = 10 },
                    TitreProgressBar = "Recherche des informations, merci de patienter...",
                    Label1 = { Text = "", Visible = false },
                    AfficheUniquementBoutonFermer = true
                });
                popup.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
                popup.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
                popup.Show();

                ((CtrlProgressBarSimple)popup.InnerControl).ProgressBar1.Value = 4;

                CtrlLocationWpf _ctrlLocation = new CtrlLocationWpf();

                ((CtrlProgressBarSimple)popup.InnerControl).ProgressBar1.Value = 7;

                _ctrlLocation.AppContext = this.AppContext;
                _ctrlLocation.CurrentLocation = tmpLocation;
                bool UseLocationLiee = m_AppContext.UseLocationLiee;

                ((CtrlProgressBarSimple)popup.InnerControl).ProgressBar1.Value = 8;

                // PerformLoad and ShowLocation run after the context and the location are set,
                // because they fill the editor from them.
                _ctrlLocation.PerformLoad();
                ((CtrlProgressBarSimple)popup.InnerControl).ProgressBar1.Value = 9;


                _ctrlLocation.ShowLocation();
                ((CtrlProgressBarSimple)popup.InnerControl).ProgressBar1.Value = 10;

                popup.Hide();

                // This WPF container is built from the control alone, without the right, context
                // and flag arguments that the client and Item2018 editors pass.
                WpfContainer _frmContainer = new WpfContainer(_ctrlLocation);
                bool _doUpdate = false;

                // Confirmation is stored in _doUpdate and the container is closed before any
                // saving starts.
                if (_frmContainer.ShowDialog() ?? false)
                {
                    _doUpdate = true;
                    _frmContainer.Close();
                }

                if (_doUpdate)
                {
                    // UpdateLocation copies the editor fields into its current objects. The helper
                    // calls below receive those objects along with the ids held before editing.
                    _ctrlLocation.UpdateLocation();

                    // On passe par EvenementHelper pour récupérer l'historique des objets mise à jour.
                    if (tmpLocation != null && tmpLocation.IdEvenement > 0)
                    {
                        if (m_AppContext != null)
                        {
                            // Chooses the save path. With UseLocationLiee false, UpdateLocation is
                            // called whatever the links are. With it true, a before-update
                            // accessory list of 2 or more entries also goes to UpdateLocation,
                            // while a null list or one of 0 or 1 entries goes to
                            // UpdateLocationLiee.
                            if (!m_AppContext.UseLocationLiee ||
                                (m_AppContext.UseLocationLiee &&
                                _ctrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate != null &&
                                _ctrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate.Count > 1))
                            {
                                // The location returned here replaces tmpLocation. It is then
                                // used, with the delivery id held before editing, to add or update
                                // the delivery tied to the location.
                                tmpLocation = m_helperEvt.UpdateLocation(
                                    _ctrlLocation.CurrentMasterLocation,
                                    _ctrlLocation.CurrentLocation,
                                    _ctrlLocation.CurrentCaution,
                                    _ctrlLocation._IdCautionBeforUpdate,
                                    _ctrlLocation.CurrentTarification,
                                    _ctrlLocation.CurrentTarification2018,
                                    _ctrlLocation._IdTarificationBeforUpdate,
                                    _ctrlLocation._IdTarification2018BeforUpdate,
                                    _ctrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate,
                                    _ctrlLocation.CurrentArrhes,
                                    _ctrlLocation._IdArrhesBeforUpdate,
                                    _ctrlLocation.CurrentDepotGarantie,
                                    _ctrlLocation._IdDepotGarantieBeforUpdate,
                                    _ctrlLocation.CurrentAcompte,
                                    _ctrlLocation._IdAcompteBeforUpdate);

                                this.m_helperEvtUI.AddOrUpdateLivraisonFromLocation(_ctrlLocation._IdLivraisonBeforUpdate, tmpLocation);
                            }
                            else
                            {
                                // The linked-location path saves the master location, payments and
                                // links in one call. It also gets the client and delivery ids held
                                // before editing plus the location itself.
                                this.m_helperEvtUI.UpdateLocationLiee(
                                    _ctrlLocation.CurrentMasterLocation,
                                    _ctrlLocation.CurrentCaution,
                                    _ctrlLocation._IdCautionBeforUpdate,
                                    _ctrlLocation.CurrentTarification,
                                    _ctrlLocation.CurrentTarification2018,
                                    _ctrlLocation._IdTarificationBeforUpdate,
                                    _ctrlLocation._IdTarification2018BeforUpdate,
                                    _ctrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate,
                                    _ctrlLocation.CurrentArrhes,
                                    _ctrlLocation._IdArrhesBeforUpdate,
                                    _ctrlLocation.CurrentDepotGarantie,
                                    _ctrlLocation._IdDepotGarantieBeforUpdate,
                                    _ctrlLocation.CurrentAcompte,
                                    _ctrlLocation._IdAcompteBeforUpdate,
                                    _ctrlLocation._IdClientBeforUpdate,
                                    _ctrlLocation._IdLivraisonBeforUpdate,
                                    tmpLocation);
                            }
                        }
                        else
                        {
                            // With no AppContext, the linked-location path is taken.
                            this.m_helperEvtUI.UpdateLocationLiee(
                                    _ctrlLocation.CurrentMasterLocation,
                                    _ctrlLocation.CurrentCaution,
                                    _ctrlLocation._IdCautionBeforUpdate,
                                    _ctrlLocation.CurrentTarification,
                                    _ctrlLocation.CurrentTarification2018,
                                    _ctrlLocation._IdTarificationBeforUpdate,
                                    _ctrlLocation._IdTarification2018BeforUpdate,
                                    _ctrlLocation._lstLienItemAccessoireEvtLouerBeforUpdate,
                                    _ctrlLocation.CurrentArrhes,
                                    _ctrlLocation._IdArrhesBeforUpdate,
                                    _ctrlLocation.CurrentDepotGarantie,
                                    _ctrlLocation._IdDepotGarantieBeforUpdate,
                                    _ctrlLocation.CurrentAcompte,
                                    _ctrlLocation._IdAcompteBeforUpdate,
                                    _ctrlLocation._IdClientBeforUpdate,
                                    _ctrlLocation._IdLivraisonBeforUpdate,
                                    tmpLocation);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// An event row opens the editor of its own type, as the events grid does.
        /// </summary>
        private void ShowDetailsEvt(RechercheResult _r)
        {
            // Event types other than Location, Livraison and Alarme open nothing.
            if (_r.Evt != null && _r.Evt.IdEvenement > 0)
            {
                switch (_r.Evt.IdTypeEvenement)
                {
                    case (short)EvenementTypeEnum.Location:
                        ShowDetailsEvtLoc(_r);
                        break;
                    case (short)EvenementTypeEnum.Livraison:
                        ShowDetailsEvtLivr(_r);
                        break;
                    case (short)EvenementTypeEnum.Alarme:
                        ShowDetailsEvtAlarme(_r);
                        break;
                }
            }
        }

        /// <summary>
        /// Reached both from an event row and straight from a Livraison row. The event type is not
        /// checked here, so the delivery is looked up by event id alone, and nothing opens if the
        /// service returns null.
        /// </summary>
        private void ShowDetailsEvtLivr(RechercheResult _r)
        {
            if (_r.Evt != null && _r.Evt.IdEvenement > 0)
            {
                Livraison tmpLivraison = this.m_svcLivraison.GetLivraisonByIdEvt(_r.Evt.IdEvenement);
                if (tmpLivraison != null)
                {
                    CtrlLivraison ctrl = new CtrlLivraison();
                    ctrl.AppContext = this.m_AppContext;
                    ctrl.CurrentLivraison = tmpLivraison;
                    ctrl.PerformLoad();
                    ctrl.ShowLivraison();
                    FrmContainer frm = new FrmContainer(ctrl);
                    // The WinForms container reports confirmation as DialogResult.OK; any other
                    // result discards the edit.
                    if (frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                    {
                        ctrl.updateLivraison();
                        // updateLivraison fills the editor's objects. The helper then gets the
                        // delivery, its pricing and its alarm, together with the ids and accessory
                        // links held before editing.
                        m_helperEvt.UpdateLivraison(ctrl.CurrentLivraison, ctrl.CurrentTarification, ctrl._IdTarificationBeforUpdate, ctrl._lstLienItemAccessoireEvtALivrerBeforUpdate, ctrl.CurrentAlarme, ctrl._IdAlarmeBeforUpdate);
                    }
                }
            }
        }

        /// <summary>
        /// Follows the same flow as the delivery editor, also without an event type check; only the
        /// alarm itself is passed to the helper.
        /// </summary>
        private void ShowDetailsEvtAlarme(RechercheResult _r)
        {
            if (_r.Evt != null && _r.Evt.IdEvenement > 0)
            {
                Alarme tmpAlarme = this.m_svcAlarme.GetAlarmeByIdEvt(_r.Evt.IdEvenement);
                if (tmpAlarme != null)
                {
                    CtrlAlarme ctrl = new CtrlAlarme();
                    ctrl.AppContext = this.m_AppContext;
                    ctrl.CurrentAlarme = tmpAlarme;
                    ctrl.PerformLoad();
                    ctrl.ShowAlarme();
                    FrmContainer frm = new FrmContainer(ctrl);
                    if (frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                    {
                        ctrl.updateAlarme();
                        m_helperEvt.UpdateAlarme(ctrl.CurrentAlarme);
                    }
                }
            }
        }

        /// <summary>
        /// The accounting article is loaded straight from IdResult with no further check on the
        /// row. Unlike the other editors, PerformLoad runs here before the article is assigned.
        /// </summary>
        private void ShowDetailsArticleComptable(RechercheResult _r)
        {
            ArticleComptable tmpArticleComptable = this.m_svcFact2018.GetArticleComptableById(_r.IdResult);
            if (tmpArticleComptable != null)
            {
                CtrlArticleComptable ctrl = new CtrlArticleComptable();
                ctrl.AppContext = this.m_AppContext;
                ctrl.PerformLoad();
                ctrl.CurrentArticleComptable = tmpArticleComptable;
                ctrl.ShowArticleComptable();
                FrmContainer frm = new FrmContainer(ctrl);
                if (frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    // updateArticleComptable copies the fields back before the invoice service
                    // saves the article.
                    ctrl.updateArticleComptable();
                    this.m_svcFact2018.UpdateArticleComptable(ctrl.CurrentArticleComptable);
                }
            }
        }

        /// <summary>
        /// Three invoice row types share ShowDetailsFacture2018 and differ only in the invoice type
        /// and the window title.
        /// </summary>
        private void ShowDetailsAcompte(RechercheResult _r)
        {
            ShowDetailsFacture2018(_r, FactureTypeEnum.FactureAcompte, "Facture d'acompte...");
        }

        private void ShowDetailsAvoir(RechercheResult _r)
        {
            ShowDetailsFacture2018(_r, FactureTypeEnum.Avoir, "Avoir...");
        }

        private void ShowDetailsFacture(RechercheResult _r)
        {
            ShowDetailsFacture2018(_r, FactureTypeEnum.Facture, "Facture...");
        }

        /// <summary>
        /// The invoice editor opens on the header whose id is the result id, as the invoice list
        /// opens it; the editor saves by itself.
        /// </summary>
        private void ShowDetailsFacture2018(RechercheResult _r, FactureTypeEnum _type, string _titre)
        {
            // The header is looked up by a filter on IdEntete. Only a single match opens the
            // editor; zero or several headers open nothing.
            FactEntete2018Filtre filtre = new FactEntete2018Filtre();
            filtre.IdEntete = _r.IdResult;
            FactEntete2018List lstEntetes = this.m_svcFact2018.GetFactEntete2018ListByFiltre(filtre);
            if (lstEntetes != null && lstEntetes.Count == 1)
            {
                CtrlFactureWpf ctrl = new CtrlFactureWpf();
                ctrl.TitreFormulaire = _titre;
                ctrl.TypeFacture = (short)_type;
                // A new Facture2018 wraps the header that was found. The context and header are
                // set before PerformLoad and ShowFacture read them.
                ctrl.CurrentFacture2018 = new Facture2018();
                ctrl.AppContext = this.m_AppContext;
                ctrl.CurrentFacture2018.FactEntete = lstEntetes[0];
                ctrl.PerformLoad();
                ctrl.ShowFacture();
                // The container gets true as its second argument and a minimum size of 1280 by
                // 850. Its dialog result is not used, so this method saves nothing itself.
                FrmContainerWpf frm = new FrmContainerWpf(ctrl, true);
                frm.MinimumSize = new System.Drawing.Size(1280, 850);
                frm.ShowDialog();
            }
        }

        /// <summary>
        /// An item row opens the editor of the item's own group, as the items grid does.
        /// </summary>
        private void ShowDetailsItem(RechercheResult _r)
        {
            // Groups other than the five listed open nothing. Item2018 rows take the same path as
            // ItemForm rows.
            if (_r.Item != null && _r.Item.IdItem > 0)
            {
                switch (_r.Item.IdItemGroup)
                {
                    case (short)ItemGroupTypeEnum.Generic:
                        ShowDetailsItemGeneric(_r);
                        break;
                    case (short)ItemGroupTypeEnum.MaterielTP:
                        ShowDetailsItemMatTP(_r);
                        break;
                    case (short)ItemGroupTypeEnum.BienImmobilier:
                        ShowDetailsItemBienimmo(_r);
                        break;
                    case (short)ItemGroupTypeEnum.Personne:
                        ShowDetailsItemPersonne(_r);
                        break;
                    case (short)ItemGroupTypeEnum.Item2018:
                        ShowDetailsItem2018(_r);
                        break;
                }
            }
        }

        /// <summary>
        /// Same path as the items grid: the item is saved, then its ad and image links are
        /// brought in line with PublierSurInternet.
        /// </summary>
        private void ShowDetailsItemMatTP(RechercheResult _r)
        {
            // The material is reloaded by item id and edited in a WinForms container; it is read
            // back and processed only on OK.
            if (_r.Item != null && _r.Item.IdItem > 0)
            {
                MaterielTP tmpMaterielTP = this.m_svcMaterielTP.GetMaterielTPByIdItem(_r.Item.IdItem);
                if (tmpMaterielTP != null)
                {
                    CtrlMaterielTPBase ctrl = new CtrlMaterielTPBase();
                    ctrl.AppContext = this.m_AppContext;
                    ctrl.CurrentMaterielTP = tmpMaterielTP;
                    ctrl.performLoad();
                    ctrl.ShowMaterielTP();
                    FrmContainer frm = new FrmContainer(ctrl);
                    if (frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                    {
                        // UpdateMaterielTP copies the editor fields into CurrentMaterielTP, which
                        // then replaces the local reference used by the ad steps.
                        ctrl.UpdateMaterielTP();
                        tmpMaterielTP = ctrl.CurrentMaterielTP;
                        int idAnnonce = 0;
                        if (tmpMaterielTP.PetiteAnnonce != null && tmpMaterielTP.PetiteAnnonce.IdAnnonce > 0)
                        {
                            idAnnonce = tmpMaterielTP.PetiteAnnonce.IdAnnonce;
                        }
                        // Applies the same three-way ad logic as the Item2018 path. An existing ad
                        // is updated, or deleted with its images detached; a new ad is created
                        // only when publishing is on. With no ad and publishing off, nothing
                        // changes.
                        if (idAnnonce > 0)
                        {
                            if (tmpMaterielTP.PublierSurInternet)
                            {
                                this.m_paHelper.UpdateAnnonceMatTP(tmpMaterielTP.PetiteAnnonce, tmpMaterielTP);
                            }
                            else
                            {
                                this.m_paHelper.DeleteAnnonce(tmpMaterielTP.PetiteAnnonce);
                                if (tmpMaterielTP.ListImageItem != null)
                                {
                                    foreach (ImageStored img in tmpMaterielTP.ListImageItem)
                                    {
                                        img.IdPetiteAnnonce = 0;
                                        this.m_svcImageStored.UpdateImageStored(img);
                                    }
                                }
                            }
                        }
                        else if (tmpMaterielTP.PublierSurInternet)
                        {
                            // Here the new ad is built by m_paHelper itself, not by the WPF
                            // helper. A null ad leaves idAnnonce at 0, which takes the else branch
                            // below and turns publishing off.
                            PetiteAnnonce annonce = this.m_paHelper.CreateAnnonceMatTP(ctrl, tmpMaterielTP, this.m_AppContext);
                            if (annonce != null)
                            {
                                idAnnonce = this.m_paHelper.AddAnnonce(annonce, tmpMaterielTP);
                            }
                            if (idAnnonce > 0)
                            {
                                annonce.LstItemPropertyAnnonce = this.m_paHelper.CreateItemPropertyMatTPForAnnonce(annonce, tmpMaterielTP);
                                this.m_paHelper.InsertPropertyItemAnnonceList(annonce.LstItemPropertyAnnonce);
                                if (tmpMaterielTP.ListImageItem != null)
                                {
                                    foreach (ImageStored img in tmpMaterielTP.ListImageItem)
                                    {
                                        img.IdPetiteAnnonce = idAnnonce;
                                        img.IdItem = tmpMaterielTP.IdItem;
                                        // Uses the same user stamp rule as the Item2018 images:
                                        // the value 1 is written when no registered user with a
                                        // positive id is set.
                                        if (this.m_AppContext.CurrentUserRegister != null && this.m_AppContext.CurrentUserRegister.IdUserRegister > 0)
                                        {
                                            img.IdUserRegister = this.m_AppContext.CurrentUserRegister.IdUserRegister;
                                        }
                                        else
                                        {
                                            img.IdUserRegister = 1;
                                        }
                                        this.m_svcImageStored.UpdateImageStored(img);
                                    }
                                }
                            }
                            else
                            {
                                tmpMaterielTP.PublierSurInternet = false;
                            }
                        }
                        // The material is saved last, so a PublierSurInternet flag switched off
                        // above is stored along with the rest of the edit.
                        this.m_svcMaterielTP.UpdateMaterielTP(tmpMaterielTP);
                    }
                }
            }
        }

        /// <summary>
        /// Reloads the property, edits it in a WinForms container and saves it on OK; no ad
        /// handling is done here.
        /// </summary>
        private void ShowDetailsItemBienimmo(RechercheResult _r)
        {
            if (_r.Item != null && _r.Item.IdItem > 0)
            {
                BienImmobilier tmpBienImmo = this.m_svcBienImmo.GetBienImmobilierByIdItem(_r.Item.IdItem);
                if (tmpBienImmo != null)
                {
                    CtrlBienImmoBase ctrl = new CtrlBienImmoBase();
                    ctrl.AppContext = this.m_AppContext;
                    ctrl.CurrentBienImmo = tmpBienImmo;
                    ctrl.performLoad();
                    ctrl.ShowBienImmo();
                    FrmContainer frm = new FrmContainer(ctrl);
                    if (frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                    {
                        // UpdateBienImmo copies the fields into CurrentBienImmo, which is the
                        // object the service saves.
                        ctrl.UpdateBienImmo();
                        this.m_svcBienImmo.UpdateBienImmobilier(ctrl.CurrentBienImmo);
                    }
                }
            }
        }

        private void ShowDetailsItemGeneric(RechercheResult _r)
        {
            if (_r.Item != null && _r.Item.IdItem > 0)
            {
                // Nothing opens when the service finds no generic item for the row's item id.
                GenericItem tmpGenericItem = this.m_svcGenericItem.GetGenericItemByIdItem(_r.Item.IdItem);
                if (tmpGenericItem != null)
                {
                    CtrlGenericItem ctrl = new CtrlGenericItem();
                    ctrl.AppContext = this.m_AppContext;
                    // Without configured labels the editor gets none, as in the items grid.
                    if (this.m_AppContext.GenericItemLibelleParam != null && this.m_AppContext.GenericItemLibelleParam.NomGenericItem != "")
                    {
                        ctrl.CurrentGenericItemLibelle = this.m_AppContext.GenericItemLibelleParam;
                        ctrl.TitreForm = this.m_AppContext.GenericItemLibelleParam.NomGenericItem;
                    }
                    else
                    {
                        ctrl.CurrentGenericItemLibelle = null;
                    }
                    ctrl.CurrentGenericItem = tmpGenericItem;
                    ctrl.PerformLoad();
                    ctrl.ShowGenericItem();
                    FrmContainer frm = new FrmContainer(ctrl);
                    if (frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                    {
                        // updateGenericItem reads the fields back before the service saves
                        // CurrentGenericItem.
                        ctrl.updateGenericItem();
                        this.m_svcGenericItem.UpdateGenericItem(ctrl.CurrentGenericItem);
                    }
                }
            }
        }

        /// <summary>
        /// Person items follow the same reload, edit and save flow. The editor's display and
        /// read-back calls are named ShowBienImmo and UpdateBienImmo, and the object saved is
        /// CurrentPersonne.
        /// </summary>
        private void ShowDetailsItemPersonne(RechercheResult _r)
        {
            if (_r.Item != null && _r.Item.IdItem > 0)
            {
                Personne tmpPersonne = this.m_svcPersonne.GetPersonneByIdItem(_r.Item.IdItem);
                if (tmpPersonne != null)
                {
                    CtrlPersonneBase ctrl = new CtrlPersonneBase();
                    ctrl.AppContext = this.m_AppContext;
                    ctrl.CurrentPersonne = tmpPersonne;
                    ctrl.performLoad();
                    ctrl.ShowBienImmo();
                    FrmContainer frm = new FrmContainer(ctrl);
                    if (frm.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                    {
                        ctrl.UpdateBienImmo();
                        this.m_svcPersonne.UpdatePersonne(ctrl.CurrentPersonne);
                    }
                }
            }
        }
    }
}
