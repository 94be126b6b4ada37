// Stand-in for Microsoft.Reporting.WinForms (ReportViewer), which can't be had here. A renderer, so plain:
// RefreshReport reads the data set names of the embedded .rdlc and shows each one's data source in a grid.
using System;
using System.Collections.ObjectModel;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Xml.Linq;

namespace Microsoft.Reporting.WinForms
{
    public enum DisplayMode { Normal, PrintLayout }

    public enum ZoomMode { Percent, FullPage, PageWidth }

    public class ReportDataSource
    {
        public ReportDataSource() { }
        public ReportDataSource(string name, object dataSourceValue) { Name = name; Value = dataSourceValue; }
        public string Name { get; set; }
        public object Value { get; set; }
    }

    public class ReportDataSourceCollection : Collection<ReportDataSource>
    {
        public ReportDataSource this[string name] => this.FirstOrDefault(d => d.Name == name);
    }

    public class SubreportProcessingEventArgs : EventArgs
    {
        public ReportDataSourceCollection DataSources { get; } = new ReportDataSourceCollection();
    }

    public delegate void SubreportProcessingEventHandler(object sender, SubreportProcessingEventArgs e);

    public class LocalReport
    {
        private string embedded;
        private Assembly owner;

        public bool EnableExternalImages { get; set; }
        public ReportDataSourceCollection DataSources { get; } = new ReportDataSourceCollection();
        public event SubreportProcessingEventHandler SubreportProcessing;

        // Like the real one, the resource is looked up in the assembly that names it.
        public string ReportEmbeddedResource
        {
            get { return embedded; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { embedded = value; owner = Assembly.GetCallingAssembly(); }
        }

        internal XDocument Load()
        {
            using (var s = owner?.GetManifestResourceStream(embedded))
            {
                if (s == null) throw new InvalidOperationException("The report definition '" + embedded + "' has not been found.");
                return XDocument.Load(s);
            }
        }
    }

    public class ReportViewer : UserControl
    {
        private readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };

        public ReportViewer() { Controls.Add(tabs); }

        public LocalReport LocalReport { get; } = new LocalReport();
        public ZoomMode ZoomMode { get; set; }
        public int ZoomPercent { get; set; } = 100;
        // The grids have one layout, so every display mode shows the same.
        public void SetDisplayMode(DisplayMode mode) { }

        // One tab per data set of the report, with its data source in a grid. Subreports are not rendered.
        public void RefreshReport()
        {
            tabs.TabPages.Clear();
            try
            {
                var rdl = LocalReport.Load().Root;
                foreach (var set in rdl.Descendants(rdl.Name.Namespace + "DataSet"))
                {
                    string name = (string)set.Attribute("Name");
                    var source = LocalReport.DataSources[name];
                    if (source == null) throw new InvalidOperationException("A data source instance has not been supplied for the data source '" + name + "'.");
                    var grid = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, DataSource = source.Value };
                    tabs.TabPages.Add(new TabPage(name) { Controls = { grid } });
                }
            }
            catch (Exception e)
            {
                tabs.TabPages.Clear();
                tabs.TabPages.Add(new TabPage("Error") { Controls = { new Label { Dock = DockStyle.Fill, Text = e.Message } } });
            }
        }
    }
}
