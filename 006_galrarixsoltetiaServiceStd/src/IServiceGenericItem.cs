/*
 * Declares operations for GenericItem records, which can be fetched either by item id or by config
 * id; each write takes the whole GenericItem and returns an int.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceGenericItem
    {
        int InsertGenericItem(GenericItem _loc);
        int UpdateGenericItem(GenericItem _loc);
        int DeleteGenericItem(GenericItem _loc);
        GenericItemList GetGenericItemList();
        GenericItem GetGenericItemByIdItem(int _idItem);
        GenericItem GetGenericItemByIdConfig(int _idConfig);
        int GetMaxId();
    }
}
