/*
 * Declares insert, update and delete for SuiviSoft records, plus a list read, a lookup by id and
 * GetMaxId.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceSuiviSoft
    {
        int InsertSuiviSoft(SuiviSoft _SuiviSoft);
        int UpdateSuiviSoft(SuiviSoft _SuiviSoft);
        int DeleteSuiviSoft(SuiviSoft _SuiviSoft);

        SuiviSoftList GetSuiviSoftList();

        SuiviSoft GetSuiviSoftById(int _IdSuiviSoft);
        int GetMaxId();
    }
}
