/*
 * Plain data holder for a public holiday: an integer id, the holiday's date, a label and a short
 * number for its place in the year.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class JourFerie
    {
        #region "membres"
 
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_Id;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateJourFerie;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_NumJourFerieDansAnnee;

        #endregion
        
        #region "membres propriétés"

        public int Id
        {
            get { return m_Id; }
            set
            {
                m_Id = value; 
            }
        }

        /// <summary>
        /// JourFerieList compares this value for equality with a day's Date, so it must carry no
        /// time of day or no match is found.
        /// </summary>
        public DateTime DateJourFerie
        {
            get { return m_DateJourFerie; }
            set
            {
                m_DateJourFerie = value; 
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

        /// <summary>
        /// JourFerieEnumTools sets this to the same number as Id.
        /// </summary>
        public short NumJourFerieDansAnnee
        {
            get { return m_NumJourFerieDansAnnee; }
            set
            {
                m_NumJourFerieDansAnnee = value; 
            }
        }
        #endregion

    }
}
