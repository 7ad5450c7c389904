/*
 * Item sort orders: classic display order (1) or alphabetical (2).
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ModeClassementItemEnum : short
    {
        ParOrdreAffichageClassique = 1,
        ParOrdreAlphabetique = 2
    }
}
