using System.Diagnostics;

namespace galrarix.soltetia.CoreStd 
{
    /// \class ModeReglement
	/// <summary>
	/// The class <c>ModeReglement</c> describes an instance of  type <c>ModeReglement</c>.
	/// </summary>
	public class ModeReglement 
	{
        #region Fields

		#region Id

        /// <summary>
		/// The field m_Id contains the value of the "Id" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_Id = (short) 0;
		#endregion

		#region Libelle

        /// <summary>
		/// The field m_Libelle contains the value of the "Libelle" property.
		/// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Libelle;
		#endregion

        #region LibelleCourt

        /// <summary>
		/// The field m_LibelleCourt contains the value of the "LibelleCourt" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleCourt;
		#endregion
		#region IdCompteComptable

		/// <summary>
		/// The field m_IdCompteComptable contains the value of the "IdCompteComptable" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdCompteComptable = (short)0;
		#endregion

		#region IdJournalComptable

		/// <summary>
		/// The field m_IdJournalComptable contains the value of the "IdJournalComptable" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdJournalComptable = (short)0;
		#endregion
		#endregion



		#region Properties

		#region Id

		/// <summary>
		/// Identifier of the payment method, matched by ModeReglementList.GetById. Zero is the
		/// default of a new instance, so zero means the method has not been set.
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
		public  string Libelle
		{
			get { return m_Libelle; }
			set { m_Libelle = value; }
		}
		#endregion
        #region LibelleCourt

		/// <summary>
		/// The property <c>LibelleCourt</c> gets/sets the value of the field <c>m_LibelleCourt</c>.
		/// The content of the field is described as follow : 
		/// <p>LibelleCourt</p>
		/// </summary>
		/// <value>
		/// The field 'm_LibelleCourt' is of type 'string'.
		/// </value>
		public  string LibelleCourt
		{
			get { return m_LibelleCourt; }
			set { m_LibelleCourt = value; }
		}
		#endregion

		#region IdCompteComptable

		/// <summary>
		/// The property <c>IdCompteComptable</c> gets/sets the value of the field <c>m_IdCompteComptable</c>.
		/// The content of the field is described as follow : 
		/// <p>Identifiant unique de la table CompteComptable</p>
		/// </summary>
		/// <value>
		/// The field 'm_IdCompteComptable' is of type 'short'.
		/// </value>
		public  short IdCompteComptable
		{
			// Reference to an accounting account row. Zero is the default and means no account is
			// assigned.
			get { return m_IdCompteComptable; }
			set { m_IdCompteComptable = value; }
		}
		#endregion

		#region IdJournalComptable

		/// <summary>
		/// The property <c>IdJournalComptable</c> gets/sets the value of the field <c>m_IdJournalComptable</c>.
		/// The content of the field is described as follow : 
		/// <p>Identifiant unique de la table JournalComptable</p>
		/// </summary>
		/// <value>
		/// The field 'm_IdJournalComptable' is of type 'short'.
		/// </value>
		public  short IdJournalComptable
		{
			// Reference to an accounting journal row. Zero is the default and means no journal is
			// assigned.
			get { return m_IdJournalComptable; }
			set { m_IdJournalComptable = value; }
		}
		#endregion

		#endregion
	}
}
