/*
 * Checks the order rules in a fresh setup per test: its own temporary data folder, empty orders in
 * the orders-file layout, fixed settings and a newly built local database for customer RLTEST, all
 * removed again in TearDown. Order and Position add rows straight to the shared orders dataset,
 * and Sql writes extra tables into the local database through its own connection. So each test
 * first arranges data and then calls the Orders methods or opens the order list. One test changes
 * the static discount logic on Global, and TearDown resets it.
 */
using System;
using System.Data;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using DataStandIn;
using NUnit.Framework;
using WinComeleo.Components;
using WinComeleo.Utils;

namespace WinComeleo.Tests
{
    /// <summary>Discounts, price and customer-discount look-up over the sample database as the local one,
    /// the orders file read back, and the order list's totals tree with its totals per size.</summary>
    [TestFixture, Timeout(60000)]
    public class RulesTests
    {
        /// <summary>
        /// dir is this test's own temporary folder; mdb is the database file built for it, deleted
        /// in TearDown.
        /// </summary>
        private string dir, mdb;

        [SetUp]
        public void SetUp()
        {
            // A new GUID names the folder, so no test reuses a folder left by another.
            dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "wc-rules-" + Guid.NewGuid().ToString("N"))).FullName;
            Orders.Kunde = "RLTEST";
            Orders.BenutzerID = 1;
            Orders.VertreterID = 1;
            Orders.LangArr = new string[10000];
            Orders.LangArr[168] = "PLZ/Ort";
            Orders.LangArrLang = "GE";
            Sample.OpenOrders(dir);
            // Cleared first, so settings left by an earlier test do not carry over; only the two
            // set next are fixed here.
            Database.DataSource.Settings.Clear();
            Orders.Settings.SetSetting(Orders.ProgamSettings.EinProdBerProAuftrag.ToString(), false);
            Orders.Settings.SetSetting(Orders.ProgamSettings.BildFarbenformat.ToString(), 4);
            // The database file is built before Connect, which opens it by the customer's name.
            mdb = Sample.BuildDatabase(Orders.Kunde);
            Database.Connect(Orders.Kunde);
        }

        [TearDown]
        public void TearDown()
        {
            // PositionDiscount changes these statics; resetting them keeps later tests on the "PR"
            // logic with no header discount.
            Global.strKopfRabattLogik = "PR";
            Global.decKopfRabatt = 0;
            // The database goes first: DeleteDatabase disconnects before deleting the file and its
            // -wal and -shm companions, then the folder is removed.
            Sample.DeleteDatabase(mdb);
            Directory.Delete(dir, true);
        }

        private static void Sql(string sql)
        {
            // The same path Sample.BuildDatabase uses, so statements reach the connected test
            // database; each call opens and closes its own connection.
            using (JetConnection connection = new JetConnection("Data Source=" + Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO", "winCOMELEO", Orders.Kunde + ".mdb")))
            {
                connection.Open();
                // Meant for table creation and inserts; no result is read.
                new StandInCommand<StandInReader>(sql, connection).ExecuteNonQuery();
            }
        }

        /// <summary>
        /// An order for customer 1001 of user and representative 1, the same IDs SetUp sets on
        /// Orders, with the given price list and a header discount in percent.
        /// </summary>
        private static void Order(int id, string priceList, decimal discount)
        {
            DataRow order = Orders.AuftragsDataset.Tables["Auftraege"].NewRow();
            order["AuftragsID"] = id;
            order["BenutzerID"] = 1;
            order["VertreterID"] = 1;
            order["KundenID"] = 1001;
            order["KundeName1"] = "Modehaus Nord GmbH";
            order["KundePreisliste"] = priceList;
            order["KundeWaehrung"] = "EUR";
            order["Rabatt"] = discount;
            Orders.AuftragsDataset.Tables["Auftraege"].Rows.Add(order);
        }

        /// <summary>A position: quantities and prices per size as pairs (size, quantity, price), the first discount in percent.</summary>
        private static DataRow Position(int order, string range, string group, string colour, decimal ek, int sets, decimal discount, params int[] sizes)
        {
            DataRow p = Orders.AuftragsDataset.Tables["Auftragspositionen"].NewRow();
            p["AuftragsID"] = order;
            p["ProduktbereichText"] = range;
            // Article group and article get the same value.
            p["Artikelgruppe"] = p["Artikel"] = group;
            p["Farbe"] = colour;
            p["EKPreis"] = ek;
            p["AnzahlSortimente"] = sets;
            p["LfzAb"] = p["LfzBis"] = new DateTime(2030, 2, 1);
            string[] labels = { "S", "M", "L", "XL", "XXL" };
            // All 19 sizes are set first: labels S to XXL for sizes 1 to 5, empty beyond, zero
            // quantity and price, so sizes not passed are zero rather than null.
            for (int i = 1; i <= 19; i++)
            {
                p["GR" + i.ToString("00")] = i <= labels.Length ? labels[i - 1] : "";
                p["ME" + i.ToString("00")] = 0;
                p["PR" + i.ToString("00")] = 0m;
            }
            // Each triple is size number, quantity, price: 1, 2, 10, 2, 4, 12 puts 2 pieces at 10
            // in ME01/PR01 and 4 at 12 in ME02/PR02. Prices come from ints, so only whole prices
            // can be given.
            for (int i = 0; i < sizes.Length; i += 3)
            {
                p["ME" + sizes[i].ToString("00")] = sizes[i + 1];
                p["PR" + sizes[i].ToString("00")] = (decimal)sizes[i + 2];
            }
            // Only the first of the five discounts carries the value; the other four are zero.
            for (int i = 1; i <= 5; i++)
                p["Rabatt" + i + "Value"] = i == 1 ? discount : 0m;
            Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows.Add(p);
            return p;
        }

        [Test]
        public void PositionDiscount_FollowsTheDiscountLogic()
        {
            // (2 x 10 + 4 x 12) x 3 sets + 6 pieces x 3 sets x EK 5 = 294
            ArtikelsListItem item = new ArtikelsListItem { ME01 = 2, PR01 = 10m, ME02 = 4, PR02 = 12m, EKPreis = 5m, AnzahlSortimente = 3, Rabatt1 = new Rabatt("PR", "Mengenrabatt", 10m), Rabatt3 = new Rabatt("SR", "Sonderrabatt", 5m) };
            // "PR" adds the position discounts, 10 + 5 = 15 %, so 294 × 0.85 = 249.9.
            Global.strKopfRabattLogik = "PR";
            item.berechneGesamtPositionsrabattInProzent();
            // A second call must give the same result: the discount is recomputed from the total,
            // not applied again on top.
            item.berechneGesamtPositionsrabattInProzent();
            Assert.AreEqual(294m * 0.85m, item.TotalWertMitPositionsrabatt, "position discounts added, once");

            // With "KR" only the 20 % header discount counts; the position's 15 % is left out.
            Global.strKopfRabattLogik = "KR";
            Global.decKopfRabatt = 20m;
            item.berechneGesamtPositionsrabattInProzent();
            Assert.AreEqual(294m * 0.8m, item.TotalWertMitPositionsrabatt, "header discount alone");

            // "0" applies no discount at all.
            Global.strKopfRabattLogik = "0";
            item.berechneGesamtPositionsrabattInProzent();
            Assert.AreEqual(294m, item.TotalWertMitPositionsrabatt);
        }

        [Test]
        public void Prices_OfTheCustomersList_ElseOfTheOrderTypesDefault()
        {
            // The trailing spaces in "B " and in "A100 " are deliberate: the look-up must find the
            // prices regardless. Order 2's list "Z" is expected to give the prices of the order
            // type's default list "A".
            Order(1, "B ", 0);
            Order(2, "Z", 0);
            AuftragsArt art = new AuftragsArt { ClientPreislisteTable = "Win_ArtikelPreislisten", ClientPreislisteVKTable = "Win_ArtikelPreislistenVK", DefaultKundePreisliste = "A" };
            ArtikelsListItem item = new ArtikelsListItem { Artikel = "A100 " };

            Assert.AreEqual(17.95m, Convert.ToDecimal(Orders.GetPrices(item, art, 1).Tables[0].Rows[0]["PR01"]));
            Assert.AreEqual(19.95m, Convert.ToDecimal(Orders.GetPrices(item, art, 2).Tables[0].Rows[0]["PR01"]));
            // GetPricesVK takes the article as a string plus the order ID, here for today's date.
            Assert.AreEqual(35.95m, Convert.ToDecimal(Orders.GetPricesVK("A100", art, 1, DateTime.Today).Tables[0].Rows[0]["VK01"]));
            Assert.AreEqual(39.95m, Convert.ToDecimal(Orders.GetPricesVK("A100", art, 2, DateTime.Today).Tables[0].Rows[0]["VK01"]));
        }

        [Test]
        public void DatedPrices_TheLatestValidOnTheDeliveryDate()
        {
            Order(1, "A", 0);
            // A dated price table whose rows all share one key, so only FromDate decides which row
            // applies.
            Sql("CREATE TABLE PreiseAb (Preisliste text (30), FromDate datetime, PR01 float, VK01 float)");
            Sql("INSERT INTO PreiseAb VALUES ('A100A', '2030-01-01', 19.95, 39.95)");
            Sql("INSERT INTO PreiseAb VALUES ('A100A', '2030-03-01', 21.5, 42.5)");
            Sql("INSERT INTO PreiseAb VALUES ('A100A', '2030-06-01', 23, 45)");
            // UsePreislisteFromDate = 1 turns the dated look-up on for both the purchase and the
            // sales table.
            AuftragsArt art = new AuftragsArt { UsePreislisteFromDate = 1, ClientPreislisteTable = "PreiseAb", ClientPreislisteVKTable = "PreiseAb", DefaultKundePreisliste = "A" };

            // The delivery date falls one day before the third row starts, so of the two rows
            // already valid the later wins with 21.5, and only that row comes back.
            DataTable prices = Orders.GetPrices(new ArtikelsListItem { Artikel = "A100", LfzAb = new DateTime(2030, 5, 31) }, art, 1).Tables[0];
            Assert.AreEqual(1, prices.Rows.Count);
            Assert.AreEqual(21.5m, Convert.ToDecimal(prices.Rows[0]["PR01"]));
            // On the very day the third row starts it already applies, giving 45: the start date
            // counts inclusively.
            Assert.AreEqual(45m, Convert.ToDecimal(Orders.GetPricesVK("A100", art, 1, new DateTime(2030, 6, 1)).Tables[0].Rows[0]["VK01"]));
        }

        [Test]
        public void CustomerDiscount_OfItsType_ForCustomerOrderTypeAndRange_ElseTheGeneralOne()
        {
            // A general discount row is added to the sample data; initKundenRabattTable is called
            // only after the insert, so the row is part of what it reads.
            Sql("INSERT INTO KundeRabatt VALUES (0, 2, 9, 'PR', 'Messerabatt', 2.5)");
            Orders.initKundenRabattTable();

            // Customer 1001 has its own "PR" discount of 5 % in the sample database, and it wins
            // over the general row.
            Rabatt own = Orders.getKundenRabatt(1001, 2, 1, "PR");
            Assert.AreEqual("Mengenrabatt", own.Text);
            Assert.AreEqual(5m, own.Value);
            // A negative customer ID finds the same own discount.
            Assert.AreEqual("Mengenrabatt", Orders.getKundenRabatt(-1001, 2, 1, "PR").Text);
            // Asking for type "SR" gives null: only a discount of the requested type counts.
            Assert.IsNull(Orders.getKundenRabatt(1001, 2, 1, "SR"));
            // 1002 has no own discount, so the general 2.5 % row applies.
            Rabatt general = Orders.getKundenRabatt(1002, 2, 1, "PR");
            Assert.AreEqual("Messerabatt", general.Text);
            Assert.AreEqual(2.5m, general.Value);
            Assert.IsNull(Orders.getKundenRabatt(1002, 1, 1, "PR"), "no general discount for the order type");
        }

        [Test]
        public void OrdersFile_ReadBack_KeepsOrdersAndComputesItsTotals()
        {
            Order(1, "A", 5m);
            // (2 × 10 + 4 × 12) × 3 sets plus 6 × 3 × EK 5 gives 294, the same figures as the
            // discount test, with a 10 % position discount.
            Position(1, "Oberteile", "A100", "weiss", 5m, 3, 10m, 1, 2, 10, 2, 4, 12);
            Orders.AuftragserweiterungenDataset.Tables[0].Rows.Add(1, "KopfterminChecked", "True");
            // Both datasets are set to null after writing, so whatever is asserted next can only
            // come from the file.
            Orders.WriteOrdersFile();
            Orders.AuftragsDataset = Orders.AuftragserweiterungenDataset = null;

            Orders.ReadOrdersFile();

            Assert.AreEqual(5m, Orders.AuftragsDataset.Tables["Auftraege"].Rows[0]["Rabatt"]);
            DataRow p = Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows[0];
            // Rows read back count as unchanged, not as added.
            Assert.AreEqual(DataRowState.Unchanged, p.RowState);
            Assert.AreEqual("weiss", p["Farbe"]);
            // 6 pieces × 3 sets = 18.
            Assert.AreEqual(18, p["TotalMenge"]);
            Assert.AreEqual(294m, p["TotalWert"]);
            // 294 less the 10 % position discount; the order's 5 % header discount is not in this
            // column.
            Assert.AreEqual(294m * 0.9m, p["TotalWertMitPositionsrabatt"]);
            // Raising ME01 to 3 gives 7 × 3 = 21, so the totals are recomputed, not values stored
            // in the file.
            p["ME01"] = 3;
            Assert.AreEqual(21, p["TotalMenge"], "computed after reading");
            Assert.AreEqual("KopfterminChecked", Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Rows[0]["ErweiterungsName"]);
        }

        [Test]
        public void OrderList_TotalsTreeAndTotalsPerSize_OfTheSelectedOrder()
        {
            Order(1, "A", 5m);
            Position(1, "Oberteile", "A100", "weiss", 0m, 1, 10m, 1, 2, 10, 2, 4, 12);   // 6 pieces, 68 less 10 %
            Position(1, "Oberteile", "A100", "weiss", 0m, 1, 0m, 2, 1, 12);              // 1 piece, 12
            Position(1, "Oberteile", "A100", "d'or", 0m, 1, 0m, 3, 3, 10);               // 3 pieces, 30; a quote in a group
            Position(1, "Hosen", "B200", "navy", 0m, 1, 0m, 1, 2, 50);                    // 2 pieces, 100
            Order(2, "A", 0m);
            // Order 2's 100 pieces must not show up in totals that are for order 1.
            Position(2, "Oberteile", "A100", "weiss", 0m, 1, 0m, 1, 100, 10);
            // Switches all three grouping levels on, so the tree groups by range, article group
            // and colour.
            foreach (string level in new[] { "1", "2", "3" })
                Global.RegWrite("ShowAuftragGroup" + level, "1");

            using (AuftragsForm form = new AuftragsForm(null))
            {
                form.Show();
                // The labels and the tree are private fields of the form, read through reflection.
                Func<string, Control> field = name => (Control)typeof(AuftragsForm).GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
                Assert.AreEqual("12 pcs", field("lblTotalPieces").Text);
                // 61.2 + 12 + 30 + 100 = 203.2; the expected texts use the current culture's
                // number format.
                Assert.AreEqual(203.2.ToString("n2") + " EUR", field("lblTotalPrice").Text);
                // Less the order's 5 % header discount: 193.04.
                Assert.AreEqual((203.2 * 0.95).ToString("n2") + " EUR", field("labelTotalPriceMitKundenRabatt").Text);

                TreeView tree = (TreeView)field("tvTotals");
                Assert.AreEqual(2, tree.Nodes.Count);
                // Ranges come in name order, Hosen before Oberteile, not in the order the
                // positions were added; Hosen holds only B200 navy, 2 × 50.
                Assert.AreEqual("Hosen [Pcs 2, EUR " + 100.0.ToString("#,##0.00") + "]", tree.Nodes[0].Text);
                TreeNode tops = tree.Nodes[1];
                // Oberteile sums three positions: 6 + 1 + 3 pieces and 61.2 + 12 + 30.
                Assert.AreEqual("Oberteile [Pcs 10, EUR " + 103.2.ToString("#,##0.00") + "]", tops.Text);
                Assert.AreEqual("A100 [Pcs 10, EUR " + 103.2.ToString("#,##0.00") + "]", tops.Nodes[0].Text);
                // The apostrophe must not break the grouping; "d'or" sorts before "weiss".
                Assert.AreEqual("d'or [Pcs 3, EUR " + 30.0.ToString("#,##0.00") + "]", tops.Nodes[0].Nodes[0].Text);
                TreeNode white = tops.Nodes[0].Nodes[1];
                // weiss joins two positions: 6 + 1 pieces and 61.2 + 12.
                Assert.AreEqual("weiss [Pcs 7, EUR " + 73.2.ToString("#,##0.00") + "]", white.Text);

                // Row 0 holds the size labels and row 1 the summed quantities as strings, one
                // column for each of the five labelled sizes: M is 4 + 1 = 5 from the two white
                // positions.
                DataTable perSize = Orders.ShowTotalPerSize(white, 1);
                CollectionAssert.AreEqual(new object[] { "S", "M", "L", "XL", "XXL" }, perSize.Rows[0].ItemArray);
                CollectionAssert.AreEqual(new object[] { "2", "5", "0", "0", "0" }, perSize.Rows[1].ItemArray);
            }
        }
    }
}
