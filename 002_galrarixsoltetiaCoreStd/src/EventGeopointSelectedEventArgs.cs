/*
 * Passes one integer to event handlers through the read-only GeopointSelected property. The
 * constructor sets it once and applies no range check.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EventGeopointSelectedEventArgs : EventArgs
    {
        #region Fields
        private int m_GeopointSelected;
        #endregion
        public int GeopointSelected
        {
            get
            {
                return m_GeopointSelected;
            }
        }
        public EventGeopointSelectedEventArgs(int _geoPointSelected)
        {
            m_GeopointSelected = _geoPointSelected;
        }
    }
}
