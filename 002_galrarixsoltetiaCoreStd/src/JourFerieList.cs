/*
 * List of JourFerie with lookups by id and by date, and counts of the holidays falling in a given
 * month, with and without weekend days. Every date check compares the stored DateJourFerie against
 * whole-day values, and duplicated entries are counted each time they appear.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class JourFerieList : List<JourFerie> 
    {

        #region "constructeurs"

        public JourFerieList()
        { }

        public JourFerieList(IEnumerable<JourFerie> collection)
        : base(collection)
        { }

        #endregion

        #region "méthodes 'Get'"

        /// <summary>
        /// First entry with a matching Id, or null.
        /// </summary>
        public JourFerie GetById(int id) 
        {
            return this.Find(delegate(JourFerie it)
            {
                return it.Id == id;
            });
        }
        #endregion

        #region "tools récrits"

        /// <summary>
        /// Only the date part of Jour is compared, so any time of day on the argument still
        /// matches; the stored date must itself be at midnight.
        /// </summary>
        public bool IsJourFerie(DateTime Jour)
        {
            foreach (JourFerie oJourFerie in this)
            {
                if(oJourFerie.DateJourFerie == Jour.Date)
                {                   
                    return true;
                }
            }
            return false;
        }

        public JourFerie GetJourFerieByDate(DateTime Jour)
        {
            foreach (JourFerie oJourFerie in this)
            {
                if (oJourFerie.DateJourFerie == Jour.Date)
                {
                    return oJourFerie;
                }
            }
            return null;
        }

        /// <summary>
        /// dateFin is dateDeb plus the month's day count, which is the first day of the next month:
        /// for a 29-day February it is the first of March. The range is half-open, so nothing from
        /// the next month is counted. An invalid mois or annee throws from the DateTime
        /// constructor.
        /// </summary>
        public int GetNbJourFerieInMonth(int mois, int annee)
        {
            int retour = 0;

            DateTime dateDeb = new DateTime(annee, mois, 1);
            DateTime dateFin = dateDeb.AddDays(DateTime.DaysInMonth(annee, mois));

            foreach (JourFerie oJourFerie in this)
            {
                if(oJourFerie.DateJourFerie < dateFin && oJourFerie.DateJourFerie >= dateDeb)
                {
                    retour++;
                }
            }
            return retour;

        }

        /// <summary>
        /// Uses the same range as GetNbJourFerieInMonth, but skips holidays that fall on a Saturday
        /// or Sunday.
        /// </summary>
        public int GetNbJourFerieInMonthHorsWE(int mois, int annee)
        {
            int retour = 0;

            DateTime dateDeb = new DateTime(annee, mois, 1);
            DateTime dateFin = dateDeb.AddDays(DateTime.DaysInMonth(annee, mois));

            foreach (JourFerie oJourFerie in this)
            {
                if (oJourFerie.DateJourFerie < dateFin && oJourFerie.DateJourFerie >= dateDeb
                    && oJourFerie.DateJourFerie.DayOfWeek != DayOfWeek.Saturday && oJourFerie.DateJourFerie.DayOfWeek != DayOfWeek.Sunday)
                {
                    retour++;
                }
            }
            return retour;

        }
        #endregion

    }
}
