/*
 * Holds optional search criteria for events and reports which ones are active. Each scalar
 * criterion is a nullable field, and each HasRestrictionBy method tests one of them, so a consumer
 * can check criteria one at a time. HasRestriction ORs all of these checks together. The tests
 * differ by field: the date-search flags count only when true, and the worksite and agency ids
 * count only when positive. The sort flag counts whenever it is set, and the item list counts when
 * it is non-empty. The constructor and ResetFiltre share one clearing path, so the same instance
 * can be reused between searches.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Search criteria for events; a null field means no filter on that field.
    /// </summary>
    public class EvenementFiltre
    {
        #region Attributes
        /// <summary>
        /// Any value of this id counts as a restriction, 0 and negatives included. The same holds
        /// for the type, item, group type and client ids, unlike the worksite and agency ids, which
        /// must be positive.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdEvenement;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16? m_IdTypeEvenement;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdItem;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16? m_IdGroupTypeItem;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32? m_IdClient;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateDebut;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateFin;

        /// <summary>
        /// These flags are separate from DateDebut and DateFin. Setting a date restricts on its
        /// own, and setting a flag does not need a date.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool? m_RechercheParDateDebut;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool? m_RechercheParDateFin;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool? m_OrdeyByDESC;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32? m_IdChantier;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32? m_IdAgenceDepart;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int32? m_IdAgenceRetour;

        /// <summary>
        /// Created once with the object and never reassigned here, since the property has no setter
        /// and ResetFiltre clears it rather than replacing it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<Int32> m_ListIdItemsLier = new List<Int32>();

        #endregion
        #region Constructors & Destructor

        /// <summary>
        /// Starts with every criterion cleared.
        /// </summary>
        public EvenementFiltre()
        {
            // The nullable fields are already null by default. The call makes the start-up state
            // identical to a reset, including the empty item list.
            ResetFiltre();
        }


        #endregion


        #region Publics properties for attributes
        /// <summary>
        /// Sets every criterion back to null and empties the item list in place, so a reference
        /// taken from ListIdItemsLier stays valid.
        /// </summary>
        public void ResetFiltre()
        {
            // Any new criterion field has to be cleared here and added to HasRestriction.
            // Otherwise a reset filter would keep it, or it would never count as active.
            m_IdEvenement = null;
            m_IdTypeEvenement = null;
            m_IdItem = null;
            m_IdGroupTypeItem = null;
            m_IdClient = null;
            m_DateDebut = null;
            m_DateFin = null;
            m_RechercheParDateDebut = null;
            m_RechercheParDateFin = null;
            m_IdChantier = null;
            m_IdAgenceDepart = null;
            m_IdAgenceRetour = null;
            m_OrdeyByDESC = null;
            // Clear keeps the same list instance, so the list made by the field initializer is the
            // only one this filter ever uses.
            m_ListIdItemsLier.Clear();
        }


        public int? IdEvenement {
            get { return m_IdEvenement; }
            set { m_IdEvenement = value; }
        }

        public Int16? IdTypeEvenement {
            get { return m_IdTypeEvenement; }
            set { m_IdTypeEvenement = value; }
        }

        public int? IdItem {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }

        public Int16? IdGroupTypeItem {
            get { return m_IdGroupTypeItem; }
            set { m_IdGroupTypeItem = value; }
        }

        public Int32? IdClient {
            get { return m_IdClient; }
            set { m_IdClient = value; }
        }

        public DateTime? DateDebut {
            get { return m_DateDebut; }
            set { m_DateDebut = value; }
        }

        public DateTime? DateFin {
            get { return m_DateFin; }
            set { m_DateFin = value; }
        }

        public bool? RechercheParDateDebut {
            get { return m_RechercheParDateDebut; }
            set { m_RechercheParDateDebut = value; }
        }

        public bool? RechercheParDateFin {
            get { return m_RechercheParDateFin; }
            set { m_RechercheParDateFin = value; }
        }

        public bool? OrdeyByDESC {
            get { return m_OrdeyByDESC; }
            set { m_OrdeyByDESC = value; }
        }

        public Int32? IdChantier {
            get { return m_IdChantier; }
            set { m_IdChantier = value; }
        }

        public Int32? IdAgenceDepart {
            get { return m_IdAgenceDepart; }
            set { m_IdAgenceDepart = value; }
        }
       
        public Int32? IdAgenceRetour {
            get { return m_IdAgenceRetour; }
            set { m_IdAgenceRetour = value; }
        }

        /// <summary>
        /// Read-only reference; callers fill the filter by adding to this list.
        /// </summary>
        public List<Int32> ListIdItemsLier {
            get { return m_ListIdItemsLier; }
        }

        #endregion

        /// <summary>
        /// True if any single criterion is active, sort order included, so a filter that only sets
        /// OrdeyByDESC still counts as restricted.
        /// </summary>
        public bool HasRestriction()
        {
            // The checks short-circuit, stopping at the first true one. None of them has side
            // effects, so their order only affects speed. Example: a filter with IdChantier = 0
            // and OrdeyByDESC = false fails every check until the last one, which returns true.
            return HasRestrictionByIdEvenement() || HasRestrictionByIdTypeEvenement() || HasRestrictionByIItem()
                    || HasRestrictionByIdGroupTypeItem() || HasRestrictionByIdClient() || HasRestrictionByDateDebut()
                    ||  HasRestrictionByDateFin() || HasRestrictionByRechercheParDateDebut() || HasRestrictionByRechercheParDateFin()
                    || HasRestrictionByIdChantier() || HasRestrictionByIdAgenceDepart() || HasRestrictionByIdAgenceRetour()
                    || HasRestrictionByListIItemsLier()
                    || HasRestrictionByOrderBy();
        }

        public bool HasRestrictionByIdEvenement()
        {
            // Example: IdEvenement = 0 gives true here, while IdChantier = 0 gives false in
            // HasRestrictionByIdChantier.
            return m_IdEvenement.HasValue;
        }

        public bool HasRestrictionByIdTypeEvenement()
        {
            return m_IdTypeEvenement.HasValue;
        }

        public bool HasRestrictionByIItem()
        {
            return m_IdItem.HasValue;
        }

        public bool HasRestrictionByIdGroupTypeItem()
        {
            return m_IdGroupTypeItem.HasValue;
        }

        public bool HasRestrictionByIdClient()
        {
            return m_IdClient.HasValue;
        }

        public bool HasRestrictionByDateDebut()
        {
            // True as soon as a date is set, whatever RechercheParDateDebut holds. Both checks can
            // be true at once.
            return m_DateDebut.HasValue;
        }

        public bool HasRestrictionByDateFin()
        {
            return m_DateFin.HasValue;
        }

        /// <summary>
        /// Only true enables this; false and null both mean no restriction.
        /// </summary>
        public bool HasRestrictionByRechercheParDateDebut()
        {
            // Example: null gives false, false gives false, and true gives true.
            return m_RechercheParDateDebut.HasValue && m_RechercheParDateDebut.Value;
        }

        public bool HasRestrictionByRechercheParDateFin()
        {
            return m_RechercheParDateFin.HasValue && m_RechercheParDateFin.Value;
        }

        /// <summary>
        /// Zero or negative ids count as no filter, so 0 can mean all worksites. The same rule
        /// holds for both agencies below.
        /// </summary>
        public bool HasRestrictionByIdChantier()
        {
            // Example: IdChantier = 5 gives true, while 0 or -1 gives false, the same as null.
            return m_IdChantier.HasValue && m_IdChantier.Value>0;
        }

        public bool HasRestrictionByIdAgenceDepart()
        {
            return m_IdAgenceDepart.HasValue && m_IdAgenceDepart.Value>0;
        }

        public bool HasRestrictionByIdAgenceRetour()
        {
            return m_IdAgenceRetour.HasValue && m_IdAgenceRetour.Value>0;
        }

        /// <summary>
        /// Any value, true or false, counts, since either fixes the sort order.
        /// </summary>
        public bool HasRestrictionByOrderBy()
        {
            return m_OrdeyByDESC.HasValue;
        }

        /// <summary>
        /// An empty list means no item filter.
        /// </summary>
        public bool HasRestrictionByListIItemsLier()
        {
            // Only the count is tested, so a list holding zeros or duplicate ids still counts as a
            // restriction.
            return m_ListIdItemsLier.Count > 0;
        }
    }
}
