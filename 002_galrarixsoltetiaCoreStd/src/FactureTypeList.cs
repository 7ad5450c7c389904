/*
 * Collection of invoice types with a lookup by short id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class FactureTypeList : List<FactureType>
    {
        #region constructeurs

        public FactureTypeList() : base() { }
        public FactureTypeList(IEnumerable<FactureType> collection) : base(collection) { }
        #endregion

        /// <summary>
        /// Returns the first type whose Id equals id, or null when none matches.
        /// </summary>
        public FactureType GetById(short id)
        {
            return Find(delegate(FactureType it)
            {
                return it.Id == id;
            });
        }
    }
}
