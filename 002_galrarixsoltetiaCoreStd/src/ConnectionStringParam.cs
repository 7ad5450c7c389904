/*
 * Holds the separate parts of a database connection as plain strings: host, login, password, port
 * and database name. Nothing here assembles or checks them.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    public class ConnectionStringParam
    {
        /// <summary>
        /// Fields are hidden from the debugger, so each value, the password included, is seen only
        /// through its property.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Host;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Login;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Password;

        /// <summary>
        /// The port is a string, so an empty or non-numeric value is accepted here.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Port;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_BddName;

        public string Host {
            get { return m_Host; }
            set { m_Host = value; }
        }

        public string Login {
            get { return m_Login; }
            set { m_Login = value; }
        }

        public string Password {
            get { return m_Password; }
            set { m_Password = value; }
        }

        public string Port {
            get { return m_Port; }
            set { m_Port = value; }
        }

        public string BddName {
            get { return m_BddName; }
            set { m_BddName = value; }
        }

    }
}
