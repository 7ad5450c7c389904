/*
 * Typed List of ItemEmplacement with lookups by row id and by item id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd {
    public class ItemEmplacementList : System.Collections.Generic.List<ItemEmplacement> {

        #region Constructeurs

        public ItemEmplacementList() {
        }

        public ItemEmplacementList(IEnumerable<ItemEmplacement> collection)
            : base(collection) {
        }

        #endregion

        #region Accès aux champs

        /// <summary>
        /// First entry with this Id, or null.
        /// </summary>
        public ItemEmplacement GetById(int id) {
            return Find(it => it.Id == id);
        }
        /// <summary>
        /// Builds a new list of every entry whose IdItem matches, in list order; it is empty, never
        /// null, when none match, and holds the same ItemEmplacement objects.
        /// </summary>
        public ItemEmplacementList GetByIdItem(int _idItem) {
            ItemEmplacementList retour = new ItemEmplacementList();
            foreach (ItemEmplacement x in this) {
                if (x.IdItem == _idItem) retour.Add(x);
            }
            return retour;
        }
        #endregion
    }
}
