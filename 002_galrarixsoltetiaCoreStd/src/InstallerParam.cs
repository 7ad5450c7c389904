/*
 * Groups an integer id, a SQL version string, a key string, a DateTime and a VPSUserConfigLight
 * value in one mutable holder. Every property is a direct get and set over its field, with no
 * validation, defaults or derived values. The numeric and date fields start at their type defaults
 * and the references start null until assigned.
 */
namespace galrarix.soltetia.CoreStd {
    using System;
    using System.Diagnostics;
    using System.Xml.Serialization;

    #region InstallerParam

    public class InstallerParam {

        #region variables d'instances

        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private int m_idParam;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_VersionSQLCourant;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private string m_Key;
        /// <summary>
        /// Not nullable, so an instance whose date was never assigned reports DateTime.MinValue
        /// rather than null. Code reading it cannot use null to detect a missing value.
        /// </summary>
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private DateTime m_DateDerniereProlongationLoc;
        [DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private VPSUserConfigLight m_VPS;
        #endregion

        #region prorietes

        public int idParam {
            get { return m_idParam; }
            set { m_idParam = value; }
        }

        public string VersionSQLCourant {
            get { return m_VersionSQLCourant; }
            set { m_VersionSQLCourant = value; }
        }

        public string Key {
            get { return m_Key; }
            set { m_Key = value; }
        }

        public DateTime DateDerniereProlongationLoc {
            get { return m_DateDerniereProlongationLoc; }
            set { m_DateDerniereProlongationLoc = value; }
        }
        public VPSUserConfigLight VPS {
            get { return m_VPS; }
            set { m_VPS = value; }
        }
        #endregion
    }
    #endregion
}
