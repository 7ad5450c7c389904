/*
 * Supplementary invoice line kinds; Unknown is 0, and real kinds start at 1000 with 1001 skipped.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum EnumTypeLigneComplFacture : short
    {
        Unknown = 0,
        ReductionClientLoc = 1000,
        ReductionClientLivr = 1002,
        TvaLoc = 1003,
        TvaLivr = 1004,
        LigneManuelle = 1005,
        Assurance = 1006
    }
}
