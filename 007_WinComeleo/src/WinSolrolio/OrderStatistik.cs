/*
 * Builds a three-sheet PDF statistic of order positions from dtPos and saves it under the user's
 * application data folder. craeteOrderStatistik drives the work: it calls addStatistikBlatt once
 * per sheet, shifting the grouping column names in ebene1 to ebene3 up one level between calls. It
 * then stamps page numbers on every page and writes the file, leaving its path in
 * GeneratedPDFFile. addStatistikBlatt groups the rows by up to four nested distinct column values
 * and prints one line per innermost group with quantity, EK and VK sums, followed by subtotals and
 * a sheet total. Labels come from Orders.LangArr, and a new page starts whenever the running y
 * position drops below a margin.
 */
using System;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using UniReport.PDF;
using UniReport.PDF.Enumerators;
using System.Data;
using System.Windows.Forms;
using Ionic.Zip;

namespace WinComeleo
{
	/// <summary>
	/// Callers set dtPos, and optionally the grouping and currency fields, before calling
	/// craeteOrderStatistik. That call overwrites ebene1 to ebene3, so a second call on the same
	/// instance groups differently.
	/// </summary>
	class OrderStatistik
	{
        /* Params to Configure */
        public string GeneratedPDFFile = string.Empty;

        /// <summary>
        /// Rows need LfzAb, the four grouping columns, ME01 to ME19, VK01 to VK19, TotalEKWert and
        /// VKPreis. addStatistikBlatt rewrites LfzAb in place to drop the time of day, so the
        /// caller's table changes.
        /// </summary>
        public DataTable dtPos;
        /// <summary>
        /// Column names for the four nesting levels, outermost first. Level-1 values that convert
        /// to a date are shown and filtered in date form.
        /// </summary>
        public string ebene1 = "LfzAb";
        public string ebene2 = "AuftragspositionText01";
        public string ebene3 = "AuftragspositionText03";
        public string ebene4 = "AuftragspositionText05";
        /// <summary>
        /// Currency printed after the EK and VK column headings. The codes EUR and USD are mapped
        /// to symbols, and an empty value falls back to €.
        /// </summary>
        public string kundeWaehrung = "€";
        public string kundeLogo = "os_logo.jpg";

        private static readonly log4net.ILog Log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

