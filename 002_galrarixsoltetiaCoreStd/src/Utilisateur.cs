/*
 * Holds a user's identifiers, login data, name, email, rights, configuration list and API
 * credentials, and fixes the JSON names that Newtonsoft.Json uses for them. Most of these names
 * are set on the public properties. For nom, prenom and email they are set on the private backing
 * fields, which makes Newtonsoft.Json read and write those fields directly under the lowercase
 * names. The rights object and the configuration list start out non-null on each new instance.
 */
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    public class Utilisateur
    {
        #region "membres"

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdUserLogiciel;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdUserRegister;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdUserApi;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Login;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Password;

        /// <summary>
        /// The JSON attribute is on the field itself, so this private field is serialized under
        /// nom.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        [JsonProperty(PropertyName = "nom")]
        private string m_Nom;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        [JsonProperty(PropertyName = "prenom")]
        private string m_Prenom;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        [JsonProperty(PropertyName = "email")]
        private string m_Email;

        /// <summary>
        /// Starts as an empty UtilisateurDroit, so Autorisation is non-null until a caller assigns
        /// null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private UtilisateurDroit m_Autorisation = new UtilisateurDroit();

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdVpsConfig = 0;

        /// <summary>
        /// Starts empty rather than null, so callers can add entries or enumerate a fresh instance
        /// without a null check; the setter can still replace it with null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private List<VPSUserConfigLight> m_LstVpsConfig = new List<VPSUserConfigLight>();

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CleApi;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_PasswordApi;

        #endregion

        #region "membres propriétés"

        [JsonProperty(PropertyName = "idUserLogiciel")]
        public int IdUserLogiciel
        {
            get { return m_IdUserLogiciel; }
            set
            {
                m_IdUserLogiciel = value; 
            }
        }

        [JsonProperty(PropertyName = "idUserRegister")]
        public int IdUserRegister
        {
            get { return m_IdUserRegister; }
            set
            {
                m_IdUserRegister = value;
            }
        }

        [JsonProperty(PropertyName = "idUserApi")]
        public int IdUserApi
        {
            get { return m_IdUserApi; }
            set
            {
                m_IdUserApi = value; 
            }
        }

        [JsonProperty(PropertyName = "login")]
        public string Login
        {
            get { return m_Login; }
            set
            {
                m_Login = value; 
            }
        }

        /// <summary>
        /// Serialized under the name password along with the other members, so whatever this holds
        /// is written out with the object.
        /// </summary>
        [JsonProperty(PropertyName = "password")]
        public string Password
        {
            get { return m_Password; }
            set
            {
                m_Password = value; 
            }
        }
        /// <summary>
        /// Carries no JSON attribute of its own; the lowercase name nom is attached to the backing
        /// field m_Nom.
        /// </summary>
        public string Nom
        {
            get { return m_Nom; }
            set
            {
                m_Nom = value; 
            }
        }

        public string Prenom
        {
            get { return m_Prenom; }
            set
            {
                m_Prenom = value; 
            }
        }

        public string Email
        {
            get { return m_Email; }
            set
            {
                m_Email = value; 
            }
        }

        [JsonProperty(PropertyName = "userDroits")]
        public UtilisateurDroit Autorisation
        {
            get { return m_Autorisation; }
            set { m_Autorisation = value; }
        }

        [JsonProperty(PropertyName = "idVpsConfig")]
        public int IdVpsConfig
        {
            get { return m_IdVpsConfig; }
            set { m_IdVpsConfig = value; }
        }

        /// <summary>
        /// Exposed in JSON under bddHosts rather than under a name taken from the property.
        /// </summary>
        [JsonProperty(PropertyName = "bddHosts")]
        public List<VPSUserConfigLight> LstVpsConfig
        {
            get { return m_LstVpsConfig; }
            set { m_LstVpsConfig = value; }
        }

        /// <summary>
        /// The API key and the API password are serialized as apiKey and apiPassword together with
        /// the rest of the object.
        /// </summary>
        [JsonProperty(PropertyName ="apiKey")]
        public string CleApi 
        {
            get => m_CleApi;
            set => m_CleApi = value;
        }

        [JsonProperty(PropertyName = "apiPassword")]
        public string PasswordApi
        {
            get => m_PasswordApi;
            set => m_PasswordApi = value;
        }
        #endregion

    }
}
