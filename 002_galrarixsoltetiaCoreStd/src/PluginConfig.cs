/*
 * Holds a plugin's name, menu text, version and description as settable strings, each property
 * passing straight through to its own field without checks.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd {

    public class PluginConfig {

        /// <summary>
        /// Fields are hidden from debugger views so only the properties appear.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Name = string.Empty;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_MenuTexte;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]

        string m_version = string.Empty;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        string m_Description = string.Empty;

        public string Name {
            get { return m_Name; }
            set { m_Name = value; }
        }

        /// <summary>
        /// Returns null until set, since its field has no initializer.
        /// </summary>
        public string MenuTexte {
            get { return m_MenuTexte; }
            set { m_MenuTexte = value; }
        }

        public string Version {
            get { return m_version; }
            set { m_version = value; }
        }

        public string Description {
            get { return m_Description; }
            set { m_Description = value; }
        }
    }

}
