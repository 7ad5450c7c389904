/*
 * Serves IServiceLienEvenement callers by passing each call to the static LienEvenementData class,
 * which deals with links between a parent Evenement and a child Evenement. No fields are kept and
 * no argument is checked, so a null object or an unknown id reaches LienEvenementData as given.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    public class ServiceLienEvenement : IServiceLienEvenement
    {
        /// <summary>
        /// Insert and update take the two whole Evenement objects rather than their ids. Update
        /// also needs the link's own id.
        /// </summary>
        int IServiceLienEvenement.InsertLienEvenement(Evenement _evtParent, Evenement _evtEnfant)
        {
            return LienEvenementData.Insert(_evtParent, _evtEnfant);
        }
        LienEvenementList IServiceLienEvenement.GetLienEvenementList()
        {
            return LienEvenementData.GetLienEvenementList();
        }

        int IServiceLienEvenement.UpdateLienEvenement(int _idLien, Evenement _evtParent, Evenement _evtEnfant)
        {
            return LienEvenementData.Update(_idLien, _evtParent, _evtEnfant);
        }

        int IServiceLienEvenement.DeleteLienEvenement(LienEvenement _Lien)
        {
            return LienEvenementData.Delete(_Lien);
        }

        /// <summary>
        /// A delete can name one link object, a parent id or a child id. Each of these maps to its
        /// own LienEvenementData method.
        /// </summary>
        int IServiceLienEvenement.DeleteLienEvenementByIdEvtParent(int _idParent)
        {
            return LienEvenementData.DeleteByIdEvtParent(_idParent);
        }

        int IServiceLienEvenement.DeleteLienEvenementByIdEvtEnfant(int _idEnfant)
        {
            return LienEvenementData.DeleteByIdEvtEnfant(_idEnfant);
        }

        int IServiceLienEvenement.GetMaxId()
        {
            return LienEvenementData.GetMaxId();
        }

        LienEvenementList IServiceLienEvenement.GetListLienEvenementByIdParent(int _IdParent)
        {
            return LienEvenementData.GetListLienEvenementByIdParent(_IdParent);
        }

        LienEvenementList IServiceLienEvenement.GetListLienEvenementByIdEnfant(int _IdEnfant)
        {
            return LienEvenementData.GetListLienEvenementByIdEnfant(_IdEnfant);
        }
    }
}
