/*
 * Small date helpers: two-letter French day names, weekend and Sunday checks, the last day of a
 * month, and the number of calendar months between two dates.
 */
using System;
namespace galrarix.soltetia.CoreStd
{

    public class PersoDateTools
    {
       /// <summary>
       /// Index 0 is Sunday, matching DayOfWeek numbering, so a DayOfWeek cast to short picks the
       /// right entry; indexes outside 0 to 6 throw.
       /// </summary>
       private string[] NomJourSemaine2Lettre = new string[] { "Di", "Lu", "Ma", "Me", "Je", "Ve", "Sa" };

        public PersoDateTools()
        {
        }

        public string GetNomJourSemaine2Lettre(short _nbJour)
        {
            return this.NomJourSemaine2Lettre[_nbJour];
        }

        public bool IsWeekEnd(DateTime _jour)
        {
            if (_jour.DayOfWeek== DayOfWeek.Saturday | _jour.DayOfWeek== DayOfWeek.Sunday)
            {
                return true;
            }
            return false;
        }

        public bool IsDimanche(DateTime _jour)
        {
            if (_jour.DayOfWeek == DayOfWeek.Sunday)
            {
                return true;
            }
            return false;
        }

        public DateTime GetLastDayOfThisMonth(int _annee, int _mois)
        {
            int NbJour = DateTime.DaysInMonth(_annee, _mois);
            return new DateTime(_annee, _mois, NbJour);
        }


        /// <summary>
        /// The day of the month is ignored: for December of one year and January of the next, (1 -
        /// 12) + 12 * 1 = 1, and swapping the arguments gives the same result.
        /// </summary>
        public int MonthDifference(DateTime lValue, DateTime rValue)
        {
            return Math.Abs((lValue.Month - rValue.Month) + 12 * (lValue.Year - rValue.Year));
        }
    }
}
