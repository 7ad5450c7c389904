/*
 * Priced element kinds: rental 1 or delivery 2, as short.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum TypeElementTariferEnum : short
    {
        Location = 1,
        Livraison = 2
    }
}
