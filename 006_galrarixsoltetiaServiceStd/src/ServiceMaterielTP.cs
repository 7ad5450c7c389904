/*
 * Implements IServiceMaterielTP by forwarding insert, list, lookup by item id, update, delete and
 * max id to the static MaterielTPData class, one call per member.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceMaterielTP : IServiceMaterielTP
    {
        #region IServiceMaterielTP Membres

        int IServiceMaterielTP.InsertMaterielTP(MaterielTP _MaterielTP)
        {
            return galrarix.soltetia.Data.MaterielTPData.Insert(_MaterielTP);
        }

        MaterielTPList IServiceMaterielTP.GetMaterielTPList()
        {
            return galrarix.soltetia.Data.MaterielTPData.GetMaterielTPList();
        }

        /// <summary>
        /// This lookup is keyed on the item id, as are the Personne and BienImmobilier lookups.
        /// </summary>
        MaterielTP IServiceMaterielTP.GetMaterielTPByIdItem(int _idItem)
        {
            return galrarix.soltetia.Data.MaterielTPData.GetMaterielTPByIdItem(_idItem);
        }
        
        int IServiceMaterielTP.UpdateMaterielTP(MaterielTP _MaterielTP)
        {
            return galrarix.soltetia.Data.MaterielTPData.Update(_MaterielTP);
        }

        int IServiceMaterielTP.DeleteMaterielTP(MaterielTP _MaterielTP)
        {
            return galrarix.soltetia.Data.MaterielTPData.Delete(_MaterielTP);
        }
        /// <summary>
        /// ServiceGenericItem.GetMaxId calls this same MaterielTPData.GetMaxId, so a change to this
        /// data method changes what both services return.
        /// </summary>
        int IServiceMaterielTP.GetMaxId()
        {
            return galrarix.soltetia.Data.MaterielTPData.GetMaxId();
        }
        #endregion
    }
}
