/*
 * Records one placement of an item at an agency: ids for the row, agency, item and an event, a
 * short creation type, the assignment date, a note and copies of the item and agency labels.
 */
using System;

namespace galrarix.soltetia.CoreStd {
    public class ItemEmplacement {

        private int m_Id;
        private int m_IdAgence;
        private int m_IdItem;
        private int m_IdEvt;
        private short m_TypeCreation;
        /// <summary>
        /// Left unset, DateAffectation is DateTime.MinValue, since DateTime is a value type with no
        /// null.
        /// </summary>
        private DateTime m_DateAffectation;
        private string m_Remarque;
        /// <summary>
        /// LibelleItem and LibelleAgence are stored copies of labels; nothing here refreshes them
        /// when IdItem or IdAgence change.
        /// </summary>
        private string m_LibelleItem;
        private string m_LibelleAgence;
        #region Accès aux champs
        public int Id {
            get { return m_Id; }
            set { m_Id = value; }
        }
        public int IdAgence {
            get { return m_IdAgence; }
            set { m_IdAgence = value; }
        }
        public int IdItem {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public int IdEvt {
            get { return m_IdEvt; }
            set { m_IdEvt = value; }
        }
        public short TypeCreation {
            get { return m_TypeCreation; }
            set { m_TypeCreation = value; }
        }
        public DateTime DateAffectation {
            get { return m_DateAffectation; }
            set { m_DateAffectation = value; }
        }
        public string Remarque {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }
        public string LibelleItem {
            get { return m_LibelleItem; }
            set { m_LibelleItem = value; }
        }
        public string LibelleAgence {
            get { return m_LibelleAgence; }
            set { m_LibelleAgence = value; }
        }
        #endregion
    }
}
