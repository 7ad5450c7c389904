/*
 * Host and power-tier pairs for VPS servers. Each location takes four consecutive codes in the
 * same order as VPSEmplacementServeurEnum, so the tier is ((value - 1) % 4) + 1 and the location
 * is ((value - 1) / 4) + 1; for example, 7 gives tier 3 at location 2, Paris.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum VPSHostEnum : short
    {
        Ovh_srvPuissance1Strassbourg=1,
        Ovh_srvPuissance2Strassbourg=2,
        Ovh_srvPuissance3Strassbourg=3,
        Ovh_srvPuissance4Strassbourg=4,
        FirsHeberg_srvPuissance1Paris=5,
        FirsHeberg_srvPuissance2Paris=6,
        FirsHeberg_srvPuissance3Paris=7,
        FirsHeberg_srvPuissance4Paris=8,
        beHost_srvPuissance1Dreux=9,
        beHost_srvPuissance2Dreux=10,
        beHost_srvPuissance3Dreux=11,
        beHost_srvPuissance4Dreux=12,
        PulseHeberg_srvPuissance1ParisIliad=13,
        PulseHeberg_srvPuissance2ParisIliad=14,
        PulseHeberg_srvPuissance3ParisIliad=15,
        PulseHeberg_srvPuissance4ParisIliad=16
    }
}
