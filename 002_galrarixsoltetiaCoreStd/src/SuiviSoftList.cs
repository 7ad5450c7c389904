/*
 * Typed list of SuiviSoft with a lookup by Id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class SuiviSoftList : List<SuiviSoft>
    {
        public SuiviSoftList() { }

        public SuiviSoftList(IEnumerable<SuiviSoft> collection) : base(collection) { }

        public SuiviSoft GetById(int id)
        {
            // Returns the first request whose Id matches, or null when none does.
            return Find(delegate(SuiviSoft it) { return it.Id == id; });
        }
    }
}
