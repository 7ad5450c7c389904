/*
 * Serializable list of Chantier with two linear searches, each returning the first match in list
 * order or null.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    [Serializable()]
    public class ChantierList : System.Collections.Generic.List<Chantier>
    {
        //Constructors
        //************
        public ChantierList() : base()
        {
        }

        public ChantierList(IEnumerable<Chantier> collection) : base(collection)
        {
        }

        /// <summary>
        /// Matches on IdChantier; when ids are duplicated, the earliest entry wins.
        /// </summary>
        public Chantier GetById(Int32 id)
        {
            return Find(delegate (Chantier it)
            {
                return (it.IdChantier == id);
            });
        }


        /// <summary>
        /// Returns the first chantier with EstArchive set; any later archived ones cannot be
        /// reached through this method.
        /// </summary>
        public Chantier GetChantierArchive()
        {
            foreach (Chantier chantierIt in this) {
                if (chantierIt.EstArchive) {
                    return chantierIt;
                }
            }

            return null;
        }

    }
}
