/*
 * Exposes the filtered search-result lookup through IRechercheResultService, passing the filter
 * and connection string straight to RechercheData.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.DataStd;


namespace galrarix.soltetia.ServiceStd
{
    public class RechercheResultService : IRechercheResultService
    {
        RechercheResultList IRechercheResultService.GetRechercheResultListByFiltre(RechercheResultFiltre _f, string _connectionString)
        {
            return RechercheData.GetRechercheResultListByFiltre(_f, _connectionString);
        }
    }
}
