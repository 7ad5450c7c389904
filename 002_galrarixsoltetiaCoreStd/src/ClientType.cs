/*
 * Pairs a client type code with its label. ClientTypeEnumTools builds instances from
 * ClientTypeEnum values, and ClientTypeList looks them up by IdClientType.
 */
using System;
using System.Diagnostics;


namespace galrarix.soltetia.CoreStd
{
    public class ClientType
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Int16 m_IdClientType;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        #region Constructors & Destructor

        public ClientType()
        {

        }


        #endregion
        public Int16 IdClientType {
            get { return m_IdClientType; }
            set { m_IdClientType = value; }
        }

        public string Libelle {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
    }
}
