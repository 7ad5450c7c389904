/*
 * Implements IServiceLienItemAccessoire over the static LienItemAccessoireData class for
 * LienItemAccessoire link records. Each member forwards its argument in one call and returns the
 * result.
 */
using galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceLienItemAccessoire : IServiceLienItemAccessoire
    {
        #region IServiceLienItemAccessoire Membres

        LienItemAccessoireList IServiceLienItemAccessoire.GetLienItemAccessoireList()
        {
            return LienItemAccessoireData.GetLienItemAccessoireList();
        }

        /// <summary>
        /// Links can be read from either end: by item id here, or by accessory id through
        /// GetLienItemAccessoireListByIdAccessoire below. The full list comes from
        /// GetLienItemAccessoireList.
        /// </summary>
        LienItemAccessoireList IServiceLienItemAccessoire.GetLienItemAccessoireListByIdItem(int _idItem)
        {
            return LienItemAccessoireData.GetLienItemAccessoireListByIdItem(_idItem);
        }



        int IServiceLienItemAccessoire.InsertLienItemAccessoire(LienItemAccessoire _lien)
        {
            // Insert, update and delete each take the whole link object and return the data call's
            // int result unchanged.
            return LienItemAccessoireData.Insert(_lien);
        }

        int IServiceLienItemAccessoire.UpdateLienItemAccessoire(LienItemAccessoire _lien)
        {
            return LienItemAccessoireData.Update(_lien);
        }

        int IServiceLienItemAccessoire.DeleteLienItemAccessoire(LienItemAccessoire _lien)
        {
            return LienItemAccessoireData.Delete(_lien);
        }



        LienItemAccessoireList IServiceLienItemAccessoire.GetLienItemAccessoireListByIdAccessoire(int _idAccessoire)
        {
            return LienItemAccessoireData.GetLienItemAccessoireListByIdAccessoire(_idAccessoire);
        }

        #endregion
    }
}
