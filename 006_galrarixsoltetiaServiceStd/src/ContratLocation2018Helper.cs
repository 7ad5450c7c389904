/*
 * Builds rental contract objects for one rental event and all rentals linked to it under a master
 * number, then turns a master contract into the report data used for printing.
 * CreateMasterContratLocation finds the master group and calls CreateContratLocation once per
 * linked rental. Each contract is then filled in a fixed order by the GetSuiteInfosContratLocation
 * chain: deposits, rented and delivered items, contact text, client, tariffs and non-billable
 * periods. The item and accessory catalogues are loaded once and kept in fields, so one helper
 * instance reuses them across every contract of a master. PreparePrintableContratLoc later reads
 * these contracts to build the line blocks, the consolidated block and the totals.
 */
using System;
using System.Collections.Generic;

using System.Linq;
using System.Text;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;

namespace galrarix.soltetia.ServiceStd
{
    public partial class ContratLocation2018Helper
    {
        /// <summary>
        /// Every service interface below is created once in InitialiseInterface through
        /// ServiceFactory and kept for the life of the helper.
        /// </summary>
        private IServiceClient m_svcClient;
        private IServiceItem m_svcItem;
        private IServiceAccessoire m_svcAccesoire;
        private IServiceAgence m_svcAgence;
        private IserviceLocation m_svcLoc;
        private IServiceLienEvenement m_svclienLocLivr;
        private IServiceEvenement m_svcEvt;
        private IserviceLivraison m_svcLivr;
        private IserviceCaution m_svcCaution;
        private IServiceArrhes m_svcArrhes;
        private IServiceDepotGarantie m_svcDepotGarantie;
        private IServiceAcompte m_svcAcompte;
        private IServiceTarification m_svcTarification;
        private IServiceLigneComplementFacture m_svcLigneComplement;
        private IServicePeriodeNonFacturable m_svcPeriodeNonFacturable;
        private IServiceLienItemAccessoireEvent m_svcLienItemAccessoireEvt;
        private IServiceParametrageGeneral m_svcParam;
        private IItem2018Service m_svcIt2018;
        private IServiceFacture2018 m_svcFact2018;
        private IServiceVehiculeLivraison m_svcVehiculeLivr;
        private ITravelService m_svcTravel;

        /// <summary>
        /// Accessory catalogue cache, filled on the first contract that has accessories to rent; an
        /// empty or null list causes a reload on the next use.
        /// </summary>
        private AccessoireList m_Accessoires;
        private VehiculeLivraisonList m_VehiculesLivraison;
        /// <summary>
        /// Item catalogue cache shared by the rented and delivered item lookups; loaded with
        /// m_AppContext.ModeClassementItem, so AppContext must be set before the first contract
        /// with items is built.
        /// </summary>
        private ItemList m_Items;
        private ArticleComptableList m_ArticlesComptables;
        private TauxTVAList m_Tvas;
        private decimal m_NbJourLocationForTarificationBienImmo;
        EvenementHelper m_HelperEvent = new EvenementHelper();
        Tarification2018Helper m_helperTarification2018 = new Tarification2018Helper();

        /// <summary>
        /// Grid lines kept for database storage; the list is cleared at the start of every
        /// PreparePrintableContratLoc call, so it only ever holds the lines of the last report
        /// prepared.
        /// </summary>
        List<LigneGrille> m_LstLigneGrilleForBdd = new List<LigneGrille>();
        /// <summary>
        /// Agency override for the contract; when it stays 0 the agency is taken from the departure
        /// agency of the rental instead.
        /// </summary>
        public int m_IdAgenceContratLoc = 0;

        public ContratLocation2018Helper()
        {
            // The services must exist before any Create or Prepare method runs, so they are
            // created here in the constructor.
            InitialiseInterface();
        }

        private void InitialiseInterface()
        {
            m_svcItem = ServiceFactory.CreateServiceItem();
            m_svcAccesoire = ServiceFactory.CreateServiceAccessoire();
            m_svcClient = ServiceFactory.CreateServiceClient();
            m_svcLoc = ServiceFactory.CreateServiceLocation();
            m_svclienLocLivr = ServiceFactory.CreateServiceLienEvenement();
            m_svcAgence = ServiceFactory.CreateServiceAgence();
            m_svcEvt = ServiceFactory.CreateServiceEvenement();
            m_svcLivr = ServiceFactory.CreateServiceLivraison();
            m_svcCaution = ServiceFactory.CreateServiceCaution();
            m_svcArrhes = ServiceFactory.CreateServiceArrhes();
            m_svcDepotGarantie = ServiceFactory.CreateServiceDepotGarantie();
            m_svcAcompte = ServiceFactory.CreateServiceAcompte();
            m_svcLigneComplement = ServiceFactory.CreateServiceLigneComplementFacture();
            m_svcPeriodeNonFacturable = ServiceFactory.CreateServicePeriodeNonFacturable();
            m_svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent();
            m_svcTarification = ServiceFactory.CreateServiceTarification();
            m_svcParam = ServiceFactory.CreateServiceParametrageGeneral();
            m_svcIt2018 = ServiceFactory.CreateServiceItem2018();
            m_svcFact2018 = ServiceFactory.CreateServiceFacture2018();
            m_svcVehiculeLivr = ServiceFactory.CreateServiceVehiculeLivraison();
            m_svcTravel = ServiceFactory.CreateServiceTravel();
        }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// Setting the context also pushes it into m_HelperEvent, which is then used to resolve the
        /// linked rentals of a master.
        /// </summary>
        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set
            {
                m_AppContext = value;
                m_HelperEvent.AppContext = m_AppContext;
            }
        }


        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Tarification2018 m_CurrentTarification2018;
        public Tarification2018 CurrentTarification2018
        {
            get { return m_CurrentTarification2018; }
            set { m_CurrentTarification2018 = value; }
        }

