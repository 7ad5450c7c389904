/*
 * Declares insert, update, delete, list and by-id lookup for Caution records, plus an int
 * GetMaxId, with no connection string on any call.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IserviceCaution
    {
        #region Methodes Primaires
        int InsertCaution(Caution _Caution);
        int UpdateCaution(Caution _Caution);
        int DeleteCaution(Caution _Caution);
        CautionList GetCautionList();
        Caution GetCautionByIdCaution(int _idCaution);
        int GetMaxId();
        #endregion
        #region Methodes Specifiques
        #endregion
    }
}
