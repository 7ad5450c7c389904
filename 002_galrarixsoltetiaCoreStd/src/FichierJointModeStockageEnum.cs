/*
 * Attachment storage modes: Base64 or blob in the database, FTP, or a local path.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum FichierJointModeStockageEnum : short
    {
        Bdd_Base64=1,
        Bdd_Blob=2,
        FTP=3,
        LocalPath = 4
    }
}
