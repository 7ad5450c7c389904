/*
 * List of Devise with a lookup by identifier.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class DeviseList : List<Devise> 
    {
        #region "constructeurs"

        public DeviseList()
        { }

        public DeviseList(IEnumerable<Devise> collection)
        : base(collection)
        { }

        #endregion

        #region "méthodes 'Get'"

        /// <summary>
        /// Returns the first Devise whose IdDevise equals id, or null when there is none.
        /// </summary>
        public Devise GetById(short id) 
        {
            return this.Find(delegate(Devise it)
            {
                return it.IdDevise == id;
            });
        }
        #endregion

    }
}
