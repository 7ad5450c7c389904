/*
 * Declares insert, update and delete for MaterielTP records, plus a list read, a lookup by item id
 * and GetMaxId.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceMaterielTP
    {
        int InsertMaterielTP(MaterielTP _loc);
        int UpdateMaterielTP(MaterielTP _loc);
        int DeleteMaterielTP(MaterielTP _loc);

        MaterielTPList GetMaterielTPList();

        MaterielTP GetMaterielTPByIdItem(int _idItem);

        int GetMaxId();
    }
}
