/*
 * Implements IServiceGenericItem by forwarding each call to the static GenericItemData class,
 * except GetMaxId, which reads from MaterielTPData. Generic items can be fetched either by their
 * configuration id or by their item id. All members are explicit interface implementations,
 * reachable only through IServiceGenericItem.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceGenericItem : IServiceGenericItem
    {
        #region IServiceGenericItem Membres

        int IServiceGenericItem.InsertGenericItem(GenericItem _GenericItem)
        {
            return galrarix.soltetia.Data.GenericItemData.Insert(_GenericItem);
        }

        GenericItemList IServiceGenericItem.GetGenericItemList()
        {
            return galrarix.soltetia.Data.GenericItemData.GetGenericItemList();
        }

        /// <summary>
        /// This lookup is keyed on the configuration id, while GetGenericItemByIdItem below uses
        /// the item id, so the key a caller holds decides which method to use.
        /// </summary>
        GenericItem IServiceGenericItem.GetGenericItemByIdConfig(int _idConfig)
        {
            return galrarix.soltetia.Data.GenericItemData.GetGenericItemByIdConfig(_idConfig);
        }
        
        GenericItem IServiceGenericItem.GetGenericItemByIdItem(int _idItem)
        {
            return galrarix.soltetia.Data.GenericItemData.GetGenericItemByIdItem(_idItem);
        }
        
        int IServiceGenericItem.UpdateGenericItem(GenericItem _GenericItem)
        {
            return galrarix.soltetia.Data.GenericItemData.Update(_GenericItem);
        }

        int IServiceGenericItem.DeleteGenericItem(GenericItem _GenericItem)
        {
            return galrarix.soltetia.Data.GenericItemData.Delete(_GenericItem);
        }
        /// <summary>
        /// Read through MaterielTPData: like GenericItemData.GetMaxId it is the largest ID_ITEM of the
        /// `item` table that every group shares, so a generic item gets the same value.
        /// </summary>
        int IServiceGenericItem.GetMaxId()
        {
            // This is the same data call that ServiceMaterielTP.GetMaxId makes, so both services
            // report the same number.
            return galrarix.soltetia.Data.MaterielTPData.GetMaxId();
        }
        #endregion
    }
}
