/*
 * Hosts a UserControl in a dialog window with OK and Cancel buttons. When the control implements
 * IContainable, the window takes its display settings from the control and hands the buttons to
 * the control's PerformOK and PerformClosing. Window_Loaded copies the control's size limits onto
 * StackContainer and the window and caps the window to the work area. Only after that does
 * Window_SizeChanged push later window resizes down to StackContainer and the control. An optional
 * minimum right, checked through UtilisateurDroitHelper against AppContext, gates OK.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using WinDrawColor = System.Drawing.Color;

namespace galrarix.soltetia.UiLib
{
	public partial class WpfContainer : Window
	{
		/// <summary>
		/// Width difference kept between the window and StackContainer; heights use a fixed
		/// difference of 60 instead.
		/// </summary>
		private const double BORDER_WIDTH = 4;

		/// <summary>
		/// Set at the end of Window_Loaded; until then Window_SizeChanged ignores size changes.
		/// </summary>
		private bool IsFormLoaded;

		private double m_MinWidthChild;

		private double m_MinHeigthChild;

		private UtilisateurDroitHelper m_UserDroitHelper = new UtilisateurDroitHelper();

		private ParametrageGeneral m_AppContext;
		public ParametrageGeneral AppContext
		{
			get
			{
				return m_AppContext;
			}
			set
			{
				m_AppContext = value;
			}
		}

		private UtilisateurDroitEnum? m_DroitMinimumPourOkBouton;
		public UtilisateurDroitEnum? DroitMinimumPourOkBouton
		{
			get
			{
				return m_DroitMinimumPourOkBouton;
			}
			set
			{
				m_DroitMinimumPourOkBouton = value;
			}
		}

		private bool m_ModeLectureSeule;
		public bool ModeLectureSeule
		{
			get
			{
				return m_ModeLectureSeule;
			}
			set
			{
				m_ModeLectureSeule = value;
			}
		}

		private UserControl m_InnerControl;

		public WpfContainer()
		{
			InitializeComponent();
		}

		public WpfContainer(UserControl _ctrl)
		{
			InitializeComponent();

			m_InnerControl = _ctrl;
			StackContainer.Children.Add(m_InnerControl);
			SizeToContent = SizeToContent.WidthAndHeight;

			AppliqueIContainableproperties(_ctrl);
		}

		public WpfContainer(UserControl _ctrl, UtilisateurDroitEnum _DroitMinimumPourOkBouton, ParametrageGeneral _AppContext, bool _ModeLectureSeule)
		{
			InitializeComponent();

			// ModeLectureSeule must be set before AppliqueIContainableproperties runs, because
			// that method reads it to decide whether to hide the OK button.
			this.m_ModeLectureSeule = _ModeLectureSeule;
			m_DroitMinimumPourOkBouton = _DroitMinimumPourOkBouton;
			m_AppContext = _AppContext;
			m_InnerControl = _ctrl;
			StackContainer.Children.Add(m_InnerControl);
			SizeToContent = SizeToContent.WidthAndHeight;

			AppliqueIContainableproperties(_ctrl);
		}

		private void OK_Button_Click(object sender, RoutedEventArgs e)
		{
			// With no minimum right configured, rights count as sufficient; otherwise IsAutoriser
			// decides from the right and AppContext.
			bool lDroitsOK = true;
			if (m_DroitMinimumPourOkBouton != null)
				{
					lDroitsOK = m_UserDroitHelper.IsAutoriser(m_DroitMinimumPourOkBouton.Value, m_AppContext);
				}

			// If the rights check fails, the control is not IContainable, or PerformOK returns
			// false, the window stays open; setting DialogResult is only valid for a window shown
			// with ShowDialog.
			if (lDroitsOK && (m_InnerControl is IContainable))
			{
				if (((IContainable)m_InnerControl).PerformOK())
				{
					DialogResult = true;
					Close();
				}
			}
		}

		private void Cancel_Button_Click(object sender, RoutedEventArgs e)
		{
			// Closing depends on PerformClosing returning true; DialogResult is not set, so a
			// ShowDialog caller gets false.
			if ((m_InnerControl is IContainable))
			{
				if (((IContainable)m_InnerControl).PerformClosing())
				{
					Close();
				}
			}
		}

		private void AppliqueIContainableproperties(UserControl _ctrl)
		{
			if (_ctrl is IContainable)
			{
				IContainable lInnerControl = (IContainable)_ctrl;

				WinDrawColor lInnerColor = lInnerControl.Properties.BackColor;
				// The System.Drawing color is converted channel by channel into a WPF brush, alpha
				// included.
				Background = new SolidColorBrush(Color.FromArgb(lInnerColor.A, lInnerColor.R, lInnerColor.G, lInnerColor.B));
				this.Title = lInnerControl.Properties.Title;
				// Read-only mode or AffichageBoutonFermer hides OK and relabels Cancel; a
				// non-empty CancelButtonText below still overrides that label.
				if (lInnerControl.Properties.AffichageBoutonFermer == true || m_ModeLectureSeule == true)
				{
					OK_Button.Visibility = Visibility.Hidden;
					Cancel_Button.Content = "Fermer";
				}
				if ((lInnerControl.Properties.ShowInTaskBar != null))
				{
					this.ShowInTaskbar = lInnerControl.Properties.ShowInTaskBar.Value;
				}
				if (string.IsNullOrEmpty(lInnerControl.Properties.AcceptButtonText) == false)
				{
					OK_Button.Content = lInnerControl.Properties.AcceptButtonText;
				}
				if (string.IsNullOrEmpty(lInnerControl.Properties.CancelButtonText) == false)
				{
					Cancel_Button.Content = lInnerControl.Properties.CancelButtonText;
				}

				// The subscription lets the control enable or disable both buttons through
				// child_AutoriseFermeture.
				lInnerControl.CustomEvents.AutoriseFermeture += child_AutoriseFermeture;
			}
		}

		public UserControl InnerControl
		{
			get { return m_InnerControl; }
			// Applies the same settings as AppliqueIContainableproperties, except that
			// ModeLectureSeule is not consulted and the control is not added to StackContainer
			// here.
			set { m_InnerControl = value; if (m_InnerControl is IContainable)
				{
					IContainable lInnerControl = (IContainable)m_InnerControl;

					WinDrawColor lInnerColor = lInnerControl.Properties.BackColor;

					Background = new SolidColorBrush(Color.FromArgb(lInnerColor.A, lInnerColor.R, lInnerColor.G, lInnerColor.B));

					this.Title = lInnerControl.Properties.Title;

					if (lInnerControl.Properties.AffichageBoutonFermer == true)
					{
						OK_Button.Visibility = Visibility.Hidden;
						Cancel_Button.Content = "Fermer";
					}

					if ((lInnerControl.Properties.ShowInTaskBar != null))
					{
						this.ShowInTaskbar = lInnerControl.Properties.ShowInTaskBar.Value;
					}
					if (string.IsNullOrEmpty(lInnerControl.Properties.AcceptButtonText) == false)
					{
						OK_Button.Content = lInnerControl.Properties.AcceptButtonText;
					}
					if (string.IsNullOrEmpty(lInnerControl.Properties.CancelButtonText) == false)
					{
						Cancel_Button.Content = lInnerControl.Properties.CancelButtonText;
					}
					lInnerControl.CustomEvents.AutoriseFermeture += child_AutoriseFermeture;
				}
			}
		}

		void child_AutoriseFermeture(bool _etat)
		{
			// One flag drives both buttons, so OK and Cancel are always enabled or disabled
			// together.
			OK_Button.IsEnabled = _etat;
			Cancel_Button.IsEnabled = _etat;
		}

		void Window_SizeChanged(object sender, SizeChangedEventArgs e)
		{

			if (IsFormLoaded == true)
			{
				if (m_InnerControl != null)
				{
					double lWorkingWidth = SystemParameters.WorkArea.Width;
					double lWorkingHeight = SystemParameters.WorkArea.Height;

					// Width is NaN while sizing is left to SizeToContent, so only an explicit
					// width is passed down; for example, a Width of 800 gives StackContainer and
					// the control 796.
					if (double.IsNaN(this.Width) == false && this.Width > 0)
					{
						StackContainer.Width = this.Width - BORDER_WIDTH;
						m_InnerControl.Width = StackContainer.Width;
					}

					if (double.IsNaN(this.Height) == false && this.Height > 0)
					{
						// A window height of 600 gives a content height of 540.
						StackContainer.Height = this.Height - 60;
						m_InnerControl.Height = StackContainer.Height;
					}
					//2) Gestion maximized
					if (this.WindowState == WindowState.Maximized)
					{
						// When maximized, the window size is recomputed from the work area minus
						// the window's border thickness, and the content takes the same offsets of
						// 4 and 60.
						this.Width = lWorkingWidth - this.BorderThickness.Left - this.BorderThickness.Right;
						StackContainer.Width = this.Width - BORDER_WIDTH;
						m_InnerControl.Width = StackContainer.Width;

						this.Height = lWorkingHeight - this.BorderThickness.Top - this.BorderThickness.Bottom;
						StackContainer.Height = this.Height - 60;
						m_InnerControl.Height = StackContainer.Height;
					}
				}

			}
		}

		private void Window_Loaded(object sender, RoutedEventArgs e)
		{
			//1)Prise en compte  des dimensions de l'écran par toujours possible
			double lWorkingWidth = System.Windows.SystemParameters.WorkArea.Width;
			double lWorkingHeight = System.Windows.SystemParameters.WorkArea.Height;

			// Each size field of the control is copied only when it is a positive number, so NaN
			// and zero leave StackContainer unchanged; infinite maxima, the WPF default, pass the
			// check and stay infinite after the offset.
			if (m_InnerControl != null)
			{


				//1) Largeurs


				if (double.IsNaN(m_InnerControl.Width) == false && m_InnerControl.Width > 0)
				{
					StackContainer.Width = m_InnerControl.Width;

				}
				if (double.IsNaN(m_InnerControl.Height) == false && m_InnerControl.Height > 0)
				{
					StackContainer.Height = m_InnerControl.Height;
				}

				if (double.IsNaN(m_InnerControl.MinWidth) == false && m_InnerControl.MinWidth > 0)
				{
					StackContainer.MinWidth = m_InnerControl.MinWidth;
					// Window minimums add the offsets back, so a MinWidth of 300 gives the window
					// 304, and a MinHeight of 200 gives 260.
					this.MinWidth = StackContainer.MinWidth + BORDER_WIDTH;
				}
				if (double.IsNaN(m_InnerControl.MinHeight) == false && m_InnerControl.MinHeight > 0)
				{
					StackContainer.MinHeight = m_InnerControl.MinHeight;
					this.MinHeight = StackContainer.MinHeight + 60;
				}
				if (double.IsNaN(m_InnerControl.MaxWidth) == false && m_InnerControl.MaxWidth > 0)
				{
					StackContainer.MaxWidth = m_InnerControl.MaxWidth;
					this.MaxWidth = StackContainer.MaxWidth + BORDER_WIDTH;
				}
				if (double.IsNaN(m_InnerControl.MaxHeight) == false && m_InnerControl.MaxHeight > 0)
				{
					StackContainer.MaxHeight = m_InnerControl.MaxHeight;
					this.MaxHeight = StackContainer.MaxHeight + 60;
				}

				//2) Resize
				if (double.IsNaN(this.Width) == false && this.Width > 0)
				{
					// The window is capped 100 below the work area in each direction; with a
					// 1920-wide work area, a 2000-wide window becomes 1820 and its content 1816.
					if (this.Width > lWorkingWidth - 100)
					{
						this.Width = lWorkingWidth - 100;
						StackContainer.Width = this.Width - BORDER_WIDTH;
						m_InnerControl.Width = StackContainer.Width;
					}
				}

				if (double.IsNaN(this.Height) == false && this.Height > 0)
				{
					if (this.Height > lWorkingHeight - 100)
					{
						this.Height = lWorkingHeight - 100;
						StackContainer.Height = this.Height - 60;
						m_InnerControl.Height = StackContainer.Height;
					}
				}



			}
			// From here on, Window_SizeChanged resizes StackContainer and the control to follow
			// the window.
			IsFormLoaded = true;
		}
	}
}
