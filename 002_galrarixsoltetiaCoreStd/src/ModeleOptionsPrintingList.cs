/*
 * A list of ModeleOptionsPrinting whose GetById uses List.Find to return the first entry with a
 * matching IdModele, or null. Duplicate ids are not prevented, and a later duplicate is never
 * returned.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class ModeleOptionsPrintingList : System.Collections.Generic.List<ModeleOptionsPrinting>
    {
        public ModeleOptionsPrintingList()
            : base()
        {

        }

        public ModeleOptionsPrintingList(IEnumerable<ModeleOptionsPrinting> collection)
            : base(collection)
        {

        }

        public ModeleOptionsPrinting GetById(short id)
        {
            return this.Find(it => (it.IdModele == id));
        }
    }
}
