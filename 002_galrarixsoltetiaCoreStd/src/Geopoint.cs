/*
 * Models geographic points and the helpers used to find and filter them. Geopoint holds one
 * location's identifier, address, coordinates, type, opening hours, description and contact text.
 * Its values go to and from JSON through Newtonsoft JsonProperty attributes with fixed key names.
 * GeopointFiltre holds optional identifier criteria, each null when unused, and reports which ones
 * are set, so a caller can apply only the active ones. GeopointList and GeopointTypeList extend
 * List<T> to look up entries by identifier, and GeopointList can also pick out the points of one
 * type. Nothing here loads or saves data: instances are filled by callers or by JSON
 * deserialization.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using Newtonsoft.Json;

namespace galrarix.soltetia.CoreStd
{
    /// <summary>
    /// Plain data holder with no validation: each property reads or writes its backing field
    /// directly, so values such as an identifier of 0 or a null address line are kept as given. The
    /// JsonProperty names, not the C# property names, set the JSON keys, so renaming a property
    /// leaves the JSON unchanged while editing a PropertyName changes it.
    /// </summary>
    public class Geopoint
    {
        /// <summary>
        /// Hidden from the debugger, like every backing field in these classes, so the inspector
        /// shows only the public properties.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdGeoPoint;
        /// <summary>
        /// GeopointList.GetById matches on this value.
        /// </summary>
        [JsonProperty(PropertyName = "idGeoPoint")]
        public int IdGeoPoint
        {
            get { return m_IdGeoPoint; }
            set { m_IdGeoPoint = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        [JsonProperty(PropertyName = "libelle")]
        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_LibelleCbo;
        [JsonProperty(PropertyName = "libelleCbo")]
        public string LibelleCbo
        {
            get { return m_Libelle; }
            set { m_LibelleCbo = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_AdresseLigne1;
        [JsonProperty(PropertyName = "adresseLigne1")]
        public string AdresseLigne1
        {
            get { return m_AdresseLigne1; }
            set { m_AdresseLigne1 = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_AdresseLigne2;
        [JsonProperty(PropertyName = "adresseLigne2")]
        public string AdresseLigne2
        {
            get { return m_AdresseLigne2; }
            set { m_AdresseLigne2 = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_CodePostal;
        [JsonProperty(PropertyName = "codePostal")]
        public string CodePostal
        {
            get { return m_CodePostal; }
            set { m_CodePostal = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Ville;
        [JsonProperty(PropertyName = "ville")]
        public string Ville
        {
            get { return m_Ville; }
            set { m_Ville = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdVille;
        
        [JsonProperty(PropertyName = "idVille")]
        public int IdVille
        {
            get { return m_IdVille; }
            set { m_IdVille = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Pays;
        [JsonProperty(PropertyName = "pays")]
        public string Pays
        {
            get { return m_Pays; }
            set { m_Pays = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int m_IdPays;
        [JsonProperty(PropertyName = "idPays")]
        public int IdPays
        {
            get { return m_IdPays; }
            set { m_IdPays = value; }
        }

        /// <summary>
        /// Latitude and longitude are stored as strings exactly as received, with no parsing,
        /// format or range check in this class.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string	m_Latitude;
        [JsonProperty(PropertyName = "latitude")]
        public string Latitude
        {
            get { return m_Latitude; }
            set { m_Latitude = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string	m_Longitude;
        [JsonProperty(PropertyName = "longitude")]
        public string Longitude
        {
            get { return m_Longitude; }
            set { m_Longitude = value; }
        }

        /// <summary>
        /// Serialized under the key idType. It is a short, the same type as GeopointType.IdType and
        /// as the filter's IdTypeGeopoint criterion, so the values compare without conversion.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short	m_IdTypeGeoPoint;
        [JsonProperty(PropertyName = "idType")]
        public short IdTypeGeoPoint
        {
            get { return m_IdTypeGeoPoint; }
            set { m_IdTypeGeoPoint = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Horaires;
        [JsonProperty(PropertyName = "horaires")]
        public string Horaires
        {
            get { return m_Horaires; }
            set { m_Horaires = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Descriptif;
        /// <summary>
        /// This key and Contact are written with a leading capital, unlike the other keys of this
        /// class, so JSON read or written elsewhere must use that exact spelling.
        /// </summary>
        [JsonProperty(PropertyName = "Descriptif")]
        public string Descriptif
        {
            get { return m_Descriptif; }
            set { m_Descriptif = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Contact;
        [JsonProperty(PropertyName = "Contact")]
        public string Contact
        {
            get { return m_Contact; }
            set { m_Contact = value; }
        }
    }

    /// <summary>
    /// Query criteria for geopoints, one nullable field per optional restriction, where null means
    /// the criterion does not apply. For example, setting only IdVille to 5 makes HasRestriction
    /// and HasRestrictionByIdVille return true, while the other three checks return false.
    /// </summary>
    public class GeopointFiltre
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdGeopoint;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short? m_IdTypeGeopoint;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdVille;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? m_IdPays;

        public GeopointFiltre()
        {
            // Starts with no criteria set, so a new filter reports HasRestriction() as false.
            ResetFiltre();
        }

        /// <summary>
        /// Réinitialise le filtre
        /// </summary>
        public void ResetFiltre()
        {
            // Resets every criterion to null rather than 0, because HasValue marks a restriction,
            // not the value itself. A criterion explicitly set to 0 still counts as active.
            m_IdGeopoint = null;
            m_IdTypeGeopoint = null;
            m_IdVille = null;
            m_IdPays = null;
        }

        public int? IdGeopoint
        {
            get
            {
                return m_IdGeopoint;
            }
            set
            {
                m_IdGeopoint = value;
            }
        }

        public short? IdTypeGeopoint
        {
            get
            {
                return m_IdTypeGeopoint;
            }
            set
            {
                m_IdTypeGeopoint = value;
            }
        }

        public int? IdVille
        {
            get
            {
                return m_IdVille;
            }
            set
            {
                m_IdVille = value;
            }
        }

        public int? IdPays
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

        /// <summary>
        /// verifie la presence de filtre
        /// </summary>
        /// <returns></returns>
        public bool HasRestriction()
        {
            // True when at least one of the four criteria is set. Each check is a plain HasValue
            // test with no side effects, so the order of the short-circuit OR does not change the
            // result.
            return (HasRestrictionByIdGeopoint() || HasRestrictionByIdTypeGeopoint() || HasRestrictionByIdVille() || HasRestrictionByIdPays());
        }

        /// <summary>
        /// verifie la presence du filtre Geopoint
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByIdGeopoint()
        {
            return m_IdGeopoint.HasValue;
        }

        /// <summary>
        /// verifie la presence du filtre Liste des types de Geopoint
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByIdTypeGeopoint()
        {
            return m_IdTypeGeopoint.HasValue;
        }

        /// <summary>
        /// verifie la presence du filtre Liste des villes
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByIdVille()
        {
            return m_IdVille.HasValue;
        }

        /// <summary>
        /// verifie la presence du filtre Liste des Pays
        /// </summary>
        /// <returns></returns>
        public bool HasRestrictionByIdPays()
        {
            return m_IdPays.HasValue;
        }        
    }

    public class GeopointList : List<Geopoint>
    {
        public GeopointList()
        {
        }
        /// <summary>
        /// Copies the references from collection into the new list, so both share the same Geopoint
        /// instances. Passing null throws, as List&lt;T&gt;'s constructor does.
        /// </summary>
        public GeopointList(IEnumerable<Geopoint> collection)
            : base(collection)
        {
        }

        /// <summary>
        /// List.Find returns the first point whose IdGeoPoint equals id, or null when none does. If
        /// several points share an identifier, only the first is ever returned.
        /// </summary>
        public Geopoint GetById(int id)
        {
            return Find(it => it.IdGeoPoint == id);
        }

        /// <summary>
        /// Builds a new list instead of filtering in place and keeps the original order. The result
        /// holds the same Geopoint instances, so editing one also changes it here. When no point
        /// matches, the result is an empty list, never null.
        /// </summary>
        public GeopointList GetGeopointListByIdType(Int16 _Idtype)
        {
            GeopointList retour = new GeopointList();
            foreach (Geopoint r in this)
            {
                if (r.IdTypeGeoPoint == _Idtype)
                {
                    retour.Add(r);
                }
            }
            return retour;
        }
    }

    /// <summary>
    /// Type de Geopoint
    /// </summary>
    public class GeopointType
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdType;
        public short IdType
        {
            get { return m_IdType; }
            set { m_IdType = value; }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
    }



    /// <summary>
    /// Lookup collection of point types keyed by the short IdType.
    /// </summary>
    public class GeopointTypeList : List<GeopointType>
    {
        public GeopointTypeList()
        {
        }

        public GeopointTypeList(IEnumerable<GeopointType> collection)
            : base(collection)
        {
        }



        /// <summary>
        /// Returns the first type whose IdType equals id, or null when none matches.
        /// </summary>
        public GeopointType GetById(short id)
        {
            return Find(it => it.IdType == id);
        }
    }
}
