/*
 * Holds the order module's shared static state (server and login settings, user and sales-agent
 * identity, the order, availability and order-extension datasets, lookup tables) and the routines
 * that fill and check it. Init must run after Kunde is set: it derives the per-customer XML file
 * paths under Location and searches the program's startup folder tree for the schema files.
 * CheckOrdersFile then creates any missing data file from those schemas. The Get... loaders run
 * queries through Database.Execute and keep the resulting tables in fields exposed by matching
 * properties. checkAuftragsMenge and getEkVkVkValuesAndRabatt work on order datasets, choosing
 * German or English text through LangArrLang and LangArr.
 */
#region Using directives

using System;
using System.IO;
using System.Xml;
using System.Data;
using System.Windows.Forms;
using System.Globalization;
using Microsoft.Win32;
using System.Collections.Generic;
using log4net;
using WinComeleo.Utils;

#endregion

namespace WinComeleo
{
    public static partial class Orders
    {
        #region attributes

        /// <summary>
        /// Named logger shared by the class; checkAuftragsMenge writes its swallowed errors here
        /// instead of showing them.
        /// </summary>
        private static readonly ILog Log = LogManager.GetLogger("winSolrolio.log");

        /// <summary>
        /// Indexed table of UI texts; getEkVkVkValuesAndRabatt reads its labels from fixed
        /// positions (424, 1568, 473), so the array must be loaded and long enough before that
        /// method runs.
        /// </summary>
        public static String[] LangArr;
        /// <summary>
        /// Language code that picks the message language: "GE" gives the German MessageBox texts
        /// and any other value gives English. It is read with Equals, so it must not be null when a
        /// message is about to be shown.
        /// </summary>
        public static String LangArrLang;

        public static String PrintLang;

        public static Boolean RabattVersion;
        public static Boolean isLieferKWFarbe;
        public static Decimal decVat;
        public static String signaturePath;

        public static string[] PDFAvailable;
        /// <summary>
        /// Table names that CheckSpecialTable matches against. The argument is upper-cased but the
        /// entries are not, so entries must already be upper case to match. Null here makes that
        /// method throw.
        /// </summary>
        public static string[] SpecialTables;
        /// <summary>
        /// Same rules as SpecialTables, but read by CheckOptionalTable.
        /// </summary>
        public static string[] OptionalTables;

        /// <summary>
        /// Base folder for the per-customer files; Init sets it and builds every data file path
        /// from it.
        /// </summary>
        private static String m_Location;

        public static String Location
        {
            get
            {
                return m_Location;
            }
            set
            {
                m_Location = value;
            }
        }

        /// <summary>
        /// Path of the customer's order dataset XML, built by Init as Location plus Kunde plus
        /// "Dataset.xml".
        /// </summary>
        private static String DatasetFileName;
        public static String SchemaVerfuegbarkeitFileName;
        public static String SchemaAuftragserwieterungenFileName;
        private static String AuftragserwieterungenFileName;
        /// <summary>
        /// Full path of the order dataset schema found by Init, or empty when the search finds
        /// nothing. CheckOrdersFile then fails to open it and shows an error box.
        /// </summary>
        private static String SchemaFileName;

        private static String m_ServerAddress;
        private static String m_ServiceServerAddress;
        private static String m_ServerPort;
        private static String m_DBUsername;
        private static String m_DBPassword;

        private static NumberFormatInfo m_nfi;

        public static String ServerAddress
        {
            get
            {
                return m_ServerAddress;
            }
            set
            {
                m_ServerAddress = value;
            }
        }

        public static String ServiceServerAddress
        {
            get
            {
                return m_ServiceServerAddress;
            }
            set
            {
                m_ServiceServerAddress = value;
            }
        }

        public static String ServerPort
        {
            get
            {
                return m_ServerPort;
            }
            set
            {
                m_ServerPort = value;
            }
        }

        public static String strDBUsername
        {
            get
            {
                return m_DBUsername;
            }
            set
            {
                m_DBUsername = value;
            }
        }

        public static String strDBPassword
        {
            get
            {
                return m_DBPassword;
            }
            set
            {
                m_DBPassword = value;
            }
        }

        private static bool m_ChangePosDeliveryDates;

        public static bool bChangePosDeliveryDates
        {
            get
            {
                return m_ChangePosDeliveryDates;
            }
            set
            {
                m_ChangePosDeliveryDates = value;
            }
        }

        /// <summary>
        /// The four datasets below are process-wide singletons shared by every caller of this
        /// class. Replacing one through its property affects all readers at once.
        /// </summary>
        private static DataSet m_AuftragsDataset;
        private static DataSet m_VerfuegbarkeitsDataset;
        private static DataSet m_AuftragserweiterungenDataset;
        private static DataSet m_ZusatzLieferTermineDataset;

        public static DataSet AuftragsDataset
        {
            get
            {
                return m_AuftragsDataset;
            }
            set
            {
                m_AuftragsDataset = value;
            }
        }

        public static DataSet VerfuegbarkeitsDataset
        {
            get
            {
                return m_VerfuegbarkeitsDataset;
            }
            set
            {
                m_VerfuegbarkeitsDataset = value;
            }
        }

