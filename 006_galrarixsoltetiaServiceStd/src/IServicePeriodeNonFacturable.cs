/*
 * Declares insert, update and delete for PeriodeNonFacturable records, a bulk delete by event id,
 * a filtered list read, a lookup by id and GetMaxId.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServicePeriodeNonFacturable
    {
        int InsertPeriodeNonFacturable(PeriodeNonFacturable _PeriodeNonFacturable);
        int UpdatePeriodeNonFacturable(PeriodeNonFacturable _PeriodeNonFacturable);
        int DeletePeriodeNonFacturable(PeriodeNonFacturable _PeriodeNonFacturable);
        /// <summary>
        /// Deletes all periods linked to one event id.
        /// </summary>
        int DeletePeriodeNonFacturableByIdEvt(int _idEvt);

        /// <summary>
        /// The list read has no unfiltered form; it always takes a PeriodeNonFacturableFiltre.
        /// </summary>
        PeriodeNonFacturableList GetPeriodeNonFacturableList(PeriodeNonFacturableFiltre _filtre);
        PeriodeNonFacturable GetPeriodeNonFacturableByIdPeriode(int _idPeriodeNonFacturable);
        int GetMaxId();
    }
}
