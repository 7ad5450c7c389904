using System;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// A list of specific pricings with a lookup by their own identifier.
    /// </summary>
    public class TarificationSpecifiqueList : List<TarificationSpecifique>
    {
        // *** Constructeurs ***
        public TarificationSpecifiqueList() : base() { }
        public TarificationSpecifiqueList(IEnumerable<TarificationSpecifique> collection) : base(collection) { }

        // *** Méthodes ***

        /// <summary>
        /// Méthode qui retourne un élément de la liste sur la base de son identifiant
        /// </summary>
        public TarificationSpecifique GetById(Int16 id)
        {
            return this.Find(delegate(TarificationSpecifique it) { return it.IdTarificationSpecifique == id; });
        }
    }
}
