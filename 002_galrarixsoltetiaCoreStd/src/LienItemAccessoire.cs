/*
 * Holds item-to-accessory link records and a list type that searches them. Each link pairs an item
 * id with an accessory id and also carries an activity id and a quantity. The lookups scan the
 * list in order. GetByIdKey stops at the first match, while the two Get...By... methods copy every
 * matching link into a fresh List. This lets callers filter the same loaded collection either way:
 * the accessories of one item, or the items that share one accessory.
 */
using Newtonsoft.Json;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Lien item et accessoire
    /// (LIEN_ITEM_ACCESSOIRE)
    ///  l_ia_can_idkey
    //l_ia_can_ite_idkey
    //l_ia_can_acces_id
    //l_ia_can_act_id
    //l_ia_can_qty
    /// </summary>
    public class LienItemAccessoire
    {
        #region members
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdKey=0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdItem=0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdAccessoire=0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_QtyItem = 1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdActivite=0;

        #endregion
        #region properties
        public int IdKey
        {
            get { return m_IdKey; }
            set { m_IdKey = value; }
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
        public short IdActivite
        {
            get { return m_IdActivite; }
            set { m_IdActivite = value; }
        }
        public int QtyItem
        {
            get { return m_QtyItem; }
            set { m_QtyItem = value; }
        }
        #endregion
    }
    public class LienItemAccessoireList : List<LienItemAccessoire>
    {
        #region Constructors
        public LienItemAccessoireList() { }
        public LienItemAccessoireList(IEnumerable<LienItemAccessoire> collection)
            : base(collection)
        {
        }
        #endregion
        /// <summary>
        /// List.Find returns the first link whose IdKey equals id, or null when none does; if
        /// several links share an IdKey, the later ones are never returned.
        /// </summary>
        public LienItemAccessoire GetByIdKey(int id)
        {
            return this.Find(it => it.IdKey == id);
        }
        /// <summary>
        /// recupére les accesoires par rapport au id d'un item
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        public List<LienItemAccessoire> GetAccessoiresByIdItem(int id)
        {
            // A new list is always returned, empty when no link has this IdItem, and it keeps the
            // source order; it holds the same link objects, so changing one through the result
            // changes it in this list too.
            List<LienItemAccessoire> listAccTemp = new List<LienItemAccessoire>();
            foreach (LienItemAccessoire _lia in this)
            {
                if (_lia.IdItem == id)
                {
                    listAccTemp.Add(_lia);
                }
            }
            return listAccTemp;
        }
        /// <summary>
        /// recupére les items qui ont le même accesoires par rapport au id d'un accessoire
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        public List<LienItemAccessoire> GetItemsByIdAccessoire(int id)
        {
            // Same scan as GetAccessoiresByIdItem but keyed on IdAccessoire; e.g. links (item 4,
            // accessory 9) and (item 6, accessory 9) both come back for id 9, in list order.
            List<LienItemAccessoire> listItemTemp = new List<LienItemAccessoire>();
            foreach (LienItemAccessoire _lia in this)
            {
                if (_lia.IdAccessoire == id)
                {
                    listItemTemp.Add(_lia);
                }
            }
            return listItemTemp;
        }
    }
}
