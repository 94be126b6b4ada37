/*
 * Each test gets a fresh temp folder, a freshly built sample database and its connection, and
 * static Orders state for one customer and representative. It also gets an empty in-memory
 * settings table that tests fill with rows to switch behaviour on. Non-public members of
 * DownloadForm are reached through reflection. TearDown deletes the sample database and the
 * folder, and clears the server folder variable that one test sets.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using DataStandIn;
using Microsoft.Win32;
using NUnit.Framework;
using WinComeleo.Utils;

namespace WinComeleo.Tests
{
    /// <summary>The article look-ups of Database over the sample database as the local one, the direct
    /// download of a table (DownloadForm.GetTable), and the settings of Orders.GetSettingString.</summary>
    [TestFixture, Timeout(60000)]
    public class DataTests
    {
        private string dir, mdb;
        /// <summary>
        /// Order type 2, whose articles are read from Win_Artikel; every article query here gets
        /// it.
        /// </summary>
        private readonly AuftragsArt art = new AuftragsArt { AuftragsArtID = 2, ClientArtikelTable = "Win_Artikel" };
        /// <summary>
        /// These are the first and last day of one year, a range that holds the delivery dates the
        /// dates test names.
        /// </summary>
        private static readonly DateTime Jan = new DateTime(2030, 1, 1), Dec = new DateTime(2030, 12, 31);

        [SetUp]
        public void SetUp()
        {
            // A new folder per test, so leftovers of one test cannot affect the next.
            dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "wc-data-" + Guid.NewGuid().ToString("N"))).FullName;
            Orders.Kunde = "DATEST";
            Orders.VertreterID = 1;
            Orders.LangArr = new string[10000];
            Orders.LangArrLang = "GE";
            // The extensions table starts empty with three columns; the dates test adds one row to
            // it.
            Orders.AuftragserweiterungenDataset = new DataSet();
            DataTable extensions = Orders.AuftragserweiterungenDataset.Tables.Add("Auftragserweiterungen");
            extensions.Columns.Add("AuftragsID", typeof(int));
            extensions.Columns.Add("ErweiterungsName");
            extensions.Columns.Add("ErweiterungsWert");
            Orders.Settings.SetSetting(Orders.ProgamSettings.EinProdBerProAuftrag.ToString(), false);
            // Settings rows from an earlier test are removed, and tests add their own.
            Database.DataSource.Settings.Clear();
            mdb = Sample.BuildDatabase(Orders.Kunde);
            Database.Connect(Orders.Kunde);
        }

        [TearDown]
        public void TearDown()
        {
            Sample.DeleteDatabase(mdb);
            Environment.SetEnvironmentVariable("SERVER_DATABASE_FOLDER", null);
            Directory.Delete(dir, true);
        }

        private static string[] Column(DataSet ds, string column)
        {
            // For the Artikel column the color number is appended, so article A100 in color 10
            // reads A100/10. Other columns are given as they are.
            return ds.Tables[0].Rows.Cast<DataRow>().Select(r => r[column] + (column == "Artikel" ? "/" + r["Farbnummer"] : "")).ToArray();
        }

        [Test]
        public void Filters_ListTheDistinctValuesOfTheLevelAbove()
        {
            // Each filter list holds an empty entry besides the distinct values.
            CollectionAssert.AreEquivalent(new[] { "Damen", "Herren", "" }, Database.GetFilter1(-1, art, "", Jan, Dec, 1));
            CollectionAssert.AreEquivalent(new[] { "Hosen", "" }, Database.GetFilter1(2, art, "", Jan, Dec, 1));
            CollectionAssert.AreEquivalent(new[] { "Hosen", "" }, Database.GetFilter2(-1, art, "Herren", "", Jan, Dec, 1));
            CollectionAssert.AreEquivalent(new[] { "Sommer", "" }, Database.GetFilter3(-1, art, "Damen", "Shirts", "", Jan, Dec, 1));
        }

        [Test]
        public void Barcode_NotAnArticlesOwn_IsFoundThroughArtikelEAN()
        {
            // Distinct, because a barcode look-up can return several rows of the same article and
            // color.
            CollectionAssert.AreEqual(new[] { "B200/30" }, Column(Database.GetArticlesFromBarcode(art, "4000000000031"), "Artikel").Distinct());
        }

        [Test]
        public void DateLimitedQueries_HonourTheirDates()
        {
            // Articles deliverable on the order's first date; A100 from 07.01. to 29.03.2030, B200 from 01.04. to 28.06.2030.
            CollectionAssert.AreEqual(new[] { "A100/10", "A100/20" }, Column(Database.GetArtikelByArtikelgruppe(art, "", 1, "", "", new DateTime(2030, 3, 29), Dec, 1001, 1), "Artikel"));
            // A header time frame: filters of the articles deliverable within it.
            CollectionAssert.AreEquivalent(new[] { "Herren", "" }, Database.GetFilter1(-1, art, "TerminTimeframed", new DateTime(2030, 3, 30), new DateTime(2030, 4, 1), 1));
            // Positions of an order whose header date is checked keep to its frame.
            Orders.AuftragserweiterungenDataset.Tables[0].Rows.Add(1, "KopfterminChecked", "True");
            // With the header date checked, no shirt position falls inside the frame, so no rows
            // come back.
            Assert.AreEqual(0, Database.GetArtikelBy2Filtern(1, art, "Damen", "Shirts", "", "", new DateTime(2030, 3, 30), Dec, 1).Tables[0].Rows.Count);
            // With the setting KopfTerminAbFilter a frame's start alone counts: nothing is deliverable from 01.12.2029.
            DataRow setting = Database.DataSource.Settings.NewRow();
            setting["SettingName"] = "KopfTerminAbFilter";
            setting["SettingValue"] = "1";
            Database.DataSource.Settings.Rows.Add(setting);
            // Only the empty entry remains.
            CollectionAssert.AreEquivalent(new[] { "" }, Database.GetFilter3(-1, art, "Damen", "Shirts", "TerminTimeframed", new DateTime(2029, 12, 1), Dec, 1));
        }

        [Test]
        public void CustomerArticleLookups_LeaveTheSharedConnectionToTheOthers()
        {
            // As PositionForm does for a customer's article numbers.
            Database.getVerbandsIDforArticleNumber(1001);
            // After these two look-ups, the settings load below must still read rows through the
            // shared connection.
            Database.getKundenartikelFromDB(0);
            Database.LoadSettingsAndTexts();
            Assert.Greater(Database.DataSource.Settings.Rows.Count, 0);
        }

        [Test]
        public void DirectDownload_CopiesATableWhole()
        {
            string server = Path.Combine(dir, "server");
            // The ServerDatabase helper and the server connection use the folder this variable
            // names; TearDown clears it again.
            Environment.SetEnvironmentVariable("SERVER_DATABASE_FOLDER", server);
            ServerDatabase.Build(Path.Combine(server, "CSDLTEST.sqlite"));
            // The registry's customer becomes DLTEST, matching the database names used here.
            Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString).SetValue("Kunde", "DLTEST");
            Orders.ServerAddress = "127.0.0.1";
            Orders.ServerPort = "1433";
            Orders.SpecialTables = Orders.OptionalTables = new string[0]; // as Startup.xml gives them
            Orders.Location = dir;
            string local = Path.Combine(dir, "__DLTEST.mdb");
            // The local database starts as a copy of the template file, named after the customer.
            File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "wincomeleo._"), local);
            // The articles of a representative chosen besides the main one, and the main one (with a bit column).
            string[,] tables = { { "Win_Artikel", "SELECT * FROM Win_Artikel WHERE BenutzerID = @BenutzerID  AND (VertreterID = 2 )" },
                { "Vertreter", "SELECT * FROM Win_Vertreter WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID AND Gewaehlt = 1" } };

            // Each pass copies one table, then compares the server's rows with the local copy.
            for (int t = 0; t < 2; t++)
            {
                // GetTable is non-public and reports success with true. Its arguments are two ids
                // of 1, the customer, the table and its query.
                using (DownloadForm form = new DownloadForm())
                    Assert.AreEqual(true, typeof(DownloadForm).GetMethod("GetTable", BindingFlags.Instance | BindingFlags.NonPublic)
                        .Invoke(form, new object[] { 1, 1, "DLTEST", tables[t, 0], tables[t, 1] }));

                DataTable expected = new DataTable(), copied = new DataTable();
                // The server rows are read with the query's parameters replaced by 1, the values
                // GetTable received.
                using (ServerConnection c = new ServerConnection("Initial Catalog=CSDLTEST"))
                    new StandInAdapter<StandInCommand<StandInReader>>(tables[t, 1].Replace("@BenutzerID", "1").Replace("@VertreterID", "1"), c).Fill(expected);
                using (JetConnection c = new JetConnection("Data Source=" + local))
                    new StandInAdapter<StandInCommand<StandInReader>>("SELECT * FROM " + tables[t, 0], c).Fill(copied);
                // Three article rows of representative 2, then one row of the main representative.
                Assert.AreEqual(new[] { 3, 1 }[t], copied.Rows.Count);
                CollectionAssert.AreEqual(expected.Columns.Cast<DataColumn>().Select(c => c.ColumnName), copied.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
                // Rows are compared by position, so both sides must come back in the same order.
                for (int r = 0; r < expected.Rows.Count; r++)
                    for (int c = 0; c < expected.Columns.Count; c++)
                    {
                        object value = expected.Rows[r][c], copy = copied.Rows[r][c];
                        // Dates and strings must match exactly, and numbers are compared as
                        // decimals. A value true on one side and 1 on the other both give 1.
                        if (value is DateTime || value is string)
                            Assert.AreEqual(value, copy, expected.Columns[c].ColumnName);
                        else
                            Assert.AreEqual(Convert.ToDecimal(value), Convert.ToDecimal(copy), expected.Columns[c].ColumnName);
                    }
            }
        }

        [Test]
        public void DownloadStart_WithNoRepresentativeTicked_DoesNothing()
        {
            // One representative row is added, left unticked.
            using (DownloadForm form = new DownloadForm())
            {
                ((System.Windows.Forms.ListView)typeof(DownloadForm).GetField("ListViewVertreter", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form))
                    .Items.Add(new System.Windows.Forms.ListViewItem(new[] { "Hans Vertreter", "3", "hv@example.org" }));
                // The test passes if the click handler returns without throwing.
                typeof(DownloadForm).GetMethod("button2_Click", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { null, EventArgs.Empty });
            }
        }

        [Test]
        public void SettingString_ConvertsToTheDefaultsType_ElseGivesTheDefault()
        {
            DataTable settings = Database.DataSource.Settings;
            // The first name carries surrounding spaces, and Zoom and Bad hold text that must be
            // converted to int.
            foreach (string[] s in new[] { new[] { " ShowRabatt ", "1" }, new[] { "FullscreenMode", "true" }, new[] { "Zoom", "7" }, new[] { "Bad", "x" }, new[] { "FilterColumn1Name", "Farbe" } })
            {
                DataRow row = settings.NewRow();
                row["SettingName"] = s[0];
                row["SettingValue"] = s[1];
                settings.Rows.Add(row);
            }

            // The name is found despite the stored spaces, and the value 1 gives true.
            Assert.AreEqual(true, Orders.GetSettingString("ShowRabatt", false));
            Assert.AreEqual(false, Orders.GetSettingString("FullscreenMode", true), "only \"1\" is true");
            // The text 7 is converted to the default's type, int.
            Assert.AreEqual(7, Orders.GetSettingString("Zoom", 0));
            Assert.AreEqual(3, Orders.GetSettingString("Bad", 3), "unconvertible");
            Assert.AreEqual("Farbe", Orders.GetSettingString("FilterColumn1Name", "Artikelgruppe"));
            // With no such row, the default comes back.
            Assert.AreEqual("Artikelgruppe", Orders.GetSettingString("FilterColumn2Name", "Artikelgruppe"), "missing");

            bool exists = true;
            // The overload with ref compares names as stored, so the padded name is not found and
            // exists becomes false.
            Assert.AreEqual(false, Orders.GetSettingString("ShowRabatt", false, ref exists), "names compared untrimmed");
            Assert.IsFalse(exists);
            // Found this time, so exists is set back to true.
            Assert.AreEqual(7, Orders.GetSettingString("Zoom", 0, ref exists));
            Assert.IsTrue(exists);
            // Unlike the shorter overload, this one lets the conversion error escape.
            Assert.Throws<FormatException>(() => Orders.GetSettingString("Bad", 3, ref exists));
        }
    }
}
