/*
 * Declares operations for ImageStored records, whose list requires an ImageStoredFiltre. It also
 * declares principal and secondaire connection-string setters that take a connection string, a
 * master host and a writable flag and return bool, in the same shape as those in
 * IServiceFichierJoint.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceImageStored
    {
        int InsertImageStored(ImageStored _ImageStored);
        int UpdateImageStored(ImageStored _ImageStored);
        int DeleteImageStored(ImageStored _ImageStored);
        ImageStoredList GetImageStoredList(ImageStoredFiltre _filtre);
        ImageStored GetImageStoredByIdImageStored(int _idImageStored);
        int GetMaxId();

        bool DefinitConnectionStringWWW_Image_Principal(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);
        bool DefinitConnectionStringWWW_Image_Secondaire(string _ConnectionStringBddSiteWeb, string _MasterHostBddSiteWeb, bool _estMasterWritable);
    }
}
