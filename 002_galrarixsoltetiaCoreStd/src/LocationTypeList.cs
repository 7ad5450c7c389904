namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Spécificité de la liste des Types de location.
    /// </summary>
    public class LocationTypeList : System.Collections.Generic.List<LocationType>
    {
        public LocationTypeList() : base()
        {
        }

        public LocationTypeList(System.Collections.Generic.IEnumerable<LocationType> collection) : base(collection)
        {
        }

        /// <summary>
        /// Rechercher un type sur la base de son identifiant
        /// </summary>
        /// <param name="id">Id du type</param>
        /// <returns>Un type</returns>
        public LocationType GetById(System.Int16 id)
        {
            // Returns the first type with this id, or null when the id is unknown.
            return Find(it => it.IdLocationType == id);
        }
    }
}
