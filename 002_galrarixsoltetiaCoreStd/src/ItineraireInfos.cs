/*
 * Carries the distance, duration, origin and destination of one route as four strings, all null
 * until set. Distance and time are text, not numbers, so any arithmetic or sorting on them needs
 * parsing by the caller, and no unit or format is fixed here.
 */
namespace galrarix.soltetia.CoreStd
{
    public class ItineraireInfos
    {

        /// <summary>
        /// Each value is stored exactly as assigned, so a value such as "12 km" keeps its unit
        /// inside the string.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_ItineraireDistance;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_ItineraireTemps;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_ItineraireOrigine;

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_ItineraireDestination;

        public string ItineraireDistance
        {

            get
            {
                return m_ItineraireDistance;
            }

            set
            {
                m_ItineraireDistance = value;
            }
        }

        public string ItineraireTemps
        {

            get
            {
                return m_ItineraireTemps;
            }

            set
            {
                m_ItineraireTemps = value;
            }
        }

        public string ItineraireOrigine
        {

            get
            {
                return m_ItineraireOrigine;
            }

            set
            {
                m_ItineraireOrigine = value;
            }
        }

        public string ItineraireDestination
        {

            get
            {
                return m_ItineraireDestination;
            }

            set
            {
                m_ItineraireDestination = value;
            }
        }
    }
}
