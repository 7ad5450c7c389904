/*
 * Implements IServiceAgence by passing each call, such as insert, read, update, delete and max id,
 * directly to AgenceData, with no validation or caching.
 */
using galrarix.soltetia.CoreStd;
using Data = galrarix.soltetia.Data;


namespace galrarix.soltetia.ServiceStd
{
	public class ServiceAgence : IServiceAgence
	{
		int IServiceAgence.InsertAgence(Agence _Agence)
		{
			return Data.AgenceData.Insert(_Agence);
		}
		AgenceList IServiceAgence.GetAgenceList()
		{
			return Data.AgenceData.GetAgenceList();
		}
		Agence IServiceAgence.GetAgenceByIdAgence(int _idAgence)
		{
			return Data.AgenceData.GetAgenceByIdAgence(_idAgence);
		}
		int IServiceAgence.UpdateAgence(Agence _Agence)
		{
			return Data.AgenceData.Update(_Agence);
		}
		int IServiceAgence.DeleteAgence(Agence _Agence)
		{
			return Data.AgenceData.Delete(_Agence);
		}
		int IServiceAgence.GetMaxId()
		{
			return Data.AgenceData.GetMaxId();
		}
	}
}
