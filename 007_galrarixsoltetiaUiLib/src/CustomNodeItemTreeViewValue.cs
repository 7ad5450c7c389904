/*
 * Holds one mutable set of values: an Item, an Accessoire, a Chantier, a group type and a rental
 * quantity, each read and written through plain properties with no validation, so any caller may
 * set them in any order.
 */
namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Partage des propriétés vers le TreeView
    /// </summary>

    using System.Diagnostics;
    using galrarix.soltetia.CoreStd;

    public class CustomNodeItemTreeViewValue
    {
        #region attributes

        /// <summary>
        /// Each backing field is hidden from debugger variable views, so an instance shows only its
        /// properties when inspected.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Item m_CurrentItem;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Accessoire m_CurrentAccessoire;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Chantier m_CurrentChantier;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_CurrentItemGroupeType;
        /// <summary>
        /// Starts at 1, so a new instance reports a quantity of one until set; the reference fields
        /// start null and the group type starts at 0.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_QtyItemLouer = 1;

        #endregion

        #region constructor and destructor

        /// <summary>
        /// Does nothing, so all state arrives through the setters after construction.
        /// </summary>
        public CustomNodeItemTreeViewValue()
        {

        }

        #endregion

        #region public properties

        public Item CurrentItem
        {
            set
            {
                this.m_CurrentItem = value;
            }
            get
            {
                return this.m_CurrentItem;
            }
        }
        public Accessoire CurrentAccessoire
        {
            set
            {
                this.m_CurrentAccessoire = value;
            }
            get
            {
                return this.m_CurrentAccessoire;
            }
        }
        public Chantier CurrentChantier
        {
            set
            {
                this.m_CurrentChantier = value;
            }
            get
            {
                return this.m_CurrentChantier;
            }
        }
        public short CurrentItemGroupeType
        {
            set
            {
                this.m_CurrentItemGroupeType = value;
            }
            get
            {
                return m_CurrentItemGroupeType;
            }
        }
        /// <summary>
        /// The setter stores any int unchanged, including zero or negative values.
        /// </summary>
        public int QtyItemLouer
        {
            set
            {
                this.m_QtyItemLouer = value;
            }
            get
            {
                return this.m_QtyItemLouer;
            }
        }
        #endregion

    }
}
