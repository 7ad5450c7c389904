/*
 * List of YesNo with a lookup by id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class YesNoList : List<YesNo> 
    {
        #region "constructeurs"

        public YesNoList()
        { }

        public YesNoList(IEnumerable<YesNo> collection)
        : base(collection)
        { }

        #endregion

        #region "méthodes 'Get'"

        /// <summary>
        /// Returns the first YesNo whose id matches, or null when none does; any later entry with
        /// the same id is never returned.
        /// </summary>
        public YesNo GetById(short id) 
        {
            return this.Find(delegate(YesNo it)
            {
                return it.id == id;
            });
        }

        #endregion
    }
}
