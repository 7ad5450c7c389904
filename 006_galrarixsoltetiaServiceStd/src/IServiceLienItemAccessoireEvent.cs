/*
 * Declares the writes and reads for LienItemAccessoireChantierEtapeEvent links. Each link can be
 * deleted as an object or in bulk by event or etape id. Reads filter by one id, by a List<int> of
 * ids, or by three id strings naming events or etapes together with items and accessoires.
 */
using System.Collections.Generic;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceLienItemAccessoireEvent
    {

        int InsertLienItemAccessoireEvent(LienItemAccessoireChantierEtapeEvent _lien);
        int UpdateLienItemAccessoireEvent(LienItemAccessoireChantierEtapeEvent _lien);
        int DeleteLienItemAccessoireEvent(LienItemAccessoireChantierEtapeEvent _lien);
        /// <summary>
        /// Bulk deletes take a single event or etape id rather than a link object.
        /// </summary>
        int DeleteLienItemAccessoireEventByIdEvent(int _idEvent);
        int DeleteLienItemAccessoireEventByIdEtape(int _idEtape);

        LienItemAccessoireChantierEventEtapeList GetLienItemAccessoireEventList();

        LienItemAccessoireChantierEventEtapeList GetLienItemAccessoireEventListByIdEvent(int _idEvent);
        LienItemAccessoireChantierEventEtapeList GetLienItemAccessoireEventListByIdEtape(int _idEtape);
        /// <summary>
        /// The list forms take a List&lt;int&gt;, so one call covers several events or etapes
        /// instead of one call per id.
        /// </summary>
        LienItemAccessoireChantierEventEtapeList GetLienItemAccessoireEventListByListIdEvent(List<int> _ListidEvent);
        LienItemAccessoireChantierEventEtapeList GetLienItemAccessoireEventListByListIdEtape(List<int> _ListidEtape);

        /// <summary>
        /// These two take their id sets as strings rather than lists, and the signatures fix no
        /// format for those strings, so callers must pass what the implementation expects.
        /// </summary>
        LienItemAccessoireChantierEventEtapeList GetLienItemAccessoireBylstEvtAndlstdItemAndLstAcc(string _sqlInIdEvt, string _sqlInIdItem, string _sqlInIdAcc);
        LienItemAccessoireChantierEventEtapeList GetLienItemAccessoireBylstEtapeAndlstdItemAndLstAcc(string _sqlInIdEtape, string _sqlInIdItem, string _sqlInIdAcc);
    }
}
