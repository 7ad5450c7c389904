/*
 * Holds one event type as a plain Int16 id and a label, with no validation.
 * EvenementTypeEnumTools.CreateEvenementType fills both fields from an EvenementTypeEnum value and
 * stores the results in its cached list.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Objet metier :
    ///        -> Type d'événement.
    /// </summary>
    public class EvenementType
    {
        public EvenementType()
        {
        }
        
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.Int16 m_IdEvenementType;

        /// <summary>
        /// Id du type d'événement.
        /// </summary>
        public System.Int16 IdEvenementType
        {
            get
            {
                return m_IdEvenementType;
            }

            set
            {
                m_IdEvenementType = value;
            }
        }

        /// <summary>
        /// The label is whatever the setter last received. When CreateEvenementType builds the
        /// object, the label is an empty string for any enum value outside the three cases
        /// GetLibelle handles.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.String m_Libelle;

        /// <summary>
        /// Libellé du type d'événement
        /// </summary>
        public System.String Libelle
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
