/*
 * Function of a person: a short id, a label, and LibelleCBO, which returns that label in upper
 * case.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class PersonneFonction
    {
        #region Members
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdFonction = (short)0;
        
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LibelleCBO;
        #endregion
        #region Properties

        public short IdFonction
        {
            get { return m_IdFonction; }
            set { m_IdFonction = value; }
        }

        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }

        /// <summary>
        /// Computed on each read from Libelle using current-culture upper-casing; there is no
        /// setter, and Libelle must be set first or ToUpper throws NullReferenceException.
        /// </summary>
        public string LibelleCBO
        {
            get { return m_Libelle.ToUpper(); }

        }
        

        #endregion
    }
}
