namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Spécificité de la liste des locations.
    /// </summary>
    public class LocationList : System.Collections.Generic.List<Location>
    {
        public LocationList() : base()
        {
        }

        public LocationList(System.Collections.Generic.IEnumerable<Location> collection) : base(collection)
        {
        }

        /// <summary>
        /// Rechercher une location sur la base de son identifiant
        /// </summary>
        /// <param name="id">IdEvt de l'évenement de la location</param>
        /// <returns>Une location</returns>
        public Location GetByIdEvt(System.Int32 id)
        {
            // Matches on IdEvt. It returns the first rental for that event or null, and rentals
            // with the same IdEvt after it are never returned.
            return Find(it => it.IdEvt == id);

        }
    }
}
