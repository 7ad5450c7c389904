/*
 * Declares insert, update and delete for MasterLocation records, plus a read of all records, a
 * lookup by master id and GetMaxId.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceMasterLocation
    {

        int InsertMasterLocation(MasterLocation _MasterEvenement);
        int UpdateMasterLocation(MasterLocation _MasterLoc);
        int DeleteMasterLocation(MasterLocation _MasterLoc);

        MasterLocationList GetMasterLocationList();
        MasterLocation GetMasterLocationByIdMaster(int _IdMasterLoc);
        int GetMaxId();
    }
}
