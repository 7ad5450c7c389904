/*
 * Plain data holder pairing a short identifier with a display label; CiviliteTypeEnumTools fills
 * both, with the enum number as the id and the long label as Libelle.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class CiviliteType
    {
        #region "membres"

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdCiviliteType;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        #endregion

        #region "membres propriétés"

        /// <summary>
        /// Holds the numeric value of a CiviliteTypeEnum member when the object is built by
        /// CiviliteTypeEnumTools.
        /// </summary>
        public short IdCiviliteType
        {
            get { return m_IdCiviliteType; }
            set
            {
                m_IdCiviliteType = value; 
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
