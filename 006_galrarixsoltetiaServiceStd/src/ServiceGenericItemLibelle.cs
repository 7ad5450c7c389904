/*
 * Implements IServiceGenericItemLibelle as a thin layer over the static GenericItemLibelleData
 * class. Insert, update and delete forward the object unchanged, and the only lookup is by
 * configuration id.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceGenericItemLibelle : IServiceGenericItemLibelle
    {
        #region IServiceGenericItemLibelle Membres

        int IServiceGenericItemLibelle.InsertGenericItemLibelle(GenericItemLibelle _GenericItemLibelle)
        {
            return galrarix.soltetia.Data.GenericItemLibelleData.Insert(_GenericItemLibelle);
        }

        GenericItemLibelle IServiceGenericItemLibelle.GetGenericItemLibelleByIdConfig(short _idConfig)
        {
            // The short id is widened to int for the data call, which never loses a value: 12
            // becomes 12 and -3 stays -3.
            return galrarix.soltetia.Data.GenericItemLibelleData.GetGenericItemLibelleByIdConfig((int)_idConfig);
        }

        int IServiceGenericItemLibelle.UpdateGenericItemLibelle(GenericItemLibelle _GenericItemLibelle)
        {
            return galrarix.soltetia.Data.GenericItemLibelleData.Update(_GenericItemLibelle);
        }

        int IServiceGenericItemLibelle.DeleteGenericItemLibelle(GenericItemLibelle _GenericItemLibelle)
        {
            return galrarix.soltetia.Data.GenericItemLibelleData.Delete(_GenericItemLibelle);
        }

        #endregion
    }
}
