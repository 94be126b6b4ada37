/*
 * Computes the price totals, discounts, VAT and quantities for one order held in a DataSet, and
 * hands them to a report as parameters. The single method first extends the "Auftragspositionen"
 * table with result columns and adds a "PositionsGroessenPreise" table. It then walks every
 * position row, adding up per-size purchase (EK) and sales (VK) prices times quantities, applying
 * the position discount and writing the results back into the row. After the loop it applies the
 * two head discounts from the first "Auftraege" row, looks up the VAT rate and adds VAT. Finally
 * it registers the totals with the ReportHelper, so the DataSet must be filled before the call and
 * the report built after it.
 */
using System;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Globalization;
using System.Data;
using System.IO;
using System.Management;
using WinComeleo.Utils;
using Comeleo.Data.Services.Converter;
using Pelvino.WinCOMELEO.Core.Database.Repositories;
using static WinComeleo.Global;

namespace WinComeleo
{
    public static partial class Orders
    {
        /// <summary>
        /// Fills MyDsP in place and adds the totals to rptHelper. The method needs at least one row
        /// in "Auftraege" and non-null int ME01..ME19 and decimal PR01..PR19/EKPreis values in each
        /// position row, because they are cast directly. It adds new columns without first checking
        /// whether they exist, so the same DataSet can only be passed in once.
        /// </summary>
        private static void CalculateTotalsAndCRParameters(ReportHelper rptHelper, DataSet MyDsP,
            string ImageFolder, int iDruckArtP)
        {
            string sLogo = "";

            // Folder built from Global.DataLocation and Kunde, ending in a backslash. It is used
            // to check whether the second image exists and is passed to the report as
            // "articleImagesPath".
            string sArticlePXMLPath = Global.DataLocation + "\\" + Kunde + "\\";


            // Country code used only for the VAT lookup after the loop.
            string sLand = "DE";

            // Reset for each position and holds the EK sum for one set. After the loop the same
            // variable is reused to hold the gross grand total that goes to the report as
            // "TotalPrice".
            decimal dTotalPricePOS = 0;
            // Running sum of every position's VK total after its position discount. After the loop
            // the head discounts are deducted from it directly.
            decimal dVKTotalPricePOS = 0;
            decimal VKTotalPricePOS = 0;
            decimal dCalculatedHeadDiscount = 0;
            int i = 1;

            int iOrderType = (int)MyDsP.Tables["Auftraege"].Rows[0]["AuftragsartID"];

            decimal dPos = 0;
            decimal dMwst = 19;

            // Running sum of every position's EK total after its position discount. The head
            // discounts are later deducted from it directly, so it becomes the net total.
            decimal dTotalPrice = 0;
            decimal dValuedApprovalDiscount = 0;
            decimal dVatValueOfTotal = 0;

            decimal VKTotalPrice = 0;
            decimal VKNetPrice = 0;
            decimal VKVatValueOfTotal = 0;
            decimal VKTotalPriceWithoutHeadDiscount = 0;

            string sProduktbereich;

            // Piece counts and per-set EK totals, split by whether ProduktbereichText is "Marke2"
            // (Ganze/Marke2) or anything else (Halbe/Marke1). Only the two counts are used after
            // the loop, summed into TotalQuantity.
            int iHalbeSortimente = 0;
            decimal dGesamtpreisMarke1 = 0;
            int iGanzeSortimente = 0;
            decimal dGesamtpreisMarke2 = 0;

            decimal dTotalPricePerPosNoHeadDiscount, dTotalPricePerPosVK, dDeductVK = 0;
            int nquantity, ngesamtegroesse = 0;
            bool hasKundenArtikel = false;

            // Add some columns to the position data set; 
            // these will have to be filled further down in the code 
            MyDsP.Tables["Auftragspositionen"].Columns.Add("PosTotalDiscount", typeof(decimal)); // <-- line added 22.08.2016
            // Unlike the two columns below, these two Add calls are not guarded. A DataSet that
            // already has these columns throws DuplicateNameException here and the method stops.
            MyDsP.Tables["Auftragspositionen"].Columns.Add("PosTotalPercentDiscount", typeof(decimal)); // <-- line added 22.08.2016
            try
            {
                // These two columns are added inside a try. If the add fails, the exception is
                // swallowed and the loop below still writes to the columns by name.
                MyDsP.Tables["Auftragspositionen"].Columns.Add("PosTotalVKPrice", typeof(decimal));
                MyDsP.Tables["Auftragspositionen"].Columns.Add("PosTotalVKDiscount", typeof(decimal));
            }
            catch (Exception ex)
            {
                string errmsg = ex.Message;
            }

            // Create a new sub dataset for “ gross price additions”
            DataTable dtPosPriceSizeChange;
            try
            {
                // Holds one row per size-price change. The rows are filled for each position by
                // fillPosPriceSizeChange inside the loop. If the table already exists, the
                // exception is caught, the table is not added again and the method continues.
                dtPosPriceSizeChange = MyDsP.Tables.Add("PositionsGroessenPreise");
                dtPosPriceSizeChange.Columns.Add("PosID", typeof(int));
                dtPosPriceSizeChange.Columns.Add("GrVon", typeof(string));
                dtPosPriceSizeChange.Columns.Add("GrBis", typeof(string));
                dtPosPriceSizeChange.Columns.Add("PreisEK", typeof(decimal));
                dtPosPriceSizeChange.Columns.Add("PreisVK", typeof(decimal));
            }
            catch (Exception ex)
            {
                var errmesage = "Fehler in FillAndCheckTables() beim Versuch " +
                    "PositionsGroessenPreise-Table zu erstellen: "
                    + ex.Message;
            }

            // Create/Fill new columns for customer specific article names into Position DataTable
            try
            {
                // The 19 customer-article columns are created only when the Kundenartikelnummer
                // table has at least one row. hasKundenArtikel records this so the loop only calls
                // setKundenGroessenArtikel when the columns exist. A database error is logged and
                // leaves the flag false.
                if (Database.Execute("select * from Kundenartikelnummer").Rows.Count > 0)
                {
                    hasKundenArtikel = true;
                    // j runs from 1 to 19 and the "00" format produces
                    // KundenArtikel01..KundenArtikel19, one per size slot, matching ME01..ME19.
                    for (int j = 1; j <= 19; j++)
                    {
                        MyDsP.Tables["Auftragspositionen"].Columns.Add("KundenArtikel" + j.ToString("00"), typeof(string));
                    }
                }
            }
            catch(Exception ex)
            {
                Log.Error(ex.Message, ex);
            }

            // Each pass enriches one position row and adds its totals to the order-level sums.
            // Per-position work (customer articles, EAN, images, VK columns, totals, size-price
            // rows) is written into the row itself.
            for (int i3 = 0; i3 < MyDsP.Tables["Auftragspositionen"].Rows.Count; i3++)
            {
                // Add specific article details for one customer 
                try
                {
                    if(hasKundenArtikel)
                    {
                        // The customer id always comes from the first "Auftraege" row, so every
                        // position is matched against the same customer. A failure is logged and
                        // the position is still priced.
                        setKundenGroessenArtikel(MyDsP.Tables["Auftragspositionen"].Rows[i3], MyDsP.Tables["Auftraege"].Rows[0]["KundenID"].ToString());
                    }
                }
                catch (Exception ex)
                {
                    Log.Error("Fehler in CalculateTotalsAndCRParameters(): " + ex.Message, ex);
                }

                // Order positions separated by Marke 1 and Marke 2
                var MarkeEmpty = "";
                // Only an exact empty string counts as empty. A DBNull value also gives "" through
                // ToString, so it sorts like an empty text. Whitespace does not count as empty.
                if (MyDsP.Tables["Auftragspositionen"].Rows[i3]["AuftragspositionText03"].ToString().Equals(MarkeEmpty))
                {
                    // Marke 1
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["ArtikelArtSortierung"] = 1;
                }
                else
                {
                    // Marke 2
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["ArtikelArtSortierung"] = 0;
                }
                try
                {
                    // If getEAN throws, the EAN is set to an empty string and processing goes on
                    // with the next step.
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["EAN"] = getEAN(MyDsP.Tables["Auftragspositionen"].Rows[i3]);
                }
                catch(Exception ex)
                {
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["EAN"] = "";
                }

                // Check if the second picture file exists, if not clear its name in the position data table
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["Bild"] = ImageFolder + MyDsP.Tables["Auftragspositionen"].Rows[i3]["Bild"] + ".jpg";
                try
                {
                    // Bild becomes a full path under ImageFolder. Bild02 is checked under
                    // sArticlePXMLPath and, if it is found, keeps its bare name. A missing file,
                    // or an exception during the check, is handled so the loop continues: the name
                    // is blanked for a missing file and the exception is ignored.
                    if (!File.Exists(sArticlePXMLPath + MyDsP.Tables["Auftragspositionen"].Rows[i3]["Bild02"].ToString() + ".jpg"))
                    {
                        MyDsP.Tables["Auftragspositionen"].Rows[i3]["Bild02"] = "";
                    }
                }
                catch (Exception ex)
                {
                  
                }

       
                // Read before pricing because it decides below whether this position counts toward
                // the Marke2 or the Marke1 totals.
                sProduktbereich = MyDsP.Tables["Auftragspositionen"].Rows[i3]["ProduktbereichText"].ToString();

                // get the gesamte Summe for each position
                dTotalPricePOS = 0;
                dPos = 0;
                VKTotalPricePOS = 0;
                ngesamtegroesse = 0;

                // Adds up all 19 size quantities as they are, with no filter on sign. The price
                // sums below, however, only use sizes with a quantity above zero.
                ngesamtegroesse = (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME01"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME02"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME03"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME04"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME05"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME06"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME07"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME08"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME09"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME10"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME11"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME12"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME13"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME14"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME15"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME16"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME17"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME18"];
                ngesamtegroesse += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME19"];


                // Each size uses its own price PRnn if it is nonzero and otherwise falls back to
                // the article's EKPreis. For example, PR03 = 0 and EKPreis = 24.90 gives dPreisN3
                // = 24.90.
                decimal dPreisN1 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR01"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR01"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN2 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR02"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR02"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN3 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR03"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR03"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN4 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR04"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR04"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN5 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR05"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR05"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN6 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR06"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR06"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN7 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR07"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR07"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN8 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR08"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR08"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN9 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR09"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR09"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN10 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR10"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR10"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN11 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR11"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR11"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN12 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR12"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR12"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN13 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR13"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR13"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN14 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR14"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR14"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN15 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR15"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR15"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN16 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR16"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR16"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN17 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR17"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR17"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN18 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR18"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR18"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];
                decimal dPreisN19 = ((decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR19"] != 0) ? (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["PR19"] : (decimal)MyDsP.Tables["Auftragspositionen"].Rows[i3]["EKPreis"];


                // Sums price times quantity for every size whose quantity is above zero, giving
                // the EK value of one set. For example, ME01 = 2 at 10.00 and ME02 = 3 at 12.00
                // gives 56.00.
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME01"] > 0)
                {
                    dTotalPricePOS += dPreisN1 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME01"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME02"] > 0)
                {
                    dTotalPricePOS += dPreisN2 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME02"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME03"] > 0)
                {
                    dTotalPricePOS += dPreisN3 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME03"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME04"] > 0)
                {
                    dTotalPricePOS += dPreisN4 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME04"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME05"] > 0)
                {
                    dTotalPricePOS += dPreisN5 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME05"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME06"] > 0)
                {
                    dTotalPricePOS += dPreisN6 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME06"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME07"] > 0)
                {
                    dTotalPricePOS += dPreisN7 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME07"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME08"] > 0)
                {
                    dTotalPricePOS += dPreisN8 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME08"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME09"] > 0)
                {
                    dTotalPricePOS += dPreisN9 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME09"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME10"] > 0)
                {
                    dTotalPricePOS += dPreisN10 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME10"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME11"] > 0)
                {
                    dTotalPricePOS += dPreisN11 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME11"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME12"] > 0)
                {
                    dTotalPricePOS += dPreisN12 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME12"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME13"] > 0)
                {
                    dTotalPricePOS += dPreisN13 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME13"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME14"] > 0)
                {
                    dTotalPricePOS += dPreisN14 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME14"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME15"] > 0)
                {
                    dTotalPricePOS += dPreisN15 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME15"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME16"] > 0)
                {
                    dTotalPricePOS += dPreisN16 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME16"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME17"] > 0)
                {
                    dTotalPricePOS += dPreisN17 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME17"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME18"] > 0)
                {
                    dTotalPricePOS += dPreisN18 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME18"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME19"] > 0)
                {
                    dTotalPricePOS += dPreisN19 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME19"];
                }

                // END Marke 1/Marke 2

                // update Customer Price Layer
                // Get all VK Prices to its position -> fill Dataset with informations
                decimal[] dPrices = new decimal[19];
                // The VK prices are looked up with the order id, a key made of the article number
                // followed by the order's price list, and the order type. The returned array is
                // read at indexes 0..18, one per size. The dPreisN variables are overwritten, so
                // from here on they hold VK prices and no longer EK prices.
                dPrices = GetVKPrices(Convert.ToInt32(MyDsP.Tables["Auftraege"].Rows[0]["AuftragsID"]), MyDsP.Tables["Auftragspositionen"].Rows[i3]["Artikel"].ToString() + MyDsP.Tables["Auftraege"].Rows[0]["KundePreisliste"].ToString(), Convert.ToInt32(MyDsP.Tables["Auftraege"].Rows[0]["AuftragsartID"]));
                dPreisN1 = dPrices[0];
                dPreisN2 = dPrices[1];
                dPreisN3 = dPrices[2];
                dPreisN4 = dPrices[3];
                dPreisN5 = dPrices[4];
                dPreisN6 = dPrices[5];
                dPreisN7 = dPrices[6];
                dPreisN8 = dPrices[7];
                dPreisN9 = dPrices[8];
                dPreisN10 = dPrices[9];
                dPreisN11 = dPrices[10];
                dPreisN12 = dPrices[11];
                dPreisN13 = dPrices[12];
                dPreisN14 = dPrices[13];
                dPreisN15 = dPrices[14];
                dPreisN16 = dPrices[15];
                dPreisN17 = dPrices[16];
                dPreisN18 = dPrices[17];
                dPreisN19 = dPrices[18];

                // Fill the VK Values into that places
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK01"] = dPreisN1;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK02"] = dPreisN2;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK03"] = dPreisN3;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK04"] = dPreisN4;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK05"] = dPreisN5;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK06"] = dPreisN6;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK07"] = dPreisN7;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK08"] = dPreisN8;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK09"] = dPreisN9;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK10"] = dPreisN10;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK11"] = dPreisN11;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK12"] = dPreisN12;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK13"] = dPreisN13;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK14"] = dPreisN14;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK15"] = dPreisN15;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK16"] = dPreisN16;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK17"] = dPreisN17;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK18"] = dPreisN18;
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["VK19"] = dPreisN19;


                // Same rule as the EK sum above, but with the VK prices. It gives the VK value of
                // one set and counts only sizes with a quantity above zero.
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME01"] > 0)
                {
                    VKTotalPricePOS += dPreisN1 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME01"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME02"] > 0)
                {
                    VKTotalPricePOS += dPreisN2 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME02"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME03"] > 0)
                {
                    VKTotalPricePOS += dPreisN3 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME03"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME04"] > 0)
                {
                    VKTotalPricePOS += dPreisN4 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME04"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME05"] > 0)
                {
                    VKTotalPricePOS += dPreisN5 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME05"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME06"] > 0)
                {
                    VKTotalPricePOS += dPreisN6 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME06"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME07"] > 0)
                {
                    VKTotalPricePOS += dPreisN7 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME07"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME08"] > 0)
                {
                    VKTotalPricePOS += dPreisN8 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME08"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME09"] > 0)
                {
                    VKTotalPricePOS += dPreisN9 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME09"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME10"] > 0)
                {
                    VKTotalPricePOS += dPreisN10 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME10"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME11"] > 0)
                {
                    VKTotalPricePOS += dPreisN11 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME11"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME12"] > 0)
                {
                    VKTotalPricePOS += dPreisN12 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME12"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME13"] > 0)
                {
                    VKTotalPricePOS += dPreisN13 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME13"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME14"] > 0)
                {
                    VKTotalPricePOS += dPreisN14 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME14"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME15"] > 0)
                {
                    VKTotalPricePOS += dPreisN15 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME15"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME16"] > 0)
                {
                    VKTotalPricePOS += dPreisN16 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME16"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME17"] > 0)
                {
                    VKTotalPricePOS += dPreisN17 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME17"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME18"] > 0)
                {
                    VKTotalPricePOS += dPreisN18 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME18"];
                }
                if ((int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME19"] > 0)
                {
                    VKTotalPricePOS += dPreisN19 * (decimal)(int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME19"];
                }


                // Total pieces of the position: the 19 size quantities summed, then multiplied by
                // the number of sets.
                nquantity = (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME01"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME02"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME03"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME04"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME05"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME06"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME07"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME08"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME09"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME10"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME11"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME12"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME13"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME14"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME15"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME16"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME17"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME18"];
                nquantity += (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["ME19"];

                nquantity *= (int)MyDsP.Tables["Auftragspositionen"].Rows[i3]["AnzahlSortimente"];

                // The per-set EK and VK sums are multiplied by the number of sets. For example,
                // 56.00 per set with AnzahlSortimente = 4 gives 224.00.
                dTotalPricePerPosNoHeadDiscount = dTotalPricePOS * Convert.ToDecimal(MyDsP.Tables["Auftragspositionen"].Rows[i3]["AnzahlSortimente"]);
                dTotalPricePerPosVK = VKTotalPricePOS * Convert.ToDecimal(MyDsP.Tables["Auftragspositionen"].Rows[i3]["AnzahlSortimente"]);

                decimal dTotalPricePOSVKNoHeadDiscount = dTotalPricePerPosNoHeadDiscount;
                decimal dDiscount = 0;
                decimal dPercentDiscount = 0;
                decimal dCalculatedDisc = 0;
                decimal dCalculatedVKDisc = 0;

                // Positionslayer
                var tmpPosRabatt1 = MyDsP.Tables["Auftragspositionen"].Rows[i3]["Rabatt1Value"];
                // The five position discount values are read as raw objects. In the checks below,
                // each one is used only if it parses as a decimal in the current culture, is above
                // zero, and the position's EK total is above zero. DBNull turns into "" and fails
                // the parse. When several qualify, the last one checked (Rabatt5 before 4, and so
                // on) overwrites the earlier ones, so only one percentage applies.
                var tmpPosRabatt2 = MyDsP.Tables["Auftragspositionen"].Rows[i3]["Rabatt2Value"];
                var tmpPosRabatt3 = MyDsP.Tables["Auftragspositionen"].Rows[i3]["Rabatt3Value"];
                var tmpPosRabatt4 = MyDsP.Tables["Auftragspositionen"].Rows[i3]["Rabatt4Value"];
                var tmpPosRabatt5 = MyDsP.Tables["Auftragspositionen"].Rows[i3]["Rabatt5Value"];

                // Berechnung (Pos)Layer Rabatt
                if (decimal.TryParse(tmpPosRabatt1.ToString(), out decimal _rabatt1pos) && dTotalPricePerPosNoHeadDiscount > 0 && Convert.ToDecimal(tmpPosRabatt1) > 0)
                {
                    dDiscount = Convert.ToDecimal(tmpPosRabatt1) / 100;
                    dPercentDiscount = Convert.ToDecimal(tmpPosRabatt1);
                }
                if (decimal.TryParse(tmpPosRabatt2.ToString(), out decimal _rabatt2pos) && dTotalPricePerPosNoHeadDiscount > 0 && Convert.ToDecimal(tmpPosRabatt2) > 0)
                {
                    dDiscount = Convert.ToDecimal(tmpPosRabatt2) / 100;
                    dPercentDiscount = Convert.ToDecimal(tmpPosRabatt2);
                }
                if (decimal.TryParse(tmpPosRabatt3.ToString(), out decimal _rabatt3pos) && dTotalPricePerPosNoHeadDiscount > 0 && Convert.ToDecimal(tmpPosRabatt3) > 0)
                {
                    dDiscount = Convert.ToDecimal(tmpPosRabatt3) / 100;
                    dPercentDiscount = Convert.ToDecimal(tmpPosRabatt3);
                }
                if (decimal.TryParse(tmpPosRabatt4.ToString(), out decimal _rabatt4pos) && dTotalPricePerPosNoHeadDiscount > 0 && Convert.ToDecimal(tmpPosRabatt4) > 0)
                {
                    dDiscount = Convert.ToDecimal(tmpPosRabatt4) / 100;
                    dPercentDiscount = Convert.ToDecimal(tmpPosRabatt4);
                }
                if (decimal.TryParse(tmpPosRabatt5.ToString(), out decimal _rabatt5pos) && dTotalPricePerPosNoHeadDiscount > 0 && Convert.ToDecimal(tmpPosRabatt5) > 0)
                {
                    dDiscount = Convert.ToDecimal(tmpPosRabatt5) / 100;
                    dPercentDiscount = Convert.ToDecimal(tmpPosRabatt5);
                }

                // Um AVP PDF und Preisdruck PDF konsistent zu halten muss die VK Berechnung für den Totalwert analog der AVP Berechnung sein 
                if (dDiscount > 0)
                {
                    // The discount amount is rounded to two places first and then subtracted, so
                    // the stored amount plus the stored price add up exactly. For example, 123.45
                    // at 10% gives 12.345, which rounds to 12.34 (decimal Math.Round rounds halves
                    // to even), leaving 111.11.
                    dCalculatedDisc = dTotalPricePerPosNoHeadDiscount - Math.Round(dTotalPricePerPosNoHeadDiscount * dDiscount, 2);  // Mod: -> 10.09.2016
                    dCalculatedDisc = Math.Round(dCalculatedDisc, 2);

                    // The position row receives the rounded discount amount, the percentage as
                    // entered and the discounted EK total. The order sum also gets the discounted
                    // total.
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalDiscount"] = Math.Round(dTotalPricePerPosNoHeadDiscount * dDiscount, 2); // <-- line added 22.08.2016
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalPercentDiscount"] = dPercentDiscount; // <-- line added 22.08.2016
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalPrice"] = dCalculatedDisc; // <-- line added 22.08.2016
                    dTotalPrice += dCalculatedDisc;

                    // The VK total gets the same percentage, chosen from the EK total, and the
                    // same round-then-subtract order.
                    dCalculatedVKDisc = dTotalPricePerPosVK - Math.Round(dTotalPricePerPosVK * dDiscount, 2);  // Mod: -> 10.09.2016
                    dCalculatedVKDisc = Math.Round(dCalculatedVKDisc, 2); // Mod: -> 10.09.2016

                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalVKDiscount"] = Math.Round(dTotalPricePerPosVK * dDiscount, 2); // <-- line added 22.08.2016
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalVKPrice"] = dCalculatedVKDisc; // <-- line added 22.08.2016
                    dVKTotalPricePOS += dCalculatedVKDisc;
                }
                else
                {
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalDiscount"] = 0; // <-- line added 22.08.2016
                    // dDiscount is zero in this branch, so the stored percentage is zero. The
                    // undiscounted EK and VK totals are stored and added to the order sums.
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalPercentDiscount"] = dDiscount; // <-- line added 22.08.2016
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalPrice"] = dTotalPricePerPosNoHeadDiscount; // <-- line added 22.08.2016
                    dTotalPrice += dTotalPricePerPosNoHeadDiscount;

                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalVKDiscount"] = 0; // <-- line added 22.08.2016
                    MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalVKPrice"] = dTotalPricePerPosVK; // <-- line added 22.08.2016
                    dVKTotalPricePOS += dTotalPricePerPosVK;
                }
                // ENDE PosLayer

                dDeductVK = 0;
                // dPos is set to zero at the start of every pass, so this deduction only takes
                // effect if dPos is given a value earlier in the loop.
                if (dPos > 0)
                {
                    dTotalPricePOS -= dTotalPricePOS * dPos / 100;
                }
                // These Marke totals use the per-set EK sum before the position discount and
                // without the number-of-sets factor. The piece counts use ngesamtegroesse, which
                // is also per set.
                if (sProduktbereich.Equals("Marke2"))
                {
                    iGanzeSortimente += ngesamtegroesse;
                    // Formatting with "0.00" and parsing back in the current culture rounds the
                    // value to two places before it is added. For example, 12.345 becomes 12.35,
                    // because format strings round halves away from zero.
                    dGesamtpreisMarke2 += Convert.ToDecimal(dTotalPricePOS.ToString("0.00", CultureInfo.CurrentCulture));
                }
                else
                {
                    iHalbeSortimente += ngesamtegroesse;
                    dGesamtpreisMarke1 += Convert.ToDecimal(dTotalPricePOS.ToString("0.00", CultureInfo.CurrentCulture));
                }

                // fill sub dataset for the price per size with the position id, the size range and the price adding per size per position.
                fillPosPriceSizeChange(MyDsP, MyDsP.Tables["Auftragspositionen"].Rows[i3]);

                //update this values for the next position run
                sProduktbereich = MyDsP.Tables["Auftragspositionen"].Rows[i3]["ProduktbereichText"].ToString();
                // Stores the sum of the 19 size quantities for one set, not multiplied by
                // AnzahlSortimente.
                MyDsP.Tables["Auftragspositionen"].Rows[i3]["PosTotalQuantity"] = ngesamtegroesse; //write current sum in new datafield

                i++;
                dTotalPrice += dDeductVK;
            }

            // The VAT rate comes from GetMwstByLaendercode for "DE", which then supplies decVat.
            // If that lookup fails, the rate comes from LangArr[459], and if that is empty the
            // rate is 0.
            if (GetMwstByLaendercode(sLand))
            {
                dMwst = decVat;

            }
            else if (LangArr[459] != null && LangArr[459].ToString().Length > 0)
            {
                // Convert.ToDecimal parses the entry with the current culture. A non-numeric entry
                // throws here and ends the method.
                dMwst = Convert.ToDecimal(LangArr[459]);
            }
            else
            {
                dMwst = 0;
            }

            // Snapshots of the EK and VK sums after position discounts but before the head
            // discounts. They are needed later to work out how much the head discounts removed.
            decimal dSummePrice = dTotalPrice;
            decimal dNetSummePrice = dVKTotalPricePOS;

            // Any nonzero KundeRabatt is applied as a percentage, negative values included, to
            // both the EK and the VK sum, each rounded to two places.
            if (double.TryParse(MyDsP.Tables["Auftraege"].Rows[0]["KundeRabatt"].ToString(), out double _headdiscount1) && Convert.ToDouble(MyDsP.Tables["Auftraege"].Rows[0]["KundeRabatt"]) != 0)
            {
                dTotalPrice -= dTotalPrice * (Convert.ToDecimal(MyDsP.Tables["Auftraege"].Rows[0]["KundeRabatt"]) / 100);
                dTotalPrice = Math.Round(dTotalPrice, 2);

                dVKTotalPricePOS -= dVKTotalPricePOS * (Convert.ToDecimal(MyDsP.Tables["Auftraege"].Rows[0]["KundeRabatt"]) / 100);
                dVKTotalPricePOS = Math.Round(dVKTotalPricePOS, 2);
            }

            // The order's Rabatt is applied after KundeRabatt, to the already reduced sum, so the
            // two compound. For example, 1000.00 with 10% and then 5% gives 900.00 and then
            // 855.00, not 850.00.
            if (double.TryParse(MyDsP.Tables["Auftraege"].Rows[0]["Rabatt"].ToString(), out double _headdiscount2) && Convert.ToDouble(MyDsP.Tables["Auftraege"].Rows[0]["Rabatt"]) != 0)
            {
                dTotalPrice -= dTotalPrice * (Convert.ToDecimal(MyDsP.Tables["Auftraege"].Rows[0]["Rabatt"]) / 100);
                dTotalPrice = Math.Round(dTotalPrice, 2);

                dVKTotalPricePOS -= dVKTotalPricePOS * (Convert.ToDecimal(MyDsP.Tables["Auftraege"].Rows[0]["Rabatt"]) / 100);
                dVKTotalPricePOS = Math.Round(dVKTotalPricePOS, 2);
            }



            // Net EK total after all discounts. It goes to the report as "NetPrice".
            decimal dlocalTotalPrice = dTotalPrice;
            // Amount removed by the head discounts. For example, 1000.00 minus 855.00 gives
            // 145.00, reported as "TotalDiscount".
            decimal dlocalNetPrice = dSummePrice - dTotalPrice;
            decimal dlocalVatValueOfTotal = dTotalPrice - Convert.ToDecimal(dValuedApprovalDiscount);

            // Total and NetPrice plus Vat
            dVatValueOfTotal = Math.Round(dTotalPrice * (dMwst / 100), 2);
            decimal dlocalTOTALPRICE = (dTotalPrice + dVatValueOfTotal);

            // dPos and dTotalPricePOS are reused after the loop as holders for the
            // pre-head-discount sum and the gross total. dTotalPricePOS is what goes to the report
            // as "TotalPrice".
            dPos = dSummePrice;
            dCalculatedHeadDiscount = dlocalNetPrice;
            dTotalPricePOS = dlocalTOTALPRICE;

            // for comparision to the calculated head discount we have to save the basic cumulated summand
            VKTotalPriceWithoutHeadDiscount = dNetSummePrice;


            //VK Erzeugung
            decimal dlocalVKTotalPrice = dVKTotalPricePOS;
            // VK amount removed by the head discounts, reported as "VKTotalDiscount". The
            // discounted VK sum itself goes to the report as "VKNetPrice".
            decimal dlocalVKNetPrice = dNetSummePrice - dVKTotalPricePOS;

            // Total and NetPrice plus Vat
            VKVatValueOfTotal = Math.Round(dVKTotalPricePOS * (dMwst / 100), 2); // 2016.06.18

            // Gross VK total: the net VK sum plus its VAT, rounded to two places in the same way
            // as the EK side.
            decimal dlocalVKTOTALPRICE = (dVKTotalPricePOS + VKVatValueOfTotal);

            // VKTotalPrice is set twice. Only the second value, the gross VK total, reaches the
            // report.
            VKTotalPrice = dNetSummePrice;
            VKNetPrice = dlocalVKNetPrice;

            VKTotalPrice = dlocalVKTOTALPRICE;

            // Sum of the per-set piece counts of all positions, Marke1 and Marke2 together. The
            // number of sets is not taken into account.
            decimal iTotalQuantity = iHalbeSortimente + iGanzeSortimente; // Gesamtmenge

            // The signature path is written into a new "Signature" column on the first order row,
            // so it reaches the report through the data. The "SignaturePath" parameter below is
            // passed as an empty string.
            signaturePath = getSignature(MyDsP);

            System.Data.DataColumn DCColumn = new DataColumn("Signature");
            MyDsP.Tables["Auftraege"].Columns.Add(DCColumn);
            MyDsP.Tables["Auftraege"].Rows[0]["Signature"] = signaturePath;

            // The parameter names differ from the local variable names. "NetPrice" receives the
            // net EK total after head discounts, "TotalPriceWithoutHeadDiscount" the sum before
            // them, "VKNetPrice" the net VK total and "VKTotalPrice" the gross VK total.
            rptHelper.AddReportParameter(new ReportHelperRptParam("articleImagesPath", sArticlePXMLPath));
            rptHelper.AddReportParameter(new ReportHelperRptParam("LogoPath", sLogo));
            rptHelper.AddReportParameter(new ReportHelperRptParam("TotalPrice", dTotalPricePOS));
            rptHelper.AddReportParameter(new ReportHelperRptParam("TotalQuantity", iTotalQuantity));
            rptHelper.AddReportParameter(new ReportHelperRptParam("VatValueOfTotal", dVatValueOfTotal));
            rptHelper.AddReportParameter(new ReportHelperRptParam("NetPrice", dlocalTotalPrice));
            rptHelper.AddReportParameter(new ReportHelperRptParam("Mwst", dMwst));
            rptHelper.AddReportParameter(new ReportHelperRptParam("VKTotalPrice", VKTotalPrice));
            rptHelper.AddReportParameter(new ReportHelperRptParam("VKTotalPriceWithoutHeadDiscount", VKTotalPriceWithoutHeadDiscount));
            rptHelper.AddReportParameter(new ReportHelperRptParam("VKTotalDiscount", dlocalVKNetPrice));
            rptHelper.AddReportParameter(new ReportHelperRptParam("VKVatValueOfTotal", VKVatValueOfTotal));
            rptHelper.AddReportParameter(new ReportHelperRptParam("VKNetPrice", dlocalVKTotalPrice));
            rptHelper.AddReportParameter(new ReportHelperRptParam("Druckart", iDruckArtP));
            rptHelper.AddReportParameter(new ReportHelperRptParam("SignaturePath", ""));
            rptHelper.AddReportParameter(new ReportHelperRptParam("TotalPriceWithoutHeadDiscount", dSummePrice));
            rptHelper.AddReportParameter(new ReportHelperRptParam("TotalDiscount", dCalculatedHeadDiscount));
            rptHelper.AddReportParameter(new ReportHelperRptParam("BenutzerEmail", ""));
        }
    }
}
