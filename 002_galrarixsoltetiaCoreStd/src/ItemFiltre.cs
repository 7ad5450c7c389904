/*
 * Holds search criteria for items: an id, a list of ids, a group id, a rental state and four text
 * fields. Each criterion has a HasRestrictionBy check saying whether it is set, and HasRestriction
 * reports whether any one is. ResetFiltre puts every criterion back to its unset state, which is
 * also how the constructor starts.
 */
using System;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd {
    public class ItemFiltre {

        #region Variables privées
        private int? m_IdItem;
        private Int16? m_IdItemGroup;
        private bool? m_EtatLocation;
        private string m_MotCle = string.Empty;
        private string m_Immatriculation = string.Empty;
        private string m_CodeBarre = string.Empty;
        private string m_Reference = string.Empty;
        /// <summary>
        /// The list object is created once and never replaced; ListIdItem has no setter, so callers
        /// add ids to this same list and ResetFiltre empties it in place.
        /// </summary>
        List<int> m_ListIdItem = new List<int>();

        /// <summary>
        /// Calls ResetFiltre so a new filter starts in the same state as a reset one.
        /// </summary>
        public ItemFiltre() {
            ResetFiltre();
        }
        #endregion

        public void ResetFiltre() {
            m_IdItem = null;
            m_IdItemGroup = null;
            m_MotCle = string.Empty;
            m_Reference = string.Empty;
            m_Immatriculation = string.Empty;
            m_CodeBarre = string.Empty;
            m_EtatLocation = null;
            m_ListIdItem.Clear();
        }
        #region Accès aux champs
        public int? IdItem {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        public Int16? IdItemGroup {
            get { return m_IdItemGroup; }
            set { m_IdItemGroup = value; }
        }
        public string MotCle {
            get { return m_MotCle; }
            set { m_MotCle = value; }
        }
        public string Immatriculation {
            get { return m_Immatriculation; }
            set { m_Immatriculation = value; }
        }
        public string CodeBarre {
            get { return m_CodeBarre; }
            set { m_CodeBarre = value; }
        }
        public string Reference {
            get { return m_Reference; }
            set { m_Reference = value; }
        }
        public bool? EtatLocation {
            get { return m_EtatLocation; }
            set { m_EtatLocation = value; }
        }
        public List<int> ListIdItem {
            get { return m_ListIdItem; }
        }
        #endregion
        #region Méthodes du generic par défaut
        /// <summary>
        /// Uses the non-short-circuit | so all eight checks run; the result is true when any one
        /// criterion is set, e.g. only EtatLocation = false gives true.
        /// </summary>
        public bool HasRestriction() {
            return (this.HasRestrictionByIdItem()
                | this.HasRestrictionByListIdItem()
                | this.HasRestrictionByIdItemGroup()
                | this.HasRestrictionByMotCle()
                | this.HasRestrictionByItemReference()
                | this.HasRestrictionByItemImmat()
                | this.HasRestrictionByItemCodeBarre()
                | this.HasRestrictionByEtatLocation());
        }

        /// <summary>
        /// Ids of 0 or below count as no restriction, so IdItem = 0 behaves like null.
        /// </summary>
        public bool HasRestrictionByIdItem() {
            return (m_IdItem != null && m_IdItem.Value > 0);
        }

        public bool HasRestrictionByListIdItem() {
            return (m_ListIdItem.Count > 0);
        }

        public bool HasRestrictionByIdItemGroup() {
            return (m_IdItemGroup != null && m_IdItemGroup.Value > 0);
        }

        /// <summary>
        /// Only string.Empty means no restriction: a null or a single space set through MotCle
        /// counts as one, and the same holds for the three other text checks.
        /// </summary>
        public bool HasRestrictionByMotCle() {
            return (m_MotCle != string.Empty);
        }

        public bool HasRestrictionByItemImmat() {
            return (m_Immatriculation != string.Empty);
        }

        public bool HasRestrictionByItemReference() {
            return (m_Reference != string.Empty);
        }

        public bool HasRestrictionByItemCodeBarre() {
            return (m_CodeBarre != string.Empty);
        }

        public bool HasRestrictionByEtatLocation() {
            return (m_EtatLocation != null);
        }


        #endregion
    }
}
