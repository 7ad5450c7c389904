/*
 * Represents one invoice line, tied to its header through IdFactEntete. It carries a unit price,
 * quantity, VAT rate and discount, along with stored totals. The class computes nothing.
 * TotalLigne and MontantReduction are plain stored values, so changing the quantity, price or
 * percentage does not update them.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	public class FactLigne
	{
		#region Variables locales

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdLigne;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdFactEntete;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleLigne;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_MontantUnitaire;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_Quantite;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_TauxTva;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_PourcentageReduction;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdEvtLie;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_TypeEvtLie;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdItem;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_TotalLigne;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_FraisExpedition;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_MontantReduction;

		#endregion
		#region Propriétés

		/// <summary>
		/// FactLigneList.GetById uses this value to find the line.
		/// </summary>
		public int IdLigne { get { return m_IdLigne; } set { m_IdLigne = value; } }
		public int IdFactEntete { get { return m_IdFactEntete; } set { m_IdFactEntete = value; } }
		public string LibelleLigne { get { return m_LibelleLigne; } set { m_LibelleLigne = value; } }
		public decimal MontantUnitaire { get { return m_MontantUnitaire; } set { m_MontantUnitaire = value; } }
		public decimal Quantite { get { return m_Quantite; } set { m_Quantite = value; } }
		public decimal TauxTva { get { return m_TauxTva; } set { m_TauxTva = value; } }
		/// <summary>
		/// Stored independently of MontantReduction. Nothing keeps the percentage and the amount in
		/// step.
		/// </summary>
		public decimal PourcentageReduction { get { return m_PourcentageReduction; } set { m_PourcentageReduction = value; } }
		// Valable pour les lignes client (pas pour les lignes fo)
		public int IdEvtLie { get { return m_IdEvtLie; } set { m_IdEvtLie = value; } }
		// Valable pour les lignes client (pas pour les lignes fo)
		public short TypeEvtLie { get { return m_TypeEvtLie; } set { m_TypeEvtLie = value; } }
		// Valable pour les lignes client (pas pour les lignes fo)
		public int IdItem { get { return m_IdItem; } set { m_IdItem = value; } }
		/// <summary>
		/// Holds whatever the caller assigns. It is not recalculated from MontantUnitaire,
		/// Quantite, TauxTva or the discount.
		/// </summary>
		public decimal TotalLigne { get { return m_TotalLigne; } set { m_TotalLigne = value; } } // obligatoire pour listGrid
		public decimal FraisExpedition { get { return m_FraisExpedition; } set { m_FraisExpedition = value; } } // spécial trsf ligne dans panier
		// 0623 : montant de la reduction pour cette ligne
		public decimal MontantReduction { get { return m_MontantReduction; } set { m_MontantReduction = value; } }

		#endregion
	}
}
