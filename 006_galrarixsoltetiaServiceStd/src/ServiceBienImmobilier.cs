/*
 * Implements IServiceBienImmobilier over two static data classes: BienImmobilierData for the
 * records and BienImmobilierTypeData for their types. Every member is an explicit interface
 * implementation, so it can be called only through an IServiceBienImmobilier reference. Each
 * member forwards its arguments unchanged in a single call and returns that call's result. Record
 * ids and the record max id are int, while type ids and GetMaxIdType are short.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceBienImmobilier : IServiceBienImmobilier
    {
        #region IServiceBienImmobilier Membres

        int IServiceBienImmobilier.InsertBienImmobilier(BienImmobilier _BienImmobilier)
        {
            return galrarix.soltetia.Data.BienImmobilierData.Insert(_BienImmobilier);
        }

        BienImmobilierList IServiceBienImmobilier.GetBienImmobilierList()
        {
            return galrarix.soltetia.Data.BienImmobilierData.GetBienImmobilierList();
        }

        BienImmobilier IServiceBienImmobilier.GetBienImmobilierByIdItem(int _idItem)
        {
            return galrarix.soltetia.Data.BienImmobilierData.GetBienImmobilierByIdItem(_idItem);
        }

        int IServiceBienImmobilier.UpdateBienImmobilier(BienImmobilier _BienImmobilier)
        {
            return galrarix.soltetia.Data.BienImmobilierData.Update(_BienImmobilier);
        }

        int IServiceBienImmobilier.DeleteBienImmobilier(BienImmobilier _BienImmobilier)
        {
            return galrarix.soltetia.Data.BienImmobilierData.Delete(_BienImmobilier);
        }
        /// <summary>
        /// Reads the record max id from BienImmobilierData. The type max id comes from
        /// BienImmobilierTypeData through GetMaxIdType below.
        /// </summary>
        int IServiceBienImmobilier.GetMaxId()
        {
            return galrarix.soltetia.Data.BienImmobilierData.GetMaxId();
        }

        int IServiceBienImmobilier.InsertBienImmobilierType(BienImmobilierType _type)
        {
            return galrarix.soltetia.Data.BienImmobilierTypeData.Insert(_type);
        }

        int IServiceBienImmobilier.UpdateBienImmobilierType(BienImmobilierType _type)
        {
            return galrarix.soltetia.Data.BienImmobilierTypeData.Update(_type);
        }

        int IServiceBienImmobilier.DeleteBienImmobilierType(BienImmobilierType _type)
        {
            return galrarix.soltetia.Data.BienImmobilierTypeData.Delete(_type);
        }

        BienImmobilierTypeList IServiceBienImmobilier.GetBienImmobilierTypeList()
        {
            return galrarix.soltetia.Data.BienImmobilierTypeData.GetBienImmobilierTypeList();
        }

        /// <summary>
        /// The interface name says ById, but the data method called is
        /// GetBienImmobilierTypeByIdType; the short id passes through unchanged.
        /// </summary>
        BienImmobilierType IServiceBienImmobilier.GetBienImmobilierTypeById(short _id)
        {
            return galrarix.soltetia.Data.BienImmobilierTypeData.GetBienImmobilierTypeByIdType(_id);
        }

        /// <summary>
        /// Returns short, to match the short type ids taken by GetBienImmobilierTypeById.
        /// </summary>
        short IServiceBienImmobilier.GetMaxIdType()
        {
            return galrarix.soltetia.Data.BienImmobilierTypeData.GetMaxId();
        }
        #endregion
    }
}
