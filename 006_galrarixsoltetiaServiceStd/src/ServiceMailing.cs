/*
 * Maps every IServiceMailing call straight onto the matching static data class for five record
 * kinds: suscribers, campagnes, listes, and the link rows that tie suscribers and campagnes to
 * listes. Each method is a one-line pass-through that adds no checks, holds no state and returns
 * the data layer's result as is. Callers such as MailingHelper hold an IServiceMailing and add the
 * rules on top: null checks, ids above 0, deleting link rows before the rows they point to, and
 * catching exceptions.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// classe générique des envois de mailing (Mailing Suscriber, Mailing Campagne, Mailing Liste)
    /// </summary>
    public class ServiceMailing : IServiceMailing
    {
        #region Mailing Suscriber

        /// <summary>
        /// The data layer's int comes back unchanged; MailingHelper.CreateSuscriber passes it on,
        /// and returns 0 instead for a null suscriber or any exception.
        /// </summary>
        int IServiceMailing.InsertMailingSuscriber(MailingSuscriber _s)
        {
            return MailingSuscriberData.Insert(_s);
        }

        int IServiceMailing.UpdateMailingSuscriber(MailingSuscriber _s)
        {
            return MailingSuscriberData.Update(_s);
        }

        /// <summary>
        /// MailingHelper.DeleteSuscriber calls this only when IdSuscriber is above 0, and only
        /// after deleting each suscriber-to-liste link found for that suscriber.
        /// </summary>
        int IServiceMailing.DeleteMailingSuscriber(MailingSuscriber _s)
        {
            return MailingSuscriberData.Delete(_s);
        }

        MailingSuscriberList IServiceMailing.GetMailingSuscriberList()
        {
            return MailingSuscriberData.GetMailingSuscriberList();
        }

        MailingSuscriber IServiceMailing.GetMailingSuscriberById(int _id)
        {
            return MailingSuscriberData.GetMailingSuscriberById(_id);
        }

        int IServiceMailing.GetMaxIdSuscriber()
        {
            return MailingSuscriberData.GetMaxId();
        }

        #endregion

        #region Mailing Campagne

        /// <summary>
        /// MailingHelper.CreateCampagne hands this value back to its own caller as the Id of the
        /// new campaign.
        /// </summary>
        int IServiceMailing.InsertMailingCampagne(MailingCampagne _s)
        {
            return MailingCampagneData.Insert(_s);
        }

        int IServiceMailing.UpdateMailingCampagne(MailingCampagne _s)
        {
            return MailingCampagneData.Update(_s);
        }

        /// <summary>
        /// MailingHelper.DeleteCampagne calls this after first deleting the campagne-to-liste link
        /// found by IdCampagne, when that link exists and its IdLien is above 0.
        /// </summary>
        int IServiceMailing.DeleteMailingCampagne(MailingCampagne _s)
        {
            return MailingCampagneData.Delete(_s);
        }

        MailingCampagneList IServiceMailing.GetMailingCampagneList()
        {
            return MailingCampagneData.GetMailingCampagneList();
        }

        MailingCampagne IServiceMailing.GetMailingCampagneById(int _id)
        {
            return MailingCampagneData.GetMailingCampagneById(_id);
        }

        int IServiceMailing.GetMaxIdMailingCampagne()
        {
            return MailingCampagneData.GetMaxId();
        }

        #endregion

        #region Mailing Liste

        int IServiceMailing.InsertMailingListe(MailingListe _s)
        {
            return MailingListeData.Insert(_s);
        }

        int IServiceMailing.UpdateMailingListe(MailingListe _s)
        {
            return MailingListeData.Update(_s);
        }

        /// <summary>
        /// MailingHelper.DeleteListe reaches this only after removing both the suscriber links and
        /// the campagne links of the liste.
        /// </summary>
        int IServiceMailing.DeleteMailingListe(MailingListe _s)
        {
            return MailingListeData.Delete(_s);
        }

        MailingListeList IServiceMailing.GetMailingListeList()
        {
            return MailingListeData.GetMailingListeList();
        }

        MailingListe IServiceMailing.GetMailingListeById(int _id)
        {
            return MailingListeData.GetMailingListeById(_id);
        }

        int IServiceMailing.GetMaxIdMailingListe()
        {
            return MailingListeData.GetMaxId();
        }

        #endregion

        #region Mailing LienSuscriberToListe

        int IServiceMailing.InsertMailingLienSuscriberToListe(MailingLienSuscriberToListe _s)
        {
            return MailingLienSuscriberToListeData.Insert(_s);
        }

        int IServiceMailing.UpdateMailingLienSuscriberToListe(MailingLienSuscriberToListe _s)
        {
            return MailingLienSuscriberToListeData.Update(_s);
        }

        int IServiceMailing.DeleteMailingLienSuscriberToListe(MailingLienSuscriberToListe _s)
        {
            return MailingLienSuscriberToListeData.Delete(_s);
        }

        /// <summary>
        /// Explicit implementations are reached only through IServiceMailing, so the defaults
        /// callers get come from the interface declaration; both flags go to the data layer
        /// untouched.
        /// </summary>
        MailingLienSuscriberToListeList IServiceMailing.GetListLienSuscriberToListe(bool _enleveUnscriber = true, bool _NePrendreQueUnscriber = false)
        {
            return MailingLienSuscriberToListeData.GetListLienSuscriberToListe(_enleveUnscriber, _NePrendreQueUnscriber);
        }

        MailingLienSuscriberToListe IServiceMailing.GetLienSuscriberToListeByIdLien(int _id, bool _enleveUnscriber = true, bool _NePrendreQueUnscriber = false)
        {
            return MailingLienSuscriberToListeData.GetMailingLienSuscriberToListeByIdLien(_id, _enleveUnscriber, _NePrendreQueUnscriber);
        }

        MailingLienSuscriberToListeList IServiceMailing.GetListLienSuscriberToListeByIdSuscriber(int _id, bool _enleveUnscriber = true, bool _NePrendreQueUnscriber = false)
        {
            return MailingLienSuscriberToListeData.GetMailingListLienSuscriberToListeByIdSuscriber(_id, _enleveUnscriber, _NePrendreQueUnscriber);
        }

        /// <summary>
        /// MailingHelper passes false for both flags here, then itself sorts each linked suscriber
        /// into inscrits or désinscrits by the link's EstDesinscrit.
        /// </summary>
        MailingLienSuscriberToListeList IServiceMailing.GetListLienSuscriberToListeByIdListe(int _id, bool _enleveUnscriber = true, bool _NePrendreQueUnscriber = false)
        {
            return MailingLienSuscriberToListeData.GetListLienSuscriberToListeByIdListe(_id, _enleveUnscriber, _NePrendreQueUnscriber);
        }

        int IServiceMailing.GetMaxIdMailingLienSuscriberToListe()
        {
            return MailingLienSuscriberToListeData.GetMaxId();
        }


        #endregion

        #region Mailing LienCampagneToListe

        int IServiceMailing.InsertMailingLienCampagneToListe(MailingLienCampagneToListe _s)
        {
            return MailingLienCampagneToListeData.Insert(_s);
        }

        int IServiceMailing.UpdateMailingLienCampagneToListe(MailingLienCampagneToListe _s)
        {
            return MailingLienCampagneToListeData.Update(_s);
        }

        int IServiceMailing.DeleteMailingLienCampagneToListe(MailingLienCampagneToListe _s)
        {
            return MailingLienCampagneToListeData.Delete(_s);
        }

        MailingLienCampagneToListeList IServiceMailing.GetMailingLienCampagneToListeList()
        {
            return MailingLienCampagneToListeData.GetMailingLienCampagneToListeList();
        }

        MailingLienCampagneToListe IServiceMailing.GetMailingLienCampagneToListeByIdLien(int _id)
        {
            return MailingLienCampagneToListeData.GetMailingLienCampagneToListeByIdLien(_id);
        }

        /// <summary>
        /// Returns a single link, not a collection: MailingHelper reads it as the one liste of a
        /// campaign and treats null or an IdLien of 0 as no liste.
        /// </summary>
        MailingLienCampagneToListe IServiceMailing.GetMailingLienCampagneToListeByIdCampagne(int _id)
        {
            return MailingLienCampagneToListeData.GetMailingLienCampagneToListeByIdCampagne(_id);
        }
        /// <summary>
        /// Unlike the lookup by campaign, this returns a collection, so several campaigns can come
        /// back for one liste; DeleteListe deletes each of them.
        /// </summary>
        MailingLienCampagneToListeList IServiceMailing.GetMailingLienCampagneToListeByIdListe(int _id)
        {
            return MailingLienCampagneToListeData.GetMailingLienCampagneToListeByIdListe(_id);
        }

        int IServiceMailing.GetMaxIdMailingLienCampagneToListe()
        {
            return MailingLienCampagneToListeData.GetMaxId();
        }


        #endregion
    }
}
