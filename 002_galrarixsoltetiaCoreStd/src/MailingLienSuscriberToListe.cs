/*
 * Records one subscriber's membership in one list by ids, with an unsubscribe flag and an optional
 * unsubscribe date, plus a list type that finds such links by IdLien. EstDesinscrit and
 * DateDesinscription are independent properties: setting the flag leaves the date null unless the
 * caller sets it as well.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class MailingLienSuscriberToListe
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdLien;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdSuscriber;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdList;

        /// <summary>
        /// Starts false, and only the setter changes it.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private bool m_EstDesinscrit;

        /// <summary>
        /// This field is nullable, so a link with no date holds null rather than DateTime.MinValue.
        /// It starts null.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime? m_DateDesinscription;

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

        public int IdSuscriber
        {

            get
            {
                return m_IdSuscriber;
            }

            set
            {
                m_IdSuscriber = value;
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

        public bool EstDesinscrit
        {

            get
            {
                return m_EstDesinscrit;
            }

            set
            {
                m_EstDesinscrit = value;
            }
        }

        public DateTime? DateDesinscription
        {

            get
            {
                return m_DateDesinscription;
            }

            set
            {
                m_DateDesinscription = value;
            }
        }
    }
    public class MailingLienSuscriberToListeList : System.Collections.Generic.List<MailingLienSuscriberToListe>
    {

        public MailingLienSuscriberToListeList()
        {
        }

        public MailingLienSuscriberToListeList(System.Collections.Generic.IEnumerable<MailingLienSuscriberToListe> collection) : base(collection)
        {

        }

        /// <summary>
        /// Returns the first link whose IdLien equals id, or null. The subscriber and list ids are
        /// not consulted.
        /// </summary>
        public MailingLienSuscriberToListe GetByIdLien(int id)
        {
            return this.Find(it => it.IdLien == id);
        }
    }
}
