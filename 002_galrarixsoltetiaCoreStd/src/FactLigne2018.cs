/*
 * Holds one invoice line, with its amounts, VAT rate, discount and accounting references, and
 * works out the line's pre-tax and tax-inclusive totals on demand. Every other value is a plain
 * field behind a get/set property. The two totals are read-only and recomputed from
 * MontantUnitaire, Quantite, PourcentageReduction and TauxTva on each read. No rounding is applied
 * at any step.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class FactLigne2018
    {
        #region champs

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_Id;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdFactEntete;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private string m_LibelleLigne;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_MontantUnitaire;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_Quantite;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_TauxTva;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_PourcentageReduction;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdEvenement;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdArticleComptable;
       
        /// <summary>
        /// Written only by the TotalLigneHT getter, so it holds the value from the most recent read
        /// and is stale until that property is read again.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_TotalLigneHT;

        /// <summary>
        /// Written only by the TotalTTC getter; like m_TotalLigneHT, it caches the last computed
        /// value and is not kept current on its own.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_TotalTTC;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_OrdreLigneSurFacture;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private string m_CodeComptable;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_SensOpderationComptable;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_IdTarifBaseType;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_IdTarifBaseFrequence;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_TypeLigne;
               
        /// <summary>
        /// Starts as a new empty instance, so Article is not null unless a caller assigns null.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private ArticleComptable m_Article = new ArticleComptable();

        #endregion
        #region accesseurs

        public int Id { get { return m_Id; } set { m_Id = value; } }
        public int IdFactEntete { get { return m_IdFactEntete; } set { m_IdFactEntete = value; } }
        public string LibelleLigne { get { return m_LibelleLigne; } set { m_LibelleLigne = value; } }
        public decimal MontantUnitaire { get { return m_MontantUnitaire; } set { m_MontantUnitaire = value; } }
        public decimal Quantite { get { return m_Quantite; } set { m_Quantite = value; } }
        
        public ArticleComptable Article
        {
            get { return m_Article; }
            set { m_Article = value; }
        }

        public decimal TauxTva { get { return m_TauxTva; } set { m_TauxTva = value; } }

        public decimal PourcentageReduction { get { return m_PourcentageReduction; } set { m_PourcentageReduction = value; } }

        public int IdEvenement { get { return m_IdEvenement; } set { m_IdEvenement = value; } }

        public int IdArticleComptable { get { return m_IdArticleComptable; } set { m_IdArticleComptable = value; } }

        /// <summary>
        /// Computes unit amount times quantity and applies the discount percentage. For example, 10
        /// × 3 with a 20 discount gives 30 × 0.8 = 24.
        /// </summary>
        public decimal TotalLigneHT 
        {
            get 
            { 
                decimal valTempo = 0;
                valTempo = m_MontantUnitaire * m_Quantite;
                // The discount applies only strictly between 0 and 100. A value of 0, a negative
                // value, or 100 and above leaves the amount undiscounted, so 100 does not give
                // zero.
                if (m_PourcentageReduction > 0 && m_PourcentageReduction < 100)
                {
                    // The percentage is divided by 100 first, so 20 becomes a factor of 0.8.
                    valTempo *= (1 - (m_PourcentageReduction / 100));
                }
                m_TotalLigneHT = valTempo;
                return m_TotalLigneHT; 
            } 
        }

        /// <summary>
        /// Repeats the TotalLigneHT arithmetic on its own, so any change to the discount rule must
        /// be made in both getters.
        /// </summary>
        public decimal TotalTTC 
        {
            get
            {
                decimal valTempo = 0;
                valTempo = m_MontantUnitaire * m_Quantite;
                if (m_PourcentageReduction > 0 && m_PourcentageReduction < 100)
                {
                    valTempo *= (1 - (m_PourcentageReduction / 100));
                }
                // TauxTva is read as a percentage: with the discounted 24 and a rate of 20, the
                // result is 24 + (24 / 100) × 20 = 28.8.
                m_TotalTTC = valTempo + ((valTempo / 100) * m_TauxTva);
                return m_TotalTTC;
            }
        }

        public int OrdreLigneSurFacture { get { return m_OrdreLigneSurFacture; } set { m_OrdreLigneSurFacture = value; } }

        public string CodeComptable { get { return m_CodeComptable; } set { m_CodeComptable = value; } }

        public short SensOpderationComptable { get { return m_SensOpderationComptable; } set { m_SensOpderationComptable = value; } }

        public short IdTarifBaseType { get { return m_IdTarifBaseType; } set { m_IdTarifBaseType = value; } }

        public short IdTarifBaseFrequence { get { return m_IdTarifBaseFrequence; } set { m_IdTarifBaseFrequence = value; } }

        public short TypeLigne { get { return m_TypeLigne; } set { m_TypeLigne = value; } }

        #endregion
        #region constructeurs

        public FactLigne2018() { }
        #endregion

    }
}
