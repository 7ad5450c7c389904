/*
 * A WPF Grid that holds two extra objects for a tree view quantity item: a
 * CustomNodeItemTreeViewValue payload and a linked CustomCheckboxItemTreeView. Both are plain
 * fields exposed through read/write properties, and both are created in the constructor. Callers
 * can replace either one later.
 */
using galrarix.soltetia.UiLib;
using System.Diagnostics;
using System.Windows.Controls;

namespace galrarix.soltetia.UiLib
{
    public class CustomGridQtyItemTreeView : Grid
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private CustomNodeItemTreeViewValue m_CustomValues;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private CustomCheckboxItemTreeView m_CustomChkNodeChild;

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

        public CustomCheckboxItemTreeView CustomChkNodeChild
        {
            get
            {
                return m_CustomChkNodeChild;
            }
            set
            {
                m_CustomChkNodeChild = value;
            }
        }

        /// <summary>
        /// Both fields get new instances here, so neither getter returns null unless a caller
        /// assigns null.
        /// </summary>
        public CustomGridQtyItemTreeView()
        {
            m_CustomValues = new CustomNodeItemTreeViewValue();
            m_CustomChkNodeChild = new CustomCheckboxItemTreeView();
        }
    }
}
