/*
 * Three price tiers, TarifA to TarifC, coded 1 to 3.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum TypeTarifEnum : short
    {
        TarifA = 1,
        TarifB = 2,
        TarifC = 3
    }
}
