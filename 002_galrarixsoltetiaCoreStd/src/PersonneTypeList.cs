/*
 * List of PersonneType with a lookup by IdType.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class PersonneTypeList : List<PersonneType>
    {
        #region Constructors
        public PersonneTypeList() 
        {
        }
        public PersonneTypeList(IEnumerable<PersonneType> collection)
            : base(collection)
        {
        }
        #endregion
        /// <summary>
        /// IdType is widened from short to int for the comparison; the first matching type is
        /// returned, or null when no entry has that id.
        /// </summary>
        public PersonneType GetByIdTem(int id)
        {
            return this.Find(it => it.IdType == id);
        }
    }
}
