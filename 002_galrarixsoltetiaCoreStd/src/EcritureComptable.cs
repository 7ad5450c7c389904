/*
 * Represents one accounting entry line. It links to an account, a journal, a date, an optional
 * invoice header, a payment and a customer. Nothing here checks that the values agree with each
 * other. An account or journal is stored both by id and by code, and the two are set
 * independently.
 */
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	public class EcritureComptable
	{
		#region Variables locales

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_Id;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_NumEcriture;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_ReferencePiece;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleOperation;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdCompte;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CodeComptable;
		/// <summary>
		/// Debit and Credit are separate amounts. Nothing prevents both from being non-zero on the
		/// same entry.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_Debit;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_Credit;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdJournal;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CodeJournal;
		/// <summary>
		/// When it is not set, this keeps DateTime.MinValue.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DateTime m_DateEcriture;
		/// <summary>
		/// These link ids stay at 0 when the entry has no invoice, payment or customer assigned.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdFactEntete;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdReglement;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdClient;

		#endregion

		#region Propriétés

		public int Id { get { return m_Id; } set { m_Id = value; } }
		public string NumEcriture { get { return m_NumEcriture; } set { m_NumEcriture = value; } }
		public string ReferencePiece { get { return m_ReferencePiece; } set { m_ReferencePiece = value; } }
		public string LibelleOperation { get { return m_LibelleOperation; } set { m_LibelleOperation = value; } }
		public int IdCompte { get { return m_IdCompte; } set { m_IdCompte = value; } }
		public string CodeComptable { get { return m_CodeComptable; } set { m_CodeComptable = value; } }
		public decimal Debit { get { return m_Debit; } set { m_Debit = value; } }
		public decimal Credit { get { return m_Credit; } set { m_Credit = value; } }
		public int IdJournal { get { return m_IdJournal; } set { m_IdJournal = value; } }
		public string CodeJournal { get { return m_CodeJournal; } set { m_CodeJournal = value; } }
		public DateTime DateEcriture { get { return m_DateEcriture; } set { m_DateEcriture = value; } }
		public int IdFactEntete { get { return m_IdFactEntete; } set { m_IdFactEntete = value; } }
		public int IdReglement { get { return m_IdReglement; } set { m_IdReglement = value; } }
		public int IdClient { get { return m_IdClient; } set { m_IdClient = value; } }

		#endregion // Definition des proprietes
	}
}
