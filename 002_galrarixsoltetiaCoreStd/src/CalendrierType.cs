/*
 * Calendar choices as short codes; no member is zero, so default(CalendrierType) has no name.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum CalendrierType:short
    {
        Calendrier1 = 1,
        Calendrier2 = 2,
        CalendrierTempForSelection = 3
    }
}
