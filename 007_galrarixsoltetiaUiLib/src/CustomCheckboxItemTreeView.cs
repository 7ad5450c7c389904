/*
 * A WPF CheckBox that carries a CustomNodeItemTreeViewValue payload through its CustomValues
 * property, for tree view items.
 */
using galrarix.soltetia.UiLib;
using System;
using System.Diagnostics;
using System.Windows;
using System.Windows.Controls;

namespace galrarix.soltetia.UiLib
{
    public class CustomCheckboxItemTreeView : CheckBox
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private CustomNodeItemTreeViewValue m_CustomValues;

        public event EventHandler CheckedChanged;
        public CustomNodeItemTreeViewValue CustomValues
        {
            get
            {
                return m_CustomValues;
            }
            set
            {
                m_CustomValues = value;
            }
        }
        /// <summary>
        /// CustomValues starts as a fresh instance, so reading it before any assignment gives an
        /// object rather than null.
        /// </summary>
        public CustomCheckboxItemTreeView() { m_CustomValues = new CustomNodeItemTreeViewValue(); }
    }
}
