/*
 * Accounting operation kinds: buying or selling services (1, 2) or goods (3, 4).
 */
namespace galrarix.soltetia.CoreStd
{
    public enum TypeOperationComptableEnum : short
    {
        AchatService = 1,
        VenteService = 2,
        AchatBien = 3,
        VenteBien = 4
    }
}
