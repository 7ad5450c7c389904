/*
 * Pairs a short group type id with its display label; ItemGroupTypeEnumTools fills both from an
 * ItemGroupTypeEnum value.
 */
using System;

namespace galrarix.soltetia.CoreStd {
    public class ItemGroupType {

        private Int16 m_IdItemGroupType;
        private string m_Libelle;
        #region Accès aux champs
        public Int16 IdItemGroupType {
            get { return m_IdItemGroupType; }
            set { m_IdItemGroupType = value; }
        }
        public string Libelle {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        #endregion
    }
}
