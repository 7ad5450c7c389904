using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Descriptif : Service en charge de  la c?estion des arrhes
    /// Date de creation : 03/02/2019
    /// </summary>
    public interface IServiceArrhes
    {
        #region Methodes Primaires
        /// <summary>
        /// Insert, update and delete each return an int produced by the implementing class.
        /// </summary>
        int InsertArrhes(Arrhes _Arrhes);   
        int UpdateArrhes(Arrhes _Arrhes);   
        int DeleteArrhes(Arrhes _Arrhes);   
        ArrhesList GetArrhesList();
        Arrhes GetArrhesByIdArrhes(int _idArrhes);
        /// <summary>
        /// Returns the highest deposit id currently in use.
        /// </summary>
        int GetMaxId();
        #endregion
        #region Methodes Specifiques
        #endregion
    }
}
