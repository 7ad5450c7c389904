/*
 * A list of VehiculeLivraison with a lookup by id.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class VehiculeLivraisonList : List<VehiculeLivraison>
    {
        public VehiculeLivraisonList() : base() { }
        public VehiculeLivraisonList(IEnumerable<VehiculeLivraison> collection) : base(collection) { }

        /// <summary>
        /// The Int16 argument widens to int for the match, so only ids within the short range can
        /// be looked up; returns null if absent.
        /// </summary>
        public VehiculeLivraison GetById(Int16 id)
        {
            return this.Find(it => it.id == id);
        }
    }
}
