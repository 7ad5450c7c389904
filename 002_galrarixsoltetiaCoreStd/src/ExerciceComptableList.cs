/*
 * Keeps a list of accounting periods with lookups by id and for the period flagged as current.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class ExerciceComptableList : List<ExerciceComptable>
    {
        #region Constructors
        public ExerciceComptableList() : base()
        {

        }

        public ExerciceComptableList(IEnumerable<ExerciceComptable> collection) : base(collection)
        {

        }
        #endregion

        #region GETALL
        #endregion

        #region GETBY
#pragma warning disable S4136 // Method overloads should be grouped together
        public ExerciceComptable GetById(int id)
#pragma warning restore S4136 // Method overloads should be grouped together
        {
            return Find(it=>it.Id==id);
        }
        /// <summary>
        /// Returns the first period in list order whose EstExerciceCourant is true, so if several
        /// carry the flag the later ones are never returned. When none is flagged, Find gives null
        /// for this class.
        /// </summary>
        public ExerciceComptable GetExerciceCourant()
        {
            return Find(it=>it.EstExerciceCourant);
        }
        #endregion

        #region MODIFIERS
        #endregion
    }
}
