/*
 * Implements IStockService by forwarding stock movement lookup, filtered listing, insert, update
 * and delete to the static StockData class, passing the caller's connection string on every call.
 * The members are explicit interface implementations, reachable only through an IStockService
 * reference such as ServiceFactory.CreateStockService returns.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;


namespace galrarix.soltetia.ServiceStd
{
    public  class StockService : IStockService
    {
        MouvementStock IStockService.GetMouvementStockById(int _id, string _connectionString) 
        {
            return StockData.GetMouvementById(_id,_connectionString);
        }
        MouvementStockList IStockService.GetMouvementListByFiltre(MouvementStockFiltre _f, string _connectionString)
        {
            return StockData.GetMouvementListByFiltre(_f, _connectionString);
        }
        int IStockService.InsertMouvementStock(MouvementStock _m, string _connectionString) 
        {
            return StockData.InsertMouvement(_m, _connectionString);
        }
        int IStockService.UpdateMouvementStock(MouvementStock _m, string _connectionString) 
        {
            return StockData.UpdateMouvement(_m, _connectionString);
        }
        /// <summary>
        /// Delete takes only the movement id, whereas update takes the whole MouvementStock.
        /// </summary>
        int IStockService.DeleteMouvementStockById(int _id, string _connectionString)
        {
            return StockData.DeleteMouvement(_id, _connectionString);
        }
    }
}
