/*
 * Looks up an article's price rows for an order and a customer's discounts, and loads language
 * texts from an XML file. GetPrices and GetPricesVK query the price table named by the AuftragsArt
 * in up to three tiers: rows valid at the delivery date, then any rows for the article plus
 * customer price list, then rows for the article plus default price list. Each tier runs only when
 * the one before it returned no rows. Discounts come from KundeRabatt, falling back to customer-0
 * rows in the cached table filled by initKundenRabattTable. Discount values are parsed with the
 * comma-decimal format from nfi.
 */
using System;
using System.Data;
using System.Security.Principal;
using WinComeleo.Components;
using WinComeleo.Utils;
using System.Windows.Forms;
using System.Globalization;
using System.IO;
using System.Xml;
using log4net;

namespace WinComeleo
{
    public static partial class Orders
    {
        public static NumberFormatInfo nfi
        {
            get
            {
                // Built once on first read and cached; assigning null through the setter makes the
                // next read build it again.
                if (m_nfi == null)
                {
                    // Passing false for useUserOverride keeps the machine's user settings from
                    // changing the format.
                    CultureInfo ci = new CultureInfo("de-DE", false);

                    m_nfi = ci.NumberFormat;
                    // Forces a comma as the decimal separator, so "12,5" parses as 12.5.
                    m_nfi.NumberDecimalSeparator = ",";
                    return m_nfi;
                }
                else
                {
                    return m_nfi;
                }
            }
            set { m_nfi = value; }// free assignment new NumberFormatInfi is possible!
        }

        /// <summary>
        /// Gibt das Preisdataset eines Artikels für einen bestimmten Auftragsart zurück
        /// </summary>
        /// <param name="artikel"></param>
        /// <param name="auftragsArt"></param>
        /// <returns></returns>
        public static DataSet GetPrices(ArtikelsListItem artikel, AuftragsArt auftragsArt, long auftragsId)
        {
            // Returns the DataSet from the last query that ran, which can be null or have no rows
            // if all three tiers found nothing.
            string artNr = artikel.Artikel;
            string kundenpreisliste = GetKundenPreisliste(auftragsId);
            DateTime lfzAb = artikel.LfzAb;
            
            DataSet retDS = null;
            string query = null;
            
            // Suche zuerst Preisfelder mit Gültig Ab abhängig vom artikellieferdatum
            if (auftragsArt.UsePreislisteFromDate == 1)
            {

                string lieferdat = "";
                // A value of 2 makes the delivery date come from the calendar week LfzKW; any
                // other value uses LfzAb.
                if (auftragsArt.UseLfzKW == 2)
                { // Kalenderwoche
                    if (artikel.LfzKW != null)
                    {
                        lieferdat = artikel.LfzKW.ToString(); // lfzKW YYYYWW
                        // LfzKW is read as YYYYWW, so 202503 gives year 2025, week 3.
                        int YYYY = Convert.ToInt32(lieferdat.Substring(0, 4)); // YYYY;  
                        int WW = Convert.ToInt32(lieferdat.Substring(4, 2)); // WW;
                        //Liefertermin (Datum) aus KW und Jahr bestimmen
                        DateTime firstday = new DateTime(YYYY, 01, 04); // 4. Januar jeden Jahres gibt immer die erste KW an
                        // Steps back to that week's Monday, with Sunday (0) going back 6 days. For
                        // 2025, 4 January is a Saturday (6), so it goes back 5 days to 30 Dec
                        // 2024, and week 3 adds 14 days to give 13 Jan 2025.
                        firstday = firstday.AddDays(-(int)(firstday.DayOfWeek == 0 ? 6 : (int)firstday.DayOfWeek - 1)); // diese Woche beginnt am Montag
                        DateTime weekKW = firstday.AddDays((WW - 1) * 7); // addiert die Anzahl Wochen auf das das Datum des Montags der 1. WOche
                        // Ergebnis steht nun anstatt der KW im Liefertermin
                        lieferdat = weekKW.ToString("dd.MM.yyyy", CultureInfo.InvariantCulture);
                        // Reorders dd.MM.yyyy into yyyy-MM-dd for CDATE, so "13.01.2025" becomes
                        // "2025-01-13".
                        lieferdat = lieferdat.Substring(6, 4) + "-" + lieferdat.Substring(3, 2) + "-" + lieferdat.Substring(0, 2);
                    }
                }
                else
                { // Ansonsten Lieferdatum aus LfzAb !!!!!! Tabelle pliste
                    // Month and day are not zero-padded here, so 5 January 2025 gives "2025-1-5".
                    lieferdat = lfzAb.Year + "-" + lfzAb.Month + "-" + lfzAb.Day;
                }

                // The price list key is the trimmed article number joined to the trimmed customer
                // price list, with single quotes doubled so it fits inside the SQL literal.
                string prlID = (artNr.Trim() + kundenpreisliste.Trim()).Replace("'", "''");
                // R7759 only valid prices will be used at all
                query = @"SELECT pl.* FROM " + auftragsArt.ClientPreislisteTable + @" AS pl INNER JOIN (SELECT Preisliste, MAX(FromDate) AS currentGueltigkeit FROM " + auftragsArt.ClientPreislisteTable + @" WHERE (FromDate <= CDATE('" + lieferdat + "') AND Preisliste = '" + prlID + @"') GROUP BY Preisliste)  AS subsel ON (pl.FromDate = subsel.currentGueltigkeit) AND (pl.Preisliste = subsel.Preisliste)";
                // The subquery finds the latest FromDate on or before the delivery date for this
                // key, and the join returns every row with exactly that date. Rows with a later
                // FromDate, or older versions, are not returned.
                retDS = Database.ExecuteLookupArtikel("Preise", query);
            }

            // Suche Preisfelder ohne Gültig Ab
            if (retDS == null || retDS.Tables.Count == 0 || retDS.Tables[0].Rows.Count == 0)
            {
                // This fallback ignores FromDate and returns every row for the key, whatever its
                // date.
                query = "SELECT * FROM " + auftragsArt.ClientPreislisteTable + " WHERE Preisliste = '" + (artNr.Trim() + kundenpreisliste.Trim()).Replace("'", "''") + "'";
                retDS = Database.ExecuteLookupArtikel("Preise", query);
            }


            // Wenn kein gültiger Preis gefunden wurde versuche null oder standardpreisliste wenn Preisliste von Kopie !== defaultpreisliste
            if (retDS == null || retDS.Tables.Count == 0 || retDS.Tables[0].Rows.Count == 0)
            {
                // The default price list is appended without Trim, unlike the customer price list
                // above.
                string DefaultPreislistValue = auftragsArt.DefaultKundePreisliste;

                // Preise null holen
                query = "SELECT * FROM " + auftragsArt.ClientPreislisteTable + " WHERE Preisliste = '" + (artNr.Trim() + DefaultPreislistValue).Replace("'", "''") + "'";
                retDS = Database.ExecuteLookupArtikel("Preise", query);
            }
            return retDS;
        }

