/*
 * Exposes the create, read, update and delete operations for LienMessageEvt records through
 * IServiceLienMessageEvt by passing each call unchanged to the static LienMessageEvtData class and
 * returning its result as is, so every rule about ids, absent rows and errors lives in that data
 * class. The members are explicit interface implementations, so callers reach them only through an
 * IServiceLienMessageEvt reference.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceLienMessageEvt : IServiceLienMessageEvt
    {
        #region IServiceLienMessageEvt Membres

        int IServiceLienMessageEvt.DeleteLienMessageEvt(LienMessageEvt _Lien)
        {
            return LienMessageEvtData.Delete(_Lien);
        }

        int IServiceLienMessageEvt.DeleteLienMessageEvtByIdEvt(int _IdEvt)
        {
            return LienMessageEvtData.DeleteByIdEvt(_IdEvt);
        }

        int IServiceLienMessageEvt.DeleteLienMessageEvtByIdMessage(int _IdMessage)
        {
            return LienMessageEvtData.DeleteByIdMessage(_IdMessage);
        }

        LienMessageEvtList IServiceLienMessageEvt.GetLienMessageEvtList()
        {
            return LienMessageEvtData.GetLienMessageEvtList();
        }

        LienMessageEvt IServiceLienMessageEvt.GetLienMessageEvtByIdMessage(int _IdMessage)
        {
            return LienMessageEvtData.GetLienMessageEvtByIdMessage(_IdMessage);
        }

        /// <summary>
        /// The lookup by event id yields a list, while the lookup by message id above yields a
        /// single LienMessageEvt.
        /// </summary>
        LienMessageEvtList IServiceLienMessageEvt.GetListLienMessageEvtByIdEvt(int _IdEvt)
        {
            return LienMessageEvtData.GetListLienMessageEvtByIdEvt(_IdEvt);
        }

        int IServiceLienMessageEvt.GetMaxId()
        {
            return LienMessageEvtData.GetMaxId();
        }

        /// <summary>
        /// Takes the two ids directly instead of a LienMessageEvt object; the int returned is
        /// whatever LienMessageEvtData.Insert reports.
        /// </summary>
        int IServiceLienMessageEvt.InsertLienMessageEvt(int _IdEvt, int _IdMessage)
        {
            return LienMessageEvtData.Insert(_IdEvt, _IdMessage);
        }

        int IServiceLienMessageEvt.UpdateLienMessageEvt(LienMessageEvt _Idlien)
        {
            return LienMessageEvtData.Update(_Idlien);
        }
        #endregion
    }
}
