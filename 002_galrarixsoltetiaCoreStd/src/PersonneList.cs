/*
 * List of Personne whose lookup returns the first person with idKey equal to id, or null when none
 * matches; a person with an unset key of 0 matches id 0.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class PersonneList : List<Personne>
    {
        #region Constructors
        public PersonneList() 
        {
        }
        public PersonneList(IEnumerable<Personne> collection)
            : base(collection)
        {
        }
        #endregion

        public Personne GetByIdTem(int id)
        {
            return this.Find(it => it.idKey == id);
        }
    }
}
