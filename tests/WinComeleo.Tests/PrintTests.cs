/*
 * Checks the print paths of one order created by PartnerForm.CreateOrder over the sample database.
 * Prepare must run at the start of each test: it builds a temp folder with a pdf subfolder and a
 * customer folder, and puts an executable xdg-open script first on PATH that appends each file it
 * is given to shown.txt. It also writes registry values, builds and connects the database, and
 * adds a single position of 5 pieces. Each test then runs one print action and reads back the file
 * that action handed to xdg-open, turning PDFs into text with pdftotext. PATH and the working
 * directory are process-wide, so TearDown restores them.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading;
using DataStandIn;
using NUnit.Framework;

namespace WinComeleo.Tests
{
    /// <summary>
    /// The print paths of an order made with PartnerForm over the sample database: the HTML
    /// confirmation, the PDFs of a report class, Crystal Reports and the plug-in, the totals and the
    /// statistics. The PDF folder is set in the registry, so no folder dialog opens; a stand-in
    /// xdg-open on PATH notes the file the program shows instead of opening a viewer.
    /// </summary>
    [TestFixture, Timeout(30000)]
    public class PrintTests
    {
        /// <summary>
        /// path and cwd keep the process PATH and working directory for TearDown; shown is the log
        /// file written by the xdg-open script.
        /// </summary>
        private string dir, pdfDir, shown, mdb, path, cwd;
        /// <summary>
        /// ID of the order created by PartnerForm.CreateOrder; it is used for printing, for the
        /// position row and in PDF file names.
        /// </summary>
        private int id;

        private static string Repo(string file)
        {
            // Resolves a repository file from the folder four levels above the test binaries.
            return Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../..", file));
        }

        /// <summary>
        /// Used instead of a SetUp method because each test picks its customer and signature; an
        /// empty signature means the order is unsigned.
        /// </summary>
        private void Prepare(string kunde, string signature = "")
        {
            dir = Path.Combine(Path.GetTempPath(), "wc-print-" + Guid.NewGuid().ToString("N"));
            pdfDir = Path.Combine(dir, "pdf");
            Directory.CreateDirectory(pdfDir);
            Directory.CreateDirectory(Path.Combine(dir, kunde));
            shown = Path.Combine(dir, "shown.txt");
            File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh\necho \"$1\" >> '" + shown + "'\n");
            // The script only runs once it is executable, and WaitForExit makes sure the mode is
            // set before any print starts.
            Process.Start("chmod", "+x " + Path.Combine(dir, "xdg-open")).WaitForExit();
            path = Environment.GetEnvironmentVariable("PATH");
            cwd = Environment.CurrentDirectory;
            // Prepends with the Unix ":" separator, so this xdg-open is found before any installed
            // one.
            Environment.SetEnvironmentVariable("PATH", dir + ":" + path);

            Orders.Kunde = kunde;
            Orders.BenutzerID = 1;
            Orders.VertreterID = 1;
            Orders.BenutzerVollName = Orders.VertreterVollName = "Anna Adler";
            Orders.VertreterEmail = "anna@example.com";
            Orders.LangArrLang = "GE";
            Global.RegWrite("PDFPrintingFolder", pdfDir);
            Global.RegWrite("Language", "GE");
            Sample.OpenOrders(dir);

            mdb = Sample.BuildDatabase(kunde);
            Database.Connect(kunde);
            Database.LoadSettingsAndTexts();
            // Cleared after loading so server settings don't steer the layouts; the texts loaded
            // with them stay.
            Database.DataSource.Settings.Clear();
            Orders.LangArr = new string[10000];
            // The German texts go into LangArr at their IDs; an ID of 10000 or more would throw
            // IndexOutOfRangeException.
            foreach (DataRow text in Database.DataSource.TextTable.Select("LANG = 'GE'"))
                Orders.LangArr[Convert.ToInt32(text["ID"])] = text["TEXT"].ToString();
            Orders.Settings.SetSetting(Orders.ProgamSettings.BildFarbenformat.ToString(), 0);
            Orders.Settings.SetSetting(Orders.ProgamSettings.EinProdBerProAuftrag.ToString(), false);
            Database.LoadKundenTexte();
            Orders.InitAuftragsArten();

            // A forward order (type 2) for Modehaus Nord with one position: Shirt Basic, 2 x S and 3 x M at 19.95.
            Orders.CurrentCustomers = Database.Execute("SELECT * FROM Kunden");
            id = PartnerForm.CreateOrder(Orders.CurrentCustomers.Select("KundenID = 1001")[0]);
            DataRow order = Orders.AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + id)[0];
            order["AuftragsartID"] = 2;
            order["Signatur"] = signature;
            DataRow article = Database.Execute("SELECT * FROM Artikel WHERE Artikel = 'A100' AND Farbnummer = 10").Rows[0];
            DataTable positions = Orders.AuftragsDataset.Tables["Auftragspositionen"];
            DataRow p = positions.NewRow();
            // As the positions screen adds an article (OrdersForm.AddArticle) and PositionForm saves it.
            foreach (DataColumn c in positions.Columns)
            {
                if (c.ReadOnly)
                    continue;
                if (article.Table.Columns.Contains(c.ColumnName) && !article.IsNull(c.ColumnName))
                    p[c] = article[c.ColumnName];
                else if (c.DataType == typeof(int) || c.DataType == typeof(decimal))
                    p[c] = 0;
            }
            for (int i = 1; i <= 5; i++)
                p["AuftragspositionText0" + i] = article["ArtikelText0" + i];
            foreach (string c in new[] { "Artikelbemerkung", "Kundenartikel", "Positionsbemerkung" })
                p[c] = "";
            p["AuftragspositionID"] = 1;
            p["AuftragsID"] = id;
            p["AnzahlSortimente"] = 1;
            p["EKPreis"] = 0m;
            // 2 + 3 = 5 pieces at 19.95 make 99.75, the base of the amounts the tests expect.
            p["ME01"] = 2;
            p["ME02"] = 3;
            p["PR01"] = p["PR02"] = 19.95m;
            positions.Rows.Add(p);
        }

        [TearDown]
        public void TearDown()
        {
            Environment.SetEnvironmentVariable("PATH", path);
            Environment.CurrentDirectory = cwd;
            Sample.DeleteDatabase(mdb);
            Directory.Delete(dir, true);
        }

        /// <summary>Runs the handler of a button of the order list with the order selected.</summary>
        private static void ClickOnOrderList(string handler, bool totalsByGroup = false)
        {
            // The list is shown so that its controls exist. With totalsByGroup, the three
            // chkFilter boxes are ticked before the private click handler runs with a null sender.
            using (AuftragsForm list = new AuftragsForm(null))
            {
                list.Show();
                // The totals tree by product range, article and colour, as the user ticks its levels.
                for (int level = 1; totalsByGroup && level <= 3; level++)
                    ((System.Windows.Forms.CheckBox)list.Controls.Find("chkFilter" + level, true)[0]).Checked = true;
                typeof(AuftragsForm).GetMethod(handler, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(list, new object[] { null, EventArgs.Empty });
                list.Close();
            }
        }

        /// <summary>The file handed to xdg-open, which must exist.</summary>
        private string Shown()
        {
            // Waits up to 100 × 100 ms = 10 s for the log. Only the first line is used, so a
            // second print in the same test needs the log deleted first.
            for (int i = 0; i < 100 && !File.Exists(shown); i++)
                Thread.Sleep(100);
            Assert.IsTrue(File.Exists(shown), "nothing shown");
            string file = File.ReadAllLines(shown)[0];
            FileAssert.Exists(file);
            return file;
        }

        private static string PdfText(string pdf)
        {
            // -layout keeps the columns and "-" writes the text to standard output; runs of
            // whitespace are folded to single spaces so the asserts can match across line breaks.
            using (Process p = Process.Start(new ProcessStartInfo("pdftotext", "-layout \"" + pdf + "\" -") { UseShellExecute = false, RedirectStandardOutput = true }))
            {
                string text = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                return Regex.Replace(text, @"\s+", " ");
            }
        }

        [Test]
        public void HtmlPrint_FillsCustomerTemplate_AndShowsPage()
        {
            Prepare("COMELEO");
            foreach (string file in new[] { "COMELEO.html", "COMELEO.jpg" })
                File.Copy(Repo("stubs/Server/files/COMELEO/" + file), Path.Combine(dir, "COMELEO", file));
            Orders.SelectedPrintID = id;
            Orders.Print();

            string page = File.ReadAllText(Shown());
            StringAssert.EndsWith("COMELEO_1.html", Shown());
            StringAssert.Contains("Modehaus Nord GmbH<br>", page);
            StringAssert.Contains("1.</td><td>Shirt Basic, Baumwolle", page);
            StringAssert.Contains("5 Stk x 1 = 5 Stk", page);
            // Net 5 × 19.95 = 99.75; the next line adds 19 %: 99.75 × 1.19 = 118.7025, shown as
            // 118.70 in the current culture.
            StringAssert.Contains((5 * 19.95m).ToString("#,##0.00") + " €", page);
            StringAssert.Contains((5 * 19.95 * 1.19).ToString("#,##0.00") + " €", page);
            // No @NAME@ placeholder or ">_" marker may be left unfilled.
            StringAssert.DoesNotMatch("@[A-Z0-9]+@|>_[A-Z]", page);
        }

        [Test]
        public void HtmlPrint_OwnLayoutCustomer_FillsItsTemplate_AndShowsPage()
        {
            Prepare("LORDEVAN");
            // A minimal template: customer, details and totals placeholders, with a SPLIT row
            // before and after the details line.
            File.WriteAllText(Orders.HTMLFileName, "<html>@KUNDE@\n<tr><td colspan=\"7\">SPLIT</td></tr>\n<p>@DETAILS@</p>\n"
                + "<tr><td colspan=\"7\">SPLIT</td></tr>\n@TOTALMENGE@ @TOTAL@</html>");
            File.Copy(Repo("stubs/Server/files/COMELEO/COMELEO.jpg"), Orders.JPEGFileName);
            Orders.SelectedPrintID = id;
            Orders.Print();

            string page = File.ReadAllText(Shown());
            StringAssert.EndsWith("LORDEVAN_1.html", Shown());
            StringAssert.Contains("Modehaus Nord GmbH", page);
            StringAssert.Contains("Shirt Basic", page);
            StringAssert.Contains((5 * 19.95 * 1.19).ToString("#,##0.00"), page);
        }

        /// <summary>
        /// Datei > Drucken for the customers Startup.xml names: each layout gets the data it reads, and the
        /// plain layout (PROX) takes the sizes' prices less the position and the header discount.
        /// </summary>
        [TestCase("LANVOTEC", "Shirt Basic"), TestCase("JOKER", "Shirt Basic"), TestCase("HUBERHOLDING30", "Shirt Basic"),
         TestCase("HUBERHOLDING40", "Shirt Basic"), TestCase("ALDEFEN30", "Shirt Basic"), TestCase("PROX", "-2,84 EUR 91,92 EUR"), SetCulture("de-DE")]
        public void MenuPrint_PdfCustomer_WritesReportClassPdf(string kunde, string expected)
        {
            Prepare(kunde);
            // The private ReadStartupFile is called by reflection to load the settings that
            // Startup.xml gives the customer.
            typeof(Program).GetMethod("ReadStartupFile", BindingFlags.Static | BindingFlags.NonPublic).Invoke(null, null);
            // LANVOTEC's article groups carry the article before a ">".
            Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows[0]["Artikelgruppe"] = "A100>Shirts";
            // A 5 % position discount and a 3 % order discount. For PROX: 99.75 × 0.95 = 94.7625,
            // 3 % of that is 2.84, and 94.76 − 2.84 = 91.92.
            Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows[0]["Rabatt1Value"] = 5m;
            Orders.AuftragsDataset.Tables["Auftraege"].Rows[0]["Rabatt"] = 3m;
            Assert.IsTrue(Orders.CheckPDFPrintingAvailable());
            Orders.PrintPDF(id);

            string text = PdfText(Shown());
            StringAssert.Contains("Modehaus Nord GmbH", text);
            StringAssert.Contains(expected, text);
        }

        [Test]
        public void TotalsButton_WritesTotalsPdf()
        {
            Prepare("COMELEO");
            // true ticks all three grouping levels before the handler runs.
            ClickOnOrderList("btnPrint_Click", true);

            // The product range, then the colour with its quantities per size.
            string text = PdfText(Shown());
            StringAssert.Contains("Modehaus Nord GmbH Oberteile", text);
            StringAssert.Contains("weiss 2 3", text);
        }

        [Test]
        public void OfflineButton_CrystalCustomer_HandsOrderAndSignatureToReport()
        {
            Prepare("COMELEO", "0A8A140A1E14");
            File.Copy(Repo("stubs/Server/files/COMELEO/OfflineReport/Report-COMELEO.rpt"), Path.Combine(dir, "COMELEO", "Report-COMELEO.rpt"));
            Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows[0]["Rabatt1Value"] = 5m;
            // Two assortments double the 5 pieces: 10 × 19.95 = 199.50, less 5 % = 189.525, which
            // the report shows as 189,52.
            Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows[0]["AnzahlSortimente"] = 2;
            ClickOnOrderList("btnOfflinePrint_Click");

            string text = PdfText(Shown());
            // Two assortments of 5 at 19,95 less 5 %.
            StringAssert.Contains("PosTotalPrice=189,52", text);
            StringAssert.Contains("Report-COMELEO.rpt", text);
            StringAssert.Contains("KundeName1=Modehaus Nord GmbH", text);
            StringAssert.Contains("Bezeichnung1=Shirt Basic", text);
            StringAssert.Contains("_Signature.jpg", text);
        }

        [Test]
        public void SaveLocalPdf_CrystalCustomer_DrawsSignature()
        {
            Prepare("COMELEO", "0A8A140A1E14");
            File.Copy(Repo("stubs/Server/files/COMELEO/OfflineReport/Report-COMELEO.rpt"), Path.Combine(dir, "COMELEO", "Report-COMELEO.rpt"));
            Orders.SaveLocalPDF(id);

            // Exactly one PDF with the order ID between underscores must land in the registry's
            // PDF folder.
            string[] pdfs = Directory.GetFiles(pdfDir, "*_" + id + "_*.pdf");
            Assert.AreEqual(1, pdfs.Length);
            StringAssert.Contains("Shirt Basic", PdfText(pdfs[0]));
            // The stroke from (10,10) to (20,10), four times larger: dark blue at (60,40), white above it.
            using (Bitmap signature = new Bitmap(Directory.GetFiles(Path.Combine(dir, "COMELEO"), id + "_*_Signature.jpg")[0]))
            {
                Assert.AreEqual(new Size(800, 368), signature.Size);
                Color stroke = signature.GetPixel(60, 40), paper = signature.GetPixel(60, 20);
                // The stroke must be mostly blue and the paper near white.
                Assert.IsTrue(stroke.B > 80 && stroke.R < 80, stroke.ToString());
                Assert.IsTrue(paper.R > 200 && paper.G > 200, paper.ToString());
            }
        }

        [Test]
        public void OfflineButton_PluginCustomer_WritesPluginPdf()
        {
            Prepare("JOKER");
            // The print configuration goes next to the database, replacing any copy already there.
            File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "printconfig", "JOKERprintconfig.xml"), Path.Combine(Path.GetDirectoryName(mdb), "JOKERprintconfig.xml"), true);
            // The plug-in's template path is relative to the program folder.
            Environment.CurrentDirectory = TestContext.CurrentContext.TestDirectory;
            Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows[0]["Rabatt1Value"] = 5m;
            Orders.AuftragsDataset.Tables["Auftraege"].Rows[0]["Rabatt"] = 3m;
            ClickOnOrderList("btnOfflinePrint_Click");

            // The position and then the order less their discounts, as in the order list.
            string pdf = Shown(), text = PdfText(pdf);
            File.Delete(pdf);
            StringAssert.Contains("Modehaus Nord GmbH", text);
            // 5 × 19.95 × 0.95 = 94.7625, printed as 94.76; the next line takes off the 3 % order
            // discount: 94.7625 × 0.97 = 91.92.
            StringAssert.Contains("A100 Shirt Basic 10 weiss 5 Stk " + (5 * 19.95m * 0.95m).ToString("#,##0.00") + " EUR", text);
            StringAssert.Contains("Summe 5 " + (5 * 19.95m * 0.95m * 0.97m).ToString("#,##0.00") + " EUR", text);
        }

        [Test, SetCulture("de-DE")]
        public void DetailsButton_WritesStatisticsPdf()
        {
            Prepare("COMELEO30");
            ClickOnOrderList("btnOrderDetails_Click");

            // Grouped by delivery date, then the position texts: 5 pieces worth 99,75 € cost.
            string text = PdfText(Shown());
            StringAssert.Contains("1. ( 07.01.2030 )", text);
            StringAssert.Contains(" 5 99,75 199,75 ", text);

            // Datei > Drucken in the order's positions window: the statistic of its selected positions,
            // by delivery week first.
            File.Delete(shown);
            // MainForm reads its data from the folder that holds the sample database.
            Global.DataLocation = Path.GetDirectoryName(mdb);
            typeof(Program).GetProperty("AppMainForm").SetValue(null, new MainForm());
            try
            {
                Program.AppMainForm.Show();
                // Single fails unless showing the main form opened exactly one order list as an
                // MDI child.
                AuftragsForm list = Program.AppMainForm.MdiChildren.OfType<AuftragsForm>().Single();
                // Selecting the row in the list opens the order's positions window, which must
                // then be the only OrdersForm.
                typeof(AuftragsForm).GetMethod("wcDataGridView1_DoSelectRow", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(list, new object[] { null, EventArgs.Empty });
                Program.AppMainForm.MdiChildren.OfType<OrdersForm>().Single().SelectAllPositions();
                typeof(MainForm).GetMethod("PrintSelectedOrder", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(Program.AppMainForm, new object[] { null, EventArgs.Empty });
                text = PdfText(Shown());
                StringAssert.Contains("1. ( KW 02/2030 )", text);
                StringAssert.Contains(" 5 99,75 ", text);
            }
            finally
            {
                // Closed in finally so a failed assert doesn't leave the main form open for later
                // tests.
                Program.AppMainForm.Close();
            }
        }
    }
}
