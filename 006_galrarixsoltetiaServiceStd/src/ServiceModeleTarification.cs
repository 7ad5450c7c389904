/*
 * Passes pricing-model requests straight to the static ModeleTarificationData methods and returns
 * their results unchanged, adding no checks, caching or state. The members are explicit interface
 * implementations, so callers reach them only through an IServiceModeleTarification reference.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceModeleTarification: IServiceModeleTarification
    {
        #region Methodes Primaires

        int IServiceModeleTarification.InsertModeleTarification(ModeleTarification _ModeleTarification)
        {
            return Data.ModeleTarificationData.Insert(_ModeleTarification);
        }

        ModeleTarificationList IServiceModeleTarification.GetModeleTarificationList()
        {
             return  Data.ModeleTarificationData.GetModeleTarificationList();
        }

        int IServiceModeleTarification.UpdateModeleTarification(ModeleTarification _ModeleTarification)
        {
            return Data.ModeleTarificationData.Update(_ModeleTarification);
        }

        int IServiceModeleTarification.DeleteModeleTarification(ModeleTarification _ModeleTarification)
        {
            return Data.ModeleTarificationData.Delete(_ModeleTarification);
        }

        /// <summary>
        /// The Int16 source id is forwarded to a data method with a different name,
        /// GetModeleTarificationListByIdSource.
        /// </summary>
        ModeleTarificationList IServiceModeleTarification.GetModeleTarificationListBySourceModele(Int16 _idSource)
        {
            return Data.ModeleTarificationData.GetModeleTarificationListByIdSource(_idSource);
            
        }

        /// <summary>
        /// Forwards to GetMaxIdModele, the data layer's own name for this query.
        /// </summary>
        int IServiceModeleTarification.GetMaxId()
        {
            return Data.ModeleTarificationData.GetMaxIdModele();
        }

        #endregion
    }
}
