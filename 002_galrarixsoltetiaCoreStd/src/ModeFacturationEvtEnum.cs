/*
 * Month in which an event is billed; DernierMois is 0, the default.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum ModeFacturationEvtEnum:short
    {
        DernierMois = 0,
        PremierMois = 1,
        ChaqueMois = 2
    }
}
