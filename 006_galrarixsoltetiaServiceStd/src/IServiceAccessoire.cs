/*
 * Declares insert, update, delete, list, by-id and maximum-id operations for Accessoire records,
 * and each write returns an int.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceAccessoire
    {
        int InsertAccessoire(Accessoire _loc);
        int UpdateAccessoire(Accessoire _loc);
        int DeleteAccessoire(Accessoire _loc);
        AccessoireList GetAccessoireList();
        Accessoire GetAccessoireById(int _id);
        int GetMaxId();
    }
}
