/*
 * Loads, filters, creates and deletes Chantier records and the items linked to them, using
 * services that the constructor obtains from ServiceFactory. The item methods return an empty list
 * until AppContext is set, because it supplies the item sort mode and the displayed group ids.
 * ChargeAllItemsDuChantier keeps the full item list and the full link list in ListAllItem and
 * ListAllLienItemChantier, loading each only while it is null or empty; callers may also preset
 * them. DeleteChantier deletes a Chantier's Location events through EvenementHelper, then its item
 * links, then the Chantier itself.
 */
using galrarix.soltetia.CoreStd;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;

namespace galrarix.soltetia.ServiceStd
{
	public class ChantierHelper
	{
		/// <summary>
		/// Set once by the constructor from ServiceFactory and not reassigned anywhere in this
		/// class.
		/// </summary>
		private IServiceItem svcItem = null;
		private IServiceChantier svcChantier = null;
		private IServiceEvenement svcEvenement = null;
		private IserviceLocation svcLocation = null;
		private IserviceLivraison svcLivraison = null;
		private IServiceAgence svcAgence = null;
		private IServiceLocalisation svcAdresse = null;

		/// <summary>
		/// Cache of every item, hidden from the debugger; ChargeAllItemsDuChantier fills it lazily
		/// when it is null or empty.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private ItemList m_ListAllItem;
		public ItemList ListAllItem
		{
			get { return m_ListAllItem; }
			set { m_ListAllItem = value; }
		}

		/// <summary>
		/// Cache of every Chantier-item link, filled the same way as ListAllItem.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private LienChantierItemList m_ListAllLienItemChantier;
		public LienChantierItemList ListAllLienItemChantier
		{
			get { return m_ListAllLienItemChantier; }
			set { m_ListAllLienItemChantier = value; }
		}

		/// <summary>
		/// Needs to be set before ChargeItemDuChantier or ChargeAllItemsDuChantier, otherwise both
		/// return an empty list.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		protected ParametrageGeneral m_AppContext = null;
		public ParametrageGeneral AppContext
		{
			get { return m_AppContext; }
			set { m_AppContext = value; }
		}

		/// <summary>
		/// Used only by DeleteChantier to delete Location events.
		/// </summary>
		private EvenementHelper m_helperEvt = new EvenementHelper();

		public ChantierHelper()
		{
			this.svcItem = ServiceFactory.CreateServiceItem();
			this.svcChantier = ServiceFactory.CreateServiceChantier();
			this.svcEvenement = ServiceFactory.CreateServiceEvenement();
			this.svcLocation = ServiceFactory.CreateServiceLocation();
			this.svcLivraison = ServiceFactory.CreateServiceLivraison();
			this.svcAgence = ServiceFactory.CreateServiceAgence();
			this.svcAdresse = ServiceFactory.CreateServiceLocalisation();
		}

		/// <summary>
		/// Retourne la liste des chantiers pour une agence passée en parametre
		/// </summary>
		/// <param name="_idAgence"></param>
		/// <param name="_lstChantier"></param>
		/// <returns></returns>
		public ChantierList ChargeChantierForAgence(int _idAgence, ChantierList _lstChantier = null)
		{
			// A non-empty list passed in is filtered in memory with no service call; for example,
			// three Chantiers with IdAgence 1, 2, 1 and _idAgence 1 give two results. A null or
			// empty list leads to a service query by IdAgence instead.
			ChantierList lstChantier = new ChantierList();
			if (_lstChantier != null && _lstChantier.Count > 0)
			{
				foreach (Chantier item in _lstChantier)
				{
					if (item.IdAgence == _idAgence)
					{
						lstChantier.Add(item);
					}
				}
			}
			else
			{
				ChantierFiltre filtre = new ChantierFiltre();
				filtre.IdAgence = _idAgence;
				lstChantier = this.svcChantier.GetChantierList(filtre);
			}

			// The service result may be null, so it is replaced by an empty list and callers never
			// receive null.
			if (lstChantier == null)
				lstChantier = new ChantierList();

			return lstChantier;
		}

		/// <summary>
		/// Recupère la liste des items pour le chantier avec filtre passé en parametre
		/// </summary>
		/// <returns></returns>
		public ItemList ChargeItemDuChantier(Chantier _Chantier, ItemList _itemList, ItemGroupType _ItemGroupType = null)
		{
			// The result stays empty when AppContext is null, the Chantier is null or has
			// IdChantier of 0 or below, no items are found, or no displayed group is configured.
			ItemList lstItem = null;
			ItemList lst = new ItemList();
			if (m_AppContext != null)
			{
				// A non-empty list from the caller serves as the item catalogue; otherwise the
				// full list is read using the configured sort mode.
				if (_itemList != null && _itemList.Count > 0)
				{
					lstItem = _itemList;
				}
				else
				{
					lstItem = svcItem.GetItemList(m_AppContext.ModeClassementItem);
				}

				if (_Chantier != null && _Chantier.IdChantier > 0)
				{
					if (lstItem != null && lstItem.Count > 0)
					{
						ItemList lstItemLight1 = new ItemList();
						if (_Chantier.IdChantier > 0)
						{
							LienChantierItemList lstLien = svcChantier.GetLienChantierItemListByIdChantier(_Chantier.IdChantier);

							if (lstLien != null && lstLien.Count > 0)
							{
								foreach (LienChantierItem item in lstLien)
								{
									// Each link's item is looked up in the catalogue; the
									// filtering loop below skips null entries.
									lstItemLight1.Add(lstItem.getById(item.IdItem));
								}
							}
						}
						else
						{
							lstItemLight1 = lstItem;
						}

						// Keeps only items whose IdItemGroup is in the displayed list and, when
						// _ItemGroupType is given, also equal to its IdItemGroupType. With groups
						// [2, 5] and a type of 5, an item of group 2 is dropped and one of group 5
						// kept.
						List<int> lstGroup = m_AppContext.DisplayedIdtemGroupList;
						if (lstGroup != null && lstGroup.Count > 0)
						{

							if (lstItemLight1 != null && lstItemLight1.Count > 0)
							{
								foreach (Item item in lstItemLight1)
								{
									if (item != null)
									{
										if (_ItemGroupType != null)
										{
											if (lstGroup.Contains(item.IdItemGroup) && item.IdItemGroup == _ItemGroupType.IdItemGroupType)
											{
												lst.Add(item);
											}
										}
										else
										{
											if (lstGroup.Contains(item.IdItemGroup))
											{
												lst.Add(item);
											}
										}
									}
								}
							}
						}
					}
				}
			}
			// Sorts ascending by OrdreAffichage; List.Sort is not stable, so items with equal
			// order may come out in any order.
			lst.Sort(delegate (Item x, Item y) { return x.OrdreAffichage.CompareTo(y.OrdreAffichage); });
			return lst;
		}


