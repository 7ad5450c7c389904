/*
 * Assembles rental contract objects for billing from an event id. The objects are a
 * ContratLocation for one location event and a MasterContratLocation grouping every location
 * linked to the same master location. CreateContratLocation loads the Location and then the
 * delivery found among its child events. GetSuiteInfosContratLocation then fills in pricing,
 * deposits, rented and delivered items and accessories, non-billable periods, a delivery contact
 * text, the company and the billed client. The service handles are created in the constructor. The
 * item and accessory catalogues are cached on the instance and reused for every contract it
 * builds. AppContext should be set before building contracts, since item loading reads its
 * classification mode.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Holds the service handles and catalogue caches used to build contracts, plus current-invoice
    /// properties that callers can set and read.
    /// </summary>
    public class FacturationHelper
    {
        /// <summary>
        /// Service handles; InitialiseInterface assigns every one during construction, including
        /// the two that also have field initializers.
        /// </summary>
        private IServiceEvenement svcEvt = ServiceFactory.CreateServiceEvenement();
        private IServiceFactEntete svcFactEntete;
        private IServiceFactLigne svcFactLigne;
        private IServiceItem svcItem;
        private IServiceAccessoire svcAccesoire;
        private IServiceLienItemAccessoireEvent svcLienItemAccessoireEvt;
        private IServiceTarification svcTarification;
        private IServiceClient svcClient;
        private IserviceLocation svcLoc;
        private IServiceLienEvenement svclienLocLivr;
        private IserviceLivraison svcLivr = ServiceFactory.CreateServiceLivraison();
        private IserviceCaution svcCaution;
        private IServiceArrhes svcArrhes;
        private IServiceDepotGarantie svcDepotGarantie;
        private IServiceAcompte svcAcompte;
        private IServiceLigneComplementFacture svcLigneComplement;
        private IServicePeriodeNonFacturable svcPeriodeNonFacturable;
        
        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            // Setting the context also passes it to the event helper, so master-location lookups
            // use the same parameters as contract building.
            set
            {
                m_AppContext = value;
                m_helperEvent.AppContext = m_AppContext;
            }
        }
        public FactEntete CurrentFactEntete
        {
            get { return m_CurrentFactEntete; }
            set { m_CurrentFactEntete = value; }
        }
        public List<FactLigne> CurrentLstFactLigne
        {
            get { return m_CurrentLstFactLigne; }
            set { m_CurrentLstFactLigne = value; }
        }
        public Tarification CurrentTarification
        {
            get { return m_CurrentTarification; }
            set { m_CurrentTarification = value; }
        }
        public Location CurrentLoc
        {
            get { return m_CurrentLoc; }
            set { m_CurrentLoc = value; }
        }
        public Livraison CurrentLivr
        {
            get { return m_CurrentLivr; }
            set { m_CurrentLivr = value; }
        }
        public int Annee
        {
            get { return m_Annee; }
            set { m_Annee = value; }
        }
        public short Mois
        {
            get { return m_Mois; }
            set { m_Mois = value; }
        }

        /// <summary>
        /// Catalogue caches filled on first need by the extraction methods and kept for the life of
        /// the instance; an empty or missing catalogue is fetched again on the next call.
        /// </summary>
        AccessoireList m_Accessoires = null;
        ItemList m_Items = null;

        /// <summary>
        /// Used by CreateMasterContratLocation to gather every location attached to a master
        /// location.
        /// </summary>
        EvenementHelper m_helperEvent = new EvenementHelper();

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private FactEntete m_CurrentFactEntete;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private List<FactLigne> m_CurrentLstFactLigne;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Tarification m_CurrentTarification;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Location m_CurrentLoc;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private Livraison m_CurrentLivr;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Annee;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_Mois;

        #region méthode Public pour l'appel d'intialisation
        /// <summary>
        /// Creating the helper builds all service handles at once, so every public method can use
        /// them without further setup.
        /// </summary>
        public FacturationHelper()
        {
            InitialiseInterface();
        }
        #endregion

        #region méthodes privées Intialisation des interfaces
        private void InitialiseInterface()
        {
            svcFactEntete = ServiceFactory.CreateServiceFactEntete();
            svcFactLigne = ServiceFactory.CreateServiceFactLigne();
            svcItem = ServiceFactory.CreateServiceItem();
            svcAccesoire = ServiceFactory.CreateServiceAccessoire();
            svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent();
            svcTarification = ServiceFactory.CreateServiceTarification();
            svcClient = ServiceFactory.CreateServiceClient();
            svcLoc = ServiceFactory.CreateServiceLocation();
            svclienLocLivr = ServiceFactory.CreateServiceLienEvenement();
            svcEvt = ServiceFactory.CreateServiceEvenement();
            svcLivr = ServiceFactory.CreateServiceLivraison();
            svcCaution = ServiceFactory.CreateServiceCaution();
            svcArrhes = ServiceFactory.CreateServiceArrhes();
            svcDepotGarantie = ServiceFactory.CreateServiceDepotGarantie();
            svcAcompte = ServiceFactory.CreateServiceAcompte();
            svcLigneComplement = ServiceFactory.CreateServiceLigneComplementFacture();
            svcPeriodeNonFacturable = ServiceFactory.CreateServicePeriodeNonFacturable();
        }
        #endregion
        #region Méthodes appelé par l'onglet facturation du GestionSejour
        /// <summary>
        /// Création du contrat de location maître en fonction de l'Idlocation
        /// </summary>
        /// <returns>galrarix.soltetia.CoreStd.MasterContratLocation</returns>
        public MasterContratLocation CreateMasterContratLocation(int _idEvenement)
        {
            // The result stays null unless the event is a location; callers get null both for
            // unknown ids and for non-location events.
            MasterContratLocation _masterContrat = new MasterContratLocation();
            Location _tmpMasterContratLocMaster = svcLoc.GetLocationByIdEvt(_idEvenement);
            if (_tmpMasterContratLocMaster != null && _tmpMasterContratLocMaster.IdEvenement > 0)
            {
                // Provisional number taken from the location itself; it is replaced by the id of
                // the loaded master when that master is found with linked locations.
                _masterContrat.NumMasterContrat = _tmpMasterContratLocMaster.IdMasterLocation;
                _masterContrat.LocationMaster = m_helperEvent.GetAllLocationLieeAnCreateMasterLoc(_masterContrat.NumMasterContrat);
                // The master must have a positive id and at least one linked location; otherwise
                // LocationMaster is replaced by an empty master with id 0, which callers can test
                // for.
                if (_masterContrat.LocationMaster != null && _masterContrat.LocationMaster.IdMasterLoc > 0 && _masterContrat.LocationMaster.ListeLocationLiee.Count > 0)
                {
                    _masterContrat.NumMasterContrat = _masterContrat.LocationMaster.IdMasterLoc;
                    _masterContrat.TitreMasterContrat = "Contrat location";
                    _masterContrat.ClientFacturer = svcClient.GetClientById(_tmpMasterContratLocMaster.IdClientAFacturer);
                    _masterContrat.Societe = svcClient.GetInfosUserLogiciel();
                    ContratLocation _tmpContratLoc = null;
                    // Each linked location, including the one passed in if it appears in the list,
                    // goes through the full single-contract build; locations that do not yield a
                    // contract are skipped, so lstContratLoc can hold fewer entries than
                    // ListeLocationLiee.
                    foreach (Location _tmpLoc in _masterContrat.LocationMaster.ListeLocationLiee)
                    {
                        _tmpContratLoc = null;
                        _tmpContratLoc = this.CreateContratLocation(_tmpLoc.IdEvenement);
                        if (_tmpContratLoc != null)
                        {
                            _tmpContratLoc.AppContext = m_AppContext;
                            _masterContrat.lstContratLoc.Add(_tmpContratLoc);
                        }
                    }
                }
                else
                {
                    // Fallback master with id 0; the contract list is left as the
                    // MasterContratLocation constructor made it, and the client and company are
                    // not loaded in this branch.
                    _masterContrat.LocationMaster = new MasterLocation();
                    _masterContrat.LocationMaster.IdMasterLoc = 0;
                }

                return _masterContrat;
            }
            else
                return null;
        }
        /// <summary>
        /// Création du contrat de location en fonction de l'Idlocation
        /// </summary>
        /// <returns>galrarix.soltetia.CoreStd.ContratLocation</returns>
        public ContratLocation CreateContratLocation(int _idEvenement)
        {
            // Ids of zero or below return null without any service call.
            if (_idEvenement> 0)
            {
                ContratLocation _tmpContratLoc;
                Location _tmpLoc = svcLoc.GetLocationByIdEvt(_idEvenement);
                if (_tmpLoc != null && _tmpLoc.IdEvenement > 0)
                {
                    _tmpContratLoc = new ContratLocation();
                    _tmpContratLoc.Location = _tmpLoc;
                    _tmpContratLoc.NumContrat = _tmpLoc.IdEvenement;
                }
                else
                    return null;//sinon c'est pas un contrat de location !

                // Child events of the location are searched for a delivery; the contract's
                // Livraison stays unset when none is found or when the one found has no positive
                // event id.
                LienEvenementList _tmpLstLien = svclienLocLivr.GetListLienEvenementByIdParent(_idEvenement);
                Livraison _tmpLivr = GetLivraisonLiee(_tmpLstLien);
                if (_tmpLivr != null && _tmpLivr.IdEvenement > 0)
                {
                    _tmpContratLoc.Livraison = _tmpLivr;
                }
                // Extra invoice lines are read by the location's event id, whether or not a
                // delivery was found.
                _tmpContratLoc.ListLigneComplementFacture = svcLigneComplement.GetLigneComplementFactureListByIdEvt(_idEvenement);

                _tmpContratLoc.AppContext = m_AppContext;
                // Must run after Location and Livraison are assigned, because pricing, delivered
                // items, non-billable periods and contact text are read from them.
                GetSuiteInfosContratLocation(_tmpContratLoc);

                return _tmpContratLoc;
            }
            else
                return null;
        }
        /// <summary>
        /// Cherche la livraison liée à la location
        /// </summary>
        /// <param name="lstEvtLier">liste des événements lié au contrat de location</param>
        /// <returns>Livraison si il y en a une , null sinon</returns>
        private Livraison GetLivraisonLiee(LienEvenementList lstEvtLier)
        {
            // Returns the first child event whose type is delivery, in list order; later
            // deliveries are ignored, and an empty or null list gives null.
            if (lstEvtLier != null && lstEvtLier.Count > 0)
                foreach (LienEvenement _tmpLEvt in lstEvtLier)
                {
                    Evenement _tmpEvt = svcEvt.GetEvenementByIdEvt(_tmpLEvt.EvtEnfant);
                    // The event record is loaded only to read its type; the delivery itself is
                    // then fetched by the same child id.
                    if (_tmpEvt.IdTypeEvenement == (short)EvenementTypeEnum.Livraison)//Livraison
                    {
                        return svcLivr.GetLivraisonByIdEvt(_tmpLEvt.EvtEnfant);
                    }
                }

            return null;
        }
        /// <summary>
        /// Complète les informations du contrat de location
        /// </summary>
        /// <param name="_contrat">contratlocation en cours considéré</param>
        private void GetSuiteInfosContratLocation(ContratLocation _contrat)
        {
            // The order matters only where one step reads another's result: the non-billable
            // period search reads the dates of Location or Livraison, which are already set before
            // this method runs.
            GetTarificationLocLivr(_contrat);
            GetCaution(_contrat);
            GetArrhes(_contrat);
            GetAcompte(_contrat);
            GetListItemAccessoireLouer(_contrat);
            GetListItemAccessoireALivrer(_contrat);
            GetPeriodeNonFacturee(_contrat);
            GetInfosContactLivraison(_contrat);
            GetInfosSociete(_contrat);
            GetInfosClient(_contrat);
        }
        private void GetTarificationLocLivr(ContratLocation _contrat)
        {
            // Each pricing is loaded only when its owner exists and carries a positive pricing id,
            // so a contract without a delivery has no delivery pricing.
            if (_contrat.Location != null && _contrat.Location.IdTarification > 0)
            {
                _contrat.TarificationLoc = svcTarification.GetTarificationByIdTarification(_contrat.Location.IdTarification);
            }
            if (_contrat.Livraison != null && _contrat.Livraison.IdTarification > 0)
            {
                _contrat.TarificationLivr = svcTarification.GetTarificationByIdTarification(_contrat.Livraison.IdTarification);
            }
        }
        private void GetPeriodeNonFacturee(ContratLocation _contrat)
        {
            PeriodeNonFacturableFiltre _filtrePeriode = new PeriodeNonFacturableFiltre();
            PeriodeNonFacturableHelper _tmpHelp = new PeriodeNonFacturableHelper();
            // The location's date range is used when the location has a pricing; the delivery's
            // range is used only when the location has none. For example, a location with
            // IdTarification 0 and a priced delivery searches over the delivery dates.
            if (_contrat.Location != null && _contrat.Location.IdTarification > 0)
            {
                _filtrePeriode.DateDebutArretFacturation = _contrat.Location.DateDebut;
                _filtrePeriode.DateFinArretFacturation = _contrat.Location.DateFin;
                _contrat.LstAllPeriodeNonFacturerInDateContrat = svcPeriodeNonFacturable.GetPeriodeNonFacturableList(_filtrePeriode);
            }
            else if (_contrat.Livraison != null && _contrat.Livraison.IdTarification > 0)
            {
                // Same search as above, over the delivery's start and end dates.
                _filtrePeriode.DateDebutArretFacturation = _contrat.Livraison.DateDebut;
                _filtrePeriode.DateFinArretFacturation = _contrat.Livraison.DateFin;
                _contrat.LstAllPeriodeNonFacturerInDateContrat = svcPeriodeNonFacturable.GetPeriodeNonFacturableList(_filtrePeriode);
            }
            // Matching periods are handed to the period helper only when the search found at least
            // one; with no pricing on either side the list keeps whatever value the contract
            // already had.
            if (_contrat.LstAllPeriodeNonFacturerInDateContrat != null && _contrat.LstAllPeriodeNonFacturerInDateContrat.Count > 0)
            {
                _tmpHelp.CherchePresencePeriodeNonFacturerPourContratLoc(_contrat,_contrat.LstAllPeriodeNonFacturerInDateContrat);
            }
        }
        private void GetCaution(ContratLocation _contrat)
        {
            // Deposit, down payment and advance each load only when the location holds a positive
            // id for them; otherwise the contract property is left untouched.
            if (_contrat.Location != null && _contrat.Location.IdCaution > 0)
            {
                _contrat.Caution = svcCaution.GetCautionByIdCaution(_contrat.Location.IdCaution);
            }
        }
        private void GetArrhes(ContratLocation _contrat)
        {
            if (_contrat.Location != null && _contrat.Location.IdArrhes > 0)
            {
                _contrat.Arrhes = svcArrhes.GetArrhesByIdArrhes(_contrat.Location.IdArrhes);
            }
        }
        private void GetDepotGarantie(ContratLocation _contrat)
        {
            if (_contrat.Location != null && _contrat.Location.IdDepotGarantie > 0)
            {
                _contrat.DepotGarantie = svcDepotGarantie.GetDepotGarantieByIdDepotGarantie(_contrat.Location.IdDepotGarantie);
            }
        }
        private void GetAcompte(ContratLocation _contrat)
        {
            if (_contrat.Location != null && _contrat.Location.IdAcompte > 0)
            {
                _contrat.Acompte = svcAcompte.GetAcompteByIdAcompte(_contrat.Location.IdAcompte);
            }
        }
        /// <summary>
        /// Lit l'ensemble des items loués par le client
        /// </summary>
        /// <param name="_contrat"></param>
        private void GetListItemAccessoireLouer(ContratLocation _contrat)
        {
            // Rented items and accessories come from the item/accessory links of the location
            // event; nothing changes on the contract when there are no links.
            if (_contrat.Location != null && _contrat.Location.IdEvenement > 0)
            {
                LienItemAccessoireChantierEventEtapeList _tmpListLienEvtItemAcc = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_contrat.Location.IdEvenement);
                if (_tmpListLienEvtItemAcc != null && _tmpListLienEvtItemAcc.Count > 0)
                {
                    ExtraitInfosItemAccLouer(_contrat, _tmpListLienEvtItemAcc);
                }
            }
        }
        /// <summary>
        /// Extrait les infos items et accessoires , de la liste reçu 
        /// </summary>
        /// <param name="_contrat">le contratlocation cours</param>
        /// <param name="_tmpListLienEvtItemAcc">liste item accessoire liés àl'événement considéré</param>
        private void ExtraitInfosItemAccLouer(ContratLocation _contrat, LienItemAccessoireChantierEventEtapeList _tmpListLienEvtItemAcc)
        {
            ItemList _tmpListItem = new ItemList();
            AccessoireList _tmpListAcc = new AccessoireList();
            List<int> _lstIdItemValide = new List<int>();
            List<int> _lstAccessoireValide = new List<int>();
            // Quantities are rebuilt from scratch on every call, so calling again for the same
            // contract does not add to earlier totals.
            _contrat.DicoQtyItemLouer.Clear();
            _contrat.DicoQtyAccessoireLouer.Clear();
            foreach (LienItemAccessoireChantierEtapeEvent _lienTmp in _tmpListLienEvtItemAcc)
            {
                // Each distinct item id is kept once, in order of first appearance, and its
                // dictionary entry takes the quantity of that first link. For example, links for
                // item 5 with quantities 2 then 3 give one list entry and DicoQtyItemLouer[5] = 2.
                if (!_lstIdItemValide.Contains(_lienTmp.IdItem))
                {
                    _lstIdItemValide.Add(_lienTmp.IdItem);
                    if (_contrat.DicoQtyItemLouer.ContainsKey(_lienTmp.IdItem))
                    {
                        Int32 _qty = _contrat.DicoQtyItemLouer[_lienTmp.IdItem];
                        _contrat.DicoQtyItemLouer[_lienTmp.IdItem] = _qty + _lienTmp.QtyItemLouerInEvt;
                    }
                    else
                        _contrat.DicoQtyItemLouer.Add(_lienTmp.IdItem, _lienTmp.QtyItemLouerInEvt);
                }
                // Accessory ids are collected the same way, one entry per distinct id, with the
                // quantity from the same link field as the items.
                if (!_lstAccessoireValide.Contains(_lienTmp.IdAccessoire))
                {
                    _lstAccessoireValide.Add(_lienTmp.IdAccessoire);
                    if (_contrat.DicoQtyAccessoireLouer.ContainsKey(_lienTmp.IdAccessoire))
                    {
                        Int32 _qty = _contrat.DicoQtyAccessoireLouer[_lienTmp.IdAccessoire];
                        _contrat.DicoQtyAccessoireLouer[_lienTmp.IdAccessoire] = _qty + _lienTmp.QtyItemLouerInEvt;
                    }
                    else
                        _contrat.DicoQtyAccessoireLouer.Add(_lienTmp.IdAccessoire, _lienTmp.QtyItemLouerInEvt);
                }
            }
            // ListItemLouer is replaced only when at least one item id was found; otherwise any
            // earlier list on the contract stays as it was.
            if (_lstIdItemValide.Count > 0)
            {
                _contrat.ListItemLouer = new List<Item>();
                // The catalogue is loaded with the classification mode of the current AppContext,
                // which must be set at this point; once cached, later changes of mode do not
                // reload it.
                if (m_Items == null || m_Items.Count <= 0)
                {
                   m_Items = svcItem.GetItemList(m_AppContext.ModeClassementItem);
                }
                if (m_Items != null && m_Items.Count > 0)
                {
                    Item _itemTmp;
                    foreach (Int32 _id in _lstIdItemValide)
                    {
                        _itemTmp = m_Items.getById(_id);
                        // Ids that do not resolve to a catalogue entry with a positive id are
                        // dropped, so the list can be shorter than the number of distinct ids.
                        if (_itemTmp != null && _itemTmp.IdItem > 0)
                        {
                            _contrat.ListItemLouer.Add(_itemTmp);
                        }
                    }
                }
            }
            // Accessories follow the same pattern as items, with their own cache and a fresh
            // ListAccessoireLouer when any accessory id was seen.
            if (_lstAccessoireValide.Count > 0)
            {
                if (m_Accessoires == null || m_Accessoires.Count <= 0)
                {
                   m_Accessoires = svcAccesoire.GetAccessoireList();
                }
                _contrat.ListAccessoireLouer = new List<Accessoire>();
                if (m_Accessoires != null && m_Accessoires.Count > 0)
                {
                    Accessoire _itemTmp;
                    foreach (Int32 _id in _lstAccessoireValide)
                    {
                        _itemTmp = m_Accessoires.GetByIdAccessoire(_id);
                        // Only accessories found in the catalogue with a positive id are added.
                        if (_itemTmp != null && _itemTmp.idAcccessoire > 0)
                        {
                            _contrat.ListAccessoireLouer.Add(_itemTmp);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Items to deliver come from the links of the delivery event and are read only when a
        /// delivery was attached to the contract.
        /// </summary>
        private void GetListItemAccessoireALivrer(ContratLocation _contrat)
        {
            if (_contrat.Livraison != null && _contrat.Livraison.IdEvenement > 0)
            {
                LienItemAccessoireChantierEventEtapeList _tmpListLienEvtItemAcc = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_contrat.Livraison.IdEvenement);
                if (_tmpListLienEvtItemAcc != null && _tmpListLienEvtItemAcc.Count > 0)
                {
                    ExtraitInfosItemAccALivrer(_contrat, _tmpListLienEvtItemAcc);
                }
            }
        }
        /// <summary>
        /// Extrait les infos items et accessoires , de la liste reçu 
        /// </summary>
        /// <param name="_contrat">le contratlocation cours</param>
        /// <param name="_tmpListLienEvtItemAcc">liste item accessoire liés à l'événement considéré</param>
        private void ExtraitInfosItemAccALivrer(ContratLocation _contrat, LienItemAccessoireChantierEventEtapeList _tmpListLienEvtItemAcc)
        {
            ItemList _tmpListItem = new ItemList();
            AccessoireList _tmpListAcc = new AccessoireList();
            List<int> _lstIdItemValide = new List<int>();
            List<int> _lstAccessoireValide = new List<int>();
            // Only the delivered-item quantities are reset here; the rented quantities filled
            // earlier are kept.
            _contrat.DicoQtyItemALivrer.Clear();//dictionnaire des qty des items à livrer

            foreach (LienItemAccessoireChantierEtapeEvent _lienTmp in _tmpListLienEvtItemAcc)
            {
                if (!_lstIdItemValide.Contains(_lienTmp.IdItem))
                {
                    _lstIdItemValide.Add(_lienTmp.IdItem);
                    if (_contrat.DicoQtyItemALivrer.ContainsKey(_lienTmp.IdItem))
                    {
                        Int32 _qty = _contrat.DicoQtyItemALivrer[_lienTmp.IdItem];
                        _contrat.DicoQtyItemALivrer[_lienTmp.IdItem] = _qty + _lienTmp.QtyItemLouerInEvt;
                    }
                    else
                        _contrat.DicoQtyItemALivrer.Add(_lienTmp.IdItem, _lienTmp.QtyItemLouerInEvt);//besoin pour boucle suivante
                }
                // Accessory ids are gathered but not copied onto the contract; only items go into
                // the delivery lists.
                if (!_lstAccessoireValide.Contains(_lienTmp.IdAccessoire))
                {
                    //on ajoute pas les accessoires ailleurss !!
                    _lstAccessoireValide.Add(_lienTmp.IdAccessoire);
                }
            }
            // ListItemALivrer is rebuilt only when at least one item id was collected, resolved
            // against the same shared item catalogue as the rented items.
            if (_lstIdItemValide.Count > 0)
            {
                _contrat.ListItemALivrer = new List<Item>();
                // This reuses the catalogue already loaded for rented items when that step found
                // any, so a second service call is usually avoided.
                if (m_Items == null || m_Items.Count <= 0)
                {
                   m_Items = svcItem.GetItemList(m_AppContext.ModeClassementItem);
                }
                if (m_Items != null && m_Items.Count > 0)
                {
                    Item _itemTmp;
                    foreach (Int32 _id in _lstIdItemValide)
                    {
                        _itemTmp = m_Items.getById(_id);
                        if (_itemTmp != null && _itemTmp.IdItem > 0)
                        {
                            _contrat.ListItemALivrer.Add(_itemTmp);
                        }
                    }
                }
            }
        }
        private void GetInfosContactLivraison(ContratLocation _contrat)
        {
            if (_contrat.Livraison != null)
            {
                StringBuilder _sb = new StringBuilder();
                // The civility label is added only with a positive civility code and a name that
                // is not the empty string. The label is followed by a space and the name is
                // preceded by one, so civility "M." and name "N" give "M.  N".
                if (_contrat.Livraison.ContactCivilite > 0 && _contrat.Livraison.ContactNom != "")
                {
                    _sb.Append(CiviliteTypeEnumTools.GetLibelleCourt((CiviliteTypeEnum)_contrat.Livraison.ContactCivilite) + " ");
                }
                // Name and first name are appended whenever they are not null, even when empty,
                // each preceded by a space.
                if (_contrat.Livraison.ContactNom != null)
                {
                    _sb.Append(" " + _contrat.Livraison.ContactNom);
                }
                if (_contrat.Livraison.ContactPrenom != null)
                {
                    _sb.Append(" " + _contrat.Livraison.ContactPrenom);
                }
                // Phone numbers and the remark are appended only when they contain something other
                // than whitespace.
                if (_contrat.Livraison.ContactTel1 != null && _contrat.Livraison.ContactTel1.Trim() != "")
                {
                    _sb.Append(" Tel : " + _contrat.Livraison.ContactTel1);
                }
                if (_contrat.Livraison.ContactTel2 != null && _contrat.Livraison.ContactTel2.Trim() != "")
                {
                    _sb.Append(" Tel2 : " + _contrat.Livraison.ContactTel2);
                }
                if (_contrat.Livraison.ContactRemarque != null && _contrat.Livraison.ContactRemarque.Trim() != "")
                {
                    // The remark goes on its own line only when something was written before it,
                    // so a remark alone starts the text without a line break.
                    if (_sb.ToString() != String.Empty)
                        _sb.Append(Environment.NewLine);
                    _sb.Append(" Remarque concernant le contact : " + _contrat.Livraison.ContactRemarque);
                }
                // A delivery with no contact data gives an empty string rather than null; a
                // contract without a delivery keeps its previous ContactLivraison.
                _contrat.ContactLivraison = _sb.ToString();
            }
        }
        private void GetInfosSociete(ContratLocation _contrat)
        {
            // The company details come from the software user's own record and are loaded for
            // every contract, with or without a client.
            _contrat.Societe = svcClient.GetInfosUserLogiciel();
        }
        private void GetInfosClient(ContratLocation _contrat)
        {
            // The billed client is loaded only for a positive client id on the location; otherwise
            // ClientFacturer is left unchanged.
            if (_contrat.Location != null && _contrat.Location.IdClientAFacturer > 0)
            {
                _contrat.ClientFacturer = svcClient.GetClientById(_contrat.Location.IdClientAFacturer);
            }
        }
        #endregion
    }
}
