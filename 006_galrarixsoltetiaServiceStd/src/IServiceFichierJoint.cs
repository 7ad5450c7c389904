/*
 * Declares operations for FichierJoint records, including two filtered lists, one of which omits
 * file content. It also declares two members that set the principal and secondaire connection
 * strings from a connection string, a master host and a writable flag, and return bool.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceFichierJoint
    {
        int InsertFichierJoint(FichierJoint _FichierJoint);
        int UpdateFichierJoint(FichierJoint _FichierJoint);
        int DeleteFichierJoint(FichierJoint _FichierJoint);
        FichierJointList GetFichierJointListByFiltre(FichierJointFiltre _filtre);
        FichierJointList GetFichierJointListWithoutFileContentByFiltre(FichierJointFiltre _filtre);
        FichierJoint GetFichierJointById(int _idFichierJoint);
        int GetMaxId();


        bool DefinitConnectionStringWWW_FichierJoint_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);
        bool DefinitConnectionStringWWW_FichierJoint_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);
    }
}
