/*
 * Saves rentals (Location) together with their master groupings, deliveries and reminder alarms,
 * using service objects that ServiceFactory builds in the constructor. Adding or updating a rental
 * first stores its payment records and tariffs, so that their ids sit on the rental when it is
 * saved. It then rewrites the rental's item/accessory link rows and emplacement rows, which carry
 * its IdEvenement. Deletion follows LienEvenement links from rental to delivery to alarm, and
 * removes the dependent rows before the rental itself. Conflict checks compare a rental's items
 * with other rentals' rows against stock quantities from a shared item cache, and the automatic
 * prolongation reuses those checks, so AppContext must be set before they run.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Text;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// The class stores nothing itself; each public method calls the service fields below and a
    /// Tarification2018Helper in order, and links records through the ids those services return.
    /// </summary>
    public class EvenementHelper
    {
        #region DECLARATION

        /// <summary>
        /// Master-location service used for reads, inserts and global-tariff updates;
        /// m_svcMasterLocation, of the same interface, gets its own factory call and is used only
        /// when UpdateLocation saves the master passed in.
        /// </summary>
        IServiceMasterLocation svcMasterLocation;
        IServiceEvenement svcEvenement;
        IserviceLocation svcLocation;
        IserviceLivraison svcLivraison;
        IserviceAlarme svcAlarme;
        IServiceTarification svcTarification;
        /// <summary>
        /// Parent/child event links: the code takes the first child of a rental as its delivery and
        /// the children of a delivery as its alarms.
        /// </summary>
        IServiceLienEvenement svcLienEvt;
        IServiceParametrageGeneral svcParametrageGeneral;
        IServiceMessage svcMessage;
        IServiceLienMessageEvt svcLienMessageEvt;
        /// <summary>
        /// Stores item/accessory rows attached to an event (rental, delivery) or to a travel step;
        /// rewriting a rental's lines deletes them by event id and inserts them again.
        /// </summary>
        IServiceLienItemAccessoireEvent svcLienItemAccessoireEvt;
        /// <summary>
        /// Item service, also used to insert and delete the emplacement rows keyed by event id.
        /// </summary>
        IServiceItem m_svcItem;
        IServiceClient svcClient;
        IServiceAccessoire svcAccessoire;
        IserviceCaution svcCaution;
        IServiceArrhes svcArrhes;
        IServiceDepotGarantie svcDepotGarantie;
        IServiceAcompte svcAcompte;
        IServiceMasterLocation m_svcMasterLocation;
        /// <summary>
        /// Travel-step service: steps are read by master id and updated when a newly inserted
        /// master gives them its id.
        /// </summary>
        ITravelService m_svcTravel;

        /// <summary>
        /// Settings read by the authorisation and conflict checks (AutoriseModifEvtEnCours,
        /// AutoriseModifEvtAnterieur, ModeClassementItem, ControleAccessoire); set it through
        /// AppContext before those checks run, since with it null
        /// CheckAutorisationModifEvtByAppContext refuses every change.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ParametrageGeneral m_AppContext;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ClientList m_AllClients;
        /// <summary>
        /// Accessory cache, loaded from the service only when it is empty and the popup text needs
        /// an accessory label.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private AccessoireList m_AllAccessoires;
        /// <summary>
        /// Item cache shared by the popup builder and the stock check; whichever method fills it
        /// first picks the ordering mode, and both only look items up by id.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ItemList m_AllItems;

        /// <summary>
        /// Creation, update and deletion of 2018 tariffs are passed to this helper, which returns
        /// the id to store on the tariff.
        /// </summary>
        Tarification2018Helper m_helpTarif2018 = new Tarification2018Helper();
        #endregion

        #region CONSTRUCTEUR

        /// <summary>
        /// Every service is built here, up front; AppContext and the client list stay null until
        /// set, while items and accessories are also loaded on demand.
        /// </summary>
        public EvenementHelper()
        {
            InitialiseInterface();
        }
        #endregion

        #region PROP

        /// <summary>
        /// Must be assigned before CheckConflitLocation or CheckAutorisationModifEvtByAppContext is
        /// used; see m_AppContext.
        /// </summary>
        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }

        public ClientList AllClients
        {
            get { return m_AllClients; }
            set { m_AllClients = value; }
        }
        /// <summary>
        /// A non-empty list set here is used as is; the popup builder reloads accessories only when
        /// this is null or empty.
        /// </summary>
        public AccessoireList AllAccessoires
        {
            get { return m_AllAccessoires; }
            set { m_AllAccessoires = value; }
        }

        /// <summary>
        /// A non-empty list set here stops both the popup builder and the stock check from
        /// reloading items from the service.
        /// </summary>
        public ItemList AllItems
        {
            get { return m_AllItems; }
            set { m_AllItems = value; }
        }

        #endregion

        #region METHODES

        #region METHODES PRIVEES

        /// <summary>
        /// All methods rely on these fields, so the constructor runs this once before any other
        /// call.
        /// </summary>
        private void InitialiseInterface()
       {
            svcMasterLocation = ServiceFactory.CreateServiceMasterLocation();
            svcLocation = ServiceFactory.CreateServiceLocation();
            svcCaution = ServiceFactory.CreateServiceCaution();
            svcClient = ServiceFactory.CreateServiceClient();
            svcArrhes = ServiceFactory.CreateServiceArrhes();
            svcDepotGarantie = ServiceFactory.CreateServiceDepotGarantie();
            svcAcompte = ServiceFactory.CreateServiceAcompte();
            svcTarification = ServiceFactory.CreateServiceTarification();
            svcLienEvt = ServiceFactory.CreateServiceLienEvenement();
            svcAlarme = ServiceFactory.CreateServiceAlarme();
            svcLienEvt = ServiceFactory.CreateServiceLienEvenement();
            svcLienItemAccessoireEvt = ServiceFactory.CreateServiceLienItemAccessoireEvent();
            svcLivraison = ServiceFactory.CreateServiceLivraison();
            svcTarification = ServiceFactory.CreateServiceTarification();
            svcEvenement = ServiceFactory.CreateServiceEvenement();
            m_svcItem = ServiceFactory.CreateServiceItem();
            svcAccessoire = ServiceFactory.CreateServiceAccessoire();
            svcParametrageGeneral = ServiceFactory.CreateServiceParametrageGeneral();
            svcMessage = ServiceFactory.CreateServiceMessage();
            svcLienMessageEvt = ServiceFactory.CreateServiceLienMessageEvt();
            m_svcMasterLocation = ServiceFactory.CreateServiceMasterLocation();
            m_svcTravel = ServiceFactory.CreateServiceTravel();
        }

        #region MASTERLOC
        /// <summary>
        /// Returns the master a rental belongs to, creating one when needed, and attaches the
        /// rental or per-item copies of it to ListeLocationLiee. The master comes from the rental's
        /// IdMasterLocation when that is positive, else from inserting _masterLoc when its id is
        /// still 0, else from inserting a new empty master, so a _masterLoc with a positive id is
        /// ignored when the rental has no master. tmpMaster is never null after that choice. When a
        /// rental is attached, the travel steps are reloaded at the end.
        /// </summary>
        public MasterLocation CreateMasterLocation(MasterLocation _masterLoc, Location _loc, ParametrageGeneral _appContext)
        {
            MasterLocation tmpMaster = null;

            if (_loc != null && _loc.IdMasterLocation > 0)
            {
                tmpMaster = svcMasterLocation.GetMasterLocationByIdMaster(_loc.IdMasterLocation);
                // An unknown id still yields an in-memory master carrying that id; it is not
                // inserted here.
                if (tmpMaster == null || tmpMaster.IdMasterLoc != _loc.IdMasterLocation)
                {
                    tmpMaster = new MasterLocation();
                    tmpMaster.IdMasterLoc = _loc.IdMasterLocation;
                }
            }
            else
            {
                if (_masterLoc != null && _masterLoc.IdMasterLoc == 0)
                {
                    tmpMaster = _masterLoc;
                    // Inserting first gives the id the travel steps need below; steps that already
                    // carry a master id keep theirs.
                    tmpMaster.IdMasterLoc = svcMasterLocation.InsertMasterLocation(tmpMaster);
                    //MAJ IdMasterLoc dans travelStep
                    if (tmpMaster.IdMasterLoc > 0 && _masterLoc.LstTravelEtapes != null && _masterLoc.LstTravelEtapes.Count > 0)
                    {
                        foreach (TravelEtape trs in _masterLoc.LstTravelEtapes)
                        {
                            // The test !(x > 0) updates steps with 0 or a negative master id
                            // alike.
                            if (!(trs.IdMasterLoc > 0))
                            {
                                trs.IdMasterLoc = tmpMaster.IdMasterLoc;
                                m_svcTravel.UpdateTravelEtape(trs, null);
                            }
                        }
                    }

                }
                else
                {
                    // Reached when _masterLoc is null or already has an id; a fresh empty master
                    // is inserted either way.
                    tmpMaster = new MasterLocation();
                    tmpMaster.IdMasterLoc = svcMasterLocation.InsertMasterLocation(tmpMaster);
                }
            }

            // If the insert returned 0 or no rental was given, the master is returned with no
            // rental attached and its travel steps left as they were.
            if (tmpMaster.IdMasterLoc > 0 && _loc != null)
            {
                // The rental is attached whole only when settings exist and UseLocationLiee is
                // false; a null _appContext or UseLocationLiee true sends it to the per-item split
                // below.
                if (_appContext != null && _appContext.UseLocationLiee == false)
                {
                    _loc.IdMasterLocation = tmpMaster.IdMasterLoc;

                    //2018-11-13 gestion chantier associé à la location à partir de la 1ère ligne (généralement) => si la location est masterloc alors on met à jour l'idchantier
                    //sinon creation d'un chantier lors de la saisie
                    if (_loc.LstItemAccessoireChantierLouer != null && _loc.LstItemAccessoireChantierLouer.Count > 0)
                        _loc.IdChantier = _loc.LstItemAccessoireChantierLouer[0].IdChantier;

                    if (_loc.IdChantier == 0)
                        _loc.IdChantier = 1; //Si obscur on met l'id chantier général = 1

                    // The chantier comes from the first line only; e.g. lines on chantiers 4 then
                    // 7 give IdChantier 4. Here the caller's rental object itself is attached, so
                    // its new IdMasterLocation is visible to the caller.
                    tmpMaster.ListeLocationLiee.Add(_loc);
                }
                else //on doit volontairement scinder les lignes de locations en fct idChantier
                {
                    // Lines are grouped by IdItem value, 0 included, in first-seen order; each
                    // group becomes one cloned rental.
                    List<int> lstIddItem = new List<int>();
                    if (_loc.LstItemAccessoireChantierLouer != null)
                    foreach (LienItemAccessoireChantierEtapeEvent liA in _loc.LstItemAccessoireChantierLouer)
                    {
                        if (!lstIddItem.Contains(liA.IdItem))
                        {
                            lstIddItem.Add(liA.IdItem);
                        }
                    }

                    // With no lines at all, nothing is added to ListeLocationLiee in this mode.
                    if (lstIddItem.Count > 0)
                    {
                        Location tmploc;
                        LienItemAccessoireChantierEventEtapeList lstIAtmp;
                        int idChantier;
                        foreach (int idItem in lstIddItem)
                        {
                            lstIAtmp = new LienItemAccessoireChantierEventEtapeList();
                            idChantier = 0;
                            // A clone takes the chantier of the last line for its item. Example:
                            // item 5 on chantiers 2 then 3 and item 8 on chantier 0 give two
                            // clones, item 5 with chantier 3 holding both its lines, and item 8
                            // with chantier 1.
                            foreach (LienItemAccessoireChantierEtapeEvent liA in _loc.LstItemAccessoireChantierLouer)
	                        {
                                if (liA.IdItem == idItem)
                                {
                                    lstIAtmp.Add(liA);
                                    idChantier = liA.IdChantier;
                                }
	                        }                            

                            if (idChantier == 0) 
                            {
                                idChantier = 1;
                            }
                            
                            tmploc = null;
                            // The original _loc is not changed in this branch; only the clones
                            // carry the master id.
                            tmploc = _loc.CloneThisLocation() as Location;
                            tmploc.IdChantier = idChantier;
                            tmploc.LstItemAccessoireChantierLouer = lstIAtmp;
                            tmploc.IdMasterLocation = tmpMaster.IdMasterLoc;
                            tmpMaster.ListeLocationLiee.Add(tmploc);
                        }

                    }

                }

                // on recup la liste des etapes
                TravelEtapeFiltre filTrs = new TravelEtapeFiltre();
                // Reloading by master id also returns the steps updated in the insert branch
                // above.
                filTrs.IdMasterLoc = tmpMaster.IdMasterLoc;
                tmpMaster.LstTravelEtapes = m_svcTravel.GetTravelEtapeListByFiltre(filTrs, null);
            }

            return tmpMaster;
        }
        /// <summary>
        /// Builds a multi-line summary of a rental (label, number, dates, billed client, items with
        /// quantity, accessories, delivery, remark), puts it in PopupInfo and saves the event. When
        /// _loc has no positive IdEvenement, the text stays empty but is still assigned and saved.
        /// Any exception is caught and discarded, so a failure part-way leaves PopupInfo unsaved.
        /// </summary>
        public void CreateOrUpdatePopupInfoEvt(Location _loc)
        {
            StringBuilder strInfo = new StringBuilder();
            try
            {
                if (_loc != null && _loc.IdEvenement > 0)
                {
                    strInfo.AppendLine();
                    strInfo.AppendLine(_loc.Libelle);
                    strInfo.AppendLine("n° location: " + _loc.IdEvenement.ToString());
                    strInfo.AppendLine("Début : " + _loc.DateDebut.ToShortDateString() + _loc.DateDebut.ToShortTimeString());
                    strInfo.AppendLine("Fin : " + _loc.DateFin.ToShortDateString() + _loc.DateFin.ToShortTimeString());

                    // The client line is skipped when the lookup returns null or an object with
                    // idClient 0.
                    Client tmpClient = svcClient.GetClientById(_loc.IdClientAFacturer);
                    if (tmpClient != null && tmpClient.idClient > 0)
                    {
                        strInfo.AppendLine("Client : " + tmpClient.Libelle);
                    }

                    if (_loc.LstItemAccessoireChantierLouer != null)
                    {
                        // The item cache is filled only when empty; a null service result becomes
                        // an empty list so the lookups below have a list to search.
                        if (m_AllItems == null || m_AllItems.Count <= 0)
                        {
                            m_AllItems = m_svcItem.GetItemList((short)ModeClassementItemEnum.ParOrdreAffichageClassique);
                            if (m_AllItems == null)
                                m_AllItems = new ItemList();
                        }
                        
                        String strItemLoue = "";
                        String strAccessoire = "";
                        Item tmpItem = null;
                        Accessoire tmpAcc = null;
                        List<int> lstIdItem = new List<int>();
                        List<int> lstIdAcc = new List<int>();                        
                        // Only the first line of each item is printed, with that line's quantity;
                        // e.g. item A on lines with 2 and 3 prints "A ( 2x )", and items are
                        // joined with " | ".
                        foreach (LienItemAccessoireChantierEtapeEvent linkItemAcc in _loc.LstItemAccessoireChantierLouer)
                        {
                            if (linkItemAcc.IdItem > 0)
                            {
                                if (!lstIdItem.Contains(linkItemAcc.IdItem))
                                {
                                    tmpItem = m_AllItems.getById(linkItemAcc.IdItem);
                                    if (tmpItem != null && tmpItem.IdItem > 0)
                                    {
                                        if (strItemLoue != "")
                                        {
                                            strItemLoue += " | ";
                                        }
                                        strItemLoue += tmpItem.Libelle + " ( " + linkItemAcc.QtyItemLouerInEvt.ToString() + "x )";
                                    }
                                    
                                    // The id is marked as seen even when the cache has no such
                                    // item, so the item is skipped on later lines.
                                    lstIdItem.Add(linkItemAcc.IdItem);
                                }
                            }

                            if (linkItemAcc.IdAccessoire > 0)
                            {
                                if (!lstIdAcc.Contains(linkItemAcc.IdAccessoire))
                                {
                                    lstIdAcc.Add(linkItemAcc.IdAccessoire);
                                }
                            }

                        }

                        // The accessory list is loaded only if some line names an accessory, so
                        // item-only rentals never trigger that call.
                        if (lstIdAcc.Count > 0)
                        {
                            if (m_AllAccessoires == null || m_AllAccessoires.Count <= 0)
                            {
                                m_AllAccessoires = svcAccessoire.GetAccessoireList();
                                if (m_AllAccessoires == null)
                                    m_AllAccessoires = new AccessoireList();
                            }

                            foreach(int iDAcc in lstIdAcc)
                            {
                                tmpAcc = m_AllAccessoires.GetByIdAccessoire(iDAcc);
                                if (tmpAcc != null && tmpAcc.idAcccessoire > 0)
                                {
                                    if (strAccessoire != "")
                                    {
                                        strAccessoire += " | ";
                                    }
                                    strAccessoire += tmpAcc.Libelle;
                                }
                            }
                        }

                        if (strItemLoue != "")
                            strInfo.AppendLine("Produits loués : " + strItemLoue);

                        if (strAccessoire != "")
                            strInfo.AppendLine("Accessoires : " + strAccessoire);

                    }

                    //get infos livraison
                    Livraison tmpLivraison = null;
                    // Only the first child link is read, as the delivery, and its number and
                    // address are printed.
                    LienEvenementList lstLivrLink = svcLienEvt.GetListLienEvenementByIdParent(_loc.IdEvenement);

                    if (lstLivrLink.Count > 0)
                    {
                        tmpLivraison = svcLivraison.GetLivraisonByIdEvt(lstLivrLink[0].EvtEnfant);
                        strInfo.AppendLine("Livraison :  oui");
                        strInfo.AppendLine("n° livraison : " + tmpLivraison.IdEvenement.ToString());
                        strInfo.AppendLine("Adresse : " + tmpLivraison.AdresseLivraison + " " + tmpLivraison.CPLivraison + " " + tmpLivraison.VilleLivraison);
                    }
                    else
                    {
                        strInfo.AppendLine("Livraison : non ");
                    }

                    if (_loc.Remarque != null && _loc.Remarque != "")
                    {
                        strInfo.AppendLine();
                        strInfo.AppendLine("Remarque : ");
                        strInfo.AppendLine(_loc.Remarque);
                    }
                }

                _loc.PopupInfo = strInfo.ToString();
                svcEvenement.UpdateEvenement(_loc);
            }
            catch (Exception ex)
            {
            }

        }

        #endregion


        #region recup LOCATION et MASTER

        /// <summary>
        /// Loads a master with its linked rentals, its travel steps in ascending order and, for
        /// each step with a positive id, the items to deliver. When the id is not positive or no
        /// matching master is found, an in-memory master with the requested id is returned without
        /// being inserted, so callers always get a non-null object.
        /// </summary>
        public MasterLocation GetAllLocationLieeAnCreateMasterLoc(int _idMasterLoc)
        {
            MasterLocation tmpMaster = null;

            if (_idMasterLoc > 0)
            {
                tmpMaster = svcMasterLocation.GetMasterLocationByIdMaster(_idMasterLoc);
                // A returned master whose id differs from the request is dropped and replaced by
                // the empty one below.
                if (tmpMaster != null && tmpMaster.IdMasterLoc == _idMasterLoc)
                {
                    tmpMaster.ListeLocationLiee = svcLocation.GetLocationList(tmpMaster.IdMasterLoc);

                    TravelEtapeFiltre filTrs = new TravelEtapeFiltre();
                    filTrs.IdMasterLoc = tmpMaster.IdMasterLoc;
                    filTrs.OrdeyByDESC = false; //order by asc
                    tmpMaster.LstTravelEtapes = m_svcTravel.GetTravelEtapeListByFiltre(filTrs, null);

                    if (tmpMaster.LstTravelEtapes != null && tmpMaster.LstTravelEtapes.Count > 0)
                    {
                        foreach (TravelEtape trs in tmpMaster.LstTravelEtapes)
                        {
                            if (trs.IdEtape > 0)
                            {
                                trs.LstItemAccessoireChantierALivrer = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEtape(trs.IdEtape);
                            }
                        }
                    }
                }
            }

            if (tmpMaster == null)
            {
                //pas de master => cas de l'import des loc sans masterloc
                tmpMaster = new MasterLocation();
                tmpMaster.IdMasterLoc = _idMasterLoc;
            }

            return tmpMaster;
        }

        /// <summary>
        /// Returns an empty list for a non-positive id, otherwise what the location service returns
        /// for that master.
        /// </summary>
        public LocationList GetAllLocationLieeFromMasterLoc(int _idMasterLoc)
        {
            LocationList lstLoc = new LocationList();
            if (_idMasterLoc > 0)
            {
                lstLoc = svcLocation.GetLocationList(_idMasterLoc);
            }

            return lstLoc;
        }

        #endregion


        #region GESTION DES LOCATIONS
        /// <summary>
        /// Moves a rental to a new master of its own: an empty master is inserted, the rental's
        /// IdMasterLocation is set to it and the rental is saved. Returns the new master id, or 0
        /// when the rental is null or unsaved, when the insert returns 0, or when a service call
        /// throws.
        /// </summary>
        public int IsoleLocation(Location _loc)
        {
            MasterLocation tmpMaster;
            try
            {
                tmpMaster = new MasterLocation();
                if (_loc != null && _loc.IdEvenement > 0)
                {
                    tmpMaster.IdMasterLoc = svcMasterLocation.InsertMasterLocation(tmpMaster);
                }

                if (tmpMaster.IdMasterLoc > 0)
                {
                    _loc.IdMasterLocation = tmpMaster.IdMasterLoc;
                    svcLocation.UpdateLocation(_loc);
                    return tmpMaster.IdMasterLoc;
                }
            }
            catch (Exception ex)
            {
                return 0;
            }

            return 0;
        }

        /// <summary>
        /// Flags the rental as closed and saves it; returns true only when the save completes, and
        /// false for a null or unsaved rental or on exception. The in-memory EstCloturee stays true
        /// even if the save throws.
        /// </summary>
        public bool CloturerLocation(Location _loc)
        {
            try
            {
                if (_loc != null && _loc.IdEvenement > 0)
                {
                    _loc.EstCloturee = true;
                    svcLocation.UpdateLocation(_loc);
                    return true;
                }
            }
            catch (Exception)
            {
                return false;
            }

            return false;
        }


        /// <summary>
        /// Inserts a new rental with its dependent records and returns the same object filled with
        /// ids. Caution, arrhes, depot and acompte are inserted first, so their ids are on the
        /// rental when InsertLocation stores it. The 2018 tariff needs the rental id, so it comes
        /// after. Link rows and emplacements come last because they carry IdEvenement. Any optional
        /// argument left null is simply not stored.
        /// </summary>
        public Location AddLocation(Location _loc, Caution _caution, Tarification _tarification, Tarification2018 _tarification2018, Arrhes _arrhes, DepotGarantie _depotGarantie, Acompte _acompte)
        {
            Location newLoc = _loc;

            if (_caution != null)
            {
                _caution.IdCaution = svcCaution.InsertCaution(_caution);
                newLoc.IdCaution = _caution.IdCaution;
            }

            if (_arrhes != null)
            {
                _arrhes.IdArrhes = svcArrhes.InsertArrhes(_arrhes);
                newLoc.IdArrhes = _arrhes.IdArrhes;
            }

            if (_depotGarantie != null)
            {
                _depotGarantie.IdDepotGarantie = svcDepotGarantie.InsertDepotGarantie(_depotGarantie);
                newLoc.IdDepotGarantie = _depotGarantie.IdDepotGarantie;
            }


            if (_acompte != null)
            {
                _acompte.IdAcompte = svcAcompte.InsertAcompte(_acompte);
                newLoc.IdAcompte = _acompte.IdAcompte;
            }

       
            Tarification tarif = null;
            // The classic tariff row is stored only when both tariffs are given and the 2018 mode
            // is not TarificationLibre; in every other case the rental gets IdTarification 0.
            if (_tarification != null && _tarification2018 != null && _tarification2018.ModeTarification != (short)Tarification2018ModeEnum.TarificationLibre)
            {
                tarif = _tarification;
                tarif.IdTarification = svcTarification.InsertTarification(tarif);
            }

            if (tarif != null)
            {
                newLoc.IdTarification = tarif.IdTarification;
            }
            else
            {
                newLoc.IdTarification = 0;
            }

            // From here on newLoc.IdEvenement is the id returned by the insert, which every later
            // row references.
            newLoc.IdEvenement = svcLocation.InsertLocation(newLoc);

            //5) on enregistre et associe de tarif2018
            if (_tarification2018 != null)
            {
                //a)le masterLoc est creee
                if (newLoc.IdMasterLocation > 0)
                {
                    //masterloc existe => on check les tarifs globaux
                    MasterLocation tmpMaster = svcMasterLocation.GetMasterLocationByIdMaster(newLoc.IdMasterLocation);
                    // If the master already carries a global 2018 tariff, this rental's own 2018
                    // tariff is dropped and not stored.
                    if (tmpMaster != null && tmpMaster.IdTarification2018Globale > 0)
                    {
                        _tarification2018 = null;
                    }
                    else
                    {
                        //B) on eregistre tarif , ses tranches et remises
                        _tarification2018.IdEvt = newLoc.IdEvenement;
                        _tarification2018.IdTarificationAuto_Loc = newLoc.IdTarification;
                        // The helper gets the rental id and the classic tariff id (0 when none was
                        // stored) and returns the new 2018 tariff id.
                        _tarification2018.IdTarification2018 = m_helpTarif2018.CreateTarification2018(_tarification2018);

                        //check s'il faut mettre à jour le gloabal sur le masterloc
                        if (tmpMaster != null && _tarification2018.IdTarification2018 > 0 && _tarification2018.PorteeTarification == (short)Tarificatrion2018PorteeEnum.ForfaitGlobal)
                        {
                            // A ForfaitGlobal tariff becomes the master's global one, so later
                            // rentals of the same master drop their own 2018 tariff at the check
                            // above. If the master lookup returned null, the tariff is stored and
                            // no master is updated.
                            tmpMaster.IdTarification2018Globale = _tarification2018.IdTarification2018;
                            svcMasterLocation.UpdateMasterLocation(tmpMaster);
                        }
                    }
                }
                else //b) on enregistre tarif , ses tranches et remises
                {
                    // Without a master id the 2018 tariff is stored for this rental alone, and
                    // ForfaitGlobal has no effect on any master.
                    _tarification2018.IdEvt = newLoc.IdEvenement;
                    _tarification2018.IdTarificationAuto_Loc = newLoc.IdTarification;
                    _tarification2018.IdTarification2018 = m_helpTarif2018.CreateTarification2018(_tarification2018);
                }
            }

            //si la loc s'appelle location et IdEvt - > nouveau libelle
            if (newLoc.Libelle == "Location" && newLoc.IdEvenement > 0)
            {
                // Only the default label "Location" is replaced; e.g. id 42 gives "Location n°42",
                // saved by a second update.
                newLoc.Libelle = "Location n°" + newLoc.IdEvenement.ToString();
                svcLocation.UpdateLocation(newLoc); //MAJ son nom
            }

            List<int> lstIdItem = new List<int>();
            // ListIdItemsLier and ListIdAccessoiresLier are rebuilt from the lines, each positive
            // id once; one line may add both an item and an accessory.
            newLoc.ListIdItemsLier.Clear();
            newLoc.ListIdAccessoiresLier.Clear();
            if (newLoc.LstItemAccessoireChantierLouer != null && newLoc.LstItemAccessoireChantierLouer.Count > 0)
            {
                LienItemAccessoireChantierEtapeEvent tmpIAE_Item = null;
                foreach (LienItemAccessoireChantierEtapeEvent linkIAevt in newLoc.LstItemAccessoireChantierLouer)
                {
                    if (linkIAevt.IdItem > 0)
                    {
                        if (!newLoc.ListIdItemsLier.Contains(linkIAevt.IdItem))                        
                            newLoc.ListIdItemsLier.Add(linkIAevt.IdItem);                        
                    }

                    if (linkIAevt.IdAccessoire > 0)
                    {
                        if (!newLoc.ListIdAccessoiresLier.Contains(linkIAevt.IdAccessoire))
                            newLoc.ListIdAccessoiresLier.Add(linkIAevt.IdAccessoire);
                    }
                    
                    // A fresh link object is inserted for each line, carrying only accessory,
                    // item, quantity and the new event id; two identical lines give two rows.
                    tmpIAE_Item = new LienItemAccessoireChantierEtapeEvent();
                    tmpIAE_Item.IdAccessoire = linkIAevt.IdAccessoire;
                    tmpIAE_Item.IdItem = linkIAevt.IdItem;
                    tmpIAE_Item.IdEvenement = newLoc.IdEvenement;
                    tmpIAE_Item.QtyItemLouerInEvt = linkIAevt.QtyItemLouerInEvt;
                    svcLienItemAccessoireEvt.InsertLienItemAccessoireEvent(tmpIAE_Item);

                    if (!lstIdItem.Contains(linkIAevt.IdItem))
                    {
                        lstIdItem.Add(linkIAevt.IdItem);
                    }

                    //update des list d'accessoire et d'item en memoire
                    svcLocation.UpdateLocation(newLoc);

                }

                // creation d'emplacement
                if (lstIdItem.Count > 0)
                {
                    // One emplacement per distinct IdItem value of the lines, at the return
                    // agency, with type Retour_auto and the current time; e.g. lines for items 3,
                    // 3 and 7 give two emplacements.
                    ItemEmplacement ItemEmpl = new ItemEmplacement();
                    foreach (int idItem in lstIdItem)
                    {
                        ItemEmpl = new ItemEmplacement();
                        ItemEmpl.IdItem = idItem;
                        ItemEmpl.IdAgence = newLoc.IdAgenceRetour;
                        ItemEmpl.IdEvt = newLoc.IdEvenement;
                        ItemEmpl.TypeCreation = (short)ItemEmplacementTypeEnum.Retour_auto;
                        ItemEmpl.DateAffectation = DateTime.Now;

                        m_svcItem.InsertEmplacement(ItemEmpl);
                    }
                }

            }
            return newLoc;
        }
        /// <summary>
        /// Saves an edited rental and reconciles its dependent records using the ids they had
        /// before the edit. For caution, arrhes, acompte and depot: an old id and a new object give
        /// an update; an old id and no object delete the old row by id; no old id and a new object
        /// insert it and store the new id on the rental; neither does nothing. Returns the rental,
        /// or null when it is null or unsaved, in which case only the master update has happened.
        /// </summary>
        public Location UpdateLocation(MasterLocation _masterLoc, Location _loc, Caution _caution, int _IdCautionBeforUpdate,
            Tarification _tarification,  Tarification2018 _tarification2018, int _IdTarificationBeforeUpdate, int _IdTarification2018BeforeUpdate, LienItemAccessoireChantierEventEtapeList _lstLienItemAccessoireEvtLouerBeforUpdate,
            Arrhes _arrhes, int _IdArrhesBeforUpdate, DepotGarantie _depotGarantie, int _IdDepotGarantieBeforUpdate, Acompte _acompte, int _IdAcompteBeforUpdate)
        {
            if (_masterLoc != null && _masterLoc.IdMasterLoc > 0)
            {
                // The master is saved first, before the rental is even checked.
                m_svcMasterLocation.UpdateMasterLocation(_masterLoc);
            }

            Location tmpLoc = _loc;
            if (tmpLoc != null && tmpLoc.IdEvenement > 0)
            {
                //CAUTIONS
                if (_IdCautionBeforUpdate > 0)
                {
                    if (_caution != null)
                    {
                        // On update the rental's IdCaution is left as it was; the caution object
                        // is saved as passed.
                        svcCaution.UpdateCaution(_caution);
                    }
                    else
                    {
                        // Deletion needs only the id, so a stub carrying the old id is built; the
                        // same pattern follows for arrhes, acompte and depot.
                        Caution tmpCaution = new Caution();
                        tmpCaution.IdCaution = _IdCautionBeforUpdate;
                        svcCaution.DeleteCaution(tmpCaution);
                    }
                }
                else
                {
                    if (_caution != null)
                    {
                        // New ids are written onto the rental object here; they reach storage
                        // through the svcLocation.UpdateLocation call at the end of the method.
                        tmpLoc.IdCaution = svcCaution.InsertCaution(_caution);
                    }
                }
                
                // ARRHES
                if (_IdArrhesBeforUpdate > 0)
                {
                    if (_arrhes != null)
                    {
                        svcArrhes.UpdateArrhes(_arrhes);
                    }
                    else
                    {
                        Arrhes tmpArrhes = new Arrhes();
                        tmpArrhes.IdArrhes = _IdArrhesBeforUpdate;
                        svcArrhes.DeleteArrhes(tmpArrhes);
                    }
                }
                else
                {
                    if (_arrhes != null)
                    {
                        tmpLoc.IdArrhes = svcArrhes.InsertArrhes(_arrhes);
                    }
                }
                
                // ACOMPTES
                if (_IdAcompteBeforUpdate > 0)
                {
                    if (_acompte != null)
                    {
                        svcAcompte.UpdateAcompte(_acompte);
                    }
                    else
                    {
                        Acompte tmpAcompte = new Acompte();
                        tmpAcompte.IdAcompte = _IdAcompteBeforUpdate;
                        svcAcompte.DeleteAcompte(tmpAcompte);
                    }
                }
                else
                {
                    if (_acompte != null)
                    {
                        tmpLoc.IdAcompte = svcAcompte.InsertAcompte(_acompte);
                    }
                }

                //DEPOT GARANTIE
                if (_IdDepotGarantieBeforUpdate > 0)
                {
                    if (_depotGarantie != null)
                    {
                        svcDepotGarantie.UpdateDepotGarantie(_depotGarantie);
                    }
                    else
                    {
                        DepotGarantie tmpDepotGarantie = new DepotGarantie();
                        tmpDepotGarantie.IdDepotGarantie = _IdDepotGarantieBeforUpdate;
                        svcDepotGarantie.DeleteDepotGarantie(tmpDepotGarantie);
                    }
                }
                else
                {
                    if (_depotGarantie != null)
                    {
                        tmpLoc.IdDepotGarantie = svcDepotGarantie.InsertDepotGarantie(_depotGarantie);
                    }
                }

                //TARIFICATION
                Tarification tarif = _tarification;
                // Same condition as in AddLocation. When it holds, an existing row is updated
                // under the old id or a new one is inserted; otherwise the rental's IdTarification
                // becomes 0 and the old row, if any, is deleted by id.
                if (_tarification != null && _tarification2018 != null && _tarification2018.ModeTarification != (short)Tarification2018ModeEnum.TarificationLibre)
                {
                    if (_IdTarificationBeforeUpdate > 0)
                    {
                        tarif.IdTarification = _IdTarificationBeforeUpdate;
                        svcTarification.UpdateTarification(tarif);
                    }
                    else
                    {
                        // Only a newly inserted tariff changes the rental's IdTarification; an
                        // updated one keeps the old id.
                        tarif.IdTarification = svcTarification.InsertTarification(tarif);
                        tmpLoc.IdTarification = tarif.IdTarification;
                    }
                }
                else
                {
                    tmpLoc.IdTarification = 0;
                    //on supprime l'ancien           
                    if (_IdTarificationBeforeUpdate > 0)
                    {
                        svcTarification.DeleteTarificationById(_IdTarificationBeforeUpdate);
                    }
                }

                //TARIF 2018
                if (_tarification2018 != null && _tarification2018.IdTarification2018 > 0)
                {
                    // Without _masterLoc, the 2018 tariff is handled as a per-rental one.
                    if (_masterLoc != null && _masterLoc.IdTarification2018Globale > 0)
                    {
                        // When the master has a global tariff, only that same tariff is updated
                        // from this rental; any other 2018 tariff passed in is dropped, and the
                        // one this rental had before is deleted.
                        if (_masterLoc.IdTarification2018Globale == _tarification2018.IdTarification2018)
                        {
                            _tarification2018.IdEvt = tmpLoc.IdEvenement;
                            _tarification2018.IdTarificationAuto_Loc = tmpLoc.IdTarification;
                            _tarification2018.IdTarification2018 = m_helpTarif2018.UpdateTarification2018(_tarification2018
                                , _IdTarification2018BeforeUpdate, _IdTarificationBeforeUpdate);
                        }
                        else
                        {
                            //suppression de l'ancien tarif
                            m_helpTarif2018.DeleteTarification2018(_IdTarification2018BeforeUpdate, _IdTarificationBeforeUpdate);
                            _tarification2018 = null;
                        }
                    }
                    else
                    {
                        // Without a global master tariff, the helper updates from the old 2018 and
                        // classic ids and returns the resulting id; a ForfaitGlobal result then
                        // becomes the master's global tariff.
                        _tarification2018.IdEvt = tmpLoc.IdEvenement;
                        _tarification2018.IdTarificationAuto_Loc = tmpLoc.IdTarification;
                        _tarification2018.IdTarification2018 = m_helpTarif2018.UpdateTarification2018(_tarification2018
                            , _IdTarification2018BeforeUpdate, _IdTarificationBeforeUpdate);

                        //check s'il faut mettre à jour le gloabal sur le masterloc
                        if (_masterLoc != null && _tarification2018.IdTarification2018 > 0 && _tarification2018.PorteeTarification == (short)Tarificatrion2018PorteeEnum.ForfaitGlobal)
                        {
                            _masterLoc.IdTarification2018Globale = _tarification2018.IdTarification2018;
                            svcMasterLocation.UpdateMasterLocation(_masterLoc);
                        }
                    }
                }
                else
                {
                    // Also reached when a 2018 tariff object is given but its IdTarification2018
                    // is still 0: the old tariff is deleted if there was one, and no new one is
                    // created here.
                    if (_IdTarification2018BeforeUpdate > 0)
                    {
                        //suppression de l'ancien tarif
                        m_helpTarif2018.DeleteTarification2018(_IdTarification2018BeforeUpdate, _IdTarificationBeforeUpdate);
                        _tarification2018 = null;
                    }
                }

                //Liste produits/accessoires
                if (_lstLienItemAccessoireEvtLouerBeforUpdate != null)
                {
                   // Old link rows are deleted only when the caller passes the previous list; with
                   // null, the rows below are inserted without that deletion.
                   svcLienItemAccessoireEvt.DeleteLienItemAccessoireEventByIdEvent(tmpLoc.IdEvenement);
                }                
               
                // on supprime les emplacements créés
                m_svcItem.DeleteEmplacementByIdEvt(tmpLoc.IdEvenement);

                // et on régénère les nouveaux emplacements
                List<int> lstIdItem = new List<int>();                
                // Emplacements were deleted just above on every call, then the id lists, link rows
                // and emplacements are regenerated from the current lines as in AddLocation; a
                // rental with no lines ends with no emplacements.
                tmpLoc.ListIdItemsLier.Clear();
                tmpLoc.ListIdAccessoiresLier.Clear();
                if (tmpLoc.LstItemAccessoireChantierLouer != null && tmpLoc.LstItemAccessoireChantierLouer.Count > 0)
                {                    
                    LienItemAccessoireChantierEtapeEvent tmpIAE_Item;
                    foreach (LienItemAccessoireChantierEtapeEvent linkIAevt in tmpLoc.LstItemAccessoireChantierLouer)
                    {
                        if (linkIAevt.IdItem > 0)
                        {
                            if (!tmpLoc.ListIdItemsLier.Contains(linkIAevt.IdItem))
                                tmpLoc.ListIdItemsLier.Add(linkIAevt.IdItem);
                        }

                        if (linkIAevt.IdAccessoire > 0)
                        {
                            if (!tmpLoc.ListIdAccessoiresLier.Contains(linkIAevt.IdAccessoire))
                                tmpLoc.ListIdAccessoiresLier.Add(linkIAevt.IdAccessoire);
                        }

                        tmpIAE_Item = new LienItemAccessoireChantierEtapeEvent();
                        tmpIAE_Item.IdAccessoire = linkIAevt.IdAccessoire;
                        tmpIAE_Item.IdItem = linkIAevt.IdItem;
                        tmpIAE_Item.IdEvenement = tmpLoc.IdEvenement;
                        tmpIAE_Item.QtyItemLouerInEvt = linkIAevt.QtyItemLouerInEvt;
                        svcLienItemAccessoireEvt.InsertLienItemAccessoireEvent(tmpIAE_Item);

                        if(!lstIdItem.Contains(linkIAevt.IdItem))
                        {
                            lstIdItem.Add(linkIAevt.IdItem);
                        }
                      

                    }

                    // creation d'emplacement
                    if (lstIdItem.Count > 0)
                    {
                        ItemEmplacement ItemEmpl = new ItemEmplacement();
                        foreach (int idItem in lstIdItem)
                        {
                            ItemEmpl = new ItemEmplacement();
                            ItemEmpl.IdItem = idItem;
                            ItemEmpl.IdAgence = tmpLoc.IdAgenceRetour;
                            ItemEmpl.TypeCreation = (short)ItemEmplacementTypeEnum.Retour_auto;
                            ItemEmpl.IdEvt = tmpLoc.IdEvenement;
                            ItemEmpl.DateAffectation = DateTime.Now;

                            m_svcItem.InsertEmplacement(ItemEmpl);
                        }

                    }
                }

                //update des list d'accessoire et d'item en memoire
                svcLocation.UpdateLocation(tmpLoc);

                return tmpLoc;
            }

            return null;
        }   

        /// <summary>
        /// Deletes a saved rental and what hangs off it: payment records and classic tariff by the
        /// ids on the rental, its 2018 tariff by event id, its link rows, its delivery with that
        /// delivery's tariff, lines and first alarm, its emplacements, and last the rental row. A
        /// null or unsaved rental does nothing.
        /// </summary>
        public void DeleteLocation(Location _loc)
        {
           
            if (_loc != null && _loc.IdEvenement > 0)
            {
                Location tmpLoc = _loc;

                //on supprime les cautions/arrhes/depot/tarifs/listeItemAccessoire associés
                if (tmpLoc.IdCaution > 0)
                {
                    Caution cautionToDelete = new Caution();
                    cautionToDelete.IdCaution = tmpLoc.IdCaution;
                    svcCaution.DeleteCaution(cautionToDelete);
                }

                if (tmpLoc.IdArrhes > 0)
                {
                    Arrhes arrhesTodelete = new Arrhes();
                    arrhesTodelete.IdArrhes = tmpLoc.IdArrhes;
                    svcArrhes.DeleteArrhes(arrhesTodelete);
                }

                if (tmpLoc.IdDepotGarantie > 0)
                {
                    DepotGarantie depotToDel = new DepotGarantie();
                    depotToDel.IdDepotGarantie = tmpLoc.IdDepotGarantie;
                    svcDepotGarantie.DeleteDepotGarantie(depotToDel);
                }

                if (tmpLoc.IdAcompte > 0)
                {
                    Acompte dacompteToDel = new Acompte();
                    dacompteToDel.IdAcompte = tmpLoc.IdAcompte;
                    svcAcompte.DeleteAcompte(dacompteToDel);
                }

                if (tmpLoc.IdTarification > 0)
                {
                    Tarification tarifToDel = new Tarification();
                    tarifToDel.IdTarification = tmpLoc.IdTarification;
                    svcTarification.DeleteTarification(tarifToDel);
                }

                // The 2018 tariff is removed by event id rather than by a tariff id held on the
                // rental.
                m_helpTarif2018.DeleteTarification2018ByIdEvt(tmpLoc.IdEvenement);

                svcLienItemAccessoireEvt.DeleteLienItemAccessoireEventByIdEvent(tmpLoc.IdEvenement);

                //on recup les livraison associee à la location
                LienEvenementList lstLinkEvt = new LienEvenementList();
                Livraison tmpLivr = null;
                // Only the first child of the rental is treated as its delivery.
                lstLinkEvt = svcLienEvt.GetListLienEvenementByIdParent(tmpLoc.IdEvenement);
                if (lstLinkEvt.Count > 0)
                {
                    tmpLivr = new Livraison();
                    tmpLivr = svcLivraison.GetLivraisonByIdEvt(lstLinkEvt[0].EvtEnfant);
                }

                // s'il y a une livraison associe on l'efface
                if (tmpLivr != null)
                {
                    //on efface d'abord la tarification, les items à livrer et l'alarme associée
                    if (tmpLivr.IdTarification > 0)
                    { 
                        Tarification tarifToDel = new Tarification(); 
                        tarifToDel.IdTarification = tmpLivr.IdTarification;
                        svcTarification.DeleteTarification(tarifToDel);
                    }

                    svcLienItemAccessoireEvt.DeleteLienItemAccessoireEventByIdEvent(tmpLivr.IdEvenement);


                    LienEvenementList lstLinkLivrEvt = svcLienEvt.GetListLienEvenementByIdParent(tmpLivr.IdEvenement);
                    // Only the delivery's first child is deleted as an alarm, through the alarm
                    // service by id, before the delivery's own links are removed.
                    if (lstLinkLivrEvt.Count > 0)
                    {
                        // à ce niveau, on a donc pas de lien entre l'evt crée et les message il faudrait faire une class utilitaire pour delete alarme situé sur module outil                         
                        svcAlarme.DeleteAlarmeByIdEvt(lstLinkLivrEvt[0].EvtEnfant);
                        svcLienEvt.DeleteLienEvenementByIdEvtParent(tmpLivr.IdEvenement);
                    }

                    // The rental's own event links are removed only inside this branch, that is,
                    // when a delivery was found.
                    svcLienEvt.DeleteLienEvenementByIdEvtParent(tmpLoc.IdEvenement);

                    //on efface maintenant la livraison
                    svcLivraison.DeleteLivraison(tmpLivr);
                }
 
                // on supprime les emplacements créés
                m_svcItem.DeleteEmplacementByIdEvt(tmpLoc.IdEvenement);

                //on supprime maintenant la location
                svcLocation.DeleteLocation(tmpLoc);

            }
        }

        #endregion

        #region CONFLITS
        /// <summary>
        /// Checks whether the settings allow editing an event with these dates, compared with now.
        /// An event already started and not yet ended needs AutoriseModifEvtEnCours; one that
        /// started and ended before now needs AutoriseModifEvtAnterieur; one starting in the future
        /// is allowed. Each refusal appends a message to _messErr. With no settings the answer is
        /// false and no message is added.
        /// </summary>
        public bool CheckAutorisationModifEvtByAppContext(DateTime _dateDebut, DateTime _DateFin, ref StringBuilder _messErr)
        {
            bool autorisationModifEvt = true;
            if (m_AppContext != null)
            {
                if (_dateDebut < DateTime.Now && _DateFin > DateTime.Now)
                {
                    if (m_AppContext.AutoriseModifEvtEnCours == false)
                    {
                        _messErr.AppendLine("Votre paramétrage ne permet pas de modifier un évènement déjà commencé");
                        autorisationModifEvt = false;
                    }
                }
                else
                    if (_dateDebut < DateTime.Now && _DateFin < DateTime.Now)
                    {
                        if (this.AppContext.AutoriseModifEvtAnterieur == false)
                        {
                            _messErr.AppendLine("Votre paramétrage ne permet pas de modifier un évènement antérieur à la date du jour");
                            autorisationModifEvt = false;
                        }
                    }
            }
            else
            {
                autorisationModifEvt = false;
            }

            return autorisationModifEvt;
        }

        /// <summary>
        /// Returns true when the rental may go ahead and false when a stock or accessory conflict
        /// is found, with details appended to _messErr. The rental's stored rows, read by
        /// IdEvenement and not from its in-memory list, are compared with rows of the Location
        /// events returned for its start and end dates. A null rental, or no event for those dates,
        /// gives true.
        /// </summary>
        public bool CheckConflitLocation(Location _NewLoc, ref StringBuilder _messErr)
        {
            bool estOccupe = true;
            if (_NewLoc != null)
            {
                //1) get liste itemacc de la location concernée
                LienItemAccessoireList lstLienItemAccessoireNewLoc = GetLienItemAccessoireDelaLoc(_NewLoc);

                //2) on regarde la liste evt dont la date debut et fin sont planfifiees  = typeEvt = location
                EvenementList lstEvtDejaPlannifier = svcEvenement.GetEvenementListByTypeAndDate((int)EvenementTypeEnum.Location, _NewLoc.DateDebut, _NewLoc.DateFin);

                //je recupere que les loc qui sont déjà plannifier
                if (lstEvtDejaPlannifier != null && lstEvtDejaPlannifier.Count > 0)
                {
                    //3) on regarde si les différents items dans chque loc dejà planifie est deja utilise
                    LienItemAccessoireList lstLienItemAccessoireNewLocTmp = lstLienItemAccessoireNewLoc;

                    /// on recup les idevenement concernes
                    string listIdEvtCheck = GetListIdEvtDejaPlannifier(_NewLoc, lstEvtDejaPlannifier);
                    // The three comma-joined id lists go together into one service query, whose
                    // rows are the candidates weighed below.
                    string listidItemInNewLoc = GetListidItemInNewLoc(lstLienItemAccessoireNewLocTmp);
                    string listidAccInNewLoc = GetListidAccInNewLoc(lstLienItemAccessoireNewLocTmp);

                    //on recup les item accessoire des evenement
                    LienItemAccessoireChantierEventEtapeList lstEvtAccItemEnConflit = svcLienItemAccessoireEvt.GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(listIdEvtCheck, listidItemInNewLoc, listidAccInNewLoc);

                    // The quantity rule is used; the rental is passed as currentLoc so its own
                    // rows stay out of the totals.
                    estOccupe = CheckConflitLocationFinal_WidthQty(_NewLoc, lstEvtAccItemEnConflit, lstLienItemAccessoireNewLocTmp, ref _messErr);
                }
            }
            return estOccupe;
        }
        /// <summary>
        /// Turns the stored rows of a saved rental into LienItemAccessoire entries tagged with the
        /// Location activity and carrying the rented quantity; an unsaved rental or no rows gives
        /// an empty list, not null.
        /// </summary>
        public LienItemAccessoireList GetLienItemAccessoireDelaLoc(Location _NewLoc)
        {
            LienItemAccessoireList lstLienItemAccessoireNewLoc = new LienItemAccessoireList();
            if (_NewLoc != null && _NewLoc.IdEvenement > 0)
            {
                LienItemAccessoireChantierEventEtapeList lstLienItemAccessoireNewLocTmp = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_NewLoc.IdEvenement);

                if (lstLienItemAccessoireNewLocTmp != null && lstLienItemAccessoireNewLocTmp.Count > 0)
                {
                    LienItemAccessoire lienItemAccTmp;
                    foreach (LienItemAccessoireChantierEtapeEvent linkItemAcc in lstLienItemAccessoireNewLocTmp)
                    {
                        lienItemAccTmp = new LienItemAccessoire();
                        lienItemAccTmp.IdAccessoire = linkItemAcc.IdAccessoire;
                        lienItemAccTmp.IdItem = linkItemAcc.IdItem;
                        lienItemAccTmp.IdActivite = (short)(int)ActiviteTypeEnum.Location;
                        lienItemAccTmp.QtyItem = linkItemAcc.QtyItemLouerInEvt;
                        lstLienItemAccessoireNewLoc.Add(lienItemAccTmp);
                    }
                }
            }
            return lstLienItemAccessoireNewLoc;
        }
        /// <summary>
        /// Joins the planned event ids into "a,b,c" without the rental being checked. Example:
        /// events 12, 15 and 20 with rental 15 give "12,20". A rental without a positive id keeps
        /// all ids; empty input gives an empty string.
        /// </summary>
        private string GetListIdEvtDejaPlannifier(Location _Newloc, EvenementList _lstEvtDejaPlannifier)
        {
            string listIdEvtCheck = "";
            if (_lstEvtDejaPlannifier != null && _lstEvtDejaPlannifier.Count > 0)
            {
                //on stock les evt qui se chevauchent dans une liste idevt
                if (_Newloc != null && _Newloc.IdEvenement > 0)
                {
                    foreach (Evenement ev in _lstEvtDejaPlannifier)
                    {
                        if (ev.IdEvenement != _Newloc.IdEvenement)
                        {
                            if (listIdEvtCheck != "") listIdEvtCheck += ",";
                            listIdEvtCheck += ev.IdEvenement.ToString();
                        }
                    }
                }
                //cas de la location sans newloc .... plus utliser since 19/11/2018
                else
                {
                    foreach (Evenement ev in _lstEvtDejaPlannifier)
                    {
                        if (listIdEvtCheck != "") listIdEvtCheck += ",";
                        listIdEvtCheck += ev.IdEvenement.ToString();
                    }
                }
            }

            return listIdEvtCheck;
        }
        /// <summary>
        /// Joins positive accessory ids without removing duplicates: accessories 4, 4 and 9 give
        /// "4,4,9"; no accessory gives an empty string.
        /// </summary>
        private string GetListidAccInNewLoc(LienItemAccessoireList _lstLienItemAccessoireNewLoc)
        {
            string listidAccInNewLoc = "";
            if (_lstLienItemAccessoireNewLoc != null && _lstLienItemAccessoireNewLoc.Count > 0)
            {
                //on stock les ids d'accessoire dans la location à tester
                foreach (LienItemAccessoire link in _lstLienItemAccessoireNewLoc)
                {
                    if (link.IdAccessoire > 0)
                    {
                        if (listidAccInNewLoc != "") listidAccInNewLoc += ",";
                        listidAccInNewLoc += link.IdAccessoire.ToString();
                    }
                }
            }

            return listidAccInNewLoc;
        }
        /// <summary>
        /// Joins distinct positive item ids in first-seen order: items 3, 3, 0 and 7 give "3,7";
        /// the 0 is recorded as seen but never written.
        /// </summary>
        private string GetListidItemInNewLoc(LienItemAccessoireList _lstLienItemAccessoireNewLoc)
        {
            string listidItemInNewLoc = "";
            List<int> lstIdItemTmp = new List<int>();
            if (_lstLienItemAccessoireNewLoc != null && _lstLienItemAccessoireNewLoc.Count > 0)
            {
                //on stock les ids d'item dans la location à tester

                foreach (LienItemAccessoire link in _lstLienItemAccessoireNewLoc)
                {
                    if (!lstIdItemTmp.Contains(link.IdItem))
                    {
                        lstIdItemTmp.Add(link.IdItem);
                        if (link.IdItem > 0)
                        {
                            if (listidItemInNewLoc != "") listidItemInNewLoc += ",";
                            listidItemInNewLoc += link.IdItem.ToString();
                        }
                    }
                }
            }

            return listidItemInNewLoc;
        }

        /// <summary>
        /// Quantity-free conflict rule: a row of the candidate list sharing an item or accessory id
        /// with the rental counts as a conflict, and the message names the other rental and the
        /// item or accessory. Messages are collected locally and copied to _messErr only when a
        /// conflict was found.
        /// </summary>
        private bool CheckConflitLocationFinal(LienItemAccessoireChantierEventEtapeList _liEvtAccItemEnConflit, LienItemAccessoireList _lstLienItemAccessoireNewLoc, ref StringBuilder _messErr)
        {
            bool estOccupe = true;

            StringBuilder messErreurLoc = new StringBuilder();
            List<int> lstLocationById = new List<int>();
            Evenement evLoc = null;            
            if (_liEvtAccItemEnConflit != null && _liEvtAccItemEnConflit.Count > 0)
            {
                // on liste les item et accessoire en conflit
                foreach (LienItemAccessoireChantierEtapeEvent liEvtAccItemArecupererAuparavant in _liEvtAccItemEnConflit)
                {

                    //on parcours le lstLienItemAccessoireNewLoc à la recherche des idAccessoire ou item qui sont en conflits avec la loc d'avant + l'evenement
                    foreach (LienItemAccessoire liAccAArecup in _lstLienItemAccessoireNewLoc)
                    {
                        if (liEvtAccItemArecupererAuparavant.IdItem == liAccAArecup.IdItem)
                        {
                            // The other event is read again only when this row's event differs
                            // from the last one read, so consecutive rows of one event cost a
                            // single lookup.
                            if (evLoc == null || evLoc.IdEvenement != liEvtAccItemArecupererAuparavant.IdEvenement)
                            {
                                evLoc = svcEvenement.GetEvenementByIdEvt(liEvtAccItemArecupererAuparavant.IdEvenement);
                            }

                            if (evLoc != null)
                            {
                                // lstLocationById collects item ids, so each item is reported once
                                // however many rows conflict; accessories are reported for each
                                // matching row.
                                if (!lstLocationById.Contains(liAccAArecup.IdItem))
                                {
                                    lstLocationById.Add(liAccAArecup.IdItem);
                                    if (messErreurLoc.Length > 0)
                                    {
                                        messErreurLoc.AppendLine();
                                    }

                                    messErreurLoc.AppendLine("Conflit avec location n° " + evLoc.IdEvenement.ToString() + " (" + evLoc.Libelle + ") => " + m_svcItem.GetItemById(liAccAArecup.IdItem).Libelle + " déjà loué ");
                                }
                                estOccupe = false;
                            }
                        }

                        if (liEvtAccItemArecupererAuparavant.IdAccessoire == liAccAArecup.IdAccessoire)
                        {
                            if (evLoc == null || evLoc.IdEvenement != liEvtAccItemArecupererAuparavant.IdEvenement)
                            {
                                evLoc = svcEvenement.GetEvenementByIdEvt(liEvtAccItemArecupererAuparavant.IdEvenement);
                            }

                            if (evLoc != null)
                            {
                                if (messErreurLoc.Length > 0)
                                {
                                    messErreurLoc.AppendLine();
                                }
                                messErreurLoc.AppendLine("Conflit avec location n° " + evLoc.IdEvenement.ToString() + " (" + evLoc.Libelle + ") => accessoire " + svcAccessoire.GetAccessoireById(liAccAArecup.IdAccessoire).Libelle + " déjà loué ");
                            }
                            estOccupe = false;
                        }
                    }
                }

                if (!estOccupe)
                {
                    // erreur globale sur la location à tester/valider
                    _messErr.AppendLine(messErreurLoc.ToString());
                }
            }

            return estOccupe;
        }

        /// <summary>
        /// Quantity-based conflict rule. It first sums, per item, the quantities of candidate rows
        /// from events other than currentLoc; then for each row whose item the rental also uses, it
        /// flags a shortage when that sum plus the rental's quantity exceeds the item's StockQty.
        /// Example: stock 10, other rentals 7, this rental 4: 11 &gt; 10, so the message says 3 in
        /// stock and the result is false. Items with StockQty 0 or absent from the cache are never
        /// limited.
        /// </summary>
        private bool CheckConflitLocationFinal_WidthQty(Evenement currentLoc, LienItemAccessoireChantierEventEtapeList _liEvtAccItemEnConflit, LienItemAccessoireList _lstLienItemAccessoireNewLoc, ref StringBuilder _messErr)
        {
            bool estOccupe = true;

            string messErreurLoc = "";          
            Dictionary<int, int> lstItemToCumul = new Dictionary<int, int>();

            if (_liEvtAccItemEnConflit != null && _liEvtAccItemEnConflit.Count > 0)
            {
                if (m_AllItems == null || m_AllItems.Count == 0)
                {
                    // This reads m_AppContext.ModeClassementItem, so AppContext must be set before
                    // a conflict check gets here.
                    m_AllItems = m_svcItem.GetItemList(m_AppContext.ModeClassementItem);
                    if (m_AllItems == null)
                        m_AllItems = new ItemList();
                }


                // on cumul tout les item qui on deja été sorti 
                foreach (LienItemAccessoireChantierEtapeEvent liEvtAccItemArecupererAuparavant in _liEvtAccItemEnConflit)
                {
                    if (liEvtAccItemArecupererAuparavant.IdEvenement > 0 && liEvtAccItemArecupererAuparavant.IdItem > 0 && liEvtAccItemArecupererAuparavant.QtyItemLouerInEvt > 0)
                    {
                        // Rows of the rental itself are left out, and nothing is summed when
                        // currentLoc has no positive id.
                        if (liEvtAccItemArecupererAuparavant.IdEvenement != currentLoc.IdEvenement && currentLoc.IdEvenement > 0)
                        {
                            // Every qualifying line is summed, whatever its event.
                            if (lstItemToCumul.ContainsKey(liEvtAccItemArecupererAuparavant.IdItem))
                            {
                                int qtyAN = lstItemToCumul[liEvtAccItemArecupererAuparavant.IdItem];
                                lstItemToCumul[liEvtAccItemArecupererAuparavant.IdItem] = qtyAN + liEvtAccItemArecupererAuparavant.QtyItemLouerInEvt;
                            }
                            else
                            {
                                lstItemToCumul.Add(liEvtAccItemArecupererAuparavant.IdItem, liEvtAccItemArecupererAuparavant.QtyItemLouerInEvt);
                            }
                        }
                    }
                }

                // on liste les item et accessoire en conflit
                foreach (LienItemAccessoireChantierEtapeEvent liEvtAccItemArecupererAuparavant in _liEvtAccItemEnConflit)
                {
                    // on parcours le lstLienItemAccessoireNewLoc à la recherche des idAccessoire ou item qui sont en conflits avec la loc d'avant + l'evenement
                    foreach (LienItemAccessoire liAccAArecup in _lstLienItemAccessoireNewLoc)
                    {
                        // si le produit à le même Id
                        if (liEvtAccItemArecupererAuparavant.IdItem == liAccAArecup.IdItem)
                        {                            
                            //STOCK => temps vrai
                            Item tmpItem = m_AllItems.getById(liAccAArecup.IdItem);
                            if ( tmpItem != null && tmpItem.StockQty > 0)
                            {
                                int qtyEventTocumul;
                                // TryGetValue leaves 0 when no other event rents the item, so only
                                // the rental's own quantity is compared with the stock.
                                lstItemToCumul.TryGetValue(tmpItem.IdItem, out qtyEventTocumul);
                                int qtyEventCurrentTest = liAccAArecup.QtyItem;

                                if ((qtyEventTocumul + qtyEventCurrentTest) > tmpItem.StockQty)
                                {
                                    // The reported stock is what remains after the other events,
                                    // cut to an int by decimal.ToInt32; with others already above
                                    // stock it is negative.
                                    decimal qtyStockRestant = ( tmpItem.StockQty - (decimal)qtyEventTocumul);
                                    messErreurLoc += tmpItem.Libelle + " : Stock insufisant (" + decimal.ToInt32(qtyStockRestant).ToString() + " en stock)";
                                    estOccupe = false;
                                }
                            }
                        }

                        // Accessory checks run only while no conflict has been found yet and only
                        // when ControleAccessoire is on; an accessory shared with another event's
                        // row is reported with that event's number and label.
                        if (estOccupe)
                        {
                            if (m_AppContext.ControleAccessoire)
                            {
                                if (liEvtAccItemArecupererAuparavant.IdAccessoire > 0 && liEvtAccItemArecupererAuparavant.IdAccessoire == liAccAArecup.IdAccessoire)
                                {
                                    // currentLoc is reused here to hold the other event; the
                                    // summing loop that compared against it has already finished.
                                    if (currentLoc == null || currentLoc.IdEvenement != liEvtAccItemArecupererAuparavant.IdEvenement)
                                    {
                                        currentLoc = svcEvenement.GetEvenementByIdEvt(liEvtAccItemArecupererAuparavant.IdEvenement);
                                    }

                                    if (currentLoc != null)
                                    {
                                        if (messErreurLoc != "")
                                        {
                                            messErreurLoc += Environment.NewLine;
                                        }
                                        messErreurLoc += "Conflit avec location n° " + currentLoc.IdEvenement.ToString() + " (" + currentLoc.Libelle + ") => accessoire " + svcAccessoire.GetAccessoireById(liAccAArecup.IdAccessoire).Libelle + " déjà loué ";
                                    }
                                    estOccupe = false;
                                }
                            }
                        }
                    }
                }

                // All messages collected for this rental go to _messErr as one line prefixed with
                // " - ".
                if (!estOccupe)
                {
                    // erreur globale sur la location à tester/valider
                    _messErr.AppendLine(" - " + messErreurLoc);
                }
            }

            return estOccupe;
        }


        #endregion

        /// <summary>
        /// Methode utilisée pour prolonger automatiquement les location non cloturee si et seulement si il n'y a pas de contraintes de stock (aka. réservation)
        /// </summary>
        public bool ProlongeLocationNonCloturee(DateTime _DateDerniereProlongationAuto)
        {
            // Open rentals returned for the given last-prolongation date have their end moved to
            // the end of today, and the new range is checked by the authorisation and conflict
            // rules; on failure the old end is put back. The whole list, including unchanged
            // rentals, is then saved in one call, and a report message is inserted. Returns true
            // unless a service call throws.
            try
            {
                LocationList lstLocNonCloturee = svcLocation.GetLocationNonClotureeList(_DateDerniereProlongationAuto);

                if (lstLocNonCloturee != null && lstLocNonCloturee.Count > 0)
                {
                    // Each rental gets its own message buffer and a reset flag, so one refusal
                    // does not affect the next rental.
                    bool validationOK = true;
                    StringBuilder resultProlongeAuto = new StringBuilder("Rapport prolongation automatique location " + DateTime.Now.ToShortDateString());
                    DateTime dateFinSave;
                    foreach(Location tmpLoc in lstLocNonCloturee)
                    {
                        StringBuilder messErr = new StringBuilder();
                        validationOK = true;
                        dateFinSave = tmpLoc.DateFin;
                        // Midnight tomorrow minus one second: run at 10:00 on a day D, the new end
                        // is D at 23:59:59.
                        tmpLoc.DateFin = DateTime.Now.Date.AddDays(1).AddSeconds(-1);
                        validationOK = CheckAutorisationModifEvtByAppContext(tmpLoc.DateDebut, tmpLoc.DateFin, ref messErr);

                        //verifier s'il y a conflit durant l'extension de la location (controle item et accessoires)
                        if (validationOK)
                        {
                            // The conflict query uses the whole range up to the new end date, with
                            // the rental's stored rows.
                            validationOK = CheckConflitLocation(tmpLoc, ref messErr);
                        }

                        if (!validationOK)
                        {
                            //on prolonge pas !
                            tmpLoc.DateFin = dateFinSave;
                        }

                        // messErr is filled only by a refusal or a conflict, so a non-empty text
                        // marks a rental left at its old end date.
                        if (messErr.Length > 0)
                        {
                            resultProlongeAuto.AppendLine(messErr.ToString());
                            resultProlongeAuto.AppendLine();
                        }
                        else
                        {
                            resultProlongeAuto.AppendLine("Location n°" + tmpLoc.IdEvenement.ToString() + " prolongée avec succès");
                            resultProlongeAuto.AppendLine();
                        }
                    }

                    //maj des dates de fin de location
                    svcLocation.UpdateDateFinLocationNonCloturee(lstLocNonCloturee);

                    //on update le rapporte
                    Message resultProlongeAutoMess = new Message();
                    // The report is shown from midnight today until this time tomorrow, under type
                    // RapportProlongationAutoLoc.
                    resultProlongeAutoMess.StatutAffichage = true;
                    resultProlongeAutoMess.DateEvt = DateTime.Now;
                    resultProlongeAutoMess.DebutAffichage = DateTime.Now.Date;
                    resultProlongeAutoMess.FinAffichage = DateTime.Now.AddDays(1);
                    resultProlongeAutoMess.Titre = "Rapport prolongation auto location ( " + DateTime.Now.ToShortDateString() + ")";                    
                    resultProlongeAutoMess.TypeMessage = (int)MessageTypeEnum.RapportProlongationAutoLoc;

                    if (resultProlongeAuto.ToString().Length > 0)
                    {
                        resultProlongeAutoMess.Descriptif = resultProlongeAuto.ToString();
                    }
                    else
                    {
                        resultProlongeAutoMess.Descriptif = "Aucune information générée";
                    }

                    svcMessage.InsertMessage(resultProlongeAutoMess);

                }

                return true;
            }
            catch(Exception ex)
            {}

            return false;

        }
        #endregion

        #region GESTION LIVRAISON
        /// <summary>
        /// Returns the delivery linked to a saved rental as its first child event, with its rows
        /// loaded into LstLienItemAccessoireALivrer; null when the rental is unsaved, has no link,
        /// or the lookup returns null.
        /// </summary>
        public Livraison GetLivraisonDeLaLoc(Location _loc)
        {
            if (_loc != null && _loc.IdEvenement > 0)
            {
                Livraison LivrDelaLoc = null;
                LienEvenementList lstLivrLink = svcLienEvt.GetListLienEvenementByIdParent(_loc.IdEvenement);
                if (lstLivrLink != null && lstLivrLink.Count > 0)
                {
                   LivrDelaLoc =  svcLivraison.GetLivraisonByIdEvt(lstLivrLink[0].EvtEnfant);
                }

                if (LivrDelaLoc != null)
                {
                    LivrDelaLoc.LstLienItemAccessoireALivrer = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(LivrDelaLoc.IdEvenement);
                }
                return LivrDelaLoc;
            }

            return null;
        }

        /// <summary>
        /// Inserts a delivery: its tariff first (whenever one is given, with no mode condition,
        /// unlike rentals), then the delivery row, then one link row per line, then a second save
        /// for the rebuilt id lists. It then links the rental to the delivery and the delivery to
        /// the alarm, the chain that DeleteLocation and GetAlarmeDeLaLivraison follow.
        /// </summary>
        public Livraison AddLivraison(Livraison _tmpLivraison, Tarification _tarification, Alarme _alarme, Location _LocDelaLivr)
        {
            Livraison newLivr = _tmpLivraison;

            Tarification tarif = null;
            if (_tarification != null)
            {
                    tarif = _tarification;
                    tarif.IdTarification = svcTarification.InsertTarification(tarif);
            }

            if (tarif != null)
            {
                newLivr.IdTarification = tarif.IdTarification;
            }
            else
            {
                newLivr.IdTarification = 0;
            }

            // The delivery row is inserted before its lines so they can carry its new IdEvenement.
            newLivr.IdEvenement = svcLivraison.InsertLivraison(newLivr);

            newLivr.ListIdItemsLier.Clear();
            newLivr.ListIdAccessoiresLier.Clear();
            if (newLivr.LstLienItemAccessoireALivrer != null && newLivr.LstLienItemAccessoireALivrer.Count > 0)
            {
                LienItemAccessoireChantierEtapeEvent liaTosave;
                foreach (LienItemAccessoireChantierEtapeEvent linkIAevt in newLivr.LstLienItemAccessoireALivrer)
	            {
                    if (linkIAevt.IdItem > 0)
                    {
                        if (!newLivr.ListIdItemsLier.Contains(linkIAevt.IdItem))
                            newLivr.ListIdItemsLier.Add(linkIAevt.IdItem);
                    }
                    
                    if( linkIAevt.IdAccessoire>0)
                    {
                        if (!newLivr.ListIdAccessoiresLier.Contains(linkIAevt.IdAccessoire))
                            newLivr.ListIdAccessoiresLier.Add(linkIAevt.IdAccessoire);
                    }

		            // Delivery rows store accessory, item and event id only; no quantity is
		            // copied, unlike the rental rows.
		            liaTosave = new LienItemAccessoireChantierEtapeEvent();
                    liaTosave.IdAccessoire = linkIAevt.IdAccessoire;
                    liaTosave.IdItem = linkIAevt.IdItem;
                    liaTosave.IdEvenement = newLivr.IdEvenement;
                    svcLienItemAccessoireEvt.InsertLienItemAccessoireEvent(liaTosave);
	            }
            }

            // ATTENTION : on ne gere pas le lstItem , newLoc.ListIdAccessoiresLier, newLoc.ListIdItemsLier, il n'y a pas de creation forcement d'emplacement
            svcLivraison.UpdateLivraison(newLivr);
            // creation de la story de la livraison par rapport à la location
            if (_LocDelaLivr != null && _LocDelaLivr.IdEvenement > 0)
            {
                // Rental as parent, delivery as child: GetLivraisonDeLaLoc later takes the first
                // such child.
                svcLienEvt.InsertLienEvenement(_LocDelaLivr, newLivr);
            }

            // on creee l'alarme de rappel et on la met en story de la  livraison !
            if (_alarme != null)
            {
                // AddAlarme runs first so the alarm carries its new IdEvenement when the link is
                // inserted.
                AddAlarme(_alarme);
                svcLienEvt.InsertLienEvenement(newLivr, _alarme);
            }

            return newLivr;
        }

        /// <summary>
        /// Saves an edited delivery: the tariff is updated when an old id exists and inserted
        /// otherwise, the rows are rewritten, and the delivery is saved. The alarm is then added,
        /// updated or deleted by the same four cases as a rental's payment records, with
        /// _IdAlarmeBeforUpdate as the old id.
        /// </summary>
        public Livraison UpdateLivraison(Livraison _Livraison, Tarification _tarification, int _idTarificationBeforUpdate, LienItemAccessoireChantierEventEtapeList _lstLienItemAccessoireEvtALivrerBeforUpdate, Alarme _alarme, int _IdAlarmeBeforUpdate)
        {
             Livraison tmpLivr = _Livraison;

             Tarification tarif = null;
             if (_tarification != null)
             {
                 tarif = _tarification;
                 if (_idTarificationBeforUpdate > 0)
                 { 
                    // The update uses the tariff object as given; its IdTarification is not
                    // replaced by _idTarificationBeforUpdate, unlike in the rental update.
                    svcTarification.UpdateTarification(tarif); 
                 }
                 else
                 {
                     tarif.IdTarification = svcTarification.InsertTarification(tarif);
                 }
             }

             if (tarif != null)
             {
                 tmpLivr.IdTarification = tarif.IdTarification;
             }
             else
             {
                 tmpLivr.IdTarification = 0;
             }            

             //Liste produits/accessoires
             if (_lstLienItemAccessoireEvtALivrerBeforUpdate != null)
             {
                 // As for rentals, old rows are deleted only when the previous list is passed.
                 svcLienItemAccessoireEvt.DeleteLienItemAccessoireEventByIdEvent(tmpLivr.IdEvenement);
             }

             //ListIdItemsLier + ListIdAccessoiresLier...useless                     dans le cas d'une livraison
             tmpLivr.ListIdItemsLier.Clear();
             tmpLivr.ListIdAccessoiresLier.Clear();
             if (tmpLivr.LstLienItemAccessoireALivrer != null && tmpLivr.LstLienItemAccessoireALivrer.Count > 0)
             {
                 LienItemAccessoireChantierEtapeEvent tmpIAE_Item;
                 foreach (LienItemAccessoireChantierEtapeEvent linkIAevt in tmpLivr.LstLienItemAccessoireALivrer)
                 {
                     if (linkIAevt.IdItem > 0)
                     {
                         if (!tmpLivr.ListIdItemsLier.Contains(linkIAevt.IdItem))
                             tmpLivr.ListIdItemsLier.Add(linkIAevt.IdItem);
                     }

                     if (linkIAevt.IdAccessoire > 0)
                     {
                         if (!tmpLivr.ListIdAccessoiresLier.Contains(linkIAevt.IdAccessoire))
                             tmpLivr.ListIdAccessoiresLier.Add(linkIAevt.IdAccessoire);
                     }

                     tmpIAE_Item = new LienItemAccessoireChantierEtapeEvent();
                     tmpIAE_Item.IdAccessoire = linkIAevt.IdAccessoire;
                     tmpIAE_Item.IdItem = linkIAevt.IdItem;
                     tmpIAE_Item.IdEvenement = tmpLivr.IdEvenement;
                     svcLienItemAccessoireEvt.InsertLienItemAccessoireEvent(tmpIAE_Item);
                 }
             }
           
             // on maj les champs de la table livraison 
             svcLivraison.UpdateLivraison(tmpLivr);

             // on regarde la gestion de l'alarme: ajout , modif ou suppression
             Alarme alarmToSave = _alarme;
             // An alarm added here is also linked as a child of the delivery; an updated one keeps
             // whatever link it already had.
             if (_IdAlarmeBeforUpdate > 0)
             { 
                 if (_alarme != null) 
                 {
                     UpdateAlarme(_alarme);
                 }
                 else
                 {
                     Alarme alarmToDel = new Alarme();
                     alarmToDel.IdEvenement = _IdAlarmeBeforUpdate;
                     DeleteAlarme(alarmToDel);
                 }
             }
             else
             {
                 if (alarmToSave != null)
                 {
                     AddAlarme(_alarme);
                     svcLienEvt.InsertLienEvenement(tmpLivr, alarmToSave);
                 }
             }          

             return tmpLivr;
        }

        /// <summary>
        /// Deletes a delivery's tariff, its item rows and every child event as an alarm (alarm row
        /// and message link), then the delivery itself; nothing happens for a null or unsaved
        /// delivery.
        /// </summary>
        public void deleteLivraison(Livraison _livr)
        {
            if (_livr != null && _livr.IdEvenement > 0)
            { 
                Livraison tmpLivr = _livr;             
             
                if (tmpLivr.IdTarification > 0)
                {
                    Tarification tarifToDel = new Tarification();
                    tarifToDel.IdTarification = tmpLivr.IdTarification;
                    svcTarification.DeleteTarification(tarifToDel);
                }

                svcLienItemAccessoireEvt.DeleteLienItemAccessoireEventByIdEvent(tmpLivr.IdEvenement);

                LienEvenementList lstLinkLivrEvt = svcLienEvt.GetListLienEvenementByIdParent(tmpLivr.IdEvenement);
                if (lstLinkLivrEvt != null && lstLinkLivrEvt.Count > 0)
                {
                    //à ce niveau, on a donc pas de lien entre l'evt crée et les message il faudrait faire une class utilitaire pour delete alarme situé sur module outil 
                    foreach (LienEvenement lienEvt in lstLinkLivrEvt)
                    {
                        DeleteAlarme(lienEvt.EvtEnfant);
                    }
                }

                //on supprime maintenant la livraison
                svcLivraison.DeleteLivraison(tmpLivr);

            }
        }
       
        /// <summary>
        /// Copies a delivery for another rental and stores it through AddLivraison, which also
        /// links it to that rental. Ids are reset to 0 so fresh rows are inserted. The tariff is a
        /// copy of the stored one, the alarm a copy of the delivery's alarm when it has exactly
        /// one, and the lines come from the target rental's rows, not the source delivery's.
        /// Returns null if either argument is null.
        /// </summary>
        public Livraison CloneLaLivraison(Livraison _LivraisonACloner, Location _tmpLocation)
        {
            Livraison newLivrClone = null;

            if (_LivraisonACloner != null && _tmpLocation != null)
            {
                //on clone d'abord la livraison
                newLivrClone = _LivraisonACloner.CloneThisLivraison() as Livraison;
                // Label example: rental 42 labelled "Chantier" gives "Livraison location n° 42
                // (Chantier)".
                newLivrClone.Libelle = "Livraison location n° " + _tmpLocation.IdEvenement.ToString() + "  (" + _tmpLocation.Libelle + ")";
                newLivrClone.IdEvenement = 0;
                newLivrClone.IdEvt = 0;

                Tarification TarifLivrClone = null;
                if (_LivraisonACloner.IdTarification > 0)
                {
                    TarifLivrClone = svcTarification.GetTarificationByIdTarification(_LivraisonACloner.IdTarification).CloneThisTarification() as Tarification;
                }
                // Cleared so the source tariff id is not kept; when a tariff copy exists,
                // AddLivraison inserts it and sets the new id.
                newLivrClone.IdTarification = 0;

                //on recherche l'alarme de la livraison s'il y a en une
                Alarme tmpAlarme = GetAlarmeDeLaLivraison(_LivraisonACloner);
                Alarme alarmeLivrClone = null;
                if (tmpAlarme != null && tmpAlarme.IdEvenement > 0)
                {
                    // The alarm copy's ids are reset so AddAlarme inserts it as a new alarm with
                    // its own message.
                    alarmeLivrClone = tmpAlarme.CloneThisAlarme() as Alarme;
                    alarmeLivrClone.Libelle = "Livraison de la location n° " + _tmpLocation.IdEvenement.ToString();
                    alarmeLivrClone.IdEvenement = 0;
                    alarmeLivrClone.IdEvt = 0;
                }

                //on recherche la liste des lien item accessoire , normalement le même que la loc concernée
                newLivrClone.LstLienItemAccessoireALivrer = svcLienItemAccessoireEvt.GetLienItemAccessoireEventListByIdEvent(_tmpLocation.IdEvenement);

                //enregistrer la nouvelle livraison avec ses composants:Tarification
                newLivrClone = AddLivraison(newLivrClone, TarifLivrClone, alarmeLivrClone, _tmpLocation);

            }


            return newLivrClone;
        }

        #endregion

        #region GESTION ALARME
        /// <summary>
        /// Collects the delivery's child event ids and reads an alarm only when there is exactly
        /// one; none or several give null, as does an unsaved delivery.
        /// </summary>
        public Alarme GetAlarmeDeLaLivraison(Livraison _livraison)
        {
            if (_livraison != null && _livraison.IdEvenement > 0)
            {
                  //on recherche les alarmes de la livrasison
                List<int> lstTmpLienEvt = new List<int>();
                foreach (LienEvenement evt in svcLienEvt.GetListLienEvenementByIdParent(_livraison.IdEvenement))
                {
                    lstTmpLienEvt.Add(evt.EvtEnfant);
                }

                Alarme alarmeLivrTmp = null;
                if (lstTmpLienEvt.Count == 1)
                {
                    alarmeLivrTmp = svcAlarme.GetAlarmeByIdEvt(lstTmpLienEvt[0]);
                }

                return alarmeLivrTmp;
            }

            return null;
        }
        /// <summary>
        /// Inserts the alarm, then creates a displayed message titled with the alarm label whose
        /// start, end and event date all equal the trigger date, and records the pair in the
        /// message/event link table. Null input returns null with nothing stored.
        /// </summary>
        public Alarme AddAlarme(Alarme _alarm)
        {
            Alarme newAlarm = _alarm;
            if (newAlarm != null)
            {
                    // on enregistre l'alarme
                    newAlarm.IdEvenement = svcAlarme.InsertAlarme(newAlarm);

                    //on créee le message associé
                    Message messageAlarme = new Message();
                    messageAlarme.Titre = newAlarm.Libelle;
                    messageAlarme.TypeMessage = (int)MessageTypeEnum.Alarme; // en dur mais vient de l'api
                    messageAlarme.DebutAffichage = newAlarm.DateDeclenchement;
                    messageAlarme.FinAffichage = newAlarm.DateDeclenchement;
                    messageAlarme.DateEvt = newAlarm.DateDeclenchement;
                    messageAlarme.StatutAffichage = true;
                    messageAlarme.IdMessage = svcMessage.InsertMessage(messageAlarme); 

                    // on flag le message sur la table linkmessageevt
                    svcLienMessageEvt.InsertLienMessageEvt(newAlarm.IdEvenement, messageAlarme.IdMessage); 
            }            
             
            return newAlarm;
        }

        /// <summary>
        /// Saves the alarm, drops its message link, then builds a new message from the current
        /// label and trigger date and links that one; the earlier message row is not deleted here.
        /// Null or unsaved alarms are returned untouched.
        /// </summary>
        public Alarme UpdateAlarme(Alarme _alarm)
        {
            Alarme alarmToUpdate = _alarm;
            if (alarmToUpdate != null && alarmToUpdate.IdEvenement > 0)
            {
                    svcAlarme.UpdateAlarme(alarmToUpdate);

                    //on delete le lien msg evenement pour cette alarme , on va pas le recréer
                    svcLienMessageEvt.DeleteLienMessageEvtByIdEvt(alarmToUpdate.IdEvenement);

                    //on créee le message associé
                    Message messageAlarme = new Message();
                    messageAlarme.Titre = alarmToUpdate.Libelle;
                    messageAlarme.TypeMessage = (int)MessageTypeEnum.Alarme; // en dur mais vient de l'api
                    messageAlarme.DebutAffichage = alarmToUpdate.DateDeclenchement;
                    messageAlarme.FinAffichage = alarmToUpdate.DateDeclenchement;
                    messageAlarme.DateEvt = alarmToUpdate.DateDeclenchement;
                    messageAlarme.StatutAffichage = true;
                    messageAlarme.IdMessage = svcMessage.InsertMessage(messageAlarme);

                    // on flag le message sur la table linkmessageevt
                    svcLienMessageEvt.InsertLienMessageEvt(alarmToUpdate.IdEvenement, messageAlarme.IdMessage); 
            }            
          
            return alarmToUpdate;       
        }

        /// <summary>
        /// Deletes by object, then removes the message link keyed by the alarm's event id.
        /// </summary>
        public void DeleteAlarme(Alarme _alarm)
        {
            if (_alarm != null && _alarm.IdEvenement > 0)
            {
                 svcAlarme.DeleteAlarme(_alarm);                
                svcLienMessageEvt.DeleteLienMessageEvtByIdEvt(_alarm.IdEvenement);                
            }
        }

        /// <summary>
        /// Id-based variant for when only child event ids are known, as in deleteLivraison; a
        /// non-positive id does nothing.
        /// </summary>
        public void DeleteAlarme(int _idAlarme)
        {
            if (_idAlarme > 0)
            {
                svcAlarme.DeleteAlarmeByIdEvt(_idAlarme);
                svcLienMessageEvt.DeleteLienMessageEvtByIdEvt(_idAlarme);
            }
        }


        #endregion

        #endregion
    }
}
