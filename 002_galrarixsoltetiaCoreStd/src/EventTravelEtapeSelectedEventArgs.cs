/*
 * Carries one integer to event handlers. The constructor fixes it and TravelEtapeSelected returns
 * it read-only, so one handler cannot change the value another handler will see.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EventTravelEtapeSelectedEventArgs : EventArgs
    {
        #region Fields
        private int m_TravelEtapeSelected;
        #endregion
        public int TravelEtapeSelected
        {
            get
            {
                return m_TravelEtapeSelected;
            }
        }
        public EventTravelEtapeSelectedEventArgs(int _etapeSelected)
        {
            m_TravelEtapeSelected = _etapeSelected;
        }
    }
}
