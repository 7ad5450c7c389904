/*
 * Describes optional search criteria for attached files, where a null field means that criterion
 * is not applied. HasRestriction and the per-criterion checks let a caller decide which conditions
 * to build and whether any filtering is wanted at all.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class FichierJointFiltre
    {
        #region variables de travail
        int? m_IdFichierjoint;
        int? m_IdUserRegister;
        int? m_IdItem;
        int? m_IdClient;

        int? m_IdEvt;
        short? m_TypeUtilisation;
        /// <summary>
        /// DateDepot can be set and read but is not part of any HasRestriction check.
        /// </summary>
        DateTime? m_DateDepot;


        /// <summary>
        /// When set to either true or false it counts as a restriction; null leaves the ordering
        /// unspecified.
        /// </summary>
        bool? m_OrdeyByDESC;
        List<short> m_ListModeStockage = new List<short>();

        #endregion

        #region constructeur
        public FichierJointFiltre()
        {
            ResetFiltre();
        }

        /// <summary>
        /// Nulls the ids and TypeUtilisation and empties the mode list; DateDepot and OrdeyByDESC
        /// keep whatever values they already had, so a reused filter still carries them.
        /// </summary>
        public void ResetFiltre()
        {
            m_IdFichierjoint = null;
            m_IdUserRegister = null;
            m_IdItem = null;
            m_IdClient = null;
            m_IdEvt = null;
            m_TypeUtilisation = null;
            m_ListModeStockage.Clear();
        }

        #endregion

        #region Propriétés

        public int? IdFichierjoint
        {
            get { return m_IdFichierjoint; }
            set { m_IdFichierjoint = value; }
        }

        public int? IdUserRegister
        {
            get { return m_IdUserRegister; }
            set { m_IdUserRegister = value; }
        }

        public int? IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }

        public int? IdClient
        {
            get { return m_IdClient; }
            set { m_IdClient = value; }
        }

        public int? IdEvt
        {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }

        public short? TypeUtilisation
        {
            get { return m_TypeUtilisation; }
            set { m_TypeUtilisation = value; }
        }

        public DateTime? DateDepot
        {
            get { return m_DateDepot; }
            set { m_DateDepot = value; }
        }

        public List<short> ListModeStockage
        {
            get { return m_ListModeStockage; }
        }

        public bool? OrdeyByDESC
        {
            get { return m_OrdeyByDESC; }

            set { m_OrdeyByDESC = value; }
        }


        #endregion

        #region mesMéthodes
        /// <summary>
        /// The non-short-circuit | evaluates every check, which gives the same result as || here
        /// because none has side effects. Example: IdItem = 0 with nothing else set returns false,
        /// while IdItem = 0 plus OrdeyByDESC = false returns true.
        /// </summary>
        public bool HasRestriction()
        {
            return  HasRestrictionByIdFichierjoint()    | HasRestrictionIdEvt()|   HasRestrictionByIdUserRegister()    | 
                    HasRestrictionByIdItem()            | HasRestrictionByIdClient()|   HasRestrictionByTypeUtilisation()| 
                    HasRestrictionByModeStockage()      | HasRestrictionByOrderBy();
        }



        public bool HasRestrictionByIdFichierjoint()
        {
            // Only strictly positive ids count: null, 0 and negative values all mean no
            // restriction; the same rule applies to the other id checks and to TypeUtilisation.
            return m_IdFichierjoint.HasValue && m_IdFichierjoint.Value > 0;
        }

        public bool HasRestrictionIdEvt()
        {
            return m_IdEvt.HasValue && m_IdEvt.Value > 0;
        }

        public bool HasRestrictionByIdClient()
        {
            return m_IdClient.HasValue && m_IdClient.Value > 0;
        }

        public bool HasRestrictionByIdUserRegister()
        {
            return m_IdUserRegister.HasValue && m_IdUserRegister.Value > 0;
        }

        public bool HasRestrictionByIdItem()
        {
            return m_IdItem.HasValue && m_IdItem.Value > 0;
        }

        public bool HasRestrictionByTypeUtilisation()
        {
            return m_TypeUtilisation.HasValue && m_TypeUtilisation.Value > 0;
        }

        public bool HasRestrictionByModeStockage()
        {
            return m_ListModeStockage.Count > 0;
        }

        public bool HasRestrictionByOrderBy()
        {
            return m_OrdeyByDESC.HasValue;
        }


        #endregion
    }
}
