/*
 * Declares insert, update and delete for TarificationSpecifique records, plus a list read, a
 * lookup by its own id or by the base tarification id, and GetMaxId.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceTarificationSpecifique
    {
        int InsertTarificationSpecifique(TarificationSpecifique _TarificationSpecifique);
        int UpdateTarificationSpecifique(TarificationSpecifique _TarificationSpecifique);
        int DeleteTarificationSpecifique(TarificationSpecifique _TarificationSpecifique);

        TarificationSpecifiqueList GetTarificationSpecifiqueList();

        TarificationSpecifique GetTarificationSpecifiqueByIdTarificationSpecifique(int _id);
        /// <summary>
        /// Returns a single TarificationSpecifique for a base tarification id rather than a list.
        /// </summary>
        TarificationSpecifique GetTarificationSpecifiqueByIdTarificationBase(int _idTarificationBase);
        int GetMaxId();
    }
}
