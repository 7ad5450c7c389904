/*
 * Major software versions: Version_5 is code 1 and Version_6 is code 2.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum VersionLogicielMajeurEnum:short
    {
        Version_5=1,
        Version_6=2
    }
}
