using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Class contenant une liste d'objet @this(ItemGroupTypeList) qui etend la classe List<T> (https://msdn.microsoft.com/en-us/library/6sh2ey19.aspx).
    /// </summary>
    public class ItemGroupTypeList : List<ItemGroupType>
    {
        /// <summary>
        /// Constructeur
        /// </summary>
        public ItemGroupTypeList() : base() { }

        /// <summary>
        /// Copies the given items in their order; duplicate ids are kept as they are.
        /// </summary>
        public ItemGroupTypeList(IEnumerable<ItemGroupType> collection) : base(collection) { }

        // Method GetById : donner un objet ItemGroupType pour un @id donné
        public ItemGroupType GetById(short id)
        {
            // "it" désigne un objet
            return this.Find(it => it.IdItemGroupType == id);
        }

        /// <summary>
        /// Métode pour verifier si une liste contient déjà un item (objet) donné
        /// </summary>
        /// <param name="_it"></param>
        /// <returns></returns>
        public bool ContainsItem(ItemGroupType _it)
        {
            // Compares by IdItemGroupType only, so two different instances with the same id count
            // as the same entry. The argument must not be null, since its id is read.
            foreach (ItemGroupType it in this)
            {
                if (it.IdItemGroupType == _it.IdItemGroupType)
                {
                    return true;
                }
            }

            return false;
        }
    }
}
