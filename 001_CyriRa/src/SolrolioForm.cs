/*
 * Shows one order as a local report in a full-window ReportViewer. A caller creates the form,
 * calls UseWinSolrolioDataSource to copy the order and its lines into a private dsCyriRa and
 * derive the detail, position and total tables, then shows the form. Load then sets the viewer
 * options and starts the render. Subreports are answered from the same ds field, so the data
 * method has to run before Load.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace CyriRa
{
    public partial class SolrolioForm : Form
    {
        /// <summary>
        /// Stays null until UseWinSolrolioDataSource runs; the report and subreport data all come
        /// from this one instance.
        /// </summary>
        private dsCyriRa ds = null;

        public SolrolioForm()
        {
            InitializeComponent();
        }

        private void SolrolioForm_Load(object sender, EventArgs e)
        {
			RefreshReport();
        }

        private void RefreshReport()
        {
            // Lets report image items point at files or addresses outside the report.
            reportViewer1.LocalReport.EnableExternalImages = true;
            reportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout);
            reportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth;
            reportViewer1.ZoomPercent = 100;
            // The handler is subscribed here rather than in the constructor, so it is attached
            // once per RefreshReport call.
            reportViewer1.LocalReport.SubreportProcessing += new Microsoft.Reporting.WinForms.SubreportProcessingEventHandler(SubreportProcessingEventHandler);
            // Starts processing, which calls SubreportProcessingEventHandler for each subreport
            // instance it meets.
            reportViewer1.RefreshReport();
        }

        /// <summary>
        /// Hands every subreport the same whole dtDetails table, whichever subreport asks; any
        /// filtering per position has to happen inside the report.
        /// </summary>
        private void SubreportProcessingEventHandler(object sender, Microsoft.Reporting.WinForms.SubreportProcessingEventArgs e)
        {
            // The subreport always reads dtDetails from ds, so UseWinSolrolioDataSource must have
            // run before the report renders; with ds still null this handler throws.
            e.DataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtDetails", ds.Tables["dtDetails"]));
        }

        /// <summary>
        /// Copies one order and its lines from AuftragsDataSet into a fresh dsCyriRa, rebuilds
        /// every report data source, and fills dtDetails, dtPosition and dtSumme. Call it before
        /// the form loads, because Load triggers the render.
        /// </summary>
        public void UseWinSolrolioDataSource(int AuftragsID, string PdfFolder, string ImageFolder, string Kunde, System.Data.DataTable KundenTexte, string[] LangArr, System.Data.DataSet AuftragsDataSet)
        {
            try
            {
                // A fresh data set on every call, so rows from an earlier order never carry over.
                ds = new dsCyriRa();

                var AuftraegeDataView = AuftragsDataSet.Tables["Auftraege"].DefaultView;
                var PositionenDataView = AuftragsDataSet.Tables["Auftragspositionen"].DefaultView;

                // The filter sets the DefaultView of the caller's tables, so it stays on
                // AuftragsDataSet after this method returns.
                AuftraegeDataView.RowFilter = "AuftragsID = " + AuftragsID.ToString();
                PositionenDataView.RowFilter = "AuftragsID = " + AuftragsID.ToString();

                // ToTable builds a new table from the filtered view on each access; ImportRow
                // copies its rows, keeping their values and row state.
                for (int i = 0; i < AuftraegeDataView.ToTable().Rows.Count; i++)
                {
                    ds.Tables["Auftraege"].ImportRow(AuftraegeDataView.ToTable().Rows[i]);
                }
                for (int i = 0; i < PositionenDataView.ToTable().Rows.Count; i++)
                {
                    ds.Tables["Auftragspositionen"].ImportRow(PositionenDataView.ToTable().Rows[i]);
                }

                // With no matching order row, Rows[0] throws; the catch below shows the message
                // and the report has no data.
                string OrderCountryCode = ds.Tables["Auftraege"].Rows[0]["KundeLaendercode"].ToString();

                Dictionary<int, string> KundenTexteArr = new Dictionary<int, string>();
                long LastCustomerID = -1;
                // Collects texts only while KundenId matches the first row's id and stops at the
                // first different id. For example, ids 5, 5, 7, 5 give the texts of the first two
                // rows. A repeated Row number keeps the later text.
                foreach (System.Data.DataRow dr in KundenTexte.Rows)
                {
                    if (LastCustomerID == -1 || LastCustomerID == (Int64)dr["KundenId"])
                    {
                        KundenTexteArr[(int)dr["Row"]] = dr["Texte"].ToString();
                        LastCustomerID = (Int64)dr["KundenId"];
                    }
                    else
                    {
                        break;
                    }
                }

                string RowCaption = "RowsArr";
                foreach (System.Data.DataColumn dc in ds.Tables["Texte"].Columns)
                {
                    try
                    {
                        // A failed Int32.Parse on a caption suffix is swallowed by the empty
                        // catch, so one bad column does not stop the loop.
                        if (dc.Caption.StartsWith(RowCaption))
                        {
                            string RowNr = dc.Caption.Substring(RowCaption.Length);
                            int RowNrI = Int32.Parse(RowNr);
                        }
                    }
                    catch { }
                }

                var dataSources = reportViewer1.LocalReport.DataSources;
                // Removes the three sources set in the designer, so each name the report uses must
                // be added again below.
                dataSources.Clear();

                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_Auftraege", ds.Tables["Auftraege"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_Auftragspositionen", ds.Tables["Auftragspositionen"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_Kundentexte", ds.Tables["Kundentexte"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_TextTable", ds.Tables["TextTable"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_Texte", ds.Tables["Texte"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtAuftrag", ds.Tables["dtAuftrag"]));
				// The table is passed by reference, so the rows added to dtDetails further down
				// are still there when the report renders.
				dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtDetails", ds.Tables["dtDetails"]));

                foreach (System.Data.DataRow PosRow in ds.Tables["Auftragspositionen"].Rows)
                {
                    if (!PosRow["AuftragsID"].ToString().Equals(AuftragsID.ToString())) continue;
                    // Each position has 19 size slots, GR01 to GR19, each with a quantity in ME01
                    // to ME19. An empty size skips its slot. For example, GR01 "38" with ME01 2
                    // and an empty GR02 give one detail row with size 38 and quantity 2.
                    for (int i = 1; i <= 19; i++)
                    {
                        string Groesse = PosRow[string.Format("GR{0:00}", i)].ToString();
                        if (Groesse.Length == 0) continue;

                        dsCyriRa.dtDetailsRow r = ds.dtDetails.NewdtDetailsRow();
                        r.Auftragsposition = (Int32)PosRow["AuftragspositionID"];
                        r.Groesse = Groesse;
                        // The direct casts throw on DBNull or on a column of another type; the
                        // catch then leaves ds only partly filled.
                        r.Menge = (int)PosRow[string.Format("ME{0:00}", i)];
                        r.Preis = (decimal)PosRow["EKPreis"];
                        r.EmpfohlenerVerkaufspreis = (decimal)PosRow["VKPreis"];
                        ds.dtDetails.AdddtDetailsRow(r);
                    }
                }
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtKontakt", ds.Tables["dtKontakt"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtKopf", ds.Tables["dtKopf"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtKundenAnschrift", ds.Tables["dtKundenAnschrift"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtLieferAnschrift", ds.Tables["dtLieferAnschrift"]));
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtPosition", ds.Tables["dtPosition"]));

                int TotalMenge = 0;
                decimal TotalPreis = 0;

                foreach (System.Data.DataRow PosRow in ds.Tables["Auftragspositionen"].Rows)
                {
                    if (!PosRow["AuftragsID"].ToString().Equals(AuftragsID.ToString())) continue;
                    // Builds one row per position holding the quantity and purchase value summed
                    // over the filled size slots.
                    dsCyriRa.dtPositionRow r = ds.dtPosition.NewdtPositionRow();
                    r.Auftragsposition = (Int32)PosRow["AuftragspositionID"];
                    r.Artikelgruppe = (string)PosRow["Artikelgruppe"];
                    r.Bezeichnung = (string)PosRow["Bezeichnung1"];
                    r.Farbe = (string)PosRow["Farbe"];
                    r.Farbnummer = (int)PosRow["Farbnummer"];
                    r.Lieferdatum = (DateTime)PosRow["LfzAb"];

                    r.PositionsMenge = 0;
                    r.PositionsPreis = 0;
                    for (int i = 1; i <= 19; i++)
                    {
                        string Groesse = PosRow[string.Format("GR{0:00}", i)].ToString();
                        if (Groesse.Length == 0) continue;

                        int Menge = (int)PosRow[string.Format("ME{0:00}", i)];
                        decimal Preis = (decimal)PosRow["EKPreis"];

                        r.PositionsMenge += Menge;
                        // With EKPreis 10.50 and quantities 2 and 3, PositionsMenge becomes 5 and
                        // PositionsPreis becomes 52.50.
                        r.PositionsPreis += Menge * Preis;
                    }
                    ds.dtPosition.AdddtPositionRow(r);
                    // The order totals are the sums of the position rows, so they only count slots
                    // with a non-empty size.
                    TotalMenge += r.PositionsMenge;
                    TotalPreis += r.PositionsPreis;
                }
                dataSources.Add(new Microsoft.Reporting.WinForms.ReportDataSource("dsCyriRa_dtSumme", ds.Tables["dtSumme"]));
                // dtSumme gets exactly one row per call.
                dsCyriRa.dtSummeRow rSumme = ds.dtSumme.NewdtSummeRow();
                rSumme.GesamtMenge = TotalMenge;
                rSumme.GesamtPreis = TotalPreis;
                // The rate is fixed at 19 here, whatever OrderCountryCode holds.
                rSumme.Mehrwertsteuer = 19;
                ds.dtSumme.AdddtSummeRow(rSumme);
            }
            catch (Exception exc)
            {
                // Errors are shown but not rethrown, so the caller still goes on to show the form
                // and the report renders with whatever was filled.
                MessageBox.Show(exc.Message);
            }
        }
    }
}
