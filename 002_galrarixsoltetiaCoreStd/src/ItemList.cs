using System;
using System.Collections.Generic;
using System.Linq;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Class ItemList.
    /// </summary>
    public class ItemList : List<Item>
    {
        /// <summary>
        /// Constructeur
        /// </summary>
        public ItemList() : base() { }

        /// <summary>
        /// Copies the given items in their order. Duplicate ids are kept.
        /// </summary>
        public ItemList(IEnumerable<Item> collection) : base(collection) { }

        /// <summary>
        /// Method getById. Donner un objet Item pour un @id donné
        /// </summary>
        ///
        /// <param name="id"></param>
        /// 
        /// <returns></returns>
        
        public Item getById(int id)
        {
            // Linear scan that returns the first item with that id, or null when none matches.
            foreach (Item itam in this)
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
        public Item getByIdAndType(int id, short _type)
        {
            foreach (Item itam in this)
            {
                // Both comparisons are always evaluated. The item matches only when both the id
                // and IdItemGroup are equal.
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
        public ItemList GetListItemsByIdGroup(short _type)
        {
            // Always a new list, never null. It holds the same item instances as this list.
            ItemList lstItem = new ItemList();
            foreach (Item item in this)
            {
                if (item.IdItemGroup == _type)
                {
                    lstItem.Add(item);
                }
            }
            return lstItem;
        }

        /// <summary>
        /// Méthode pour recuperer la liste d'item pour un type donnee
        /// </summary>
        /// <param name="_type"></param>
        /// <returns></returns>
        public ItemList getListItemByChantier(int _idChantier, LienChantierItemList _lstLienItemchantier, int _idItem = 0)
        {
            //on met l'info dans la lstAuxItem, par ex 5
            ItemList lstAuxItem = new ItemList();
            // Returns an empty list, never null, when the site id is not positive or the link list
            // is null or empty.
            if (_idChantier > 0 && _lstLienItemchantier != null && _lstLienItemchantier.Count > 0)
            {
                // A positive _idItem limits the result to that item. With 0, the default, every
                // item linked to the site is returned.
                if (_idItem > 0)
                {
                    //on boucle sur la lstItems, de DB (c a d 19)
                    foreach (Item item in this)
                    {
                        if (item.IdItem == _idItem)
                        {
                            //on boucle la lstLien pour voire si on trouve le chantier et l'item ds les 3çe
                            foreach (LienChantierItem lien in _lstLienItemchantier)
                            {
                                if (lien.IdChantier == _idChantier && item.IdItem == lien.IdItem)
                                {
                                    //meme l'element dans la lstItems finale, si boucle retourne vraie
                                    lstAuxItem.Add(item);
                                    // One link is enough. Breaking here keeps an item from being
                                    // added once for each link it has to the same site.
                                    break;
                                }
                            }
                        }
                    }
                }
                else
                {
                    foreach (Item item in this)
                    {
                        foreach (LienChantierItem lien in _lstLienItemchantier)
                        {
                            // Example: with links (site 4, item 2) and (site 4, item 9), site 4
                            // gives items 2 and 9 in this list's order. An item without a link to
                            // site 4 is left out.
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
        public ItemList getListItemByIdChantierAndGroupItemAAfficher(int _idChantier,LienChantierItemList _lstLienItemchantier, List<int> _lstGroupeItemAAfficher, int _idItem = 0)
        {
            //on met l'info dans la lstAuxItem, par ex 5
            ItemList lstAuxItem = new ItemList();
            // The group list must hold at least one id. A null or empty list returns nothing
            // rather than applying no filter.
            if (_idChantier > 0 && _lstLienItemchantier != null && _lstLienItemchantier.Count > 0 && _lstGroupeItemAAfficher != null && _lstGroupeItemAAfficher.Count > 0)
            {
                if (_idItem > 0)
                {
                    //on boucle sur la lstItems, de DB (c a d 19)
                    foreach (Item item in this)
                    {
                        // The item must both have the requested id and belong to one of the shown
                        // groups before its links are checked.
                        if (item.IdItem == _idItem && (_lstGroupeItemAAfficher.Contains(item.IdItemGroup)))
                        {
                            //on boucle la lstLien pour voire si on trouve le chantier et l'item ds les 3çe
                            foreach (LienChantierItem lien in _lstLienItemchantier)
                            {
                                if (lien.IdChantier == _idChantier && item.IdItem == lien.IdItem)
                                {
                                    //meme l'element dans la lstItems finale, si boucle retourne vraie
                                    lstAuxItem.Add(item);
                                    break;
                                }
                            }
                        }
                    }
                }
                else
                {
                    foreach (Item item in this)
                    {
                        // The group check is cheap compared with the inner link scan, so items
                        // from hidden groups skip that scan.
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

        /// <summary>
        /// Métode pour verifier si une liste contient déjà un item (objet) donné
        /// </summary>
        /// <param name="_it"></param>
        /// <returns></returns>
        public bool ContainsItem(int _idItem)
        {
            // An id of zero or below always gives false, even if an item in the list carries that
            // id.
            if (_idItem > 0)
            {
                foreach (Item it in this)
                {
                    // Matches on IdItem only. Other fields are not compared.
                    if (it.IdItem == _idItem)
                    {
                        return true;
                    }
                }
            }

            return false;
        }
    }
}
