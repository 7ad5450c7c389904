/*
 * Describes the captions for a generic item setup: a key, a name, a short config id and eight
 * caption strings. It does not derive from Item and holds no values, only captions matching the
 * Champ1Libelle to Champ8Libelle slots of GenericItem.
 */
namespace galrarix.soltetia.CoreStd {
    public class GenericItemLibelle  {

        #region Variables
        /// <summary>
        /// Own integer key; left unset it reads 0.
        /// </summary>
        private int m_idKey;
        private string m_NomGenericItem;
        /// <summary>
        /// Short id, so only values from -32768 to 32767 can be stored; it defaults to 0.
        /// </summary>
        private short m_IdConfig;
        /// <summary>
        /// The eight captions start null, not empty, so readers must handle null for any slot never
        /// filled.
        /// </summary>
        private string m_Champ1Libelle;
        private string m_Champ2Libelle;
        private string m_Champ3Libelle;
        private string m_Champ4Libelle;
        private string m_Champ5Libelle;
        private string m_Champ6Libelle;
        private string m_Champ7Libelle;
        private string m_Champ8Libelle;
        #endregion
        #region Accès aux champs
        public int idKey {
            get { return m_idKey; }
            set { m_idKey = value; }
        }
        public string NomGenericItem {
            get { return m_NomGenericItem; }
            set { m_NomGenericItem = value; }
        }
        public short IdConfig {
            get { return m_IdConfig; }
            set { m_IdConfig = value; }
        }
        public string Champ1Libelle {
            get { return m_Champ1Libelle; }
            set { m_Champ1Libelle = value; }
        }
        public string Champ2Libelle {
            get { return m_Champ2Libelle; }
            set { m_Champ2Libelle = value; }
        }
        public string Champ3Libelle {
            get { return m_Champ3Libelle; }
            set { m_Champ3Libelle = value; }
        }
        public string Champ4Libelle {
            get { return m_Champ4Libelle; }
            set { m_Champ4Libelle = value; }
        }
        public string Champ5Libelle {
            get { return m_Champ5Libelle; }
            set { m_Champ5Libelle = value; }
        }
        public string Champ6Libelle {
            get { return m_Champ6Libelle; }
            set { m_Champ6Libelle = value; }
        }
        public string Champ7Libelle {
            get { return m_Champ7Libelle; }
            set { m_Champ7Libelle = value; }
        }
        public string Champ8Libelle {
            get { return m_Champ8Libelle; }
            set { m_Champ8Libelle = value; }
        }
        #endregion
    }
}
