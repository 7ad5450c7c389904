/*
 * Gives ITravelService callers access to Geopoint and TravelEtape records by passing each call to
 * the static TravelData class from the DataStd namespace. Every method takes a connection string
 * and passes it through unchanged. The caller therefore chooses the database for each call and
 * must supply it every time, and nothing is cached between calls. Both record kinds follow the
 * same set of operations: get by id, filtered list, full list, insert, update and delete by id.
 * TravelEtape adds a delete by master location id.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;

namespace galrarix.soltetia.ServiceStd
{
    public class TravelService : ITravelService
    {
        /// <summary>
        /// Members are explicit interface implementations, reachable only through an ITravelService
        /// reference.
        /// </summary>
        Geopoint ITravelService.GetGeopointById(int _id, string _connectionString)
        {
            return TravelData.GetGeoPointById(_id, _connectionString);
        }
        /// <summary>
        /// Filtered geopoints come from TravelData.GetMouvementListByFiltre, and its result is
        /// returned as the GeopointList.
        /// </summary>
        GeopointList ITravelService.GetGeopointListByFiltre(GeopointFiltre _f, string _connectionString)
        {
            return TravelData.GetMouvementListByFiltre(_f, _connectionString);
        }
        GeopointList ITravelService.GetGeopointList(string _connectionString)
        {
            return TravelData.GetGeopointList(_connectionString);
        }
        int ITravelService.InsertGeopoint(Geopoint _m, string _connectionString)
        {
            return TravelData.InsertGeopoint(_m, _connectionString);
        }

        int ITravelService.UpdateGeopoint(Geopoint _m, string _connectionString)
        {
            return TravelData.UpdateGeopoint(_m, _connectionString);
        }

        int ITravelService.DeleteGeopointById(int _id, string _connectionString)
        {
            return TravelData.DeleteGeoPoint(_id, _connectionString);
        }
        TravelEtape ITravelService.GetTravelEtapeById(int _id, string _connectionString)
        {
            return TravelData.GetTravelEtapeById(_id, _connectionString);
        }
        TravelEtapeList ITravelService.GetTravelEtapeListByFiltre(TravelEtapeFiltre _f, string _connectionString)
        {
            return TravelData.GetTravelEtapeListByFiltre(_f, _connectionString);
        }
        TravelEtapeList ITravelService.GetTravelEtapeList(string _connectionString)
        {
            return TravelData.GetTravelEtapeList(_connectionString);
        }
        int ITravelService.InsertTravelEtape(TravelEtape _m, string _connectionString)
        {
            return TravelData.InsertTravelEtape(_m, _connectionString);
        }

        int ITravelService.UpdateTravelEtape(TravelEtape _m, string _connectionString)
        {
            return TravelData.UpdateTravelEtape(_m, _connectionString);
        }

        int ITravelService.DeleteTravelEtapeById(int _id, string _connectionString)
        {
            return TravelData.DeleteTravelEtapeByIdEtape(_id, _connectionString);
        }

        /// <summary>
        /// Unlike DeleteTravelEtapeById, this method takes a master location id and passes it to
        /// TravelData.DeleteTravelEtapeByIdMasterLoc.
        /// </summary>
        int ITravelService.DeleteTravelEtapeByIdMasterLoc(int _id, string _connectionString)
        {
            return TravelData.DeleteTravelEtapeByIdMasterLoc(_id, _connectionString);
        }
    }
}
