/*
 * Describes which contract lines a query should return, using seven criteria. Each criterion is
 * active only when strictly positive. The constructor calls ResetFiltre to start with no
 * restriction, HasRestriction reports whether any criterion is active, and each HasRestrictionBy
 * method tests one field.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class LigneContratFiltre
    {
        #region champs

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_Id;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdMasterEvt;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdEvt;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdItem;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdFactEntete;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private short m_TypeLigne;

        [DebuggerBrowsableAttribute(DebuggerBrowsableState.Never)]
        private int m_IdLigneManuelle;
        
        #endregion
        #region constructeurs

        public LigneContratFiltre() : base()
        {
            // Builds the object through ResetFiltre so that a new filter and a reset one are
            // identical.
            ResetFiltre();
        }
        #endregion 
        #region methodes

        /// <summary>
        /// Returns all seven criteria to 0, the value every HasRestrictionBy method reads as unset.
        /// A new field added to the filter needs a line here too.
        /// </summary>
        public void ResetFiltre()
        {
            m_Id = 0;
            m_IdMasterEvt = 0;
            m_IdEvt = 0;
            m_IdFactEntete = 0;
            m_IdItem = 0;
            m_TypeLigne = 0;
            m_IdLigneManuelle = 0;
        }
        #endregion
        #region accesseurs

        public int Id
        {
            get { return m_Id; }
            set { m_Id = value; }
        }

        public int IdMasterEvt
        {
            get { return m_IdMasterEvt; }
            set { m_IdMasterEvt = value; }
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

        public int IdFactEntete
        {
            get { return m_IdFactEntete; }
            set { m_IdFactEntete = value; }
        }

        public short TypeLigne
        {
            get { return m_TypeLigne; }
            set { m_TypeLigne = value; }
        }

        public int IdLigneManuelle
        {
            get { return m_IdLigneManuelle; }
            set { m_IdLigneManuelle = value; }
        }
        #endregion
        #region methodes

        /// <summary>
        /// ORs all seven checks and short-circuits at the first active one. A filter with only
        /// TypeLigne set still reports true.
        /// </summary>
        public bool HasRestriction()
        {
            return (this.HasRestrictionById() 
                || this.HasRestrictionByIdFactEntete()
                || this.HasRestrictionByIdMasterEvt()
                || this.HasRestrictionByIdEvt()
                || this.HasRestrictionByIdItem()
                || this.HasRestrictionByTypeLigne()
                || this.HasRestrictionByIdLigneManuelle());
        }

        /// <summary>
        /// Zero and negative ids are both treated as no restriction.
        /// </summary>
        public bool HasRestrictionById()
        {
            return (m_Id > 0);
        }

        public bool HasRestrictionByIdFactEntete()
        {
            return (m_IdFactEntete > 0);
        }

        public bool HasRestrictionByIdMasterEvt()
        {
            return (m_IdMasterEvt > 0);
        }

        public bool HasRestrictionByIdEvt()
        {
            return (m_IdEvt > 0);
        }

        public bool HasRestrictionByIdItem()
        {
            return (m_IdItem > 0);
        }

        /// <summary>
        /// Short compared with 0: types 0 and below mean no restriction, so a type of 0 can never
        /// be filtered on.
        /// </summary>
        public bool HasRestrictionByTypeLigne()
        {
            return (m_TypeLigne > 0);
        }

        /// <summary>
        /// Only a positive manual-line id restricts results.
        /// </summary>
        public bool HasRestrictionByIdLigneManuelle()
        {
            return (m_IdLigneManuelle > 0);
        }

        #endregion
    }
}
