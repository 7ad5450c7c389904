/*
 * Wraps any integer for an event. The constructor stores it and IntValueParam returns it
 * unchanged, with no meaning or range imposed.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EventSimpleIntegerEventArgs : EventArgs
    {
        private int m_IntValueParam;
        public EventSimpleIntegerEventArgs(int _intValue)
        {
            m_IntValueParam = _intValue;
        }
        public int IntValueParam
        {
            get
            {
                return m_IntValueParam;
            }
        }
    }
}
