/*
 * Declares the travel service contract: create, read, update and delete operations for geopoints
 * and for travel stages (TravelEtape). Every method takes the connection string as an argument, so
 * the caller chooses the database on each call.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface ITravelService
    {
        Geopoint GetGeopointById(int _id, string _connectionString);
        GeopointList GetGeopointListByFiltre(GeopointFiltre _f, string _connectionString);
        GeopointList GetGeopointList(string _connectionString);
        int InsertGeopoint(Geopoint _m, string _connectionString);
        int UpdateGeopoint(Geopoint _m, string _connectionString);
        int DeleteGeopointById(int _id, string _connectionString);

        TravelEtape GetTravelEtapeById(int _id, string _connectionString);
        TravelEtapeList GetTravelEtapeListByFiltre(TravelEtapeFiltre _f, string _connectionString);
        TravelEtapeList GetTravelEtapeList(string _connectionString);
        int InsertTravelEtape(TravelEtape _m, string _connectionString);
        int UpdateTravelEtape(TravelEtape _m, string _connectionString);
        int DeleteTravelEtapeById(int _id, string _connectionString);
        /// <summary>
        /// A second delete for travel stages, keyed on an id named for the master location rather
        /// than on the stage's own id.
        /// </summary>
        int DeleteTravelEtapeByIdMasterLoc(int _id, string _connectionString);
    }
}
