/*
 * Implements IServicePrinting by forwarding each ModeleOptionsPrinting operation to the static
 * ModeleOptionsPrintingData class, with no connection string and no logic of its own. The members
 * are explicit interface implementations, so callers reach them only through an IServicePrinting
 * reference, such as the one ServiceFactory.CreateServicePrinting returns.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServicePrinting : IServicePrinting
    {
        #region ModeleOptionsPrinting
        /// <summary>
        /// Insert hands back a short, unlike the int from Update and Delete; the value comes
        /// straight from the data layer.
        /// </summary>
        short IServicePrinting.InsertModeleOptionsPrinting(ModeleOptionsPrinting _ModeleOptionsPrinting)
        {
            return ModeleOptionsPrintingData.Insert(_ModeleOptionsPrinting);
        }
        int IServicePrinting.UpdateModeleOptionsPrinting(ModeleOptionsPrinting _ModeleOptionsPrinting)
        {
            return ModeleOptionsPrintingData.Update(_ModeleOptionsPrinting);
        }
        int IServicePrinting.DeleteModeleOptionsPrinting(ModeleOptionsPrinting _ModeleOptionsPrinting)
        {
            return ModeleOptionsPrintingData.Delete(_ModeleOptionsPrinting);
        }
        int IServicePrinting.GetMaxId()
        {
            return ModeleOptionsPrintingData.GetMaxIdModele();
        }
        ModeleOptionsPrintingList IServicePrinting.GetModeleOptionsPrintingList()
        {
            return ModeleOptionsPrintingData.GetModeleOptionsPrintingList();
        }
        /// <summary>
        /// Lookups by id and by label map onto the data layer's ByIdModele and ByLibelleModele
        /// methods.
        /// </summary>
        ModeleOptionsPrinting IServicePrinting.GetModeleOptionsPrintingById(int _id)
        {
            return ModeleOptionsPrintingData.GetModeleOptionsPrintingByIdModele(_id);
        }
         ModeleOptionsPrinting IServicePrinting.GetModeleOptionsPrintingByLibelle(string _libelle)
        {
             return ModeleOptionsPrintingData.GetModeleOptionsPrintingByLibelleModele(_libelle);
        }
           
        #endregion
    }
}
