/*
 * How an item returns to its location: automatically (1) or manually (2).
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ItemEmplacementTypeEnum:short
    {
        Retour_auto= 1,
        Retour_manuel = 2
    }
}
