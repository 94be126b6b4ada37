// Example of CyriRa: builds one order in the shape of WinSolrolio's orders data set (tables Auftraege and
// Auftragspositionen), hands it to SolrolioForm.UseWinSolrolioDataSource and shows the preview dialog.
using System;
using System.Data;
using System.Windows.Forms;

namespace CyriRa.Example
{
    static class Program
    {
        /// <summary>
        /// Windows Forms needs a single-threaded apartment on the UI thread, so Main keeps this
        /// attribute.
        /// </summary>
        [STAThread]
        static void Main()
        {
            var orders = new DataSet("Auftraege");
            var head = orders.Tables.Add("Auftraege");
            head.Columns.Add("AuftragsID", typeof(int));
            head.Columns.Add("BenutzerID", typeof(int));
            head.Columns.Add("KundenID", typeof(long));
            head.Columns.Add("KundeName1", typeof(string));
            head.Columns.Add("KundeLaendercode", typeof(string));
            // Values bind by column position: AuftragsID 7, BenutzerID 1, KundenID 10001 as a
            // long, then the name and the country code.
            head.Rows.Add(7, 1, 10001L, "Modehaus Beispiel", "DE");

            var lines = orders.Tables.Add("Auftragspositionen");
            lines.Columns.Add("AuftragspositionID", typeof(int));
            lines.Columns.Add("AuftragsID", typeof(int));
            lines.Columns.Add("Artikelgruppe", typeof(string));
            lines.Columns.Add("Bezeichnung1", typeof(string));
            lines.Columns.Add("Farbe", typeof(string));
            lines.Columns.Add("Farbnummer", typeof(int));
            lines.Columns.Add("LfzAb", typeof(DateTime));
            lines.Columns.Add("EKPreis", typeof(decimal));
            lines.Columns.Add("VKPreis", typeof(decimal));
            // Each pass adds a size column and a quantity column, so the names interleave GR01,
            // ME01, GR02 and so on up to ME19.
            for (int i = 1; i <= 19; i++)
            {
                lines.Columns.Add(string.Format("GR{0:00}", i), typeof(string));
                lines.Columns.Add(string.Format("ME{0:00}", i), typeof(int));
            }
            AddLine(lines, 1, "Hosen", "Jeans Classic", "blau", 40, 10.50m, 24.95m, "S", 2, "M", 1, "L", 4);
            // With two pairs, this line fills slots 01 and 02 only.
            AddLine(lines, 2, "Hemden", "Hemd Oxford", "weiss", 10, 15m, 39.90m, "39", 3, "41", 5);

            var customerTexts = new DataTable("Kundentexte");
            customerTexts.Columns.Add("KundenId", typeof(long));
            customerTexts.Columns.Add("Row", typeof(int));
            customerTexts.Columns.Add("Texte", typeof(string));
            // The key 10001 matches the head row's KundenID, which ties this text to that
            // customer.
            customerTexts.Rows.Add(10001L, 1, "Lieferung frei Haus");

            // Visual styles must be enabled before the first control is created.
            Application.EnableVisualStyles();
            var form = new SolrolioForm();
            // The 7 matches the AuftragsID of the head row built above.
            form.UseWinSolrolioDataSource(7, "", "", "BEISPIEL", customerTexts, new[] { "de" }, orders);
            // Run blocks until the form is closed.
            Application.Run(form);
        }

        // One line of order 7; sizes and quantities come in pairs, unused size slots stay empty.
        static void AddLine(DataTable lines, int id, string group, string name, string colour, int colourNo, decimal ek, decimal vk, params object[] sizes)
        {
            var r = lines.NewRow();
            r["AuftragspositionID"] = id;
            // Every line gets AuftragsID 7, the key of the only head row.
            r["AuftragsID"] = 7;
            r["Artikelgruppe"] = group;
            r["Bezeichnung1"] = name;
            r["Farbe"] = colour;
            r["Farbnummer"] = colourNo;
            r["LfzAb"] = new DateTime(2027, 2, 1);
            r["EKPreis"] = ek;
            r["VKPreis"] = vk;
            for (int i = 1; i <= 19; i++)
            {
                // Pairs are read by slot. With six values, slot 3 takes sizes[4] "L" and sizes[5]
                // 4, while slot 4 would need eight values and gets "" and 0. A trailing value
                // without a partner is ignored.
                r[string.Format("GR{0:00}", i)] = i * 2 <= sizes.Length ? sizes[i * 2 - 2] : "";
                r[string.Format("ME{0:00}", i)] = i * 2 <= sizes.Length ? sizes[i * 2 - 1] : 0;
            }
            // The row becomes part of the table only once it is added here.
            lines.Rows.Add(r);
        }
    }
}
