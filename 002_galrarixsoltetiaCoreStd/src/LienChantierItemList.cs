/*
 * List of links whose GetById matches on IdLien only, not on IdItem or IdChantier. It returns the
 * first match, or null when there is none.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class LienChantierItemList : System.Collections.Generic.List<LienChantierItem>
    {
        //Constructors
        //************
        public LienChantierItemList() : base()
        {
        }

        public LienChantierItemList(IEnumerable<LienChantierItem> collection) : base(collection)
        {
        }

        public LienChantierItem GetById(Int32 id)
        {
            return Find(delegate (LienChantierItem it)
            {
                return (it.IdLien == id);
            });
        }

    }
}
