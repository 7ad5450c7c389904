using System;
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Groups several ContratLocation objects under one master rental. It holds the combined
	/// amounts, grid lines and report lines used for one PDF. Nothing here adds up the child
	/// contracts; the totals are set from outside.
	/// </summary>
	public class MasterContratLocation : ModeleDocumentAbstract
	{
        #region Fields
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private MasterLocation m_LocationMaster;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<ContratLocation> m_lstContratLoc = new List<ContratLocation>();

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_NumMasterContrat;
        /// <summary>
        /// Keeps the Tarification id on its own, because per the property comment the id cannot sit
        /// on the tarification object itself.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdTarificationMaitre;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_TitreMasterContrat;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Client m_ClientFacturer;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Agence m_AgenceContratLoc;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Client m_Societe;
        /// <summary>
        /// Unlike the single contract, which holds Caution, Arrhes, DepotGarantie and Acompte as
        /// objects, the master holds only the decimal amounts, starting at zero.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_Caution = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_Arrhes = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_DepotGarantie = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_Acompte = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalHTBlocLoc = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalHTBlocLIvr = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_ToTalHTBloComplement = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalAssuranceLoc = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalBlocOneGrille = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalReducClientLoc = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalReducClientLivr = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalTvaLoc = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalTvaLivr = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalTvaComplement = 0;
        /// <summary>
        /// Grid lines for each bloc are kept separate from the report lines for the same bloc. Both
        /// are created empty.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<LigneGrille> m_lstLigneBlocLoc = new List<LigneGrille>();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalHTTarificationLibre = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalTvaTarificationLibre = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LigneRapportList m_ListLigneContratTarifLibre = new LigneRapportList();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LigneRapportList m_lstLigneRapportElementLouer = new LigneRapportList();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<LigneGrille> m_lstLigneBlocLivr = new List<LigneGrille>();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LigneRapportList m_lstLigneRapportElementLivrer = new LigneRapportList();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<LigneGrille> m_lstLigneBlocComplement = new List<LigneGrille>();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LigneRapportList m_lstLigneRapportComplement = new LigneRapportList();
        /// <summary>
        /// Combined delivery items and their quantities keyed by article number. Per the property
        /// comment they are only needed for a global delivery.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ItemList m_ListItemALivrerGlobale = new ItemList();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Dictionary<int, int> m_DicoQtyItemALivrerGlobal = new Dictionary<int, int>();
        /// <summary>
        /// Keyed by the child contract number. A missing key means no trips or no address was
        /// recorded for that contract.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Dictionary<int, int> m_dicoQtyTrajetParContratGlobal = new Dictionary<int, int>();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Dictionary<int, string> m_DicoAdresseLivrParContratGlobal = new Dictionary<int, string>();
        /// <summary>
        /// Starts as an empty string, not null, so it can be joined into text without a check.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_DescriptionLivraisonGlobale = String.Empty;
        #endregion

        #region Properties

        /// <summary>
        /// Location globale comprend toutes les locations
        /// </summary>
        public MasterLocation LocationMaster { get { return m_LocationMaster; } set { m_LocationMaster = value; } }
        /// <summary>
        /// Numero du master contrat
        /// Ce numéro est le premier numéro de contrat de la master location
        /// </summary>
        public int NumMasterContrat { get { return m_NumMasterContrat; } set { m_NumMasterContrat = value; } }
        /// <summary>
        /// Je recupère l'Id de la table Tarification. J'en ai besoin lors de la création des contrat, et la classe MasterContrat
        /// ne recupère pas l'id dans le select, je ne peux pas mettre l'Id dans la tarification car MyFlot est mappé sur le même nom
        /// Cela crée des erreurs d'execution. 
        /// </summary>
        public int IdTarificationMaitre { get { return m_IdTarificationMaitre; } set { m_IdTarificationMaitre = value; } }
        /// <summary>
        /// Titre de la master location. 
        /// </summary>
        public String TitreMasterContrat { get { return m_TitreMasterContrat; } set { m_TitreMasterContrat = value; } }
        /// <summary>
        /// Client a facturer la location
        /// </summary>
        public Client ClientFacturer { get { return m_ClientFacturer; } set { m_ClientFacturer = value; } }
        /// <summary>
        /// Agence ayant réaliser la master location
        /// </summary>
        public Agence AgenceContratLoc { get { return m_AgenceContratLoc; } set { m_AgenceContratLoc = value; } }
        /// <summary>
        /// Client à qui j'effectue la location
        /// </summary>
        public Client Societe { get { return m_Societe; } set { m_Societe = value; } }
        /// <summary>
        /// Liste de toutes les locations. Chaque locations correspond a une ligne
        /// de location qui est affiché dans le PDF.
        /// </summary>
        public List<ContratLocation> lstContratLoc { get { return m_lstContratLoc; } set { m_lstContratLoc = value; } }
        /// <summary>
        /// Montant de la caution pour la master location
        /// </summary>
        public decimal Caution { get { return m_Caution; } set { m_Caution = value; } }
        /// <summary>
        /// Montant des arrhes
        /// </summary>
        public decimal Arrhes { get { return m_Arrhes; } set { m_Arrhes = value; } }
        /// <summary>
        /// Total du montant des dépot de garantie de la location
        /// </summary>
        public decimal DepotGarantie { get { return m_DepotGarantie; } set { m_DepotGarantie = value; } }
        /// <summary>
        /// Total des sommes perçus pour la location
        /// </summary>
        public decimal Acompte { get { return m_Acompte; } set { m_Acompte = value; } }
        /// <summary>
        /// Total HT du tarif location
        /// </summary>
        public decimal TotalHTBlocLoc { get { return m_TotalHTBlocLoc; } set { m_TotalHTBlocLoc = value; } }
        /// <summary>
        /// Total HT du tarif livraison
        /// </summary>
        public decimal TotalHTBlocLivr { get { return m_TotalHTBlocLIvr; } set { m_TotalHTBlocLIvr = value; } }
        /// <summary>
        /// Total HT du tarif complement facture
        /// </summary>
        public decimal ToTalHTBlocComplement { get { return m_ToTalHTBloComplement; } set { m_ToTalHTBloComplement = value; } }
        /// <summary>
        /// Total des assurance sur les items locations
        /// </summary>
        public decimal TotalAssuranceLoc { get { return m_TotalAssuranceLoc; } set { m_TotalAssuranceLoc = value; } }
        /// <summary>
        /// Total une grille de location lorsque l'on facture sur le devis
        /// </summary>
        public decimal TotalBlocOneGrille { get { return m_TotalBlocOneGrille; } set { m_TotalBlocOneGrille = value; } }
        /// <summary>
        /// Total réduction lié à la remise client sur la location
        /// </summary>
        public decimal TotalReducClientLoc { get { return m_TotalReducClientLoc; } set { m_TotalReducClientLoc = value; } }
        /// <summary>
        /// Total réduction lié à la remise client sur la livraison
        /// </summary>
        public decimal TotalReducClientLivr { get { return m_TotalReducClientLivr; } set { m_TotalReducClientLivr = value; } }
        /// <summary>
        /// Total Tva sur la location
        /// </summary>
        public decimal TotalTvaLoc { get { return m_TotalTvaLoc; } set { m_TotalTvaLoc = value; } }
        /// <summary>
        /// Total Tva sur la livraison
        /// </summary>
        public decimal TotalTvaLivr { get { return m_TotalTvaLivr; } set { m_TotalTvaLivr = value; } }
        /// <summary>
        /// Total TVA des lignes de complement de facturation
        /// </summary>
        public decimal TotalTvaComplement { get { return m_TotalTvaComplement; } set { m_TotalTvaComplement = value; } }
        /// <summary>
        /// Liste des ligne de la grille de location
        /// </summary>
        public List<LigneGrille> lstLigneBlocLoc { get { return m_lstLigneBlocLoc; } set { m_lstLigneBlocLoc = value; } }
        /// <summary>
        /// Liste des lignes de rapport de la tarification libre
        /// </summary>
        public LigneRapportList ListLigneContratTarifLibre { get { return m_ListLigneContratTarifLibre; } set { m_ListLigneContratTarifLibre = value; } }
        /// <summary>
        /// Total HT de la tarification Libre
        /// </summary>
        public decimal TotalHTTarificationLibre { get { return m_TotalHTTarificationLibre; } set { m_TotalHTTarificationLibre = value; } }
        /// <summary>
        /// Total Tva de la tarification Libre
        /// </summary>
        public decimal TotalTvaTarificationLibre { get { return m_TotalTvaTarificationLibre; } set { m_TotalTvaTarificationLibre = value; } }
        /// <summary>
        /// Liste des lignes de rapport avec uniquement les elements en location, ceux ci sont concatener en fonction des location.
        /// </summary>
        public LigneRapportList LstLigneRapportElementLouer { get { return m_lstLigneRapportElementLouer; } set { m_lstLigneRapportElementLouer = value; } }
        /// <summary>
        /// Liste des ligne de la grille de livraison
        /// </summary>
        public List<LigneGrille> lstLigneBlocLivr { get { return m_lstLigneBlocLivr; } set { m_lstLigneBlocLivr = value; } }
        /// <summary>
        /// Liste des lignes de rapport avec uniquement les elements livrer, ceux ci sont concatener en fonction des location.
        /// </summary>
        public LigneRapportList LstLigneRapportElementLivrer { get { return m_lstLigneRapportElementLivrer; } set { m_lstLigneRapportElementLivrer = value; } }
        /// <summary>
        /// Liste des ligne de la grille de complement facture
        /// </summary>
        public List<LigneGrille> lstLigneBlocComplement { get { return m_lstLigneBlocComplement; } set { m_lstLigneBlocComplement = value; } }
        /// <summary>
        /// Liste des lignes de rapports de complement de la facturation
        /// </summary>
        public LigneRapportList LstLigneRapportComplement { get { return m_lstLigneRapportComplement; } set { m_lstLigneRapportComplement = value; } }
        /// <summary>
        /// Liste de tous les items à livrer (complile la liste des items à livrer). Utile uniquement lorsque l'on veut une livraison global et que l'on veut définir le point de départ de la matière à livrer
        /// </summary>
        public ItemList ListItemALivrerGlobale { get { return m_ListItemALivrerGlobale; } set { m_ListItemALivrerGlobale = value; } }
        /// <summary>
        /// Liste des item que le client doit récupéré avec la qté par numero d'article (liste comilée des items)
        /// </summary>
        public Dictionary<int, int> DicoQtyItemALivrerGlobal { get { return m_DicoQtyItemALivrerGlobal; } set { m_DicoQtyItemALivrerGlobal = value; } }
        /// <summary>
        /// Dictionnaire de la quantité de trajet par rapport au contrat de location (Key = NumContratLoc, Value = qté de trajet)
        /// </summary>
        public Dictionary<int, int> DicoNbTrajetParContratGlobal { get { return m_dicoQtyTrajetParContratGlobal; } set { m_dicoQtyTrajetParContratGlobal = value; } }
        /// <summary>
        /// Adresse des lieu de livraison par rapport au contrat de location(Key = NumContratLoc, Value = Adr Livr) si pas precisé alors on met l'adresse Str de l'agence
        /// </summary>
        public Dictionary<int, string> DicoAdresseLivrParContratGlobal { get { return m_DicoAdresseLivrParContratGlobal; } set { m_DicoAdresseLivrParContratGlobal = value; } }
        /// <summary>
        /// Description de la livraison
        /// </summary>
        public String DescriptionLivraisonGlobale { get { return m_DescriptionLivraisonGlobale; } set { m_DescriptionLivraisonGlobale = value; } }
        #endregion


    }
}
