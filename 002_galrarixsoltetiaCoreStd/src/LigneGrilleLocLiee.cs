/*
 * Flat row of data for a grid of linked rentals: two ids, start and end dates, a label and two
 * pre-built strings for rented items and accessories. It has no behaviour; each property just
 * stores and returns its value.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Objet métier :
	///	<list type="Bullet">
	///		<item>
	///			<description>Récupérer les données à faire figurer dans la grille des locations liée à 
	///            la fiche des locations.</description>
	///		</item>
	///	</list>
	///	</summary>
	public class LigneGrilleLocLiee 
	{
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdLoc;
		
		public int IdLoc
		{
			get
			{
				return m_IdLoc;
			}

			set
			{
				m_IdLoc = value;
			}
		}

		/// <summary>
		/// IdMasterLoc is an int separate from IdLoc. Nothing here checks how the two relate, and
		/// both read 0 until assigned.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdMasterLoc;
		
		public int IdMasterLoc
		{
			get
			{
				return m_IdMasterLoc;
			}

			set
			{
				m_IdMasterLoc = value;
			}
		}

		/// <summary>
		/// An unset date keeps the DateTime default, DateTime.MinValue. No check keeps DateFinLoc
		/// after DateDebutLoc.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private System.DateTime m_DateDebutLoc;
		
		public System.DateTime DateDebutLoc
		{
			get
			{
				return m_DateDebutLoc;
			}

			set
			{
				m_DateDebutLoc = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private System.DateTime m_DateFinLoc;
		
		public System.DateTime DateFinLoc
		{
			get
			{
				return m_DateFinLoc;
			}

			set
			{
				m_DateFinLoc = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Libelle;
		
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

		/// <summary>
		/// Items are carried as a single string, not as an ItemList, so its format is set by
		/// whatever code fills the row.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_strListItemLouer;
		
		public string strListItemLouer
		{
			get
			{
				return m_strListItemLouer;
			}

			set
			{
				m_strListItemLouer = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_strListAccessoireLouer;
		
		public string strListAccessoireLouer
		{
			get
			{
				return m_strListAccessoireLouer;
			}

			set
			{
				m_strListAccessoireLouer = value;
			}
		}

	}
}
