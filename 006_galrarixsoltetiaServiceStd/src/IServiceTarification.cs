/*
 * Declares writes and reads for Tarification records, plus read-only access to TarifsBaseItem
 * records.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceTarification
    {
        int InsertTarification(Tarification _Tarification);
        int UpdateTarification(Tarification _Tarification);
        int DeleteTarification(Tarification _Tarification);
        /// <summary>
        /// Delete can also be done by id, without building a Tarification object.
        /// </summary>
        int DeleteTarificationById(int _Id);

        TarificationList GetTarificationList();

        Tarification GetTarificationByIdTarification(int _id);
        /// <summary>
        /// Lookup by modele id returns one Tarification.
        /// </summary>
        Tarification GetTarificationByIdModele(int _id);
        int GetMaxId();

        /// <summary>
        /// TarifsBaseItem has reads only: the full list, or the entry for one item id.
        /// </summary>
        TarifsBaseItemList GetTarifBaseItemList();
        TarifsBaseItem GetTarifBaseItemByIdItem(int _idItem);
    }
}
