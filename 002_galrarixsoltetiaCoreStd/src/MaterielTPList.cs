/*
 * List of MaterielTP whose lookup returns the first entry with IdItem equal to id, or the default
 * value when none matches.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    public class MaterielTPList : List<MaterielTP>
    {
        public MaterielTPList()
        {
        }

        public MaterielTPList(IEnumerable<MaterielTP> collection) : base(collection)
        {
        }

        public MaterielTP GetByIdTem(int id)
        {
            return this.Find(it => it.IdItem == id);
        }
    }
}
