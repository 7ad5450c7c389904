/*
 * Typed list of CategorieSuivi that adds a lookup by Id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class CategorieSuiviList : List<CategorieSuivi>
    {
        public CategorieSuiviList() { }

        public CategorieSuiviList(IEnumerable<CategorieSuivi> collection) : base(collection) { }

        public CategorieSuivi GetById(int id)
        {
            // Linear scan returning the first item whose Id equals id, or null when none matches.
            return Find(delegate(CategorieSuivi it) { return it.Id == id; });
        }
    }
}
