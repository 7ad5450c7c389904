/*
 * Typed List of BienImmobilierType with a lookup by IdType.
 */
using System.Collections.Generic;
namespace galrarix.soltetia.CoreStd {
    public class BienImmobilierTypeList : System.Collections.Generic.List<BienImmobilierType> {
        #region Constructeurs
        public BienImmobilierTypeList() {
        }
        public BienImmobilierTypeList(IEnumerable<BienImmobilierType> collection)
            : base(collection) {
        }
        #endregion
        #region Accès aux champs

        /// <summary>
        /// The int id is compared with the short IdType after widening, so an id above the short
        /// range never matches; returns the first match or null.
        /// </summary>
        public BienImmobilierType GetByIdTem(int id) {
            return Find(it => it.IdType == id);
        }
        #endregion
    }
}
