/*
 * Typed List of GenericItem with a lookup by the IdItem inherited from Item.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd {
    public class GenericItemList : System.Collections.Generic.List<GenericItem> {
        #region Constructeurs
        public GenericItemList() {
        }
        public GenericItemList(IEnumerable<GenericItem> collection)
            : base(collection) {
        }
        #endregion
        #region Accès aux champs

        /// <summary>
        /// Matches on IdItem, not on idKey; returns the first match or null.
        /// </summary>
        public GenericItem GetByIdTem(int id) {
            return Find(it => it.IdItem == id);
        }
        #endregion
    }
}
