/*
 * Starts the whole program over a prepared data folder and works the order list through its grid
 * and toolbar. SetUp writes the registry settings, builds the local database under a name with a
 * "__" prefix and writes an orders file of three orders. It then starts the program and keeps the
 * main window's one order list and its grid; TearDown closes the window and disconnects. The
 * helpers select a row by customer, press toolbar buttons, send keys straight to the grid and read
 * the orders file back as saved, while Dialogs answers the message boxes an action opens.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DataStandIn;
using Microsoft.Win32;
using NUnit.Framework;
using WinComeleo.Components;

namespace WinComeleo.Tests
{
    /// <summary>
    /// The program's start over a prepared data folder: registry settings, the local database and
    /// an orders file with two orders of this representative (one signed) and one of another; then
    /// the order list in the main window.
    /// </summary>
    [TestFixture]
    public class StartTests
    {
        /// <summary>
        /// data is the folder that holds the local database and the orders file; list and grid are
        /// the order list found after start.
        /// </summary>
        private string data;
        private AuftragsForm list;
        private DataGridView grid;

        [SetUp]
        public void Start()
        {
            // Start settings for customer STARTTEST, user 1 and representative 1, written under
            // the current user's key.
            RegistryKey settings = Registry.CurrentUser.CreateSubKey(@"SOFTWARE\COMELEO systems\winCOMELEO\1.0");
            settings.SetValue("Kunde", "STARTTEST");
            settings.SetValue("BenutzerID", "1");
            settings.SetValue("VertreterID", "1");
            settings.SetValue("ServiceServerAddress", "127.0.0.1:1");
            // The download stores the user's settings (Win_Benutzer) per customer and user.
            Orders.Kunde = "STARTTEST";
            Orders.BenutzerID = 1;
            Orders.Settings.SetSetting(Orders.ProgamSettings.BildFarbenformat.ToString(), 0);
            Orders.Settings.SetSetting(Orders.ProgamSettings.EinProdBerProAuftrag.ToString(), false);
            data = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO", "winCOMELEO");
            Directory.CreateDirectory(data);
            // The old database is removed and the new one built under the "__" name; the first
            // test expects the start to produce STARTTEST.mdb from it.
            File.Delete(Path.Combine(data, "STARTTEST.mdb"));
            ServerDatabase.Build(Path.Combine(data, "__STARTTEST.mdb"));

            DataSet orders = new DataSet();
            orders.ReadXmlSchema(Path.Combine(TestContext.CurrentContext.TestDirectory, "CSDataSetV21.xsd"));
            // Pairs of representative and customer: representative 1 gets customers 1001 and 1002,
            // representative 2 gets 1003; only 1001's order carries a signature.
            foreach (int[] o in new[] { new[] { 1, 1001 }, new[] { 1, 1002 }, new[] { 2, 1003 } })
            {
                DataRow order = orders.Tables["Auftraege"].NewRow();
                order["BenutzerID"] = 1;
                order["VertreterID"] = o[0];
                order["KundenID"] = o[1];
                order["KundeName1"] = "Kunde von Vertreter " + o[0];
                order["Signatur"] = o[1] == 1001 ? "0A852805" : "";
                orders.Tables["Auftraege"].Rows.Add(order);
                DataRow position = orders.Tables["Auftragspositionen"].NewRow();
                position["AuftragsID"] = order["AuftragsID"];
                // Each plain column still null, neither computed nor auto-increment, gets a
                // default: the date, an empty string or zero of the column's type.
                foreach (DataColumn c in position.Table.Columns)
                    if (c.Expression.Length == 0 && !c.AutoIncrement && position.IsNull(c))
                        position[c] = c.DataType == typeof(DateTime) ? new DateTime(2030, 2, 1) : c.DataType == typeof(string) ? "" : Convert.ChangeType(0, c.DataType);
                position["Artikel"] = "A100";
                orders.Tables["Auftragspositionen"].Rows.Add(position);
            }
            // Written with its schema under the customer's name plus "Dataset.xml", the orders
            // file that Saved also reads back.
            orders.WriteXml(Path.Combine(data, "STARTTEST" + "Dataset.xml"), XmlWriteMode.WriteSchema);

            Program.Start(new string[0]);
            Program.AppMainForm.Show();
            // Handles pending window messages before the order list is looked up among the main
            // window's MDI children.
            Application.DoEvents();
            // Single fails the setup unless exactly one order list is open.
            list = Program.AppMainForm.MdiChildren.OfType<AuftragsForm>().Single();
            grid = (DataGridView)list.Controls.Find("wcDataGridView1", true)[0];
        }

        [TearDown]
        public void Close()
        {
            // The null check covers a start that failed before the main window was set.
            Program.AppMainForm?.Close();
            Database.Disconnect(false);
        }

        private int[] Customers()
        {
            // Customer IDs in the grid's current row order, read from the bound rows.
            return grid.Rows.Cast<DataGridViewRow>().Select(r => (int)((DataRowView)r.DataBoundItem)["KundenID"]).ToArray();
        }

        /// <summary>The orders of this representative in the orders file, as the next start reads them.</summary>
        private DataRow[] Saved()
        {
            DataSet saved = new DataSet();
            saved.ReadXml(Path.Combine(data, "STARTTEST" + "Dataset.xml"));
            // Only representative 1's orders, sorted by AuftragsID.
            return saved.Tables["Auftraege"].Select("VertreterID = 1", "AuftragsID");
        }

        private void Select(int kundenID)
        {
            // Clearing first leaves only the chosen row selected; the first row of that customer
            // is taken, and DoEvents lets the selection's handlers run.
            grid.ClearSelection();
            grid.CurrentCell = grid.Rows.Cast<DataGridViewRow>().First(r => (int)((DataRowView)r.DataBoundItem)["KundenID"] == kundenID).Cells[1];
            Application.DoEvents();
        }

        private ToolStripItem Toolbar(string button)
        {
            // The main toolbar is the one ToolStrip that is neither menu nor status strip; the
            // button is found by its text.
            return Program.AppMainForm.Controls.OfType<ToolStrip>().Single(t => !(t is MenuStrip) && !(t is StatusStrip))
                .Items.Cast<ToolStripItem>().Single(i => i.Text == button);
        }

        private void Press(Keys keys)
        {
            // Calls the grid's protected OnKeyDown directly, so its key handling runs without the
            // grid having the focus.
            typeof(WCDataGridView).GetMethod("OnKeyDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grid, new object[] { new KeyEventArgs(keys) });
        }

        [Test, Timeout(120000)]
        public void StartOpensTheOrderListWithTheRepresentativesOrders()
        {
            Assert.IsTrue(File.Exists(Path.Combine(data, "STARTTEST.mdb")), "the new download is taken over");
            // Order 1003 belongs to representative 2 and is not listed.
            CollectionAssert.AreEqual(new[] { 1001, 1002 }, Customers());
            Assert.AreEqual("Kunde von Vertreter 1", ((DataRowView)grid.Rows[1].DataBoundItem)["KundeName1"]);
            Assert.IsNotEmpty(Orders.LangArr[39], "language texts from the local database");
            Assert.IsTrue(Toolbar("Neu").Enabled, "the grid has the focus");
            CollectionAssert.AreEqual(new[] { "Produktbereich", "Artikelgruppe", "Farbe" }, new[] { 1, 2, 3 }.Select(i => list.Controls.Find("chkFilter" + i, true)[0].Text), "the totals' level captions");
            // As Application.Exit does at the restart after a download: the main window goes with an order selected.
            Select(1001);
            Program.AppMainForm.Dispose();
        }

        [Test, Timeout(120000)]
        public void OrderList_DeletesCopiesAndPastesOrders_ButNoSignedOne_AndSavesTheOrdersFile()
        {
            Select(1001);
            // The delete asks for a confirmation, answered with OK; the signed order stays anyway.
            new Dialogs().ThenAnswer("OK").Run(() => Toolbar("Löschen").PerformClick(), Program.AppMainForm);
            CollectionAssert.AreEqual(new[] { 1001, 1002 }, Customers(), "a signed order is not deleted");

            Select(1002);
            Press(Keys.Control | Keys.C);
            // Pasting asks a question, answered with Yes, and the new order must already be in the
            // orders file.
            new Dialogs().ThenAnswer("Yes").Run(() => Press(Keys.Control | Keys.V), Program.AppMainForm);
            CollectionAssert.AreEqual(new[] { 1001, 1002, 1002 }, Saved().Select(r => (int)r["KundenID"]), "the pasted order is saved");

            // The middle row: the grid's selection moves on while it goes; no order has extra delivery dates yet.
            File.Delete(Path.Combine(data, "STARTTEST" + "zusatzLieferTermine.xml"));
            Select(1002);
            // Select takes the first 1002 row, the original; once it is gone, Saved's second row
            // is the pasted order.
            new Dialogs().ThenAnswer("OK").Run(() => Toolbar("Löschen").PerformClick(), Program.AppMainForm);
            DataRow[] saved = Saved();
            CollectionAssert.AreEqual(new[] { 1001, 1002 }, saved.Select(r => (int)r["KundenID"]), "the copied order is deleted from the orders file");
            // The pasted order still has one position of its own.
            Assert.AreEqual(1, saved[1].Table.DataSet.Tables["Auftragspositionen"].Select("AuftragsID = " + saved[1]["AuftragsID"]).Length, "the pasted order has the copied position");
            // All of representative 1's orders share this name, so this checks that the totals
            // show an order again after the deletion.
            Assert.AreEqual("Kunde von Vertreter 1", list.Controls.Find("lblCustomer", true)[0].Text, "the totals show the order then selected");
        }
    }
}
