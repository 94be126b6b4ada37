/*
 * Wraps loading, parameterizing, exporting and printing of a Crystal Reports document stored at a
 * file path. Callers supply the path, a DataSet and report parameters through the constructors or
 * properties. Each public action calls Load, which opens a new ReportDocument, attaches the
 * DataSet if one is set and pushes the stored parameters into the report. ExportToDisk and Print
 * close and dispose that document themselves, while getReportDoc hands it to the caller. The
 * toolbar, zoom, logo, printer-name and page settings are stored here but are read by no method of
 * this class.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;
using System.Data;
using System.Drawing.Printing;

namespace WinComeleo.Utils
{
    /// <summary>
    /// The parameterless constructor is private, so every instance is created with a report path
    /// argument, although that argument may still be null or empty.
    /// </summary>
    class ReportHelper
    {
        #region Berichtpfad

        private string reportPath = "";
        public string ReportPath
        {
            get { return reportPath; }
            set { reportPath = value; }
        }
        #endregion

        #region Datasource

        private DataSet reportData;
        /// <summary>
        /// When this is null, Load skips SetDataSource. When it is set, the DataSet is attached
        /// again on every load.
        /// </summary>
        public DataSet DataSource
        {
            get { return reportData; }
            set { reportData = value; }
        }

        #endregion

        #region Parameter

        /// <summary>
        /// Stays null until a parameter is added or ReportParams is assigned, and Load skips all
        /// parameter handling while it is null or empty.
        /// </summary>
        List<ReportHelperRptParam> lstRpParam;

        public List<ReportHelperRptParam> ReportParams
        {
            get { return lstRpParam; }
            // Assigning builds a new list through AddReportParameter, so the caller's list object
            // is not kept. Assigning null leaves an empty list.
            set { setReportParams(value); }
        }

        #endregion

        #region Toolbar Steuerung
        #region OpenMethod

        /// <summary>
        /// Passed to ReportDocument.Load. The default opens the report through a temporary copy of
        /// the file.
        /// </summary>
        private OpenReportMethod openMethod = OpenReportMethod.OpenReportByTempCopy;
        public OpenReportMethod OpenMethod
        {
            get { return openMethod; }
            set { openMethod = value; }
        }

        #endregion

        #region Berichtname

        private string reportDisplayName = "";
        public string ReportDisplayName
        {
            get { return reportDisplayName; }
            set { reportDisplayName = value; }
        }

        #endregion

        #region Auto-Zoom

        private int zoomLevel = 2;
        public int ZoomLevel
        {
            get { return zoomLevel; }
            set { zoomLevel = value; }
        }

        #endregion

        #region Buttons

        /// <summary>
        /// Like the status bar, toolbar and logo flags further down, these button flags are only
        /// stored. All of them default to true except ShowLogo.
        /// </summary>
        private bool showCopyBtn = true;
        public bool ShowCopyBtn
        {
            get { return showCopyBtn; }
            set { showCopyBtn = value; }
        }

        private bool showExportBtn = true;
        public bool ShowExportBtn
        {
            get { return showExportBtn; }
            set { showExportBtn = value; }
        }

        private bool showNextPageBtn = true;
        public bool ShowNextPageBtn
        {
            get { return showNextPageBtn; }
            set { showNextPageBtn = value; }
        }

        private bool showPrevPageBtn = true;
        public bool ShowPrevPageBtn
        {
            get { return showPrevPageBtn; }
            set { showPrevPageBtn = value; }
        }

        private bool showGoToPageBtn = true;
        public bool ShowGoToPageBtn
        {
            get { return showGoToPageBtn; }
            set { showGoToPageBtn = value; }
        }

        private bool showPrintBtn = true;
        public bool ShowPrintBtn
        {
            get { return showPrintBtn; }
            set { showPrintBtn = value; }
        }

        private bool showRefreshBtn = true;
        public bool ShowRefreshBtn
        {
            get { return showRefreshBtn; }
            set { showRefreshBtn = value; }
        }

        private bool showSearchTxtBtn = true;
        public bool ShowSearchTxtBtn
        {
            get { return showSearchTxtBtn; }
            set { showSearchTxtBtn = value; }
        }

        private bool showToggleSitePanelBtn = true;
        public bool ShowToggleSitePanelBtn
        {
            get { return showToggleSitePanelBtn; }
            set { showToggleSitePanelBtn = value; }
        }

        #endregion

        #region Toolbar
        #region StatusBar

        private bool showStatusBar = true;

        public bool ShowStatusBar
        {
            get { return showStatusBar; }
            set { showStatusBar = value; }
        }

        #endregion

        #region Toolbar

        private bool showToolbar = true;

        public bool ShowToolbar
        {
            get { return showToolbar; }
            set { showToolbar = value; }
        }

        #endregion
        #endregion //end Toolbar
        #region Logo
        private bool showLogo = false;

        public bool ShowLogo
        {
            get { return showLogo; }
            set { showLogo = value; }
        }
        #endregion

        #endregion

        #region Export-Variablen

        #region Dateipfad

        /// <summary>
        /// Used by ExportToDisk when its path argument is empty. It must not stay empty, because
        /// CreateDirectory throws for an empty path.
        /// </summary>
        private string exportPath = "";

        public string ExportPath
        {
            get { return exportPath; }
            set { exportPath = value; }
        }

        #endregion

        #region Dateiname

        private string exportName = "";

        public string ExportName
        {
            get { return exportName; }
            set { exportName = value; }
        }

        #endregion

        #region Export Format

        /// <summary>
        /// Defaults to PDF, but ExportToDisk replaces it on every call with its format argument.
        /// </summary>
        private ExportFormatType exportFormat = ExportFormatType.PortableDocFormat;

        public ExportFormatType ExportFormat
        {
            get { return exportFormat; }
            set { exportFormat = value; }
        }

        #endregion

        #endregion

        #region Druckvariablen

        #region Druckername

        /// <summary>
        /// Print takes the printer from its own argument and does not read this property or the
        /// printer and page settings below.
        /// </summary>
        private string printerName = "";

        public string PrinterName
        {
            get { return printerName; }
            set { printerName = value; }
        }

        #endregion

        #region Drucker Einstellungen

        private PrinterSettings printerSettings;

        public PrinterSettings PrinterSettings
        {
            get { return printerSettings; }
            set { printerSettings = value; }
        }

        #endregion

        #region Seiten Einstellungen

        private PageSettings pageSettings;

        public PageSettings PageSettings
        {
            get { return pageSettings; }
            set { pageSettings = value; }
        }

        #endregion

        #endregion

        #region Konstruktoren

        private ReportHelper()
        {
        }

        /// <summary>
        /// Konstruktor dem der Berichtpfad übergeben werden kann.
        /// </summary>
        /// <param name="reportPath"></param>
        public ReportHelper(string reportPath)
        {
            this.ReportPath = reportPath;
        }

        /// <summary>
        /// Konstruktor dem Berichtpfad und Berichtdatenquelle übergeben werden können.
        /// </summary>
        /// <param name="reportPath">Gibt an wo sich der zu ladende Bericht befindet.</param>
        /// <param name="reportData">Gibt die Datenquelle des Berichts an.</param>
        public ReportHelper(string reportPath, DataSet reportData)
        {
            this.ReportPath = reportPath;
            this.DataSource = reportData;
        }

        /// <summary>
        /// Konstrukor dem Berichtpfad, Berichtdatenquelle und Berichtparameter übergegeben werden können.
        /// </summary>
        /// <param name="reportPath">Gibt an wo sich der zu ladende Bericht befindet.</param>
        /// <param name="reportData">Gibt die Datenquelle des Berichts an.</param>
        /// <param name="reportParams">Gibt die Berichtparameter an.</param>
        public ReportHelper(string reportPath, DataSet reportData, List<ReportHelperRptParam> reportParams)
        {
            this.ReportPath = reportPath;
            this.DataSource = reportData;
            // Goes through the property setter, so the given parameters are copied into a new list
            // and entries equal to an earlier one are merged.
            this.ReportParams = reportParams;
        }

        #endregion

        #region Methoden

        #region Parameter

        /// <summary>
        /// Fügt dem Bericht einen einzelnen Parameter hinzu.
        /// </summary>
        /// <param name="rptParam"></param>
        public void AddReportParameter(ReportHelperRptParam rptParam)
        {
            // The list is created lazily so the method also works when no list was assigned
            // before. A null parameter is ignored.
            if (lstRpParam == null)
                lstRpParam = new List<ReportHelperRptParam>();

            if (rptParam != null)
            {
                // Contains uses the parameter type's Equals, which compares references unless that
                // type overrides it.
                if (!lstRpParam.Contains(rptParam))
                    lstRpParam.Add(rptParam);
                else
                {
                    // When an equal entry is already listed, the listed entry with the same name
                    // and subreport takes the new value instead of a second entry being added.
                    ReportHelperRptParam rp = lstRpParam.Find(x => (x.ParameterName.Equals(rptParam.ParameterName) 
                                                    && x.ParameterSubreport.Equals(rptParam.ParameterSubreport)));
                    if (rp != null)
                    {
                        rp.ParameterValue = rptParam.ParameterValue;
                       
                    }
                }
            }
        }

        #endregion
            /// <summary>
        /// Gibt das Reportdocument zurück.
        /// </summary>
        /// <returns></returns>
        public ReportDocument getReportDoc()
        {
            // Unlike ExportToDisk and Print, this leaves closing and disposing the returned
            // document to the caller.
            if (!string.IsNullOrEmpty(this.ReportPath))
                return Load();
            else
                throw new Exception("Bericht kann nicht exportiert werden.\nKein Berichtpfad angegeben.");
        }
       
        /// <summary>
        /// Exportiert den Bericht auf der Festplatte.
        /// </summary>
        /// <param name="exportPath">Pfad in den der Bericht exportiert werden soll.</param>
        /// <param name="exportName">Name des Berichts (mit Dateierweiterung) exportiert wird.</param>
        /// <param name="exportFormat">Das Dateiformat in das der Bericht exportiert wird. Z.B. pdf</param>
        public void ExportToDisk(string exportPath, string exportName, ExportFormatType exportFormat)
		{
            // An empty path argument keeps the stored ExportPath. An empty name falls back to the
            // stored ExportName and then to Report.pdf. For example, ExportToDisk("", null, fmt)
            // on a new instance writes Report.pdf into the previously set ExportPath.
            if (!String.IsNullOrEmpty(exportPath))
                this.ExportPath = exportPath;

            if (!String.IsNullOrEmpty(exportName))
                this.ExportName = exportName;
            else
            if (String.IsNullOrEmpty(this.ExportName))
                this.ExportName = "Report.pdf";

            this.ExportFormat = exportFormat;

            // The target folder is created before the report is loaded.
            if (!Directory.Exists(this.ExportPath))
                Directory.CreateDirectory(this.ExportPath);

            ReportDocument rptDoc = Load();

            try
            {
                // Trimming backslashes on both sides of the join avoids doubled separators: "out\"
                // plus "\r.pdf" gives "out\r.pdf".
                rptDoc.ExportToDisk(this.ExportFormat, this.ExportPath.TrimEnd('\\') + "\\" + ExportName.TrimStart('\\'));
            }
            finally
            {
                // Closing and disposing in finally releases the loaded report even when the export
                // throws.
                rptDoc.Close();
                rptDoc.Dispose();
            }
        }

        /// <summary>
        /// Sendet den Bericht an den Drucker.
        /// <b>ACHTUNG!</b> Der Bericht durchläuft alle Seiten und sendet sie an den Drucker!
        /// Ist kann bei großen Berichten zu einem sehr großen Einsatz von Arbeitsspeicher kommen!
        /// </summary>
        /// <param name="printer"></param>
        /// <param name="nCopies"></param>
        /// <param name="startPage"></param>
        /// <param name="endPage"></param>
        public void Print(string printer, int nCopies, int startPage, int endPage)
        {
            ReportDocument rptDoc = Load();

            if (rptDoc == null)
                throw new Exception("Bericht kann nicht gedruckt werden.\nFehler beim Laden des Berichts.");

            try
            {
                // With an empty printer argument, the printer set in the report itself is kept.
                if (!String.IsNullOrEmpty(printer))
                    rptDoc.PrintOptions.PrinterName = printer;
            

                // Copies are collated, and startPage and endPage are passed to Crystal unchanged.
                rptDoc.PrintToPrinter(nCopies, true, startPage, endPage);
            }
            finally
            {
                rptDoc.Close();
                rptDoc.Dispose();
            }
            

        }
               
        #endregion
        #region private Methoden

        /// <summary>
        /// Diese Methode lädt den Bericht und setzt die angegebene Berichtdatenquelle und die Parameter.
        /// </summary>
        private ReportDocument Load()
        {
            ReportDocument rptDoc = new ReportDocument();

            if (String.IsNullOrEmpty(this.ReportPath))
                throw new Exception("Der Bericht konnte nicht geladen werden.\nDer Berichtspfad ist leer.");

            if (this.ReportPath.StartsWith("rassdk://"))
                this.ReportPath = this.ReportPath.Replace("rassdk://", "");
            try
            {
                rptDoc.Load(this.ReportPath, this.openMethod);
            }
            catch (Exception)
            {
                // Any load failure is replaced by a new exception with a fixed message, and the
                // original exception is not attached as inner exception.
                throw new Exception("Der Bericht konnte nicht geladen werden.\nDer Berichtspfad ist leer.");                   
            }

            if (rptDoc != null)
            {
                if (this.DataSource != null)
                {
                    try
                    {
                        rptDoc.SetDataSource(this.DataSource);
                    }
                    catch (Exception ex)
                    {
                        // Unlike a load failure, a data-source failure keeps the original
                        // exception as the inner exception.
                        throw new Exception("Datasource konnte nicht gesetzt werden.", ex);
                    }
                }

                // Parameters are pushed only after the data source has been set, and only when the
                // list holds at least one entry.
                if (this.lstRpParam != null && this.lstRpParam.Count > 0)
                {
                    setParamsToReport(rptDoc);
                }

                return rptDoc;
            }
            else
                return null;

        }

        /// <summary>
        /// Setzt die Liste der Berichtparameter neu.
        /// </summary>
        /// <param name="valueList">Liste aus Berichtparametern</param>
        private void setReportParams(List<ReportHelperRptParam> valueList)
        {
            // Starts from an empty list and adds through AddReportParameter, so duplicates in
            // valueList are merged rather than copied.
            this.lstRpParam = new List<ReportHelperRptParam>();
            if (valueList != null)
            {
                foreach (ReportHelperRptParam r in valueList)
                {
                    AddReportParameter(r);
                }
            }
        }

        /// <summary>
        /// Setzt die als Collection übergebenen Parameter im Bericht.
        /// </summary>
        /// <param name="doc"></param>
        private void setParamsToReport(ReportDocument doc)
        {
            ParameterFields pfs = null;
            ParameterField pf = null;

            if (doc == null)
                throw new Exception("Parameter können nicht hinzugefügt werden.\nBericht ist NULL.");

            foreach (ReportHelperRptParam rp in lstRpParam)
            {
                pfs = doc.ParameterFields;
                // Each stored parameter is looked up by name and subreport. A parameter the report
                // does not define is skipped without an error.
                pf = pfs.Find(rp.ParameterName, rp.ParameterSubreport);

                if (pf != null)
                {
                    // An empty or null subreport name targets the main report, and any other value
                    // targets the parameter inside that subreport.
                    if (string.IsNullOrEmpty(rp.ParameterSubreport))
                        doc.SetParameterValue(rp.ParameterName, rp.ParameterValue);
                    else
                        doc.SetParameterValue(rp.ParameterName, rp.ParameterValue, rp.ParameterSubreport);
                }
            }

        }
        #endregion
    }
}
