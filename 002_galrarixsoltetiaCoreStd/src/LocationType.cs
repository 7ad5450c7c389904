/*
 * Holds one rental type as an Int16 id and a label. LocationTypeEnumTools.CreateLocationType sets
 * the id by narrowing a LocationTypeEnum value to Int16 and takes the label from GetLibelle.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{

    /// <summary>
    /// Objet métier :
    ///        -> Type de location.
    /// </summary>
    public class LocationType
    {
        public LocationType()
        {
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.Int16 m_IdLocationType;

        /// <summary>
        /// Id du type 
        /// </summary>
        public System.Int16 IdLocationType
        {
            get
            {
                return m_IdLocationType;
            }

            set
            {
                m_IdLocationType = value;
            }
        }

        /// <summary>
        /// For any enum value that GetLibelle does not handle, the label it receives is an empty
        /// string, not null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;

        /// <summary>
        /// Libellé du type 
        /// </summary>
        public string Libelle
        {
            get
            {
                return m_Libelle;
            }

            set
            {
                m_Libelle = value;
            }
        }
    }
}
