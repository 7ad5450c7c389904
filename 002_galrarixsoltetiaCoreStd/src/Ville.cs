/*
 * Holds one place record with its ids, naming variants, postal and administrative codes,
 * population and density figures, surface, coordinates in several text and numeric forms, and Zmin
 * and Zmax, plus a list type that finds records by IdVille. Each property reads and writes its own
 * field with no conversion. So the decimal GpsLatitude and GpsLongitude and the string
 * LatitudeDMS, LongitudeDMS, LatitudeGRD and LongitudeGRD are not derived from one another.
 * IdDepartement and CodeDepartement both describe the department, and nothing here keeps them
 * consistent.
 */
using System.Collections;
using System.Collections.Generic;

namespace galrarix.soltetia.CoreStd
{
    public class Ville
    {
        /// <summary>
        /// The key matched by VilleList.GetById. It is an int, unlike the short IdDepartement
        /// beside it, and defaults to 0.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_IdVille;

        /// <summary>
        /// This is a short like Departement.IdDepartement, so
        /// DepartementList.GetById(ville.IdDepartement) finds the parent department without a cast.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_IdDepartement;

        /// <summary>
        /// This text copy of the department code is held apart from IdDepartement, and updating one
        /// does not update the other.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_CodeDepartement;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Slug;

        /// <summary>
        /// Nom, NomSimple and NomReel are three separate strings. None is computed from another
        /// here, so each must be filled by whoever loads the record.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Nom;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomSimple;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomReel;

        /// <summary>
        /// NomSoundex and NomMetaphone are stored strings, not computed here. If Nom changes, they
        /// keep their old values until they are set again.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomSoundex;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_NomMetaphone;

        /// <summary>
        /// Kept as a string, which preserves leading zeros, as in "01000", that an int would drop.
        /// Adresse.CodePostal is a string too, so the two compare directly.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_CodePostal;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Commune;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_CodeCommune;

        /// <summary>
        /// Arrondissement and Amdi are shorts, so assigned values must fit -32768 to 32767.
        /// Assigning from an int needs an explicit cast, and that cast wraps silently in an
        /// unchecked context.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_Arrondissement;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Canton;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private short m_Amdi;

        /// <summary>
        /// The population and density figures are ints that start at 0, so a 0 cannot be told apart
        /// from a value that was never loaded. Each year's figure is a separate field with no link
        /// to the others.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Population2010;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Population1999;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Population2012;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Densite2010;

        /// <summary>
        /// Surface is a decimal, which keeps a loaded value such as 12.34 exact rather than as a
        /// binary approximation.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal m_Surface;

        /// <summary>
        /// These coordinates are decimal, whereas CoordonneesGPS on an Adresse stores strings.
        /// Copying a position across needs a conversion, and ToString writes a comma or a dot as
        /// the decimal separator depending on the culture used.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal m_GpsLatitude;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private decimal m_GpsLongitude;

        /// <summary>
        /// LatitudeDMS, LongitudeDMS, LatitudeGRD and LongitudeGRD are free text, and none is
        /// parsed or checked against GpsLatitude or GpsLongitude.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LatitudeDMS;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LongitudeDMS;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LatitudeGRD;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_LongitudeGRD;

        /// <summary>
        /// Zmin and Zmax are separate ints. Each setter stores its value as given, so nothing keeps
        /// Zmin at or below Zmax.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Zmin;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_Zmax;

        /// <summary>
        /// Changing IdVille on an entry already in a VilleList changes what GetById returns,
        /// because Find reads this property on each call.
        /// </summary>
        public int IdVille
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

        public string CodeDepartement
        {

            get
            {
                return m_CodeDepartement;
            }

            set
            {
                m_CodeDepartement = value;
            }
        }

