/*
 * Holds one address and contact record as plain mutable properties, plus a list type that finds
 * records by id. Adresse keeps several integer ids next to name, street, building-access, phone,
 * email and free-text fields, and a CoordonneesGPS object made at construction. Each property
 * reads and writes its own private field with no validation or conversion, so ids start at 0 and
 * strings start null until set. AdresseList is a List<Adresse> whose one addition is a lookup by
 * IdAdresse.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class Adresse
    {
        /// <summary>
        /// Every new Adresse gets its own CoordonneesGPS, with Latitude and Longitude still null,
        /// so a caller can write GPS_Coordonnees.Latitude at once without creating the object
        /// first.
        /// </summary>
        public Adresse()
        {
            this.m_GPS_Coordonnees = new CoordonneesGPS();
        }

        /// <summary>
        /// Every backing field in this class carries DebuggerBrowsable(Never), so debugger windows
        /// show only the public properties. m_IdAdresse is the key that AdresseList.GetById
        /// compares against, and like every int field here it is 0 until assigned.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdAdresse;

        /// <summary>
        /// m_IdItem and the int ids after it are stored as given, and nothing here requires any of
        /// them to be set, so 0 is the only sign that an id was never filled.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdItem;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdClient;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdEvt;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdAgence;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdChantier;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_RaisonSocial;

        /// <summary>
        /// Civilite is held as a short number, not text, and the setter accepts any value from
        /// -32768 to 32767.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_Civilite;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Nom;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Prenom;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Numero;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_AdresseLigne1;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_AdresseLigne2;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_CodePostal;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Ville;

        /// <summary>
        /// The department, region and country ids are short, the same type as
        /// Departement.IdDepartement, Region.IdRegion and Pays.IdPays, so they can be passed
        /// without a cast to DepartementList.GetById, RegionList.GetById and PaysList.GetById.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdDepartement;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdRegion;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdPays;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Porte;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Etage;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Batiment;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Escalier;

        /// <summary>
        /// Phone and fax numbers are strings, so leading zeros and separators are kept exactly as
        /// typed, and no format is checked.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Tel1;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Tel2;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_tel3;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Fax;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Email1;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Email2;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_SiteWeb;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Remarque;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomLieu;

        public string NomLieu
        {
            get
            {
                return m_NomLieu;
            }
            set
            {
                m_NomLieu = value;
            }
        }

        /// <summary>
        /// Changing IdAdresse on an entry that is already in an AdresseList changes what GetById
        /// finds, because the lookup reads this property on each call.
        /// </summary>
        public int IdAdresse
        {
            get
            {
                return m_IdAdresse;
            }
            set
            {
                m_IdAdresse = value;
            }
        }

        public int IdItem
        {
            get
            {
                return m_IdItem;
            }
            set
            {
                m_IdItem = value;
            }
        }

        public int IdClient
        {
            get
            {
                return m_IdClient;
            }
            set
            {
                m_IdClient = value;
            }
        }

        public int IdEvt
        {
            get
            {
                return m_IdEvt;
            }
            set
            {
                m_IdEvt = value;
            }
        }

        public int IdAgence
        {
            get
            {
                return m_IdAgence;
            }
            set
            {
                m_IdAgence = value;
            }
        }

        public int IdChantier
        {
            get
            {
                return m_IdChantier;
            }
            set
            {
                m_IdChantier = value;
            }
        }

        public short Civilite
        {
            get
            {
                return m_Civilite;
            }
            set
            {
                m_Civilite = value;
            }
        }

        public string Nom
        {
            get
            {
                return m_Nom;
            }
            set
            {
                m_Nom = value;
            }
        }

        public string Prenom
        {
            get
            {
                return m_Prenom;
            }
            set
            {
                m_Prenom = value;
            }
        }

        public string Numero
        {
            get
            {
                return m_Numero;
            }
            set
            {
                m_Numero = value;
            }
        }

        public string AdresseLigne1
        {
            get
            {
                return m_AdresseLigne1;
            }
            set
            {
                m_AdresseLigne1 = value;
            }
        }

        public string AdresseLigne2
        {
            get
            {
                return m_AdresseLigne2;
            }
            set
            {
                m_AdresseLigne2 = value;
            }
        }

        public string CodePostal
        {
            get
            {
                return m_CodePostal;
            }
            set
            {
                m_CodePostal = value;
            }
        }

        public string Ville
        {
            get
            {
                return m_Ville;
            }
            set
            {
                m_Ville = value;
            }
        }

        public short IdPays
        {
            get
            {
                return m_IdPays;
            }
            set
            {
                m_IdPays = value;
            }
        }

        public short IdDepartement
        {
            get
            {
                return m_IdDepartement;
            }
            set
            {
                m_IdDepartement = value;
            }
        }

        public short IdRegion
        {
            get
            {
                return m_IdRegion;
            }
            set
            {
                m_IdRegion = value;
            }
        }
        /// <summary>
        /// This initializer runs before the constructor body, which then assigns a fresh
        /// CoordonneesGPS again, so each Adresse ends up holding one non-null instance.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private CoordonneesGPS m_GPS_Coordonnees = new CoordonneesGPS();

        /// <summary>
        /// The getter returns the live object, so edits made through it change this Adresse. The
        /// setter accepts null, and after that, reading GPS_Coordonnees.Latitude or Longitude
        /// throws NullReferenceException.
        /// </summary>
        public CoordonneesGPS GPS_Coordonnees
        {
            get
            {
                return m_GPS_Coordonnees;
            }
            set
            {
                m_GPS_Coordonnees = value;
            }
        }

        public string Porte
        {
            get
            {
                return m_Porte;
            }
            set
            {
                m_Porte = value;
            }
        }

        public string Etage
        {
            get
            {
                return m_Etage;
            }
            set
            {
                m_Etage = value;
            }
        }

        public string Batiment
        {
            get
            {
                return m_Batiment;
            }
            set
            {
                m_Batiment = value;
            }
        }

        public string Escalier
        {
            get
            {
                return m_Escalier;
            }
            set
            {
                m_Escalier = value;
            }
        }

        public string Tel1
        {
            get
            {
                return m_Tel1;
            }
            set
            {
                m_Tel1 = value;
            }
        }

        public string Tel2
        {
            get
            {
                return m_Tel2;
            }
            set
            {
                m_Tel2 = value;
            }
        }

        /// <summary>
        /// This property and its field are spelled in lower case (tel3, m_tel3), unlike Tel1 and
        /// Tel2. Reflection or name-based mapping must use that exact case, because C# member names
        /// are case-sensitive.
        /// </summary>
        public string tel3
        {
            get
            {
                return m_tel3;
            }
            set
            {
                m_tel3 = value;
            }
        }

        public string Fax
        {
            get
            {
                return m_Fax;
            }
            set
            {
                m_Fax = value;
            }
        }

        public string Email1
        {
            get
            {
                return m_Email1;
            }
            set
            {
                m_Email1 = value;
            }
        }

        public string Email2
        {
            get
            {
                return m_Email2;
            }
            set
            {
                m_Email2 = value;
            }
        }

        public string SiteWeb
        {
            get
            {
                return m_SiteWeb;
            }
            set
            {
                m_SiteWeb = value;
            }
        }

        public string Remarque
        {
            get
            {
                return m_Remarque;
            }
            set
            {
                m_Remarque = value;
            }
        }
        /// <summary>
        /// The value is stored as given, and nothing links it to Nom or Prenom, so a record may
        /// carry this name, a person's name, both or neither.
        /// </summary>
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
    }
    /// <summary>
    /// A List&lt;Adresse&gt; with one lookup added. Add, Remove, sorting and indexing are
    /// List&lt;T&gt;'s own, and nothing stops two entries from sharing an IdAdresse.
    /// </summary>
    public class AdresseList : System.Collections.Generic.List<Adresse>
    {
        public AdresseList()
        {

        }

        /// <summary>
        /// Copies the entries of collection into the new list in order. The Adresse objects
        /// themselves are shared, not cloned, and a null collection throws ArgumentNullException.
        /// </summary>
        public AdresseList(System.Collections.Generic.IEnumerable<Adresse> collection) : base(collection)
        {

        }

        /// <summary>
        /// Returns the first match in list order, or null when none matches, after a linear scan.
        /// </summary>
        public Adresse GetById(int id)
        {
            // Because IdAdresse defaults to 0, GetById(0) returns the first entry whose id was
            // never set. For entries with ids [5, 0, 5], GetById(5) returns the entry at index 0.
            return this.Find(it => it.IdAdresse == id);
        }
    }
}
