/*
 * Collection of accounting families with a lookup by id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class FamilleComptableList : List<FamilleComptable>
    {
        #region constructeurs

        public FamilleComptableList() : base() { }
        public FamilleComptableList(IEnumerable<FamilleComptable> collection) : base(collection) { }

        #endregion

        /// <summary>
        /// The int argument is compared with the short Id after promotion, so an id outside the
        /// short range never matches and the method returns null.
        /// </summary>
        public FamilleComptable GetById(int id)
        {
            return Find(delegate(FamilleComptable it)
            {
                return it.Id == id;
            });
        }
    }
}
