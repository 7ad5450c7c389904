/*
 * Declares reads and writes for five record kinds: MasterTarification, Forfait2018, its lines,
 * Tarification2018 and its lines. Every method takes a connection string as its last argument, so
 * the target database is chosen per call, with no setup call. Each kind can be fetched by id,
 * listed, inserted, updated and deleted by id. The two line kinds can also be listed and deleted
 * by the id of the record that owns them.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface ITarification2018Service
    {
        //Masters Tarification
        MasterTarification GetMasterTarificationById(int _idMasterTarification, string _connectionString);

        /// <summary>
        /// Masters are listed without a filter.
        /// </summary>
        MasterTarificationList GetListMasterTarificationList(string _connectionString);

        int InsertMasterTarification(MasterTarification value, string _connectionString);

        int UpdateMasterTarification(MasterTarification value, string _connectionString);

        /// <summary>
        /// Masters, forfaits and tarifications are deleted by id alone, not by object.
        /// </summary>
        int DeleteMasterTarificationById(int _idMasterTarification, string _connectionString);

        //forfaits
        Forfait2018 GetForfaitByIdForfait(int _idForfait, string _connectionString);

        /// <summary>
        /// Forfaits are listed only through a Forfait2018Filtre.
        /// </summary>
        Forfait2018List GetListForfaitByFiltre(Forfait2018Filtre _filtre, string _connectionString);

        int InsertForfait(Forfait2018 value, string _connectionString);

        int UpdateForfait(Forfait2018 value, string _connectionString);

        int DeleteForfaitById(int _idForfait, string _connectionString);

        //ligne Forfait
        Forfait2018Ligne GetLigneForfaitByIdLigne(int _idLigne, string _connectionString);

        /// <summary>
        /// Lines of one forfait can be read by its id, or more broadly through a
        /// Forfait2018LigneFiltre.
        /// </summary>
        Forfait2018LigneList GetListLigneForfaitByIdForfait(int _idForfait, string _connectionString);

        Forfait2018LigneList GetListLigneForfaitByFiltre(Forfait2018LigneFiltre _filtre, string _connectionString);

        int InsertLigneForfait(Forfait2018Ligne value, string _connectionString);

        int UpdateLigneForfait(Forfait2018Ligne value, string _connectionString);

        int DeleteLigneForfaitByIdLigne(int _idLigne, string _connectionString);

        /// <summary>
        /// Removes lines by their forfait id as its own call, apart from DeleteForfaitById.
        /// </summary>
        int DeleteLigneForfaitByIdForfait(int _idForfait, string _connectionString);

        //tarification
        Tarification2018 GetTarificationByIdTarification(int _idTarification, string _connectionString);


        /// <summary>
        /// Lookup by event id returns one Tarification2018, not a list.
        /// </summary>
        Tarification2018 GetTarificationByIdEvt(int _idEvt, string _connectionString);
        Tarification2018List GetListTarificationByFiltre(Tarification2018Filtre _filtre, string _connectionString);

        int InsertTarification(Tarification2018 value, string _connectionString);

        int UpdateTarification(Tarification2018 value, string _connectionString);

        int DeleteTarificationById(int _idTarification, string _connectionString);

        //ligne Tarification

        Tarification2018Ligne GetLigneTarificationByIdLigne(int _idLigne, string _connectionString);

        /// <summary>
        /// Lines of one tarification can be read by its id, or more broadly through a
        /// Tarification2018LigneFiltre.
        /// </summary>
        Tarification2018LigneList GetListLigneTarificationByIdTarification(int _idForfait, string _connectionString);

        Tarification2018LigneList GetListLigneTarificationByFiltre(Tarification2018LigneFiltre _filtre, string _connectionString);

        int InsertLigneTarification(Tarification2018Ligne value, string _connectionString);

        int UpdateLigneTarification(Tarification2018Ligne value, string _connectionString);

        int DeleteLigneTarificationByIdLigne(int _idLigne, string _connectionString);

        /// <summary>
        /// Removes lines by their owning tarification's id as its own call, apart from
        /// DeleteTarificationById.
        /// </summary>
        int DeleteLigneTarificationByIdTarification(int _idForfait, string _connectionString);
    }
}