        public static DataSet AuftragserweiterungenDataset
        {
            get
            {
                return m_AuftragserweiterungenDataset;
            }
            set
            {
                m_AuftragserweiterungenDataset = value;
            }
        }

        public static DataSet ZusatzLieferTermineDataset
        {
            get
            {
                return m_ZusatzLieferTermineDataset;
            }
            set
            {
                m_ZusatzLieferTermineDataset = value;
            }
        }

        public static String StartupFileName;
        public static String JPEGFileName;
        public static String HTMLFileName;

        private static String m_Kunde;
        private static Int32 m_BenutzerID;
        private static String m_BenutzerVollName;
        private static String m_BenutzerName;
        private static String m_BenutzerPasswort;
        private static Int32 m_VertreterID;
        private static String m_VertreterVollName;
        private static String m_VertreterEmail;
        /// <summary>
        /// Print ID chosen by the user, held for other parts of the program.
        /// </summary>
        private static Int64 m_SelectedPrintID;

        public static String Kunde
        {
            get
            {
                return m_Kunde;
            }
            set
            {
                m_Kunde = value;
            }
        }

        public static Int32 BenutzerID
        {
            get
            {
                return m_BenutzerID;
            }
            set
            {
                m_BenutzerID = value;
            }
        }

        public static Int32 VertreterID
        {
            get
            {
                return m_VertreterID;
            }
            set
            {
                m_VertreterID = value;
            }
        }

        /// <summary>
        /// Raw comma-separated list of customer grid column names; SetSavedColumns sets it and the
        /// CurrentCustomerGridColumns property splits it on each read.
        /// </summary>
        private static String m_CurrentCustomerGridColumns;
        private static DataTable m_CurrentCustomers;
        private static DataTable m_CurrentPositionSortOrder;
        private static DataTable m_CurrentPositionSortSearch;
        private static DataTable m_CurrentPositionSortDruck;
        private static DataTable m_CurrentTABLieferTermine;
        private static DataTable m_KundenRabattTable;
        private static DataTable m_VertreterTable;

        public static DataTable CurrentCustomers
        {
            get
            {
                return m_CurrentCustomers;
            }
            set
            {
                m_CurrentCustomers = value;
            }
        }

        public static DataTable CurrentPositionSortOrder
        {
            get
            {
                return m_CurrentPositionSortOrder;
            }
            set
            {
                m_CurrentPositionSortOrder = value;
            }
        }

        public static DataTable CurrentPositionSortSearch
        {
            get
            {
                return m_CurrentPositionSortSearch;
            }
            set
            {
                m_CurrentPositionSortSearch = value;
            }
        }

        public static DataTable CurrentPositionSortDruck
        {
            get
            {
                return m_CurrentPositionSortDruck;
            }
            set
            {
                m_CurrentPositionSortDruck = value;
            }
        }

        public static DataTable CurrentTABLieferTermine
        {
            get
            {
                return m_CurrentTABLieferTermine;
            }
            set
            {
                m_CurrentTABLieferTermine = value;
            }
        }

        public static DataTable KundenRabattTable
        {
            get
            {
                return m_KundenRabattTable;
            }
        }
        public static DataTable VertreterTable
        {
            get
            {
                return m_VertreterTable;
            }
        }
        /// <summary>
        /// Order types keyed by AuftragsArtID, rebuilt from the AuftragsArten table by
        /// InitAuftragsArten.
        /// </summary>
        private static Dictionary<Int32, AuftragsArt> m_AuftragsArten;

        public static Dictionary<Int32, AuftragsArt> AuftragsArten
        {
            get
            {
                return m_AuftragsArten;
            }
            set
            {
                m_AuftragsArten = value;
            }
        }

        /// <summary>
        /// Builds a machine identifier as machine name, "/", the creation time of the roaming
        /// ApplicationData folder as a 14-digit yyyyMMddHHmmss string, "/", and the user name. Each
        /// date part is zero-padded by its format string, so the middle part always has fixed
        /// width.
        /// </summary>
        public static string PCID
        {
            get
            {
                // A FileInfo is opened on the folder path, so only the creation timestamp is used,
                // never any file content.
                FileInfo di = new FileInfo(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData));
                DateTime dtc = di.CreationTime;
                String dt = dtc.Year.ToString("0000") +
                     dtc.Month.ToString("00") +
                     dtc.Day.ToString("00") +
                     dtc.Hour.ToString("00") +
                     dtc.Minute.ToString("00") +
                     dtc.Second.ToString("00");

                String result = Environment.MachineName + "/" + dt + "/" + Environment.UserName;
                return result;
            }
        }

        /// <summary>
        /// Registry key path under which the program's settings live; the result is the fixed
        /// string SOFTWARE\COMELEO systems\winCOMELEO\1.0.
        /// </summary>
        public static String ProgramVersionString
        {
            get
            {
                return "SOFTWARE\\COMELEO systems\\" + "winCOMELEO" + "\\" + "1.0";
            }
        }

