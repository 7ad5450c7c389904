/*
 * List of CiviliteType with a lookup by identifier.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class CiviliteTypeList : List<CiviliteType> 
    {
        #region "constructeurs"

        public CiviliteTypeList()
        { }

        public CiviliteTypeList(IEnumerable<CiviliteType> collection)
        : base(collection)
        { }

        #endregion

        #region "méthodes 'Get'"

        /// <summary>
        /// Returns the first entry whose IdCiviliteType equals id, or null when none matches, since
        /// List.Find gives the default for a reference type.
        /// </summary>
        public CiviliteType GetById(short id) 
        {
            return this.Find(delegate(CiviliteType it)
            {
                return it.IdCiviliteType == id;
            });
        }

        #endregion

     }
}
