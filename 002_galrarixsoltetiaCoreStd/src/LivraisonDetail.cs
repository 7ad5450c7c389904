using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Objet de Livraison :
	///	<list type="Bullet">
	///		<item>
	///			<description>Propriétés du client.</description>
	///		</item>
	///	</list>
	///	</summary>
	public class LivraisonDetail
	{

		/// <summary>
		/// Holds delivery data per client. IdLivraison and IdClient are plain ids, with no loaded
		/// objects behind them.
		/// </summary>
		public LivraisonDetail()
		{
		}
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdKey;
		
		/// <summary>
		/// Clef primaire.
		/// </summary>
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

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdLivraison;
		/// <summary>
		/// Identifiant de la livraison.
		/// </summary>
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
		private int m_IdClient;
		/// <summary>
		/// Identifiant du client.
		/// </summary>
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
		private System.Int16 m_ContactCivilite;
		/// <summary>
		/// Civilité du contact
		/// </summary>
		public System.Int16 ContactCivilite
		{
			get
			{
				return m_ContactCivilite;
			}

			set
			{
				m_ContactCivilite = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_ContactNom;
		/// <summary>
		/// Nom du contact.
		/// </summary>
		public string ContactNom
		{
			get
			{
				return m_ContactNom;
			}

			set
			{
				m_ContactNom = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_ContactPrenom;
		/// <summary>
		/// Prénom du contact.
		/// </summary>
		public string ContactPrenom
		{
			get
			{
				return m_ContactPrenom;
			}

			set
			{
				m_ContactPrenom = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_ContactTel1;
		/// <summary>
		/// Tél 1 du contact.
		/// </summary>
		public string ContactTel1
		{
			get
			{
				return m_ContactTel1;
			}

			set
			{
				m_ContactTel1 = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_ContactTel2;
		/// <summary>
		/// Tél 2 du contact.
		/// </summary>
		public string ContactTel2
		{
			get
			{
				return m_ContactTel2;
			}

			set
			{
				m_ContactTel2 = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_ContactMail1;
		/// <summary>
		/// Mail1 du contact.
		/// </summary>
		public string ContactMail1
		{
			get
			{
				return m_ContactMail1;
			}

			set
			{
				m_ContactMail1 = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_ContactMail2;
		/// <summary>
		/// Mail2 du contact.
		/// </summary>
		public string ContactMail2
		{
			get
			{
				return m_ContactMail2;
			}

			set
			{
				m_ContactMail2 = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_ContactFax;
		/// <summary>
		/// Fax du contact.
		/// </summary>
		public string ContactFax
		{
			get
			{
				return m_ContactFax;
			}

			set
			{
				m_ContactFax = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_AdresseLivraison;
        /// <summary>
        /// Adresse de livraison.
        /// </summary>
        public string AdresseLivraison
        {
            get
            {
                return m_AdresseLivraison;
            }

            set
            {
                m_AdresseLivraison = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CPLivraison;
        /// <summary>
		/// Code Postal de livraison.
		/// </summary>
        public string CPLivraison
        {
            get
            {
                return m_CPLivraison;
            }

            set
            {
                m_CPLivraison = value;
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_VilleLivraison;
        /// <summary>
        /// Ville de livraison.
        /// </summary>
        public string VilleLivraison
        {
            get
            {
                return m_VilleLivraison;
            }

            set
            {
                m_VilleLivraison = value;
            }
        }

        /// <summary>
        /// The zone is an Int16 code whose meaning is defined elsewhere.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private System.Int16 m_ZoneTarifLivraison;
		/// <summary>
		/// Identifiant de la zone tarifaire du lieu de livraison.
		/// </summary>
		public System.Int16 ZoneTarifLivraison
		{
			get
			{
				return m_ZoneTarifLivraison;
			}

			set
			{
				m_ZoneTarifLivraison = value;
			}
		}

		/// <summary>
		/// The amount is a double, so cent values can carry rounding error when summed or compared.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private double m_TarifConvenuLivraison;
		/// <summary>
		/// Montant convenu pour la livraison.
		/// </summary>
		public double TarifConvenuLivraison
		{
			get
			{
				return m_TarifConvenuLivraison;
			}

			set
			{
				m_TarifConvenuLivraison = value;
			}
		}

		/// <summary>
		/// Int16 with no range check: values below 0 or above 100 are accepted as given.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private System.Int16 m_PoucentageReduction;
		/// <summary>
		/// Pourcentage éventuel de réduction de la livraison.
		/// </summary>
		public System.Int16 PoucentageReduction
		{
			get
			{
				return m_PoucentageReduction;
			}

			set
			{
				m_PoucentageReduction = value;
			}
		}

		/// <summary>
		/// A vehicle type code, distinct from Livraison.IdVehiculeLivraison, which identifies a
		/// vehicle.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private System.Int16 m_TypeVehiculeTransport;
		/// <summary>
		/// Identifiant du type de véhicule utilisé pour le transport.
		/// </summary>
		public System.Int16 TypeVehiculeTransport
		{
			get
			{
				return m_TypeVehiculeTransport;
			}

			set
			{
				m_TypeVehiculeTransport = value;
			}
		}

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Remarque;
		/// <summary>
		/// Remarque.
		/// </summary>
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
