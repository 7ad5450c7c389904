/*
 * Declares one filtered search that returns a RechercheResultList; when the caller omits the
 * connection string, it defaults to empty.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IRechercheResultService
    {
        RechercheResultList GetRechercheResultListByFiltre(RechercheResultFiltre _f, string _connectionString = "");
    }
}
