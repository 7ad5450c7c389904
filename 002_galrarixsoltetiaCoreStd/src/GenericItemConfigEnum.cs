/*
 * Generic item configuration keys; ConfigBase, valued 1, is the only member.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum GenericItemConfigEnum : short
    {
        ConfigBase = 1
    }
}