        /// <summary>
        /// Per-client folder fragment wrapped in backslashes. Example: Kunde "ABC" and BenutzerID 7
        /// give "\ABC.7\". A null Kunde gives "\.7\".
        /// </summary>
        public static String ClientString
        {
            get
            {
                String result = @"\" + Kunde + "." + BenutzerID + @"\";
                return result;
            }
        }

        /// <summary>
        /// Fixed base name for the client data file.
        /// </summary>
        public static String ClientDataFileName
        {
            get
            {
                return "winsolrolio";
            }
        }

        public static String BenutzerVollName
        {
            get
            {
                return m_BenutzerVollName;
            }
            set
            {
                m_BenutzerVollName = value;
            }
        }

        public static String BenutzerName
        {
            get
            {
                return m_BenutzerName;
            }
            set
            {
                m_BenutzerName = value;
            }
        }

        public static String BenutzerPasswort
        {
            get
            {
                return m_BenutzerPasswort;
            }
            set
            {
                m_BenutzerPasswort = value;
            }
        }

        public static String VertreterVollName
        {
            get
            {
                return m_VertreterVollName;
            }
            set
            {
                m_VertreterVollName = value;
            }
        }

        public static String VertreterEmail
        {
            get
            {
                return m_VertreterEmail;
            }
            set
            {
                m_VertreterEmail = value;
            }
        }

        public static Int64 SelectedPrintID
        {
            get
            {
                return m_SelectedPrintID;
            }
            set
            {
                m_SelectedPrintID = value;
            }
        }

        /// <summary>
        /// Splits the stored column list on commas on each read, without trimming. So "Name, Ort"
        /// yields "Name" and " Ort" with a leading space. Null or empty storage returns null rather
        /// than an empty array.
        /// </summary>
        public static String[] CurrentCustomerGridColumns
        {
            get
            {
                String[] result = null;

                if (!String.IsNullOrEmpty(m_CurrentCustomerGridColumns))
                {
                    result = m_CurrentCustomerGridColumns.Split(',');
                }

                return result;
            }
        }
        #endregion

        #region methods

