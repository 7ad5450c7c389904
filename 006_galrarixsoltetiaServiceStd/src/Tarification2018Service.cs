/*
 * Exposes the 2018 pricing data (master tarifications, forfaits with their lines, and
 * tarifications with their lines) by forwarding each call to the static Tarification2018Data
 * class. Every member takes the connection string from the caller and passes it on, so the caller
 * decides which database each call reaches. The class keeps no state. Each method is a single call
 * whose result is returned unchanged, and several data methods have slightly different names from
 * the interface members that wrap them.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Reaches Tarification2018Data through the DataStd using directive.
    /// </summary>
    public class Tarification2018Service : ITarification2018Service
    {
        /// <summary>
        /// Maps to GetMasterTarificationByIdMaster in the data layer.
        /// </summary>
        MasterTarification ITarification2018Service.GetMasterTarificationById(int _idMasterTarification, string _connectionString)
        {
            return Tarification2018Data.GetMasterTarificationByIdMaster(_idMasterTarification, _connectionString);
        }

        /// <summary>
        /// Maps to GetMasterTarificationList. No filter is passed, so the connection string alone
        /// selects the source.
        /// </summary>
        MasterTarificationList ITarification2018Service.GetListMasterTarificationList(string _connectionString)
        {
            return Tarification2018Data.GetMasterTarificationList(_connectionString);
        }

        /// <summary>
        /// Insert and update pass the MasterTarification object as given, and their int result
        /// comes straight from the data layer.
        /// </summary>
        int ITarification2018Service.InsertMasterTarification(MasterTarification value, string _connectionString)
        {
            return Tarification2018Data.InsertMasterTarification(value, _connectionString);
        }

        int ITarification2018Service.UpdateMasterTarification(MasterTarification value, string _connectionString)
        {
            return Tarification2018Data.UpdateMasterTarification(value, _connectionString);
        }

        /// <summary>
        /// Deletes by id through DeleteMasterTarification. This method makes no other call, so what
        /// happens to related forfaits or tarifications is left to the data layer.
        /// </summary>
        int ITarification2018Service.DeleteMasterTarificationById(int _idMasterTarification, string _connectionString)
        {
            return Tarification2018Data.DeleteMasterTarification(_idMasterTarification, _connectionString);
        }

        Forfait2018 ITarification2018Service.GetForfaitByIdForfait(int _idForfait, string _connectionString)
        {
            return Tarification2018Data.GetForfaitById(_idForfait, _connectionString);
        }

        /// <summary>
        /// The Forfait2018Filtre object goes unchanged to GetForfaitListByFiltre, which decides how
        /// its fields restrict the result.
        /// </summary>
        Forfait2018List ITarification2018Service.GetListForfaitByFiltre(Forfait2018Filtre _filtre, string _connectionString)
        {
            return Tarification2018Data.GetForfaitListByFiltre( _filtre, _connectionString);
        }

        int ITarification2018Service.InsertForfait(Forfait2018 value, string _connectionString)
        {
            return Tarification2018Data.InsertForfait(value, _connectionString);
        }

        int ITarification2018Service.UpdateForfait(Forfait2018 value, string _connectionString)
        {
            return Tarification2018Data.UpdateForfait(value, _connectionString);
        }

        /// <summary>
        /// Calls only DeleteForfait and does not also call DeleteLigneForfaitByIdForfait. Whether
        /// the forfait's lines are removed along with it therefore depends on the data layer.
        /// </summary>
        int ITarification2018Service.DeleteForfaitById(int _idForfait, string _connectionString)
        {
            return Tarification2018Data.DeleteForfait(_idForfait, _connectionString);
        }

        Forfait2018Ligne ITarification2018Service.GetLigneForfaitByIdLigne(int _idLigne, string _connectionString)
        {
            return Tarification2018Data.GetLigneForfaitById(_idLigne, _connectionString);
        }

        /// <summary>
        /// There are two ways to list forfait lines: by parent forfait id here, or by a
        /// Forfait2018LigneFiltre in the next method.
        /// </summary>
        Forfait2018LigneList ITarification2018Service.GetListLigneForfaitByIdForfait(int _idForfait, string _connectionString)
        {
            return Tarification2018Data.GetListLigneForfaitByIdForfait(_idForfait, _connectionString);
        }

        Forfait2018LigneList ITarification2018Service.GetListLigneForfaitByFiltre(Forfait2018LigneFiltre _filtre, string _connectionString)
        {
            return Tarification2018Data.GetListLigneForfaitByFiltre(_filtre, _connectionString);
        }

        int ITarification2018Service.InsertLigneForfait(Forfait2018Ligne value, string _connectionString)
        {
            return Tarification2018Data.InsertLigneForfait(value, _connectionString);
        }

        int ITarification2018Service.UpdateLigneForfait(Forfait2018Ligne value, string _connectionString)
        {
            return Tarification2018Data.UpdateLigneForfait(value, _connectionString);
        }

        /// <summary>
        /// Lines can be removed singly by line id here, or through a forfait id with the method
        /// below.
        /// </summary>
        int ITarification2018Service.DeleteLigneForfaitByIdLigne(int _idLigne, string _connectionString)
        {
            return Tarification2018Data.DeleteLigneForfaitByIdLigne(_idLigne, _connectionString);
        }

        int ITarification2018Service.DeleteLigneForfaitByIdForfait(int _idForfait, string _connectionString)
        {
            return Tarification2018Data.DeleteLigneForfaitByIdForfait(_idForfait, _connectionString);
        }

        Tarification2018 ITarification2018Service.GetTarificationByIdTarification(int _idTarification, string _connectionString)
        {
            return Tarification2018Data.GetTarificationByIdTarification(_idTarification, _connectionString);
        }

        /// <summary>
        /// Looks a tarification up by event id instead of by its own id. Each lookup goes to a
        /// separate data query that returns one Tarification2018.
        /// </summary>
        Tarification2018 ITarification2018Service.GetTarificationByIdEvt(int _idEvt, string _connectionString)
        {
            return Tarification2018Data.GetTarificationByIdEvt(_idEvt, _connectionString);
        }

        Tarification2018List ITarification2018Service.GetListTarificationByFiltre(Tarification2018Filtre _filtre, string _connectionString)
        {
            return Tarification2018Data.GetTarificationListByFiltre( _filtre, _connectionString);
        }

        int ITarification2018Service.InsertTarification(Tarification2018 value, string _connectionString)
        {
            return Tarification2018Data.InsertTarification(value, _connectionString);
        }

        int ITarification2018Service.UpdateTarification(Tarification2018 value, string _connectionString)
        {
            return Tarification2018Data.UpdateTarification(value, _connectionString);
        }

        /// <summary>
        /// As with forfaits, this deletes only through DeleteTarification; the tarification's lines
        /// have their own delete methods below.
        /// </summary>
        int ITarification2018Service.DeleteTarificationById(int _idTarification, string _connectionString)
        {
            return Tarification2018Data.DeleteTarification(_idTarification, _connectionString);
        }

        Tarification2018Ligne ITarification2018Service.GetLigneTarificationByIdLigne(int _idLigne, string _connectionString)
        {
            return Tarification2018Data.GetLigneTarificationById(_idLigne, _connectionString);
        }

        /// <summary>
        /// Lists lines by parent tarification id; the filter-based variant follows.
        /// </summary>
        Tarification2018LigneList ITarification2018Service.GetListLigneTarificationByIdTarification(int _idTarification, string _connectionString)
        {
            return Tarification2018Data.GetListLigneTarificationByIdTarification(_idTarification, _connectionString);

        }

        Tarification2018LigneList ITarification2018Service.GetListLigneTarificationByFiltre(Tarification2018LigneFiltre _filtre, string _connectionString)
        {
            return Tarification2018Data.GetListLigneTarificationByFiltre(_filtre, _connectionString);

        }

        int ITarification2018Service.InsertLigneTarification(Tarification2018Ligne value, string _connectionString)
        {
            return Tarification2018Data.InsertLigneTarification(value, _connectionString);
        }

        int ITarification2018Service.UpdateLigneTarification(Tarification2018Ligne value, string _connectionString)
        {
            return Tarification2018Data.UpdateLigneTarification(value, _connectionString);
        }

        int ITarification2018Service.DeleteLigneTarificationByIdLigne(int _idLigne, string _connectionString)
        {
            return Tarification2018Data.DeleteLigneTarificationByIdLigne(_idLigne, _connectionString);
        }

        /// <summary>
        /// Takes a tarification id rather than a line id, making it the counterpart of the
        /// single-line delete above.
        /// </summary>
        int ITarification2018Service.DeleteLigneTarificationByIdTarification(int _idTarification, string _connectionString)
        {
            return Tarification2018Data.DeleteLigneTarificationByIdTarification(_idTarification, _connectionString);
        }
    }
}
