/*
 * Collection of invoice lines with a lookup by line Id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class FactLigne2018List : List<FactLigne2018>
    {
        #region constructeurs

        public FactLigne2018List() : base() { }
        public FactLigne2018List(IEnumerable<FactLigne2018> collection) : base(collection) { }

        #endregion
        /// <summary>
        /// Returns the first line whose Id equals id, or null when none matches, as List.Find does
        /// for reference types.
        /// </summary>
        public FactLigne2018 GetById(int id)
        {
            return Find(delegate(FactLigne2018 it)
            {
                return it.Id == id;
            });
        }
    }
}
