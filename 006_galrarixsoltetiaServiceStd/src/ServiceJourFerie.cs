/*
 * Implements IServiceJourFerie over the static JourFerieData class. It offers JourFerie lookups by
 * id, by single date and by date range, plus insert, update and delete, each forwarded in one
 * call.
 */
using System;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceJourFerie : IServiceJourFerie
    {
        #region IServiceJourFerie Membres

        JourFerieList IServiceJourFerie.GetJourFerieList()
        {
            return galrarix.soltetia.Data.JourFerieData.GetJourFerieList();
        }

        JourFerie IServiceJourFerie.GetJourFerieByDate(DateTime _date)
        {
            // The DateTime is passed as is, time of day included, because this method does not
            // strip it.
            return galrarix.soltetia.Data.JourFerieData.GetJourFerieByDate(_date);
        }

        JourFerie IServiceJourFerie.GetJourFerieById(int _id)
        {
            return galrarix.soltetia.Data.JourFerieData.GetJourFerieById(_id);
        }

        int IServiceJourFerie.InsertJourFerie(JourFerie _JourFerie)
        {
            return galrarix.soltetia.Data.JourFerieData.Insert(_JourFerie);
        }

        int IServiceJourFerie.UpdateJourFerie(JourFerie _JourFerie)
        {
            return galrarix.soltetia.Data.JourFerieData.Update(_JourFerie);
        }

        int IServiceJourFerie.DeleteJourFerie(JourFerie _JourFerie)
        {
            return galrarix.soltetia.Data.JourFerieData.Delete(_JourFerie);
        }

        JourFerieList IServiceJourFerie.GetJourFerieByPlageDate(DateTime _dateDebut, DateTime _dateFin)
        {
            // Both bounds go through unchanged and are not compared here, so a start date after
            // the end date reaches the data layer as given.
            return galrarix.soltetia.Data.JourFerieData.GetJourFerieByPlageDate(_dateDebut, _dateFin);
        }

        #endregion
    }
}
