/*
 * Keeps a list of accounting entries and offers lookups on it: one entry by id, or a new list of
 * the entries for one journal.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class EcritureComptableList : List<EcritureComptable>
    {
        #region Constructors
        public EcritureComptableList() : base()
        {

        }

        public EcritureComptableList(IEnumerable<EcritureComptable> collection) : base(collection)
        {

        }
        #endregion

        #region GETALL
        #endregion

        #region GETBY
#pragma warning disable S4136 // Method overloads should be grouped together
        /// <summary>
        /// List.Find returns the first entry whose Id matches, or the type's default when none
        /// does; later entries with the same id are never returned.
        /// </summary>
        public EcritureComptable GetById(int id)
#pragma warning restore S4136 // Method overloads should be grouped together
        {
            return Find(it=>it.Id==id);
        }

        /// <summary>
        /// Builds a new list holding the same entry objects in their original order; the result is
        /// empty, never null, when no entry has that journal id.
        /// </summary>
        public EcritureComptableList GetEcritureByIdJournal(int _idJournal)
        {
            EcritureComptableList retour=new EcritureComptableList();
            foreach (var x in this)
            {
                if (x.IdJournal==_idJournal)
                {
                    retour.Add(x);
                }
            }

            return retour;
        }
        #endregion

        #region MODIFIERS
        #endregion
    }
}
