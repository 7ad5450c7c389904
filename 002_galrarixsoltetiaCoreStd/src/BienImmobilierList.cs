/*
 * Typed List of BienImmobilier with one extra lookup by IdItem; all other list behaviour is
 * inherited from List<T>.
 */
using System.Collections.Generic;
namespace galrarix.soltetia.CoreStd {
    public class BienImmobilierList : System.Collections.Generic.List<BienImmobilier> {
        #region Constructeurs
        public BienImmobilierList() {
        }
        public BienImmobilierList(IEnumerable<BienImmobilier> collection)
            : base(collection) {
        }
        #endregion
        #region Accès aux champs

        /// <summary>
        /// Returns the first element whose IdItem equals id, or null when none matches.
        /// </summary>
        public BienImmobilier GetByIdTem(int id) {
            return Find(it => it.IdItem == id);
        }
        #endregion
    }
}
