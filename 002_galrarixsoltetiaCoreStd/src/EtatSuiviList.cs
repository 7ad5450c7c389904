/*
 * Typed list of EtatSuivi with a lookup by Id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class EtatSuiviList : List<EtatSuivi>
    {
        public EtatSuiviList() { }

        public EtatSuiviList(IEnumerable<EtatSuivi> collection) : base(collection) { }
        
        public EtatSuivi GetById(int id)
        {
            // Linear search; the first match wins, and null comes back when no item has that Id.
            return Find(delegate(EtatSuivi it) { return it.Id == id; });
        }
    }
}
