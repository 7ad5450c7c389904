/*
 * Pricing model source, rental 1 or delivery 2, stored as short.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum SourceModeleTarificationEnum:short
    {
        Location = 1,
        Livraison = 2
    }
}
