using System.Diagnostics;
using PdfSharp;

namespace galrarix.soltetia.CoreStd
{
	/// <summary>
	/// Layout settings for one page of a contract PDF. PdfSharp's PageOrientation gives the
	/// orientation.
	/// </summary>
	public class ParamPageContratLoc
	{
        #region Fields
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_TitrePage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short m_NumPage;
        /// <summary>
        /// Pages are drawn by default. A page is left out only when this is set to false.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_DessinerLaPage = true;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private PageOrientation m_OrientationPage;
        /// <summary>
        /// Nullable, so that null can mean no title font size was set, as distinct from a real
        /// size.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short? m_TaillePoliceTitre;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool m_AutorisationPro;
        #endregion

        #region Properties
        /// <summary>
        /// Titre de la page
        /// </summary>
        public string TitrePage { get { return m_TitrePage; } set { m_TitrePage = value; } }
        /// <summary>
        /// Numero de la page
        /// </summary>
        public short NumPage { get { return m_NumPage; } set { m_NumPage = value; } }
        /// <summary>
        /// Orientation de la page
        /// </summary>
        public PageOrientation OrientationPage { get { return m_OrientationPage; } set { m_OrientationPage = value; } }
        /// <summary>
        /// Taille de la police du titre de la page
        /// </summary>
        public short? TaillePoliceTitre { get { return m_TaillePoliceTitre; } set { m_TaillePoliceTitre = value; } }
        /// <summary>
        /// Indique si la page doit etre dessiner
        /// </summary>
        public bool DessinerLaPage { get { return m_DessinerLaPage; } set { m_DessinerLaPage = value; } }
        /// <summary>
        /// Indique si l'autorisation a un client pro est à inclure pour sa location
        /// </summary>
        public bool AutorisationPro { get { return m_AutorisationPro; } set { m_AutorisationPro = value; } }
        #endregion
    }
}
