// Stand-in for Microsoft.Reporting.WinForms (ReportViewer, LocalReport, ReportDataSource), which is not
// served here. RefreshReport reads the RDLC named by ReportEmbeddedResource from the loaded assemblies,
// takes the report's title, the first table's header row and its field row (=Fields!X.Value), and
// renders the rows of the data source whose name is the report's data set into a read-only grid.
using System;
using System.Collections;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

namespace Microsoft.Reporting.WinForms
{
    public class ReportDataSource
    {
        public ReportDataSource() { }
        public ReportDataSource(string name, object dataSourceValue) { Name = name; Value = dataSourceValue; }
        public string Name { get; set; }
        public object Value { get; set; }
    }

    public class ReportDataSourceCollection : Collection<ReportDataSource> { }

    public class LocalReport
    {
        public ReportDataSourceCollection DataSources { get; } = new ReportDataSourceCollection();
        public string ReportEmbeddedResource { get; set; }
        /// <summary>
        /// This Refresh does nothing and renders nothing; only ReportViewer.RefreshReport fills the
        /// grid here, whereas the library's LocalReport.Refresh renders the report again with its
        /// current data.
        /// </summary>
        public void Refresh() { }

        internal XDocument LoadDefinition()
        {
            foreach (var a in AppDomain.CurrentDomain.GetAssemblies())
            {
                if (a.IsDynamic || !a.GetManifestResourceNames().Contains(ReportEmbeddedResource)) continue;
                using (var s = a.GetManifestResourceStream(ReportEmbeddedResource)) return XDocument.Load(s);
            }
            throw new FileNotFoundException("The report definition '" + ReportEmbeddedResource + "' has not been specified");
        }
    }

    public class ReportViewer : UserControl
    {
        private readonly DataGridView grid = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, RowHeadersVisible = false };
        private readonly Label title = new Label { Dock = DockStyle.Top, Height = 24 };

        public ReportViewer()
        {
            Controls.Add(grid);
            Controls.Add(title);
        }

        public LocalReport LocalReport { get; } = new LocalReport();

        /// <summary>The rendered table: header texts as columns, one row per data item.</summary>
        public DataGridView RenderedTable => grid;

        public void RefreshReport()
        {
            var doc = LocalReport.LoadDefinition();
            XNamespace ns = doc.Root.Name.Namespace;
            var dataSet = doc.Descendants(ns + "DataSet").First();
            var fields = dataSet.Descendants(ns + "Field").ToDictionary(f => (string)f.Attribute("Name"), f => (string)f.Element(ns + "DataField"));
            var rows = doc.Descendants(ns + "TablixRow").ToList();
            var headers = rows[0].Descendants(ns + "Value").Select(v => v.Value).ToList();
            var values = rows[1].Descendants(ns + "Value").Select(v => v.Value).ToList();
            title.Text = doc.Descendants(ns + "Textbox").Where(t => t.Ancestors(ns + "Tablix").Count() == 0).Select(t => string.Concat(t.Descendants(ns + "Value").Select(v => v.Value))).FirstOrDefault();
            grid.Columns.Clear();
            foreach (var h in headers) grid.Columns.Add(h, h);
            var source = LocalReport.DataSources.FirstOrDefault(d => d.Name == (string)dataSet.Attribute("Name"));
            var items = source?.Value as IEnumerable;
            // When no data source carries the data set's name, or its Value is not enumerable, the
            // grid keeps its header columns and stays empty; the real viewer shows a message that
            // no data source instance was supplied.
            if (items == null) return;
            foreach (var item in items)
            {
                var cells = values.Select(v =>
                {
                    // Only the form =Fields!X.Value is understood here: any other expression gives
                    // an empty cell unless the text left after stripping is a field name, whereas
                    // the real LocalReport evaluates full report expressions.
                    var field = v.Replace("=Fields!", "").Replace(".Value", "").Trim();
                    var prop = fields.TryGetValue(field, out var dataField) ? item.GetType().GetProperty(dataField) : null;
                    return prop?.GetValue(item, null)?.ToString() ?? "";
                }).ToArray();
                grid.Rows.Add(cells);
            }
        }
    }
}
