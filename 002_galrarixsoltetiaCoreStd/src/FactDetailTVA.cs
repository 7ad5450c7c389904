/*
 * Pairs a rate with an amount; FactDetailTVAList holds these pairs and filters them by rate.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class FactDetailTVA
    {
        #region Attributes
        private Decimal m_Taux;
        private Decimal m_Montant;
        #endregion

        #region Properties
        public Decimal Taux { get { return m_Taux; } set { m_Taux = value; } }
        public Decimal Montant { get { return m_Montant; } set { m_Montant = value; } }
        #endregion
    }
}
