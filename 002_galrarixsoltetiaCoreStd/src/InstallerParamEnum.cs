/*
 * Installer parameter keys; InstallDeBase, valued 1, is the only member.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum InstallerParamEnum : short
    {
        InstallDeBase = 1
    }
}
