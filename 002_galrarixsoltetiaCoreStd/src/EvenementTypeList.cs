/*
 * Typed list of EvenementType with a lookup by Int16 id. GetById returns the first element whose
 * IdEvenementType matches, or null when none does, as List.Find does.
 */
namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Liste d'object de type <see cref="EvenementType">EvenementType</see>
    /// </summary>
    public class EvenementTypeList : System.Collections.Generic.List<EvenementType>
    {
        public EvenementTypeList() : base()
        {
        }

        public EvenementTypeList(System.Collections.Generic.IEnumerable<EvenementType> collection) : base(collection)
        {
        }

        public EvenementType GetById(System.Int16 id)
        {
            return Find(it => it.IdEvenementType == id);
        }
    }
}
