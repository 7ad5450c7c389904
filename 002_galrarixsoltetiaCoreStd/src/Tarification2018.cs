/*
 * Defines the 2018 pricing model: a Tarification2018 header that owns a list of
 * Tarification2018Ligne lines, two filter classes for optional search criteria, and list types
 * that find items by id. Each line works out its pre-tax and tax-included totals on every read,
 * from unit price, quantity, discount percentage and tax rate. The header stores TotalHT and
 * TotalTTC as plain values, and nothing here sums the lines into them, so whoever fills the lines
 * must set those totals as well. In both filter classes a criterion counts only when its value is
 * above zero, so zero clears it.
 */
using System;
using System.Collections;
using System.Collections.Generic;


namespace galrarix.soltetia.CoreStd 
{
	/// <summary>
	/// Pricing header tied to an event through IdEvt and to a master group through
	/// IdMasterTarificationMaitre. It holds two Tarification references as well as the integer ids
	/// IdTarificationAuto_Loc and IdTarificationAuto_Livr.
	/// </summary>
	public class Tarification2018
	{
        // === Propiété ===

        public int IdTarification2018
        {
            get { return m_IdTarification2018; }
            set { m_IdTarification2018 = value; }
        }

        public bool AppliquerTarification
        {
            get { return m_AppliquerTarification; }
            set { m_AppliquerTarification = value; }
        }

        public Int16 PorteeTarification
        {
            get { return m_PorteeTarification; }
            set { m_PorteeTarification = value; }
        }

        public int IdMasterTarificationMaitre
        {
            get { return m_IdMasterTarificationMaitre; }
            set { m_IdMasterTarificationMaitre = value; }
        }

        public int IdEvt
        {
            get { return this.m_IdEvt; }
            set
            {
                this.m_IdEvt = value;
            }
        }

        public bool EstTarificationMaitre
        {
            get { return m_EstTarificationMaitre; }
            set { m_EstTarificationMaitre = value; }
        }

        public bool EstGererParTarificationParent
        {
            get { return m_EstGererParTarificationParent; }
            set { m_EstGererParTarificationParent = value; }
        }

        public Int16 ModeTarification
        {
            get { return m_ModeTarification; }
            set { m_ModeTarification = value; }
        }

        /// <summary>
        /// Backed by m_TypeEvtTarifier; the property name and the field name differ, but they hold
        /// the same value.
        /// </summary>
        public Int16 TypeElementTarifier
        {
            get { return m_TypeEvtTarifier; }
            set { m_TypeEvtTarifier = value; }
        }

        public string Remarque1
        {
            get { return m_Remarque1; }
            set { m_Remarque1 = value; }
        }

        public string Remarque2
        {
            get { return m_Remarque2; }
            set { m_Remarque2 = value; }
        }

        public int IdForfait2018_Cbo
        {
            get { return m_IdForfait2018_Cbo; }
            set { m_IdForfait2018_Cbo = value; }
        }

        public Tarification2018LigneList TarificationLignes
        {
            get { return m_TarificationLignes; }
            set { m_TarificationLignes = value; }
        }

        /// <summary>
        /// Stored value that starts at zero; it is not recomputed from TarificationLignes when
        /// lines are added or changed.
        /// </summary>
        public Decimal TotalHT
        {
            get { return m_TotalHT; }
            set { m_TotalHT = value; }
        }

        public Decimal TotalTTC
        {
            get { return m_TotalTTC; }
            set { m_TotalTTC = value; }
        }

        /// <summary>
        /// Plain id that is separate from TarificationLocationAuto; setting one does not update the
        /// other, so callers must keep the two consistent.
        /// </summary>
        public int IdTarificationAuto_Loc
        {
            get { return this.m_IdTarificationAuto_Loc; }
            set
            {
                this.m_IdTarificationAuto_Loc = value;
            }
        }

        public int IdTarificationAuto_Livr
        {
            get { return this.m_IdTarificationAuto_Livr; }
            set
            {
                this.m_IdTarificationAuto_Livr = value;
            }
        }

        public Tarification TarificationLocationAuto
        {
            get { return this.m_TarificationLocationAuto; }
            set
            {
                this.m_TarificationLocationAuto = value;
            }
        }

        public Tarification TarificationLivraisonAuto
        {
            get { return this.m_TarificationLivraisonAuto; }
            set
            {
                this.m_TarificationLivraisonAuto = value;
            }
        }

