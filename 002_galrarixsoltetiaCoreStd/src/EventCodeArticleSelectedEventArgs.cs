/*
 * Passes one integer code to event handlers. The constructor sets the value once and the property
 * exposes it read-only, with no range check.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EventCodeArticleSelectedEventArgs : EventArgs
    {
        private int m_CodeArticleSelected;
        public EventCodeArticleSelectedEventArgs(int _codeArticleSelected)
        {
            m_CodeArticleSelected = _codeArticleSelected;
        }
        public int CodeArticleSelected
        {
            get
            {
                return m_CodeArticleSelected;
            }
        }
    }
}
