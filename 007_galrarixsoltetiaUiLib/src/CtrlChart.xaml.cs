/*
 * Feeds a LiveCharts chart from arrays set by the caller. Once ValeurCols and the other properties
 * are filled, ShowGraphique turns the decimal values into doubles and builds a single column
 * series when TypeGraphique is 1. It then makes the control its own DataContext, so bindings pick
 * up the new series.
 */
using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;
using System;
using System.Windows;
using System.Windows.Controls;
using LiveCharts;
using LiveCharts.Wpf;
using System.Windows.Forms.Integration;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Logique d'interaction pour CtrlChart.xaml
    /// </summary>
    public partial class CtrlChart : UserControl
    {
        public SeriesCollection CurrentSeries { get; set; }
        public decimal[] ValeurCols
        {
            get { return m_ValeurCols; }
            set { m_ValeurCols = value; }
        }
        public string[] LabelCols
        {
            get { return m_LabelCols; }
            set { m_LabelCols = value; }
        }
        public string LegendAxis
        {
            get { return m_LegendAxis; }
            set { m_LegendAxis = value; }
        }
        public string LegendOrdonnee
        {
            get { return m_LegendOrdonnee; }
            set { m_LegendOrdonnee = value; }
        }
        public Func<double, string> YFormatter { get; set; }
        public short TypeGraphique = 1; // 1 = Barre
        private decimal[] m_ValeurCols;
        private string[] m_LabelCols;
        private string m_LegendAxis = "Mois";
        private string m_LegendOrdonnee = "CA Brut";
        public CtrlChart()
        {
            InitializeComponent();
        }
        public void ShowGraphique()
        {
            // Null inputs become empty arrays, so the loop below still runs; an empty ValeurCols
            // gives a series with no points.
            if (CurrentSeries == null)
                CurrentSeries = new SeriesCollection();
            if (m_LabelCols == null)
                m_LabelCols = new string[] { };
            if (m_ValeurCols == null)
                m_ValeurCols = new decimal[] { };
                
            // Shows axis numbers with the N format, so 1234.5 reads as 1,234.50 under an en-US
            // culture.
            YFormatter = value => value.ToString("N");
            var lstValues = new ChartValues<double>();

            for (int i = 0; i < m_ValeurCols.Length; i++)
            {
                lstValues.Add((double) m_ValeurCols[i]);
            }

            // Any other type leaves CurrentSeries as it was, or as the empty collection made
            // above.
            if (TypeGraphique == 1)
            {
                CurrentSeries = new SeriesCollection
                {
                    new ColumnSeries
                    {
                        Title = "Chiffre d'Affaire",
                        Values = lstValues
                    }
                };
            }

            // Clearing first makes WPF re-evaluate bindings, since assigning the same instance
            // again would not raise a change.
            this.DataContext = null;
            this.DataContext = this;
        }
    }
}
