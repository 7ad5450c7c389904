/*
 * Holds one payment status for an invoice as a short identifier and a display label, with no
 * checks on either. StatutFactReglementEnumTools builds these objects from the enum.
 */
using System.Diagnostics;

namespace galrarix.soltetia.CoreStd
{
    /// \class StatutFactReglement
    /// <summary>
    /// The class <c>StatutFactReglement</c> describes an instance of  type <c>StatutFactReglement</c>.
    /// </summary>
    public class StatutFactReglement
    {
        #region Fields

        #region IdStatut

        /// <summary>
        /// Hidden from debugger variable windows so that only the IdStatut property shows; the
        /// value is zero until it is set.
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
