using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Data holder for one rental contract: what is rented and delivered, the pricing grids, the
    /// non-billable periods, the deposits, and the totals and report lines built for the document.
    /// It does no calculation itself, so every total stays at zero until some other code sets it.
    /// </summary>
    public class ContratLocation : ModeleDocumentAbstract
    {
        #region Fields
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_NumContrat;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_Titre;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Location m_Location;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Livraison m_livraison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Tarification2018 m_Tarification_2018;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Tarification m_TarificationLivr;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Tarification m_TarificationLoc;
        /// <summary>
        /// These three period lists have no initializer and start out null. The first holds every
        /// non-billable period in the contract dates, and the other two hold only those that affect
        /// rental or delivery.
        /// </summary>
        private PeriodeNonFacturableList m_LstAllPeriodeNonFacturerInDateContrat;
        private PeriodeNonFacturableList m_lstPeriodeNonFacturableImpactantLoc;
        private PeriodeNonFacturableList m_lstPeriodeNonFacturableImpactantLivr;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Caution m_Caution;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Arrhes m_Arrhes;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DepotGarantie m_DepotGarantie;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Acompte m_Acompte;
        /// <summary>
        /// Starts null, unlike the quantity dictionaries. Reading Count before a list has been
        /// assigned throws.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<Item> m_ListItemLouer;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Dictionary<int, int> m_dicoQtyItemLouer = new Dictionary<int, int>();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<Accessoire> m_ListAccessoireLouer;
        /// <summary>
        /// Accessory quantities keyed by article number. The key set is expected to match the
        /// accessories in ListAccessoireLouer.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Dictionary<int, int> m_dicoQtyAccessoireLouer = new Dictionary<int, int>();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<Item> m_ListItemALivrer;
        /// <summary>
        /// Delivery quantities are kept apart from the rental ones, so the same article number can
        /// appear in both with different counts.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Dictionary<int, int> m_dicoQtyItemALivrer = new Dictionary<int, int>();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Client m_ClientFacturer;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Client m_Societe;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private String m_ContactLivraison;
        /// <summary>
        /// Starts null, while the report line lists below are created empty.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LigneComplementFactureList m_ListLigneComplementFacture;
        /// <summary>
        /// All decimal totals start at zero, so a contract that has not been priced reads as a zero
        /// amount, not as missing.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalHTTarificationLibre = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalTvaTarificationLibre = 0;
        /// <summary>
        /// Each bloc (rental, delivery, complement) keeps its HT total and its VAT total in
        /// separate fields. The two are never summed here.
        /// </summary>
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
        /// <summary>
        /// The client discount totals are stored on their own. Whether they are already taken out
        /// of the HT totals depends on the code that fills them.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalReducClientLoc = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalReducClientLivr = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalvaLoc = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalvaLivr = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalvaComplement = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalvaAssurance = 0;
        /// <summary>
        /// The report line lists are created empty, so a contract with nothing in a section still
        /// gives an empty list, never null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LigneRapportList m_ListLigneLocation = new LigneRapportList();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LigneRapportList m_ListLigneLivraison = new LigneRapportList();
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private LigneRapportList m_ListLigneComplement = new LigneRapportList();
        #endregion

        #region Properties
        /// <summary>
        /// Numero d'identification du contrat
        /// </summary>
        public int NumContrat { get { return m_NumContrat; } set { m_NumContrat = value; } }
        /// <summary>
        /// Titre du contrat. Ex : Semaine du 21/06/2010.
        /// </summary>
        public String Titre { get { return m_Titre; } set { m_Titre = value; } }
        /// <summary>
        /// Besoin pour la location
        /// </summary>
        public Location Location { get { return m_Location; } set { m_Location = value; } }
        /// <summary>
        /// Besoin pour la livraison
        /// </summary>
        public Livraison Livraison { get { return m_livraison; } set { m_livraison = value; } }
        /// <summary>
        /// Grille de tarification utilisé pour la location
        /// </summary>
        public Tarification2018 Tarification_2018 { get { return m_Tarification_2018; } set { m_Tarification_2018 = value; } }
        /// <summary>
        /// Grille de tarification utilisé pour la livraison
        /// </summary>
        public Tarification TarificationLivr { get { return m_TarificationLivr; } set { m_TarificationLivr = value; } }
        /// <summary>
        /// Grille de tarification utilise pour la location temporaire
        /// </summary>
        public Tarification TarificationLoc { get { return m_TarificationLoc; } set { m_TarificationLoc = value; } }
        /// <summary>
        /// Liste toutes les périodes non facturable pendant la durée de la location. Il n'est pas filtré par materiel.
        /// </summary>
        public PeriodeNonFacturableList LstAllPeriodeNonFacturerInDateContrat { get { return m_LstAllPeriodeNonFacturerInDateContrat; } set { m_LstAllPeriodeNonFacturerInDateContrat = value; } }
        /// <summary>
        /// Liste les période non facturable dont le matériel et la période est impactant sur la location
        /// </summary>
        public PeriodeNonFacturableList lstPeriodeNonFacturableImpactantLoc { get { return m_lstPeriodeNonFacturableImpactantLoc; } set { m_lstPeriodeNonFacturableImpactantLoc = value; } }
        /// <summary>
        /// Liste les période non facturable dont le matériel e les période est impactant sur la livraison
        /// </summary>
        public PeriodeNonFacturableList lstPeriodeNonFacturableImpactantLivr { get { return m_lstPeriodeNonFacturableImpactantLivr; } set { m_lstPeriodeNonFacturableImpactantLivr = value; } }
        /// <summary>
        /// Besoin pour la caution
        /// </summary>
        public Caution Caution { get { return m_Caution; } set { m_Caution = value; } }
        /// <summary>
        /// Besoin pour les arrhes.
        /// </summary>
        public Arrhes Arrhes { get { return m_Arrhes; } set { m_Arrhes = value; } }
        /// <summary>
        /// Besoin pour le dépot de garantie
        /// </summary>
        public DepotGarantie DepotGarantie { get { return m_DepotGarantie; } set { m_DepotGarantie = value; } }
        /// <summary>
        /// Besoin pour l'acompte recu.
        /// </summary>
        public Acompte Acompte { get { return m_Acompte; } set { m_Acompte = value; } }
        /// <summary>
        /// Liste des items que le client loue.
        /// </summary>
        public List<Item> ListItemLouer { get { return m_ListItemLouer; } set { m_ListItemLouer = value; } }
        /// <summary>
        /// Liste des item que le client loue avec la qté par numero d'article
        /// </summary>
        public Dictionary<int, int> DicoQtyItemLouer { get { return m_dicoQtyItemLouer; } set { m_dicoQtyItemLouer = value; } }
        /// <summary>
        /// Liste des accessoires que le client loue
        /// </summary>
        public List<Accessoire> ListAccessoireLouer { get { return m_ListAccessoireLouer; } set { m_ListAccessoireLouer = value; } }
        /// <summary>
        /// Liste des accessoires que le client loue avec la qté par numero d'article
        /// </summary>
        public Dictionary<int, int> DicoQtyAccessoireLouer { get { return m_dicoQtyAccessoireLouer; } set { m_dicoQtyAccessoireLouer = value; } }
        /// <summary>
        /// Liste des items que le client doit récupéré suite a son contrat de locayion.
        /// </summary>
        public List<Item> ListItemALivrer { get { return m_ListItemALivrer; } set { m_ListItemALivrer = value; } }
        /// <summary>
        /// Liste des item que le client doit récupéré avec la qté par numero d'article
        /// </summary>
        public Dictionary<int, int> DicoQtyItemALivrer { get { return m_dicoQtyItemALivrer; } set { m_dicoQtyItemALivrer = value; } }
        /// <summary>
        /// Client auquel la prestation sera facturé.
        /// </summary>
        public Client ClientFacturer { get { return m_ClientFacturer; } set { m_ClientFacturer = value; } }
        /// <summary>
        /// Client auquel la prestation est réalisé.
        /// </summary>
        public Client Societe { get { return m_Societe; } set { m_Societe = value; } }
        /// <summary>
        /// Contact concernant la livraison
        /// </summary>
        public String ContactLivraison { get { return m_ContactLivraison; } set { m_ContactLivraison = value; } }
        /// <summary>
        /// Liste des lignes de complement de facture
        /// </summary>
        public LigneComplementFactureList ListLigneComplementFacture { get { return m_ListLigneComplementFacture; } set { m_ListLigneComplementFacture = value; } }
        /// <summary>
        /// Total des forfait location
        /// </summary>
        public decimal TotalHTTarificationLibre { get { return m_TotalHTTarificationLibre; } set { m_TotalHTTarificationLibre = value; } }
        /// <summary>
        /// Totale Tva forfait location
        /// </summary>
        public decimal TotalTvaTarificationLibre { get { return m_TotalTvaTarificationLibre; } set { m_TotalTvaTarificationLibre = value; } }
        /// <summary>
        /// Totale du tarif location
        /// </summary>
        public decimal TotalHTBlocLoc { get { return m_TotalHTBlocLoc; } set { m_TotalHTBlocLoc = value; } }
        /// <summary>
        /// Total HT du tarif livraison
        /// </summary>
        public decimal TotalHTBlocLivr { get { return m_TotalHTBlocLIvr; } set { m_TotalHTBlocLIvr = value; } }
        /// <summary>
        /// Total HT du tarif complement facture
        /// </summary>
        public decimal ToTalHTBloComplement { get { return m_ToTalHTBloComplement; } set { m_ToTalHTBloComplement = value; } }
        /// <summary>
        /// Totale des assurances sur location de materiel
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
        /// Total Tva de la location temporaire
        /// </summary>
        public decimal TotalTvaLoc { get { return m_TotalvaLoc; } set { m_TotalvaLoc = value; } }
        /// <summary>
        /// Total Tva de la Livraison
        /// </summary>
        public decimal TotalTvaLivr { get { return m_TotalvaLivr; } set { m_TotalvaLivr = value; } }
        /// <summary>
        /// Total TVA des lignes de complement de facturation
        /// </summary>
        public decimal TotalTvaComplement { get { return m_TotalvaComplement; } set { m_TotalvaComplement = value; } }
        /// <summary>
        /// Total TVA des lignes de l'assurance
        /// </summary>
        public decimal TotalTvaAssurance { get { return m_TotalvaAssurance; } set { m_TotalvaAssurance = value; } }
        
        /// <summary>
        /// Liste des lignes de rapport des articles loués
        /// </summary>
        public LigneRapportList ListLigneLocation { get { return m_ListLigneLocation; } set { m_ListLigneLocation = value; } }
        /// <summary>
        /// Liste des lignes de rapport des articles livrer
        /// </summary>
        public LigneRapportList ListLigneLivraison { get { return m_ListLigneLivraison; } set { m_ListLigneLivraison = value; } }
        /// <summary>
        /// Liste des lignes de rapport de tous les compléments de factures
        /// </summary>
        public LigneRapportList ListLigneComplement { get { return m_ListLigneComplement; } set { m_ListLigneComplement = value; } }
        #endregion
    }
}
