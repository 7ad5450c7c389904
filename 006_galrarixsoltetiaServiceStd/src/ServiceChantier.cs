/*
 * Implements IServiceChantier by passing calls to two data classes: Chantier records go to
 * ChantierData and Chantier-item links go to LienChantierItemData. Results pass through unchanged,
 * and the service adds no checks or transactions. The full link list read here is what
 * ChantierHelper caches, and DeleteLienChantierItemByIdChantier is the call it makes before
 * deleting a Chantier.
 */
using Data = galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;


namespace galrarix.soltetia.ServiceStd 
{
	public class ServiceChantier : IServiceChantier
	{
		int IServiceChantier.InsertChantier(Chantier _Chantier)
		{
			return Data.ChantierData.Insert(_Chantier);
		}
		int IServiceChantier.UpdateChantier(Chantier _Chantier)
		{
			return Data.ChantierData.Update(_Chantier);
		}
		int IServiceChantier.DeleteChantier(Chantier _Chantier)
		{
			return Data.ChantierData.Delete(_Chantier);
		}
		ChantierList IServiceChantier.GetChantierList(ChantierFiltre _filtre)
		{
			return Data.ChantierData.GetChantierListByFiltre(_filtre);
		}
		Chantier IServiceChantier.GetChantierByIdChantier(int _idChantier)
		{
			return Data.ChantierData.GetChantierByIdChantier(_idChantier);
		}
		int IServiceChantier.GetMaxId()
		{
			return Data.ChantierData.GetMaxId();
		}

		/// <summary>
		/// The methods from here to GetMaxIdLien work on the link records, not on Chantiers, and
		/// they can select links by link, by Chantier id, by CodeAffaire or by item id.
		/// </summary>
		int IServiceChantier.InsertLienChantierItem(LienChantierItem _lien)
		{
			return Data.LienChantierItemData.Insert(_lien);
		}
		/// <summary>
		/// The whole list is handed to the data layer in a single call, and its int result is
		/// returned.
		/// </summary>
		int IServiceChantier.InsertListLienChantierItem(LienChantierItemList _lienList)
		{
			return Data.LienChantierItemData.InsertList(_lienList);
		}
		int IServiceChantier.UpdateLienChantierItem(LienChantierItem _lien)
		{
			return Data.LienChantierItemData.Update(_lien);
		}
		int IServiceChantier.DeleteLienChantierItem(LienChantierItem _lien)
		{
			return Data.LienChantierItemData.DeleteLien(_lien);
		}
		int IServiceChantier.DeleteLienChantierItemByIdChantier(int _idChantier)
		{
			return Data.LienChantierItemData.DeleteByIdChantier(_idChantier);
		}
		int IServiceChantier.DeleteLienChantierItemByCodeAffaire(string _codeAffaire)
		{
			return Data.LienChantierItemData.DeleteByCodeAffaire(_codeAffaire);
		}
		int IServiceChantier.DeleteLienChantierItemByIdItem(int _idItem)
		{
			return Data.LienChantierItemData.DeleteByIdItem(_idItem);
		}
		LienChantierItemList IServiceChantier.GetLienChantierItemList()
		{
			return Data.LienChantierItemData.GetLienChantierItemList();
		}
		LienChantierItemList IServiceChantier.GetLienChantierItemListByIdChantier(int _idChantier)
		{
			return Data.LienChantierItemData.GetListLienChantierItemByIdChantier(_idChantier);
		}
		LienChantierItemList IServiceChantier.GetLienChantierItemListByCodeAffaire(string _codeAffaire)
		{
			return Data.LienChantierItemData.GetListLienChantierItemByCodeAffaire(_codeAffaire);
		}
		LienChantierItemList IServiceChantier.GetLienChantierItemListByIdItem(int _idItem)
		{
			return Data.LienChantierItemData.GetListLienChantierItemByIdItem(_idItem);
		}
		/// <summary>
		/// Returns the highest link id, which is separate from GetMaxId, the highest Chantier id.
		/// </summary>
		int IServiceChantier.GetMaxIdLien()
		{
			return Data.LienChantierItemData.GetMaxId();
		}
		/// <summary>
		/// Delegates the transfer of a given agency's Chantiers entirely to ChantierData and
		/// returns its result.
		/// </summary>
		int IServiceChantier.TransfertAllChantierAgenceInAgence1(int _idAgence)
		{
			return Data.ChantierData.TransfertAllChantierAgenceInAgence1(_idAgence);
		}
	}
}
