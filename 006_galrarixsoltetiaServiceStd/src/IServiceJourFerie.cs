/*
 * Declares the operations a JourFerie service offers. Insert, update and delete each take a whole
 * JourFerie and return an int. Reads return one record by id or by one date, or a JourFerieList of
 * all records or of those between two dates.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceJourFerie
    {
        JourFerieList GetJourFerieList();
        JourFerie GetJourFerieById(int id);
        JourFerie GetJourFerieByDate(DateTime value);
        /// <summary>
        /// The range lookup takes the start date first and the end date second.
        /// </summary>
        JourFerieList GetJourFerieByPlageDate(DateTime _dateDebut, DateTime _dateFin);
        int InsertJourFerie(JourFerie value);
        int UpdateJourFerie(JourFerie value);
        int DeleteJourFerie(JourFerie value);
    }
}
