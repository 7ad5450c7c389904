/*
 * Link record joining one item id to one chantier id, identified by its own IdLien.
 * LienChantierItemList looks links up by that id.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class LienChantierItem
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdLien;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdItem;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdChantier;

        
        public int IdLien {
            get { return m_IdLien; }
            set { m_IdLien = value; }
        }

        public int IdItem {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }

        public int IdChantier {
            get { return m_IdChantier; }
            set { m_IdChantier = value; }
        }


    }
}
