/*
 * Declares a service that sets four master connections (principal, secondary, tertiary and
 * backup), each from a connection string, a host and a writable flag, and reads version parameters
 * for a given major version.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IVersionLogicielService
    {
        bool DefinitMasterConnectionStringPrincipalVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringSecondaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringTertiaireVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        bool DefinitMasterConnectionStringSecoursVPS(string _MasterConnectionStringVPS, string _MasterHostVPS, bool _estMasterWritable);
        /// <summary>
        /// Callers may omit the connection string when calling this method.
        /// </summary>
        VersionLogiciel GetParamVersionLogicielInMaster(short VersionLogicielMajeur, string _connectionString = ""); 
    }
}
