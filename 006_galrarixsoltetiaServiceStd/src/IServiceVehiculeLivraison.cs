/*
 * Declares insert, update and delete for VehiculeLivraison records, plus a list read, a lookup by
 * id and GetMaxId.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceVehiculeLivraison
    {
        int InsertVehiculeLivraison(VehiculeLivraison _VehiculeLivraison);
        int UpdateVehiculeLivraison(VehiculeLivraison _VehiculeLivraison);
        int DeleteVehiculeLivraison(VehiculeLivraison _VehiculeLivraison);

        VehiculeLivraisonList GetVehiculeLivraisonList();
        VehiculeLivraison GetVehiculeLivraisonById(int _idVehiculeLivraison);
        int GetMaxId();
    }
}
