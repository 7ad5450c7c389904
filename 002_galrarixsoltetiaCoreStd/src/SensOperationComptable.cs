using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// \class SensOperationComptable
    /// <summary>
    /// The class <c>SensOperationComptable</c> describes an instance of  type <c>SensOperationComptable</c>.
    /// </summary>
    public class SensOperationComptable
    {
        #region Fields

        #region Id

        /// <summary>
        /// The field m_Id contains the value of the "Id" property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_Id = 0;
        #endregion

        #region Libelle

        /// <summary>
        /// The field m_Libelle contains the value of the "Libelle" property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        #endregion
        #endregion

        #region Properties
        #region Id

        /// <summary>
        /// Holds a SensOperationComptableEnum value cast to short, as set by
        /// SensOperationComptableEnumTools.
        /// </summary>
        public short Id
        {
            get { return m_Id; }
            set { m_Id = value; }
        }
        #endregion

        #region Libelle

        /// <summary>
        /// The property <c>Libelle</c> gets/sets the value of the field <c>m_Libelle</c>.
        /// The content of the field is described as follow : 
        /// <p>Libelle</p>
        /// </summary>
        /// <value>
        /// The field 'm_Libelle' is of type 'string'.
        /// </value>
        public string Libelle
        {
            // Set from SensOperationComptableEnumTools.GetLibelle, which returns an empty string
            // for a value it does not know.
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        #endregion
        #endregion
    }
}
