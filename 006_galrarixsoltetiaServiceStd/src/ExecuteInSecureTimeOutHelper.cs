using System.Threading;
using System.Timers;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// Classe de definition des securitées
    /// </summary>
    public class ExecuteInSecureTimeOutHelper
    {

        private System.Timers.Timer m_Timer1;
        private System.Threading.Thread m_Thread1;
        private int m_TimeOut;

        /// <summary>
        /// Constructeur privé par défault
        /// définit la durée du timeout
        /// </summary>
        private ExecuteInSecureTimeOutHelper(int _Timeout1, System.Threading.ThreadStart _Thread)
        {
            m_TimeOut = _Timeout1; //durée en millisecondes de l'intervalle du timeout

            if (_Timeout1 > 0)
            {
                m_Timer1 = new System.Timers.Timer(_Timeout1);
            }

            //initie le delegate
            m_Thread1 = new System.Threading.Thread(_Thread);
        }



        /// <summary>
        /// Démarre le timer et le thread en parallèle
        /// </summary>
        public void Start()
        {
            if (m_Thread1 != null)
            {
                m_Thread1.Start();
            }

            if (m_TimeOut > 0)
            {
                m_Timer1.Enabled = true;
            }
        }



        /// <summary>
        /// Arrête le thread en cours lorsque la durée du timeout est écoulée
        /// </summary>
        private void Timer1_Elapsed()
        {
            if (m_Thread1.IsAlive)
            {
                m_Thread1.Abort(); //arrête le thread
                m_Timer1.Enabled = false; //arrête le timer
            }
        }



        /// <summary>
        /// Arrête le thread et le timer
        /// </summary>
        public void Dispose()
        {
            if (m_Timer1 != null)
            {
                if (m_Thread1.IsAlive)
                {
                    m_Thread1.Abort(); //arrête le thread
                }

                m_Timer1.Dispose(); //arrête le timer
            }
        }
    }
}
