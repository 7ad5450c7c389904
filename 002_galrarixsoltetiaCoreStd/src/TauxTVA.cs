using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd 
{
    /// \class TauxTVA
	/// <summary>
	/// The class <c>TauxTVA</c> describes an instance of  type <c>TauxTVA</c>.
	/// </summary>
	public class TauxTVA 
	{
		#region Fields

		#region Id
         
		/// <summary>
		/// The field m_Id contains the value of the "Id" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_Id = (short)0;
		#endregion

		#region Libelle

		/// <summary>
		/// The field m_Libelle contains the value of the "Libelle" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Libelle;
		#endregion

                #region Taux

		/// <summary>
		/// The field m_Taux contains the value of the "Taux" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
                private decimal m_Taux;
		#endregion

		#region Taux2Decimal

		/// <summary>
		/// The decimal Taux but round to 2 digits. the field is a DebuggerBrowsable Never=> Do not show it.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public decimal Taux2Decimal
		{
			// Rounds with Math.Round's default banker's rounding. For example, 5.555 becomes 5.56
			// and 5.545 becomes 5.54. Taux keeps the full precision.
			get { return Math.Round(m_Taux, 2); }
			/*it's a read only property*/
		}
		#endregion

        #region IdCompteComptable

        /// <summary>
		/// The field m_IdCompteComptable contains the value of the "IdCompteComptable" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdCompteComptable = (short)0;
		#endregion

		#region CodeComptable

		/// <summary>
		/// The field m_CodeComptable contains the value of the "CodeComptable" property.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CodeComptable;
		#endregion
		#endregion



		#region Properties

		#region Id

		/// <summary>
		/// The property <c>Id</c> gets/sets the value of the field <c>m_Id</c>.
		/// The content of the field is described as follow : 
		/// <p>Id</p>
		/// </summary>
		/// <value>
		/// The field 'm_Id' is of type 'short'.
		/// </value>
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
			get { return m_Libelle; }
			set { m_Libelle = value; }
		}
		#endregion

                #region Taux

		/// <summary>
		/// The property <c>Taux</c> gets/sets the value of the field <c>m_Taux</c>.
		/// The content of the field is described as follow : 
		/// <p>Taux</p>
		/// </summary>
		/// <value>
		/// The field 'm_Taux' is of type 'decimal'.
		/// </value>
		public decimal Taux
		{
			// The stored value is not rounded; only Taux2Decimal rounds it.
			get { return m_Taux; }
			set { m_Taux = value; }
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
		public short IdCompteComptable
		{
			get { return m_IdCompteComptable; }
			set { m_IdCompteComptable = value; }
		}
		#endregion

		#region CodeComptable

		/// <summary>
		/// The property <c>CodeComptable</c> gets/sets the value of the field <c>m_CodeComptable</c>.
		/// The content of the field is described as follow : 
		/// <p>CodeComptable</p>
		/// </summary>
		/// <value>
		/// The field 'm_CodeComptable' is of type 'string'.
		/// </value>
		public string CodeComptable
		{
			// Compared for exact, case-sensitive equality by TauxTVAList.IsCompteComptableInList.
			get { return m_CodeComptable; }
			set { m_CodeComptable = value; }
		}
		#endregion
		#endregion


	}
}
