/*
 * Extends Item with a key, base prices, an attribute list, an address, a publish flag and one
 * description in three text forms.
 */
namespace galrarix.soltetia.CoreStd {
    public class Item2018 : Item {

        #region Variables
        private int m_idKey;
        /// <summary>
        /// Prices and address are created with the object, so they are not null on a new item,
        /// while the attribute list starts null.
        /// </summary>
        private TarifsBaseItem m_TarifBaseItem = new TarifsBaseItem();
        private ObjetAttributList m_LstObjetAttributs;
        private Adresse m_AdresseItem = new Adresse();
        private bool m_PublierSurInternet;
        /// <summary>
        /// Three separate strings hold plain, RTF and HTML versions of the description; nothing
        /// here keeps them in step, so changing one leaves the others as they were.
        /// </summary>
        private string m_DescriptifEnTextBrut;
        private string m_DescriptifEnTextRtf;
        private string m_DescriptifEnTextHtml;
        #endregion
        #region Accès aux champs
        public int IdKey {
            get { return m_idKey; }
            set { m_idKey = value; }
        }
        public TarifsBaseItem TarifBaseItem {
            get { return m_TarifBaseItem; }
            set { m_TarifBaseItem = value; }
        }
        public ObjetAttributList LstObjetAttributs {
            get { return m_LstObjetAttributs; }
            set { m_LstObjetAttributs = value; }
        }
        public bool PublierSurInternet {
            get { return m_PublierSurInternet; }
            set { m_PublierSurInternet = value; }
        }
        public Adresse AdresseItem {
            get { return m_AdresseItem; }
            set { m_AdresseItem = value; }
        }

        public string DescriptifEnTextBrut {
            get { return m_DescriptifEnTextBrut; }
            set { m_DescriptifEnTextBrut = value; }
        }
        public string DescriptifEnTextRtf {
            get { return m_DescriptifEnTextRtf; }
            set { m_DescriptifEnTextRtf = value; }
        }
        public string DescriptifEnTextHtml {
            get { return m_DescriptifEnTextHtml; }
            set { m_DescriptifEnTextHtml = value; }
        }
        #endregion
    }
}
