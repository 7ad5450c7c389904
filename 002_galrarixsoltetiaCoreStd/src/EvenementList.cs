namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Liste d'instances de la classe  <see cref="Evenement">Evenement</see>
    /// </summary>
    public class  EvenementList : System.Collections.Generic.List<Evenement>
    {
        /// <summary>
        /// Constructeur de la classe. Il ne fait rien ;-)
        /// </summary>
        public EvenementList() : base()
        {
        }

        /// <summary>
        /// Constructeur de la classe avec une liste d'objet de type Evenement en paramétre.
        /// </summary>
        /// <param name="collection"></param>
        public EvenementList(System.Collections.Generic.IEnumerable<Evenement> collection) : base(collection)
        {
        }
        
        #region "methodes de recherche"

        /// <summary>
        /// Retourner un objet de type <see cref="Evenement">Evenement</see>
        /// sur la clef IdEvenement.
        /// </summary>
        /// <param name="_id"></param>
        /// <returns></returns>
        public Evenement GetEvenementtById(int _id)
        {
            // Linear scan in list order; the first event with this id wins and any later
            // duplicates are never returned.
            foreach (Evenement t in this)
            {
                if (t.IdEvenement == _id)
                    return t;
            }

            // Returns null when no event has the id, so callers must test the result before using
            // it.
            return null;
        }

        /// <summary>
        /// Retourner une liste composée d'objet de type <see cref="Evenement">Evenement</see>
        /// pour un type d'événement.
        /// </summary>
        /// <param name="_Idtype"></param>
        /// <returns></returns>
        public EvenementList GetEvenementListByIdType(System.Int16 _Idtype)
        {
            // Always returns a new list, empty when nothing matches. The events in it are the same
            // instances as in this list, not copies.
            EvenementList evts = new EvenementList();

            foreach (Evenement t in this)
            {
                if (t.IdTypeEvenement == _Idtype)
                {
                    evts.Add(t);
                }
            }

            return evts;
        }
        #endregion
    }
}
