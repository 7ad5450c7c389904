/*
 * Passes general settings operations directly to the static ParametrageGeneralData class and
 * returns its results unchanged; records are identified by a short id.
 */
using galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceParametrageGeneral : IServiceParametrageGeneral
    {
        #region IParametrageGeneralService Members

        int IServiceParametrageGeneral.InsertParametrageGeneral(ParametrageGeneral _Param)
        {
            return ParametrageGeneralData.Insert(_Param);
        }

        /// <summary>
        /// The id is a short; for example, ParametrageGeneralHelper passes the AppContext enum
        /// value cast to short.
        /// </summary>
        ParametrageGeneral IServiceParametrageGeneral.GetParametrageGeneralById(short _id)
        {
            return ParametrageGeneralData.GetParametrageGeneralById(_id);
        }

        int IServiceParametrageGeneral.UpdateParametrageGeneral(ParametrageGeneral _Param)
        {
            return ParametrageGeneralData.Update(_Param);
        }

        int IServiceParametrageGeneral.DeleteParametrageGeneral(ParametrageGeneral _Param)
        {
            return ParametrageGeneralData.Delete(_Param);
        }

        int IServiceParametrageGeneral.GetMaxId()
        {
            return ParametrageGeneralData.GetMaxId();
        }
        #endregion
    }
}