        public string Slug
        {

            get
            {
                return m_Slug;
            }

            set
            {
                m_Slug = value;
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

        public string NomSimple
        {

            get
            {
                return m_NomSimple;
            }

            set
            {
                m_NomSimple = value;
            }
        }

        public string NomReel
        {

            get
            {
                return m_NomReel;
            }

            set
            {
                m_NomReel = value;
            }
        }

        public string NomSoundex
        {

            get
            {
                return m_NomSoundex;
            }

            set
            {
                m_NomSoundex = value;
            }
        }

        public string NomMetaphone
        {

            get
            {
                return m_NomMetaphone;
            }

            set
            {
                m_NomMetaphone = value;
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

        public string Commune
        {

            get
            {
                return m_Commune;
            }

            set
            {
                m_Commune = value;
            }
        }

        public string CodeCommune
        {

            get
            {
                return m_CodeCommune;
            }

            set
            {
                m_CodeCommune = value;
            }
        }

        public short Arrondissement
        {

            get
            {
                return m_Arrondissement;
            }

            set
            {
                m_Arrondissement = value;
            }
        }

        public string Canton
        {

            get
            {
                return m_Canton;
            }

            set
            {
                m_Canton = value;
            }
        }

        public short Amdi
        {

            get
            {
                return m_Amdi;
            }

            set
            {
                m_Amdi = value;
            }
        }

        public int Population2010
        {

            get
            {
                return m_Population2010;
            }

            set
            {
                m_Population2010 = value;
            }
        }

        public int Population1999
        {

            get
            {
                return m_Population1999;
            }

            set
            {
                m_Population1999 = value;
            }
        }

        public int Population2012
        {

            get
            {
                return m_Population2012;
            }

            set
            {
                m_Population2012 = value;
            }
        }

        public int Densite2010
        {

            get
            {
                return m_Densite2010;
            }

            set
            {
                m_Densite2010 = value;
            }
        }

        public decimal Surface
        {

            get
            {
                return m_Surface;
            }

            set
            {
                m_Surface = value;
            }
        }

        public decimal GpsLatitude
        {

            get
            {
                return m_GpsLatitude;
            }

            set
            {
                m_GpsLatitude = value;
            }
        }

        public decimal GpsLongitude
        {

            get
            {
                return m_GpsLongitude;
            }

            set
            {
                m_GpsLongitude = value;
            }
        }

        public string LatitudeDMS
        {

            get
            {
                return m_LatitudeDMS;
            }

            set
            {
                m_LatitudeDMS = value;
            }
        }

        public string LongitudeDMS
        {

            get
            {
                return m_LongitudeDMS;
            }

            set
            {
                m_LongitudeDMS = value;
            }
        }

        public string LatitudeGRD
        {

            get
            {
                return m_LatitudeGRD;
            }

            set
            {
                m_LatitudeGRD = value;
            }
        }

        public string LongitudeGRD
        {

            get
            {
                return m_LongitudeGRD;
            }

            set
            {
                m_LongitudeGRD = value;
            }
        }

        public int Zmin
        {

            get
            {
                return m_Zmin;
            }

            set
            {
                m_Zmin = value;
            }
        }

        public int Zmax
        {

            get
            {
                return m_Zmax;
            }

            set
            {
                m_Zmax = value;
            }
        }
    }

    /// <summary>
    /// A List&lt;Ville&gt; with one lookup added. All other list behaviour is List&lt;T&gt;'s own,
    /// and duplicate IdVille values are allowed.
    /// </summary>
    public class VilleList : System.Collections.Generic.List<Ville>
    {
        public VilleList()
        {

        }

        /// <summary>
        /// Copies the entries of collection in order into the new list. The Ville objects are
        /// shared rather than cloned, and a null collection throws ArgumentNullException.
        /// </summary>
        public VilleList(System.Collections.Generic.IEnumerable<Ville> collection) : base(collection)
        {

        }

        /// <summary>
        /// Returns the first match after a linear scan, or null.
        /// </summary>
        public Ville GetById(int id)
        {
            // An entry with no id set has IdVille 0, so GetById(0) returns the first such entry.
            // For entries with ids [7, 3, 7], GetById(7) returns the entry at index 0.
            return this.Find(it => it.IdVille == id);
        }
    }
}
