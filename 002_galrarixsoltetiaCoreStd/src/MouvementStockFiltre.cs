/*
 * Holds the criteria for selecting stock movements: movement, event, item and accessory ids, flags
 * to keep only entries or only exits, and an optional window on event dates. ClearFiltre, run by
 * the constructor, switches every criterion off, with ids at 0, flags false and dates null. Each
 * HasRestrictionBy method reports whether one criterion is active, and HasRestriction is true when
 * any of them is.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class MouvementStockFiltre
    {
        #region attributs membre
        private int m_IdMouvement;
        private int m_IdEvt;
        private int m_IdItem;
        private int m_IdAccessoire;
        /// <summary>
        /// Nothing here stops both this and the exit-only flag from being true at once.
        /// </summary>
        private bool m_UniquementEntreeStock;
        private bool m_UniquementSortieStock;
        /// <summary>
        /// Nullable so that "no bound" can be told apart from a real date; null means no lower
        /// bound.
        /// </summary>
        private Nullable<DateTime> m_DateDebutPriseEnCompteEvt;
        private Nullable<DateTime> m_DateFinPriseEnCompteEvt;
        #endregion
        
        public MouvementStockFiltre()
        {
            ClearFiltre();
        }

        /// <summary>
        /// IdAccessoire is reset through its property and the rest through fields; the effect is
        /// the same, since the property only stores the value.
        /// </summary>
        public void ClearFiltre() 
        {
            m_IdMouvement = 0;
            m_IdEvt = 0;
            m_IdItem = 0;
            IdAccessoire = 0;
            m_UniquementEntreeStock = false;
            m_UniquementSortieStock = false;
            m_DateDebutPriseEnCompteEvt = null;
            m_DateFinPriseEnCompteEvt = null;
        }

        #region accesseurs membres
        public int IdMouvement
        {
            get { return m_IdMouvement; }
            set { m_IdMouvement = value; }
        }
        public int IdEvt
        {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }
        public int IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public int IdAccessoire
        {
            get { return m_IdAccessoire; }
            set { m_IdAccessoire = value; }
        }
        public bool UniquementEntreeStock
        {
            get { return m_UniquementEntreeStock; }
            set { m_UniquementEntreeStock = value; }
        }
        public bool UniquementSortieStock
        {
            get { return m_UniquementSortieStock; }
            set { m_UniquementSortieStock = value; }
        }

        public Nullable<DateTime> DateDebutPriseEnCompteEvt
        {
            get { return m_DateDebutPriseEnCompteEvt; }
            set { m_DateDebutPriseEnCompteEvt = value; }
        }

        public Nullable<DateTime> DateFinPriseEnCompteEvt
        {
            get { return m_DateFinPriseEnCompteEvt; }
            set { m_DateFinPriseEnCompteEvt = value; }
        }  
        #endregion

        public bool HasRestriction()
        {
            // Uses | rather than ||, so every test is evaluated; the result is true as soon as any
            // single criterion is active.
            return  HasRestrictionByIdMouvement() | 
                    HasRestrictionByIdEvt() |
                    HasRestrictionByIdItem() |
                    HasRestrictionByIdAccessoire() |
                    HasRestrictionByUniquementEntreeStock() |
                    HasRestrictionByUniquementSortieStock() |
                    HasRestrictionByPlageDatePriseEnCompteEvt() |
                    HasRestrictionByDateDebutPriseEnCompteEvt() |
                    HasRestrictionByDateFinPriseEnCompteEvt();
        }

        /// <summary>
        /// Ids count as a restriction only when strictly positive; 0 and negative values mean no
        /// filter on that id.
        /// </summary>
        public bool HasRestrictionByIdMouvement()
        {
            return (m_IdMouvement > 0);
        }

        public bool HasRestrictionByIdEvt()
        {
            return (m_IdEvt > 0);
        }
        public bool HasRestrictionByIdItem()
        {
            return (m_IdItem > 0);
        }
        public bool HasRestrictionByIdAccessoire()
        {
            return (m_IdAccessoire > 0);
        }
        public bool HasRestrictionByUniquementEntreeStock()
        {
            return m_UniquementEntreeStock;
        }
        public bool HasRestrictionByUniquementSortieStock()
        {
            return m_UniquementSortieStock;
        }

        /// <summary>
        /// True only when both bounds are set and the end is strictly after the start; equal start
        /// and end give false, and a reversed range gives false too.
        /// </summary>
        public bool HasRestrictionByPlageDatePriseEnCompteEvt()
        {
            return  (this.m_DateDebutPriseEnCompteEvt.HasValue) 
                        && (this.m_DateFinPriseEnCompteEvt.HasValue)
                        && (this.m_DateFinPriseEnCompteEvt.Value > this.m_DateDebutPriseEnCompteEvt.Value);
        }

        /// <summary>
        /// True whenever a start date is set, whatever the end date is.
        /// </summary>
        public bool HasRestrictionByDateDebutPriseEnCompteEvt()
        {
            return (this.m_DateDebutPriseEnCompteEvt.HasValue);
        }

        /// <summary>
        /// True whenever an end date is set, whatever the start date is.
        /// </summary>
        public bool HasRestrictionByDateFinPriseEnCompteEvt()
        {
            return (this.m_DateFinPriseEnCompteEvt.HasValue);
        }
    }
}
