/*
 * Plain data holder for a currency: the numeric DeviseEnum value as IdDevise and its long label as
 * Libelle, as filled by DeviseEnumTools.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class Devise
    {
        #region "membres"

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdDevise;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        #endregion

        #region "membres propriétés"

        /// <summary>
        /// DeviseList.GetById compares this value to find an entry.
        /// </summary>
        public short IdDevise
        {
            get { return m_IdDevise; }
            set
            {
                m_IdDevise = value; 
            }
        }
        public string Libelle
        {
            get { return m_Libelle; }
            set
            {
                m_Libelle = value; 
            }
        }

        #endregion
    }
}
