/*
 * Models item attributes grouped into attribute groups, with lists that look them up by id, group
 * or item, and a filter recording which of those ids restrict a query. The filter treats an id as
 * a restriction only when it is set and greater than zero, and the list methods likewise return an
 * empty list for a zero or negative id.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class ObjetAttribut
    {
        public int IdAttribut { get; set; } = 0;
        public int IdGroupeAttribut { get; set; } = 0;
        public int IdItem { get; set; } = 0;
        public string Libelle { get; set; }
        public string Valeur { get; set; }
        public string Description { get; set; }
        public bool ShowInDescriptionRapide { get; set; } = false;
        public bool ShowInAnnonceInternet { get; set; } = false;
        
        /// <summary>
        /// MemberwiseClone copies every property into a new object; the string properties refer to
        /// the same immutable strings, so changing the copy does not touch the original.
        /// </summary>
        public ObjetAttribut Clone()
        {
            return (ObjetAttribut)this.MemberwiseClone();
        }
    }

    public class ObjetAttributFiltre
    {
        private int? m_IdAttribut = null;
        private int? m_IdItem = null;
        private int? m_IdGroupeAttribut = null;

        /// <summary>
        /// All three ids start null, meaning no restriction.
        /// </summary>
        public ObjetAttributFiltre()
        {
            ResetFiltre();
        }

        public void ResetFiltre()
        {
            m_IdAttribut = null;
            m_IdGroupeAttribut = null;
            m_IdItem = null;
        }
        public int? IdAttribut
        {
            get { return m_IdAttribut; }
            set { m_IdAttribut = value; }
        }

        public int? IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }

        public int? IdGroupeAttribut
        {
            get { return m_IdGroupeAttribut; }
            set { m_IdGroupeAttribut = value; }
        }

        /// <summary>
        /// True as soon as any one of the three ids is a restriction; for example IdItem = 0 with
        /// the other two null gives false.
        /// </summary>
        public bool HasRestriction()
        {
            return HasRestrictionByIdAttribut() || HasRestrictionByGroupeAttribut() || HasRestrictionByIdItem();
        }

        public bool HasRestrictionByIdAttribut()
        {
            // A value of 0 or below counts as unset, so setting IdAttribut to 0 does not restrict.
            return m_IdAttribut != null && m_IdAttribut.Value > 0;
        }

        public bool HasRestrictionByGroupeAttribut()
        {
            return m_IdGroupeAttribut != null && m_IdGroupeAttribut.Value > 0;
        }

        public bool HasRestrictionByIdItem()
        {
            return m_IdItem != null && m_IdItem.Value > 0;
        }
    }
    public class ObjetAttributGroupe
    {
        public int IdGroupe { get; set; } = 0;
        public string Libelle { get; set; }
        public string Description { get; set; }
    }

    public class ObjetAttributGroupeList : List<ObjetAttributGroupe>
    {
        public ObjetAttributGroupeList() : base() { }
        public ObjetAttributGroupeList(IEnumerable<ObjetAttributGroupe> collection) : base(collection) { }

        /// <summary>
        /// First group with this IdGroupe, or null.
        /// </summary>
        public ObjetAttributGroupe GetById(int id)
        {
            return this.Find(it => it.IdGroupe == id);
        }
    }

    public class ObjetAttributList : List<ObjetAttribut>
    {
        public ObjetAttributList() : base() { }
        public ObjetAttributList(IEnumerable<ObjetAttribut> collection) : base(collection) { }

        public ObjetAttribut GetById(int id)
        {
            return this.Find(it => it.IdAttribut == id);
        }

        /// <summary>
        /// Builds a new list of the attributes whose IdGroupeAttribut equals _idGroupe; the items
        /// are the same objects, not clones, so edits through the result change this list's
        /// entries. A _idGroupe of zero or below, or an empty list, gives an empty result rather
        /// than null.
        /// </summary>
        public ObjetAttributList GetByGroupeObjetAttribut(int _idGroupe)
        {
            ObjetAttributList result = new ObjetAttributList();
            if (_idGroupe > 0 && this != null && this.Count > 0)
            {
                foreach (var item in this)
                {
                    if (item.IdGroupeAttribut == _idGroupe)
                        result.Add(item);
                }
            }
            return result;
        }

        /// <summary>
        /// Works like GetByGroupeObjetAttribut but filters on IdItem; a _idItem of 0 returns an
        /// empty list.
        /// </summary>
        public ObjetAttributList GetByIdItem(int _idItem)
        {
            ObjetAttributList result = new ObjetAttributList();
            if (_idItem > 0 && this != null && this.Count > 0)
            {
                foreach (var item in this)
                {
                    if (item.IdItem == _idItem)
                        result.Add(item);
                }
            }
            return result;
        }
    }
}
