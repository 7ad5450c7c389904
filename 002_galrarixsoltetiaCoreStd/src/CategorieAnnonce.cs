/*
 * Holds one category record with three values: a short IdCat, a string Libelle and a short
 * OrdreAffichage. They can be set one at a time through the properties, or all at once by the
 * three-argument constructor, which assigns them through those same setters.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	public class CategorieAnnonce
	{
		[DebuggerBrowsable(DebuggerBrowsableState.Never)] private short m_IdCat ;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)] private string m_Libelle ;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)] private short m_OrdreAffichage ;
		
		public short IdCat {
			get { return m_IdCat; }
			set { m_IdCat = value; }
		}
		public string Libelle {
			get { return m_Libelle; }
			set { m_Libelle = value; }
		}
		public short OrdreAffichage {
			get { return m_OrdreAffichage; }
			set { m_OrdreAffichage = value; }
		}
		
		public CategorieAnnonce() {
		} 
		
		public CategorieAnnonce(short _IdCat, string _Libelle, short _ordre)
		{
			IdCat = _IdCat ;
			Libelle = _Libelle;
			OrdreAffichage = _ordre ;
		}
	} 
}
