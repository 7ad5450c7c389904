/*
 * Extends Item with a generic record shape: an integer key, eight label and value string pairs and
 * a base price object. Each numbered Champ slot holds a caption and a content, so slot 3's caption
 * is in Champ3Libelle and its content in Champ3Value. GenericItemLibelle carries the same eight
 * caption slots without any values. Every slot starts null until a setter fills it.
 */
namespace galrarix.soltetia.CoreStd {
    public class GenericItem : Item {

        #region Variables
        /// <summary>
        /// Own key, separate from the IdItem inherited from Item; GenericItemList looks items up by
        /// IdItem, not by this key.
        /// </summary>
        private int m_idKey;
        /// <summary>
        /// Captions for the eight generic slots, one per Champ number; each pairs with the matching
        /// ChampNValue field below.
        /// </summary>
        private string m_Champ1Libelle;
        private string m_Champ2Libelle;
        private string m_Champ3Libelle;
        private string m_Champ4Libelle;
        private string m_Champ5Libelle;
        private string m_Champ6Libelle;
        private string m_Champ7Libelle;
        private string m_Champ8Libelle;
        /// <summary>
        /// Contents of the eight slots, kept as plain strings; no parsing or validation happens in
        /// this class.
        /// </summary>
        private string m_Champ1Value;
        private string m_Champ2Value;
        private string m_Champ3Value;
        private string m_Champ4Value;
        private string m_Champ5Value;
        private string m_Champ6Value;
        private string m_Champ7Value;
        private string m_Champ8Value;
        /// <summary>
        /// Created with the object, so TarifBaseItem is not null on a new item; only assigning null
        /// through the setter makes it null.
        /// </summary>
        private TarifsBaseItem m_TarifBaseItem = new TarifsBaseItem();
        #endregion
        #region Accès aux champs
        public int idKey {
            get { return m_idKey; }
            set { m_idKey = value; }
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
        public string Champ1Value {
            get { return m_Champ1Value; }
            set { m_Champ1Value = value; }
        }
        public string Champ2Value {
            get { return m_Champ2Value; }
            set { m_Champ2Value = value; }
        }
        public string Champ3Value {
            get { return m_Champ3Value; }
            set { m_Champ3Value = value; }
        }
        public string Champ4Value {
            get { return m_Champ4Value; }
            set { m_Champ4Value = value; }
        }
        public string Champ5Value {
            get { return m_Champ5Value; }
            set { m_Champ5Value = value; }
        }
        public string Champ6Value {
            get { return m_Champ6Value; }
            set { m_Champ6Value = value; }
        }
        public string Champ7Value {
            get { return m_Champ7Value; }
            set { m_Champ7Value = value; }
        }
        public string Champ8Value {
            get { return m_Champ8Value; }
            set { m_Champ8Value = value; }
        }
        /// <summary>
        /// The setter replaces the whole price object rather than copying into the existing one, so
        /// other references to the old instance keep the old values.
        /// </summary>
        public TarifsBaseItem TarifBaseItem {
            get { return m_TarifBaseItem; }
            set { m_TarifBaseItem = value; }
        }
        #endregion
    }
}
