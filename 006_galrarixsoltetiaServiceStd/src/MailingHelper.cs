using galrarix.soltetia.CoreStd;
using System;

namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// Class Helper pour les envois mailings
	/// </summary>
	public class MailingHelper
	{
		/// <summary>
		/// Every call in this helper goes through this service instance, so a substitute
		/// IServiceMailing can only come from the factory.
		/// </summary>
		private IServiceMailing svcMailing;

		/// <summary>
		/// Constructeur
		/// </summary>
		public MailingHelper()
		{
			// Each helper builds its own service through the factory, so two helpers never share
			// an instance.
			svcMailing = ServiceFactory.CreateServiceMailing();
		}

		/// <summary>
		///Creation d'une campagne
		///retourne l'Id de la campagne cree
		/// </summary>
		/// <param name="_campagne"></param>
		/// <returns></returns>
		public int CreateCampagne(MailingCampagne _campagne)
		{
			int i;
			try
			{
				// A null campaign and any exception both return 0, so callers test for 0 to learn
				// that nothing was created.
				if (_campagne != null)
				{
					// The value returned is whatever the data layer insert returns; the summary
					// reads it as the new campaign Id.
					i = svcMailing.InsertMailingCampagne(_campagne);
					return i;
				}
				return 0;
			}
			catch (Exception ex)
			{
				return 0;
			}
		}

		/// <summary>
		///Creation d'une liste
		///retourne l'Id de la liste cree
		/// </summary>
		/// <param name="_liste"></param>
		/// <returns></returns>
		public int CreateListe(MailingListe _liste)
		{
			int i;
			try
			{
				// As with campaigns, a null list and a failure both give 0.
				if (_liste != null)
				{
					i = svcMailing.InsertMailingListe(_liste);
					return i;
				}
				return 0;
			}
			catch (Exception ex)
			{
				return 0;
			}
		}


		/// <summary>
		///Creation d'un suscriber
		///retourne le numéro de ligne affectée
		/// </summary>
		/// <param name="_suscriber"></param>
		/// <returns></returns>
		public int CreateSuscriber(MailingSuscriber _suscriber)
		{
			int i;
			try
			{
				if (_suscriber != null)
				{
					// The summary calls this the affected row number, not an Id, unlike
					// CreateCampagne and CreateListe.
					i = svcMailing.InsertMailingSuscriber(_suscriber);
					return i;
				}
				return 0;
			}
			catch (Exception ex)
			{
				return 0;
			}
		}

		public bool UpdateCampagne(MailingCampagne _campagne)
		{

			try
			{
				// A null campaign returns true because nothing is attempted; false only means the
				// service threw.
				if (_campagne != null)
				{
					svcMailing.UpdateMailingCampagne(_campagne);
				}
				return true;
			}
			catch (Exception ex)
			{
				return false;
			}
		}

		public bool UpdateListe(MailingListe _liste)
		{

			try
			{
				// True for a null list as well; false only when the service throws.
				if (_liste != null)
				{
					svcMailing.UpdateMailingListe(_liste);
				}
				return true;
			}
			catch (Exception ex)
			{
				return false;
			}
		}


		public bool UpdateSuscriber(MailingSuscriber _suscriber)
		{

			try
			{
				// True for a null subscriber as well; false only when the service throws.
				if (_suscriber != null)
				{
					svcMailing.UpdateMailingSuscriber(_suscriber);
				}
				return true;
			}
			catch (Exception ex)
			{
				return false;
			}
		}

		/// <summary>
		/// Méthode de suppression de campagne
		/// </summary>
		/// <param name="_campagne"></param>
		/// <returns></returns>
		public bool DeleteCampagne(MailingCampagne _campagne)
		{
			MailingLienCampagneToListe lcl;
			try
			{
				if (_campagne != null)
				{
					// An Id of 0 or less deletes nothing and still returns true.
					if (_campagne.IdCampagne > 0)
					{
						// A campaign has at most one link here. The link goes first so that no
						// link row is left pointing at a deleted campaign.
						lcl = svcMailing.GetMailingLienCampagneToListeByIdCampagne(_campagne.IdCampagne);
						//si on a un lien on supprimer le lien puis la campagne
						if (lcl != null)
						{
							// A link with IdLien 0 or less counts as no link.
							if (lcl.IdLien > 0)
							{
								svcMailing.DeleteMailingLienCampagneToListe(lcl);
							}
						}
						// Each delete runs on its own. If this one throws after the link was
						// removed, the method returns false and the link stays deleted.
						svcMailing.DeleteMailingCampagne(_campagne);
					}

				}
				return true;
			}
			catch (Exception ex)
			{
				return false;
			}
		}

		/// <summary>
		/// Méthode de suppression de Liste
		/// </summary>
		/// <param name="_liste"></param>
		/// <returns></returns>
		public bool DeleteListe(MailingListe _liste)
		{
			MailingLienSuscriberToListeList lstLienSuscriberToListe;
			MailingLienCampagneToListeList lstLienCampagneToListe;

			try
			{
				if (_liste != null)
				{
					// The order is subscriber links, then campaign links, then the list itself.
					// The list row goes last, once nothing refers to it.
					if (_liste.IdList > 0)
					{
						//suppression des liens de suscribers
						lstLienSuscriberToListe = svcMailing.GetListLienSuscriberToListeByIdListe(_liste.IdList, false, false);
						// Both flags are false, the same call GetInfosDeLaListe uses before
						// sorting links on EstDesinscrit. So unsubscribed links come back here too
						// and are deleted with the rest.
						if (lstLienSuscriberToListe != null)
						{
							if (lstLienSuscriberToListe.Count > 0)
							{
								foreach (MailingLienSuscriberToListe lien in lstLienSuscriberToListe)
								{
									svcMailing.DeleteMailingLienSuscriberToListe(lien);
								}
							}
						}

						//suppression des liens de campagnes
						lstLienCampagneToListe = svcMailing.GetMailingLienCampagneToListeByIdListe(_liste.IdList);

						// A list can belong to several campaigns, so every campaign link is
						// removed. The campaigns themselves are kept.
						if (lstLienCampagneToListe != null)
						{
							if (lstLienCampagneToListe.Count > 0)
							{
								foreach (MailingLienCampagneToListe lien in lstLienCampagneToListe)
								{
									svcMailing.DeleteMailingLienCampagneToListe(lien);
								}
							}
						}

						//suppression de la liste
						svcMailing.DeleteMailingListe(_liste);
					}

				}
				return true;
			}
			catch (Exception ex)
			{
				return false;
			}
		}

		/// <summary>
		/// Méthode de suppression de suscriber
		/// </summary>
		/// <param name="_suscriber"></param>
		/// <returns></returns>
		public bool DeleteSuscriber(MailingSuscriber _suscriber)
		{
			MailingLienSuscriberToListeList lstLienSuscriberToListe;

			try
			{
				if (_suscriber != null)
				{
					// Links to every list go before the subscriber row. Any throw stops the loop
					// with the earlier deletions already done.
					if (_suscriber.IdSuscriber > 0)
					{
						lstLienSuscriberToListe = svcMailing.GetListLienSuscriberToListeByIdSuscriber(_suscriber.IdSuscriber, false, false);
						if (lstLienSuscriberToListe != null)
						{
							if (lstLienSuscriberToListe.Count > 0)
							{
								foreach (MailingLienSuscriberToListe lien in lstLienSuscriberToListe)
								{
									svcMailing.DeleteMailingLienSuscriberToListe(lien);
								}
							}
						}

						//suppression du suscriber
						svcMailing.DeleteMailingSuscriber(_suscriber);
					}

				}

				return true;
			}
			catch (Exception ex)
			{
				return false;
			}
		}



		/// <summary>
		/// Methode de recuperation de campagne par id, avec sa liste associee
		/// </summary>
		/// <param name="_idCampagne"></param>
		/// <returns></returns>
		public MailingCampagne GetInfosCampagneAndListe(int _idCampagne)
		{
			MailingCampagne cp;
			try
			{
				// Returns null for an Id of 0 or less, for a failure, or when the campaign is not
				// found.
				if (_idCampagne > 0)
				{
					//Récuperation de la campagne
					cp = svcMailing.GetMailingCampagneById(_idCampagne);

					if (cp != null)
					{
						// A campaign with no list link still comes back, with an empty
						// MailingListe instead of null.
						if (cp.IdCampagne > 0)
						{
							//recuperation de la liste de la campagne
							cp.MailingListe = GetListeDeLaCampagne(cp.IdCampagne);
						}
					}

					return cp;
				}

				return null;
			}
			catch (Exception ex)
			{
				return null;
			}
		}

		/// <summary>
		/// Methode de recuperation de liste de campagne(et ses infos complétes) 
		/// à partir d'un idCampagne
		/// </summary>
		/// <param name="_idCampagne"></param>
		/// <returns></returns>
		public MailingListe GetListeDeLaCampagne(int _idCampagne)
		{
			// This default is returned when no link exists, so the caller gets a list object with
			// no Id; null comes only from an exception.
			MailingListe lstCampagne = new MailingListe();
			MailingLienCampagneToListe lienCpLst = new MailingLienCampagneToListe();

			try
			{
				//Récuperation du lien entre la campagne et la liste
				lienCpLst = svcMailing.GetMailingLienCampagneToListeByIdCampagne(_idCampagne);

				if (lienCpLst != null)
				{
					if (lienCpLst.IdLien > 0)
					{
						lstCampagne = GetInfosDeLaListe(lienCpLst.IdList);
					}
				}

				return lstCampagne;
			}
			catch (Exception ex)
			{
				return null;
			}
		}


		/// <summary>
		/// Méthode de recuperation des infos liste
		/// A partir de l'id liste
		/// </summary>
		/// <param name="_idListe"></param>
		/// <returns></returns>
		public MailingListe GetInfosDeLaListe(int _idListe)
		{
			MailingListe lstCampagne = new MailingListe();
			MailingSuscriber sus;

			//Liste des suscribers inscrits
			MailingSuscriberList lstSuscribers = new MailingSuscriberList();
			//Liste des suscribers dé-inscrits
			MailingSuscriberList lstSuscribersDesinscrits = new MailingSuscriberList();

			MailingLienSuscriberToListeList lstLien = new MailingLienSuscriberToListeList();

			try
			{
				// Null comes back for an Id of 0 or less, for an Id not found, or for a failure.
				if (_idListe > 0)
				{
					lstCampagne = svcMailing.GetMailingListeById(_idListe);
					if (lstCampagne != null)
					{
						if (lstCampagne.IdList > 0)
						{
							//Récuperation des liens d'idliste
							lstLien = svcMailing.GetListLienSuscriberToListeByIdListe(lstCampagne.IdList, false, false);

							if (lstLien != null)
							{
								if (lstLien.Count > 0)
								{
									foreach (MailingLienSuscriberToListe lien in lstLien)
									{
										// Reset on every pass so that a failed lookup cannot reuse
										// the previous subscriber.
										sus = null;
										//Récupération des infos du suscriber
										sus = svcMailing.GetMailingSuscriberById(lien.IdSuscriber);

										if (sus != null)
										{
											if (sus.IdSuscriber > 0)
											{
												// EstDesinscrit picks the bucket. A link whose
												// subscriber is missing or has an Id of 0 lands in
												// neither list.
												if (lien.EstDesinscrit)
												{
													//alimente la liste des user desinscrit
													lstSuscribersDesinscrits.Add(sus);
												}
												else
												{
													//alimente la liste des user inscrits
													lstSuscribers.Add(sus);
												}
											}
										}
									}
								}
							}
						}

						//on met à jour la liste créée avec les listes de suscriber qu'on vient de remplir
						lstCampagne.ListeUserInscrit = lstSuscribers;
						// Both lists are set even when there are no links, so callers get empty
						// lists rather than null.
						lstCampagne.ListeUserDesinscrit = lstSuscribersDesinscrits;

					}
					return lstCampagne;
				}

				return null;
			}
			catch (Exception ex)
			{
				return null;
			}
		}


	}
}
