using galrarix.soltetia.CoreStd;
using mdDataStd = galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// Explicit interface implementation: these members are reachable only through
	/// IServiceAccessoire, and each call goes straight to AccessoireData with no checks of its own.
	/// </summary>
	public class ServiceAccessoire : IServiceAccessoire
	{
		int IServiceAccessoire.InsertAccessoire(Accessoire _Accessoire)
		{
			return mdDataStd.AccessoireData.Insert(_Accessoire);
		}
		AccessoireList IServiceAccessoire.GetAccessoireList()
		{
			return mdDataStd.AccessoireData.GetAccessoireList();
		}
		Accessoire IServiceAccessoire.GetAccessoireById(int _id)
		{
			return mdDataStd.AccessoireData.GetAccessoireById(_id);
		}
		int IServiceAccessoire.UpdateAccessoire(Accessoire _Accessoire)
		{
			return mdDataStd.AccessoireData.Update(_Accessoire);
		}
		int IServiceAccessoire.DeleteAccessoire(Accessoire _Accessoire)
		{
			return mdDataStd.AccessoireData.Delete(_Accessoire);
		}
		int IServiceAccessoire.GetMaxId()
		{
			return mdDataStd.AccessoireData.GetMaxId();
		}
	}
}
