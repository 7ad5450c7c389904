/*
 * Holds the display settings and the close-permission event that a hosted control exposes to its
 * window container. ContainableProperties is a plain settings bag whose defaults are set in its
 * constructor. ContainableEvents lets the control raise AutoriseFermeture so that any subscriber
 * can react to it.
 */
using System.Diagnostics;
using System.Windows;
using System.Windows.Controls;
using DrawColor = System.Drawing.Color;
using WinSystemColors = System.Drawing.SystemColors;
using galrarix.soltetia.UiLibForm; using galrarix.soltetia.CoreStd;

namespace galrarix.soltetia.UiLib
{
	public class ContainableProperties
	{
		/// <summary>
		/// Backing fields are hidden from the debugger so only the public properties show when an
		/// instance is inspected.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_Title;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private DrawColor m_BackColor;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_AffichageBoutonFermer;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_NoAcceptButton;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool m_IsSizable;

		/// <summary>
		/// Nullable so that null can mean no preference, which leaves the host window's own taskbar
		/// setting unchanged.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool? m_ShowInTaskBar;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_CancelButtonText;

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string m_AcceptButtonText;

		public string Title
		{
			get { return m_Title; }
			set { m_Title = value; }
		}

		public DrawColor BackColor
		{
			get { return m_BackColor; }
			set { m_BackColor = value; }
		}

		public bool AffichageBoutonFermer
		{
			get { return m_AffichageBoutonFermer; }
			set { m_AffichageBoutonFermer = value; }
		}

		public bool NoAcceptBouton
		{
			get { return m_NoAcceptButton; }
			set { m_NoAcceptButton = value; }
		}

		public bool IsSizable
		{
			get { return m_IsSizable; }
			set { m_IsSizable = value; }
		}

		public bool? ShowInTaskBar
		{
			get { return m_ShowInTaskBar; }
			set { m_ShowInTaskBar = value; }
		}

		public string CancelButtonText
		{
			get { return m_CancelButtonText; }
			set { m_CancelButtonText = value; }
		}

		public string AcceptButtonText
		{
			get { return m_AcceptButtonText; }
			set { m_AcceptButtonText = value; }
		}

		/// <summary>
		/// Title starts empty rather than null, and BackColor starts as the system control color;
		/// the bool fields start false, and the nullable and text fields start null.
		/// </summary>
		public ContainableProperties()
		{
			m_Title = string.Empty;
			m_BackColor = WinSystemColors.Control;
		}
	}

	public class ContainableEvents
	{
		public delegate void AutoriseFermetureEventHandler(bool Etat);

		public event AutoriseFermetureEventHandler AutoriseFermeture;

		/// <summary>
		/// Raises AutoriseFermeture with the given state; when nothing has subscribed, the call
		/// does nothing.
		/// </summary>
		public void PerformAutoriseFermeture(bool Etat)
		{
			if ((AutoriseFermeture != null))
			{
				AutoriseFermeture(Etat);
			}
		}
	}

}
