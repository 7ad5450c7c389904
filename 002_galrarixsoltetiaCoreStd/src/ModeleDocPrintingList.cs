/*
 * A list of ModeleDocPrinting with a lookup by id. GetById returns the first entry found by
 * List.Find, or null when no entry matches.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class ModeleDocPrintingList : System.Collections.Generic.List<ModeleDocPrinting>
    {
        public ModeleDocPrintingList()
            : base()
        {

        }

        public ModeleDocPrintingList(IEnumerable<ModeleDocPrinting> collection)
            : base(collection)
        {

        }

        public ModeleDocPrinting GetById(int id)
        {
            return this.Find(it => (it.id == id));
        }
    }
}
