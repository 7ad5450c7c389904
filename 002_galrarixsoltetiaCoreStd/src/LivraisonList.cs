namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Spécificité de la liste des livraisons.
    /// </summary>
    public class LivraisonList : System.Collections.Generic.List<Livraison>
    {
        public LivraisonList() : base()
        {
        }

        public LivraisonList(System.Collections.Generic.IEnumerable<Livraison> collection) : base(collection)
        {
        }

        /// <summary>
        /// Rechercher une livraison sur la base de son identifiant
        /// </summary>
        /// <param name="id">IdEvt de l'évenement de la livraison</param>
        /// <returns>Une livraison</returns>
        public Livraison GetById(System.Int32 id)
        {
            // Matches on IdEvt rather than idKey. It returns the first delivery for that event, or
            // null.
            return Find(it => it.IdEvt == id);
        }
    }
}
