/*
 * Pairs a user token string with a user session name in a plain mutable holder. Both properties
 * read and write their backing fields directly with no checks, so either one stays null until a
 * caller assigns it.
 */
namespace galrarix.soltetia.CoreStd {
    using System.Xml.Serialization;
    using Newtonsoft.Json;
    using Newtonsoft.Json.Converters;

    #region GuidInfoXml
    public class GuidInfoXml {

        #region Variables d'instances

        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_GuidUserToken;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_UserSessionName;

        #endregion

        #region proprietes

        public string GuidUserToken {
            get { return m_GuidUserToken; }
            set { m_GuidUserToken = value; }
        }

        public string UserSessionName {
            get { return m_UserSessionName; }
            set { m_UserSessionName = value; }
        }

        #endregion
    }
    #endregion
}
