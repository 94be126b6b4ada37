/*
 * Drives the positions screen end to end, with a fresh temp folder, sample database and order for
 * each test. SetUp adds order 1 for customer 1001 to Orders.AuftragsDataset and shows an
 * OrdersForm bound to it. Modal dialogs are answered by handlers queued on Dialogs, which must be
 * queued before Run starts the screen action, one per dialog and in the order the dialogs open.
 * Controls inside the dialogs are reached as private fields by reflection, so renaming a designer
 * field breaks these tests. Results are checked in the dataset and in the XML file the screen
 * saves under the temp folder.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DataStandIn;
using NUnit.Framework;
using WinComeleo.Components;
using WinComeleo.Utils;

namespace WinComeleo.Tests
{
    /// <summary>
    /// The positions screen (OrdersForm) with PositionForm and MultiSelectedPositionForm, over the
    /// sample database as the local database. The dialogs are worked by a timer, as a user would.
    /// </summary>
    [TestFixture, Timeout(60000)]
    public class OrdersFormTests
    {
        /// <summary>
        /// Per-test folder, unique by GUID and removed recursively in TearDown; the saved order
        /// dataset is read back from it as Kunde + "Dataset.xml".
        /// </summary>
        private string dir;
        /// <summary>
        /// Path of the sample database built for the customer; TearDown deletes it through
        /// Sample.DeleteDatabase.
        /// </summary>
        private string mdb;
        private OrdersForm form;
        /// <summary>
        /// Queue of handlers for the dialogs the screen opens, consumed in the order they were
        /// queued.
        /// </summary>
        private Dialogs dialogs;

        [SetUp]
        public void SetUp()
        {
            dir = Path.Combine(Path.GetTempPath(), "wc-positions-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            dialogs = new Dialogs();
            Orders.Kunde = "OFTEST";
            Orders.BenutzerID = 1;
            Orders.VertreterID = 1;
            // Lookups by text ID index into this array, so IDs below 10000 give null instead of
            // throwing.
            Orders.LangArr = new string[10000];
            Orders.LangArrLang = "GE";
            // Opens the order dataset with its file under dir; the order row added below goes into
            // this dataset.
            Sample.OpenOrders(dir);
            // Cleared so that server-side flags, such as the delivery-week switches in
            // DeliveryWeeks_OnlyOfTheOrderType_WhereTheSettingAsks, stay off unless a test adds
            // them.
            Database.DataSource.Settings.Clear();
            // The download writes these user settings (Win_Benutzer) to the registry.
            foreach (Orders.ProgamSettings setting in new[] { Orders.ProgamSettings.EinProdBerProAuftrag, Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen })
                Orders.Settings.SetSetting(setting.ToString(), false);
            Orders.Settings.SetSetting(Orders.ProgamSettings.PreiseAendern.ToString(), true);
            Orders.Settings.SetSetting(Orders.ProgamSettings.ZeigeLfzBis.ToString(), true);

            // The sample server database serves as the local one: customer 1001 gets a second discount kind.
            mdb = Sample.BuildDatabase(Orders.Kunde);
            // The file is opened directly so the extra discount row exists before Database.Connect
            // and initKundenRabattTable read the customer discounts.
            using (JetConnection connection = new JetConnection("Data Source=" + mdb))
            {
                connection.Open();
                new StandInCommand<StandInReader>("INSERT INTO KundeRabatt VALUES (1001, 2, 1, 'SR', 'Sonderrabatt', 0)", connection).ExecuteNonQuery();
            }
            Database.Connect(Orders.Kunde);
            Orders.initKundenRabattTable();

            // This row must match the form's AuftragsID 1 and KundenID 1001; the price list and
            // currency match the order type's defaults.
            DataRow order = Orders.AuftragsDataset.Tables["Auftraege"].NewRow();
            order["AuftragsID"] = 1;
            order["KundenID"] = 1001;
            order["KundePreisliste"] = "A";
            order["KundeWaehrung"] = "EUR";
            Orders.AuftragsDataset.Tables["Auftraege"].Rows.Add(order);

            // The date range 1 Jan to 30 Jun 2030 contains the 1 Apr 2030 delivery date expected
            // on the third position in SeveralPositions_TakeTheDiscountChosen_ButKeepTheirDates.
            form = new OrdersForm(true)
            {
                AuftragsID = 1, KundenID = 1001, KundeWaehrung = "EUR", AuftragsartID = 2, ProduktbereichID = 1,
                TerminAb = new DateTime(2030, 1, 1), TerminBis = new DateTime(2030, 6, 30),
                AuftragsArt = new AuftragsArt { AuftragsArtID = 2, ClientArtikelTable = "Win_Artikel", ClientPreislisteTable = "Win_ArtikelPreislisten", DefaultKundePreisliste = "A" }
            };
            // Showing the form creates the window handles that list painting, key handling and the
            // later mouse clicks depend on.
            form.Show();
        }

        [TearDown]
        public void TearDown()
        {
            // The form is closed before the database file and folder are deleted.
            form.Close();
            form.Dispose();
            Sample.DeleteDatabase(mdb);
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// GetField returns null for an unknown name, so a wrong name ends in a
        /// NullReferenceException; a field of another type ends in an InvalidCastException.
        /// </summary>
        private static T Field<T>(Form f, string name)
        {
            return (T)f.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(f);
        }

        /// <summary>
        /// Queues a handler for the next PositionForm. Quantity boxes are filled only when given,
        /// so null keeps the current amount; both discount boxes are always overwritten. In these
        /// tests button1 confirms and button2 cancels.
        /// </summary>
        private void Positions(string me01, string discount1, string discount2, string button, string me02 = null)
        {
            dialogs.Then<PositionForm>(f =>
            {
                if (me01 != null) Field<TextBox>(f, "ME01").Text = me01;
                if (me02 != null) Field<TextBox>(f, "ME02").Text = me02;
                Field<TextBox>(f, "rabattWert01").Text = discount1;
                Field<TextBox>(f, "rabattWert02").Text = discount2;
                Field<Button>(f, button).PerformClick();
            });
        }

        private void Run(Action screen)
        {
            dialogs.Run(screen, form);
        }

        /// <summary>
        /// Throws IndexOutOfRangeException when no search result has that colour number.
        /// </summary>
        private DataRow Article(string description, int farbnummer)
        {
            return form.FindArticles(2, description).Tables[0].Select("Farbnummer = " + farbnummer)[0];
        }

        [Test]
        public void PageUp_OnTheLastPosition_OfAListThatDoesNotScroll()
        {
            // Two shirt colours give two positions, too few for the list to scroll.
            foreach (int farbnummer in new[] { 10, 20 })
            {
                Positions("6", "0", "0", "button1");
                Run(() => form.AddArticle(Article("Shirt", farbnummer)));
            }
            form.lstPositionen.Refresh();
            // OnKeyDown is protected, so it is called by reflection. End selects the last of the
            // two positions (index 1), and after PageUp the selection must still be index 1.
            MethodInfo keyDown = typeof(ArtikelsListBox).GetMethod("OnKeyDown", BindingFlags.Instance | BindingFlags.NonPublic);
            keyDown.Invoke(form.lstPositionen, new object[] { new KeyEventArgs(Keys.End) });
            keyDown.Invoke(form.lstPositionen, new object[] { new KeyEventArgs(Keys.PageUp) });
            Assert.AreEqual(1, form.lstPositionen.SelectedIndex);
        }

        [Test]
        public void NewPosition_TakesPriceListAndDiscount_AndIsSaved()
        {
            DataRow row = null;
            Positions("6", "10", "0", "button1");
            Run(() => row = form.AddArticle(Article("Shirt", 10)));

            // 6 pieces at 19.95 less 10 % give 6 × 19.95 × 0.9 = 107.73.
            Assert.AreEqual(6, row["ME01"]);
            Assert.AreEqual(19.95m, row["PR01"]);
            Assert.AreEqual("Mengenrabatt", row["Rabatt1Text"]);
            Assert.AreEqual(10m, row["Rabatt1Value"]);
            Assert.AreEqual(6 * 19.95m * 0.9m, Convert.ToDecimal(row["TotalWertMitPositionsrabatt"]));
            Assert.AreEqual(1, form.lstPositionen.Count());
            // The save writes the discount text into the dataset XML in dir.
            StringAssert.Contains("Mengenrabatt", File.ReadAllText(Path.Combine(dir, Orders.Kunde + "Dataset.xml")));
        }

        [Test]
        public void SeveralPositions_TakeTheDiscountChosen_ButKeepTheirDates()
        {
            // One handler for each of the three AddArticle calls: 6 pieces at 5 % each.
            for (int i = 0; i < 3; i++)
                Positions("6", "5", "0", "button1");
            Run(() => { form.AddArticle(Article("Shirt", 10)); form.AddArticle(Article("Shirt", 20)); form.AddArticle(Article("Chino", 30)); });
            // With every position selected, ChangeSelectedPositions opens
            // MultiSelectedPositionForm before the PositionForm.
            form.SelectAllPositions();

            dialogs.Then<MultiSelectedPositionForm>(f =>
            {
                // Only this box is unticked before confirming; the later checks expect every
                // discount to change while the third position keeps its own delivery date.
                Field<CheckBox>(f, "checkBoxAuswahl01").CheckState = CheckState.Unchecked;
                Field<Button>(f, "button1").PerformClick();
            });
            // A single PositionForm edits all selected positions: quantities untouched (null),
            // discounts 7 % and 2 %.
            Positions(null, "7", "2", "button1");
            Run(() => form.ChangeSelectedPositions());

            DataRow[] rows = Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragsID = 1", "AuftragspositionID");
            Assert.AreEqual(3, rows.Length);
            foreach (DataRow row in rows)
            {
                Assert.AreEqual(7m, row["Rabatt1Value"]);
                Assert.AreEqual(2m, row["Rabatt2Value"]);
            }
            Assert.AreEqual(new DateTime(2030, 4, 1), rows[2]["LfzAb"]);
        }

        [Test]
        public void DiscountOver100_Refused_AndCancelAddsNothing()
        {
            DataRow row = null;
            Positions("6", "60", "50", "button1");
            // The 60 % and 50 % discounts add up to 110 %; the message is answered with OK, then
            // the reopened PositionForm is cancelled with button2.
            dialogs.ThenAnswer("OK").Then<PositionForm>(f => Field<Button>(f, "button2").PerformClick());
            Run(() => row = form.AddArticle(Article("Shirt", 10)));

            // On cancel AddArticle returns null and no position row is left for the order.
            Assert.IsNull(row);
            Assert.AreEqual(0, Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragsID = 1").Length);
        }

        [Test]
        public void MinimumQuantity_AndPackUnits()
        {
            ArtikelsListItem item = new ArtikelsListItem { Artikel = "A100", Artikelgruppe = "A100", Farbnummer = 10 };
            using (PositionForm positionForm = new PositionForm { myItem = item })
            {
                // All 18 size boxes are filled, so the minimum is checked against a total of
                // exactly 4 pieces.
                foreach (string me in new[] { "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18" })
                    Field<TextBox>(positionForm, "ME" + me).Text = me == "01" ? "4" : "0";
                // Assert.Throws needs exactly System.Exception; at 4 pieces the message names the
                // minimum of 5.
                StringAssert.Contains("Mindestbestellmenge von 5", Assert.Throws<Exception>(() => positionForm.MindestmengeErreicht(item)).Message);
                // 4 + 1 = 5 pieces reach the minimum, so the check returns true.
                Field<TextBox>(positionForm, "ME02").Text = "1";
                Assert.IsTrue(positionForm.MindestmengeErreicht(item));
            }

            // A click on the first size box of the trousers (pack unit 2) adds a pack, and the position is saved.
            Positions("2", "0", "0", "button1");
            Run(() => form.AddArticle(Article("Chino", 30)));
            form.lstPositionen.Refresh();
            // The list's private Sortiments table holds the size boxes drawn for each position.
            SortimentBox box = (SortimentBox)((System.Collections.Hashtable)typeof(ArtikelsListBox).GetField("Sortiments", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form.lstPositionen))["0.1"];
            // Scans every pixel of the list row by row: index i stands for the point (i % width, i
            // / width). First throws if no pixel of the list lies inside the box.
            int width = form.lstPositionen.Width, click = Enumerable.Range(0, width * form.lstPositionen.Height).First(i => box.inRect(i % width, i / width));
            typeof(Control).GetMethod("OnMouseUp", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form.lstPositionen, new object[] { new MouseEventArgs(MouseButtons.Left, 1, click % width, click / width, 0) });
            // Lets the queued window messages run before the dataset and the file are checked.
            Application.DoEvents();
            // The 2 pieces entered plus one pack of 2 give 4.
            Assert.AreEqual(4, Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragsID = 1").Single()["ME01"]);
            StringAssert.Contains("<ME01>4</ME01>", File.ReadAllText(Path.Combine(dir, Orders.Kunde + "Dataset.xml")));
        }

        [Test]
        public void ExistingPosition_ChangedInPositionForm_AndSaved()
        {
            Positions("6", "10", "0", "button1", "3");
            Run(() => form.AddArticle(Article("Shirt", 10)));
            // Selecting the single position makes ChangeSelectedPositions open one PositionForm
            // for it.
            form.lstPositionen.SelectedIndex = 0;

            // ME02 is passed as null, so the 3 pieces entered before stay.
            Positions("8", "5", "0", "button1");
            Run(() => form.ChangeSelectedPositions());

            DataRow row = Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragsID = 1").Single();
            Assert.AreEqual(8, row["ME01"]);
            Assert.AreEqual(3, row["ME02"], "the second size is kept");
            Assert.AreEqual(5m, row["Rabatt1Value"]);
            // (8 + 3) × 19.95 × 0.95 = 11 × 18.9525 = 208.4775.
            Assert.AreEqual(11 * 19.95m * 0.95m, Convert.ToDecimal(row["TotalWertMitPositionsrabatt"]));
            Assert.AreEqual(8, form.lstPositionen[0].ME01);
            StringAssert.Contains("<ME01>8</ME01>", File.ReadAllText(Path.Combine(dir, Orders.Kunde + "Dataset.xml")));
        }

        [Test]
        public void Articles_PickedByFiltersSearchBoxAndBarcode()
        {
            // Reads the grid's bound DataTable as "Artikel/Farbnummer" strings in row order.
            Func<string[]> shown = () => ((DataTable)form.gridArtikel.DataSource).Rows.Cast<DataRow>().Select(r => r["Artikel"] + "/" + r["Farbnummer"]).ToArray();
            // The search by article group finds what is deliverable on the order's first date (shirts from 07.01.2030).
            form.TerminAb = new DateTime(2030, 2, 1);
            // Each assignment refilters the grid at once, as the assert that follows each one
            // shows.
            form.cbFilter1.SelectedItem = "Herren";
            form.cbFilter2.SelectedItem = "Hosen";
            CollectionAssert.AreEqual(new[] { "B200/30" }, shown());
            form.txtSearch.Text = "A100";
            CollectionAssert.AreEqual(new[] { "A100/10", "A100/20" }, shown());
            form.cbFilter3.SelectedItem = "Winter";
            CollectionAssert.AreEqual(new[] { "B200/30" }, shown());
            form.cbSearchKind.SelectedIndex = 3;
            form.txtSearch.Text = "4000000000024";
            // Distinct is applied because only the set of matching article/colour pairs is
            // checked.
            CollectionAssert.AreEqual(new[] { "A100/20" }, shown().Distinct());
        }

        [Test]
        public void DeliveryWeeks_OnlyOfTheOrderType_WhereTheSettingAsks()
        {
            // Every delivery week but one gets order type 2, so a filter by order type must drop
            // that one week.
            using (JetConnection connection = new JetConnection("Data Source=" + mdb))
            {
                connection.Open();
                new StandInCommand<StandInReader>("ALTER TABLE LieferKW ADD COLUMN AuftragsartID int", connection).ExecuteNonQuery();
                new StandInCommand<StandInReader>("UPDATE LieferKW SET AuftragsartID = 2 WHERE LieferKW <> '203014'", connection).ExecuteNonQuery();
            }
            Database.DataSource.Settings.Rows.Add("EnableLieferKWUsing", "1");
            Database.DataSource.Settings.Rows.Add("UseAuftragsartIDinLieferKW", "1");
            form.AuftragsArt.UseLfzKW = 2;
            int weeks = 0;
            // The number of weeks offered is read and the dialog cancelled, so no position is
            // added.
            dialogs.Then<PositionForm>(f => { weeks = Field<ComboBox>(f, "cbLfzKW").Items.Count; Field<Button>(f, "button2").PerformClick(); });
            Run(() => form.AddArticle(Article("Shirt", 10)));

            Assert.AreEqual(2, weeks);
        }

        [Test]
        public void ValidationTextBox_FoldsCaseOnlyWhereCaseIsIgnored_AndTakesOtherKeysAsTyped()
        {
            // Lowercase a becomes A because case is ignored; with case checked, a is refused and
            // only B stays; with no allowed set, nothing is taken.
            Assert.AreEqual("A,1", Typed(false, "AB,1", "a,1"));
            Assert.AreEqual("B", Typed(true, "AB,", "aB"));
            Assert.AreEqual("", Typed(false, null, "x"), "no allowed set");
        }

        private string Typed(bool caseSensitive, string allowed, string keys)
        {
            // The box is added to the form so it gets a Handle. Each character is sent as a
            // WM_CHAR message (0x0102) through the protected WndProc, as a typed key would be.
            ValidationTextBox box = new ValidationTextBox { CaseSensitiveValidation = caseSensitive };
            if (allowed != null) box.ValidationString = allowed;
            form.Controls.Add(box);
            foreach (char key in keys)
                typeof(ValidationTextBox).GetMethod("WndProc", BindingFlags.Instance | BindingFlags.NonPublic)
                    .Invoke(box, new object[] { Message.Create(box.Handle, 0x0102, (IntPtr)key, IntPtr.Zero) });
            return box.Text;
        }
    }
}
