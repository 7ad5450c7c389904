// Stand-in for LiveCharts (LiveCharts.Wpf package, not served here): only the members that
// 007 UiLib's CtrlChart uses, for the compile. It draws nothing.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;

namespace LiveCharts
{
    /// <summary>Values of one series.</summary>
    public class ChartValues<T> : ObservableCollection<T>
    {
    }

    /// <summary>Series shown by a chart.</summary>
    public class SeriesCollection : ObservableCollection<LiveCharts.Wpf.Series>
    {
    }
}

namespace LiveCharts.Wpf
{
    public abstract class Series : FrameworkElement
    {
        public string Title { get; set; }
        /// <summary>
        /// Values is a plain IList in this stub, while LiveCharts types it as IChartValues.
        /// </summary>
        public System.Collections.IList Values { get; set; }
    }

    public class ColumnSeries : Series
    {
    }

    public class Axis : FrameworkElement
    {
        public static readonly DependencyProperty TitleProperty =
            DependencyProperty.Register("Title", typeof(string), typeof(Axis));
        public static readonly DependencyProperty LabelsProperty =
            DependencyProperty.Register("Labels", typeof(IList<string>), typeof(Axis));
        public static readonly DependencyProperty LabelFormatterProperty =
            DependencyProperty.Register("LabelFormatter", typeof(Func<double, string>), typeof(Axis));

        public string Title
        {
            get { return (string)GetValue(TitleProperty); }
            set { SetValue(TitleProperty, value); }
        }
        public IList<string> Labels
        {
            get { return (IList<string>)GetValue(LabelsProperty); }
            set { SetValue(LabelsProperty, value); }
        }
        public Func<double, string> LabelFormatter
        {
            get { return (Func<double, string>)GetValue(LabelFormatterProperty); }
            set { SetValue(LabelFormatterProperty, value); }
        }
    }

    public class AxesCollection : ObservableCollection<Axis>
    {
    }

    public class CartesianChart : Control
    {
        public static readonly DependencyProperty SeriesProperty =
            DependencyProperty.Register("Series", typeof(SeriesCollection), typeof(CartesianChart));

        public SeriesCollection Series
        {
            get { return (SeriesCollection)GetValue(SeriesProperty); }
            set { SetValue(SeriesProperty, value); }
        }
        /// <summary>
        /// AxisX and AxisY are get-only here and each starts as an empty collection, while
        /// LiveCharts makes both settable dependency properties.
        /// </summary>
        public AxesCollection AxisX { get; } = new AxesCollection();
        public AxesCollection AxisY { get; } = new AxesCollection();
    }
}
