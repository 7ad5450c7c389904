using System;
using System.Collections.Generic;
using System.Linq;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Class ItemLightList.
    /// </summary>
    public class ItemLightList : List<ItemLight>
    {
        /// <summary>
        /// Constructeur
        /// </summary>
        public ItemLightList() : base() { }

        /// <summary>
        /// Copies the given items in their order. Later filters keep that order.
        /// </summary>
        public ItemLightList(IEnumerable<ItemLight> collection) : base(collection) { }

        /// <summary>
        /// Method getById. Donner un objet Item pour un @id donné
        /// </summary>
        ///
        /// <param name="id"></param>
        /// 
        /// <returns></returns>
        
        public ItemLight getById(int id)
        {
            foreach (ItemLight itam in this)
            {
                if (itam.IdItem == id)
                {
                    return itam;
                }
            }
            return null;
        }

        /// <summary>
        /// Méthode pmrt la recherché d'un item par @id et le type de l'item
        /// </summary>
        /// <param name="idItem"></param>
        /// <param name="_idType"></param>
        /// <returns></returns>
        public ItemLight getByIdAndType(int id, short _type)
        {
            foreach (ItemLight itam in this)
            {
                // The non-short-circuit & evaluates both comparisons. Neither has side effects, so
                // the result is the same as with &&. Both the id and the group must match.
                if ((itam.IdItem == id) & (itam.IdItemGroup == _type))
                {
                    return itam;
                }
            }
            return null;
        }

        /// <summary>
        /// Méthode pour recuperer la liste d'item pour un type donnee
        /// </summary>
        /// <param name="_type"></param>
        /// <returns></returns>
        public ItemLightList GetListItemsByIdGroup(short _type)
        {
            // Always returns a new list, never null. It is empty when no item has that group. The
            // items themselves are shared with this list, not copied.
            ItemLightList lstItem = new ItemLightList();
            foreach (ItemLight item in this)
            {
                if (item.IdItemGroup == _type)
                {
                    lstItem.Add(item);
                }
            }
            return lstItem;
        }

        /// <summary>
        /// Méthode pour recuperer la liste d'item pour un chantier donné
        /// </summary>
        /// <param name="_idChantier"></param>
        /// <returns></returns>
        public ItemLightList getListItemByChantier(int _idChantier, LienChantierItemList _lstLienItemchantier, int _idItem = 0)
        {
            ItemLightList lstAuxItem = new ItemLightList();
            // Returns an empty list, never null, when the site id is not positive or when there
            // are no links. A zero or negative site id therefore never matches anything.
            if (_idChantier > 0 && _lstLienItemchantier != null && _lstLienItemchantier.Count > 0)
            {
                // A positive _idItem narrows the result to that one item id. The default 0, or any
                // negative value, means all items linked to the site.
                if (_idItem > 0)
                {
                    foreach (ItemLight item in this)
                    {
                        if (item.IdItem == _idItem)
                        {
                            foreach (LienChantierItem lien in _lstLienItemchantier)
                            {
                                if (lien.IdChantier == _idChantier && item.IdItem == lien.IdItem)
                                {
                                    lstAuxItem.Add(item);
                                    // The break adds each item at most once, even if several links
                                    // join it to the same site. Duplicate items in this list still
                                    // appear once per occurrence.
                                    break;
                                }
                            }
                        }
                    }
                }
                else
                {
                    foreach (ItemLight item in this)
                    {
                        foreach (LienChantierItem lien in _lstLienItemchantier)
                        {
                            // Example: items 3, 5 and 7 with links (site 10, item 5), (site 10,
                            // item 7) and (site 11, item 3). Site 10 gives 5 then 7, in this
                            // list's order.
                            if (lien.IdChantier == _idChantier && item.IdItem == lien.IdItem)
                            {
                                lstAuxItem.Add(item);
                                break;
                            }
                        }
                    }
                }
            }
            return lstAuxItem;
        }

        /// <summary>
        /// Méthode pour recuperer la liste d'item pour un type donnee
        /// </summary>
        /// <param name="_type"></param>
        /// <returns></returns>
        public ItemLightList getListItemByIdChantierAndGroupItemAAfficher(int _idChantier, LienChantierItemList _lstLienItemchantier, List<int> _lstGroupeItemAAfficher, int _idItem = 0)
        {
            //on met l'info dans la lstAuxItem, par ex 5
            ItemLightList lstAuxItem = new ItemLightList();
            // An empty or null group list gives an empty result, not every group. Callers must
            // pass at least one group to get anything back.
            if (_idChantier > 0 && _lstLienItemchantier != null && _lstLienItemchantier.Count > 0 && _lstGroupeItemAAfficher != null && _lstGroupeItemAAfficher.Count > 0)
            {
                if (_idItem > 0)
                {
                    //on boucle sur la lstItems, de DB (c a d 19)
                    foreach (ItemLight item in this)
                    {
                        // IdItemGroup is a short widened to int for List<int>.Contains, so the
                        // group ids are compared by value.
                        if (item.IdItem == _idItem && (_lstGroupeItemAAfficher.Contains(item.IdItemGroup)))
                        {
                            //on boucle la lstLien pour voire si on trouve le chantier et l'item ds les 3çe
                            foreach (LienChantierItem lien in _lstLienItemchantier)
                            {
                                if (lien.IdChantier == _idChantier && item.IdItem == lien.IdItem)
                                {
                                    //meme l'element dans la lstItems finale, si boucle retourne vraie
                                    lstAuxItem.Add(item);
                                    // Stops after the first matching link so the item is added
                                    // only once.
                                    break;
                                }
                            }
                        }
                    }
                }
                else
                {
                    foreach (ItemLight item in this)
                    {
                        // Only the item's group is checked before scanning the links. This costs
                        // one link scan per item in a shown group.
                        if (_lstGroupeItemAAfficher.Contains(item.IdItemGroup))
                        {
                            foreach (LienChantierItem lien in _lstLienItemchantier)
                            {
                                if (lien.IdChantier == _idChantier && item.IdItem == lien.IdItem)
                                {
                                    lstAuxItem.Add(item);
                                    break;
                                }
                            }
                        }
                    }
                }
            }
            return lstAuxItem;
        }
    }
}
