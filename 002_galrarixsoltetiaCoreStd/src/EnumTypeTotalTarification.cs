/*
 * Ways a pricing total is obtained, short codes 1 to 6, including LLD first and following rents.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum EnumTypeTotalTarification:short
    {
        TotalFixe = 1,
        TotalCalculerParFormule = 2,
        TotalFixeJournalier=3,
        Total_LLD= 4,
        LLD_1erLoyer=5,
        LLD_LoyerSuivant=6
    }
}
