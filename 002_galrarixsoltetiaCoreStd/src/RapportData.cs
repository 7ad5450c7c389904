/*
 * Carries, in one mutable object, every value a printed edition may need: the edition type and
 * period, optional restrictions, the source lists a report draws from, logo and ConditionGeneral
 * images, invoice totals and texts, accounting entries, contract line groups, deposit amounts and
 * footer titles. Each member is a plain field with a get/set property, and nothing here computes,
 * validates or keeps fields consistent with each other. The code that fills the object therefore
 * decides which members matter for a given TypeRapport and must set related values together. Unset
 * references stay null, decimals stay 0 and dates stay DateTime.MinValue; only DateDocument and
 * AfficherConditionGeneral have initializers.
 */
using System;

using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class RapportData
    {
        /// <summary>
        /// Taken from the local clock when the instance is constructed, not when the document is
        /// rendered; an object built early and printed later shows its construction time unless
        /// DateDocument is set.
        /// </summary>
        private DateTime m_DateDocument = DateTime.Now;
        /// <summary>
        /// Starts at the enum's zero value, the same value EditionTypeEnumTools.GetValue returns
        /// for a missing or unknown number.
        /// </summary>
        private EditionTypeEnum m_TypeRapport;
        private string m_NumMasterContratLocation;
        private string m_Titre;
        /// <summary>
        /// Nothing keeps the start before the end; both dates are DateTime.MinValue when left
        /// unset.
        /// </summary>
        private DateTime m_PeriodeDebutRapport;
        private DateTime m_PeriodeFinRapport;
        /// <summary>
        /// The restriction objects are only stored here; this class does no filtering, and they
        /// stay null unless assigned.
        /// </summary>
        private Chantier m_ChantierRestriction;
        private Client m_ClientRestriction;
        private ItemGroupType m_ItemGroupTypeRestriction;
        /// <summary>
        /// None of these lists is created by this class, so readers must handle null for any list
        /// the caller did not assign.
        /// </summary>
        private LigneRapportList m_ListeLigneRapport;
        private ClientList m_ListAllClient;
        private LienItemAccessoireChantierEventEtapeList m_ListLienItemAccEvtLoc;
        private LienItemAccessoireChantierEventEtapeList m_ListLienItemAccEvtLivr;
        private LocationList m_ListLocation;
        private LivraisonList m_ListLivraison;
        private ItemList m_ListAllItem;
        private AccessoireList m_ListAllAccessoire;
        /// <summary>
        /// Int keys and int values, filled by the caller. Reading a missing key through the indexer
        /// throws KeyNotFoundException, so use TryGetValue or ContainsKey when a key may be absent.
        /// </summary>
        private Dictionary<int, int> m_DicoNbJourLocDeChaqueItem;
        /// <summary>
        /// Held as a decimal, so it can carry a fractional day count, unlike the int values in
        /// DicoNbJourLocDeChaqueItem.
        /// </summary>
        private decimal m_NbJourTotalPeriode;
        private AgenceList m_ListAgence;
        private ItemEmplacementList m_ListEmplacementItem;

        /// <summary>
        /// The logo's path, bytes and size are three separate fields. SizeImgLogo is not derived
        /// from ImageLogoByte.Length, so code that replaces the bytes must also set the size; the
        /// ConditionGeneral image fields below work the same way.
        /// </summary>
        private string m_CheminLogo;
        private byte[] m_ImageLogoByte;
        private long m_SizeImgLogo;
        private string m_CheminConditionGeneral;
        private byte[] m_ImageConditionGeneralByte;
        private long m_SizeImgConditionGenerale;

        /// <summary>
        /// Defaults to true, so the ConditionGeneral content is shown unless a caller sets this to
        /// false.
        /// </summary>
        private bool m_AfficherConditionGeneral = true;

        private string m_CoordonneesClient;
        private string m_CoordonneesAgence;

        /// <summary>
        /// Invoice amounts are stored exactly as given. TotalTTC is not computed from TotalHT and
        /// TotalTVA, and NetAPayer is not derived from the totals, ReductionSurTTC or
        /// AcompteAhrresDejaVerser, so the caller must keep them consistent.
        /// </summary>
        private string m_NumFacture;
        /// <summary>
        /// Creation and due dates default to DateTime.MinValue, and no order between them is
        /// enforced.
        /// </summary>
        private DateTime m_DateCreationFacture;
        private DateTime m_DateEcheanceFacture;
        private string m_NumContratLier;
        private decimal m_TotalHT;
        private decimal m_TotalTVA;
        private decimal m_TotalTTC;
        private decimal m_FraisExpedition;
        private decimal m_ReductionSurTTC;
        private decimal m_AcompteAhrresDejaVerser;
        private decimal m_NetAPayer;
        private string m_LibelleTotal;
        private string m_LibelleDateFacture;
        private string m_TextAvantLigneFacture;
        private string m_MentionLegales;
        private string m_TextPiedFacture;
        private string m_TextDetailsReduction;
        private string m_TextFactureAcompteLier;
        /// <summary>
        /// Decimal keys compare by value, so 20m and 20.00m are the same key; adding both with Add
        /// throws ArgumentException.
        /// </summary>
        private Dictionary<decimal, decimal> m_DicoDetailsTauxTva;
        private string m_DeviseLibelleSymbol;
        private string m_DeviseLibelleLettre;

        /// <summary>
        /// Accounting entries; null unless assigned.
        /// </summary>
        private EcritureComptableList m_ListEcritureComptable;

        /// <summary>
        /// Separate line groups for one contract edition. They are independent lists, and nothing
        /// here keeps ListLigneContratLoc_Consolidees in step with the other groups.
        /// </summary>
        private LigneRapportList m_ListLigneContratTarifLibre;
        private LigneRapportList m_ListLigneContratLoc_Location;
        private LigneRapportList m_ListLigneContratLoc_Livraison;
        private LigneRapportList m_ListLigneContratLoc_Complement;
        private LigneRapportList m_ListLigneContratLoc_Consolidees;
        /// <summary>
        /// These amounts default to 0, which cannot be told apart from an explicit zero.
        /// </summary>
        private decimal m_Caution;
        private decimal m_Ahrres;
        private decimal m_DepotGarantie;
        private decimal m_Acompte;
        private string m_strAccessoiresFournis;

        private string m_RemarqueContatLocation;

        /// <summary>
        /// Four footer titles held as plain strings, with no fallback when one is null.
        /// </summary>
        private string m_TabPiedPageTitre1;
        private string m_TabPiedPageTitre2;
        private string m_TabPiedPageTitre3;
        private string m_TabPiedPageTitre4;

        /// <summary>
        /// Setting DateDocument replaces the value captured at construction.
        /// </summary>
        public DateTime DateDocument { get{return m_DateDocument;} set{m_DateDocument = value;} }
        public EditionTypeEnum TypeRapport { get{return m_TypeRapport;} set{m_TypeRapport = value;} }
        public string NumMasterContratLocation { get{return m_NumMasterContratLocation;} set{m_NumMasterContratLocation = value;} }
        public string Titre { get{return m_Titre;} set{m_Titre = value;} }
        public DateTime PeriodeDebutRapport { get{return m_PeriodeDebutRapport;} set{m_PeriodeDebutRapport = value;} }
        public DateTime PeriodeFinRapport { get{return m_PeriodeFinRapport;} set{m_PeriodeFinRapport = value;} }
        public Chantier ChantierRestriction { get{return m_ChantierRestriction;} set{m_ChantierRestriction = value;} }
        public Client ClientRestriction { get{return m_ClientRestriction;} set{m_ClientRestriction = value;} }
        public ItemGroupType ItemGroupTypeRestriction { get{return m_ItemGroupTypeRestriction;} set{m_ItemGroupTypeRestriction = value;} }
        /// <summary>
        /// List and dictionary getters return the stored reference, so adding to a list read from
        /// here changes this object's contents.
        /// </summary>
        public LigneRapportList ListeLigneRapport { get{return m_ListeLigneRapport;} set{m_ListeLigneRapport = value;} }
        public ClientList ListAllClient { get{return m_ListAllClient;} set{m_ListAllClient = value;} }
        public LienItemAccessoireChantierEventEtapeList ListLienItemAccEvtLoc { get{return m_ListLienItemAccEvtLoc;} set{m_ListLienItemAccEvtLoc = value;} }
        public LienItemAccessoireChantierEventEtapeList ListLienItemAccEvtLivr { get{return m_ListLienItemAccEvtLivr;} set{m_ListLienItemAccEvtLivr = value;} }
        public LocationList ListLocation { get{return m_ListLocation;} set{m_ListLocation = value;} }
        public LivraisonList ListLivraison { get{return m_ListLivraison;} set{m_ListLivraison = value;} }
        public ItemList ListAllItem { get{return m_ListAllItem;} set{m_ListAllItem = value;} }
        public AccessoireList ListAllAccessoire { get{return m_ListAllAccessoire;} set{m_ListAllAccessoire = value;} }
        public Dictionary<int, int> DicoNbJourLocDeChaqueItem { get{return m_DicoNbJourLocDeChaqueItem;} set{m_DicoNbJourLocDeChaqueItem = value;} }
        public decimal NbJourTotalPeriode { get{return m_NbJourTotalPeriode;} set{m_NbJourTotalPeriode = value;} }
        public AgenceList ListAgence { get{return m_ListAgence;} set{m_ListAgence = value;} }
        public ItemEmplacementList ListEmplacementItem { get{return m_ListEmplacementItem;} set{m_ListEmplacementItem = value;} }

        public string CheminLogo { get{return m_CheminLogo;} set{m_CheminLogo = value;} }
        public byte[] ImageLogoByte { get{return m_ImageLogoByte;} set{m_ImageLogoByte = value;} }
        public long SizeImgLogo { get{return m_SizeImgLogo;} set{m_SizeImgLogo = value;} }
        public string CheminConditionGeneral { get{return m_CheminConditionGeneral;} set{m_CheminConditionGeneral = value;} }
        public byte[] ImageConditionGeneralByte { get{return m_ImageConditionGeneralByte;} set{m_ImageConditionGeneralByte = value;} }
        /// <summary>
        /// The property SizeImgConditionGeneral is backed by m_SizeImgConditionGenerale, whose name
        /// differs, so search for both spellings when tracing uses.
        /// </summary>
        public long SizeImgConditionGeneral { get{return m_SizeImgConditionGenerale;} set{m_SizeImgConditionGenerale = value;} }

        public bool AfficherConditionGeneral { get{return m_AfficherConditionGeneral;} set{m_AfficherConditionGeneral = value;} }

        public string CoordonneesClient { get{return m_CoordonneesClient;} set{m_CoordonneesClient = value;} }
        public string CoordonneesAgence { get{return m_CoordonneesAgence;} set{m_CoordonneesAgence = value;} }

        public string NumFacture { get{return m_NumFacture;} set{m_NumFacture = value;} }
        public DateTime DateCreationFacture { get{return m_DateCreationFacture;} set{m_DateCreationFacture = value;} }
        public DateTime DateEcheanceFacture { get{return m_DateEcheanceFacture;} set{m_DateEcheanceFacture = value;} }
        public string NumContratLier { get{return m_NumContratLier;} set{m_NumContratLier = value;} }
        public decimal TotalHT { get{return m_TotalHT;} set{m_TotalHT = value;} }
        public decimal TotalTVA { get{return m_TotalTVA;} set{m_TotalTVA = value;} }
        public decimal TotalTTC { get{return m_TotalTTC;} set{m_TotalTTC = value;} }
        public decimal FraisExpedition { get{return m_FraisExpedition;} set{m_FraisExpedition = value;} }
        public decimal ReductionSurTTC { get{return m_ReductionSurTTC;} set{m_ReductionSurTTC = value;} }
        public decimal AcompteAhrresDejaVerser{ get{return m_AcompteAhrresDejaVerser;} set{m_AcompteAhrresDejaVerser = value;} }
        public decimal NetAPayer { get{return m_NetAPayer;} set{m_NetAPayer = value;} }
        public string LibelleTotal { get{return m_LibelleTotal;} set{m_LibelleTotal = value;} }
        public string LibelleDateFacture { get{return m_LibelleDateFacture;} set{m_LibelleDateFacture = value;} }
        public string TextAvantLigneFacture { get{return m_TextAvantLigneFacture;} set{m_TextAvantLigneFacture = value;} }
        public string MentionLegales { get{return m_MentionLegales;} set{m_MentionLegales = value;} }
        public string TextPiedFacture { get{return m_TextPiedFacture;} set{m_TextPiedFacture = value;} }
        public string TextDetailsReduction { get{return m_TextDetailsReduction;} set{m_TextDetailsReduction = value;} }
        public string TextFactureAcompteLier { get{return m_TextFactureAcompteLier;} set{m_TextFactureAcompteLier = value;} }
        public Dictionary<decimal, decimal> DicoDetailsTauxTva { get{return m_DicoDetailsTauxTva;} set{m_DicoDetailsTauxTva = value;} }
        public string DeviseLibelleSymbol { get{return m_DeviseLibelleSymbol;} set{m_DeviseLibelleSymbol = value;} }
        public string DeviseLibelleLettre { get{return m_DeviseLibelleLettre;} set{m_DeviseLibelleLettre = value;} }

        public EcritureComptableList ListEcritureComptable  { get{return m_ListEcritureComptable;} set{m_ListEcritureComptable = value;} }

        public LigneRapportList ListLigneContratTarifLibre { get{return m_ListLigneContratTarifLibre;} set{m_ListLigneContratTarifLibre = value;} }
        public LigneRapportList ListLigneContratLoc_Location { get{return m_ListLigneContratLoc_Location;} set{m_ListLigneContratLoc_Location = value;} }
        public LigneRapportList ListLigneContratLoc_Livraison { get{return m_ListLigneContratLoc_Livraison;} set{m_ListLigneContratLoc_Livraison = value;} }
        public LigneRapportList ListLigneContratLoc_Complement { get{return m_ListLigneContratLoc_Complement;} set{m_ListLigneContratLoc_Complement = value;} }
        public LigneRapportList ListLigneContratLoc_Consolidees { get{return m_ListLigneContratLoc_Consolidees;} set{m_ListLigneContratLoc_Consolidees = value;} }
        public decimal Caution { get{return m_Caution;} set{m_Caution = value;} }
        public decimal Ahrres { get{return m_Ahrres;} set{m_Ahrres = value;} }
        public decimal DepotGarantie { get{return m_DepotGarantie;} set{m_DepotGarantie = value;} }
        public decimal Acompte { get{return m_Acompte;} set{m_Acompte = value;} }
        public string StrAccessoiresFournis { get{return m_strAccessoiresFournis;} set{m_strAccessoiresFournis = value;} }

        public string RemarqueContatLocation { get{return m_RemarqueContatLocation;} set{m_RemarqueContatLocation = value;} }

        public string TabPiedPageTitre1 { get{return m_TabPiedPageTitre1;} set{m_TabPiedPageTitre1 = value;} }
        public string TabPiedPageTitre2 { get{return m_TabPiedPageTitre2;} set{m_TabPiedPageTitre2 = value;} }
        public string TabPiedPageTitre3 { get{return m_TabPiedPageTitre3;} set{m_TabPiedPageTitre3 = value;} }
        public string TabPiedPageTitre4 { get{return m_TabPiedPageTitre4;} set{m_TabPiedPageTitre4 = value;} }
    }
}
