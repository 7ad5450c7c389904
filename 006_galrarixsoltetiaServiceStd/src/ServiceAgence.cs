using galrarix.soltetia.CoreStd;
using mdDataStd = galrarix.soltetia.Data;


namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// Explicit interface implementation: callers must hold an IServiceAgence to reach these
	/// members; every call is passed unchanged to AgenceData.
	/// </summary>
	public class ServiceAgence : IServiceAgence
	{
		int IServiceAgence.InsertAgence(Agence _Agence)
		{
			return mdDataStd.AgenceData.Insert(_Agence);
		}
		AgenceList IServiceAgence.GetAgenceList()
		{
			return mdDataStd.AgenceData.GetAgenceList();
		}
		Agence IServiceAgence.GetAgenceByIdAgence(int _idAgence)
		{
			return mdDataStd.AgenceData.GetAgenceByIdAgence(_idAgence);
		}
		int IServiceAgence.UpdateAgence(Agence _Agence)
		{
			return mdDataStd.AgenceData.Update(_Agence);
		}
		int IServiceAgence.DeleteAgence(Agence _Agence)
		{
			return mdDataStd.AgenceData.Delete(_Agence);
		}
		int IServiceAgence.GetMaxId()
		{
			return mdDataStd.AgenceData.GetMaxId();
		}
	}
}
