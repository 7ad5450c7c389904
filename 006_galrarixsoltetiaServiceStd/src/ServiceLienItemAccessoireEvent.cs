/*
 * Implements IServiceLienItemAccessoireEvent over the static LienItemAccessoireEventData class,
 * for link records tied to an event or to an etape. Reads work by one event id, one etape id, a
 * list of either, or three strings supplied by the caller. Writes take a single link, and bulk
 * deletes work by event id or by etape id. Each member forwards its arguments in one call and
 * returns the result.
 */
using System.Collections.Generic;
using galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceLienItemAccessoireEvent : IServiceLienItemAccessoireEvent
    {
        /// <summary>
        /// Reads return LienItemAccessoireChantierEventEtapeList, while writes take
        /// LienItemAccessoireChantierEtapeEvent with the words in a different order, so check both
        /// names when changing these types.
        /// </summary>
        LienItemAccessoireChantierEventEtapeList IServiceLienItemAccessoireEvent.GetLienItemAccessoireEventList()
        {
            return LienItemAccessoireEventData.GetLienItemAccessoireEventList();
        }

        LienItemAccessoireChantierEventEtapeList IServiceLienItemAccessoireEvent.GetLienItemAccessoireEventListByIdEvent(int _idEvent)
        {
            return LienItemAccessoireEventData.GetLienItemAccessoireListByIdEvent(_idEvent);
        }

        LienItemAccessoireChantierEventEtapeList IServiceLienItemAccessoireEvent.GetLienItemAccessoireEventListByIdEtape(int _idEtape)
        {
            return LienItemAccessoireEventData.GetLienItemAccessoireListByIdEtape(_idEtape);
        }

        /// <summary>
        /// The list of event ids is handed over in one call instead of one query per id. The
        /// etape-list version below works the same way.
        /// </summary>
        LienItemAccessoireChantierEventEtapeList IServiceLienItemAccessoireEvent.GetLienItemAccessoireEventListByListIdEvent(List<int> _ListidEvent)
        {
            return LienItemAccessoireEventData.GetLienItemAccessoireListByListIdEvent(_ListidEvent);
        }

        LienItemAccessoireChantierEventEtapeList IServiceLienItemAccessoireEvent.GetLienItemAccessoireEventListByListIdEtape(List<int> _ListidEtape)
        {
            return LienItemAccessoireEventData.GetLienItemAccessoireListByListIdEtape(_ListidEtape);
        }

        LienItemAccessoireChantierEventEtapeList IServiceLienItemAccessoireEvent.GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(string _sqlInIdEvt, string _sqlInIdItem, string _sqlInIdAcc)
        {
            // The three strings reach the data layer exactly as given, because this service
            // neither builds nor checks them. Callers must therefore supply them in the form that
            // LienItemAccessoireEventData expects.
            return LienItemAccessoireEventData.GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(_sqlInIdEvt, _sqlInIdItem, _sqlInIdAcc);
        }

        LienItemAccessoireChantierEventEtapeList IServiceLienItemAccessoireEvent.GetLienItemAccessoireBylstEtapeAndlstdItemAndLstAcc(string _sqlInIdEtape, string _sqlInIdItem, string _sqlInIdAcc)
        {
            // This works like the event version above, with an etape string in place of the event
            // string.
            return LienItemAccessoireEventData.GetLienItemAccessoireBylstEtapeAndlstdItemAndLstAcc(_sqlInIdEtape, _sqlInIdItem, _sqlInIdAcc);
        }

        int IServiceLienItemAccessoireEvent.InsertLienItemAccessoireEvent(LienItemAccessoireChantierEtapeEvent _lien)
        {
            return LienItemAccessoireEventData.Insert(_lien);
        }

        int IServiceLienItemAccessoireEvent.UpdateLienItemAccessoireEvent(LienItemAccessoireChantierEtapeEvent _lien)
        {
            return LienItemAccessoireEventData.Update(_lien);
        }

        int IServiceLienItemAccessoireEvent.DeleteLienItemAccessoireEvent(LienItemAccessoireChantierEtapeEvent _lien)
        {
            return LienItemAccessoireEventData.Delete(_lien);
        }

        int IServiceLienItemAccessoireEvent.DeleteLienItemAccessoireEventByIdEvent(int _idEvent)
        {
            return LienItemAccessoireEventData.DeleteByIdEvent(_idEvent);
        }

        /// <summary>
        /// This is the etape counterpart of the delete by event id above, returning the data
        /// layer's int result unchanged.
        /// </summary>
        int IServiceLienItemAccessoireEvent.DeleteLienItemAccessoireEventByIdEtape(int _idEtape)
        {
            return LienItemAccessoireEventData.DeleteByIdEtape(_idEtape);
        }
    }
}
