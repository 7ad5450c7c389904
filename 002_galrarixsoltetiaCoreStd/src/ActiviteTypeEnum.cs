/*
 * Activity kinds stored as short, with Inconnue as zero, the default value.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ActiviteTypeEnum : short
    {
        Inconnue = 0,
        Location = 1,
        Vente = 2,
        Autre = 3
    }
}
