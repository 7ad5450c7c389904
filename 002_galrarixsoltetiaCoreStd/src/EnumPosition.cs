/*
 * Vertical placement choices: Haut 1, Bas 2, Milieu 3, stored as short.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum EnumPosition : short
    {
        Haut = 1,
        Bas = 2,
        Milieu = 3
    }
}