        #region Privé
        private int m_IdTarification2018;
        private bool m_AppliquerTarification;
        private Int16 m_PorteeTarification;
        private int m_IdMasterTarificationMaitre;
        private int m_IdEvt;
        private bool m_EstTarificationMaitre;
        private bool m_EstGererParTarificationParent;
        private Int16 m_ModeTarification;
        private Int16 m_TypeEvtTarifier;
        private string m_Remarque1;
        private string m_Remarque2;
        private int m_IdForfait2018_Cbo;
        /// <summary>
        /// Created with the header, so TarificationLignes is an empty list rather than null on a
        /// new instance.
        /// </summary>
        private Tarification2018LigneList m_TarificationLignes = new Tarification2018LigneList();
        private Decimal m_TotalHT = 0;
        private Decimal m_TotalTTC = 0;
        private int m_IdTarificationAuto_Loc = 0;
        private int m_IdTarificationAuto_Livr = 0;
        /// <summary>
        /// Null until assigned; unlike the line list, no default instance is created.
        /// </summary>
        private Tarification m_TarificationLocationAuto;
        private Tarification m_TarificationLivraisonAuto;
        #endregion
    }

    /// <summary>
    /// Search criteria for Tarification2018 records; each criterion applies only when its value is
    /// greater than zero.
    /// </summary>
    public class Tarification2018Filtre
    {
        // *** Constructeurs ***
        public Tarification2018Filtre() 
        {
            // Resets every criterion, so a newly built filter restricts nothing.
            this.ClearFiltre();
        }

        // *** Méthodes ***
        public void ClearFiltre()
        {
            // IdTarification goes through its property while the other three write their fields
            // directly; the result is the same, and all four become 0.
            this.IdTarification = 0;
            this.m_TypeElementTarifier = 0;
            this.m_IdTEvt = 0;
            this.m_IdMasterTarification = 0;
        }

        public int IdTarification
        {
            get { return m_IdTarification; }
            set { m_IdTarification = value; }
        }

        public int IdMasterTarification
        {
            get { return m_IdMasterTarification; }
            set { m_IdMasterTarification = value; }
        }

        public Int16 TypeElementTarifier
        {
            get { return m_TypeElementTarifier; }
            set { m_TypeElementTarifier = value; }
        }

        public int IdTEvt
        {
            get { return m_IdTEvt; }
            set { m_IdTEvt = value; }
        }

        /// <summary>
        /// Uses the non-short-circuit operator, so all four checks run. The result is true when any
        /// single criterion is positive, for example IdTEvt = 5 with all others at 0.
        /// </summary>
        public bool HasRestriction()
        {
            return HasRestrictionByIdTarification() | HasRestrictionByTypeElementTarifier() | HasRestrictionByIdEvt() | HasRestrictionByIdMasterTarification();
        }

        public bool HasRestrictionByIdTarification()
        {
            // A negative id is treated like 0 and means no restriction, as in the other three
            // checks.
            return this.m_IdTarification > 0;
        }

        public bool HasRestrictionByTypeElementTarifier()
        {
            return this.m_TypeElementTarifier > 0;
        }

        public bool HasRestrictionByIdEvt()
        {
            return this.m_IdTEvt > 0;
        }

        public bool HasRestrictionByIdMasterTarification()
        {
            return this.m_IdMasterTarification > 0;
        }

        private int m_IdTarification;
        private int m_IdMasterTarification;
        private Int16 m_TypeElementTarifier;
        private int m_IdTEvt;
    }

	/// <summary>
	/// One priced line holding unit price, quantity, discount and tax rate; its totals are derived
	/// when read rather than set by callers.
	/// </summary>
	public class Tarification2018Ligne
	{
        // === Propriétés ===
        public Int32 IdLigne
        {
            get { return m_IdLigne; }
            set { m_IdLigne = value; }
        }

        public Int32 IdTarification
        {
            get { return m_IdTarification; }
            set { m_IdTarification = value; }
        }

