/*
 * Database command kinds, int-backed, with select as 0 and so the default.
 */
namespace galrarix.soltetia.CoreStd
{
    public enum EnumTypeCommand : int
    {
        selectCommand = 0,
        insertCommand = 1,
        updateCommand = 2,
        deleteCommand = 3
    }
}
