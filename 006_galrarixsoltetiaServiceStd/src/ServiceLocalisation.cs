/*
 * Groups the location services for Adresse, Departement, Region, Pays and Ville behind
 * IServiceLocalisation, each member passing its arguments straight to the matching static data
 * class and returning that class's result unchanged. Two setup members push the same connection
 * settings into VilleData and PaysData, the only data classes configured here. Adresse,
 * Departement, Region and Pays get insert, read, update, delete and max-id members, while Ville
 * has only read members in this class.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceLocalisation : IServiceLocalisation
    {
        #region IServiceLocalisation Membres

        /// <summary>
        /// Applies one set of primary settings to VilleData first and then PaysData, and returns
        /// true whenever both calls return, since nothing they produce is checked here.
        /// </summary>
        bool IServiceLocalisation.DefinitConnectionStringWWW_Geo_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            VilleData.DefinitConnectionStringWWW_Geo_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            PaysData.DefinitConnectionStringWWW_Geo_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            // OK
            return true;
        }

        /// <summary>
        /// Mirrors the primary setup through the DefinitConnectionStringWWW_Geo_Secondaire entry
        /// points of the same two classes, with the same three arguments and the same unconditional
        /// true.
        /// </summary>
        bool IServiceLocalisation.DefinitConnectionStringWWW_Geo_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            VilleData.DefinitConnectionStringWWW_Geo_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            PaysData.DefinitConnectionStringWWW_Geo_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
            // OK
            return true;
        }
        // Adresse
        int IServiceLocalisation.InsertAdresse(Adresse _Adresse)
        {
            return AdresseData.Insert(_Adresse);
        }

        AdresseList IServiceLocalisation.GetAdresseList()
        {
            return AdresseData.GetAdresseList();
        }

        Adresse IServiceLocalisation.GetAdresseByIdAdresse(int _idAdresse)
        {
            return AdresseData.GetAdresseByIdAdresse(_idAdresse);
        }

        /// <summary>
        /// Looks up an Adresse by an item id rather than by its own id; which address comes back
        /// when several share an item, or none does, is settled in AdresseData.
        /// </summary>
        Adresse IServiceLocalisation.GetAdresseByIdItem(int _idItem)
        {
            return AdresseData.GetAdresseByIdItem(_idItem);
        }

        int IServiceLocalisation.UpdateAdresse(Adresse _Adresse)
        {
            return AdresseData.Update(_Adresse);
        }

        int IServiceLocalisation.DeleteAdresse(Adresse _Adresse)
        {
            return AdresseData.Delete(_Adresse);
        }

        /// <summary>
        /// The max id for Adresse is an int, whereas the Departement, Region and Pays max ids below
        /// come back as short, matching what their data classes return.
        /// </summary>
        int IServiceLocalisation.GetMaxIdAdresse()
        {
            return AdresseData.GetMaxId();
        }

        // Departement
        int IServiceLocalisation.InsertDepartement(Departement _Departement)
        {
            return DepartementData.Insert(_Departement);
        }

        DepartementList IServiceLocalisation.GetDepartementList()
        {
            return DepartementData.GetDepartementList();
        }

        Departement IServiceLocalisation.GetDepartementByIdDepartement(int _idDepartement)
        {
            return DepartementData.GetDepartementByIdDepartement(_idDepartement);
        }

        int IServiceLocalisation.UpdateDepartement(Departement _Departement)
        {
            return DepartementData.Update(_Departement);
        }

        int IServiceLocalisation.DeleteDepartement(Departement _Departement)
        {
            return DepartementData.Delete(_Departement);
        }

        short IServiceLocalisation.GetMaxIdDepartement()
        {
            return DepartementData.GetMaxId();
        }

        // Region
        int IServiceLocalisation.InsertRegion(Region _Region)
        {
            return RegionData.Insert(_Region);
        }

        RegionList IServiceLocalisation.GetRegionList()
        {
            return RegionData.GetRegionList();
        }

        Region IServiceLocalisation.GetRegionByIdRegion(int _idRegion)
        {
            return RegionData.GetRegionByIdRegion(_idRegion);
        }

        int IServiceLocalisation.UpdateRegion(Region _Region)
        {
            return RegionData.Update(_Region);
        }

        int IServiceLocalisation.DeleteRegion(Region _Region)
        {
            return RegionData.Delete(_Region);
        }

        short IServiceLocalisation.GetMaxIdRegion()
        {
            return RegionData.GetMaxId();
        }


        // Pays
        int IServiceLocalisation.InsertPays(Pays _Pays)
        {
            return PaysData.Insert(_Pays);
        }

        /// <summary>
        /// The only list call here that takes a flag: _useBaseGeoInWWW is passed through untouched,
        /// and which source it selects is decided inside PaysData.
        /// </summary>
        PaysList IServiceLocalisation.GetPaysList(bool _useBaseGeoInWWW)
        {
            return PaysData.GetPaysList(_useBaseGeoInWWW);
        }

        Pays IServiceLocalisation.GetPaysByIdPays(int _idPays)
        {
            return PaysData.GetPaysByIdPays(_idPays);
        }

        int IServiceLocalisation.UpdatePays(Pays _Pays)
        {
            return PaysData.Update(_Pays);
        }

        int IServiceLocalisation.DeletePays(Pays _Pays)
        {
            return PaysData.Delete(_Pays);
        }

        short IServiceLocalisation.GetMaxIdPays()
        {
            return PaysData.GetMaxId();
        }

        // Ville
        VilleList IServiceLocalisation.GetVilleList()
        {
            return VilleData.GetVilleList();
        }

        /// <summary>
        /// The _cp string goes to VilleData unchanged, with no trimming or null check here, so the
        /// matching rules for it belong to VilleData.
        /// </summary>
        VilleList IServiceLocalisation.GetVilleListByCP(string _cp)
        {
            return VilleData.GetVilleListByCP(_cp);
        }

        Ville IServiceLocalisation.GetVilleById(int _idVille)
        {
            return VilleData.GetVilleById(_idVille);
        }

        #endregion
    }
}
