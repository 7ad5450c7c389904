/*
 * Carries one integer to event handlers. The constructor sets it once and the read-only
 * IdEventSelected property exposes it unchecked.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EventInPlanningSelectedEventArgs : EventArgs
    {
        private int m_IdEventSelected;
        public EventInPlanningSelectedEventArgs(int _idEventSelected)
        {
            m_IdEventSelected = _idEventSelected;
        }
        public int IdEventSelected
        {
            get
            {
                return m_IdEventSelected;
            }
        }
    }
}
