/*
 * Routes payment record operations to the static PaiementBaseData class. Six Definit methods pass
 * connection settings to the data layer: a connection string, a host and a writable flag. Four of
 * them cover the principal, secondary, tertiary and backup master connections, and two cover the
 * principal and secondary website databases. The insert, update, delete and query methods take two
 * flags, _WorkWithMasterHostConnectionString and _ForBddSiteWeb, and pass them through unchanged;
 * this class does not read or check them and holds no state.
 */
using galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServicePaiementBase : IServicePaiementBase
    {
        #region IServicePaiementBase Members

        /// <summary>
        /// Each Definit method returns the bool that PaiementBaseData reports; the strings and host
        /// are not validated here.
        /// </summary>
        bool IServicePaiementBase.DefinitMasterConnectionStringPrincipalVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable)
        {
            return PaiementBaseData.DefinitMasterConnectionStringPrincipalVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IServicePaiementBase.DefinitMasterConnectionStringSecondaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable)
        {
            return PaiementBaseData.DefinitMasterConnectionStringSecondaireVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IServicePaiementBase.DefinitMasterConnectionStringTertiaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable)
        {
            return PaiementBaseData.DefinitMasterConnectionStringTertiaireVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IServicePaiementBase.DefinitMasterConnectionStringSecoursVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable)
        {
            return PaiementBaseData.DefinitMasterConnectionStringSecoursVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }

        /// <summary>
        /// The website database settings go to their own principal and secondary methods, separate
        /// from the four master slots above.
        /// </summary>
        bool IServicePaiementBase.DefinitConnectionStringWWW_Paiement_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            return PaiementBaseData.DefinitConnectionStringWWW_Paiement_Secondaire(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
        }
        bool IServicePaiementBase.DefinitConnectionStringWWW_Paiement_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable)
        {
            return PaiementBaseData.DefinitConnectionStringWWW_Paiement_Principal(_ConnectionStringBddSiteWeb, _MasterHostBddSiteWeb, _estMasterWritable);
        }

        /// <summary>
        /// Both flags must be given on every call, because nothing in this class remembers the
        /// previous choice.
        /// </summary>
        int IServicePaiementBase.InsertPaiementBase(PaiementBase _paiement, bool _WorkWithMasterHostConnectionString, bool _ForBddSiteWeb)
        {
            return PaiementBaseData.Insert(_paiement, _WorkWithMasterHostConnectionString, _ForBddSiteWeb);
        }

        int IServicePaiementBase.UpdatePaiementBase(PaiementBase _paiement, bool _WorkWithMasterHostConnectionString, bool _ForBddSiteWeb)
        {
            return PaiementBaseData.Update(_paiement, _WorkWithMasterHostConnectionString, _ForBddSiteWeb);
        }

        int IServicePaiementBase.DeletePaiementBase(PaiementBase _paiement, bool _WorkWithMasterHostConnectionString, bool _ForBddSiteWeb)
        {
            return PaiementBaseData.Delete(_paiement, _WorkWithMasterHostConnectionString, _ForBddSiteWeb);
        }

        PaiementBaseList IServicePaiementBase.GetPaiementBaseList(bool _WorkWithMasterHostConnectionString, bool _ForBddSiteWeb)
        {
            return PaiementBaseData.GetPaiementBaseList(_WorkWithMasterHostConnectionString, _ForBddSiteWeb);
        }

        PaiementBaseList IServicePaiementBase.GetPaiementBaseListByFiltre(PaiementBaseFiltre _filtre, bool _WorkWithMasterHostConnectionString, bool _ForBddSiteWeb)
        {
            return PaiementBaseData.GetPaiementBaseListByFiltre(_filtre, _WorkWithMasterHostConnectionString, _ForBddSiteWeb);
        }

        /// <summary>
        /// The highest id is read with the same two flags, so the caller must pass the same pair
        /// used for the records it is concerned with.
        /// </summary>
        int IServicePaiementBase.GetMaxId(bool _WorkWithMasterHostConnectionString, bool _ForBddSiteWeb)
        {
            return PaiementBaseData.GetMaxId(_WorkWithMasterHostConnectionString, _ForBddSiteWeb);
        }

        #endregion
    }
}
