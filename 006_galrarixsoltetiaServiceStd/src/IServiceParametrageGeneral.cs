/*
 * Declares insert, update and delete for ParametrageGeneral records, a lookup by Int16 id and
 * GetMaxId. There is no list read.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceParametrageGeneral
    {
        int InsertParametrageGeneral(ParametrageGeneral _Param);
        int UpdateParametrageGeneral(ParametrageGeneral _Param);
        int DeleteParametrageGeneral(ParametrageGeneral _Param);

        ParametrageGeneral GetParametrageGeneralById(Int16 _id);
        int GetMaxId();
    }
}
