/*
 * Declares location operations: insert, update and delete, lists optionally narrowed by a master
 * id, lookups by event id and by date range, and an end-date update for locations that are not
 * closed.
 */
using galrarix.soltetia.CoreStd;
using System;

namespace galrarix.soltetia.ServiceStd
{
    public interface IserviceLocation
    {
        //Gestion basique objet Location
        int InsertLocation(Location _loc);
        int UpdateLocation(Location _loc);
        int DeleteLocation(Location _loc);

        //recup les objets Locations
        LocationList GetLocationList(int _idMasterLoc = 0);
        LocationList GetLocationNonClotureeList(DateTime _DateDerniereProlongationAuto);
        /// <summary>
        /// Takes a whole list and returns one bool for all of it, not a count per item.
        /// </summary>
        bool UpdateDateFinLocationNonCloturee(LocationList _lstLoc);
        //Recherche d'info dans un objet Location
        Location GetLocationByIdEvt(int _idEvt);
        /// <summary>
        /// When the caller omits _orderByASC, it is false.
        /// </summary>
        LocationList GetLocationListByPlageDate(DateTime _dateDebut, DateTime _dateFin, bool _orderByASC = false);
        int GetMaxId();
    }
}
