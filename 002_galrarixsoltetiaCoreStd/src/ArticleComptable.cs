/*
 * Models accounting articles and the tools for selecting them. ArticleComptable holds one
 * article's data. ArticleComptableFiltre holds search criteria, and its HasRestriction checks
 * report which criteria are set. ArticleComptableList adds lookups that scan the list in order and
 * return the first match, or null when nothing matches. A newly built filter reports no
 * restriction at all, because each check treats its starting value (0, null or false) as "not
 * set".
 */
using System.Diagnostics;
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
	public class ArticleComptable
	{
		#region Variables locales

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_Id;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CodeArticle;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Libelle;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Description;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_LibelleCbo;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_PrixParDefaut = 0;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal m_QtyParDefaut = 1;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdItemLier;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private short m_IdFamille;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_EstDefaut;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_EstMasquer;
        // Article en ligne pour le contrat Location
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstForLigneFactContrat_Location;
        // Article en ligne pour le contrat Livraison
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstForLigneFactContrat_Livraison;
        // Article en ligne pour le contrat Assurance
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstForLigneFactContrat_Assurance;
		// 0623 : pour la famille (pour me pas assigné l'idFamille puis refaire une request pour récupérer les infos)
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private FamilleComptable m_Famille = new FamilleComptable();

		#endregion

		#region Propriétés

		public int Id { 
			get { return m_Id; } 
			set { m_Id = value; } 
		}
		public string CodeArticle { 
			get { return m_CodeArticle; } 
			set { m_CodeArticle = value; } 
		}
		public string Libelle { 
			get { return m_Libelle; } 
			set { m_Libelle = value; } 
		}
		public string Description { 
			get { return m_Description; } 
			set { m_Description = value; } 
		}
		public string LibelleCbo { 
			get { return m_LibelleCbo; } 
			set { m_LibelleCbo = value; } 
		}
		public int IdItemLier { 
			get { return m_IdItemLier; } 
			set { m_IdItemLier = value; }
		}
		public short IdFamille { 
			get { return m_IdFamille; } 
			set { m_IdFamille = value; }
		}
		public bool EstDefaut { 
			get { return m_EstDefaut; } 
			set { m_EstDefaut = value; }
		}
		public bool EstMasquer { 
			get { return m_EstMasquer; } 
			set { m_EstMasquer = value; }
		}
		// Ne pas mettre EstVisible : car on ne veut pas forcement un article qui n'est pas masqué pour contrat auto ou manuel (articles internes)
        public decimal PrixParDefaut { 
			get { return m_PrixParDefaut; } 
			set { m_PrixParDefaut = value; } 
		}
		public decimal QtyParDefaut { 
			get { return m_QtyParDefaut; } 
			set { m_QtyParDefaut = value; } 
		}
        public bool EstForLigneFactContrat_Location { 
			get { return m_EstForLigneFactContrat_Location; } set { m_EstForLigneFactContrat_Location = value; } 
		}
        public bool EstForLigneFactContrat_Livraison { 
			get { return m_EstForLigneFactContrat_Livraison; } set { m_EstForLigneFactContrat_Livraison = value; } 
		}
        public bool EstForLigneFactContrat_Assurance { 
			get { return m_EstForLigneFactContrat_Assurance; } set { m_EstForLigneFactContrat_Assurance = value; } 
		}
		public FamilleComptable Famille { 
			get { return m_Famille; } 
			set { m_Famille = value; } 
		}

		#endregion

		/// <summary>
		/// Returns LibelleCbo whenever it is not null, even if it is an empty string. Otherwise it
		/// falls back to Libelle, which may itself be null.
		/// </summary>
		public override string ToString()
		{
			if (this.LibelleCbo != null)
			{
				return this.LibelleCbo;
			}
			return this.Libelle;
		}
	}

	/// <summary>
	/// Each criterion counts as active only when it differs from its neutral value. Ids must be
	/// above 0, CodeArticle must be neither null nor empty, and the bool and bool? flags must be
	/// exactly true.
	/// </summary>
	public class ArticleComptableFiltre
	{
		#region Variables locales

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_Id;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CodeArticle;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdItemLier;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int m_IdFamille;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_EstDefaut;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_UniquementAvecItemLier;
		// Pour la liste en consultation
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool? m_UniquementArticleNonMasquer;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool? m_UniquementArticleMasquer;
        // Pour la contrat (generation auto des ligne)
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool? m_EstForLigneContrat_Location;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool? m_EstForLigneContrat_Livraison;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool? m_EstForLigneContrat_Assurance;

		#endregion

        #region Constructeur

        /// <summary>
        /// These assignments give the same values the fields would have by default. The result is a
        /// filter whose HasRestriction returns false until a criterion is set.
        /// </summary>
        public ArticleComptableFiltre()
        {
            this.Id = 0;
            this.CodeArticle = null;
            this.IdItemLier = 0;
            this.IdFamille = 0;
            this.EstDefaut = false;
            this.UniquementAvecItemLier = false;
            this.UniquementArticleMasquer = null;
            this.UniquementArticleNonMasquer = null;
            this.EstForLigneContrat_Location = null;
            this.EstForLigneContrat_Livraison = null;
            this.EstForLigneContrat_Assurance = null;
        }

        #endregion
        #region Propriétés

        public int Id { get { return m_Id; } set { m_Id = value; } }
		public string CodeArticle { get { return m_CodeArticle; } set { m_CodeArticle = value; } }
		public int IdItemLier { get { return m_IdItemLier; } set { m_IdItemLier = value; }}
		public int IdFamille { get { return m_IdFamille; } set { m_IdFamille = value; }}
		public bool EstDefaut { get { return m_EstDefaut; } set { m_EstDefaut = value; }}
		public bool UniquementAvecItemLier { get { return m_UniquementAvecItemLier; } set { m_UniquementAvecItemLier = value; }}
		public bool? UniquementArticleNonMasquer { get { return m_UniquementArticleNonMasquer; } set { m_UniquementArticleNonMasquer = value; }}
		public bool? UniquementArticleMasquer { get { return m_UniquementArticleMasquer; } set { m_UniquementArticleMasquer = value; }}
        public bool? EstForLigneContrat_Location { get { return m_EstForLigneContrat_Location; } set { m_EstForLigneContrat_Location = value; } }
        public bool? EstForLigneContrat_Livraison { get { return m_EstForLigneContrat_Livraison; } set { m_EstForLigneContrat_Livraison = value; } }
        public bool? EstForLigneContrat_Assurance { get { return m_EstForLigneContrat_Assurance; } set { m_EstForLigneContrat_Assurance = value; } }

		#endregion

		#region Méthodes public

		/// <summary>
		/// ORs all the per-criterion checks and stops at the first true one. Example: a fresh
		/// filter with Id set to 5 returns true at HasRestrictionById.
		/// </summary>
		public bool HasRestriction()
		{
			return this.HasRestrictionById() ||
				this.HasRestrictionByCodeArticle() ||
				this.HasRestrictionByIdItemLier() ||
				this.HasRestrictionByIdFamille() ||
				this.HasRestrictionByEstDefault() ||
				this.HasRestrictionUniquementAvecItemLier() ||
				this.HasRestrictionByUniquementArticleMasquer() ||
				this.HasRestrictionByUniquementArticleNonMasquer() ||
                this.HasRestrictionByEstForContratLigneLoc() ||
                this.HasRestrictionByEstForContratLigneLivr() ||
                this.HasRestrictionByEstForContratLigneAssurance();
		}

		public bool HasRestrictionById() { return (m_Id > 0); }
		/// <summary>
		/// A code made only of spaces still counts as a restriction. Only null and "" are treated
		/// as empty.
		/// </summary>
		public bool HasRestrictionByCodeArticle() { return (m_CodeArticle != null && m_CodeArticle != ""); }
		public bool HasRestrictionByIdItemLier() { return (m_IdItemLier > 0); }
		/// <summary>
		/// Zero and negative values both mean "no family criterion".
		/// </summary>
		public bool HasRestrictionByIdFamille() { return (m_IdFamille > 0); }
		public bool HasRestrictionByEstDefault() { return (m_EstDefaut == true); }
		public bool HasRestrictionUniquementAvecItemLier() { return (m_UniquementAvecItemLier == true); }
		/// <summary>
		/// For these nullable flags, false and null both mean no restriction. Setting
		/// UniquementArticleNonMasquer to false does not select hidden articles.
		/// </summary>
		public bool HasRestrictionByUniquementArticleNonMasquer() { return (m_UniquementArticleNonMasquer.HasValue && m_UniquementArticleNonMasquer == true); }
		public bool HasRestrictionByUniquementArticleMasquer() { return (m_UniquementArticleMasquer.HasValue && m_UniquementArticleMasquer == true); }
        /// <summary>
        /// The three contract-line checks follow the same rule: only an explicit true restricts.
        /// </summary>
        public bool HasRestrictionByEstForContratLigneLoc() { return (m_EstForLigneContrat_Location.HasValue && m_EstForLigneContrat_Location == true); }
        public bool HasRestrictionByEstForContratLigneLivr() { return (m_EstForLigneContrat_Livraison.HasValue && m_EstForLigneContrat_Livraison == true); }
        public bool HasRestrictionByEstForContratLigneAssurance() { return (m_EstForLigneContrat_Assurance.HasValue && m_EstForLigneContrat_Assurance == true); }

		#endregion
	}

	/// <summary>
	/// Lookups run over the items in list order. No index is built, so each call scans the whole
	/// list in the worst case.
	/// </summary>
	public class ArticleComptableList : List<ArticleComptable>
	{
		#region Constructors

		// Sa définition
		public ArticleComptableList()
		{
		}

		// Ici, c'est la définition d'une colletion
		public ArticleComptableList(IEnumerable<ArticleComptable> collection) : base(collection)
		{
		}

		#endregion
		#region Accesseurs

		public ArticleComptable GetById(int id)
		{
		  // List.Find returns the first article whose Id equals id, or null if none does.
		  return this.Find(delegate (ArticleComptable it) { return it.Id == id; });
		}

		public ArticleComptableList GetByIdItemLier(int _idItem)
		{
			// Always returns a new list, which is empty when nothing matches and never null.
			// Matching articles keep their original order.
			ArticleComptableList listeByIdItem = new ArticleComptableList();
			foreach (ArticleComptable articleCpta in this)
			{
				if (articleCpta.IdItemLier == _idItem)
				{
					listeByIdItem.Add(articleCpta);
				}
			}
			return listeByIdItem;
		}

		/// <summary>
		/// Compares each Id with the enum value cast to int. It returns the first article that
		/// matches, or null.
		/// </summary>
		public ArticleComptable GetArticleFacturationDiversLoc()
		{
			foreach (ArticleComptable articleCpta in this)
			{
				//normalement on s'attend à 1
				if (articleCpta.Id == (int)ArticleComptableEnum.FacturationDiversLoc)
				{
					return articleCpta;
				}
			}
			return null;
		}

        /// <summary>
        /// Returns the first article flagged for location lines. If several are flagged, the
        /// earliest in the list wins. It returns null when none is flagged.
        /// </summary>
        public ArticleComptable GetArticleForGenerateFactLignes_Location()
        {
            foreach (ArticleComptable articleCpta in this)
            {
                if (articleCpta.EstForLigneFactContrat_Location)
                {
                    return articleCpta;
                }
            }
            return null;
        }

        /// <summary>
        /// Same first-match rule as the location lookup, using the Livraison flag.
        /// </summary>
        public ArticleComptable GetArticleForGenerateFactLignes_Livraison()
        {
            foreach (ArticleComptable articleCpta in this)
            {
                if (articleCpta.EstForLigneFactContrat_Livraison)
                {
                    return articleCpta;
                }
            }
            return null;
        }

        /// <summary>
        /// Same first-match rule, using the Assurance flag.
        /// </summary>
        public ArticleComptable GetArticleForGenerateFactLignes_Assurance()
        {
            foreach (ArticleComptable articleCpta in this)
            {
                if (articleCpta.EstForLigneFactContrat_Assurance)
                {
                    return articleCpta;
                }
            }
            return null;
        }

        #endregion
    }
}
