/*
 * Chooses a database host for a server location and power level, and checks whether hosts,
 * databases and the internet can be reached. Each instance holds a ConnexionHelper for the
 * internet check and an IServiceInstaller for the master host check, obtained from ServiceFactory
 * in the constructor. The selection method is a pure lookup from two ids to a host id, while the
 * test methods probe the network or a database directly. Most of them turn any exception into
 * false, so callers get a plain yes or no.
 */
using galrarix.soltetia.CoreStd;
using MySql.Data.MySqlClient;
using System;
using System.Net;
using System.Net.NetworkInformation;
using System.Data.Common;

namespace galrarix.soltetia.ServiceStd
{
    /// <summary>
    /// gestion vps helper
    /// </summary>
    public class VPShelper
    {

        ConnexionHelper m_ConnexionHelper = new ConnexionHelper();
        private IServiceInstaller svcInstaller;
        public VPShelper()
        {
            // Obtained once per instance; TestConnectionMasterHostToujoursOK relies on it being
            // set.
            svcInstaller = ServiceFactory.CreateServiceInstaller();
        }


        /// <summary>
        /// Fonction de selection du serveur VPS aué avec l'emplacement et la pussiance du serveur
        /// </summary>
        public short GetVPSConnectionStringHost(short _idEmplacementServeur, short _idPuissanceServeur)
        {
            short idVpsHost = 0;
            // The shorts are cast to enums without validation, so a location id or power id that
            // matches none of the cases leaves idVpsHost at 0. For example, location Paris with
            // Puissance3U returns the Paris power-3 host id, while Paris with a power id outside
            // the four listed levels returns 0.
            switch ((VPSEmplacementServeurEnum)_idEmplacementServeur)
            {
                case VPSEmplacementServeurEnum.Strasbourg:
                    switch ((VPSPuissanceEnum)_idPuissanceServeur)
                    {
                        case VPSPuissanceEnum.Puissance1U: idVpsHost = (short)VPSHostEnum.Ovh_srvPuissance1Strassbourg; break;
                        case VPSPuissanceEnum.Puissance2U: idVpsHost = (short)VPSHostEnum.Ovh_srvPuissance2Strassbourg; break;
                        case VPSPuissanceEnum.Puissance3U: idVpsHost = (short)VPSHostEnum.Ovh_srvPuissance3Strassbourg; break;
                        case VPSPuissanceEnum.Puissance4U: idVpsHost = (short)VPSHostEnum.Ovh_srvPuissance4Strassbourg; break;
                    }
                    break;
                case VPSEmplacementServeurEnum.Paris:
                    switch ((VPSPuissanceEnum)_idPuissanceServeur)
                    {
                        case VPSPuissanceEnum.Puissance1U: idVpsHost = (short)VPSHostEnum.FirsHeberg_srvPuissance1Paris; break;
                        case VPSPuissanceEnum.Puissance2U: idVpsHost = (short)VPSHostEnum.FirsHeberg_srvPuissance2Paris; break;
                        case VPSPuissanceEnum.Puissance3U: idVpsHost = (short)VPSHostEnum.FirsHeberg_srvPuissance3Paris; break;
                        case VPSPuissanceEnum.Puissance4U: idVpsHost = (short)VPSHostEnum.FirsHeberg_srvPuissance4Paris; break;
                    }
                    break;
                case VPSEmplacementServeurEnum.Dreux:
                    switch ((VPSPuissanceEnum)_idPuissanceServeur)
                    {
                        case VPSPuissanceEnum.Puissance1U: idVpsHost = (short)VPSHostEnum.beHost_srvPuissance1Dreux; break;
                        case VPSPuissanceEnum.Puissance2U: idVpsHost = (short)VPSHostEnum.beHost_srvPuissance2Dreux; break;
                        case VPSPuissanceEnum.Puissance3U: idVpsHost = (short)VPSHostEnum.beHost_srvPuissance3Dreux; break;
                        case VPSPuissanceEnum.Puissance4U: idVpsHost = (short)VPSHostEnum.beHost_srvPuissance4Dreux; break;
                    }
                    break;
                case VPSEmplacementServeurEnum.IliadParis:
                    switch ((VPSPuissanceEnum)_idPuissanceServeur)
                    {
                        case VPSPuissanceEnum.Puissance1U: idVpsHost = (short)VPSHostEnum.PulseHeberg_srvPuissance1ParisIliad; break;
                        case VPSPuissanceEnum.Puissance2U: idVpsHost = (short)VPSHostEnum.PulseHeberg_srvPuissance2ParisIliad; break;
                        case VPSPuissanceEnum.Puissance3U: idVpsHost = (short)VPSHostEnum.PulseHeberg_srvPuissance3ParisIliad; break;
                        case VPSPuissanceEnum.Puissance4U: idVpsHost = (short)VPSHostEnum.PulseHeberg_srvPuissance4ParisIliad; break;
                    }
                    break;

            }
            return idVpsHost;
        }



