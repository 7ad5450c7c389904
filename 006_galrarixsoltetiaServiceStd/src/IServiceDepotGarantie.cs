using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Descriptif : Service en charge de  la c?estion des d?ots de g?antie
    /// Date de creation : 05/02/2019
    /// </summary>
    public interface IServiceDepotGarantie
    {
        #region Methodes Primaires
        /// <summary>
        /// Takes whole objects. Only the lookup method works from a bare id.
        /// </summary>
        int InsertDepotGarantie(DepotGarantie _DepotGarantie);   
        int UpdateDepotGarantie(DepotGarantie _DepotGarantie);   
        int DeleteDepotGarantie(DepotGarantie _DepotGarantie);   
        DepotGarantieList GetDepotGarantieList();
        DepotGarantie GetDepotGarantieByIdDepotGarantie(int _idDepotGarantie);
        /// <summary>
        /// Returns the highest deposit id in use. Callers must not treat it as a reserved next id.
        /// </summary>
        int GetMaxId();
        #endregion
        #region Methodes Specifiques
        #endregion
    }
}
