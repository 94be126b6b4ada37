/*
 * Keeps one shared Jet OLE DB connection to a customer's .mdb file, a typed DataSet and its table
 * adapters, and builds the SQL text for the article searches of the order screens. Connect or
 * ConnectNew opens the connection and hands it to the adapters. Load, LoadSettingsAndTexts and
 * LoadKundenTexte then fill the DataSet tables through those adapters, and Disconnect closes the
 * connection and can free the adapters and the DataSet. The GetFilter and GetArtikel methods
 * assemble WHERE clauses from filter values, program settings read through Orders and the order's
 * extension rows. They then read the first column with a data reader or pass the text to
 * ExecuteLookupArtikel. Failures are mostly swallowed and turned into null, an empty result or an
 * unchanged state, so callers have to check what they get back.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using System.Data.OleDb;
using System.Data;
using System.Globalization;

using WinComeleo;
using WinComeleo.wincomeleoDataSetTableAdapters;
using System.Drawing.Printing;

namespace WinComeleo
{
    /// <summary>Datenbank verwalten (DataSet, DataTableAdapter)</summary>
    public static class Database
    {
        /// <summary>
        /// Typed DataSet shared by all Load methods and exposed through DataSource.
        /// Disconnect(true) disposes it and sets the field to null, and Load takes that null as the
        /// signal to create a new DataSet and new adapters.
        /// </summary>
        private static wincomeleoDataSet m_Dataset;
        /// <summary>
        /// The one connection that every adapter and every ad hoc query in this class works on. It
        /// is null before the first Connect and after Disconnect. ExecuteToTmpMdb temporarily
        /// points it at a second .mdb file and then restores the saved connection string.
        /// </summary>
        private static OleDbConnection m_DataConnection;

        /// <summary>
        /// Table adapters that fill the DataSet tables. Connect and ConnectNew assign
        /// m_DataConnection to them, so they read from whichever database file was connected last.
        /// </summary>
        private static ProduktbereicheTableAdapter m_Produktbereiche;
        private static LagerProduktbereicheTableAdapter m_LagerProduktbereiche;
        private static AuftragstexteTableAdapter m_Auftragstexte;
        private static LaenderTableAdapter m_Laender;
        private static PreislistenTableAdapter m_PreisListe;
        private static TextTableTableAdapter m_TextTable;
        private static SettingsTableAdapter m_Settings;
        private static KundenTexteTableAdapter m_KundenTexte;
        private static LanguageTableAdapter m_KundeLanguage;
        private static LieferKWTableAdapter m_LieferKW;
        private static LagerartikelTableAdapter m_LagerArtikels;

        /// <summary>
        /// Nesting counters. Disconnect raises both, and the Load methods raise m_InLoad, on entry
        /// and lower them again in a finally block. They therefore return to their previous value
        /// even when the work throws, and stay above zero only while such a method is running.
        /// </summary>
        private static int m_InLoad;
        private static int m_SelfChange;

        private static string m_UserId;
        private static string m_BrokerId;

        /// <summary>
        /// Runs once, before the first member of the class is used, so the DataSet and the adapters
        /// exist even before any connection does. The adapters get their connection only when
        /// Connect or ConnectNew assigns it.
        /// </summary>
        static Database()
        {
            m_Dataset = new wincomeleoDataSet();

            m_Produktbereiche = new ProduktbereicheTableAdapter();
            m_LagerProduktbereiche = new LagerProduktbereicheTableAdapter();
            m_Auftragstexte = new AuftragstexteTableAdapter();
            m_Laender = new LaenderTableAdapter();
            m_PreisListe = new PreislistenTableAdapter();
            m_TextTable = new TextTableTableAdapter();
            m_Settings = new SettingsTableAdapter();
            m_KundenTexte = new KundenTexteTableAdapter();
            m_KundeLanguage = new LanguageTableAdapter();
            m_LieferKW = new LieferKWTableAdapter();
            m_LagerArtikels = new LagerartikelTableAdapter();

            // Both ids start as empty strings rather than null and change only through the UserId
            // and BrokerId setters.
            m_UserId = "";
            m_BrokerId = "";

            // Both counters start at zero, meaning no load or disconnect is in progress.
            m_InLoad = 0;
            m_SelfChange = 0;
        }

        /// <summary>Benutzer-Id</summary>
        public static string UserId
        {
            get { return m_UserId; }
            set { m_UserId = value; }
        }

        /// <summary>Broker-Id</summary>
        public static string BrokerId
        {
            get { return m_BrokerId; }
            set { m_BrokerId = value; }
        }

        /// <summary>DataSet</summary>
        public static wincomeleoDataSet DataSource
        {
            // Returns the current DataSet. After Disconnect(true) this is null until the next Load
            // creates a new instance, and a reference taken earlier still points at the disposed
            // object.
            get { return m_Dataset; }
        }

        /// <summary>Datenbank verbinden</summary>
        /// <param name="dbname">Datenbankname</param>
        public static void Connect(string dbname)
        {
            // Closes and disposes any previous connection first, so the class never holds more
            // than one. The adapters and the DataSet survive because freedb is false here.
            Database.Disconnect(false);

            // The file lies in the roaming application-data folder under winCOMELEO\winCOMELEO and
            // is named after Orders.Kunde with an .mdb extension. For a customer Muster the path
            // ends in winCOMELEO\winCOMELEO\Muster.mdb.
            string dbs = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO") + "\\" + Orders.Kunde + ".mdb";

            // OleDbConnectionStringBuilder quotes the path when needed, so spaces or semicolons in
            // the folder path cannot break the connection string. The Jet 4.0 provider reads .mdb
            // files.
            dbs = new OleDbConnectionStringBuilder() { Provider = "Microsoft.Jet.OLEDB.4.0", DataSource = dbs }.ConnectionString;

            m_DataConnection = new OleDbConnection(dbs);
            // A failing Open, for example because the file is missing, is ignored. The connection
            // object still exists but stays closed, so a later CheckDBSate throws and the query
            // helpers try to open it again on their own.
            try
            {
                m_DataConnection.Open();
            }
            catch { }

            // Every adapter gets the same connection object, so closing it or changing its
            // connection string affects all of them at once.
            m_LagerArtikels.Connection = m_DataConnection;
            m_Produktbereiche.Connection = m_DataConnection;
            m_LagerProduktbereiche.Connection = m_DataConnection;
            m_Auftragstexte.Connection = m_DataConnection;
            m_Laender.Connection = m_DataConnection;
            m_PreisListe.Connection = m_DataConnection;
            m_TextTable.Connection = m_DataConnection;
            m_Settings.Connection = m_DataConnection;
            m_KundenTexte.Connection = m_DataConnection;
            m_LieferKW.Connection = m_DataConnection;
        }
        /// <summary>Datenbank verbinden</summary>
        /// <param name="strKundenname">Kundenname</param>
        public static void ConnectNew(string strKundenname)
        {
            // Same steps as Connect, except that the file name comes from strKundenname instead of
            // Orders.Kunde. ExecuteToTmpMdb calls this with the customer name prefixed by two
            // underscores to reach a companion database file.
            Database.Disconnect(false);

            string dbs = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO") + "\\" + strKundenname + ".mdb";

            dbs = new OleDbConnectionStringBuilder() { Provider = "Microsoft.Jet.OLEDB.4.0", DataSource = dbs }.ConnectionString;

            m_DataConnection = new OleDbConnection(dbs);
            try
            {
                m_DataConnection.Open();
            }
            catch { }

            // The adapters are switched to this new connection as well. After ExecuteToTmpMdb has
            // connected through here, the adapters read from the underscore-prefixed database
            // until the next Connect.
            m_LagerArtikels.Connection = m_DataConnection;
            m_Produktbereiche.Connection = m_DataConnection;
            m_LagerProduktbereiche.Connection = m_DataConnection;
            m_Auftragstexte.Connection = m_DataConnection;
            m_Laender.Connection = m_DataConnection;
            m_PreisListe.Connection = m_DataConnection;
            m_TextTable.Connection = m_DataConnection;
            m_Settings.Connection = m_DataConnection;
            m_KundenTexte.Connection = m_DataConnection;
            m_LieferKW.Connection = m_DataConnection;
        }
        /// <summary>Datenbank trennen</summary>
        public static void Disconnect(bool freedb)
        {
            // Both counters are raised before anything is torn down and lowered in the finally
            // block, so they are nonzero exactly while the teardown runs.
            m_SelfChange++;
            m_InLoad++;
            try
            {
                if (m_DataConnection != null)
                {
                    try
                    {
                        // Close is repeated until the state is Closed or Broken. A Broken
                        // connection is left as it is and disposed below. Any exception from Close
                        // is ignored, so Dispose and the reset to null still run.
                        while ((m_DataConnection.State != ConnectionState.Closed) && (m_DataConnection.State != ConnectionState.Broken))
                        {
                            m_DataConnection.Close();
                        }
                    }
                    catch { }
                    m_DataConnection.Dispose();
                    // Resetting the field to null makes CheckDBSate throw and makes the query
                    // helpers reconnect on their next call.
                    m_DataConnection = null;
                }
                // With freedb the DataSet and most adapters are disposed and m_Dataset becomes
                // null, which Load reads as the signal to create new instances. Until then the
                // adapter fields still hold the disposed objects.
                if (freedb)
                {
                    m_Produktbereiche.Dispose();
                    m_LagerProduktbereiche.Dispose();
                    m_Auftragstexte.Dispose();
                    m_LagerArtikels.Dispose();
                    m_Laender.Dispose();
                    m_PreisListe.Dispose();
                    m_TextTable.Dispose();
                    m_Settings.Dispose();
                    m_KundenTexte.Dispose();
                    // The DataSet is disposed after the adapters that fill it, and the field is
                    // cleared so DataSource reports null.
                    m_Dataset.Dispose();
                    m_Dataset = null;
                }
            }
            finally
            {
                m_SelfChange--;
                m_InLoad--;
            }
        }

        /// <summary>Daten laden</summary>
        public static void Load()
        {
            // m_InLoad stays raised for the whole fill and is lowered in the finally block even
            // when a fill throws.
            m_InLoad++;
            try
            {
                // CheckDBSate throws unless the connection is open. The empty catch below swallows
                // that exception, so Load does nothing at all on a closed, broken or missing
                // connection.
                CheckDBSate();
                // A freed DataSet is rebuilt together with the adapters for the tables filled
                // here. These new adapters get a connection only from a later Connect or
                // ConnectNew.
                if (m_Dataset == null)
                {
                    m_Dataset = new wincomeleoDataSet();

                    m_Produktbereiche = new ProduktbereicheTableAdapter();
                    m_LagerProduktbereiche = new LagerProduktbereicheTableAdapter();
                    m_Auftragstexte = new AuftragstexteTableAdapter();
                    m_LagerArtikels = new LagerartikelTableAdapter();
                    m_Laender = new LaenderTableAdapter();
                    m_PreisListe = new PreislistenTableAdapter();
                    m_LieferKW = new LieferKWTableAdapter();
                }
                // The fills run in this order inside one try block, so the first failing fill
                // skips all later ones. If the Laender fill throws, the Preislisten, Settings,
                // KundenTexte, LieferKW and Lagerartikel tables keep their previous rows.
                m_Produktbereiche.Fill(m_Dataset.Produktbereiche);
                m_LagerProduktbereiche.Fill(m_Dataset.LagerProduktbereiche);
                m_Auftragstexte.Fill(m_Dataset.Auftragstexte);
                m_Laender.Fill(m_Dataset.Laender);
                m_PreisListe.Fill(m_Dataset.Preislisten);
                m_Settings.Fill(m_Dataset.Settings);
                m_KundenTexte.Fill(m_Dataset.KundenTexte);
                m_LieferKW.Fill(m_Dataset.LieferKW);
                m_LagerArtikels.Fill(m_Dataset.Lagerartikel);
            }
            catch (Exception)
            {
            }
            finally
            {
                m_InLoad--;
            }
        }
        /// <summary>Einstellungen und Texte laden</summary>
        public static void LoadSettingsAndTexts()
        {
            m_InLoad++;
            try
            {
                // When the connection is not open, CheckDBSate throws into the catch. Neither
                // table is refilled and the method returns quietly, while the finally block still
                // lowers m_InLoad.
                CheckDBSate();
                if (m_Dataset == null)
                {
                    // Only the two adapters that this method uses are recreated when the DataSet
                    // has been freed.
                    m_TextTable = new TextTableTableAdapter();
                    m_Settings = new SettingsTableAdapter();
                }
                // TextTable is filled before Settings, so a failure in the first fill leaves
                // Settings unrefreshed as well. Load also fills the Settings table.
                m_TextTable.Fill(m_Dataset.TextTable);
                m_Settings.Fill(m_Dataset.Settings);
            }
            catch
            {
                return;
            }
            finally
            {
                m_InLoad--;
            }
        }
        /// <summary>Kundentexte laden</summary>
        public static void LoadKundenTexte()
        {
            m_InLoad++;
            try
            {
                // A connection that is not open ends the method silently through the catch, and
                // KundenTexte keeps its current rows.
                CheckDBSate();
                if (m_Dataset == null)
                {
                    m_KundenTexte = new KundenTexteTableAdapter();
                }
                // Fills the same KundenTexte table of the shared DataSet that Load fills.
                m_KundenTexte.Fill(m_Dataset.KundenTexte);
            }
            catch
            {
                return;
            }
            finally
            {
                m_InLoad--;
            }
        }
        /// <summary>Kundensprache laden</summary>
        public static void GetKundeLanguage()
        {
            m_InLoad++;
            try
            {
                // A connection that is not open leaves Orders.PrintLang unchanged.
                CheckDBSate();
                if (m_Dataset == null)
                {
                    m_KundeLanguage = new LanguageTableAdapter();
                }
                // The scalar from GetKundenLanguage is turned into text for Orders.PrintLang. If
                // the query throws or returns null, ToString cannot run, the exception is
                // swallowed and PrintLang keeps its old value.
                Orders.PrintLang = m_KundeLanguage.GetKundenLanguage().ToString();
            }
            catch
            {
                return;
            }
            finally
            {
                m_InLoad--;
            }
        }

        /// <summary>
        /// Turns every connection state except Open into an exception with a readable message. A
        /// null connection gives the no-database message, and Broken and Closed get their own
        /// messages. Any other state, such as Connecting, Executing or Fetching, gets the busy
        /// message. The Load methods in this class catch and discard these exceptions.
        /// </summary>
        private static void CheckDBSate()
        {
            if (m_DataConnection == null)
            {
                throw new Exception("There is no database connected to the application!");
            }
            string error = "";
            switch (m_DataConnection.State)
            {
                case ConnectionState.Broken:
                    error = "The connection to the database has been broken!";
                    break;
                case ConnectionState.Closed:
                    error = "The connection to the database has been closed!";
                    break;
                case ConnectionState.Open:
                    break;
                default:
                    error = "The connection to the database is busy!";
                    break;
            }

            // An empty error string means the state was Open, and the method returns normally.
            if (error != "")
            {
                throw new Exception(error);
            }
        }

        /// <summary>Datum für SQL formatieren</summary>
        private static string SQLDate(DateTime d)
        {
            // Builds a Jet date literal between # signs from the numeric year, month and day, so
            // the current culture has no effect and the time of day is dropped. Year 7, month 3,
            // day 9 becomes #0007-03-09#.
            return "#" + d.Year.ToString("0000") + "-" + d.Month.ToString("00") + "-" + d.Day.ToString("00") + "#";
        }

        /// <summary>Textwert für SQL maskieren</summary>
        private static string SQLText(string value)
        {
            // Doubles each single quote so the value can sit inside a quoted Jet string literal:
            // it's becomes it''s. A null value comes back as null, and concatenating null into a
            // query string adds nothing, which gives an empty literal.
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>Werte für Filter 1 auslesen</summary>
        /// <returns>Filterwerte</returns>
        public static string[] GetFilter1(int nProduktbereichID, Utils.AuftragsArt nAuftragsart, string nKopfterminText, DateTime nTerminAb, DateTime nTerminBis, int mAuftragsID)
        {
            // Collects the distinct values as one '@'-joined string and splits it at the end. It
            // returns null when the query fails.
            string result = string.Empty;
            string strCmd = "";

            // First pass. With the TerminTimeframed marker and the KopfTerminAbFilter setting on,
            // only articles whose LfzAb is on or before nTerminAb count. An nProduktbereichID
            // above -1 selects distinct ProduktbereichText within that product area; otherwise
            // distinct Suchfilter1 is selected. Both are aliased as ProduktbereichText, so callers
            // read the same column name either way.
            if ((nKopfterminText == "TerminTimeframed") && ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter)))
            {
                if (nProduktbereichID > -1)
                {
                    strCmd = "SELECT DISTINCT(Artikel.ProduktbereichText) AS ProduktbereichText FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ")";
                }
                else
                {
                    strCmd = "SELECT DISTINCT(Artikel.Suchfilter1) AS ProduktbereichText FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ")";
                }
            }
            else
            {
                if (nProduktbereichID > -1)
                {
                    strCmd = "SELECT DISTINCT(Artikel.ProduktbereichText) AS ProduktbereichText FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString();
                }
                else
                {
                    strCmd = "SELECT DISTINCT(Artikel.Suchfilter1) AS ProduktbereichText FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString();
                }
            }

            // Second pass. It replaces the query only for TerminTimeframed with the setting off,
            // keeping articles whose delivery window overlaps the order window. With LfzAb..LfzBis
            // of 10..20 and nTerminAb..nTerminBis of 15..25, both 10 <= 25 and 20 >= 15 hold, so
            // the article counts. A window of 26..30 fails the first test.
            if (nKopfterminText == "TerminTimeframed")
            {
                if ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter))
                {
                }
                else
                {
                    if (nProduktbereichID > -1)
                    {
                        strCmd = "SELECT DISTINCT(Artikel.ProduktbereichText) AS ProduktbereichText FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString() + " AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " )";
                    }
                    else
                    {
                        strCmd = "SELECT DISTINCT(Artikel.Suchfilter1) AS ProduktbereichText FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " )";
                    }
                }
            }

            OleDbConnection oConn;
            OleDbCommand oComm;
            OleDbDataReader oDr;
            // The reconnect goes through Connect, which builds the file path from Orders.Kunde in
            // the application-data folder. Afterwards the shared connection is used directly and
            // opened only if it is not open yet.
            if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
            {
                Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
            }
            oConn = m_DataConnection;
            oComm = new OleDbCommand(strCmd, oConn);
            oComm.CommandType = CommandType.Text;

            try
            {
                if (oConn.State != ConnectionState.Open)
                {
                    oConn.Open();
                }
                // Each row's first column is appended followed by '@', so the string ends with a
                // separator whenever at least one row came back. A DBNull value becomes an empty
                // entry.
                oDr = oComm.ExecuteReader();
                while (oDr.Read())
                    result += oDr[0].ToString() + '@';
            }
            catch (Exception e444)
            {
                // Any failure, whether opening the connection or running the SQL, is shown to the
                // user in a message box and reported to the caller as null.
                MessageBox.Show(e444.Message);
                return null;
            }

            // The split keeps the trailing empty piece. Rows A and B give A@B@ and the array {A,
            // B, ""}, and no rows give a one-element array holding "". A value that itself
            // contains '@' is split into several entries.
            string[] arFilter1 = result.Split('@');
            return arFilter1;
        }
        /// <summary>
        /// Returns the distinct Suchfilter2 values for the second filter list. They are narrowed by
        /// the product area when nProduktbereichID is above -1 and otherwise by the chosen Filter1
        /// value. The result format and the null-on-error rule are the same as in GetFilter1.
        /// </summary>
        public static string[] GetFilter2(int nProduktbereichID, Utils.AuftragsArt nAuftragsart, string Filter1, string nKopfterminText, DateTime nTerminAb, DateTime nTerminBis, int mAuftragsID)
        {
            string result = string.Empty;

            string strCmd = "";
            // Filter1 is quote-escaped once here. It is embedded only in the queries for the case
            // without a product area.
            Filter1 = SQLText(Filter1);

            // This method has only the LfzAb <= nTerminAb variant. With TerminTimeframed and the
            // setting off, the plain query without any date condition is used.
            if ((nKopfterminText == "TerminTimeframed") && ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter)))
            {
                if (nProduktbereichID > -1)
                {
                    strCmd = "SELECT DISTINCT(Suchfilter2) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ")";
                }
                else
                {
                    // This branch needs a non-null Filter1: SQLText passes null through, and
                    // ToString on it throws outside the try block, so the exception reaches the
                    // caller.
                    strCmd = "SELECT DISTINCT(Suchfilter2) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.Suchfilter1 = '" + Filter1.ToString() + "' AND (LfzAb <= " + SQLDate(nTerminAb) + ")";
                }
            }
            else
            {
                if (nProduktbereichID > -1)
                {
                    strCmd = "SELECT DISTINCT(Suchfilter2) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString();
                }
                else
                {
                    strCmd = "SELECT DISTINCT(Suchfilter2) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.Suchfilter1 = '" + Filter1.ToString() + "'";
                }
            }

            // Same reconnect rule as GetFilter1: Connect is used only when there is no connection
            // or its connection string is empty.
            if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
            {
                Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
            }
            OleDbConnection oConn = m_DataConnection;
            OleDbCommand oComm = new OleDbCommand(strCmd, oConn);
            oComm.CommandType = CommandType.Text;
            try
            {
                if (oConn.State != ConnectionState.Open)
                {
                    oConn.Open();
                }
                // The reader runs on the shared connection, and only the first column,
                // Suchfilter2, is read from each row.
                OleDbDataReader oDr = oComm.ExecuteReader();
                while (oDr.Read())
                    result += oDr[0].ToString() + '@';
            }
            catch (Exception e444)
            {
                MessageBox.Show(e444.Message);
                return null;
            }
            // Same '@' join and split as in GetFilter1, including the trailing empty entry.
            string[] arFilter2 = result.Split('@');
            return arFilter2;
        }
        /// <summary>
        /// Returns the distinct Suchfilter3 values for the third filter list. Every query matches
        /// Filter2, and Filter1 is also matched when no product area is given.
        /// </summary>
        public static string[] GetFilter3(int nProduktbereichID, Utils.AuftragsArt nAuftragsart, string Filter1, string Filter2, string nKopfterminText, DateTime nTerminAb, DateTime nTerminBis, int mAuftragsID)
        {
            string result = string.Empty;
            string strCmd = "";
            // Both filter values are escaped before they go between quotes. A null value survives
            // SQLText and appears as an empty literal.
            Filter1 = SQLText(Filter1);
            Filter2 = SQLText(Filter2);

            // The first block only decides the query for TerminTimeframed with KopfTerminAbFilter
            // on. For every other combination, the second block below assigns strCmd again.
            if ((nKopfterminText == "TerminTimeframed") && ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter)))
            {
                if (nProduktbereichID > -1)
                {
                    strCmd = "SELECT DISTINCT(Suchfilter3) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString() + " AND Suchfilter2 = '" + Filter2 + "' AND (LfzAb <= " + SQLDate(nTerminAb) + ")";
                }
                else
                {
                    strCmd = "SELECT DISTINCT(Suchfilter3) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.Suchfilter1 = '" + Filter1 + "' AND Suchfilter2 = '" + Filter2 + "' AND (LfzAb <= " + SQLDate(nTerminAb) + ")";
                }
            }
            else
            {
                if (nProduktbereichID > -1)
                {
                    strCmd = "SELECT DISTINCT(Suchfilter3) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString() + " AND Suchfilter2 = '" + Filter2 + "'";
                }
                else
                {
                    strCmd = "SELECT DISTINCT(Suchfilter3) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.Suchfilter1 = '" + Filter1 + "' AND Suchfilter2 = '" + Filter2 + "'";
                }
            }

            // TerminTimeframed with the setting off uses the overlap test LfzAb <= nTerminBis AND
            // LfzBis >= nTerminAb. Any other marker text rebuilds the query without a date
            // condition, the same text the first block produced.
            if ((nKopfterminText == "TerminTimeframed") && !(bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter))
            {
                if (nProduktbereichID > -1)
                {
                    strCmd = "SELECT DISTINCT(Suchfilter3) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString() + " AND Suchfilter2 = '" + Filter2 + "' AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " )";
                }
                else
                {
                    strCmd = "SELECT DISTINCT(Suchfilter3) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.Suchfilter1 = '" + Filter1 + "' AND Suchfilter2 = '" + Filter2 + "' AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " )";
                }
            }
            else if (nKopfterminText != "TerminTimeframed")
            {
                if (nProduktbereichID > -1)
                {
                    strCmd = "SELECT DISTINCT(Suchfilter3) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.ProduktbereichID = " + nProduktbereichID.ToString() + " AND Suchfilter2 = '" + Filter2 + "'";
                }
                else
                {
                    strCmd = "SELECT DISTINCT(Suchfilter3) FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND Artikel.Suchfilter1 = '" + Filter1 + "' AND Suchfilter2 = '" + Filter2 + "'";
                }
            }

            // Reconnects only when the shared connection is missing or has no connection string.
            // An existing but closed connection is reopened inside the try block.
            if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
            {
                Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
            }
            OleDbConnection oConn = m_DataConnection;
            OleDbCommand oComm = new OleDbCommand(strCmd, oConn);
            oComm.CommandType = CommandType.Text;
            try
            {
                if (oConn.State != ConnectionState.Open)
                {
                    oConn.Open();
                }
                OleDbDataReader oDr = oComm.ExecuteReader();
                while (oDr.Read())
                    result += oDr[0].ToString() + '@';
            }
            catch (Exception e444)
            {
                MessageBox.Show(e444.Message);
                return null;
            }
            // A failed query has already returned null. The same trailing-empty-entry split as in
            // the other filter lists applies.
            string[] arFilter3 = result.Split('@');
            return arFilter3;
        }
        /// <summary>Infos eines Lagerartikels auslesen</summary>
        /// <returns>Infos des Lagerartikels</returns>
        public static DataSet GetEinLagerartikel(string Artikel, Utils.AuftragsArt auftragsArt)
        {
            // The article number is quote-escaped before it is placed between quotes in the WHERE
            // clause.
            Artikel = SQLText(Artikel);
            // VerfuegbarTotalMenge is the sum of the eighteen LA columns times LAAnzahlSortimente.
            // With LA01 = 2, LA02 = 1, the others 0 and LAAnzahlSortimente = 3, the result is
            // (2+1)*3 = 9. In Jet SQL a Null in any of these columns makes the whole expression
            // Null. Rows come ordered by Artikelgruppe, then Farbnummer.
            string strCmd = "SELECT *,(LA01+LA02+LA03+LA04+LA05+LA06+LA07+LA08+LA09+LA10+LA11+LA12+LA13+LA14+LA15+LA16+LA17+LA18)*LAAnzahlSortimente AS VerfuegbarTotalMenge FROM " + auftragsArt.ClientArtikelTable + " WHERE Artikel = '" + Artikel + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
            string tableName = "Artikel";

            // Returns null when the query fails; otherwise it returns a DataSet with one table
            // named Artikel.
            return Database.ExecuteLookupArtikel(tableName, strCmd);
        }
        /// <summary>Infos eines Lagerartikels auslesen</summary>
        /// <returns>Infos des Lagerartikels</returns>
        public static DataSet GetEinLagerartikel(string strArtikel, Utils.AuftragsArt auftragsArt, int iFarbnummer)
        {
            strArtikel = SQLText(strArtikel);
            // Same query limited to one Farbnummer. The number goes in unquoted, as an integer.
            string strCmd = "SELECT *,(LA01+LA02+LA03+LA04+LA05+LA06+LA07+LA08+LA09+LA10+LA11+LA12+LA13+LA14+LA15+LA16+LA17+LA18)*LAAnzahlSortimente AS VerfuegbarTotalMenge FROM " + auftragsArt.ClientArtikelTable + " WHERE Artikel = '" + strArtikel + "' AND VertreterID = " + Orders.VertreterID.ToString() + "AND Farbnummer = " + iFarbnummer + " ORDER BY Artikelgruppe, Farbnummer";
            string tableName = "Artikel";

            return Database.ExecuteLookupArtikel(tableName, strCmd);
        }
        /// <summary>Get LieferKW of an article by comparing Artikelgruppe, Farbnummer and Vertreter ID for current week or beyond in ArtikelLieferKW DB</summary>
        /// <returns>return LieferKW of an article or null</returns>
        public static DataSet GetArtikelLieferKW(string Artikelgruppe, int Farbnummer, bool haslieferkwtable, Utils.AuftragsArt auftragsArt, string Saison)
        {
            // Week numbers follow the de-DE calendar week rule with Monday as the first day,
            // whatever the user's culture is.
            CultureInfo oCI = new CultureInfo("de-DE");
            System.Globalization.Calendar oCal = oCI.Calendar;
            CalendarWeekRule oCWR = oCI.DateTimeFormat.CalendarWeekRule;
            DayOfWeek oFirstDOW = DayOfWeek.Monday;
            // The week number comes from today's date, and the year is today's calendar year.
            Int32 iCurrentWeek = oCal.GetWeekOfYear(DateTime.Today, oCWR, oFirstDOW);
            Int32 iCurrentYear = DateTime.Today.Year;
            // The key is the four-digit year followed by a two-digit week, so week 7 gives the
            // year followed by 07. The fixed width lets the later LieferKW >= comparisons work as
            // plain text comparisons.
            string strCurrentWeek = iCurrentYear.ToString("0000") + iCurrentWeek.ToString("00");
            Saison = SQLText(Saison);
            
            try
            {
                // Only the part before the first space is kept as the season code, so S1 extra
                // becomes S1. A null Saison makes Contains throw, and the catch turns it into an
                // empty string, which leaves the LIKE pattern as a bare %.
                if(Saison.Contains(" "))
                    Saison = Saison.Substring(0, Saison.IndexOf(" "));
            }
            catch (Exception) 
            {
                Saison = "";
            }
            
            // With UseSaisonInArtikelLieferKW on, the season code is put in front of the week key.
            // Season S1 then turns the key into S1 followed by year and week, which is compared
            // against LieferKW values that carry the same prefix.
            if ((bool)Orders.GetSettingString("UseSaisonInArtikelLieferKW", WinComeleo.Properties.Settings.Default.UseSaisonInArtikelLieferKW))
            {
                strCurrentWeek = Saison + strCurrentWeek;
            }

            // With haslieferkwtable false the ArtikelLieferKW table is read. When it is true, the
            // order type's article table is joined to LieferKW instead.
            if (!haslieferkwtable)
            {
                Artikelgruppe = SQLText(Artikelgruppe);
                // The Artikelgruppe value 0000 asks for the distinct delivery weeks of all
                // articles. The current-week limit and the season filter apply only when seasons
                // are used, and only in that case are representative or article filters left out
                // as well.
                if (Artikelgruppe == "0000")
                {
                    if ((bool)Orders.GetSettingString("UseSaisonInArtikelLieferKW", WinComeleo.Properties.Settings.Default.UseSaisonInArtikelLieferKW))
                    {
                        return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT DISTINCT LieferKW, LieferKWText From ArtikelLieferKW WHERE LieferKW >= '" + strCurrentWeek + "' AND LieferKW LIKE '" + Saison + "%'");
                    }
                    else
						return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT DISTINCT LieferKW, LieferKWText From ArtikelLieferKW");
                }
                else
                {
                    // isLieferKWFarbe adds Farbnummer to the match.
                    // UseArtikelInsteadOfArtikelgruppe compares the Artikel column instead of
                    // Artikelgruppe but still uses the Artikelgruppe parameter as the value. Every
                    // variant here is limited to Orders.VertreterID and to weeks from
                    // strCurrentWeek on, sorted by LieferKW.
                    if (Orders.isLieferKWFarbe)
                    {
                        if ((bool)Orders.GetSettingString("UseArtikelInsteadOfArtikelgruppe", WinComeleo.Properties.Settings.Default.UseArtikelInsteadOfArtikelgruppe))
                        {
							if ((bool)Orders.GetSettingString("UseSaisonInArtikelLieferKW", WinComeleo.Properties.Settings.Default.UseSaisonInArtikelLieferKW))
							{
								return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT * FROM ArtikelLieferKW WHERE Artikel = '" + Artikelgruppe + "' AND Farbnummer = " + Farbnummer.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKW >= '" + strCurrentWeek + "' AND LieferKW LIKE '" + Saison + "%' ORDER BY LieferKW");
							}
							else
							{
								return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT * FROM ArtikelLieferKW WHERE Artikel = '" + Artikelgruppe + "' AND Farbnummer = " + Farbnummer.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKW >= '" + strCurrentWeek + "' ORDER BY LieferKW");
							}
                        }
                        else
                        {
							if ((bool)Orders.GetSettingString("UseSaisonInArtikelLieferKW", WinComeleo.Properties.Settings.Default.UseSaisonInArtikelLieferKW))
							{
								return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT * FROM ArtikelLieferKW WHERE Artikelgruppe = '" + Artikelgruppe + "' AND Farbnummer = " + Farbnummer.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKW >= '" + strCurrentWeek + "' AND LieferKW LIKE '" + Saison + "%' ORDER BY LieferKW");
							}
							else
							{
								return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT * FROM ArtikelLieferKW WHERE Artikelgruppe = '" + Artikelgruppe + "' AND Farbnummer = " + Farbnummer.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKW >= '" + strCurrentWeek + "' ORDER BY LieferKW");
							}
                        }
                    }
                    else
                    {
                        if ((bool)Orders.GetSettingString("UseArtikelInsteadOfArtikelgruppe", WinComeleo.Properties.Settings.Default.UseArtikelInsteadOfArtikelgruppe))
                        {
							if ((bool)Orders.GetSettingString("UseSaisonInArtikelLieferKW", WinComeleo.Properties.Settings.Default.UseSaisonInArtikelLieferKW))
							{
								return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT * FROM ArtikelLieferKW WHERE Artikel = '" + Artikelgruppe + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKW >= '" + strCurrentWeek + "' AND LieferKW LIKE '" + Saison + "%' ORDER BY LieferKW");
							}
							else
							{
								return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT * FROM ArtikelLieferKW WHERE Artikel = '" + Artikelgruppe + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKW >= '" + strCurrentWeek + "' ORDER BY LieferKW");
							}
                        }
                        else
                        {
							if ((bool)Orders.GetSettingString("UseSaisonInArtikelLieferKW", WinComeleo.Properties.Settings.Default.UseSaisonInArtikelLieferKW))
							{
								return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT * FROM ArtikelLieferKW WHERE Artikelgruppe = '" + Artikelgruppe + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKW >= '" + strCurrentWeek + "' AND LieferKW LIKE '" + Saison + "%' ORDER BY LieferKW");
							}
							else
							{
								return Database.ExecuteLookupArtikel("ArtikelLieferKW", "SELECT * FROM ArtikelLieferKW WHERE Artikelgruppe = '" + Artikelgruppe + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKW >= '" + strCurrentWeek + "' ORDER BY LieferKW");
							}
                        }
                    }
                }
            }
            else
            {
                // Here Artikelgruppe is not escaped and becomes the whole WHERE condition, so the
                // caller must pass a complete Jet condition. The left join keeps article rows
                // without a matching LieferKW row, with null LieferKW and LieferKWText.
                return Database.ExecuteLookupArtikel("Artikel", "SELECT LieferKW, LieferKWText From " + auftragsArt.ClientArtikelTable + " a left join LieferKW b on a.LfzKW = b.LieferKW Where " + Artikelgruppe);
            }
        }
        /// <summary>Infos von Lagerartikel auslesen, je nach den 2 Filtern</summary>
        /// <returns>Artikelübersicht, je nach den 2 Filtern</returns>
        public static DataSet GetArtikelBy2Filtern(int ProduktbereichID, Utils.AuftragsArt nAuftragsart, string Filter1, string Filter2, string nKopfterminText, string nKopftermin, DateTime nTerminAb, DateTime nTerminBis, int mAuftragsID)
        {
            // Filter1 and Filter2 must be non-null, because Replace is called on them directly.
            // The Kopftermin values go through SQLText, which lets null pass.
            Filter1 = Filter1.Replace("'", "''");
            Filter2 = Filter2.Replace("'", "''");
            nKopfterminText = SQLText(nKopfterminText);
            nKopftermin = SQLText(nKopftermin);
            string strCmd = "";

            // The product area is ignored by forcing -1 unless the EinProdBerProAuftrag setting is
            // on. From here on, a ProduktbereichID above -1 means Filter1 is matched against
            // ProduktbereichText; otherwise it is matched against Suchfilter1.
            if (!Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.EinProdBerProAuftrag))
                ProduktbereichID = -1;

            // The query is chosen by the KopfTerminAbFilter setting first, then by whether the
            // order carries a KopfterminChecked extension set to true, then by the order type's
            // UseLfzKW value and the LieferKW settings. Every variant filters by Filter1, Filter2
            // and Orders.VertreterID and sorts by Artikelgruppe and Farbnummer.
            if ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter))
            {
                // Looks up the order's KopfterminChecked row in the in-memory
                // Auftragserweiterungen table and reads only the first match. A missing row counts
                // as unchecked. Convert.ToBoolean accepts True or False in any letter case and
                // throws for any other text.
                DataRow[] drKopfterminTimeFrame = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + mAuftragsID.ToString() + " AND ErweiterungsName = 'KopfterminChecked'");
                if ((drKopfterminTimeFrame != null) && (drKopfterminTimeFrame.Length > 0) && (Convert.ToBoolean(drKopfterminTimeFrame[0]["ErweiterungsWert"].ToString())))
                {
                    // When UseLfzKW equals 2 and EnableLieferKWUsing is off, ArtikelLieferKW is
                    // joined and its LieferKWText must equal nKopfterminText. The join also
                    // matches Farbnummer when isLieferKWFarbe is set and AuftragsArtID when
                    // UseAuftragsartIDinLieferKW is set. An article with several matching
                    // ArtikelLieferKW rows appears once per row.
                    if (nAuftragsart.UseLfzKW == 2)
                    {
                        if (!(bool)Orders.GetSettingString("EnableLieferKWUsing", WinComeleo.Properties.Settings.Default.EnableLieferKWUsing))
                        {
                            if (Orders.isLieferKWFarbe)
                            {
                                if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", WinComeleo.Properties.Settings.Default.UseAuftragsartIDinLieferKW))
                                {
                                    if (ProduktbereichID > -1)
                                    {
                                        // The filter values are trimmed inside the SQL text, so a
                                        // Filter2 of " Hose " matches Hose. AuftragsArtID is
                                        // inserted as a bare number.
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + ") WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                    else
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe  AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + ") WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                }
                                else
                                {
                                    if (ProduktbereichID > -1)
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer) WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                    else
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe  AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer) WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                }
                            }
                            else
                            {
                                if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", WinComeleo.Properties.Settings.Default.UseAuftragsartIDinLieferKW))
                                {
                                    if (ProduktbereichID > -1)
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + " WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                    else
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + " WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                }
                                else
                                {
                                    if (ProduktbereichID > -1)
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                    else
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                }
                            }
                        }
                        else
                        {
                            // With EnableLieferKWUsing on, or with any other UseLfzKW value below,
                            // no join is made and only LfzAb on or before nTerminAb is required.
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                            }
                        }
                    }
                    else
                    {
                        if (ProduktbereichID > -1)
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                        }
                        else
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                        }
                    }
                }
                else
                {
                    // For an unchecked order with a Kopftermin text and UseLfzKW 2,
                    // EnableLieferKWUsing compares LfzKW <= nKopftermin as text. Without that
                    // setting, the ArtikelLieferKW join only requires that some delivery week row
                    // exists, without comparing LieferKWText.
                    if ((nKopfterminText.Length > 0) && (nAuftragsart.UseLfzKW == 2))
                    {
                        if ((bool)Orders.GetSettingString("EnableLieferKWUsing", WinComeleo.Properties.Settings.Default.EnableLieferKWUsing))
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else if (Orders.isLieferKWFarbe)
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer) WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe  AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer) WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                    }
                    else
                    {
                        // With no Kopftermin text or another UseLfzKW value, only the filters and
                        // the representative restrict the result, without any date condition.
                        if (ProduktbereichID > -1)
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                        }
                        else
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                        }
                    }
                }
            }
            else
            {
                // With KopfTerminAbFilter off, a checked order uses the overlap test between the
                // article's LfzAb..LfzBis window and nTerminAb..nTerminBis. An unchecked order has
                // no date condition.
                DataRow[] drKopfterminTimeFrame = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + mAuftragsID.ToString() + " AND ErweiterungsName = 'KopfterminChecked'");
                if ((drKopfterminTimeFrame != null) && (drKopfterminTimeFrame.Length > 0) && (Convert.ToBoolean(drKopfterminTimeFrame[0]["ErweiterungsWert"].ToString())))
                {
                    if (ProduktbereichID > -1)
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " ) ORDER BY Artikelgruppe, Farbnummer";
                    }
                    else
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " ) ORDER BY Artikelgruppe, Farbnummer";
                    }
                }
                else
                {
                    if (ProduktbereichID > -1)
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                    }
                    else
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1  = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                    }
                }
            }
            // Returns null on any query failure; otherwise it returns a DataSet whose table is
            // named Artikel.
            return Database.ExecuteLookupArtikel("Artikel", strCmd);
        }
        /// <summary>Infos von Lagerartikel auslesen, je nach den 3 Filtern</summary>
        /// <returns>Artikelübersicht, je nach den 3 Filtern</returns>
        public static DataSet GetArtikelBy3Filtern(int ProduktbereichID, Utils.AuftragsArt nAuftragsart, string Filter1, string Filter2, string Filter3, string nKopfterminText, string nKopftermin, DateTime nTerminAb, DateTime nTerminBis, int mAuftragsID)
        {
            // Same preconditions and decision tree as GetArtikelBy2Filtern, with Suchfilter3 =
            // Filter3 added to every variant. Filter3 must also be non-null.
            Filter1 = Filter1.Replace("'", "''");
            Filter2 = Filter2.Replace("'", "''");
            Filter3 = Filter3.Replace("'", "''");
            nKopfterminText = SQLText(nKopfterminText);
            nKopftermin = SQLText(nKopftermin);
            string strCmd = "";

            if (!Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.EinProdBerProAuftrag))
                ProduktbereichID = -1;

            if ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter))
            {
                // The Select filter is built from the integer mAuftragsID and the fixed name
                // KopfterminChecked, so no quoting of user text is involved.
                DataRow[] drKopfterminTimeFrame = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + mAuftragsID.ToString() + " AND ErweiterungsName = 'KopfterminChecked'");
                if ((drKopfterminTimeFrame != null) && (drKopfterminTimeFrame.Length > 0) && (Convert.ToBoolean(drKopfterminTimeFrame[0]["ErweiterungsWert"].ToString())))
                {
                    if (nAuftragsart.UseLfzKW == 2)
                    {
                        if (!(bool)Orders.GetSettingString("EnableLieferKWUsing", WinComeleo.Properties.Settings.Default.EnableLieferKWUsing))
                        {
                            if (Orders.isLieferKWFarbe)
                            {
                                // UseAuftragsartIDinLieferKW narrows the joined delivery weeks to
                                // rows of this order type's AuftragsArtID.
                                if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", WinComeleo.Properties.Settings.Default.UseAuftragsartIDinLieferKW))
                                {
                                    if (ProduktbereichID > -1)
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + ") WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                    else
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + ") WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                }
                                else
                                {
                                    if (ProduktbereichID > -1)
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                    else
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                }
                            }
                            else if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", WinComeleo.Properties.Settings.Default.UseAuftragsartIDinLieferKW))
                            {
                                if (ProduktbereichID > -1)
                                {
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + " WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                }
                                else
                                {
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + " WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                }
                            }
                            else
                            {
                                if (ProduktbereichID > -1)
                                {
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                }
                                else
                                {
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                }
                            }
                        }
                        else
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                            }
                        }
                    }
                    else
                    {
                        if (ProduktbereichID > -1)
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                        }
                        else
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                        }
                    }
                }
                else
                {
                    // nKopfterminText is the escaped value, and an empty marker skips the
                    // delivery-week branches entirely.
                    if ((nKopfterminText.Length > 0) && (nAuftragsart.UseLfzKW == 2))
                    {
                        // EnableLieferKWUsing compares the article's own LfzKW text with
                        // nKopftermin instead of joining ArtikelLieferKW.
                        if ((bool)Orders.GetSettingString("EnableLieferKWUsing", WinComeleo.Properties.Settings.Default.EnableLieferKWUsing))
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else if (Orders.isLieferKWFarbe)
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                    }
                    else
                    {
                        if (ProduktbereichID > -1)
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                        }
                        else
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                        }
                    }
                }
            }
            else
            {
                // With KopfTerminAbFilter off, the extension row only decides between the overlap
                // test and no date condition.
                DataRow[] drKopfterminTimeFrame = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + mAuftragsID.ToString() + " AND ErweiterungsName = 'KopfterminChecked'");
                if ((drKopfterminTimeFrame != null) && (drKopfterminTimeFrame.Length > 0) && (Convert.ToBoolean(drKopfterminTimeFrame[0]["ErweiterungsWert"].ToString())))
                {
                    if (ProduktbereichID > -1)
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " ) ORDER BY Artikelgruppe, Farbnummer";
                    }
                    else
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " ) ORDER BY Artikelgruppe, Farbnummer";
                    }
                }
                else
                {
                    if (ProduktbereichID > -1)
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichText = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                    }
                    else
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Suchfilter1 = '" + Filter1.Trim() + "' AND Suchfilter2 = '" + Filter2.Trim() + "' AND Suchfilter3 = '" + Filter3.Trim() + "' AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                    }
                }
            }
            // The result uses the same Artikel table name as the other article searches, so
            // callers can treat them alike.
            return Database.ExecuteLookupArtikel("Artikel", strCmd);
        }
        /// <summary>Infos von 1 Artikelgruppe des Lagerartikels auslesen</summary>
        /// <returns>Artikelliste</returns>
        public static DataSet GetArtikelByArtikelgruppe(Utils.AuftragsArt nAuftragsart, string Artikelgruppe, int ProduktbereichID, string nKopfterminText, string nKopftermin, DateTime nTerminAb, DateTime nTerminBis, int KundenID, int mAuftragsID)
        {
            string strCmd = "";
            // Artikelgruppe must be non-null, because its Length is read below. An empty string
            // drops the prefix condition and returns every matching article of the representative.
            Artikelgruppe = SQLText(Artikelgruppe);
            nKopfterminText = SQLText(nKopfterminText);
            nKopftermin = SQLText(nKopftermin);

            if (!Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.EinProdBerProAuftrag))
                ProduktbereichID = -1;

            if ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter))
            {
                DataRow[] drKopfterminTimeFrame = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + mAuftragsID.ToString() + " AND ErweiterungsName = 'KopfterminChecked'");
                if ((drKopfterminTimeFrame != null) && (drKopfterminTimeFrame.Length > 0) && (Convert.ToBoolean(drKopfterminTimeFrame[0]["ErweiterungsWert"].ToString())))
                {
                    if (ProduktbereichID > -1)
                    {
                        // The WHERE clause is built in pieces. The optional LIKE prefix ends with
                        // AND so the mandatory conditions can follow. An Artikelgruppe of 12
                        // matches 12, 120 and 12A.
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                        if (Artikelgruppe.Length != 0)
                        {
                            strCmd += "Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                        }
                        strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                    }
                    else
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                        if (Artikelgruppe.Length != 0)
                        {
                            strCmd += "Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                        }
                        strCmd += "VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                    }
                }
                else
                {
                    // In this method, only the path with EnableLieferKWUsing off and
                    // isLieferKWFarbe off compares LieferKWText with nKopfterminText. The
                    // isLieferKWFarbe join only requires a matching delivery week row.
                    if ((nKopfterminText.Length > 0) && (nAuftragsart.UseLfzKW == 2))
                    {
                        if ((bool)Orders.GetSettingString("EnableLieferKWUsing", WinComeleo.Properties.Settings.Default.EnableLieferKWUsing))
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                                if (Artikelgruppe.Length != 0)
                                {
                                    strCmd += "Artikel.Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                                }
                                strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                                if (Artikelgruppe.Length != 0)
                                {
                                    strCmd += "Artikel.Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                                }
                                strCmd += "Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else if (Orders.isLieferKWFarbe)
                        {
                            if (ProduktbereichID > -1)
                            {
                                // UseAuftragsartIDinLieferKW adds the order type's AuftragsArtID
                                // to the join condition. Otherwise both joins are identical.
                                if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", WinComeleo.Properties.Settings.Default.UseAuftragsartIDinLieferKW))
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + ") WHERE ";
                                else
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE ";
                                if (Artikelgruppe.Length != 0)
                                {
                                    strCmd += "Artikel.Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                                }
                                strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", WinComeleo.Properties.Settings.Default.UseAuftragsartIDinLieferKW))
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + ") WHERE ";
                                else
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE ";
                                if (Artikelgruppe.Length != 0)
                                {
                                    strCmd += "Artikel.Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                                }
                                strCmd += "Artikel.VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON  ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE ";
                                if (Artikelgruppe.Length != 0)
                                {
                                    strCmd += "Artikel.Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                                }
                                // VertreterID is required on both tables, and the join already
                                // makes the two equal.
                                strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND ArtikelLieferKW.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON  ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE ";
                                if (Artikelgruppe.Length != 0)
                                {
                                    strCmd += "Artikel.Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                                }
                                strCmd += "Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND ArtikelLieferKW.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                    }
                    else
                    {
                        if (ProduktbereichID > -1)
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                            if (Artikelgruppe.Length != 0)
                            {
                                strCmd += "Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                            }
                            strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                        }
                        else
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                            if (Artikelgruppe.Length != 0)
                            {
                                strCmd += "Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                            }
                            strCmd += "VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                        }
                    }
                }
            }
            else
            {
                // With KopfTerminAbFilter off there is no extension lookup here. The article's
                // LfzAb..LfzBis window must contain nTerminAb itself, so a window of 10..20
                // accepts 15 and rejects 21.
                if (ProduktbereichID > -1)
                {
                    strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                    if (Artikelgruppe.Length != 0)
                    {
                        strCmd += "Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                    }
                    strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND LfzAb <= " + SQLDate(nTerminAb) + " AND LfzBis >=" + SQLDate(nTerminAb) + " ORDER BY Artikelgruppe, Farbnummer";
                }
                else
                {
                    strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                    if (Artikelgruppe.Length != 0)
                    {
                        strCmd += "Artikelgruppe LIKE '" + Artikelgruppe + "%' AND ";
                    }
                    strCmd += "VertreterID = " + Orders.VertreterID.ToString() + " AND LfzAb <= " + SQLDate(nTerminAb) + " AND LfzBis >=" + SQLDate(nTerminAb) + " ORDER BY Artikelgruppe, Farbnummer";
                }
            }
            // Returns null when the query fails.
            return Database.ExecuteLookupArtikel("Artikel", strCmd);
        }
        /// <summary>Artikel nach freier Bedingung auslesen</summary>
        /// <returns>Artikelliste</returns>
        public static DataSet GetArtikelByArtikelID(Utils.AuftragsArt nAuftragsart, string strWhere, int ProduktbereichID, string nKopfterminText, string nKopftermin, DateTime nTerminAb, DateTime nTerminBis, int KundenID, int mAuftragsID)
        {
            // strWhere is inserted verbatim and without escaping as a leading condition followed
            // by AND. It must be a complete Jet condition, may refer to the Artikel alias and must
            // be non-null, since its Length is read. An empty string adds nothing.
            string strCmd = "";
            nKopfterminText = SQLText(nKopfterminText);
            nKopftermin = SQLText(nKopftermin);

            if (!Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.EinProdBerProAuftrag))
                ProduktbereichID = -1;

            if ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter))
            {
                DataRow[] drKopfterminTimeFrame = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + mAuftragsID.ToString() + " AND ErweiterungsName = 'KopfterminChecked'");
                if ((drKopfterminTimeFrame != null) && (drKopfterminTimeFrame.Length > 0) && (Convert.ToBoolean(drKopfterminTimeFrame[0]["ErweiterungsWert"].ToString())))
                {
                    if (ProduktbereichID > -1)
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                        if (strWhere.Length != 0)
                        {
                            strCmd += strWhere + " AND ";
                        }
                        strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                    }
                    else
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                        if (strWhere.Length != 0)
                        {
                            strCmd += strWhere + " AND ";
                        }
                        strCmd += "VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ORDER BY Artikelgruppe, Farbnummer";
                    }
                }
                else
                {
                    // Unlike GetArtikelByArtikelgruppe, the isLieferKWFarbe join here also
                    // requires LieferKWText to equal nKopfterminText.
                    if ((nKopfterminText.Length > 0) && (nAuftragsart.UseLfzKW == 2))
                    {
                        if ((bool)Orders.GetSettingString("EnableLieferKWUsing", WinComeleo.Properties.Settings.Default.EnableLieferKWUsing))
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                                if (strWhere.Length != 0)
                                {
                                    strCmd += strWhere + " AND ";
                                }
                                strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                // This variant selects * rather than Artikel.*. Without a join,
                                // both return the same columns.
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                                if (strWhere.Length != 0)
                                {
                                    strCmd += strWhere + " AND ";
                                }
                                strCmd += "Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else if (Orders.isLieferKWFarbe)
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE ";
                                if (strWhere.Length != 0)
                                {
                                    strCmd += strWhere + " AND ";
                                }
                                strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE ";
                                if (strWhere.Length != 0)
                                {
                                    strCmd += strWhere + " AND ";
                                }
                                strCmd += "Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON  ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE ";
                                if (strWhere.Length != 0)
                                {
                                    strCmd += strWhere + " AND ";
                                }
                                strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND ArtikelLieferKW.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON  ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE ";
                                if (strWhere.Length != 0)
                                {
                                    strCmd += strWhere + " AND ";
                                }
                                strCmd += "Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND ArtikelLieferKW.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                    }
                    else
                    {
                        if (ProduktbereichID > -1)
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                            if (strWhere.Length != 0)
                            {
                                strCmd += strWhere + " AND ";
                            }
                            strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                        }
                        else
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                            if (strWhere.Length != 0)
                            {
                                strCmd += strWhere + " AND ";
                            }
                            strCmd += "VertreterID = " + Orders.VertreterID.ToString() + " ORDER BY Artikelgruppe, Farbnummer";
                        }
                    }
                }
            }
            else
            {
                // As in GetArtikelByArtikelgruppe, nTerminAb must fall inside the article's
                // LfzAb..LfzBis window.
                if (ProduktbereichID > -1)
                {
                    strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                    if (strWhere.Length != 0)
                    {
                        strCmd += strWhere + " AND ";
                    }
                    strCmd += "ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND LfzAb <= " + SQLDate(nTerminAb) + " AND LfzBis >=" + SQLDate(nTerminAb) + " ORDER BY Artikelgruppe, Farbnummer";
                }
                else
                {
                    strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ";
                    if (strWhere.Length != 0)
                    {
                        strCmd += strWhere + " AND ";
                    }
                    strCmd += "VertreterID = " + Orders.VertreterID.ToString() + " AND LfzAb <= " + SQLDate(nTerminAb) + " AND LfzBis >=" + SQLDate(nTerminAb) + " ORDER BY Artikelgruppe, Farbnummer";
                }
            }
            return Database.ExecuteLookupArtikel("Artikel", strCmd);
        }
        /// <summary>Kunden-Artikelnummern laden</summary>
        /// <returns>Artikeldaten</returns>
        public static DataSet getKundenartikelFromDB(int iVerbandsID)
        {
            // Returns an empty DataSet, not null, when anything fails.
            DataSet dsArtikel = new DataSet();
            try
            {
                // The id is written between quotes, so it is compared as text against
                // KundenReferenzID.
                string strCmd = "SELECT * FROM Artikel_KundenArtikelNummer WHERE KundenReferenzID ='" + iVerbandsID + "'";
                if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
                {
                    Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
                }

                // A separate connection is built from the shared connection string and disposed by
                // the using block, so the shared connection's state stays as it was. The reconnect
                // above only supplies that connection string.
                using (OleDbConnection oConn = new OleDbConnection(m_DataConnection.ConnectionString))
                {
                    if (oConn.State != ConnectionState.Open)
                    {
                        oConn.Open();
                    }
                    using (OleDbDataAdapter adapter = new OleDbDataAdapter(strCmd, oConn))
                    {
                        // Fill without a table name creates a table called Table.
                        adapter.Fill(dsArtikel);
                    }
                }

            }
            catch (Exception)
            {
            }
            return dsArtikel;
        }
        /// <summary>Artikel-IDs zu einer Kunden-Artikelnummer laden</summary>
        /// <returns>Artikel-IDs</returns>
        public static List<string> getComeleoartikelFromKundenartikel(int iVerbandsID, string strArtikelgruppe)
        {
            List<string> articles = new List<string>();

            string referenceColumn = "";
            string articlenumber = "";
            try
            {
                // Matches customer article numbers that contain strArtikelgruppe anywhere, as in
                // %12%. A null or empty argument gives %% and matches every non-null KundenArtikel
                // of that association.
                string strCmd = "SELECT * FROM Artikel_KundenArtikelNummer WHERE KundenReferenzID ='" + iVerbandsID + "' AND KundenArtikel LIKE '%" + SQLText(strArtikelgruppe) + "%'";
                if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
                {
                    Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
                }

                using (OleDbConnection oConn = new OleDbConnection(m_DataConnection.ConnectionString))
                {
                    if (oConn.State != ConnectionState.Open)
                    {
                        oConn.Open();
                    }
                    using (OleDbCommand oComm = new OleDbCommand(strCmd, oConn))
                    {
                        oComm.CommandType = CommandType.Text;
                        // Each row adds its ArtikelID only when both ArtikelReferenzSpalte and
                        // ArtikelID are non-empty. Null fields become empty strings through
                        // ToString and are skipped. Duplicate ids are kept.
                        OleDbDataReader oDr = oComm.ExecuteReader();
                        while (oDr.Read())
                        {
                            if (oDr.HasRows)
                            {
                                referenceColumn = oDr["ArtikelReferenzSpalte"].ToString();
                                articlenumber = oDr["ArtikelID"].ToString();
                                if (referenceColumn.Length > 0 && articlenumber.Length > 0)
                                {
                                    articles.Add(articlenumber);
                                }
                            }
                        }
                    }
                }

            }
            catch (Exception)
            {
            }
            // On failure the list holds whatever was added before the exception, which may be
            // nothing.
            return articles;
        }
        /// <summary>Verbands-ID eines Kunden ermitteln</summary>
        /// <returns>Verbands-ID oder 0</returns>
        public static int getVerbandsIDforArticleNumber(int KundenID)
        {
            int returnVal = 0;
            try
            {
                // KundenID is inserted as an unquoted number.
                string strCmd = "SELECT KundenReferenzID FROM Artikel_KundenArtikel WHERE KundenID =" + KundenID;
                if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
                {
                    Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
                }

                using (OleDbConnection oConn = new OleDbConnection(m_DataConnection.ConnectionString))
                {
                    if (oConn.State != ConnectionState.Open)
                    {
                        oConn.Open();
                    }
                    using (OleDbCommand oComm = new OleDbCommand(strCmd, oConn))
                    {
                        // ExecuteScalar yields the first column of the first row. With no row it
                        // returns null and Convert.ToInt32 gives 0. A DBNull value makes Convert
                        // throw, and the catch also returns 0. Further rows for the same customer
                        // are ignored.
                        returnVal = Convert.ToInt32(oComm.ExecuteScalar());
                    }
                }

            }
            catch (Exception)
            {
                returnVal = 0;
            }
            return returnVal;
        }
        /// <summary>Artikel nach Suchbegriffen in Bezeichnungen und Texten auslesen</summary>
        /// <returns>Artikelliste</returns>
        public static DataSet GetArtikelByBezeichnung1(Utils.AuftragsArt nAuftragsart, string Bezeichnung1, int ProduktbereichID, string nKopfterminText, string nKopftermin, DateTime nTerminAb, DateTime nTerminBis, int mAuftragsID)
        {
            // Same product-area switch as in the filter searches. Here the area is compared by
            // ProduktbereichID, not by text.
            if (!Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.EinProdBerProAuftrag))
                ProduktbereichID = -1;

            string strCmdFilter = string.Empty;
            string strCmd = "";
            // Bezeichnung1 must be non-null. Quotes are doubled before splitting, so each word is
            // already escaped.
            string Bezeichnung = Bezeichnung1.Replace("'", "''");
            nKopfterminText = SQLText(nKopfterminText);
            nKopftermin = SQLText(nKopftermin);
            // Each word adds an AND group that matches when the word occurs in any description,
            // text, Artikelgruppe, Farbe or Farbnummer column. All words must be found, but each
            // may be in a different column. For rot Hose, rot and Hose must each appear somewhere.
            // A double space gives an empty piece, which is skipped.
            string[] strFilterArray = Bezeichnung.Split(new Char[] { ' ' });
            foreach (string strArtikelgruppe in strFilterArray)
            {
                string cleanedArtikelgruppe = strArtikelgruppe.Trim();
                if (!"".Equals(strArtikelgruppe))
                {

                    strCmdFilter += " AND (Artikel.Bezeichnung1 LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.Bezeichnung2 LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.Bezeichnung3 LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.Bezeichnung4 LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.ArtikelText01 LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.ArtikelText02 LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.ArtikelText03 LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.Artikelgruppe LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.Farbe LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.Farbnummer LIKE '%" + cleanedArtikelgruppe + "%' ";

                    // UseArtikelTexte12345 extends each group with ArtikelText04 and
                    // ArtikelText05. The closing parenthesis follows in both cases.
                    if ((bool)Orders.GetSettingString("UseArtikelTexte12345", WinComeleo.Properties.Settings.Default.UseArtikelTexte12345))
                    {
                        strCmdFilter += " OR Artikel.ArtikelText04 LIKE '%" + cleanedArtikelgruppe + "%' OR Artikel.ArtikelText05 LIKE '%" + cleanedArtikelgruppe + "%' ";
                    }

                    strCmdFilter += " )";
                }
            }
            // The word groups are appended after the base conditions, which end in a space.
            // Otherwise the decision tree follows GetArtikelBy2Filtern.
            if ((bool)Orders.GetSettingString("KopfTerminAbFilter", WinComeleo.Properties.Settings.Default.KopfTerminAbFilter))
            {
                DataRow[] drKopfterminTimeFrame = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + mAuftragsID.ToString() + " AND ErweiterungsName = 'KopfterminChecked'");
                if ((drKopfterminTimeFrame != null) && (drKopfterminTimeFrame.Length > 0) && (Convert.ToBoolean(drKopfterminTimeFrame[0]["ErweiterungsWert"].ToString())))
                {
                    if (nAuftragsart.UseLfzKW == 2)
                    {
                        if (!(bool)Orders.GetSettingString("EnableLieferKWUsing", WinComeleo.Properties.Settings.Default.EnableLieferKWUsing))
                        {
                            if (Orders.isLieferKWFarbe)
                            {
                                if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", WinComeleo.Properties.Settings.Default.UseAuftragsartIDinLieferKW))
                                {
                                    if (ProduktbereichID > -1)
                                    {
                                        // An empty search string leaves strCmdFilter empty, and
                                        // the query then lists every article that passes the base
                                        // conditions.
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + ") WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ";
                                        strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                        strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                    else
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + ") WHERE Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ";
                                        strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                        strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                }
                                else
                                {
                                    if (ProduktbereichID > -1)
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ";
                                        strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                        strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                    else
                                    {
                                        strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON (ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.Farbnummer = Artikel.Farbnummer AND ArtikelLieferKW.VertreterID = Artikel.VertreterID) WHERE Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ";
                                        strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                        strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                    }
                                }
                            }
                            else if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", WinComeleo.Properties.Settings.Default.UseAuftragsartIDinLieferKW))
                            {
                                if (ProduktbereichID > -1)
                                {
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON  ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + " WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ";
                                    strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                    strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                }
                                else
                                {
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON  ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID AND ArtikelLieferKW.AuftragsArtID = " + nAuftragsart.AuftragsArtID + " WHERE Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ";
                                    strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                    strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                }
                            }
                            else
                            {
                                if (ProduktbereichID > -1)
                                {
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON  ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ";
                                    strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                    strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                }
                                else
                                {
                                    strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel INNER JOIN ArtikelLieferKW ON  ArtikelLieferKW.Artikelgruppe = Artikel.Artikelgruppe AND ArtikelLieferKW.VertreterID = Artikel.VertreterID WHERE Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LieferKWText = '" + nKopfterminText + "' ";
                                    strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                    strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                                }
                            }
                        }
                        else
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ";
                                strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ";
                                strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                            }
                        }
                    }
                    else
                    {
                        if (ProduktbereichID > -1)
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ";
                            strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                            strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                        }
                        else
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND (LfzAb <= " + SQLDate(nTerminAb) + ") ";
                            strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                            strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                        }
                    }
                }
                else
                {
                    // For an unchecked order with UseLfzKW 2 and a Kopftermin text,
                    // EnableLieferKWUsing adds LfzKW <= nKopftermin. Without it, no date or
                    // delivery-week condition applies, because unlike the filter searches no
                    // ArtikelLieferKW join is made here.
                    if (nKopfterminText.Length > 0 && nAuftragsart.UseLfzKW == 2)
                    {
                        if ((bool)Orders.GetSettingString("EnableLieferKWUsing", WinComeleo.Properties.Settings.Default.EnableLieferKWUsing))
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ";
                                strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT Artikel.* FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Artikel.VertreterID = " + Orders.VertreterID.ToString() + " AND LfzKW <= '" + nKopftermin + "' ";
                                strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                strCmd += " ORDER BY Artikel.Artikelgruppe, Artikel.Farbnummer";
                            }
                        }
                        else
                        {
                            if (ProduktbereichID > -1)
                            {
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " ";
                                strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                            }
                            else
                            {
                                strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " ";
                                strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                                strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                            }
                        }
                    }
                    else
                    {
                        if (ProduktbereichID > -1)
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " ";
                            strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                            strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                        }
                        else
                        {
                            strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " ";
                            strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                            strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                        }
                    }
                }
            }
            else
            {
                // With KopfTerminAbFilter off, a checked order gets the overlap test and an
                // unchecked one gets only the representative and product area.
                DataRow[] drKopfterminTimeFrame = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + mAuftragsID.ToString() + " AND ErweiterungsName = 'KopfterminChecked'");
                if ((drKopfterminTimeFrame != null) && (drKopfterminTimeFrame.Length > 0) && (Convert.ToBoolean(drKopfterminTimeFrame[0]["ErweiterungsWert"].ToString())))
                {
                    if (ProduktbereichID > -1)
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + " AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " ) ";
                        strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                        strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                    }
                    else
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + " AND ( LfzAb <= " + SQLDate(nTerminBis) + " AND LfzBis >= " + SQLDate(nTerminAb) + " ) ";
                        strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                        strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                    }
                }
                else
                {
                    if (ProduktbereichID > -1)
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE ProduktbereichID = " + ProduktbereichID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString() + "  ";
                        strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                        strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                    }
                    else
                    {
                        strCmd = "SELECT * FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE VertreterID = " + Orders.VertreterID.ToString() + "  ";
                        strCmd += ((strCmdFilter.Length != 0) ? strCmdFilter : "");
                        strCmd += " ORDER BY Artikelgruppe, Farbnummer";
                    }
                }
            }
            // Returns null when the assembled query fails.
            return Database.ExecuteLookupArtikel("Artikel", strCmd);
        }
        /// <summary>
        /// Looks the barcode up in the article table's SuchfilterBarcode column first. Only when
        /// that finds no row does it search through the ArtikelEAN table, joined on article =
        /// Artikel. The barcode is quote-escaped and compared exactly.
        /// </summary>
        public static DataSet GetArticlesFromBarcode(Utils.AuftragsArt auftragsArt, string barcode)
        {
            DataSet result = new DataSet();
            string strCmd = string.Empty;
            string tableName = string.Empty;
            barcode = SQLText(barcode);
            strCmd = "select * from " + auftragsArt.ClientArtikelTable + " where SuchfilterBarcode = '" + barcode + "'";
            tableName = "Artikel";
            result = Database.ExecuteLookupArtikel(tableName, strCmd);
            if (result.Tables[0].Rows.Count == 0)
            {
                // The fallback uses the same table name, so callers always read the table Artikel.
                // The join returns the columns of both tables.
                strCmd = "SELECT * FROM " + auftragsArt.ClientArtikelTable + " a INNER JOIN ArtikelEAN ae on ae.article = a.Artikel where EANCODE = '" + barcode + "'";
                result = Database.ExecuteLookupArtikel(tableName, strCmd);
            }
            return result;
        }
        /// <summary>Get Artikeltext of an article</summary>
        /// <returns>return Artikeltext of an article or null</returns>
        public static string GetArtikelText03(Utils.AuftragsArt nAuftragsart, string Artikel, string Artikelgruppe, string Farbe)
        {
            string result = string.Empty;
            // All three keys are escaped and compared exactly.
            string strCmd = "SELECT ArtikelText03 FROM " + nAuftragsart.ClientArtikelTable + " AS Artikel WHERE Artikel = '" + SQLText(Artikel) + "' AND Artikelgruppe = '" + SQLText(Artikelgruppe) + "' AND Farbe = '" + SQLText(Farbe) + "'";

            if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
            {
                Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
            }
            OleDbConnection oConn = m_DataConnection;
            OleDbCommand oComm = new OleDbCommand(strCmd, oConn);
            oComm.CommandType = CommandType.Text;

            try
            {
                if (oConn.State != ConnectionState.Open)
                {
                    oConn.Open();
                }
                OleDbDataReader oDr = oComm.ExecuteReader();
                // If several rows match, the value from the last row read wins. No row leaves the
                // empty string.
                while (oDr.Read())
                    result = oDr[0].ToString();
            }
            catch (Exception e444)
            {
                // An error is shown in a message box and reported as an empty string, the same
                // value returned for an article without text.
                MessageBox.Show(e444.Message);
                return "";
            }
            return result;
        }
        #region Read-Only Properties

        /// <summary>
        /// ProduktbereicheTableAdapter
        /// </summary>
        public static ProduktbereicheTableAdapter ProduktbereicheTA
        {
            // These are the adapters Load fills from. After Disconnect(true) followed by Load,
            // ProduktbereicheTA, AuftragstexteTA and LieferKWTA return new instances.
            get { return m_Produktbereiche; }
        }
        /// <summary>
        /// AuftragstexteTableAdapter
        /// </summary>
        public static AuftragstexteTableAdapter AuftragstexteTA
        {
            get { return m_Auftragstexte; }
        }
        /// <summary>
        /// TextTableTableAdapter
        /// </summary>
        public static TextTableTableAdapter TextTableTA
        {
            // The TextTable, Settings and KundenTexte adapters are recreated only by
            // LoadSettingsAndTexts and LoadKundenTexte, and only while the DataSet is null.
            get { return m_TextTable; }
        }
        /// <summary>
        /// SettingsTableAdapter
        /// </summary>
        public static SettingsTableAdapter SettingsTA
        {
            get { return m_Settings; }
        }
        /// <summary>
        /// KundenTexteTableAdapter
        /// </summary>
        public static KundenTexteTableAdapter KundenTexteTA
        {
            get { return m_KundenTexte; }
        }
        /// <summary>LieferKW-TableAdapter</summary>
        public static LieferKWTableAdapter LieferKWTA
        {
            get { return m_LieferKW; }
        }
        #endregion

        /// <summary>Abfrage in ein DataSet laden</summary>
        public static DataSet ExecuteLookupArtikel(string tableName, string sql)
        {
            // Shared executor for most article searches in this class. It returns null on any
            // failure; otherwise it returns a new DataSet with one table named tableName.
            DataSet result = new DataSet();

            try
            {
                // Reconnects through Connect when needed and then opens the shared connection if
                // it is not open. The connection stays open afterwards for the next query.
                if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
                {
                    Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
                }

                if (m_DataConnection.State != ConnectionState.Open)
                {
                    m_DataConnection.Open();
                }

                // Because the connection is already open, Fill leaves it open. The adapter and its
                // commands are disposed by hand after the fill.
                OleDbDataAdapter adapter = new OleDbDataAdapter(sql, m_DataConnection);
                // Fill names the created table tableName, which is why callers pass Artikel or
                // ArtikelLieferKW. Rows arrive in the order given by the SQL ORDER BY.
                adapter.Fill(result, tableName);
                OleDbCommand cmd;
                cmd = adapter.SelectCommand; if (cmd != null) { cmd.Dispose(); }
                cmd = adapter.InsertCommand; if (cmd != null) { cmd.Dispose(); }
                cmd = adapter.UpdateCommand; if (cmd != null) { cmd.Dispose(); }
                cmd = adapter.DeleteCommand; if (cmd != null) { cmd.Dispose(); }
                adapter.Dispose();
            }
            catch (Exception)
            {
                return null;
            }
            return result;
        }
        /// <summary>Lese Verkaufseinheiten aus der Tabelle Lagerartikel</summary>
        /// <returns>Verkaufseinheiten des Artikels</returns>
        public static DataSet GetVerkaufseinheiten(string tableName, string artikel)
        {
            DataSet result = new DataSet();
            // tableName is both the source table in the SQL and the DataSet table name. It is
            // inserted unescaped and must be a valid table name. Only Artikel and VE01 to VE19 are
            // read for rows whose Artikel equals the escaped article number.
            string strCmd = "SELECT Artikel, VE01, VE02, VE03, VE04, VE05, VE06, VE07, VE08, VE09, VE10, VE11, VE12, VE13, VE14, VE15, VE16, VE17, VE18, VE19 FROM " + tableName + " WHERE Artikel = '" + SQLText(artikel) + "' ";

            try
            {
                if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
                {
                    Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
                }
                if (m_DataConnection.State != ConnectionState.Open)
                {
                    m_DataConnection.Open();
                }
                OleDbDataAdapter adapter = new OleDbDataAdapter(strCmd, m_DataConnection);
                adapter.Fill(result, tableName);
                OleDbCommand cmd;
                cmd = adapter.SelectCommand; if (cmd != null) { cmd.Dispose(); }
                cmd = adapter.InsertCommand; if (cmd != null) { cmd.Dispose(); }
                cmd = adapter.UpdateCommand; if (cmd != null) { cmd.Dispose(); }
                cmd = adapter.DeleteCommand; if (cmd != null) { cmd.Dispose(); }
                adapter.Dispose();
            }
            catch (Exception)
            {
                // Failures yield null rather than an empty DataSet.
                result = null;
            }
            return result;
        }
        /// <summary>Datatable mit Abfrage fuellen</summary>
        public static DataTable ExecuteToTmpMdb(string sql)
        {
            // Runs a query against the companion database named after the customer with two
            // leading underscores. For a customer Muster this is __Muster.mdb.
            DataTable result = new System.Data.DataTable();
            string strMainConn = null;
            bool bMainOpen = false;
            try
            {
                // Without a usable connection, ConnectNew opens the underscore file in the
                // application-data folder and strMainConn stays null, so nothing is restored
                // afterwards. Otherwise the current connection string and open state are saved,
                // and the same connection object is pointed at the underscore file in
                // Orders.Location.
                if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0) ConnectNew("__" + Orders.Kunde);
                else if (m_DataConnection != null)
                {
                    strMainConn = m_DataConnection.ConnectionString;
                    bMainOpen = m_DataConnection.State == ConnectionState.Open;
                    // The connection is closed first because OleDbConnection does not allow its
                    // ConnectionString to be changed while it is open.
                    m_DataConnection.Close();
                    m_DataConnection.ConnectionString = "Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, "__" + Orders.Kunde + ".mdb");
                }
                if (m_DataConnection.State != ConnectionState.Open)
                {
                    m_DataConnection.Open();
                }
                OleDbDataAdapter adapter = new OleDbDataAdapter(sql, m_DataConnection);
                adapter.Fill(result);
                adapter.Dispose();
            }
            catch (Exception)
            {
                result = null;
            }
            finally
            {
                // The finally block restores the saved connection string and reopens the main
                // database only if it was open before, also after a failed query. A failed reopen
                // is ignored and leaves the connection closed with the main string.
                if (strMainConn != null)
                {
                    m_DataConnection.Close();
                    m_DataConnection.ConnectionString = strMainConn;
                    if (bMainOpen)
                    {
                        try { m_DataConnection.Open(); }
                        catch { }
                    }
                }
            }
            return result;
        }

        /// <summary>Datatable mit Abfrage fuellen</summary>        
        public static DataTable Execute(string sql)
        {
            // Same reconnect and open rules as ExecuteLookupArtikel, but the result is a bare
            // DataTable. Null signals failure, and the connection stays open afterwards.
            DataTable result = new DataTable();
            try
            {
                if (m_DataConnection == null || m_DataConnection.ConnectionString.Length == 0)
                {
                    Connect("Provider=Microsoft.JET.OLEDB.4.0; Data Source=" + Path.Combine(Orders.Location, Orders.Kunde + ".mdb"));
                }
                if (m_DataConnection.State != ConnectionState.Open)
                {
                    m_DataConnection.Open();
                }
                OleDbDataAdapter adapter = new OleDbDataAdapter(sql, m_DataConnection);
                adapter.Fill(result);
                adapter.Dispose();
            }
            catch (Exception)
            {
                result = null;
            }
            return result;
        }
    }
}
