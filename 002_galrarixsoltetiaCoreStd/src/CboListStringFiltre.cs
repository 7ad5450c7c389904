/*
 * Holds an optional list of strings and reports whether it restricts anything: a restriction
 * exists only when the list is set and has at least one entry.
 */
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class CboListStringFiltre
    {  
        #region "membres"

       [DebuggerBrowsable(DebuggerBrowsableState.Never)]
       private System.Collections.Generic.List<string> m_ListStringAAfficher;
#endregion

#region "membres propriétés"

        /// <summary>
        /// The setter keeps the caller's list reference, so later changes the caller makes to that
        /// list change what HasRestriction returns.
        /// </summary>
        public System.Collections.Generic.List<string> ListStringAAfficher
        {
            get { return m_ListStringAAfficher; }
            set
            {
                m_ListStringAAfficher = value; 
            }
        }

        #endregion

#region "Méthodes publiques"

       public bool HasRestriction()
        {
            return HasRestrictionByListString();
        }

       #region "tools récrits"

       public bool HasRestrictionByListString()
       {
           if (m_ListStringAAfficher != null)
           {
               return m_ListStringAAfficher.Count > 0;
           }
           return false;
       }

       #endregion


#endregion
    }
}
