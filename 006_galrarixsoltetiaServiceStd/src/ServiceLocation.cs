/*
 * Passes IserviceLocation calls to the static LocationData class with their arguments unchanged
 * and returns whatever it gives back. The class holds no fields. GetLocationNonClotureeList and
 * UpdateDateFinLocationNonCloturee are separate calls. A caller that reads that list and then
 * updates the end dates therefore runs two independent data operations, and nothing here ties them
 * together.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;
using System;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceLocation: IserviceLocation
    {
        int IserviceLocation.InsertLocation(Location _loc)
        {
            return LocationData.Insert(_loc);
        }

        /// <summary>
        /// The _idMasterLoc value goes to LocationData, which uses it to build the list.
        /// </summary>
        LocationList IserviceLocation.GetLocationList(int _idMasterLoc)
        {
            return LocationData.GetLocationList(_idMasterLoc);
        }

        int IserviceLocation.UpdateLocation(Location _loc)
        {
            return LocationData.Update(_loc);
        }

        int IserviceLocation.DeleteLocation(Location _loc)
        {
            return LocationData.Delete(_loc);
        }

        Location IserviceLocation.GetLocationByIdEvt(int _idEvt)
        {
            return LocationData.GetLocationByIdEvt(_idEvt);
        }

        LocationList IserviceLocation.GetLocationNonClotureeList(DateTime _DateDerniereProlongationAuto)
        {
            return LocationData.GetLocationNonClotureeList(_DateDerniereProlongationAuto);
        }

        bool IserviceLocation.UpdateDateFinLocationNonCloturee(LocationList _lstLoc)
        {
            return LocationData.UpdateDateFinLocationNonCloturee(_lstLoc);
        }

        /// <summary>
        /// _orderByASC is passed through, so LocationData chooses the sort direction. This layer
        /// does not reorder the results.
        /// </summary>
        LocationList IserviceLocation.GetLocationListByPlageDate(DateTime _dateDebut, DateTime _dateFin, bool _orderByASC)
        {
            return LocationData.GetLocationListByPlageDate(_dateDebut, _dateFin, _orderByASC);
        }

        int IserviceLocation.GetMaxId()
        {
            return LocationData.GetMaxId();
        }
    }
}
