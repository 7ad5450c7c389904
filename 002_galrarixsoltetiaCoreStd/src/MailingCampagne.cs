/*
 * Models a mailing campaign with an id, a label and a reference to one MailingListe object, plus a
 * list type that finds campaigns by id. MailingListe starts null, and only callers set it.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class MailingCampagne
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdCampagne;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Libelle;

        /// <summary>
        /// This field holds a direct object reference, whereas MailingLienCampagneToListe holds
        /// IdCampagne and IdList as plain ints.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private MailingListe m_mailingListe;

        public int IdCampagne
        {
            get
            {
                return m_IdCampagne;
            }

            set
            {
                m_IdCampagne = value;
            }
        }

        public string Libelle
        {
            get
            {
                return m_Libelle;
            }

            set
            {
                m_Libelle = value;
            }
        }
        public MailingListe MailingListe
        {
            get
            {
                return m_mailingListe;
            }

            set
            {
                m_mailingListe = value;
            }
        }
    }
    public class MailingCampagneList : System.Collections.Generic.List<MailingCampagne>
    {

        public MailingCampagneList()
        {
        }

        public MailingCampagneList(System.Collections.Generic.IEnumerable<MailingCampagne> collection) : base(collection)
        {

        }

        /// <summary>
        /// Returns the first campaign in list order whose IdCampagne equals id, or null.
        /// GetByIdCampagne(0) matches a campaign whose id was never assigned.
        /// </summary>
        public MailingCampagne GetByIdCampagne(int id)
        {
            return this.Find(it => it.IdCampagne == id);
        }
    }
}
