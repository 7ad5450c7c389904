/*
 * Declares insert, update and delete for ModeleTarification records, plus a full list read, a list
 * filtered by source, and GetMaxId.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceModeleTarification
    {
        int InsertModeleTarification(ModeleTarification _ModeleTarification);
        int UpdateModeleTarification(ModeleTarification _ModeleTarification);
        int DeleteModeleTarification(ModeleTarification _ModeleTarification);

        ModeleTarificationList GetModeleTarificationList();
        /// <summary>
        /// Source ids are passed as Int16.
        /// </summary>
        ModeleTarificationList GetModeleTarificationListBySourceModele(Int16 _idSource);
        int GetMaxId();
    }
}
