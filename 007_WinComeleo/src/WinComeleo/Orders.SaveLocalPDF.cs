/*
 * Writes a PDF order confirmation for one order into a local folder, with the layout chosen by
 * customer name. SaveLocalPDF builds a dataset carrying VK prices and either hands it to a
 * customer-specific report class or, for every name without its own case, to
 * makeCrystalReportsPrint. makeCrystalReportsPrint copies that order's header and position rows
 * into a fresh DataSet, adds representative contact data and a print type, and exports it through
 * a per-customer Crystal Reports template. Before that export, AddPosbemerkungsTexte writes
 * warnings into the position remarks. All three methods work from static state of the partial
 * Orders class, such as m_Kunde, AuftragsDataset and the database login.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Data;
using System.Data.SqlClient;
using WinComeleo.Utils;
using WinComeleo.Interface;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;
using Microsoft.Win32;
using WinComeleo;
using log4net;
using wincomeleoDataSetTableAdapters;
using WinComeleo.Common;


namespace WinComeleo
{
    public static partial class Orders
    {
        #region "Orders Functions"
        /// <summary>
        /// Saves the PDF of an order.
        /// </summary>
        /// <param name="OrderID">OrderID.</param>
        public static bool SaveLocalPDF(int OrderID)
        {
            // A null folder ends the method before any dataset is built, and it still reports
            // true.
            string strPDFFolder = GetFullPathOfPdfFile();
            if (strPDFFolder == null)
            {
                return true;
            }
            // The image folder sits under Location in a subfolder named after Kunde and ends with
            // a backslash, so report classes can append file names directly.
            string strImageFolder = Location + "\\" + Kunde + "\\";
            // The dataset built here is the one passed on, both to the report classes and to the
            // Crystal Reports path.
            DataSet dsToPrint = MakeDataSetWithVKPrices(m_AuftragsDataset, OrderID);
            ReportLibrary.ReportBaseClass report = null;

            // The customer name is matched without regard to case; each case picks a
            // customer-specific layout class. LANVOTEC leaves report null, so nothing is printed
            // for it.
            switch (m_Kunde.ToUpper())
            {
                case "LORDEVAN":
                    // InstallABCpdf runs only for this customer and always before its report class
                    // is created.
                    InstallABCpdf();
                    report = new ReportLibrary.LORDEVANReportClass();
                    break;
                case "SYNOZA":
                case "SYNOZA30":
                    // This filters the table's shared default view to the order, and the filter
                    // stays on AuftragsDataset after the method returns. The local view is not
                    // used again here.
                    DataView dvAuftraege = AuftragsDataset.Tables["Auftraege"].DefaultView;
                    dvAuftraege.RowFilter = "AuftragsID=" + OrderID.ToString();
                    report = new ReportLibrary.SYNOZAReportClass();
                    break;
                case "CALVANIX":
                case "CALVANIX30":
                    report = new ReportLibrary.CALVANIXReportClass();
                    break;
                case "OGE30":
                    report = new ReportLibrary.OGEReportClass();
                    break;
                case "LORRINOR":
                case "LORRINOR30":
                    report = new ReportLibrary.LORRINORReportClass();
                    break;
                case "HUBERTEST":
                case "HUBERHOLDING60":
                case "HUBERHOLDING60NAV":
                case "HUBERHOLDING30":
                case "HUBERTEST30":
                    report = new ReportLibrary.HUBERHOLDINGReportClass();
                    break;
                case "HUBERTEST50":
                case "HUBERHOLDING50":
                case "HUBERHOLDING40":
                case "HUBERTEST40":
                    report = new ReportLibrary.HUBERHOLDING40ReportClass();
                    break;
                case "VALTETOR30":
                    report = new ReportLibrary.VALTETORReportClass();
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
                case "SYVEZABV03":
                case "SYVEZABV03TEST":
                case "SYVEZABV04":
                case "SYVEZABV04TEST":
                case "JOKER":
                case "JOKERTEST":
                case "IXRENO":
                case "SHOE52TEST":
                case "KEDS":
                    report = new ReportLibrary.TORRIMEXMULTIReportClass();
                    break;
                case "BRISATRA":
                case "BRISATRA30":
                    report = new ReportLibrary.BRISATRAReportClass();
                    break;
                case "JALROZO":
                case "JALROZO30":
                    report = new ReportLibrary.JALROZOReportClass();
                    break;
                case "ALDEFEN":
                case "ALDEFEN30TEST":
                case "ALDEFEN30":
                    report = new ReportLibrary.ALDEFEN30ReportClass();
                    break;
                case "BELRIDEX":
                case "BELRIDEX30":
                case "BELRIDEX40":
                    report = new ReportLibrary.BELRIDEXReportClass();
                    break;
                case "COMELEO30":
                    report = new ReportLibrary.COMELEOReportClass();
                    break;
                case "GARDANIA":
                    report = new ReportLibrary.GARDANIAReportClass();
                    break;
                case "SYVANOR":
                case "SYVANOR30":
                    report = new ReportLibrary.SYVANORReportClass();
                    break;
                case "TELVAZO":
                case "TELVAZO30":
                    report = new ReportLibrary.TELVAZOReportClass();
                    break;
                case "BO":
                case "BO30":
                    report = new ReportLibrary.BOReportClass();
                    break;
                case "PELBETIX":
                case "PELBETIX30":
                    report = new ReportLibrary.PELBETIXReportClass();
                    break;
                case "OBDATIA":
                case "OBDATIA30":
                    report = new ReportLibrary.OBDATIAReportClass();
                    break;
                case "QUAVIVIO":
                case "QUAVIVIO30":
                case "QUAVIVIO40":
                    report = new ReportLibrary.QUAVIVIOReportClass();
                    break;
                case "ZENVORIO30":
                    report = new ReportLibrary.ZENVORIOReportClass();
                    break;
                case "RENVALIA":
                    report = new ReportLibrary.RENVALIAReportClass();
                    break;
                case "ZALSAVO30":
                    report = new ReportLibrary.ZALSAVO30ReportClass();
                    break;
                case "SYVEZA":
                case "SYVEZABV10":
                    report = new ReportLibrary.SYVEZAReportClass();
                    break;
                case "TALNODEX":
                    report = new ReportLibrary.TALNODEXReportClass();
                    break;
                case "BRIMEFEN":
                    report = new ReportLibrary.BRIMEFENReportClass();
                    break;
                case "CYDENIA":
                case "CYDENIA30":
                    report = new ReportLibrary.CYDENIAReportClass();
                    break;
                case "OBROZA":
                case "OBROZA30":
                    report = new ReportLibrary.OBROZAReportClass();
                    break;
                case "RENVETIA":
                case "RENVETIA30":
                    report = new ReportLibrary.RENVETIAReportClass();
                    break;
                case "PROX":
                case "PROX30":
                    report = new ReportLibrary.PROXReportClass();
                    break;
                case "LANVOTEC":
                    break;
                // The Crystal Reports path writes its PDF inside the switch and leaves report
                // null, so the method returns at the null check below. Any exception it throws
                // leaves SaveLocalPDF unhandled.
                default:
                    // MEY, WEISE and all others use the Crystal Reports template
                    makeCrystalReportsPrint(strPDFFolder, m_Kunde, dsToPrint, OrderID, strImageFolder, AuftragserweiterungenDataset.Tables["Auftragserweiterungen"]);
                    break;
            }

            // Reached with null for LANVOTEC and for every name that falls to the default case.
            if (report == null)
            {
                return true;
            }

            // Each of the following assignments happens before CreatePDF, which is the only call
            // here that reads them.
            report.setLoginData(strDBUsername, strDBPassword, ServerAddress, ServerPort);
            report.PDFFolder = strPDFFolder;
            report.ImageFolder = strImageFolder;
            report.Customer = m_Kunde;
            report.dtKundenTexts = Database.DataSource.KundenTexte;
            report.LangArr = LangArr;
            report.Vertreter = Database.Execute("select * from Vertreter");
            // The key is set on the same KundenTexte table object that was just handed to the
            // report.
            Database.DataSource.KundenTexte.PrimaryKey = new DataColumn[] { Database.DataSource.KundenTexte.Columns["Row"] };

            DataView dvPositionen = dsToPrint.Tables["Auftragspositionen"].DefaultView;
            // The filter narrows the view on dsToPrint to this order's positions. If there are
            // none, the && stops before CreatePDF is called, so no file is created and no error is
            // shown.
            dvPositionen.RowFilter = "AuftragsID = " + OrderID;
            if (dvPositionen.Count > 0 && !report.CreatePDF(dsToPrint, OrderID))
            {
                // This message box is the only sign of failure, because this path returns true
                // just like the others.
                MessageBox.Show("File generation process failed!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return true;
            }
            return true;
        }
        #endregion

#region "CrystalReport Creation"
        /// <summary>
        /// The result is the folder joined to the file name by a backslash. Every exception inside
        /// is rethrown to the caller.
        /// </summary>
        private static string makeCrystalReportsPrint(string strPDFFolderP, string m_Kunde, DataSet dataSetForPdfPrint, int OrderID, string ImageFolder, DataTable AuftragsErweiterung)
        {
            string strPDFFolder = "";
            string strPDFFileName = "";
            try
            {
                DataSet dsToPrint = new DataSet();

                // Clone copies only the schema, so the new table starts empty and receives just
                // this order's rows below.
                DataTable dtAuftraege = dataSetForPdfPrint.Tables["Auftraege"].Clone();
                dsToPrint.Tables.Add(dtAuftraege);
                // The four contact columns are added before the import, so imported rows start
                // with them empty until the representative lookup fills them.
                dtAuftraege.Columns.Add("Email");
                dtAuftraege.Columns.Add("Telefon");
                dtAuftraege.Columns.Add("Telefax");
                dtAuftraege.Columns.Add("Mobil");
                foreach (DataRow dr in dataSetForPdfPrint.Tables["Auftraege"].Select("AuftragsID =" + OrderID))
                {
                    dsToPrint.Tables["Auftraege"].ImportRow(dr);
                }

                try
                {
                    // Each header row triggers its own query by VertreterID. The first matching
                    // representative row supplies the four contact values, and that result table
                    // is added to the dataset under the name Vertreter.
                    foreach (DataRow drAuftrag in dsToPrint.Tables["Auftraege"].Rows)
                    {
                        DataTable dtVertreter = Database.Execute("SELECT * FROM Vertreter WHERE VertreterID = " + drAuftrag["VertreterID"]);
                        dtVertreter.TableName = "Vertreter";
                        if (dtVertreter.Rows.Count > 0)
                        {
                            drAuftrag["Email"] = dtVertreter.Rows[0]["Email"].ToString();
                            drAuftrag["Telefon"] = dtVertreter.Rows[0]["Telefon"].ToString();
                            drAuftrag["Telefax"] = dtVertreter.Rows[0]["Telefax"].ToString();
                            drAuftrag["Mobil"] = dtVertreter.Rows[0]["Mobil"].ToString();
                            dsToPrint.Tables.Add(dtVertreter);
                        }
                    }
                }
                catch (Exception)
                {
                }

                // The source table cannot already hold these four column names, since adding an
                // existing name to the clone would throw. After ImportRow they are empty.
                DataTable dtPositionen = dataSetForPdfPrint.Tables["Auftragspositionen"].Clone();
                dtPositionen.Columns.Add("PosTotalPrice", typeof(double));
                dtPositionen.Columns.Add("PosTotalQuantity", typeof(int));
                dtPositionen.Columns.Add("ArtikelArtSortierung", typeof(int));
                dtPositionen.Columns.Add("EAN", typeof(string));
                dsToPrint.Tables.Add(dtPositionen);
                foreach (DataRow dr in dataSetForPdfPrint.Tables["Auftragspositionen"].Select("AuftragsID =" + OrderID))
                {
                    dsToPrint.Tables["Auftragspositionen"].ImportRow(dr);
                }

                // The extension rows are searched for this order only. Among them, the rows named
                // DruckArt (case ignored under the current culture) set the print type, and the
                // last such row wins.
                DataRow[] drErweiterungen = AuftragsErweiterung.Select("AuftragsID =" + OrderID);
                int druckArt = 0;
                try
                {
                    foreach (DataRow drErweiterung in drErweiterungen)
                    {
                        if (drErweiterung["ErweiterungsName"] != null && drErweiterung["ErweiterungsName"].ToString().Equals("DruckArt", StringComparison.CurrentCultureIgnoreCase))
                        {
                            // Convert.ToInt16 throws on non-numeric text or on a value outside the
                            // Int16 range. For example, "2" gives 2, while "abc" lands in the
                            // catch.
                            druckArt = Convert.ToInt16(drErweiterung["ErweiterungsWert"].ToString());
                        }
                    }
                }
                catch (Exception)
                {
                    // On any failure the print type falls back to 0, the same value used when no
                    // DruckArt row exists.
                    druckArt = 0;
                }

                // OpenSubKey returns null when the key is missing, so the next line would throw
                // and the outer catch would rethrow it. The default "GE" is used only when the key
                // exists but has no Language value.
                RegistryKey regKey = Registry.CurrentUser.OpenSubKey(ProgramVersionString, true);
                string strLanguage = regKey.GetValue("Language", "GE").ToString();

                // The language-specific template is tried first. For example, with Kunde "MEY" and
                // language "GE" it is Report-MEY_GE.rpt, and the name falls back to Report-MEY.rpt
                // when that file does not exist.
                string strReportFile = Global.DataLocation + "\\" + Kunde + "\\Report-" + Kunde + "_" + strLanguage + ".rpt";
                if (!File.Exists(strReportFile))
                {
                    strReportFile = Global.DataLocation + "\\" + Kunde + "\\Report-" + Kunde + ".rpt";
                }

                strPDFFolder = strPDFFolderP;
                // The header is read from AuftragsDataset, not from the dataset passed in. An
                // order missing there makes drAuftraege[0] throw.
                DataRow[] drAuftraege = AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + OrderID);
                // The file name is VertreterID, KundenID, order id and today's date in dd-MM-yyyy,
                // joined by underscores. For example, representative 12, customer 4711 and order
                // 305 give "12_4711_305_" followed by the date, then ".pdf".
                strPDFFileName = VertreterID + "_" + drAuftraege[0]["KundenID"].ToString() + "_" + OrderID + "_" + DateTime.Now.ToString("dd-MM-yyyy") + ".pdf";

                string strKopftermin = "";
                // A DB null is not null, so an empty Kopftermin field passes this check and
                // ToString gives an empty string.
                if (drAuftraege[0]["Kopftermin"] != null)
                {
                    strKopftermin = drAuftraege[0]["Kopftermin"].ToString();
                }
                AddPosbemerkungsTexte(dsToPrint, strKopftermin);

                ReportHelper reportHelper = new ReportHelper(strReportFile);
                // Totals and report parameters are computed on dsToPrint before it becomes the
                // data source, so the remarks added just above are included.
                CalculateTotalsAndCRParameters(reportHelper, dsToPrint, ImageFolder, druckArt);
                // The schema file in the customer folder is rewritten on every export, so it
                // always matches the dataset that was last printed.
                dsToPrint.WriteXmlSchema(Global.DataLocation + "\\" + Kunde + "\\ReportDataset.xsd");
                reportHelper.DataSource = dsToPrint;
                reportHelper.ExportFormat = ExportFormatType.PortableDocFormat;
                reportHelper.ExportToDisk(strPDFFolder, strPDFFileName, ExportFormatType.PortableDocFormat);
            }
            catch (Exception)
            {
                throw;
            }
            return strPDFFolder + "\\" + strPDFFileName;
        }
#endregion

        /// <summary>
        /// Adds and calculates the entire position remark.
        /// </summary>
        /// <param name="dsToPrint">Ds to print.</param>
        /// <param name="AuftragsLieferKW">Auftrags lieferung kw.</param>
        private static void AddPosbemerkungsTexte(DataSet dsToPrint, string AuftragsLieferKW)
        {
            // One try covers all rows, so a failed conversion on any row stops the remaining rows
            // and is only logged.
            try
            {
                foreach (DataRow dr in dsToPrint.Tables["Auftragspositionen"].Rows)
                {
                    #region "ZeiPo ohne Preis Warnungen"
                    // For each size slot 01 to 19, the columns MEnn, PRnn and GRnn hold quantity,
                    // price and size label.
                    bool Achtung = false;
                    string strAchtung = "Achtung: Pos. ohne Preis: Größe ";
                    for (int i = 1; i <= 19; i++)
                    {
                        // A slot is flagged only for positions not marked WERBEMITTEL, with a
                        // positive quantity, a zero size price and a zero EKPreis. Convert throws
                        // on DB null, which ends the loop through the outer catch.
                        if (!dr["AuftragspositionText03"].ToString().Equals("WERBEMITTEL")
                            && Convert.ToInt32(dr["ME" + i.ToString("00")]) > 0
                            && Convert.ToDecimal(dr["PR" + i.ToString("00")]) == 0
                            && Convert.ToDecimal(dr["EKPreis"]) == 0)
                        {
                            Achtung = true;
                            // Labels are appended with a trailing space. For example, sizes 38 and
                            // 40 flagged give "Achtung: Pos. ohne Preis: Größe 38 40 ".
                            strAchtung += dr["GR" + i.ToString("00")].ToString() + " ";
                        }
                    }
                    //Positionsbemerkung
                    if (Achtung)
                    {
                        // The warning replaces any earlier remark on the position rather than
                        // appending to it.
                        dr["Positionsbemerkung"] = strAchtung;
                    }
                    #endregion

                    #region "Lieferwoche in der Grössentext liegt vor der Bestellwoche"
                    //Abfrage, ob der neue Abfrage für Lieferwoche verwendet werden soll
                    if ((bool) GetSettingString("UseArtikel_Groessentexte", WinComeleo.Properties.Settings.Default.UseArtikel_Groessentexte))
                    {
                        // Size steps equal to "A" are skipped, as are "0", empty values and values
                        // without a "/". Only steps that carry a date after the slash can produce
                        // a notice.
                        string stGSchritt = "A"; //Grössentext immer A
                        string strBeachten = "Beachten Sie die voraussichtlichen Liefertermine: ";
                        string strGroessenText = "";
                        // Single quotes in the article are doubled so the name stays one SQL
                        // string literal. Only the first returned row is read.
                        DataTable dt = Database.Execute("SELECT * FROM Artikel_Groessentexte WHERE Artikel = '" + dr["Artikel"].ToString().Replace("'", "''") + "'");
                        if (dt != null && dt.Rows.Count > 0)
                        {
                            // Column i of that row is matched to size slot i, and this loop covers
                            // slots 1 to 18.
                            for (int i = 1; i < 19; i++)
                            {
                                string Schritt = dt.Rows[0][i].ToString();
                                if (Schritt != null && !Schritt.Equals(stGSchritt) && !Schritt.Equals("0") && Schritt.Length > 0 && Schritt.Contains("/") && Convert.ToInt32(dr["ME" + i.ToString("00")]) > 0)
                                {
                                    bool dateInWrongTimeRange = false;
                                    // The text after the first '/' is the date part; it gets the
                                    // current year appended and is read as day.month, so "A/15.03"
                                    // gives 15 March under any culture.
                                    string strDatumWeek = Schritt.Substring(Schritt.IndexOf('/') + 1);
                                    try
                                    {
                                        DateTime dDatum = Convert.ToDateTime(strDatumWeek + "." + DateTime.Now.ToString("yyyy"), new System.Globalization.CultureInfo("de-DE"));
                                        // DateTime.Now includes the time of day, so a step dated
                                        // today counts as past and also moves to next year.
                                        if (dDatum < DateTime.Now)
                                        {
                                            // A date that has already passed this year is read as
                                            // the same day and month next year. For example,
                                            // "15.03" checked after mid-March points to March of
                                            // the following year.
                                            dDatum = Convert.ToDateTime(dDatum.ToString("dd.MM.") + DateTime.Now.AddYears(1).ToString("yyyy"), new System.Globalization.CultureInfo("de-DE"));
                                        }
                                        int tmpYearSchritt = Convert.ToInt32(dDatum.ToString("yyyy"));
                                        // LfzKW is read by position: characters 3 to 6 give the
                                        // year, and everything from index 7 gives the week. A
                                        // value too short for this throws inside the try and
                                        // leaves the size unflagged.
                                        int tmpYearLfzKW = Convert.ToInt32(dr["LfzKW"].ToString().Substring(3, 4));
                                        // A step year after the delivery year is flagged without
                                        // comparing weeks.
                                        if (tmpYearSchritt > tmpYearLfzKW)
                                        {
                                            dateInWrongTimeRange = true;
                                        }
                                        else if (tmpYearSchritt == tmpYearLfzKW)
                                        {
                                            System.Globalization.CultureInfo ciCurr = System.Globalization.CultureInfo.CurrentCulture;
                                            // The step's week uses the current culture's week rule
                                            // and first day of week, so the same date can get a
                                            // different week number under another culture.
                                            int tmpWeekSchritt = ciCurr.Calendar.GetWeekOfYear(dDatum, ciCurr.DateTimeFormat.CalendarWeekRule, ciCurr.DateTimeFormat.FirstDayOfWeek);
                                            int tmpWeekLfzKW = Convert.ToInt32(dr["LfzKW"].ToString().Substring(7));
                                            // The weeks are compared only when both years are
                                            // the same, so an earlier year is never flagged,
                                            // whatever its week number is.
                                            if (tmpWeekSchritt > tmpWeekLfzKW)
                                            {
                                                dateInWrongTimeRange = true;
                                            }
                                        }
                                    }
                                    catch (Exception)
                                    {
                                    }
                                    // Only flagged sizes are listed. A failed date parse leaves
                                    // the flag false, so that size is silently skipped.
                                    if (dateInWrongTimeRange)
                                    {
                                        // Entries are joined with no separator. For example, size
                                        // 38 with "A/15.03" adds "38 --> 15.03".
                                        strGroessenText += dr["GR" + i.ToString("00")].ToString() + " --> " + strDatumWeek;
                                    }
                                }
                            }
                            //Positionsbemerkung
                            if (strGroessenText.Length > 0)
                            {
                                // This appends to the remark, so it follows an "Achtung" warning
                                // set above for the same position. An empty field contributes
                                // nothing.
                                dr["Positionsbemerkung"] += strBeachten + strGroessenText;
                            }
                        }
                    }
                    #endregion
                }
            }
            catch (Exception ex)
            {
                // Only the message and the exception are logged. Rows processed before the failure
                // keep their new remarks, and later rows stay unchanged.
                Log.Error("Fehler in AddPosbemerkung: " + ex.Message, ex);
            }
        }
    }
}
