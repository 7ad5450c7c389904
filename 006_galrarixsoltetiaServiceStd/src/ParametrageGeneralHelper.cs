/*
 * Builds the application context, a ParametrageGeneral record, when the program opens, and
 * refreshes its cached lists afterwards. The constructor creates each service through
 * ServiceFactory. GetAppContext then reads the AppContext record and fills in labels, displayed
 * group ids, client info, the colour set, the registered and logged-in users, and the item,
 * agency, placement and site lists. The Refresh methods write into the context they are given. The
 * placement refresh reads the item and agency lists, so those two must be loaded first.
 * UpdateAppContext writes the context and its colour set back.
 */
using System;
using System.Collections.Generic;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ParametrageGeneralHelper
	{
        #region Variables
        //variable du service 
        private IServiceParametrageGeneral svcParametrageGeneral;
        private IServiceGenericItemLibelle svcGenericItemLibelle;
        private IServiceDisplayItemGroup svcDisplay;
        private IServiceClient   			svcClient;
        private IServiceJeuCouleur svcJeuCouleur  ; 
        private IServiceInstaller           svcInstaller;
        private IServiceUtilisateur 		svcUtilisateur;
        private IServiceAgence svcAgence;
        private IServiceItem svcItem;
        private IServiceChantier            svcChantier;
        /// <summary>
        /// Created when the field is initialised, before the constructor runs; its only use is the
        /// internet connection check in GetAppContext.
        /// </summary>
        private VPShelper m_HelperVPS = new VPShelper();
        #endregion
        #region Constructeur
        /// <summary>
        /// The services must be created here before any public method runs, because every method
        /// uses the service fields without checking them for null.
        /// </summary>
        public ParametrageGeneralHelper()
		{
			InitialiseInterface();
		}
        #endregion
        #region Méthodes publiques

        /// <summary>
        /// Récupère les données nécessaires à l'ouverture de l'applicatif
        /// </summary>
        /// <param name="_idUserLogged"></param>
        /// <returns></returns>
        public ParametrageGeneral   GetAppContext(int _idUserLogged)
		{
            // Returns null when the AppContext record is missing, and all of the filling-in below
            // is skipped in that case.
            ParametrageGeneral pg = svcParametrageGeneral.GetParametrageGeneralById((short)EnumParametrageGeneral.AppContext);
            if(pg != null)
            {
                pg.GenericItemLibelleParam = svcGenericItemLibelle.GetGenericItemLibelleByIdConfig((short)GenericItemConfigEnum.ConfigBase);
                pg.DisplayedIdtemGroupList = GetDisplayedItemId();
                pg.ClientUserLogiciel = svcClient.GetInfosUserLogiciel();
                pg.JeuCouleur = svcJeuCouleur.GetJeuCouleurByIdJeuCouleur((int)JeuCouleurEnum.jeuCouleurNumero1);
                // A registered user id of 0 or less means no registration is known, so
                // CurrentUserRegister is left as it came from the record.
                int idUserReg = svcInstaller.GetXMLInfosRegisterUserId();
                string RegUserPwd = svcInstaller.GetGenericXMLChampString("RegisterUserPwd");
                if (idUserReg > 0)
                {
                    // With a connection, the registered user is fetched through the installer
                    // service using the stored password. Otherwise the locally stored XML copy is
                    // read without a password check and, if found, marked as offline.
                    if (m_HelperVPS.CheckForInternetConnection())
                    {
                        pg.CurrentUserRegister = svcInstaller.GetUserRegisterInVpsByIdOrMailOrLogin(idUserReg.ToString(), RegUserPwd, false);
                    }
                    else
                    {
                        // on tente de lire les infos de base de l'utilisateur en cours (pas de vérification de pwd)
                        pg.CurrentUserRegister = svcInstaller.GetXMLInfosRegisterUserForOffline();
                        if (pg.CurrentUserRegister != null) { pg.CurrentUserRegister.EstEnModeOffline = true; }
                    }
                }
                // The logged-in user is loaded only when user management is switched on and a
                // positive id was passed in.
                if (pg.GererUtilisateur)
                {
                    if (_idUserLogged > 0)
						pg.CurrentUtilisateur = svcUtilisateur.GetUtilisateurById(_idUserLogged, false);
                }
                //Load all ITem list 
                RefreshOrLoadListAllItem(pg);
                // Items and agencies must be loaded before the placement refresh below, because
                // that refresh reads LstAllItem.Count and looks up agency labels.
                RefreshOrLoadListAllAgence(pg);
                
                // emplacement des items à ce jour
                RefreshOrLoadEmplacmentItem(pg, DateTime.Now);
                RefreshOrLoadListAllChantier(pg);
            }
            return   pg;
		}

        /// <summary>
        /// Retourne la liste des groupes d'item à afficher
        /// </summary>
        private List<int> GetDisplayedItemId()
        {
            // Stays null unless at least one group is displayed, so callers get null rather than
            // an empty list when nothing is shown. For example, groups 3 (shown), 5 (hidden) and 7
            // (shown) give [3, 7].
            List<int> ret = null;
            DisplayItemGroupList lst = svcDisplay.GetDisplayItemGroupList();
            if (lst != null && lst.Count > 0)
            {
                foreach (DisplayItemGroup displayItemGroup in lst)
                {
                    if (displayItemGroup.Display)
                    {
                        if (ret == null)
                        {
                            ret = new List<int>();
                        }
                        ret.Add(displayItemGroup.IdGroup);
                    }
                }
            }
            return ret;
        }
        
        /// <summary>
		/// Modifie le contexte logiciel
		/// </summary>
		/// <param name="_appContext"></param>
		public void UpdateAppContext(ParametrageGeneral _appContext)
		{
			// Saves the context record and then its colour set, taken from _appContext.JeuCouleur,
			// as two separate service calls; neither int result is used.
			svcParametrageGeneral.UpdateParametrageGeneral(_appContext);
            svcJeuCouleur.UpdateJeuCouleur(_appContext.JeuCouleur);
        }

        /// <summary>
        /// A null context is ignored. A null item list from the service is replaced by an empty
        /// ItemList, so later code can read LstAllItem.Count without a null check.
        /// </summary>
        public void RefreshOrLoadListAllItem(ParametrageGeneral _appContext)
        {
            if (_appContext != null)
            {
                _appContext.LstAllItem = svcItem.GetItemList(_appContext.ModeClassementItem);
                if (_appContext.LstAllItem == null) _appContext.LstAllItem = new ItemList();
            }
        }
        /// <summary>
        /// Same rule as for items: a null agency list becomes an empty AgenceList.
        /// </summary>
        public void RefreshOrLoadListAllAgence(ParametrageGeneral _appContext)
        {
            if (_appContext != null)
            {
                _appContext.LstAllAgence = svcAgence.GetAgenceList();
                if (_appContext.LstAllAgence == null) _appContext.LstAllAgence = new AgenceList();
            }
        }
        /// <summary>
        /// A newly constructed ChantierFiltre is passed with its default values, and a null result
        /// becomes an empty ChantierList.
        /// </summary>
        public void RefreshOrLoadListAllChantier(ParametrageGeneral _appContext)
        {
            if (_appContext != null)
            {
                ChantierFiltre filtre =new ChantierFiltre();
                _appContext.LstAllChantier = svcChantier.GetChantierList(filtre);
                if (_appContext.LstAllChantier == null) _appContext.LstAllChantier = new ChantierList();
            }
        }


        /// <summary>
        /// Finds the last known placement of every loaded item at the given date, using now when no
        /// date is passed, and fills in the agency and item labels.
        /// </summary>
        public void RefreshOrLoadEmplacmentItem(ParametrageGeneral _appContext, DateTime? _dateEffet = null)
        {
            if (_appContext != null)
            {
                if (_dateEffet == null)
                {
                    _dateEffet = DateTime.Now;
                }
                // Depends on LstAllItem not being null, which RefreshOrLoadListAllItem ensures. An
                // empty item list sets the placement list to an empty ItemEmplacementList.
                if (_appContext.LstAllItem.Count > 0)
                {
                    // For example, loaded items with ids 4 and 9 build the list [4, 9], which is
                    // sent to GetDernierEmplacementItem.
                    List<int> lstIdItem = new List<int>();
                    foreach (var itm in _appContext.LstAllItem)
                    {
                        lstIdItem.Add(itm.IdItem);
                    }
                    // When no agencies are loaded, lstAllCurrentAgenceItem is not assigned here
                    // and keeps whatever it held before.
                    if(_appContext.LstAllAgence != null && _appContext.LstAllAgence.Count >0)
                    {
                        // la liste de tous les items(ex machineitem), sur toutes les agences
                        _appContext.lstAllCurrentAgenceItem = svcItem.GetDernierEmplacementItem(lstIdItem, _dateEffet.Value);
                        // on assigne les libellés
                        if (_appContext.lstAllCurrentAgenceItem != null && _appContext.lstAllCurrentAgenceItem.Count > 0)
                        {
                            foreach (var itemEm in _appContext.lstAllCurrentAgenceItem)
                            {
                                // Each placement looks up its agency, and then its item, in the
                                // cached lists; when an entry is missing it gets a fixed
                                // placeholder label instead.
                                if (_appContext.LstAllAgence.GetById(itemEm.IdAgence) != null)
                                {
                                    itemEm.LibelleAgence = _appContext.LstAllAgence.GetById(itemEm.IdAgence).Libelle;
                                }
                                else
                                {
                                    itemEm.LibelleAgence = "agence non trouvée";
                                }
                                if (_appContext.LstAllItem.getById(itemEm.IdItem) != null)
                                {
                                    itemEm.LibelleItem = _appContext.LstAllItem.getById(itemEm.IdItem).Libelle;
                                }
                                else
                                {
                                    itemEm.LibelleItem = "item non trouvé";
                                }
                            }
                        }
                    }
                }
                else
                {
                    _appContext.lstAllCurrentAgenceItem = new ItemEmplacementList();
                }
            }
        }

        #endregion
        #region Méthodes privées
        /// <summary>
		/// Initialise les interfaces métiers :
		/// </summary>
		private void InitialiseInterface()
        {
            // This is the only place in the class where the service fields are assigned.
            svcParametrageGeneral               = ServiceFactory.CreateServiceParametrageGeneral();
            svcGenericItemLibelle               = ServiceFactory.CreateServiceGenericItemLibelle();
            svcDisplay                          = ServiceFactory.CreateServiceDisplayItemGroup();
            svcClient                           = ServiceFactory.CreateServiceClient();
            svcJeuCouleur                       = ServiceFactory.CreateServiceJeuCouleur();
            svcInstaller                        = ServiceFactory.CreateServiceInstaller();
            svcUtilisateur                      = ServiceFactory.CreateServiceUtilisateur();
            svcAgence                           = ServiceFactory.CreateServiceAgence();
            svcItem                             = ServiceFactory.CreateServiceItem();
            svcChantier                         = ServiceFactory.CreateServiceChantier();
        }
        #endregion

    }
}
