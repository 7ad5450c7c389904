/*
 * Implements IServiceItem in two groups: item reads and writes go to the static ItemData class,
 * and item location (emplacement) records go to ItemEmplacementData. Each member is an explicit
 * interface implementation that makes exactly one data call and returns its result, with no check
 * or transformation here. Three item reads take a connection string that is handed through
 * untouched; the other members pass none.
 */
using System;
using System.Collections.Generic;
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceItem : IServiceItem
    {
        #region IServiceItem Membres

        ItemList IServiceItem.GetItemList(short _modeClassement)
        {
            return galrarix.soltetia.Data.ItemData.GetItemList(_modeClassement);
        }

        /// <summary>
        /// The filter, the sort mode and the connection string all reach ItemData as given. This
        /// method does not validate the filter, and it does not substitute a connection when the
        /// string is null or empty.
        /// </summary>
        ItemList IServiceItem.GetItemListByFiltre(ItemFiltre _f, short _modeClassement, String _connectionString)
        {
            return galrarix.soltetia.Data.ItemData.GetItemListByFiltre(_f, _modeClassement, _connectionString);
        }

        /// <summary>
        /// This is the light variant of the filtered query above. It takes the same three arguments
        /// and returns ItemLightList instead of ItemList.
        /// </summary>
        ItemLightList IServiceItem.GetItemLightListByFiltre(ItemFiltre _f, short _modeClassement, String _connectionString)
        {
            return galrarix.soltetia.Data.ItemData.GetItemLightListByFiltre(_f, _modeClassement, _connectionString);
        }

        Item IServiceItem.GetItemById(int _id)
        {
            return galrarix.soltetia.Data.ItemData.GetItemById(_id);
        }

        ItemLight IServiceItem.GetItemLightById(int _id, string _connectionString)
        {
            return galrarix.soltetia.Data.ItemData.GetItemLightById(_id, _connectionString);
        }

        /// <summary>
        /// The whole list of ids goes to the data layer in one call, and what an empty or null list
        /// yields is decided there.
        /// </summary>
        ItemList IServiceItem.GetItemListByListInteger(List<int> _lst)
        {
            return galrarix.soltetia.Data.ItemData.GetItemListByListInteger(_lst);
        }

        ItemList IServiceItem.GetItemListByGroupItem(short _idGroup)
        {
            return galrarix.soltetia.Data.ItemData.GetItemListByGroupItem(_idGroup);
        }

        int IServiceItem.InsertItem(Item _Item)
        {
            return galrarix.soltetia.Data.ItemData.Insert(_Item);
        }

        int IServiceItem.UpdateItem(Item _Item)
        {
            return galrarix.soltetia.Data.ItemData.Update(_Item);
        }

        /// <summary>
        /// Sends the whole list in a single data call and returns that call's int result, instead
        /// of calling UpdateItem once per element.
        /// </summary>
        int IServiceItem.UpdateListItem(ItemList _lst)
        {
            return galrarix.soltetia.Data.ItemData.UpdateListItem(_lst);
        }

        int IServiceItem.DeleteItem(Item _Item)
        {
            return galrarix.soltetia.Data.ItemData.Delete(_Item);
        }
        int IServiceItem.GetMaxId()
        {
            return galrarix.soltetia.Data.ItemData.GetMaxId();
        }

        #region ItemEmplacement

        /// <summary>
        /// récupèration de la liste des emplacements des items 
        /// </summary>
        ItemEmplacementList IServiceItem.GetItemEmplacementList(bool _uniquementEmplacementCreerManuellement = true)
        {
            // This member is an explicit interface implementation, so callers always reach it
            // through IServiceItem. An omitted argument therefore takes the default declared on
            // the interface, if any, and the `= true` written on this signature is never applied.
            return galrarix.soltetia.Data.ItemEmplacementData.GetItemEmplacementList(_uniquementEmplacementCreerManuellement);
        }

        ItemEmplacementList IServiceItem.GetItemEmplacementListByIdItem(int _IdItem)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.GetItemEmplacementListByIdItem(_IdItem);
        }

        ItemEmplacementList IServiceItem.GetItemEmplacementListByIdAgence(int _IdAgence)
        {
            // The second data argument is fixed to true, so callers of this service cannot choose
            // the other value.
            return galrarix.soltetia.Data.ItemEmplacementData.GetItemEmplacementListByIdAgence(_IdAgence, true);
        }

        ItemEmplacementList IServiceItem.GetItemEmplacementListByIdEvt(int _IdEvt)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.GetItemEmplacementListByIdEvt(_IdEvt);
        }

        ItemEmplacement IServiceItem.GetItemEmplacementById(int _idRetour)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.GetItemEmplacementById(_idRetour);
        }

        ItemEmplacementList IServiceItem.GetDernierEmplacementItem(List<int> _lstIdItem, DateTime _dateDeReference)
        {
            // The id list and the reference date go through unchanged, in one call for all items
            // rather than one call per item.
            return galrarix.soltetia.Data.ItemEmplacementData.GetDernierEmplacementItem(_lstIdItem, _dateDeReference);
        }

        ItemEmplacementList IServiceItem.GetProchaineEmplacementItem(List<int> _lstIdItem, DateTime _dateDeReference)
        {
            // The interface says Prochaine while the data method is GetProchainEmplacementItem; it
            // takes the same pair of arguments as the call above.
            return galrarix.soltetia.Data.ItemEmplacementData.GetProchainEmplacementItem(_lstIdItem, _dateDeReference);
        }

        int IServiceItem.InsertEmplacement(ItemEmplacement _Retour)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.Insert(_Retour);
        }

        int IServiceItem.UpdateEmplacement(ItemEmplacement _Retour)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.Update(_Retour);
        }

        /// <summary>
        /// Suppression de l'emplacement de l'agence avant qu'elle soit supprimée
        /// </summary>
        int IServiceItem.UpdateEmplacementItemSuiteSuppressionAgence(int _numAgencquiVientDetreSupprimee)
        {
            // Call this when an agency is deleted, before its own row goes, so that item
            // locations stop pointing at it.
            return galrarix.soltetia.Data.ItemEmplacementData.UpdateEmplacementItemSuiteSuppressionAgence(_numAgencquiVientDetreSupprimee);
        }

        int IServiceItem.DeleteEmplacement(ItemEmplacement _Retour)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.Delete(_Retour);
        }

        /// <summary>
        /// Three bulk deletes remove locations by item, by agency or by event id. Each returns the
        /// data layer's int result without interpreting it.
        /// </summary>
        int IServiceItem.DeleteEmplacementByIdItem(int _idItem)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.DeleteByIdItem(_idItem);
        }

        int IServiceItem.DeleteEmplacementByIdAgence(int _idAgence)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.DeleteByIdAgence(_idAgence);
        }

        int IServiceItem.DeleteEmplacementByIdEvt(int _idEvt)
        {
            return galrarix.soltetia.Data.ItemEmplacementData.DeleteByIdEvt(_idEvt);
        }
        #endregion
        #endregion

    }
}
