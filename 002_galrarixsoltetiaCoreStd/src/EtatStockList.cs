/*
 * Typed list of EtatStock with the two List constructors and no lookup methods of its own.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class EtatStockList : List<EtatStock>
    {
        public EtatStockList() { }

        public EtatStockList(IEnumerable<EtatStock> collection)
            : base(collection)
        {

        }
    }
}
