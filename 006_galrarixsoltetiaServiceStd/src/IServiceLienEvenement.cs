/*
 * Declares how links between two Evenement objects are created, changed, removed and listed.
 * Writes take the parent and child events themselves, removal works by link object or by either
 * end's id, and reads filter by parent or child id.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceLienEvenement
    {
        int InsertLienEvenement(Evenement _evtParent, Evenement _evtEnfant);
        /// <summary>
        /// Update names the link by its int id instead of a LienEvenement object, and takes both
        /// events again.
        /// </summary>
        int UpdateLienEvenement(int _idLien, Evenement _evtParent, Evenement _evtEnfant);
        int DeleteLienEvenement(LienEvenement _LienEvenement);
        int DeleteLienEvenementByIdEvtParent(int _IdParent);
        int DeleteLienEvenementByIdEvtEnfant(int _IdEnfant);

        LienEvenementList GetLienEvenementList();

        LienEvenementList GetListLienEvenementByIdParent(int _IdParent);

        LienEvenementList GetListLienEvenementByIdEnfant(int _IdEnfant);
        int GetMaxId();
    }
}
