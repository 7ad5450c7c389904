/*
 * Declares insert, update, delete, list, lookup by group id and maximum-id operations for
 * DisplayItemGroup records; each write takes the whole DisplayItemGroup and returns an int.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IServiceDisplayItemGroup
    {
        int InsertDisplayItemGroup(DisplayItemGroup _DisplayItemGroup);
        int UpdateDisplayItemGroup(DisplayItemGroup _DisplayItemGroup);
        int DeleteDisplayItemGroup(DisplayItemGroup _DisplayItemGroup);
        DisplayItemGroupList GetDisplayItemGroupList();
        DisplayItemGroup GetDisplayItemGroupByIdGroup(int _idGroup);
        int GetMaxId();
    }
}
