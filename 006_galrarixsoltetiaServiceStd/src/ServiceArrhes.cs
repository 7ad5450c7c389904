/*
 * Implements IServiceArrhes by passing each call unchanged to ArrhesData; the list and
 * single-record methods return CoreStd types exactly as the data layer builds them.
 */
using galrarix.soltetia.CoreStd;
using Data = galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
	public class ServiceArrhes : IServiceArrhes
	{
		int IServiceArrhes.InsertArrhes(Arrhes _Arrhes)
		{
			return Data.ArrhesData.Insert(_Arrhes);
		}
		galrarix.soltetia.CoreStd.ArrhesList IServiceArrhes.GetArrhesList()
		{
			return Data.ArrhesData.GetArrhesList();
		}
		galrarix.soltetia.CoreStd.Arrhes IServiceArrhes.GetArrhesByIdArrhes(int _idArrhes)
		{
			return Data.ArrhesData.GetArrhesByIdArrhes(_idArrhes);
		}
		int IServiceArrhes.UpdateArrhes(Arrhes _Arrhes)
		{
			return Data.ArrhesData.Update(_Arrhes);
		}
		int IServiceArrhes.DeleteArrhes(Arrhes _Arrhes)
		{
			return Data.ArrhesData.Delete(_Arrhes);
		}
		int IServiceArrhes.GetMaxId()
		{
			return Data.ArrhesData.GetMaxId();
		}
	}
}
