/*
 * Builds an HTML printout for the order whose ID is in SelectedPrintID and opens it in a browser.
 * Print2 reads the template at HTMLFileName and splits it at SPLIT marker rows into a head, a
 * per-position block and an end block. It then fills their placeholders from the "Auftraege" and
 * "Auftragspositionen" tables of AuftragsDataset, using labels from a language table chosen by the
 * customer's country code. The position block is copied once per position row, and running totals
 * feed the end block. The page is written as UTF-8 under m_Location in the customer folder;
 * CheckPDFPrintingAvailable separately reports whether the current customer is listed in
 * PDFAvailable.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Windows.Forms;
using ReportLibrary;
using WinComeleo.Utils;

namespace WinComeleo
{
    public static partial class Orders
    {
        public static void Print2()
        {
            // Each guard returns with no message and no output: when no order is selected, or when
            // either the JPEG or the HTML template file is absent. JPEGFileName is only tested for
            // existence here and is not read.
            if (SelectedPrintID < 0)
            {
                return;
            }
            if (!File.Exists(JPEGFileName))
            {
                return;
            }
            if (!File.Exists(HTMLFileName))
            {
                return;
            }
            // head, offer and end collect the three template sections in order. lan only receives
            // real labels once LoadLanguage runs inside the order loop below.
            string head = string.Empty;
            string offer = string.Empty;
            string end = string.Empty;
            String[] lan = new String[1000];
            int AuftragsArtID = 1;
            AuftragsArt AuftragsArt_OBJ = null;

            try
            {
                // Each line is trimmed and compared with the exact SPLIT row. A match is dropped
                // and moves nPos on to the next section. Lines read after a third marker (nPos 3
                // or more) go into no section. Every kept line gets "\r\n" back, so a template
                // with two markers yields head, offer and end with their line breaks intact.
                using (StreamReader sr = new StreamReader(HTMLFileName))
                {
                    int nPos = 0;
                    string sLine;
                    while ((sLine = sr.ReadLine()) != null)
                    {
                        if (sLine.Trim() == @"<tr><td colspan=""7"">SPLIT</td></tr>")
                        {
                            ++nPos;
                        }
                        else
                        {
                            if (nPos == 0)
                            {
                                head += sLine + "\r\n";
                            }
                            if (nPos == 1)
                            {
                                offer += sLine + "\r\n";
                            }
                            if (nPos == 2)
                            {
                                end += sLine + "\r\n";
                            }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // A read failure is reported only on the console; the user sees nothing, and no
                // file is written.
                Console.WriteLine("The file could not be read:");
                Console.WriteLine(e.Message);
                return;
            }

            var w = string.Empty;
            var NoOfItemsToShow = 0;

            // These are defaults. All four are overwritten inside the order loop whenever a row
            // matches the selected ID.
            var language = "GE";
            var Spr = "E";
            var KundenLand = string.Empty;
            var waehrung = string.Empty;

            // Both shared DefaultViews are filtered to the selected order, and the filters stay
            // set after the method returns. The position loop further down reads the same
            // DefaultView through dvPos and depends on this filter being in place.
            var dvPositionen = AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
            dvPositionen.RowFilter = "AuftragsID = " + SelectedPrintID;
            var dvAuftraege = AuftragsDataset.Tables["Auftraege"].DefaultView;
            dvAuftraege.RowFilter = "AuftragsID = " + SelectedPrintID;
            // The template strings are changed in place, so the first matching row consumes their
            // placeholders. Any further matching row would only update waehrung, lan and the
            // row-count value.
            foreach (DataRowView drv in dvAuftraege)
            {
                var auftrag = drv;
                AuftragsArtID = Convert.ToInt32(auftrag["AuftragsartID"]);
                AuftragsArt_OBJ = AuftragsArten[AuftragsArtID];
                KundenLand = auftrag["KundeLaendercode"].ToString().ToUpper().Trim();
                // The code is upper-cased and trimmed first. "I" and "IT" both map to Italian, and
                // any other code, including an empty one, falls back to "GE".
                switch (KundenLand)
                {
                    case "I":
                        language = "IT";
                        break;
                    case "IT":
                        language = "IT";
                        break;
                    case "EN": 
                        language = "EN";
                        break;
                    case "NL":
                     language = "NL";
                        break;
                    case "FR": 
                       language = "FR";
                        break;
                    case "E":
                        language = "E";
                        break;
                    default:
                        language = "GE";
                        break;
                }

                // Spr is the key given to LoadLanguage: "E" is loaded as "EN", and every other
                // language key passes through unchanged. For example, KundenLand "e " becomes "E",
                // so language is "E", Spr is "EN" and the row count is 32.
                Spr = language == "E" ? "EN" : language;
                // Italian gets 12 and "E" gets 32. Every other language stays at 0, so the
                // product-area check below may still set it.
                if (language == "IT")
                {
                    NoOfItemsToShow = 12;
                }
                if (language == "E")
                {
                    NoOfItemsToShow = 32;
                }

                //Check for 22 lines table format
                if (NoOfItemsToShow == 0 && dvPositionen.Count > 0)
                {
                    // Only the first position row is examined, because the loop breaks after one
                    // pass. If its ProduktbereichID is the text "2", the count becomes 22.
                    foreach (DataRowView drvSort in dvPositionen)
                    {
                        var sorti = drvSort;
                        if (sorti["ProduktbereichID"].ToString() == "2")
                        {
                            NoOfItemsToShow = 22;
                        }
                        break;
                    }
                }

                // The numbers are fixed slots in the loaded language table. String.Replace is
                // case-sensitive and replaces every occurrence, so any text in head containing
                // "_ab" or "_bis" is swapped as well, not only the label cells.
                lan = LoadLanguage(Spr);

                head = head.Replace("_Auftrag", lan[325]);
                head = head.Replace("_Datum", lan[372]);
                head = head.Replace("_Kundennummer", lan[160]);
                head = head.Replace("_Kundenauftrag", lan[324]);
                head = head.Replace("_Vertreter", lan[26]);
                head = head.Replace("_Email", lan[173]);
                head = head.Replace("_ab", lan[95]);
                head = head.Replace("_bis", lan[94]);
                head = head.Replace("_Artikel / Farbe", lan[346] + " / " + lan[446]);
                head = head.Replace("_Teile / Wert", lan[113] + " / " + lan[136]);
                // Collapses doubled colons, for example where a translated label already ends in
                // ":" and the template adds another after the token.
                head = head.Replace("::", ":");

                // The offer section holds the per-position template, so its label is translated
                // once here, before it is copied for each row.
                offer = offer.Replace("_Gesamt", lan[422]);

                end = end.Replace("_Menge Ges.", lan[462]);
                end = end.Replace("_Nettobetrag", lan[464]);
                end = end.Replace("_Nettowert", lan[465]);
                end = end.Replace("_MwSt", lan[460]);
                end = end.Replace("_Gesamtbetrag", lan[461]);
                // The literal rate text in the end section is replaced by lan[459]. The same entry
                // is parsed as the percentage for the tax calculation further down.
                end = end.Replace("19,00", lan[459]);

                // The address lines are joined with <br>. An empty name or street field still
                // produces an empty line in the block.
                head = head.Replace("@KUNDE@", auftrag["KundeName1"] + "<br>" + auftrag["KundeName2"] + "<br>" + auftrag["KundeName3"] + "<br>" + auftrag["KundeStrasse"] + "<br>" +
                                               auftrag["KundePLZ"] + " " + auftrag["KundeOrt"] + "<br>" +
                                               auftrag["KundeLand"]);
                // AuftragsArt_OBJ comes from the AuftragsArten lookup by the row's AuftragsartID.
                // Its AuftragsartTextID selects the order-type title from the same language table.
                head = head.Replace("@AUFTRAG@", lan[AuftragsArt_OBJ.AuftragsartTextID]);
                head = head.Replace("@DATUM@", Convert.ToDateTime(auftrag["Auftragsdatum"]).ToShortDateString());
                // The ID is converted to double, made positive and turned back into text, so -1234
                // prints as "1234". An ID of 1 or -1 becomes "1" and is replaced by the text in
                // lan[444].
                var custnoCM = Math.Abs(Convert.ToDouble(auftrag["KundenID"])).ToString();
                if (custnoCM == "1")
                {
                    custnoCM = (lan[444]);
                }
                head = head.Replace("@KUNDENID@", custnoCM);
                // The representative's name and e-mail come from class-level values, not from the
                // order row.
                head = head.Replace("@VERTRETER@", BenutzerVollName);
                head = head.Replace("@EMAIL@", VertreterEmail);
                head = head.Replace("@AB@", Convert.ToDateTime(auftrag["TerminAb"]).ToShortDateString());
                head = head.Replace("@BIS@", Convert.ToDateTime(auftrag["TerminBis"]).ToShortDateString());
                head = head.Replace("@AID@", auftrag["AuftragsID"].ToString());
                // The empty check runs before trimming, so an all-blank currency becomes an empty
                // string rather than "EUR". Only EUR and USD are turned into symbols; for example
                // " usd " becomes "$", and any other code prints as upper-case text.
                waehrung = auftrag["KundeWaehrung"].ToString();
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

                //Logo setzen - hier je nach Produktbereich Logo aussuchen
                head = head.Replace("EVROREL.jpg", auftrag["ProduktbereichText"].ToString().Trim() + ".jpg");
            }

            // The output starts with the filled head; one filled copy of offer per position is
            // appended, then the end section.
            w = head;
            var TotWert = 0.0;
            var TotNo = 0;
            var Group = 1;
            // This is the same filtered DefaultView as dvPositionen, so only the selected order's
            // positions are listed. Group numbers them 1, 2, 3 and so on.
            var dvPos = AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
            foreach (DataRowView drvSort in dvPos)
            {
                var auftragsdetail = drvSort;
                TotWert += Convert.ToDouble(auftragsdetail["TotalWert"]);
                TotNo += Convert.ToInt32(auftragsdetail["TotalMenge"]);
                // Each position works on a fresh copy of the translated offer template, so the
                // placeholders are still present for every row.
                var item = offer.Replace("@NO@", Group + ".");
                item = item.Replace("@DETAILS@", auftragsdetail["Bezeichnung1"] + " " + auftragsdetail["Farbe"] + "<br>" + auftragsdetail["Bezeichnung2"]);
                // Both prices use "#,##0.00" with the current culture's separators. For example,
                // 1234.5 prints as "1,234.50" under en-US and "1.234,50" under de-DE.
                item = item.Replace("@PRICE@",
                    Convert.ToDecimal(auftragsdetail["EKPreis"]).ToString("#,##0.00") + " " + waehrung + "<br>" +
                    Convert.ToDecimal(auftragsdetail["VKPreis"]).ToString("#,##0.00") + " " + waehrung);

                var total = Convert.ToDecimal((auftragsdetail["TotalWert"]));
                item = item.Replace("@GESAMT@", total.ToString("#,##0.00") + " " + waehrung);
                item = item.Replace("@TERMIN@", Convert.ToDateTime(auftragsdetail["LfzAb"]).ToShortDateString() + "<br>" + Convert.ToDateTime(auftragsdetail["LfzBis"]).ToShortDateString());
                // Every token ends in "@", so "@GR1@" never matches inside "@GR10@", and the
                // replacement order does not matter.
                item = item.Replace("@GR1@", auftragsdetail["GR01"].ToString());
                item = item.Replace("@GR2@", auftragsdetail["GR02"].ToString());
                item = item.Replace("@GR3@", auftragsdetail["GR03"].ToString());
                item = item.Replace("@GR4@", auftragsdetail["GR04"].ToString());
                item = item.Replace("@GR5@", auftragsdetail["GR05"].ToString());
                item = item.Replace("@GR6@", auftragsdetail["GR06"].ToString());
                item = item.Replace("@GR7@", auftragsdetail["GR07"].ToString());
                item = item.Replace("@GR8@", auftragsdetail["GR08"].ToString());
                item = item.Replace("@GR9@", auftragsdetail["GR09"].ToString());
                item = item.Replace("@GR10@", auftragsdetail["GR10"].ToString());
                item = item.Replace("@GR11@", auftragsdetail["GR11"].ToString());
                item = item.Replace("@GR12@", auftragsdetail["GR12"].ToString());
                item = item.Replace("@GR13@", auftragsdetail["GR13"].ToString());
                item = item.Replace("@GR14@", auftragsdetail["GR14"].ToString());
                item = item.Replace("@GR15@", auftragsdetail["GR15"].ToString());
                item = item.Replace("@GR16@", auftragsdetail["GR16"].ToString());
                item = item.Replace("@GR17@", auftragsdetail["GR17"].ToString());
                item = item.Replace("@GR18@", auftragsdetail["GR18"].ToString());

                // The "#" format turns a zero quantity into an empty string, so sizes that were
                // not ordered show blank cells.
                item = item.Replace("@ME1@", Convert.ToInt32(auftragsdetail["ME01"]).ToString("#"));
                item = item.Replace("@ME2@", Convert.ToInt32(auftragsdetail["ME02"]).ToString("#"));
                item = item.Replace("@ME3@", Convert.ToInt32(auftragsdetail["ME03"]).ToString("#"));
                item = item.Replace("@ME4@", Convert.ToInt32(auftragsdetail["ME04"]).ToString("#"));
                item = item.Replace("@ME5@", Convert.ToInt32(auftragsdetail["ME05"]).ToString("#"));
                item = item.Replace("@ME6@", Convert.ToInt32(auftragsdetail["ME06"]).ToString("#"));
                item = item.Replace("@ME7@", Convert.ToInt32(auftragsdetail["ME07"]).ToString("#"));
                item = item.Replace("@ME8@", Convert.ToInt32(auftragsdetail["ME08"]).ToString("#"));
                item = item.Replace("@ME9@", Convert.ToInt32(auftragsdetail["ME09"]).ToString("#"));
                item = item.Replace("@ME10@", Convert.ToInt32(auftragsdetail["ME10"]).ToString("#"));
                item = item.Replace("@ME11@", Convert.ToInt32(auftragsdetail["ME11"]).ToString("#"));
                item = item.Replace("@ME12@", Convert.ToInt32(auftragsdetail["ME12"]).ToString("#"));
                item = item.Replace("@ME13@", Convert.ToInt32(auftragsdetail["ME13"]).ToString("#"));
                item = item.Replace("@ME14@", Convert.ToInt32(auftragsdetail["ME14"]).ToString("#"));
                item = item.Replace("@ME15@", Convert.ToInt32(auftragsdetail["ME15"]).ToString("#"));
                item = item.Replace("@ME16@", Convert.ToInt32(auftragsdetail["ME16"]).ToString("#"));
                item = item.Replace("@ME17@", Convert.ToInt32(auftragsdetail["ME17"]).ToString("#"));
                item = item.Replace("@ME18@", Convert.ToInt32(auftragsdetail["ME18"]).ToString("#"));

                // When both values are positive, the pack split is appended with integer division.
                // For example, TotalMenge 120 and AnzahlSortimente 10 give "120<br>( 12 x 10 )",
                // while 125 and 10 show "( 12 x 10 )" beside 125.
                var pcs = Convert.ToInt32((auftragsdetail["TotalMenge"])).ToString(); // Pcs ( Sets )
                var Sail = Convert.ToInt32((auftragsdetail["AnzahlSortimente"]));
                var total1 = Convert.ToInt32((auftragsdetail["TotalMenge"]));
                var Eachpcs = " " + auftragsdetail["Einheit"];
                if (total1 > 0 && Sail > 0)
                    pcs = pcs + "<br>( " + (total1/Sail) + " x " + Sail + " )";

                item = item.Replace("@PCS@", pcs);

                var PR01 = Convert.ToDecimal(auftragsdetail["PR01"]);
                var PR02 = Convert.ToDecimal(auftragsdetail["PR02"]);
                var PR03 = Convert.ToDecimal(auftragsdetail["PR03"]);
                var PR04 = Convert.ToDecimal(auftragsdetail["PR04"]);
                var PR05 = Convert.ToDecimal(auftragsdetail["PR05"]);
                var PR06 = Convert.ToDecimal(auftragsdetail["PR06"]);
                var PR07 = Convert.ToDecimal(auftragsdetail["PR07"]);
                var PR08 = Convert.ToDecimal(auftragsdetail["PR08"]);
                var PR09 = Convert.ToDecimal(auftragsdetail["PR09"]);
                var PR10 = Convert.ToDecimal(auftragsdetail["PR10"]);
                var PR11 = Convert.ToDecimal(auftragsdetail["PR11"]);
                var PR12 = Convert.ToDecimal(auftragsdetail["PR12"]);
                var PR13 = Convert.ToDecimal(auftragsdetail["PR13"]);
                var PR14 = Convert.ToDecimal(auftragsdetail["PR14"]);
                var PR15 = Convert.ToDecimal(auftragsdetail["PR15"]);
                var PR16 = Convert.ToDecimal(auftragsdetail["PR16"]);
                var PR17 = Convert.ToDecimal(auftragsdetail["PR17"]);
                var PR18 = Convert.ToDecimal(auftragsdetail["PR18"]);
                // PRAlt holds the last price printed. A size shows its price only when its
                // quantity is positive and the price differs from the previous printed one. With
                // quantities 5,0,3,2 and prices 10,10,10,12, the cells read "10.00", "", "",
                // "12.00". A price of 0 stays blank, because PRAlt starts at 0.
                var PRAlt = new Decimal(0);
                if (Convert.ToInt32(auftragsdetail["ME01"]) > 0 && PRAlt != PR01)
                {
                    PRAlt = PR01;
                    item = item.Replace("@PR1@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR1@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME02"]) > 0 && PRAlt != PR02)
                {
                    PRAlt = PR02;
                    item = item.Replace("@PR2@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR2@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME03"]) > 0 && PRAlt != PR03)
                {
                    PRAlt = PR03;
                    item = item.Replace("@PR3@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR3@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME04"]) > 0 && PRAlt != PR04)
                {
                    PRAlt = PR04;
                    item = item.Replace("@PR4@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR4@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME05"]) > 0 && PRAlt != PR05)
                {
                    PRAlt = PR05;
                    item = item.Replace("@PR5@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR5@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME06"]) > 0 && PRAlt != PR06)
                {
                    PRAlt = PR06;
                    item = item.Replace("@PR6@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR6@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME07"]) > 0 && PRAlt != PR07)
                {
                    PRAlt = PR07;
                    item = item.Replace("@PR7@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR7@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME08"]) > 0 && PRAlt != PR08)
                {
                    PRAlt = PR08;
                    item = item.Replace("@PR8@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR8@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME09"]) > 0 && PRAlt != PR09)
                {
                    PRAlt = PR09;
                    item = item.Replace("@PR9@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR9@", "");
                }

                // Sizes 10 to 18 follow the same rule, and PRAlt carries over from size 9, so a
                // run of equal prices spanning both groups is printed only once.
                if (Convert.ToInt32(auftragsdetail["ME10"]) > 0 && PRAlt != PR10)
                {
                    PRAlt = PR10;
                    item = item.Replace("@PR10@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR10@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME11"]) > 0 && PRAlt != PR11)
                {
                    PRAlt = PR11;
                    item = item.Replace("@PR11@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR11@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME12"]) > 0 && PRAlt != PR12)
                {
                    PRAlt = PR12;
                    item = item.Replace("@PR12@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR12@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME13"]) > 0 && PRAlt != PR13)
                {
                    PRAlt = PR13;
                    item = item.Replace("@PR13@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR13@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME14"]) > 0 && PRAlt != PR14)
                {
                    PRAlt = PR14;
                    item = item.Replace("@PR14@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR14@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME15"]) > 0 && PRAlt != PR15)
                {
                    PRAlt = PR15;
                    item = item.Replace("@PR15@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR15@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME16"]) > 0 && PRAlt != PR16)
                {
                    PRAlt = PR16;
                    item = item.Replace("@PR16@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR16@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME17"]) > 0 && PRAlt != PR17)
                {
                    PRAlt = PR17;
                    item = item.Replace("@PR17@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR17@", "");
                }
                if (Convert.ToInt32(auftragsdetail["ME18"]) > 0 && PRAlt != PR18)
                {
                    PRAlt = PR18;
                    item = item.Replace("@PR18@", PRAlt.ToString("#,##0.00"));
                }
                else
                {
                    item = item.Replace("@PR18@", "");
                }
                // This applies only when the picture format setting is 3. Bild03 must split into
                // exactly six comma-separated parts. The fifth and sixth parts are read as
                // integers and passed with Bild to Global.ExtractBigBitmap. A non-empty result
                // replaces every "spacer.gif" reference in this position's block.
                if (Settings.GetSetting_Int(ProgamSettings.BildFarbenformat) == 3)
                {
                    /* Jetzt noch die Koordinaten extrahieren */
                    var nCoords = auftragsdetail["Bild03"].ToString();
                    String[] s = nCoords.Split(',');
                    if (s.Length == 6)
                    {
                        var pictureResource = Global.ExtractBigBitmap(auftragsdetail["Bild"].ToString(),
                            Convert.ToInt64(s[4]), Convert.ToInt64(s[5]));
                        if (pictureResource.Length > 0)
                        {
                            item = item.Replace("spacer.gif", pictureResource);
                        }
                    }
                }
                // The position number is advanced after the block is finished, so the next copy of
                // offer gets the next number.
                Group = Group + 1;
                w += item;
            }
            // lan[459] is parsed with the current culture's number format. With TotWert 1000 and a
            // rate of 10, MWST becomes 100.00 and TOTAL becomes 1,100.00. NETTO and NETTO2 both
            // receive the same net sum.
            var mwst = Convert.ToDouble(lan[459]);
            end = end.Replace("@NETTO@", TotWert.ToString("#,##0.00") + " " + waehrung);
            end = end.Replace("@NETTO2@", TotWert.ToString("#,##0.00") + " " + waehrung);
            end = end.Replace("@MWST@", (TotWert * (mwst / 100)).ToString("#,##0.00") + " " + waehrung);
            end = end.Replace("@TOTAL@", (TotWert * (((mwst) / 100) + 1)).ToString("#,##0.00") + " " + waehrung);
            // TotNo is the sum of TotalMenge over all listed positions.
            end = end.Replace("@TOTALMENGE@", TotNo.ToString());
            // BOTTOM
            end = end.Replace("@BOTTOM1@", "Tel.: +49 ( 0 ) 00 000 000-00 Fax : +49 ( 0 ) 00 000 000-99 E-Mail: verkauf@musterfirma.example");
            // Both footer lines are fixed text and are inserted whatever the customer's language
            // is.
            end = end.Replace("@BOTTOM2@", "Dies ist keine Auftragsbestaetigung * Auftragsbestaetigung per Post von Musterfirma/Musterstadt * Es gelten unsere Geschaefts- und Lieferbedingungen");

            w += end;

            // The path is m_Location, then the customer folder, then "<Kunde>_1.html", and an
            // earlier file of that name is overwritten. StreamWriter does not create the folder,
            // so it must already exist or the write throws.
            var filename = Path.Combine(m_Location, Kunde + "\\" + Kunde + "_1.html");
            using (var Datei = new StreamWriter(filename, false, Encoding.UTF8))
            {
                Datei.Write(w);
            }
            // Opens the saved page in Internet Explorer specifically, not the default browser. Outside
            // Windows (Mono) xdg-open hands it to the default browser, with the path in slashes.
            if (Environment.OSVersion.Platform == PlatformID.Unix)
                Process.Start("xdg-open", "\"" + filename.Replace('\\', '/') + "\"");
            else
                Process.Start("iexplore.exe", filename);
        }

        /// <summary>
        /// Only m_Kunde is upper-cased before the comparison, so entries in PDFAvailable match only
        /// if they are stored upper-case as well. The method returns false for an empty list and
        /// stops at the first match.
        /// </summary>
        public static Boolean CheckPDFPrintingAvailable()
        {
            bool Result = false;

            foreach (var Kundennummer in PDFAvailable)
            {
                if (m_Kunde.ToUpper().CompareTo(Kundennummer) == 0)
                {
                    Result = true;
                    break;
                }
            }
            return Result;
        }
    }
}
