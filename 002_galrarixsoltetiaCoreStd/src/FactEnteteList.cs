using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// List of invoice headers with a lookup by invoice number.
    /// </summary>
    public class FactEnteteList : List<FactEntete>
    {
        #region constructors
        public FactEnteteList()
            : base()
        {
        }
        public FactEnteteList(IEnumerable<FactEntete> collection) : base(collection)
        {
        }
        #endregion
        #region getById
        /// <summary>
        /// Get an element in the list based on the identifier 
        /// </summary>
        /// <param name="id">id</param>
        /// <returns>Element found in the list</returns>
        public FactEntete GetById(int id)
        {
            // Matches on NumFacture and returns the first matching header, or null when none is
            // found.
            return Find(new Predicate<FactEntete>(delegate(FactEntete it) { return it.NumFacture == id; }));
        }
        #endregion
    }
}