        public String LibelleLigne
        {
            get { return m_LibelleLigne; }
            set { m_LibelleLigne = value; }
        }
        public Decimal MontantUnitaireHT
        {
            get { return m_MontantUnitaire; }
            set { m_MontantUnitaire = value; }
        }
        public Decimal Quantite
        {
            get { return m_Quantite; }
            set { m_Quantite = value; }
        }
        public Decimal TauxTva
        {
            get { return m_TauxTva; }
            set { m_TauxTva = value; }
        }
        public Decimal PourcentageReduction
        {
            get { return m_PourcentageReduction; }
            set { m_PourcentageReduction = value; }
        }
        public Int32 IdEvenement
        {
            get { return m_IdEvenement; }
            set { m_IdEvenement = value; }
        }
        public Int32 IdArticleComptable
        {
            get { return m_IdArticleComptable; }
            set { m_IdArticleComptable = value; }
        }
        /// <summary>
        /// Read-only and computed on every read: unit price times quantity, then reduced by the
        /// percentage. Example: 20 × 3 = 60, and a 10% discount gives 60 × 0.9 = 54.
        /// </summary>
        public Decimal TotalLigneHT
        {
            get
            {
                Decimal x = default(Decimal);
                x = m_MontantUnitaire * m_Quantite;

                // --- Reduction ---
                if ((m_PourcentageReduction > Decimal.Zero) & (m_PourcentageReduction < (Decimal)100))
                {
                    // The reduction applies only when the percentage is strictly between 0 and
                    // 100. At 0, at 100, or outside that range, the line keeps the full unit price
                    // times quantity.
                    x *= Decimal.One - (m_PourcentageReduction / (Decimal)100);
                }
                // Overwritten on each read, so the field only holds the last value computed.
                m_TotalLigneHT = x;

                return this.m_TotalLigneHT;
            }
        }
        /// <summary>
        /// Repeats the discount step of TotalLigneHT, then adds tax as a percentage of the
        /// discounted amount. TauxTva is read as a percentage, so 20 means 20%: with the line above
        /// at 54, the result is 54 + 54 / 100 × 20 = 64.8.
        /// </summary>
        public Decimal TotalTTC
        {
            get
            {
                Decimal x = default(decimal);
                x = m_MontantUnitaire * m_Quantite;

                // --- Reduction ---
                if ((m_PourcentageReduction > Decimal.Zero) & (m_PourcentageReduction < (Decimal)100))
                {
                    // Must stay the same as the reduction in TotalLigneHT, so that TotalTTC minus
                    // TotalLigneHT equals exactly the tax.
                    x *= Decimal.One - (m_PourcentageReduction / (Decimal)100);
                }

                // --- TVA ---
                m_TotalTTC = x + ((x / (Decimal)100) * m_TauxTva);

                // m_TotalTTC is refreshed on every read, like m_TotalLigneHT, and only holds the
                // latest result.
                return this.m_TotalTTC;
            }
        }


        public int OrdreLigneSurForfait
        {
            get { return this.m_OrdreLigneSurForfait; }
            set
            {
                this.m_OrdreLigneSurForfait = value;
            }
        }

        public string CodeComptable
        {
            get { return this.m_CodeComptable; }
            set
            {
                this.m_CodeComptable = value;
            }
        }

        public Int16 SensOpderationComptable
        {
            get { return this.m_SensOpderationComptable; }
            set
            {
                this.m_SensOpderationComptable = value;
            }
        }


        public Int16 IdTarifBaseType
        {
            get { return m_IdTarifBaseType; }
            set { m_IdTarifBaseType = value; }
        }

        public Int16 IdTarifBaseFrequence
        {
            get { return m_IdTarifBaseFrequence; }
            set { m_IdTarifBaseFrequence = value; }
        }

        public Int16 TypeLigne
        {
            get { return m_TypeLigne; }
            set { m_TypeLigne = value; }
        }

        public ArticleComptable Article
        {
            get
            {
                return m_Article;
            }
            set
            {
                m_Article = value;
            }
        }

        /// <summary>
        /// Created with the line, so Article is not null by default; it is not kept in step with
        /// IdArticleComptable, which is a separate plain integer.
        /// </summary>
        private ArticleComptable m_Article = new ArticleComptable();

        // === Privé ===
        private int m_IdLigne;
        private int m_IdTarification;
        private string m_LibelleLigne;
        private Decimal m_MontantUnitaire;
        private Decimal m_Quantite;
        private Decimal m_TauxTva;
        private Decimal m_PourcentageReduction;
        private Int32 m_IdEvenement;
        private Int32 m_IdArticleComptable;
        private decimal m_TotalLigneHT = 0;
        private decimal m_TotalTTC = 0;
        private int m_OrdreLigneSurForfait;
        private string m_CodeComptable;
        private Int16 m_SensOpderationComptable;
        private Int16 m_IdTarifBaseType;
        private Int16 m_IdTarifBaseFrequence;
        private Int16 m_TypeLigne;

    }

