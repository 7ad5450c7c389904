namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Spécificité de la liste des détails de livraison.
    /// </summary>
    public class LivraisonDetailList : System.Collections.Generic.List<LivraisonDetail>
    {
        public LivraisonDetailList() : base()
        {
        }

        public LivraisonDetailList(System.Collections.Generic.IEnumerable<LivraisonDetail> collection) : base(collection)
        {
        }

        /// <summary>
        /// Rechercher un détail de livraison sur la base de son identifiant
        /// </summary>
        /// <param name="id">Id du détail de livraison</param>
        /// <returns>Un détail de livraison</returns>
        public LivraisonDetail GetById(System.Int32 id)
        {
            // Matches on IdKey, not on IdLivraison. It returns null when absent and the first
            // match when there are duplicates.
            return Find(it => it.IdKey == id);
        }
    }
}