        /// <summary>
        /// Returns null when no rental with a positive event id exists for _idEvenement; otherwise
        /// returns a master holding one ContratLocation per linked rental that could be built.
        /// </summary>
        public MasterContratLocation CreateMasterContratLocation(int _idEvenement)
        {
            MasterContratLocation masterCtt = null ;

            Location loc = m_svcLoc.GetLocationByIdEvt(_idEvenement);
            if (loc != null && loc.IdEvenement > 0)
            {
                masterCtt = new MasterContratLocation();
                masterCtt.AppContext = m_AppContext;
                // The master number is first taken from the rental, then replaced by the id
                // carried by the master rental group that GetAllLocationLieeAnCreateMasterLoc
                // returns.
                masterCtt.NumMasterContrat = loc.IdMasterLocation;
                masterCtt.LocationMaster = m_HelperEvent.GetAllLocationLieeAnCreateMasterLoc(masterCtt.NumMasterContrat );
                masterCtt.NumMasterContrat = masterCtt.LocationMaster.IdMasterLoc;

                masterCtt.TitreMasterContrat = "Contrat location";

                masterCtt.ClientFacturer  = m_svcClient.GetClientById(loc.IdClientAFacturer);
                // For example, with m_IdAgenceContratLoc = 12 agency 12 is loaded whatever the
                // rental says; with 0 the rental's IdAgenceDepart is used.
                if (m_IdAgenceContratLoc > 0)
                {
                    masterCtt.AgenceContratLoc = m_svcAgence.GetAgenceByIdAgence(m_IdAgenceContratLoc);
                }
                else
                {
                    masterCtt.AgenceContratLoc = m_svcAgence.GetAgenceByIdAgence(loc.IdAgenceDepart);
                }
              
                masterCtt.Societe = null ;
                ContratLocation contratTmp = null;
                // The list of linked rentals can include the rental passed in; each one is rebuilt
                // from its own event id.
                foreach (Location _LocationLiee in masterCtt.LocationMaster.ListeLocationLiee)
                {
                    contratTmp = null;

                    // A linked rental whose event cannot be loaded yields null and is simply left
                    // out of lstContratLoc, so the master may hold fewer contracts than linked
                    // rentals.
                    contratTmp = CreateContratLocation(_LocationLiee.IdEvenement);
                    if (contratTmp != null)
                    {
                        contratTmp.AppContext = m_AppContext;
                        masterCtt.lstContratLoc.Add(contratTmp);
                    }
                }
            }

            return masterCtt;
        }

        /// <summary>
        /// Returns null for an id of 0 or less, or when the rental cannot be found or has no
        /// positive event id; the contract number is the rental's event id.
        /// </summary>
        public ContratLocation CreateContratLocation(int _idEvenement)
        {
            ContratLocation contrat;
            if (_idEvenement > 0)
            {
                Location tmpLocation = m_svcLoc.GetLocationByIdEvt(_idEvenement);
                if (tmpLocation != null && tmpLocation.IdEvenement > 0)
                {
                    contrat = new ContratLocation();
                    contrat.Location  = tmpLocation;
                    contrat.NumContrat = tmpLocation.IdEvenement;
                }
                else
                {
                    return null;
                }

                // recherche de la livr liée si elle existe
                LienEvenementList tmpLstEvtLier = m_svclienLocLivr.GetListLienEvenementByIdParent(_idEvenement);
                // The delivery is only attached when one is found with a positive event id, so
                // Livraison stays null otherwise and the later delivery-related loaders skip their
                // work.
                Livraison tmpLivraison = GetLivraisonLiee(tmpLstEvtLier);
                if (tmpLivraison != null && tmpLivraison.IdEvenement > 0)
                {
                    contrat.Livraison = tmpLivraison;
                }

                // Extra invoice lines are read by the same event id as the rental.
                contrat.ListLigneComplementFacture =  m_svcLigneComplement.GetLigneComplementFactureListByIdEvt(_idEvenement);
                contrat.AppContext = m_AppContext;
                // chargement des infos caution, arrhes, item ...
                GetSuiteInfosContratLocation(contrat);

                return contrat;
            }
            else
            {
                return null;
            }
        }

