/*
 * Tests how the order confirmation plug-in looks up its configuration and how it handles errors.
 * The tests that touch files work in their own temporary directory, which SetUp creates and
 * TearDown deletes with all its contents. The failure test writes a configuration file and builds
 * order tables by hand, then checks that Execute reports each problem as a message in its
 * PluginResult instead of throwing.
 */
using System;
using System.Data;
using System.IO;
using Comeleo.Ordering.Configuration;
using NUnit.Framework;
using Valvivio.WinComeleo.Plugins;
using Valvivio.WinComeleo.Plugins.Configuration;
using Valvivio.WinComeleo.Plugins.OrderConfirmation;

namespace Plugins.Tests
{
    /// <summary>
    /// Fixing the culture keeps culture-dependent formatting and parsing the same on every machine
    /// that runs the tests.
    /// </summary>
    [TestFixture, SetCulture("en-US")]
    public class OrderConfirmationPluginTests
    {
        private string _dir;

        [SetUp]
        public void SetUp()
        {
            // A Guid in format N is 32 hex digits without dashes, so each test gets a directory of
            // its own.
            _dir = Path.Combine(Path.GetTempPath(), "plugintest" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(_dir);
        }

        [TearDown]
        public void TearDown()
        {
            Directory.Delete(_dir, true);
        }

        /// <summary>The plug-in's settings for DE, naming a template that is not there.</summary>
        private string WriteConfiguration()
        {
            string templatePath = Path.Combine(_dir, "confirmation.xml");
            var configuration = new PluginsConfiguration
            {
                OfflinePrinting = new OfflinePrintingConfiguration
                {
                    ImagePathPattern = Path.Combine(_dir, "{0}.jpg"),
                    ConfirmationConfigurations = new ConfirmationConfigurationCollection
                    {
                        new ConfirmationConfiguration { CountryCode = "DE", ConfirmationTemplatePath = templatePath }
                    }
                }
            };
            string path = Path.Combine(_dir, "JOKERprintconfig.xml");
            configuration.Save(path);
            return path;
        }

        /// <summary>
        /// The tables Orders.PrintOfflinePDF hands over: one order, its extra info, two positions
        /// (in reverse position order).
        /// </summary>
        private static DataSet OrderData()
        {
            var orders = new DataTable("Auftraege");
            orders.Columns.Add("AuftragsID", typeof(int));
            orders.Columns.Add("Auftragsdatum", typeof(DateTime));
            orders.Columns.Add("AuftragsartID", typeof(int));
            orders.Columns.Add("KundeName1", typeof(string));
            orders.Columns.Add("KundeOrt", typeof(string));
            orders.Columns.Add("KundeLaendercode", typeof(string));
            orders.Columns.Add("KundeWaehrung", typeof(string));
            orders.Rows.Add(4711, new DateTime(2026, 3, 1), 2, "Schuhhaus Berger", "Passau", "DE ", "EUR");
            var info = new DataTable("AuftragZusatzInfo");
            info.Columns.Add("AuftragsID", typeof(string));
            info.Columns.Add("SelectedVertreterID", typeof(string));
            info.Columns.Add("SelectedVertreterName", typeof(string));
            info.Rows.Add("4711", "12", "Anna Vogt");
            var lines = new DataTable("Auftragspositionen");
            foreach (string name in new[] { "AuftragspositionID", "ME01", "ME02" })
                lines.Columns.Add(name, typeof(int));
            foreach (string name in new[] { "Artikel", "Bezeichnung1", "GR01", "GR02" })
                lines.Columns.Add(name, typeof(string));
            lines.Columns.Add("PR01", typeof(decimal));
            lines.Columns.Add("PR02", typeof(decimal));
            // Position 2 comes first, and its second size has quantity 0.
            lines.Rows.Add(2, 1, 0, "B-200", "Sandale", "38", "39", 20m, 20m);
            lines.Rows.Add(1, 2, 3, "A-100", "Stiefel", "40", "41", 50m, 55m);
            var data = new DataSet();
            data.Tables.Add(orders);
            data.Tables.Add(info);
            data.Tables.Add(lines);
            return data;
        }

        [Test]
        public void DetermineTakesCountryAndOrderType()
        {
            var de = new ConfirmationConfiguration { CountryCode = "DE" };
            var deType2 = new ConfirmationConfiguration { CountryCode = "DE", OrderType = 2 };
            var configurations = new ConfirmationConfigurationCollection { de, deType2, new ConfirmationConfiguration { CountryCode = "AT" } };

            // Country codes match regardless of case, and the entry with the matching OrderType
            // wins over the DE entry that has none.
            Assert.AreSame(deType2, configurations.Determine("de", 2));
            // No entry has order type 5, so the lookup falls back to the DE entry whose OrderType
            // is left unset.
            Assert.AreSame(de, configurations.Determine("DE", 5));
            // No entry exists for CH, so the lookup gives null rather than another country's
            // entry.
            Assert.IsNull(configurations.Determine("CH", 2));
        }

        [Test]
        public void FailuresComeBackAsMessages()
        {
            var context = new PluginContext { ConfigurationFile = Path.Combine(_dir, "missing.xml") };
            StringAssert.StartsWith("File not found", OrderConfirmationPlugin.Create(context, OrderData()).Execute().Messages[0]);

            context.ConfigurationFile = WriteConfiguration();
            // The configuration now loads and names a DE template that was never written, so the
            // plug-in gets past the configuration and stops at the template.
            StringAssert.StartsWith("Confirmation template not found", OrderConfirmationPlugin.Create(context, OrderData()).Execute().Messages[0]);

            DataSet data = OrderData();
            data.Tables["Auftraege"].Rows.Clear();
            // The context still points at the configuration with the missing template, yet the
            // expected message is about the empty order table, so the order table has to be
            // checked before the template.
            PluginResult result = OrderConfirmationPlugin.Create(context, data).Execute();
            Assert.IsFalse(result.Success);
            Assert.AreEqual("Order table not found or empty", result.Messages[0]);
        }
    }
}
