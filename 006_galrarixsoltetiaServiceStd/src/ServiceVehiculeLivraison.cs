/*
 * Wraps the static VehiculeLivraisonData methods for delivery vehicles. Each member makes one data
 * call with its argument, returns the result as is and keeps no state. The members are explicit
 * interface implementations, so they can be reached only through IServiceVehiculeLivraison.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceVehiculeLivraison: IServiceVehiculeLivraison
    {
        #region Methodes Primaires

        int IServiceVehiculeLivraison.InsertVehiculeLivraison(VehiculeLivraison _VehiculeLivraison)
        {
            return Data.VehiculeLivraisonData.Insert(_VehiculeLivraison);
        }

        /// <summary>
        /// The CoreStd prefix on these return types names the same galrarix.soltetia.CoreStd
        /// namespace that the using directive already imports.
        /// </summary>
        CoreStd.VehiculeLivraisonList IServiceVehiculeLivraison.GetVehiculeLivraisonList()
        {
            return Data.VehiculeLivraisonData.GetVehiculeLivraisonList();
        }

        CoreStd.VehiculeLivraison IServiceVehiculeLivraison.GetVehiculeLivraisonById(int _idVehiculeLivraison)
        {
            return Data.VehiculeLivraisonData.GetVehiculeLivraisonById(_idVehiculeLivraison);
        }

        int IServiceVehiculeLivraison.UpdateVehiculeLivraison(VehiculeLivraison _VehiculeLivraison)
        {
            return Data.VehiculeLivraisonData.Update(_VehiculeLivraison);
        }

        int IServiceVehiculeLivraison.DeleteVehiculeLivraison(VehiculeLivraison _VehiculeLivraison)
        {
            return Data.VehiculeLivraisonData.Delete(_VehiculeLivraison);
        }

        /// <summary>
        /// GetMaxId passes the data layer's int straight through.
        /// </summary>
        int IServiceVehiculeLivraison.GetMaxId()
        {
            return Data.VehiculeLivraisonData.GetMaxId();
        }
        #endregion

        #region Methodes Specifiques
        #endregion
    }
}
