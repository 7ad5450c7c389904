/*
 * Implements IServiceSuiviSoft with explicit interface members that pass each call straight to the
 * static SuiviSoftData class, which gets no connection string here, unlike StockService.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceSuiviSoft : IServiceSuiviSoft
    {
        /// <summary>
        /// Insert, Update and Delete return the data layer's int result unchanged.
        /// </summary>
        int IServiceSuiviSoft.InsertSuiviSoft(SuiviSoft _SuiviSoft)
        {
            return SuiviSoftData.Insert(_SuiviSoft);
        }
        int IServiceSuiviSoft.UpdateSuiviSoft(SuiviSoft _SuiviSoft)
        {
            return SuiviSoftData.Update(_SuiviSoft);
        }
        int IServiceSuiviSoft.DeleteSuiviSoft(SuiviSoft _SuiviSoft)
        {
            return SuiviSoftData.Delete(_SuiviSoft);
        }
        SuiviSoftList IServiceSuiviSoft.GetSuiviSoftList()
        {
            return SuiviSoftData.GetSuiviSoftList();
        }
        SuiviSoft IServiceSuiviSoft.GetSuiviSoftById(int _IdSuiviSoft)
        {
            return SuiviSoftData.GetSuiviSoftById(_IdSuiviSoft);
        }
       /// <summary>
       /// GetMaxId returns SuiviSoftData.GetMaxId as is; nothing here adjusts or reserves the
       /// value.
       /// </summary>
       int IServiceSuiviSoft.GetMaxId()
        {
            return SuiviSoftData.GetMaxId();
        }
    }
}
