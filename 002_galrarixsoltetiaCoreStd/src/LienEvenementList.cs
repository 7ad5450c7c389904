/*
 * Typed list of LienEvenement. GetById scans with List.Find and returns the first link whose
 * IdLien equals id, or null if there is none.
 */
namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Classe de liste d'object de type LienEvenement
    /// </summary>
    public class LienEvenementList : System.Collections.Generic.List<LienEvenement>
    {
        public LienEvenementList() : base()
        {
        }

        public LienEvenementList(System.Collections.Generic.IEnumerable<LienEvenement> collection) : base(collection)
        {
        }

        public LienEvenement GetById(System.Int32 id)
        {
            return Find(it => it.IdLien == id);
        }
    }
}
