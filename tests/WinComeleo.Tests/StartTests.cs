using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DataStandIn;
using Microsoft.Win32;
using NUnit.Framework;

namespace WinComeleo.Tests
{
    /// <summary>
    /// The program's start over a prepared data folder: registry settings, the local database and
    /// an orders file with one order of this representative and one of another.
    /// </summary>
    [TestFixture]
    public class StartTests
    {
        [Test, Timeout(120000)]
        public void StartOpensTheOrderListWithTheRepresentativesOrders()
        {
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
            string data = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO", "winCOMELEO");
            Directory.CreateDirectory(data);
            ServerDatabase.Build(Path.Combine(data, "__STARTTEST.mdb"));

            DataSet orders = new DataSet();
            orders.ReadXmlSchema(Path.Combine(TestContext.CurrentContext.TestDirectory, "CSDataSetV21.xsd"));
            foreach (int vertreter in new[] { 1, 2 })
            {
                DataRow order = orders.Tables["Auftraege"].NewRow();
                order["BenutzerID"] = 1;
                order["VertreterID"] = vertreter;
                order["KundenID"] = 1000 + vertreter;
                order["KundeName1"] = "Kunde von Vertreter " + vertreter;
                orders.Tables["Auftraege"].Rows.Add(order);
            }
            orders.WriteXml(Path.Combine(data, "STARTTEST" + "Dataset.xml"), XmlWriteMode.WriteSchema);

            Program.Start(new string[0]);
            Program.AppMainForm.Show();
            Application.DoEvents();
            try
            {
                Assert.IsTrue(File.Exists(Path.Combine(data, "STARTTEST.mdb")), "the new download is taken over");
                AuftragsForm list = Program.AppMainForm.MdiChildren.OfType<AuftragsForm>().Single();
                DataGridView grid = (DataGridView)list.Controls.Find("wcDataGridView1", true)[0];
                Assert.AreEqual(1, grid.Rows.Count);
                Assert.AreEqual("Kunde von Vertreter 1", ((DataRowView)grid.Rows[0].DataBoundItem)["KundeName1"]);
                Assert.IsNotEmpty(Orders.LangArr[39], "language texts from the local database");
                grid.Rows[0].Selected = true;
            }
            finally
            {
                // As Application.Exit does at the restart after a download: the main window goes with an order selected.
                Program.AppMainForm.Dispose();
                Database.Disconnect(false);
            }
        }
    }
}
