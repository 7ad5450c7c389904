/*
 * Holds one mailing list's integer id, its label and two MailingSuscriberList objects,
 * ListeUserInscrit and ListeUserDesinscrit, each created fresh with the list.
 */
namespace galrarix.soltetia.CoreStd
{
    public class MailingListe
    {
        /// <summary>
        /// The attribute hides this backing field from debugger windows, so only the property is
        /// shown there; IdList stays 0 until assigned.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private int m_IdList = default;
        public int IdList { get => m_IdList; set => m_IdList = value; }

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)] private string m_Libelle;
        public string Libelle { get => m_Libelle; set => m_Libelle = value; }

        /// <summary>
        /// Created at construction so ListeUserInscrit is non-null on a new object; the setter
        /// swaps in a whole new instance and accepts null.
        /// </summary>
        private MailingSuscriberList m_ListeUserInscrit = new MailingSuscriberList();
        public MailingSuscriberList ListeUserInscrit { get => m_ListeUserInscrit; set => m_ListeUserInscrit = value; }

        private MailingSuscriberList m_ListeUserDesinscrit = new MailingSuscriberList();
        public MailingSuscriberList ListeUserDesinscrit { get => m_ListeUserDesinscrit; set => m_ListeUserDesinscrit = value; }

    }
}
