/*
 * Holds one period as a plain mutable record: a start date, an end date, three integer ids
 * (IdItem, IdEvt, IdChantier) and a free-text remark.
 */
using System;

namespace galrarix.soltetia.CoreStd
{
    public class PeriodeNonFacturable
    {
        #region Variable de travail

        private int m_IdPeriode;
        /// <summary>
        /// Both dates default to DateTime.MinValue, and nothing here checks that
        /// DateDebutArretFacturation is earlier than DateFinArretFacturation.
        /// </summary>
        private DateTime m_DateDebutArretFacturation;
        private DateTime m_DateFinArretFacturation;
        /// <summary>
        /// These ids are non-nullable, so an unset link reads as 0, whereas the matching filter
        /// uses null.
        /// </summary>
        private int m_IdItem;
        private int m_IdEvt;
        private int m_IdChantier;
        private string m_Remarque;

        #endregion

        #region Mes Propriétés

        public int IdPeriode
        {
            get { return m_IdPeriode; }
            set { m_IdPeriode = value; }
        }

        public DateTime DateDebutArretFacturation
        {
            get { return m_DateDebutArretFacturation; }
            set { m_DateDebutArretFacturation = value; }
        }

        public DateTime DateFinArretFacturation
        {
            get { return m_DateFinArretFacturation; }
            set { m_DateFinArretFacturation = value; }
        }

        public int IdItem
        {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }

        public int IdEvt
        {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }

        public int IdChantier
        {
            get { return m_IdChantier; }
            set { m_IdChantier = value; }
        }

        public string Remarque
        {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }


        #endregion
    }
}
