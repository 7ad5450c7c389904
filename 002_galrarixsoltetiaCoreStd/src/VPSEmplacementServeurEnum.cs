/*
 * VPS server locations, coded 1 to 4 as short.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum VPSEmplacementServeurEnum : short
    {
        Strasbourg = 1,
        Paris=2,
        Dreux=3,
        IliadParis=4

    }
}
