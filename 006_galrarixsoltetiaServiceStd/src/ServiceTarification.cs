/*
 * Serves tariff records by forwarding each call to a static data class. Tariff create, update and
 * delete, delete by id, and lookup by tariff id or by model id go to TarificationData. The two
 * base-item reads go to TarifBaseItemData. No member keeps state or changes its arguments or
 * results, and all are explicit implementations of IServiceTarification.
 */
using galrarix.soltetia.CoreStd;


namespace galrarix.soltetia.ServiceStd
{
    public class ServiceTarification: IServiceTarification 
    {
        #region Methodes Primaires
        
        int IServiceTarification.InsertTarification(Tarification _Tarification)
        {
            return Data.TarificationData.Insert(_Tarification);
        }

        TarificationList IServiceTarification.GetTarificationList()
        {
            return Data.TarificationData.GetTarificationList();
        }

        int IServiceTarification.UpdateTarification(Tarification _Tarification)
        {
            return Data.TarificationData.Update(_Tarification);
        }

        int IServiceTarification.DeleteTarification(Tarification _Tarification)
        {
            return Data.TarificationData.Delete(_Tarification);
        }


        /// <summary>
        /// Deletes by bare id, so a caller that holds only the key does not need to build the
        /// Tarification object that DeleteTarification takes.
        /// </summary>
        int IServiceTarification.DeleteTarificationById(int _id)
        {
            return Data.TarificationData.DeleteById(_id);
        }

        int IServiceTarification.GetMaxId()
        {
            return Data.TarificationData.GetMaxId();
        }

        Tarification IServiceTarification.GetTarificationByIdTarification(int _id)
        {
            return Data.TarificationData.GetTarificationByIdTarification(_id);
        }

        /// <summary>
        /// The id here is a model id, not a tariff id, and it is sent to a separate data query.
        /// </summary>
        Tarification IServiceTarification.GetTarificationByIdModele(int _id)
        {
            return Data.TarificationData.GetTarificationByIdModele(_id);
        }

        /// <summary>
        /// dans cette classe , je récupere la liste des items de la tarification de base.
        /// </summary>
        /// <returns></returns>
        TarifsBaseItemList IServiceTarification.GetTarifBaseItemList()
        {
            return Data.TarifBaseItemData.GetTarifBaseItemList();
        }

        /// <summary>
        /// Reads the base-tariff entry for one item id through TarifBaseItemData, not through
        /// TarificationData.
        /// </summary>
        TarifsBaseItem IServiceTarification.GetTarifBaseItemByIdItem(int _idItem)
        {
            return Data.TarifBaseItemData.GetTarifBaseItemByIdItem(_idItem);
        }

        #endregion 

    }

}
