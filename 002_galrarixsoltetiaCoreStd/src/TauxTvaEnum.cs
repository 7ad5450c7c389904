/*
 * VAT rates keyed by code rather than percentage, so tva_20 is 3.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum TauxTvaEnum : short
    {
        tva_10 = 1,
        tva_5_5 = 2,
        tva_20 = 3
    }
}
