/*
 * Holds an accounting journal's id, label and code, plus a combined text meant for display.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class JournalComptable
    {
        #region champs

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_Id;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private string m_CodeJournal;
        #endregion
        #region accesseurs

        public short Id { get { return m_Id; } set { m_Id = value; } }

        public string Libelle { get { return m_Libelle; } set { m_Libelle = value; } }

        public string CodeJournal { get { return m_CodeJournal; } set { m_CodeJournal = value; } }

        /// <summary>
        /// Joins label and code with " - ": "Ventes" and "VT" give "Ventes - VT". String
        /// concatenation treats null as empty, so a null label gives " - VT".
        /// </summary>
        public string LibelleCbo { get { return m_Libelle + " - " + m_CodeJournal; } }
        #endregion 
        #region constructeurs

        public JournalComptable() : base() { }
        #endregion 
    }

}
