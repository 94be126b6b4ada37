/*
 * Copies one sales representative's offline data from a customer SQL Server database into a local
 * Access (.mdb) file, then optionally fetches images and report files. The static Download entry
 * point reads the stored credentials from the registry, Authenticate fills a checklist of
 * representatives, and the Start button saves the selection, runs MakeDownload and restarts the
 * application. MakeDownload takes one of two paths. A web service can build a zipped database that
 * a worker thread downloads. Otherwise tables are copied one by one: CheckTable counts rows to
 * pick which server source exists, and GetTable recreates the matching Access table and inserts
 * each row through MDBQuery. The methods share instance state: hasErrors, theCheckedQuery,
 * BenutzerID, VertreterID and the lazily opened OleDb connection. Once hasErrors is set, all later
 * table probes and copies are skipped.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Threading;
using PridaTix;
using log4net;
using log4net.Config;
using Ionic.Zip;

namespace WinComeleo
{
    /// <summary>
    /// Download-Formular für die Offline-Daten
    /// </summary>
    /// 
    public class DownloadForm : Form
    {
        /// <summary>
        /// Logger keyed by the declaring type and shared by every instance; login, ticket, zip and
        /// settings failures are written here, while most per-table failures go to message boxes
        /// instead.
        /// </summary>
        private static readonly ILog Log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

        //Access-Datenbankverbindung
        OleDbConnection connection;
        /// <summary>
        /// Starting value only; CheckConnection overwrites this string with a path under
        /// Orders.Location before it creates any connection, so this value is never used to open
        /// the Access file.
        /// </summary>
        private string connectionString =
            "Provider=Microsoft.JET.OLEDB.4.0; " +
            "Data Source=C:\\Sources2006\\COMELEO_PC\\DataDownload\\DataDownload\\LocalDatabase.mdb";
        /// <summary>
        /// OR-joined "VertreterID = n " clauses built by UpdateSelectedVertreter from the checked
        /// list items. Many server queries splice it inside parentheses, so at least one item must
        /// be checked before MakeDownload runs. Example: checking IDs 3 and 7 gives "VertreterID =
        /// 3  OR VertreterID = 7 ".
        /// </summary>
        private string theCheckedQuery = ""; 
        /// <summary>
        /// Single OleDbCommand bound to the Access connection; CheckConnection recreates both
        /// together, and MDBDropTable and MDBQuery only change its CommandText before executing it.
        /// </summary>
        OleDbCommand command;
        //für Fehlerabfang
        bool hasErrors = false;
        /// <summary>
        /// True while the dialog opened by Download is showing; reset when ShowDialog returns,
        /// whatever the dialog result was.
        /// </summary>
        public static bool inProgress = false;
        /// <summary>
        /// Owner passed to Download. The table-by-table path of MakeDownload casts it to MainForm
        /// to refresh the status line, so it must be a MainForm when that path runs.
        /// </summary>
        public static Form myOwner = null;
        /// <summary>
        /// Image web service proxy; CreateServiceObjects replaces it with a fresh instance before
        /// every image service call.
        /// </summary>
        private WinComeleo.ImageWS.ImageService m_image = null;

        /// <summary>
        /// Timestamp taken once at the start of MakeDownload and written into both download marker
        /// text files.
        /// </summary>
        public DateTime aktuellesDatum;

        
        /// <summary>
        /// Status text written by the zip worker thread and polled every 10 ms by the UI thread
        /// loop in MakeDownload, which copies it into groupBox2.
        /// </summary>
        static string groupBoxText = "";
        /// <summary>
        /// Step counter set by zipzipDownload, running from 0 up to 4. The polling loop sets
        /// progressBar1.Maximum to 5 before copying this value, so the assignment stays in range.
        /// </summary>
        static short progress1 = 0;


        /// <summary>
        /// Customer code read from the registry. UpdateServer, CheckClientMode and
        /// GetAuftragsArtenForMakeDownloadMethod use it to build the server catalog name "CS" +
        /// Kunde, so it must be set first by UpdateSelectedVertreter or MakeDownload.
        /// </summary>
        private string Kunde;
        private int BenutzerID = 0;
        private int VertreterID = 0;
        /// <summary>
        /// Representative name saved in the registry, loaded by Download before the dialog is
        /// built; Authenticate compares each row's Name1 with it.
        /// </summary>
        private static string VertreterName = "";

        /// <summary>
        /// Local copy of the file attributes returned by the image service; XMLFileDateiInfoHolen
        /// fills only Name and LastWriteTime.
        /// </summary>
        private struct WebDatei
        {
            public string Name;
            public byte[] Contents;
            public DateTime dateCreationTime;
            public DateTime LastAccessTime;
            public DateTime LastWriteTime;
        }

        /// <summary>
        /// Holds the attributes from the most recent successful XMLFileDateiInfoHolen call.
        /// WebDateiName and WebDateiLastWrite read it, so they return fresh values only right after
        /// that call returned true.
        /// </summary>
        private WebDatei m_WebDatei = new WebDatei();

        /// <summary>
        /// Plain holder for one representative's name, ID and email; Authenticate adds one instance
        /// per row it reads, next to the matching list view item.
        /// </summary>
        public class Part
        {
            private string mEmail;
            private string mName;
            private int mID;

            public Part()
            {
            }

            public Part(string VertreterName, int VertreterID, string VertreterEmail)
            {
                mName = VertreterName;
                mID = VertreterID;
                mEmail = VertreterEmail;
            }

            public string VertreterName
            {
                get { return mName; }
                set { mName = value; }
            }

            public string VertreterEmail
            {
                get { return mEmail; }
                set { mEmail = value; }
            }
            public int VertreterID
            {
                get { return mID; }
                set { mID = value; }
            }
        }

        /// <summary>
        /// Filled during Authenticate in step with ListViewVertreter. AllowNew is true only while
        /// rows are being loaded, and change events are switched off for that load.
        /// </summary>
        private BindingList<Part> listOfParts;


        /// <summary>
        /// called from Mainform to make the Seldection
        /// </summary>
        /// <param name="aowner"></param>
        /// <returns></returns>
        public static string Download(Form aowner)
        {
            // Stored before the dialog is shown so that MakeDownload can later reach the owning
            // MainForm.
            myOwner = aowner;
            inProgress = true;
            DownloadForm dlf = new DownloadForm();
            string Kunde = "COMELEO";
            string Benutzer = "";
            string Passwort = "";

            // Opens the program's subkey under HKEY_CURRENT_USER for writing and creates it if
            // missing. The same pattern recurs across this class, and GetValue falls back to the
            // given default when a value is absent.
            Microsoft.Win32.RegistryKey rk =
               Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
            if (rk == null)
            {
                rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
            }

            Kunde = rk.GetValue("Kunde", "COMELEO").ToString();
            Benutzer = rk.GetValue("Benutzer", "cs").ToString();
            Passwort = rk.GetValue("Passwort", "").ToString();
            VertreterName = rk.GetValue("VertreterName", "").ToString();
            // Dropping the reference does not close the key; later steps only need the strings
            // copied out above.
            rk = null;

            // The dialog opens whatever Authenticate returns. After a failed connection the list
            // stays empty, and Start then does nothing because UpdateSelectedVertreter finds no
            // checked item.
            dlf.Authenticate(Kunde, Benutzer, Passwort);
            // Returns an empty string when the dialog ends with OK and null otherwise; inProgress
            // is cleared on both paths.
            if (dlf.ShowDialog() == DialogResult.OK)
            {
                inProgress = false;
                return "";
            }
            else
            {
                inProgress = false;
                return null;
            }
        }

        /// <summary>
        /// Checks the stored credentials without showing the form. It asks the auth web service for
        /// a ticket, retrying once on the alternate address, and then checks the user's lock flag
        /// in the customer database. It returns true only when a non-empty ticket came back and
        /// CheckIstGeperrt returned true; in every other case it shows a localized error and
        /// returns false.
        /// </summary>
        public static bool CheckLogin(Form aowner)
        {
            string Kunde = "COMELEO";
            string Benutzer1 = "";
            string Passwort = "";

            Microsoft.Win32.RegistryKey rk =
               Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
            if (rk == null)
            {
                rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
            }

            Kunde = rk.GetValue("Kunde", "COMELEO").ToString();
            Benutzer1 = rk.GetValue("Benutzer", "cs").ToString();
            Passwort = rk.GetValue("Passwort", "").ToString();
            rk = null;

            DownloadForm dlf = new DownloadForm();
            WinComeleo.AuthWS.AuthService objAuthService = new WinComeleo.AuthWS.AuthService();
            string strLanguage = "";
            // The connection-error text is picked once by language code: "GE" selects German, any
            // other code selects English. It is reused for both ticket failures below.
            if (Orders.LangArrLang.ToUpper() == "GE")
                strLanguage = "Ein Verbindungsfehler ist aufgetreten,\n Der angegebene Server: " + Orders.ServiceServerAddress + " konnte nicht gefunden werden";
            else
                strLanguage = "An error occurred while while connecting to the server: " + Orders.ServiceServerAddress;
            try
            {
                // Picks the service path by Orders.RabattVersion and sets a 55-second timeout; an
                // exception here is logged and shown, but execution goes on to the ticket request.
                if (Orders.RabattVersion)
                    objAuthService.Url = "http://" + Orders.ServiceServerAddress + "/CSWSCOMELEO25D/AuthService.asmx";
                else
                    objAuthService.Url = "http://" + Orders.ServiceServerAddress + "/CSWSCOMELEO25/AuthService.asmx";
                objAuthService.Timeout = 55000;
            }
            catch (Exception ex)
            {
                Log.Error("Fehler beim Download Login: " + ex.Message, ex);
                MessageBox.Show(strLanguage, Orders.LangArr[36], MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            string sValue = null;
            try
            {
                // The ticket request always uses the 25D service path, replacing whichever URL was
                // chosen above.
                objAuthService.Url = "http://" + Orders.ServiceServerAddress + "/CSWSCOMELEO25D/AuthService.asmx";
                // The user is identified as customer code, "#" and user name; for customer X and
                // the default user this gives "X#cs". The program identifier comes from
                // Global.ProgramInfo("Download").
                sValue = objAuthService.PruefTicketHolen(Kunde + "#" + Benutzer1, Global.ProgramInfo("Download"), Passwort);
            }
            catch (Exception ex1)
            {
                // On the first failure the service address is toggled between two known forms of
                // the same host, without and with port 8081, and the request is retried once. Any
                // other address is retried unchanged. The new address stays in
                // Orders.ServiceServerAddress for every later call.
                try
                { 
                    Log.Error("Fehler beim Ticketholen auf " + Orders.ServiceServerAddress + ": " + ex1.Message, ex1);
                    switch (Orders.ServiceServerAddress)
                    {
                        case "orderservice.example":
                            Orders.ServiceServerAddress = "orderservice.example:8081";
                            break;
                        case "orderservice.example:8081":
                            Orders.ServiceServerAddress = "orderservice.example";
                            break;
                        default:
                            break;
                    }
                    Log.Info("ServiceServerAddress geändert auf: " + Orders.ServiceServerAddress);
                    objAuthService.Url = "http://" + Orders.ServiceServerAddress + "/CSWSCOMELEO25D/AuthService.asmx";
                    sValue = objAuthService.PruefTicketHolen(Kunde + "#" + Benutzer1, Global.ProgramInfo("Download"), Passwort);
                } 
                catch (Exception ex2)
                {
                    Log.Error("Fehler beim Ticketholen auf " + Orders.ServiceServerAddress + ": " + ex2.Message, ex2);
                    MessageBox.Show(strLanguage, Orders.LangArr[36], MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return false;
                }
            }
            // Rejects the login when the ticket is null or empty, or when CheckIstGeperrt returns
            // false; because of the short-circuit, the database check runs only for a non-empty
            // ticket.
            if (sValue == null || sValue.ToString().Length == 0 || !CheckIstGeperrt(Benutzer1, Kunde))
            {
                if (Orders.LangArrLang.ToUpper() == "GE")
                    strLanguage = "Die Anmeldung von " + Benutzer1 + " wurde abgelehnt.";
                else
                    strLanguage = "The login of " + Benutzer1 + " was refused.";
                MessageBox.Show(strLanguage, Orders.LangArr[36], MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            };

            return true;
        }

        /// <summary>
        /// Reads the user row from Win_Benutzer and, if that throws, from Benutzer on the same
        /// connection. It returns the negation of IstGesperrt from the last matching row, so true
        /// means a row exists whose flag is false. No matching row returns false. When both queries
        /// fail, it shows both messages and returns false.
        /// </summary>
        private static bool CheckIstGeperrt(string BenutzerName, string Kunde)
        {
            // Connects over TCP to the configured server and port, using catalog "CS" plus the
            // customer code; for customer X the catalog is CSX.
            string strConn = "Data Source=tcp:" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password='" + Orders.strDBPassword + "'";
            SqlConnection connection = new SqlConnection(strConn);
            string strQuery = "SELECT * FROM Win_Benutzer WHERE BenutzerName = @BenutzerName";
            SqlCommand command = new SqlCommand(strQuery, connection);
            command.CommandType = CommandType.Text;
            command.Parameters.AddWithValue("@BenutzerName", BenutzerName);
            bool CheckIstGesperrt = false;

            try
            {
                connection.Open();
                SqlDataReader rs = command.ExecuteReader();
                while (rs.Read())
                {
                    // Each matching row overwrites the result, so with duplicate user names the
                    // last row read decides.
                    CheckIstGesperrt = !Convert.ToBoolean(rs["IstGesperrt"]);
                }
            }
            catch (Exception ex)
            {
                string Message = ex.Message.ToString();
                try
                {
                    // The fallback reuses the same connection object; if Open itself failed above,
                    // this ExecuteReader fails as well and the combined message is shown.
                    strQuery = "SELECT * FROM Benutzer WHERE BenutzerName = @BenutzerName";
                    command = new SqlCommand(strQuery, connection);
                    command.Parameters.AddWithValue("@BenutzerName", BenutzerName);
                    SqlDataReader rs = command.ExecuteReader();
                    while (rs.Read())
                    {
                        CheckIstGesperrt = !Convert.ToBoolean(rs["IstGesperrt"]);
                    }
                }
                catch (Exception exx)
                {
                    MessageBox.Show(Message + " :" + exx.Message);
                    return false;
                }
            }
            return CheckIstGesperrt;
        }

        /// <summary>
        /// constructor for the login form
        /// </summary>
        public DownloadForm()
        {
            // Labels come from Orders.LangArr by fixed index, so the language table must already
            // be loaded before the form is created. The delete-images option stays hidden until
            // the download checkbox is ticked.
            InitializeComponent();
            this.Text = Orders.LangArr[41];
            groupBox1.Text = Orders.LangArr[41];
            groupBox3.Text = Orders.LangArr[603];
            button1.Text = Orders.LangArr[20];
            button2.Text = Orders.LangArr[604];
            this.chkImagesDownload.Text = Orders.LangArr[42];
            if (Orders.LangArrLang.ToUpper() == "GE")
                this.chkImagesDelete.Text = "Möchten Sie alte Bilder löschen?";
            else
                this.chkImagesDelete.Text = "Delete old images";
            this.chkImagesDelete.Visible = false;
        }

        /// <summary>
        /// Start button. UpdateSelectedVertreter must succeed first, because it builds
        /// theCheckedQuery and saves the main representative that MakeDownload relies on. After the
        /// download, the registry values are copied into Orders, the form closes, the thread waits
        /// 2.5 seconds and the application restarts, so it starts again on the new local data.
        /// </summary>
        private void button2_Click(object sender, EventArgs e)
        {
            if (!UpdateSelectedVertreter())
                return;
            MakeDownload();
            Microsoft.Win32.RegistryKey rk =
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
            if (rk == null)
                rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);

            Orders.Kunde = rk.GetValue("Kunde", "COMELEO").ToString();
            // The registry stores IDs as strings; the defaults "2" and "3" apply only when no
            // value was ever written.
            Orders.BenutzerID = Convert.ToInt32(rk.GetValue("BenutzerID", "2"));
            Orders.VertreterID = Convert.ToInt32(rk.GetValue("VertreterID", "3"));            
            Orders.VertreterVollName = rk.GetValue("VertreterName", "").ToString();
            Orders.VertreterEmail = rk.GetValue("VertreterEmail", "").ToString();
            Orders.BenutzerVollName = rk.GetValue("BenutzerVollName", "").ToString();
            Orders.BenutzerName = rk.GetValue("Benutzer", "cs").ToString();
            Orders.BenutzerPasswort = rk.GetValue("Passwort", "").ToString();
            this.Close();
            Thread.Sleep(2500);
            Application.Restart();
        }

        /// <summary>
        /// Walks the list items: Text is the name, sub-item 1 the ID and sub-item 2 the email, in
        /// the column order set up by Authenticate. The first checked item becomes the main
        /// representative in the registry and in Orders. Every checked item adds "id#name#email#"
        /// to VertreterList and one clause to theCheckedQuery. Example: checked (3, A, e1) and (7,
        /// B, e2) give "3#A#e1#7#B#e2#".
        /// </summary>
        private bool UpdateSelectedVertreter()
        {
            string listOfVertreterIDs = "";
            string VertreterMainID = "";
            string VertreterMainEmail = "";
            string VertreterMainVollName = "";
            string VertreterList = "";
            foreach (ListViewItem item in ListViewVertreter.Items)
            {
                if (item.Checked)
                {
                    listOfVertreterIDs += item.SubItems[1].Text + ",";
                    // Only the first checked item in list order fills the main-representative
                    // fields; later ones only extend the list and the query.
                    if (VertreterMainID.Length < 1)
                    {
                        VertreterMainID = item.SubItems[1].Text;
                        VertreterMainVollName = item.Text;
                        VertreterMainEmail = item.SubItems[2].Text;
                    }
                    VertreterList = VertreterList + item.SubItems[1].Text + "#" + item.Text + "#" + item.SubItems[2].Text + "#";
                    if (theCheckedQuery.Length > 0)
                        theCheckedQuery = theCheckedQuery + " OR ";
                    theCheckedQuery = theCheckedQuery + "VertreterID = " + item.SubItems[1].Text + " ";
                }
            }

            // With nothing checked it returns false before any registry write, and the Start
            // button then does nothing.
            if (VertreterMainID.Length < 1)
                return false;
            Microsoft.Win32.RegistryKey rk =
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
            if (rk == null)
                rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
            // Convert.ToInt32 throws when the hidden ID column holds non-numeric text; the value
            // comes straight from the server's VertreterID column.
            VertreterID = Convert.ToInt32(VertreterMainID);
            Orders.VertreterID = VertreterID;
            rk.SetValue("VertreterID", VertreterID.ToString());
            rk.SetValue("VertreterName", VertreterMainVollName);
            rk.SetValue("VertreterEmail", VertreterMainEmail);
            Kunde = rk.GetValue("Kunde", "COMELEO").ToString();
            Orders.VertreterID = VertreterID;
            Orders.VertreterVollName = VertreterMainVollName;
            Orders.VertreterEmail = VertreterMainEmail;
            rk = null;
            // The representative list and the query filter go into a per-customer subkey (program
            // key + "\" + customer), separate from the global values written above.
            rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + "\\" + Kunde, true);
            if (rk == null)
                rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + "\\" + Kunde);
            rk.SetValue("VertreterList", VertreterList);
            rk.SetValue("theCheckedQuery", theCheckedQuery);
            rk = null;
            return true;
        }

        /// <summary>
        /// Shows a barForm without a modal loop and returns at once.
        /// </summary>
        private void zipzipBar()
        {
            barForm frmbar = new barForm();
            frmbar.Show();
            return;
        }

        /// <summary>
        /// Runs on the worker thread started by MakeDownload. It asks the zip service to build the
        /// database for the selected representatives and downloads the archive it points to as
        /// mdb.zip in Orders.Location. It then extracts the archive and moves the extracted file
        /// onto mdbFile. Progress goes out only through the static progress1 and groupBoxText
        /// fields. A failed download is logged, sets hasErrors and ends the method early.
        /// </summary>
        private void zipzipDownload(string nKunde, string mPasswort, string mdbFile)
        {
            progress1 = 0;
            groupBoxText = "Download Started";
            WinComeleo.dbzipWS.Service1 webServ = new WinComeleo.dbzipWS.Service1();
            webServ.Url = "http://" + Orders.ServerAddress + "/CSWSwincomeleodbzip/MDBzipService.asmx";
            // 1800000 ms is 30 minutes, which leaves room for the server to build and zip the
            // whole database in one call.
            webServ.Timeout = 1800000;
            string language = Orders.LangArrLang.ToString();
            // Key sent to the service: customer code, "@" and database server address; for
            // customer X on server S it is "X@S".
            string keyPointer = nKunde + "@" + Orders.ServerAddress.ToString();

            progress1++;
            groupBoxText = "Creating Zip-File";
            // The returned string is used as a download URL by GetZipFile and as the source of the
            // extracted file name below.
            string Result = webServ.CreateMDB(keyPointer, BenutzerID, mPasswort, theCheckedQuery, VertreterID, language, "n", "n");
            progress1++;
            groupBoxText = "Getting Zipped-File";
            string mBuf = GetZipFile(Result, Path.Combine(Orders.Location, "mdb.zip"));
            if (mBuf != "done")
            {
                Log.Error("Fehler beim Laden der gezippten Datenbank: " + mBuf);
                hasErrors = true;
                return;
            }

            progress1++;
            groupBoxText = "Unzipping downloaded Zip";
            // The extracted file name is the last URL segment with ".zip" removed; a result ending
            // in "/data.mdb.zip" yields "data.mdb", which must match the entry name inside the
            // archive for the move below to find it.
            var tmpTP = Result.Split('/');
            string zFileName = tmpTP[tmpTP.Length - 1].Replace(".zip", "");

            using (ZipFile zip = ZipFile.Read(Path.Combine(Orders.Location, "mdb.zip")))
            {
                foreach (ZipEntry e in zip)
                {
                    // OverwriteSilently lets a leftover file from an earlier run be replaced
                    // without raising an exception.
                    e.Extract(Orders.Location, ExtractExistingFileAction.OverwriteSilently);
                  
                    // File.Move throws when the target exists, so any old mdbFile is deleted
                    // first.
                    if (File.Exists(mdbFile))
                        File.Delete(mdbFile);
                    File.Move(Path.Combine(Orders.Location, zFileName), mdbFile);
                }
            }
            progress1++;
            groupBoxText = "Comeleo restart...";
            // Keeps the thread alive one more second, so the polling loop in MakeDownload shows
            // the final status text before it sees the thread end.
            Thread.Sleep(1000);
        }

        /// <summary>
        /// Runs one full download. It writes the download marker files, rotates the MDB backups and
        /// loads the user settings into the registry. It then either runs the zipped path on a
        /// worker thread or copies tables one by one into a fresh copy of the template MDB.
        /// Afterwards it fetches logo files and optional images, reads the server addresses from
        /// the new local Settings table and saves the settings. Any exception that escapes is
        /// logged and ends the run without a message.
        /// </summary>
        private void MakeDownload()
        {
            // Runs before any local MDB file below is deleted, copied or replaced.
            Database.Disconnect(true);
            //Set before starting to download a new template
            hasErrors = false;

            try
            {
                //#############################################################
                //##                                                         ##
                //##            HIER DATENSTAND AKTUALISIEREN!!              ##
                //##                                                         ##
                //#############################################################
                aktuellesDatum = DateTime.Now;

                try
                {
                    // Both marker files sit in Orders.Location, are named after the customer code
                    // and are recreated on every run, since FileMode.Create truncates them.
                    string stringerDownLoad = Path.Combine(Orders.Location, Orders.Kunde + "_LastDownload.txt");
                    string stringerDatenstand = Path.Combine(Orders.Location, Orders.Kunde + "DatenStand.txt");


                    FileStream customerDownload = new FileStream(stringerDownLoad, FileMode.Create);
                    FileStream customerDataUpdate = new FileStream(stringerDatenstand, FileMode.Create);

                    StreamWriter customerSWStripe = new StreamWriter(customerDownload, System.Text.Encoding.ASCII);
                    StreamWriter dataUpdateSWStripe = new StreamWriter(customerDataUpdate, System.Text.Encoding.ASCII);

                    // German writes day.month.year, other languages month/day/year; both add five
                    // spaces and hours:minutes. For day 3, month 4, 14:05 the German form starts
                    // "03.04." and the English form "04/03/", and both end "14:05".
                    if (Orders.LangArrLang.Equals("GE"))
                    {
                        customerSWStripe.WriteLine("Letzter Datendownload vom:");
                        customerSWStripe.WriteLine(aktuellesDatum.Day.ToString("00") + "." + aktuellesDatum.Month.ToString("00") + "." +
                                     aktuellesDatum.Year.ToString("0000") + "     " +
                                     aktuellesDatum.Hour.ToString("00") + ":" + aktuellesDatum.Minute.ToString("00"));
                    }
                    else
                    {
                        customerSWStripe.WriteLine("Last data download:");
                        customerSWStripe.WriteLine(aktuellesDatum.Month.ToString("00") + "/" + aktuellesDatum.Day.ToString("00") + "/" +
                                                       aktuellesDatum.Year.ToString("0000") + "     " +
                                                       aktuellesDatum.Hour.ToString("00") + ":" + aktuellesDatum.Minute.ToString("00"));

                    }
                    // The data-state file always uses day.month.year, then "#", then
                    // hours:minutes, whatever the language, so the text can be split at "#".
                    dataUpdateSWStripe.WriteLine(aktuellesDatum.Day.ToString("00") + "." + aktuellesDatum.Month.ToString("00") + "." +
                                     aktuellesDatum.Year.ToString("0000") + "#" +
                                     aktuellesDatum.Hour.ToString("00") + ":" + aktuellesDatum.Minute.ToString("00"));

                    // The writers are closed before their streams so that buffered text is flushed
                    // into the files.
                    dataUpdateSWStripe.Close();
                    customerDataUpdate.Close();
                    customerSWStripe.Close();
                    customerDownload.Close();
                }
                catch (Exception ex)
                {
                    // Failing to write the marker files is logged and shown, but the download
                    // itself goes on.
                    Log.Error("Fehler beim Datenbestands-Abgleich für den Download: " + ex.Message, ex);
                    MessageBox.Show(ex.Message.ToString());
                }


                Microsoft.Win32.RegistryKey rk =
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
                if (rk == null)
                    rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);

                string nKunde = rk.GetValue("Kunde", "COMELEO").ToString();
                rk = null;
                // The template file next to the executable; on the table-by-table path it is
                // copied to mdbFile, and the server tables are written into that copy.
                string mSourceFile = Path.Combine(Application.StartupPath, "wincomeleo._");
                // The working MDB, named "__" + customer + ".mdb"; CheckConnection opens the same
                // path, so both must keep the same naming.
                string mdbFile = Path.Combine(Orders.Location, "__" + nKunde + ".mdb");

                bool gezippt = false;
                int vorhandeneMDBs = 0;
                // Number of backup MDBs to keep, taken from Global.DataBackupss.
                int dataBackups = Global.DataBackupss;
                DirectoryInfo dInfo = new DirectoryInfo(Orders.Location);
                // The pattern customer + "*.mdb" matches the current customer.mdb and the backups
                // named customer + "# ...". The working file begins with "__", so it does not
                // match for ordinary codes.
                FileInfo[] Files = dInfo.GetFiles(nKunde + "*.mdb");
                List<FileInfo> MyFileInfo = new List<FileInfo>();

                //Alle Files, die der Name von __Kundenname__.mdb abweichen, werden als Backups gezählt
                foreach (FileInfo fileInfo in Files)
                {
                    // The current database is excluded by a case-insensitive name match, so only
                    // backups are counted and sorted.
                    if (!fileInfo.Name.ToUpper().Equals(nKunde.ToUpper() + ".MDB"))
                    {
                        MyFileInfo.Add(fileInfo);
                    }
                }
                vorhandeneMDBs = MyFileInfo.Count;
                FileInfo[] MyFileInfos = MyFileInfo.ToArray();


                if (vorhandeneMDBs > 0)
                {
                    //Nach Erstelldatum sortieren
                    for (int i = 0; i <= MyFileInfos.Length - 1; i++)
                    {
                        for (int j = 0; j < MyFileInfos.Length - 1; j++)
                        {
                            if (MyFileInfos[j].CreationTime > MyFileInfos[j + 1].CreationTime)
                            {
                                FileInfo h = MyFileInfos[j];
                                MyFileInfos[j] = MyFileInfos[j + 1];
                                MyFileInfos[j + 1] = h;
                            }
                        }
                    }

                    //aktuellesDatum > letztes Backup (aus Array MyFileInfos)
                    if (DateTime.Compare(Global.DatenstandServer, MyFileInfos[vorhandeneMDBs - 1].CreationTime) > 0)
                    {
                        gezippt = true;
                    }

                    //Ältere Files löschen, da zum Start der erste Wert des MyFileInfos-Arrays am ältesten ist.
                    if ((gezippt)
                        || (vorhandeneMDBs >= dataBackups))
                    {
                        for (int i = 0; i <= (vorhandeneMDBs - dataBackups); i++)
                        {
                            try
                            {
                                File.Delete(MyFileInfos[i].FullName);
                            }
                            catch
                            {
                            }
                        }
                    }
                }

                // Counts again after deleting; the minus one subtracts the current customer.mdb,
                // which this pattern also matches.
                string[] files = Directory.GetFiles(Orders.Location, nKunde + "*.mdb",
                    System.IO.SearchOption.TopDirectoryOnly);
                vorhandeneMDBs = files.Length - 1;

                // Below the limit, a backup is made only when at least one backup already exists
                // and the server state is newer. At or above the limit, a backup of the current
                // file is always made. So with no earlier backups, this step creates none.
                if (vorhandeneMDBs < dataBackups)
                {
                    if (vorhandeneMDBs > 0)
                    {
                        if (gezippt)
                        {
                            string strMDBdiesen = Path.Combine(Orders.Location, nKunde + ".mdb");
                            string strMDBspeichern = Path.Combine(Orders.Location, nKunde);
                            if (File.Exists(strMDBdiesen))
                            {
                                // Backup names are customer + "# " + "dd MM yyyy - HH mm.mdb" from
                                // the server data state. For customer X at 14:05 on day 3, month
                                // 4, the name is "X# 03 04 <year> - 14 05.mdb". The copy
                                // overwrites a file of the same name.
                                string aktuellerDateinamen = Global.DatenstandServer.Day.ToString("00") + " " + Global.DatenstandServer.Month.ToString("00") + " " + Global.DatenstandServer.Year.ToString("0000")
                                    + " - " + Global.DatenstandServer.Hour.ToString("00") + " " + Global.DatenstandServer.Minute.ToString("00") + ".mdb";

                                File.Copy(strMDBdiesen, strMDBspeichern + "# " + aktuellerDateinamen, true);
                                FileInfo webInfo = new FileInfo(strMDBspeichern + "# " + aktuellerDateinamen);
                                // Setting CreationTime to the server data state makes the next
                                // run's comparison at the gezippt test work against this stamp
                                // instead of the copy time.
                                webInfo.CreationTime = Global.DatenstandServer;
                            }
                        }
                    }
                }
                else
                {
                    string strMDBdiesen = Path.Combine(Orders.Location, nKunde + ".mdb");
                    string strMDBspeichern = Path.Combine(Orders.Location, nKunde);
                    if (File.Exists(strMDBdiesen))
                    {
                        string aktuellerDateinamen = Global.DatenstandServer.Day.ToString("00") + " " + Global.DatenstandServer.Month.ToString("00") + " " + Global.DatenstandServer.Year.ToString("0000")
                            + " - " + Global.DatenstandServer.Hour.ToString("00") + " " + Global.DatenstandServer.Minute.ToString("00") + ".mdb";

                        File.Copy(strMDBdiesen, strMDBspeichern + "# " + aktuellerDateinamen, true);
                        FileInfo webInfo = new FileInfo(strMDBspeichern + "# " + aktuellerDateinamen);
                        webInfo.CreationTime = Global.DatenstandServer;
                    }
                }

                // Buttons and the list are locked so the selection and theCheckedQuery cannot
                // change while the download runs.
                button1.Enabled = false;
                button2.Enabled = false;
                ListViewVertreter.Enabled = false;

                this.Update();
                progressBar1.Minimum = 0;
                // Roughly one progress step per table copy, plus one for images when that box is
                // ticked; GetTable never moves the bar past this maximum.
                progressBar1.Maximum = 37 + (chkImagesDownload.Checked ? 1 : 0); //"Lade Preislisten..."
                this.progressBar1.Value = 1;

                string strKunde = "COMELEO";
                string Benutzer, mPasswort;
                Microsoft.Win32.RegistryKey rt =
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
                if (rt == null)
                    rt = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
                // The customer code comes from the registry again and is also stored in
                // this.Kunde, which the helper methods that build their own connection strings
                // read.
                this.Kunde = rt.GetValue("Kunde", "COMELEO").ToString();
                strKunde = this.Kunde;
                Benutzer = rt.GetValue("Benutzer", "cs").ToString();
                mPasswort = rt.GetValue("Passwort", "").ToString();

                rt = null;

                // User settings come from Win_Benutzer when it has a row for this user and
                // representative, otherwise from Benutzer. Each column is copied into the registry
                // by GetSettingsTable.
                if (CheckTable(BenutzerID, VertreterID, strKunde, "Settings", "SELECT * FROM Win_Benutzer WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                {
                    GetSettingsTable(BenutzerID, VertreterID, strKunde, "Settings", "SELECT * FROM Win_Benutzer WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                }
                else
                {
                    GetSettingsTable(BenutzerID, VertreterID, strKunde, "Settings", "SELECT * FROM Benutzer WHERE BenutzerID = @BenutzerID");
                }

                //ZIPPEDDOWNLOAD ->
                if (isZippedDownload(strKunde, "SELECT * FROM Settings"))
                {
                    progressBar2.Visible = true;
                    // Exceptions are caught inside the worker and turned into hasErrors, so the
                    // failure reaches the later checks instead of ending the thread unhandled.
                    ThreadStart job = new ThreadStart(delegate
                    {
                        try
                        {
                            zipzipDownload(nKunde, mPasswort, mdbFile);
                        }
                        catch (Exception ex)
                        {
                            Log.Error("Fehler beim gezippten Download: " + ex.Message, ex);
                            hasErrors = true;
                        }
                    });
                    Thread thread = new Thread(job);
                    thread.Start();  // Start the thread

                    // The UI thread polls every 10 ms while the worker lives. It copies progress1
                    // and groupBoxText onto the form and cycles progressBar2 from 0 to 99 as an
                    // activity indicator. The form stays blocked, and only the explicit Update
                    // calls repaint it.
                    progressBar1.Maximum = 5;//CheckIfZippedMaxValue
                    progressBar1.Value = 0;
                    progressBar2.Maximum = 100;
                    progressBar2.Value = 0;
                    this.Update();
                    while (thread.IsAlive)
                    {
                        progressBar1.Value = progress1;
                        progressBar2.Value++;
                        if (progressBar2.Maximum <= progressBar2.Value)
                            progressBar2.Value = 0;
                        progressBar1.Update();
                        groupBox1.Update();
                        groupBox2.Text = groupBoxText;//das si wichtig für die Fortschrittsanzeige
                        groupBox2.Update();
                        System.Threading.Thread.Sleep(10);
                    }

                    // Join returns at once here, because the loop above only exits once the thread
                    // has finished.
                    thread.Join();

                }
                else
                {
                    // The table-by-table path starts from a fresh copy of the template; when the
                    // template is missing, the first MDB access opens a path with no file and
                    // fails.
                    if (File.Exists(mdbFile))
                        File.Delete(mdbFile);

                    if (File.Exists(mSourceFile))
                        File.Copy(mSourceFile, mdbFile);

                    ((MainForm)myOwner).SetStatusLine();

                    //<<Kompatibilitätscheck>>

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Verkaufseinheiten", "SELECT * FROM Verkaufseinheiten"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Verkaufseinheiten", "SELECT * FROM Verkaufseinheiten");
                    }

                    // The recurring pattern below: CheckTable runs the query as a row count, and
                    // only a non-zero count selects that source. Win_ tables are scoped to this
                    // user and representative; the fallback is usually the plain table without a
                    // filter.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Auftraege", "SELECT * FROM Win_Auftraege WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        // CheckClientMode reads one row only to learn the column count, which sets
                        // Orders.RabattVersion and is saved to the registry.
                        CheckClientMode("SELECT TOP 1 * FROM Win_Auftraege");
                    }
                    else
                    {
                        CheckClientMode("SELECT TOP 1 * FROM Auftraege");
                    }

                    // Sets Orders.isLieferKWFarbe from whether the coloured delivery-week view has
                    // rows for the selected representatives; the ArtikelLieferKW copy further down
                    // chooses its view by this flag.
                    CheckisLieferKWFarbe(BenutzerID, VertreterID, strKunde, "ArtikelLieferKW", "SELECT * FROM ViewArtikelLieferKWFarbe WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");

                    // Marks the selection on the server. All of the user's link rows are first
                    // reset to not chosen, and then only the checked representatives are set with
                    // a start time. Reversing the order would clear the new selection.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "VertreterBenuzter", "SELECT * FROM Win_VertreterBenutzer WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        UpdateServer("UPDATE Win_BenutzerVertreter SET Gewaehlt = 0 WHERE BenutzerID = " + BenutzerID);
                        UpdateServer("UPDATE Win_BenutzerVertreter SET Gewaehlt = 1, LetzterDownloadStart = GETDATE() WHERE BenutzerID = " + BenutzerID + " AND (" + theCheckedQuery + ")");
                    }
                    else
                    {
                        UpdateServer("UPDATE BenutzerVertreter SET Gewaehlt = 0 WHERE BenutzerID = " + BenutzerID);
                        UpdateServer("UPDATE BenutzerVertreter SET Gewaehlt = 1, LetzterDownloadStart = GETDATE() WHERE BenutzerID = " + BenutzerID + " AND (" + theCheckedQuery + ")");
                    }

                    // GetTable treats TextTable specially and also reloads Orders.LangArr from it,
                    // so labels shown after this point use the new texts.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "TextTable", "SELECT * FROM Win_TextTable WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "TextTable", "SELECT * FROM Win_TextTable WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "TextTable", "SELECT * FROM TextTable");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "DefaultLanguage", "SELECT * FROM Win_Defautllanguage WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "DefaultLanguage", "SELECT * FROM Win_Defaultlanguage WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "DefaultLanguage", "SELECT * FROM Defaultlanguage");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Settings", "SELECT * FROM Win_Settings WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Settings", "SELECT * FROM Win_Settings WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Settings", "SELECT * FROM Sales_Settings");
                    }

                    // Optional tables use else-if: when neither source has rows, no local table is
                    // created at all.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "PositionSortOrder", "SELECT * FROM Win_PositionSortOrder WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "PositionSortOrder", "SELECT * FROM Win_PositionSortOrder WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else if (CheckTable(BenutzerID, VertreterID, strKunde, "PositionSortOrder", "SELECT * FROM PositionSortOrder"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "PositionSortOrder", "SELECT * FROM PositionSortOrder");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "PositionSortSearch", "SELECT * FROM Win_PositionSortSearch WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "PositionSortSearch", "SELECT * FROM Win_PositionSortSearch WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else if (CheckTable(BenutzerID, VertreterID, strKunde, "PositionSortSearch", "SELECT * FROM PositionSortSearch"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "PositionSortSearch", "SELECT * FROM PositionSortSearch");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "LieferKW", "SELECT * FROM Win_LieferKW WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "LieferKW", "SELECT * FROM Win_LieferKW WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        // The fallback adds a Display column made by joining LieferKW and
                        // LieferKWText with " - ".
                        GetTable(BenutzerID, VertreterID, strKunde, "LieferKW", "SELECT *, (LieferKW + ' - ' + LieferKWText) as Display FROM LieferKW");
                    }

                    // One specific customer code gets only the Dutch (LANG = 'NL') customer texts;
                    // all others get every language.
                    if (strKunde.ToUpper().Equals("ZENVORIO30"))
                    {
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "KundenTexte", "SELECT * FROM Win_KundenTexte WHERE LANG = 'NL' AND BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundenTexte", "SELECT * FROM Win_KundenTexte WHERE LANG = 'NL' AND BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundenTexte", "SELECT * FROM KundenTexte where LANG = 'NL'");
                        }
                    }
                    else
                    {
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "KundenTexte", "SELECT * FROM Win_KundenTexte WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundenTexte", "SELECT * FROM Win_KundenTexte WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundenTexte", "SELECT * FROM KundenTexte");
                        }
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "TAB_Liefertermine", "SELECT * FROM Win_TAB_Liefertermine WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "TAB_Liefertermine", "SELECT * FROM Win_TAB_Liefertermine WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "TAB_Liefertermine", "SELECT * FROM TAB_Liefertermine");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Vertreter", "SELECT * FROM Win_Vertreter WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID AND Gewaehlt = 1"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Vertreter", "SELECT * FROM Win_Vertreter WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID AND Gewaehlt = 1");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Vertreter", "SELECT * FROM ViewVertreter WHERE BenutzerID = @BenutzerID AND Gewaehlt = 1");
                    }
                    // The index is built right after the copy. If MDBQuery fails here, it sets
                    // hasErrors, which makes every later CheckTable and GetTable return false.
                    MDBQuery("CREATE INDEX IDX_VertreterID ON Vertreter(VertreterID)");
                    // Order types come from the server if either source has rows. Otherwise a
                    // local AuftragsArten table is created with two fixed rows. Each row's client
                    // price list table name depends on whether the matching Win_ price list table
                    // has rows for this user.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "AuftragsArten", "SELECT * FROM Win_AuftragsArten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "AuftragsArten", "SELECT * FROM Win_AuftragsArten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else if (CheckTable(BenutzerID, VertreterID, strKunde, "AuftragsArten", "SELECT * FROM AuftragsArten"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "AuftragsArten", "SELECT * FROM AuftragsArten");
                    }
                    else
                    {
                        MDBQuery("CREATE TABLE AuftragsArten(" +
                                 "[AuftragsArtID] int, " +
                                 "[AuftragsArtText] text (50), " +
                                 "[AuftragsartTextID] int, " +
                                 "[ArtikelTabelle] text (50), " +
                                 "[PreislistenTabelle] text (50), " +
                                 "[ClientArtikelTable] text (50), " +
                                 "[ClientPreislisteTable] text (50)" +
                                 ")");
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Win_LagerPreislisten", "SELECT * FROM Win_LagerPreislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            MDBQuery("INSERT INTO AuftragsArten VALUES (1, 'Sofortauftrag', 329, 'ViewBenutzerLager_Bild3', 'LagerPreislisten', 'Lager', 'Win_LagerPreislisten')");
                        }
                        else
                        {
                            MDBQuery("INSERT INTO AuftragsArten VALUES (1, 'Sofortauftrag', 329, 'ViewBenutzerLager_Bild3', 'LagerPreislisten', 'Lager', 'LagerPreislisten')");
                        }
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Win_ArtikelPreislisten", "SELECT * FROM Win_ArtikelPreislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            MDBQuery("INSERT INTO AuftragsArten VALUES (2, 'Terminauftrag', 330, 'ViewBenutzerArtikel_Bild3', 'ArtikelPreislisten', 'Artikel', 'Win_ArtikelPreislisten')");
                        }
                        else
                        {
                            MDBQuery("INSERT INTO AuftragsArten VALUES (2, 'Terminauftrag', 330, 'ViewBenutzerArtikel_Bild3', 'ArtikelPreislisten', 'Artikel', 'ArtikelPreislisten')");
                        }
                    }

                    // The list is read from the server tables, not from the local rows inserted
                    // above. For each order type, the article table and price lists named in that
                    // record are copied and indexed.
                    List<Utils.AuftragsArt> AList1 = GetAuftragsArtenForMakeDownloadMethod();
                    foreach (Utils.AuftragsArt auArt in AList1)
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, auArt.ClientArtikelTable, "SELECT * FROM " + auArt.ArtikelTabelle + " WHERE BenutzerID = @BenutzerID  AND (" + theCheckedQuery + ")");
                        MDBQuery("CREATE INDEX IDX_" + auArt.ClientArtikelTable + " ON " + auArt.ClientArtikelTable + "(Artikel)");

                        // A client price list name containing "Win_" marks a source scoped per
                        // user and representative, so the selection filter is added. Either way, a
                        // "_FromDate" variant of the source is preferred when it has rows.
                        if (auArt.ClientPreislisteTable.Contains("Win_"))
                        {
                            if (CheckTable(BenutzerID, VertreterID, strKunde, auArt.ClientPreislisteTable, "SELECT * FROM " + auArt.PreislistenTabelle + "_FromDate" + " WHERE BenutzerID = @BenutzerID  AND (" + theCheckedQuery + ")"))
                                GetTable(BenutzerID, VertreterID, strKunde, auArt.ClientPreislisteTable, "SELECT * FROM " + auArt.PreislistenTabelle + "_FromDate" + " WHERE BenutzerID = @BenutzerID  AND (" + theCheckedQuery + ")");
                            else
                                GetTable(BenutzerID, VertreterID, strKunde, auArt.ClientPreislisteTable, "SELECT * FROM " + auArt.PreislistenTabelle + " WHERE BenutzerID = @BenutzerID  AND (" + theCheckedQuery + ")");
                        }
                        else
                        {
                            if (CheckTable(BenutzerID, VertreterID, strKunde, auArt.ClientPreislisteTable, "SELECT * FROM " + auArt.PreislistenTabelle + @"_FromDate"))
                                GetTable(BenutzerID, VertreterID, strKunde, auArt.ClientPreislisteTable, "SELECT * FROM " + auArt.PreislistenTabelle + @"_FromDate");
                            else
                                GetTable(BenutzerID, VertreterID, strKunde, auArt.ClientPreislisteTable, "SELECT * FROM " + auArt.PreislistenTabelle);

                        }

                        MDBQuery("CREATE INDEX IDX_" + auArt.ClientPreislisteTable + " ON " + auArt.ClientPreislisteTable + "(Preisliste)");
                        // The sales price list is copied only when the record names a non-blank
                        // client table for it.
                        if ((!string.IsNullOrEmpty(auArt.ClientPreislisteVKTable)) && (auArt.ClientPreislisteVKTable.Trim().Length > 0))
                        {
                            if (auArt.ClientPreislisteVKTable.Contains("Win_"))
                                GetTable(BenutzerID, VertreterID, strKunde, auArt.ClientPreislisteVKTable, "SELECT * FROM " + auArt.PreislistenVKTabelle + " WHERE BenutzerID = @BenutzerID  AND (" + theCheckedQuery + ")");
                            else
                                GetTable(BenutzerID, VertreterID, strKunde, auArt.ClientPreislisteVKTable, "SELECT * FROM " + auArt.PreislistenVKTabelle);
                            MDBQuery("CREATE INDEX IDX_" + auArt.ClientPreislisteVKTable + " ON " + auArt.ClientPreislisteVKTable + "(Preisliste)");
                        }
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Auftragstexte", "SELECT * FROM Win_Auftragstexte WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Auftragstexte", "SELECT * FROM Win_Auftragstexte WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Auftragstexte", "SELECT * FROM Auftragstexte");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Versandarten", "SELECT * FROM Win_Versandarten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Versandarten", "SELECT * FROM Win_Versandarten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Versandarten", "SELECT * FROM Versandarten");
                    }

                    // The Win_ customer source is filtered by all selected representatives; the
                    // fallback view is filtered by the user only.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Kunden", "SELECT * FROM Win_Kunden WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Kunden", "SELECT * FROM Win_Kunden WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Kunden", "SELECT * FROM ViewKunden WHERE BenutzerID = @BenutzerID");
                    }
                    MDBQuery("CREATE INDEX IDX_Kunde ON Kunden(KundenID)");
                    // Customer-specific branches. One lowercase code, and any code containing
                    // "30", filter price lists and countries by all selected representatives. Two
                    // named codes try Win_, then Sales_, then the plain table. All remaining codes
                    // filter by the main representative.
                    if (strKunde.ToLower().Equals("lordevan") || (strKunde.IndexOf("30") != -1))
                    {
                        //Zusätzliche Infos für den Auftrag
                        if ("COMELEO".Equals(strKunde))
                        {
                            // This branch adds a computed FromDate column built on the server from
                            // the current date plus 30 days.
                            if (CheckTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT *, cast(convert(varchar(12),getdate()+30,0) as FromDate) as FromDate FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")"))
                            {
                                GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT *, cast(convert(varchar(12),getdate()+30,0) as FromDate) as FromDate FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                            }
                            else
                            {
                                //Sales_Preislisten
                                GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT *, cast(convert(varchar(12),getdate()+30,0) as FromDate) as FromDate FROM Sales_Preislisten WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                            }
                        }
                        else
                        {
                            if (CheckTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")"))
                            {
                                GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                            }
                            else
                            {
                                GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Sales_Preislisten WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                            }
                        }
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Win_Laender WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Win_Laender WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Sales_Laender WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                        }
                    }
                    else if (strKunde.ToUpper().Equals("GARDANIA") || (strKunde.ToUpper().Equals("AMERICANA")))
                    {
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else if (CheckTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Sales_Preislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Sales_Preislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Preislisten");
                        }
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Win_Laender WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Win_Laender WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else if (CheckTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Sales_Laender WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Sales_Laender WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Laender");
                        }
                    }
                    else
                    {
                        if ("COMELEO".Equals(strKunde))
                        {
                            // FromDate is the server date with the time dropped: convert style 0
                            // into varchar(12) keeps only the "mon dd yyyy " part before the cast
                            // back to datetime.
                            if (CheckTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT *, cast(convert(varchar(12),getdate(),0) as datetime) as FromDate FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                            {
                                GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT *, cast(convert(varchar(12),getdate(),0) as datetime) as FromDate FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                            }
                            else
                            {
                                GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT *, cast(convert(varchar(12),getdate(),0) as datetime) as FromDate FROM Preislisten");
                            }
                        }
                        else
                        {
                            if (CheckTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                            {
                                GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Win_Preislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                            }
                            else
                            {
                                GetTable(BenutzerID, VertreterID, strKunde, "Preislisten", "SELECT * FROM Preislisten");
                            }
                        }

                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Win_Laender WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Win_Laender WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Laender", "SELECT * FROM Laender");
                        }
                    }
                    // Copied only when present; no fallback source exists for this table.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Win_KundeArtikelPreislisten", "SELECT * FROM Win_KundeArtikelPreislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Win_KundeArtikelPreislisten", "SELECT * FROM Win_KundeArtikelPreislisten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Rabatte", "SELECT * FROM Win_Rabatte WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Rabatte", "SELECT * FROM Win_Rabatte WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Rabatte", "SELECT * FROM Rabatte");
                    }


                    // The same two named customer codes use a three-level fallback for customer
                    // discounts; other customers get a four-column index whenever a source was
                    // copied.
                    if (strKunde.ToUpper().Equals("GARDANIA") || (strKunde.ToUpper().Equals("AMERICANA")))
                    {
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM Win_KundeRabatt WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM Win_KundeRabatt WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else if (CheckTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM Sales_KundeRabatt WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM Sales_KundeRabatt WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM KundeRabatt");
                        }
                    }
                    else
                    {
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM Win_KundeRabatt WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM Win_KundeRabatt WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                            // The composite index is created only after a successful choice of
                            // source, so the table it refers to exists.
                            CreateIndexForTable("KundeRabatt", "(KundenID, AuftragsartID, ProduktbereichID, RabattType)");
                        }
                        else if (CheckTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM KundeRabatt"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "KundeRabatt", "SELECT * FROM KundeRabatt");
                            CreateIndexForTable("KundeRabatt", "(KundenID, AuftragsartID, ProduktbereichID, RabattType)");
                        }
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "SettingsExport", "SELECT * FROM Win_SettingsExport WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "SettingsExport", "SELECT * FROM Win_SettingsExport WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else if (CheckTable(BenutzerID, VertreterID, strKunde, "SettingsExport", "SELECT * FROM SettingsExport"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "SettingsExport", "SELECT * FROM SettingsExport");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "KundenStatistik", "SELECT * FROM Win_KundenStatistik WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "KundenStatistik", "SELECT * FROM Win_KundenStatistik WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else if (CheckTable(BenutzerID, VertreterID, strKunde, "KundenStatistik", "SELECT * FROM KundenStatistik"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "KundenStatistik", "SELECT * FROM KundenStatistik");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "ProduktbereicheKunden", "SELECT * FROM Win_ProduktbereicheKunden WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "ProduktbereicheKunden", "SELECT * FROM Win_ProduktbereicheKunden WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else if (CheckTable(BenutzerID, VertreterID, strKunde, "ProduktbereicheKunden", "SELECT * FROM ProduktbereicheKunden WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "ProduktbereicheKunden", "SELECT * FROM ProduktbereicheKunden WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }




                    // These copies have no existence check. A failure here sets hasErrors unless
                    // Orders.CheckOptionalTable lists the destination table.
                    GetTable(BenutzerID, VertreterID, strKunde, "Produktbereiche", "SELECT * FROM ViewProduktbereicheArtikel WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");

                    // The delivery-week source follows the flag set by CheckisLieferKWFarbe
                    // earlier in this run.
                    if (Orders.isLieferKWFarbe)
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "ArtikelLieferKW", "SELECT * FROM ViewArtikelLieferKWFarbe WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "ArtikelLieferKW", "SELECT * FROM ViewArtikelLieferKW WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");
                    }

                    MDBQuery("CREATE INDEX IDX_AKW ON ArtikelLieferKW(Artikelgruppe)");

                    GetTable(BenutzerID, VertreterID, strKunde, "LagerProduktbereiche", "SELECT * FROM ViewProduktbereicheLager WHERE BenutzerID = @BenutzerID AND (" + theCheckedQuery + ")");

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "ArtikelEAN", "SELECT * FROM Win_ArtikelEAN WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "ArtikelEAN", "SELECT * FROM Win_ArtikelEAN WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }
                    else
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "ArtikelEAN", "SELECT * FROM ArtikelEAN");
                    }

                    // Two warehouse export tables are copied only for two specific customer codes.
                    if (strKunde.ToUpper().Equals("SYNOZA30") || strKunde.ToUpper().Equals("SYNOZA"))
                    {
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Export_LagerArtikelKommt", "SELECT * FROM Win_Export_LagerArtikelKommt WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Export_LagerArtikelKommt", "SELECT * FROM Win_Export_LagerArtikelKommt WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Export_LagerArtikelKommt", "SELECT * FROM Export_LagerArtikelKommt");
                        }
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Export_LagerSofort", "SELECT * FROM Win_Export_LagerSofort WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Export_LagerSofort", "SELECT * FROM Win_Export_LagerSofort WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                        }
                        else
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Export_LagerSofort", "SELECT * FROM Export_LagerSofort");
                        }
                    }

                    // The tables from here on are copied only when they exist and have rows; the
                    // Table argument of CheckTable serves only as a label, and the query decides.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Artikel_Groessentexte", "SELECT * FROM Artikel_Groessentexte"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Artikel_Groessentexte", "SELECT * FROM Artikel_Groessentexte");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "PositionsDateSettings", "SELECT * FROM PositionsDateSettings"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "PositionsDateSettings", "SELECT * FROM PositionsDateSettings");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "UebersetzungGroessen", "SELECT * FROM UebersetzungGroessen WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "UebersetzungGroessen", "SELECT * FROM UebersetzungGroessen WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Win_UebersetzungGroessen", "SELECT * FROM Win_UebersetzungGroessen WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Win_UebersetzungGroessen", "SELECT * FROM Win_UebersetzungGroessen WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID");
                    }

                    if (CheckTable(BenutzerID, VertreterID, strKunde, "LaenderMWST", "SELECT * FROM LaenderMWST"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "LaenderMWST", "SELECT * FROM LaenderMWST");
                    }
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "KundeLaendercode", "SELECT * FROM KundeLaendercode"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "KundeLaendercode", "SELECT * FROM KundeLaendercode");
                    }
                    // The view is stored locally under the shorter name Kundenartikelnummer.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "View_Kundenartikelnummer", "SELECT * FROM View_Kundenartikelnummer"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "Kundenartikelnummer", "SELECT * FROM View_Kundenartikelnummer ");
                    }
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "DruckArten", "SELECT * FROM DruckArten"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "DruckArten", "SELECT * FROM DruckArten ");
                    }
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "DruckSort", "SELECT * FROM DruckSort"))
                    {
                        GetTable(BenutzerID, VertreterID, strKunde, "DruckSort", "SELECT * FROM DruckSort ");
                    }

                    // Both customer article tables are copied only when each has rows, so neither
                    // is present locally without the other.
                    if (CheckTable(BenutzerID, VertreterID, strKunde, "Artikel_KundenArtikel", "SELECT * FROM Artikel_KundenArtikel"))
                    {
                        if (CheckTable(BenutzerID, VertreterID, strKunde, "Artikel_KundenArtikel", "SELECT * FROM Artikel_KundenArtikelNummer"))
                        {
                            GetTable(BenutzerID, VertreterID, strKunde, "Artikel_KundenArtikel", "SELECT * FROM Artikel_KundenArtikel ");
                            GetTable(BenutzerID, VertreterID, strKunde, "Artikel_KundenArtikelNummer", "SELECT * FROM Artikel_KundenArtikelNummer ");
                        }
                    }

                    // Closes the Access connection that CheckConnection opened lazily during the
                    // copies above.
                    connection.Close();
                }

                DateTime myDate = DateTime.Now;
                string pathImageFile = String.Empty;




                // Server-side file paths are resolved by the image service. A file is fetched into
                // the local customer folder only when GetFileAttributes returns a name for it.
                string XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\" + Orders.Kunde + ".html";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    FileDateiBildLaden(pathImageFile, XMLFile);
                }


                XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\" + Orders.Kunde + ".jpg";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    FileDateiBildLaden(pathImageFile, XMLFile);
                }

                // One specific customer code also fetches three extra image files.
                if (Orders.Kunde.ToUpper() == "PUETTMANN")
                {
                    XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\Püttmann.jpg";
                    if (XMLFileDateiInfoHolen(XMLFile))
                    {
                        DateTime dd = WebDateiLastWrite();
                        pathImageFile = WebDateiName();
                        FileDateiBildLaden(pathImageFile, XMLFile);
                    }

                    XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\Stummer.jpg";
                    if (XMLFileDateiInfoHolen(XMLFile))
                    {
                        DateTime dd = WebDateiLastWrite();
                        pathImageFile = WebDateiName();
                        FileDateiBildLaden(pathImageFile, XMLFile);
                    }

                    XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\Spacer.gif";
                    if (XMLFileDateiInfoHolen(XMLFile))
                    {
                        DateTime dd = WebDateiLastWrite();
                        pathImageFile = WebDateiName();
                        FileDateiBildLaden(pathImageFile, XMLFile);
                    }
                }
                try
                {
                    // The server addresses and port are read back from the Settings table of the
                    // new local data. Later connections in this run and the values saved to the
                    // registry below use them.
                    DataTable settingsTable = Database.ExecuteToTmpMdb("SELECT * FROM Settings");
                    if ((settingsTable != null) && (settingsTable.Rows.Count > 0))
                    {
                        foreach (DataRow dataRow in settingsTable.Rows)
                        {
                            if ((dataRow["SettingName"] != null) && (dataRow["SettingValue"] != null))
                            {
                                switch (dataRow["SettingName"].ToString())
                                {
                                    case "ServerAddress":
                                        Orders.ServerAddress = dataRow["SettingValue"].ToString();
                                        break;
                                    case "ServiceServerAddress":
                                        Orders.ServiceServerAddress = dataRow["SettingValue"].ToString();
                                        break;
                                    case "ServerPort":
                                        Orders.ServerPort = dataRow["SettingValue"].ToString();
                                        break;
                                    default:
                                        break;
                                }
                            }
                        }
                    }
                    else
                        throw new Exception("Nach dem Download konnte die Settings Tabelle nicht geladen werden.");  
                }
                catch (Exception ex)
                {
                    Log.Error("Fehler beim Versuch die lokale Settings Tabelle zu laden: "+ex.Message,ex);
                }



                // Images are fetched only when the box is ticked; old pictures are deleted first
                // only when the second box is also ticked.
                if (chkImagesDownload.Checked)
                {
                    if (chkImagesDelete.Checked)
                        DeleteOldPictures();
                    Global.managePreviewImages(false);
                    DownloadImages();
                }
                if (hasErrors)
                {

                    // After any error, the working MDB is deleted, so the restarted application
                    // does not open a partial database.
                    if (File.Exists(mdbFile))
                        File.Delete(mdbFile);
                    MessageBox.Show("Some errors occured. Please check your connection and try again later.");
                }
                {
                    Microsoft.Win32.RegistryKey rs =
                        Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + "\\" + strKunde, true);
                    if (rs == null)
                        rs = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + "\\" + strKunde);
                    // The service address, which may have been changed by the ticket retry or by
                    // the Settings table, is saved in the per-customer subkey before the Global
                    // settings are loaded and saved again.
                    rs.SetValue("ServiceServerAddress", Orders.ServiceServerAddress);
                    rs = null;

                    Global.RegLoadSpecificCurrentSettingsFromKunde(strKunde);

                    Global.RegSaveCurrentSettingsToKunde(strKunde);
                    DownloadReportFile();
                }
            }
            catch (Exception ex)
            {
                Log.Error("Fehler in MakeDownload: " + ex.Message, ex);
            }
        }

        /// <summary>
        /// Every index made this way is named NewIndex; the column list must include its own
        /// parentheses, for example "(KundenID, AuftragsartID)".
        /// </summary>
        private void CreateIndexForTable(string strTablename, string strFieldnames)
        {
            string createIndexQuery = "CREATE INDEX NewIndex ON " + strTablename + " " + strFieldnames;
            MDBQuery(createIndexQuery);
        }

        /// <summary>
        /// Global.DownloadReportfiles returns 1 for loaded and 0 for already current. When the
        /// first call does not return 1, it is called again, and that second result chooses between
        /// the two remaining log messages.
        /// </summary>
        private void DownloadReportFile()
        {
            if (Global.DownloadReportfiles() == 1)
            {
                Log.Info("Report geladen.");
            }
            else if (Global.DownloadReportfiles() == 0)
            {
                Log.Info("Report aktuell.");
            }
            else
            {
                Log.Info("Report konnte nicht geladen werden.");
            }
        }

        /// <summary>
        /// connecting, validating and fetching the Vertreters
        /// </summary>
        /// <param name="Kunde"></param>
        /// <param name="Benutzer"></param>
        /// <param name="Passwort"></param>
        private bool Authenticate(string Kunde, string Benutzer, string Passwort)
        {
            string strSql = "SELECT * FROM Win_Benutzer INNER JOIN Win_BenutzerVertreter ON Win_BenutzerVertreter.BenutzerID = Win_Benutzer.BenutzerID INNER JOIN Win_Vertreter ON Win_Vertreter.VertreterID = Win_BenutzerVertreter.VertreterID WHERE Win_Benutzer.BenutzerName = @BenutzerName AND Win_Benutzer.BenutzerPasswort = @BenutzerPasswort";

            string strConn = "Data Source=" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password=" + Orders.strDBPassword;
            SqlConnection connection = new SqlConnection(strConn);

            SqlCommand command = new SqlCommand(strSql, connection);
            command.CommandType = CommandType.Text;
            command.Parameters.AddWithValue("@BenutzerName", Benutzer);
            command.Parameters.AddWithValue("@BenutzerPasswort", Passwort);

            try
            {

                connection.Open();
                // The column order fixes the sub-item indexes UpdateSelectedVertreter reads: 0
                // name, 1 ID, 2 email. A width of 0 hides the ID and email columns.
                ListViewVertreter.Columns.Add("Vertreter", 235, HorizontalAlignment.Left);
                ListViewVertreter.Columns.Add("VertreterID", 0, HorizontalAlignment.Left);
                ListViewVertreter.Columns.Add("VertreterEmail", 0, HorizontalAlignment.Left);
                ListViewVertreter.CheckBoxes = true;
                ListViewVertreter.Items.Clear();

                // Change events are turned off while loading, and adding is blocked again when
                // loading ends.
                listOfParts = new BindingList<Part>();
                listOfParts.AllowNew = true;
                listOfParts.AllowRemove = false;
                listOfParts.RaiseListChangedEvents = false;
                listOfParts.AllowEdit = false;
                int i = -1;
                bool bln = false;

                try
                {
                    SqlDataReader rs = command.ExecuteReader();
                    while (rs.Read())
                    {
                        i++;
                        bln = true;
                        BenutzerID = Convert.ToInt32(rs["BenutzerID"]);
                        VertreterID = Convert.ToInt32(rs["VertreterID"]);
                        Microsoft.Win32.RegistryKey rk =
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
                        if (rk == null)
                            rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);

                        rk.SetValue("BenutzerID", BenutzerID.ToString());
                        rk.SetValue("BenutzerVollName", rs["BenutzerVollName"].ToString());
                        rk.SetValue("VertreterID", VertreterID.ToString());
                        rk = null;
                        Orders.Kunde = Kunde;
                        Orders.BenutzerID = BenutzerID;
                        Orders.VertreterID = VertreterID;                        

                        Orders.BenutzerVollName = rs["BenutzerVollName"].ToString();

                        listOfParts.Add(new Part(rs["Name1"].ToString(), Convert.ToInt32(rs["VertreterID"]), rs["Email"].ToString()));
                        bool Checked = (rs["Name1"].ToString() == VertreterName);

                        ListViewItem item = new ListViewItem(rs["Name1"].ToString());
                        item.SubItems.Add(rs["VertreterID"].ToString());
                        item.SubItems.Add(rs["Email"].ToString());
                        // The check state comes from the server's Gewaehlt flag, which
                        // MakeDownload set on the previous run, so the last selection is restored.
                        item.Checked = Convert.ToBoolean(rs["Gewaehlt"]);
                        ListViewVertreter.Items.Add(item);
                    }

                }
                catch (SqlException ex)
                {
                    // Only a SqlException, such as missing Win_ tables, leads to the fallback
                    // query; any other exception goes to the outer handler.
                    string WinDat = ex.Message.ToString();

                    strSql = "SELECT * FROM Benutzer INNER JOIN BenutzerVertreter ON BenutzerVertreter.BenutzerID = Benutzer.BenutzerID INNER JOIN Vertreter ON Vertreter.VertreterID = BenutzerVertreter.VertreterID WHERE Benutzer.BenutzerName = @BenutzerName AND Benutzer.BenutzerPasswort = @BenutzerPasswort";

                    command = new SqlCommand(strSql, connection);
                    command.CommandType = CommandType.Text;
                    command.Parameters.AddWithValue("@BenutzerName", Benutzer);
                    command.Parameters.AddWithValue("@BenutzerPasswort", Passwort);
                    SqlDataReader rs = command.ExecuteReader();

                    while (rs.Read())
                    {
                        i++;
                        bln = true;
                        BenutzerID = Convert.ToInt32(rs["BenutzerID"]);
                        VertreterID = Convert.ToInt32(rs["VertreterID"]);
                        Microsoft.Win32.RegistryKey rt =
                            Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
                        if (rt == null)
                            rt = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);

                        rt.SetValue("BenutzerID", BenutzerID.ToString());
                        rt.SetValue("BenutzerVollName", rs["BenutzerVollName"].ToString());
                        rt.SetValue("VertreterID", VertreterID.ToString());
                        rt = null;
                        Orders.Kunde = Kunde;
                        Orders.BenutzerID = BenutzerID;
                        Orders.VertreterID = VertreterID;
                        
                        Orders.BenutzerVollName = rs["BenutzerVollName"].ToString();

                        listOfParts.Add(new Part(rs["Name1"].ToString(), Convert.ToInt32(rs["VertreterID"]), rs["Email"].ToString()));
                        bool Checked = (rs["Name1"].ToString() == VertreterName);

                        ListViewItem item = new ListViewItem(rs["Name1"].ToString());
                        item.SubItems.Add(rs["VertreterID"].ToString());
                        item.SubItems.Add(rs["Email"].ToString());
                        item.Checked = Convert.ToBoolean(rs["Gewaehlt"]);
                        ListViewVertreter.Items.Add(item);
                    }
                }

                listOfParts.AllowNew = false;
                return bln;
            }
            catch (Exception ex)
            {
                // Connection or fallback failures are shown with the server address, set hasErrors
                // and return false, leaving the list empty.
                MessageBox.Show(ex.Message, "Cannot connect to server " + Orders.ServerAddress);
                hasErrors = true;
                return false;
            }
        }

        /// <summary>
        /// 6.2 funtion for handling the Zippedownload
        /// </summary>
        /// <param name="adress"></param>
        /// <param name="FileName"></param>
        /// <returns></returns>
        public string GetZipFile(string adress, string FileName)
        {
            try
            {
                System.Net.WebClient zipWebClient = new System.Net.WebClient();
                zipWebClient.DownloadFile(adress, FileName);
                return "done";
            }
            catch (Exception ex)
            {
                return ex.Message.ToString();
            }
        }

        /// <summary>
        /// Reads the server Settings table and returns true at the first row whose first column is
        /// "ZippedDownload" and second column is "1"; it relies on the column order (name, value).
        /// On error it shows the message, sets hasErrors and returns false.
        /// </summary>
        private bool isZippedDownload(string Kunde, string Query)
        {
            //Open connection to Server
            string strConn = "Data Source=" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password=" + Orders.strDBPassword;

            SqlConnection connection = new SqlConnection(strConn);
            SqlCommand command = new SqlCommand(Query, connection);

            command.CommandType = CommandType.Text;

            try
            {
                connection.Open();
                SqlDataReader rs = command.ExecuteReader();
                while (rs.Read())
                {
                    if ((rs.GetValue(0).ToString() == "ZippedDownload") && (rs.GetValue(1).ToString() == "1"))
                        return true;
                }

            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                hasErrors = true;
                return false;
            }
            return false;
        }
        /// <summary>
        /// 7.
        /// download the table for the setings
        /// </summary>
        /// <param name="BenutzerID"></param>
        /// <param name="VertreterID"></param>
        /// <param name="Kunde"></param>
        /// <param name="Table"></param>
        /// <param name="Query"></param>
        /// <returns></returns>
        private bool GetSettingsTable(int BenutzerID, int VertreterID, string Kunde, string Table, string Query)
        {
            //Open connection to Server
            string strConn = "Data Source=" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password=" + Orders.strDBPassword;
            SqlConnection connection = new SqlConnection(strConn);

            // The placeholders are replaced as text with the numeric IDs, so no SQL parameters are
            // needed; user 12 turns "BenutzerID = @BenutzerID" into "BenutzerID = 12".
            Query = Query.Replace("@BenutzerID", BenutzerID.ToString()).Replace("@VertreterID", VertreterID.ToString());

            //read and copy data from mssql server
            SqlCommand command = new SqlCommand(Query, connection);
            command.CommandType = CommandType.Text;
            try
            {
                connection.Open();
                SqlDataReader rs = command.ExecuteReader();
                // The target key is the program key name joined with Orders.ClientString, with no
                // separator added here.
                Microsoft.Win32.RegistryKey rk =
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + Orders.ClientString, true);
                if (rk == null)
                    rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + Orders.ClientString);
                while (rs.Read())
                {
                    // Every column of every row is stored as a string value named after the
                    // column, except BenutzerPasswort. With several rows, later rows overwrite
                    // earlier values.
                    for (int i = 0; i < rs.FieldCount; i++)
                    {
                        if (rs.GetName(i) != "BenutzerPasswort") //Passwörter dürfen nicht lokal gespeichert werden
                            rk.SetValue(rs.GetName(i), rs[i].ToString());

                    }
                }
                rk = null;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                hasErrors = true;
                return false;
            }
            return true;

        }
        /// <summary>
        /// Stores the flag in Orders and in the registry. SetValue stores a bool through its string
        /// form, "True" or "False".
        /// </summary>
        private void CheckisLieferKWFarbe(int BenutzerID, int VertreterID, string Kunde, string Table, string Query)
        {
            if (CheckTable(BenutzerID, VertreterID, Kunde, Table, Query))
                Orders.isLieferKWFarbe = true;
            else
                Orders.isLieferKWFarbe = false;
            Microsoft.Win32.RegistryKey rk =
                                Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
            if (rk == null)
                rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
            rk.SetValue("isLieferKWFarbe", Orders.isLieferKWFarbe);
            rk = null;


        }

        /// <summary>
        /// Existence probe used before most copies. It returns false while hasErrors is set, when
        /// the query throws (for example a missing table or view), or when the count is zero. Every
        /// "*" in the query is replaced, so "SELECT * FROM T WHERE A = 1" becomes "SELECT COUNT(*)
        /// AS C FROM T WHERE A = 1". The connection is closed in finally on every path.
        /// </summary>
        private bool CheckTable(int BenutzerID, int VertreterID, string Kunde, string Table, string Query)
        {
            if (hasErrors)
                return false;
            Query = Query.Replace("@BenutzerID", BenutzerID.ToString()).Replace("@VertreterID", VertreterID.ToString());

            //Open connection to Server
            string strConn = "Data Source=" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password=" + Orders.strDBPassword + ";Connection Timeout=90;";
            SqlConnection connection = new SqlConnection(strConn);

            //read and copy data from mssql server
            string Sql = Query.Replace("*", "COUNT(*) AS C");
            int Amount = -1;

            SqlCommand command = new SqlCommand(Sql, connection);
            command.CommandType = CommandType.Text;
            try
            {
                connection.Open();
                Amount = Convert.ToInt32(command.ExecuteScalar());
                if (Amount == 0)
                    return false;
            }
            catch (Exception ex)
            {
                //Version gibt es nicht
                return false;
            }
            finally
            {
                connection.Close();
            }
            return true;
        }




        /// <summary>
        /// 4. 
        /// Download the data into Access and 
        /// fill the table with the provided columns
        /// and the data accordingly
        /// </summary>
        /// <param name="Query"></param>
        /// <param name="BenutzerID"></param>
        /// <param name="VertreterID"></param>
        private bool GetTable(int BenutzerID, int VertreterID, string Kunde, string pDestinationTable, string Query)
        {

            if (hasErrors)
                return false;
            progressBar2.Value = 0;
            groupBox2.Text = "Lade " + pDestinationTable;
            // For destinations that Orders.CheckSpecialTable lists, the placeholders are left in
            // the query text.
            if (Orders.CheckSpecialTable(pDestinationTable))
            {
                //Sondertabelle == Ziel-Tabellenname
            }
            else
            {
                Query = Query.Replace("@BenutzerID", BenutzerID.ToString()).Replace("@VertreterID", VertreterID.ToString());
            }
            string sqlColumn = string.Empty;

            //Open connection to Server
            string strConn = "Data Source=" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password=" + Orders.strDBPassword + ";Connection Timeout=90;";
            SqlConnection connection = new SqlConnection(strConn);

            //read and copy data from mssql server
            string Sql = Query.Replace("*", "COUNT(*) AS C");
            int Amount = -1;

            SqlCommand command = new SqlCommand(Sql, connection);
            command.CommandType = CommandType.Text;
            command.CommandTimeout = 300;
            try
            {
                connection.Open();
                Amount = Convert.ToInt32(command.ExecuteScalar());

                if (Amount > 0)
                {
                    this.progressBar2.Minimum = 0;
                    this.progressBar2.Maximum = Amount;
                    this.progressBar2.Value = 0;
                }
                else
                {
                    this.progressBar2.Minimum = 0;
                    this.progressBar2.Maximum = 0;
                    this.progressBar2.Value = 0;
                }


            }
            catch (Exception ex)
            {
                // For optional tables a failed count is ignored and the copy is still attempted;
                // any failure there is ignored too.
                if (!Orders.CheckOptionalTable(pDestinationTable))
                {
                    connection.Close();
                    MessageBox.Show(ex.Message, pDestinationTable);
                    hasErrors = true;
                    return false;
                }
            }

            //query to server
            SqlCommand command2 = new SqlCommand(Query, connection);
            //Begin downloading from  server
            command2.CommandType = CommandType.Text;
            try
            {
                command2.CommandTimeout = 180;
                // TextTable is read once more into a DataTable to rebuild Orders.LangArr. Only
                // rows whose LANG equals the current language are stored, at index ID in an array
                // of 10000 entries. The table is then copied like any other.
                if (pDestinationTable == "TextTable")
                {
                    //weg von SqlDataReader!!!
                    System.Data.DataTable dt = new System.Data.DataTable();
                    System.Data.SqlClient.SqlDataAdapter da = new SqlDataAdapter(command2);
                    da.Fill(dt);
                    Orders.LangArr = new string[10000];
                    foreach (System.Data.DataRow dr in dt.Rows)
                    {
                        if (dr["LANG"].ToString().Equals(Orders.LangArrLang))
                            Orders.LangArr[Convert.ToInt32(dr["ID"])] = dr["TEXT"].ToString();
                    }
                }
                SqlDataReader rs2 = command2.ExecuteReader();

                //save fieldnames in s
                string s = "";
                for (int i = 0; i < rs2.GetSchemaTable().Columns.Count; i++)
                    s += i + "\t" + rs2.GetSchemaTable().Columns[i] + ";\n";

                //create MS Access table
                string CreateStr;
                CreateStr = "CREATE TABLE " + pDestinationTable + "(";
                for (int i = 0; i < rs2.FieldCount; i++)
                {
                    int nMax = 0;

                    // Type mapping: bit, int, smallint and datetime keep their names. bigint,
                    // float and decimal become float, and smallmoney becomes money. char and nchar
                    // become char(n), and varchar and nvarchar become text(n). Any other type
                    // shows a message and adds no column.
                    switch (rs2.GetDataTypeName(i))
                    {
                        case "bit":
                            CreateStr += "[" + rs2.GetName(i) + "] " + rs2.GetDataTypeName(i) + ", ";
                            break;
                        case "int":
                            CreateStr += "[" + rs2.GetName(i) + "] " + rs2.GetDataTypeName(i) + ", ";
                            break;
                        case "bigint":
                            CreateStr += "[" + rs2.GetName(i) + "] " + "float" + ", ";
                            break;
                        case "float":
                            CreateStr += "[" + rs2.GetName(i) + "] " + "float" + ", ";
                            break;
                        case "decimal":
                            CreateStr += "[" + rs2.GetName(i) + "] " + "float" + ", ";
                            break;
                        case "smallmoney":
                            CreateStr += "[" + rs2.GetName(i) + "] " + "money" + ", ";
                            break;
                        case "char":
                            // Item 2 of a schema-table row is ColumnSize. Sizes above 255 are
                            // capped at 255, so varchar(40) gives text (40) and nvarchar(1000)
                            // gives text (255).
                            nMax = Convert.ToInt32(rs2.GetSchemaTable().Rows[i].ItemArray[2]);
                            if (nMax > 255)
                                nMax = 255;
                            CreateStr += "[" + rs2.GetName(i) + "] " + "char (" + nMax + "), ";
                            break;
                        case "nchar":
                            nMax = Convert.ToInt32(rs2.GetSchemaTable().Rows[i].ItemArray[2]);
                            if (nMax > 255)
                                nMax = 255;
                            CreateStr += "[" + rs2.GetName(i) + "] " + "char (" + nMax + "), ";
                            break;
                        case "varchar":
                            nMax = Convert.ToInt32(rs2.GetSchemaTable().Rows[i].ItemArray[2]);
                            if (nMax > 255)
                                nMax = 255;
                            CreateStr += "[" + rs2.GetName(i) + "] " + "text" + " (" + nMax + "), ";
                            break;
                        case "nvarchar":
                            nMax = Convert.ToInt32(rs2.GetSchemaTable().Rows[i].ItemArray[2]);
                            if (nMax > 255)
                                nMax = 255;
                            CreateStr += "[" + rs2.GetName(i) + "] " + "text" + " (" + nMax + "), ";
                            break;
                        case "datetime":
                            CreateStr += "[" + rs2.GetName(i) + "] " + rs2.GetDataTypeName(i) + ", ";
                            break;
                        case "smallint":
                            CreateStr += "[" + rs2.GetName(i) + "] " + rs2.GetDataTypeName(i) + ", ";
                            break;
                        default:
                            MessageBox.Show("Unknown field: " + rs2.GetDataTypeName(i));
                            break;
                    }
                }
                // Removes the trailing ", " and closes the list, for example "CREATE TABLE T([A]
                // int, [B] text (40))".
                CreateStr = CreateStr.Substring(0, CreateStr.Length - 2) + ")";
                // Dropping first lets a repeated download replace the table; a failed drop, such
                // as for a table that does not exist yet, is ignored.
                MDBDropTable(pDestinationTable);
                MDBQuery(CreateStr);
                this.Refresh();
                this.Update();

                //transfer data to access
                int aCt = 0;
                int bCt = 0;
                // Builds a literal INSERT for each row. bit becomes '1' or '0'. int and bigint are
                // written bare, or NULL when the value's string form is empty. datetime and all
                // other values are quoted with single quotes doubled. Example: (5, "O'Neil",
                // DBNull datetime) gives "INSERT INTO T VALUES (5, 'O''Neil', NULL)". The loop
                // stops as soon as hasErrors is set.
                while (rs2.Read() && !hasErrors)
                {
                    string sql = "INSERT INTO " + pDestinationTable + " VALUES (";
                    for (int i = 0; i < rs2.FieldCount; i++)
                    {
                        switch (rs2.GetDataTypeName(i))
                        {
                            case "bit":
                                sql += "'" + ((rs2[i].ToString().ToLower() == "true") ? '1' : '0') + "', ";
                                break;
                            case "int":
                                if (rs2[i].ToString().Length == 0)
                                    sql += "NULL, ";
                                else
                                    sql += rs2[i].ToString() + ", ";
                                break;
                            case "bigint":
                                if (rs2[i].ToString().Length == 0)
                                    sql += "NULL, ";
                                else
                                    sql += rs2[i].ToString() + ", ";
                                break;
                            case "datetime":
                                if (rs2[i].ToString().Length == 0)
                                    sql += "NULL, ";
                                else
                                    sql += "'" + rs2[i].ToString().Replace("'", "''") + "', ";
                                break;
                            default:
                                sql += "'" + rs2[i].ToString().Replace("'", "''") + "', ";
                                break;
                        }
                    }
                    sql = sql.Substring(0, sql.Length - 2) + ")";
                    MDBQuery(sql);
                    aCt++;
                    // Since bCt is set to aCt after each refresh, this fires whenever aCt reaches
                    // a new multiple of 10: at rows 10, 20, 30 and so on.
                    if (((int)aCt / 10) != bCt / 10)
                    {
                        progressBar2.Value = aCt;
                        progressBar2.Invalidate();
                        progressBar2.Refresh();
                        progressBar2.Update();
                        bCt = aCt;

                        this.Focus();
                        this.Invalidate();
                        this.Refresh();
                        this.Update();

                        // DoEvents lets the form process pending messages during long copies,
                        // since the copy runs on the UI thread.
                        Application.DoEvents();
                    }
                }
                rs2.Close();
            }
            catch (Exception ex)
            {
                if (!Orders.CheckOptionalTable(pDestinationTable))
                {
                    MessageBox.Show(ex.Message, pDestinationTable);
                    hasErrors = true;
                    return false;
                }
            }
            finally
            {
                connection.Close();
            }



            //progressbar einen Schritt weiterschieben
            if (this.progressBar1.Value < this.progressBar1.Maximum)
                this.progressBar1.Value += 1;
            this.progressBar1.Invalidate();
            this.progressBar1.Update();
            this.progressBar1.Refresh();
            return true;

        }

        /// <summary>
        /// check the connection wether its connected or not
        /// </summary>
        private void CheckConnection()
        {

            if (connection == null)
            {
                Microsoft.Win32.RegistryKey rk =
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
                if (rk == null)
                    rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
                string nKunde = rk.GetValue("Kunde", "COMELEO").ToString();
                rk = null;
                connectionString =
                    "Provider=Microsoft.JET.OLEDB.4.0; " +
                    @"Data Source=" + Path.Combine(Orders.Location, "__" + nKunde + ".mdb");
                connection = new OleDbConnection(connectionString);
                command = new OleDbCommand("", connection);
            }

            if (connection.State != ConnectionState.Open)
            {
                Microsoft.Win32.RegistryKey rk =
                    Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
                if (rk == null)
                    rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
                string nKunde = rk.GetValue("Kunde", "COMELEO").ToString();
                rk = null;
                connectionString =
                    "Provider=Microsoft.JET.OLEDB.4.0; " +
                    @"Data Source=" + Path.Combine(Orders.Location, "__" + nKunde + ".mdb");
                connection = new OleDbConnection(connectionString);
                command = new OleDbCommand("", connection);
                connection.Open();
            }
        }

        /// <summary>
        /// Reads the order types for the download from the server. It uses Win_AuftragsArten with
        /// real SQL parameters when that table has rows for this user and representative, and
        /// otherwise all rows of AuftragsArten. Each row becomes a Utils.AuftragsArt.
        /// Orders.RabattVersion is set from the column count. On a SqlException it shows the
        /// message and returns the rows read so far.
        /// </summary>
        private List<Utils.AuftragsArt> GetAuftragsArtenForMakeDownloadMethod()
        {
            string strConn = "Data Source=" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password=" + Orders.strDBPassword;
            SqlConnection connection = new SqlConnection(strConn);

            List<Utils.AuftragsArt> AList = new List<Utils.AuftragsArt>();
            SqlCommand command;
            if (CheckTable(BenutzerID, VertreterID, this.Kunde, "AuftragsArten", "SELECT * FROM Win_AuftragsArten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID"))
            {
                command = new SqlCommand(@"SELECT * FROM Win_AuftragsArten WHERE BenutzerID = @BenutzerID AND VertreterID = @VertreterID", connection);
                command.Parameters.AddWithValue("@BenutzerID", BenutzerID);
                command.Parameters.AddWithValue("@VertreterID", VertreterID);
            }
            else
            {
                command = new SqlCommand(@"SELECT * FROM AuftragsArten", connection);
            }
            command.CommandType = CommandType.Text;

            try
            {
                connection.Open();
                SqlDataReader rs = command.ExecuteReader();

                //Lese alle Datensätze und speichere
                while (rs.Read())
                {
                    Utils.AuftragsArt AuArt = new Utils.AuftragsArt();

                    AuArt.AuftragsArtID = Convert.ToInt32(rs["AuftragsArtID"]);
                    AuArt.AuftragsArtText = Convert.ToString(rs["AuftragsArtText"]);
                    AuArt.AuftragsartTextID = Convert.ToInt32(rs["AuftragsartTextID"]);
                    AuArt.ArtikelTabelle = Convert.ToString(rs["ArtikelTabelle"]);
                    AuArt.PreislistenTabelle = Convert.ToString(rs["PreislistenTabelle"]);
                    AuArt.PreislistenVKTabelle = Convert.ToString(rs["PreislistenVKTabelle"]);
                    AuArt.ClientArtikelTable = Convert.ToString(rs["ClientArtikelTable"]);
                    AuArt.ClientPreislisteTable = Convert.ToString(rs["ClientPreislisteTable"]);
                    AuArt.ClientPreislisteVKTable = Convert.ToString(rs["ClientPreislisteVKTable"]);

                    AList.Add(AuArt);
                }
                // RabattVersion becomes true only when the result has exactly that number of
                // columns.
                Orders.RabattVersion = (rs.FieldCount == 69);

            }
            catch (SqlException ex)
            {
                MessageBox.Show(ex.Message);
                return AList;
            }
            connection.Close();
            return AList;
        }

        /// <summary>
        /// Runs a statement on the customer database after replacing the placeholders as text. A
        /// SqlException is shown and returns false without setting hasErrors, so the download goes
        /// on.
        /// </summary>
        private bool UpdateServer(string MyQuery)
        {
            MyQuery = MyQuery.Replace("@BenutzerID", BenutzerID.ToString()).Replace("@VertreterID", VertreterID.ToString());

            string strConn = "Data Source=" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password=" + Orders.strDBPassword;
            SqlConnection connection = new SqlConnection(strConn);

            SqlCommand command = new SqlCommand(MyQuery, connection);


            command.CommandType = CommandType.Text;

            try
            {

                connection.Open();
                command.ExecuteNonQuery();

            }
            catch (SqlException ex)
            {
                MessageBox.Show(ex.Message);
                return false;
            }
            connection.Close();
            return true;
        }

        /// <summary>
        /// Opens a reader only to see how many columns the query returns; that count sets
        /// Orders.RabattVersion, which is also saved to the registry. A SqlException is shown and
        /// returns false before the registry write.
        /// </summary>
        private bool CheckClientMode(string MyQuery)
        {
            string strConn = "Data Source=" + Orders.ServerAddress +
                "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password=" + Orders.strDBPassword;
            SqlConnection connection = new SqlConnection(strConn);

            SqlCommand command = new SqlCommand(MyQuery, connection);


            command.CommandType = CommandType.Text;

            try
            {

                connection.Open();
                SqlDataReader rs = command.ExecuteReader();
                Orders.RabattVersion = (rs.FieldCount == 69);

            }
            catch (SqlException ex)
            {
                MessageBox.Show(ex.Message);
                return false;
            }
            connection.Close();
            Microsoft.Win32.RegistryKey rk =
               Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
            if (rk == null)
                rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
            rk.SetValue("RabattVersion", Orders.RabattVersion);
            rk = null;

            return true;
        }

        /// <summary>
        /// drop data table ni access
        /// </summary>
        private bool MDBDropTable(string Table)
        {
            CheckConnection();
            try
            {
                command.CommandText = "DROP TABLE " + Table + "";
                command.ExecuteNonQuery();
            }
            catch
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// execute the access querry against the MS access file
        /// </summary>
        /// <param name="queryString"></param>
        private bool MDBQuery(string queryString)
        {
            CheckConnection();
            try
            {
                command.CommandText = @queryString;
                command.ExecuteNonQuery();

            }
            catch (SqlException ex)
            {
                MessageBox.Show("SqlException: " + ex.Message);
                hasErrors = true;
                return false;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Exception: " + ex.Message);
                hasErrors = true;
                return false;
            }
            return true;

        }



        /// <summary>
        /// Cancel only closes the form; nothing is downloaded or written.
        /// </summary>
        private void button1_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Passing -1 adds one step, any other value sets the position. Setting Value past Maximum
        /// throws, so callers set Maximum to the number of steps first.
        /// </summary>
        private void setProgressBar2(int i)
        {
            if (i == -1)
                progressBar2.Value = progressBar2.Value + 1;
            else
                progressBar2.Value = i;
            progressBar2.Invalidate();
            progressBar2.Refresh();
            progressBar2.Update();

            this.Update();
        }

        /// <summary>
        /// Same as the single-argument overload, but first shows the image-download label with the
        /// current item in brackets in groupBox2.
        /// </summary>
        private void setProgressBar2(int i, string title)
        {
            this.groupBox2.Text = Orders.LangArr[42] + " ( " + title + " )";
            this.groupBox2.Invalidate();
            this.groupBox2.Refresh();
            this.groupBox2.Update();

            if (i == -1)
                progressBar2.Value = progressBar2.Value + 1;
            else
                progressBar2.Value = i;
            progressBar2.Invalidate();
            progressBar2.Refresh();
            progressBar2.Update();            

            this.Update();
        }

        /// <summary>
        /// Creates the local customer image folder if it is missing, deletes the files in it whose
        /// text after the last "." is JPG in any letter case, and then deletes every subfolder with
        /// all its contents.
        /// </summary>
        private void DeleteOldPictures()
        {
            string LocalImagePath = Global.DataLocation + "\\" + Orders.Kunde;
            if (!Directory.Exists(LocalImagePath))
            {
                Directory.CreateDirectory(LocalImagePath);
            }

            string[] strFiles = Directory.GetFiles(LocalImagePath);
            foreach (string s in strFiles)
            {
                string[] sExt = s.Split('.');
                if (sExt[sExt.Length - 1].ToUpper() == "JPG")
                    File.Delete(s);
            }

            string[] strFolds = Directory.GetDirectories(LocalImagePath);
            foreach (string s in strFolds)
            {
                Directory.Delete(s, true);
            }
        }

        /// <summary>
        /// Three modes by the BildFarbenformat setting. THUMB fetches a fixed set of seven combined
        /// image files. PURE syncs a folder tree by last-write time. Any other value fetches every
        /// listed file again into one flat folder.
        /// </summary>
        private void DownloadImages()
        {
            if (Orders.Settings.GetSetting_Int(Orders.ProgamSettings.BildFarbenformat) == (int)Global.Imagetyp.THUMB)
            {
                DateTime myDate = DateTime.Now;
                string pathImageFile = String.Empty;

                this.groupBox2.Text = Orders.LangArr[42];
                this.progressBar2.Minimum = 0;
                // Seven steps: after the initial zero, each of the seven fetches below adds one,
                // ending exactly at Maximum.
                this.progressBar2.Maximum = 7;
                setProgressBar2(0);
                this.groupBox2.Invalidate();
                this.groupBox2.Refresh();
                this.groupBox2.Update();

                string XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\XML\\thumbnails.png";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    XMLFileDateiBildLaden(pathImageFile, XMLFile);
                }

                // The step counts even when the file info lookup failed and nothing was fetched.
                setProgressBar2(-1);
                XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\XML\\imagedata.jpg";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    XMLFileDateiBildLaden(pathImageFile, XMLFile);
                }
                setProgressBar2(-1);
                XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\XML\\imagedata2.jpg";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    XMLFileDateiBildLaden(pathImageFile, XMLFile);
                }
                setProgressBar2(-1);
                XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\XML\\imagedata3.jpg";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    XMLFileDateiBildLaden(pathImageFile, XMLFile);
                }
                setProgressBar2(-1);
                XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\XML\\imagedata4.jpg";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    XMLFileDateiBildLaden(pathImageFile, XMLFile);
                }
                setProgressBar2(-1);
                XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\XML\\imagedata5.jpg";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    XMLFileDateiBildLaden(pathImageFile, XMLFile);
                }
                setProgressBar2(-1);
                XMLFile = "E:\\KUNDEN\\" + Orders.Kunde + "\\XML\\imagedata6.jpg";
                if (XMLFileDateiInfoHolen(XMLFile))
                {
                    DateTime dd = WebDateiLastWrite();
                    pathImageFile = WebDateiName();
                    XMLFileDateiBildLaden(pathImageFile, XMLFile);
                }
                setProgressBar2(-1);

                if (this.progressBar1.Value < this.progressBar1.Maximum)
                    this.progressBar1.Value += 1;
                this.progressBar1.Invalidate();
                this.progressBar1.Update();
                this.progressBar1.Refresh();

                return;
            }
            else if (Orders.Settings.GetSetting_Int(Orders.ProgamSettings.BildFarbenformat) == (int)Global.Imagetyp.PURE)
            {
                string LocalImagePath = Global.DataLocation + "\\" + Orders.Kunde;
                if (!Directory.Exists(LocalImagePath))
                {
                    Directory.CreateDirectory(LocalImagePath);
                }

                bool SubFolderUpdated;

                this.groupBox2.Text = Orders.LangArr[42];
                this.progressBar2.Minimum = 0;
                this.progressBar2.Maximum = 7;
                setProgressBar2(0);
                this.groupBox2.Invalidate();
                this.groupBox2.Refresh();
                this.groupBox2.Update();

                // The service returns a table whose column "t" holds the last write time and "n"
                // the path relative to the customer folder; a null result ends the method without
                // a message.
                System.Data.DataSet ds = SubFolderImageDateienHolen();
                if (ds == null)
                    return;

                progressBar2.Maximum = ds.Tables[0].Rows.Count;
                foreach (System.Data.DataRowView dr in ds.Tables[0].DefaultView)
                {
                    SubFolderUpdated = false;
                    DateTime LastModifiedTime = Convert.ToDateTime(dr["t"]);
                    string mSubFoldername = dr["n"].ToString();
                    // Entries whose path would resolve outside the local customer folder are
                    // skipped, but they still count as a progress step.
                    if (!IsInsideFolder(LocalImagePath, LocalImagePath + "\\" + mSubFoldername))
                    {
                        setProgressBar2(-1, mSubFoldername);
                        continue;
                    }
                    string[] Buffer = mSubFoldername.Split('\\');

                    // The subfolder is the path without its last segment and separator;
                    // "a\b\c.jpg" gives "a\b".
                    string strSubDirName = mSubFoldername.Substring(0, mSubFoldername.Length - Buffer[Buffer.Length - 1].Length - 1);

                    if (!Directory.Exists(LocalImagePath + "\\" + strSubDirName))
                    {
                        Directory.CreateDirectory(LocalImagePath + "\\" + strSubDirName);
                    }

                    if (File.Exists(LocalImagePath + "\\" + mSubFoldername))
                    {
                        DateTime mLocalSubImage = File.GetLastWriteTime(LocalImagePath + "\\" + mSubFoldername);
                        // Times compared by their default string form count as equal even if
                        // fractions of a second differ. Only missing or older local files are
                        // downloaded again, and a newer local file is kept.
                        if (Convert.ToString(mLocalSubImage) == Convert.ToString(LastModifiedTime))
                            SubFolderUpdated = false;
                        else if (mLocalSubImage < LastModifiedTime)
                            SubFolderUpdated = true;
                    }
                    else
                        SubFolderUpdated = true;

                    if (SubFolderUpdated)
                    {
                        // The existing file is deleted first, because SubFolderImageDateiLaden
                        // writes through File.OpenWrite, which does not truncate an existing file.
                        if (File.Exists(LocalImagePath + "\\" + mSubFoldername))
                            File.Delete(LocalImagePath + "\\" + mSubFoldername);
                        SubFolderImageDateiLaden(mSubFoldername, Orders.Kunde, LocalImagePath);
                    }
                    setProgressBar2(-1, mSubFoldername);
                }
            }
            else
            {
                string LocalImagePath = Global.DataLocation + "\\" + Orders.Kunde;
                if (!Directory.Exists(LocalImagePath))
                {
                    Directory.CreateDirectory(LocalImagePath);
                }

                this.groupBox2.Text = Orders.LangArr[42];
                this.progressBar2.Minimum = 0;
                this.progressBar2.Maximum = 7;
                setProgressBar2(0);
                this.groupBox2.Invalidate();
                this.groupBox2.Refresh();
                this.groupBox2.Update();

                string[] sNames = ImageDateienHolen();
                if (sNames == null)
                    return;
                progressBar2.Maximum = sNames.Length;
                foreach (string str in sNames)
                {
                    // Only the last path segment is kept, so every listed file lands directly in
                    // the customer folder.
                    string[] strSubFull = str.Split('\\');
                    string strSubPic = strSubFull[strSubFull.Length - 1];
                    //Loeschen des eventuell bereits abgelegten Bildes
                    try
                    {
                        if (File.Exists(LocalImagePath + "\\" + strSubPic))
                            File.Delete(LocalImagePath + "\\" + strSubPic);
                        XMLFileDateiBildLaden(strSubPic, str);
                    }
                    catch { }
                    setProgressBar2(-1, strSubPic);
                }
            }
        }

        /// <summary>
        /// Builds a new image service proxy with a 30-minute timeout; both RabattVersion branches
        /// set the same 25D service path.
        /// </summary>
        private void CreateServiceObjects()
        {
            m_image = new WinComeleo.ImageWS.ImageService();
            if (Orders.RabattVersion)
                m_image.Url = "http://" + Orders.ServiceServerAddress + "/CSWSCOMELEO25D/ImageService.asmx";
            else
                m_image.Url = "http://" + Orders.ServiceServerAddress + "/CSWSCOMELEO25D/ImageService.asmx";
            m_image.Timeout = 1800000;
        }

        /// <summary>
        /// Asks the image service for a file's attributes. It returns false when the call throws or
        /// the returned Name is null. Otherwise it stores Name and LastWriteTime in m_WebDatei.
        /// After a false result, m_WebDatei still holds the previous file's values.
        /// </summary>
        private bool XMLFileDateiInfoHolen(string Datei)
        {
            CreateServiceObjects();
            try
            {
                WinComeleo.ImageWS.WebDatei objWebDatei = m_image.GetFileAttributes(Datei);
                if (objWebDatei.Name == null)
                    return false;
                m_WebDatei.Name = objWebDatei.Name;
                m_WebDatei.LastWriteTime = objWebDatei.LastWriteTime;
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Resolves both paths to full form and checks the prefix without regard to case. A
        /// separator is added to the base so that "C:\data\X2" does not count as inside
        /// "C:\data\X". Example: base "C:\data\X" and path "C:\data\X\..\Y\a.jpg" resolve to
        /// "C:\data\Y\a.jpg" and give false. Any path exception gives false.
        /// </summary>
        private static bool IsInsideFolder(string baseFolder, string path)
        {
            try
            {
                string fullBase = Path.GetFullPath(baseFolder).TrimEnd('\\', '/') + Path.DirectorySeparatorChar;
                string fullPath = Path.GetFullPath(path);
                return fullPath.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase);
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Fetches one file of a customer's folder tree from the image service and writes its bytes
        /// to the matching local path. It returns false when the path would leave the base folder
        /// or when the call or the write throws.
        /// </summary>
        private bool SubFolderImageDateiLaden(string DateiPfad, string Kunde, string wfolder)
        {
            string DateiName = DateiPfad;
            if (!IsInsideFolder(wfolder, wfolder + "\\" + DateiName))
                return false;
            try
            {
                CreateServiceObjects();
                WinComeleo.ImageWS.WebDatei objWebDatei = m_image.GetSubFile(DateiName, Kunde);
                FileStream Datei = File.OpenWrite(wfolder + "\\" + DateiName);
                Datei.Write(objWebDatei.Contents, 0, objWebDatei.Contents.Length);
                Datei.Close();
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Saves a fetched file in the local customer folder. Names imagedata1.jpg to
        /// imagedata6.jpg are mapped to imagedata.jpg, and each write seeks to the end. So the
        /// parts fetched after imagedata.jpg are appended to that one file. Only imagedata.jpg and
        /// thumbnails.png are deleted first, which makes the first part start a new file.
        /// </summary>
        private bool XMLFileDateiBildLaden(string DateiName, string DateiPfad)
        {
            string LocalImagePath = Global.DataLocation + "\\" + Orders.Kunde;
            if (!Directory.Exists(LocalImagePath))
            {
                Directory.CreateDirectory(LocalImagePath);
            }

            string DatName = DateiName;
            string DatPath = DateiPfad;
            if (!IsInsideFolder(LocalImagePath, LocalImagePath + "\\" + DatName))
                return false;
            if (DateiName.IndexOf("imagedata.jpg") > -1 || DateiName.IndexOf("thumbnails.png") > -1)
            {
                if (File.Exists(LocalImagePath + "\\" + DatName))
                    File.Delete(LocalImagePath + "\\" + DatName);
            }
            DatName = DatName.Replace("imagedata1.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata2.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata3.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata4.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata5.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata6.jpg", "imagedata.jpg");
            try
            {
                CreateServiceObjects();
                WinComeleo.ImageWS.WebDatei objWebDatei = m_image.GetFile(DatPath);
                FileStream Datei = File.OpenWrite(LocalImagePath + "\\" + DatName);
                Datei.Seek(0, SeekOrigin.End);
                Datei.Write(objWebDatei.Contents, 0, objWebDatei.Contents.Length - 1);
                Datei.Close();
                
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same mapping and append as XMLFileDateiBildLaden, but it also deletes the mapped target
        /// before every write, so each call replaces the local file. A failed delete is shown and
        /// the write is still attempted.
        /// </summary>
        private bool FileDateiBildLaden(string DateiName, string DateiPfad)
        {
            string LocalImagePath = Global.DataLocation + "\\" + Orders.Kunde;
            if (!Directory.Exists(LocalImagePath))
            {
                Directory.CreateDirectory(LocalImagePath);
            }

            string DatName = DateiName;
            string DatPath = DateiPfad;
            if (!IsInsideFolder(LocalImagePath, LocalImagePath + "\\" + DatName))
                return false;
            if (DateiName.IndexOf("imagedata.jpg") > -1 || DateiName.IndexOf("thumbnails.png") > -1)
            {
                if (File.Exists(LocalImagePath + "\\" + DatName))
                    File.Delete(LocalImagePath + "\\" + DatName);
            }
            DatName = DatName.Replace("imagedata1.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata2.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata3.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata4.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata5.jpg", "imagedata.jpg");
            DatName = DatName.Replace("imagedata6.jpg", "imagedata.jpg");
            try
            {
                if (File.Exists(LocalImagePath + "\\" + DatName))
                    File.Delete(LocalImagePath + "\\" + DatName);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Cannot delete " + DatName);
            }
            try
            {
                CreateServiceObjects();
                WinComeleo.ImageWS.WebDatei objWebDatei = m_image.GetFile(DatPath);
                FileStream Datei = File.OpenWrite(LocalImagePath + "\\" + DatName);
                Datei.Seek(0, SeekOrigin.End);
                Datei.Write(objWebDatei.Contents, 0, objWebDatei.Contents.Length - 1);
                Datei.Close();
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }



        /// <summary>
        /// Valid only after a successful XMLFileDateiInfoHolen call.
        /// </summary>
        private DateTime WebDateiLastWrite()
        {
            return m_WebDatei.LastWriteTime;
        }

        /// <summary>
        /// Valid only after a successful XMLFileDateiInfoHolen call; the callers use it as the
        /// local file name.
        /// </summary>
        private string WebDateiName()
        {
            return m_WebDatei.Name;
        }

        /// <summary>
        /// Returns the service's file list for the customer, or null after showing the error;
        /// DownloadImages returns early on null.
        /// </summary>
        private string[] ImageDateienHolen()
        {
            string[] MyStr = null;
            try
            {
                CreateServiceObjects();
                MyStr = m_image.ListImagesFiles(Orders.Kunde);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
            return MyStr;
        }

        /// <summary>
        /// Returns the folder-tree listing, or null when the call throws; in that case no message
        /// is shown and DownloadImages simply returns.
        /// </summary>
        private System.Data.DataSet SubFolderImageDateienHolen()
        {
            DataSet MyDats = null;
            try
            {
                CreateServiceObjects();
                MyDats = m_image.ListAllImagesFiles(Orders.Kunde);
            }
            catch (Exception ex)
            {
            }
            return MyDats;

        }

        /// <summary>
        /// The delete-old-images option is shown only while image download is ticked.
        /// </summary>
        private void chkImagesDownload_CheckStateChanged(object sender, EventArgs e)
        {
            this.chkImagesDelete.Visible = this.chkImagesDownload.Checked;
        }

        /// <summary>
        /// Advances progressBar2 by one step on each tick.
        /// </summary>
        private void timer1_Tick(object sender, EventArgs e)
        {
            this.progressBar2.Value += 1;
        }



        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Standard designer cleanup: disposes the component container when called from
            // Dispose.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.progressBar1 = new System.Windows.Forms.ProgressBar();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.progressBar2 = new System.Windows.Forms.ProgressBar();
            this.button1 = new System.Windows.Forms.Button();
            this.button2 = new System.Windows.Forms.Button();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.ListViewVertreter = new System.Windows.Forms.ListView();
            this.chkImagesDownload = new System.Windows.Forms.CheckBox();
            this.chkImagesDelete = new System.Windows.Forms.CheckBox();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.SuspendLayout();
            // 
            // progressBar1
            // 
            this.progressBar1.Location = new System.Drawing.Point(6, 19);
            this.progressBar1.Name = "progressBar1";
            this.progressBar1.Size = new System.Drawing.Size(258, 13);
            this.progressBar1.TabIndex = 0;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.progressBar1);
            this.groupBox1.Location = new System.Drawing.Point(10, 233);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(270, 43);
            this.groupBox1.TabIndex = 2;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Data download";
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.progressBar2);
            this.groupBox2.Location = new System.Drawing.Point(10, 281);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(270, 43);
            this.groupBox2.TabIndex = 3;
            this.groupBox2.TabStop = false;
            // 
            // progressBar2
            // 
            this.progressBar2.Location = new System.Drawing.Point(5, 19);
            this.progressBar2.Maximum = 2000;
            this.progressBar2.Name = "progressBar2";
            this.progressBar2.Size = new System.Drawing.Size(258, 13);
            this.progressBar2.TabIndex = 0;
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(203, 362);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(75, 24);
            this.button1.TabIndex = 4;
            this.button1.Text = "Cancel";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // button2
            // 
            this.button2.Location = new System.Drawing.Point(122, 362);
            this.button2.Name = "button2";
            this.button2.Size = new System.Drawing.Size(75, 24);
            this.button2.TabIndex = 5;
            this.button2.Text = "Start";
            this.button2.UseVisualStyleBackColor = true;
            this.button2.Click += new System.EventHandler(this.button2_Click);
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.ListViewVertreter);
            this.groupBox3.Location = new System.Drawing.Point(10, 12);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(270, 215);
            this.groupBox3.TabIndex = 6;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Sales";
            // 
            // ListViewVertreter
            // 
            this.ListViewVertreter.Location = new System.Drawing.Point(7, 19);
            this.ListViewVertreter.Name = "ListViewVertreter";
            this.ListViewVertreter.Size = new System.Drawing.Size(257, 183);
            this.ListViewVertreter.TabIndex = 1;
            this.ListViewVertreter.UseCompatibleStateImageBehavior = false;
            this.ListViewVertreter.View = System.Windows.Forms.View.Details;
            // 
            // chkImagesDownload
            // 
            this.chkImagesDownload.AutoSize = true;
            this.chkImagesDownload.Location = new System.Drawing.Point(10, 367);
            this.chkImagesDownload.Name = "chkImagesDownload";
            this.chkImagesDownload.Size = new System.Drawing.Size(80, 17);
            this.chkImagesDownload.TabIndex = 7;
            this.chkImagesDownload.Text = "checkBox1";
            this.chkImagesDownload.UseVisualStyleBackColor = true;
            this.chkImagesDownload.CheckStateChanged += new System.EventHandler(this.chkImagesDownload_CheckStateChanged);
            // 
            // chkImagesDelete
            // 
            this.chkImagesDelete.AutoSize = true;
            this.chkImagesDelete.Location = new System.Drawing.Point(10, 344);
            this.chkImagesDelete.Name = "chkImagesDelete";
            this.chkImagesDelete.Size = new System.Drawing.Size(80, 17);
            this.chkImagesDelete.TabIndex = 8;
            this.chkImagesDelete.Text = "checkBox1";
            this.chkImagesDelete.UseVisualStyleBackColor = true;
            // 
            // DownloadForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(288, 398);
            this.ControlBox = false;
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.chkImagesDelete);
            this.Controls.Add(this.chkImagesDownload);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.button2);
            this.Controls.Add(this.button1);
            this.Controls.Add(this.groupBox2);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Name = "DownloadForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Data download";
            this.groupBox1.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.groupBox3.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.ProgressBar progressBar1;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.ProgressBar progressBar2;
        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.Button button2;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.CheckBox chkImagesDownload;
        /// <summary>
        /// The designer sets only layout here; Authenticate adds the columns and the checkboxes at
        /// run time.
        /// </summary>
        private System.Windows.Forms.ListView ListViewVertreter;
        private System.Windows.Forms.CheckBox chkImagesDelete;
    }
}
