/*
 * Declares MouvementStock reads and writes. Every method takes a connection string, so the caller
 * chooses the target database on each call rather than through any setter.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IStockService
    {
        MouvementStock GetMouvementStockById(int _id, string _connectionString);


        /// <summary>
        /// Listing goes only through a MouvementStockFiltre.
        /// </summary>
        MouvementStockList GetMouvementListByFiltre(MouvementStockFiltre _f, string _connectionString);

        int InsertMouvementStock(MouvementStock _m, string _connectionString);
        int UpdateMouvementStock(MouvementStock _m, string _connectionString);

        /// <summary>
        /// Removal is by id only; no overload takes a MouvementStock.
        /// </summary>
        int DeleteMouvementStockById(int _id, string _connectionString);

    }
}
