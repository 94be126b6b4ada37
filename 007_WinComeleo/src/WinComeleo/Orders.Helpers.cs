/*
 * Static helpers for order handling read size-indexed values from the database and from order
 * rows, then fill in prices, customer article numbers and price ranges. Sizes are columns with a
 * two-digit suffix from 01 to 19, so most loops here build names such as "ME03" or "VK12" from a
 * counter. The signature helpers draw the stored stroke string and a rotated stroke font onto an
 * 800 by 368 bitmap, which is saved as a JPEG beside the customer's data. The other helpers show
 * PDFs and remember their folder, look up settings by name, probe the SQL Server port, and hide
 * the order details panel. Shared state lives in the static fields decVat, Kunde, AuftragsArten
 * and the connection credentials, and in the user's registry.
 */
using System;
using System.IO;
using System.Net.NetworkInformation;
using System.Management;
using System.Diagnostics;
using Microsoft.Win32;
using System.Windows.Forms;
using System.Data;
using System.Data.SqlClient;
using WinComeleo.Utils;
using log4net;
using System.Drawing;
using ReportLibrary;


namespace WinComeleo
{
    public static partial class Orders
    {
        /// <summary>
        /// Doubles every single quote so that the value can sit inside a quoted SQL literal; for
        /// example, O'Neil becomes O''Neil. A null stays null, and string concatenation then adds
        /// nothing to the query.
        /// </summary>
        private static string EscapeSqlValue(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Fills KundenArtikel01 to KundenArtikel19 on the row with the customer's article number
        /// for each size, making one query per size. A failure on one size is logged and the loop
        /// goes on with the next size, so the other sizes still get their values.
        /// </summary>
        private static void setKundenGroessenArtikel(DataRow dataRowP, string strKundenIDP)
        {
            for (int iCounter = 1; iCounter <= 19; iCounter++)
            {
                try
                {
                    // The getter returns an empty string when no mapping exists, so a size without
                    // a customer number gets "" rather than keeping its old value.
                    dataRowP["KundenArtikel" + iCounter.ToString("00")] = getKundenGroessenArtikel(dataRowP["Artikel"].ToString(), strKundenIDP, iCounter);
                }
                catch(Exception ex)
                {
                    Log.Error("Fehler in setKundenGroessenArtikel(): Problem bei der Groesse GR" + iCounter.ToString("00") + ": " + ex.Message, ex);
                }
            }
        }

        /// <summary>
        /// Reads the column KDArtikelNRGrNN for the article and customer, where NN is the two-digit
        /// size counter. It returns "" when no row is found or when the query fails. A DBNull value
        /// is not null, so it passes the check and its ToString also gives "".
        /// </summary>
        private static string getKundenGroessenArtikel(string strArtikelP, string strKundenIDP, int iCounterP)
        {
            string strRueck = "";

            try
            {  
                String strTableName = "Kundenartikelnummer";

                // The column name comes from the counter, so 7 selects KDArtikelNRGr07. Only the
                // article and customer values are quoted and escaped.
                string strSQLSelect = "SELECT KDArtikelNRGr" + iCounterP.ToString("00") + " FROM " + strTableName + " WHERE Artikel = '" + EscapeSqlValue(strArtikelP) + "' AND KundenID = '" + EscapeSqlValue(strKundenIDP) + "'";
                DataTable clsDataTable = Database.Execute(strSQLSelect);

                // Only the first row is used if more than one row matches the article and
                // customer.
                if (clsDataTable != null && clsDataTable.Rows.Count > 0 && clsDataTable.Rows[0]["KDArtikelNRGr" + iCounterP.ToString("00")] != null)
                {
                    strRueck = clsDataTable.Rows[0]["KDArtikelNRGr" + iCounterP.ToString("00")].ToString();
                }
            }
            catch (Exception ex)
            {
                Log.Error("Fehler in getKundenGroessenArtikel(): Problem bei der Groesse GR" + iCounterP.ToString() + ": " + ex.Message, ex);
            }

            return strRueck;
        }

        /// <summary>
        /// Ignores the row and returns an empty string for every call.
        /// </summary>
        private static object getEAN(DataRow dataRow)
        {
            return "";
        }

                
        /// <summary>
        /// Renders the order's stored signature strokes to a JPEG and returns its path, or "" if
        /// anything throws before the file is written. The customer ID and order date are drawn
        /// first, so the strokes are painted on top of them. The file path is built from
        /// Global.DataLocation, the static Kunde folder, the order ID and today's date as ddMMyyyy.
        /// </summary>
        private static string getSignature(DataSet MyDS)
        {
            string Res = "";
            // DBNull is not null, so an order without a signature still gets an image that holds
            // only the grey ID and date.
            if (MyDS.Tables["Auftraege"].Rows[0]["Signatur"] != null)
            {
                try
                {
                    string strTemp = MyDS.Tables["Auftraege"].Rows[0]["Signatur"] != null ? MyDS.Tables["Auftraege"].Rows[0]["Signatur"].ToString() : "";
                    // The canvas is fixed at 800 by 368 pixels. Both parseString and Letter centre
                    // their text against these same numbers, so a change here must be made there
                    // as well.
                    Bitmap bm = new Bitmap(800, 368);
                    Graphics g = Graphics.FromImage(bm);
                    g.FillRectangle(new SolidBrush(Color.White), 0, 0, 800, 368);
                    // Customer ID and order date are drawn centred in grey behind the strokes.
                    // The ID sits above the centre and the date below it.
                    parseString(g, 0, -32, MyDS.Tables["Auftraege"].Rows[0]["KundenID"].ToString());
                    parseString(g, 0, 32, MyDS.Tables["Auftraege"].Rows[0]["AuftragsDatum"].ToString());
                    // The signature is a run of 4-hex-digit points, two digits for x and two for
                    // y, so each coordinate is 0 to 255. A length that is not a multiple of four
                    // makes Substring throw inside the loop, and the catch then returns "" without
                    // writing a file.
                    string temp = "";
                    if (strTemp.Length > 0)
                    {
                        temp = strTemp;
                        int maxCount = temp.Length;

                        if (maxCount > 0)
                        {
                            int startloc = 0;
                            int x = 0;

                            int ox = 0;
                            int y = 0;
                            int oy = 0;

                            // Starting the pen at the first point means a pen-down first point
                            // draws a zero-length line instead of a line from the origin.
                            ox = Int16.Parse(temp.Substring(startloc, 2), System.Globalization.NumberStyles.AllowHexSpecifier);
                            oy = Int16.Parse(temp.Substring(startloc + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier);

                            // Each step reads one point. For example, "0A14" gives x=10, y=20, and
                            // "0A94" gives x=10, y=0x94=148.
                            for (startloc = 0; startloc < strTemp.Length; startloc += 4)
                            {
                                string tempX = temp.Substring(startloc, 2);
                                string tempY = temp.Substring(startloc + 2, 2);
                                x = Int16.Parse(tempX, System.Globalization.NumberStyles.AllowHexSpecifier);
                                y = Int16.Parse(tempY, System.Globalization.NumberStyles.AllowHexSpecifier);
                                // A y above 127 marks a pen-up move: the pen jumps to (x, y-128)
                                // without drawing, so "0A94" moves to (10, 20). Any other point
                                // draws a line from the last point to it.
                                if (y > 127)
                                {
                                    ox = x;
                                    oy = y - 128;
                                }
                                else
                                {
                                    // Points are scaled by 4, so the point (10, 20) lands at pixel
                                    // (40, 80). Pen-down y values of 0 to 127 therefore map to 0
                                    // to 508 pixels.
                                    g.DrawLine(new Pen(Color.DarkBlue, 4), ox * 4, oy * 4, x * 4, y * 4);
                                    ox = x;
                                    oy = y;
                                }
                            }
                            // Dividing the DPI by 4 keeps the saved image at about its unscaled
                            // physical size when it is placed in a document. Where the bitmap
                            // reports no DPI (libgdiplus), 96 is the base.
                            bm.SetResolution((bm.HorizontalResolution > 0 ? bm.HorizontalResolution : 96) / 4, (bm.VerticalResolution > 0 ? bm.VerticalResolution : 96) / 4);
                        }
                    }

                    if (bm != null)
                    {
                        // The Kunde subfolder under Global.DataLocation must already exist,
                        // because File.Create does not create directories. A second signature for
                        // the same order on the same day overwrites the first file.
                        Res = Global.DataLocation + "\\" + Kunde + "\\" +  MyDS.Tables["Auftraege"].Rows[0]["AuftragsID"].ToString() + "_" + DateTime.Now.ToString("ddMMyyyy") + "_Signature.jpg";
                        using (FileStream file = File.Create(Res))
                            bm.Save(file, System.Drawing.Imaging.ImageFormat.Jpeg);
                    }
                }
                catch (Exception ex)
                {
                    // Every failure is swallowed here, so callers can only tell that it failed
                    // from the empty return value.
                    string sx = ex.Message;
                }
            }
            return Res;
        }

        /// <summary>
        /// Draws a string along a line tilted by 0.157 radians, with each character 32 pixels
        /// further along that line, and centres the whole run on the 800 by 368 canvas before
        /// adding the offset (px, py). For six characters, the step is 32·cos(0.157)≈31.6 across
        /// and 32·sin(0.157)≈5.0 down. That gives px≈(800−189.6)/2≈305 and py≈(368−30)/2=169 before
        /// the offset.
        /// </summary>
        private static void parseString(Graphics gr, double px, double py, string str)
        {
            px += (800 - 32 * Math.Cos(0.157) * str.Length) / 2;
            py += (368 - 32 * Math.Sin(0.157) * str.Length) / 2;

            for (int i = 0; i < str.Length; i++)
            {
                // Each character is drawn on its own, so characters that Letter does not know
                // leave a blank cell but still take up their space.
                Letter(gr, px, py, str.Substring(i, 1));
                px += 32 * Math.Cos(0.157);
                py += 32 * Math.Sin(0.157);

            }
        }

        /// <summary>
        /// Draws one character in dim grey as straight strokes, in the style of a seven-segment
        /// display. The character's cell is rotated by the same 0.157 radians that parseString
        /// uses. (ox, oy) is the cell's top-left corner.
        /// </summary>
        private static void Letter(Graphics g, double ox, double oy, string str)
        {
            Pen pen = new Pen(Color.DimGray, 2);
            // One grid unit is 4 pixels. deltax/deltay step along the text direction, and the
            // rotated perpendicular (−deltay, deltax) steps down the character.
            double deltax = Math.Cos(0.157) * 4;
            double deltay = Math.Sin(0.157) * 4;

            // The named points are grid positions given as (along, down). P1, P2 and P3 are (0,0),
            // (0,5) and (0,10) on the left edge, and P5, P6 and P7 are (5,0), (5,5) and (5,10) on
            // the right. A character is therefore 5 units (20 px) wide and 10 units (40 px) tall,
            // with P2 to P6 as the middle bar.
            Point P1 = new Point(Convert.ToInt32(ox + 0 * deltax - 0 * deltay), Convert.ToInt32(oy + 0 * deltay + 0 * deltax));
            Point P2 = new Point(Convert.ToInt32(ox + 0 * deltax - 5 * deltay), Convert.ToInt32(oy + 0 * deltay + 5 * deltax));
            Point P3 = new Point(Convert.ToInt32(ox + 0 * deltax - 10 * deltay), Convert.ToInt32(oy + 0 * deltay + 10 * deltax));
            Point P5 = new Point(Convert.ToInt32(ox + 5 * deltax - 0 * deltay), Convert.ToInt32(oy + 5 * deltay + 0 * deltax));
            Point P6 = new Point(Convert.ToInt32(ox + 5 * deltax - 5 * deltay), Convert.ToInt32(oy + 5 * deltay + 5 * deltax));
            Point P7 = new Point(Convert.ToInt32(ox + 5 * deltax - 10 * deltay), Convert.ToInt32(oy + 5 * deltay + 10 * deltax));

            // These extra points sit between the main grid positions and are used for the short
            // strokes of '.', ',' and ':'.
            Point P9 = new Point(Convert.ToInt32(ox + 2 * deltax - 8 * deltay), Convert.ToInt32(oy + 2 * deltay + 8 * deltax));
            Point P10 = new Point(Convert.ToInt32(ox + 2 * deltax - 12 * deltay), Convert.ToInt32(oy + 2 * deltay + 12 * deltax));
            Point P4 = new Point(Convert.ToInt32(ox + 2 * deltax - 4 * deltay), Convert.ToInt32(oy + 2 * deltay + 4 * deltax));
            Point P3P7 = new Point(Convert.ToInt32(ox + 3 * deltax - 4 * deltay), Convert.ToInt32(oy + 3 * deltay + 4 * deltax));
            Point P2P5 = new Point(Convert.ToInt32(ox + 2 * deltax - 6 * deltay), Convert.ToInt32(oy + 3 * deltay + 6 * deltax));
            Point P2P6 = new Point(Convert.ToInt32(ox + 3 * deltax - 6 * deltay), Convert.ToInt32(oy + 3 * deltay + 6 * deltax));

            // The match is exact and case-sensitive. Any character without a case, including
            // upper-case letters, draws nothing.
            switch (str)
            {
                case "/":
                    g.DrawLine(pen, P5.X, P5.Y, P3.X, P3.Y);
                    break;
                case @"\":
                    g.DrawLine(pen, P1.X, P1.Y, P7.X, P7.Y);
                    break;
                case @"-":
                    g.DrawLine(pen, P2.X, P2.Y, P6.X, P6.Y);
                    break;
                case @"1":
                    g.DrawLine(pen, P5.X, P5.Y, P7.X, P7.Y);
                    break;
                case @"2":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P6.X, P6.Y);
                    g.DrawLine(pen, P6.X, P6.Y, P2.X, P2.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P3.X, P3.Y, P7.X, P7.Y);
                    break;
                case @"3":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P6.X, P6.Y, P2.X, P2.Y);
                    break;
                case @"4":
                    g.DrawLine(pen, P1.X, P1.Y, P2.X, P2.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P6.X, P6.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P7.X, P7.Y);
                    break;
                case @"5":
                    g.DrawLine(pen, P5.X, P5.Y, P1.X, P1.Y);
                    g.DrawLine(pen, P1.X, P1.Y, P2.X, P2.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P6.X, P6.Y);
                    g.DrawLine(pen, P6.X, P6.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    break;
                case @"6":
                    g.DrawLine(pen, P5.X, P5.Y, P1.X, P1.Y);
                    g.DrawLine(pen, P1.X, P1.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P3.X, P3.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P6.X, P6.Y);
                    g.DrawLine(pen, P6.X, P6.Y, P2.X, P2.Y);
                    break;
                case @"7":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P7.X, P7.Y);
                    break;
                case @"8":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P3.X, P3.Y, P1.X, P1.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P6.X, P6.Y);
                    break;
                case @"9":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P1.X, P1.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P6.X, P6.Y);
                    break;
                case @"0":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P3.X, P3.Y, P1.X, P1.Y);
                    break;
                case @".":
                    g.DrawLine(pen, P2P5.X, P2P5.Y, P2P6.X, P2P6.Y);
                    break;
                case @",":
                    g.DrawLine(pen, P9.X, P9.Y, P10.X, P10.Y);
                    break;
                case @" ":
                    break;
                case @"e":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P3.X, P3.Y, P1.X, P1.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P6.X, P6.Y);
                    break;
                case @"u":
                    g.DrawLine(pen, P5.X, P5.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P3.X, P3.Y, P1.X, P1.Y);
                    break;
                case @"r":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P6.X, P6.Y);
                    g.DrawLine(pen, P6.X, P6.Y, P2.X, P2.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P3.X, P3.Y, P1.X, P1.Y);
                    break;
                case @"p":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P5.X, P5.Y, P6.X, P6.Y);
                    g.DrawLine(pen, P6.X, P6.Y, P2.X, P2.Y);
                    g.DrawLine(pen, P1.X, P1.Y, P3.X, P3.Y);
                    break;
                case @"c":
                    g.DrawLine(pen, P1.X, P1.Y, P5.X, P5.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    g.DrawLine(pen, P3.X, P3.Y, P1.X, P1.Y);
                    break;
                case @"s":
                    g.DrawLine(pen, P5.X, P5.Y, P1.X, P1.Y);
                    g.DrawLine(pen, P1.X, P1.Y, P2.X, P2.Y);
                    g.DrawLine(pen, P2.X, P2.Y, P6.X, P6.Y);
                    g.DrawLine(pen, P6.X, P6.Y, P7.X, P7.Y);
                    g.DrawLine(pen, P7.X, P7.Y, P3.X, P3.Y);
                    break;
                case @":":
                    g.DrawLine(pen, P4.X, P4.Y, P3P7.X, P3P7.Y);
                    g.DrawLine(pen, P2P5.X, P2P5.Y, P2P6.X, P2P6.Y);
                    break;
            }
        }

        /// <summary>
        /// Turns the 19 sizes of a position into PositionsGroessenPreise rows, one for each run of
        /// sizes that have a quantity and share the same PR price. Each row spans GrVon to GrBis.
        /// Sizes with zero quantity are skipped without ending a run. For example, PR 10, 10 and 12
        /// on sizes 01, 02 and 03 give the ranges 01–02 at 10 and 03–03 at 12. The prices 10,
        /// (quantity 0), 10 give a single range 01–03.
        /// </summary>
        private static void fillPosPriceSizeChange(DataSet ds, DataRow row)
        {
            // −1 serves as the marker for "no run started", so the first size with a quantity
            // always opens a new row.
            Decimal lastPrice = -1;
            DataRow posprice = null;
            for (int iCounter = 1; iCounter <= 19; iCounter++)
            {
                // The ME and PR columns are unboxed straight to int and decimal, so they must hold
                // those exact types; DBNull or another numeric type throws here.
                if (row["ME" + iCounter.ToString("00")] != null && (int)row["ME" + iCounter.ToString("00")] > 0)
                {
                    // A price different from the previous counted size starts a new row. PreisVK
                    // is taken only from the size that opens the run.
                    if ((decimal)row["PR" + iCounter.ToString("00")] != lastPrice)
                    {
                        posprice = ds.Tables["PositionsGroessenPreise"].NewRow();
                        posprice["PosID"] = row["AuftragspositionID"];
                        posprice["GrVon"] = row["GR" + iCounter.ToString("00")];
                        posprice["GrBis"] = row["GR" + iCounter.ToString("00")];
                        posprice["PreisEK"] = row["PR" + iCounter.ToString("00")];
                        posprice["PreisVK"] = row["VK" + iCounter.ToString("00")];
                        lastPrice = (decimal)row["PR" + iCounter.ToString("00")];
                        ds.Tables["PositionsGroessenPreise"].Rows.Add(posprice);
                    }
                    else if (posprice != null)
                    {
                        // The later sizes in the same run only extend the upper end of the range
                        // in the row already added.
                        posprice["GrBis"] = row["GR" + iCounter.ToString("00")];
                    }
                }
            }
        }

        /// <summary>
        /// Returns the 19 sales prices VK01 to VK19 from the first row of the order type's price
        /// table for the given price list. An unknown order type or a missing price list gives all
        /// zeros. A value that cannot be converted makes every entry −1.
        /// </summary>
        public static decimal[] GetVKPrices(int AuftragsIDP, string PreislisteP, int AuftragsArtIDP)
        {
            decimal[] tmpVK = new decimal[19];
            DataTable tmpdataTable = null;

            // The order type row decides which table the prices come from.
            DataTable auftragsArten = Database.Execute("SELECT * FROM AuftragsArten WHERE AuftragsArtID = " + AuftragsArtIDP);

            if (auftragsArten != null && auftragsArten.Rows.Count > 0)
            {
                // A non-empty PreislistenVKTabelle names the table directly. Otherwise "VK" is
                // appended to PreislistenTabelle, so a base table named Preise is read as
                // PreiseVK.
                if (auftragsArten.Rows[0]["PreislistenVKTabelle"].ToString().Length > 0)
                {
                    tmpdataTable = Database.Execute("SELECT * FROM " + auftragsArten.Rows[0]["PreislistenVKTabelle"].ToString() + " WHERE " + "Preisliste" + " = '" + EscapeSqlValue(PreislisteP) + "'");
                }
                else
                {
                    tmpdataTable = Database.Execute("SELECT * FROM " + auftragsArten.Rows[0]["PreislistenTabelle"].ToString() + "VK WHERE " + "Preisliste" + " = '" + EscapeSqlValue(PreislisteP) + "'");
                }
            }

            try
            {
                // The zero loop is explicit, although a new decimal array already starts at zero.
                if (tmpdataTable == null || tmpdataTable.Rows.Count == 0)
                {
                    for (int iCounter = 0; iCounter < 19; iCounter++)
                    {
                        tmpVK[iCounter] = 0;
                    }
                }
                else
                {
                    for (int iCounter = 0; iCounter < 19; iCounter++)
                    {
                        tmpVK[iCounter] = Convert.ToDecimal(tmpdataTable.Rows[0]["VK" + (iCounter + 1).ToString("00")]);
                    }
                }
            }
            catch (Exception e)
            {
                // If any size fails, the whole array becomes −1, including sizes read before the
                // error, so callers can tell this case apart from "no price list" (zeros).
                for (int iCounter = 0; iCounter < 19; iCounter++)
                {
                    tmpVK[iCounter] = -1;
                }
                                
            }
            return tmpVK;
        }

        /// <summary>
        /// Looks up the VAT value for a country code, ignoring leading and trailing spaces, and
        /// stores it in the static decVat. It returns true only when a row was found and converted.
        /// On false, decVat keeps whatever value it held before. A null code throws at Trim before
        /// any query runs.
        /// </summary>
        private static bool GetMwstByLaendercode(string KundeLaendercodeP)
        {
            bool blnRueck = false;

            DataTable tmpdataTable = Database.Execute("SELECT Vat FROM KundeLaendercode WHERE KundeLaendercode = '" + EscapeSqlValue(KundeLaendercodeP.Trim()) + "'");
            if (tmpdataTable != null && tmpdataTable.Rows.Count > 0)
            {
                try
                {
                    // Only the first matching row is used.
                    decVat = Convert.ToDecimal(tmpdataTable.Rows[0]["Vat"]);
                    blnRueck = true;
                }
                catch (Exception e)
                {
                    blnRueck = false;
                }
            }
            else
            {
                blnRueck = false;
            }

            return blnRueck;
        }

        /// <summary>
        /// Copies an order's orders, positions and optional additional info into a typed
        /// DataSetConfirmAuftraege. When the order type defines a client VK price table, it also
        /// fills each position's sales prices. The order type is taken from the order row whose
        /// AuftragsID equals auftragsID. If several rows match, the last one wins.
        /// </summary>
        public static DataSet MakeDataSetWithVKPrices(DataSet auftragsDataset, int auftragsID)
        {
            DataSetConfirmAuftraege returnValue = new DataSetConfirmAuftraege();

            DataTable positions = auftragsDataset.Tables["Auftragspositionen"];
            DataTable auftrag = auftragsDataset.Tables["Auftraege"];
		    DataTable auftragsZusatzInfo = auftragsDataset.Tables["AuftragZusatzInfo"];
            int auftragsArtenId = -1;

            // ImportRow copies the row together with its values and row state into the typed
            // table.
            foreach (DataRow dr in auftrag.Rows)
            {
                returnValue.Tables["Auftraege"].ImportRow(dr);

                if (System.Convert.ToInt32(dr["AuftragsID"]) == auftragsID)
                {
                    auftragsArtenId = System.Convert.ToInt32(dr["AuftragsartID"]);
                }
            }

            foreach (DataRow dr in positions.Rows)
            {
                returnValue.Tables["Auftragspositionen"].ImportRow(dr);
            }

			// A DataSet without an AuftragZusatzInfo table gives a null here. The resulting
			// exception is swallowed, so the additional info is optional.
			try
            {
                foreach (DataRow dr in auftragsZusatzInfo.Rows)
                {
                    returnValue.Tables["AuftragZusatzInfo"].ImportRow(dr);
                }
			}
			catch
            {
			}

            DataSet dsPrices;
            // Prices are fetched only when the order type names a non-blank client VK price table;
            // otherwise the imported positions keep their own prices.
            if (AuftragsArten[auftragsArtenId].ClientPreislisteVKTable != null && AuftragsArten[auftragsArtenId].ClientPreislisteVKTable.Trim().Length > 0)
            {
                foreach (DataSetConfirmAuftraege.AuftragspositionenRow artikel in returnValue.Auftragspositionen)
                {
                    try
                    {
                        // A failure for one position leaves that position as it was imported and
                        // moves on to the next one.
                        dsPrices = GetPricesVK(artikel.Artikel, AuftragsArten[auftragsArtenId], artikel.AuftragsID,artikel.LfzAb);
                        UpdateArtikleWithFullBlownPricesVK(artikel, dsPrices);
                    }
                    catch 
                    {
                    }
                }
            }

            return returnValue;
        }

        /// <summary>
        /// Writes the sales prices from the first row of pPricesVK into the position, depending on
        /// the shape of the price table. With no rows, every VK becomes 0. With fewer than six
        /// columns, every VK becomes 0 and a single VKPreis is copied. Otherwise VK01 to VK19 are
        /// copied, VKPreis is reset to 0 and TotalVKWert is recomputed. TotalVKWert is changed only
        /// in the last case.
        /// </summary>
        private static void UpdateArtikleWithFullBlownPricesVK(DataSetConfirmAuftraege.AuftragspositionenRow pArticle, DataSet pPricesVK)
        {
            if (pPricesVK.Tables[0].Rows.Count < 1)
            {
                pArticle.VK01 = 0;
                pArticle.VK02 = 0;
                pArticle.VK03 = 0;
                pArticle.VK04 = 0;
                pArticle.VK05 = 0;
                pArticle.VK06 = 0;
                pArticle.VK07 = 0;
                pArticle.VK08 = 0;
                pArticle.VK09 = 0;
                pArticle.VK10 = 0;
                pArticle.VK11 = 0;
                pArticle.VK12 = 0;
                pArticle.VK13 = 0;
                pArticle.VK14 = 0;
                pArticle.VK15 = 0;
                pArticle.VK16 = 0;
                pArticle.VK17 = 0;
                pArticle.VK18 = 0;
                pArticle.VK19 = 0;
            }
            else if (pPricesVK.Tables[0].Columns.Count < 6)
            {
                // In this case the price row must have a VKPreis column; the caller's try catches
                // the error if it does not.
                pArticle.VK01 = 0;
                pArticle.VK02 = 0;
                pArticle.VK03 = 0;
                pArticle.VK04 = 0;
                pArticle.VK05 = 0;
                pArticle.VK06 = 0;
                pArticle.VK07 = 0;
                pArticle.VK08 = 0;
                pArticle.VK09 = 0;
                pArticle.VK10 = 0;
                pArticle.VK11 = 0;
                pArticle.VK12 = 0;
                pArticle.VK13 = 0;
                pArticle.VK14 = 0;
                pArticle.VK15 = 0;
                pArticle.VK16 = 0;
                pArticle.VK17 = 0;
                pArticle.VK18 = 0;
                pArticle.VK19 = 0;
                pArticle["VKPreis"] = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VKPreis"]);
            }
            else
            {
                // Per-size prices take the place of a single price, so VKPreis is set to 0 below.
                pArticle.VK01 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK01"]);
                pArticle.VK02 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK02"]);
                pArticle.VK03 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK03"]);
                pArticle.VK04 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK04"]);
                pArticle.VK05 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK05"]);
                pArticle.VK06 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK06"]);
                pArticle.VK07 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK07"]);
                pArticle.VK08 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK08"]);
                pArticle.VK09 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK09"]);
                pArticle.VK10 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK10"]);
                pArticle.VK11 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK11"]);
                pArticle.VK12 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK12"]);
                pArticle.VK13 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK13"]);
                pArticle.VK14 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK14"]);
                pArticle.VK15 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK15"]);
                pArticle.VK16 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK16"]);
                pArticle.VK17 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK17"]);
                pArticle.VK18 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK18"]);
                pArticle.VK19 = Convert.ToDecimal(pPricesVK.Tables[0].Rows[0]["VK19"]);
                pArticle["VKPreis"] = 0;

                try
                {
                    decimal totalWert = 0;

                    // The total is Σ VK·ME over the sizes with a positive quantity. It reads the
                    // VK values just set above, so VK01=20 with ME01=3 and VK02=25 with ME02=2
                    // give 110. If any column fails to convert, the total is left unchanged.
                    for (int i = 1; i <= 19; ++i)
                    {
                        if (Convert.ToInt32(pArticle["ME" + i.ToString("00")]) > 0)
                        {
                            totalWert += (Convert.ToDecimal(pArticle["VK" + i.ToString("00")]) * Convert.ToInt32(pArticle["ME" + i.ToString("00")]));
                        }
                    }

                    pArticle.TotalVKWert = totalWert;
                }
                catch (Exception e)
                {
                }
            }
        }

        /// <summary>
        /// Writes the DLL's bytes from the embedded resource into the current working directory,
        /// but only when no file of that name exists there. An existing file, even an outdated one,
        /// is kept.
        /// </summary>
        static void InstallABCpdf()
        {
            string pathABCpdfCE5Dll = "ABCpdfCE5.dll";

            if (!File.Exists(pathABCpdfCE5Dll))
            {
                StreamWriter StrWr = new StreamWriter(pathABCpdfCE5Dll, false);
                BinaryWriter BinWr = new BinaryWriter(StrWr.BaseStream);
                BinWr.Write(Properties.Resources.ABCpdfCE5);
                BinWr.Close();
            }
        }

        /// <summary>
        /// Returns the folder for printed PDFs, taken from the registry value PDFPrintingFolder if
        /// that folder still exists. Otherwise the user is asked to pick one with a folder dialog,
        /// and the choice is saved for the next call. If the dialog is cancelled, a message is
        /// shown and null is returned, so callers must handle null.
        /// </summary>
        public static string GetFullPathOfPdfFile()
        {
            //first check if the Printing Folder is already set
            string retVal = string.Empty;

            string printPdfFolder = Global.RegRead("PDFPrintingFolder");

            // A stored folder that has been deleted counts as not set, so the user is asked again.
            if (!string.IsNullOrEmpty(printPdfFolder) && new DirectoryInfo(printPdfFolder).Exists)
            {
                retVal = printPdfFolder;
            }

            //if the folder is not yet defined above, ask for it
            if (string.IsNullOrEmpty(retVal))
            {
                FolderBrowserDialog fbd = new FolderBrowserDialog();
                fbd.RootFolder = Environment.SpecialFolder.Desktop;
                
                // The body returns at once, so the loop runs at most one time and the user gets a
                // single chance to choose.
                while (fbd.ShowDialog() != DialogResult.OK)
                {
                    MessageBox.Show("Please, select a folder!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return null;
                }

                // This path is written to the registry and used as-is; nothing checks whether the
                // folder can be written to.
                retVal = fbd.SelectedPath;

                //save the folder to registry for later use
                Global.RegWrite("PDFPrintingFolder", retVal);
            }

            return retVal;
        }

        /// <summary>
        /// Opens the PDF with the system's default viewer. If starting the viewer throws, it shows
        /// where the file was saved.
        /// </summary>
        public static void DisplayPdfFile(string PdfFile)
        {
            try
            {
                // Mono cannot hand a document to the shell's program, so outside Windows xdg-open
                // opens it, with the path in slashes.
                if (Environment.OSVersion.Platform == PlatformID.Unix)
                    System.Diagnostics.Process.Start("xdg-open", "\"" + PdfFile.Replace('\\', '/') + "\"");
                else
                    System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo(PdfFile));
            }
            catch
            {
                // The path is shown so that the user can still find the file when no viewer could
                // start.
                string message = "To view the PDF file a PDF reader must be"
                    + "\ninstalled (Adobe Reader or similar)."
                    + "\n\nIf you want to copy your PDF file you can"
                    + "\nfind it at the following location:\n\n"
                    + PdfFile;

                MessageBox.Show(message, "No PDF Reader Installed", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        /// <summary>
        /// Looks up a setting by name in the cached Settings table and converts it to the type of
        /// the default value. A bool default turns "1" into true and anything else into false, and
        /// an int default uses Convert.ToInt32. Any other default type gets the raw cell value.
        /// Names are compared with the stored name trimmed, and the comparison is case-sensitive.
        /// Any exception, including a null default when the setting exists, returns the default.
        /// </summary>
        public static object GetSettingString(string settingname, object defaultvalue)
        {
            object val = null;
            try
            {
                foreach (DataRow tmpRow in Database.DataSource.Settings.Rows)
                {
                    // The stored name is trimmed but the requested name is not, so "Foo " in the
                    // table matches a request for "Foo".
                    if (tmpRow["SettingName"].ToString().Trim().Equals(settingname))
                    {
                        val = tmpRow["SettingValue"];
                        break;
                    }
                }
                if (val == null)
                {
                    val = defaultvalue;
                }
                else
                {
                    // DBNull is not null, so an empty cell reaches this point; with a bool default
                    // it gives false, and with an int default it throws and falls back to the
                    // default.
                    if (defaultvalue.GetType() == typeof(bool))
                    {
                        val = val.ToString() == "1" ? true : false;
                    }
                    else if (defaultvalue.GetType() == typeof(int))
                    {
                        val = Convert.ToInt32(val);
                    }

                }
            }
            catch
            {
                return defaultvalue;
            }
            return val;
        }

        /// <summary>
        /// Does the same as the overload above but also reports through exists whether the name was
        /// found. Unlike that overload, it does not trim stored names and has no try/catch, so
        /// conversion errors reach the caller.
        /// </summary>
        public static object GetSettingString(string settingname, object defaultvalue, ref bool exists)
        {
            object val = null;
            exists = false;
            foreach (DataRow tmpRow in Database.DataSource.Settings.Rows)
            {
                // The stored name is not trimmed here, so a name with trailing spaces is reported
                // as not existing.
                if (tmpRow["SettingName"].ToString().Equals(settingname))
                {
                    val = tmpRow["SettingValue"];
                    exists = true;
                    break;
                }
            }
            if (val == null)
            {
                val = defaultvalue;
            }
            else
            {
                if (defaultvalue.GetType() == typeof(bool))
                {
                    val = val.ToString() == "1" ? true : false;
                }
                else if (defaultvalue.GetType() == typeof(int))
                {
                    val = Convert.ToInt32(val);
                }

            }
            return val;
        }

        /// <summary>
        /// Checks whether the customer's database (catalog "CS" + customer) accepts connections on
        /// the given port. If not, it swaps 1433 and 11433 and tries once more. The resulting port
        /// is stored with the server address under the customer's registry key and then returned.
        /// The swapped port is returned even when the second attempt also fails, and any other port
        /// is retried unchanged.
        /// </summary>
        public static string checkAndSetServerPort(string strServerAddressP, string strServerPortP, string strKundeP)
        {
            string strRueck = strServerPortP;

            SqlConnection pubCon = new SqlConnection("Data Source=" + strServerAddressP + "," + strRueck + ";Initial Catalog=CS" + strKundeP + ";Persist Security Info=True;User ID=" + strDBUsername + ";Password=" + strDBPassword);

            try
            {
                pubCon.Open();
            }
            catch (Exception ex)
            {
                // Only the two ports 1433 and 11433 are swapped; any other value is retried as
                // given.
                switch (strRueck)
                {
                    case "1433":
                        strRueck = "11433";
                        break;
                    case "11433":
                        strRueck = "1433";
                        break;
                    default:
                        break;
                }

                // A failure here is only logged; the caller still gets the swapped port.
                try
                {
                    pubCon = new SqlConnection("Data Source=" + strServerAddressP + "," + strRueck + ";Initial Catalog=CS" + strKundeP + ";Persist Security Info=True;User ID=" + strDBUsername + ";Password=" + strDBPassword);
                    pubCon.Open();
                }
                catch (Exception ex2)
                {
                    Log.Error("Fehler in checkAndSetServerPort: " + ex2.Message, ex2);
                }
                finally
                {
                    pubCon.Close();
                }
            }
            finally
            {
                // pubCon may point to the retry connection by now, so this closes whichever
                // connection was created last.
                pubCon.Close();
            }
            try
            {
                // Registry errors are ignored, so the port is returned even when it could not be
                // saved.
                RegistryKey kUser = Registry.CurrentUser.OpenSubKey(ProgramVersionString + "\\" + strKundeP, true);
                if (kUser == null)
                {
                    kUser = Registry.CurrentUser.CreateSubKey(ProgramVersionString + "\\" + strKundeP);
                }

                kUser.SetValue("ServerPort", strRueck);
                kUser.SetValue("ServerAddress", strServerAddressP);

                kUser = null;
            }
            catch (Exception ex3) { }

            return strRueck;
        }

        /// <summary>
        /// Reads the ShowOrderDetails setting, with the application settings value as the default.
        /// When it is off, the list is stretched down to the status strip and the panel is hidden
        /// and collapsed to height 0. It returns whether the details are shown. objList must be a
        /// WCDataGridView or a WCArtikelsListBox.
        /// </summary>
        public static bool HandleTotalShowing(object objList, ref Panel panel)
        {
            bool isShowTVShown = true;

            // The cast assumes GetSettingString returns a bool, which holds because the default
            // passed in is a bool.
            if (!((bool)GetSettingString("ShowOrderDetails", Properties.Settings.Default.ShowOrderDetails)))
            {
                isShowTVShown = false;
            }

            //if its hiden, find the status strip object and reformat the list height
            if (!isShowTVShown)
            {
                // The grid's parent must contain a control named statusStrip1 for the height to
                // subtract it. For a parent client height of 600 and a strip of 22, the grid
                // becomes 600 − 0 − 22 − 10 = 568.
                if (objList is Components.WCDataGridView)
                {
                    int statusStripHeight = 0;
                    try
                    {
                        // If no status strip is found, its height counts as 0 and the grid reaches
                        // 10 pixels above the bottom.
                        statusStripHeight = (((objList as Components.WCDataGridView).Parent.Controls.Find("statusStrip1", true)[0]) as StatusStrip).Height;
                    }
                    catch (Exception e)
                    { }

                    (objList as Components.WCDataGridView).Height = (objList as Components.WCDataGridView).Parent.ClientRectangle.Height
                        - (objList as Components.WCDataGridView).Parent.ClientRectangle.Top - statusStripHeight - 10;
                }
                else
                {
                    (objList as Components.WCArtikelsListBox).Height = (objList as Components.WCArtikelsListBox).Parent.ClientRectangle.Height
                        - (((objList as Components.WCArtikelsListBox).Parent.Controls.Find("statusStrip1", true)[0]) as StatusStrip).Height
                        - (objList as Components.WCArtikelsListBox).Top;
                }

                // Setting the height to 0 as well as hiding the panel means layouts that read the
                // panel's height leave no gap.
                panel.Visible = false;
                panel.Height = 0;
            }

            return isShowTVShown;
        }
    }
}
