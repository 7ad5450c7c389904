/*
 * Declares operations for two record kinds: BienImmobilier records keyed by int, and
 * BienImmobilierType records keyed by short.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceBienImmobilier
    {
        int InsertBienImmobilier(BienImmobilier _loc);
        int UpdateBienImmobilier(BienImmobilier _loc);
        int DeleteBienImmobilier(BienImmobilier _loc);
        BienImmobilierList GetBienImmobilierList();
        BienImmobilier GetBienImmobilierByIdItem(int _idItem);
        int GetMaxId();

        int InsertBienImmobilierType(BienImmobilierType _type);
        int UpdateBienImmobilierType(BienImmobilierType _type);
        int DeleteBienImmobilierType(BienImmobilierType _type);
        BienImmobilierType GetBienImmobilierTypeById(short _id);
        BienImmobilierTypeList GetBienImmobilierTypeList();
        /// <summary>
        /// Returns short, matching the short key that GetBienImmobilierTypeById takes, while
        /// GetMaxId for the main records returns int.
        /// </summary>
        short GetMaxIdType();
    }
}
