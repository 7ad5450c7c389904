/*
 * BindingList<T> that can sort by one property. ApplySortCore sorts the underlying items in place
 * with GenericSingleComparer and records the property and direction, which SortPropertyCore and
 * SortDirectionCore report back. It then raises a Reset event so bound views redraw. The public
 * Sort overloads call ApplySortCore directly.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace galrarix.soltetia.CoreStd
{
    public class SortableBindingList<T> : BindingList<T>
    {
        PropertyDescriptor m_CurrentProperty;
        ListSortDirection m_CurrentDirection;

        /// <summary>
        /// Reported through IsSortedCore; it is set by ApplySortCore and cleared by RemoveSortCore.
        /// </summary>
        private bool m_IsSortedCore = false;

        public SortableBindingList()
        {
        }

        /// <summary>
        /// BindingList wraps the given list rather than copying it, so sorting also reorders the
        /// caller's list.
        /// </summary>
        public SortableBindingList(IList<T> list) : base(list)
        {

        }


        protected override bool IsSortedCore {
            get { return m_IsSortedCore; }
        }

        protected override bool SupportsSortingCore {
            get { return true; }
        }

        protected override ListSortDirection SortDirectionCore {
            get { return m_CurrentDirection; }
        }

        protected override PropertyDescriptor SortPropertyCore {
            get { return m_CurrentProperty; }
        }

        protected override void ApplySortCore(PropertyDescriptor prop, ListSortDirection direction)
        {
            GenericSingleComparer<T> comparer = new GenericSingleComparer<T>(prop, direction);
            // The cast works when Items is a List<T>. The parameterless constructor creates one,
            // but passing the other constructor a list that is not a List<T> makes this cast throw
            // InvalidCastException.
            List<T> list = (List<T>)Items;
            list.Sort(comparer);
            m_IsSortedCore = true;
            m_CurrentDirection = direction;
            m_CurrentProperty = prop;
            // A Reset with index -1 tells bound controls that the whole list changed, since every
            // position may have moved.
            OnListChanged(new ListChangedEventArgs(ListChangedType.Reset, -1));
        }

        /// <summary>
        /// Clears the flag and returns property and direction to the base values, but leaves the
        /// items in their sorted order. No earlier order is kept to restore.
        /// </summary>
        protected override void RemoveSortCore()
        {
            m_IsSortedCore = false;
            m_CurrentDirection = base.SortDirectionCore;
            m_CurrentProperty = base.SortPropertyCore;
            OnListChanged(new ListChangedEventArgs(ListChangedType.Reset, -1));
        }

        public void Sort(PropertyDescriptor prop, ListSortDirection direction)
        {
            ApplySortCore(prop, direction);
        }

        public void Sort(string prop, ListSortDirection direction)
        {
            if (string.IsNullOrEmpty(prop)) {
                throw new ArgumentNullException("prop");
            }
            PropertyDescriptorCollection descriptor = TypeDescriptor.GetProperties(typeof(T));
            // Unlike GenericSingleComparer's name constructor, this lookup ignores case, so
            // "libelle" finds Libelle. A null or empty name and an unknown name throw here before
            // any sorting starts.
            PropertyDescriptor propDescriptor = descriptor.Find(prop, true);
            if (propDescriptor == null) {
                throw new ArgumentException("Nom de propriété incorrect : " + prop, "prop");
            }
            ApplySortCore(propDescriptor, direction);
        }
    }

}
