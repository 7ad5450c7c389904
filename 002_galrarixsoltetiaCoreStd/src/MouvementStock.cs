/*
 * Describes one stock movement: the movement, event, item and accessory it concerns, the quantity
 * taken out of and put into stock, and the event's start, end and label. It is a plain data holder
 * with no checks, so nothing ties the two quantities together or orders the two dates.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class MouvementStock
    {
        #region attributs membre
        private int m_IdMouvement;
        /// <summary>
        /// Id fields are plain int and read 0 when never set.
        /// </summary>
        private int m_IdEvt;
        private int m_IdItem;
        private int m_IdAccessoire;
        /// <summary>
        /// Quantity leaving stock; float, so fractional amounts are possible.
        /// </summary>
        private float m_QtySortieStock;
        /// <summary>
        /// Quantity entering stock, kept apart from the exit quantity rather than as one signed
        /// value.
        /// </summary>
        private float m_QtyEntreeStock;
        /// <summary>
        /// DateTime is a value type, so an unset date reads as DateTime.MinValue, never null.
        /// </summary>
        private DateTime m_DateDebutEvt;
        private DateTime m_DateFinEvt;
        private string m_LibelleEvt; 
        #endregion

        #region accesseurs membres
        public int IdMouvement 
        {
            get { return m_IdMouvement; }
            set { m_IdMouvement = value; }
        }
        public int IdEvt
        {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }
        public int IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public int IdAccessoire
        {
            get { return m_IdAccessoire; }
            set { m_IdAccessoire = value; }
        }
        public float QtySortieStock
        {
            get { return m_QtySortieStock; }
            set { m_QtySortieStock = value; }
        }
        public float QtyEntreeStock
        {
            get { return m_QtyEntreeStock; }
            set { m_QtyEntreeStock = value; }
        }
        public DateTime DateDebutEvt
        {
            get { return m_DateDebutEvt; }
            set { m_DateDebutEvt = value; }
        }
        public DateTime DateFinEvt
        {
            get { return m_DateFinEvt; }
            set { m_DateFinEvt = value; }
        }
        public string LibelleEvt
        {
            get { return m_LibelleEvt; }
            set { m_LibelleEvt = value; }
        } 
        #endregion
    }
}
