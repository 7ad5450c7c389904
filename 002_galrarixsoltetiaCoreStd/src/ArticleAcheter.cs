/*
 * Holds one purchased article's label, quantity and amounts as plain settable values. No figure is
 * computed from another, so MotantTotal is not derived from Qty and MontantUnitaire and must be
 * set by the caller.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class ArticleAcheter
    {
        /// <summary>
        /// Backing field of v, read and written only through that property.
        /// </summary>
        private int m_Id;
        private string m_Libelle;
        private decimal m_Qty;
        private decimal m_MontantUnitaire;
        private decimal m_MotantTotal;
        private decimal m_FraisExpedition;
        private decimal m_FraisTva;
        #region Properties

        public int v { get => m_Id; set => m_Id = value; }
        public String Libelle { get => m_Libelle; set => m_Libelle = value; }
        public decimal Qty { get => m_Qty; set => m_Qty = value; }
        public decimal MontantUnitaire { get => m_MontantUnitaire; set => m_MontantUnitaire = value; }
        public decimal MotantTotal { get => m_MotantTotal; set => m_MotantTotal = value; }
        public decimal FraisExpedition { get => m_FraisExpedition; set => m_FraisExpedition = value; }
        public decimal FraisTva { get => m_FraisTva; set => m_FraisTva = value; }
        #endregion
    }
}
