/*
 * Builds and maintains the pricing records for an event: quote packages (Forfait2018) with their
 * lines, base item rates read from a cached rate list, and Tarification2018 records, which are
 * either free-form lines or linked to an automatic pricing record kept by a second pricing
 * service. Create, update and delete calls write headers before lines, because the lines need the
 * header id that the insert returns. When the application context enables linked locations, each
 * create, update or delete also runs the master-pricing logic. That logic lets one global-package
 * pricing stand for every location under the same master location, by flagging the others as
 * managed by their parent. The caches and the app context live on the instance and are loaded
 * lazily on first use.
 */
using System;

using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;
using galrarix.soltetia.ServiceStd;
using System.Diagnostics; 

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Each instance keeps its own rate cache and app context, so two instances can give different
    /// answers after the stored data changes.
    /// </summary>
    public class Tarification2018Helper
    {
        #region ATTRIBUTS

        /// <summary>
        /// Service proxies come from ServiceFactory in the constructor; the three calls below use
        /// them to reach storage and pass a null second argument on every call.
        /// </summary>
        private ITarification2018Service        m_svcTarification2018;
        private IServiceTarification            m_svcTarification;
        private IServiceTarificationSpecifique  m_svcTarificationSpecifique;
        private IServiceItem                    m_svcItem;
        private IserviceLocation                m_svcLocation;
        private IServiceMasterLocation          m_svcMasterLocation;
        private IServiceEvenement               m_svcEvt;


        /// <summary>
        /// Rate cache filled on demand by GetTarifBaseInFicheArticle; hidden from the debugger
        /// view.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private TarifsBaseItemList      m_LstTarifBaseItem;
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private ItemList                m_LstAllItem;
        /// <summary>
        /// Lazily loaded with GetAppContext(0) by the master-pricing methods when still null; its
        /// UseLocationLiee flag turns the linked-location logic on or off.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private ParametrageGeneral      m_AppContext;
        
        #endregion ATTRIBUTS

        #region PROPERTIES
        /// <summary>
        /// Lets a caller preload or reset the rate cache; setting it to null or to an empty list
        /// makes the next GetTarifBaseInFicheArticle call reload it from the service.
        /// </summary>
        public TarifsBaseItemList LstTarifBaseItem
        {
            get { return m_LstTarifBaseItem; }
            set { m_LstTarifBaseItem = value; }
        }

        public ItemList LstAllItem
        {
            get { return m_LstAllItem; }
            set { m_LstAllItem = value; }
        }
        
        /// <summary>
        /// Setting this before a create, update or delete lets the master-pricing logic use the
        /// given settings instead of loading them with GetAppContext(0).
        /// </summary>
        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }

        #endregion PROPERTIES

        #region CONSTRUCTEUR

        /// <summary>
        /// Only the service proxies are created here; the caches stay null until first use.
        /// </summary>
        public Tarification2018Helper()
        {
            m_svcTarification2018           = ServiceFactory.CreateTarification2018Service();
            m_svcTarification               = ServiceFactory.CreateServiceTarification();
            m_svcTarification2018           = ServiceFactory.CreateTarification2018Service();
            m_svcItem                       = ServiceFactory.CreateServiceItem();
            m_svcLocation                   = ServiceFactory.CreateServiceLocation();
            m_svcMasterLocation             = ServiceFactory.CreateServiceMasterLocation();
        }

        #endregion CONSTRUCTEUR

        /// <summary>
        /// Runs before the constructor body as a field initializer; used only to load m_AppContext
        /// when it is still null.
        /// </summary>
        private ParametrageGeneralHelper m_helperAppContext = new ParametrageGeneralHelper();

        // GESTION DES DEVIS

        public Forfait2018 GetForfaitCompletByIdForfait(int _idForfait)
        {
            Forfait2018 forfait = null;
            // Returns null for an id of zero or less, and also when the service finds no package
            // or returns one with a different id.
            if (_idForfait > 0)
            {
                forfait = m_svcTarification2018.GetForfaitByIdForfait(_idForfait, null);
                if (forfait != null && forfait.IdForfait == _idForfait)
                {
                    // Lines are read separately from the header, and a null result is swapped for
                    // an empty list so callers can enumerate LignesForfait without a null check.
                    forfait.LignesForfait = m_svcTarification2018.GetListLigneForfaitByIdForfait(_idForfait, null);
                    if (forfait.LignesForfait == null)
                    {
                        forfait.LignesForfait = new Forfait2018LigneList();
                    }
                }
            }
            return forfait;
        }

        public Forfait2018 CreateForfait2018(Forfait2018 _f)
        {
            // A null LignesForfait list skips the whole save, header included; an empty list still
            // saves the header.
            if (_f != null && _f.LignesForfait != null)
            {
                // The header goes in first because every line needs the new package id before it
                // can be inserted.
                _f.IdForfait = m_svcTarification2018.InsertForfait(_f, null); 

                if (_f.LignesForfait != null && _f.LignesForfait.Count > 0)
                {
                    foreach (Forfait2018Ligne ligne in _f.LignesForfait)
                    {
                        ligne.IdForfait = _f.IdForfait;
                        // The id returned for each line is written back onto the caller's object,
                        // so the returned package holds the stored ids.
                        ligne.IdLigne = m_svcTarification2018.InsertLigneForfait(ligne, null);
                    }
                }
            }
            return _f;
        }

        public Forfait2018 UpdateForfait2018(Forfait2018 _f)
        {
            if (_f != null && _f.IdForfait > 0)
            {
                m_svcTarification2018.UpdateForfait(_f, null);
                // Lines are not merged: every stored line of the package is deleted and the
                // current list is inserted again, so each line gets a new IdLigne after an update.
                m_svcTarification2018.DeleteLigneForfaitByIdForfait(_f.IdForfait, null);
                if (_f.LignesForfait != null && _f.LignesForfait.Count > 0)
                {
                    foreach (Forfait2018Ligne ligne in _f.LignesForfait)
                    {
                        ligne.IdForfait = _f.IdForfait;
                        ligne.IdLigne = m_svcTarification2018.InsertLigneForfait(ligne, null);
                    }
                }
            }
            return _f;
        }

        public int DeleteForfait2018(Forfait2018 _f)
        {
            // Returns 0 whether or not anything was deleted; the header is removed first, then all
            // its lines.
            if (_f != null && _f.IdForfait > 0)
            {
                m_svcTarification2018.DeleteForfaitById(_f.IdForfait, null); 
                m_svcTarification2018.DeleteLigneForfaitByIdForfait(_f.IdForfait, null);
            }
            return 0;
        }

        public Forfait2018Ligne ConvertiFactLigneToForfaitLigne(FactLigne2018 _factLigne)
        {
            // A null source gives back a new empty package line rather than null.
            Forfait2018Ligne forfaitLigne = new Forfait2018Ligne();
            if (_factLigne != null)
            {
                forfaitLigne.IdLigne = _factLigne.Id;
                // Ids that tie the line to a package or an event are reset to 0, so the copy
                // belongs to nothing until a package is saved with it.
                forfaitLigne.IdForfait = 0; 
                forfaitLigne.IdEvenement = 0; 

                forfaitLigne.IdArticleComptable = _factLigne.IdArticleComptable;
                forfaitLigne.Article = _factLigne.Article;
                forfaitLigne.CodeComptable = _factLigne.CodeComptable;
                forfaitLigne.IdTarifBaseFrequence = _factLigne.IdTarifBaseFrequence;
                forfaitLigne.IdTarifBaseType = _factLigne.IdTarifBaseType;
                forfaitLigne.LibelleLigne = _factLigne.LibelleLigne;
                forfaitLigne.MontantUnitaire = _factLigne.MontantUnitaire;
                // The invoice line order becomes the order on the package.
                forfaitLigne.OrdreLigneSurForfait = _factLigne.OrdreLigneSurFacture;
                forfaitLigne.PourcentageReduction = _factLigne.PourcentageReduction;
                forfaitLigne.Quantite = _factLigne.Quantite;
                forfaitLigne.SensOpderationComptable = _factLigne.SensOpderationComptable;
                forfaitLigne.TauxTva = _factLigne.TauxTva;
                forfaitLigne.TypeLigne = _factLigne.TypeLigne;
                
            }
            return forfaitLigne; 
        }

        /// <summary>
        /// Fills an existing package line with the same mapping as ConvertiFactLigneToForfaitLigne,
        /// including the reset of IdForfait and IdEvenement; nothing happens if either argument is
        /// null.
        /// </summary>
        public void ConvertiFactLigneToForfaitLigneDejaExistante(FactLigne2018 _factLigne, Forfait2018Ligne _forfaitLigne)
        {
            if (_factLigne != null && _forfaitLigne != null)
            {
                _forfaitLigne.IdLigne = _factLigne.Id;
                _forfaitLigne.IdForfait = 0;
                _forfaitLigne.IdEvenement = 0;

                _forfaitLigne.IdArticleComptable = _factLigne.IdArticleComptable;
                _forfaitLigne.Article = _factLigne.Article;
                _forfaitLigne.CodeComptable = _factLigne.CodeComptable;
                _forfaitLigne.IdTarifBaseFrequence = _factLigne.IdTarifBaseFrequence;
                _forfaitLigne.IdTarifBaseType = _factLigne.IdTarifBaseType;
                _forfaitLigne.LibelleLigne = _factLigne.LibelleLigne;
                _forfaitLigne.MontantUnitaire = _factLigne.MontantUnitaire;
                _forfaitLigne.OrdreLigneSurForfait = _factLigne.OrdreLigneSurFacture;
                _forfaitLigne.PourcentageReduction = _factLigne.PourcentageReduction;
                _forfaitLigne.Quantite = _factLigne.Quantite;
                _forfaitLigne.SensOpderationComptable = _factLigne.SensOpderationComptable;
                _forfaitLigne.TauxTva = _factLigne.TauxTva;
                _forfaitLigne.TypeLigne = _factLigne.TypeLigne;
            }
        }

        public FactLigne2018 ConvertiForfaitLigneToFactLigne(Forfait2018Ligne _forfaitLigne)
        {
            // A null source gives back a new empty invoice line; package and event ids are not
            // carried over to the invoice line.
            FactLigne2018 factLigne = new FactLigne2018();
            if (_forfaitLigne != null)
            {
                factLigne.Id = _forfaitLigne.IdLigne;
                factLigne.TypeLigne = _forfaitLigne.TypeLigne;
                factLigne.IdArticleComptable = _forfaitLigne.IdArticleComptable;
                factLigne.Article = _forfaitLigne.Article;
                factLigne.CodeComptable = _forfaitLigne.CodeComptable;
                factLigne.IdTarifBaseFrequence = _forfaitLigne.IdTarifBaseFrequence;
                factLigne.IdTarifBaseType = _forfaitLigne.IdTarifBaseType;
                factLigne.LibelleLigne = _forfaitLigne.LibelleLigne;
                factLigne.MontantUnitaire = _forfaitLigne.MontantUnitaire;
                // The package order becomes the invoice order, the reverse of the mapping used by
                // ConvertiFactLigneToForfaitLigne.
                factLigne.OrdreLigneSurFacture = _forfaitLigne.OrdreLigneSurForfait;
                factLigne.PourcentageReduction = _forfaitLigne.PourcentageReduction;
                factLigne.Quantite = _forfaitLigne.Quantite;
                factLigne.SensOpderationComptable = _forfaitLigne.SensOpderationComptable;
                factLigne.TauxTva = _forfaitLigne.TauxTva;
            }
            return factLigne;
        }

        /// <summary>
        /// Overload that writes the same fields into an invoice line the caller already holds;
        /// nothing happens if either argument is null.
        /// </summary>
        public void ConvertiForfaitLigneToFactLigne(Forfait2018Ligne _forfaitLigne, FactLigne2018 _factLigne)
        {
            if (_forfaitLigne != null && _factLigne != null)
            {
                _factLigne.Id = _forfaitLigne.IdLigne;
                _factLigne.TypeLigne = _forfaitLigne.TypeLigne;
                _factLigne.IdArticleComptable = _forfaitLigne.IdArticleComptable;
                _factLigne.Article = _forfaitLigne.Article;
                _factLigne.CodeComptable = _forfaitLigne.CodeComptable;
                _factLigne.IdTarifBaseFrequence = _forfaitLigne.IdTarifBaseFrequence;
                _factLigne.IdTarifBaseType = _forfaitLigne.IdTarifBaseType;
                _factLigne.LibelleLigne = _forfaitLigne.LibelleLigne;
                _factLigne.MontantUnitaire = _forfaitLigne.MontantUnitaire;
                _factLigne.OrdreLigneSurFacture = _forfaitLigne.OrdreLigneSurForfait;
                _factLigne.PourcentageReduction = _forfaitLigne.PourcentageReduction;
                _factLigne.Quantite = _forfaitLigne.Quantite;
                _factLigne.SensOpderationComptable = _forfaitLigne.SensOpderationComptable;
                _factLigne.TauxTva = _forfaitLigne.TauxTva;
            }
        }

        public Tarification2018Ligne ConvertiForfaitLigneToTarificationLigne(Forfait2018Ligne _forfaitLigne)
        {
            // Unlike the invoice mappings, the event id is kept here, while the owning
            // tarification id is left for the save code to set.
            Tarification2018Ligne tarificationLigne = new Tarification2018Ligne();
            if (_forfaitLigne != null)
            {
                tarificationLigne.IdLigne = _forfaitLigne.IdLigne;
                tarificationLigne.IdEvenement = _forfaitLigne.IdEvenement;
                tarificationLigne.TypeLigne = _forfaitLigne.TypeLigne;
                tarificationLigne.IdArticleComptable = _forfaitLigne.IdArticleComptable;
                tarificationLigne.Article = _forfaitLigne.Article;
                tarificationLigne.CodeComptable = _forfaitLigne.CodeComptable;
                tarificationLigne.IdTarifBaseFrequence = _forfaitLigne.IdTarifBaseFrequence;
                tarificationLigne.IdTarifBaseType = _forfaitLigne.IdTarifBaseType;
                tarificationLigne.LibelleLigne = _forfaitLigne.LibelleLigne;
                // The package unit amount goes into the pre-tax unit amount field of the pricing
                // line.
                tarificationLigne.MontantUnitaireHT = _forfaitLigne.MontantUnitaire;
                tarificationLigne.OrdreLigneSurForfait = _forfaitLigne.OrdreLigneSurForfait;
                tarificationLigne.PourcentageReduction = _forfaitLigne.PourcentageReduction;
                tarificationLigne.Quantite = _forfaitLigne.Quantite;
                tarificationLigne.SensOpderationComptable = _forfaitLigne.SensOpderationComptable;
                tarificationLigne.TauxTva = _forfaitLigne.TauxTva; 
            }
            return tarificationLigne;
        }

        public Forfait2018Ligne ConvertiTarificationLigneToForfaitLigne(Tarification2018Ligne _tarifLigne)
        {
            // Inverse of ConvertiForfaitLigneToTarificationLigne: the pre-tax amount goes back
            // into MontantUnitaire and the event id is kept.
            Forfait2018Ligne forfaitLigne = new Forfait2018Ligne();
            if (_tarifLigne != null)
            {
                forfaitLigne.IdLigne = _tarifLigne.IdLigne;
                forfaitLigne.IdEvenement = _tarifLigne.IdEvenement;
                forfaitLigne.TypeLigne = _tarifLigne.TypeLigne;
                forfaitLigne.IdArticleComptable = _tarifLigne.IdArticleComptable;
                forfaitLigne.Article = _tarifLigne.Article;
                forfaitLigne.CodeComptable = _tarifLigne.CodeComptable;
                forfaitLigne.IdTarifBaseFrequence = _tarifLigne.IdTarifBaseFrequence;
                forfaitLigne.IdTarifBaseType = _tarifLigne.IdTarifBaseType;
                forfaitLigne.LibelleLigne = _tarifLigne.LibelleLigne;
                forfaitLigne.MontantUnitaire = _tarifLigne.MontantUnitaireHT;
                forfaitLigne.OrdreLigneSurForfait = _tarifLigne.OrdreLigneSurForfait;
                forfaitLigne.PourcentageReduction = _tarifLigne.PourcentageReduction;
                forfaitLigne.Quantite = _tarifLigne.Quantite;
                forfaitLigne.SensOpderationComptable = _tarifLigne.SensOpderationComptable;
                forfaitLigne.TauxTva = _tarifLigne.TauxTva;
            }
            return forfaitLigne;
        }

        // FIN DE GESTION DES DEVIS

        // GESTION DES TARIFS STANDARDS

        public decimal GetTarifBaseInFicheArticle(int _idItem, short _IdFrequenceHoraire, short _IdTypeTarifABC)
        {
            // The whole rate list is read once and kept; if the service returns an empty list, the
            // check holds again and it is reloaded on every call.
            if (m_LstTarifBaseItem == null || m_LstTarifBaseItem.Count == 0)
            {
                m_LstTarifBaseItem = m_svcTarification.GetTarifBaseItemList();
            }
            // An item id of zero or less, or a rate list still null after loading, yields 0
            // without a lookup.
            if (_idItem > 0 && m_LstTarifBaseItem != null)
            {
                TarifsBaseItem tarifDeLArticle = null;
                if (m_LstTarifBaseItem != null && m_LstTarifBaseItem.Count > 0)
                {
                    tarifDeLArticle = m_LstTarifBaseItem.GetByIdItem(_idItem);
                }
                // If no rate row exists for the item, null is passed on and GetTarifBaseItem
                // returns 0.
                return GetTarifBaseItem(tarifDeLArticle, _IdFrequenceHoraire, _IdTypeTarifABC);
            }
            return 0;
        }

        public decimal GetTarifBaseItem(TarifsBaseItem _tarif, short _IdFrequenceHoraire, short _IdTypeTarifAB)
        {
            // IdTypeTarifABC : 1 TARIF_A ; 2 TARIF_B ; 3 TARIF_C
            if (_tarif != null && _IdFrequenceHoraire > 0 && _IdTypeTarifAB > 0)
            {
                // The outer switch picks the rate column set by type, the inner one the period.
                // For example type TarifB with period Jour returns Tarif_1J_B, and a period
                // outside the ten listed values returns 0.
                switch (_IdTypeTarifAB)
                {
                    case (short)TypeTarifEnum.TarifA:
                        switch (_IdFrequenceHoraire)
                        {
                            case (short)FrequenceTarificationEnum.Demi_Heure: return _tarif.Tarif_DemiH_A;
                            case (short)FrequenceTarificationEnum.Heure: return _tarif.Tarif_1H_A;
                            case (short)FrequenceTarificationEnum.Demi_Journee: return _tarif.Tarif_DemiJ_A;
                            case (short)FrequenceTarificationEnum.Jour: return _tarif.Tarif_1J_A;
                            case (short)FrequenceTarificationEnum.Trois_Jour: return _tarif.Tarif_3J_A;
                            case (short)FrequenceTarificationEnum.Cinq_Jour: return _tarif.Tarif_5J_A;
                            case (short)FrequenceTarificationEnum.Semaine: return _tarif.Tarif_Semaine_A;
                            case (short)FrequenceTarificationEnum.Mois: return _tarif.Tarif_Mois_A;
                            case (short)FrequenceTarificationEnum.Trimestre: return _tarif.Tarif_Trimestre_A;
                            case (short)FrequenceTarificationEnum.Annee: return _tarif.Tarif_Annee_A;
                            default: return 0;
                        }
                    case (short)TypeTarifEnum.TarifB:
                        switch (_IdFrequenceHoraire)
                        {
                            case (short)FrequenceTarificationEnum.Demi_Heure: return _tarif.Tarif_DemiH_B;
                            case (short)FrequenceTarificationEnum.Heure: return _tarif.Tarif_1H_B;
                            case (short)FrequenceTarificationEnum.Demi_Journee: return _tarif.Tarif_DemiJ_B;
                            case (short)FrequenceTarificationEnum.Jour: return _tarif.Tarif_1J_B;
                            case (short)FrequenceTarificationEnum.Trois_Jour: return _tarif.Tarif_3J_B;
                            case (short)FrequenceTarificationEnum.Cinq_Jour: return _tarif.Tarif_5J_B;
                            case (short)FrequenceTarificationEnum.Semaine: return _tarif.Tarif_Semaine_B;
                            case (short)FrequenceTarificationEnum.Mois: return _tarif.Tarif_Mois_B;
                            case (short)FrequenceTarificationEnum.Trimestre: return _tarif.Tarif_Trimestre_B;
                            case (short)FrequenceTarificationEnum.Annee: return _tarif.Tarif_Annee_B;
                            default: return 0;
                        }
                    case (short)TypeTarifEnum.TarifC:
                        switch (_IdFrequenceHoraire)
                        {
                            case (short)FrequenceTarificationEnum.Demi_Heure: return _tarif.Tarif_DemiH_C;
                            case (short)FrequenceTarificationEnum.Heure: return _tarif.Tarif_1H_C;
                            case (short)FrequenceTarificationEnum.Demi_Journee: return _tarif.Tarif_DemiJ_C;
                            case (short)FrequenceTarificationEnum.Jour: return _tarif.Tarif_1J_C;
                            case (short)FrequenceTarificationEnum.Trois_Jour: return _tarif.Tarif_3J_C;
                            case (short)FrequenceTarificationEnum.Cinq_Jour: return _tarif.Tarif_5J_C;
                            case (short)FrequenceTarificationEnum.Semaine: return _tarif.Tarif_Semaine_C;
                            case (short)FrequenceTarificationEnum.Mois: return _tarif.Tarif_Mois_C;
                            case (short)FrequenceTarificationEnum.Trimestre: return _tarif.Tarif_Trimestre_C;
                            case (short)FrequenceTarificationEnum.Annee: return _tarif.Tarif_Annee_C;
                            default: return 0;
                        }
                }
            }
            // Reached for a null rate row, a zero or negative period or type, or a type outside
            // the three cases.
            return 0;
        }

        // FIN DE GESTION DES TARIFS STANDARDS

        // GESTION DE CQ OU CFA

        public MasterTarification CreateMasterTarification(Tarification2018 _tarification,ParametrageGeneral _appContext)
        {
            MasterTarification master = new MasterTarification();
            // An existing master id on the pricing is reused; otherwise a new master record is
            // inserted, even when _tarification is null.
            if (_tarification != null && _tarification.IdMasterTarificationMaitre > 0)
            {
                master.IdMasterTarification = _tarification.IdMasterTarificationMaitre;
            }
            else
            {
                master.IdMasterTarification =   m_svcTarification2018.InsertMasterTarification(master, null); 
            }
            if (master.IdMasterTarification > 0 && _tarification != null)
            {
                // The pricing is linked to the master only in memory; nothing here saves the new
                // IdMasterTarificationMaitre on the pricing.
                _tarification.IdMasterTarificationMaitre = master.IdMasterTarification;
                master.ListeTarification2018Liee.Add(_tarification);
            }

            return master;
        }

        public Tarification2018List GetAllTarification2018FromMasterTarification(int _idMasterTarification)
        {
            // Returns an empty list when the id is zero or less, otherwise whatever the filtered
            // service query returns.
            Tarification2018List lst = new Tarification2018List();
            if (_idMasterTarification > 0)
            {
                Tarification2018Filtre filtre = new Tarification2018Filtre();
                filtre.IdMasterTarification = _idMasterTarification;
                lst = m_svcTarification2018.GetListTarificationByFiltre(filtre, null);
            }

            return lst;
        }

        public MasterTarification GetAllTarification2018AndCreateMasterTarification(int _idMasterTarification)
        {
            // Nothing is inserted: the master object is only built in memory from the id and the
            // pricings stored under it.
            MasterTarification master = new MasterTarification();
            if (_idMasterTarification > 0)
            {
                master.IdMasterTarification = _idMasterTarification;
            
                Tarification2018Filtre filtre = new Tarification2018Filtre();
                filtre.IdMasterTarification = _idMasterTarification;
                master.ListeTarification2018Liee = m_svcTarification2018.GetListTarificationByFiltre(filtre, null);
            }
            return master;
        }

        // FIN DE GESTION DE CQ OU CFA

        #region GESTION TARIFICATION

        public int CreateTarification2018(Tarification2018 _tarifiaction2018)
        {
            int RetVal = 0;
            try
            {
                // A null argument returns 0, and any exception thrown during the saves returns -1.
                if (_tarifiaction2018 != null)
                {
                    // The row is inserted first so its new id can be stamped on the lines and the
                    // automatic pricing link.
                    _tarifiaction2018.IdTarification2018 = m_svcTarification2018.InsertTarification(_tarifiaction2018, null);
                    RetVal = _tarifiaction2018.IdTarification2018;
                    if (_tarifiaction2018.IdTarification2018 > 0)
                    {

                        // Free mode saves the entered lines; any other mode saves the attached
                        // automatic pricing through the second pricing service.
                        if (_tarifiaction2018.ModeTarification == (short)Tarification2018ModeEnum.TarificationLibre)
                        {
                            if (_tarifiaction2018.TarificationLignes != null && _tarifiaction2018.TarificationLignes.Count > 0)
                            {
                                foreach (Tarification2018Ligne ligne in _tarifiaction2018.TarificationLignes)
                                {
                                    ligne.IdEvenement = _tarifiaction2018.IdEvt; 
                                    ligne.IdTarification = _tarifiaction2018.IdTarification2018; 
                                    m_svcTarification2018.InsertLigneTarification(ligne, null);
                                }
                            }
                        }
                        else
                        {
                            // The automatic pricing can only be inserted after the main row, so
                            // its id is then stored on the row by the update below.
                            if (_tarifiaction2018.TarificationLocationAuto != null)
                            {
                                _tarifiaction2018.TarificationLocationAuto.IdTarification = m_svcTarification.InsertTarification(_tarifiaction2018.TarificationLocationAuto);
                            }
                            if (_tarifiaction2018.TarificationLocationAuto != null && _tarifiaction2018.IdTarificationAuto_Loc != _tarifiaction2018.TarificationLocationAuto.IdTarification)
                            {
                                _tarifiaction2018.IdTarificationAuto_Loc = _tarifiaction2018.TarificationLocationAuto.IdTarification;
                                m_svcTarification2018.UpdateTarification(_tarifiaction2018, null);
                            }
                        }
                        // Runs after the insert so the master logic sees the new
                        // IdTarification2018, which it writes onto the master location and uses to
                        // skip itself when flagging siblings.
                        GereTarificationMaitre(_tarifiaction2018, null); 
                    }
                }
            }
            catch (Exception ex)
            {
                return -1;
            }
            return RetVal;
        }

        private void GereTarificationMaitre(Tarification2018 _newTarifiaction2018,Tarification2018 _oldTarifiaction2018)
        {
            // Picks the case from which arguments are null: only new means creation, only old
            // means deletion, both means update, neither does nothing.
            if(_newTarifiaction2018 == null && _oldTarifiaction2018 == null)
            {
                return ; 
            }
            else if(_newTarifiaction2018 != null && _oldTarifiaction2018 == null)
            {
                GereTarificationMaitreForCreationTarification(_newTarifiaction2018); 
            }
            else if (_newTarifiaction2018 == null && _oldTarifiaction2018 != null)
            {
                GereTarificationMaitreForSuppressionTarification(_oldTarifiaction2018); 
            }
            else if (_newTarifiaction2018 != null && _oldTarifiaction2018 != null)
            {
                GereTarificationMaitreForUpdateTarification(_newTarifiaction2018, _oldTarifiaction2018); 
            }
        }

        private void GereTarificationMaitreForCreationTarification(Tarification2018 _newTarifiaction2018)
        {
            // Pricings not tied to an event are left out of the master logic.
            if (_newTarifiaction2018 != null && _newTarifiaction2018.IdEvt > 0)
            {
                if (m_AppContext == null)
                {
                    m_AppContext = m_helperAppContext.GetAppContext(0);
                }
                // The linked-location logic runs only when the application settings enable it and
                // the event's location belongs to a master location.
                if (m_AppContext != null && m_AppContext.UseLocationLiee)
                {
                    Location location = m_svcLocation.GetLocationByIdEvt(_newTarifiaction2018.IdEvt);
                    if (location != null && location.IdMasterLocation > 0)
                    {
                        // Read before the branch; this list is never null, since
                        // GetAllTarification2018ForMasterLocation always returns a list it
                        // created.
                        Tarification2018List lstTarificationLiee = GetAllTarification2018ForMasterLocation(location.IdMasterLocation);
                        // A global package not already under a parent becomes the master's global
                        // pricing and every other linked pricing is flagged as managed by its
                        // parent.
                        if (_newTarifiaction2018.EstGererParTarificationParent == false && _newTarifiaction2018.PorteeTarification == (short)Tarificatrion2018PorteeEnum.ForfaitGlobal)
                        {
                            MasterLocation master = m_svcMasterLocation.GetMasterLocationByIdMaster(location.IdMasterLocation);
                            if (master != null)
                            {
                                master.IdTarification2018Globale = _newTarifiaction2018.IdTarification2018;
                                m_svcMasterLocation.UpdateMasterLocation(master);
                            }

                            foreach (Tarification2018 tarification in lstTarificationLiee)
                            {
                                if (tarification.IdTarification2018 != _newTarifiaction2018.IdTarification2018)
                                {
                                    tarification.EstGererParTarificationParent = true;
                                    m_svcTarification2018.UpdateTarification(tarification, null);
                                }
                            }
                        }
                        else
                        {
                            // Any other pricing added under a master that already has a global
                            // pricing is flagged as managed by that parent and saved.
                            MasterLocation master = m_svcMasterLocation.GetMasterLocationByIdMaster(location.IdMasterLocation);
                            if (master != null && master.IdTarification2018Globale > 0)
                            {
                                _newTarifiaction2018.EstGererParTarificationParent = true;
                                m_svcTarification2018.UpdateTarification(_newTarifiaction2018, null);
                            }
                        }
                    }
                }
            }
        }

        private void GereTarificationMaitreForSuppressionTarification(Tarification2018 _oldTarifiaction2018)
        {
            if (_oldTarifiaction2018 != null && _oldTarifiaction2018.IdEvt > 0)
            {
                if (m_AppContext == null)
                {
                    m_AppContext = m_helperAppContext.GetAppContext(0);
                }
                if (m_AppContext != null && m_AppContext.UseLocationLiee)
                {
                    Location location = m_svcLocation.GetLocationByIdEvt(_oldTarifiaction2018.IdEvt);
                    if (location != null && location.IdMasterLocation > 0)
                    {
                        // Only a global package that was itself the parent can release the others;
                        // any other pricing is removed without touching linked records.
                        if(_oldTarifiaction2018.EstGererParTarificationParent == false && _oldTarifiaction2018.PorteeTarification == (short)Tarificatrion2018PorteeEnum.ForfaitGlobal)
                        {
                            MasterLocation master = m_svcMasterLocation.GetMasterLocationByIdMaster(location.IdMasterLocation);
                            // The master's global id is cleared only when it still points to the
                            // pricing being removed, so a newer global pricing is kept.
                            if (master != null && master.IdTarification2018Globale == _oldTarifiaction2018.IdTarification2018)
                            {
                                master.IdTarification2018Globale = 0;
                                m_svcMasterLocation.UpdateMasterLocation(master);
                            }
                            Tarification2018List lstTarificationLiee = GetAllTarification2018ForMasterLocation(location.IdMasterLocation);
                            if(lstTarificationLiee != null)
                            {
                                // Each sibling still flagged as managed by a parent is released
                                // and saved.
                                foreach (Tarification2018 tarification in lstTarificationLiee)
                                {
                                    if (tarification.IdTarification2018 != _oldTarifiaction2018.IdTarification2018 && tarification.EstGererParTarificationParent)
                                    {
                                        tarification.EstGererParTarificationParent = false;
                                        m_svcTarification2018.UpdateTarification(tarification, null);
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        private void GereTarificationMaitreForUpdateTarification(Tarification2018 _newTarifiaction2018, Tarification2018 _oldTarifiaction2018)
        {
            if(_oldTarifiaction2018 != null && _newTarifiaction2018 != null)
            {
                // Four cases: global to global with the same id keeps the parent role, global to
                // anything else releases it, non-global to global claims it, and non-global to
                // non-global does nothing.
                if(_oldTarifiaction2018.PorteeTarification == (short)Tarificatrion2018PorteeEnum.ForfaitGlobal)
                {
                    if(_newTarifiaction2018.PorteeTarification == (short)Tarificatrion2018PorteeEnum.ForfaitGlobal && _newTarifiaction2018.IdTarification2018 == _oldTarifiaction2018.IdTarification2018)
                    {
                        // Set only on the object in memory; in UpdateTarification2018 it is saved
                        // by the later UpdateTarification call when the pricing has an id.
                        _newTarifiaction2018.EstTarificationMaitre = true; 
                    }
                    else
                    {
                        // The old pricing is treated as deleted, which releases the siblings it
                        // was managing.
                        GereTarificationMaitreForSuppressionTarification(_oldTarifiaction2018); 
                    }
                }
                else
                {
                    if (_newTarifiaction2018.PorteeTarification == (short)Tarificatrion2018PorteeEnum.ForfaitGlobal)
                    {
                        // Runs before the caller saves the row, so it uses whatever
                        // IdTarification2018 the new object holds at that moment.
                        GereTarificationMaitreForCreationTarification(_newTarifiaction2018); 
                    }
                }
            }
        }



        public Tarification2018List GetAllTarification2018ForMasterLocation(int _idMasterLoc)
        {
            // Returns an empty list when the id is zero or less or nothing matches; the result is
            // never null.
            Tarification2018List lstTarifLiee = new Tarification2018List();
            if (_idMasterLoc > 0)
            {
                LocationList lstLoc = GetAllLocationLieeFromMasterLoc(_idMasterLoc);

                Tarification2018Filtre filtre = new Tarification2018Filtre();
                // The filter has no criteria set, so the set of pricings searched is whatever the
                // service returns for an empty filter; matching to locations happens below.
                Tarification2018List lstAllTarifAuSein = m_svcTarification2018.GetListTarificationByFiltre(filtre, null);

                if (lstLoc != null && lstLoc != null)
                {
                    if (lstAllTarifAuSein != null && lstAllTarifAuSein.Count > 0)
                    {
                        Tarification2018 tarif = null;
                        foreach (Location loc in lstLoc)
                        {
                            // Locations without an event are skipped, and each location adds at
                            // most the one pricing GetByIdEvenement finds. For example, locations
                            // with events 12, 0 and 15 add at most two pricings.
                            if(loc.IdEvenement > 0)
                            {
                                tarif = lstAllTarifAuSein.GetByIdEvenement(loc.IdEvenement); 
                                if(tarif != null)
                                {
                                    lstTarifLiee.Add(tarif); 
                                }
                            }
                        }
                    }
                }
            }
            return lstTarifLiee;
        }

        public LocationList GetAllLocationLieeFromMasterLoc(int _idMasterLoc)
        {
            // An id of zero or less returns an empty list without a service call.
            LocationList lstLoc = new LocationList();
            if(_idMasterLoc > 0)
            {
                lstLoc = m_svcLocation.GetLocationList(_idMasterLoc); 
            }
            return lstLoc; 
        }

        public int UpdateTarification2018(Tarification2018 _tarification2018,int _idTarification2018BeforeUpdate,int _idTarificationAutoBeforeUpdate)
        {
            int RetVal = 0;
            try
            {
                Tarification2018 tarifOld = null; 
                // With no previous id the call is a plain creation; otherwise the stored version
                // is loaded so the master logic can compare old and new.
                if (_idTarification2018BeforeUpdate > 0)
                {
                    tarifOld = m_svcTarification2018.GetTarificationByIdTarification(_idTarification2018BeforeUpdate, null); 
                    // Runs before any write, so the flags it sets on the new object are saved by
                    // the row update further down.
                    GereTarificationMaitre(_tarification2018, tarifOld); 

                    // The previous lines are always deleted, whatever the new mode; free mode
                    // inserts its lines again below.
                    m_svcTarification2018.DeleteLigneTarificationByIdTarification(_idTarification2018BeforeUpdate, null);

                    // A null new pricing means deletion: the row and any automatic pricing given
                    // by the caller are removed.
                    if (_tarification2018 == null)
                    {
                        m_svcTarification2018.DeleteTarificationById(_idTarification2018BeforeUpdate, null);
                        if (_idTarificationAutoBeforeUpdate > 0)
                            m_svcTarification.DeleteTarificationById(_idTarificationAutoBeforeUpdate);
                    }
                    else
                    {
                        if (_tarification2018.IdTarification2018 > 0)
                        {

                            // Moving to free mode drops the automatic pricing the caller passed
                            // and clears the link before the lines are inserted again.
                            if (_tarification2018.ModeTarification == (short)Tarification2018ModeEnum.TarificationLibre)
                            {
                                if (_idTarificationAutoBeforeUpdate > 0)
                                {
                                    m_svcTarification.DeleteTarificationById(_idTarificationAutoBeforeUpdate);
                                    _tarification2018.IdTarificationAuto_Loc = 0;
                                }

                                if (_tarification2018.TarificationLignes != null && _tarification2018.TarificationLignes.Count > 0)
                                {
                                    foreach (Tarification2018Ligne ligne in _tarification2018.TarificationLignes)
                                    {
                                        ligne.IdEvenement = _tarification2018.IdEvt; 
                                        ligne.IdTarification = _tarification2018.IdTarification2018; 
                                        m_svcTarification2018.InsertLigneTarification(ligne, null);
                                    }
                                }
                            }
                            else
                            {
                                if (_tarification2018.TarificationLocationAuto != null)
                                {
                                    // The automatic pricing is updated in place only when it still
                                    // has the caller's previous id; otherwise it is inserted as a
                                    // new record and linked.
                                    if (_idTarificationAutoBeforeUpdate > 0 && _tarification2018.TarificationLocationAuto.IdTarification == _idTarificationAutoBeforeUpdate)
                                    {
                                        m_svcTarification.UpdateTarification(_tarification2018.TarificationLocationAuto);
                                    }
                                    else
                                    {
                                        _tarification2018.IdTarificationAuto_Loc = m_svcTarification.InsertTarification(_tarification2018.TarificationLocationAuto);
                                    }
                                }
                                else
                                {
                                    // Without an automatic pricing object the link is cleared and
                                    // the previous one, if any, is deleted.
                                    _tarification2018.IdTarificationAuto_Loc = 0;
                                    if (_idTarificationAutoBeforeUpdate > 0)
                                    {
                                        m_svcTarification.DeleteTarificationById(_idTarificationAutoBeforeUpdate);
                                    }
                                }
                            }

                            // The row is saved last so it stores the link ids and the master flags
                            // set above.
                            m_svcTarification2018.UpdateTarification(_tarification2018, null);
                            RetVal = _tarification2018.IdTarification2018;
                        }
                        else
                        {
                            // A new pricing with no id is created through CreateTarification2018,
                            // which runs the master logic again, this time as a creation.
                            _tarification2018.IdTarification2018 = CreateTarification2018(_tarification2018);
                            RetVal = _tarification2018.IdTarification2018;
                        }
                    }
                }
                else
                {
                    // No previous id and a null pricing leaves RetVal at 0 with nothing written.
                    if (_tarification2018 != null)
                    {
                        _tarification2018.IdTarification2018 = CreateTarification2018(_tarification2018);
                        RetVal = _tarification2018.IdTarification2018;
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception from the loads or writes returns -1; writes done before it are not
                // undone here.
                return -1;
            }
            return RetVal;
        }



        public int DeleteTarification2018(int _idTarification2018,int _idTarificationAuto)
        {
            int RetVal = 0;
            try
            {
                // Lines are deleted before their row; the automatic pricing is deleted on its own
                // id, even when the first id is zero. No master-pricing logic runs on this path.
                if (_idTarification2018 > 0)
                {
                    m_svcTarification2018.DeleteLigneTarificationByIdTarification(_idTarification2018, null);
                    m_svcTarification2018.DeleteTarificationById(_idTarification2018, null);
                }
                if(_idTarificationAuto > 0)
                {
                    m_svcTarification.DeleteTarificationById(_idTarificationAuto); 
                }
            }
            catch (Exception ex)
            {
                return -1;
            }

            return RetVal;
        }

        public int DeleteTarification2018ByIdEvt(int _idEvt)
        {
            // Returns 0 unless the lookup itself throws; the -1 from DeleteTarification2018 is not
            // passed on.
            int RetVal = 0;
            try
            {
                if (_idEvt > 0)
                {
                    Tarification2018 tarification = m_svcTarification2018.GetTarificationByIdEvt(_idEvt, null);
                    if (tarification != null && tarification.IdTarification2018 > 0)
                    {
                        // The stored link to the automatic location pricing is the id passed for
                        // deletion.
                        DeleteTarification2018(tarification.IdTarification2018, tarification.IdTarificationAuto_Loc); 
                    }
                }
            }
            catch (Exception ex)
            {
                return -1;
            }
            return RetVal;
        }
        

        public Tarification2018 GetTarification2018ByIdEvt(int _idEvt)
        {
            // Returns null for an event id of zero or less or when no pricing is stored for the
            // event.
            Tarification2018 tarification = null;
            if (_idEvt > 0)
            {
                tarification = m_svcTarification2018.GetTarificationByIdEvt(_idEvt, null);
                if(tarification != null)
                {
                    if (tarification != null && tarification.IdTarificationAuto_Loc > 0)
                    {
                        // Each automatic pricing, for location and for delivery, is attached only
                        // when its link id is above zero.
                        tarification.TarificationLocationAuto = m_svcTarification.GetTarificationByIdTarification(tarification.IdTarificationAuto_Loc); 
                    }
                    if (tarification != null && tarification.IdTarificationAuto_Livr > 0)
                    {
                        tarification.TarificationLivraisonAuto = m_svcTarification.GetTarificationByIdTarification(tarification.IdTarificationAuto_Livr); 
                    }

                    // Lines are loaded last with a filter on the pricing id, so the returned
                    // object carries its header, links and lines.
                    Tarification2018LigneFiltre filtre = new Tarification2018LigneFiltre();
                    filtre.IdTarification = tarification.IdTarification2018;

                    tarification.TarificationLignes = m_svcTarification2018.GetListLigneTarificationByFiltre(filtre, null); 
                }
            }
            return tarification;
        }

        public Tarification2018 GetTarification2018ByIdTarification2018(int _idTarification2018)
        {
            // Same loading steps as GetTarification2018ByIdEvt, starting from the pricing id;
            // returns null for an id of zero or less or an unknown id.
            Tarification2018 tarification = null;
            if (_idTarification2018 > 0)
            {
                tarification = m_svcTarification2018.GetTarificationByIdTarification(_idTarification2018, null);
                if (tarification != null)
                {
                    if (tarification != null && tarification.IdTarificationAuto_Loc > 0)
                    {
                        tarification.TarificationLocationAuto = m_svcTarification.GetTarificationByIdTarification(tarification.IdTarificationAuto_Loc);
                    }
                    if (tarification != null && tarification.IdTarificationAuto_Livr > 0)
                    {
                        tarification.TarificationLivraisonAuto = m_svcTarification.GetTarificationByIdTarification(tarification.IdTarificationAuto_Livr);
                    }

                    Tarification2018LigneFiltre filtre = new Tarification2018LigneFiltre();
                    filtre.IdTarification = tarification.IdTarification2018;

                    tarification.TarificationLignes = m_svcTarification2018.GetListLigneTarificationByFiltre(filtre, null);
                }
            }
            return tarification;
        }




        #endregion GESTION TARIFICATION





    }
}
