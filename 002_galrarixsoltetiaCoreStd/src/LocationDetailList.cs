namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Spécificité de la liste des détails de location.
    /// </summary>
    public class LocationDetailList : System.Collections.Generic.List<LocationDetail>
    {
        public LocationDetailList() : base()
        {
        }

        public LocationDetailList(System.Collections.Generic.IEnumerable<LocationDetail> collection) : base(collection)
        {
        }

        /// <summary>
        /// Rechercher un détail de location sur la base de son identifiant
        /// </summary>
        /// <param name="id">Id du détail de location</param>
        /// <returns>Un détail de location</returns>
        public LocationDetail GetById(System.Int32 id)
        {
            // Matches on IdKey, not on IdLoc. It returns null when absent.
            return Find(it => it.IdKey == id);
        }
    }
}
