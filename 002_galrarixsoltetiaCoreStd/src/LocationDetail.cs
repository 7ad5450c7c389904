/*
 * Stores extra per-client figures for a rental: its own key, a rental id, a client id, a delivery
 * id, a caution id, an agreed price and a remark. All of them are set and read without checks.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Objet métier :
	///	<list type="Bullet">
	///		<item>
	///			<description>Compléments client pour les locations.</description>
	///		</item>
	///	</list>
	///	</summary>
	public class LocationDetail
	{

		public LocationDetail()
		{
		}
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdKey;
		
		public int IdKey
		{
			get
			{
				return m_IdKey;
			}

			set
			{
				m_IdKey = value;
			}
		}

		/// <summary>
		/// IdLoc and IdLivraison are bare int references that read 0 when unset; this class does
		/// not load or check the rental or delivery they refer to.
		/// </summary>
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

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdClient;
		
		public int IdClient
		{
			get
			{
				return m_IdClient;
			}

			set
			{
				m_IdClient = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdLivraison;
		
		public int IdLivraison
		{
			get
			{
				return m_IdLivraison;
			}

			set
			{
				m_IdLivraison = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdCaution;
		
		public int IdCaution
		{
			get
			{
				return m_IdCaution;
			}

			set
			{
				m_IdCaution = value;
			}
		}

		/// <summary>
		/// The agreed price is a double, so amounts are held in binary floating point and decimal
		/// cents may not be represented exactly.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private double m_TarifConvenu;
		
		public double TarifConvenu
		{
			get
			{
				return m_TarifConvenu;
			}

			set
			{
				m_TarifConvenu = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Remarque;
		
		public string Remarque
		{
			get
			{
				return m_Remarque;
			}

			set
			{
				m_Remarque = value;
			}
		}
	}
}
