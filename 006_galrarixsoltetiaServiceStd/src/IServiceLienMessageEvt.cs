/*
 * Declares how links between an event and a message are created, changed, removed and read. Insert
 * takes the two int ids directly, while update and delete take a LienMessageEvt.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceLienMessageEvt
    {
        int InsertLienMessageEvt(int _IdEvt, int _IdMessage);
        int UpdateLienMessageEvt(LienMessageEvt _lien);
        int DeleteLienMessageEvt(LienMessageEvt _Lien);
        int DeleteLienMessageEvtByIdEvt(int _IdEvt);
        int DeleteLienMessageEvtByIdMessage(int _IdMessage);

        LienMessageEvtList GetLienMessageEvtList();

        /// <summary>
        /// Lookup by event id returns a list.
        /// </summary>
        LienMessageEvtList GetListLienMessageEvtByIdEvt(int _IdEvt);

        /// <summary>
        /// Lookup by message id returns a single LienMessageEvt, not a list.
        /// </summary>
        LienMessageEvt GetLienMessageEvtByIdMessage(int _IdMessage);
        int GetMaxId();
    }
}
