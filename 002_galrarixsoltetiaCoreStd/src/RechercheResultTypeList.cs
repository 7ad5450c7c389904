/*
 * Typed list of RechercheResultType with a lookup by Id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class RechercheResultTypeList : List<RechercheResultType>
    {
        public RechercheResultTypeList() { }

        public RechercheResultTypeList(IEnumerable<RechercheResultType> collection) : base(collection) { }

        public RechercheResultType GetById(int id)
        {
            // Compares the short Id with the int argument after widening; returns the first match
            // or null.
            return Find(delegate(RechercheResultType it) { return it.Id == id; });
        }
    }
}
