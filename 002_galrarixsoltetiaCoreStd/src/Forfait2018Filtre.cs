/*
 * Holds the criteria of a forfait filter: an IdForfait and a TypeForfait, where zero or less means
 * that criterion is off. ClearFiltre, also run by the constructor, sets both back to zero, and the
 * HasRestriction methods tell a caller which criteria are active.
 */
namespace galrarix.soltetia.CoreStd
{
    public class Forfait2018Filtre
    {
        private int m_IdForfait;
        private short m_TypeForfait;

        public Forfait2018Filtre()
        {
            ClearFiltre();
        }

        public void ClearFiltre()
        {
            IdForfait = 0;
            m_TypeForfait = 0;
        }
        
        #region "accesseurs membres"

        public int IdForfait
        {
            get { return m_IdForfait; }
            set { m_IdForfait = value; }
        }

        public short TypeForfait
        {
            get { return m_TypeForfait; }
            set { m_TypeForfait = value; }
        }

        #endregion

        public bool HasRestriction()
        {
            // Non-short-circuit |, so both tests run; e.g. IdForfait 0 and TypeForfait 3 give
            // true.
            return HasRestrictionByIdForfait() | HasRestrictionByTypeForfait();
        }
        public bool HasRestrictionByIdForfait()
        {
            return (m_IdForfait > 0);
        }
        public bool HasRestrictionByTypeForfait()
        {
            return (m_TypeForfait > 0);
        }
    }
}