        public static DataSet GetPricesVK(string artikelNr, AuftragsArt auftragsArt, long auftragsId, DateTime lieferTerminAb)
        {
            // Runs the same three tiers as GetPrices against ClientPreislisteVKTable. The delivery
            // date is passed in directly instead of being derived from the article.
            string kundenpreisliste = GetKundenPreisliste(auftragsId);
            DateTime lieferTermin = lieferTerminAb;
            
            DataSet retDS = null;
            string query = null;

            // Suche zuerst Preisfelder mit Gültig Ab abhängig vom Liefertermin
            if (auftragsArt.UsePreislisteFromDate == 1)
            {
                // Unpadded, as in GetPrices: 9 March 2025 gives "2025-3-9".
                string lieferdat = lieferTermin.Year + "-" + lieferTermin.Month + "-" + lieferTermin.Day;
                string prlID = (artikelNr.Trim() + kundenpreisliste.Trim()).Replace("'", "''");
                // R7759 only valid prices will be used at all
                query = @"SELECT pl.* FROM " + auftragsArt.ClientPreislisteVKTable + @" AS pl INNER JOIN (SELECT Preisliste, MAX(FromDate) AS currentGueltigkeit FROM " + auftragsArt.ClientPreislisteVKTable + @" WHERE (FromDate <= CDATE('" + lieferdat + "') AND Preisliste = '" + prlID + @"') GROUP BY Preisliste)  AS subsel ON (pl.FromDate = subsel.currentGueltigkeit) AND (pl.Preisliste = subsel.Preisliste)";

                // Same join as GetPrices, so only rows with the latest FromDate not after the
                // delivery date are returned.
                retDS = Database.ExecuteLookupArtikel("Preise", query);
            }

            // Suche Preisfelder ohne Gültig Ab
            if (retDS == null || retDS.Tables.Count == 0 || retDS.Tables[0].Rows.Count == 0)
            {
                // Fallback without a date, returning every row for the article plus customer price
                // list.
                query = "SELECT * FROM " + auftragsArt.ClientPreislisteVKTable + " WHERE Preisliste = '" + (artikelNr.Trim() + kundenpreisliste.Trim()).Replace("'", "''") + "'";
                retDS = Database.ExecuteLookupArtikel("Preise", query);
            }

            // Wenn kein gültiger Preis gefunden wurde versuche null oder standardpreisliste wenn Preisliste von Kopie !== defaultpreisliste
            if (retDS == null || retDS.Tables.Count == 0 || retDS.Tables[0].Rows.Count == 0)
            {
                // Last tier uses the AuftragsArt's default price list in place of the customer's.
                string DefaultPreislistValue = auftragsArt.DefaultKundePreisliste;

                // Preise null holen
                query = "SELECT * FROM " + auftragsArt.ClientPreislisteVKTable + " WHERE Preisliste = '" + (artikelNr.Trim() + DefaultPreislistValue).Replace("'", "''") + "'";
                retDS = Database.ExecuteLookupArtikel("Preise", query);
            }
            return retDS;
        }

        // KUNDENRABATT

