/*
 * Declares operations for Item records and their ItemEmplacement locations. Item lists take an
 * Int16 _modeClassement, and the filtered and light variants also accept an optional connection
 * string that defaults to empty. Locations can be listed, fetched, written and deleted by item,
 * agence or evt id.
 */
using System;
using System.Collections.Generic;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceItem
    {
        int InsertItem(Item _Item);
        int UpdateItem(Item _Item);
        int UpdateListItem(ItemList _lst);
        int DeleteItem(Item _Item);
        ItemList GetItemList(Int16 _modeClassement);
        ItemList GetItemListByFiltre(ItemFiltre _f, Int16 _modeClassement, string _connectionString = "");

        ItemLightList GetItemLightListByFiltre(ItemFiltre _f, Int16 _modeClassement, string _connectionString = "");

        Item GetItemById(int _id);
        ItemLight GetItemLightById(int _id, string _connectionString = "");

        ItemList GetItemListByGroupItem(Int16 _idGroup);
        ItemList GetItemListByListInteger(List<int> _lst);
        int GetMaxId();

        /// <summary>
        /// Per the parameter name, the default of true limits the parameterless call to manually
        /// created locations.
        /// </summary>
        ItemEmplacementList GetItemEmplacementList(Boolean _uniquementEmplacementCreerManuellement = true);
        ItemEmplacementList GetItemEmplacementListByIdItem(int _IdItem);
        ItemEmplacementList GetItemEmplacementListByIdAgence(int _IdAgence);
        ItemEmplacementList GetItemEmplacementListByIdEvt(int _IdEvt);

        /// <summary>
        /// Both members take a list of item ids and a reference DateTime and return one
        /// ItemEmplacementList, so several items are resolved in one call.
        /// </summary>
        ItemEmplacementList GetDernierEmplacementItem(List<int> _lstIdItem, DateTime _dateDeReference);
        ItemEmplacementList GetProchaineEmplacementItem(List<int> _lstIdItem, DateTime _dateDeReference);
        
        ItemEmplacement GetItemEmplacementById(int _idRetour);
        int InsertEmplacement(ItemEmplacement _emplacement);
        int UpdateEmplacement(ItemEmplacement _emplacement);
        /// <summary>
        /// Rewrites item locations that point at an agency, before that agency is deleted.
        /// </summary>
        int UpdateEmplacementItemSuiteSuppressionAgence(int _numAgencquiVientDetreSupprimee);
        int DeleteEmplacement(ItemEmplacement _emplacement);
        int DeleteEmplacementByIdItem(int _idItem);
        int DeleteEmplacementByIdAgence(int _idAgence);
        int DeleteEmplacementByIdEvt(int _idEvt);
    }
}
