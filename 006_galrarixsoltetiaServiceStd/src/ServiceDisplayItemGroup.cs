using galrarix.soltetia.CoreStd;
using galrarix.soltetia.Data;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// class ServiceDisplayItemGroup
    /// </summary>
    public class ServiceDisplayItemGroup : IServiceDisplayItemGroup
    {
        /// <summary>
        /// Methode serviceable d'insertion d'un DisplayItemGroup
        /// </summary>
        /// <param name="_DisplayItemGroup"></param>
        /// <returns></returns>
        int IServiceDisplayItemGroup.InsertDisplayItemGroup(DisplayItemGroup _DisplayItemGroup)
        {
            // Returns whatever the data layer insert gives back.
            return DisplayItemGroupData.Insert(_DisplayItemGroup);
        }

        /// <summary>
        /// Methode serviceable de récuperation de la liste des DisplayItemGroup
        /// </summary>
        /// <returns></returns>
        DisplayItemGroupList IServiceDisplayItemGroup.GetDisplayItemGroupList()
        {
            // Plain forwarding to the data layer; any exception reaches the caller.
            return DisplayItemGroupData.GetDisplayItemGroupList();
        }

        /// <summary>
        /// Methode serviceable de récuperation d'un DisplayItemGroup en fonction de son Id
        /// </summary>
        /// <param name="_idDisplayItemGroup"></param>
        /// <returns></returns>
        DisplayItemGroup IServiceDisplayItemGroup.GetDisplayItemGroupByIdGroup(int _idDisplayItemGroup)
        {
            return DisplayItemGroupData.GetDisplayItemGroupByIdGroup(_idDisplayItemGroup);
        }

        /// <summary>
        /// Methode serviceable de mise à jour d'un DisplayItemGroup
        /// </summary>
        /// <param name="_DisplayItemGroup"></param>
        /// <returns></returns>
        int IServiceDisplayItemGroup.UpdateDisplayItemGroup(DisplayItemGroup _DisplayItemGroup)
        {
            // Update and delete return the data layer's count without checking it.
            return DisplayItemGroupData.Update(_DisplayItemGroup);
        }

        /// <summary>
        /// Methode serviceable de supppression d'un DisplayItemGroup
        /// </summary>
        /// <param name="_DisplayItemGroup"></param>
        /// <returns></returns>
        int IServiceDisplayItemGroup.DeleteDisplayItemGroup(DisplayItemGroup _DisplayItemGroup)
        {
            return DisplayItemGroupData.Delete(_DisplayItemGroup);
        }

        /// <summary>
        /// Methode serviceable de récupération du prochain Id d'un DisplayItemGroup
        /// </summary>
        /// <returns></returns>
        int IServiceDisplayItemGroup.GetMaxId()
        {
            return DisplayItemGroupData.GetMaxId();
        }
    }
}
