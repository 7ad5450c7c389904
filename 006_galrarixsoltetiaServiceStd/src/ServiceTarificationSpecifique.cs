/*
 * Forwards specific-tariff operations one for one to the static TarificationSpecifiqueData methods
 * and returns their results unchanged. No state is kept and nothing is validated here. The members
 * are explicit implementations and can be reached only through IServiceTarificationSpecifique.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceTarificationSpecifique: IServiceTarificationSpecifique
    {
        #region Methodes Primaires

        int IServiceTarificationSpecifique.InsertTarificationSpecifique(TarificationSpecifique _TarificationSpecifique)
        {
            return Data.TarificationSpecifiqueData.Insert(_TarificationSpecifique);
        }

        TarificationSpecifiqueList IServiceTarificationSpecifique.GetTarificationSpecifiqueList()
        {
            return Data.TarificationSpecifiqueData.GetTarificationSpecifiqueList();
        }

        int IServiceTarificationSpecifique.UpdateTarificationSpecifique(TarificationSpecifique _TarificationSpecifique)
        {
            return Data.TarificationSpecifiqueData.Update(_TarificationSpecifique);
        }

        int IServiceTarificationSpecifique.DeleteTarificationSpecifique(TarificationSpecifique _TarificationSpecifique)
        {
            return Data.TarificationSpecifiqueData.Delete(_TarificationSpecifique);
        }

        /// <summary>
        /// GetMaxId returns the data layer's int unchanged.
        /// </summary>
        int IServiceTarificationSpecifique.GetMaxId()
        {
            return Data.TarificationSpecifiqueData.GetMaxId();
        }

        TarificationSpecifique IServiceTarificationSpecifique.GetTarificationSpecifiqueByIdTarificationSpecifique(int _id)
        {
            return Data.TarificationSpecifiqueData.GetTarificationSpecifiqueByIdTarificationSpecifique(_id);
        }

        /// <summary>
        /// The lookup above takes the specific tariff's own id. This one takes a base tariff id
        /// instead. Each calls its own data query, and both return a single TarificationSpecifique.
        /// </summary>
        TarificationSpecifique IServiceTarificationSpecifique.GetTarificationSpecifiqueByIdTarificationBase(int _id)
        {
            return Data.TarificationSpecifiqueData.GetTarificationSpecifiqueByIdTarificationBase(_id);
        }

        #endregion
    }
}
