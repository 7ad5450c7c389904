/*
 * Typed list of RechercheResult with a lookup by IdResult.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class RechercheResultList : List<RechercheResult>
    {
        public RechercheResultList() { }

        public RechercheResultList(IEnumerable<RechercheResult> collection) : base(collection)
        {
            
        }

        #region "methodes de selection"
       

        public RechercheResult getById(int id)
        {
            // Walks the list in order and returns the first item whose IdResult equals id; returns
            // null when nothing matches, including on an empty list.
            foreach (RechercheResult it in this)
            {
                if (it.IdResult == id) return it;
            }
            return null;
        }
        #endregion
    }
}
