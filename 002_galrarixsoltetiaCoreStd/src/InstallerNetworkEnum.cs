/*
 * Database network setups; OrdiSeul is 0, the default, and serveurDeTest jumps to 10.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum InstallerNetworkEnum : short
    {
        OrdiSeul = 0,
        bdd_local =1,
        PasEncoreDefini = 2,
        networkVPS = 3,
        serveurDeTest=10
    }
}
