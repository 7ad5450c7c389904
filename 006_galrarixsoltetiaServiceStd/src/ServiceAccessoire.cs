/*
 * Implements IServiceAccessoire by passing each call straight to the static AccessoireData methods
 * in the Data alias, returning their results unchanged with no checks of its own.
 */
using galrarix.soltetia.CoreStd;
using Data = galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
	public class ServiceAccessoire : IServiceAccessoire
	{
		int IServiceAccessoire.InsertAccessoire(Accessoire _Accessoire)
		{
			return Data.AccessoireData.Insert(_Accessoire);
		}
		AccessoireList IServiceAccessoire.GetAccessoireList()
		{
			return Data.AccessoireData.GetAccessoireList();
		}
		Accessoire IServiceAccessoire.GetAccessoireById(int _id)
		{
			return Data.AccessoireData.GetAccessoireById(_id);
		}
		int IServiceAccessoire.UpdateAccessoire(Accessoire _Accessoire)
		{
			return Data.AccessoireData.Update(_Accessoire);
		}
		int IServiceAccessoire.DeleteAccessoire(Accessoire _Accessoire)
		{
			return Data.AccessoireData.Delete(_Accessoire);
		}
		/// <summary>
		/// Returns the data layer's highest Accessoire id as is.
		/// </summary>
		int IServiceAccessoire.GetMaxId()
		{
			return Data.AccessoireData.GetMaxId();
		}
	}
}
