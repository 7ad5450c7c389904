/*
 * Describes optional search criteria for these periods, where null means a criterion is not
 * applied; HasRestriction reports whether any criterion is active. There is no criterion for
 * Remarque.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class PeriodeNonFacturableFiltre
    {
        #region Variables de travail

        private int? m_IdPeriode;
        private DateTime? m_DateDebutArretFacturation;
        private DateTime? m_DateFinArretFacturation;
        private int? m_IdItem;
        private int? m_IdEvt;
        private int? m_IdChantier;

        #endregion

        #region constructeur

        public PeriodeNonFacturableFiltre()
        {
            ResetFiltre();
        }

        /// <summary>
        /// Returns all six criteria to null, so a reused filter matches a freshly constructed one.
        /// </summary>
        public void ResetFiltre()
        {
            m_IdPeriode = null;
            m_DateDebutArretFacturation = null;
            m_DateFinArretFacturation = null;
            m_IdItem = null;
            m_IdEvt = null;
            m_IdChantier = null;


        }
        #endregion

        #region proriétés

        public int? IdPeriode
        {
            get { return m_IdPeriode; }
            set { m_IdPeriode = value; }
        }

        public DateTime? DateDebutArretFacturation
        {
            get { return m_DateDebutArretFacturation; }
            set { m_DateDebutArretFacturation = value; }
        }

        public DateTime? DateFinArretFacturation
        {
            get { return m_DateFinArretFacturation; }
            set { m_DateFinArretFacturation = value; }
        }

        public int? IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }

        public int? IdEvt
        {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }

        public int? IdChantier
        {
            get { return m_IdChantier; }
            set { m_IdChantier = value; }
        }

        #endregion

        #region MesMéthodes

        /// <summary>
        /// Uses the non-short-circuit |, so every check runs; the result is true if any one is.
        /// Example: IdItem = 0 with DateDebutArretFacturation set returns true, because the date
        /// alone counts.
        /// </summary>
        public bool HasRestriction()
        {
            return HasRestrictionByIdChantier() | HasRestrictionByDateDebut() | HasRestrictionByDateFin() |
                HasRestrictionByIdItem() | HasRestrictionByIdPeriode() | HasRestrictionByIdEvt();
        }

        public bool HasRestrictionByIdChantier()
        {
            return m_IdChantier.HasValue && m_IdChantier.Value > 0;
        }

        public bool HasRestrictionByDateDebut()
        {
            // Any assigned date counts, including DateTime.MinValue; unlike the ids, no range is
            // required.
            return m_DateDebutArretFacturation.HasValue;
        }

        public bool HasRestrictionByDateFin()
        {
            // The end date is checked on its own, so a filter can restrict by start, end or both;
            // nothing checks that start precedes end.
            return m_DateFinArretFacturation.HasValue;
        }

        public bool HasRestrictionByIdEvt()
        {
            return m_IdEvt.HasValue && m_IdEvt.Value > 0;
        }

        public bool HasRestrictionByIdItem()
        {
            return m_IdItem.HasValue && m_IdItem.Value > 0;
        }

        public bool HasRestrictionByIdPeriode()
        {
            // Ids count only when strictly positive: null, 0 and negative values all mean not set,
            // as in the other id checks.
            return m_IdPeriode.HasValue && m_IdPeriode.Value > 0;
        }

        #endregion
    }
}
