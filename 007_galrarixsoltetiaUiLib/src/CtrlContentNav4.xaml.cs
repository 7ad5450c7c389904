/*
 * Code-behind for the fourth content panel placed into CtrlNavBar's PanelMainContent when BtnNav4
 * is clicked. It stores the ParametrageGeneral context received from the nav bar and provides
 * PerformLoad and change notification like its sibling panels.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Controls.Primitives;
using System.Windows.Threading;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Logique d'interaction pour CtrlContentNav4.xaml
    /// </summary>
    public partial class CtrlContentNav4 : UserControl, INotifyPropertyChanged
    {
        #region [Champs Prives]

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.ParametrageGeneral m_AppContext = null;
        #endregion

        public CtrlContentNav4()
        {
            InitializeComponent();
        }

        #region [Champs Publics]
        /// <summary>
        /// The setter has no equality check or notification. Each time the nav bar's AppContext is
        /// set, this is overwritten again.
        /// </summary>
        public galrarix.soltetia.CoreStd.ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set
            {
                m_AppContext = value;
            }
        }
        #endregion
        #region [INotifyPropertyChanged]

        public event PropertyChangedEventHandler PropertyChanged;
        private void RaisePropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }
        #endregion
        #region [Chargement Control]
        /// <summary>
        /// Invoked fourth in CtrlNavBar.PerformLoad, after panels one to three.
        /// </summary>
        public void PerformLoad()
        {

        }
        #endregion

    }
}
