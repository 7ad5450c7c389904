/*
 * Carries the stock figures for one item: its IdItem, its label, the original quantity and the
 * quantity still in stock. Quantities are float, so fractional amounts are possible; nothing here
 * computes or checks one quantity against the other.
 */
namespace galrarix.soltetia.CoreStd
{
    public class EtatStock
    {
        #region attributs membre
        private int m_IdItem;
        private string m_LibelleItem;
        private float m_QtyStockOrigine;
        private float m_QtyRestantEnStock;
        #endregion

        #region accesseurs membres
        public int IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public string LibelleItem
        {
            get { return m_LibelleItem; }
            set { m_LibelleItem = value; }
        }
        public float QtyStockOrigine
        {
            get { return m_QtyStockOrigine; }
            set { m_QtyStockOrigine = value; }
        }
        public float QtyRestantEnStock
        {
            get { return m_QtyRestantEnStock; }
            set { m_QtyRestantEnStock = value; }
        }
        #endregion
    }
}
