/*
 * A list of UtilisateurDroit with lookups by record key and by user id.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class UtilisateurDroitList : List<UtilisateurDroit>
    {
        public UtilisateurDroitList() : base() { }
        public UtilisateurDroitList(IEnumerable<UtilisateurDroit> collection) : base(collection) { }

        public UtilisateurDroit GetDroitByIdKey(int id)
        {
            return this.Find(it => it.IdKey == id);
        }

        /// <summary>
        /// The first match wins when a user has several records; returns null when none matches.
        /// </summary>
        public UtilisateurDroit GetDroitByIdUtilisateur(short _id)
        {
            return this.Find(it => it.IdUtilisateur == _id);
        }
    }
}
