/*
 * Models a package of priced lines: each Forfait2018 owns a Forfait2018LigneList of
 * Forfait2018Ligne items. Each line works out its own pre-tax and tax-included totals on every
 * read, from its unit amount, quantity, discount percentage and VAT rate. The package's own HT and
 * TTC totals are separate stored values that callers set; nothing here sums the lines into them.
 * Forfait2018LigneFiltre carries optional id criteria, where any id above zero counts as a
 * restriction, and the two list types add a lookup by id on top of List<T>.
 */
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// One priced line of a package. Plain fields are stored as set. TotalLigneHT and TotalTTC have
    /// no setter and are recomputed from MontantUnitaire, Quantite, PourcentageReduction and
    /// TauxTva each time they are read, so they always follow the latest values of those four.
    /// </summary>
    public class Forfait2018Ligne
    {
        #region "Propriétés"
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdLigne = default;

        public int IdLigne
        {
            get
            {
                return m_IdLigne;
            }
            set
            {
                m_IdLigne = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdForfait = default;

        public int IdForfait
        {
            get
            {
                return m_IdForfait;
            }
            set
            {
                m_IdForfait = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LibelleLigne = default;

        public string LibelleLigne
        {
            get
            {
                return m_LibelleLigne;
            }
            set
            {
                m_LibelleLigne = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_MontantUnitaire = default;

        public decimal MontantUnitaire
        {
            get
            {
                return m_MontantUnitaire;
            }
            set
            {
                m_MontantUnitaire = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_Quantite = default;

        public decimal Quantite
        {
            get
            {
                return m_Quantite;
            }
            set
            {
                m_Quantite = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TauxTva = default;

        public decimal TauxTva
        {
            get
            {
                return m_TauxTva;
            }
            set
            {
                m_TauxTva = value;
            }
        }

        /// <summary>
        /// Read on a 0 to 100 scale, not as a fraction: 10 means ten percent off. Both totals
        /// ignore it unless it is strictly between 0 and 100.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_PourcentageReduction = default;

        public decimal PourcentageReduction
        {
            get
            {
                return m_PourcentageReduction;
            }
            set
            {
                m_PourcentageReduction = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEvenement = default;

        public int IdEvenement
        {
            get
            {
                return m_IdEvenement;
            }
            set
            {
                m_IdEvenement = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdArticleComptable = default;

        public int IdArticleComptable
        {
            get
            {
                return m_IdArticleComptable;
            }
            set
            {
                m_IdArticleComptable = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalLigneHT = default;

        /// <summary>
        /// Pre-tax line total: unit amount times quantity, less the discount when it is in range.
        /// Example: 50 x 3 = 150; with PourcentageReduction 10 it becomes 150 x 0.9 = 135; with 0,
        /// 100, 120 or -5 the discount is skipped and 150 is returned.
        /// </summary>
        public decimal TotalLigneHT
        {
            get
            {
                decimal totalLigne;
                totalLigne = 0.0m;
                totalLigne = m_MontantUnitaire * m_Quantite;
                // The non-short-circuit & gives the same result as && here, since both sides are
                // plain comparisons. A discount of exactly 100 is not applied, so this branch
                // never brings a line to zero.
                if (m_PourcentageReduction > 0.0m & m_PourcentageReduction < 100.0m)
                {
                    totalLigne = totalLigne * (1.0m - m_PourcentageReduction / 100.0m);
                }

                // The getter stores the result in m_TotalLigneHT as a side effect; that field only
                // reflects the last read.
                m_TotalLigneHT = totalLigne;
                return m_TotalLigneHT;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalTTC = default;

        /// <summary>
        /// Tax-included total. It repeats the HT computation rather than calling TotalLigneHT, so
        /// both copies of the discount rule must change together. TauxTva is a percentage too: with
        /// the 135 from the HT example and TauxTva 20, the result is 135 + 135 / 100 x 20 = 162.
        /// </summary>
        public decimal TotalTTC
        {
            get
            {
                decimal sousTotal;
                sousTotal = 0.0m;
                sousTotal = m_MontantUnitaire * m_Quantite;
                if (m_PourcentageReduction > 0.0m & m_PourcentageReduction < 100.0m)
                {
                    sousTotal = sousTotal * (1.0m - m_PourcentageReduction / 100.0m);
                }

                // VAT is applied to the already discounted amount, so the discount comes first. A
                // TauxTva of 0 returns the discounted HT amount unchanged, and the backing field
                // is overwritten on each read.
                m_TotalTTC = sousTotal + sousTotal / 100.0m * m_TauxTva;
                return m_TotalTTC;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_OrdreLigneSurForfait = default;

        public int OrdreLigneSurForfait
        {
            get
            {
                return m_OrdreLigneSurForfait;
            }
            set
            {
                m_OrdreLigneSurForfait = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CodeComptable = default;

        public string CodeComptable
        {
            get
            {
                return m_CodeComptable;
            }
            set
            {
                m_CodeComptable = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_SensOpderationComptable = default;

        public short SensOpderationComptable
        {
            get
            {
                return m_SensOpderationComptable;
            }
            set
            {
                m_SensOpderationComptable = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdTarifBaseType = default;

        public short IdTarifBaseType
        {
            get
            {
                return m_IdTarifBaseType;
            }
            set
            {
                m_IdTarifBaseType = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdTarifBaseFrequence = default;

        public short IdTarifBaseFrequence
        {
            get
            {
                return m_IdTarifBaseFrequence;
            }
            set
            {
                m_IdTarifBaseFrequence = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_TypeLigne = default;

        public short TypeLigne
        {
            get
            {
                return m_TypeLigne;
            }
            set
            {
                m_TypeLigne = value;
            }
        }

        /// <summary>
        /// Starts as a fresh ArticleComptable, so Article on a new line is an object rather than
        /// null unless a caller assigns null. It is independent of IdArticleComptable and
        /// CodeComptable; setting one does not update the others.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ArticleComptable m_Article = new ArticleComptable();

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
        #endregion
    }

    /// <summary>
    /// Search criteria for package lines. Each id defaults to zero, and zero or any negative value
    /// means no filter on that field.
    /// </summary>
    public class Forfait2018LigneFiltre
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdLigne = default;

        public int IdLigne
        {
            get
            {
                return m_IdLigne;
            }
            set
            {
                m_IdLigne = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdForfait = default;

        public int IdForfait
        {
            get
            {
                return m_IdForfait;
            }
            set
            {
                m_IdForfait = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdEvenement = default;

        public int IdEvenement
        {
            get
            {
                return m_IdEvenement;
            }
            set
            {
                m_IdEvenement = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdArticleComptable = default;

        public int IdArticleComptable
        {
            get
            {
                return m_IdArticleComptable;
            }
            set
            {
                m_IdArticleComptable = value;
            }
        }

        /// <summary>
        /// Sets every id to 0, which the HasRestriction checks read as no restriction.
        /// </summary>
        public Forfait2018LigneFiltre() : base()
        {
            IdLigne = 0;
            IdForfait = 0;
            IdEvenement = 0;
            IdArticleComptable = 0;
        }

        public bool HasRestriction()
        {
            // True when at least one of the four ids is above zero. The non-short-circuit |
            // evaluates all four checks, which is harmless since each only compares a value. A
            // filter with IdForfait 7 and the rest 0 gives true; all zeros give false.
            return HasRestrictionByIdLigne() | HasRestrictionByIdForfait() | HasRestrictionByIdArticleComptable() | HasRestrictionByIdEvenement();
        }

        public bool HasRestrictionByIdLigne()
        {
            return IdLigne > 0;
        }

        public bool HasRestrictionByIdForfait()
        {
            return IdForfait > 0;
        }

        public bool HasRestrictionByIdArticleComptable()
        {
            return IdArticleComptable > 0;
        }

        public bool HasRestrictionByIdEvenement()
        {
            return IdEvenement > 0;
        }
    }

    /// <summary>
    /// List of package lines with an id lookup. The second constructor copies the given sequence's
    /// items into the new list.
    /// </summary>
    public class Forfait2018LigneList : System.Collections.Generic.List<CoreStd.Forfait2018Ligne>
    {
        public Forfait2018LigneList() : base()
        {
        }

        public Forfait2018LigneList(IEnumerable<Forfait2018Ligne> collection) : base(collection)
        {
        }

        /// <summary>
        /// Returns the first line whose IdLigne equals id, scanning in list order.
        /// List&lt;T&gt;.Find yields null when nothing matches, and with duplicate ids only the
        /// earliest is found.
        /// </summary>
        public Forfait2018Ligne GetById(int id)
        {
            return Find((CoreStd.Forfait2018Ligne it) => it.IdLigne == id);
        }
    }

    public class Forfait2018List : System.Collections.Generic.List<CoreStd.Forfait2018>
    {
        public Forfait2018List() : base()
        {
        }

        public Forfait2018List(IEnumerable<Forfait2018> collection) : base(collection)
        {
        }

        /// <summary>
        /// Same lookup by IdForfait for packages: first match in list order, or null when there is
        /// none.
        /// </summary>
        public Forfait2018 GetById(int id)
        {
            return Find((CoreStd.Forfait2018 it) => it.IdForfait == id);
        }
    }

    /// <summary>
    /// A package header with its lines. TotalForfaitHT and TotalForfaitTTC are stored, not derived.
    /// After LignesForfait changes, a caller must recompute and set them for them to match the line
    /// totals.
    /// </summary>
    public class Forfait2018
    {
        #region "Propriétés"
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdForfait = default;

        public int IdForfait
        {
            get
            {
                return m_IdForfait;
            }
            set
            {
                m_IdForfait = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LibelleForfait = default;

        public string LibelleForfait
        {
            get
            {
                return m_LibelleForfait;
            }
            set
            {
                m_LibelleForfait = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_DescriptifForfait = default;

        public string DescriptifForfait
        {
            get
            {
                return m_DescriptifForfait;
            }
            set
            {
                m_DescriptifForfait = value;
            }
        }

        /// <summary>
        /// Exposes the backing list declared at the end of the class. The getter hands out the live
        /// list, so adding to it changes this package directly.
        /// </summary>
        public Forfait2018LigneList LignesForfait
        {
            get
            {
                return m_ForfaitLignes;
            }
            set
            {
                m_ForfaitLignes = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_TypeForfait = default;

        public short TypeForfait
        {
            get
            {
                return m_TypeForfait;
            }
            set
            {
                m_TypeForfait = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalForfaitHT = default;

        public decimal TotalForfaitHT
        {
            get
            {
                return m_TotalForfaitHT;
            }
            set
            {
                m_TotalForfaitHT = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal m_TotalForfaitTTC = default;

        public decimal TotalForfaitTTC
        {
            get
            {
                return m_TotalForfaitTTC;
            }
            set
            {
                m_TotalForfaitTTC = value;
            }
        }
        #endregion

        /// <summary>
        /// Starts empty rather than null, so LignesForfait can be enumerated or added to on a new
        /// package. Assigning null through the setter removes that guarantee.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Forfait2018LigneList m_ForfaitLignes = new Forfait2018LigneList();
    }
}