        #region "Sous prog permettant de créer le contrat location master"

        /// <summary>
        /// Walks the child events linked to the rental and returns the delivery of the first child
        /// whose event type is Livraison; returns null for a null or empty list or when no child is
        /// a delivery.
        /// </summary>
        private Livraison GetLivraisonLiee(LienEvenementList lstEvtLier)
        {
            if (lstEvtLier != null && lstEvtLier.Count > 0)
            {
                foreach (LienEvenement _LienEvt in lstEvtLier)
                {
                    Evenement tmpEvt = m_svcEvt.GetEvenementByIdEvt(_LienEvt.EvtEnfant);
                    // Each link costs one event lookup, and the loop stops at the first match, so
                    // any later delivery links are ignored.
                    if (tmpEvt.IdTypeEvenement == (int)EvenementTypeEnum.Livraison)
                    {
                        // c'est la livr
                        return m_svcLivr.GetLivraisonByIdEvt(_LienEvt.EvtEnfant);
                    }
                }
            }

            return null;
        }


        /// <summary>
        /// Order matters here: the delivery items, the delivery contact and the delivery tariff all
        /// read the Livraison set by the caller, and the non-billable periods read the location
        /// dates. The deposit guarantee is loaded alongside the caution and the arrhes.
        /// </summary>
        private void GetSuiteInfosContratLocation(ContratLocation _contrat)
        {
            GetCaution(_contrat);
            GetArrhes(_contrat);
            GetDepotGarantie(_contrat);
            GetAcompte(_contrat);
            GetListItemAccessoireLouer(_contrat);
            GetListItemAccessoireALivrer(_contrat);
            GetInfosContactLivraison(_contrat);
            GetInfosClient (_contrat);
            GetTarificationLivrLoc2018(_contrat);
            GetPeriodeNonFacturee(_contrat);
            
        }

        /// <summary>
        /// Loads the caution only when the rental carries a positive caution id; otherwise the
        /// contract's Caution keeps whatever it held before, which is null for a new contract. The
        /// arrhes, deposit guarantee and acompte loaders below follow the same rule.
        /// </summary>
        private void GetCaution(ContratLocation _contrat)
        {
            if (_contrat.Location != null && _contrat.Location.IdCaution > 0)
            {
                _contrat.Caution = m_svcCaution.GetCautionByIdCaution(_contrat.Location.IdCaution);
            }
        }

        private void GetArrhes(ContratLocation _contrat)
        {
            if (_contrat.Location != null && _contrat.Location.IdArrhes > 0)
            {
                _contrat.Arrhes = m_svcArrhes.GetArrhesByIdArrhes(_contrat.Location.IdArrhes);
            }

        }

        private void GetDepotGarantie(ContratLocation _contrat)
        {
            // dépot garantie.
            if (_contrat.Location != null && _contrat.Location.IdDepotGarantie > 0)
            {
                _contrat.DepotGarantie = m_svcDepotGarantie.GetDepotGarantieByIdDepotGarantie(_contrat.Location.IdDepotGarantie);
            }
        }

        private void GetAcompte(ContratLocation _contrat)
        {
            // Acompte
            if (_contrat.Location != null && _contrat.Location.IdAcompte > 0)
            {
                _contrat.Acompte = m_svcAcompte.GetAcompteByIdAcompte(_contrat.Location.IdAcompte);
            }
        }