        /// <summary>
        /// méthode de vérification de la connexion au test internet via des http
        /// </summary>
        /// <returns>vrai si connecté</returns>
        public bool CheckForInternetConnection()
        {

            // Recreated lazily if the field was cleared, so the check does not run on a null
            // helper.
            if (m_ConnexionHelper == null) m_ConnexionHelper = new ConnexionHelper();
            return m_ConnexionHelper.CheckForInternetConnection();
        }


        /// <summary>
        /// fonction de test d'existance d'un hote par un ping avec 5 essais
        /// </summary>
        public bool TestHostConnectionByPing(string _HostUrl)
        {
            try
            {
                Ping p = new Ping();
                // Trimming removes stray spaces from the entered address; a null host throws here
                // and is caught below, giving false.
                _HostUrl = _HostUrl.Trim();
                PingReply reply;

                // Sends up to five echo requests of 1500 ms each, so an unreachable host costs
                // roughly 7.5 seconds before false is returned; the first success returns at once.
                // Send throws for a name that cannot be resolved, which also gives false.
                for (int i = 1; i <= 5; i++)
                {
                    reply = p.Send(_HostUrl, 1500);
                    if (reply.Status == IPStatus.Success) return true;
                }
                return false;
            }
            catch (Exception )
            {
                return false;
            }
        }



        /// <summary>
        /// fonction de test d'existance reelle reelle (ie d'une bonne adresse user et password) d'une base de donné
        /// </summary>
        /// <param name="_connstring">chaine de connection</param>
        public bool TestOuvertureReelleBddConnection(string _connstring)
        {
            try
            {
                MySqlConnection connection = new MySqlConnection(_connstring);
                // Open performs the real login, so a wrong host, user, password or database throws
                // a MySqlException and yields false; only a connection that reaches the Open state
                // counts.
                connection.Open();
                if (connection.State == System.Data.ConnectionState.Open)
                {
                    // Closed straight away, because opening the connection is all that is needed
                    // to prove the credentials work.
                    connection.Close();
                    return true;
                }
                else return false;
            }
            catch (MySqlException)
            {
                return false;
            }
            catch (Exception)
            {
                return false;
            }
            finally
            {

            }
        }



        /// <summary>
        /// test si au moins un serveur master writable est toujours accessible
        /// </summary>
        public bool TestConnectionMasterHostToujoursOK()
        {
            try
            {
                // The accessibility check itself is done by the installer service; any exception
                // it raises, from the database or elsewhere, is reported as unreachable.
                if (svcInstaller.TestSiAuMoinsUnMasterHostWrittableEstAccessible())
                {
                    return true;
                }
                else return false;
            }
            catch (MySqlException)
            {
                return false;
            }
            catch (Exception)
            {
                return false;
            }

        }







        /// <summary>
        /// fonction d'ouverture d'un http moyennant une durée timeout auto annulable
        /// </summary>
        public bool OuvreConnectionAvecTimoutSecurity(HttpWebRequest _request, string _ipHost, int _dureeTimeOut)
        {
            try
            {
                _request = (HttpWebRequest)WebRequest.Create("http://" + _ipHost);
                _request.Timeout = _dureeTimeOut;
                HttpWebResponse response = null;
                response = (HttpWebResponse)_request.GetResponse();
                // Any response received counts as success, and closing it releases the underlying
                // connection. Only TimeoutException is caught and thrown again, so other failures
                // reach the caller as exceptions.
                response.Close();
                return true;
            }
            catch (System.TimeoutException ex)
            {
                throw ex;
            }

        }




    }
}
