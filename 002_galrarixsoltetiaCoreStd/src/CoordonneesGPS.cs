/*
 * Holds a latitude and a longitude as two strings with no parsing, range check or format rule, and
 * both start null. Adresse creates one per instance and exposes it through GPS_Coordonnees.
 */
namespace galrarix.soltetia.CoreStd
{
    public class CoordonneesGPS
    {
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Latitude;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Longitude;

        public string Latitude
        {
            get
            {
                return m_Latitude;
            }
            set
            {
                m_Latitude = value;
            }
        }

        public string Longitude
        {
            get
            {
                return m_Longitude;
            }
            set
            {
                m_Longitude = value;
            }
        }
    }
}
