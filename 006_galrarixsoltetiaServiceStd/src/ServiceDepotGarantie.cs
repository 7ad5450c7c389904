using galrarix.soltetia.CoreStd;
using Data = galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// Here the data namespace is aliased as Data; each call goes straight to
	/// DepotGarantieData with no checks of its own.
	/// </summary>
	public class ServiceDepotGarantie : IServiceDepotGarantie
	{
		int IServiceDepotGarantie.InsertDepotGarantie(DepotGarantie _DepotGarantie)
		{
			return Data.DepotGarantieData.Insert(_DepotGarantie);
		}
		DepotGarantieList IServiceDepotGarantie.GetDepotGarantieList()
		{
			return Data.DepotGarantieData.GetDepotGarantieList();
		}
		DepotGarantie IServiceDepotGarantie.GetDepotGarantieByIdDepotGarantie(int _idDepotGarantie)
		{
			return Data.DepotGarantieData.GetDepotGarantieByIdDepotGarantie(_idDepotGarantie);
		}
		int IServiceDepotGarantie.UpdateDepotGarantie(DepotGarantie _DepotGarantie)
		{
			return Data.DepotGarantieData.Update(_DepotGarantie);
		}
		int IServiceDepotGarantie.DeleteDepotGarantie(DepotGarantie _DepotGarantie)
		{
			return Data.DepotGarantieData.Delete(_DepotGarantie);
		}
		int IServiceDepotGarantie.GetMaxId()
		{
			return Data.DepotGarantieData.GetMaxId();
		}
	}
}
