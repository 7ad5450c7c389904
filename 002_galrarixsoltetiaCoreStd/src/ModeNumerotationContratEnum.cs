/*
 * Contract numbering: automatic, manual or none, as short codes 1 to 3.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ModeNumerotationContratEnum : short
    {
        Auto = 1,
        Manuelle = 2,
        PasDeNumero=3
    }
}
