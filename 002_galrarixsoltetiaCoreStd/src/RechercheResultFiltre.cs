/*
 * Holds search criteria: three flags choosing whether items, events or clients are searched,
 * optional ids for item, event, master event and client, and a keyword MotCle. The constructor
 * calls ResetFiltre, and the HasRestriction methods report which criteria are active, with
 * HasRestriction combining them all.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class RechercheResultFiltre
    {
        /// <summary>
        /// Null means this id is not filtered on.
        /// </summary>
        private System.Nullable<int> m_IdItem;
        private System.Nullable<int> m_IdEvt;
        private System.Nullable<int> m_IdMasterEvt;
        private System.Nullable<int> m_IdClient;
        private bool m_RechercheInItem = false;
        private bool m_RechercheInEvt = false;
        private bool m_RechercheInClient = false;
        /// <summary>
        /// Starts empty, which HasRestrictionByMotCle reads as no keyword.
        /// </summary>
        private string m_MotCle = string.Empty;

        public RechercheResultFiltre()
        {
            ResetFiltre();
        }

        /// <summary>
        /// Clears the flags and ids but leaves MotCle untouched, so a keyword set earlier survives
        /// a reset.
        /// </summary>
        public void ResetFiltre()
        {
            m_RechercheInItem = false;
            m_RechercheInEvt = false;
            m_RechercheInClient = false;
            m_IdItem = null;
            m_IdEvt = null;
            m_IdMasterEvt = null;
            m_IdClient = null;
        }
        #region "accesseurs"
        public bool RechercheInItem
        {
            get { return m_RechercheInItem; }
            set { m_RechercheInItem = value; }
        }
        public bool RechercheInEvt
        {
            get { return m_RechercheInEvt; }
            set { m_RechercheInEvt = value; }
        }
        public bool RechercheInClient
        {
            get { return m_RechercheInClient; }
            set { m_RechercheInClient = value; }
        }

        public System.Nullable<int> IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public System.Nullable<int> IdEvt
        {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }

        public System.Nullable<int> IdMasterEvt
        {
            get { return m_IdMasterEvt; }
            set { m_IdMasterEvt = value; }
        }

        public System.Nullable<int> IdClient
        {
            get { return m_IdClient; }
            set { m_IdClient = value; }
        }

        public string MotCle
        {
            get { return m_MotCle; }
            set { m_MotCle = value; }
        }

        #endregion

        public bool HasRestriction()
        {
            // Non-short-circuit |: every test runs, and any single active criterion makes the
            // whole result true.
            return HasRestrictionByRechercheInItem() |
                   HasRestrictionByRechercheInEvt() |
                   HasRestrictionByRechercheInClient() |
                   HasRestrictionByIdItem() |
                   HasRestrictionByIdEvt() |
                   HasRestrictionByIdMasterEvt() |
                   HasRestrictionByMotCle() |
                   HasRestrictionByIdClient();
        }

        public bool HasRestrictionByRechercheInItem()
        {
            return m_RechercheInItem;
        }

        public bool HasRestrictionByRechercheInEvt()
        {
            return m_RechercheInEvt;
        }
        public bool HasRestrictionByRechercheInClient()
        { 
            return m_RechercheInClient;
        }
        public bool HasRestrictionByIdItem()
        {
            // Needs a value and a strictly positive one; null, 0 and negatives all mean no
            // restriction. E.g. IdItem 5 gives true, IdItem 0 gives false.
            return (m_IdItem != null) && (m_IdItem.Value > 0);
        }

        public bool HasRestrictionByIdEvt()
        {
            return (m_IdEvt != null) && (m_IdEvt.Value > 0);
        }
        public bool HasRestrictionByIdMasterEvt()
        {
            return (m_IdMasterEvt != null) && (m_IdMasterEvt.Value > 0);
        }
        public bool HasRestrictionByIdClient()
        {
            return (m_IdClient != null) && (m_IdClient.Value > 0);
        }

        public bool HasRestrictionByMotCle()
        {
            // Only the exact empty string counts as no keyword; null or a string of spaces each
            // count as a restriction.
            return (m_MotCle != string.Empty);
        }
         
    }
}
