/*
 * Implements IServiceAcompte with explicit interface members, so callers must use the interface
 * type; each call is passed unchanged to the matching AcompteData method.
 */
using galrarix.soltetia.CoreStd;
using Data = galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
	public class ServiceAcompte : IServiceAcompte
	{
		int IServiceAcompte.InsertAcompte(Acompte _Acompte)
		{
			return Data.AcompteData.Insert(_Acompte);
		}
		AcompteList IServiceAcompte.GetAcompteList()
		{
			return Data.AcompteData.GetAcompteList();
		}
		Acompte IServiceAcompte.GetAcompteByIdAcompte(int _idAcompte)
		{
			return Data.AcompteData.GetAcompteByIdAcompte(_idAcompte);
		}
		int IServiceAcompte.UpdateAcompte(Acompte _Acompte)
		{
			return Data.AcompteData.Update(_Acompte);
		}
		int IServiceAcompte.DeleteAcompte(Acompte _Acompte)
		{
			return Data.AcompteData.Delete(_Acompte);
		}
		int IServiceAcompte.GetMaxId()
		{
			return Data.AcompteData.GetMaxId();
		}
	}
}
