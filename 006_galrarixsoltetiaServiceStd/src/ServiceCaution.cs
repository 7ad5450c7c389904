/*
 * Implements IserviceCaution with explicit interface members, each passed directly to the matching
 * CautionData method with its result returned unchanged.
 */
using galrarix.soltetia.CoreStd;
using Data = galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
	public class ServiceCaution : IserviceCaution
	{
		int IserviceCaution.InsertCaution(Caution _Caution)
		{
			return Data.CautionData.Insert(_Caution);
		}
		CautionList IserviceCaution.GetCautionList()
		{
			return Data.CautionData.GetCautionList();
		}
		Caution IserviceCaution.GetCautionByIdCaution(int _idCaution)
		{
			return Data.CautionData.GetCautionByIdCaution(_idCaution);
		}
		int IserviceCaution.UpdateCaution(Caution _Caution)
		{
			return Data.CautionData.Update(_Caution);
		}
		int IserviceCaution.DeleteCaution(Caution _Caution)
		{
			return Data.CautionData.Delete(_Caution);
		}
		int IserviceCaution.GetMaxId()
		{
			return Data.CautionData.GetMaxId();
		}
	}
}
