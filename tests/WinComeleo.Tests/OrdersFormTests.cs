using System;
using System.Collections.Generic;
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
    /// <summary>
    /// The positions screen (OrdersForm) with PositionForm and MultiSelectedPositionForm, over the
    /// sample database as the local database. The dialogs are worked by a timer, as a user would.
    /// </summary>
    [TestFixture]
    public class OrdersFormTests
    {
        private string dir;
        private string mdb;
        private OrdersForm form;
        private readonly Queue<KeyValuePair<Func<Form, bool>, Action<Form>>> steps = new Queue<KeyValuePair<Func<Form, bool>, Action<Form>>>();

        [SetUp]
        public void SetUp()
        {
            dir = Path.Combine(Path.GetTempPath(), "wc-positions-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            Orders.Kunde = "OFTEST";
            Orders.BenutzerID = 1;
            Orders.VertreterID = 1;
            Orders.LangArr = new string[10000];
            Orders.LangArrLang = "GE";
            Sample.OpenOrders(dir);
            Database.DataSource.Settings.Clear();
            // The download writes these user settings (Win_Benutzer) to the registry.
            foreach (Orders.ProgamSettings setting in new[] { Orders.ProgamSettings.EinProdBerProAuftrag, Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen })
                Orders.Settings.SetSetting(setting.ToString(), false);
            Orders.Settings.SetSetting(Orders.ProgamSettings.PreiseAendern.ToString(), true);
            Orders.Settings.SetSetting(Orders.ProgamSettings.ZeigeLfzBis.ToString(), true);

            // The sample server database serves as the local one: customer 1001 gets a second discount kind.
            mdb = Sample.BuildDatabase(Orders.Kunde);
            using (JetConnection connection = new JetConnection("Data Source=" + mdb))
            {
                connection.Open();
                new StandInCommand<StandInReader>("INSERT INTO KundeRabatt VALUES (1001, 2, 1, 'SR', 'Sonderrabatt', 0)", connection).ExecuteNonQuery();
            }
            Database.Connect(Orders.Kunde);
            Orders.initKundenRabattTable();

            DataRow order = Orders.AuftragsDataset.Tables["Auftraege"].NewRow();
            order["AuftragsID"] = 1;
            order["KundenID"] = 1001;
            order["KundePreisliste"] = "A";
            order["KundeWaehrung"] = "EUR";
            Orders.AuftragsDataset.Tables["Auftraege"].Rows.Add(order);

            form = new OrdersForm(true)
            {
                AuftragsID = 1, KundenID = 1001, KundeWaehrung = "EUR", AuftragsartID = 2, ProduktbereichID = 1,
                TerminAb = new DateTime(2030, 1, 1), TerminBis = new DateTime(2030, 6, 30),
                AuftragsArt = new AuftragsArt { AuftragsArtID = 2, ClientArtikelTable = "Win_Artikel", ClientPreislisteTable = "Win_ArtikelPreislisten", DefaultKundePreisliste = "A" }
            };
            form.Show();
        }

        [TearDown]
        public void TearDown()
        {
            form.Close();
            form.Dispose();
            Sample.DeleteDatabase(mdb);
            Directory.Delete(dir, true);
        }

        private static T Field<T>(Form f, string name)
        {
            return (T)f.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(f);
        }

        /// <summary>A step for the next dialog of type T (the topmost open form).</summary>
        private void Then<T>(Action<T> step) where T : Form
        {
            steps.Enqueue(new KeyValuePair<Func<Form, bool>, Action<Form>>(f => f is T, f => step((T)f)));
        }

        private void ThenCloseMessageBox()
        {
            steps.Enqueue(new KeyValuePair<Func<Form, bool>, Action<Form>>(f => f.GetType().Name.Contains("MessageBox"), f => f.Close()));
        }

        private void Positions(string me01, string discount1, string discount2, string button)
        {
            Then<PositionForm>(f =>
            {
                if (me01 != null) Field<TextBox>(f, "ME01").Text = me01;
                Field<TextBox>(f, "rabattWert01").Text = discount1;
                Field<TextBox>(f, "rabattWert02").Text = discount2;
                Field<Button>(f, button).PerformClick();
            });
        }

        /// <summary>Works the queued steps while the screen's code runs its dialogs; after 20 s every dialog is closed.</summary>
        private void Run(Action screen)
        {
            int ticks = 0;
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                Form top = Application.OpenForms[Application.OpenForms.Count - 1];
                if (++ticks > 200)
                {
                    timer.Stop();
                    for (int i = Application.OpenForms.Count - 1; i >= 0; i--)
                        if (Application.OpenForms[i] != form) Application.OpenForms[i].Close();
                }
                else if (steps.Count > 0 && top.Visible && steps.Peek().Key(top))
                {
                    // Run after the tick: a message box opened by the step must not block the timer.
                    Action<Form> step = steps.Dequeue().Value;
                    top.BeginInvoke((MethodInvoker)(() => step(top)));
                }
            };
            timer.Start();
            screen();
            timer.Stop();
            Assert.AreEqual(0, steps.Count, "dialog steps left");
        }

        private DataRow Article(string description, int farbnummer)
        {
            return form.FindArticles(2, description).Tables[0].Select("Farbnummer = " + farbnummer)[0];
        }

        [Test]
        public void NewPosition_TakesPriceListAndDiscount_AndIsSaved()
        {
            DataRow row = null;
            Positions("6", "10", "0", "button1");
            Run(() => row = form.AddArticle(Article("Shirt", 10)));

            Assert.AreEqual(6, row["ME01"]);
            Assert.AreEqual(19.95m, row["PR01"]);
            Assert.AreEqual("Mengenrabatt", row["Rabatt1Text"]);
            Assert.AreEqual(10m, row["Rabatt1Value"]);
            Assert.AreEqual(6 * 19.95m * 0.9m, Convert.ToDecimal(row["TotalWertMitPositionsrabatt"]));
            Assert.AreEqual(1, form.lstPositionen.Count());
            StringAssert.Contains("Mengenrabatt", File.ReadAllText(Path.Combine(dir, Orders.Kunde + "Dataset.xml")));
        }

        [Test]
        public void SeveralPositions_TakeTheDiscountChosen_ButKeepTheirDates()
        {
            for (int i = 0; i < 3; i++)
                Positions("6", "5", "0", "button1");
            Run(() => { form.AddArticle(Article("Shirt", 10)); form.AddArticle(Article("Shirt", 20)); form.AddArticle(Article("Chino", 30)); });
            form.SelectAllPositions();

            Then<MultiSelectedPositionForm>(f =>
            {
                Field<CheckBox>(f, "checkBoxAuswahl01").CheckState = CheckState.Unchecked;
                Field<Button>(f, "button1").PerformClick();
            });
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
            ThenCloseMessageBox();
            Then<PositionForm>(f => Field<Button>(f, "button2").PerformClick());
            Run(() => row = form.AddArticle(Article("Shirt", 10)));

            Assert.IsNull(row);
            Assert.AreEqual(0, Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragsID = 1").Length);
        }

        [Test]
        public void MinimumQuantity_AndPackUnits()
        {
            ArtikelsListItem item = new ArtikelsListItem { Artikel = "A100", Artikelgruppe = "A100", Farbnummer = 10 };
            using (PositionForm positionForm = new PositionForm { myItem = item })
            {
                foreach (string me in new[] { "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18" })
                    Field<TextBox>(positionForm, "ME" + me).Text = me == "01" ? "4" : "0";
                StringAssert.Contains("Mindestbestellmenge von 5", Assert.Throws<Exception>(() => positionForm.MindestmengeErreicht(item)).Message);
                Field<TextBox>(positionForm, "ME02").Text = "1";
                Assert.IsTrue(positionForm.MindestmengeErreicht(item));
            }

            ArtikelsListItem trousers = new ArtikelsListItem { Artikel = "B200" };
            trousers.Increase(1, 1, 1001, 2);
            trousers.Increase(2, 3, 1001, 2);
            Assert.AreEqual(2, trousers.ME01);
            Assert.AreEqual(6, trousers.ME02);
        }
    }
}
