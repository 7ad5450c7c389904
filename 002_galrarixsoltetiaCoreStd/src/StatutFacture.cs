/*
 * Carries one invoice status as a short identifier and its label, with no validation.
 * StatutFactureEnumTools creates these objects from StatutFactureEnum members.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// \class StatutFacture
    /// <summary>
    /// The class <c>StatutFacture</c> describes an instance of  type <c>StatutFacture</c>.
    /// </summary>
    public class StatutFacture
    {
        #region Fields

        #region IdStatut

        /// <summary>
        /// Not shown in debugger variable windows, which leaves the IdStatut property as the
        /// visible view; the default is zero.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_IdStatut = 0;
        #endregion

        #region Libelle

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_Libelle;
        #endregion
        #endregion

        #region Properties
        #region IdStatut

        public short IdStatut
        {
            get { return m_IdStatut; }
            set { m_IdStatut = value; }
        }
        #endregion

        #region Libelle

        public string Libelle
        {
            get { return m_Libelle; }
            set { m_Libelle = value; }
        }
        #endregion
        #endregion
    }
}
