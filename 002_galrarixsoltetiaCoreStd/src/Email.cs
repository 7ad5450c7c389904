/*
 * Holds the parts of one email message: sender, recipient list, subject, body, signature and
 * attachment paths. Both lists are created with the object, and their getters return the live
 * lists, so callers can add recipients or paths straight away. Strings start null, and nothing
 * here sends the message or checks that addresses or paths are well formed.
 */
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class Email
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Expediteur;

        /// <summary>
        /// Recipients are plain strings kept in insertion order, and duplicates stay, because
        /// List&lt;string&gt; does not filter them.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private List<string> m_lstDestinataires = new List<string>();

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Sujet;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Corps;

        /// <summary>
        /// Each entry is one attachment path string, and the list may stay empty.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private List<string> m_CheminFichierJoint = new List<string>();

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Signature;

        public string Expediteur
        {

            get
            {
                return m_Expediteur;
            }

            set
            {
                m_Expediteur = value;
            }
        }

        /// <summary>
        /// The setter replaces the whole list and accepts null. After a null is assigned,
        /// lstDestinataires.Add throws NullReferenceException.
        /// </summary>
        public List<string> lstDestinataires
        {

            get
            {
                return m_lstDestinataires;
            }

            set
            {
                m_lstDestinataires = value;
            }
        }

        public string Sujet
        {

            get
            {
                return m_Sujet;
            }

            set
            {
                m_Sujet = value;
            }
        }

        public string Corps
        {

            get
            {
                return m_Corps;
            }

            set
            {
                m_Corps = value;
            }
        }

        public string Signature
        {

            get
            {
                return m_Signature;
            }

            set
            {
                m_Signature = value;
            }
        }

        public List<string> CheminFichierJoint
        {

            get
            {
                return m_CheminFichierJoint;
            }

            set
            {
                m_CheminFichierJoint = value;
            }
        }
    }
}
