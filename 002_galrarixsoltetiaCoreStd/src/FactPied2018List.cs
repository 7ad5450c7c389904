/*
 * Collection of invoice footers with a lookup by footer Id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class FactPied2018List : List<FactPied2018>
    {
        #region constructeurs

        public FactPied2018List() : base() { }
        public FactPied2018List(IEnumerable<FactPied2018> collection) : base(collection) { }

        #endregion
        /// <summary>
        /// Returns the first footer with a matching Id, or null if there is none.
        /// </summary>
        public FactPied2018 GetById(int id)
        {
            return Find(delegate(FactPied2018 it)
            {
                return it.Id == id;
            });
        }
    }
}
