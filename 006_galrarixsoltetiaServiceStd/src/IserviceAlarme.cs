/*
 * Declares alarm operations keyed by event id, plus a full list and GetMaxId, without connection
 * string parameters.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IserviceAlarme
    {
        int InsertAlarme(Alarme _Alarme);
        int UpdateAlarme(Alarme _Alarme);
        int DeleteAlarmeByIdEvt(int _idEvt);
        int DeleteAlarme(Alarme _Alarme);
        AlarmeList GetAlarmeList();
        Alarme GetAlarmeByIdEvt(int _idEvt);
        int GetMaxId();
    }
}
