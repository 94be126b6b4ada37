/*
 * Builds an order DataSet by hand, hands it to SolrolioForm.UseWinSolrolioDataSource and reads
 * back the tables the form gives its ReportViewer, each found under dsCyriRa_ plus the table name.
 * It checks that every filled size slot becomes one detail row, and that quantities and prices are
 * summed per position and for the order.
 */
using System;
using System.Data;
using Microsoft.Reporting.WinForms;
using NUnit.Framework;

namespace CyriRa.Tests
{
    [TestFixture]
    public class SolrolioFormTests
    {
        [Test, Timeout(60000)] // a failure inside the form ends in a modal message box
        public void PreparesSizesLineTotalsAndVatOfTheOrder()
        {
            var order = new DataSet();
            var head = order.Tables.Add("Auftraege");
            head.Columns.Add("AuftragsID", typeof(int));
            head.Columns.Add("BenutzerID", typeof(int));
            head.Columns.Add("KundeLaendercode", typeof(string));
            head.Rows.Add(7, 1, "DE");
            var lines = order.Tables.Add("Auftragspositionen");
            foreach (var c in new[] { "AuftragspositionID", "AuftragsID", "Farbnummer" }) lines.Columns.Add(c, typeof(int));
            foreach (var c in new[] { "Artikelgruppe", "Bezeichnung1", "Farbe" }) lines.Columns.Add(c, typeof(string));
            lines.Columns.Add("LfzAb", typeof(DateTime));
            lines.Columns.Add("EKPreis", typeof(decimal));
            lines.Columns.Add("VKPreis", typeof(decimal));
            for (int i = 1; i <= 19; i++)
            {
                // The defaults give each unused size slot an empty size and quantity 0 instead of
                // DBNull, because the rows below set only three of the nineteen pairs; GR03 stays
                // empty, so the form has to skip it.
                lines.Columns.Add(string.Format("GR{0:00}", i), typeof(string)).DefaultValue = "";
                lines.Columns.Add(string.Format("ME{0:00}", i), typeof(int)).DefaultValue = 0;
            }
            // Order 7 has sizes S, M and L (2, 1, 4 at 10.50); the line of order 8 must be left out.
            foreach (var (id, auftrag) in new[] { (1, 7), (2, 8) })
            {
                var r = lines.NewRow();
                // The array fills only the first nine columns in the order they were added: three
                // int columns, three text columns, the DateTime column, then EKPreis 10.50 and
                // VKPreis 24.95.
                r.ItemArray = new object[] { id, auftrag, 40, "Hosen", "Jeans", "blau", new DateTime(2027, 2, 1), 10.50m, 24.95m };
                r["GR01"] = "S"; r["ME01"] = 2; r["GR02"] = "M"; r["ME02"] = 1; r["GR04"] = "L"; r["ME04"] = 4;
                lines.Rows.Add(r);
            }
            var texts = new DataTable();
            texts.Columns.Add("KundenId", typeof(long));
            texts.Columns.Add("Row", typeof(int));
            texts.Columns.Add("Texte", typeof(string));

            var form = new SolrolioForm();
            form.UseWinSolrolioDataSource(7, "", "", "K", texts, new string[0], order);
            // The form's first control is taken to be its ReportViewer.
            var sources = ((ReportViewer)form.Controls[0]).LocalReport.DataSources;
            DataTable Source(string name) => (DataTable)sources["dsCyriRa_" + name].Value;

            var details = Source("dtDetails");
            CollectionAssert.AreEqual(new[] { "S", "M", "L" }, new[] { details.Rows[0]["Groesse"], details.Rows[1]["Groesse"], details.Rows[2]["Groesse"] });
            CollectionAssert.AreEqual(new[] { 2, 1, 4 }, new[] { details.Rows[0]["Menge"], details.Rows[1]["Menge"], details.Rows[2]["Menge"] });
            // There are three rows, not four or more, because neither the empty GR03 slot nor the
            // line of order 8 gives a row.
            Assert.AreEqual(3, details.Rows.Count);
            Assert.AreEqual(24.95m, details.Rows[2]["EmpfohlenerVerkaufspreis"]);

            var position = Source("dtPosition");
            Assert.AreEqual(1, position.Rows.Count);
            Assert.AreEqual(7, position.Rows[0]["PositionsMenge"]);
            // 7 is 2 + 1 + 4, and 73.50 is 7 × 10.50, so the line total uses EKPreis, not VKPreis.
            Assert.AreEqual(73.50m, position.Rows[0]["PositionsPreis"]);

            var summe = Source("dtSumme").Rows[0];
            // The summary row must hold exactly these three values, in this order.
            Assert.AreEqual(new object[] { 7m, 73.50m, 19m }, summe.ItemArray);
        }
    }
}
