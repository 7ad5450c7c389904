/*
 * Implements IServiceLigneComplementFacture over the static LigneComplementFactureData class. It
 * covers insert, update and delete of a line, the full list, the lines of one linked event, a
 * single line by its number and the current max id, each forwarded in one call.
 */
using galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceLigneComplementFacture : IServiceLigneComplementFacture
    {
        #region IServiceLigneComplementFacture Membres

        int IServiceLigneComplementFacture.InsertLigneComplementFacture(LigneComplementFacture _ligne)
        {
            return LigneComplementFactureData.Insert(_ligne);
        }

        int IServiceLigneComplementFacture.UpdateLigneComplementFacture(LigneComplementFacture _ligne)
        {
            return LigneComplementFactureData.Update(_ligne);
        }

        int IServiceLigneComplementFacture.DeleteLigneComplementFacture(LigneComplementFacture _ligne)
        {
            return LigneComplementFactureData.Delete(_ligne);
        }

        LigneComplementFactureList IServiceLigneComplementFacture.GetLigneComplementFactureList()
        {
            return LigneComplementFactureData.GetLigneComplementFactureList();
        }

        LigneComplementFactureList IServiceLigneComplementFacture.GetLigneComplementFactureListByIdEvt(int _idEvtLier)
        {
            // Filters on the linked event id and returns a list, so the signature allows several
            // lines for one event.
            return LigneComplementFactureData.GetLigneComplementFactureListByIdEvt(_idEvtLier);
        }

        LigneComplementFacture IServiceLigneComplementFacture.GetLigneComplementFactureByNumLigne(int _NumLigne)
        {
            // This is the single-line lookup, keyed on the line number rather than on the event
            // id.
            return LigneComplementFactureData.GetLigneComplementFactureByNumLigne(_NumLigne);
        }

        int IServiceLigneComplementFacture.GetMaxId()
        {
            // The max id is only read here and is not used elsewhere in this class, so a caller
            // that derives a new number from it does so itself.
            return LigneComplementFactureData.GetMaxId();
        }

        #endregion
    }
}
