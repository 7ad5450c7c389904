/*
 * Simple holder for a property type: a short id and a label, plus an upper-cased copy of that
 * label.
 */
using System;

namespace galrarix.soltetia.CoreStd {
    public class BienImmobilierType  {

        #region VARIABLES
        private short m_IdType;
        private string m_Libelle;
        #endregion
        #region Accès aux champs
        public short IdType {
            get { return m_IdType; }
            set { m_IdType = value; }
        }
        public string Libelle {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        /// <summary>
        /// Calls ToUpper on the stored label with the current culture, so "maison" reads "MAISON";
        /// Libelle starts null and ToUpper on null throws, so set it first.
        /// </summary>
        public string LibelleCBO {
            get { return m_Libelle.ToUpper(); }
        }
        #endregion

        #region CONSTRUCTOR
        public BienImmobilierType() {

        }
        #endregion
    }
}
