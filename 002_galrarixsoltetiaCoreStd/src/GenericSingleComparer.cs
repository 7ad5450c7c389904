/*
 * IComparer<T> that orders objects by the value of one property, read through a
 * PropertyDescriptor, ascending or descending. SortableBindingList builds one in ApplySortCore.
 * The property can be given by name, looked up case-sensitively on T, or as a descriptor that is
 * used as is.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq.Expressions;
using System.Reflection;

namespace galrarix.soltetia.CoreStd
{
    public class GenericSingleComparer<T> : IComparer<T>
    {
        private PropertyDescriptor prop;
        private ListSortDirection direction;

        private bool m_IgnoreCase = false;


        /// <summary>
        /// Lookup uses Find with ignoreCase false, so "libelle" does not match Libelle. A null or
        /// empty name throws ArgumentNullException, and an unknown name throws ArgumentException.
        /// </summary>
        public GenericSingleComparer(string _prop, ListSortDirection _direction)
        {
            if (string.IsNullOrEmpty(_prop)) {
                throw new ArgumentNullException("_prop");
            }
            PropertyDescriptorCollection descriptor = TypeDescriptor.GetProperties(typeof(T));
            prop = descriptor.Find(_prop, false);
            if (prop == null) {
                throw new ArgumentException("Nom de propriété incorrect : " + _prop, "_prop");
            }
            direction = _direction;
        }

        /// <summary>
        /// Takes the descriptor without checking it; a null descriptor fails only at the first
        /// Compare, with NullReferenceException.
        /// </summary>
        public GenericSingleComparer(PropertyDescriptor _prop, ListSortDirection _direction)
        {
            prop = _prop;
            direction = _direction;
        }

        /// <summary>
        /// Explicit interface implementation, so it can only be called through IComparer&lt;T&gt;.
        /// IgnoreCase matters only for string properties. Other values go to Comparer.Default,
        /// which uses IComparable and puts null before any non-null value.
        /// </summary>
        int IComparer<T>.Compare(T x, T y)
        {
            int result = 0;
            object xValue = prop.GetValue(x);
            object yValue = prop.GetValue(y);

            if (prop.PropertyType == typeof(string) && m_IgnoreCase) {
                result = string.Compare((string)xValue, (string)yValue, m_IgnoreCase);
            }
            else {
                result = System.Collections.Comparer.Default.Compare(xValue, yValue);
            }

            // Descending flips the sign. Comparing 3 with 5 first gives a negative result, which
            // becomes positive, so 5 sorts ahead of 3.
            if (direction == ListSortDirection.Descending) {
                result = -result;
            }

            return result;
        }


        public bool IgnoreCase {
            get { return m_IgnoreCase; }
            set { m_IgnoreCase = value; }
        }


    }
}
