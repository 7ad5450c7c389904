/*
 * Carries the context for printing a Chantier: the current Chantier, the ParametrageGeneral
 * settings and the label of the period being printed, each a plain property with no validation.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class InfosChantierPrinting
    {
        private Chantier m_CurrentChantier;
        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// Null until assigned.
        /// </summary>
        private string m_LibellePeriodeEditer;

        public Chantier CurrentChantier
        {
            get { return m_CurrentChantier; }
            set { m_CurrentChantier = value; }
        }
        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }
        public string LibellePeriodeEditer
        {
            get { return m_LibellePeriodeEditer; }
            set { m_LibellePeriodeEditer = value; }
        }
    }
}
