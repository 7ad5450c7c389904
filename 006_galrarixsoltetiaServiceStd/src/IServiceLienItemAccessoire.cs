/*
 * Declares insert, update and delete for LienItemAccessoire links, each taking the whole link and
 * returning an int, plus list reads that return every link or filter by one side's id.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceLienItemAccessoire
    {

        int InsertLienItemAccessoire(LienItemAccessoire _lien);
        int UpdateLienItemAccessoire(LienItemAccessoire _lien);
        int DeleteLienItemAccessoire(LienItemAccessoire _lien);

        LienItemAccessoireList GetLienItemAccessoireList();

        /// <summary>
        /// The two filtered reads each select on a single int id, one on the item side and one on
        /// the accessoire side.
        /// </summary>
        LienItemAccessoireList GetLienItemAccessoireListByIdItem(int _idItem);
        LienItemAccessoireList GetLienItemAccessoireListByIdAccessoire(int _idAccessoire);
    }
}
