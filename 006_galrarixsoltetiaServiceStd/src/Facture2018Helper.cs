/*
 * Manages the 2018 invoicing model. It builds unsaved invoice headers and lines from rental
 * contracts, saves, reloads, prints and cancels invoices, credit notes and deposit invoices, and
 * checks whether reference data may be deleted before removing it. It also writes double-entry
 * accounting entries for sales, credit notes, payments and deposit deductions, and computes
 * turnover per period or per month. Every read and write goes through the service objects created
 * in the constructor, most of them through the IServiceFacture2018 handle. Reference lists
 * (families, accounts, journals, VAT rates, payment modes, articles, headers, countries) are
 * cached in fields on first use and shared between methods. The accounting and printing methods
 * read Article and Famille on each invoice line, and GetFactureCompleteByIdEntete fills both in.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Text;

namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// One instance holds one handle per service it needs, plus the reference-list caches. It is
	/// not tied to a single invoice, so a cache filled by one call stays in place for later calls
	/// on the same instance and can hold data loaded long before.
	/// </summary>
	public class Facture2018Helper
	{
		#region "Private"

		/// <summary>
		/// These service handles are all filled by InitialiseInterface during construction. Methods
		/// use them with no null check, so every method relies on the constructor having run.
		/// </summary>
		private IServiceFacture2018 m_svcFact2018;
		private IServiceLocalisation m_svcLocalisation;
		private IServiceClient m_svcClient;
		private IServiceItem m_svcItem;
		private IServiceAgence m_svcAgence;
		private IServiceTarification m_svcTarification;
		private IServiceParametrageGeneral m_svcParam;
		/// <summary>
		/// Reference-list caches start as null. Most readers load a list when it is null or empty
		/// and keep it for the life of the instance. The deletion checks reload m_FamilleComptables
		/// and m_ModeReglements on every call and store the fresh list here, so other methods read
		/// that copy afterwards.
		/// </summary>
		private PaysList m_PaysList = null;
		private ArticleComptableList m_ArticlesComptables = null;
		private FamilleComptableList m_FamilleComptables = null;
		private CompteComptableList m_CompteComptables = null;
		private JournalComptableList m_JournalComptables = null;
		private TauxTVAList m_Tvas = null;
		private ModeReglementList m_ModeReglements = null;
		private ReglementList m_Reglements = null;
		private FactEntete2018List m_FactEntetes = null;
		#endregion

		#region "Properties"
		/// <summary>
		/// Hides the backing field from the debugger windows so that only the AppContext property
		/// shows there.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private ParametrageGeneral m_AppContext;
		/// <summary>
		/// General settings read in several places: the production-number width in
		/// GetNextNumeroDeFactureProd, the currency and logo in PreparePrintableFacture, and
		/// ShowTelInFacture in GetCoordonneeAdresse. Only PreparePrintableFacture loads these
		/// settings from the service when they are null. The other readers use whatever has been
		/// assigned.
		/// </summary>
		public ParametrageGeneral AppContext
		{
			get { return m_AppContext; }
			set { m_AppContext = value; }
		}
		#endregion

		#region "Constructeur"
		/// <summary>
		/// Creates the service handles before any other member can run, because every method reads
		/// them directly.
		/// </summary>
		public Facture2018Helper()
		{
			InitialiseInterface();
		}
		#endregion

		#region "Public"

		/// <summary>
		/// Assigns each service field from ServiceFactory, one call per service. The constructor
		/// calls it once.
		/// </summary>
		private void InitialiseInterface()
		{
			m_svcClient = ServiceFactory.CreateServiceClient();
			m_svcFact2018 = ServiceFactory.CreateServiceFacture2018();
			m_svcLocalisation = ServiceFactory.CreateServiceLocalisation();
			m_svcItem = ServiceFactory.CreateServiceItem();
			m_svcTarification = ServiceFactory.CreateServiceTarification();
			m_svcAgence = ServiceFactory.CreateServiceAgence();
			m_svcParam = ServiceFactory.CreateServiceParametrageGeneral();
		}
		/// <summary>
		/// Creates and stores a default accounting article for a rentable item, labelled "Location"
		/// followed by the item label. Nothing happens for a null item or for an item whose
		/// IdActiviteType is zero or less. The article is inserted with Id 0, so the service
		/// assigns its id.
		/// </summary>
		public void createArticleComptableFromItem(Item it)
		{
			if (it != null && it.IdActiviteType > 0)
			{
				ArticleComptable a = new ArticleComptable();
				a.Id = 0;
				a.Libelle = "Location " + it.Libelle;
				// The counter record with id 1 is shared with the production, proforma and quote
				// numbering methods. This path advances only its article counter.
				CompteurFacture cpt = m_svcFact2018.GetCompteurFactureById(1);
				if (cpt != null)
				{
					// The counter is read, incremented and written back before the code is built.
					// If the stored article counter is 41, the article gets 42 and its code
					// becomes "art-0042": the prefix carries two fixed zeros and the number itself
					// is not padded.
					int idArt = cpt.CompteurArticle + 1;
					cpt.CompteurArticle = idArt;
					m_svcFact2018.UpdateCompteurFacture(cpt);
					a.CodeArticle = "art-00" + idArt.ToString();
				}
				else
				{
					// Without a counter record, the code uses a random number from 1000 to 99999
					// (Random.Next excludes the upper bound). The code is then "art-000" followed
					// by four or five digits.
					Random rand = new Random();
					a.CodeArticle = "art-000" + rand.Next(1000, 100000).ToString();
				}
				a.IdItemLier = it.IdItem;
				// Generic, MaterielTP and unknown groups go to family 1, and BienImmobilier goes to family 2.
				switch ((ItemGroupTypeEnum)it.IdItemGroup)
				{
					case ItemGroupTypeEnum.Generic:
						a.IdFamille = (short)FamilleComptableEnum.location_materiel_et_vehicule;
						break;
					case ItemGroupTypeEnum.MaterielTP:
						a.IdFamille = (short)FamilleComptableEnum.location_materiel_et_vehicule;
						break;
					case ItemGroupTypeEnum.BienImmobilier:
						a.IdFamille = (short)FamilleComptableEnum.location_bien_immo;
						break;
					default:
						a.IdFamille = (short)FamilleComptableEnum.location_materiel_et_vehicule;
						break;
				}

				// The article is flagged as the default one.
				// CheckIfSuppressionArticleComptablePossible then refuses to delete it for as long
				// as the linked item still exists.
				a.EstDefaut = true;

				m_svcFact2018.InsertArticleComptable(a);
			}
		}
		/// <summary>
		/// Asks the service to undo the link between articles and the given item. Ids of zero or
		/// less are ignored.
		/// </summary>
		public void ResetArticleComptableLier(int _idItem)
		{
			if (_idItem > 0)
			{
				m_svcFact2018.ResetLaisonArticleItem(_idItem);
			}
		}
		/// <summary>
		/// Hides, through the service, the articles linked to an item that has been deleted. Ids of
		/// zero or less are ignored.
		/// </summary>
		public void MasqueArticleForDeletedItem(int _idItem)
		{
			if (_idItem > 0)
			{
				m_svcFact2018.MasqueArticleForDeletedItem(_idItem);
			}
		}
		#region "Génération Facture Contrat"
		/// <summary>
		/// Builds an unsaved invoice header for a master rental contract, or returns null when the
		/// contract is null or its number is zero or less. The seller id and billed-client id, with
		/// their printed address blocks, are set only when the contract carries that party with an
		/// id above zero. Otherwise those fields keep the header's default values.
		/// </summary>
		public FactEntete2018 GenereEnteteFromContratLoc(MasterContratLocation _MasterContrat)
		{
			if (_MasterContrat != null && _MasterContrat.NumMasterContrat > 0)
			{
				FactEntete2018 facEnt = new FactEntete2018();
				facEnt.Id = 0;
				// The new header is always an ordinary invoice with Id 0 and status 0. SaveFacture
				// inserts it, because an Id of zero or less takes its insert path.
				facEnt.TypeFacture = (short)FactureTypeEnum.Facture;
				if (_MasterContrat.Societe != null && _MasterContrat.Societe.idClient > 0)
				{
					facEnt.IdAgenceVendeur = _MasterContrat.Societe.idClient;
					// The address is stored on the header as a ready-made text block. Later edits
					// to the seller's address do not change this header unless the block is
					// generated again.
					facEnt.CoordonneeAgenceSurFacture = GetCoordonneeAdresse(_MasterContrat.Societe.Adresse);
				}
				if (_MasterContrat.ClientFacturer != null && _MasterContrat.ClientFacturer.idClient > 0)
				{
					facEnt.IdClientFacturer = _MasterContrat.ClientFacturer.idClient;
					facEnt.CoordonneeClientSurFacture = GetCoordonneeAdresse(_MasterContrat.ClientFacturer.Adresse);
				}
				// Links the header to its contract. After the first insert, SaveFacture uses this
				// id to stamp the contract's lines with the new header id.
				facEnt.IdMasterEvt = _MasterContrat.NumMasterContrat;
				facEnt.Statut = 0;
				return facEnt;
			}
			return null;
		}
		public FactPied2018 GenerePiedFromContratLoc(MasterContratLocation _MasterContrat)
		{
			if (_MasterContrat != null && _MasterContrat.NumMasterContrat > 0)
			{
				FactPied2018 factPie = new FactPied2018();
				factPie.Id = 0;
				factPie.IdFactEntete = 0;
			}
			return null;
		}
		/// <summary>
		/// Turns every contract line of a master contract into one unsaved invoice line and picks
		/// an accounting article for each. Returns null for an id of zero or less, and an empty
		/// list when the contract has no lines or they cannot be read.
		/// </summary>
		public FactLigne2018List GenereFactLigneFromContratLoc(int _idMasterEvt)
		{
			if (_idMasterEvt > 0)
			{
				FactLigne2018List lstFactLigne = new FactLigne2018List();

				// The article list is loaded once for the whole loop. The default location,
				// delivery and insurance articles are taken from it; they stay null when the list
				// is null or empty, and every line then goes through GetArticleComptableLier.
				ArticleComptableList lstArticle = m_svcFact2018.GetArticleComptableList(true);
				ArticleComptable artDefault_Loc = null;
				ArticleComptable artDefault_Livr = null;
				ArticleComptable artDefault_Assur = null;
				if (lstArticle != null && lstArticle.Count > 0)
				{
					artDefault_Loc = lstArticle.GetArticleForGenerateFactLignes_Location();
					artDefault_Livr = lstArticle.GetArticleForGenerateFactLignes_Livraison();
					artDefault_Assur = lstArticle.GetArticleForGenerateFactLignes_Assurance();
				}

				// Contract lines are fetched by master id through the filter. Each one yields
				// exactly one invoice line, in the order the service returns them.
				LigneContratList lstOldLigne = null;
				LigneContratFiltre filtreLC = new LigneContratFiltre();
				filtreLC.IdMasterEvt = _idMasterEvt;
				lstOldLigne = m_svcFact2018.GetLigneContratListByFiltre(filtreLC);
				if (lstOldLigne != null && lstOldLigne.Count > 0)
				{
					FactLigne2018 tmpFL;
					foreach (LigneContrat lc in lstOldLigne)
					{
						// Every new line starts with Id 0, no tariff ids, display order 0 and no
						// article. Amounts, quantity, discount, VAT rate and header id are copied
						// from the contract line, so before saving the header id is whatever the
						// contract line held.
						tmpFL = new FactLigne2018();
						tmpFL.TypeLigne = lc.TypeLigne;
						tmpFL.Id = 0;
						tmpFL.LibelleLigne = lc.LibelleLigne;
						tmpFL.IdEvenement = lc.IdEvt;
						tmpFL.IdFactEntete = lc.IdFactEntete;
						tmpFL.IdTarifBaseFrequence = 0;
						tmpFL.IdTarifBaseType = 0;
						tmpFL.MontantUnitaire = lc.MontantUnitaire;
						tmpFL.Quantite = lc.Quantite;
						tmpFL.PourcentageReduction = lc.PourcentageReduction;
						tmpFL.TauxTva = lc.TauxTva;
						tmpFL.SensOpderationComptable = (short)SensOperationComptableEnum.Credit; // Code inchangé
						tmpFL.OrdreLigneSurFacture = 0;
						tmpFL.IdArticleComptable = 0;
						tmpFL.Article = null;

						// An article is chosen by line type. A usable default for the type (not
						// null, Id above zero) wins; otherwise the article is searched by item.
						// Cash-register lines use the insurance default, line types not listed use
						// the location default, and surcharge lines take the article set on the
						// contract line itself.
						switch (lc.TypeLigne)
						{
							case (short)LigneContratTypeEnum.Location:
								if (artDefault_Loc != null && artDefault_Loc.Id > 0)
								{
									tmpFL.IdArticleComptable = artDefault_Loc.Id;
									tmpFL.Article = artDefault_Loc;
								}
								else
								{
									GetArticleComptableLier(lc, tmpFL, lstArticle);
								}
								break;
							case (short)LigneContratTypeEnum.Livraison:
								if (artDefault_Livr != null && artDefault_Livr.Id > 0)
								{
									tmpFL.IdArticleComptable = artDefault_Livr.Id;
									tmpFL.Article = artDefault_Livr;
								}
								else
								{
									GetArticleComptableLier(lc, tmpFL, lstArticle);
								}
								break;
							case (short)LigneContratTypeEnum.AssurranceEvenementiel:
								if (artDefault_Assur != null && artDefault_Assur.Id > 0)
								{
									tmpFL.IdArticleComptable = artDefault_Assur.Id;
									tmpFL.Article = artDefault_Assur;
								}
								else
								{
									GetArticleComptableLier(lc, tmpFL, lstArticle);
								}
								break;
							case (short)LigneContratTypeEnum.CaisseEnregistreuse:
								if (artDefault_Assur != null && artDefault_Assur.Id > 0)
								{
									tmpFL.IdArticleComptable = artDefault_Assur.Id;
									tmpFL.Article = artDefault_Assur;
								}
								else
								{
									GetArticleComptableLier(lc, tmpFL, lstArticle);
								}
								break;
							// Surcharge lines keep their own article id, and the Article object is
							// looked up in the loaded list. When the contract line has no article
							// id above zero, the invoice line keeps id 0, no article and no
							// account code.
							case (short)LigneContratTypeEnum.Majoration:
								if (lc.IdArticleComptable > 0)
								{
									tmpFL.IdArticleComptable = lc.IdArticleComptable;
									if (tmpFL.Article == null || tmpFL.Article.Id <= 0)
									{
										if (tmpFL.IdArticleComptable > 0 && lstArticle != null)
										{
											tmpFL.Article = lstArticle.GetById(tmpFL.IdArticleComptable);
										}
									}
								}
								break;
							default:
								if (artDefault_Loc != null && artDefault_Loc.Id > 0)
								{
									tmpFL.IdArticleComptable = artDefault_Loc.Id;
									tmpFL.Article = artDefault_Loc;
								}
								else
								{
									GetArticleComptableLier(lc, tmpFL, lstArticle);
								}
								break;
						}

						// Attaches the article's family, together with its account, journal and
						// VAT rate, then copies the account code onto the line. The code stays
						// unset when the article has no family or the family has no account.
						if (tmpFL.Article != null)
						{
							tmpFL.Article.Famille = this.GetFamilleCompleteForArticle(tmpFL.Article);
							if (tmpFL.Article.Famille != null && tmpFL.Article.Famille.Compte != null)
							{
								tmpFL.CodeComptable = tmpFL.Article.Famille.Compte.CodeComptable;
							}
						}

						lstFactLigne.Add(tmpFL);
					}
				}
				return lstFactLigne;
			}
			return null;
		}
		/// <summary>
		/// Sets an invoice line's article from the articles linked to the contract line's item,
		/// taking the first match however many there are. Otherwise it falls back to the generic
		/// rental article. Nothing changes when either line is null. A null or empty list skips the
		/// item search, and then the fallback also yields no article.
		/// </summary>
		public void GetArticleComptableLier(LigneContrat _lc, FactLigne2018 _lf, ArticleComptableList _lstArticle)
		{
			if (_lc != null && _lf != null)
			{
				bool estArticleTrouve = false;
				if (_lstArticle != null && _lstArticle.Count > 0 && _lc.IdItem > 0)
				{
					// The search runs on the list passed in. An article linked to the item but
					// absent from that list is not found, even if it exists in storage.
					ArticleComptableList lstArtie = _lstArticle.GetByIdItemLier(_lc.IdItem);
					if (lstArtie != null && lstArtie.Count > 0)
					{
						if (lstArtie.Count == 1)
						{
							_lf.IdArticleComptable = lstArtie[0].Id;
							_lf.Article = lstArtie[0];
							if (_lf.Article != null)
							{
								_lf.IdArticleComptable = _lf.Article.Id;
								_lf.Article.Famille = this.GetFamilleCompleteForArticle(_lf.Article);
								estArticleTrouve = true;
							}
						}
						else
						{
							_lf.IdArticleComptable = lstArtie[0].Id;
							_lf.Article = lstArtie[0];
							if (_lf.Article != null)
							{
								_lf.IdArticleComptable = _lf.Article.Id;
								_lf.Article.Famille = this.GetFamilleCompleteForArticle(_lf.Article);
								estArticleTrouve = true;
							}
						}
					}
				}

				// Recherche dans les articles génériques location+article diverse
				if (!estArticleTrouve)
				{
					// The fallback also applies when the contract line has no item (IdItem zero or
					// less). When the list is null or empty, the fallback returns null: the line
					// is left with no article and keeps its current article id, which is 0 when
					// called from GenereFactLigneFromContratLoc.
					_lf.Article = GetArticleComptableFacturationDiversLoc(_lstArticle);
					if (_lf.Article != null)
					{
						_lf.IdArticleComptable = _lf.Article.Id;
						_lf.Article.Famille = this.GetFamilleCompleteForArticle(_lf.Article);
					}
				}
			}
		}
		#endregion
		/// <summary>
		/// Builds the multi-line address block printed on invoices, each part ending with a
		/// newline. A null address gives an empty string. _libelle replaces the name lines only
		/// when the address has no company name, no last name and no first name, and _libelle
		/// itself is not empty.
		/// </summary>
		public string GetCoordonneeAdresse(Adresse _Adresse, string _libelle = "")
		{
			// Country names are loaded on the first call, and again whenever the cached list is
			// empty.
			if (m_PaysList == null || m_PaysList.Count == 0)
			{
				m_PaysList = m_svcLocalisation.GetPaysList(false);
			}

			StringBuilder sb = new StringBuilder();
			if (_Adresse != null)
			{
				// A blank string here means null or empty. A name made only of spaces counts as
				// present and prints as an empty trimmed line.
				if ((_Adresse.RaisonSocial == null || _Adresse.RaisonSocial == "")
				&& (_Adresse.Nom == null || _Adresse.Nom == "")
				&& (_Adresse.Prenom == null || _Adresse.Prenom == "")
				&& (_libelle != null && _libelle != ""))
				{
					sb.AppendLine(_libelle.Trim());
				}
				else
				{
					// The company name goes on its own line and, unlike every other part, is
					// printed untrimmed. Last and first name share one line when both are set: " A
					// " and "B" give "A B". Otherwise whichever of the two is set gets its own
					// line.
					if (_Adresse.RaisonSocial != null && _Adresse.RaisonSocial != "") sb.AppendLine(_Adresse.RaisonSocial);
					if (_Adresse.Nom != null && _Adresse.Nom != "" && _Adresse.Prenom != null && _Adresse.Prenom != "")
					{
						sb.AppendLine(_Adresse.Nom.Trim() + " " + _Adresse.Prenom.Trim());
					}
					else if (_Adresse.Nom != null && _Adresse.Nom != "")
					{
						sb.AppendLine(_Adresse.Nom.Trim());
					}
					else if (_Adresse.Prenom != null && _Adresse.Prenom != "")
					{
						sb.AppendLine(_Adresse.Prenom.Trim());
					}
				}

				// The street number and the first street line share one line when both are set;
				// each one alone gets its own line. Postal code and town follow the same pairing
				// below, so code "C" and town "T" give "C T".
				if (_Adresse.Numero != null && _Adresse.Numero != "" && _Adresse.AdresseLigne1 != null && _Adresse.AdresseLigne1 != "")
				{
					sb.AppendLine(_Adresse.Numero.Trim() + " " + _Adresse.AdresseLigne1.Trim());
				}
				else if(_Adresse.Numero != null && _Adresse.Numero != "")
				{
					sb.AppendLine(_Adresse.Numero.Trim());
				}
				else if(_Adresse.AdresseLigne1 != null && _Adresse.AdresseLigne1 != "")
				{
					sb.AppendLine(_Adresse.AdresseLigne1.Trim());
				}

				if (_Adresse.AdresseLigne2 != null && _Adresse.AdresseLigne2 != "")
				{
					sb.AppendLine(_Adresse.AdresseLigne2.Trim());
				}

				if (_Adresse.CodePostal != null && _Adresse.CodePostal != "" && _Adresse.Ville != null && _Adresse.Ville != "")
				{
					sb.AppendLine(_Adresse.CodePostal.Trim() + " " + _Adresse.Ville.Trim());
				}
				else if(_Adresse.CodePostal != null && _Adresse.CodePostal != "")
				{
					sb.AppendLine(_Adresse.CodePostal.Trim());
				}
				else if(_Adresse.Ville != null && _Adresse.Ville != "") 
				{
					sb.AppendLine(_Adresse.Ville.Trim());
				}
				// The country line is added only for a known country id other than France. The
				// name comes from the cached country list.
				if (_Adresse.IdPays > 0 && _Adresse.IdPays != (short)PaysEnum.France)
				{
					sb.AppendLine(m_PaysList.GetById(_Adresse.IdPays).LibelleFR);
				}
				// The first phone number is added only when settings are assigned and
				// ShowTelInFacture is on. A phone made only of spaces is skipped. The printed form
				// is "Tel." followed by two spaces and the trimmed number.
				if (m_AppContext != null && m_AppContext.ShowTelInFacture)
				{
					if (_Adresse.Tel1 != null && _Adresse.Tel1.Trim() != "")
					{
						sb.AppendLine("Tel.  " + _Adresse.Tel1.Trim());
					}
				}
			}

			return sb.ToString();
		}
		/// <summary>
		/// Returns the generic rental article from the given list with its complete family
		/// attached, or null when the list is null or empty.
		/// </summary>
		public ArticleComptable GetArticleComptableFacturationDiversLoc(ArticleComptableList _lstArticle)
		{
			ArticleComptable ret = null;
			if (_lstArticle != null && _lstArticle.Count > 0)
			{
				ret = _lstArticle.GetArticleFacturationDiversLoc();
				ret.Famille = this.GetFamilleCompleteForArticle(ret);
			}
			return ret;
		}
		/// <summary>
		/// Returns the articles linked to a rentable item, or null when the id is zero or less. The
		/// filter is built in every case but is sent to the service only for a positive id.
		/// </summary>
		public ArticleComptableList GetListArticleComptableForItemLouer(int _idItem)
		{
			ArticleComptableList ret = null;
			ArticleComptableFiltre f = new ArticleComptableFiltre();
			f.IdItemLier = _idItem;
			if (_idItem > 0)
			{
				ret = m_svcFact2018.GetArticleComptableByFiltre(f);
			}
			return ret;
		}
		/// <summary>
		/// Returns the cached family of an article with its account, journal and VAT rate attached,
		/// each from its own cached list. Returns null when the article is null, its family id is
		/// zero or less, or the family list is unavailable or empty.
		/// </summary>
		public FamilleComptable GetFamilleCompleteForArticle(ArticleComptable _a)
		{
			FamilleComptable ret = null;
			// The family list is loaded only when the field is null. The account, journal and VAT
			// caches below are also reloaded when they are empty.
			if (m_FamilleComptables == null) m_FamilleComptables = m_svcFact2018.GetFamilleComptableList();
			if (_a != null && _a.IdFamille > 0 && m_FamilleComptables != null && m_FamilleComptables.Count > 0)
			{
				ret = m_FamilleComptables.GetById(_a.IdFamille);
				// The account, journal and VAT rate are attached in that order. A cache still null
				// after loading leaves the matching field on the family unchanged.
				if (m_CompteComptables == null || m_CompteComptables.Count == 0)
				{
					m_CompteComptables = m_svcFact2018.GetCompteComptableList();
				}
				if (m_CompteComptables != null)
				{
					ret.Compte = m_CompteComptables.GetById(ret.IdCompteComptable);
				}

				if (m_JournalComptables == null || m_JournalComptables.Count == 0)
				{
					m_JournalComptables = m_svcFact2018.GetJournalComptableList();
				}
				if (m_JournalComptables != null)
				{
					ret.Journal = m_JournalComptables.GetById(ret.IdJournal);
				}

				if (m_Tvas == null || m_Tvas.Count == 0)
				{
					m_Tvas = m_svcFact2018.GetTauxTVAList();
				}
				if (m_Tvas != null)
				{
					ret.Tva = m_Tvas.GetById(ret.IdTauxTva);
				}
			}
			return ret;
		}
		/// <summary>
		/// The four Cherche* helpers share one pattern: when the given list is null they fetch it
		/// from the service, then set one reference if the id is above zero. A fetched list lives
		/// only in the parameter and is not returned. A caller that passes null pays one service
		/// call on every call, so a loop should pass a loaded list.
		/// </summary>
		public void ChercheFamilleForArticle(ArticleComptable _a, FamilleComptableList _lstF)
		{
			if (_lstF == null) _lstF = m_svcFact2018.GetFamilleComptableList();
			if (_a != null && _a.IdFamille > 0 && _lstF != null)
			{
				_a.Famille = _lstF.GetById(_a.IdFamille);
			}
		}
		/// <summary>
		/// Attaches a family's accounting account. Nothing changes for a null family or an account
		/// id of zero or less.
		/// </summary>
		public void ChercheCompteForFamille(FamilleComptable _f, CompteComptableList _lstCC)
		{
			if (_lstCC == null) _lstCC = m_svcFact2018.GetCompteComptableList();
			if (_f != null && _f.IdCompteComptable > 0 && _lstCC != null)
			{
				_f.Compte = _lstCC.GetById(_f.IdCompteComptable);
			}
		}
		/// <summary>
		/// Attaches a family's VAT rate object. Nothing changes for a null family or a rate id of
		/// zero or less.
		/// </summary>
		public void ChercheTvaForFamille(FamilleComptable _f, TauxTVAList _lstTaux)
		{
			if (_lstTaux == null) _lstTaux = m_svcFact2018.GetTauxTVAList();
			if (_f != null && _f.IdTauxTva > 0 && _lstTaux != null)
			{
				_f.Tva = _lstTaux.GetById(_f.IdTauxTva);
			}
		}
		/// <summary>
		/// Attaches a family's journal. Nothing changes for a null family or a journal id of zero
		/// or less.
		/// </summary>
		public void ChercheJournalForFamille(FamilleComptable _f, JournalComptableList _lstJournal)
		{
			if (_lstJournal == null) _lstJournal = m_svcFact2018.GetJournalComptableList();
			if (_f != null && _f.IdJournal > 0 && _lstJournal != null)
			{
				_f.Journal = _lstJournal.GetById(_f.IdJournal);
			}
		}
		/// <summary>
		/// Fills a grid line's article, and that article's bare family, from the given lists,
		/// loading either list from the service when it is null. Unlike
		/// GetFamilleCompleteForArticle, no account, journal or VAT rate is attached. Lines with no
		/// article id above zero are left untouched.
		/// </summary>
		public void ChercheArticleAndFamilleForLigneGrille(FactLigne2018 _l, FamilleComptableList _lstF, ArticleComptableList _lstA)
		{
			if (_lstF == null) _lstF = m_svcFact2018.GetFamilleComptableList();
			if (_lstA == null) _lstA = m_svcFact2018.GetArticleComptableList(false);
			if (_l != null && _l.IdArticleComptable > 0 && _lstF != null && _lstA != null)
			{
				_l.Article = _lstA.GetById(_l.IdArticleComptable);
				if (_l.Article != null && _l.Article.Id > 0)
				{
					_l.Article.Famille = _lstF.GetById(_l.Article.IdFamille);
				}
			}
		}
		/// <summary>
		/// List version of the single-line helper. Both lists are loaded at most once for the whole
		/// list, then each line with an article id above zero gets its article and that article's
		/// family.
		/// </summary>
		public void ChercheArticleAndFamilleForLigneGrilleList(FactLigne2018List _lstL, FamilleComptableList _lstF, ArticleComptableList _lstA)
		{
			if (_lstF == null) _lstF = m_svcFact2018.GetFamilleComptableList();
			if (_lstA == null) _lstA = m_svcFact2018.GetArticleComptableList(false);
			if (_lstL != null && _lstF != null && _lstA != null)
			{
				foreach (FactLigne2018 l in _lstL)
				{
					if (l.IdArticleComptable > 0)
					{
						l.Article = _lstA.GetById(l.IdArticleComptable);
						if (l.Article != null && l.Article.Id > 0)
						{
							l.Article.Famille = _lstF.GetById(l.Article.IdFamille);
						}
					}
				}
			}
		}

		#region "Suppression objet"
		/// <summary>
		/// Deletion checks return whether an object may be deleted and append one line per reason
		/// to _rapp, which must not be null. A payment passes whenever it has an id above zero.
		/// DeleteReglement then also removes its accounting entries.
		/// </summary>
		public bool CheckIfSuppressionReglementPossible(Reglement _r, StringBuilder _rapp)
		{
			bool ret = false;
			if (_r != null && _r.IdReglement > 0)
			{
				return true;
			}
			else
			{
				_rapp.AppendLine("- Règlement à supprimer  introuvable (contacter l'assistance si nécessaire) ");
			}
			return ret;
		}
		/// <summary>
		/// Checks run in this order and stop at the first refusal: articles created by the
		/// software, a default article whose linked item still exists, and an article already used
		/// on any invoice line. A null article, or one whose Id is zero or less, is refused as not
		/// found.
		/// </summary>
		public bool CheckIfSuppressionArticleComptablePossible(ArticleComptable _a, StringBuilder _rapp)
		{
			bool ret = true;
			if (_a != null && _a.Id > 0)
			{
				if (_a.Id == (int)ArticleComptableEnum.FacturationDiversLoc || _a.Id == (int)ArticleComptableEnum.FacturationDiversVente || _a.Id == (int)ArticleComptableEnum.FacturationDiversVente || _a.Id == (int)ArticleComptableEnum.AcompteFacture)
				{
					_rapp.AppendLine("- Article créé automatiquement par le logiciel");
					ret = false;
				}
				if (ret)
				{
					if (_a.EstDefaut)
					{
						// The linked item is looked up through the item service. A default article
						// whose item no longer exists passes this step.
						Item itLier = m_svcItem.GetItemById(_a.IdItemLier);
						if (itLier != null && itLier.IdItem > 0)
						{
							_rapp.AppendLine("- Cet article est l'article comptable par défaut d'un élément louable");
							ret = false;
						}
					}
				}
				if (ret)
				{
					// Any stored invoice line that names this article blocks the deletion,
					// whatever its invoice's status.
					FactLigne2018Filtre f2 = new FactLigne2018Filtre();
					f2.IdArticleComptable = _a.Id;
					FactLigne2018List lstL = m_svcFact2018.GetFactLigne2018ListByFiltre(f2);
					if (lstL != null && lstL.Count > 0)
					{
						_rapp.AppendLine("- Cet article est utilisé dans certaines factures");
						ret = false;
					}
				}
			}
			else
			{
				_rapp.AppendLine("- Article à supprimer introuvable (contacter l'assistance si nécessaire)");
				ret = false;
			}
			return ret;
		}
		/// <summary>
		/// Refuses accounts with an id below 20, reported as created by the software. Then it
		/// refuses accounts used by any family, then accounts used by any payment mode, and it
		/// skips the later steps once one refuses.
		/// </summary>
		public bool CheckIfSuppressionCompteComptablePossible(CompteComptable _c, StringBuilder _rapp)
		{
			bool ret = true;
			if (_c != null && _c.Id > 0)
			{
				if (_c.Id < 20)
				{
					_rapp.AppendLine("- Compte créé automatiquement par le logiciel");
					ret = false;
				}

				if (ret)
				{
					// The family list is reloaded on every call and stored in the shared cache
					// field. Methods that only reload when the cache is null or empty see this
					// copy afterwards.
					m_FamilleComptables = m_svcFact2018.GetFamilleComptableList();
					if (m_FamilleComptables != null)
					{
						// The loop checks every family, even after a match; the reason is appended
						// once after the loop.
						foreach (FamilleComptable f in m_FamilleComptables)
						{
							if (f.IdCompteComptable == _c.Id)
							{
								ret = false;
							}
						}
						if (!ret)
						{
							_rapp.AppendLine("- Compte utilisé par certaines familles comptables");
						}
					}
				}
				if (ret)
				{
					m_ModeReglements = m_svcFact2018.GetModeReglementList();
					if (m_ModeReglements != null)
					{
						foreach (ModeReglement mr in m_ModeReglements)
						{
							if (mr.IdCompteComptable == _c.Id)
							{
								ret = false;
							}
						}
						if (!ret)
						{
							_rapp.AppendLine("- Compte utilisé par certaines modes de règlement");
						}
					}
				}
			}
			else
			{
				_rapp.AppendLine("- Compte à supprimer introuvable (contacter l'assistance si nécessaire) ");
			}
			return ret;
		}
		/// <summary>
		/// Refuses the deletion when only one payment mode is on record, or when any payment uses
		/// this mode. The count is read after a fresh reload of all modes into the shared cache.
		/// </summary>
		public bool CheckIfSuppressionModeReglementPossible(ModeReglement _mr, StringBuilder _rapp)
		{
			bool ret = true;
			if (_mr != null && _mr.Id > 0)
			{
				// The count includes the mode being deleted, so a list of one means it is the last
				// one left.
				m_ModeReglements = m_svcFact2018.GetModeReglementList();
				if (m_ModeReglements.Count == 1)
				{
					ret = false;
					_rapp.AppendLine("- Il est obligatoire de laisser au minimum 1 mode de règlement actif");
				}
				else
				{
					m_Reglements = m_svcFact2018.GetReglementList();
					if (m_Reglements != null)
					{
						foreach (Reglement r in m_Reglements)
						{
							if (r.IdModeReglement == _mr.Id)
							{
								ret = false;
							}
						}
						if (!ret)
						{
							_rapp.AppendLine("- Mode règlement utilisé par certais règlements");
						}
					}
				}
			}
			else
			{
				_rapp.AppendLine("- Mode règlement à supprimer  introuvable (contacter l'assistance si nécessaire) ");
			}
			return ret;
		}
		/// <summary>
		/// Refuses the four journals created by the software, and journals used by any accounting
		/// entry. It then checks families and, only if nothing has refused yet, payment modes.
		/// </summary>
		public bool CheckIfSuppressionJournalComptablePossible(JournalComptable _j, StringBuilder _rapp)
		{
			bool ret = true;
			if (_j != null && _j.Id > 0)
			{
				if (_j.Id == (short)JournalComptableEnum.journal_des_achats || _j.Id == (short)JournalComptableEnum.journal_des_ventes || _j.Id == (short)JournalComptableEnum.journal_de_banques || _j.Id == (short)JournalComptableEnum.journal_op_diverses)
				{
					_rapp.AppendLine("- Journal créé automatiquement par le logiciel");
					ret = false;
				}

				if (ret)
				{
					EcritureComptableFiltre f = new EcritureComptableFiltre();
					f.IdJournal = (int)_j.Id;
					EcritureComptableList lstE = m_svcFact2018.GetEcritureComptableListByFiltre(f);
					if (lstE != null && lstE.Count > 0)
					{
						_rapp.AppendLine("- Journal utlisé par certaines écritures comptables");
						ret = false;
					}
				}
				// The family check runs whatever the earlier steps decided, so its reason can be
				// appended after another one.
				m_FamilleComptables = m_svcFact2018.GetFamilleComptableList();
				if (m_FamilleComptables != null)
				{
					foreach (FamilleComptable f in m_FamilleComptables)
					{
						if (f.IdJournal == _j.Id)
						{
							ret = false;
						}
					}
					if (!ret)
					{
						_rapp.AppendLine("- Journal utilisé par certaines familles comptables");
					}
				}

				if (ret)
				{
					m_ModeReglements = m_svcFact2018.GetModeReglementList();
					if (m_ModeReglements != null)
					{
						foreach (ModeReglement mr in m_ModeReglements)
						{
							if (mr.IdJournalComptable == _j.Id)
							{
								ret = false;
							}
						}
						if (!ret)
						{
							_rapp.AppendLine("- Journal utilisé par certaines modes de règlement");
						}
					}
				}
			}
			else
			{
				_rapp.AppendLine("- Journal à supprimer introuvable (contacter l'assistance si nécessaire) ");
			}
			return ret;
		}
		/// <summary>
		/// Refuses the three VAT rates created by the system and any rate used by a family. The
		/// family check always runs, so both reasons can be reported together.
		/// </summary>
		public bool CheckIfSuppressionTvaPossible(TauxTVA _tva, StringBuilder _rapp)
		{
			bool ret = true;
			if (_tva != null && _tva.Id > 0)
			{
				if (_tva.Id == (short)TauxTvaEnum.tva_10 || _tva.Id == (short)TauxTvaEnum.tva_5_5 || _tva.Id == (short)TauxTvaEnum.tva_20)
				{
					_rapp.AppendLine("- Taux Tva créé automatiquement par le système");
					ret = false;
				}

				m_FamilleComptables = m_svcFact2018.GetFamilleComptableList();
				if (m_FamilleComptables != null)
				{
					foreach (FamilleComptable f in m_FamilleComptables)
					{
						if (f.IdTauxTva == _tva.Id)
						{
							ret = false;
						}
					}
					if (!ret)
					{
						_rapp.AppendLine("- Taux Tva utilisé par certaines familles comptables");
					}
				}
			}
			else
			{
				_rapp.AppendLine("- Taux Tva à supprimer introuvable (contacter l'assistance si nécessaire) ");
			}
			return ret;
		}
		/// <summary>
		/// Starts from false and becomes true only for a family that exists, was not created by the
		/// software, and is used by no accounting article.
		/// </summary>
		public bool CheckIfSuppressionFamillePossible(FamilleComptable _r, StringBuilder _rapp)
		{
			bool ret = false;
			if (_r != null && _r.Id > 0)
			{
				if (_r.Id == (short)FamilleComptableEnum.location_materiel_et_vehicule || _r.Id == (short)FamilleComptableEnum.location_bien_immo)
				{
					_rapp.AppendLine("- Famille créée automatiquement par le logiciel");
				}
				else
				{
					ArticleComptableFiltre f2 = new ArticleComptableFiltre();
					f2.IdFamille = (int)_r.Id;
					ArticleComptableList lstA = m_svcFact2018.GetArticleComptableByFiltre(f2);
					if (lstA != null && lstA.Count > 0)
					{
						_rapp.AppendLine("- Famille utilisée par certain article comptable");
					}
					else
					{
						ret = true;
					}
				}
			}
			else
			{
				_rapp.AppendLine("- Famille à supprimer  introuvable (contacter l'assistance si nécessaire) ");
			}
			return ret;
		}
		/// <summary>
		/// The Delete* helpers do nothing for an id of zero or less and return true in every case.
		/// They run no rule of their own; the CheckIfSuppression* methods hold those rules.
		/// </summary>
		public bool DeleteArticleComptable(int _id)
		{
			if (_id > 0)
			{
				m_svcFact2018.DeleteArticleComptableById(_id);
			}
			return true;
		}
		public bool DeleteCompteComptable(short _id)
		{
			if (_id > 0)
			{
				m_svcFact2018.DeleteCompteComptableById(_id);
			}
			return true;
		}
		public bool DeleteModeReglement(short _id)
		{
			if (_id > 0)
			{
				m_svcFact2018.DeleteModeReglementById(_id);
			}
			return true;
		}
		public bool DeleteJournal(short _id)
		{
			if (_id > 0)
			{
				m_svcFact2018.DeleteJournalComptableById(_id);
			}
			return true;
		}
		/// <summary>
		/// Removes the payment's accounting entries before the payment itself, so no entry is left
		/// pointing at a removed payment.
		/// </summary>
		public bool DeleteReglement(int _id)
		{
			if (_id > 0)
			{
				m_svcFact2018.DeleteEcritureComptableByIdReglement(_id);
				m_svcFact2018.DeleteReglementById(_id);
			}
			return true;
		}
		public bool DeleteTauxTva(int _id)
		{
			if (_id > 0)
			{
				m_svcFact2018.DeleteTauxTvaById(_id);
			}
			return true;
		}
		public bool DeleteFamille(int _id)
		{
			if (_id > 0)
			{
				m_svcFact2018.DeleteFamilleComptableById(_id);
			}
			return true;
		}
		public bool DeleteEcriture(int _id)
		{
			if (_id > 0)
			{
				m_svcFact2018.DeleteEcritureComptableById(_id);
			}
			return true;
		}
		#endregion

		/// <summary>
		/// Computes the amount still due on an invoice as net to pay plus the reduction on TTC,
		/// minus all recorded payments. A net of 100, a reduction of 10 and payments of 30 and 20
		/// give 100 + 10 − 50 = 60. Returns 0 when the invoice does not have exactly one footer,
		/// and the result goes negative when payments exceed that total.
		/// </summary>
		public decimal GetMontantRestantAPayerSurFacture(int _idEntete)
		{
			decimal ret = 0;
			FactPied2018Filtre f = new FactPied2018Filtre();
			f.IdFactEntete = _idEntete;
			FactPied2018List lstPied = m_svcFact2018.GetFactPied2018ListByFiltre(f);
			if (lstPied != null && lstPied.Count == 1)
			{
				FactPied2018 pied = lstPied[0];
				ReglementFiltre fReg = new ReglementFiltre();
				fReg.IdFactEntete = _idEntete;
				ReglementList lstReg = m_svcFact2018.GetReglementListByFiltre(fReg);
				decimal totalReg = 0;
				if (lstReg != null && lstReg.Count > 0)
				{
					foreach (Reglement r in lstReg)
					{
						totalReg = totalReg + r.Montant;
					}
				}
				// The reduction is added back because it is part of what the payments are compared
				// against; overpayment shows as a negative result.
				ret = pied.NetAPayer + pied.ReductionSurTTC - totalReg;
			}
			return ret;
		}
		/// <summary>
		/// Returns the payments recorded against one invoice header, or null for an id of zero or
		/// less.
		/// </summary>
		public ReglementList GetListReglementForFacture(int _identete)
		{
			if (_identete > 0)
			{
				ReglementFiltre fReg = new ReglementFiltre();
				fReg.IdFactEntete = _identete;
				return m_svcFact2018.GetReglementListByFiltre(fReg);
			}
			return null;
		}

		#region "Save Facture"
		/// <summary>
		/// Persists a complete invoice and returns its header id. Returns 0 when the invoice,
		/// header or footer is null, or when the header insert returns no id.
		/// </summary>
		public int SaveFacture(Facture2018 _fact)
		{
			int ret = 0;
			if (_fact != null && _fact.FactEntete != null && _fact.FactPied != null)
			{
				// Update path: the header is updated, every stored line is deleted and the current
				// lines are inserted again, then the footer is updated. Lines are inserted as
				// given, so each must already carry this header's id. Leaving the line list empty
				// removes all stored lines.
				if (_fact.FactEntete.Id > 0)
				{
					ret = _fact.FactEntete.Id;
					m_svcFact2018.UpdateFactEntete(_fact.FactEntete);
					m_svcFact2018.DeleteFactLigne2018ByIdFactEntete(_fact.FactEntete.Id);
					if (_fact.FactLignes != null && _fact.FactLignes.Count > 0)
					{
						foreach (FactLigne2018 oL in _fact.FactLignes)
						{
							m_svcFact2018.InsertFactLigne2018(oL);
						}
					}
					m_svcFact2018.UpdateFactPied(_fact.FactPied);
				}
				else
				{
					// Insert path: the new header id is written into the footer and into every
					// line before they are inserted. Lines therefore go in after the header. If
					// the header insert fails, nothing else is written.
					ret = m_svcFact2018.InsertFactEntete(_fact.FactEntete);
					if (ret > 0)
					{
						_fact.FactPied.IdFactEntete = ret;
						if (_fact.FactLignes != null && _fact.FactLignes.Count > 0)
						{
							foreach (FactLigne2018 oL in _fact.FactLignes)
							{
								oL.IdFactEntete = ret;
								m_svcFact2018.InsertFactLigne2018(oL);
							}
						}
						m_svcFact2018.InsertFactPied(_fact.FactPied);
						// Runs only for a new invoice built from a contract. It stamps the
						// contract's lines with the new header id.
						if (_fact.FactEntete.IdMasterEvt > 0)
						{
							m_svcFact2018.UpdateNumEnteteForLigneContrat(_fact.FactEntete.IdMasterEvt, ret);
						}
					}
				}
			}
			return ret;
		}
		/// <summary>
		/// Decides from the invoice status alone. A missing invoice, a draft invoice, a draft
		/// credit note, a quote or a draft deposit invoice may be deleted. Every other status is
		/// refused, with one explanatory line in _rapp.
		/// </summary>
		public bool CheckIfSuppressionFacturePossible(int _identete, StringBuilder _rapp)
		{
			Facture2018 fact = GetFactureCompleteByIdEntete(_identete);
			// An invoice that cannot be loaded counts as deletable. This covers the case where the
			// filters do not return exactly one header and one footer.
			if (fact == null || fact.FactEntete == null)
			{
				return true;
			}
			if (fact.FactEntete.Statut == (short)StatutFactureEnum.FactureBrouillon || fact.FactEntete.Statut == (short)StatutFactureEnum.AvoirBrouillon || fact.FactEntete.Statut == (short)StatutFactureEnum.Devis || fact.FactEntete.Statut == (short)StatutFactureEnum.FactureAcompteBrouillon)
			{
				return true;// les factures provisoire peuvent être modifiées sans restriction
			}
			else if (fact.FactEntete.Statut == (short)StatutFactureEnum.FactureEditee || fact.FactEntete.Statut == (short)StatutFactureEnum.AvoirEditer || fact.FactEntete.Statut == (short)StatutFactureEnum.FactureAcompteEditee)
			{
				_rapp.AppendLine("La facture a déjà été éditée, vous pouvez encore la modifier mais pas la supprimer");
				return false;
			}
			else if (fact.FactEntete.Statut == (short)StatutFactureEnum.FactureDesactivee || fact.FactEntete.Statut == (short)StatutFactureEnum.FactureIntegrerEnCompta || fact.FactEntete.Statut == (short)StatutFactureEnum.FactureAcompteDesactivee)
			{
				_rapp.AppendLine("La facture a déjà été intégrée en comptabilité, suppression impossible");
				return false;
			}
			else if (fact.FactEntete.Statut == (short)StatutFactureEnum.FactureAutoForDesactiveAvoir)
			{
				_rapp.AppendLine("La facture est utilisée pour annuler une facture d'avoir, suppression impossible");
				return false;
			}
			else if (fact.FactEntete.Statut == (short)StatutFactureEnum.FactureAcompteIntegree)
			{
				_rapp.AppendLine("La facture d'acompte a déjà été intégrée en comptabilité, suppression impossible");
				return false;
			}
			else if (fact.FactEntete.Statut == (short)StatutFactureEnum.FactureAcompteIntegreeEtDeduite || fact.FactEntete.Statut == (short)StatutFactureEnum.FactureAcompteIntegreeAvantCbo)
			{
				_rapp.AppendLine("La facture d'acompte est utilisée dans une facture, suppression impossible");
				return false;
			}
			else if (fact.FactEntete.Statut == (short)StatutFactureEnum.AvoirIntegrerEnCompta || fact.FactEntete.Statut == (short)StatutFactureEnum.Avoir_desactiver)
			{
				_rapp.AppendLine("La facture d'avoir a déjà été intégrée en comptabilité, suppression impossible");
				return false;
			}
			else if (fact.FactEntete.Statut == (short)StatutFactureEnum.AvoirAutoForDesactiveFacture)
			{
				_rapp.AppendLine("La facture d'avoir est utilisée pour annuler une facture, suppression impossible");
				return false;
			}
			else
			{
				_rapp.AppendLine("La facture ne peut pas être supprimée, suppression impossible");
				return false;
			}
		}
		/// <summary>
		/// Returns true when no payment exists for the invoice, or when the id is zero or less.
		/// Returns false as soon as one payment exists, so true means the invoice has no payments.
		/// </summary>
		public bool CheckPresenceReglementForFacture(int _identete)
		{
			if (_identete > 0)
			{
				ReglementFiltre fReg = new ReglementFiltre();
				fReg.IdFactEntete = _identete;
				ReglementList lstReg = m_svcFact2018.GetReglementListByFiltre(fReg);
				if (lstReg != null && lstReg.Count > 0)
				{
					return false;
				}
			}
			return true;
		}
		/// <summary>
		/// Cancels an issued invoice. Its header becomes a disabled invoice with nothing left to
		/// settle, then GenereAvoirForDescativeFacture issues a matching credit note and posts it
		/// to the accounts. Always returns true, including for an id of zero or less or an invoice
		/// that cannot be loaded.
		/// </summary>
		public bool DesactiveFactureWithAvoir(int _identete)
		{
			if (_identete > 0)
			{
				Facture2018 oF = GetFactureCompleteByIdEntete(_identete);
				if (oF != null && oF.FactEntete != null)
				{
					oF.FactEntete.Statut = (short)StatutFactureEnum.FactureDesactivee;
					oF.FactEntete.TypeFacture = (short)FactureTypeEnum.Facture;
					oF.FactEntete.RestantARegler = 0;
					m_svcFact2018.UpdateFactEntete(oF.FactEntete);
					GenereAvoirForDescativeFacture(oF);
				}
			}
			return true;
		}

		/// <summary>
		/// Marks a credit note as cancelled (status 14, type 2). It then calls
		/// GenereFactureForDescativeFactureAvoir, so the new document is a reversing invoice.
		/// </summary>
		public bool DesactiveAvoirWithFacture(int _identete)
		{
			if (_identete > 0)
			{
				Facture2018 oF = GetFactureCompleteByIdEntete(_identete);
				if (oF != null && oF.FactEntete != null)
				{
					oF.FactEntete.Statut = (short)StatutFactureEnum.Avoir_desactiver;
					oF.FactEntete.TypeFacture = (short)FactureTypeEnum.Avoir;
					oF.FactEntete.RestantARegler = 0;
					m_svcFact2018.UpdateFactEntete(oF.FactEntete);
					// The reversing invoice is posted with IntegreFactureVenteEnCompta, so its
					// entries mirror those posted for the credit note being cancelled.
					GenereFactureForDescativeFactureAvoir(oF);
				}
			}
			return true;
		}
		/// <summary>
		/// Removes the whole invoice through a single service call; no status check happens here.
		/// </summary>
		public bool DeleteFactureByIdEntete(int _identete)
		{
			if (_identete > 0)
			{
				m_svcFact2018.DeleteFactureByIdEntete(_identete);
			}
			return true;
		}
		/// <summary>
		/// Issues a credit note that mirrors an existing invoice and posts it to the accounts. It
		/// builds a cloned header with a new production number and the current date for creation,
		/// due and issue dates, a footer with the same totals and an explanatory text, and a copy
		/// of every line. Requires header and footer with ids above zero, and always returns true.
		/// </summary>
		public bool GenereAvoirForDescativeFacture(Facture2018 _Oldfact)
		{
			if (_Oldfact != null && _Oldfact.FactEntete != null && _Oldfact.FactEntete.Id > 0
			&& _Oldfact.FactPied != null && _Oldfact.FactPied.Id > 0)
			{
				FactEntete2018 father = (FactEntete2018)_Oldfact.FactEntete.CloneThisFactente();
				father.Id = 0;
				father.Statut = (short)StatutFactureEnum.AvoirAutoForDesactiveFacture;// 15 => supprimé mais lié
				// Drawing a production number advances the shared counter before the insert, so
				// the number is consumed even if the insert fails. The number is an empty string
				// when AppContext is not assigned.
				father.NumFacture = GetNextNumeroDeFactureProd();
				father.TypeFacture = (short)FactureTypeEnum.Avoir;
				father.DateCreation = DateTime.Now;
				father.DateEcheance = DateTime.Now;
				father.DateEdition = DateTime.Now;
				father.RestantARegler = 0;
				int IdFather = m_svcFact2018.InsertFactEntete(father);
				if (IdFather > 0)
				{
					FactPied2018 pied = new FactPied2018();
					pied.IdFactEntete = IdFather;
					pied.FraisExpedition = _Oldfact.FactPied.FraisExpedition;
					pied.TotalReduction = _Oldfact.FactPied.TotalReduction;
					pied.TotalHT = _Oldfact.FactPied.TotalHT;
					pied.TotalTVA = _Oldfact.FactPied.TotalTVA;
					pied.TotalTTC = _Oldfact.FactPied.TotalTTC;
					pied.ReductionSurTTC = _Oldfact.FactPied.ReductionSurTTC;
					pied.AcompteAhrresDejaVerser = _Oldfact.FactPied.AcompteAhrresDejaVerser;
					pied.NetAPayer = _Oldfact.FactPied.NetAPayer;
					// Amounts keep their sign. The credit-note type, not negative amounts, is what
					// makes IntegreAvoirEnCompta post them on the opposite sides.
					pied.TextAvantLigneFacture = "Facture d'avoir, pour annulation de la facture N° " + _Oldfact.FactEntete.NumFacture;
					pied.MentionsLegales = _Oldfact.FactPied.MentionsLegales;
					pied.TextPiedFacture = _Oldfact.FactPied.TextPiedFacture;
					pied.TextDetailsReduction = _Oldfact.FactPied.TextDetailsReduction;
					m_svcFact2018.InsertFactPied(pied);
					FactLigne2018List lstLigneNew = new FactLigne2018List();
					if (_Oldfact.FactLignes != null && _Oldfact.FactLignes.Count > 0)
					{
						FactLigne2018 tmpF;
						foreach (FactLigne2018 l in _Oldfact.FactLignes)
						{
							tmpF = new FactLigne2018();
							tmpF.Id = 0;
							tmpF.IdFactEntete = IdFather;
							tmpF.LibelleLigne = l.LibelleLigne;
							tmpF.IdArticleComptable = l.IdArticleComptable;
							tmpF.IdEvenement = l.IdEvenement;
							tmpF.IdTarifBaseFrequence = l.IdTarifBaseFrequence;
							tmpF.IdTarifBaseType = l.IdTarifBaseType;
							tmpF.MontantUnitaire = l.MontantUnitaire;
							tmpF.Quantite = l.Quantite;
							tmpF.TauxTva = l.TauxTva;
							tmpF.PourcentageReduction = l.PourcentageReduction;
							tmpF.SensOpderationComptable = l.SensOpderationComptable;
							tmpF.CodeComptable = l.CodeComptable;

							tmpF.Article = l.Article;
							m_svcFact2018.InsertFactLigne2018(tmpF);
						}
					}
				}
				// Reloading through GetFactureCompleteByIdEntete fills each line's article and
				// family, which the integration needs to choose accounts. When no invoice or no
				// lines come back, IntegreAvoirEnCompta writes nothing and returns 0.
				Facture2018 newAvoir = GetFactureCompleteByIdEntete(IdFather);
				IntegreAvoirEnCompta(newAvoir);

			}
			return true;
		}
		/// <summary>
		/// Reverses a credit note in the other direction. It builds a cloned header of type Facture
		/// with a new production number, an identical footer with its own text, and copies of the
		/// lines, then posts it with IntegreFactureVenteEnCompta. Unlike the credit-note builder,
		/// it keeps the dates copied from the credit note.
		/// </summary>
		public bool GenereFactureForDescativeFactureAvoir(Facture2018 _Oldfact)
		{
			if (_Oldfact != null && _Oldfact.FactEntete != null && _Oldfact.FactEntete.Id > 0
			&& _Oldfact.FactPied != null && _Oldfact.FactPied.Id > 0)
			{
				FactEntete2018 father = (FactEntete2018)_Oldfact.FactEntete.CloneThisFactente();
				father.Id = 0;
				father.Statut = (short)StatutFactureEnum.FactureAutoForDesactiveAvoir;// 10 => supprimé mais lié
				father.NumFacture = GetNextNumeroDeFactureProd();
				father.TypeFacture = (short)FactureTypeEnum.Facture;
				father.RestantARegler = 0;
				int IdFather = m_svcFact2018.InsertFactEntete(father);
				if (IdFather > 0)
				{
					FactPied2018 pied = new FactPied2018();
					pied.IdFactEntete = IdFather;
					pied.FraisExpedition = _Oldfact.FactPied.FraisExpedition;
					pied.TotalReduction = _Oldfact.FactPied.TotalReduction;
					pied.TotalHT = _Oldfact.FactPied.TotalHT;
					pied.TotalTVA = _Oldfact.FactPied.TotalTVA;
					pied.TotalTTC = _Oldfact.FactPied.TotalTTC;
					pied.ReductionSurTTC = _Oldfact.FactPied.ReductionSurTTC;
					pied.AcompteAhrresDejaVerser = _Oldfact.FactPied.AcompteAhrresDejaVerser;
					pied.NetAPayer = _Oldfact.FactPied.NetAPayer;
					pied.TextAvantLigneFacture = "Facture pour annulation de la facture d'avoir N° " + _Oldfact.FactEntete.NumFacture;
					pied.MentionsLegales = _Oldfact.FactPied.MentionsLegales;
					pied.TextPiedFacture = _Oldfact.FactPied.TextPiedFacture;
					pied.TextDetailsReduction = _Oldfact.FactPied.TextDetailsReduction;
					m_svcFact2018.InsertFactPied(pied);
					FactLigne2018List lstLigne = new FactLigne2018List();
					if (_Oldfact.FactLignes != null && _Oldfact.FactLignes.Count > 0)
					{
						FactLigne2018 tmpF;
						foreach (FactLigne2018 l in _Oldfact.FactLignes)
						{
							tmpF = new FactLigne2018();
							tmpF.Id = 0;
							tmpF.IdFactEntete = IdFather;
							tmpF.LibelleLigne = l.LibelleLigne;
							tmpF.IdArticleComptable = l.IdArticleComptable;
							tmpF.IdEvenement = l.IdEvenement;
							tmpF.IdTarifBaseFrequence = l.IdTarifBaseFrequence;
							tmpF.IdTarifBaseType = l.IdTarifBaseType;
							tmpF.MontantUnitaire = l.MontantUnitaire;
							tmpF.TauxTva = l.TauxTva;
							tmpF.Quantite = l.Quantite;
							tmpF.PourcentageReduction = l.PourcentageReduction;
							tmpF.SensOpderationComptable = l.SensOpderationComptable;
							tmpF.CodeComptable = l.CodeComptable;

							tmpF.Article = l.Article;
							m_svcFact2018.InsertFactLigne2018(tmpF);
						}
					}
				}
				Facture2018 newAvoir = GetFactureCompleteByIdEntete(IdFather);
				IntegreFactureVenteEnCompta(newAvoir);
			}
			return true;
		}
		/// <summary>
		/// Returns the next production invoice number: the counter's prefix followed by the number
		/// zero-padded to NbCaratereCompteur digits. Returns an empty string on any exception,
		/// including when AppContext is not assigned. A stored counter of 41, a width of 6 and a
		/// prefix P give "P000042". Numbers longer than the width are not cut.
		/// </summary>
		public string GetNextNumeroDeFactureProd()
		{
			try
			{
				string ret = "";
				int tailleTotale = m_AppContext.CompteurFacture.NbCaratereCompteur;
				int tailleNombre = 0;
				CompteurFacture cpt = m_svcFact2018.GetCompteurFactureById(1);
				if (cpt != null)
				{
					int idFactPro = cpt.CompteurFactureProd + 1;
					cpt.CompteurFactureProd = idFactPro;
					// The incremented counter is written back before the text is built, so every
					// call consumes a number whether or not the caller keeps it.
					m_svcFact2018.UpdateCompteurFacture(cpt);
					// The length terms cancel out, leaving tailleTotale; the format string is "D"
					// followed by the configured width.
					tailleNombre = idFactPro.ToString("D").Length + (tailleTotale - idFactPro.ToString("D").Length);
					ret = cpt.PrefixeCompteurFactProd + idFactPro.ToString("D" + tailleNombre.ToString());
				}
				return ret;
			}
			catch (Exception)
			{
				return string.Empty;
			}
		}
		/// <summary>
		/// Same scheme for proforma numbers, with a fixed width of 8 and the proforma prefix and
		/// counter. It does not read AppContext.
		/// </summary>
		public string GetNextNumeroDeFactureProvisoire()
		{
			try
			{
				string ret = "";
				int tailleTotale = 8;
				int tailleNombre = 0;
				CompteurFacture cpt = m_svcFact2018.GetCompteurFactureById(1);
				if (cpt != null)
				{
					int idFactPro = cpt.CompteurFactureProforma + 1;
					cpt.CompteurFactureProforma = idFactPro;
					m_svcFact2018.UpdateCompteurFacture(cpt);
					tailleNombre = idFactPro.ToString("D").Length + (tailleTotale - idFactPro.ToString("D").Length);
					ret = cpt.PrefixeCompteurProforma + idFactPro.ToString("D" + tailleNombre.ToString());
				}
				return ret;
			}
			catch (Exception)
			{
				return string.Empty;
			}
		}
		/// <summary>
		/// Same scheme for quotes, with a fixed width of 8 and the quote prefix and counter.
		/// </summary>
		public string GetNextNumeroDeDevis()
		{
			try
			{
				string ret = "";
				int tailleTotale = 8;
				int tailleNombre = 0;
				CompteurFacture cpt = m_svcFact2018.GetCompteurFactureById(1);
				if (cpt != null)
				{
					int idFactPro = cpt.CompteurDevis + 1;
					cpt.CompteurDevis = idFactPro;
					m_svcFact2018.UpdateCompteurFacture(cpt);
					tailleNombre = idFactPro.ToString("D").Length + (tailleTotale - idFactPro.ToString("D").Length);
					ret = cpt.PrefixeCompteurDevis + idFactPro.ToString("D" + tailleNombre.ToString());
				}
				return ret;
			}
			catch (Exception)
			{
				return string.Empty;
			}
		}
		/// <summary>
		/// Loads a full invoice: header, footer, lines with article and complete family, billed
		/// client and seller agency. Returns null unless the filters return exactly one header and
		/// exactly one footer.
		/// </summary>
		public Facture2018 GetFactureCompleteByIdEntete(int _identete)
		{
			Facture2018 ret = null;
			FactEntete2018Filtre f = new FactEntete2018Filtre();
			FactLigne2018Filtre f2 = new FactLigne2018Filtre();
			FactPied2018Filtre f3 = new FactPied2018Filtre();
			f.IdEntete = _identete;
			f3.IdFactEntete = _identete;
			f2.IdFactEntete = _identete;
			FactEntete2018List lstE = m_svcFact2018.GetFactEntete2018ListByFiltre(f);
			FactPied2018List lstP = m_svcFact2018.GetFactPied2018ListByFiltre(f3);
			if (lstE != null && lstE.Count == 1 && lstP != null && lstP.Count == 1)
			{
				ret = new Facture2018();
				ret.FactEntete = lstE[0];
				ret.FactPied = lstP[0];
				ret.FactLignes = m_svcFact2018.GetFactLigne2018ListByFiltre(f2);
				if (ret.FactLignes != null && ret.FactLignes.Count > 0)
				{
					// The article list is cached on the first call that needs it and reused while
					// it is not empty. An article created later in the instance's life does not
					// resolve here.
					if (m_ArticlesComptables == null || m_ArticlesComptables.Count == 0)
					{
						m_ArticlesComptables = m_svcFact2018.GetArticleComptableList(false);
					}
					foreach (FactLigne2018 l in ret.FactLignes)
					{
						// A line whose article id is not in the list ends up with no article and
						// no family. The accounting integration skips such lines.
						l.Article = m_ArticlesComptables.GetById(l.IdArticleComptable);
						if (l.Article != null)
						{
							l.Article.Famille = GetFamilleCompleteForArticle(l.Article);
						}
					}
				}
				// The client and agency are looked up whether or not the invoice has lines.
				ret.Client = m_svcClient.GetClientById(ret.FactEntete.IdClientFacturer);
				ret.AgenceVendeur = m_svcAgence.GetAgenceByIdAgence(ret.FactEntete.IdAgenceVendeur);
			}
			return ret;
		}
		/// <summary>
		/// Maps a saved invoice, with header and footer ids above zero, to report data for
		/// printing. The data covers number, template, currency, logo, parties, texts, totals, one
		/// report line per invoice line, and the linked deposit invoices. Otherwise it appends an
		/// error line to _rapp and returns null.
		/// </summary>
		public RapportData PreparePrintableFacture(Facture2018 _f, StringBuilder _rapp, bool _estProforma, short _idModeleEdition)
		{
			if (_f != null && _f.FactEntete != null && _f.FactEntete.Id > 0
			&& _f.FactPied != null && _f.FactPied.Id > 0)
			{
				// Settings are loaded only when none are assigned, and they are kept for later
				// calls on this instance.
				if (m_AppContext == null)
				{
					m_AppContext = m_svcParam.GetParametrageGeneralById((short)EnumParametrageGeneral.AppContext);
				}

				FactLigne2018List lstLigne = _f.FactLignes;
				RapportData rapport = new RapportData();
				LigneRapport ligne = new LigneRapport();
				rapport.ListeLigneRapport = new LigneRapportList();
				rapport.DeviseLibelleLettre = DeviseEnumTools.GetLibelleCourtLettre(m_AppContext.Devise);
				rapport.DeviseLibelleSymbol = DeviseEnumTools.GetLibelleCourtSymbole(m_AppContext.Devise);
				if (_estProforma)
				{
					// Proforma printing reuses the stored number when it is not empty. Otherwise
					// it draws a fresh proforma number, which advances that counter on every such
					// print.
					if (_f.FactEntete.NumFacture != "")
					{
						rapport.NumFacture = "Proforma " + _f.FactEntete.NumFacture;
					}
					else
					{
						rapport.NumFacture = "Proforma " + GetNextNumeroDeFactureProvisoire();
					}
				}
				else
				{
					rapport.NumFacture = _f.FactEntete.NumFacture;
				}

				// Template choice: the requested model id is kept when it is one of the four
				// versions for the document type, and falls back to version 1 otherwise. Invoices
				// and deposit invoices share the invoice templates and the "Net à Payer" label.
				if (_f.FactEntete.TypeFacture == (short)FactureTypeEnum.Facture)
				{
					rapport.LibelleTotal = "Net à Payer";
					if (_idModeleEdition == (int)EditionTypeEnum.Facture2018_v1)
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v1;
					}
					else if(_idModeleEdition == (int)EditionTypeEnum.Facture2018_v2)
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v2;
					}
					else if(_idModeleEdition == (int)EditionTypeEnum.Facture2018_v3)
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v3;
					}
					else if(_idModeleEdition == (int)EditionTypeEnum.Facture2018_v4)
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v4;
					}
					else
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v1;
					}
				}
				else if (_f.FactEntete.TypeFacture == (short)FactureTypeEnum.FactureAcompte)
				{
					rapport.LibelleTotal = "Net à Payer";
					if (_idModeleEdition == (int)EditionTypeEnum.Facture2018_v1)
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v1;
					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Facture2018_v2)
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v2;
					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Facture2018_v3)
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v3;
					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Facture2018_v4)
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v4;
					}
					else
					{
						rapport.TypeRapport = EditionTypeEnum.Facture2018_v1;
					}
				}
				else if (_f.FactEntete.TypeFacture == (short)FactureTypeEnum.Avoir)
				{
					// Credit notes use their own templates and print "Net à Déduire" as the total
					// label.
					rapport.LibelleTotal = "Net à Déduire";
					if (_idModeleEdition == (int)EditionTypeEnum.Avoir2018_v1)
					{
						rapport.TypeRapport = EditionTypeEnum.Avoir2018_v1;
					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Avoir2018_v2)
					{
						rapport.TypeRapport = EditionTypeEnum.Avoir2018_v2;
					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Avoir2018_v3)
					{
						rapport.TypeRapport = EditionTypeEnum.Avoir2018_v3;
					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Avoir2018_v4)
					{
						rapport.TypeRapport = EditionTypeEnum.Avoir2018_v4;
					}
					else
					{
						rapport.TypeRapport = EditionTypeEnum.Avoir2018_v1;
					}
				}
				else if (_f.FactEntete.TypeFacture == (short)FactureTypeEnum.Devis)
				{
					rapport.LibelleTotal = "Net à Payer";
					if (_idModeleEdition == (int)EditionTypeEnum.Devis2018_v1)
					{
						rapport.TypeRapport = EditionTypeEnum.Devis2018_v1;

					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Devis2018_v2)
					{
						rapport.TypeRapport = EditionTypeEnum.Devis2018_v2;

					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Devis2018_v3)
					{
						rapport.TypeRapport = EditionTypeEnum.Devis2018_v3;

					}
					else if (_idModeleEdition == (int)EditionTypeEnum.Devis2018_v4)
					{
						rapport.TypeRapport = EditionTypeEnum.Devis2018_v4;
					}
					else
					{
						rapport.TypeRapport = EditionTypeEnum.Devis2018_v1;
					}
				}
				// The contract number is printed in two fields from the same header id. It reads 0
				// for an invoice not built from a contract.
				rapport.ImageLogoByte = m_AppContext.ImageLogoByte;
				rapport.NumMasterContratLocation = _f.FactEntete.IdMasterEvt.ToString();
				rapport.DateCreationFacture = _f.FactEntete.DateCreation;
				rapport.DateEcheanceFacture = _f.FactEntete.DateEcheance;
				rapport.CoordonneesAgence = _f.FactEntete.CoordonneeAgenceSurFacture;
				rapport.CoordonneesClient = _f.FactEntete.CoordonneeClientSurFacture;
				rapport.TextAvantLigneFacture = _f.FactPied.TextAvantLigneFacture;
				rapport.TextPiedFacture = _f.FactPied.TextPiedFacture;
				rapport.MentionLegales = _f.FactPied.MentionsLegales;
				rapport.TextDetailsReduction = _f.FactPied.TextDetailsReduction;
				rapport.NumContratLier = _f.FactEntete.IdMasterEvt.ToString();
				rapport.TotalHT = _f.FactPied.TotalHT;
				rapport.TotalTVA = _f.FactPied.TotalTVA;
				rapport.TotalTTC = _f.FactPied.TotalTTC;
				rapport.NetAPayer = _f.FactPied.NetAPayer;
				rapport.FraisExpedition = _f.FactPied.FraisExpedition;
				rapport.ReductionSurTTC = _f.FactPied.ReductionSurTTC;
				rapport.AcompteAhrresDejaVerser = _f.FactPied.AcompteAhrresDejaVerser;

				#region "Start Ajout récap tva dicoDetailsTauxTva"
				rapport.DicoDetailsTauxTva = new Dictionary<decimal, decimal>();
				rapport.DicoDetailsTauxTva.Add(5.5m, 200);
				rapport.DicoDetailsTauxTva.Add(19.6m, 100);
				rapport.DicoDetailsTauxTva.Add(20, 20.5m);
				#endregion

				// Each line's Article supplies the printed article code, so the lines must come
				// with their articles loaded, as GetFactureCompleteByIdEntete provides.
				if (lstLigne != null && lstLigne.Count > 0)
				{
					foreach (FactLigne2018 il in lstLigne)
					{
						ligne = new LigneRapport();
						ligne.CodeArticle = il.Article.CodeArticle;
						ligne.Designation = il.LibelleLigne;
						ligne.TauxTVA = il.TauxTva;
						ligne.PourcentageRemise = il.PourcentageReduction;
						ligne.Quantite = il.Quantite;

						ligne.PrixUnitaireHT = il.MontantUnitaire;
						ligne.TotalLigneHT = il.TotalLigneHT;

						rapport.ListeLigneRapport.Add(ligne);
					}
				}

				// For each deposit invoice id kept on the footer, a sentence naming its number is
				// added when exactly one header matches. Ids that match nothing add no text, and
				// no text at all leaves the field unset.
				if (_f.FactPied.LstIdFactAcompte.Count > 0)
				{
					FactEntete2018Filtre f;
					StringBuilder sb = new StringBuilder();
					foreach (int idEnteteAcompte in _f.FactPied.LstIdFactAcompte)
					{
						f = new FactEntete2018Filtre();
						f.IdEntete = idEnteteAcompte;
						FactEntete2018List lstEnte = m_svcFact2018.GetFactEntete2018ListByFiltre(f);
						if (lstEnte != null && lstEnte.Count == 1)
						{
							sb.AppendLine("Acompte lié à la facture d'acompte n° " + lstEnte[0].NumFacture);
						}
					}
					if (sb.Length > 0)
					{
						rapport.TextFactureAcompteLier = sb.ToString();
					}
				}
				return rapport;
			}
			else
			{
				_rapp.AppendLine("Impression impossible,code erreur : PreparePrintableFacture() => entete ou pied de facture null");
				return null;
			}
		}
		/// <summary>
		/// Creates a deposit invoice for the amount already paid on a saved invoice and returns its
		/// new header id. Returns 0 when the source header or footer is missing or unsaved. The
		/// header is a clone with a new production number, issued deposit-invoice status and type
		/// FactureAcompte.
		/// </summary>
		public int CreateFactureAcompte(Facture2018 _newFact, Reglement _Reglement = null)
		{
			if (_newFact != null && _newFact.FactEntete != null && _newFact.FactEntete.Id > 0
			&& _newFact.FactPied != null && _newFact.FactPied.Id > 0)
			{
				FactEntete2018 father = (FactEntete2018)_newFact.FactEntete.CloneThisFactente();
				father.Id = 0;
				father.Statut = (short)StatutFactureEnum.FactureAcompteEditee;// 8 => facture acompte
				father.NumFacture = GetNextNumeroDeFactureProd();
				father.TypeFacture = (short)FactureTypeEnum.FactureAcompte;
				// The creation date is the given payment's date when a payment is passed, and the
				// current time otherwise.
				if (_Reglement != null && _Reglement.DateReglement != null)
				{
					father.DateCreation = _Reglement.DateReglement;
				}
				else
				{
					father.DateCreation = DateTime.Now;
				}

				int IdFather = m_svcFact2018.InsertFactEntete(father);
				if (IdFather > 0)
				{
					// The footer sets HT, TTC and net to pay all equal to the deposit amount, with
					// VAT 0: a deposit of 300 gives 300 HT, 0 VAT and 300 TTC.
					FactPied2018 pied = new FactPied2018();
					pied.IdFactEntete = IdFather;
					pied.FraisExpedition = 0;
					pied.TotalReduction = 0;
					pied.TotalHT = _newFact.FactPied.AcompteAhrresDejaVerser;
					pied.TotalTVA = 0;
					pied.TotalTTC = _newFact.FactPied.AcompteAhrresDejaVerser;
					pied.AcompteAhrresDejaVerser = 0;
					pied.NetAPayer = _newFact.FactPied.AcompteAhrresDejaVerser;
					pied.TextAvantLigneFacture = "Facture d'acompte associée à la facture n°" + _newFact.FactEntete.NumFacture;
					pied.MentionsLegales = _newFact.FactPied.MentionsLegales;
					pied.TextPiedFacture = _newFact.FactPied.TextPiedFacture;
					m_svcFact2018.InsertFactPied(pied);
					FactLigne2018List lstLigneNew = new FactLigne2018List();
					// Exactly one line is written: quantity 1 at the deposit amount, on the
					// software's deposit article, credit side, account code "0", with no Article
					// object attached.
					FactLigne2018 tmpF = new FactLigne2018();
					tmpF.Id = 0;
					tmpF.IdFactEntete = IdFather;
					tmpF.LibelleLigne = "Versement d'acompte";
					tmpF.IdArticleComptable = (int)ArticleComptableEnum.AcompteFacture; // Versement d'acompte
					tmpF.IdEvenement = 0;
					tmpF.IdTarifBaseFrequence = 0;
					tmpF.IdTarifBaseType = 0;
					tmpF.MontantUnitaire = _newFact.FactPied.AcompteAhrresDejaVerser;
					tmpF.Quantite = 1;
					tmpF.PourcentageReduction = 0;
					tmpF.SensOpderationComptable = (short)SensOperationComptableEnum.Credit;
					tmpF.CodeComptable = "0";
					tmpF.Article = null;
					m_svcFact2018.InsertFactLigne2018(tmpF);
				}
				return IdFather;
			}
			return 0;
		}
		/// <summary>
		/// After a main invoice is removed, every deposit invoice listed on its footer whose status
		/// is integrated-and-deducted goes back to integrated. Nothing happens unless the invoice
		/// still has exactly one footer, so the call must come before the footer is deleted.
		/// </summary>
		public void LibereFactureAcompteSuiteSuppressionFacturePrincipale(int _idEntete)
		{
			//acompte
			if (_idEntete > 0)
			{
				FactPied2018Filtre f = new FactPied2018Filtre();
				f.IdFactEntete = _idEntete;
				FactPied2018List lstpied = m_svcFact2018.GetFactPied2018ListByFiltre(f);
				if (lstpied != null && lstpied.Count == 1)
				{
					FactPied2018 pied = lstpied[0];
					if (pied.LstIdFactAcompte.Count > 0)
					{
						FactEntete2018List lstEnt;
						FactEntete2018 tmp;
						FactEntete2018Filtre fKey = new FactEntete2018Filtre();
						// One filter object is reused for every id; only IdEntete changes between
						// queries.
						foreach (int idEntKey in pied.LstIdFactAcompte)
						{
							tmp = null;
							fKey.IdEntete = idEntKey;
							lstEnt = m_svcFact2018.GetFactEntete2018ListByFiltre(fKey);
							if (lstEnt != null && lstEnt.Count == 1)
							{
								tmp = lstEnt[0];
								// Deposit invoices in any other status are left as they are.
								if (tmp.Statut == (short)StatutFactureEnum.FactureAcompteIntegreeEtDeduite)
								{
									tmp.Statut = (short)StatutFactureEnum.FactureAcompteIntegree;// 5 = facture définitive
									m_svcFact2018.UpdateFactEntete(tmp);
								}
							}
						}
					}
				}
			}
		}
		/// <summary>
		/// Builds the invoice export report, one row per header returned by the filter. Each row
		/// carries the client label, number, TTC amount, amount left to pay, payments, dates and
		/// status label. Clients and payments are loaded in full once and matched in memory, and
		/// _rapp is never written.
		/// </summary>
		public RapportData PrepareRapportExportFactEntete(FactEntete2018Filtre _f, StringBuilder _rapp)
		{
			RapportData rapport = new RapportData();
			LigneRapport ligne = new LigneRapport();
			rapport.ListeLigneRapport = new LigneRapportList();
			rapport.TypeRapport = EditionTypeEnum.ExportFactEntete;

			FactEntete2018List lstFEnt = m_svcFact2018.GetFactEntete2018ListByFiltre(_f);
			if (lstFEnt != null && lstFEnt.Count > 0)
			{
				ClientList lstClient = m_svcClient.GetClientList();
				Client tmpC = null;
				if (lstClient == null)
				{
					lstClient = new ClientList();
				}

				ReglementList lstReg = m_svcFact2018.GetReglementList();
				ReglementList lstFilReg = new ReglementList();
				if (lstReg == null)
				{
					lstReg = new ReglementList();
				}

				foreach (FactEntete2018 f in lstFEnt)
				{
					ligne = new LigneRapport();
					ligne.StrClientFacture = string.Empty;
					tmpC = lstClient.GetById(f.IdClientFacturer);
					if (tmpC != null)
					{
						ligne.StrClientFacture = tmpC.Libelle;
					}
					ligne.NumFacture = f.NumFacture;
					ligne.MontantFactureTTC = f.MontantFacture;
					ligne.RestantAReglerFacture = f.RestantARegler;
					// Disabled documents, and documents created to cancel another one, are shown
					// with nothing left to pay, whatever value is stored.
					if (f.Statut == (short)StatutFactureEnum.Avoir_desactiver
					|| f.Statut == (short)StatutFactureEnum.AvoirAutoForDesactiveFacture
					|| f.Statut == (short)StatutFactureEnum.FactureAcompteDesactivee
					|| f.Statut == (short)StatutFactureEnum.FactureAutoForDesactiveAvoir
					|| f.Statut == (short)StatutFactureEnum.FactureDesactivee)
					{
						ligne.RestantAReglerFacture = 0;
					}
					ligne.StrReglementsForFacture = string.Empty;
					lstFilReg.Clear();
					if (lstReg != null)
					{
						lstFilReg = lstReg.GetByIdFactEntete(f.Id);
					}

					// Payments are joined one per line as the mode's short label and the amount,
					// e.g. "label : 12.50", with the decimal separator of the current culture.
					// Each payment must carry its ModeReglement.
					if (lstFilReg.Count > 0)
					{
						int i = 1;
						foreach (Reglement r in lstFilReg)
						{
							if (i > 1)
							{
								ligne.StrReglementsForFacture = ligne.StrReglementsForFacture + Environment.NewLine;
							}
							ligne.StrReglementsForFacture = ligne.StrReglementsForFacture + r.ModeReglement.LibelleCourt;
							ligne.StrReglementsForFacture = ligne.StrReglementsForFacture + " : " + r.Montant.ToString("0.00");
							i++;
						}
					}
					ligne.DateCreationFacture = f.DateCreation;
					ligne.DateEcheanceFacture = f.DateEcheance;
					ligne.DateEditionFacture = f.DateEdition;
					ligne.StrStatutFacture = StatutFactureEnumTools.GetLibelle(f.Statut);
					rapport.ListeLigneRapport.Add(ligne);
				}
			}

			return rapport;
		}
		/// <summary>
		/// Builds the accounting-entry export. Entries returned by the filter are reordered so that
		/// entries sharing an entry number follow each other, in the order the numbers first
		/// appear. When AddDetailLigne411 is set, Clients (41100000) and VAT entries with no
		/// payment id are merged per operation by RegroupeLigne411etTva.
		/// </summary>
		public RapportData PrepareRapportExportEcriture(EcritureComptableFiltre _f, StringBuilder _rapp)
		{
			bool AddDetailLigne411 = false;
			RapportData rapport = new RapportData();
			LigneRapport ligne = new LigneRapport();
			rapport.ListeLigneRapport = new LigneRapportList();
			rapport.TypeRapport = EditionTypeEnum.ExportEcritureComptable;
			EcritureComptableList lstE = m_svcFact2018.GetEcritureComptableListByFiltre(_f);
			// VAT rates are cached and replaced by an empty list when unavailable, so the account
			// test never runs on a null list.
			if (m_Tvas == null || m_Tvas.Count == 0)
			{
				m_Tvas = m_svcFact2018.GetTauxTVAList();
			}
			if (m_Tvas == null)
			{
				m_Tvas = new TauxTVAList();
			}
			List<string> lstNumOperation = new List<string>();
			if (lstE != null && lstE.Count > 0)
			{
				foreach (EcritureComptable e in lstE)
				{
					// Collects the distinct entry numbers in order of first appearance. Entries
					// numbered 1, 2, 1, 3 give the order 1, 2, 3, and the output holds both
					// entries numbered 1, then 2, then 3.
					if (!lstNumOperation.Contains(e.NumEcriture))
					{
						lstNumOperation.Add(e.NumEcriture);
					}
				}
				if (lstNumOperation.Count > 0)
				{
					EcritureComptableList lstTmpEcri = new EcritureComptableList();
					LigneRapportList lst;
					foreach (string numOpe in lstNumOperation)
					{
						// Each pass rescans the whole entry list for one number, so the work grows
						// with numbers × entries.
						lstTmpEcri.Clear();
						foreach (EcritureComptable e in lstE)
						{
							if (e.NumEcriture == numOpe)
							{
								if (AddDetailLigne411)
								{
									if ((e.IdReglement == 0 && e.CodeComptable == "41100000")
									|| (e.IdReglement == 0 && m_Tvas.IsCompteComptableInList(e.CodeComptable)))
									{
										lstTmpEcri.Add(e);
									}
									else
									{
										ligne = new LigneRapport();
										ligne.NumEcriture = e.NumEcriture;
										ligne.LibelleOperation = e.LibelleOperation;
										ligne.Debit = e.Debit;
										ligne.Credit = e.Credit;
										ligne.CodeComptable = e.CodeComptable;
										ligne.ReferencePiece = e.ReferencePiece;
										ligne.CodeJournal = e.CodeJournal;
										ligne.DateEcriture = e.DateEcriture;
										ligne.IdClient = e.IdClient;
										rapport.ListeLigneRapport.Add(ligne);
									}
								}
								else
								{
									ligne = new LigneRapport();
									ligne.NumEcriture = e.NumEcriture;
									ligne.LibelleOperation = e.LibelleOperation;
									ligne.Debit = e.Debit;
									ligne.Credit = e.Credit;
									ligne.CodeComptable = e.CodeComptable;
									ligne.ReferencePiece = e.ReferencePiece;
									ligne.CodeJournal = e.CodeJournal;
									ligne.DateEcriture = e.DateEcriture;
									ligne.IdClient = e.IdClient;
									rapport.ListeLigneRapport.Add(ligne);
								}
							}
						}
						if (AddDetailLigne411)
						{
							lst = RegroupeLigne411etTva(lstTmpEcri);
							if (lst != null && lst.Count > 0)
							{
								foreach (LigneRapport l in lst)
								{
									ligne = new LigneRapport();
									ligne.NumEcriture = l.NumEcriture;
									ligne.LibelleOperation = l.LibelleOperation;
									ligne.Debit = l.Debit;
									ligne.Credit = l.Credit;
									ligne.CodeComptable = l.CodeComptable;
									ligne.ReferencePiece = l.ReferencePiece;
									ligne.CodeJournal = l.CodeJournal;
									ligne.DateEcriture = l.DateEcriture;
									ligne.IdClient = l.IdClient;
									rapport.ListeLigneRapport.Add(ligne);
								}
							}
						}
					}
				}
			}
			return rapport;
		}
		/// <summary>
		/// Merges the entries of one operation. All 41100000 entries become one line titled "Vente
		/// bien et services" with the summed debit and credit. Each VAT-rate account with entries
		/// becomes one line with its own sums. Descriptive fields come from the first merged entry,
		/// and the client number is appended to the title when it is above zero.
		/// </summary>
		private LigneRapportList RegroupeLigne411etTva(EcritureComptableList _tmpLstLigneARegrouper)
		{
			LigneRapportList ret = new LigneRapportList();
			if (m_Tvas == null || m_Tvas.Count == 0)
			{
				m_Tvas = m_svcFact2018.GetTauxTVAList();
			}
			if (m_Tvas == null)
			{
				m_Tvas = new TauxTVAList();
			}
			if (_tmpLstLigneARegrouper != null && _tmpLstLigneARegrouper.Count > 0)
			{
				EcritureComptableList lstTmpCom411 = new EcritureComptableList();
				EcritureComptableList lstTmpTva = new EcritureComptableList();
				decimal tmpTotalDebitCom = 0;
				decimal tmpTotalCreditCom = 0;
				decimal tmpTotalDebitTva = 0;
				decimal tmpTotalCreditTva = 0;
				LigneRapport ligne = new LigneRapport();
				// ON ISOLE LES LIGNES DU TYPE 41100000
				foreach (EcritureComptable e in _tmpLstLigneARegrouper)
				{
					if (e.CodeComptable == "41100000")
					{
						tmpTotalDebitCom = tmpTotalDebitCom + e.Debit;
						tmpTotalCreditCom = tmpTotalCreditCom + e.Credit;
						lstTmpCom411.Add(e);
					}
					// The two tests are independent, so an entry whose code matched both groups
					// would be counted in each.
					if (m_Tvas.IsCompteComptableInList(e.CodeComptable))
					{
						lstTmpTva.Add(e);
					}
				}
				if (lstTmpCom411.Count > 0)
				{
					ligne = new LigneRapport();
					ligne.NumEcriture = lstTmpCom411[0].NumEcriture;
					ligne.LibelleOperation = "Vente bien et services";
					ligne.Debit = tmpTotalDebitCom;
					ligne.Credit = tmpTotalCreditCom;
					ligne.CodeComptable = lstTmpCom411[0].CodeComptable;
					ligne.ReferencePiece = lstTmpCom411[0].ReferencePiece;
					ligne.CodeJournal = lstTmpCom411[0].CodeJournal;
					ligne.DateEcriture = lstTmpCom411[0].DateEcriture;
					ligne.IdClient = lstTmpCom411[0].IdClient;
					if (lstTmpCom411[0].IdClient > 0)
					{
						ligne.LibelleOperation = ligne.LibelleOperation + " - Client n°" + lstTmpCom411[0].IdClient.ToString();
					}
					ret.Add(ligne);
				}
				if (lstTmpTva.Count > 0)
				{
					EcritureComptableList lstLignesTauxTva = null;
					// VAT lines follow the order of the rate list, not the order of the entries.
					if (m_Tvas.Count > 0)
					{
						foreach (TauxTVA tva in m_Tvas)
						{
							tmpTotalDebitTva = 0;
							tmpTotalCreditTva = 0;
							lstLignesTauxTva = ExtractLignesTauxTvaForCodeComptable(lstTmpTva, tva.CodeComptable);
							if (lstLignesTauxTva != null && lstLignesTauxTva.Count > 0)
							{
								EcritureComptableList tmpEcritTva = new EcritureComptableList();
								foreach (EcritureComptable e in lstLignesTauxTva)
								{
									tmpTotalDebitTva = tmpTotalDebitTva + e.Debit;
									tmpTotalCreditTva = tmpTotalCreditTva + e.Credit;
									tmpEcritTva.Add(e);
								}
								if (tmpEcritTva.Count > 0)
								{
									ligne = new LigneRapport();
									ligne.NumEcriture = tmpEcritTva[0].NumEcriture;
									ligne.LibelleOperation = "Tva collectée " + tva.Taux2Decimal;
									ligne.Debit = tmpTotalDebitTva;
									ligne.Credit = tmpTotalCreditTva;
									ligne.CodeComptable = tmpEcritTva[0].CodeComptable;
									ligne.ReferencePiece = tmpEcritTva[0].ReferencePiece;
									ligne.CodeJournal = tmpEcritTva[0].CodeJournal;
									ligne.DateEcriture = tmpEcritTva[0].DateEcriture;
									ligne.IdClient = tmpEcritTva[0].IdClient;

									if (tmpEcritTva[0].IdClient > 0)
									{
										ligne.LibelleOperation = ligne.LibelleOperation + " - Client n°" + tmpEcritTva[0].IdClient.ToString();
									}
									ret.Add(ligne);
								}
							}
						}
					}
				}
			}
			return ret;
		}
		/// <summary>
		/// Returns the entries whose account code equals the given code, in their original order.
		/// Returns an empty list for a null or empty list, or when the code is the empty string.
		/// </summary>
		public EcritureComptableList ExtractLignesTauxTvaForCodeComptable(EcritureComptableList lstLigne, string _CodeComptable)
		{
			EcritureComptableList ret = new EcritureComptableList();
			if (lstLigne != null && lstLigne.Count > 0 && _CodeComptable != string.Empty)
			{
				foreach (EcritureComptable e in lstLigne)
				{
					if (e.CodeComptable == _CodeComptable)
					{
						ret.Add(e);
					}
				}
			}
			return ret;
		}
		/// <summary>
		/// Posts a sale invoice to the accounts and returns the number of entries written. Returns
		/// 0 when nothing applies and -2 when an exception occurs. Needs a saved header, a footer
		/// and lines whose Article.Famille is filled, as GetFactureCompleteByIdEntete provides.
		/// </summary>
		public int IntegreFactureVenteEnCompta(Facture2018 _fact)
		{
			//Integration des écritures réelles
			try
			{
				if (_fact != null && _fact.FactEntete != null && _fact.FactPied != null && _fact.FactLignes != null)
				{
					if (_fact.FactEntete.Id > 0 && _fact.FactLignes.Count > 0)
					{
						EcritureComptableList lstE = new EcritureComptableList();
						EcritureComptable tmpEcr = null;
						FamilleComptable tmpFam = null;
						if (m_FamilleComptables == null || m_FamilleComptables.Count == 0)
						{
							m_FamilleComptables = m_svcFact2018.GetFamilleComptableList();
						}
						if (m_Tvas == null || m_Tvas.Count == 0)
						{
							m_Tvas = m_svcFact2018.GetTauxTVAList();
						}
						// Line HT amounts are summed per family id, kept separately for families
						// of operation type 4 and type 2. Lines of other types, or without article
						// or family, produce no entries. Two lines of 100 and 50 in the same
						// type-2 family give one total of 150.
						Dictionary<short, decimal> dicoFamilleDetailCom = new Dictionary<short, decimal>();
						Dictionary<short, decimal> dicoFamilleDetailTva = new Dictionary<short, decimal>();
						decimal tvaDetailLigne = 0;
						TauxTVA tvaDetailLigneTx = null;
						foreach (FactLigne2018 l in _fact.FactLignes)
						{
							if (l.Article != null && l.Article.Famille != null)
							{
								switch (l.Article.Famille.IdTypeOperationComptable) //1=>stock,2=>vente courante,3=>prestation de service,4=>compte de passage
								{
									case 4://Compte de passage => HT //1 poour Detail famille 411100000
										if (dicoFamilleDetailCom.ContainsKey(l.Article.Famille.Id))
										{
											dicoFamilleDetailCom[l.Article.Famille.Id] = dicoFamilleDetailCom[l.Article.Famille.Id] + l.TotalLigneHT;
										}
										else
										{
											dicoFamilleDetailCom.Add(l.Article.Famille.Id, l.TotalLigneHT);
										}
										break;
									case 2://Vente courante => Famille 411200000 & HT  & TVA ET TTC
										if (dicoFamilleDetailTva.ContainsKey(l.Article.Famille.Id))
										{
											dicoFamilleDetailTva[l.Article.Famille.Id] = dicoFamilleDetailTva[l.Article.Famille.Id] + l.TotalLigneHT;
										}
										else
										{
											dicoFamilleDetailTva.Add(l.Article.Famille.Id, l.TotalLigneHT);
										}
										break;
									case 1://vente d'un element de stock => rien
									case 3://vente de prestation de service => rien
									default:
										break;
								}
							}
						}
						tvaDetailLigne = 0;
						tvaDetailLigneTx = null;
						// Each family total gives three entries under the invoice header. The
						// product account is credited with the HT total, Clients 41100000 is
						// debited with HT plus VAT, and the rate's VAT account is credited with
						// VAT = HT × rate / 100. For 150 at rate 20 that is 150 credit, 180 debit
						// and 30 credit, which balance.
						foreach (var key in dicoFamilleDetailTva)
						{
							tmpFam = m_FamilleComptables.GetById(key.Key);
							// Families missing from the cache or without an attached account are
							// skipped. The family's Journal must also be attached, because its
							// code is read for each entry; a missing journal raises an exception
							// that the catch turns into -2.
							if (tmpFam != null && tmpFam.Compte != null)
							{
								tvaDetailLigneTx = m_Tvas.GetById(tmpFam.IdTauxTva);
								if (tvaDetailLigneTx != null)
								{
									tvaDetailLigne = key.Value * tvaDetailLigneTx.Taux / 100;
								}
								else
								{
									tvaDetailLigneTx = new TauxTVA();
								}

								// ECRITURE 70600000 TOTAL PRODUIT DE VENTE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tmpFam.Compte.Id;
								tmpEcr.CodeComptable = tmpFam.Compte.CodeComptable;
								tmpEcr.Credit = key.Value;
								tmpEcr.Debit = 0;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								// The entry number is the header id, so every entry of one invoice
								// shares it. The export groups entries by this number.
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = tmpFam.Compte.Libelle + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 411 TOTAL PRODUIT DE VENTE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
								tmpEcr.CodeComptable = "41100000";
								tmpEcr.Credit = 0;
								tmpEcr.Debit = key.Value + tvaDetailLigne;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = tmpFam.Compte.Libelle + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 443 TVA COLLECTÉE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tvaDetailLigneTx.IdCompteComptable;
								tmpEcr.CodeComptable = tvaDetailLigneTx.CodeComptable;
								tmpEcr.Credit = tvaDetailLigne;
								tmpEcr.Debit = 0;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "TVA collectée " + tvaDetailLigneTx.Taux2Decimal + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);
							}
						}

						// Type-4 families are posted with the same three entries, same sides and
						// same VAT rule as type-2 families.
						foreach (var key in dicoFamilleDetailCom)
						{
							tmpFam = m_FamilleComptables.GetById(key.Key);
							if (tmpFam != null && tmpFam.Compte != null)
							{
								tvaDetailLigneTx = m_Tvas.GetById(tmpFam.IdTauxTva);
								if (tvaDetailLigneTx != null)
								{
									tvaDetailLigne = key.Value * tvaDetailLigneTx.Taux / 100;
								}
								else
								{
									tvaDetailLigneTx = new TauxTVA();
								}

								// ECRITURE 70600000 PRODUIT DE VENTE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tmpFam.Compte.Id;
								tmpEcr.CodeComptable = tmpFam.Compte.CodeComptable;
								tmpEcr.Credit = key.Value;
								tmpEcr.Debit = 0;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = tmpFam.Compte.Libelle + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 411 PRODUIT DE VENTE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
								tmpEcr.CodeComptable = "41100000";
								tmpEcr.Credit = 0;
								tmpEcr.Debit = key.Value + tvaDetailLigne;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = tmpFam.Compte.Libelle + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 443 TVA COLLECTÉE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tvaDetailLigneTx.IdCompteComptable;
								tmpEcr.CodeComptable = tvaDetailLigneTx.CodeComptable;
								tmpEcr.Credit = tvaDetailLigne;
								tmpEcr.Debit = 0;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "TVA collectée " + tvaDetailLigneTx.Taux2Decimal + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);
							}
						}

						// ECRITURES EXPEDITION FACTURE
						if (_fact.FactPied.FraisExpedition > 0)
						{
							JournalComptable jVente = null;
							if (m_JournalComptables != null && m_JournalComptables.Count > 0)
							{
								jVente = m_JournalComptables.GetById((int)JournalComptableEnum.journal_des_ventes);
							}
							if (jVente == null)
							{
								jVente = new JournalComptable();
								jVente.CodeJournal = "VE";
							}
							tmpEcr = new EcritureComptable();
							tmpEcr.Id = 0;
							tmpEcr.IdCompte = (int)CompteComptableEnum.Port_et_livraison;
							tmpEcr.CodeComptable = "70850000";// ports et frais accessoires
							tmpEcr.Credit = _fact.FactPied.FraisExpedition;
							tmpEcr.Debit = 0;
							tmpEcr.IdFactEntete = _fact.FactEntete.Id;
							tmpEcr.IdJournal = (int)JournalComptableEnum.journal_des_ventes;
							tmpEcr.CodeJournal = jVente.CodeJournal;
							tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
							tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
							tmpEcr.LibelleOperation = "Ports et frais accessoires - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
							tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
							tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
							lstE.Add(tmpEcr);

							tmpEcr = new EcritureComptable();
							tmpEcr.Id = 0;
							tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
							tmpEcr.CodeComptable = "41100000";
							tmpEcr.Credit = 0;
							tmpEcr.Debit = _fact.FactPied.FraisExpedition;
							tmpEcr.IdFactEntete = _fact.FactEntete.Id;
							tmpEcr.IdJournal = (int)JournalComptableEnum.journal_des_ventes;
							tmpEcr.CodeJournal = jVente.CodeJournal;
							tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
							tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
							tmpEcr.LibelleOperation = "Ports et frais accessoires - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
							tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
							tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
							lstE.Add(tmpEcr);
						}

						// ECRITURES REDUCTION SUR TTC
						if (_fact.FactPied.ReductionSurTTC > 0)
						{
							tmpEcr = new EcritureComptable();
							tmpEcr.Id = 0;
							tmpEcr.IdCompte = (int)CompteComptableEnum.Vente_Marchandises;
							tmpEcr.CodeComptable = "70700000";// PRODUIT DU HT c'est normal, les réductions se calculent HT
							tmpEcr.Credit = _fact.FactPied.ReductionSurTTC;
							tmpEcr.Debit = 0;
							tmpEcr.IdFactEntete = _fact.FactEntete.Id;
							tmpEcr.IdJournal = (int)JournalComptableEnum.journal_des_ventes;
							tmpEcr.CodeJournal = "VE";
							tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
							tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
							tmpEcr.LibelleOperation = "Réduction sur TTC - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
							tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
							tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
							lstE.Add(tmpEcr);

							tmpEcr = new EcritureComptable();
							tmpEcr.Id = 0;
							tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
							tmpEcr.CodeComptable = "41100000";
							tmpEcr.Credit = 0;
							tmpEcr.Debit = _fact.FactPied.ReductionSurTTC;
							tmpEcr.IdFactEntete = _fact.FactEntete.Id;
							tmpEcr.IdJournal = (int)JournalComptableEnum.journal_des_ventes;
							tmpEcr.CodeJournal = "VE";
							tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
							tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
							tmpEcr.LibelleOperation = "Réduction sur TTC - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
							tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
							tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
							lstE.Add(tmpEcr);
						}

						// All entries are built before the first insert, so an exception during
						// building leaves nothing written for this invoice.
						if (lstE.Count > 0)
						{
							foreach (EcritureComptable oE in lstE)
							{
								m_svcFact2018.InsertEcritureComptable(oE);
							}
							return lstE.Count;
						}
					}
				}
				return 0;
			}
			catch (Exception)
			{
				return -2;
			}
		}
		/// <summary>
		/// Posts a credit note with the same grouping, amounts, shipping and reduction rules as
		/// IntegreFactureVenteEnCompta, but with every debit and credit swapped: product and VAT
		/// accounts are debited and Clients is credited. It returns the same values: the entry
		/// count, 0, or -2 on exception.
		/// </summary>
		public int IntegreAvoirEnCompta(Facture2018 _fact)
		{
			//Integration des écritures réelles
			try
			{
				if (_fact != null && _fact.FactEntete != null && _fact.FactPied != null && _fact.FactLignes != null)
				{
					if (_fact.FactEntete.Id > 0 && _fact.FactLignes.Count > 0)
					{
						EcritureComptableList lstE = new EcritureComptableList();
						EcritureComptable tmpEcr = null;
						FamilleComptable tmpFam = null;
						if (m_FamilleComptables == null || m_FamilleComptables.Count == 0)
						{
							m_FamilleComptables = m_svcFact2018.GetFamilleComptableList();
						}
						if (m_Tvas == null || m_Tvas.Count == 0)
						{
							m_Tvas = m_svcFact2018.GetTauxTVAList();
						}

						Dictionary<short, decimal> dicoFamilleDetailCom = new Dictionary<short, decimal>();
						Dictionary<short, decimal> dicoFamilleDetailTva = new Dictionary<short, decimal>();
						decimal tvaDetailLigne = 0;
						TauxTVA tvaDetailLigneTx = null;
						foreach (FactLigne2018 l in _fact.FactLignes)
						{
							if (l.Article != null && l.Article.Famille != null)
							{
								switch (l.Article.Famille.IdTypeOperationComptable) //1=>stock,2=>vente courante,3=>prestation de service,4=>compte de passage
								{
									case 4://Compte de passage => HT //1 poour Detail famille 411100000
										if (dicoFamilleDetailCom.ContainsKey(l.Article.Famille.Id))
										{
											dicoFamilleDetailCom[l.Article.Famille.Id] = dicoFamilleDetailCom[l.Article.Famille.Id] + l.TotalLigneHT;
										}
										else
										{
											dicoFamilleDetailCom.Add(l.Article.Famille.Id, l.TotalLigneHT);
										}
										break;
									case 2://Vente courante => Famille 411200000 & HT  & TVA ET TTC
										if (dicoFamilleDetailTva.ContainsKey(l.Article.Famille.Id))
										{
											dicoFamilleDetailTva[l.Article.Famille.Id] = dicoFamilleDetailTva[l.Article.Famille.Id] + l.TotalLigneHT;
										}
										else
										{
											dicoFamilleDetailTva.Add(l.Article.Famille.Id, l.TotalLigneHT);
										}
										break;
									case 1://vente d'un element de stock => rien
									case 3://vente de prestation de service => rien
									default:
										break;
								}
							}
						}

						tvaDetailLigne = 0;
						tvaDetailLigneTx = null;
						foreach (var key in dicoFamilleDetailTva)
						{
							tmpFam = m_FamilleComptables.GetById(key.Key);
							if (tmpFam != null && tmpFam.Compte != null)
							{
								tvaDetailLigneTx = m_Tvas.GetById(tmpFam.IdTauxTva);
								if (tvaDetailLigneTx != null)
								{
									tvaDetailLigne = key.Value * tvaDetailLigneTx.Taux / 100;
								}
								else
								{
									tvaDetailLigneTx = new TauxTVA();
								}

								// ECRITURE 70600000 TOTAL PRODUIT DE VENTE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tmpFam.Compte.Id;
								tmpEcr.CodeComptable = tmpFam.Compte.CodeComptable;
								tmpEcr.Credit = 0;
								tmpEcr.Debit = key.Value;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = tmpFam.Compte.Libelle + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 411 TOTAL PRODUIT DE VENTE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
								tmpEcr.CodeComptable = "41100000";
								// For a family total of 150 at rate 20, Clients is credited 180
								// against debits of 150 on the product and 30 on VAT.
								tmpEcr.Credit = key.Value + tvaDetailLigne;
								tmpEcr.Debit = 0;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = tmpFam.Compte.Libelle + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 443 TVA COLLECTÉE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tvaDetailLigneTx.IdCompteComptable;
								tmpEcr.CodeComptable = tvaDetailLigneTx.CodeComptable;
								tmpEcr.Credit = 0;
								tmpEcr.Debit = tvaDetailLigne;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "TVA collectée " + tvaDetailLigneTx.Taux2Decimal + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);
							}
						}

						foreach (var key in dicoFamilleDetailCom)
						{
							tmpFam = m_FamilleComptables.GetById(key.Key);
							if (tmpFam != null && tmpFam.Compte != null)
							{
								tvaDetailLigneTx = m_Tvas.GetById(tmpFam.IdTauxTva);
								if (tvaDetailLigneTx != null)
								{
									tvaDetailLigne = key.Value * tvaDetailLigneTx.Taux / 100;
								}
								else
								{
									tvaDetailLigneTx = new TauxTVA();
								}

								// ECRITURE 70600000 PRODUIT DE VENTE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tmpFam.Compte.Id;
								tmpEcr.CodeComptable = tmpFam.Compte.CodeComptable;
								tmpEcr.Credit = 0;
								tmpEcr.Debit = key.Value;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = tmpFam.Compte.Libelle + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 411 PRODUIT DE VENTE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
								tmpEcr.CodeComptable = "41100000";
								tmpEcr.Credit = key.Value + tvaDetailLigne;
								tmpEcr.Debit = 0;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = tmpFam.Compte.Libelle + " - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 443 TVA COLLECTÉE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tvaDetailLigneTx.IdCompteComptable;
								tmpEcr.CodeComptable = tvaDetailLigneTx.CodeComptable;
								tmpEcr.Credit = 0;
								tmpEcr.Debit = tvaDetailLigne;
								tmpEcr.IdFactEntete = _fact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "TVA collectée - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
								tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);
							}
						}

						// ECRITURES EXPEDITION FACTURE
						if (_fact.FactPied.FraisExpedition > 0)
						{
							JournalComptable jVente = null;
							if (m_JournalComptables != null && m_JournalComptables.Count > 0)
							{
								jVente = m_JournalComptables.GetById((int)JournalComptableEnum.journal_des_ventes);
							}
							if (jVente == null)
							{
								jVente = new JournalComptable();
								jVente.CodeJournal = "VE";
							}
							tmpEcr = new EcritureComptable();
							tmpEcr.Id = 0;
							tmpEcr.IdCompte = (int)CompteComptableEnum.Port_et_livraison;
							tmpEcr.CodeComptable = "70850000";// ports et frais accessoires
							tmpEcr.Credit = 0;
							tmpEcr.Debit = _fact.FactPied.FraisExpedition;
							tmpEcr.IdFactEntete = _fact.FactEntete.Id;
							tmpEcr.IdJournal = (int)JournalComptableEnum.journal_des_ventes;
							tmpEcr.CodeJournal = jVente.CodeJournal;
							tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
							tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
							tmpEcr.LibelleOperation = "Ports et frais accessoires - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
							tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
							tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
							lstE.Add(tmpEcr);

							tmpEcr = new EcritureComptable();
							tmpEcr.Id = 0;
							tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
							tmpEcr.CodeComptable = "41100000";
							tmpEcr.Credit = _fact.FactPied.FraisExpedition;
							tmpEcr.Debit = 0;
							tmpEcr.IdFactEntete = _fact.FactEntete.Id;
							tmpEcr.IdJournal = (int)JournalComptableEnum.journal_des_ventes;
							tmpEcr.CodeJournal = jVente.CodeJournal;
							tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
							tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
							tmpEcr.LibelleOperation = "Ports et frais accessoires - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
							tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
							tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
							lstE.Add(tmpEcr);
						}

						// ECRITURES REDUCTION SUR TTC
						if (_fact.FactPied.ReductionSurTTC > 0)
						{
							tmpEcr = new EcritureComptable();
							tmpEcr.Id = 0;
							tmpEcr.IdCompte = (int)CompteComptableEnum.Vente_Marchandises;
							tmpEcr.CodeComptable = "70700000";// PRODUIT DU HT c'est normal, les réductions se calculent HT
							tmpEcr.Credit = 0;
							tmpEcr.Debit = _fact.FactPied.ReductionSurTTC;
							tmpEcr.IdFactEntete = _fact.FactEntete.Id;
							tmpEcr.IdJournal = (int)JournalComptableEnum.journal_des_ventes;
							tmpEcr.CodeJournal = "VE";
							tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
							tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
							tmpEcr.LibelleOperation = "Réduction sur TTC - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
							tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
							tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
							lstE.Add(tmpEcr);

							tmpEcr = new EcritureComptable();
							tmpEcr.Id = 0;
							tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
							tmpEcr.CodeComptable = "41100000";
							tmpEcr.Credit = _fact.FactPied.ReductionSurTTC;
							tmpEcr.Debit = 0;
							tmpEcr.IdFactEntete = _fact.FactEntete.Id;
							tmpEcr.IdJournal = (int)JournalComptableEnum.journal_des_ventes;
							tmpEcr.CodeJournal = "VE";
							tmpEcr.NumEcriture = _fact.FactEntete.Id.ToString();
							tmpEcr.ReferencePiece = _fact.FactEntete.NumFacture;
							tmpEcr.LibelleOperation = "Réduction sur TTC - Client n° " + _fact.FactEntete.IdClientFacturer.ToString();
							tmpEcr.DateEcriture = _fact.FactEntete.DateCreation;
							tmpEcr.IdClient = _fact.FactEntete.IdClientFacturer;
							lstE.Add(tmpEcr);
						}

						if (lstE.Count > 0)
						{
							foreach (EcritureComptable oE in lstE)
							{
								m_svcFact2018.InsertEcritureComptable(oE);
							}
							return lstE.Count;
						}
					}
				}
				return 0;
			}
			catch (Exception)
			{
				return -2;
			}
		}
		/// <summary>
		/// Posts one payment as two entries, a debit on the payment mode's account and a credit on
		/// Clients, both for the payment amount. Returns 2, or 0 for a null payment, or -2 on
		/// exception. msgError is set when a lookup fails, but the entries are still written with
		/// the fallback values.
		/// </summary>
		public int IntegrerReglementEnCompta(Reglement _regl, ref string msgError)
		{
			//Integration des écritures comptables réglement
			try
			{
				if (_regl != null)
				{
					//delete si mise à jour
					if (_regl.IdReglement > 0)
					{
						m_svcFact2018.DeleteEcritureComptableByIdReglement(_regl.IdReglement);
					}
					if (m_ModeReglements == null || m_ModeReglements.Count == 0)
					{
						m_ModeReglements = m_svcFact2018.GetModeReglementList();
					}
					if (m_JournalComptables == null || m_JournalComptables.Count == 0)
					{
						m_JournalComptables = m_svcFact2018.GetJournalComptableList();
					}
					// The full header list is cached once per instance, and reloaded only when
					// null or empty. A header inserted after that is not in the cache and produces
					// the FactEntete message.
					if (m_FactEntetes == null || m_FactEntetes.Count == 0)
					{
						m_FactEntetes = m_svcFact2018.GetFactEntete2018List();
					}
					if (m_CompteComptables == null || m_CompteComptables.Count == 0)
					{
						m_CompteComptables = m_svcFact2018.GetCompteComptableList();
					}
					EcritureComptableList lstE = new EcritureComptableList();
					EcritureComptable tmpEcr = null;
					// Fallbacks used when the payment mode, its account or its journal cannot be
					// found: Banques account 51200000 and journal code BQ.
					string strCodeComptable = "51200000";
					short idCompte = (short)CompteComptableEnum.Banques;

					string strCodeJournalBanque = "BQ";
					short idJournalBanque = (short)JournalComptableEnum.journal_de_banques;

					string strReferencePiech = "0";
					string strLibelleOperation = "";
					string codeLibelleMode = "";
					int idClientRegle = 0;
					string strExceptionMessage = "";
					if (m_ModeReglements != null)
					{
						ModeReglement unModeRegl = m_ModeReglements.GetById(_regl.IdModeReglement);
						if (unModeRegl != null)
						{
							codeLibelleMode = unModeRegl.LibelleCourt;
							if (m_CompteComptables != null && m_CompteComptables.Count > 0)
							{
								CompteComptable unCompta = m_CompteComptables.GetById(unModeRegl.IdCompteComptable);
								if (unCompta != null)
								{
									strCodeComptable = unCompta.CodeComptable;
									idCompte = unCompta.Id;
								}
								else
								{
									// Each missing piece replaces the text set before it, so
									// msgError names only the last lookup that failed.
									strExceptionMessage = Environment.NewLine + " - CompteComptable => null ";
								}
							}
							else
							{
								strExceptionMessage = Environment.NewLine + " - m_CompteComptables => null ";
							}

							if (m_JournalComptables != null && m_JournalComptables.Count > 0)
							{
								JournalComptable unJournal = m_JournalComptables.GetById(unModeRegl.IdJournalComptable);
								if (unJournal != null)
								{
									strCodeJournalBanque = unJournal.CodeJournal;
									idJournalBanque = unJournal.Id;
								}
								else
								{
									strExceptionMessage = Environment.NewLine + " - JournalComptable => null ";
								}
							}
							else
							{
								strExceptionMessage = Environment.NewLine + " - m_JournalComptables => null ";
							}
						}
						else
						{
							strExceptionMessage = Environment.NewLine + " - ModeReglement => null ";
						}
					}
					else
					{
						strExceptionMessage = Environment.NewLine + " - m_ModeReglements => null ";
					}

					if (m_FactEntetes != null && _regl.IdFactEntete > 0)
					{
						FactEntete2018 tmpF = m_FactEntetes.GetById(_regl.IdFactEntete);
						if (tmpF != null)
						{
							strReferencePiech = tmpF.NumFacture;
							strLibelleOperation = "- " + codeLibelleMode + " - Client n°" + tmpF.IdClientFacturer.ToString();
							idClientRegle = tmpF.IdClientFacturer;
						}
						else
						{
							strExceptionMessage = Environment.NewLine + " - FactEntete => null ";
						}
					}
					else
					{
						strExceptionMessage = Environment.NewLine + " - m_FactEntetes => null ";
					}

					// msgError is left unchanged when every lookup succeeds, so the caller's
					// previous value survives.
					if (strExceptionMessage != "")
					{
						msgError = "Certaines écritures comptables de ce règlement n'ont peut-être pas été générées entièrement, merci de vérifier les écritures de ce règlement";
						msgError = msgError + Environment.NewLine + Environment.NewLine + "code erreur : ";
						msgError = msgError + strExceptionMessage;
					}

					//ECRITURES COMPTABLES
					tmpEcr = new EcritureComptable();
					tmpEcr.Id = 0;
					tmpEcr.CodeComptable = strCodeComptable;
					tmpEcr.IdCompte = idCompte;
					tmpEcr.Credit = 0;
					tmpEcr.Debit = _regl.Montant;
					tmpEcr.IdFactEntete = _regl.IdFactEntete;
					tmpEcr.IdJournal = idJournalBanque;
					tmpEcr.CodeJournal = strCodeJournalBanque;
					// The entry number is the invoice header id, which puts payment entries next
					// to that invoice's sale entries in the export.
					tmpEcr.NumEcriture = _regl.IdFactEntete.ToString();
					tmpEcr.ReferencePiece = strReferencePiech;
					tmpEcr.LibelleOperation = "Règlement facture" + strLibelleOperation;
					tmpEcr.DateEcriture = _regl.DateReglement;
					tmpEcr.IdReglement = _regl.IdReglement;
					tmpEcr.IdClient = idClientRegle;
					lstE.Add(tmpEcr);

					tmpEcr = new EcritureComptable();
					tmpEcr.Id = 0;
					tmpEcr.CodeComptable = "41100000"; // Ne change pas
					tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
					tmpEcr.Credit = _regl.Montant;
					tmpEcr.Debit = 0;
					tmpEcr.IdFactEntete = _regl.IdFactEntete;
					tmpEcr.IdJournal = idJournalBanque;
					tmpEcr.CodeJournal = strCodeJournalBanque;
					tmpEcr.NumEcriture = _regl.IdFactEntete.ToString();
					tmpEcr.ReferencePiece = strReferencePiech;
					tmpEcr.LibelleOperation = "Règlement facture" + strLibelleOperation;
					tmpEcr.DateEcriture = _regl.DateReglement;
					tmpEcr.IdReglement = _regl.IdReglement;
					tmpEcr.IdClient = idClientRegle;
					lstE.Add(tmpEcr);

					if (lstE.Count > 0)
					{
						foreach (EcritureComptable oE in lstE)
						{
							m_svcFact2018.InsertEcritureComptable(oE);
						}
						return lstE.Count;
					}
				}
				return 0;
			}
			catch (Exception)
			{
				return -2;
			}
		}
		/// <summary>
		/// Posts the deduction of a deposit invoice from a new invoice. The deposit invoice's lines
		/// are grouped and taxed as in IntegreFactureVenteEnCompta, but the entries carry the new
		/// invoice's header, number, date and client. Product and VAT are debited and Clients is
		/// credited. Returns the entry count, 0 when nothing applies, or -2 on exception.
		/// </summary>
		public int IntegreDeductionFactureACompteDeFacture(Facture2018 _newfact, Facture2018 _factAcompte)
		{
			//Integration des écritures réelles
			try
			{
				if (_newfact != null && _newfact.FactEntete != null && _newfact.FactPied != null
					&& _factAcompte != null && _factAcompte.FactEntete != null && _factAcompte.FactPied != null
					&& _factAcompte.FactLignes != null)
				{
					if (_factAcompte.FactEntete.Id > 0 && _factAcompte.FactLignes.Count > 0)
					{
						EcritureComptableList lstE = new EcritureComptableList();
						EcritureComptable tmpEcr = null;
						FamilleComptable tmpFam = null;
						if (m_FamilleComptables == null || m_FamilleComptables.Count == 0)
						{
							m_FamilleComptables = m_svcFact2018.GetFamilleComptableList();
						}
						if (m_Tvas == null || m_Tvas.Count == 0)
						{
							m_Tvas = m_svcFact2018.GetTauxTVAList();
						}
						Dictionary<short, decimal> dicoFamilleDetailCom = new Dictionary<short, decimal>();
						Dictionary<short, decimal> dicoFamilleDetailTva = new Dictionary<short, decimal>();
						decimal tvaDetailLigne = 0;
						TauxTVA tvaDetailLigneTx = null;
						foreach (FactLigne2018 l in _factAcompte.FactLignes)
						{
							// A deposit line created by CreateFactureAcompte has no Article
							// attached, so it is skipped unless the deposit invoice was reloaded
							// with GetFactureCompleteByIdEntete.
							if (l.Article != null && l.Article.Famille != null)
							{
								switch (l.Article.Famille.IdTypeOperationComptable) //1=>stock,2=>vente courante,3=>prestation de service,4=>compte de passage
								{
									case 4://Compte de passage => HT //1 poour Detail famille 411100000
										if (dicoFamilleDetailCom.ContainsKey(l.Article.Famille.Id))
										{
											dicoFamilleDetailCom[l.Article.Famille.Id] = dicoFamilleDetailCom[l.Article.Famille.Id] + l.TotalLigneHT;
										}
										else
										{
											dicoFamilleDetailCom.Add(l.Article.Famille.Id, l.TotalLigneHT);
										}
										break;
									case 2://Vente courante => Famille 411200000 & HT  & TVA ET TTC
										if (dicoFamilleDetailTva.ContainsKey(l.Article.Famille.Id))
										{
											dicoFamilleDetailTva[l.Article.Famille.Id] = dicoFamilleDetailTva[l.Article.Famille.Id] + l.TotalLigneHT;
										}
										else
										{
											dicoFamilleDetailTva.Add(l.Article.Famille.Id, l.TotalLigneHT);
										}
										break;
									case 1://vente d'un element de stock => rien
									case 3://vente de prestation de service => rien
									default:
										break;
								}
							}
						}

						tvaDetailLigne = 0;
						tvaDetailLigneTx = null;
						foreach (var key in dicoFamilleDetailTva)
						{
							tmpFam = m_FamilleComptables.GetById(key.Key);
							if (tmpFam != null && tmpFam.Compte != null)
							{
								tvaDetailLigneTx = m_Tvas.GetById(tmpFam.IdTauxTva);
								if (tvaDetailLigneTx != null)
								{
									tvaDetailLigne = key.Value * tvaDetailLigneTx.Taux / 100;
								}
								else
								{
									tvaDetailLigneTx = new TauxTVA();
								}

								// ECRITURE 70600000 TOTAL PRODUIT DE VENTE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tmpFam.Compte.Id;
								tmpEcr.CodeComptable = tmpFam.Compte.CodeComptable;
								tmpEcr.Credit = 0;
								tmpEcr.Debit = key.Value;
								// The header id, number, date and client all come from the new
								// invoice; the deposit invoice appears only through its number in
								// the operation label.
								tmpEcr.IdFactEntete = _newfact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _newfact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _newfact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "Déduction Acompte (" + _factAcompte.FactEntete.NumFacture + ") - Client n° " + _newfact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _newfact.FactEntete.DateCreation;
								tmpEcr.IdClient = _newfact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 411 TOTAL PRODUIT DE VENTE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
								tmpEcr.CodeComptable = "41100000";
								tmpEcr.Credit = key.Value + tvaDetailLigne;
								tmpEcr.Debit = 0;
								tmpEcr.IdFactEntete = _newfact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _newfact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _newfact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "Déduction Acompte (" + _factAcompte.FactEntete.NumFacture + ") - Client n° " + _newfact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _newfact.FactEntete.DateCreation;
								tmpEcr.IdClient = _newfact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 443 TVA COLLECTÉE / FAMILLE COURANTE 1 / LIÉ À LA VENTE
								tmpEcr = new EcritureComptable
								{
									Id = 0,
									IdCompte = tvaDetailLigneTx.IdCompteComptable,
									CodeComptable = tvaDetailLigneTx.CodeComptable,
									Credit = 0,
									Debit = tvaDetailLigne,
									IdFactEntete = _newfact.FactEntete.Id,
									IdJournal = tmpFam.IdJournal,
									CodeJournal = tmpFam.Journal.CodeJournal,
									NumEcriture = _newfact.FactEntete.Id.ToString(),
									ReferencePiece = _newfact.FactEntete.NumFacture,
									LibelleOperation = "Déduction Acompte (" + _factAcompte.FactEntete.NumFacture + ") - TVA collectée " + tvaDetailLigneTx.Taux2Decimal + " - Client n° " + _newfact.FactEntete.IdClientFacturer.ToString(),
									DateEcriture = _newfact.FactEntete.DateCreation,
									IdClient = _newfact.FactEntete.IdClientFacturer
								};
								lstE.Add(tmpEcr);
							}
						}
						foreach (var key in dicoFamilleDetailCom)
						{
							tmpFam = m_FamilleComptables.GetById(key.Key);
							if (tmpFam != null && tmpFam.Compte != null)
							{
								tvaDetailLigneTx = m_Tvas.GetById(tmpFam.IdTauxTva);
								if (tvaDetailLigneTx != null)
								{
									tvaDetailLigne = key.Value * tvaDetailLigneTx.Taux / 100;
								}
								else
								{
									tvaDetailLigneTx = new TauxTVA();
								}

								// ECRITURE 70600000 PRODUIT DE VENTE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tmpFam.Compte.Id;
								tmpEcr.CodeComptable = tmpFam.Compte.CodeComptable;
								tmpEcr.Credit = 0;
								tmpEcr.Debit = key.Value;
								tmpEcr.IdFactEntete = _newfact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _newfact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _newfact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "Déduction Acompte (" + _factAcompte.FactEntete.NumFacture + ") - Client n° " + _newfact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _newfact.FactEntete.DateCreation;
								tmpEcr.IdClient = _newfact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 411 PRODUIT DE VENTE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = (int)CompteComptableEnum.Clients;
								tmpEcr.CodeComptable = "41100000";
								tmpEcr.Credit = key.Value + tvaDetailLigne;
								tmpEcr.Debit = 0;
								tmpEcr.IdFactEntete = _newfact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _newfact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _newfact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "Déduction Acompte (" + _factAcompte.FactEntete.NumFacture + ") - Client n° " + _newfact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _newfact.FactEntete.DateCreation;
								tmpEcr.IdClient = _newfact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);

								// ECRITURE 443 TVA COLLECTÉE / FAMILLE 4 COMPTE DE PASSAGE / LIÉ AUX EXPEDITION
								tmpEcr = new EcritureComptable();
								tmpEcr.Id = 0;
								tmpEcr.IdCompte = tvaDetailLigneTx.IdCompteComptable;
								tmpEcr.CodeComptable = tvaDetailLigneTx.CodeComptable;
								tmpEcr.Credit = 0;
								tmpEcr.Debit = tvaDetailLigne;
								tmpEcr.IdFactEntete = _newfact.FactEntete.Id;
								tmpEcr.IdJournal = tmpFam.IdJournal;
								tmpEcr.CodeJournal = tmpFam.Journal.CodeJournal;
								tmpEcr.NumEcriture = _newfact.FactEntete.Id.ToString();
								tmpEcr.ReferencePiece = _newfact.FactEntete.NumFacture;
								tmpEcr.LibelleOperation = "Déduction Acompte (" + _factAcompte.FactEntete.NumFacture + ") - TVA collectée " + tvaDetailLigneTx.Taux2Decimal + " - Client n° " + _newfact.FactEntete.IdClientFacturer.ToString();
								tmpEcr.DateEcriture = _newfact.FactEntete.DateCreation;
								tmpEcr.IdClient = _newfact.FactEntete.IdClientFacturer;
								lstE.Add(tmpEcr);
							}
						}

						if (lstE.Count > 0)
						{
							foreach (EcritureComptable oE in lstE)
							{
								m_svcFact2018.InsertEcritureComptable(oE);
							}
							return lstE.Count;
						}
					}
				}
				return 0;
			}
			catch (Exception)
			{
				return -2;
			}
		}
		#endregion

		#region "Chiffre d'affaire"
		/// <summary>
		/// Computes turnover for a period, optionally restricted to one accounting account. HT
		/// equals normal invoices plus deposit invoices minus credit notes minus deducted deposits,
		/// and TTC follows the same formula. Totals of 1000, 200, 100 and 150 give 1000 + 200 − 100
		/// − 150 = 950. Payments received in the period are summed as well.
		/// </summary>
		public ChiffreAffaire GetChiffreAffaire(DateTime _PeriodeDebut, DateTime _PeriodeFin, CompteComptable _CompteComptable)
		{
			ChiffreAffaire ret = new ChiffreAffaire();
			// The deposit status set includes both "used" statuses, and those same statuses drive
			// the deducted-deposit totals. Deducted deposits are therefore added and then
			// subtracted, so only deposits not yet deducted count in the result.
			List<short> lstStatutAPrendreForFactureNormale = new List<short>();
			lstStatutAPrendreForFactureNormale.Add((short)StatutFactureEnum.FactureEditee);
			lstStatutAPrendreForFactureNormale.Add((short)StatutFactureEnum.FactureIntegrerEnCompta);
			List<short> lstStatutAPrendreForFactureAcompte = new List<short>();
			lstStatutAPrendreForFactureAcompte.Add((short)StatutFactureEnum.FactureAcompteEditee);
			lstStatutAPrendreForFactureAcompte.Add((short)StatutFactureEnum.FactureAcompteEditeeEtUtilisee);
			lstStatutAPrendreForFactureAcompte.Add((short)StatutFactureEnum.FactureAcompteIntegree);
			lstStatutAPrendreForFactureAcompte.Add((short)StatutFactureEnum.FactureAcompteIntegreeEtDeduite);
			List<short> lstStatutAPrendreForFactureAvoir = new List<short>();
			lstStatutAPrendreForFactureAvoir.Add((short)StatutFactureEnum.AvoirEditer);
			lstStatutAPrendreForFactureAvoir.Add((short)StatutFactureEnum.AvoirIntegrerEnCompta);
			//Factures d'acompte associées à une facture normale
			List<short> lstStatutAPrendreForFactureAcompteUtilisee = new List<short>();
			lstStatutAPrendreForFactureAcompteUtilisee.Add((short)StatutFactureEnum.FactureAcompteEditeeEtUtilisee);
			lstStatutAPrendreForFactureAcompteUtilisee.Add((short)StatutFactureEnum.FactureAcompteIntegreeEtDeduite);
			//Facture d'acompte non associées à une facture normale
			List<short> lstStatutAPrendreForFactureAcompteNonUtilisee = new List<short>();
			lstStatutAPrendreForFactureAcompteNonUtilisee.Add((short)StatutFactureEnum.FactureAcompteEditee);
			lstStatutAPrendreForFactureAcompteNonUtilisee.Add((short)StatutFactureEnum.FactureAcompteIntegree);

			// A bound whose year is 2010 or earlier, including the default DateTime, is replaced
			// by the first day (start) or last day (end) of the current year.
			if (_PeriodeDebut.Date.Year > 2010)
			{
				ret.PeriodeDebut = _PeriodeDebut;
			}
			else
			{
				ret.PeriodeDebut = new DateTime(DateTime.Now.Date.Year, 1, 1);
			}

			if (_PeriodeFin.Date.Year > 2010)
			{
				ret.PeriodeFin = _PeriodeFin;
			}
			else
			{
				ret.PeriodeFin = new DateTime(DateTime.Now.Date.Year, 12, 31);
			}

			ret.RestrictionCompteComptable = _CompteComptable;

			// Each helper adds into totals on ret, so ret must start fresh. Calling a helper twice
			// on it would double that helper's totals.
			GetTotauxFacturesAcompteUtilisee(ret, lstStatutAPrendreForFactureAcompteUtilisee);
			GetTotauxFacturesAcompteNonUtilisee(ret, lstStatutAPrendreForFactureAcompteNonUtilisee);
			CompleteTotauxFacturesNormales(ret, lstStatutAPrendreForFactureNormale);
			CompleteTotauxFacturesAcompte(ret, lstStatutAPrendreForFactureAcompte);
			CompleteTotauxFacturesAvoir(ret, lstStatutAPrendreForFactureAvoir);


			// The account restriction applies to the document totals only; the payment total below
			// is never restricted.
			ret.MontantChiffreAffaireHT = ret.TotalHT_FacturesNormale + ret.TotalHT_FacturesAcompte - ret.TotalHT_FacturesAvoir - ret.TotalHT_AcompteDeduits;
			ret.MontantChiffreAffaireTTC = ret.TotalTTC_FacturesNormale + ret.TotalTTC_FacturesAcompte - ret.TotalTTC_FacturesAvoir - ret.TotalTTC_AcompteDeduits;
			ret.TotalReglements =  GetTotalReglement(ret.PeriodeDebut, ret.PeriodeFin);
			return ret;
		}
		/// <summary>
		/// The period helpers share one pattern. They require PeriodeFin strictly after
		/// PeriodeDebut and query headers in the period having the given statuses. They then add
		/// either line amounts matching the restricted account, when that account has an id above
		/// zero, or footer totals.
		/// </summary>
		public void GetTotauxFacturesAcompteUtilisee(ChiffreAffaire _CA, List<short> _lstStatutAPrendreForFactureAcompteUtilisee)
		{
			bool bOK = false;
			if (_CA != null)
			{
				if (_CA.PeriodeDebut != null && _CA.PeriodeFin != null)
				{
					if (_CA.PeriodeFin > _CA.PeriodeDebut)
					{
						bOK = true;
					}
				}
			}
			if (bOK)
			{
				FactEntete2018Filtre f = new FactEntete2018Filtre();
				f.DateDebutPeriode = _CA.PeriodeDebut;
				f.DateFinPeriode = _CA.PeriodeFin;
				if (_lstStatutAPrendreForFactureAcompteUtilisee != null && _lstStatutAPrendreForFactureAcompteUtilisee.Count > 0)
				{
					foreach (short sta in _lstStatutAPrendreForFactureAcompteUtilisee)
					{
						f.ListStatut.Add(sta);
					}
				}
				FactEntete2018List lstE = m_svcFact2018.GetFactEntete2018ListByFiltre(f);
				if (_CA.RestrictionCompteComptable != null && _CA.RestrictionCompteComptable.Id > 0)
				{
					CompleteTotauxFacturesAccompteUtiliseeWithFactLigne(_CA, lstE);
				}
				else
				{
					CompleteTotauxFacturesAccompteUtiliseeWithPiedFacture(_CA, lstE);
				}
			}
		}
		/// <summary>
		/// Adds footer HT and TTC for each header that has exactly one footer. Headers with no
		/// footer or several footers add nothing.
		/// </summary>
		private void CompleteTotauxFacturesAccompteUtiliseeWithPiedFacture(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null && _lstFactEntete.Count > 0)
			{
				FactPied2018List lstFP;
				FactPied2018Filtre f;
				FactPied2018 tmpFP = null;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					tmpFP = null;
					if (fe.Id > 0)
					{
						f = new FactPied2018Filtre();
						f.IdFactEntete = fe.Id;
						lstFP = m_svcFact2018.GetFactPied2018ListByFiltre(f);
						if (lstFP != null && lstFP.Count == 1)
						{
							tmpFP = lstFP[0];
						}
					}
					if (tmpFP != null)
					{
						_CA.TotalHT_AcompteDeduits = _CA.TotalHT_AcompteDeduits + tmpFP.TotalHT;
						_CA.TotalTTC_AcompteDeduits = _CA.TotalTTC_AcompteDeduits + tmpFP.TotalTTC;
					}
				}
			}
		}
		/// <summary>
		/// Adds line HT and TTC only for lines whose account code equals the restriction's code
		/// exactly. Lines with a blank code are ignored, and each line's code must be non-null.
		/// </summary>
		private void CompleteTotauxFacturesAccompteUtiliseeWithFactLigne(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null
			 && _CA.RestrictionCompteComptable != null
			 && _CA.RestrictionCompteComptable.CodeComptable.Trim() != "")
			{
				FactLigne2018Filtre f2;
				FactLigne2018List lstFLig;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					if (fe.Id > 0)
					{
						f2 = new FactLigne2018Filtre();
						f2.IdFactEntete = fe.Id;
						lstFLig = m_svcFact2018.GetFactLigne2018ListByFiltre(f2);
						if (lstFLig != null && lstFLig.Count > 0)
						{
							foreach (FactLigne2018 fl in lstFLig)
							{
								if (fl != null)
								{
									if (fl.CodeComptable.Trim() != "")
									{
										if (fl.CodeComptable == _CA.RestrictionCompteComptable.CodeComptable)
										{
											_CA.TotalHT_AcompteDeduits = _CA.TotalHT_AcompteDeduits + fl.TotalLigneHT;
											_CA.TotalTTC_AcompteDeduits = _CA.TotalTTC_AcompteDeduits + fl.TotalTTC;
										}
									}
								}
							}
						}
					}
				}
			}
		}
		/// <summary>
		/// Same pattern for deposit invoices not yet deducted, adding into the non-deducted deposit
		/// totals.
		/// </summary>
		public void GetTotauxFacturesAcompteNonUtilisee(ChiffreAffaire _CA, List<short> _lstStatutAPrendreForFactureAcompteNonUtilisee)
		{
			bool bOK = false;
			if (_CA != null)
			{
				if (_CA.PeriodeDebut != null && _CA.PeriodeFin != null)
				{
					if (_CA.PeriodeFin > _CA.PeriodeDebut)
					{
						bOK = true;
					}
				}
			}
			if (bOK)
			{
				FactEntete2018Filtre f = new FactEntete2018Filtre();
				f.DateDebutPeriode = _CA.PeriodeDebut;
				f.DateFinPeriode = _CA.PeriodeFin;
				if (_lstStatutAPrendreForFactureAcompteNonUtilisee != null && _lstStatutAPrendreForFactureAcompteNonUtilisee.Count > 0)
				{
					foreach (short sta in _lstStatutAPrendreForFactureAcompteNonUtilisee)
					{
						f.ListStatut.Add(sta);
					}
				}
				FactEntete2018List lstE = m_svcFact2018.GetFactEntete2018ListByFiltre(f);
				if (_CA.RestrictionCompteComptable != null && _CA.RestrictionCompteComptable.Id > 0)
				{
					CompleteTotauxFacturesAccompteNonUtiliseeWithFactLigne(_CA, lstE);
				}
				else
				{
					CompleteTotauxFacturesAccompteNonUtiliseeWithPiedFacture(_CA, lstE);
				}
			}
		}
		/// <summary>
		/// Adds footer totals of non-deducted deposit invoices, taking only headers with exactly
		/// one footer.
		/// </summary>
		private void CompleteTotauxFacturesAccompteNonUtiliseeWithPiedFacture(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null && _lstFactEntete.Count > 0)
			{
				FactPied2018List lstFP;
				FactPied2018Filtre f;
				FactPied2018 tmpFP = null;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					tmpFP = null;
					if (fe.Id > 0)
					{
						f = new FactPied2018Filtre();
						f.IdFactEntete = fe.Id;
						lstFP = m_svcFact2018.GetFactPied2018ListByFiltre(f);
						if (lstFP != null && lstFP.Count == 1)
						{
							tmpFP = lstFP[0];
						}
					}
					if (tmpFP != null)
					{
						_CA.TotalHT_AcompteNonDeduits = _CA.TotalHT_AcompteNonDeduits + tmpFP.TotalHT;
						_CA.TotalTTC_AcompteNonDeduits = _CA.TotalTTC_AcompteNonDeduits + tmpFP.TotalTTC;
					}
				}
			}
		}
		/// <summary>
		/// Adds line totals of non-deducted deposit invoices whose account code equals the
		/// restriction's code.
		/// </summary>
		private void CompleteTotauxFacturesAccompteNonUtiliseeWithFactLigne(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null
			 && _CA.RestrictionCompteComptable != null
			 && _CA.RestrictionCompteComptable.CodeComptable.Trim() != "")
			{
				FactLigne2018Filtre f2;
				FactLigne2018List lstFLig;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					if (fe.Id > 0)
					{
						f2 = new FactLigne2018Filtre();
						f2.IdFactEntete = fe.Id;
						lstFLig = m_svcFact2018.GetFactLigne2018ListByFiltre(f2);
						if (lstFLig != null && lstFLig.Count > 0)
						{
							foreach (FactLigne2018 fl in lstFLig)
							{
								if (fl != null)
								{
									if (fl.CodeComptable.Trim() != "")
									{
										if (fl.CodeComptable == _CA.RestrictionCompteComptable.CodeComptable)
										{
											_CA.TotalHT_AcompteNonDeduits = _CA.TotalHT_AcompteNonDeduits + fl.TotalLigneHT;
											_CA.TotalTTC_AcompteNonDeduits = _CA.TotalTTC_AcompteNonDeduits + fl.TotalTTC;
										}
									}
								}
							}
						}
					}
				}
			}
		}
		/// <summary>
		/// Same pattern for normal invoices, adding into the normal-invoice totals.
		/// </summary>
		public void CompleteTotauxFacturesNormales(ChiffreAffaire _CA, List<short> _lstStatutAPrendreForFactureNormale)
		{
			bool bOK = false;
			if (_CA != null)
			{
				if (_CA.PeriodeDebut != null && _CA.PeriodeFin != null)
				{
					if (_CA.PeriodeFin > _CA.PeriodeDebut)
					{
						bOK = true;
					}
				}
			}
			if (bOK)
			{
				FactEntete2018Filtre f = new FactEntete2018Filtre();
				f.DateDebutPeriode = _CA.PeriodeDebut;
				f.DateFinPeriode = _CA.PeriodeFin;
				if (_lstStatutAPrendreForFactureNormale != null && _lstStatutAPrendreForFactureNormale.Count > 0)
				{
					foreach (short sta in _lstStatutAPrendreForFactureNormale)
					{
						f.ListStatut.Add(sta);
					}
				}
				FactEntete2018List lstE = m_svcFact2018.GetFactEntete2018ListByFiltre(f);
				if (_CA.RestrictionCompteComptable != null && _CA.RestrictionCompteComptable.Id > 0)
				{
					CompleteTotauxFacturesNormalesWithFactLigne(_CA, lstE);
				}
				else
				{
					CompleteTotauxFacturesNormalesWithPiedFacture(_CA, lstE);
				}
			}
		}
		/// <summary>
		/// Adds line totals of normal invoices whose account code equals the restriction's code.
		/// </summary>
		private void CompleteTotauxFacturesNormalesWithFactLigne(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null
			 && _CA.RestrictionCompteComptable != null
			 && _CA.RestrictionCompteComptable.CodeComptable.Trim() != "")
			{
				FactLigne2018Filtre f2;
				FactLigne2018List lstFLig;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					if (fe.Id > 0)
					{
						f2 = new FactLigne2018Filtre();
						f2.IdFactEntete = fe.Id;
						lstFLig = m_svcFact2018.GetFactLigne2018ListByFiltre(f2);
						if (lstFLig != null && lstFLig.Count > 0)
						{
							foreach (FactLigne2018 fl in lstFLig)
							{
								if (fl != null)
								{
									if (fl.CodeComptable.Trim() != "")
									{
										if (fl.CodeComptable == _CA.RestrictionCompteComptable.CodeComptable)
										{
											_CA.TotalHT_FacturesNormale = _CA.TotalHT_FacturesNormale + fl.TotalLigneHT;
											_CA.TotalTTC_FacturesNormale = _CA.TotalTTC_FacturesNormale + fl.TotalTTC;
										}
									}
								}
							}
						}
					}
				}
			}
		}
		/// <summary>
		/// Adds footer totals of normal invoices, taking only headers with exactly one footer.
		/// </summary>
		private void CompleteTotauxFacturesNormalesWithPiedFacture(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null && _lstFactEntete.Count > 0)
			{
				FactPied2018List lstFP;
				FactPied2018Filtre f;
				FactPied2018 tmpFP = null;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					tmpFP = null;
					if (fe.Id > 0)
					{
						f = new FactPied2018Filtre();
						f.IdFactEntete = fe.Id;
						lstFP = m_svcFact2018.GetFactPied2018ListByFiltre(f);
						if (lstFP != null && lstFP.Count == 1)
						{
							tmpFP = lstFP[0];
						}
					}
					if (tmpFP != null)
					{
						_CA.TotalHT_FacturesNormale = _CA.TotalHT_FacturesNormale + tmpFP.TotalHT;
						_CA.TotalTTC_FacturesNormale = _CA.TotalTTC_FacturesNormale + tmpFP.TotalTTC;
					}
				}
			}
		}
		/// <summary>
		/// Same pattern for credit notes; their totals are later subtracted from turnover.
		/// </summary>
		public void CompleteTotauxFacturesAvoir(ChiffreAffaire _CA, List<short> _lstStatutAPrendreForFactureAvoir)
		{
			bool bOK = false;
			if (_CA != null)
			{
				if (_CA.PeriodeDebut != null && _CA.PeriodeFin != null)
				{
					if (_CA.PeriodeFin > _CA.PeriodeDebut)
					{
						bOK = true;
					}
				}
			}
			if (bOK)
			{
				FactEntete2018Filtre f = new FactEntete2018Filtre();
				f.DateDebutPeriode = _CA.PeriodeDebut;
				f.DateFinPeriode = _CA.PeriodeFin;
				if (_lstStatutAPrendreForFactureAvoir != null && _lstStatutAPrendreForFactureAvoir.Count > 0)
				{
					foreach (short sta in _lstStatutAPrendreForFactureAvoir)
					{
						f.ListStatut.Add(sta);
					}
				}
				FactEntete2018List lstE = m_svcFact2018.GetFactEntete2018ListByFiltre(f);
				if (_CA.RestrictionCompteComptable != null && _CA.RestrictionCompteComptable.Id > 0)
				{
					CompleteTotauxFacturesAvoirsWithFactLigne(_CA, lstE);
				}
				else
				{
					CompleteTotauxFacturesAvoirsWithPiedFacture(_CA, lstE);
				}
			}
		}
		/// <summary>
		/// Adds footer totals of credit notes, taking only headers with exactly one footer.
		/// </summary>
		private void CompleteTotauxFacturesAvoirsWithPiedFacture(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null && _lstFactEntete.Count > 0)
			{
				FactPied2018List lstFP;
				FactPied2018Filtre f;
				FactPied2018 tmpFP = null;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					tmpFP = null;
					if (fe.Id > 0)
					{
						f = new FactPied2018Filtre();
						f.IdFactEntete = fe.Id;
						lstFP = m_svcFact2018.GetFactPied2018ListByFiltre(f);
						if (lstFP != null && lstFP.Count == 1)
						{
							tmpFP = lstFP[0];
						}
					}
					if (tmpFP != null)
					{
						_CA.TotalHT_FacturesAvoir = _CA.TotalHT_FacturesAvoir + tmpFP.TotalHT;
						_CA.TotalTTC_FacturesAvoir = _CA.TotalTTC_FacturesAvoir + tmpFP.TotalTTC;
					}
				}
			}
		}
		/// <summary>
		/// Adds line totals of credit notes whose account code equals the restriction's code.
		/// </summary>
		private void CompleteTotauxFacturesAvoirsWithFactLigne(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null
			 && _CA.RestrictionCompteComptable != null
			 && _CA.RestrictionCompteComptable.CodeComptable.Trim() != "")
			{
				FactLigne2018Filtre f2;
				FactLigne2018List lstFLig;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					if (fe.Id > 0)
					{
						f2 = new FactLigne2018Filtre();
						f2.IdFactEntete = fe.Id;
						lstFLig = m_svcFact2018.GetFactLigne2018ListByFiltre(f2);
						if (lstFLig != null && lstFLig.Count > 0)
						{
							foreach (FactLigne2018 fl in lstFLig)
							{
								if (fl != null)
								{
									if (fl.CodeComptable.Trim() != "")
									{
										if (fl.CodeComptable == _CA.RestrictionCompteComptable.CodeComptable)
										{
											_CA.TotalHT_FacturesAvoir = _CA.TotalHT_FacturesAvoir + fl.TotalLigneHT;
											_CA.TotalTTC_FacturesAvoir = _CA.TotalTTC_FacturesAvoir + fl.TotalTTC;
										}
									}
								}
							}
						}
					}
				}
			}
		}
		/// <summary>
		/// Same pattern for deposit invoices of every status in the deposit set, adding into the
		/// deposit-invoice totals.
		/// </summary>
		public void CompleteTotauxFacturesAcompte(ChiffreAffaire _CA, List<short> _lstStatutAPrendreForFactureAcompte)
		{
			bool bOK = false;
			if (_CA != null)
			{
				if (_CA.PeriodeDebut != null && _CA.PeriodeFin != null)
				{
					if (_CA.PeriodeFin > _CA.PeriodeDebut)
					{
						bOK = true;
					}
				}
			}
			if (bOK)
			{
				FactEntete2018Filtre f = new FactEntete2018Filtre();
				f.DateDebutPeriode = _CA.PeriodeDebut;
				f.DateFinPeriode = _CA.PeriodeFin;
				if (_lstStatutAPrendreForFactureAcompte != null && _lstStatutAPrendreForFactureAcompte.Count > 0)
				{
					foreach (short sta in _lstStatutAPrendreForFactureAcompte)
					{
						f.ListStatut.Add(sta);
					}
				}
				FactEntete2018List lstE = m_svcFact2018.GetFactEntete2018ListByFiltre(f);
				if (_CA.RestrictionCompteComptable != null && _CA.RestrictionCompteComptable.Id > 0)
				{
					CompleteTotauxFacturesAcomptesWithFactLigne(_CA, lstE);
				}
				else
				{
					CompleteTotauxFacturesAcomptesWithPiedFacture(_CA, lstE);
				}
			}
		}
		/// <summary>
		/// Adds line totals of deposit invoices whose account code equals the restriction's code.
		/// </summary>
		private void CompleteTotauxFacturesAcomptesWithFactLigne(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null
				&& _CA.RestrictionCompteComptable != null
				&& _CA.RestrictionCompteComptable.CodeComptable.Trim() != "")
			{
				FactLigne2018Filtre f2;
				FactLigne2018List lstFLig;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					if (fe.Id > 0)
					{
						f2 = new FactLigne2018Filtre();
						f2.IdFactEntete = fe.Id;
						lstFLig = m_svcFact2018.GetFactLigne2018ListByFiltre(f2);
						if (lstFLig != null && lstFLig.Count > 0)
						{
							foreach (FactLigne2018 fl in lstFLig)
							{
								if (fl != null)
								{
									if (fl.CodeComptable.Trim() != "")
									{
										if (fl.CodeComptable == _CA.RestrictionCompteComptable.CodeComptable)
										{
											_CA.TotalHT_FacturesAcompte = _CA.TotalHT_FacturesAcompte + fl.TotalLigneHT;
											_CA.TotalTTC_FacturesAcompte = _CA.TotalTTC_FacturesAcompte + fl.TotalTTC;
										}
									}
								}
							}
						}
					}
				}
			}
		}
		/// <summary>
		/// Adds footer totals of deposit invoices, taking only headers with exactly one footer.
		/// </summary>
		private void CompleteTotauxFacturesAcomptesWithPiedFacture(ChiffreAffaire _CA, FactEntete2018List _lstFactEntete)
		{
			if (_lstFactEntete != null && _lstFactEntete.Count > 0)
			{
				FactPied2018List lstFP;
				FactPied2018Filtre f;
				FactPied2018 tmpFP = null;
				foreach (FactEntete2018 fe in _lstFactEntete)
				{
					tmpFP = null;
					if (fe.Id > 0)
					{
						f = new FactPied2018Filtre();
						f.IdFactEntete = fe.Id;
						lstFP = m_svcFact2018.GetFactPied2018ListByFiltre(f);
						if (lstFP != null && lstFP.Count == 1)
						{
							tmpFP = lstFP[0];
						}
					}
					if (tmpFP != null)
					{
						_CA.TotalHT_FacturesAcompte = _CA.TotalHT_FacturesAcompte + tmpFP.TotalHT;
						_CA.TotalTTC_FacturesAcompte = _CA.TotalTTC_FacturesAcompte + tmpFP.TotalTTC;
					}
				}
			}
		}
		/// <summary>
		/// Sums every payment amount in the period, with no filter on status or account. Returns 0
		/// when the end is not after the start.
		/// </summary>
		public decimal GetTotalReglement(DateTime _PeriodeDebut, DateTime _PeriodeFin)
		{
			decimal ret = 0;
			if (_PeriodeFin > _PeriodeDebut)
			{
				ReglementFiltre f = new ReglementFiltre();
				f.DateDebutPeriode = _PeriodeDebut;
				f.DateFinPeriode = _PeriodeFin;
				ReglementList lstR = m_svcFact2018.GetReglementListByFiltre(f);
				if (lstR != null && lstR.Count > 0)
				{
					foreach (Reglement r in lstR)
					{
						ret = ret + r.Montant;
					}
				}
			}
			return ret;
		}
		/// <summary>
		/// Returns HT turnover for the twelve months ending with the given month, oldest first. For
		/// month 3, slot 0 is month 4 of the previous year and slot 11 is month 3 itself. Each
		/// month runs from its first day to one second before the next month starts.
		/// </summary>
		public decimal[] GetChiffreAffaireMensuelFor12DernierMois(int _mois, int _annee)
		{
			decimal[] ret = new decimal[12];
			DateTime dat = new DateTime(_annee, _mois, 1);
			DateTime returnDate = dat.AddMonths(-11);
			DateTime endDate = new DateTime(_annee, _mois, 1);

			int tmpMois = returnDate.Month;
			int tmpAnnee = returnDate.Year;
			ChiffreAffaire tmp;

			for (int l = 0; l <= 11; l++)
			{
				var monthStart = new DateTime(tmpAnnee, tmpMois, 1);
				endDate = monthStart.AddMonths(1);

				// No account restriction is passed, so each month uses footer totals.
				tmp = GetChiffreAffaire(monthStart, endDate.AddSeconds(-1), null);
				if (tmp != null)
				{
					ret[l] = tmp.MontantChiffreAffaireHT;
				}
				else
				{
					ret[l] = 0;
				}
				// The next month is derived from the fixed start plus l + 1 months, which carries
				// year changes: month 12 is followed by month 1 of the next year.
				tmpMois = returnDate.AddMonths(l + 1).Month;
				tmpAnnee = returnDate.AddMonths(l + 1).Year;
			}
			return ret;
		}
		/// <summary>
		/// Returns HT turnover for each month of _annee, from its first month in slot 0 to its
		/// twelfth in slot 11. Each month runs from its first day to one second before the next
		/// month starts.
		/// </summary>
		public decimal[] GetChiffreAffaireMensuelForAnnee(int _mois, int _annee)
		{
			decimal[] ret = new decimal[12];
			DateTime dat = new DateTime(_annee, 1, 1);
			DateTime returnDate = dat.Date;

			int tmpMois = returnDate.Month;
			int tmpAnnee = returnDate.Year;
			ChiffreAffaire tmp;

			for (int l = 1; l <= 12; l++)
			{
				var monthStart = new DateTime(tmpAnnee, tmpMois, 1);
				DateTime monthEnd = monthStart.AddMonths(1);

				tmp = GetChiffreAffaire(monthStart, monthEnd.AddSeconds(-1), null);
				if (tmp != null)
				{
					ret[l - 1] = tmp.MontantChiffreAffaireHT;
				}
				else
				{
					ret[l - 1] = 0;
				}

				// The next month comes from the first month of the year plus l months, so the last
				// pass points at the first month of the following year, which the loop never uses.
				tmpMois = returnDate.AddMonths(l).Month;
				tmpAnnee = returnDate.AddMonths(l).Year;
			}
			return ret;
		}
		#endregion

		#endregion
	}
}
