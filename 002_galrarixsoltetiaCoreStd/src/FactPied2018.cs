/*
 * Holds the footer of one invoice: the legal and free texts, the total amounts, the ids of
 * down-payment invoices and the per-rate VAT breakdown. Unlike FactLigne2018, every amount here is
 * a stored value that callers must set. No code in this class derives them from the lines or keeps
 * them consistent with one another.
 */
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class FactPied2018
    {
        #region champs

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_Id;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdFactEntete;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private string m_MentionsLegales;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private string m_TextPiedFacture;
       
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private string m_TextAvantLigneFacture;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private string m_TextDetailsReduction;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_TotalReduction;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_TotalHT;
       
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_TotalTTC;
       
        /// <summary>
        /// A stored amount; nothing in this class subtracts it from NetAPayer.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_AcompteAhrresDejaVerser;
      
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_FraisExpedition;
        
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_ReductionSurTTC;
        
        /// <summary>
        /// Set by callers. It is not computed from TotalTTC, ReductionSurTTC, FraisExpedition or
        /// the down-payment amount.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_NetAPayer;

        /// <summary>
        /// Created with the object, so the list is never null. It is reached only through the
        /// getter-only LstIdFactAcompte.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private List<int> m_LstIdFactAcompte = new List<int>();

        /// <summary>
        /// Has no initializer, so LstDetailTauxTVA stays null until a caller assigns a list.
        /// </summary>
        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private FactDetailTVAList m_lstDetailTauxTVA;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private decimal m_TotalTVA;

        #endregion
        #region accesseurs

        public int Id { get { return m_Id; } set { m_Id = value; } }
        
        public int IdFactEntete { get { return m_IdFactEntete; } set { m_IdFactEntete = value; } }
        
        public string MentionsLegales { get { return m_MentionsLegales; } set { m_MentionsLegales = value; } }
       
        public string TextPiedFacture { get { return m_TextPiedFacture; } set { m_TextPiedFacture = value; } }

        public string TextAvantLigneFacture { get { return m_TextAvantLigneFacture; } set { m_TextAvantLigneFacture = value; } }

        public string TextDetailsReduction { get { return m_TextDetailsReduction; } set { m_TextDetailsReduction = value; } }

        public decimal TotalReduction { get { return m_TotalReduction; } set { m_TotalReduction = value; } }
        
        public decimal TotalHT { get { return m_TotalHT; } set { m_TotalHT = value; } }

        public decimal TotalTTC { get { return m_TotalTTC; } set { m_TotalTTC = value; } }

        public decimal AcompteAhrresDejaVerser { get { return m_AcompteAhrresDejaVerser; } set { m_AcompteAhrresDejaVerser = value; } }

        public decimal FraisExpedition { get { return m_FraisExpedition; } set { m_FraisExpedition = value; } }

        public decimal ReductionSurTTC { get { return m_ReductionSurTTC; } set { m_ReductionSurTTC = value; } }

        public decimal NetAPayer { get { return m_NetAPayer; } set { m_NetAPayer = value; } }

        /// <summary>
        /// Has no setter: callers add or clear ids on this same list instance rather than replacing
        /// it.
        /// </summary>
        public List<int> LstIdFactAcompte { get { return m_LstIdFactAcompte; } }

        public FactDetailTVAList LstDetailTauxTVA { get { return m_lstDetailTauxTVA; } set { m_lstDetailTauxTVA = value; } }

        public decimal TotalTVA { get { return m_TotalTVA; } set { m_TotalTVA = value; } }
        
        #endregion
        #region constructeurs

        public FactPied2018() { }
        #endregion

    }
}
