/*
 * Defines two serializable records for a registered account: login and password, company and
 * contact details, status flags, registration, connection and deletion dates, API credentials, a
 * licence and a list of users. Each public property reads or writes one private backing field
 * directly, with no validation or side effects. Each property also carries a JsonProperty name, so
 * Newtonsoft.Json reads and writes camelCase keys rather than the C# names. The backing fields are
 * hidden from the debugger, so an inspected instance shows each value once, through its property.
 * Both classes use nearly the same keys, so one JSON document fits either, except for the
 * professional authorization flag's key.
 */
using System;
using System.Diagnostics;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Built empty by the parameterless constructor, which also lets Newtonsoft.Json create it,
    /// then filled through setters or deserialization. On a new instance the id and connection
    /// count are 0, offline mode is false and the licence is an empty object. Every other string,
    /// date, list and licence reference starts null, and every bool starts false.
    /// </summary>
    public class UserRegister
    {
        #region Private
        /// <summary>
        /// Definition des variables
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdUserRegister = 0;

        /// <summary>
        /// Holds the password exactly as it was set; nothing in this class transforms it before it
        /// is written under the "password" key.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Password;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Login;

        /// <summary>
        /// Status code kept as a raw short; this class attaches no meaning to its values and leaves
        /// it at 0 until set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_StatutUser;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_RaisonSocial;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SIRET;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Nom;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Prenom;

        /// <summary>
        /// Raw short code with no mapping defined in this class; it stays 0 until assigned.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_Civilite;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Rue;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CP;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ville;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Tel1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_tel2;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Email1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Email2;

        /// <summary>
        /// Plain flag set from outside; nothing here ties it to Email1 or Email2 or resets it when
        /// either address changes.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EmailConfirmee;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SiteWeb;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_DomaineUtilisation;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstUserValide;

        /// <summary>
        /// Nullable, so null stands for "no date recorded", both on a new instance and when the
        /// JSON key is null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateEnregistrement; 

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateDerniereConnexion;

        /// <summary>
        /// Deletion flag and deletion date are stored separately; nothing here keeps them
        /// consistent, so the flag can be true while the date is null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CompteSupprimer;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateSuppressionCompte;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CleApi;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_PasswordApi;

        /// <summary>
        /// No initializer, unlike m_Licence, so LstUtilisateur is null on a new instance and
        /// callers must check it before enumerating.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private UtilisateurList m_LstUtilisateur;

        /// <summary>
        /// Starts at 0; nothing in this class increments it, so the count only changes when a
        /// caller or deserialization sets it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_NombreConnexion= 0;

        /// <summary>
        /// Created eagerly so Licence is non-null on a freshly constructed object; the setter or
        /// deserialization may replace it, including with null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private UserLicence m_Licence= new UserLicence();

        /// <summary>
        /// Non-nullable, unlike the other dates, so when unset it holds DateTime.MinValue instead
        /// of null; code reading it must treat MinValue as "no value".
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateDerniereConnexionValideInXml;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstEnModeOffline= false;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AutorisationPro_OK;

        #endregion Private

        /// <summary>
        /// constructeur de la classe sans parametre
        /// </summary>
        public UserRegister() { }

        #region Public

        /// <summary>
        /// Serialized as "idUserRegister"; a default instance writes 0 here.
        /// </summary>
        [JsonProperty(PropertyName = "idUserRegister")]
        public int IdUserRegister
        {
            get
            {
                return m_IdUserRegister;
            }
            set
            {
                m_IdUserRegister = value;
            }
        }

        /// <summary>
        /// Getter returns the stored text unchanged, so serializing the object writes the password
        /// under this key.
        /// </summary>
        [JsonProperty(PropertyName = "password")]
        public string Password
        {
            get
            {
                return m_Password;
            }
            set
            {
                m_Password = value;
            }
        }

        [JsonProperty(PropertyName = "login")]
        public string Login
        {
            get
            {
                return m_Login;
            }
            set
            {
                m_Login = value;
            }
        }

        [JsonProperty(PropertyName = "statutUser")]
        public short StatutUser { get => m_StatutUser; set => m_StatutUser = value; }

        [JsonProperty(PropertyName = "raisonSocial")]
        public string RaisonSocial
        {
            get
            {
                return m_RaisonSocial;
            }
            set
            {
                m_RaisonSocial = value;
            }
        }

        [JsonProperty(PropertyName = "siret")]
        public string SIRET { get => m_SIRET; set => m_SIRET = value; }

        [JsonProperty(PropertyName = "nom")]
        public string Nom { get => m_Nom; set => m_Nom = value; }

        [JsonProperty(PropertyName = "prenom")]
        public string Prenom { get => m_Prenom; set => m_Prenom = value; }

        [JsonProperty(PropertyName = "civilite")]
        public short Civilite { get => m_Civilite; set => m_Civilite = value; }

        [JsonProperty(PropertyName = "rue")]
        public string Rue { get => m_Rue; set => m_Rue = value; }
        /// <summary>
        /// The C# name CP and the JSON key "codePostal" differ, so a search on either name alone
        /// will not find the other.
        /// </summary>
        [JsonProperty(PropertyName = "codePostal")]
        public string CP { get => m_CP; set => m_CP = value; }

        [JsonProperty(PropertyName = "ville")]
        public string Ville { get => m_ville; set => m_ville = value; }

        [JsonProperty(PropertyName = "tel1")]
        public string Tel1 { get => m_Tel1; set => m_Tel1 = value; }

        /// <summary>
        /// Backing field m_tel2 is lower-case, unlike m_Tel1, but the pair still maps one-to-one to
        /// "tel1" and "tel2".
        /// </summary>
        [JsonProperty(PropertyName = "tel2")]
        public string Tel2 { get => m_tel2; set => m_tel2 = value; }


        /// <summary>
        /// Email1 and Email2 are independent strings; neither is checked for format or duplication
        /// here.
        /// </summary>
        [JsonProperty(PropertyName = "email1")]
        public string  Email1 { get => m_Email1; set => m_Email1 = value; }

        [JsonProperty(PropertyName = "email2")]
        public string Email2 { get => m_Email2; set => m_Email2 = value; }
        [JsonProperty(PropertyName = "emailConfirmee")]
        public bool EmailConfirmee { get => m_EmailConfirmee; set => m_EmailConfirmee = value; }

        [JsonProperty(PropertyName = "siteWeb")]
        public string SiteWeb { get => m_SiteWeb; set => m_SiteWeb = value; }

        [JsonProperty(PropertyName = "domaineUtilisation")]
        public string DomaineUtilisation { get => m_DomaineUtilisation; set => m_DomaineUtilisation = value; }

        [JsonProperty(PropertyName = "estUserValide")]
        public bool EstUserValide { get => m_EstUserValide; set => m_EstUserValide = value; }

        /// <summary>
        /// With default serializer settings an unset date is written as null rather than omitted.
        /// </summary>
        [JsonProperty(PropertyName = "dateEnregistrement")]
        public DateTime? DateEnregistrement { get => m_DateEnregistrement; set => m_DateEnregistrement = value; }

        [JsonProperty(PropertyName = "dateDerniereConnexion")]
        public DateTime? DateDerniereConnexion { get => m_DateDerniereConnexion; set => m_DateDerniereConnexion = value; }

        /// <summary>
        /// Carried through JSON as a plain integer under "nombreConnexion"; the class does no
        /// counting itself.
        /// </summary>
        [JsonProperty(PropertyName = "nombreConnexion")]
        public int NombreConnexion { get => m_NombreConnexion; set => m_NombreConnexion = value; }

        [JsonProperty(PropertyName = "compteSupprimer")]
        public bool CompteSupprimer { get => m_CompteSupprimer; set => m_CompteSupprimer = value; }

        [JsonProperty(PropertyName = "dateSuppressionCompte")]
        public DateTime? DateSuppressionCompte { get => m_DateSuppressionCompte; set => m_DateSuppressionCompte = value; }

        /// <summary>
        /// Setter accepts null, which replaces the default UserLicence and makes later member
        /// access on Licence throw.
        /// </summary>
        [JsonProperty(PropertyName = "licence")]
        public UserLicence Licence { get => m_Licence; set => m_Licence = value; }

        [JsonProperty(PropertyName = "cleApi")]
        public string CleApi { get => m_CleApi; set => m_CleApi = value; }

        /// <summary>
        /// API key and API password travel in the same object and the same JSON as the login
        /// password.
        /// </summary>
        [JsonProperty(PropertyName = "passwordApi")]
        public string PasswordApi { get => m_PasswordApi; set => m_PasswordApi = value; }

        /// <summary>
        /// Assigning shares the caller's list instance; no copy is made, so later changes to that
        /// list show here.
        /// </summary>
        [JsonProperty(PropertyName = "lstUtilisateur")]
        public UtilisateurList LstUtilisateur { get => m_LstUtilisateur; set => m_LstUtilisateur = value; }

        /// <summary>
        /// Despite the name, this value goes through JSON like the others. As a DateTime it is
        /// always present and defaults to MinValue, 0001-01-01T00:00:00.
        /// </summary>
        [JsonProperty(PropertyName = "dateDerniereConnexionValideInXml")]
        public DateTime DateDerniereConnexionValideInXml
        {
            get
            {
                return m_DateDerniereConnexionValideInXml;
            }
            set
            {
                m_DateDerniereConnexionValideInXml = value;
            }
        }

        [JsonProperty(PropertyName = "estEnModeOffline")]
        public bool EstEnModeOffline { get => m_EstEnModeOffline; set => m_EstEnModeOffline = value; }

        /// <summary>
        /// Key keeps the underscore, "autorisationPro_OK", while UserRegisterLight uses
        /// "autorisationProOK". JSON written by one class and read by the other leaves this flag
        /// false.
        /// </summary>
        [JsonProperty(PropertyName = "autorisationPro_OK")]
        public bool AutorisationPro_OK { get => m_AutorisationPro_OK; set => m_AutorisationPro_OK = value; }

        #endregion Public
    }

    /// <summary>
    /// Classe utilisateur light pour la v6
    /// </summary>
    public class UserRegisterLight
    {
        #region Private
        /// <summary>
        /// Definition des variables
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdUserRegister = 0;

        /// <summary>
        /// UserRegisterLight repeats the same set of backing fields as UserRegister, with matching
        /// defaults: id 0, zero connections, offline false and an eager UserLicence.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Password;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Login;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_StatutUser;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_RaisonSocial;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SIRET;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Nom;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Prenom;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_Civilite;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Rue;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CP;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_ville;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Tel1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_tel2;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Email1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Email2;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EmailConfirmee;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_SiteWeb;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_DomaineUtilisation;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstUserValide;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateEnregistrement;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateDerniereConnexion;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_CompteSupprimer;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? m_DateSuppressionCompte;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CleApi;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_PasswordApi;

        /// <summary>
        /// Field and property names differ from UserRegister's m_LstUtilisateur, but the JSON key
        /// is the same, so the user list moves between the two classes.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private UtilisateurList m_LstUtilateurLogin;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_NombreConnexion = 0;

        /// <summary>
        /// Same eager initialization as in UserRegister, so Licence is non-null until something
        /// assigns null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private UserLicence m_Licence = new UserLicence();

        /// <summary>
        /// Non-nullable like its twin in UserRegister, so MinValue marks "never set".
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime m_DateDerniereConnexionValideInXml;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_EstEnModeOffline = false;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AutorisationPro_OK;

        #endregion Private

        /// <summary>
        /// constructeur de la classe sans parametre
        /// </summary>
        public UserRegisterLight() { }

        #region Public

        /// <summary>
        /// Same "idUserRegister" key as UserRegister; the two classes agree on every key except the
        /// authorization flag.
        /// </summary>
        [JsonProperty(PropertyName = "idUserRegister")]
        public int IdUserRegister
        {
            get
            {
                return m_IdUserRegister;
            }
            set
            {
                m_IdUserRegister = value;
            }
        }

        [JsonProperty(PropertyName = "password")]
        public string Password
        {
            get
            {
                return m_Password;
            }
            set
            {
                m_Password = value;
            }
        }

        [JsonProperty(PropertyName = "login")]
        public string Login
        {
            get
            {
                return m_Login;
            }
            set
            {
                m_Login = value;
            }
        }

        [JsonProperty(PropertyName = "statutUser")]
        public short StatutUser { get => m_StatutUser; set => m_StatutUser = value; }

        [JsonProperty(PropertyName = "raisonSocial")]
        public string RaisonSocial
        {
            get
            {
                return m_RaisonSocial;
            }
            set
            {
                m_RaisonSocial = value;
            }
        }

        [JsonProperty(PropertyName = "siret")]
        public string SIRET { get => m_SIRET; set => m_SIRET = value; }

        [JsonProperty(PropertyName = "nom")]
        public string Nom { get => m_Nom; set => m_Nom = value; }

        [JsonProperty(PropertyName = "prenom")]
        public string Prenom { get => m_Prenom; set => m_Prenom = value; }

        [JsonProperty(PropertyName = "civilite")]
        public short Civilite { get => m_Civilite; set => m_Civilite = value; }

        [JsonProperty(PropertyName = "rue")]
        public string Rue { get => m_Rue; set => m_Rue = value; }
        [JsonProperty(PropertyName = "codePostal")]
        public string CP { get => m_CP; set => m_CP = value; }

        [JsonProperty(PropertyName = "ville")]
        public string Ville { get => m_ville; set => m_ville = value; }

        [JsonProperty(PropertyName = "tel1")]
        public string Tel1 { get => m_Tel1; set => m_Tel1 = value; }

        [JsonProperty(PropertyName = "tel2")]
        public string Tel2 { get => m_tel2; set => m_tel2 = value; }


        [JsonProperty(PropertyName = "email1")]
        public string Email1 { get => m_Email1; set => m_Email1 = value; }

        [JsonProperty(PropertyName = "email2")]
        public string Email2 { get => m_Email2; set => m_Email2 = value; }
        [JsonProperty(PropertyName = "emailConfirmee")]
        public bool EmailConfirmee { get => m_EmailConfirmee; set => m_EmailConfirmee = value; }

        [JsonProperty(PropertyName = "siteWeb")]
        public string SiteWeb { get => m_SiteWeb; set => m_SiteWeb = value; }

        [JsonProperty(PropertyName = "domaineUtilisation")]
        public string DomaineUtilisation { get => m_DomaineUtilisation; set => m_DomaineUtilisation = value; }

        [JsonProperty(PropertyName = "estUserValide")]
        public bool EstUserValide { get => m_EstUserValide; set => m_EstUserValide = value; }

        [JsonProperty(PropertyName = "dateEnregistrement")]
        public DateTime? DateEnregistrement { get => m_DateEnregistrement; set => m_DateEnregistrement = value; }

        [JsonProperty(PropertyName = "dateDerniereConnexion")]
        public DateTime? DateDerniereConnexion { get => m_DateDerniereConnexion; set => m_DateDerniereConnexion = value; }

        [JsonProperty(PropertyName = "nombreConnexion")]
        public int NombreConnexion { get => m_NombreConnexion; set => m_NombreConnexion = value; }

        [JsonProperty(PropertyName = "compteSupprimer")]
        public bool CompteSupprimer { get => m_CompteSupprimer; set => m_CompteSupprimer = value; }

        [JsonProperty(PropertyName = "dateSuppressionCompte")]
        public DateTime? DateSuppressionCompte { get => m_DateSuppressionCompte; set => m_DateSuppressionCompte = value; }

        [JsonProperty(PropertyName = "licence")]
        public UserLicence Licence { get => m_Licence; set => m_Licence = value; }

        [JsonProperty(PropertyName = "cleApi")]
        public string CleApi { get => m_CleApi; set => m_CleApi = value; }

        [JsonProperty(PropertyName = "passwordApi")]
        public string PasswordApi { get => m_PasswordApi; set => m_PasswordApi = value; }

        /// <summary>
        /// C# name LstUtilateurLogin maps to the "lstUtilisateur" key, so renaming the property
        /// does not change the JSON.
        /// </summary>
        [JsonProperty(PropertyName = "lstUtilisateur")]
        public UtilisateurList LstUtilateurLogin { get => m_LstUtilateurLogin; set => m_LstUtilateurLogin = value; }

        [JsonProperty(PropertyName = "dateDerniereConnexionValideInXml")]
        public DateTime DateDerniereConnexionValideInXml
        {
            get
            {
                return m_DateDerniereConnexionValideInXml;
            }
            set
            {
                m_DateDerniereConnexionValideInXml = value;
            }
        }

        [JsonProperty(PropertyName = "estEnModeOffline")]
        public bool EstEnModeOffline { get => m_EstEnModeOffline; set => m_EstEnModeOffline = value; }

        /// <summary>
        /// Key without underscore, unlike UserRegister's "autorisationPro_OK"; this is the one key
        /// on which the two classes differ.
        /// </summary>
        [JsonProperty(PropertyName = "autorisationProOK")]
        public bool AutorisationPro_OK { get => m_AutorisationPro_OK; set => m_AutorisationPro_OK = value; }
        #endregion Public
    }
}
