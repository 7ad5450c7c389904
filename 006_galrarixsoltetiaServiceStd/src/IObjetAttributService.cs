/*
 * Declares the data-access contract for three groups of object attributes: item-level attributes
 * and base attributes, which both use ObjetAttribut and ObjetAttributList, and attribute groups,
 * which use ObjetAttributGroupe. Each group offers insert, update and delete members that return
 * an int, list lookups, by-id lookups and a maximum-id query.
 */
using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.ServiceStd
{
    public interface IObjetAttributService
    {
        int InsertObjetAttributItem(ObjetAttribut _obj);
        /// <summary>
        /// Takes a whole ObjetAttributList in one call and returns a single int, unlike the
        /// per-object insert above.
        /// </summary>
        int InsertListObjetAttributItem(ObjetAttributList _obj);
        int UpdateObjetAttributItem(ObjetAttribut _obj);
        int DeleteObjetAttributItem(ObjetAttribut _obj);
        ObjetAttributList GetObjetAttributItemList();
        ObjetAttributList GetObjetAttributItemListByFiltre(ObjetAttributFiltre _f);
        ObjetAttribut GetObjetAttributItemByIdAttribut(int _Id);
        int GetMaxIdObjetAttributItem();

        int InsertObjetAttributBase(ObjetAttribut _obj);
        int UpdateObjetAttributBase(ObjetAttribut _obj);
        int DeleteObjetAttributBase(ObjetAttribut _obj);
        ObjetAttributList GetObjetAttributBaseList();
        ObjetAttributList GetObjetAttributBaseListByFiltre(ObjetAttributFiltre _f);
        ObjetAttribut GetObjetAttributBaseByIdAttribut(int _Id);
        int GetMaxIdObjetAttributBase();

        
        int InsertGroupeAttribut(ObjetAttributGroupe _obj);
        int InsertGroupeAttributWithId(ObjetAttributGroupe _obj);
        int UpdateGroupeAttribut(ObjetAttributGroupe _obj);
        int DeleteGroupeAttribut(ObjetAttributGroupe _obj);
        /// <summary>
        /// Takes a bare int group id instead of an ObjetAttributGroupe, so the caller needs only
        /// the key.
        /// </summary>
        int DeleteGroupeAttributById(int _idGroupej);
        ObjetAttributGroupeList GetGroupeAttributList();
        ObjetAttributGroupe GetGroupeAttributByIdGroupe(int _IdGroupe);
        int GetMaxIdGroupeAttribut();
    }
}