        /// <summary>
        /// True only if some saved grid column equals the argument exactly; the comparison is
        /// ordinal and case-sensitive. No saved columns at all gives false.
        /// </summary>
        public static Boolean ExistsColumn(String column)
        {
            Boolean result = false;

            if (CurrentCustomerGridColumns != null)
            {
                foreach (String c in CurrentCustomerGridColumns)
                {
                    if (c.Equals(column))
                    {
                        result = true;
                        break;
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Upper-cases the argument and compares it with each SpecialTables entry using
        /// String.CompareTo, which is culture-aware and case-sensitive. "artikel" matches an entry
        /// "ARTIKEL" but not "Artikel". Stops at the first hit.
        /// </summary>
        public static Boolean CheckSpecialTable(string tablename)
        {
            Boolean result = false;

            foreach (string str in SpecialTables)
            {
                if (str.CompareTo(tablename.ToUpper()) == 0)
                {
                    result = true;
                    break;
                }
            }

            return result;
        }

        /// <summary>
        /// Checks that the order's total piece count reaches the minimum for its product area and
        /// order type, both read from the first Auftraege row. Example: 40 pieces against a minimum
        /// of 50 shows a message and returns false, while 50 or more returns true. Any exception is
        /// caught and logged, and the method returns false with no message.
        /// </summary>
        public static Boolean checkAuftragsMenge(DataSet dsAuftrag)
        {
            Boolean auftragsMengenOk = false;

            try
            {
                Int32 iProduktbereichId = Convert.ToInt32(dsAuftrag.Tables["Auftraege"].Rows[0]["ProduktbereichID"]);
                Int32 iAuftragsartId = Convert.ToInt32(dsAuftrag.Tables["Auftraege"].Rows[0]["AuftragsartID"]);
                Int32 mindestInAuftrag = getMindestmengeProAuftragProduktbereich(iProduktbereichId, iAuftragsartId);
                // Sums quantities over every row of Auftragspositionen, not only rows of this
                // order, so the dataset is expected to hold just one order.
                Int32 auftragsMenge = getOrderTotalQuantity(dsAuftrag.Tables["Auftragspositionen"]);
                if (auftragsMenge < mindestInAuftrag)
                {
                    // The message language follows LangArrLang; a null value throws here and lands
                    // in the catch below, so the method returns false silently.
                    if (LangArrLang.Equals("GE"))
                    {
                        MessageBox.Show("Im Auftrag befinden sich nur " + auftragsMenge + " Teile. Die Mindestmenge beträgt allerdings " + mindestInAuftrag + " Stk.");
                    }
                    else
                    {
                        MessageBox.Show("There are only " + auftragsMenge + " pieces in this order. The minimum quantity is " + mindestInAuftrag + " pcs.");
                    }
                }
                else
                {
                    auftragsMengenOk = true;
                }
            }
            catch (Exception ex)
            {
                Log.Error("Fehler in checkAuftragsMenge(): " + ex.Message);
            }
            return auftragsMengenOk;
        }

        /// <summary>
        /// Adds the nineteen quantity columns ME01 to ME19 of every row. Example: two rows, each
        /// with ME01 = 3 and ME05 = 2 and all others 0, give 10. ii.ToString("00") pads to two
        /// digits, giving ME01 rather than ME1.
        /// </summary>
        private static Int32 getOrderTotalQuantity(DataTable AuftragspositionenTable)
        {
            Int32 SumOfAllPositions = 0;
            try
            {
                for (int i = 0; i < AuftragspositionenTable.Rows.Count; i++)
                {
                    for (int ii = 1; ii <= 19; ii++)
                    {
                        // The direct (Int32) cast requires each value to be a boxed Int32; a
                        // DBNull or other numeric type throws, and the catch rethrows it with this
                        // method's name prefixed.
                        SumOfAllPositions = SumOfAllPositions + (Int32)AuftragspositionenTable.Rows[i]["ME" + ii.ToString("00")];
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Fehler in getOrderTotalQuantity(): " + ex.Message);
            }

            return SumOfAllPositions;
        }

        /// <summary>
        /// Reads MindestmengeProAuftrag from the first Produktbereiche row matching both IDs. No
        /// row, or a null result, raises an exception. The outer catch wraps every exception again,
        /// so the caller's message carries this method's prefix in front of the inner text.
        /// </summary>
        private static Int32 getMindestmengeProAuftragProduktbereich(Int32 iProduktbereichID, Int32 iAuftragsartID)
        {
            Int32 iMindestmenge = 0;
            try
            {
                String sqlString = "SELECT * FROM Produktbereiche WHERE ProduktbereichID = " + iProduktbereichID + " AND AuftragsArtID = " + iAuftragsartID;
                DataTable produktbereichTable = Database.Execute(sqlString);
                if (produktbereichTable != null && produktbereichTable.Rows.Count > 0)
                {
                    iMindestmenge = Convert.ToInt32(produktbereichTable.Rows[0]["MindestmengeProAuftrag"].ToString());
                }
                else
                {
                    throw new Exception("SELECT * FROM Produktbereiche WHERE ProduktbereichID = " + iProduktbereichID + " AND AuftragsArtID = " + iAuftragsartID + " hat kein Ergebnis geliefert.");
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Fehler in getMindestmengeProAuftragProduktbereich(): " + ex.Message);
            }

            return iMindestmenge;
        }

        /// <summary>
        /// Same matching rules as CheckSpecialTable, applied to OptionalTables.
        /// </summary>
        public static Boolean CheckOptionalTable(string tablename)
        {
            Boolean result = false;

            foreach (string str in OptionalTables)
            {
                if (str.CompareTo(tablename.ToUpper()) == 0)
                {
                    result = true;
                    break;
                }
            }

            return result;
        }

        /// <summary>
        /// Loads the customer list into CurrentCustomers. The first query only probes whether
        /// KundenStatistik can be read: a null result selects plain Kunden queries, and otherwise
        /// Kunden is left-joined to the distinct statistics rows on KundenID = JoinID. The joined
        /// form keeps customers that have no statistics row.
        /// </summary>
        public static void GetCustomers()
        {
            DataTable dt = new DataTable();
            String strSql = String.Empty;

            dt = Database.Execute("select * from KundenStatistik");
            if (dt == null)
            {
                // The setting value is unboxed with a direct Boolean cast, so it must hold a bool.
                // When true, only the current sales agent's customers (VertreterID) are loaded.
                if ((Boolean)GetSettingString("UseOnlySalesagentCustomers", Properties.Settings.Default.UseOnlySalesagentCustomers))
                {
                    strSql = "select * from Kunden Where VertreterID =" + VertreterID;
                }
                else
                {
                    strSql = "select * from Kunden";
                }
            }
            else
            {
                if ((Boolean)GetSettingString("UseOnlySalesagentCustomers", Properties.Settings.Default.UseOnlySalesagentCustomers))
                {

                    strSql = "select k.*, ks.* from Kunden k left join ( select distinct * from KundenStatistik ) ks on k.KundenID = ks.JoinID Where VertreterID =" + VertreterID;
                }
                else
                {
                    strSql = "select k.*, ks.* from Kunden k left join ( select distinct * from KundenStatistik ) ks on k.KundenID = ks.JoinID";
                }
            }

            m_CurrentCustomers = Database.Execute(strSql);
        }

        /// <summary>
        /// Rebuilds the AuftragsArten dictionary from the AuftragsArten table in SortIndex order.
        /// If the query throws or returns null, a message is shown and the method returns before
        /// the dictionary is replaced, so any earlier dictionary stays as it was.
        /// </summary>
        public static void InitAuftragsArten()
        {
            DataTable dt = new DataTable();
            String strSql = String.Empty;
            try
            {
                dt = Database.Execute("select * from AuftragsArten order by SortIndex");
            }
            catch
            {
                if (LangArrLang.Equals("GE"))
                {
                    MessageBox.Show("Die Tabelle Auftragsarten ist nicht vorhanden.");
                }
                else
                {
                    MessageBox.Show("The table Auftragsarten does not exist.");
                }
                return;
            }

            if (dt == null)
            {
                if (LangArrLang.Equals("GE"))
                {
                    MessageBox.Show("Bitte Stammdaten neu laden. Die Tabelle Auftragsarten ist nicht vorhanden.");
                }
                else
                {
                    MessageBox.Show("Please, load data. The table Auftragsarten does not exist.");
                }
                return;
            }

            DataView dv = new DataView(dt);
            // A fresh dictionary is created only after the table is known to exist; Add throws on
            // a duplicate AuftragsArtID, which would leave the dictionary partly filled.
            m_AuftragsArten = new Dictionary<int, AuftragsArt>();

            AuftragsArt au;

            foreach (DataRowView drv in dv)
            {
                au = new AuftragsArt();

                au.AuftragsArtID = Convert.ToInt32(drv["AuftragsArtID"]);
                au.AuftragsArtText = Convert.ToString(drv["AuftragsArtText"]);
                au.AuftragsartTextID = Convert.ToInt32(drv["AuftragsartTextID"]);
                au.ArtikelTabelle = Convert.ToString(drv["ArtikelTabelle"]);
                au.PreislistenTabelle = Convert.ToString(drv["PreislistenTabelle"]);
                au.PreislistenVKTabelle = Convert.ToString(drv["PreislistenVKTabelle"]);

                au.ClientArtikelTable = Convert.ToString(drv["ClientArtikelTable"]);
                au.ClientPreislisteTable = Convert.ToString(drv["ClientPreislisteTable"]);
                au.ClientPreislisteVKTable = Convert.ToString(drv["ClientPreislisteVKTable"]);

                // The numeric flag columns are converted with Convert.ToInt32, so a DBNull in any
                // of them throws; the text columns turn DBNull into an empty string.
                au.PosDateFormat = Convert.ToInt32(drv["PosDateFormat"]);
                au.UseLfzKW = Convert.ToInt32(drv["UseLfzKW"]);
                au.UseSortiment = Convert.ToInt32(drv["UseSortiment"]);
                au.UseVerfuegbarkeit = Convert.ToInt32(drv["UseVerfuegbarkeit"]);
                au.UseProduktbereiche = Convert.ToInt32(drv["UseProduktbereiche"]);
                au.UsePreislisteFromDate = Convert.ToInt32(drv["UsePreislisteFromDate"]);
                au.DefaultKundePreisliste = Convert.ToString(drv["DefaultKundePreisliste"]);

                m_AuftragsArten.Add(au.AuftragsArtID, au);
            }
        }

        /// <summary>
        /// Builds a one-line summary of one order's purchase total (EK) and sales total (VK), each
        /// with a currency key, plus an optional discounted EK. It works on the dataset returned by
        /// MakeDataSetWithVKPrices for this order. Totals that stay at zero are left out of the
        /// text, so an order with no positions gives an empty string, or only the discount part.
        /// </summary>
        public static String getEkVkVkValuesAndRabatt(Int32 iAuftragsIdP, String strRabattP)
        {
            String strEK = "";
            String keyW = "";
            String keyV = "";
            Decimal ekValue = new Decimal(0);
            Decimal vkValue = new Decimal(0);
            DataSet dsVK = MakeDataSetWithVKPrices(AuftragsDataset, iAuftragsIdP);
            if (dsVK != null && dsVK.Tables["Auftragspositionen"] != null && dsVK.Tables["Auftragspositionen"].Rows.Count > 0)
            {
                DataView dv_aufkwd = dsVK.Tables["Auftraege"].DefaultView;
                // Setting RowFilter on DefaultView changes the shared default view of that table,
                // and the filter stays in place after this method returns.
                dv_aufkwd.RowFilter = "AuftragsID = " + iAuftragsIdP;
                if (dv_aufkwd != null)
                {
                    foreach (DataRowView drv in dv_aufkwd)
                    {
                        // Currency keys are appended for every matching order row; with a single
                        // row this is just that row's KundeWaehrung.
                        keyW = keyW + drv["KundeWaehrung"].ToString();
                        // When the UseVKWaehrung setting is non-empty, it names a column of the
                        // order row whose value becomes the sales currency key.
                        if (GetSettingString("UseVKWaehrung", Properties.Settings.Default.UseVKWaehrung).ToString().Length > 0)
                        {
                            String str = GetSettingString("UseVKWaehrung", Properties.Settings.Default.UseVKWaehrung).ToString();
                            if (drv[str] != null)
                            {
                                keyV = keyV + drv[str].ToString();
                            }
                        }
                    }
                }

                DataView dv_aufpos = dsVK.Tables["Auftragspositionen"].DefaultView;
                dv_aufpos.RowFilter = "AuftragsID = " + iAuftragsIdP;
                if (dv_aufpos != null)
                {
                    foreach (DataRowView drv in dv_aufpos)
                    {
                        try
                        {
                            Decimal pekVal = System.Convert.ToDecimal(drv["TotalEKWert"]);
                            Decimal ekCalc = new Decimal(0);
                            object val = drv["Rabatt1Value"];

                            if (pekVal > new Decimal(0) && System.Convert.ToDecimal(val) > new Decimal(0))
                                ekCalc = pekVal - ((pekVal * System.Convert.ToDecimal(val)) / new Decimal(100));
                            val = drv["Rabatt2Value"];
                            if (pekVal > new Decimal(0) && System.Convert.ToDecimal(val) > new Decimal(0))
                                ekCalc = pekVal - ((pekVal * System.Convert.ToDecimal(val)) / new Decimal(100));
                            val = drv["Rabatt3Value"];
                            if (pekVal > new Decimal(0) && System.Convert.ToDecimal(val) > new Decimal(0))
                                ekCalc = pekVal - ((pekVal * System.Convert.ToDecimal(val)) / new Decimal(100));
                            val = drv["Rabatt4Value"];
                            if (pekVal > new Decimal(0) && System.Convert.ToDecimal(val) > new Decimal(0))
                                ekCalc = pekVal - ((pekVal * System.Convert.ToDecimal(val)) / new Decimal(100));
                            val = drv["Rabatt5Value"];
                            if (pekVal > new Decimal(0) && System.Convert.ToDecimal(val) > new Decimal(0))
                                ekCalc = pekVal - ((pekVal * System.Convert.ToDecimal(val)) / new Decimal(100));

                            // When no discount produced a positive value, the undiscounted
                            // TotalEKWert is added instead, so a row is never counted at zero
                            // purchase value while TotalEKWert is positive.
                            if (ekCalc > new Decimal(0))
                            {
                                ekValue = ekValue + ekCalc;
                                vkValue = vkValue + System.Convert.ToDecimal(drv["TotalVKWert"]);
                            }
                            else
                            {
                                ekValue = ekValue + pekVal;
                                vkValue = vkValue + System.Convert.ToDecimal(drv["TotalVKWert"]);
                            }
                        }
                        catch (Exception)
                        { }
                    }
                }
            }

            if (ekValue > new Decimal(0))
            {
                // Labels come from LangArr; the totals are printed with the default decimal
                // formatting, while only the discounted figure below uses "#,##0.00".
                strEK = LangArr[424] + ": " + ekValue + " " + keyW + "  ";
            }
            if (vkValue > new Decimal(0))
            {
                // The sales total uses the sales currency key when one was found and falls back to
                // the customer currency key otherwise.
                if (keyV.Trim().Length > 0)
                {
                    strEK = strEK + LangArr[1568] + ": " + vkValue + " " + keyV;
                }
                else
                {
                    strEK = strEK + LangArr[1568] + ": " + vkValue + " " + keyW;
                }
            }

            // Any discount text other than exactly "0" adds a discounted EK. Example: ekValue 200
            // and "10" give 200 - 200*10/100 = 180.00. Text such as "0.0" also takes this branch,
            // and the text must parse as a decimal.
            if (strRabattP != "0")
            {
                strEK = strEK + " - " + LangArr[473] + ": (" + strRabattP + "%) = " + (ekValue - ((ekValue * System.Convert.ToDecimal(strRabattP)) / new Decimal(100))).ToString("#,##0.00") + " " + keyW;
            }

            return strEK;
        }

        /// <summary>
        /// Returns KundePreisliste of the order row with this ID, or "0" when no row matches. With
        /// several matching rows the last one wins. Like the method above, it leaves its RowFilter
        /// set on the shared DefaultView of Auftraege.
        /// </summary>
        public static String GetKundenPreisliste(Int64 pAuftragsId)
        {
            String prlKunde = "0";
            DataView dv = AuftragsDataset.Tables["Auftraege"].DefaultView;
            dv.RowFilter = "AuftragsID = " + pAuftragsId;
            foreach (DataRowView drv in dv)
            {
                prlKunde = drv["KundePreisliste"].ToString();
            }

            return prlKunde;
        }

        /// <summary>
        /// The loaders below each store one query result directly in their field; a null result
        /// from Database.Execute is stored as it is.
        /// </summary>
        public static void GetPositionSortOrder()
        {
            String strSql = String.Empty;

            m_CurrentPositionSortOrder = Database.Execute("select * from PositionSortOrder order by SortOrder");
        }

        public static void GetPositionSortSearch()
        {
            String strSql = String.Empty;

            m_CurrentPositionSortSearch = Database.Execute("select * from PositionSortSearch order by SortOrder");
        }

        public static void GetPositionSortDruck()
        {
            String strSql = String.Empty;

            m_CurrentPositionSortDruck = Database.Execute("select * from DruckSort order by DruckSortID");
        }

        public static void GetTABLieferTermine()
        {
            String strSql = String.Empty;

            m_CurrentTABLieferTermine = Database.Execute("select * from TAB_Liefertermine");
        }

        public static void GetVertreterTable()
        {
            String strSql = String.Empty;

            m_VertreterTable = Database.Execute("select * from Vertreter");
        }

        /// <summary>
        /// Updates the in-memory column list and writes it to the registry value
        /// CurrentCustomerGridColumns through Global.RegWrite, so the next program start can
        /// restore it.
        /// </summary>
        public static void SetSavedColumns(String columns)
        {
            m_CurrentCustomerGridColumns = columns;

            Global.RegWrite("CurrentCustomerGridColumns", columns);
        }

        /// <summary>
        /// Sets fullpath to the full path of the first file named filetofind found in the program's
        /// startup folder or any folder below it, or to an empty string when there is none. The ref
        /// argument is cleared first, so a failed search never leaves an old value behind.
        /// </summary>
        public static void SetFilePath(String filetofind, ref String fullpath)
        {
            fullpath = String.Empty;

            //første sökning i startupdatan.
            String relativpath = Application.StartupPath;
            DirectoryInfo di = new DirectoryInfo(relativpath);

            String retVal = GetFilePath(di.FullName, filetofind);
            if (!String.IsNullOrEmpty(retVal))
            {
                fullpath = Path.Combine(retVal, filetofind);
                return;
            }

            fullpath = String.Empty;
        }

        /// <summary>
        /// Depth-first search that checks the files of a folder before descending into its
        /// subfolders in the order Directory.GetDirectories returns them. It returns the folder
        /// containing the first exact, case-sensitive name match, or an empty string. Access errors
        /// from Directory calls are not caught and reach the caller.
        /// </summary>
        private static String GetFilePath(String path, String filetofind)
        {
            String retVal = String.Empty;

            String[] files = Directory.GetFiles(path, "*.*");
            foreach (String f in files)
            {
                FileInfo fi = new FileInfo(f);
                if (fi.Name == filetofind)
                {
                    retVal = fi.Directory.FullName;
                    break;
                }
            }

            if (!String.IsNullOrEmpty(retVal))
            {
                return retVal;
            }

            String[] dirs = Directory.GetDirectories(path);
            foreach (String d in dirs)
            {
                DirectoryInfo di = new DirectoryInfo(d);
                retVal = GetFilePath(di.FullName, filetofind);
                if (!String.IsNullOrEmpty(retVal))
                {
                    break;
                }
            }

            return retVal;
        }

        /// <summary>
        /// Stores the base folder and derives all per-customer file paths from it and from Kunde,
        /// so Kunde must be set first. It then looks up the three schema files under the startup
        /// folder and starts new, empty availability and order-extension datasets. A schema that is
        /// not found leaves its path empty.
        /// </summary>
        public static void Init(String path)
        {
            m_Location = path;

            // These two files sit in a subfolder named after the customer, for example
            // Location\ABC\ABC.jpg for Kunde "ABC". The dataset files sit directly in Location.
            JPEGFileName = Path.Combine(m_Location, Kunde + "\\" + Kunde + ".jpg");
            HTMLFileName = Path.Combine(m_Location, Kunde + "\\" + Kunde + ".html");
            DatasetFileName = Path.Combine(m_Location, Kunde + "Dataset.xml");
            StartupFileName = Path.Combine(m_Location, "Startup.xml");
            AuftragserwieterungenFileName = Path.Combine(m_Location, Kunde + "Auftragserweiterungen.xml");
            String relativpath = Application.StartupPath;
            String retVal = String.Empty;
            DirectoryInfo di = null;

            //första sökning i startupdatan.
            relativpath = Application.StartupPath;
            di = new DirectoryInfo(relativpath);

            retVal = GetFilePath(di.FullName, "CSDataSetV21.xsd");
            if (!String.IsNullOrEmpty(retVal))
            {
                SchemaFileName = Path.Combine(retVal, "CSDataSetV21.xsd");
            }
            else
            {
                SchemaFileName = String.Empty;
            }

            retVal = GetFilePath(di.FullName, "CSDSVerfuegbarkeit.xsd");
            if (!String.IsNullOrEmpty(retVal))
            {
                SchemaVerfuegbarkeitFileName = Path.Combine(retVal, "CSDSVerfuegbarkeit.xsd");
            }
            else
            {
                SchemaVerfuegbarkeitFileName = String.Empty;
            }

            // The availability dataset is replaced by an empty one here; its schema path is only
            // recorded for later loading.
            VerfuegbarkeitsDataset = new DataSet();

            retVal = GetFilePath(di.FullName, "ComeleoZusatzInfos.xsd");
            if (!String.IsNullOrEmpty(retVal))
            {
                SchemaAuftragserwieterungenFileName = Path.Combine(retVal, "ComeleoZusatzInfos.xsd");
            }
            else
            {
                SchemaAuftragserwieterungenFileName = String.Empty;
            }

            AuftragserweiterungenDataset = new DataSet();
        }

        /// <summary>
        /// Makes sure the order dataset file, the order-extension file and the extra delivery dates
        /// file exist, creating any that are missing. Each file is handled in its own try block, so
        /// a failure shows an error box and the next file is still checked. Existing files are
        /// never overwritten.
        /// </summary>
        public static void CheckOrdersFile()
        {
            try
            {
                // A missing file is created from the schema alone: the dataset gets the table
                // structure, then is written with the schema inline and no rows, as UTF-16 text.
                if (!System.IO.File.Exists(DatasetFileName))
                {
                    FileStream fs = new FileStream(SchemaFileName, FileMode.Open, FileAccess.Read);
                    XmlTextReader txtr = new XmlTextReader(fs);
                    txtr.DtdProcessing = DtdProcessing.Prohibit;
                    // AuftragsDataset is replaced only when the file was missing; when it already
                    // exists, this method leaves the dataset as it was.
                    AuftragsDataset = new DataSet();
                    AuftragsDataset.ReadXmlSchema(txtr);
                    txtr.Close();

                    FileStream fs2 = new FileStream(DatasetFileName, FileMode.Create, FileAccess.Write);
                    XmlTextWriter txtw = new XmlTextWriter(fs2, System.Text.Encoding.Unicode);
                    AuftragsDataset.WriteXml(txtw, XmlWriteMode.WriteSchema);
                    txtw.Close();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("DatasetFileName: " + DatasetFileName + ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            try
            {
                if (!System.IO.File.Exists(AuftragserwieterungenFileName))
                {
                    FileStream fs = new FileStream(SchemaAuftragserwieterungenFileName, FileMode.Open, FileAccess.Read);
                    XmlTextReader txtr = new XmlTextReader(fs);
                    txtr.DtdProcessing = DtdProcessing.Prohibit;
                    AuftragserweiterungenDataset = new DataSet();
                    AuftragserweiterungenDataset.ReadXmlSchema(txtr);
                    txtr.Close();

                    FileStream fs2 = new FileStream(AuftragserwieterungenFileName, FileMode.Create, FileAccess.Write);
                    XmlTextWriter txtw = new XmlTextWriter(fs2, System.Text.Encoding.Unicode);
                    AuftragserweiterungenDataset.WriteXml(txtw, XmlWriteMode.WriteSchema);
                    txtw.Close();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("AuftragserwieterungenFileName: " + AuftragserwieterungenFileName + ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            // This file lives under the roaming ApplicationData folder in winCOMELEO\winCOMELEO
            // rather than under Location. If that folder does not exist, WriteXml fails and the
            // error box below is shown.
            string zusatzLieferTermineFile = Path.Combine((Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),@"winCOMELEO\winCOMELEO")), Kunde + "zusatzLieferTermine.xml");

            try
            {
                if (!System.IO.File.Exists(zusatzLieferTermineFile))
                {
                    // Defines the ZusatzLiefertermine table in code: an order ID plus five pairs
                    // of text and value strings.
                    DataTable dt = new DataTable("ZusatzLiefertermine");

                    dt.Columns.Add("AuftragsID", typeof(System.Int32));
                    dt.Columns.Add("Termin1Text", typeof(System.String));
                    dt.Columns.Add("Termin1Value", typeof(System.String));
                    dt.Columns.Add("Termin2Text", typeof(System.String));
                    dt.Columns.Add("Termin2Value", typeof(System.String));
                    dt.Columns.Add("Termin3Text", typeof(System.String));
                    dt.Columns.Add("Termin3Value", typeof(System.String));
                    dt.Columns.Add("Termin4Text", typeof(System.String));
                    dt.Columns.Add("Termin4Value", typeof(System.String));
                    dt.Columns.Add("Termin5Text", typeof(System.String));
                    dt.Columns.Add("Termin5Value", typeof(System.String));

                    DataRow dr = dt.NewRow();
                    // The string "99999" is converted to Int32 by the DataRow because the column
                    // is typed Int32. The file is written with one row holding this ID and the
                    // fixed texts below.
                    dr["AuftragsID"] = "99999";
                    dr["Termin1Text"] = "termin1Txt";
                    dr["Termin1Value"] = "termin1Va";
                    dr["Termin2Text"] = "termin2Txt";
                    dr["Termin2Value"] = "termin2Va";
                    dr["Termin3Text"] = "termin3Txt";
                    dr["Termin3Value"] = "termin3Va";
                    dr["Termin4Text"] = "termin4Txt";
                    dr["Termin4Value"] = "termin4Va";
                    dr["Termin5Text"] = "termin5Txt";
                    dr["Termin5Value"] = "termin5Va";

                    dt.Rows.Add(dr);

                    // Written with the schema inline, so a later ReadXml can rebuild the column
                    // types.
                    dt.WriteXml(zusatzLieferTermineFile, XmlWriteMode.WriteSchema);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("zusatzLieferTermineFile: " + zusatzLieferTermineFile + ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Repeats only the first step of CheckOrdersFile: it creates an empty order dataset file
        /// from the schema when none exists and leaves the other two files alone.
        /// </summary>
        public static void CheckOrdersFileAfterXMLImport()
        {
            try
            {
                if (!System.IO.File.Exists(DatasetFileName))
                {
                    FileStream fs = new FileStream(SchemaFileName, FileMode.Open, FileAccess.Read);
                    XmlTextReader txtr = new XmlTextReader(fs);
                    txtr.DtdProcessing = DtdProcessing.Prohibit;
                    AuftragsDataset = new DataSet();
                    AuftragsDataset.ReadXmlSchema(txtr);
                    txtr.Close();

                    FileStream fs2 = new FileStream(DatasetFileName, FileMode.Create, FileAccess.Write);
                    XmlTextWriter txtw = new XmlTextWriter(fs2, System.Text.Encoding.Unicode);
                    AuftragsDataset.WriteXml(txtw, XmlWriteMode.WriteSchema);
                    txtw.Close();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("DatasetFileName: " + DatasetFileName + ex.Message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        #endregion
    }
}
