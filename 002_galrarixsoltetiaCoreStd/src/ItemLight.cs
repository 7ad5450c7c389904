using Newtonsoft.Json;
using System;
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Class ItemLight.
    /// </summary>
    public class ItemLight
    {
        #region Attributs

        /// <summary>
        /// Attribut privé m_IdItem désignant l'identifiant de l'objet @this.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private int m_IdItem;

        /// <summary>
        /// Attribut privé m_Libelle désignant le libellé de l'objet
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string m_Libelle;

        /// <summary>
        /// Attribut privé m_Immatriculation désignant l'immatriculation  de l'objet
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string m_Immatriculation;

        /// <summary>
        /// Attribut privé m_Reference désignant le numéro de l'objet
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string m_Reference;

        /// <summary>
        /// Attribut privé m_CodeBarre désignant le code barre de l'objet
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string m_CodeBarre;

        /// <summary>
        /// Attribut privé m_IdItemGroup désignant l'identifiant du groupe de l'opbjet
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private short m_IdItemGroup;

        /// <summary>
        /// Attribut privé m_IdActiviteType désignant l'identifiant de l'activité de l'objet
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private short m_IdActiviteType;

        /// <summary>
        /// Attribut privé m_EtatLocation définissant l'état de location de l'objet.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private bool m_EtatLocation;

        /// <summary>
        /// Attribut privé m_PathImageItem désignant le path de l'image de l'item
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string m_PathImageItem = "http://www.images-host.example/www/imageshost/f1_256_21052019.png";

        /// <summary>
        /// Attribut privé m_OrdreAffichage designant l' ordre affichage item
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int m_OrdreAffichage;

        /// <summary>
        /// Attribut privé m_DescriptionCourte designant description courte de l'item
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string m_DescriptionCourte;

        /// <summary>
        /// Attribut privé m_DescriptionLongue designant description longue item
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string m_DescriptionLongue;

        /// <summary>
        /// Attribut privé m_ListImageItem designant list d'image de l'item
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private ImageStoredList m_ListImageItem = new ImageStoredList();

        /// <summary>
        /// Attribut privé m_IdAgence designant l'identifiant d'agence
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int m_IdAgence = 1;

        /// <summary>
        /// attribut privé m_Remarque pour la remarque sur l'item
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private String m_Remarque;
        #endregion Attributs

        #region Accesseurs

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_IdItem.
        /// </summary>
        [JsonProperty(PropertyName = "idItem")]
        public int IdItem
        {
            // The id is the key for getById, getByIdAndType and for matching site links.
            get { return this.m_IdItem; }
            set { this.m_IdItem = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_Libelle.
        /// </summary>
        [JsonProperty(PropertyName = "libelle")]
        public string Libelle
        {
            get { return this.m_Libelle; }
            set { this.m_Libelle = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_ Immatriculation.
        /// </summary>
        [JsonProperty(PropertyName = "immatriculation")]
        public string Immatriculation
        {
            get { return this.m_Immatriculation; }
            set { this.m_Immatriculation = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_ Reference.
        /// </summary>
        [JsonProperty(PropertyName = "reference")]
        public string Reference
        {
            get { return this.m_Reference; }
            set { this.m_Reference = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_CodeBarre.
        /// </summary>
        [JsonProperty(PropertyName = "codebarre")]
        public string CodeBarre
        {
            get { return this.m_CodeBarre; }
            set { this.m_CodeBarre = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_IdItemGroup
        /// </summary>
        [JsonProperty(PropertyName = "idType")]
        public short IdItemGroup
        {
            // Serialized under the JSON name "idType", not "idItemGroup". Clients that send or
            // read "idType" rely on this name, and the list methods filter on this value as the
            // item's type.
            get { return this.m_IdItemGroup; }
            set { this.m_IdItemGroup = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_IdActiviteType.
        /// </summary>
        [JsonProperty(PropertyName = "idActivite")]
        public short IdActiviteType
        {
            get { return this.m_IdActiviteType; }
            set { this.m_IdActiviteType = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_Etat location.
        /// </summary>
        [JsonProperty(PropertyName = "estActif")]
        public bool EtatLocation
        {
            // Serialized under the JSON name "estActif", so JSON payloads carry the rental state
            // under that key.
            get { return this.m_EtatLocation; }
            set { this.m_EtatLocation = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_OrdreAffichage
        /// </summary>
        [JsonProperty(PropertyName = "ordreAffichage")]
        public int OrdreAffichage
        {
            get { return m_OrdreAffichage; }
            set { this.m_OrdreAffichage = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_PathImageItem
        /// </summary>
        [JsonProperty(PropertyName = "imagePath")]
        public string PathImageItem
        {
            // A new instance starts with a fixed default image path rather than null. It keeps
            // that path unless a caller or a deserialized "imagePath" value replaces it.
            get { return m_PathImageItem; }
            set { this.m_PathImageItem = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_DescriptionCourte
        /// </summary>
        [JsonProperty(PropertyName = "descriptionCourte")]
        public string DescriptionCourte
        {
            get { return m_DescriptionCourte; }
            set { this.m_DescriptionCourte = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_DescriptionLongue
        /// </summary>
        [JsonProperty(PropertyName = "descriptionLongue")]
        public string DescriptionLongue
        {
            get { return m_DescriptionLongue; }
            set { this.m_DescriptionLongue = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_ListImageItem
        /// </summary>
        [JsonProperty(PropertyName = "imageList")]
        public ImageStoredList ListImageItem
        {
            // Starts as an empty list, so callers can add images without a null check. It can
            // still become null if it is assigned null or if the JSON holds null for "imageList".
            get { return m_ListImageItem; }
            set { this.m_ListImageItem = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_IdAgence
        /// </summary>
        [JsonProperty(PropertyName = "idAgence")]
        public int IdAgence
        {
            // Defaults to 1, not 0. An item built without an agency, or deserialized without
            // "idAgence", therefore belongs to agency 1.
            get { return this.m_IdAgence; }
            set { this.m_IdAgence = value; }
        }

        /// <summary>
        /// Accesseur en lecture et écriture (get, set) de l'attribut m_Remarque
        /// </summary>
        [JsonProperty(PropertyName = "remarque")]
        public string Remarque
        {
            get { return m_Remarque; }
            set { this.m_Remarque = value; }
        }
        #endregion Accesseurs

    }
}
