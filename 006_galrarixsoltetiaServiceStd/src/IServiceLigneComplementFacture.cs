/*
 * Declares insert, update and delete for LigneComplementFacture records, together with list reads,
 * a lookup by line number and GetMaxId.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceLigneComplementFacture
    {
        int InsertLigneComplementFacture(LigneComplementFacture _ligne);
        int UpdateLigneComplementFacture(LigneComplementFacture _ligne);
        int DeleteLigneComplementFacture(LigneComplementFacture _ligne);

        LigneComplementFactureList GetLigneComplementFactureList();
        /// <summary>
        /// Filters the lines by the id of the event they are linked to.
        /// </summary>
        LigneComplementFactureList GetLigneComplementFactureListByIdEvt(int _idEvtLier);

        /// <summary>
        /// Looks up a single line by its number rather than by an id.
        /// </summary>
        LigneComplementFacture GetLigneComplementFactureByNumLigne(int _NumLigne);
        int GetMaxId();
    }
}
