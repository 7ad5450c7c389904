/*
 * A list of Utilisateur with lookups by IdUserLogiciel and by Login.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class UtilisateurList : List<Utilisateur>
    {
        public UtilisateurList() : base() { }
        public UtilisateurList(IEnumerable<Utilisateur> collection) : base(collection) { }

        public Utilisateur GetUtilisateurById(int id)
        {
            return this.Find(it => it.IdUserLogiciel == id);
        }

        /// <summary>
        /// Returns the first entry whose Login equals _login under ==, or null when none matches.
        /// </summary>
        public Utilisateur GetUtilisateurtByLogin(String _login)
        {
            return this.Find(it => it.Login == _login);
        }
    }
}
