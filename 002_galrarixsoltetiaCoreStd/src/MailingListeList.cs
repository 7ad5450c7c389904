/*
 * Collects MailingListe items in a list and finds one by its IdList, returning the first match or
 * null when there is none.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class MailingListeList : List<MailingListe>
    {
        public MailingListeList() : base()
        {
        }
        public MailingListeList(IEnumerable<MailingListe> collection) : base(collection)
        {
        }

        public MailingListe GetByIdList(int id)
        {
            return this.Find(it => it.IdList == id);
        }
    }
}