    /// <summary>
    /// Search criteria for pricing lines; as in Tarification2018Filtre, a criterion applies only
    /// when it is above zero, and the constructor sets all four to 0.
    /// </summary>
    public class Tarification2018LigneFiltre
    {
        // *** Constructeurs ***
        public Tarification2018LigneFiltre()
        {
            m_IdLigne = 0;
            m_IdTarification = 0;
            m_IdEvenement = 0;
            m_IdArticleComptable = 0;
        }

        // === Propriétés ===
        public Int32 IdLigne
        {
            get { return m_IdLigne; }
            set { m_IdLigne = value; }
        }

        public Int32 IdTarification
        {
            get { return m_IdTarification; }
            set { m_IdTarification = value; }
        }

        public Int32 IdEvenement
        {
            get { return m_IdEvenement; }
            set { m_IdEvenement = value; }
        }
        public Int32 IdArticleComptable
        {
            get { return m_IdArticleComptable; }
            set { m_IdArticleComptable = value; }
        }

        // === METHODES ===

        /// <summary>
        /// Méthode qui retourne TRUE s'il existe un filtre actif
        /// </summary>
        public Boolean HasRestriction()
        {
            // Non-short-circuit operators, so all four checks always run; any positive criterion
            // makes the filter restrictive.
            return HasRestrictionByIdLigne() |
            HasRestrictionByIdTarification() |
            HasRestrictionByIdArticleComptable() |
            HasRestrictionByIdEvenement();
        }

        /// <summary>
        /// Méthode qui retourne TRUE s'il y a un filtre sur l'attribut m_IdLigne
        /// </summary>
        public Boolean HasRestrictionByIdLigne()
        {
            return m_IdLigne > 0;
        }

        /// <summary>
        /// Méthode qui retourne TRUE s'il y a un filtre sur l'attribut m_IdTarification
        /// </summary>
        public Boolean HasRestrictionByIdTarification()
        {
            return this.m_IdTarification > 0;
        }

        /// <summary>
        /// Méthode qui retourne TRUE s'il y a un filtre sur l'attribut m_IdArticleComptable
        /// </summary>
        public Boolean HasRestrictionByIdArticleComptable()
        {
            return m_IdArticleComptable > 0;
        }

        /// <summary>
        /// Méthode qui retourne TRUE s'il y a un filtre sur l'attribut m_IdEvenement
        /// </summary>
        public Boolean HasRestrictionByIdEvenement()
        {
            return m_IdEvenement > 0;
        }

        // === Privé ===
        private int m_IdLigne;
        private int m_IdTarification;
        private int m_IdEvenement;
        private int m_IdArticleComptable;
    }


	public class Tarification2018LigneList : List<Tarification2018Ligne>
	{
        // === Constructeurs ===
        public Tarification2018LigneList() : base() { }
        public Tarification2018LigneList(IEnumerable<Tarification2018Ligne> collection) : base(collection) { }

        // === Méthode ===

        /// <summary>
        /// Méthode qui retourne une ligne de tarif, à partir de son identifiant unique.
        /// </summary>
        /// <param name="id">Identifiant unique de la ligne de tarif.</param>
        /// <returns>Ligne de tarif.</returns>
        public Tarification2018Ligne GetById(int id)
        {
            // Find checks lines in list order and returns the first whose IdLigne equals id, or
            // null when none does; if ids are duplicated, only the first is returned.
            return this.Find(delegate (Tarification2018Ligne it) { return it.IdLigne == id; });
        }
    }


	public class Tarification2018List : List<Tarification2018>
	{
        // === Constructeurs ===
        public Tarification2018List() : base() { }
        public Tarification2018List(IEnumerable<Tarification2018> collection) : base(collection) { }

        // === Méthode ===

        /// <summary>
        /// Méthode qui retourne un élément de la liste, à partir de son identifiant unique .
        /// </summary>
        /// <param name="id">Identifiant unique du tarif.</param>
        /// <returns>Tarif.</returns>
        public Tarification2018 GetById(int id)
        {
            // Returns the first header whose IdTarification2018 equals id in list order, or null
            // when none matches.
            return this.Find(delegate (Tarification2018 it) { return it.IdTarification2018 == id; });
        }

        /// <summary>
        /// Méthode qui retourne un élément de la liste, à partir de l'identifiant de l'élement planning.
        /// </summary>
        /// <param name="idEvt">identifiant de l'élément planning.</param>
        /// <returns>Tarif.</returns>
        public Tarification2018 GetByIdEvenement(int idEvt)
        {
            // Matches on IdEvt rather than IdTarification2018; if several headers share the same
            // event, only the first in list order is returned.
            return this.Find(delegate (Tarification2018 it) { return it.IdEvt == idEvt; });
        }
    }
}