        /// <summary>
        /// Any exception, including one from addStatistikBlatt, is rethrown wrapped with the method
        /// name in the message.
        /// </summary>
        public void craeteOrderStatistik()
        {
            try
            {
                pdfDocument pdfDoc = null;
                pdfDoc = new pdfDocument("Details", "SOLROLIO systems");

                // 1. Blatt (mit Logo)
                addStatistikBlatt(pdfDoc, true, "1tes");

                // 2. Blatt
                ebene1 = ebene2;
                // Shifts every level up by one for the second sheet. ebene4 is not changed, so
                // ebene3 and ebene4 now name the same column. With the default values, the levels
                // become Text01, Text03, Text05, Text05.
                ebene2 = ebene3;
                ebene3 = ebene4;
                addStatistikBlatt(pdfDoc, false, "2tes");

                // 3. Blatt
                ebene1 = ebene2;
                // Third sheet: with the defaults, the levels become Text03, Text05, Text05,
                // Text05, so each lower level holds a single group.
                ebene2 = ebene3;
                ebene3 = ebene4;
                addStatistikBlatt(pdfDoc, false, "3tes");

                // Seitenzahlen
                int pageIndex = 0;
                // Page numbers are added only after all three sheets exist, because the total page
                // count is known only then. Numbering runs across all sheets in pdfPages order.
                foreach (pdfPage page in pdfDoc.pdfPages)
                {
                    pageIndex++;
                    // The first page shows only the total count, e.g. "Seitenanzahl: 7". The
                    // built-in German text is used only when LangArr[493] is null.
                    if (pageIndex == 1)
                    {
                        string seitenText = "Seitenanzahl";
                        if (Orders.LangArr[493] != null)
                            seitenText = Orders.LangArr[493].ToString();
                        page.addParagraph(seitenText + ": " + pdfDoc.pdfPages.Count.ToString(), 0, 530, predefinedFont.pdfBold, 10, 802, 0, predefinedAlignment.pdfRight);
                    }
                    else
                    {
                        // Later pages join LangArr[438], the page index, LangArr[439] and the
                        // total. For example, page 3 of 7 gives "<438> 3 <439> 7".
                        string seitenText = Orders.LangArr[438] + " " + pageIndex + " " + Orders.LangArr[439] + " " + pdfDoc.pdfPages.Count.ToString();
                        page.addParagraph(seitenText, 0, 530, predefinedFont.pdfBold, 10, 802, 0, predefinedAlignment.pdfRight);
                    }
                }

                // PDF speichern
                string pdfFile = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), "solrolioStatistik.pdf");
                // A fixed file name is reused. If the old file cannot be deleted, a name carrying
                // the current tick count is used instead.
                try
                {
                    File.Delete(pdfFile);
                }
                catch
                {
                    Log.Debug("Fehler beim File.Delete: " + pdfFile);
                    try
                    {
                        pdfFile = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), "solrolioStatistik" + DateTime.Now.Ticks.ToString() + ".pdf");
                    }
                    catch (Exception ex)
                    {
                        Log.Error("Fehler bei mdbFile (" + pdfFile + ") Abruf: " + ex.Message, ex);
                    }
                }
                // GeneratedPDFFile holds the final path, which may be the tick-suffixed one, and
                // callers read it after the call returns.
                GeneratedPDFFile = pdfFile;
                // File.Delete does nothing for a missing file. If it throws here, the outer catch
                // wraps the error.
                File.Delete(GeneratedPDFFile);
                pdfDoc.createPDF(GeneratedPDFFile);
            }
            catch (Exception ex)
            {
                // Callers see one exception whose inner exception holds the original error.
                throw new Exception("Fehler in PdfStatistik.craeteOrderStatistik(): " + ex.Message, ex);
            }
        }

        /// <summary>
        /// Renders one sheet. It starts a new page, optionally with the logo, then walks the levels
        /// named in ebene1 to ebene4, writing item lines, subtotals and a sheet total. bLogo
        /// controls the logo, and blatt only labels VK error log entries. Totals are local to each
        /// call; only the rewritten LfzAb values in dtPos carry over between sheets.
        /// </summary>
        private void addStatistikBlatt(pdfDocument pdfDoc, bool bLogo, string blatt)
        {
            pdfPage pdfPage;
            predefinedFont tmpFont = predefinedFont.pdfLight;
            predefinedFont tmpFontBold = predefinedFont.pdfBold;
            predefinedAlignment tmpAlignment = predefinedAlignment.pdfRight;
            // ypos is the running baseline. It starts at 490 on every page, and each output step
            // subtracts from it.
            int ypos = 490 - 0;
            int fontSize = 14;
            // makeNewPage is never changed, so the block below always runs.
            bool makeNewPage = true;
            // Sheet-wide totals, summed from the level-1 totals and printed under the double rule
            // at the end.
            int totalcount = 0;
            decimal totalEK = 0;
            decimal totalVK = 0;

            // Generate the first PDF Page Day
            if (makeNewPage)
            {
                pdfPage = pdfDoc.addPage(595, 842); //A4 in pixel (72dpi)
                // The logo path is built from Orders.Location and Orders.Kunde with the fixed name
                // os_logo.jpg. It is drawn only when bLogo is set and the file exists, 25 above
                // the start ypos.
                string pic = Orders.Location + @"\" + Orders.Kunde + @"\os_logo.jpg";
                if (bLogo == true && System.IO.File.Exists(pic) == true)
                {
                    pdfPage.addImage(pic, 50, ypos + 25, 50, 110);
                }
                // Only the first page of each sheet gets this centered title. Pages added later
                // for overflow start straight with data.
                pdfPage.addParagraph(Orders.LangArr[1563].ToString(), 0, 530, predefinedFont.pdfBold, 10, 841, 0, predefinedAlignment.pdfCenter);


                int _textSize = 10;

                // Text starts at columOffset. The three number columns are right-aligned
                // paragraphs given cMenge, cEK and cVK, and subtotal rules run from cIndex to
                // cSum.
                int columOffset = 50;
                int cIndex = 600; // Column 1
                int cMenge = 600; // Column 2
                int cEK = 675; // Column 3
                int cVK = 750; // Column 4
                int cSum = 800; // width
                // Whenever ypos is below this value at one of the page checks, a new page is added
                // and ypos is reset to 490.
                int cLineOffset = 65; // heigth

                string strWaehrung = kundeWaehrung;
                // For example, " usd" becomes "USD" and then "$". Any other code, such as "chf",
                // is printed upper-cased as "CHF".
                if (strWaehrung == "") strWaehrung = "EUR";
                strWaehrung = strWaehrung.ToUpper().Trim();
                if (strWaehrung == "EUR") strWaehrung = "€";
                if (strWaehrung == "USD") strWaehrung = "$";
                // Strips the time from every LfzAb value so that rows of the same day fall into
                // one level-1 group. The date is rebuilt as a "d.M.yyyy 00:00:00" string and
                // parsed again with the current culture. Rows that fail to convert keep their
                // value and are only logged. This runs on each of the three sheets.
                for (int i = 0; i < dtPos.Rows.Count; i++)
                {
                    try
                    {
                        DateTime newLfzAbziehen = Convert.ToDateTime(dtPos.Rows[i]["LfzAb"]);
                        string newLfzAb = newLfzAbziehen.Day + "." + newLfzAbziehen.Month + "." + newLfzAbziehen.Year + " 00:00:00";
                        dtPos.Rows[i]["LfzAb"] = Convert.ToDateTime(newLfzAb);
                    }
                    catch (Exception ex)
                    {
                        Log.Debug("Fehler beim Versuch: " + dtPos.Rows[i]["LfzAb"] + " in DateTime zu konvertieren. " + ex.Message, ex);
                    }
                }
                // ToTable(true, ...) keeps one row per distinct level-1 value, giving one group
                // per row.
                DataTable dtGroup1 = dtPos.DefaultView.ToTable(true, new string[] { ebene1 });

                // Running number shown before each level-1 header; it restarts at 1 on each sheet.
                var dtRow1Index = 1;
                foreach (DataRow row1 in dtGroup1.Rows)
                {
                    // new page huppala...
                    if (ypos < cLineOffset)
                    {
                        // Page break before a level-1 header when the previous group left ypos
                        // below the margin.
                        pdfPage = pdfDoc.addPage(595, 842); //A4 in pixel (72dpi)
                        ypos = 490 - 0;
                    }
                    string strHeader = "";
                    string strHeaderP = "";
                    // If the level-1 value is a date, strHeader gets the "#yyyy-MM-dd#" form used
                    // in the Select filter, and strHeaderP gets the dd.MM.yyyy form for display.
                    // For example, 5 March 2024 gives "#2024-03-05#" and "05.03.2024". Any other
                    // value is used unchanged for both.
                    try
                    {
                        DateTime newDate = Convert.ToDateTime(row1[ebene1]);
                        strHeader = "#" + newDate.Year.ToString("0000") + "-" + newDate.Month.ToString("00") + "-" + newDate.Day.ToString("00") + "#";
                        strHeaderP = newDate.Day.ToString("00") + "." + newDate.Month.ToString("00") + "." + newDate.Year.ToString("0000");
                    }
                    catch
                    {
                        strHeader = row1[ebene1].ToString();
                        strHeaderP = strHeader;
                        Log.Debug("Fehler beim konvertieren von " + row1[ebene1] + " in DateTime.");
                    }
                    // Header line: the group number and value at the left, then the three column
                    // headings on the same baseline.
                    pdfPage.addText(dtRow1Index + ". ( " + strHeaderP + " )", columOffset, ypos, tmpFontBold, _textSize);
                    string _txt = "";
                    _txt = Orders.LangArr[1564].ToString();
                    pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cMenge, 0, tmpAlignment);
                    _txt = Orders.LangArr[1565].ToString() + " " + strWaehrung;
                    pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cEK, 0, tmpAlignment);
                    _txt = Orders.LangArr[1567].ToString() + " " + strWaehrung;
                    pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cVK, 0, tmpAlignment);
                    // Moves 9 down, draws a full-width rule, then moves 24 further down before the
                    // first item line.
                    ypos -= fontSize - 5; pdfPage.drawLine(columOffset, ypos, cSum, ypos); ypos -= fontSize + 10;
                    dtRow1Index++;
                    // Per-level-1 totals, filled from the level-3 subtotals below.
                    int totalcount01 = 0;
                    decimal totalEK01 = 0;
                    decimal totalVK01 = 0;
                    // Copies the rows of this level-1 group into an empty table with the same
                    // schema. Single quotes in the value are doubled so the Select filter stays a
                    // valid string literal. The same clone, select and import step repeats at each
                    // deeper level, each time filtering the table of the level above.
                    DataTable dtPosbyEbene1 = dtPos.Clone();
                    DataRow[] result01 = dtPos.Select(ebene1 + " = '" + strHeader.Replace("'", "''") + "' ");
                    foreach (DataRow rr in result01)
                    {
                        dtPosbyEbene1.ImportRow(rr);
                    }

                    // Distinct level-2 values within the current level-1 group only.
                    DataTable dtGroup2 = dtPosbyEbene1.DefaultView.ToTable(true, new string[] { ebene2 });
                    foreach (DataRow row2 in dtGroup2.Rows)
                    {
                        DataTable dtPosbyEbene2 = dtPos.Clone();
                        DataRow[] result02 = dtPosbyEbene1.Select(ebene2 + " = '" + row2[ebene2].ToString().Replace("'", "''") + "' ");
                        foreach (DataRow rr in result02)
                        {
                            dtPosbyEbene2.ImportRow(rr);
                        }
                        DataTable dtGroup3 = dtPosbyEbene2.DefaultView.ToTable(true, new string[] { ebene3 });
                        foreach (DataRow row3 in dtGroup3.Rows)
                        {
                            DataTable dtPosbyEbene3 = dtPos.Clone();
                            // Subtotals for one level-3 group, summed from its level-4 lines.
                            var intText01Anzahl = 0;
                            decimal decTextVkSumme = 0;
                            decimal decTextEKSumme = 0;

                            DataRow[] result03 = dtPosbyEbene2.Select(ebene3 + " = '" + row3[ebene3].ToString().Replace("'", "''") + "' ");
                            foreach (DataRow rr in result03)
                            {
                                dtPosbyEbene3.ImportRow(rr);
                            }
                            // Page check before each level-3 group; each item line gets its own
                            // check further down.
                            if (ypos < cLineOffset)
                            {
                                pdfPage = pdfDoc.addPage(595, 842); //A4 in pixel (72dpi)
                                ypos = 490 - 0;
                            }
                            DataTable dtGroup4 = dtPosbyEbene3.DefaultView.ToTable(true, new string[] { ebene4 });
                            foreach (DataRow row4 in dtGroup4.Rows)
                            {
                                DataTable dtPosbyEbene4 = dtPos.Clone();
                                // Quantity, EK and VK sums for one printed line, that is, one
                                // level-4 group.
                                var intText03Anzahl = 0;
                                decimal decText03EKSumme = 0;
                                decimal decText03VKSumme = 0;

                                DataRow[] result04 = dtPosbyEbene3.Select(ebene4 + " = '" + row4[ebene4].ToString().Replace("'", "''") + "' ");
                                foreach (DataRow rr in result04)
                                {
                                    var useVK = true;
                                    // Quantity before this row is added, so the VKPreis fallback
                                    // below prices only this row's pieces.
                                    var intVorherAnzahl = intText03Anzahl;
                                    dtPosbyEbene4.ImportRow(rr);
                                    // Quantity is the sum of the 19 size columns. This line sits
                                    // outside the try, so any value Convert.ToInt32 rejects ends
                                    // the whole report through the outer catch of
                                    // craeteOrderStatistik.
                                    intText03Anzahl += Convert.ToInt32(rr["ME01"]) + Convert.ToInt32(rr["ME02"]) + Convert.ToInt32(rr["ME03"]) + Convert.ToInt32(rr["ME04"]) + Convert.ToInt32(rr["ME05"]) + Convert.ToInt32(rr["ME06"]) + Convert.ToInt32(rr["ME07"]) + Convert.ToInt32(rr["ME08"]) + Convert.ToInt32(rr["ME09"]) + Convert.ToInt32(rr["ME10"]) + Convert.ToInt32(rr["ME11"]) + Convert.ToInt32(rr["ME12"]) + Convert.ToInt32(rr["ME13"]) + Convert.ToInt32(rr["ME14"]) + Convert.ToInt32(rr["ME15"]) + Convert.ToInt32(rr["ME16"]) + Convert.ToInt32(rr["ME17"]) + Convert.ToInt32(rr["ME18"]) + Convert.ToInt32(rr["ME19"]);
                                    // EK comes as a ready total per row in TotalEKWert, not from
                                    // per-size prices.
                                    decText03EKSumme += Convert.ToDecimal(rr["TotalEKWert"]);
                                    try
                                    {
                                        // A size is priced only if its quantity is above zero and
                                        // its VKnn value is non-empty. For example, ME01 = 2 with
                                        // VK01 = 4.50 and ME02 = 3 with VK02 = 5 adds 9 + 15 = 24.
                                        for (int s = 1; s <= 19; s++)
                                        {
                                            if (Convert.ToInt32(rr["ME" + s.ToString("00")]) > 0 && rr["VK" + s.ToString("00")].ToString().Length > 0)
                                            {
                                                // The quantity goes through Convert.ToInt32 and VKnn
                                                // through Convert.ToDecimal. A throw is caught below,
                                                // which ends the
                                                // size loop for this row and skips the VKPreis
                                                // fallback.
                                                decText03VKSumme += Convert.ToInt32(rr["ME" + s.ToString("00")]) * Convert.ToDecimal(rr["VK" + s.ToString("00")]);
                                                useVK = false;
                                            }
                                        }
                                        // VKPreis applies only when no size had its own price; it
                                        // is then multiplied by the row's whole quantity, so 5
                                        // pieces at VKPreis 10 add 50. Once any size is priced,
                                        // sizes without a VKnn value add nothing.
                                        if (useVK == true)
                                        {
                                            if (rr["VKPreis"] != null)
                                            {
                                                decimal dtmpVKPreis = Convert.ToDecimal(rr["VKPreis"].ToString());
                                                // A price of zero or less, or a row without pieces,
                                                // adds nothing.
                                                if (dtmpVKPreis > 0 && (intText03Anzahl - intVorherAnzahl) > 0)
                                                    decText03VKSumme += (intText03Anzahl - intVorherAnzahl) * dtmpVKPreis;
                                            }
                                        }

                                    }
                                    catch (Exception ex)
                                    {
                                        // The blatt label ("1tes", "2tes" or "3tes") shows which
                                        // sheet failed. VK already added for earlier sizes stays,
                                        // and processing continues with the next row.
                                        Log.Error("Fehler in craeteOrderStatistik() beim VK-Preise rechnen " + blatt + " Blatt: " + ex.Message, ex);
                                    }
                                }
                                if (ypos < cLineOffset)
                                {
                                    pdfPage = pdfDoc.addPage(595, 842); //A4 in pixel (72dpi)
                                    ypos = 490 - 0;
                                }
                                // Line text joins the level values with " | ", skipping a deeper
                                // value that is empty or equal to the one above. On the second
                                // sheet at most two parts appear, and on the third only the
                                // level-2 value shows.
                                string zeile1 = row2[ebene2].ToString();
                                if (!row2[ebene2].Equals(row3[ebene3]) && row3[ebene3].ToString().Length > 0)
                                    zeile1 += " | " + row3[ebene3].ToString();
                                if (!row3[ebene3].Equals(row4[ebene4]) && row4[ebene4].ToString().Length > 0)
                                    zeile1 += " | " + row4[ebene4].ToString();
                                pdfPage.addText(zeile1, columOffset, ypos, tmpFont, _textSize);
                                _txt = intText03Anzahl.ToString();
                                pdfPage.addParagraph(_txt, columOffset, ypos, tmpFont, 10, cMenge, 0, tmpAlignment);
                                _txt = decText03EKSumme.ToString("#,##0.00");
                                pdfPage.addParagraph(_txt, columOffset, ypos, tmpFont, 10, cEK, 0, tmpAlignment);
                                _txt = decText03VKSumme.ToString("#,##0.00");
                                pdfPage.addParagraph(_txt, columOffset, ypos, tmpFont, 10, cVK, 0, tmpAlignment);
                                // Rolls this line into the level-3 subtotal.
                                intText01Anzahl += intText03Anzahl;
                                decTextEKSumme += decText03EKSumme;
                                decTextVkSumme += decText03VKSumme;
                                ypos -= fontSize;
                            }
                            // Moves back up 7 so the short rule sits just under the last line. The
                            // bold level-3 subtotal follows, then two line heights of space.
                            ypos += 7; pdfPage.drawLine(cIndex, ypos, cSum, ypos);
                            ypos -= fontSize;
                            _txt = intText01Anzahl.ToString();
                            pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cMenge, 0, tmpAlignment);
                            _txt = decTextEKSumme.ToString("#,##0.00");
                            pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cEK, 0, tmpAlignment);
                            _txt = decTextVkSumme.ToString("#,##0.00");
                            pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cVK, 0, tmpAlignment);
                            totalcount01 += intText01Anzahl;
                            totalEK01 += decTextEKSumme;
                            totalVK01 += decTextVkSumme;
                            ypos -= fontSize;
                            ypos -= fontSize;
                        }
                    }
                    // Level-1 total for this group, printed after all its level-2 and level-3
                    // groups under a short rule, like the subtotals.
                    if (ypos < cLineOffset)
                    {
                        pdfPage = pdfDoc.addPage(595, 842); //A4 in pixel (72dpi)
                        ypos = 490 - 0;
                    }
                    ypos -= fontSize;
                    ypos += 7; pdfPage.drawLine(cIndex, ypos, cSum, ypos);
                    ypos -= fontSize;
                    _txt = totalcount01.ToString();
                    pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cMenge, 0, tmpAlignment);
                    _txt = totalEK01.ToString("#,##0.00");
                    pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cEK, 0, tmpAlignment);
                    _txt = totalVK01.ToString("#,##0.00");
                    pdfPage.addParagraph(_txt, columOffset, ypos, tmpFontBold, 10, cVK, 0, tmpAlignment);
                    ypos -= fontSize;
                    ypos -= fontSize;
                    // Adds the level-1 totals to the sheet total.
                    totalcount += totalcount01;
                    totalEK += totalEK01;
                    totalVK += totalVK01;
                }
                ypos -= fontSize;
                // The double line marks the grand total for the sheet. A new page is started
                // first if ypos is already below the margin.
                if (ypos < cLineOffset)
                {
                    pdfPage = pdfDoc.addPage(595, 842); //A4 in pixel (72dpi)
                    ypos = 490 - 0;
                }
                // The two full-width rules are 5 apart, and the bold totals line sits 14 below the
                // second rule.
                ypos -= fontSize - 5; pdfPage.drawLine(columOffset, ypos, cSum, ypos);
                ypos -= 5; pdfPage.drawLine(columOffset, ypos, cSum, ypos);
                ypos -= fontSize;
                string _txtTotal = totalcount.ToString();
                pdfPage.addParagraph(_txtTotal, columOffset, ypos, tmpFontBold, 10, cMenge, 0, tmpAlignment);
                _txtTotal = totalEK.ToString("#,##0.00");
                pdfPage.addParagraph(_txtTotal, columOffset, ypos, tmpFontBold, 10, cEK, 0, tmpAlignment);
                _txtTotal = totalVK.ToString("#,##0.00");
                pdfPage.addParagraph(_txtTotal, columOffset, ypos, tmpFontBold, 10, cVK, 0, tmpAlignment);
                ypos -= fontSize;
            }
        }
    }
}
