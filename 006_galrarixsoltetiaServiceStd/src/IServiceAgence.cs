/*
 * Declares insert, update, delete, list, by-id and maximum-id operations for Agence records, and
 * each write returns an int.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceAgence
    {
        int InsertAgence(Agence _Agence);
        int UpdateAgence(Agence _Agence);
        int DeleteAgence(Agence _Agence);
        AgenceList GetAgenceList();
        Agence GetAgenceByIdAgence(int _idAgence);
        int GetMaxId();
    }
}
