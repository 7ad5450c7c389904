/*
 * Base record for an item, carrying identity, codes, grouping, descriptions, stock settings and
 * linked objects; GenericItem and Item2018 derive from it. Most properties carry JsonProperty
 * attributes, so Newtonsoft.Json reads and writes them under fixed camel-case names, some of which
 * differ from the C# names. Properties without the attribute, such as ImageItem or ListImageItem,
 * are still serialized by Newtonsoft under their own names, since it includes public properties by
 * default.
 */
using System;
using System.Drawing;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd {
    public class Item {
        #region Variables
        private Int32 m_IdItem;
        private string m_Libelle;
        private string m_Immatriculation;
        private string m_Reference;
        private string m_CodeBarre;
        private Int16 m_IdItemGroup;
        private Int16 m_IdActiviteType;
        /// <summary>
        /// A new item starts active: EtatLocation is true until set, and it is written to JSON as
        /// estActif.
        /// </summary>
        private bool m_EtatLocation = true;
        private int m_OrdreAffichage;
        /// <summary>
        /// In-memory image, kept apart from the path below; it starts null and has no JSON name of
        /// its own.
        /// </summary>
        private Image m_ImageItem = null;
        /// <summary>
        /// Starts with a fixed default image path, so PathImageItem is non-empty on a new item
        /// until replaced.
        /// </summary>
        private string m_PathImageItem = "http://www.images.example/www/imageshost/f1_256_21052019.png";
        private string m_DescriptionCourte;
        private string m_DescriptionLongue;
        /// <summary>
        /// Stock starts at 0 with StockAllowNegatif false; the StockQty setter does not look at
        /// that flag, so any value, negative too, is stored.
        /// </summary>
        private decimal m_StockQty = 0;
        private bool m_StockAllowNegatif = false;
        private string m_Remarque;
        /// <summary>
        /// These linked references start null, so code reading them must check for null.
        /// </summary>
        private ImageStoredList m_ListImageItem;
        private PetiteAnnonce m_PetiteAnnonce;
        private Agence m_CurrentAgenceItem = null;
        #endregion
        #region Accès aux champs
        [JsonProperty(PropertyName = "idItem")]
        public Int32 IdItem {
            get { return m_IdItem; }
            set { m_IdItem = value; }
        }
        [JsonProperty(PropertyName = "libelle")]
        public string Libelle {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        [JsonProperty(PropertyName = "immatriculation")]
        public string Immatriculation {
            get { return m_Immatriculation; }
            set { m_Immatriculation = value; }
        }
        [JsonProperty(PropertyName = "reference")]
        public string Reference {
            get { return m_Reference; }
            set { m_Reference = value; }
        }
        [JsonProperty(PropertyName = "codebarre")]
        public string CodeBarre {
            get { return m_CodeBarre; }
            set { m_CodeBarre = value; }
        }
        /// <summary>
        /// The group id travels in JSON as typeItem and the activity type as typeActivite, so
        /// payloads use those keys.
        /// </summary>
        [JsonProperty(PropertyName = "typeItem")]
        public Int16 IdItemGroup {
            get { return m_IdItemGroup; }
            set { m_IdItemGroup = value; }
        }
        [JsonProperty(PropertyName = "typeActivite")]
        public Int16 IdActiviteType {
            get { return m_IdActiviteType; }
            set { m_IdActiviteType = value; }
        }
        [JsonProperty(PropertyName = "estActif")]
        public bool EtatLocation {
            get { return m_EtatLocation; }
            set { m_EtatLocation = value; }
        }
        [JsonProperty(PropertyName = "ordreAffichage")]
        public int OrdreAffichage {
            get { return m_OrdreAffichage; }
            set { m_OrdreAffichage = value; }
        }
        public Image ImageItem {
            get { return m_ImageItem; }
            set { m_ImageItem = value; }
        }
        [JsonProperty(PropertyName = "imagePath")]
        public string PathImageItem {
            get { return m_PathImageItem; }
            set { m_PathImageItem = value; }
        }
        [JsonProperty(PropertyName = "descriptionCourte")]
        public string DescriptionCourte {
            get { return m_DescriptionCourte; }
            set { m_DescriptionCourte = value; }
        }
        [JsonProperty(PropertyName = "descriptionLongue")]
        public string DescriptionLongue {
            get { return m_DescriptionLongue; }
            set { m_DescriptionLongue = value; }
        }
        [JsonProperty(PropertyName = "stockQty")]
        public decimal StockQty {
            get { return m_StockQty; }
            set { m_StockQty = value; }
        }
        [JsonProperty(PropertyName = "stockAllowNegatif")]
		public bool StockAllowNegatif {
			get { return m_StockAllowNegatif; }
			set { m_StockAllowNegatif = value; }
		}
		[JsonProperty(PropertyName = "remarque")]
        public string Remarque {
            get { return m_Remarque; }
            set { m_Remarque = value; }
        }
        public ImageStoredList ListImageItem {
            get { return m_ListImageItem; }
            set { m_ListImageItem = value; }
        }
        public PetiteAnnonce PetiteAnnonce {
			get { return m_PetiteAnnonce; }
			set { m_PetiteAnnonce = value; }
		}
		/// <summary>
		/// Returns and takes a whole Agence object, stored in m_CurrentAgenceItem; it starts null.
		/// </summary>
		public Agence IdCurrentAgenceItem {
			get { return m_CurrentAgenceItem; }
			set { m_CurrentAgenceItem = value; }
		}
		#endregion
	}
}
