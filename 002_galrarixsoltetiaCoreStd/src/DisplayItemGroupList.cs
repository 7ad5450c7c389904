/*
 * Typed List of DisplayItemGroup records, looked up by group id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd {
    public class DisplayItemGroupList : System.Collections.Generic.List<DisplayItemGroup> {

        #region Constructeurs

        public DisplayItemGroupList() {
        }

        public DisplayItemGroupList(IEnumerable<DisplayItemGroup> collection)
            : base(collection) {
        }

        #endregion

        #region Accès aux champs
        /// <summary>
        /// Returns the first entry with this IdGroup, or null if none; later duplicates are never
        /// returned.
        /// </summary>
        public DisplayItemGroup GetById(int id) {
            return Find(it => it.IdGroup == id);
        }

        #endregion
    }
}
