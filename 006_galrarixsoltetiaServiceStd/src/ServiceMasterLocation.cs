/*
 * Hands IServiceMasterLocation calls to the static MasterLocationData class and returns its
 * results with no change or checks. No state is kept between calls.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceMasterLocation : IServiceMasterLocation
    {
        int IServiceMasterLocation.InsertMasterLocation(MasterLocation _MasterLoc)
        {
            return MasterLocationData.Insert(_MasterLoc);
        }
        int IServiceMasterLocation.UpdateMasterLocation(MasterLocation _MasterLoc)
        {
            return MasterLocationData.Update(_MasterLoc);
        }

        int IServiceMasterLocation.DeleteMasterLocation(MasterLocation _MasterLoc)
        {
            return MasterLocationData.Delete(_MasterLoc);
        }

        /// <summary>
        /// Both reads call MasterLocationData methods whose names say Evenement rather than
        /// Location. The MasterLocationList or MasterLocation returned is whatever those methods
        /// give back.
        /// </summary>
        MasterLocationList IServiceMasterLocation.GetMasterLocationList()
        {
            return MasterLocationData.GetMasterEvenementList();
        }

        MasterLocation IServiceMasterLocation.GetMasterLocationByIdMaster(int _IdMasterLoc)
        {
            return MasterLocationData.GetMasterEvenementByIdMaster(_IdMasterLoc);
        }

        int IServiceMasterLocation.GetMaxId()
        {
            return MasterLocationData.GetMaxId();
        }

    }
}
