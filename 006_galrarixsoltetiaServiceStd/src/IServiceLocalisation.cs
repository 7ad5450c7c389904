/*
 * Declares operations over Adresse, Region, Departement, Pays and Ville records, plus two setters
 * for connection settings. Adresse, Region, Departement and Pays each have insert, update and
 * delete returning int, a list read, a lookup by id and a max-id read. Ville has reads only.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceLocalisation
    {
        /// <summary>
        /// Each setter takes a connection string, a host string and a writable flag, and returns a
        /// bool.
        /// </summary>
        bool DefinitConnectionStringWWW_Geo_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);
        bool DefinitConnectionStringWWW_Geo_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);

        int InsertAdresse(Adresse _Adresse);
        int UpdateAdresse(Adresse _Adresse);
        int DeleteAdresse(Adresse _Adresse);

        AdresseList GetAdresseList();
        Adresse GetAdresseByIdAdresse(int _idAdresse);

        /// <summary>
        /// An Adresse can also be fetched through the id of the item it belongs to.
        /// </summary>
        Adresse GetAdresseByIdItem(int _idItem);
        int GetMaxIdAdresse();


        int InsertRegion(Region _Region);
        int UpdateRegion(Region _Region);
        int DeleteRegion(Region _Region);

        RegionList GetRegionList();

        Region GetRegionByIdRegion(int _idRegion);
        /// <summary>
        /// Region, Departement and Pays max ids come back as Int16 while their lookups take int, so
        /// these values widen to int with no cast, but they cannot exceed 32767.
        /// </summary>
        Int16 GetMaxIdRegion();


        int InsertDepartement(Departement _Departement);
        int UpdateDepartement(Departement _Departement);
        int DeleteDepartement(Departement _Departement);

        DepartementList GetDepartementList();
        Departement GetDepartementByIdDepartement(int _idDepartement);
        Int16 GetMaxIdDepartement();

        int InsertPays(Pays _Pays);
        int UpdatePays(Pays _Pays);
        int DeletePays(Pays _Pays);
        /// <summary>
        /// The only list read here with a parameter, a flag on the Pays source.
        /// </summary>
        PaysList GetPaysList(Boolean _useBaseGeoInWWW);
        Pays GetPaysByIdPays(int _idPays);
        Int16 GetMaxIdPays();

        /// <summary>
        /// Ville has no writes; it is read as a whole list, by a postal code string or by id.
        /// </summary>
        VilleList GetVilleList();
        VilleList GetVilleListByCP(string _cp);

        Ville GetVilleById(int _idVille);
    }
}
