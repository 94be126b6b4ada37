/*
 * Builds and opens PDF printouts for one order: a totals print driven by a tree view, two
 * statistics prints (selected positions or the whole order), and an offline order print. Each
 * method first settles an output folder, either from a stored setting or from a folder dialog,
 * then narrows the order tables to the given AuftragsID. It then picks a report implementation by
 * switching on the upper-cased customer key m_Kunde and passes it the narrowed tables. Finally it
 * opens the generated file through DisplayPdfFile or the shell. The methods share static members
 * of the partial Orders class: the order datasets, LangArr, the position sort tables and the
 * database login values. Rows are narrowed through each table's DefaultView, so a RowFilter set
 * here stays on that shared view after the method returns.
 */
using System;
using System.Collections;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;

using System.Windows.Forms;
using Valvivio.WinComeleo.Plugins;
using Valvivio.WinComeleo.Plugins.OrderConfirmation;
using log4net;

using ReportLibrary;
using System.Management;
using System.Linq;
using System.Text;
using Microsoft.Win32;
using CustomUIControls;

namespace WinComeleo
{
    public static partial class Orders
    {
        /// <summary>
        /// Writes a totals PDF for one order, laid out per size within product groups from the tree
        /// view and the given positions, in the customer's language, and opens it. Nothing is
        /// returned; failures are reported in message boxes.
        /// </summary>
        public static void PrintTotalPDF(TreeView tvTotals, int OrderID, ArrayList positions)
        {
            // Stays empty unless a stored folder still exists on disk; an empty value below
            // triggers the folder dialog.
            string PDFFolder = string.Empty;

            // Reads the folder saved under PDFPrintingFolder, which the RegWrite call below stores
            // after a dialog choice.
            string PDFFolderTmp = Global.RegRead("PDFPrintingFolder");

            if (!string.IsNullOrEmpty(PDFFolderTmp))
            {
                DirectoryInfo di = new DirectoryInfo(PDFFolderTmp);
                // A stored path whose directory has since disappeared is ignored, so the user is
                // asked again instead of the report writing into a missing folder.
                if (di.Exists)
                {
                    PDFFolder = PDFFolderTmp;
                }
            }


            /*************************PDF PRINT*******************************/
            if (string.IsNullOrEmpty(PDFFolder))
            {
                // The dialog opens at the desktop; the chosen path is saved so later calls skip
                // the dialog while that folder exists.
                FolderBrowserDialog fbdPDF = new FolderBrowserDialog();
                fbdPDF.RootFolder = System.Environment.SpecialFolder.Desktop;
                if (fbdPDF.ShowDialog() == DialogResult.OK)
                {
                    PDFFolder = fbdPDF.SelectedPath;
                    Global.RegWrite("PDFPrintingFolder", PDFFolder);
                }
                else
                {
                    // Cancelling the dialog ends the print before any data is read or any file is
                    // written.
                    MessageBox.Show("Please, select a folder!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }

            }

            string generatedPDFFile = string.Empty;

            // ToTable copies only the rows passing the filter, so Rows[0] is this order's row; the
            // order must be present in Auftraege or the indexing throws.
            DataView Datv = AuftragsDataset.Tables["Auftraege"].DefaultView;
            Datv.RowFilter = "AuftragsID=" + OrderID.ToString();
            string KundenID = Datv.ToTable().Rows[0]["KundenID"].ToString();

            string[] strLangArr = null;
            // Finds the customer's language through the customer's country code, trimmed on both
            // sides, joined to Defaultlanguage; top 1 keeps a single row when several match.
            DataSet dsLanguage = Database.ExecuteLookupArtikel("Language", "SELECT top 1 Kundesprache " +
               "FROM Kunden a left join Defaultlanguage b on rtrim(ltrim(a.Laendercode)) = b.Kundeland where a.KundenID = " + KundenID);


            if (dsLanguage != null)
            {
                // When the customer has no matching Defaultlanguage row the query returns no rows
                // or a row with a NULL Kundesprache; in both cases the texts fall back to "EN".
                string Kundesprache = ((dsLanguage.Tables["Language"].Rows.Count == 0) ? "EN" : dsLanguage.Tables["Language"].Rows[0]["Kundesprache"].ToString());
                if (Kundesprache.Trim().Length == 0)
                    Kundesprache = "EN";

                // Text slots are indexed directly by the TextTable ID, so IDs must lie between 0
                // and 9999. For example, a row with ID 138 fills strLangArr[138]; IDs with no row
                // stay null.
                strLangArr = new string[10000];
                // Single quotes in the language code are doubled so the value stays inside the SQL
                // string literal.
                DataTable langTable = Database.ExecuteLookupArtikel("TextTable", "select * from TextTable Where LANG = '" + Kundesprache.Replace("'", "''") + "'").Tables[0];
                foreach (DataRow langRow in langTable.Rows)
                {
                    strLangArr[Convert.ToInt32(langRow["ID"])] = langRow["TEXT"].ToString();
                }
            }

            SYVEZATotalPrintPDFReportClass rptPrint = new SYVEZATotalPrintPDFReportClass();
            rptPrint.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);

            // When the language lookup returned no dataset, the report uses the globally loaded
            // LangArr instead of customer-specific texts.
            rptPrint.LangArr = (strLangArr != null) ? strLangArr : LangArr;
            rptPrint.PDFFolder = PDFFolder;
            rptPrint.Customer = m_Kunde;

            // Three filter column names come from GetSettingString, with the application settings
            // as defaults, and are handed to the report to drive its filtering.
            string FilterColumn1Name = GetSettingString("FilterColumn1Name", WinComeleo.Properties.Settings.Default.FilterColumn1Name).ToString();
            string FilterColumn2Name = GetSettingString("FilterColumn2Name", WinComeleo.Properties.Settings.Default.FilterColumn2Name).ToString();
            string FilterColumn3Name = GetSettingString("FilterColumn3Name", WinComeleo.Properties.Settings.Default.FilterColumn3Name).ToString();

            // A false result means no file was produced, so the method stops before trying to open
            // anything.
            if (!rptPrint.CreateTotalPDFPerSizeInProductGroupTabled(tvTotals, AuftragsDataset, positions, OrderID,
                FilterColumn1Name, FilterColumn2Name, FilterColumn3Name))
            {
                MessageBox.Show("File generation process was failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // Path of the file the report class just wrote into PDFFolder.
            generatedPDFFile = rptPrint.GeneratedPDFFile;
            generatedPDFFile = rptPrint.GeneratedPDFFile;

            // Opens the PDF with whatever program the shell associates with the file type, so this
            // fails if no PDF viewer is registered. Outside Windows (Mono) xdg-open opens it, with the
            // path in slashes.
            if (Environment.OSVersion.Platform == PlatformID.Unix)
                System.Diagnostics.Process.Start("xdg-open", "\"" + generatedPDFFile.Replace('\\', '/') + "\"");
            else
                System.Diagnostics.Process.Start(new ProcessStartInfo(generatedPDFFile));
        }

        /// <summary>
        /// Builds a statistics PDF from the selected positions of an order and opens it. Returns
        /// false only when the customer key has no statistics layout; cancelling the folder choice,
        /// finishing, or finding no positions all return true.
        /// </summary>
        public static bool PrintOrderPositionDetails(int OrderID, DataSet dsOrderSelectedPositions)
        {
            /*************************PDF PRINT*******************************/
            string PDFFolder = GetFullPathOfPdfFile();
            if (PDFFolder == null) //user clicks cancel
            {
                return true;
            }

            OrderStatistik pdfStatistik = null;

            // The working dataset is built from dsOrderSelectedPositions, so only the selected
            // positions reach the statistics; its Auftraege and Auftragspositionen tables are read
            // below.
            DataSet ds = MakeDataSetWithVKPrices(dsOrderSelectedPositions, OrderID);

            // Each case sets the four grouping columns ebene1 to ebene4 by name; several customer
            // keys fall through to share one layout. An unknown key reaches default and ends the
            // method.
            switch (m_Kunde.ToUpper())
            {
                case "COMELEO":
                case "COMELEO30":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzText";
                    pdfStatistik.ebene2 = "AuftragspositionText01";
                    pdfStatistik.ebene3 = "AuftragspositionText02";
                    pdfStatistik.ebene4 = "AuftragspositionText03";
                    break;

                case "MINODOR30":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzText";
                    pdfStatistik.ebene2 = "AuftragspositionText01";
                    pdfStatistik.ebene3 = "AuftragspositionText03";
                    pdfStatistik.ebene4 = "AuftragspositionText02";
                    break;

                case "LORRINOR":
                case "LORRINOR30TEST":
                case "LORRINOR30":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzText";
                    // In this layout all three lower grouping levels use the same column,
                    // Bezeichnung4.
                    pdfStatistik.ebene2 = "Bezeichnung4";
                    pdfStatistik.ebene3 = "Bezeichnung4";
                    pdfStatistik.ebene4 = "Bezeichnung4";
                    // The currency set here is overwritten below by the order's Kundewaehrung, so
                    // only kundeLogo from this block reaches the statistics.
                    pdfStatistik.kundeWaehrung = "EUR";
                    pdfStatistik.kundeLogo = "os_logo.jpg";
                    break;

                case "OBNORA":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzText";
                    pdfStatistik.ebene2 = "AuftragspositionText01";
                    pdfStatistik.ebene3 = "AuftragspositionText03";
                    pdfStatistik.ebene4 = "AuftragspositionText04";
                    break;

                case "WEISE":

                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzAb";
                    pdfStatistik.ebene2 = "ProduktbereichText";
                    pdfStatistik.ebene3 = "Bezeichnung4";
                    pdfStatistik.ebene4 = "AuftragspositionText03";
                    break;

                case "HUBERTEST":
                case "HUBERHOLDING30":
                case "HUBERHOLDING30NAV":
                case "HUBERTEST30":
                case "HUBERHOLDING60":
                case "HUBERHOLDING60NAV":
                case "HUBERTEST50":
                case "HUBERHOLDING50":
                case "HUBERHOLDING50NAV":
                case "HUBERHOLDING40":
                case "HUBERHOLDING40NAV":
                case "HUBERTEST40":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "AuftragspositionText02";
                    pdfStatistik.ebene2 = "LfzAb";
                    pdfStatistik.ebene3 = "AuftragspositionText01";
                    pdfStatistik.ebene4 = "AuftragspositionText05";
                    break;

                // Returning false lets the caller tell an unsupported customer apart from a
                // finished or cancelled print.
                default:
                    MessageBox.Show("Statistik is not available.", "Unavailable", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return false;

            }

            // The currency comes from the first Auftraege row of the built dataset, which must
            // contain at least one order row.
            pdfStatistik.kundeWaehrung = ds.Tables["Auftraege"].Rows[0]["Kundewaehrung"].ToString();

            DataView dv = ds.Tables["Auftragspositionen"].DefaultView;
            // Restricts the positions to this order; the filter stays on the table's shared
            // DefaultView.
            dv.RowFilter = "AuftragsID = " + OrderID;

            int OrderPOSCount = dv.Count;
            // With no positions for the order, no file is generated or shown, yet the method still
            // returns true.
            if (OrderPOSCount > 0)
            {
                pdfStatistik.dtPos = dv.ToTable();



                // A failure while building the statistics is only logged; DisplayPdfFile is then
                // still called with whatever GeneratedPDFFile holds.
                try
                {
                    pdfStatistik.craeteOrderStatistik();
                }
                catch (Exception ex)
                {
                    Log.Error("Fehler in PdfStatistik.craeteOrderStatistik(): " + ex.Message, ex);
                }

                DisplayPdfFile(pdfStatistik.GeneratedPDFFile);
            }
            return true;
        }



        /// <summary>
        /// Same flow as PrintOrderPositionDetails, but the dataset comes from the whole
        /// m_AuftragsDataset instead of a selection, and the switch maps a partly different set of
        /// customer keys, some with other grouping levels.
        /// </summary>
        public static bool PrintOrderDetails(int OrderID)
        {
            /*************************PDF PRINT*******************************/
            string PDFFolder = GetFullPathOfPdfFile();
            if (PDFFolder == null) //user clicks cancel
            {
                return true;
            }

            OrderStatistik pdfStatistik = null;
            DataSet ds = MakeDataSetWithVKPrices(m_AuftragsDataset, OrderID);
            switch (m_Kunde.ToUpper())
            {
                case "COMELEO30":
                    pdfStatistik = new OrderStatistik();
                    // For this key level 1 is LfzAb here, while the position print groups by
                    // LfzText for the customer keys they share.
                    pdfStatistik.ebene1 = "LfzAb";
                    pdfStatistik.ebene2 = "AuftragspositionText01";
                    pdfStatistik.ebene3 = "AuftragspositionText02";
                    pdfStatistik.ebene4 = "Bezeichnung2";
                    break;

                case "RALVINOR":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzAb";
                    pdfStatistik.ebene2 = "AuftragspositionText01";
                    pdfStatistik.ebene3 = "AuftragspositionText02";
                    pdfStatistik.ebene4 = "Bezeichnung2";
                    break;


                case "MINODOR30":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzText";
                    pdfStatistik.ebene2 = "AuftragspositionText01";
                    pdfStatistik.ebene3 = "AuftragspositionText03";
                    pdfStatistik.ebene4 = "AuftragspositionText02";
                    break;

                case "LORRINOR":
                case "LORRINOR30TEST":
                case "LORRINOR30":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzText";
                    pdfStatistik.ebene2 = "Bezeichnung4";
                    pdfStatistik.ebene3 = "Bezeichnung4";
                    pdfStatistik.ebene4 = "Bezeichnung4";
                    // As in the position print, this EUR is replaced by the order's Kundewaehrung
                    // below; kundeLogo is kept.
                    pdfStatistik.kundeWaehrung = "EUR";
                    pdfStatistik.kundeLogo = "os_logo.jpg";
                    break;

                case "OBNORA":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzText";
                    pdfStatistik.ebene2 = "AuftragspositionText01";
                    pdfStatistik.ebene3 = "AuftragspositionText03";
                    pdfStatistik.ebene4 = "AuftragspositionText04";
                    break;

                case "HUBERTEST":
                case "HUBERHOLDING30":
                case "HUBERHOLDING30NAV":
                case "HUBERTEST30":
                case "HUBERHOLDING60":
                case "HUBERHOLDING60NAV":
                case "HUBERTEST50":
                case "HUBERHOLDING50":
                case "HUBERHOLDING50NAV":
                case "HUBERHOLDING40":
                case "HUBERHOLDING40NAV":
                case "HUBERTEST40":
                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "AuftragspositionText02";
                    pdfStatistik.ebene2 = "LfzAb";
                    pdfStatistik.ebene3 = "AuftragspositionText01";
                    pdfStatistik.ebene4 = "AuftragspositionText05";
                    break;

                case "WEISE":

                    pdfStatistik = new OrderStatistik();
                    pdfStatistik.ebene1 = "LfzAb";
                    pdfStatistik.ebene2 = "ProduktbereichText";
                    pdfStatistik.ebene3 = "Bezeichnung4";
                    pdfStatistik.ebene4 = "AuftragspositionText03";
                    break;

                default:
                    MessageBox.Show("Statistik is not available.", "Unavailable", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return false;
            }

            // Taken from the first Auftraege row of the dataset built for this order.
            pdfStatistik.kundeWaehrung = ds.Tables["Auftraege"].Rows[0]["Kundewaehrung"].ToString();

            DataView dv = ds.Tables["Auftragspositionen"].DefaultView;
            dv.RowFilter = "AuftragsID = " + OrderID;
            int OrderPOSCount = dv.Count;
            // No positions means no file and no display, but still a true result.
            if (OrderPOSCount > 0)
            {
                pdfStatistik.dtPos = dv.ToTable();
                // Exceptions are logged under the same message text as in the position print and
                // otherwise swallowed.
                try
                {
                    pdfStatistik.craeteOrderStatistik();
                }
                catch (Exception ex)
                {
                    Log.Error("Fehler in PdfStatistik.craeteOrderStatistik(): " + ex.Message, ex);
                }

                DisplayPdfFile(pdfStatistik.GeneratedPDFFile);
            }
            return true;
        }

        /// <summary>
        /// Produces the offline order print through one of three paths chosen by customer key. A
        /// Crystal print writes its file inside the switch, a ReportBaseClass subclass is
        /// configured after the switch and writes in CreatePDF, and a plugin does all its work
        /// inside its case. Returns false for an unavailable customer, an exception in the switch
        /// or a plugin failure; cancel and every other outcome return true, including a failed
        /// CreatePDF.
        /// </summary>
        public static bool PrintOfflinePDF(int OrderID)
        {
            /*************************PDF PRINT*******************************/
            string PDFFolder = GetFullPathOfPdfFile();
            if (PDFFolder == null) //user clicks cancel
            {
                return true;
            }
            // The image folder is the program location plus the customer key, joined with
            // backslashes and ending in one, e.g. a Location of C:\App and Kunde ABC give
            // C:\App\ABC\.
            string ImageFolder = Location + "\\" + Kunde + "\\";
            ReportBaseClass rptObject = null;
            // True marks that the file already exists once the switch ends, so the report-object
            // setup and sorting below are skipped.
            bool isCrystalReport = false;
            DataSet ds = MakeDataSetWithVKPrices(m_AuftragsDataset, OrderID);
            string generatedPDFFile = "";

            try
            {
                // Unknown keys fall to default and take the Crystal path; only the keys with a
                // report class, the plugin keys and the one unavailable key leave it.
                switch (m_Kunde.ToUpper())
                {
                    case "WEISE":
                        isCrystalReport = true;
                        // Crystal prints receive the whole Auftragserweiterungen table, not rows
                        // narrowed to this order.
                        generatedPDFFile = makeCrystalReportsPrint(PDFFolder, m_Kunde, ds, OrderID, ImageFolder, Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"]);
                        break;

                    case "OBNORA":
                    case "MEYTEST":
                        isCrystalReport = true;
                        generatedPDFFile = makeCrystalReportsPrint(PDFFolder, m_Kunde, ds, OrderID, ImageFolder, Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"]);
                        break;

                    case "LORDEVAN":
                        InstallABCpdf();
                        rptObject = new LORDEVANReportClass();
                        break;

                    case "SYNOZA":
                    case "SYNOZA30":

                        DataView Datv = AuftragsDataset.Tables["Auftraege"].DefaultView;
                        Datv.RowFilter = "AuftragsID=" + OrderID.ToString();
                        rptObject = new SYNOZAReportClass();

                        break;
                    case "CALVANIX30":
                        rptObject = new CALVANIXReportClass();
                        break;
                    case "OGE30":
                        rptObject = new OGEReportClass();
                        break;
                    case "LORRINOR":
                    case "LORRINOR30":

                        isCrystalReport = true;
                        generatedPDFFile = makeCrystalReportsPrint(PDFFolder, m_Kunde, ds, OrderID, ImageFolder, Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"]);
                        break;
                    case "ALDEFEN":
                    case "ALDEFEN30TEST":
                    case "ALDEFEN30":
                        rptObject = new ALDEFEN30ReportClass();
                        break;

                    case "HUBERTEST":
                    case "HUBERHOLDING30":
                    case "HUBERTEST30":
                        rptObject = new HUBERHOLDINGReportClass();
                        break;
                    case "HUBERTEST50":
                    case "HUBERHOLDING40":
                    case "HUBERTEST40":

                        // The choice depends only on the first extension row of this order: if its
                        // name is DruckArt with value 1 or 2 the other report class is used,
                        // otherwise the standard one. With no extension rows, Rows[0] throws and
                        // the outer catch ends the print with false.
                        DataTable dtErweiterungen = new DataTable();
                        DataView dvErweiterungen = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].DefaultView;
                        dvErweiterungen.RowFilter = "AuftragsID=" + OrderID.ToString();
                        dtErweiterungen = dvErweiterungen.ToTable();

                        if (dtErweiterungen.Rows[0]["ErweiterungsName"].ToString().Equals("DruckArt"))
                        {
                            if (dtErweiterungen.Rows[0]["ErweiterungsWert"].ToString().Equals("1") || dtErweiterungen.Rows[0]["ErweiterungsWert"].ToString().Equals("2"))
                            {
                                rptObject = new HUBERHOLDING40MetroReportClass();
                            }
                            else
                            {
                                rptObject = new HUBERHOLDING40ReportClass();
                            }
                        }
                        else
                        {
                            rptObject = new HUBERHOLDING40ReportClass();
                        }

                        break;

                    case "BRISATRA":
                        rptObject = new BRISATRAReportClass();
                        break;

                    case "BRISATRA30":
                        rptObject = new BRISATRAReportClass();
                        break;

                    case "JALROZO":
                        rptObject = new JALROZOReportClass();
                        break;

                    case "JALROZO30":
                        rptObject = new JALROZOReportClass();
                        break;

                    case "VALTETOR30":
                        rptObject = new VALTETORReportClass();
                        break;

                    case "GARDANIA":
                        rptObject = new GARDANIAReportClass();
                        break;

                    case "SYVANOR":
                        rptObject = new SYVANORReportClass();
                        break;

                    case "SYVANOR30":
                        rptObject = new SYVANORReportClass();
                        break;

                    case "TELVAZO":
                        rptObject = new TELVAZOReportClass();
                        break;

                    case "TELVAZO30":
                        rptObject = new TELVAZOReportClass();
                        break;

                    case "BO":
                        rptObject = new BOReportClass();
                        break;

                    case "BO30":
                        rptObject = new BOReportClass();
                        break;

                    case "PELBETIX":
                        rptObject = new PELBETIXReportClass();
                        break;

                    case "PELBETIX30":
                        rptObject = new PELBETIXReportClass();
                        break;

                    case "VELVAVIK40":
                    case "VELVAVIK40TEST":
                    case "PELBETIX40":
                    case "PELBETIX40TEST":
                    case "BO40":
                    case "BO40TEST":
                    case "SYVANOR40":
                    case "SYVANOR40TEST":
                    case "OBDATIA40":
                    case "OBDATIA40TEST":
                    case "JALROZO40":
                    case "JALROZO40TEST":
                    case "BRISATRA40":
                    case "BRISATRA40TEST":
                    case "IXRENO":
                    case "SHOE52TEST":
                    case "PRILAREX":
                        // One multi-customer report class serves every key listed above it.
                        rptObject = new TORRIMEXMULTIReportClass();
                        break;

                    case "JOKER":
                    case "JOKERTEST":
                    case "SYVEZABV03":
                    case "SYVEZABV03TEST":
                    case "SYVEZABV04":
                    case "SYVEZABV04TEST":
                    case "SYRORA":

                        // The plugin reads its settings from the application data folder under
                        // winCOMELEO\winCOMELEO, in a file named by the customer key, e.g. Kunde
                        // ABC gives ABCprintconfig.xml.
                        var myPluginContext = new PluginContext();
                        var myDirectoryStructure = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), @"winCOMELEO\winCOMELEO"), Kunde + "printconfig.xml");
                        myPluginContext.ConfigurationFile = myDirectoryStructure;

                        var dvPluginPositions = ds.Tables["Auftragspositionen"].DefaultView;
                        dvPluginPositions.RowFilter = "AuftragsID = " + OrderID;

                        int pluginPositionCount = dvPluginPositions.Count;
                        // Leaving the switch with no positions keeps rptObject null and
                        // isCrystalReport false, so the code after the switch finds zero positions
                        // and shows the taskbar error.
                        if (pluginPositionCount <= 0) break;

                        var pluginDataSet = new DataSet();

                        var dvPluginOrders = ds.Tables["Auftraege"].DefaultView;
                        dvPluginOrders.RowFilter = "AuftragsID = " + OrderID;

                        var dvPluginZusatzInfo = ds.Tables["AuftragZusatzInfo"].DefaultView;
                        dvPluginZusatzInfo.RowFilter = "AuftragsID = " + OrderID;

                        // Tables are added in the same order as in the report-object path: order,
                        // additional info, positions, each narrowed to this order.
                        pluginDataSet.Tables.Add(dvPluginOrders.ToTable());
                        pluginDataSet.Tables.Add(dvPluginZusatzInfo.ToTable());
                        pluginDataSet.Tables.Add(dvPluginPositions.ToTable());

                        var plugin = OrderConfirmationPlugin.Create(myPluginContext, pluginDataSet);
                        var result = plugin.Execute();
                        // The plugin's messages are joined with spaces and shown both as a taskbar
                        // notification and in a message box before returning false.
                        if (!result.Success)
                        {
                            var sb = new StringBuilder();
                            foreach (var msg in result.Messages)
                                sb.Append(msg).Append(" ");

                            var content = sb.ToString();

                            TaskbarNotifier tnErr = new TaskbarNotifier();
                            tnErr.SetBackgroundBitmap(new Bitmap(WinComeleo.Properties.Resources.notifier_bg), Color.FromArgb(255, 0, 255));
                            tnErr.SetCloseBitmap(new Bitmap(WinComeleo.Properties.Resources.close), Color.FromArgb(255, 0, 255), new Point(280, 55));
                            tnErr.TitleRectangle = new Rectangle(15, 50, 200, 28);
                            tnErr.ContentRectangle = new Rectangle(15, 65, 250, 100);
                            tnErr.ReShowOnMouseOver = true;
                            tnErr.Show(" ", content, 500, 3000, 500);

                            MessageBox.Show(content, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            return false;
                        }

                        // A successful plugin run returns at once; no file is opened here, so any
                        // output is left to the plugin.
                        return true;

                    case "OBDATIA":
                        rptObject = new OBDATIAReportClass();
                        break;

                    case "OBDATIA30":
                        rptObject = new OBDATIAReportClass();
                        break;

                    case "QUAVIVIO":
                        rptObject = new QUAVIVIOReportClass();
                        break;

                    case "QUAVIVIO30":
                        rptObject = new QUAVIVIOReportClass();
                        break;

                    case "QUAVIVIO40":
                        rptObject = new QUAVIVIOReportClass();
                        break;

                    case "BELRIDEX30":
                        rptObject = new BELRIDEXReportClass();
                        break;

                    case "ZENVORIO30":
                        rptObject = new ZENVORIOReportClass();
                        break;

                    case "LANVOTEC":
                        rptObject = new LANVOTEC2ReportClass();
                        break;

                    case "RENVALIA":
                        rptObject = new RENVALIAReportClass();
                        break;

                    case "ZALSAVO30":
                        rptObject = new ZALSAVO30ReportClass();
                        break;

                    case "SYVEZA":
                        rptObject = new SYVEZAReportClass();
                        break;

                    case "SYVEZABV10":
                        rptObject = new SYVEZAReportClass();
                        break;

                    case "TALNODEX":
                        rptObject = new TALNODEXReportClass();
                        break;

                    case "BRIMEFEN":
                        rptObject = new BRIMEFENReportClass();
                        break;

                    case "CYDENIA":
                        rptObject = new CYDENIAReportClass();
                        break;

                    case "CYDENIA30":
                        rptObject = new CYDENIAReportClass();
                        break;

                    case "OBROZA":
                        rptObject = new OBROZAReportClass();
                        break;

                    case "OBROZA30":
                        rptObject = new OBROZAReportClass();
                        break;

                    case "RENVETIA":
                    case "RENVETIA30":
                        rptObject = new RENVETIAReportClass();
                        break;

                    case "PROX":
                    case "PROX30":
                        rptObject = new PROXReportClass();
                        break;

                    // CALVANIX has no offline report object, so the print is not available.
                    case "CALVANIX":
                        MessageBox.Show("Offlineprint is not available.", "Unavailable", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        return false;

                    // Customer keys without a case of their own are printed through the Crystal
                    // path.
                    default:
                        isCrystalReport = true;
                        generatedPDFFile = makeCrystalReportsPrint(PDFFolder, m_Kunde, ds, OrderID, ImageFolder, Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"]);
                        break;
                }
            }
            catch (Exception E)
            {
                // Errors while choosing or building the report are shown and the print is
                // abandoned.
                MessageBox.Show("Problem with Offlineprint: " + E.Message, "Unavailable", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return false;
            }

            // Supplies the report object with folders, customer, texts and lookup tables.
            // Vertreter and Kundenartikelnummer are queried in full on each print, and the
            // extensions table is passed without narrowing.
            if (!isCrystalReport && rptObject != null)
            {
                rptObject.PDFFolder = PDFFolder;
                rptObject.ImageFolder = ImageFolder;
                rptObject.Customer = m_Kunde;
                rptObject.dtKundenTexts = Database.DataSource.KundenTexte;
                rptObject.LangArr = LangArr;
                rptObject.Vertreter = Database.Execute("select * from Vertreter");
                rptObject.dtKundenArtikelnummer = Database.Execute("select * from Kundenartikelnummer");
                rptObject.dtAuftragserweiterungen = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"];

            }

            // The position count for this order decides between printing and the taskbar error;
            // the same view is sorted below before being copied.
            DataView dv = ds.Tables["Auftragspositionen"].DefaultView;
            dv.RowFilter = "AuftragsID = " + OrderID;

            int OrderPOSCount = dv.Count;
            if (OrderPOSCount > 0)
            {
                if (!isCrystalReport)
                {
                    // The sort comes from one of two sources: with UseDruckSort on, from the
                    // order's DruckSort extension looked up in CurrentPositionSortDruck; otherwise
                    // from the rows of CurrentPositionSortOrder.
                    if ((bool)GetSettingString("UseDruckSort", WinComeleo.Properties.Settings.Default.UseDruckSort))
                    {
                        string strDruckSortId = "";
                        DataView dvZusatzInfo = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].DefaultView;
                        dvZusatzInfo.RowFilter = "AuftragsID = " + OrderID.ToString() + "";

                        // When several DruckSort rows exist for the order, the last one read wins.
                        foreach (DataRowView drvZusatzInfo in dvZusatzInfo)
                        {
                            if ("DruckSort".Equals(drvZusatzInfo["ErweiterungsName"].ToString().Trim()))
                            {
                                strDruckSortId = drvZusatzInfo["ErweiterungsWert"].ToString();
                            }
                        }

                        if (strDruckSortId.Length > 0)
                        {
                            string druckSortOrderBy = string.Empty;
                            DataView dvPositionSort = CurrentPositionSortDruck.DefaultView;
                            // The id is inserted into the filter without quotes, so it is compared
                            // as a number.
                            dvPositionSort.RowFilter = "DruckSortId = " + strDruckSortId;

                            // If several sort definitions share the id, the last one's expression
                            // is used.
                            foreach (DataRowView drv in dvPositionSort)
                            {
                                druckSortOrderBy = drv["DruckSortOrderBy"].ToString();
                            }

                            if (!string.IsNullOrEmpty(druckSortOrderBy))
                            {
                                try
                                {
                                    // DataView.Sort throws on an expression naming an unknown
                                    // column, and the fallback then orders positions by
                                    // AuftragsPositionID ascending.
                                    dv.Sort = druckSortOrderBy;
                                }
                                catch
                                {
                                    druckSortOrderBy = "AuftragsPositionID ASC";
                                    dv.Sort = druckSortOrderBy;
                                }
                            }
                        }
                    }
                    else
                    {
                        string druckSortOrderBy = string.Empty;

                        if (CurrentPositionSortOrder != null)
                        {
                            foreach (DataRow dr in CurrentPositionSortOrder.Rows)
                            {
                                // Each row adds "column type,", e.g. rows (ColA, ASC) and (ColB,
                                // DESC) give "ColA ASC,ColB DESC,", and the trailing comma is
                                // trimmed next.
                                druckSortOrderBy = druckSortOrderBy + dr["SortColumn"].ToString() + " " + dr["SortType"].ToString() + ",";
                            }

                            druckSortOrderBy = druckSortOrderBy.TrimEnd(new char[] { ',' });

                            if (!string.IsNullOrEmpty(druckSortOrderBy))
                            {
                                try
                                {
                                    // A bad column in the saved sort order falls back to
                                    // AuftragsPositionID ascending, as in the DruckSort branch.
                                    dv.Sort = druckSortOrderBy;
                                }
                                catch
                                {
                                    druckSortOrderBy = "AuftragsPositionID ASC";
                                    dv.Sort = druckSortOrderBy;
                                }
                            }
                        }
                    }

                    // The report expects three tables in this order: Auftraege, AuftragZusatzInfo,
                    // then the sorted positions. The first two are copied with whatever RowFilter
                    // their DefaultView already carries, since none is set on them here.
                    DataSet myDataSet = new DataSet();

                    DataView datvi = ds.Tables["Auftraege"].DefaultView;
                    DataView datvi2 = ds.Tables["AuftragZusatzInfo"].DefaultView;
                    myDataSet.Tables.Add(datvi.ToTable());
                    myDataSet.Tables.Add(datvi2.ToTable());
                    myDataSet.Tables.Add(dv.ToTable());

                    // A failed CreatePDF is reported but the method still returns true.
                    if (!rptObject.CreatePDF(myDataSet, OrderID))
                    {
                        MessageBox.Show("File generation process failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return true;
                    }

                    DisplayPdfFile(rptObject.GeneratedPDFFile);
                }
                else
                {
                    // On the Crystal path the file already exists; afterwards a file at
                    // signaturePath is deleted, and any error during that cleanup is ignored.
                    DisplayPdfFile(generatedPDFFile);

                    try
                    {
                        if (File.Exists(signaturePath))
                            File.Delete(signaturePath);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            else
            {
                // With no positions for the order only a taskbar notification appears, whose text
                // is entry 138 of LangArr, and the method returns true.
                TaskbarNotifier tbError = new TaskbarNotifier();
                tbError.SetBackgroundBitmap(new Bitmap(WinComeleo.Properties.Resources.notifier_bg), Color.FromArgb(255, 0, 255));
                tbError.SetCloseBitmap(new Bitmap(WinComeleo.Properties.Resources.close), Color.FromArgb(255, 0, 255), new Point(280, 55));
                tbError.TitleRectangle = new Rectangle(15, 50, 200, 28);
                tbError.ContentRectangle = new Rectangle(15, 65, 250, 95);
                tbError.ReShowOnMouseOver = true;
                tbError.Show("Offlineprint - ERROR!", LangArr[138], 500, 3000, 500);
            }
            return true;
        }
    }
}
