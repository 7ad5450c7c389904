/*
 * Pairs an item group id with a flag saying whether that group is displayed; they default to 0 and
 * false.
 */
namespace galrarix.soltetia.CoreStd {
    public class DisplayItemGroup {

        private int m_IdGroup;
        private bool m_Display;
        #region Accès aux champs
        public int IdGroup {
            get { return m_IdGroup; }
            set { m_IdGroup = value; }
        }
        public bool Display {
            get { return m_Display; }
            set { m_Display = value; }
        }
        #endregion
    }
}
