// Stand-in for Microsoft.Reporting.WinForms (ReportViewer, not served here): only the members that
// 005 Printing's FrmRapportContainer uses. No .rdlc is read: the viewer shows each data source handed
// to it in a grid, and LocalReport.Render("PDF") writes those rows as plain text lines through PDFsharp
// (with the font resolver the caller has set in GlobalFontSettings).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace Microsoft.Reporting.WinForms
{
    /// <summary>A named source of rows: a list, a BindingSource or a single object.</summary>
    public class ReportDataSource
    {
        public ReportDataSource() { }
        public ReportDataSource(string name, object dataSourceValue) { Name = name; Value = dataSourceValue; }
        public string Name { get; set; }
        public object Value { get; set; }

        /// <summary>The rows of Value: the items of a list, or Value itself.</summary>
        internal IEnumerable Rows()
        {
            if (Value is IEnumerable e && !(Value is string)) return e;
            return Value == null ? new object[0] : new[] { Value };
        }
    }

    public sealed class ReportDataSourceCollection : Collection<ReportDataSource> { }

    public sealed class Warning
    {
        public string Message { get; set; }
    }

    public class LocalReport
    {
        public ReportDataSourceCollection DataSources { get; } = new ReportDataSourceCollection();
        public string ReportEmbeddedResource { get; set; }
        public bool EnableExternalImages { get; set; }

        /// <summary>Only "PDF": a title line, then each data source and its rows, one
        /// "Property: value" list a row, wrapped to the page width.</summary>
        public byte[] Render(string format, string deviceInfo, out string mimeType, out string encoding,
            out string fileNameExtension, out string[] streams, out Warning[] warnings)
        {
            if (!string.Equals(format, "PDF", StringComparison.OrdinalIgnoreCase))
                throw new NotSupportedException("Only PDF is rendered: " + format);
            mimeType = "application/pdf"; encoding = null; fileNameExtension = "pdf";
            streams = new string[0]; warnings = new Warning[0];

            var doc = new PdfDocument();
            var font = new XFont("Arial", 9);
            var bold = new XFont("Arial", 10, XFontStyleEx.Bold);
            const double margin = 40;
            PdfPage page = null; XGraphics g = null; double y = 0, width = 0;
            Action newPage = () =>
            {
                g?.Dispose();
                page = doc.AddPage(); g = XGraphics.FromPdfPage(page);
                y = margin; width = page.Width.Point - 2 * margin;
            };
            Action<string, XFont> line = (text, f) =>
            {
                foreach (var part in Wrap(g, text, f, width))
                {
                    if (y + f.Height > page.Height.Point - margin) newPage();
                    g.DrawString(part, f, XBrushes.Black, new XRect(margin, y, width, f.Height), XStringFormats.TopLeft);
                    y += f.Height;
                }
            };
            newPage();
            line(ReportEmbeddedResource ?? "", bold);
            foreach (var ds in DataSources)
            {
                y += bold.Height / 2;
                line(ds.Name ?? "", bold);
                foreach (var row in ds.Rows())
                {
                    var cells = new List<string>();
                    foreach (PropertyDescriptor p in TypeDescriptor.GetProperties(row))
                    {
                        var v = p.GetValue(row);
                        if (v == null || v is string || !(v is IEnumerable)) cells.Add(p.Name + ": " + v);
                    }
                    line(string.Join("  |  ", cells), font);
                }
            }
            g.Dispose();
            using (var ms = new MemoryStream()) { doc.Save(ms, false); return ms.ToArray(); }
        }

        private static IEnumerable<string> Wrap(XGraphics g, string text, XFont f, double width)
        {
            var current = "";
            foreach (var word in text.Split(' '))
            {
                var next = current.Length == 0 ? word : current + " " + word;
                if (current.Length > 0 && g.MeasureString(next, f).Width > width) { yield return current; current = word; }
                else current = next;
            }
            yield return current;
        }
    }

    /// <summary>Shows each data source of its LocalReport in a grid, one tab a source.</summary>
    public class ReportViewer : UserControl
    {
        private readonly TabControl m_Tabs = new TabControl { Dock = DockStyle.Fill };

        public ReportViewer()
        {
            Controls.Add(m_Tabs);
            LocalReport = new LocalReport();
        }

        public LocalReport LocalReport { get; private set; }

        public void Reset()
        {
            LocalReport = new LocalReport();
            m_Tabs.TabPages.Clear();
        }

        public void RefreshReport()
        {
            m_Tabs.TabPages.Clear();
            foreach (var ds in LocalReport.DataSources)
            {
                var rows = new ArrayList();
                foreach (var row in ds.Rows()) rows.Add(row);
                var tab = new TabPage(ds.Name);
                tab.Controls.Add(new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, DataSource = rows });
                m_Tabs.TabPages.Add(tab);
            }
        }
    }
}
