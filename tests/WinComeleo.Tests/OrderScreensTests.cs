/*
 * Drives the order screens directly on their forms. It covers creating an order by picking a
 * customer, editing and checking its header, and sending orders to a server database, including
 * the batch send and the signature rule. SetUp opens an order store in a temp folder, sets the
 * user, representative and two order types, clears settings, and supplies an in-memory customer
 * table. Sending tests also build a server database that Query reads back. Modal dialogs are
 * answered through the Dialogs helper. Save and Send report failure with a non-null result and
 * success with null.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using DataStandIn;
using NUnit.Framework;
using WinComeleo;
using WinComeleo.Utils;

namespace WinComeleo.Tests
{
    /// <summary>New order (PartnerForm), header (Kunde), sending (UploadForm) and the signature format.</summary>
    [TestFixture]
    public class OrderScreensTests
    {
        private string dir;
        private DataTable customers;

        [SetUp]
        public void SetUp()
        {
            dir = Path.Combine(Path.GetTempPath(), "wc-orders-" + Guid.NewGuid().ToString("N"));
            // This per-customer subfolder receives the report layout.
            Directory.CreateDirectory(Path.Combine(dir, "TEST"));
            Orders.Kunde = "TEST";
            Orders.BenutzerID = 7;
            Orders.VertreterID = 1;
            Orders.LangArr = new string[10000];
            Orders.LangArrLang = "GE";
            // The saved orders file ends up in this folder, as the new-order test reads it from
            // here.
            Sample.OpenOrders(dir);
            // A sent order is saved as a PDF (the customer's Crystal Reports layout) into the PDF folder.
            Global.RegWrite("PDFPrintingFolder", dir);
            // The layout is taken from the server's sample files and named after the customer.
            File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../../stubs/Server/files/COMELEO/OfflineReport/Report-COMELEO.rpt"), Path.Combine(dir, "TEST", "Report-TEST.rpt"));
            // Two order types; the header test picks the second by index.
            Orders.AuftragsArten = new Dictionary<int, AuftragsArt> { { 1, new AuftragsArt { AuftragsArtID = 1, AuftragsArtText = "Sofortauftrag" } }, { 2, new AuftragsArt { AuftragsArtID = 2, AuftragsArtText = "Terminauftrag" } } };
            Database.DataSource.Settings.Clear();

            customers = new DataTable("Kunden");
            customers.Columns.Add("KundenID", typeof(int));
            customers.Columns.Add("Rabatt", typeof(decimal));
            // Columns a row does not give stay null.
            foreach (string c in new[] { "Suchname", "Name1", "Ort", "Waehrung", "LieferName1", "LieferStrasse", "LieferOrt", "Strasse", "RechnungName1", "RechnungStrasse", "RechnungOrt", "KundenText01" })
                customers.Columns.Add(c);
            // Customer 1001 has two rows that differ only in delivery address, giving the header
            // two addresses to choose from. Customer 2002 carries a discount of 3.
            customers.Rows.Add(1001, 0m, "MODEHAUS NORD", "Modehaus Nord GmbH", "Hamburg", "EUR", "Modehaus Nord Lager", "Billstraße 80", "Hamburg");
            customers.Rows.Add(1001, 0m, "MODEHAUS NORD", "Modehaus Nord GmbH", "Hamburg", "EUR", "Filiale Altona", "Ottenser Hauptstraße 1", "Hamburg");
            customers.Rows.Add(2002, 3m, "MODE GRAZ", "Mode Graz", "Graz", "EUR");
            Orders.CurrentCustomers = customers;
        }

        [TearDown]
        public void TearDown()
        {
            Environment.SetEnvironmentVariable("SERVER_DATABASE_FOLDER", null);
            Directory.Delete(dir, true);
        }

        private DataRow Order(int id)
        {
            // Returns the first order row with this id and throws if there is none.
            return Orders.AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + id)[0];
        }

        private void AddPosition(int auftragsID, int me01)
        {
            DataRow p = Orders.AuftragsDataset.Tables["Auftragspositionen"].NewRow();
            // As PositionForm saves a position: every number is set.
            foreach (DataColumn c in p.Table.Columns)
                if (!c.ReadOnly && !c.AutoIncrement && (c.DataType == typeof(int) || c.DataType == typeof(decimal)))
                    p[c] = 0;
            p["AuftragsID"] = auftragsID;
            p["Artikel"] = "1000-BLAU";
            // The quantity goes into ME01, and the other eighteen quantity columns are zero.
            for (int i = 1; i <= 19; i++)
                p["ME" + i.ToString("00")] = i == 1 ? me01 : 0;
            // Deliverable from today until today.
            p["LfzAb"] = p["LfzBis"] = DateTime.Today;
            Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows.Add(p);
        }

        [Test]
        public void NewOrder_FoundCustomerTakenIntoHeader_ListedForUserAndSaved_ButRemovedWhenHeaderCancelled()
        {
            // The first pass accepts the header and the second cancels it; both create an order
            // for the same customer.
            foreach (bool cancel in new[] { false, true })
            {
                PartnerForm partner = new PartnerForm { NewOrder = true };
                partner.Show();
                // The lower-case search text matches exactly one customer row.
                partner.txtSearch.Text = "graz";
                Assert.AreEqual(1, partner.gridCustomers.Rows.Count);
                // Dialogs answers the Kunde header dialog that accepting the partner form opens.
                new Dialogs().Then<Kunde>(k => (cancel ? k.CancelButton : k.AcceptButton).PerformClick()).Run(() => partner.AcceptButton.PerformClick(), partner);
            }

            // Single succeeds only if the cancelled order was removed again.
            DataRow order = Orders.AuftragsDataset.Tables["Auftraege"].Rows.Cast<DataRow>().Single();
            Assert.AreEqual(2002, order["KundenID"]);
            Assert.AreEqual("Mode Graz", order["KundeName1"]);
            // The order is listed for user 7 and representative 1.
            Assert.AreEqual(1, new DataView(Orders.AuftragsDataset.Tables["Auftraege"], "BenutzerID = 7 AND VertreterID = 1", "", DataViewRowState.CurrentRows).Count);
            DataSet saved = new DataSet();
            saved.ReadXml(Path.Combine(dir, "TESTDataset.xml"));
            Assert.AreEqual(1, saved.Tables["Auftraege"].Rows.Count, "the cancelled order is not in the orders file");
        }

        [Test]
        public void Header_SavesFieldsAndChosenDeliveryAddress()
        {
            // Creates an order from customer 1001's first row; the returned id opens its header.
            int id = PartnerForm.CreateOrder(customers.Rows[0]);
            using (Kunde header = new Kunde(id, true))
            {
                header.txtKundenauftrag.Text = "PO-77";
                header.txtRabatt.Text = "5";
                // Index 1 picks the second delivery address, which comes from the customer's
                // second row.
                header.cboLieferadresse.SelectedIndex = 1;
                header.cboAuftragsart.SelectedIndex = 1;
                // Null means the header was saved without complaint.
                Assert.IsNull(header.Save());
            }
            Assert.AreEqual("PO-77", Order(id)["Kundenauftrag"]);
            // Order type index 1 is the second entry, and its text is stored with the order.
            Assert.AreEqual("Terminauftrag", Order(id)["AuftragsartText"]);
            Assert.AreEqual(5m, Order(id)["Rabatt"]);
            Assert.AreEqual("Ottenser Hauptstraße 1", Order(id)["LieferStrasse"]);
        }

        [Test]
        public void Header_RefusesDiscountOver100AndDatesReversed_AndKeepsTypeOnceOrderHasPositions()
        {
            int id = PartnerForm.CreateOrder(customers.Rows[0]);
            AddPosition(id, 2);
            using (Kunde header = new Kunde(id, true))
            {
                // Once the order has a position, its type cannot be changed.
                Assert.IsFalse(header.cboAuftragsart.Enabled);
                header.txtKundenauftrag.Text = "changed";
                // A discount above 100 makes Save refuse.
                header.txtRabatt.Text = "100,5";
                Assert.IsNotNull(header.Save());
                header.txtRabatt.Text = "10";
                // An end date one day before the start date is refused too.
                header.dtpTerminBis.Value = header.dtpTerminAb.Value.AddDays(-1);
                Assert.IsNotNull(header.Save());
            }
            // Neither refused save stored the changed field.
            Assert.AreEqual("", Order(id)["Kundenauftrag"]);
        }

        private string ServerDatabaseFile()
        {
            string folder = Path.Combine(dir, "server");
            // The ServerDatabase helper and ServerConnection work in the folder this variable
            // names; TearDown clears it.
            Environment.SetEnvironmentVariable("SERVER_DATABASE_FOLDER", folder);
            string file = Path.Combine(folder, "CSTEST.sqlite");
            ServerDatabase.Build(file);
            using (ServerConnection connection = new ServerConnection("Initial Catalog=CSTEST"))
            {
                connection.Open();
                // Adds a positions table with the four columns the tests query, unless the built
                // database already has one.
                new StandInCommand<StandInReader>("CREATE TABLE IF NOT EXISTS Auftragspositionen (BenutzerID int, AuftragsID int, Artikel nvarchar(30), ME01 int)", connection).ExecuteNonQuery();
            }
            return file;
        }

        private DataTable Query(string file, string sql)
        {
            DataTable result = new DataTable();
            // Always reads the CSTEST catalog that ServerDatabaseFile built.
            using (ServerConnection connection = new ServerConnection("Initial Catalog=CSTEST"))
            {
                new StandInAdapter<StandInCommand<StandInReader>>(sql, connection).Fill(result);
            }
            return result;
        }

        [Test]
        public void Send_WritesOrderAndPositionsToServer_AndMarksOrderSent()
        {
            string file = ServerDatabaseFile();
            int id = PartnerForm.CreateOrder(customers.Rows[0]);
            AddPosition(id, 3);
            AddPosition(id, 5);

            // Null means the send succeeded; the last argument is the signature, and there is none
            // here.
            Assert.IsNull(UploadForm.Send(id, "einkauf@nord.example", "040 1", null));

            Assert.AreEqual(1, Query(file, "SELECT * FROM Auftraege WHERE BenutzerID = 7 AND AuftragsID = " + id).Rows.Count);
            // Sorted by ME01, so the two positions come back as 3, then 5.
            DataTable positions = Query(file, "SELECT * FROM Auftragspositionen WHERE BenutzerID = 7 AND AuftragsID = " + id + " ORDER BY ME01");
            CollectionAssert.AreEqual(new[] { 3, 5 }, positions.Rows.Cast<DataRow>().Select(r => Convert.ToInt32(r["ME01"])));
            Assert.AreEqual(UploadForm.StatusSent, Order(id)["StatusID"]);
            Assert.AreEqual("einkauf@nord.example", Order(id)["KundeEmail"]);
            Assert.AreEqual("", Order(id)["Signatur"]);
            // The sent order's PDF and its data file, in the PDF folder.
            Assert.AreEqual(1, Directory.GetFiles(dir, "1_1001_" + id + "_*.pdf").Length);
            Assert.AreEqual(1, Directory.GetFiles(dir, "1_1001_" + id + "_*_Dataset.xml").Length);
        }

        /// <summary>The order list's "Senden" with several orders: one dialog sends them all, also where no PDF can be made.</summary>
        [Test]
        public void SendButton_Batch_SendsEveryOrder_EvenWithoutPdf()
        {
            string file = ServerDatabaseFile();
            // Without the customer's report layout, no PDF can be made.
            File.Delete(Path.Combine(dir, "TEST", "Report-TEST.rpt"));
            // These are orders for two different customers, 1001 and 2002.
            List<int> ids = new List<int> { PartnerForm.CreateOrder(customers.Rows[0]), PartnerForm.CreateOrder(customers.Rows[2]) };
            ids.ForEach(id => AddPosition(id, 2));
            UploadForm upload = new UploadForm { OrdersList = ids };

            // The upload dialog is accepted by its own button, and ShowDialog must then return OK.
            new Dialogs().Then<UploadForm>(f => f.AcceptButton.PerformClick()).Run(() => Assert.AreEqual(System.Windows.Forms.DialogResult.OK, upload.ShowDialog()), null);

            foreach (int id in ids)
            {
                Assert.AreEqual(1, Query(file, "SELECT * FROM Auftragspositionen WHERE BenutzerID = 7 AND AuftragsID = " + id).Rows.Count);
                Assert.AreEqual(UploadForm.StatusSent, Order(id)["StatusID"]);
                // The customer part of the name differs between the orders, so it is matched by a
                // wildcard.
                Assert.AreEqual(1, Directory.GetFiles(dir, "1_*_" + id + "_*_Dataset.xml").Length);
            }
        }

        [Test]
        public void Send_RefusesEmptyOrUnsignedWhereSignatureNeeded_SignsAndKeepsFirstSignature()
        {
            string file = ServerDatabaseFile();
            // Rows take the name, then the value; this one makes a signature required.
            Database.DataSource.Settings.Rows.Add("SignatureNeeded", "1");
            int id = PartnerForm.CreateOrder(customers.Rows[0]);
            // The send is refused for having no positions, even though a signature is given.
            Assert.IsNotNull(UploadForm.Send(id, null, null, "0A851405"), "no positions");
            AddPosition(id, 1);

            Assert.IsNotNull(UploadForm.Send(id, null, null, null));
            // A refused send writes nothing to the server and does not mark the order sent.
            Assert.AreEqual(0, Query(file, "SELECT * FROM Auftraege WHERE AuftragsID = " + id).Rows.Count);
            Assert.AreNotEqual(UploadForm.StatusSent, Order(id)["StatusID"]);

            Assert.IsNull(UploadForm.Send(id, null, null, "0A851405"));
            // A later send with another signature still succeeds but does not replace the stored
            // one.
            Assert.IsNull(UploadForm.Send(id, null, null, "FFFFFFFF"));
            Assert.AreEqual("0A851405", Order(id)["Signatur"]);
        }
    }
}
