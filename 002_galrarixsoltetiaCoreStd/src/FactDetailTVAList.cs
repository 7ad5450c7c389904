/*
 * Keeps a list of rate and amount pairs and can pick out the pairs with one given rate.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class FactDetailTVAList : List<FactDetailTVA>
    {
        #region Constructors
        public FactDetailTVAList() : base()
        {

        }

        public FactDetailTVAList(IEnumerable<FactDetailTVA> collection) : base(collection)
        {

        }
        #endregion

        #region GETALL
        #endregion

        #region GETBY
        /// <summary>
        /// Returns a new list of the matching objects in their original order, empty when none
        /// match. Decimal equality ignores scale, so a rate stored as 20.0 matches 20.
        /// </summary>
        public FactDetailTVAList GetListLigneByTaux(decimal _taux)
        {
            FactDetailTVAList retour= new FactDetailTVAList();
            foreach (var it in this)
            {
                if (it.Taux==_taux)
                {
                    retour.Add(it);
                }
            }

            return retour;
        }
        #endregion

        #region MODIFIERS
        #endregion
    }
}
