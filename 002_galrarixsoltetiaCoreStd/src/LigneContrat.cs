/*
 * Holds one contract line: its links to master event, event, item, invoice header, manual line and
 * accounting article, plus its label, amounts, VAT rate, discount and line type. It is a plain
 * data holder. Unlike FactLigne2018, the line total is a stored field, not something derived from
 * the unit amount, quantity, discount and VAT rate.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class LigneContrat
    {
        #region champs

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_Id;

        /// <summary>
        /// Kept separately from m_IdEvt, so a line can record both a master event and a specific
        /// event.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdMasterEvt;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdEvt;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdItem;

        /// <summary>
        /// Links the line to an invoice header. Nothing in this class checks whether it is set.
        /// </summary>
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

        /// <summary>
        /// Stored only. No code in this class applies it to any amount.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_PourcentageReduction;

        /// <summary>
        /// Set by callers and never recalculated here, so it can drift from MontantUnitaire ×
        /// Quantite if those change afterwards.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_TotalLigne;

        /// <summary>
        /// The filter treats only values above 0 as a restriction, so a type of 0 cannot be
        /// selected through LigneContratFiltre.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_TypeLigne;
               
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdLigneManuelle;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdArticleComptable;
        
        #endregion
        #region accesseurs

        public int Id { get { return m_Id; } set { m_Id = value; } }

        public int IdMasterEvt { get { return m_IdMasterEvt; } set { m_IdMasterEvt = value; } }

        public int IdEvt { get { return m_IdEvt; } set { m_IdEvt = value; } }

        public int IdItem { get { return m_IdItem; } set { m_IdItem = value; } }

        public int IdFactEntete { get { return m_IdFactEntete; } set { m_IdFactEntete = value; } }

        public string LibelleLigne { get { return m_LibelleLigne; } set { m_LibelleLigne = value; } }

        public decimal MontantUnitaire { get { return m_MontantUnitaire; } set { m_MontantUnitaire = value; } }

        public decimal Quantite { get { return m_Quantite; } set { m_Quantite = value; } }

        public decimal TauxTva { get { return m_TauxTva; } set { m_TauxTva = value; } }

        public decimal PourcentageReduction { get { return m_PourcentageReduction; } set { m_PourcentageReduction = value; } }

        /// <summary>
        /// Settable, unlike FactLigne2018's totals: whatever the caller assigns is returned
        /// unchanged.
        /// </summary>
        public decimal TotalLigne { get { return m_TotalLigne; } set { m_TotalLigne = value; } }

        public short TypeLigne { get { return m_TypeLigne; } set { m_TypeLigne = value; } }

        public int IdLigneManuelle { get { return m_IdLigneManuelle; } set { m_IdLigneManuelle = value; } }

        public int IdArticleComptable { get { return m_IdArticleComptable; } set { m_IdArticleComptable = value; } }

        #endregion
        #region constructeurs

        public LigneContrat() : base() { }
        #endregion 

    }
}