		public ItemList ChargeAllItemsDuChantier(Chantier _Chantier, List<int> _lstGroupItem = null)
		{
			ItemList lst = new ItemList();
			// Any exception is swallowed and the method returns whatever lst held at that point,
			// at first an empty list.
			try
			{
				if (m_AppContext != null && _Chantier != null && _Chantier.IdChantier > 0)
				{
					// An empty result is treated like no result, so the service is asked again on
					// every call until it returns items.
					if (m_ListAllItem == null || m_ListAllItem.Count == 0)
					{
						m_ListAllItem = svcItem.GetItemList(m_AppContext.ModeClassementItem);
					}

					if (m_ListAllLienItemChantier == null || m_ListAllLienItemChantier.Count == 0)
					{
						m_ListAllLienItemChantier = svcChantier.GetLienChantierItemList();
					}

					// Both caches must hold data; otherwise the result stays empty.
					if (m_ListAllItem != null && m_ListAllItem.Count > 0 && m_ListAllLienItemChantier != null && m_ListAllLienItemChantier.Count > 0)
					{
						if (_lstGroupItem != null && _lstGroupItem.Count > 0)
						{
							lst = m_ListAllItem.getListItemByIdChantierAndGroupItemAAfficher(_Chantier.IdChantier, m_ListAllLienItemChantier, _lstGroupItem, 0);
						}
						else
						{
							lst = m_ListAllItem.getListItemByChantier(_Chantier.IdChantier, m_ListAllLienItemChantier, 0);
						}
						lst.Sort(delegate (Item x, Item y) { return x.OrdreAffichage.CompareTo(y.OrdreAffichage); });
					}
				}
			}
			catch
			{
			}
			return lst;

		}

		/// <summary>
		/// Créé un chantier automatiquement pour l'agence passée en parametre
		/// </summary>
		/// <param name="_Agence"></param>
		/// <returns></returns>
		public Chantier CreateChantierForAgence(Agence _Agence)
		{
			// With a null Agence, a new unsaved Chantier is returned and nothing is written.
			Chantier chantier = new Chantier();
			if (_Agence != null)
			{
				chantier.IdAgence = _Agence.IdAgence;
				chantier.EstActif = true;
				// CodeAffaire is built from the agency id, so agency 7 gives "CHAG-7".
				chantier.CodeAffaire = "CHAG-" + _Agence.IdAgence;
				chantier.Libelle = "Création auto chantier agence " + _Agence.Libelle;

				//on insere l'adresse en prempier
				chantier.Adresse.IdAdresse = svcAdresse.InsertAdresse(chantier.Adresse);
				// The address id returned by InsertAdresse is copied to IdAdresse before
				// InsertChantier, so the saved Chantier refers to the stored address.
				chantier.IdAdresse = chantier.Adresse.IdAdresse;

				//on enregistre le chantier
				this.svcChantier.InsertChantier(chantier);
			}
			return chantier;
		}

		/// <summary>
		/// Supprime un chantier
		/// </summary>
		/// <param name="_chantier"></param>
		public void DeleteChantier(Chantier _chantier)
		{
			// Only Chantiers with IdChantier greater than 1 are deleted; ids 0 and 1 are left
			// untouched.
			if (_chantier != null && _chantier.IdChantier > 1)
			{
				//on chercher les evenements pour le chantier
				EvenementFiltre filtre = new EvenementFiltre();
				filtre.IdChantier = _chantier.IdChantier;
				EvenementList lstEvt = svcEvenement.GetEvenementListByFiltre(filtre);
				// Events are handled before the item links and the Chantier are deleted, in that
				// order.
				if (lstEvt != null && lstEvt.Count > 0)
				{
					foreach (Evenement item in lstEvt)
					{
						// Only Location events lead to a deletion; the Livraison and Alarme cases
						// and any other type do nothing.
						switch (item.IdTypeEvenement)
						{
							case (int)EvenementTypeEnum.Location:
								Location location = svcLocation.GetLocationByIdEvt(item.IdEvenement);
								m_helperEvt.DeleteLocation(location);
								break;
							case (int)EvenementTypeEnum.Livraison:
								break;
							case (int)EvenementTypeEnum.Alarme:
								break;
						}
					}
				}
				//on vire les liens sur le chantier
				svcChantier.DeleteLienChantierItemByIdChantier(_chantier.IdChantier);
				//on vire le chantier
				svcChantier.DeleteChantier(_chantier);
			}
		}
	}
}
