/*
 * Holds an accounting account (id, label, accounting code) and a list that finds an account by its
 * Id.
 */
using System.Diagnostics;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
	public class CompteComptable
	{
		#region Variables locales

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_Id;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Libelle;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CodeComptable;

		#endregion

		#region Propriétés

		public short Id { get { return m_Id; } set { m_Id = value; } }
		public string Libelle { get { return m_Libelle; } set { m_Libelle = value; } }
		/// <summary>
		/// Built on every read from the code and the label. Example: code "411" and label "Clients"
		/// give "411 - Clients". A null label gives "411 - ".
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		public string LibelleCbo { get { return m_CodeComptable + " - " + m_Libelle; } }
		public string CodeComptable { get { return m_CodeComptable; } set { m_CodeComptable = value; } }

		#endregion
	}

	public class CompteComptableList : List<CompteComptable>
	{
		#region Constructors

		// Sa définition
		public CompteComptableList()
		{
		}

		// Ici, c'est la définition d'une colletion
		public CompteComptableList(IEnumerable<CompteComptable> collection) : base(collection)
		{
		}

		#endregion
		#region Accesseurs

		/// <summary>
		/// The int argument is compared with the short Id. It returns the first match, or null.
		/// </summary>
		public CompteComptable GetById(int id)
		{
		  return this.Find(delegate (CompteComptable it) { return it.Id == id; });
		}

		#endregion
	}
}
