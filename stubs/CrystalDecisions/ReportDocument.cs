// Stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine / CrystalDecisions.Shared), which can't be
// had here. A renderer, so plain: it can't read the .rpt layout, so ExportToDisk writes the data it was given
// (parameter values and every table of the data set) as text to a PDF (PdfSharpCore); PrintToPrinter hands that
// PDF to the system's lp command.
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using CrystalDecisions.Shared;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf;

namespace CrystalDecisions.Shared
{
    public enum OpenReportMethod { OpenReportByDefault, OpenReportByTempCopy }

    public enum ExportFormatType { PortableDocFormat }

    public class ParameterField
    {
        public string Name { get; internal set; }
        public string ReportName { get; internal set; }
        public object CurrentValue { get; internal set; }
    }

    // The .rpt file's parameter list can't be read here, so each name asked for counts as a parameter of the report.
    public class ParameterFields : List<ParameterField>
    {
        public ParameterField Find(string parameterName, string reportName)
        {
            reportName = reportName ?? "";
            var field = this.FirstOrDefault(f => f.Name == parameterName && f.ReportName == reportName);
            if (field == null) Add(field = new ParameterField { Name = parameterName, ReportName = reportName });
            return field;
        }
    }
}

namespace CrystalDecisions.CrystalReports.Engine
{
    public class PrintOptions
    {
        public string PrinterName { get; set; }
    }

    public class ReportDocument : IDisposable
    {
        private string fileName;
        private DataSet data;

        public ParameterFields ParameterFields { get; } = new ParameterFields();
        public PrintOptions PrintOptions { get; } = new PrintOptions();

        public void Load(string filename, OpenReportMethod openMethod)
        {
            if (!File.Exists(filename)) throw new FileNotFoundException("Load report failed.", filename);
            fileName = filename;
        }

        public void SetDataSource(DataSet dataSet) { data = dataSet; }

        public void Close() { fileName = null; data = null; }

        public void Dispose() { Close(); }

        public void SetParameterValue(string name, object val) { SetParameterValue(name, val, ""); }

        public void SetParameterValue(string name, object val, string subreport) { ParameterFields.Find(name, subreport).CurrentValue = val; }

        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            var lines = new List<(string, bool)> { (Path.GetFileName(this.fileName), true) };
            foreach (var p in ParameterFields)
                lines.Add(((p.ReportName.Length > 0 ? p.ReportName + "." : "") + p.Name + " = " + p.CurrentValue, false));
            foreach (DataTable table in data?.Tables.Cast<DataTable>() ?? Enumerable.Empty<DataTable>())
            {
                lines.Add((table.TableName, true));
                foreach (DataRow row in table.Rows)
                    lines.Add((string.Join("; ", table.Columns.Cast<DataColumn>().Where(c => row[c].ToString().Length > 0)
                        .Select(c => c.ColumnName + "=" + row[c])), false));
            }
            Write(lines, fileName);
        }

        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".pdf");
            ExportToDisk(ExportFormatType.PortableDocFormat, file);
            string args = "-n " + nCopies + (collated ? " -o collate=true" : "") + (startPageN > 0 ? " -P " + startPageN + "-" + endPageN : "")
                + (string.IsNullOrEmpty(PrintOptions.PrinterName) ? "" : " -d \"" + PrintOptions.PrinterName + "\"") + " \"" + file + "\"";
            using (var lp = Process.Start(new ProcessStartInfo("lp", args) { UseShellExecute = false }))
                lp.WaitForExit();
        }

        // Text lines on A4 pages, wrapped at the page width; headings in bold.
        private static void Write(List<(string Text, bool Heading)> lines, string fileName)
        {
            var doc = new PdfDocument();
            var font = new XFont("DejaVu Sans", 8);
            var bold = new XFont("DejaVu Sans", 10, XFontStyle.Bold);
            XGraphics g = null;
            double y = 0;
            void NewPage() { g?.Dispose(); g = XGraphics.FromPdfPage(doc.AddPage()); y = 50; }
            NewPage();
            double width = g.PageSize.Width - 80;
            foreach (var (text, heading) in lines)
            {
                var f = heading ? bold : font;
                foreach (var part in Wrap(text, f, g, width).ToList())
                {
                    if (y > g.PageSize.Height - 40) NewPage();
                    g.DrawString(part, f, XBrushes.Black, 40, y);
                    y += f.Height + 2;
                }
            }
            g.Dispose();
            doc.Save(fileName);
        }

        private static IEnumerable<string> Wrap(string text, XFont font, XGraphics g, double width)
        {
            string line = "";
            foreach (var word in text.Split(' '))
            {
                string next = line.Length == 0 ? word : line + " " + word;
                if (line.Length > 0 && g.MeasureString(next, font).Width > width) { yield return line; line = word; }
                else line = next;
            }
            yield return line;
        }
    }
}

namespace CrystalDecisions.ReportSource
{
    // WinComeleo.cs names this namespace in a using line but uses none of its types; this keeps the line valid.
    internal static class NamespaceMarker { }
}
