using galrarix.soltetia.CoreStd;
using mdDataStd = galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// Explicit interface implementation over AcompteData; results and failures come straight from
	/// the data layer without change.
	/// </summary>
	public class ServiceAcompte : IServiceAcompte
	{
		int IServiceAcompte.InsertAcompte(Acompte _Acompte)
		{
			return mdDataStd.AcompteData.Insert(_Acompte);
		}
		AcompteList IServiceAcompte.GetAcompteList()
		{
			return mdDataStd.AcompteData.GetAcompteList();
		}
		Acompte IServiceAcompte.GetAcompteByIdAcompte(int _idAcompte)
		{
			return mdDataStd.AcompteData.GetAcompteByIdAcompte(_idAcompte);
		}
		int IServiceAcompte.UpdateAcompte(Acompte _Acompte)
		{
			return mdDataStd.AcompteData.Update(_Acompte);
		}
		int IServiceAcompte.DeleteAcompte(Acompte _Acompte)
		{
			return mdDataStd.AcompteData.Delete(_Acompte);
		}
		int IServiceAcompte.GetMaxId()
		{
			return mdDataStd.AcompteData.GetMaxId();
		}
	}
}
