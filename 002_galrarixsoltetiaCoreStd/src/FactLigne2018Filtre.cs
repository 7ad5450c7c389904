/*
 * Describes which invoice lines a query should return, using up to four identifiers. Any
 * identifier left at zero or below places no constraint. HasRestriction reports whether at least
 * one identifier is set.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class FactLigne2018Filtre
    {
        #region champs

            [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
            private int m_Id;
            [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
            private int m_IdFactEntete;
            [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
            private int m_IdEvenement;
            [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
            private int m_IdArticleComptable;
        
        #endregion
            #region constructeurs

            /// <summary>
            /// Sets every criterion to 0, meaning no restriction, which matches the field defaults.
            /// </summary>
            public FactLigne2018Filtre():base()
            {
                m_Id = 0;
                m_IdFactEntete = 0;
                m_IdEvenement = 0;
                m_IdArticleComptable = 0;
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

            public int IdEvenement
            {
                get { return m_IdEvenement; }
                set { m_IdEvenement = value; }
            }

            public int IdArticleComptable
            {
                get { return m_IdArticleComptable; }
                set { m_IdArticleComptable = value; }
            }
                
            #endregion
            #region methodes

            /// <summary>
            /// True as soon as any one of the four identifiers is positive. The checks are ORed and
            /// short-circuit, so a filter with only IdEvenement set still counts as restricted.
            /// </summary>
            public bool HasRestriction()
            {
                return (this.HasRestrictionById() || this.HasRestrictionByIdFactEntete() 
                    || this.HasRestrictionByIdArticleComptable() || this.HasRestrictionByIdEvenement());                                             
            }

            /// <summary>
            /// Only a strictly positive Id restricts; 0 and negative values are treated as unset.
            /// </summary>
            public bool HasRestrictionById()
            {
                return (m_Id > 0);
            }

            /// <summary>
            /// A positive header id limits results to lines of that one invoice header.
            /// </summary>
            public bool HasRestrictionByIdFactEntete()
            {
                return (m_IdFactEntete > 0);
            }   

            /// <summary>
            /// Same positive-only rule applied to the accounting article id.
            /// </summary>
            public bool HasRestrictionByIdArticleComptable()
            {
                return (m_IdArticleComptable > 0);
            }

            /// <summary>
            /// Same positive-only rule applied to the event id.
            /// </summary>
            public bool HasRestrictionByIdEvenement()
            {
                return (m_IdEvenement> 0);
            }
        #endregion

    }
}
