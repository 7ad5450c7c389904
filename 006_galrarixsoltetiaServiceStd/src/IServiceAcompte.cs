/*
 * Declares insert, update, delete, list, by-id and maximum-id operations for Acompte records, and
 * each write returns an int.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceAcompte
    {
        int InsertAcompte(Acompte _Acompte);
        int UpdateAcompte(Acompte _Acompte);
        int DeleteAcompte(Acompte _Acompte);
        AcompteList GetAcompteList();
        Acompte GetAcompteByIdAcompte(int _idAcompte);
        int GetMaxId();
    }
}
