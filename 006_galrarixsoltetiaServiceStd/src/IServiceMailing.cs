/*
 * Declares operations over five kinds of mailing records: subscribers, campaigns, lists,
 * subscriber-to-list links and campaign-to-list links. Each kind has insert, update and delete
 * taking the whole object and returning an int, a read of all records, a lookup by id and a max-id
 * read. The subscriber-to-list reads also take two flags that select which subscribers are
 * returned.
 */
using System;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceMailing
    {
        int InsertMailingSuscriber(MailingSuscriber _s);
        int UpdateMailingSuscriber(MailingSuscriber _s);
        int DeleteMailingSuscriber(MailingSuscriber _s);

        MailingSuscriberList GetMailingSuscriberList();

        MailingSuscriber GetMailingSuscriberById(int _id);
        int GetMaxIdSuscriber();


        int InsertMailingCampagne(MailingCampagne _s);
        int UpdateMailingCampagne(MailingCampagne _s);
        int DeleteMailingCampagne(MailingCampagne _s);

        MailingCampagneList GetMailingCampagneList();
        MailingCampagne GetMailingCampagneById(int _id);
        int GetMaxIdMailingCampagne();

        int InsertMailingListe(MailingListe _s);
        int UpdateMailingListe(MailingListe _s);
        int DeleteMailingListe(MailingListe _s);

        MailingListeList GetMailingListeList();
        MailingListe GetMailingListeById(int _id);
        int GetMaxIdMailingListe();

        /// <summary>
        /// The two link kinds join subscribers to lists and campaigns to lists.
        /// </summary>
        int InsertMailingLienSuscriberToListe(MailingLienSuscriberToListe _s);
        int UpdateMailingLienSuscriberToListe(MailingLienSuscriberToListe _s);
        int DeleteMailingLienSuscriberToListe(MailingLienSuscriberToListe _s);

        /// <summary>
        /// Both flags are optional, defaulting to true and false. When a call goes through this
        /// interface and omits them, C# fills in these defaults from the interface's declaration,
        /// not from any defaults the implementing class declares.
        /// </summary>
        MailingLienSuscriberToListeList GetListLienSuscriberToListe(Boolean _enleveUnscriber = true, Boolean _NePrendreQueUnscriber = false);
        /// <summary>
        /// The same two flags with the same defaults apply to the single-link lookup and to the
        /// reads by subscriber or by list.
        /// </summary>
        MailingLienSuscriberToListe GetLienSuscriberToListeByIdLien(int _id, Boolean _enleveUnscriber = true, Boolean _NePrendreQueUnscriber = false);
        MailingLienSuscriberToListeList GetListLienSuscriberToListeByIdSuscriber(int _id, Boolean _enleveUnscriber = true, Boolean _NePrendreQueUnscriber = false);
        MailingLienSuscriberToListeList GetListLienSuscriberToListeByIdListe(int _id, Boolean _enleveUnscriber = true, Boolean _NePrendreQueUnscriber = false);
        int GetMaxIdMailingLienSuscriberToListe();

        int InsertMailingLienCampagneToListe(MailingLienCampagneToListe _s);
        int UpdateMailingLienCampagneToListe(MailingLienCampagneToListe _s);
        int DeleteMailingLienCampagneToListe(MailingLienCampagneToListe _s);

        MailingLienCampagneToListeList GetMailingLienCampagneToListeList();
        MailingLienCampagneToListe GetMailingLienCampagneToListeByIdLien(int _id);
        /// <summary>
        /// A lookup by campaign id returns one link, while a lookup by list id returns a list of
        /// links.
        /// </summary>
        MailingLienCampagneToListe GetMailingLienCampagneToListeByIdCampagne(int _id);
        MailingLienCampagneToListeList GetMailingLienCampagneToListeByIdListe(int _id);
        int GetMaxIdMailingLienCampagneToListe();
    }
}
