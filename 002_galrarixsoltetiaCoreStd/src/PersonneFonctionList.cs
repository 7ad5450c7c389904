/*
 * List of PersonneFonction with a lookup by IdFonction.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class PersonneFonctionList : List<PersonneFonction>
    {
        #region Constructors
        public PersonneFonctionList() 
        {
        }
        public PersonneFonctionList(IEnumerable<PersonneFonction> collection)
            : base(collection)
        {
        }
        #endregion
        /// <summary>
        /// The short IdFonction is widened to int for the comparison, so an id outside the short
        /// range never matches and Find returns null.
        /// </summary>
        public PersonneFonction GetByIdTem(int id)
        {
            return this.Find(it => it.IdFonction == id);
        }
    }
}
