/*
 * Typed list of these periods with a lookup by IdPeriode.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class PeriodeNonFacturableList : List<PeriodeNonFacturable>
    {
        #region constructeur

        public PeriodeNonFacturableList() : base() { }

        public PeriodeNonFacturableList(IEnumerable<PeriodeNonFacturable> collection)
            : base(collection) { }



        #endregion

        #region mes méthodes


        public PeriodeNonFacturable GetById(int id)
        {
            // Returns the first element whose IdPeriode equals id, or null when none matches.
            return Find(it => it.IdPeriode == id);
        }


        #endregion
    }
}
