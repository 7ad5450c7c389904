/*
 * Describes which invoice footers a query should select: by footer Id, by invoice header id, or by
 * a set of down-payment invoice ids. Zero ids and an empty list mean no constraint. The
 * constructor and ResetFiltre bring the filter back to that unrestricted state.
 */
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class FactPied2018Filtre
    {
        #region champs

            [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
            private int m_Id;
            [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
            private int m_IdFactEntete;
            [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
            private List<int> m_ListIdFactAcompte = new List<int>();
        
        #endregion
            #region constructeurs

            public FactPied2018Filtre():base()
            {
                // Reuses ResetFiltre so that construction and reset leave the filter in the same
                // state.
                ResetFiltre();
            }
            #endregion
            #region methodes

            /// <summary>
            /// Clears the id list in place rather than allocating a new one, so a list reference
            /// obtained earlier through ListIdFactAcompte sees the cleared contents.
            /// </summary>
            public void ResetFiltre()
            {
                m_Id = 0;
                m_IdFactEntete = 0;
                m_ListIdFactAcompte.Clear();
            }
            #endregion
            #region accesseurs

            public int Id 
            {
                get { return m_Id; }
                set { m_Id = value; }
            }

            public int IdFactEntete
            {
                get { return m_IdFactEntete; }
                set { m_IdFactEntete = value; }
            }

            /// <summary>
            /// Getter only: callers fill this list directly to add criteria.
            /// </summary>
            public List<int> ListIdFactAcompte
            {
                get { return m_ListIdFactAcompte; }
            }
                
            #endregion
            #region methodes

            /// <summary>
            /// True if any of the three criteria is active. The checks short-circuit in the order
            /// Id, header id, then list.
            /// </summary>
            public bool HasRestriction()
            {
                return (this.HasRestrictionById() || this.HasRestrictionByIdFactEntete() || this.HasRestrictionByListIdFactAcompte());                                             
            }

            public bool HasRestrictionById()
            {
                return (m_Id > 0);
            }

            public bool HasRestrictionByIdFactEntete()
            {
                return (m_IdFactEntete > 0);
            }   

            public bool HasRestrictionByListIdFactAcompte()
            {
                // Any non-empty list counts as a restriction, whatever ids it holds, including 0
                // or negatives.
                return (m_ListIdFactAcompte.Count > 0);
            }            
        #endregion
    }
}
