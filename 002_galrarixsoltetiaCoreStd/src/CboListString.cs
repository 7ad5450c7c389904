/*
 * Pairs a list of strings with one selected string. The selection is not checked against the list,
 * and both start null.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class CboListString
    {
        System.Collections.Generic.List<string> m_LstString;
        string m_SelectString;

        public System.Collections.Generic.List<string> LstString
        {
            get { return m_LstString; }
            set { m_LstString = value; }
        }
        public System.String SelectString
        {
            get { return m_SelectString; }
            set { m_SelectString = value; }
        }
        public virtual CboListString Clone()
        {
            // This is a shallow copy, so the clone shares the original's List instance.
            return (CboListString)this.MemberwiseClone();
        }
    }
}
