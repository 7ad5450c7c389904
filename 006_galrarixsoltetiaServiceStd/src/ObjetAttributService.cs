/*
 * Exposes attribute items, attribute bases and attribute groups through IObjetAttributService by
 * handing each call to the static ObjetAttributData class and returning its result unchanged. The
 * class holds no state, so any instance behaves like any other, and any order that calls must
 * follow comes from the data layer. Every member is an explicit interface implementation, so it
 * can be called only through an IObjetAttributService reference, not through an
 * ObjetAttributService variable.
 */
using galrarix.soltetia.Data;
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public class ObjetAttributService : IObjetAttributService
    {
        #region IObjetAttributService Members

        /// <summary>
        /// Item operations start here: the int that each insert, update or delete returns comes
        /// straight from ObjetAttributData, with no check or translation.
        /// </summary>
        int IObjetAttributService.InsertObjetAttributItem(ObjetAttribut _obj)
        {
            return ObjetAttributData.InsertAttributItem(_obj);
        }

        /// <summary>
        /// Sends the whole list to the data layer in one call rather than looping over it here; the
        /// int returned is whatever InsertListAttributItem reports.
        /// </summary>
        int IObjetAttributService.InsertListObjetAttributItem(ObjetAttributList _lst)
        {
            return ObjetAttributData.InsertListAttributItem(_lst);
        }

        int IObjetAttributService.UpdateObjetAttributItem(ObjetAttribut _obj)
        {
            return ObjetAttributData.UpdateAttributItem(_obj);
        }

        int IObjetAttributService.DeleteObjetAttributItem(ObjetAttribut _obj)
        {
            return ObjetAttributData.DeleteAttributItem(_obj);
        }

        ObjetAttributList IObjetAttributService.GetObjetAttributItemList()
        {
            return ObjetAttributData.GetObjetAttributItemList();
        }

        /// <summary>
        /// The filter object goes to the data layer as given, and this method adds nothing when it
        /// is null.
        /// </summary>
        ObjetAttributList IObjetAttributService.GetObjetAttributItemListByFiltre(ObjetAttributFiltre _f)
        {
            return ObjetAttributData.GetObjetAttributItemListByFiltre(_f);
        }

        ObjetAttribut IObjetAttributService.GetObjetAttributItemByIdAttribut(int _Id)
        {
            return ObjetAttributData.GetObjetAttributItemByIdAttribut(_Id);
        }
        /// <summary>
        /// Returns the highest attribute item id as the data layer reports it, with no adjustment.
        /// </summary>
        int IObjetAttributService.GetMaxIdObjetAttributItem()
        {
            return ObjetAttributData.GetMaxIdAttributItem();
        }
        
        /// <summary>
        /// Base operations follow the same pattern as the item operations above but call the
        /// separate ...Base methods of ObjetAttributData.
        /// </summary>
        int IObjetAttributService.InsertObjetAttributBase(ObjetAttribut _obj)
        {
            return ObjetAttributData.InsertAttributBase(_obj);
        }

        int IObjetAttributService.UpdateObjetAttributBase(ObjetAttribut _obj)
        {
            return ObjetAttributData.UpdateAttributBase(_obj);
        }

        int IObjetAttributService.DeleteObjetAttributBase(ObjetAttribut _obj)
        {
            return ObjetAttributData.DeleteAttributBase(_obj);
        }

        ObjetAttributList IObjetAttributService.GetObjetAttributBaseList()
        {
            return ObjetAttributData.GetObjetAttributBaseList();
        }

        ObjetAttributList IObjetAttributService.GetObjetAttributBaseListByFiltre(ObjetAttributFiltre _f)
        {
            return ObjetAttributData.GetObjetAttributBaseListByFiltre(_f);
        }

        ObjetAttribut IObjetAttributService.GetObjetAttributBaseByIdAttribut(int _Id)
        {
            return ObjetAttributData.GetObjetAttributBaseByIdAttribut(_Id);
        }
        int IObjetAttributService.GetMaxIdObjetAttributBase()
        {
            return ObjetAttributData.GetMaxIdAttributBase();
        }

        /// <summary>
        /// InsertGroupeAttribut and InsertGroupeAttributWithId call two different data methods,
        /// InsertGroupe and InsertGroupeWithId; the caller chooses which one to use.
        /// </summary>
        int IObjetAttributService.InsertGroupeAttribut(ObjetAttributGroupe _obj)
        {
            return ObjetAttributData.InsertGroupe(_obj);
        }

        int IObjetAttributService.InsertGroupeAttributWithId(ObjetAttributGroupe _obj)
        {
            return ObjetAttributData.InsertGroupeWithId(_obj);
        }

        int IObjetAttributService.UpdateGroupeAttribut(ObjetAttributGroupe _obj)
        {
            return ObjetAttributData.UpdateGroupe(_obj);
        }

        int IObjetAttributService.DeleteGroupeAttribut(ObjetAttributGroupe _obj)
        {
            return ObjetAttributData.DeleteGroupe(_obj);
        }
        /// <summary>
        /// Deletes a group by its id alone, for callers that do not hold an ObjetAttributGroupe
        /// object.
        /// </summary>
        int IObjetAttributService.DeleteGroupeAttributById(int _idGroupe)
        {
            return ObjetAttributData.DeleteGroupeById(_idGroupe);
        }

        ObjetAttributGroupeList IObjetAttributService.GetGroupeAttributList()
        {
            return ObjetAttributData.GetObjetAttributGroupeList();
        }

        ObjetAttributGroupe IObjetAttributService.GetGroupeAttributByIdGroupe(int _IdGroupe)
        {
            return ObjetAttributData.GetObjetAttributGroupeByIdGroupe(_IdGroupe);
        }
        int IObjetAttributService.GetMaxIdGroupeAttribut()
        {
            return ObjetAttributData.GetMaxIdGroupeAttribut();
        }
        #endregion
    }
}
