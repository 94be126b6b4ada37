/*
 * Builds an HTML order confirmation for the order picked by SelectedPrintID and opens it in a
 * browser. A template file is split at marker rows into a header, a row block and a footer. The
 * header and footer are filled from the matching row of the Auftraege table and from the text
 * array that LoadLanguage returns for the customer's country code. The row block is repeated once
 * for each line of Auftragspositionen, with sizes, quantities, prices and an optional picture.
 * Totals gathered over the lines feed the footer, a company code picks the sender blocks, and the
 * page is written to a folder named after Kunde below m_Location.
 */
using System;
using System.Data;
using System.IO;

using WinComeleo.Utils;

namespace WinComeleo {
   public static partial class Orders
   {
      /// <summary>
      /// Reads the shared state of the partial class (Kunde, SelectedPrintID, the two template
      /// paths, AuftragsDataset, AuftragsArten, BenutzerVollName, VertreterEmail, m_Location) and
      /// returns nothing. Its only results are the written HTML file and the started browser
      /// process.
      /// </summary>
      public static void Print()
      {
         // Lordevan customers get their own layout from Print2, so none of the template logic
         // below applies to them.
         if (Kunde.ToUpper() == "LORDEVAN") {
            Print2();
            return;
         }
         // A negative SelectedPrintID ends the call with nothing written. Zero and any positive id
         // go on to the template checks.
         if (SelectedPrintID < 0L) {
            return;
         }

         // Both template paths must name existing files. If either is missing the method returns
         // silently, so nothing is written or opened.
         if (!File.Exists(JPEGFileName))
         {
            return;
         }
         if (!File.Exists(HTMLFileName))
         {
            return;
         }
         // The three template segments that the marker rows separate. Each read line is appended
         // with CRLF, so the segments keep one line per template line.
         string htmL_FIRST = string.Empty;
         string htmL_MITTE = string.Empty;
         string htmL_LAST = string.Empty;
         // A placeholder array that LoadLanguage replaces inside the order loop. If no order row
         // matches, it stays all null, and later lookups such as the VAT rate read null entries.
         string[] languageTexts = new string[1000];
         // auftragsartID and auftragsArt are set from the order row and reused for every position
         // when GetArtikelText03 is called.
         int auftragsartID = 1;
         AuftragsArt auftragsArt = null;
         try
         {
            using (StreamReader streamReader = new StreamReader(HTMLFileName))
            {
               // Counts the marker rows seen so far and so picks the segment for each line. Marker
               // lines themselves are never copied, and any line after a third marker is dropped,
               // because no branch handles a count of 3 or more.
               int splitCount = 0;
               string line;
               while ((line = streamReader.ReadLine()) != null)
               {
                  // The comparison is on the trimmed line, so indentation around the marker row in
                  // the template does not matter, but any other difference in the marker text
                  // does.
                  if (line.Trim() == "<tr><td colspan=\"4\">SPLIT</td></tr>")
                  {
                     splitCount++;
                     continue;
                  }
                  if (splitCount == 0)
                  {
                     htmL_FIRST = htmL_FIRST + line + "\r\n";
                  }
                  if (splitCount == 1)
                  {
                     htmL_MITTE = htmL_MITTE + line + "\r\n";
                  }
                  if (splitCount == 2)
                  {
                     htmL_LAST = htmL_LAST + line + "\r\n";
                  }
               }
            }
         }
         catch (Exception ex)
         {
            // A read error is only written to the console, and the method returns before any
            // output file is produced.
            Console.WriteLine("The file could not be read:");
            Console.WriteLine(ex.Message);
            return;
         }
         string html = string.Empty;
         int firmaCode = 0;
         string lanCode = "GE";
         string languageCode = "E";
         string waehrung = string.Empty;
         // Setting RowFilter on a table's DefaultView changes the one view that every user of that
         // DefaultView shares, and the filter stays in place after Print returns. The later loops
         // read only the filtered rows.
         DataView tableRows = AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
         tableRows.RowFilter = "AuftragsID = " + SelectedPrintID;
         DataView auftraegeView = AuftragsDataset.Tables["Auftraege"].DefaultView;
         auftraegeView.RowFilter = "AuftragsID = " + SelectedPrintID;
         // All header work happens inside this loop. With exactly one matching order row it runs
         // once. With none, the header placeholders stay unreplaced and waehrung stays empty.
         foreach (DataRowView dr in auftraegeView)
         {
            auftragsartID = Convert.ToInt32(dr["AuftragsartID"]);
            auftragsArt = AuftragsArten[auftragsartID];
            // The country code is upper-cased and trimmed before the switch. For example " it "
            // becomes "IT" and maps to IT, while an empty or unknown code falls back to GE.
            string laendercode = dr["KundeLaendercode"].ToString().ToUpper().Trim();
            switch (laendercode)
            {
               case "I":
               case "IT":
                  lanCode = "IT";
                  break;
               case "EN":
                  lanCode = "EN";
                  break;
               case "NL":
                  lanCode = "NL";
                  break;
               case "FR":
                  lanCode = "FR";
                  break;
               case "E":
                  lanCode = "E";
                  break;
               default:
                  lanCode = "GE";
                  break;
            }
            // lanCode and languageCode differ only for "E": the texts load under "EN", while
            // lanCode keeps "E" so that the company code below can still tell this case apart.
            languageCode = lanCode;
            if (languageCode == "E")
            {
               languageCode = "EN";
            }
            // The company code is 12 for IT and 32 for E. Every other language keeps the 0 it
            // started with, unless the position check below sets it.
            if (lanCode == "IT")
            {
               firmaCode = 12;
            }
            if (lanCode == "E")
            {
               firmaCode = 32;
            }
            // Only the first position is examined, because the break runs whatever the comparison
            // yields. For example, if the first line has ProduktbereichID 2 the code becomes 22,
            // even when later lines belong to other areas.
            if (firmaCode == 0)
            {
               if (tableRows.Count > 0)
               {
                  foreach (DataRowView item in tableRows)
                  {
                     if (item["ProduktbereichID"].ToString() == "2")
                     {
                        firmaCode = 22;
                     }
                     break;
                  }
               }
            }
            // The label indices used below (up to 465, plus the order type's text id and 444)
            // assume that LoadLanguage returns an array at least that long for every language.
            languageTexts = LoadLanguage(languageCode);

            // Template labels beginning with an underscore are swapped for translated texts.
            // Replacement is by plain substring, so any other text in the segment that contains
            // the same characters is replaced as well.
            htmL_FIRST = htmL_FIRST.Replace("_Auftrag", languageTexts[325]);
            htmL_FIRST = htmL_FIRST.Replace("_Datum", languageTexts[372]);
            htmL_FIRST = htmL_FIRST.Replace("_Kundennummer", languageTexts[160]);
            htmL_FIRST = htmL_FIRST.Replace("_Kundenauftrag", languageTexts[324]);
            htmL_FIRST = htmL_FIRST.Replace("_Vertreter", languageTexts[26]);
            htmL_FIRST = htmL_FIRST.Replace("_Email", languageTexts[173]);
            htmL_FIRST = htmL_FIRST.Replace("_ab", languageTexts[95]);
            htmL_FIRST = htmL_FIRST.Replace("_bis", languageTexts[94]);
            htmL_FIRST = htmL_FIRST.Replace("_Artikel / Farbe", languageTexts[346] + " / " + languageTexts[446]);
            htmL_FIRST = htmL_FIRST.Replace("_Teile / Wert", languageTexts[113] + " / " + languageTexts[136]);
            // Collapses every doubled colon left in the header after the labels are inserted, so a
            // label and the template cannot together produce "::".
            htmL_FIRST = htmL_FIRST.Replace("::", ":");
            // Each segment is replaced on its own string, so "_Gesamt" in the row block cannot
            // touch "_Gesamtbetrag" in the footer.
            htmL_MITTE = htmL_MITTE.Replace("_Gesamt", languageTexts[422]);
            htmL_LAST = htmL_LAST.Replace("_Menge Ges.", languageTexts[462]);
            htmL_LAST = htmL_LAST.Replace("_Nettobetrag", languageTexts[464]);
            htmL_LAST = htmL_LAST.Replace("_Nettowert", languageTexts[465]);
            htmL_LAST = htmL_LAST.Replace("_MwSt", languageTexts[460]);
            htmL_LAST = htmL_LAST.Replace("_Gesamtbetrag", languageTexts[461]);
            // The literal rate "19,00" in the footer is replaced by text 459. The same text is
            // parsed as a number further down for the tax amount, so both must hold a value that
            // parses.
            htmL_LAST = htmL_LAST.Replace("19,00", languageTexts[459]);
            // Picks the sender name and address for the header. A code of 0, and any value not
            // listed, gets the default block.
            switch (firmaCode)
            {
               case 12:
                  htmL_FIRST = htmL_FIRST.Replace("@ADDR1@", "Northwind Italia srl/GmbH");
                  htmL_FIRST = htmL_FIRST.Replace("@ADDR2@", "Via Esempio no. 1 I-00100 Esempio");
                  break;
               case 22:
                  htmL_FIRST = htmL_FIRST.Replace("@ADDR1@", "Southwind GmbH");
                  htmL_FIRST = htmL_FIRST.Replace("@ADDR2@", "Beispielstraße 1 D-00000 Beispielstadt");
                  break;
               case 32:
                  htmL_FIRST = htmL_FIRST.Replace("@ADDR1@", "Northwind IBERICA S.A.");
                  htmL_FIRST = htmL_FIRST.Replace("@ADDR2@", "C/. Ejemplo, 1; E-00000 Ejemplo");
                  break;
               default:
                  htmL_FIRST = htmL_FIRST.Replace("@ADDR1@", "Northwind Handels GmbH & Co. KG");
                  htmL_FIRST = htmL_FIRST.Replace("@ADDR2@", "Beispielstraße 1 D-00000 Beispielstadt");
                  break;
            }
            // The customer address is built as one block with a <br> between fields. An empty
            // field still adds its <br>, which leaves a blank line.
            htmL_FIRST = htmL_FIRST.Replace("@KUNDE@", dr["KundeName1"].ToString() + "<br>" + dr["KundeName2"].ToString() + "<br>" + dr["KundeName3"].ToString() + "<br>" + dr["KundeStrasse"].ToString() + "<br>" + dr["KundePLZ"].ToString() + " " + dr["KundeOrt"].ToString() + "<br>" + dr["KundeLand"].ToString());
            // The order type's own text id indexes the language array, so a different text is
            // shown for each order type.
            htmL_FIRST = htmL_FIRST.Replace("@AUFTRAG@", languageTexts[auftragsArt.AuftragsartTextID]);
            htmL_FIRST = htmL_FIRST.Replace("@DATUM@", Convert.ToDateTime(dr["Auftragsdatum"]).ToShortDateString());
            // The id is read as a double and made positive before it is turned into text. For
            // example -1 and 1 both become "1", which is then replaced by text 444 instead of
            // being shown as a number.
            string kundenNummer = Math.Abs(Convert.ToDouble(dr["KundenID"])).ToString();
            if (kundenNummer == "1")
            {
               kundenNummer = languageTexts[444];
            }
            htmL_FIRST = htmL_FIRST.Replace("@KUNDENID@", kundenNummer);
            htmL_FIRST = htmL_FIRST.Replace("@VERTRETER@", BenutzerVollName);
            htmL_FIRST = htmL_FIRST.Replace("@EMAIL@", VertreterEmail);
            // TerminAb, TerminBis and Auftragsdatum are converted with Convert.ToDateTime and
            // shown as short dates in the current culture. A DBNull in any of them throws and
            // stops the print.
            htmL_FIRST = htmL_FIRST.Replace("@AB@", Convert.ToDateTime(dr["TerminAb"]).ToShortDateString());
            htmL_FIRST = htmL_FIRST.Replace("@BIS@", Convert.ToDateTime(dr["TerminBis"]).ToShortDateString());
            // An empty currency becomes EUR, and the value is then upper-cased and trimmed. EUR
            // and USD are shown as symbols, and any other code is shown as the code itself, for
            // example "chf" becomes "CHF".
            waehrung = dr["KundeWaehrung"].ToString();
            if (waehrung == "")
            {
               waehrung = "EUR";
            }
            waehrung = waehrung.ToUpper().Trim();
            if (waehrung == "EUR")
            {
               waehrung = "€";
            }
            if (waehrung == "USD")
            {
               waehrung = "$";
            }
            // The template's header image name is swapped for the trimmed product area text plus
            // ".jpg". That file has to exist beside the HTML for the browser to show it.
            htmL_FIRST = htmL_FIRST.Replace("EVROREL.jpg", dr["ProduktbereichText"].ToString().Trim() + ".jpg");
         }
         // The page starts with the finished header; the position rows and then the footer are
         // appended to it in that order.
         html = htmL_FIRST;
         int positionNr = 1;
         double nettoSumme = 0.0;
         int mengeSumme = 0;
         // Each position fills a fresh copy of the row block and appends it, so the order of the
         // rows follows the order of the filtered view.
         foreach (DataRowView position in tableRows)
         {
            // The net sum is added up as a double from TotalWert, while each row shows the same
            // value converted to decimal.
            nettoSumme += Convert.ToDouble(position["TotalWert"]);
            mengeSumme += Convert.ToInt32(position["TotalMenge"]);
            string zeile = htmL_MITTE;
            // Numbering starts at 1 and goes up once per appended row, giving "1.", "2.", and so
            // on.
            zeile = zeile.Replace("@NO@", positionNr + ".");
            string artikelText = Database.GetArtikelText03(auftragsArt, position["Artikel"].ToString(), position["Artikelgruppe"].ToString(), position["Farbe"].ToString());
            zeile = zeile.Replace("@DETAILS@", position["Bezeichnung1"].ToString() + ", " + artikelText.Trim());
            decimal totalWert = Convert.ToDecimal(position["TotalWert"]);
            zeile = zeile.Replace("@GESAMT@", totalWert.ToString("#,##0.00") + " " + waehrung);
            // The 18 size labels are copied as text. A row with fewer sizes simply shows empty
            // labels where the columns are blank.
            zeile = zeile.Replace("@GR1@", position["GR01"].ToString());
            zeile = zeile.Replace("@GR2@", position["GR02"].ToString());
            zeile = zeile.Replace("@GR3@", position["GR03"].ToString());
            zeile = zeile.Replace("@GR4@", position["GR04"].ToString());
            zeile = zeile.Replace("@GR5@", position["GR05"].ToString());
            zeile = zeile.Replace("@GR6@", position["GR06"].ToString());
            zeile = zeile.Replace("@GR7@", position["GR07"].ToString());
            zeile = zeile.Replace("@GR8@", position["GR08"].ToString());
            zeile = zeile.Replace("@GR9@", position["GR09"].ToString());
            zeile = zeile.Replace("@GR10@", position["GR10"].ToString());
            zeile = zeile.Replace("@GR11@", position["GR11"].ToString());
            zeile = zeile.Replace("@GR12@", position["GR12"].ToString());
            zeile = zeile.Replace("@GR13@", position["GR13"].ToString());
            zeile = zeile.Replace("@GR14@", position["GR14"].ToString());
            zeile = zeile.Replace("@GR15@", position["GR15"].ToString());
            zeile = zeile.Replace("@GR16@", position["GR16"].ToString());
            zeile = zeile.Replace("@GR17@", position["GR17"].ToString());
            zeile = zeile.Replace("@GR18@", position["GR18"].ToString());
            // The "#" format prints nothing for zero, so a size with quantity 0 gets an empty cell
            // instead of "0".
            zeile = zeile.Replace("@ME1@", Convert.ToInt32(position["ME01"]).ToString("#"));
            zeile = zeile.Replace("@ME2@", Convert.ToInt32(position["ME02"]).ToString("#"));
            zeile = zeile.Replace("@ME3@", Convert.ToInt32(position["ME03"]).ToString("#"));
            zeile = zeile.Replace("@ME4@", Convert.ToInt32(position["ME04"]).ToString("#"));
            zeile = zeile.Replace("@ME5@", Convert.ToInt32(position["ME05"]).ToString("#"));
            zeile = zeile.Replace("@ME6@", Convert.ToInt32(position["ME06"]).ToString("#"));
            zeile = zeile.Replace("@ME7@", Convert.ToInt32(position["ME07"]).ToString("#"));
            zeile = zeile.Replace("@ME8@", Convert.ToInt32(position["ME08"]).ToString("#"));
            zeile = zeile.Replace("@ME9@", Convert.ToInt32(position["ME09"]).ToString("#"));
            zeile = zeile.Replace("@ME10@", Convert.ToInt32(position["ME10"]).ToString("#"));
            zeile = zeile.Replace("@ME11@", Convert.ToInt32(position["ME11"]).ToString("#"));
            zeile = zeile.Replace("@ME12@", Convert.ToInt32(position["ME12"]).ToString("#"));
            zeile = zeile.Replace("@ME13@", Convert.ToInt32(position["ME13"]).ToString("#"));
            zeile = zeile.Replace("@ME14@", Convert.ToInt32(position["ME14"]).ToString("#"));
            zeile = zeile.Replace("@ME15@", Convert.ToInt32(position["ME15"]).ToString("#"));
            zeile = zeile.Replace("@ME16@", Convert.ToInt32(position["ME16"]).ToString("#"));
            zeile = zeile.Replace("@ME17@", Convert.ToInt32(position["ME17"]).ToString("#"));
            zeile = zeile.Replace("@ME18@", Convert.ToInt32(position["ME18"]).ToString("#"));
            // With a quantity and a number of assortments both above zero, the text shows the
            // split. For example 24 pieces, 4 assortments and unit "Stk" give "6 Stk x 4 = 24
            // Stk". Otherwise only the plain total, such as "24", is shown.
            string pcsText = Convert.ToInt32(position["TotalMenge"]).ToString();
            int anzahlSortimente = Convert.ToInt32(position["AnzahlSortimente"]);
            int totalMenge = Convert.ToInt32(position["TotalMenge"]);
            string einheit = " " + position["Einheit"].ToString();
            if (totalMenge > 0 && anzahlSortimente > 0)
            {
               pcsText = (totalMenge / anzahlSortimente).ToString() + einheit + " x " + anzahlSortimente + " = " + pcsText + einheit;
            }
            zeile = zeile.Replace("@PCS@", pcsText);
            // All 18 prices are converted even for sizes with no quantity, so a DBNull in any
            // price column throws for the whole row.
            decimal pr01 = Convert.ToDecimal(position["PR01"]);
            decimal pr02 = Convert.ToDecimal(position["PR02"]);
            decimal pr03 = Convert.ToDecimal(position["PR03"]);
            decimal pr04 = Convert.ToDecimal(position["PR04"]);
            decimal pr05 = Convert.ToDecimal(position["PR05"]);
            decimal pr06 = Convert.ToDecimal(position["PR06"]);
            decimal pr07 = Convert.ToDecimal(position["PR07"]);
            decimal pr08 = Convert.ToDecimal(position["PR08"]);
            decimal pr09 = Convert.ToDecimal(position["PR09"]);
            decimal pr10 = Convert.ToDecimal(position["PR10"]);
            decimal pr11 = Convert.ToDecimal(position["PR11"]);
            decimal pr12 = Convert.ToDecimal(position["PR12"]);
            decimal pr13 = Convert.ToDecimal(position["PR13"]);
            decimal pr14 = Convert.ToDecimal(position["PR14"]);
            decimal pr15 = Convert.ToDecimal(position["PR15"]);
            decimal pr16 = Convert.ToDecimal(position["PR16"]);
            decimal pr17 = Convert.ToDecimal(position["PR17"]);
            decimal pr18 = Convert.ToDecimal(position["PR18"]);
            // A price is printed only when its size has a quantity above zero and the price
            // differs from the last one printed. For example, if sizes 1 and 2 both cost 10 and
            // size 4 costs 12 with sizes 1, 2 and 4 ordered, the row shows 10.00, blank, blank,
            // 12.00. Because the last price starts at 0, a price of 0 is never printed.
            decimal letzterPreis = default(decimal);
            if (Convert.ToInt32(position["ME01"]) > 0 && letzterPreis != pr01)
            {
               letzterPreis = pr01;
               zeile = zeile.Replace("@PR1@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR1@", "");
            }
            if (Convert.ToInt32(position["ME02"]) > 0 && letzterPreis != pr02)
            {
               letzterPreis = pr02;
               zeile = zeile.Replace("@PR2@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR2@", "");
            }
            if (Convert.ToInt32(position["ME03"]) > 0 && letzterPreis != pr03)
            {
               letzterPreis = pr03;
               zeile = zeile.Replace("@PR3@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR3@", "");
            }
            if (Convert.ToInt32(position["ME04"]) > 0 && letzterPreis != pr04)
            {
               letzterPreis = pr04;
               zeile = zeile.Replace("@PR4@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR4@", "");
            }
            if (Convert.ToInt32(position["ME05"]) > 0 && letzterPreis != pr05)
            {
               letzterPreis = pr05;
               zeile = zeile.Replace("@PR5@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR5@", "");
            }
            if (Convert.ToInt32(position["ME06"]) > 0 && letzterPreis != pr06)
            {
               letzterPreis = pr06;
               zeile = zeile.Replace("@PR6@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR6@", "");
            }
            if (Convert.ToInt32(position["ME07"]) > 0 && letzterPreis != pr07)
            {
               letzterPreis = pr07;
               zeile = zeile.Replace("@PR7@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR7@", "");
            }
            if (Convert.ToInt32(position["ME08"]) > 0 && letzterPreis != pr08)
            {
               letzterPreis = pr08;
               zeile = zeile.Replace("@PR8@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR8@", "");
            }
            if (Convert.ToInt32(position["ME09"]) > 0 && letzterPreis != pr09)
            {
               letzterPreis = pr09;
               zeile = zeile.Replace("@PR9@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR9@", "");
            }
            if (Convert.ToInt32(position["ME10"]) > 0 && letzterPreis != pr10)
            {
               letzterPreis = pr10;
               zeile = zeile.Replace("@PR10@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR10@", "");
            }
            if (Convert.ToInt32(position["ME11"]) > 0 && letzterPreis != pr11)
            {
               letzterPreis = pr11;
               zeile = zeile.Replace("@PR11@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR11@", "");
            }
            if (Convert.ToInt32(position["ME12"]) > 0 && letzterPreis != pr12)
            {
               letzterPreis = pr12;
               zeile = zeile.Replace("@PR12@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR12@", "");
            }
            if (Convert.ToInt32(position["ME13"]) > 0 && letzterPreis != pr13)
            {
               letzterPreis = pr13;
               zeile = zeile.Replace("@PR13@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR13@", "");
            }
            if (Convert.ToInt32(position["ME14"]) > 0 && letzterPreis != pr14)
            {
               letzterPreis = pr14;
               zeile = zeile.Replace("@PR14@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR14@", "");
            }
            if (Convert.ToInt32(position["ME15"]) > 0 && letzterPreis != pr15)
            {
               letzterPreis = pr15;
               zeile = zeile.Replace("@PR15@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR15@", "");
            }
            if (Convert.ToInt32(position["ME16"]) > 0 && letzterPreis != pr16)
            {
               letzterPreis = pr16;
               zeile = zeile.Replace("@PR16@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR16@", "");
            }
            if (Convert.ToInt32(position["ME17"]) > 0 && letzterPreis != pr17)
            {
               letzterPreis = pr17;
               zeile = zeile.Replace("@PR17@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR17@", "");
            }
            if (Convert.ToInt32(position["ME18"]) > 0 && letzterPreis != pr18)
            {
               letzterPreis = pr18;
               zeile = zeile.Replace("@PR18@", letzterPreis.ToString("#,##0.00"));
            }
            else
            {
               zeile = zeile.Replace("@PR18@", "");
            }
            // Picture format 3 expects Bild03 to hold exactly six comma-separated parts. Parts 4
            // and 5 (zero-based) go to Global.ExtractBigBitmap as numbers, and the row's
            // spacer.gif is swapped only when a non-empty file name comes back.
            if (Settings.GetSetting_Int(ProgamSettings.BildFarbenformat) == 3)
            {
               string bild03 = position["Bild03"].ToString();
               string[] bildTeile = bild03.Split(',');
               if (bildTeile.Length == 6)
               {
                  string bildDatei = Global.ExtractBigBitmap(position["Bild"].ToString(), Convert.ToInt64(bildTeile[4]), Convert.ToInt64(bildTeile[5]));
                  if (bildDatei.Length > 0)
                  {
                     zeile = zeile.Replace("spacer.gif", bildDatei);
                  }
               }
            }
            // Picture format 4 uses the Bild value plus ".jpg" directly as the file name in place
            // of spacer.gif.
            if (Settings.GetSetting_Int(ProgamSettings.BildFarbenformat) == 4)
            {
               string bildName = position["Bild"].ToString();
               bildName += ".jpg";
               if (bildName.Length > 0)
               {
                  zeile = zeile.Replace("spacer.gif", bildName);
               }
            }
            positionNr++;
            html += zeile;
         }
         // The VAT rate is parsed from text 459 with the current culture. For example a rate of 19
         // and a net sum of 100.00 give a tax of 19.00 and a total of 119.00, both with the
         // currency suffix.
         double mwstSatz = Convert.ToDouble(languageTexts[459]);
         htmL_LAST = htmL_LAST.Replace("@NETTO@", nettoSumme.ToString("#,##0.00") + " " + waehrung);
         htmL_LAST = htmL_LAST.Replace("@NETTO2@", nettoSumme.ToString("#,##0.00") + " " + waehrung);
         htmL_LAST = htmL_LAST.Replace("@MWST@", (nettoSumme * (mwstSatz / 100.0)).ToString("#,##0.00") + " " + waehrung);
         htmL_LAST = htmL_LAST.Replace("@TOTAL@", (nettoSumme * (mwstSatz / 100.0 + 1.0)).ToString("#,##0.00") + " " + waehrung);
         // The quantity total is the sum of TotalMenge over all rows and is printed as a plain
         // integer.
         htmL_LAST = htmL_LAST.Replace("@TOTALMENGE@", mengeSumme.ToString());
         // The footer blocks use the same company code as the header, so both always show the same
         // company. Code 0 and any unlisted value again take the default.
         switch (firmaCode)
         {
            case 12:
               htmL_LAST = htmL_LAST.Replace("@BOTTOM1@", "Northwind Italia srl/GmbH<br>Via Esempio no. 1<br>I-00100 Esempio");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM2@", "Linea verde: 00800 0000 0000<br>Tel:  +49 (0) 0000 0000 - 0<br>Fax: +49 (0) 0000 0000 - 70<br>www.northwind.example");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM3@", "Partita Iva: IT 00 000 000 000");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM4@", "Banca Popolare dell` Alto Adige, Bolzano<br>Südtiroler Volksbank, Bozen<br>ABI 05856, CAB 11601<br>Conto No 000000<br>IBAN: IT00X0000000000000000000000<br>SWIFT: BPAAIT2B050");
               break;
            case 22:
               htmL_LAST = htmL_LAST.Replace("@BOTTOM1@", "Southwind GmbH<br>Postfach 0000<br>Beispielstraße 1<br>D-00000 Beispielstadt");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM2@", "freephone: 00800 0000 0000<br>Tel: +49 (0) 0000 0000 - 0<br>Fax: +49 (0) 0000 0000 - 70<br>www.southwind.example");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM3@", "Ust-Id.Nr.:   DE 000000000<br>Steuer-Nr.:  000/0000/0000");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM4@", "Volksbank Paderborn-Höxter<br>BLZ 472 601 21<br>Konto-Nr.: 000 0000 000<br>IBAN: DE00000000000000000000<br>SWIFT: DGPBDE3MXXX");
               break;
            case 32:
               htmL_LAST = htmL_LAST.Replace("@BOTTOM1@", "Northwind IBERICA S.A.<br>C/. Ejemplo, 1<br>E-00000 Ejemplo");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM2@", "freephone: 00800 0000 0000<br>Tel:  +49 (0) 0000 0000 - 0<br>Fax: +49 (0) 0000 0000 - 70<br>www.northwind.example");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM3@", "&nbsp;");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM4@", "Commerzbank S.A. Barcelona<br>Sucural: 0159-0002<br>No. Cuenta: 00 0000000000<br>IBAN: ES0000000000000000000000<br>SWIFT: COBAESMXBAR");
               break;
            default:
               htmL_LAST = htmL_LAST.Replace("@BOTTOM1@", "Northwind Handels GmbH & Co. KG<br>Postfach 0000<br>Beispielstraße 1<br>D-00000 Beispielstadt");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM2@", "freephone: 00800 0000 0000<br>Tel:  +49 (0) 0000 0000 - 0<br>Fax: +49 (0) 0000 0000 - 70<br>www.northwind.example<br>Ust-Id.Nr.:   DE 000000000<br>Steuer-Nr.:  000/0000/0000");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM3@", "Commerzbank Paderborn<br>BLZ 472 400 47 – Kto 0 00 00 00<br>IBAN: DE00000000000000000000<br>SWIFT: COBADEFFXXX");
               htmL_LAST = htmL_LAST.Replace("@BOTTOM4@", "Volksbank Paderborn-Höxter<br>BLZ 472 601 21 – Kto 00 00 00 00 00<br>IBAN: DE00000000000000000000<br>SWIFT: DGPBDE3MXXX");
               break;
         }
         html += htmL_LAST;

         // For example, m_Location "C:\out" and Kunde "ABC" give C:\out\ABC\ABC_1.html. Every
         // print overwrites that same file, and the Kunde folder must already exist, or the
         // StreamWriter throws.
         string filename = Path.Combine(m_Location, Kunde + @"\" + Kunde + "_1.html");
         // The file is written as UTF-8 and replaced rather than appended to. Disposing the writer
         // before the browser starts makes sure the whole page is on disk.
         using (StreamWriter streamWriter = new StreamWriter(filename, false, System.Text.Encoding.UTF8))
         {
            streamWriter.Write(html);
         }

         // Internet Explorer is started directly rather than through the default browser. Outside
         // Windows (Mono) there is none, so xdg-open hands the page to the default browser; the
         // backslashes the path was built with become slashes for it.
         if (Environment.OSVersion.Platform == PlatformID.Unix)
            System.Diagnostics.Process.Start("xdg-open", "\"" + filename.Replace('\\', '/') + "\"");
         else
            System.Diagnostics.Process.Start("iexplore.exe", filename);
      }
   }
}
