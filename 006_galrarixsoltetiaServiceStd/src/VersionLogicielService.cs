/*
 * Gives access to software version settings in a master database by forwarding each call to the
 * static VersionLogicielData class. The four connection-string setters have the same signatures as
 * those in the user service. GetParamVersionLogicielInMaster reads the settings for one major
 * version using a connection string supplied by the caller. No state is kept here.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;

namespace galrarix.soltetia.ServiceStd
{
    public class VersionLogicielService: IVersionLogicielService
    {
        #region Methodes Primaires
        /// <summary>
        /// Each setter forwards a connection string, its host and a writable flag for one slot
        /// (primary, secondary, tertiary or backup) and returns the data layer's bool.
        /// </summary>
        bool IVersionLogicielService.DefinitMasterConnectionStringPrincipalVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable)
        {
            return VersionLogicielData.DefinitMasterConnectionStringPrincipalVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IVersionLogicielService.DefinitMasterConnectionStringSecondaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable)
        {
            return VersionLogicielData.DefinitMasterConnectionStringSecondaireVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IVersionLogicielService.DefinitMasterConnectionStringTertiaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable)
        {
            return VersionLogicielData.DefinitMasterConnectionStringTertiaireVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }
        bool IVersionLogicielService.DefinitMasterConnectionStringSecoursVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable)
        {
            return VersionLogicielData.DefinitMasterConnectionStringSecoursVPS(_MasterConnectionStringVPS, _MasterHostVPS, _estMasterWritable);
        }

        /// <summary>
        /// The major version is a short and is passed unchanged; VersionLogicielData decides which
        /// parameters are returned for it.
        /// </summary>
        VersionLogiciel IVersionLogicielService.GetParamVersionLogicielInMaster(short VersionLogicielMajeur, string _connectionString)
        {
            return VersionLogicielData.GetParamVersionLogicielInMaster(VersionLogicielMajeur, _connectionString);
        }
        #endregion
    }
}
