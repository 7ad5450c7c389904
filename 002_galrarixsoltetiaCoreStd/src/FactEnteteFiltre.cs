/*
 * Describes an optional search restriction over four criteria. A value greater than zero makes a
 * criterion active, and zero or a negative value means it is ignored. HasRestriction combines the
 * four per-field checks so a caller can tell whether any criterion is set before applying them.
 */
using System;


namespace galrarix.soltetia.CoreStd
{
    public class FactEnteteFiltre
    {
        private int m_NumFacture;
        private int m_IdClient;
        private int m_Annee;
        private short m_Mois;

        /// <summary>
        /// Zeroing the fields explicitly gives the same state as their defaults: a filter with no
        /// active criterion.
        /// </summary>
        public FactEnteteFiltre() : base()
        {
            m_NumFacture = 0;
            m_IdClient = 0;
            m_Annee = 0;
            m_Mois = 0;

        }
        public int NumFacture
        {
            get
            {
                return m_NumFacture;
            }
            set
            {
                m_NumFacture = value;
            }
        }
        public int IdClient
        {
            get
            {
                return m_IdClient;
            }
            set
            {
                m_IdClient = value;
            }
        }
        public int Annee
        {
            get
            {
                return m_Annee;
            }
            set
            {
                m_Annee = value;
            }
        }
        public short Mois
        {
            get
            {
                return m_Mois;
            }
            set
            {
                m_Mois = value;
            }
        }
        /// <summary>
        /// Short-circuit OR over the four checks. For example, NumFacture = 0, IdClient = 0, Annee
        /// = 0 and Mois = 3 returns true through HasRestrictionByMois, while a filter with all four
        /// at 0 or below returns false.
        /// </summary>
        public Boolean HasRestriction()
        {
            return (HasRestrictionByNumFacture()
                    || HasRestrictionByIdClient()
                    || HasRestrictionByAnnee()
                    || HasRestrictionByMois());

        }
        public Boolean HasRestrictionByNumFacture()
        {
            return (m_NumFacture > 0);
        }
        public Boolean HasRestrictionByIdClient()
        {
            return (m_IdClient > 0);
        }
        public Boolean HasRestrictionByAnnee()
        {
            return (m_Annee > 0);
        }
        public Boolean HasRestrictionByMois()
        {
            return (m_Mois > 0);
        }
    }
}
