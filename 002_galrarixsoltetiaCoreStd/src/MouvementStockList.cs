/*
 * Typed list of MouvementStock with one lookup method.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class MouvementStockList : List<MouvementStock>
    {
        public MouvementStockList() { }

        public MouvementStockList(IEnumerable<MouvementStock> collection)
            : base(collection)
        {
 
        }

        #region "methodes de selection"

        public MouvementStock GetByNumPage(int _idMouvement)
        {
            // Returns the first movement whose IdMouvement equals _idMouvement, or null when none
            // matches.
            return Find(delegate(MouvementStock it) { return it.IdMouvement == _idMouvement; });
        }
        #endregion
    }
}
