/*
 * Pairs a short id with a label, which can be set through either constructor or through the
 * properties.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class YesNo
    {

        #region "membres"

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_id;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        #endregion
        
        #region "constructeur"

        /// <summary>
        /// Leaves id at 0 and Libelle null until they are set.
        /// </summary>
        public YesNo()
        {
        }

        /// <summary>
        /// Stores both values as given, with no check on the id or the text.
        /// </summary>
        public YesNo(short _id, string _str)
        {
            m_id = _id;
            m_Libelle = _str;
        }

        #endregion
        
        #region "membres propriétés"

        public short id
        {
            get { return m_id; }
            set
            {
                m_id = value; 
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
