/*
 * Carries a single integer to event handlers. It is fixed at construction and read through
 * IdSelected without any validation.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EventIdSelectedEventArgs : EventArgs
    {
        private int m_IdSelected;
        public EventIdSelectedEventArgs(int _idSelected)
        {
            m_IdSelected = _idSelected;
        }
        public int IdSelected
        {
            get
            {
                return m_IdSelected;
            }
        }
    }
}