        public static Rabatt getKundenRabatt(int _KundenID, int _AuftragsArtID, int _ProduktbereichID, string rabattType)
        {
            // A null or blank discount type returns null without any database access.
            if (rabattType == null || rabattType.Trim().Length == 0) return null;

            Rabatt[] kRabatt = getKundenRabattList(_KundenID, _AuftragsArtID, _ProduktbereichID);
            if (kRabatt == null) return null;

            // The first entry whose Type matches wins; Equals compares case-sensitively.
            for (int i = 0; i < kRabatt.Length; i++)
            {
                if (kRabatt[i].Type.Equals(rabattType)) return kRabatt[i];
            }

            return null;
        }

        public static void initKundenRabattTable()
        {
            // If the query throws, the field ends up null instead of an empty table, and
            // getKundenRabattList then returns null.
            m_KundenRabattTable = new DataTable();
            try
            {
                m_KundenRabattTable = Database.Execute("SELECT * FROM KundeRabatt");

            }
            catch (Exception)
            {
                m_KundenRabattTable = null;
            }

        }

        public static Rabatt[] getKundenRabattList(int _KundenID, int _AuftragsArtID, int _ProduktbereichID)
        {
            // A null KundenRabattTable means no discounts at all, even when the database itself
            // has matching rows.
            if (KundenRabattTable == null) return null;

            // Negative customer IDs are looked up as positive ones, so -42 queries KundenID 42.
            _KundenID = Math.Abs(_KundenID);

            // The customer-specific rows are queried from the database on each call; the cached
            // table is used only for the fallback below.
            DataTable rTable = Database.Execute("SELECT * FROM KundeRabatt WHERE KundenID = " + _KundenID + " AND AuftragsartID = " + _AuftragsArtID + " AND ProduktbereichID = " + _ProduktbereichID);
            if (rTable != null && rTable.Rows.Count > 0)
            {
                Rabatt[] orabatt = new Rabatt[rTable.Rows.Count];

                for (int i = 0; i < rTable.Rows.Count; i++)
                {
                    try
                    {
                        // RabattValue is parsed with nfi, so "2,5" becomes 2.5. A value that fails
                        // to parse shows a message and exits the application.
                        orabatt[i] = new Rabatt(rTable.Rows[i]["RabattType"].ToString(), rTable.Rows[i]["RabattText"].ToString(), Convert.ToDecimal(rTable.Rows[i]["RabattValue"], nfi));
                    }
                    catch
                    {
                        MessageBox.Show("Failed value: " + rTable.Rows[i]["RabattValue"].ToString());
                        Application.Exit();
                    }
                }

                return orabatt;
            }

            // Fallback to general discounts: KundenID 0 for this order type, with product area
            // ignored.
            KundenRabattTable.DefaultView.RowFilter = "KundenID = 0 AND AuftragsartID = " + _AuftragsArtID;
            // ToTable copies the filtered rows before the filter is cleared on the next line.
            // Clearing it matters because the shared DefaultView would otherwise stay filtered for
            // every later reader.
            DataTable kTable = KundenRabattTable.DefaultView.ToTable();
            KundenRabattTable.DefaultView.RowFilter = "";

            if (kTable != null && kTable.Rows.Count > 0)
            {
                Rabatt[] orabatt = new Rabatt[kTable.Rows.Count];

                for (int i = 0; i < kTable.Rows.Count; i++)
                {
                    try
                    {
                        orabatt[i] = new Rabatt(kTable.Rows[i]["RabattType"].ToString(), kTable.Rows[i]["RabattText"].ToString(), Convert.ToDecimal(kTable.Rows[i]["RabattValue"], nfi));
                    }
                    catch
                    {
                        MessageBox.Show("Failed value: " + kTable.Rows[i]["RabattValue"].ToString());
                        Application.Exit();
                    }
                }
                return orabatt;
            }

            // Null when neither customer-specific nor general rows exist.
            return null;
        }

        private static string[] LoadLanguage(string Lang)
        {
            // The array has 1000 slots indexed by text ID. IDs without a text stay null, and an ID
            // outside 0 to 999 throws.
            string[] retLangArr = new string[1000];

            // The language file is read from the application's startup folder.
            string destLangPath = System.IO.Path.Combine(Application.StartupPath, "CSLanguageV21.xml");

            // read xml descriptor
            FileStream fs = new FileStream(destLangPath, FileMode.Open, FileAccess.Read);
            XmlTextReader xtreader = new XmlTextReader(fs);
            // A null XmlResolver stops the reader from resolving any external resources the XML
            // refers to.
            xtreader.XmlResolver = null;

            DataSet xmlDS = new DataSet("NewDataSet");
            // The file's own inline schema defines the tables and column types.
            xmlDS.ReadXml(xtreader, XmlReadMode.ReadSchema);

            xtreader.Close();


            // convert to array
            DataView dvLang = xmlDS.Tables["TextTable"].DefaultView;
            // Only rows for the requested language are kept; if an ID appears twice, the later row
            // overwrites the earlier one.
            dvLang.RowFilter = "LANG = '" + Lang + "'";
            foreach (DataRowView drLang in dvLang)
            {
                retLangArr[Convert.ToInt32(drLang["ID"])] = drLang["TEXT"].ToString();
            }

            return retLangArr;

        }
    }
}