        /// <summary>
        /// Reads the item and accessory links of the rental event itself and fills the rented lists
        /// and quantity dictionaries; nothing is changed when there is no rental or no link.
        /// </summary>
        private void GetListItemAccessoireLouer(ContratLocation _contrat)
        {
            if (_contrat.Location != null && _contrat.Location.IdEvenement > 0)
            {
               
                LienItemAccessoireChantierEventEtapeList tmpListLienEvtItemAcc = m_svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_contrat.Location.IdEvenement);
                if (tmpListLienEvtItemAcc != null && tmpListLienEvtItemAcc.Count > 0)
                {
                    ExtraitInfosItemAccLouer(_contrat, tmpListLienEvtItemAcc);
                }
            }
        }

        /// <summary>
        /// One pass over the links collects distinct item ids and distinct accessory ids with their
        /// quantities, then a second stage turns the ids into catalogue objects through the cached
        /// lists.
        /// </summary>
        private void ExtraitInfosItemAccLouer(ContratLocation _contrat, LienItemAccessoireChantierEventEtapeList _tmpListLienEvtItemAcc)
        {

            ItemList tmpListItem = new ItemList();
            AccessoireList tmpListAcc = new AccessoireList();
            List<int> lstIdItem = new List<int>();
            List<int> lstIdAcc = new List<int>();

            // Both dictionaries are cleared first, so building the same contract twice does not
            // keep quantities from the earlier pass.
            _contrat.DicoQtyItemLouer.Clear();
            _contrat.DicoQtyAccessoireLouer.Clear();

            foreach (LienItemAccessoireChantierEtapeEvent _elt in _tmpListLienEvtItemAcc)
            {
                // on alimente les liste des items à louer
                if (lstIdItem.Contains(_elt.IdItem) == false)
                {
                    // The id is recorded on its first occurrence, so a repeated item id is entered
                    // in the dictionary once with the quantity from that first link.
                    lstIdItem.Add(_elt.IdItem);

                    if (_contrat.DicoQtyItemLouer.ContainsKey(_elt.IdItem))
                    {
                        int tmpQty = _contrat.DicoQtyItemLouer[_elt.IdItem];
                        _contrat.DicoQtyItemLouer[_elt.IdItem] = tmpQty + _elt.QtyItemLouerInEvt;
                    }
                    else
                    {
                        _contrat.DicoQtyItemLouer.Add(_elt.IdItem, _elt.QtyItemLouerInEvt);
                    }

                }

                // on alimente les liste des accessoires
                if (lstIdAcc.Contains(_elt.IdAccessoire) == false)
                {
                    // Accessory ids are tracked separately from item ids, so a link adds its
                    // accessory even when its item was already seen.
                    lstIdAcc.Add(_elt.IdAccessoire);

                    if (_contrat.DicoQtyAccessoireLouer.ContainsKey(_elt.IdAccessoire))
                    {
                        int tmpQty = _contrat.DicoQtyAccessoireLouer[_elt.IdAccessoire];
                        _contrat.DicoQtyAccessoireLouer[_elt.IdAccessoire] = tmpQty + _elt.QtyItemLouerInEvt;
                    }
                    else
                    {
                        _contrat.DicoQtyAccessoireLouer.Add(_elt.IdAccessoire, _elt.QtyItemLouerInEvt);
                    }


                }
            }

            #region "Prépartion des listes"

            // on alimente ensuite les liste des items à louer car la méthode GetlistItem est lourde
            // elle ne doit se faire qu'une seule fois
            if (lstIdItem.Count > 0)
            {
                _contrat.ListItemLouer = new List<Item>();

                // on charge l'item manager s'il n'est pas déjà chargé
                if (m_Items == null || m_Items.Count <= 0)
                {
                    // The full item list is loaded only here, when the cache is empty, so later
                    // contracts of the same master reuse it without another service call.
                    m_Items = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);
                }

                if (m_Items != null && m_Items.Count > 0)
                {
                    Item tmpItem;
                    foreach (int _IdItem in lstIdItem)
                    {
                        // recherche de l'item sécurisé
                        tmpItem = m_Items.getById(_IdItem);
                        // Ids not found in the catalogue, or found with a non-positive id, are
                        // dropped, so ListItemLouer can be shorter than the number of distinct
                        // ids.
                        if (tmpItem != null && tmpItem.IdItem > 0)
                        {
                            _contrat.ListItemLouer.Add(tmpItem);
                        }
                    }
                }
            }

            // on alimente ensuite les liste des accessoires
            // elle ne doit se faire qu'une seule fois
            if (lstIdAcc.Count > 0)
            {
                // on charge l'accessoire manager s'il n'est pas déjà chargé
                if (m_Accessoires == null || m_Accessoires.Count <= 0)
                {
                    // Same lazy load as for items, using the accessory service with no sort mode.
                    m_Accessoires = m_svcAccesoire.GetAccessoireList();
                }

                // The accessory list is created even when the catalogue comes back empty, so the
                // contract then holds an empty list rather than null.
                _contrat.ListAccessoireLouer = new List<Accessoire>();
                if (m_Accessoires != null && m_Accessoires.Count > 0)
                {
                    Accessoire tmpAcc;
                    foreach (int IdAcc in lstIdAcc)
                    {
                        // recherche de l'accessoire sécurisé
                        tmpAcc = m_Accessoires.GetByIdAccessoire(IdAcc);
                        if (tmpAcc != null && tmpAcc.idAcccessoire > 0)
                        {
                            _contrat.ListAccessoireLouer.Add(tmpAcc);
                        }
                    }
                }
            }

            #endregion


        }


        /// <summary>
        /// Uses the delivery event, not the rental event, so it only does something when
        /// GetLivraisonLiee found a delivery for this contract.
        /// </summary>
        private void GetListItemAccessoireALivrer(ContratLocation _contrat)
        {
            if (_contrat.Livraison != null && _contrat.Livraison.IdEvenement > 0)
            {
              
                LienItemAccessoireChantierEventEtapeList tmpListLienEvtItemAcc = m_svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_contrat.Livraison.IdEvenement);
                if (tmpListLienEvtItemAcc != null && tmpListLienEvtItemAcc.Count > 0)
                {
                    ExtraitInfosItemAccALivrer(_contrat, tmpListLienEvtItemAcc);
                }
            }
        }

        /// <summary>
        /// Fills the delivered item list and its quantity dictionary from the delivery links, using
        /// the same distinct-id rule and item cache as the rented side.
        /// </summary>
        private void ExtraitInfosItemAccALivrer(ContratLocation _contrat, LienItemAccessoireChantierEventEtapeList _tmpListLienEvtItemAcc)
        {

            ItemList tmpListItem = new ItemList();
            AccessoireList tmpListAcc = new AccessoireList();
            List<int> lstIdItem = new List<int>();
            List<int> lstIdAcc = new List<int>();

            // Only the delivered item dictionary is reset here; the rented dictionaries filled
            // earlier stay untouched.
            _contrat.DicoQtyItemALivrer.Clear();

            foreach (LienItemAccessoireChantierEtapeEvent _elt in _tmpListLienEvtItemAcc)
            {

                // on alimente les liste des items à Livrer
                if (lstIdItem.Contains(_elt.IdItem) == false)
                {
                    lstIdItem.Add(_elt.IdItem);

                    if (_contrat.DicoQtyItemALivrer.ContainsKey(_elt.IdItem))
                    {
                        int tmpQty = _contrat.DicoQtyItemALivrer[_elt.IdItem];
                        _contrat.DicoQtyItemALivrer[_elt.IdItem] = tmpQty + _elt.QtyItemLouerInEvt;
                    }
                    else
                    {
                        _contrat.DicoQtyItemALivrer.Add(_elt.IdItem, _elt.QtyItemLouerInEvt);
                    }
                  
                    
                    // on alimente les liste des accessoires
                    if (lstIdAcc.Contains(_elt.IdAccessoire) == false)
                    {
                        lstIdAcc.Add(_elt.IdAccessoire);
                    }
                }


              }

            #region "Prépartion des listes"

            // on alimente ensuite les liste des items à louer car la méthode GetlistItem est lourde
            // elle ne doit se faire qu'une seule fois
            if (lstIdItem.Count > 0)
            {
                // The delivered list is built only when at least one item id was seen, so
                // ListItemALivrer keeps its previous value otherwise.
                _contrat.ListItemALivrer = new List<Item>();

                // on charge l'item manager s'il n'est pas déjà chargé
                if (m_Items == null || m_Items.Count <= 0)
                {
                    m_Items = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);
                }

                if (m_Items != null && m_Items.Count > 0)
                {
                    Item tmpItem;
                    foreach (int _IdItem in lstIdItem)
                    {
                        // recherche de l'item sécurisé
                        tmpItem = m_Items.getById(_IdItem);
                        if (tmpItem != null && tmpItem.IdItem > 0)
                        {
                            _contrat.ListItemALivrer.Add(tmpItem);
                        }
                    }
                }
            }


            #endregion
        }


        /// <summary>
        /// Loads every non-billable period overlapping the rental dates and lets
        /// PeriodeNonFacturableHelper mark which ones apply to this contract; it reads Location
        /// directly, which CreateContratLocation always sets before calling this chain.
        /// </summary>
        private void GetPeriodeNonFacturee(ContratLocation _contrat)
        {
            PeriodeNonFacturableFiltre filtreallPerio = new PeriodeNonFacturableFiltre();
            PeriodeNonFacturableHelper helpPNF = new PeriodeNonFacturableHelper();


            // The filter spans exactly the rental's start and end dates.
            filtreallPerio.DateDebutArretFacturation = _contrat.Location.DateDebut;
            filtreallPerio.DateFinArretFacturation = _contrat.Location.DateFin;

            _contrat.LstAllPeriodeNonFacturerInDateContrat = m_svcPeriodeNonFacturable.GetPeriodeNonFacturableList(filtreallPerio);
            if (_contrat.LstAllPeriodeNonFacturerInDateContrat != null && _contrat.LstAllPeriodeNonFacturerInDateContrat.Count > 0)
            {
                // The helper is called only when at least one period was returned; with none,
                // LstAllPeriodeNonFacturerInDateContrat is still stored as received.
                helpPNF.CherchePresencePeriodeNonFacturerPourContratLoc(_contrat, _contrat.LstAllPeriodeNonFacturerInDateContrat);

            }
        }

        #region "Sous procédure parmettant de préparer les infos à afficher sur le contrat location"

        /// <summary>
        /// Builds one text block describing the delivery contact; ContactLivraison is left
        /// unchanged when no field produces any text.
        /// </summary>
        private void GetInfosContactLivraison(ContratLocation _contrat)
        {
            if (_contrat.Livraison != null)
            {
                StringBuilder strBCont = new StringBuilder();
                // The civility is written only when a name is also present, so a civility on its
                // own never appears.
                if (_contrat.Livraison.ContactCivilite > 0 && _contrat.Livraison.ContactNom != "")
                {
                    strBCont.Append(CiviliteTypeEnumTools.GetLibelleCourt((CiviliteTypeEnum)_contrat.Livraison.ContactCivilite) + " ");
                }
                if (_contrat.Livraison.ContactNom != "")
                {
                    strBCont.Append(" " + _contrat.Livraison.ContactNom);

                }
                if (_contrat.Livraison.ContactPrenom != "")
                {
                    strBCont.Append(" " + _contrat.Livraison.ContactPrenom);
                }
                // Each phone number is added only when it holds more than blanks, each with its
                // own label.
                if (_contrat.Livraison.ContactTel1 != "" && _contrat.Livraison.ContactTel1.Trim() != "")
                {
                    strBCont.Append(" Tel : " + _contrat.Livraison.ContactTel1);
                }
                if (_contrat.Livraison.ContactTel2 != "" && _contrat.Livraison.ContactTel2.Trim() != "")
                {
                    strBCont.Append(" Tel2 : " + _contrat.Livraison.ContactTel2);
                }
                if (_contrat.Livraison.ContactRemarque != "" && _contrat.Livraison.ContactRemarque.Trim() != "")
                {
                    // The remark starts on a new line only when something was written before it,
                    // so a remark-only contact has no leading line break inside the block.
                    if (strBCont.ToString() != String.Empty)
                    {
                        strBCont.Append(System.Environment.NewLine);
                    }
                    strBCont.Append("remarque : " + _contrat.Livraison.ContactRemarque);
                }

                if (strBCont.Length > 0)
                {
                    // For example, a name plus a first phone gives a newline, then "contact : ",
                    // then the name and " Tel : " followed by the number.
                    _contrat.ContactLivraison = System.Environment.NewLine + "contact : " + strBCont.ToString();
                }


            }
        }

        /// <summary>
        /// The client is loaded only for a positive client id; the master loads its own billed
        /// client separately in CreateMasterContratLocation.
        /// </summary>
        private void GetInfosClient(ContratLocation _contrat)
        {
            if (_contrat.Location != null && _contrat.Location.IdClientAFacturer > 0)
            {
                _contrat.ClientFacturer = m_svcClient.GetClientById(_contrat.Location.IdClientAFacturer);
            }
        }

        /// <summary>
        /// Loads the 2018 tariff of the rental event, then attaches the full automatic rental
        /// tariff and, when a delivery exists, the delivery tariff.
        /// </summary>
        private void GetTarificationLivrLoc2018(ContratLocation _contrat)
        {
            _contrat.Tarification_2018 = m_helperTarification2018.GetTarification2018ByIdEvt(_contrat.Location.IdEvenement);
            if (_contrat.Tarification_2018 != null)
            {
                // tarif loc
                if (_contrat.Tarification_2018.IdTarificationAuto_Loc > 0)
                {
                    // The automatic rental tariff is resolved only when its id is positive.
                    _contrat.Tarification_2018.TarificationLocationAuto = m_svcTarification.GetTarificationByIdTarification(_contrat.Tarification_2018.IdTarificationAuto_Loc);
                }
                // tarif Livr
                if (_contrat.Livraison != null && _contrat.Livraison.IdTarification > 0)
                {                    
                    // The delivery's tariff id overwrites IdTarificationAuto_Livr, so the delivery
                    // record decides the delivery tariff for the contract.
                    _contrat.Tarification_2018.IdTarificationAuto_Livr = _contrat.Livraison.IdTarification;
                    _contrat.Tarification_2018.TarificationLivraisonAuto = m_svcTarification.GetTarificationByIdTarification(_contrat.Livraison.IdTarification);
                }

            }
        }



        #endregion


        #endregion

        #region "Sous programme permettant de créer le rapport à envoyer au pr_viewer"

        /// <summary>
        /// Méthode permettant de créer le rapport à envoyer au moteur d'impression et de créer le tableau des grilles èa enregistrer en bdd.
        /// </summary>
        public RapportData PreparePrintableContratLoc(MasterContratLocation _mc, System.Text.StringBuilder _rapp, short _idModeleEdition, OptionsPrinting _options)
        {

            #region "Parametre par défault"

            // Without a context, the general settings record is loaded here because the currency,
            // logo and general conditions image below come from it.
            if (m_AppContext == null)
            {
                m_AppContext = m_svcParam.GetParametrageGeneralById((short)EnumParametrageGeneral.AppContext);
            }

            // A missing options object is replaced by a default one, so the option flags read
            // below never hit null.
            if (_options == null)
            {
               _options = new OptionsPrinting();
            }

            // The list is recreated if something set it to null, then cleared, so each report
            // starts with no grid lines.
            if (m_LstLigneGrilleForBdd == null)
            {
                m_LstLigneGrilleForBdd = new List<LigneGrille>();
            }

            #endregion

            #region "Initialisation des variables à retourner"

            RapportData rapportData = new RapportData();
            rapportData.ListeLigneRapport = new LigneRapportList();
            m_LstLigneGrilleForBdd.Clear();

            // The report type tells the printer whether to include the general conditions page.
            if (_options.AfficherPageCG == true)
            {
                rapportData.TypeRapport = EditionTypeEnum.ContratLoc2018;
            }
            else
            {
                rapportData.TypeRapport = EditionTypeEnum.ContratLoc2018_sans_CG;
            }

            rapportData.LibelleTotal = "Net à Payer";
            rapportData.DeviseLibelleLettre = DeviseEnumTools.GetLibelleCourtLettre(m_AppContext.Devise);
            rapportData.DeviseLibelleSymbol = DeviseEnumTools.GetLibelleCourtSymbole(m_AppContext.Devise);

            // Gestion de la TVA
            rapportData.DicoDetailsTauxTva = new Dictionary<decimal, decimal>();
            rapportData.DicoDetailsTauxTva.Add(5.5m, 200M);
            rapportData.DicoDetailsTauxTva.Add(19.6m, 100M);
            rapportData.DicoDetailsTauxTva.Add(20M, 20.5m);

            


            // Client and agency contact blocks and the free remark come from the options as given,
            // not from the contract data.
            rapportData.CoordonneesClient = _options.CoordonneesClient;
            rapportData.CoordonneesAgence = _options.CoordonneesAgence;
            rapportData.RemarqueContatLocation = _options.RemarqueLibre;

            rapportData.ImageLogoByte = m_AppContext.ImageLogoByte;
            rapportData.ImageConditionGeneralByte = m_AppContext.ImageConditionGeneralByte;
            // The deposit sums below also write their totals back into the master contract fields.
            rapportData.NumMasterContratLocation = _mc.NumMasterContrat.ToString();
            rapportData.Caution = GenereCautionMasterContrat(_mc);
            rapportData.DepotGarantie = GenereDepotGarantieMasterContrat(_mc);
            rapportData.Ahrres = GenereAhrresMasterContrat(_mc);
            rapportData.Acompte = GenereAcompteMasterContrat(_mc);
            // For example, arrhes of 150 and an acompte of 200 give 350 already paid.
            rapportData.AcompteAhrresDejaVerser = rapportData.Ahrres + rapportData.Acompte;

            #region "chargement des blocs séparés"
            // affichage tarif divers
            rapportData.ListLigneContratTarifLibre = CreateLigneTarificationLibre(_mc, _options);
            // Affichage des éléments à louer
            rapportData.ListLigneContratLoc_Location = CreateLignesElementsLouer(_mc, _options);
            //// Affichage des éléments Livraison
            rapportData.ListLigneContratLoc_Livraison = CreateLignesLivraisonTravel (_mc, _options);
            //// Affichage des éléments Complément
            rapportData.ListLigneContratLoc_Complement = CreateLignesComplement (_mc,_options);
            //// save des ligne de facture
            SaveLigneContratForFacture(_mc);
            #endregion


            #region "chargement bloc consolidé"


            // The consolidated block is assembled in the order free tariff lines, rental lines,
            // complement lines, delivery lines, which differs from the order in which the blocks
            // were built above.
            rapportData.ListLigneContratLoc_Consolidees = new LigneRapportList();

            if (rapportData.ListLigneContratTarifLibre != null && rapportData.ListLigneContratTarifLibre.Count > 0)
            {
                foreach (LigneRapport _elt in rapportData.ListLigneContratTarifLibre)
                {
                    rapportData.ListLigneContratLoc_Consolidees.Add(_elt);
                }

            }

            if (rapportData.ListLigneContratLoc_Location != null && rapportData.ListLigneContratLoc_Location.Count > 0)
            {
                foreach (LigneRapport _elt in rapportData.ListLigneContratLoc_Location)
                {
                    rapportData.ListLigneContratLoc_Consolidees.Add(_elt);
                }
            }

            if (rapportData.ListLigneContratLoc_Complement != null && rapportData.ListLigneContratLoc_Complement.Count > 0)
            {
                foreach (LigneRapport _elt in rapportData.ListLigneContratLoc_Complement)
                {
                    rapportData.ListLigneContratLoc_Consolidees.Add(_elt);
                }
            }

            if (rapportData.ListLigneContratLoc_Livraison != null && rapportData.ListLigneContratLoc_Livraison.Count > 0)
            {
                foreach (LigneRapport _elt in rapportData.ListLigneContratLoc_Livraison)
                {
                    rapportData.ListLigneContratLoc_Consolidees.Add(_elt);
                }
            }

            #endregion

            // Affichage des accessoires fournis
            rapportData.StrAccessoiresFournis = GenereListeAccessoiresFournis(_mc, _options);

            #endregion

            #region "Affichage des totaux"

            // The totals read the per-block totals held on the master, which are read after all
            // block builders above have run.
            if (_options.AfficherTarif)
            {
                rapportData.TotalHT = _mc.TotalHTTarificationLibre + _mc.TotalHTBlocLoc + _mc.TotalHTBlocLivr + _mc.ToTalHTBlocComplement;
                rapportData.TotalTVA = _mc.TotalTvaTarificationLibre + _mc.TotalTvaLoc + _mc.TotalTvaLivr + _mc.TotalTvaComplement;
                // For example, HT 1000 and TVA 200 with an acompte of 200 and arrhes of 150 give a
                // total due of 850.
                rapportData.TotalTTC = rapportData.TotalHT + rapportData.TotalTVA - rapportData.Acompte - rapportData.Ahrres;
            }
            else
            {
                // When prices are hidden every amount is zeroed, including the deposits computed
                // earlier, so nothing monetary shows on the printed contract.
                rapportData.TotalHT = 0M;
                rapportData.TotalTVA = 0M;
                rapportData.TotalTTC = 0M;
                rapportData.Caution = 0M;
                rapportData.DepotGarantie = 0M;
                rapportData.Ahrres = 0M;
                rapportData.Acompte = 0M;
                rapportData.AcompteAhrresDejaVerser = 0M;
            }

            #endregion

            // on envoi le rapport
            return rapportData;
        }



        #endregion

        #region "Méthode d'edition Master Contrat"

        /// <summary>
        /// Sums the positive caution amounts of all contracts into the master's Caution and returns
        /// that sum; returns 0 without touching the master when it has no contracts.
        /// </summary>
        protected decimal GenereCautionMasterContrat(MasterContratLocation _Mastercontrat)
        {
            decimal retour;
            retour = 0M;

            // The master field is reset only inside this branch, so with an empty contract list
            // the previous Caution value on the master is kept.
            if (_Mastercontrat.lstContratLoc != null && _Mastercontrat.lstContratLoc.Count > 0)
            {
                // on initialise les valeurs
                _Mastercontrat.Caution = 0;

                foreach (ContratLocation _contrat in _Mastercontrat.lstContratLoc)
                {
                    // Null contracts, missing cautions and amounts of zero or less are skipped;
                    // for example cautions of 300, 0 and 200 give 500.
                    if ( _contrat != null && _contrat.Caution != null && _contrat.Caution.Montant > 0)
                    {
                        _Mastercontrat.Caution = _Mastercontrat.Caution + _contrat.Caution.Montant;
                    }

                }

                retour = _Mastercontrat.Caution;
            }



            return retour;
        }

        /// <summary>
        /// Same pattern as the caution sum, applied to the deposit guarantee amounts, with the
        /// result also stored in the master's DepotGarantie.
        /// </summary>
        protected decimal GenereDepotGarantieMasterContrat(MasterContratLocation _Mastercontrat)
        {
            decimal retour;
            retour = 0M;

            if (_Mastercontrat.lstContratLoc != null && _Mastercontrat.lstContratLoc.Count > 0)
            {
                // on initialise les valeurs
                _Mastercontrat.DepotGarantie = 0;

                foreach (ContratLocation _contrat in _Mastercontrat.lstContratLoc)
                {
                    if (_contrat != null && _contrat.DepotGarantie != null && _contrat.DepotGarantie.Montant > 0)
                    {
                        _Mastercontrat.DepotGarantie = _Mastercontrat.DepotGarantie + _contrat.DepotGarantie.Montant;
                    }

                }

                retour = _Mastercontrat.DepotGarantie;
            }



            return retour;
        }

        /// <summary>
        /// Same pattern applied to the arrhes amounts; the result is stored in the master's Arrhes
        /// and later subtracted from the total due.
        /// </summary>
        protected decimal GenereAhrresMasterContrat(MasterContratLocation _Mastercontrat)
        {
            decimal retour;
            retour = 0M;

            if (_Mastercontrat.lstContratLoc != null && _Mastercontrat.lstContratLoc.Count > 0)
            {
                // on initialise les valeurs
                _Mastercontrat.Arrhes = 0;

                foreach (ContratLocation _contrat in _Mastercontrat.lstContratLoc)
                {
                    if (_contrat != null && _contrat.Arrhes != null && _contrat.Arrhes.Montant > 0)
                    {
                        _Mastercontrat.Arrhes = _Mastercontrat.Arrhes + _contrat.Arrhes.Montant;
                    }

                }

                retour = _Mastercontrat.Arrhes;
            }



            return retour;
        }

        /// <summary>
        /// Same pattern applied to the acompte amounts; the result is stored in the master's
        /// Acompte and also subtracted from the total due.
        /// </summary>
        protected decimal GenereAcompteMasterContrat(MasterContratLocation _Mastercontrat)
        {
            decimal retour;
            retour = 0M;

            if (_Mastercontrat.lstContratLoc != null && _Mastercontrat.lstContratLoc.Count > 0)
            {
                // on initialise les valeurs
                _Mastercontrat.Acompte = 0;

                foreach (ContratLocation _contrat in _Mastercontrat.lstContratLoc)
                {
                    if (_contrat != null && _contrat.Acompte != null && _contrat.Acompte.Montant > 0)
                    {
                        _Mastercontrat.Acompte = _Mastercontrat.Acompte + _contrat.Acompte.Montant;
                    }

                }

                retour = _Mastercontrat.Acompte;
            }

            return retour;

        }

        #endregion


    }
}
