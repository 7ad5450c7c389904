/*
 * Holds one power level as a numeric id and a display label. VPSPuissanceEnumTools fills both from
 * an enum value and that value's text when it builds its list.
 */
using System.Data.SqlClient;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Classe métier VPSPuissance
	/// </summary>
	public class VPSPuissance
	{
		#region Champs privés
	
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_Id;
	
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Libelle;
	
		#endregion Champs privés

		#region Propriétés
	
		public short Id
		{
		     get { return m_Id; }        
		     set { m_Id = value; }
		}
	
		public string Libelle
		{
		     get { return m_Libelle; }        
		     set { m_Libelle = value; }
		}
		#endregion Propriétés
	}
}
