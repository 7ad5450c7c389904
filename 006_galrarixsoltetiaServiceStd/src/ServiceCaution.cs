using galrarix.soltetia.CoreStd;
using mdDataStd = galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
	/// <summary>
	/// Explicit interface implementation of IserviceCaution; each call goes straight to CautionData
	/// with no checks of its own.
	/// </summary>
	public class ServiceCaution : IserviceCaution
	{
		int IserviceCaution.InsertCaution(Caution _Caution)
		{
			return mdDataStd.CautionData.Insert(_Caution);
		}
		CautionList IserviceCaution.GetCautionList()
		{
			return mdDataStd.CautionData.GetCautionList();
		}
		Caution IserviceCaution.GetCautionByIdCaution(int _idCaution)
		{
			return mdDataStd.CautionData.GetCautionByIdCaution(_idCaution);
		}
		int IserviceCaution.UpdateCaution(Caution _Caution)
		{
			return mdDataStd.CautionData.Update(_Caution);
		}
		int IserviceCaution.DeleteCaution(Caution _Caution)
		{
			return mdDataStd.CautionData.Delete(_Caution);
		}
		int IserviceCaution.GetMaxId()
		{
			return mdDataStd.CautionData.GetMaxId();
		}
	}
}
