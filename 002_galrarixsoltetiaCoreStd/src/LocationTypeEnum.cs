/*
 * Rental kinds: rental, loan, demonstration, other, as short codes 1 to 4.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum LocationTypeEnum:short
    {
        location = 1,
        pret = 2,
        demonstration = 3,
        Autre = 4
    }
}
