/*
 * Side navigation bar with a collapsible menu and a scrolling content area. It builds five content
 * panels up front, forwards the shared ParametrageGeneral context and the load call to each one,
 * and on a menu click replaces the displayed panel and updates MainTitre. DataContext points at
 * the control itself so that its XAML bindings read its own properties, and MainTitre changes
 * raise PropertyChanged. The open/close button toggles the container and all menu labels together,
 * and the wheel handler scrolls the content viewer by hand.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Imaging;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Controls.Primitives;
using System.Windows.Threading;
using System.Windows.Documents.DocumentStructures;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Logique d'interaction pour CtrlNavBar.xaml
    /// </summary>
    public partial class CtrlNavBar : UserControl,INotifyPropertyChanged
    {
        #region [Champs Prives]

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private galrarix.soltetia.CoreStd.ParametrageGeneral m_AppContext = null;

        /// <summary>
        /// Stays null until the first navigation click assigns a title.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string m_MainTitre = null;
        /// <summary>
        /// Champs privé sur la gestion des erreurs.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ErrorHelper m_ErrorHelper = null;

        /// <summary>
        /// Each panel is created once with the nav bar and reused. Every click re-adds the same
        /// instance, so any state a panel holds survives switching away and back.
        /// </summary>
        private CtrlContentNav1 m_CtrlContentNav1 = new CtrlContentNav1();
        private CtrlContentNav2 m_CtrlContentNav2 = new CtrlContentNav2();
        private CtrlContentNav3 m_CtrlContentNav3 = new CtrlContentNav3();
        private CtrlContentNav4 m_CtrlContentNav4 = new CtrlContentNav4();
        private CtrlContentNav5 m_CtrlContentNav5 = new CtrlContentNav5();
        #endregion

        public CtrlNavBar()
        {
            InitializeComponent();
            // With the control as its own DataContext, bindings in its XAML resolve against
            // properties such as MainTitre, and RaisePropertyChanged refreshes them.
            this.DataContext = this;
        }

        #region [Champs Publics]
        public galrarix.soltetia.CoreStd.ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set
            {
                // The setter stores the value and then hands the same value to all five panels, so
                // they share one context. Setting it again re-propagates it, because there is no
                // equality check.
                m_AppContext = value;
                // Appliquer aux enfants
                m_CtrlContentNav1.AppContext = value;
                m_CtrlContentNav2.AppContext = value;
                m_CtrlContentNav3.AppContext = value;
                m_CtrlContentNav4.AppContext = value;
                m_CtrlContentNav5.AppContext = value;


            }
        }

        public string MainTitre
        {
            get
            {
                return m_MainTitre;
            }
            set
            {
                // The equality check prevents redundant notifications. For example, clicking
                // BtnNav2 twice sets "NavXXX2" both times but raises PropertyChanged only on the
                // first click.
                if (value != m_MainTitre)
                {
                    m_MainTitre = value;
                    RaisePropertyChanged("MainTitre");
                }
            }
        }

        public ErrorHelper ErrorHelper
        {
            get
            {
                return m_ErrorHelper;
            }
            set
            {
                // Stored without notification, unlike MainTitre.
                m_ErrorHelper = value;
            }
        }

        #endregion
        #region [INotifyPropertyChanged]

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// The null test skips raising when no binding or handler is subscribed.
        /// </summary>
        private void RaisePropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }
        #endregion
        #region [Chargement Control]
        /// <summary>
        /// Forwards the load to the five panels in fixed order 1 to 5, including panels not
        /// currently displayed, since all of them exist from construction.
        /// </summary>
        public void PerformLoad()
        {
            m_CtrlContentNav1.PerformLoad();
            m_CtrlContentNav2.PerformLoad();
            m_CtrlContentNav3.PerformLoad();
            m_CtrlContentNav4.PerformLoad();
            m_CtrlContentNav5.PerformLoad();
        }
        #endregion

        private void ButtonOpenClose_Click(object sender, RoutedEventArgs e)
        {
            // The open state is read only from RectNavBarContainer. Collapsed means the bar is
            // closed, so this branch opens it. Any other value, Visible or Hidden, takes the
            // closing branch.
            if (RectNavBarContainer.Visibility == Visibility.Collapsed)
            {
                RectNavBarContainer.Visibility = Visibility.Visible;
                // A new BitmapImage is built from a relative URI on every toggle, replacing the
                // arrow icon.
                ImgBtnOpenClose.Source = new BitmapImage(new Uri(@"../Images/icons8-doublefleche-gauche-40.png", UriKind.Relative));
                TxtNav1.Visibility = Visibility.Visible;
                TxtNav2.Visibility = Visibility.Visible;
                TxtNav3.Visibility = Visibility.Visible;
                TxtNav4.Visibility = Visibility.Visible;
                TxtNav5.Visibility = Visibility.Visible;

            }
            else
            {
                // Collapsed rather than Hidden, so the layout stops reserving space for the
                // container and the five labels.
                RectNavBarContainer.Visibility = Visibility.Collapsed;
                ImgBtnOpenClose.Source = new BitmapImage(new Uri(@"../Images/icons8-doublefleche-droite-40.png", UriKind.Relative));
                TxtNav1.Visibility = Visibility.Collapsed;
                TxtNav2.Visibility = Visibility.Collapsed;
                TxtNav3.Visibility = Visibility.Collapsed;
                TxtNav4.Visibility = Visibility.Collapsed;
                TxtNav5.Visibility = Visibility.Collapsed;

            }
        }

        private void BtnNav1_Click(object sender, RoutedEventArgs e)
        {
            // The title is updated before the content swap. Only the title, the panel and the
            // target control differ between the five click handlers.
            MainTitre = "NavXXX1";
            // Clearing first is required because the same instance is re-added on every click, and
            // WPF refuses to add an element that is already a child of the panel. Clearing also
            // detaches whichever other panel was shown.
            PanelMainContent.Children.Clear();
            PanelMainContent.Children.Add(m_CtrlContentNav1);
        }

        private void BtnNav2_Click(object sender, RoutedEventArgs e)
        {
            // Same sequence as BtnNav1_Click, applied to the second panel.
            MainTitre = "NavXXX2";
            PanelMainContent.Children.Clear();
            PanelMainContent.Children.Add(m_CtrlContentNav2);
        }

        private void BtnNav3_Click(object sender, RoutedEventArgs e)
        {
            // Same sequence, applied to the third panel.
            MainTitre = "NavXXX3";
            PanelMainContent.Children.Clear();
            PanelMainContent.Children.Add(m_CtrlContentNav3);
        }

        private void BtnNav4_Click(object sender, RoutedEventArgs e)
        {
            // Same sequence, applied to the fourth panel.
            MainTitre = "NavXXX4";
            PanelMainContent.Children.Clear();
            PanelMainContent.Children.Add(m_CtrlContentNav4);
        }
        private void BtnNav5_Click(object sender, RoutedEventArgs e)
        {
            // Same sequence, applied to the fifth panel.
            MainTitre = "NavXXX5";
            PanelMainContent.Children.Clear();
            PanelMainContent.Children.Add(m_CtrlContentNav5);
        }
        private void GridIntevention_PreviewMouseWheel(object sender, MouseWheelEventArgs e)
        {
            // Moves the viewer against the wheel delta. At offset 300, a wheel-up notch (Delta
            // +120) gives 180, and wheel-down (Delta −120) gives 420. e.Handled is not set, so the
            // preview event keeps routing inward.
            MainScrollViewerContent.ScrollToVerticalOffset(MainScrollViewerContent.VerticalOffset - e.Delta);
        }
    }
}
