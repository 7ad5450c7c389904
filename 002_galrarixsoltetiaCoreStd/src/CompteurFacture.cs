/*
 * Stores the settings and current values for numbering invoices, proformas, quotes and articles.
 * The class only keeps the values and does no formatting or incrementing itself, so whatever uses
 * these counters must read and update them.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	public class CompteurFacture
	{
		#region Variables locales

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_Id;
		/// <summary>
		/// Automatic numbering is on for a new instance until it is turned off.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_UseNumerotationAutoFacture = true;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_NbCaratereCompteur;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_PrefixeCompteurFactProd;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_PrefixeCompteurFactProvisoire;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_PrefixeCompteurDevis;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_CompteurFactureProd;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_CompteurFactureProvisoir;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_CompteurDevis;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_CompteurArticle;

		#endregion
		#region Propriétés

		public int Id { get { return m_Id; } set { m_Id = value; } }
		/// <summary>
		/// The property name differs from its field name, but both refer to the same flag.
		/// </summary>
		public bool UseNumerotationFactureAuto { get { return m_UseNumerotationAutoFacture; } set { m_UseNumerotationAutoFacture = value; } }
		public int NbCaratereCompteur { get { return m_NbCaratereCompteur; } set { m_NbCaratereCompteur = value; } }
		public string PrefixeCompteurFactProd { get { return m_PrefixeCompteurFactProd; } set { m_PrefixeCompteurFactProd = value; } }
		/// <summary>
		/// The Proforma property reads and writes the Provisoire prefix field.
		/// </summary>
		public string PrefixeCompteurProforma { get { return m_PrefixeCompteurFactProvisoire; } set { m_PrefixeCompteurFactProvisoire = value; } }
		public string PrefixeCompteurDevis { get { return m_PrefixeCompteurDevis; } set { m_PrefixeCompteurDevis = value; } }
		public int CompteurFactureProd { get { return m_CompteurFactureProd; } set { m_CompteurFactureProd = value; } }
		/// <summary>
		/// The Proforma counter is stored in the m_CompteurFactureProvisoir field.
		/// </summary>
		public int CompteurFactureProforma { get { return m_CompteurFactureProvisoir; } set { m_CompteurFactureProvisoir = value; } }
		public int CompteurDevis { get { return m_CompteurDevis; } set { m_CompteurDevis = value; } }
		public int CompteurArticle { get { return m_CompteurArticle; } set { m_CompteurArticle = value; } }

		#endregion
	}
}
