/*
 * Hands a FactEntete2018Filtre to event handlers. The property returns the same reference the
 * constructor received, so null passes through unchanged and handlers see later changes to that
 * object.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class EventFiltreFactSearchEventArgs : EventArgs
    {
        private FactEntete2018Filtre m_FiltreFactureRecherchee;
        public EventFiltreFactSearchEventArgs(FactEntete2018Filtre _filtre)
        {
            m_FiltreFactureRecherchee = _filtre;
        }
        public FactEntete2018Filtre FiltreFactureRecherchee
        {
            get
            {
                return m_FiltreFactureRecherchee;
            }
        }
    }
}
