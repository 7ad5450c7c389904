/*
 * Represents one link row between a campaign id and a list id, with its own IdLien, plus a list
 * type that finds links by that IdLien. Only ids are held, so reaching the campaign takes a
 * separate lookup such as MailingCampagneList.GetByIdCampagne(link.IdCampagne).
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class MailingLienCampagneToListe
    {
        /// <summary>
        /// Unlike the other backing fields, this one has no DebuggerBrowsable attribute, so
        /// debuggers show it next to the IdLien property.
        /// </summary>
        private int m_IdLien;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdCampagne;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdList;

        public int IdLien
        {

            get
            {
                return m_IdLien;
            }

            set
            {
                m_IdLien = value;
            }
        }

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

        public int IdList
        {

            get
            {
                return m_IdList;
            }

            set
            {
                m_IdList = value;
            }
        }
    }
    public class MailingLienCampagneToListeList : System.Collections.Generic.List<MailingLienCampagneToListe>
    {

        public MailingLienCampagneToListeList()
        {
        }

        public MailingLienCampagneToListeList(System.Collections.Generic.IEnumerable<MailingLienCampagneToListe> collection) : base(collection)
        {

        }

        /// <summary>
        /// Searches by IdLien only. Finding every link for one campaign needs FindAll on IdCampagne
        /// instead.
        /// </summary>
        public MailingLienCampagneToListe GetByIdLien(int id)
        {
            return this.Find(it => it.IdLien == id);
        }
    }
}
