/*
 * Flags WPF elements as invalid by giving them a red border, and clears the flag by restoring or
 * hiding that border; use the add and remove methods that match each other.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;

namespace galrarix.soltetia.UiLib
{
	public class ErrorHelper
	{
		public ErrorHelper()
		{ 
		}

		public void SetBorderAddErreur(Control _border)
		{
			_border.BorderBrush = Brushes.Red;
			_border.BorderThickness = new Thickness(2);
		}

		/// <summary>
		/// Restores a visible 1-pixel BlueViolet border rather than hiding it.
		/// </summary>
		public void SetBorderRemoveErreur(Control _border)
		{
			_border.BorderBrush = Brushes.BlueViolet;
			_border.BorderThickness = new Thickness(1);
		}

		public void SetCrontrolAddErreur(Control _ctrl)
		{
			_ctrl.BorderBrush = Brushes.Red;
			_ctrl.BorderThickness = new Thickness(1);
		}

		public void SetCrontrolRemoveErreur(Control _ctrl)
		{
			// Hides the border by setting its thickness to zero and leaves the brush unchanged.
			_ctrl.BorderThickness = new Thickness(0);
		}

		/// <summary>
		/// In WPF a Border is not a Control, so it needs its own overloads.
		/// </summary>
		internal void SetCrontrolAddErreur(Border _border)
		{
			_border.BorderBrush = Brushes.Red;
			_border.BorderThickness = new Thickness(1);
		}

		internal void SetCrontrolRemoveErreur(Border _border)
		{
			_border.BorderThickness = new Thickness(0);
			_border.BorderBrush = Brushes.Transparent;
		}
	}
}
