/*
 * Provides the program's process-wide state as one static class: data and program folders,
 * header-discount and window settings, print buffers, and the list of available customer
 * databases. Its registry helpers keep settings under the current-user key named by
 * Orders.ProgramVersionString, with one subkey per customer. These subkey copies are swapped in
 * and out of the main key when the customer changes. Init must run first because DataLocation
 * feeds almost every path; most image and report paths also depend on Orders.Kunde at the time of
 * the call. Other helpers cut images out of a packed image file, copy pictures, list and clean
 * folders, unpack zip archives and refresh report files from the service server.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using System.Drawing;
using Microsoft.Win32;
using System.Net;
using System.Reflection;
using System.Deployment.Application;
using log4net;
using WinComeleo.Serverconnect.WebAPI;
using System.Threading;
using Ionic.Zip;
using solrolioWebAPIv2;
using System.Diagnostics;
using PridaTix;

namespace WinComeleo
{
    /// <summary>
    /// Globale Variablen.
    /// </summary>
    public static class Global
    {
        #region "MEMBERS"
        /// <summary>
        /// Logger named after this class; the file, zip and report helpers below write their trace
        /// and error messages through it.
        /// </summary>
        private static readonly ILog Log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

        public const int ServiceTimeout = 1800000;

        #region imageDataFile

        /// <summary>
        /// Values of the setting BildFarbenformat: 3 = one image data file with offsets, 4 = one
        /// file per picture.
        /// </summary>
        public enum Imagetyp
        {
            /// <summary>
            /// The value 3 is the one managePreviewImages compares BildFarbenformat against; only
            /// then is the shared thumbnail sheet loaded.
            /// </summary>
            THUMB = 3,
            PURE = 4
        }

        /// <summary>
        /// Reads and writes the same flag that managePreviewImages recalculates on every call, so a
        /// value set here lasts only until the next call of that method.
        /// </summary>
        public static bool hasPreviewImage
        {
            get { return m_PreviewImageAvailable; }
            set { m_PreviewImageAvailable = value; }
        }
        /// <summary>
        /// Thumbnail sheet that readPreviewImage cuts its 32x32 previews from; it is null until
        /// managePreviewImages loads it and after it releases it.
        /// </summary>
        private static Image PreviewImage = null;
        /// <summary>
        /// Cached result of the existence check for thumbnails.png; it is only refreshed while
        /// m_PreviewImageChecked is false.
        /// </summary>
        private static bool m_PreviewImageExists = false;
        /// <summary>
        /// Set once the existence check has run; readPreviewImage and a failed load clear it to
        /// force a new check.
        /// </summary>
        private static bool m_PreviewImageChecked = false;
        private static bool m_PreviewImageAvailable = false;
        /// <summary>
        /// Edge length in pixels of every bitmap that readPreviewImage returns.
        /// </summary>
        private const int PreviewImageSize = 32;

        /// <summary>
        /// Prüft ob das Imagedatafile existiert
        /// </summary>
        public static bool ImageDataFileExists
        {
            // Checks the disk on every access, so the result follows the customer currently set in
            // Orders.Kunde.
            get { return File.Exists(ImageDataFileName); }
        }
        /// <summary>
        /// Returns Name'f ImageDataFile
        /// </summary>
        public static string ImageDataFileName
        {
            // Rebuilt on each access from DataLocation and Orders.Kunde; with customer "ABC" the
            // result is DataLocation + "\ABC\imagedata.jpg".
            get { return DataLocation + "\\" + Orders.Kunde + "\\imagedata.jpg"; }
        }
        /// <summary>
        /// Location for the ImageData File
        /// </summary>
        public static string ImageDataLocation
        {
            // Ends with a backslash, so callers can append a bare file name, as ExtractBigBitmap
            // does.
            get { return DataLocation + "\\" + Orders.Kunde + "\\"; }
        }

        #endregion Imagedatafile

        // Globale Öffnenfenster
        public static bool _PositionQuantitySelected = false;
        /// <summary>
        /// Plain public flag with no logic here.
        /// </summary>
        public static bool m_KopfTermin = false;
        private static decimal m_KR = 0;
        /// <summary>
        /// Header discount amount kept for the whole process; it starts at 0.
        /// </summary>
        public static decimal decKopfRabatt
        {
            get { return m_KR; }
            set { m_KR = value; }
        }
        /// <summary>
        /// Backing text for strKopfRabattLogik; it starts as "PR" until something assigns another
        /// value.
        /// </summary>
        private static string m_KRT = "PR";
        public static string strKopfRabattLogik
        {
            get { return m_KRT; }
            set { m_KRT = value; }
        }
        /// <summary>
        /// Counter exposed through OffeneFenster; this class only stores it and never changes it
        /// itself.
        /// </summary>
        private static int m_OF = 0;
        public static int OffeneFenster
        {
            get { return m_OF; }
            set { m_OF = value; }
        }

        /// <summary>
        /// Zoom value shared between forms; it starts at 0.
        /// </summary>
        private static int m_zoomFaktor = 0;
        public static int zoomFaktor
        {
            get { return m_zoomFaktor; }
            set { m_zoomFaktor = value; }
        }
        private static int m_lblGesamtVisible = 0;
        public static int lblGesamtVisible
        {
            get { return m_lblGesamtVisible; }
            set { m_lblGesamtVisible = value; }
        }
        /// <summary>
        /// Flag that other code can set to report that new data arrived; nothing here reads it.
        /// </summary>
        private static bool m_NewDataAvailable = false;
        public static bool newDataAvailable
        {
            get { return m_NewDataAvailable; }
            set { m_NewDataAvailable = value; }
        }

        /// <summary>
        /// Anzeige mit Druckerauflösung und Zoom anzeigen
        /// </summary>
        private static bool m_DPI_anzeige = false;
        /// <summary>
        /// Switches the display to printer resolution and zoom, according to the summary above.
        /// </summary>
        public static bool DPI_anzeige
        {
            get { return m_DPI_anzeige; }
            set { m_DPI_anzeige = value; }
        }


        /// <summary>
        /// Deklarationen für Drucken
        /// </summary>
        private static string m_MemoryGRString = "";
        /// <summary>
        /// Print buffers shared by the printing code; they start as an empty string and a zeroed
        /// array.
        /// </summary>
        public static string MemoryGRString
        {
            get { return m_MemoryGRString; }
            set { m_MemoryGRString = value; }
        }
        /// <summary>
        /// Starts as 20 zeroed slots; the setter can replace it with an array of any length, so
        /// callers should not assume 20.
        /// </summary>
        private static int[] m_MemoryGRArray = new int[20];
        public static int[] MemoryGRArray
        {
            get { return m_MemoryGRArray; }
            set { m_MemoryGRArray = value; }
        }
        
        /// <summary>
        /// Null until Init runs; every data path in this class is built from it.
        /// </summary>
        private static string m_DataLocation;
        public static string DataLocation
        {
            get { return m_DataLocation; }
            set { m_DataLocation = value; }
        }
        /// <summary>
        /// Set by Init to the folder of the running executable.
        /// </summary>
        private static string m_ProgramLocation;
        public static string ProgramLocation
        {
            get { return m_ProgramLocation; }
            set { m_ProgramLocation = value; }
        }

        /// <summary>
        /// Stored connection text; it is only held here, not used by this class.
        /// </summary>
        private static string m_SQLConnectString;
        public static string SQLConnectString
        {
            get { return m_SQLConnectString; }
            set { m_SQLConnectString = value; }
        }
        private static string m_UpdateSERVER;
        public static string updateSERVER
        {
            get { return m_UpdateSERVER; }
            set { m_UpdateSERVER = value; }
        }

        /// <summary>
        /// Stored sort key for positions; it is only held here.
        /// </summary>
        private static string m_SortPositionBy;
        public static string SortPositionBy
        {
            get { return m_SortPositionBy; }
            set { m_SortPositionBy = value; }
        }

        /// <summary>
        /// Public field filled by CollectKunden and null before the first call; each call replaces
        /// the list object.
        /// </summary>
        public static List<string> m_AvailableKunden;
        private static int m_DataBackups = 0;
        /// <summary>
        /// Number kept for data backups; it starts at 0.
        /// </summary>
        public static int DataBackupss
        {
            get { return m_DataBackups; }
            set { m_DataBackups = value; }
        }
        /// <summary>
        /// Server data timestamp; it keeps DateTime's default value until assigned.
        /// </summary>
        private static DateTime m_DatenstandServer;
        public static DateTime DatenstandServer
        {
            get { return m_DatenstandServer; }
            set { m_DatenstandServer = value; }
        }

    #endregion "MEMBERS"



        #region System Information Helpers

        public enum OSVersion
        {
            XP = 5,
            Vista = 6,
            Windows7 = 7
        }

        public static string CurrentVersion
        {
            get
            {
                return Assembly.GetExecutingAssembly().GetName().Version.Major.ToString() + "." +
                        Assembly.GetExecutingAssembly().GetName().Version.Minor.ToString() + "." +
                        Assembly.GetExecutingAssembly().GetName().Version.Build.ToString();
            }
        }

        

        /// <summary>
        /// Only the file name of the running executable, without its folder.
        /// </summary>
        public static string ExecutableName
        {
            get
            {
                return new FileInfo(Application.ExecutablePath).Name;
            }
        }


        /// <summary>
        /// Splits on both backslash and slash and keeps the last part, so "a/b\c.mdb" gives
        /// "c.mdb"; a path ending in a separator gives an empty string.
        /// </summary>
        private static string dir2Filename(string fullpath)
        {
            string[] dirs;
            string res;
            res = fullpath;
            dirs = res.Split('\\', '/');
            return dirs[dirs.Length - 1];
        }

        /// <summary>
        /// Turns a database path into a customer name: it keeps the last backslash segment and cuts
        /// it at the first dot, so "...\ABC.mdb" gives "ABC" and "...\ABC.old.mdb" also gives
        /// "ABC".
        /// </summary>
        private static string dir2Kunde(string fullpath)
        {
            string[] dirs;
            string res;
            string tmp;
            res = fullpath;
            dirs = res.Split('\\');
            tmp = dirs[dirs.Length - 1];
            dirs = tmp.Split('.');
            return dirs[0];
        }

        /// <summary>
        /// Like dir2Filename, but splits only on backslash; a path with forward slashes comes back
        /// unchanged.
        /// </summary>
        private static string getFilename(string fullpath)
        {
            string[] dirs;
            dirs = fullpath.Split('\\');
            return dirs[dirs.Length - 1];
        }

        #endregion
        #region Init

        /// <summary>
        /// Must run before any other member that uses DataLocation; it points the data folder at
        /// winCOMELEO\winCOMELEO under the roaming application data folder.
        /// </summary>
        public static void Init()
        {
            DataLocation = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO");
            ProgramLocation = Application.StartupPath;
        }

        /// <summary>
        /// Puts downloaded databases into use: each "__NAME.mdb" in the data folder replaces
        /// "NAME.mdb". Run it before CollectKunden, whose pattern would otherwise also list the
        /// "__" files as customers.
        /// </summary>
        public static void CheckNewDownloads()
        {
            if (!Directory.Exists(DataLocation))
            {
                Directory.CreateDirectory(DataLocation);
            }

            // Creates the data folder first so GetFiles does not fail on a fresh install.
            string[] filelist = Directory.GetFiles(DataLocation, "__*.mdb");
            foreach (string d in filelist)
            {
                string oldfilename;
                string newfilename;
                int trycount;
                oldfilename = dir2Filename(d);
                // Strips the two leading underscores; "__ABC.mdb" becomes "ABC.mdb".
                newfilename = oldfilename.Substring(2);      // EN, Copy __ from new File
                oldfilename = System.IO.Path.Combine(DataLocation, oldfilename);
                newfilename = System.IO.Path.Combine(DataLocation, newfilename);
                if (File.Exists(oldfilename))
                {
                    trycount = 0;
                    // Tries up to 20 times, one second apart, to delete the old database, in case
                    // another process still has it open. Success sets trycount to 20, which ends
                    // the loop.
                    while (trycount < 20)
                    {
                        try
                        {
                            if (File.Exists(newfilename))
                            {
                                File.Delete(newfilename);
                            }
                            trycount = 20;
                        }
                        catch
                        {
                            Thread.Sleep(1000);
                            trycount += 1;
                        }
                    }
                    // If the old file still could not be deleted, Move throws here and the error
                    // is swallowed. The "__" file then stays in place for the next call.
                    try
                    {
                        File.Move(oldfilename,newfilename);
                    }
                    catch
                    {
                        // evtl. schon gelaufen aber zu schnell
                    }
                }
            }
        }

        /// <summary>
        /// Rebuilds m_AvailableKunden from the .mdb files in the data folder, one entry per file
        /// name before its first dot.
        /// </summary>
        public static void CollectKunden()
        {
            if (!Directory.Exists(DataLocation))
            {
                Directory.CreateDirectory(DataLocation);
            }
            string[] filelist = Directory.GetFiles(DataLocation, "*.mdb");

            m_AvailableKunden = new List<string>();

            m_AvailableKunden.Clear();
            foreach (string d in filelist)
            {
                string k = dir2Kunde(d);
                // winsolrolio.mdb holds the portal data, so it is skipped in any letter case.
                if (k.ToLower() != "winsolrolio") // Portaldaten
                    m_AvailableKunden.Add(k);
            }
        }

        /// <summary>
        /// Migrates the older single-customer layout once. When the registry flag MultipleClients
        /// is false, the shared files are renamed after the stored customer: winsolrolio.mdb
        /// becomes KUNDE.mdb and OrdersDataset.xml becomes KUNDEDataset.xml.
        /// </summary>
        public static void CheckOldVersion()
        {
            string tempKunde;
            bool tempMultipleClients;

            tempKunde = RegRead("Kunde", "COMELEO");
            // Convert.ToBoolean accepts only "true" or "false" in any case; any other stored text
            // throws out of this method.
            tempMultipleClients = Convert.ToBoolean(RegRead("MultipleClients", "false"));
            if (!tempMultipleClients)
            {
                // Any existing target file is deleted first because File.Move does not overwrite.
                if (File.Exists(System.IO.Path.Combine(DataLocation, tempKunde + ".mdb")))
                {
                    File.Delete(System.IO.Path.Combine(DataLocation, tempKunde + ".mdb"));
                }
                if (File.Exists(System.IO.Path.Combine(DataLocation, "winsolrolio.mdb")))
                {
                    File.Move(System.IO.Path.Combine(DataLocation, "winsolrolio.mdb"),
                        System.IO.Path.Combine(DataLocation, tempKunde + ".mdb"));
                }
                if (File.Exists(System.IO.Path.Combine(DataLocation, tempKunde + "Dataset.xml")))
                {
                    File.Delete(System.IO.Path.Combine(DataLocation, tempKunde + "Dataset.xml"));
                }
                if (File.Exists(System.IO.Path.Combine(DataLocation, "OrdersDataset.xml")))
                {
                    File.Move(System.IO.Path.Combine(DataLocation, "OrdersDataset.xml"),
                        System.IO.Path.Combine(DataLocation, tempKunde + "Dataset.xml"));
                }
                // Setting the flag before saving makes the migration run only once, even if the
                // settings copy fails. RegSaveCurrentSettingsToKunde catches its own errors.
                RegWrite("MultipleClients", "true");
                // Copies the current main settings into the subkey of the migrated customer, so a
                // later RegLoadCurrentSettingsFromKunde finds them.
                RegSaveCurrentSettingsToKunde(tempKunde);
            }
        }

        #endregion

        #region Registry

        /// <summary>
        /// Same as the two-argument overload with "" as the default, so a missing value reads as an
        /// empty string.
        /// </summary>
        public static string RegRead(string key)
        {
            string tempval = "";
            return RegRead(key, tempval);
        }

        /// <summary>
        /// Reads from the main key named by Orders.ProgramVersionString and creates that key when
        /// it is missing. A value that is not set returns defval; a value stored with another type
        /// comes back as its ToString text.
        /// </summary>
        public static string RegRead(string key, string defval)
        {
            RegistryKey rk;
            rk = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
            if (rk == null)
            {
                rk = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
            }
            string tempval = rk.GetValue(key, defval).ToString();
            rk = null;
            return tempval;
        }

        /// <summary>
        /// Writes a string value into the main key and creates the key first if needed.
        /// </summary>
        public static void RegWrite(string key, string val)
        {
            RegistryKey rk;
            rk = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);
            if (rk == null)
            {
                rk = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
            }
            rk.SetValue(key, val);
            rk = null;
        }

        /// <summary>
        /// Copies the main key's login, server, representative, discount-version and
        /// delivery-week-color values into the subkey named after the customer. Any registry error
        /// is shown in a message box and is not rethrown.
        /// </summary>
        public static void RegSaveCurrentSettingsToKunde(string Kunde)
        {
            try
            {
                string _Benutzer = RegRead("Benutzer");
                string _BenutzerID = RegRead("BenutzerID");
                string _BenutzerVollName = RegRead("BenutzerVollName");
                // "Kunde" is read from the main key, not taken from the parameter, so the saved
                // copy holds whatever customer was current.
                string _Kunde = RegRead("Kunde");
                string _Passwort = RegRead("Passwort");
                // Server address, service address and port get fallback defaults when unset, so
                // the saved subkey always has usable connection values.
                string _ServerAddress = RegRead("ServerAddress", "orderserver.example");
                string _ServiceServerAddress = RegRead("ServiceServerAddress", "orderserver.example");
                string _ServerPort = RegRead("ServerPort", "1433");
                string _VertreterEmail = RegRead("VertreterEmail");
                string _VertreterID = RegRead("VertreterID");
                string _VertreterName = RegRead("VertreterName");
                string _RabattVersion = RegRead("RabattVersion", "True");
                string _isLieferKWFarbe = RegRead("isLieferKWFarbe", "False");

                RegistryKey rk;
                // The subkey path is ProgramVersionString + "\" + customer, the same path the two
                // load methods read.
                rk = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + "\\" + Kunde, true);
                if (rk == null)
                {
                    rk = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + "\\" + Kunde);
                }
                rk.SetValue("Benutzer", _Benutzer);
                rk.SetValue("BenutzerID", _BenutzerID);
                rk.SetValue("BenutzerVollName", _BenutzerVollName);
                rk.SetValue("Kunde", _Kunde);
                rk.SetValue("Passwort", _Passwort);
                rk.SetValue("ServerAddress", _ServerAddress);
                rk.SetValue("ServiceServerAddress", _ServiceServerAddress);
                rk.SetValue("ServerPort", _ServerPort);
                rk.SetValue("VertreterEmail", _VertreterEmail);
                rk.SetValue("VertreterID", _VertreterID);
                rk.SetValue("VertreterName", _VertreterName);
                rk.SetValue("RabattVersion", _RabattVersion);
                rk.SetValue("isLieferKWFarbe", _isLieferKWFarbe);

                rk = null;
                return;
            }
            catch (Exception additionalLoggingException)
            {
                MessageBox.Show("Regeerror: " + additionalLoggingException.Message);
            }
        }

        /// <summary>
        /// Nur Kundenbezogen Server und Port aus der Registry lesen
        /// </summary>
        /// <param name="Kunde">Name des Kunden</param>
        public static void RegLoadSpecificCurrentSettingsFromKunde(string Kunde)
        {
            try
            {
                // Copies only the three connection values from the customer subkey into the main
                // key; login and representative data in the main key stay as they are.
                RegistryKey rk;
                // Kundenbezogene Infos für den Kunden laden
                rk = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + "\\" + Kunde, true);
                if (rk == null)
                {
                    rk = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + "\\" + Kunde);
                }
                // Each value falls back to the current main-key value and then to the built-in
                // default. An unset customer port therefore keeps the main port, or "1433" when
                // that is unset too.
                string _ServerAddress = rk.GetValue("ServerAddress", RegRead("ServerAddress", "orderserver.example")).ToString();
                string _ServiceServerAddress = rk.GetValue("ServiceServerAddress", RegRead("ServiceServerAddress", "orderserver.example")).ToString();
                string _ServerPort = rk.GetValue("ServerPort", RegRead("ServerPort", "1433")).ToString();
                rk = null;

                // Daten in Haupt-Registry schreiben
                RegWrite("ServerAddress", _ServerAddress);
                RegWrite("ServiceServerAddress", _ServiceServerAddress);
                RegWrite("ServerPort", _ServerPort);
            }
            catch(Exception internalException)
            {
                MessageBox.Show("Fehler in RegLoadSpecificCurrentSettingsFromKunde(): " + internalException.Message);
            }
        }

        /// <summary>
        /// Reverses RegSaveCurrentSettingsToKunde: every value is read from the customer subkey and
        /// written over the main key. There is no try/catch, so registry errors reach the caller.
        /// </summary>
        public static void RegLoadCurrentSettingsFromKunde(string Kunde)
        {
            RegistryKey rk;
            string _Benutzer, _BenutzerID, _BenutzerVollName, _Kunde, _Passwort, _ServerAddress,
                _ServiceServerAddress, _ServerPort, _VertreterEmail, _VertreterID, _VertreterName, _RabattVersion, _isLieferKWFarbe;
            // Kundenbezogene Infos für den Kunden laden
            rk = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + "\\" + Kunde, true);
            if (rk == null)
            {
                rk = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + "\\" + Kunde);
            }
            // Unlike RegLoadSpecificCurrentSettingsFromKunde, missing values fall back to fixed
            // defaults rather than to the main key. For a customer never saved, Benutzer and
            // Passwort in the main key become empty.
            _Benutzer = rk.GetValue("Benutzer", "").ToString();
            _BenutzerID = rk.GetValue("BenutzerID", "").ToString();
            _BenutzerVollName = rk.GetValue("BenutzerVollName", "").ToString();
            _Kunde = rk.GetValue("Kunde", "").ToString();
            _Passwort = rk.GetValue("Passwort", "").ToString();
            _ServerAddress = rk.GetValue("ServerAddress", "orderserver.example").ToString();
            _ServiceServerAddress = rk.GetValue("ServiceServerAddress", "orderserver.example").ToString();
            _ServerPort = rk.GetValue("ServerPort", "1433").ToString();
            _VertreterEmail = rk.GetValue("VertreterEmail", "").ToString();
            _VertreterID = rk.GetValue("VertreterID", "").ToString();
            _VertreterName = rk.GetValue("VertreterName", "").ToString();
            _RabattVersion = rk.GetValue("RabattVersion", "True").ToString();
            _isLieferKWFarbe = rk.GetValue("isLieferKWFarbe", "False").ToString();
            rk = null;

            // Daten in Haupt-Registry schreiben
            RegWrite("Benutzer", _Benutzer);
            RegWrite("BenutzerID", _BenutzerID);
            RegWrite("BenutzerVollName", _BenutzerVollName);
            RegWrite("Kunde", _Kunde);
            RegWrite("Passwort", _Passwort);
            RegWrite("ServerAddress", _ServerAddress);
            RegWrite("ServiceServerAddress", _ServiceServerAddress);
            RegWrite("ServerPort", _ServerPort);
            RegWrite("VertreterEmail", _VertreterEmail);
            RegWrite("VertreterID", _VertreterID);
            RegWrite("VertreterName", _VertreterName);
            RegWrite("RabattVersion", _RabattVersion);
            RegWrite("isLieferKWFarbe", _isLieferKWFarbe);
        }
        #endregion
        #region PreviewImageFile

        /// <summary>
        /// Cuts the region rect out of the thumbnail sheet and centers it on a white 32x32 bitmap.
        /// It returns null when that fails, so callers must check for null.
        /// </summary>
        public static Bitmap readPreviewImage(Rectangle rect)
        {
            try
            {
                Bitmap retVal = new Bitmap(PreviewImageSize, PreviewImageSize);
                Graphics g = Graphics.FromImage(retVal);
                SolidBrush b = new SolidBrush(Color.White);
                g.FillRectangle(b, 0, 0, PreviewImageSize, PreviewImageSize);
                // Centering offset is (32 - size) / 2 with integer division: a 20x10 region lands
                // at (6, 11). A region larger than 32 gets a negative offset and is clipped at the
                // edges.
                g.DrawImage(PreviewImage,
                    new Rectangle((PreviewImageSize - rect.Width) / 2, (PreviewImageSize - rect.Height) / 2, rect.Width, rect.Height), rect, GraphicsUnit.Pixel);

                return retVal;
            }
            catch (Exception)
            {
                // If the sheet is not loaded or the draw fails, the cached existence check is
                // cleared and a load is attempted. The next call can then succeed, but this call
                // still returns null.
                m_PreviewImageChecked = false;
                managePreviewImages(true);
                return null;
            }
        }

        /// <summary>
        /// Loads the thumbnail sheet when Activated and releases it otherwise. Any BildFarbenformat
        /// other than 3 forces the release path, so the sheet is only kept in memory in thumbnail
        /// mode.
        /// </summary>
        public static void managePreviewImages(bool Activated)
        {
            // Bild Preview Image anzeigen, sonst alles freigeben
            if(Orders.Settings.GetSetting_Int(Orders.ProgamSettings.BildFarbenformat) != 3)
                Activated = false;

            // The file check runs only while m_PreviewImageChecked is false. A thumbnails.png that
            // appears later is only noticed after that flag is cleared.
            if (!m_PreviewImageChecked)
            {
                m_PreviewImageExists = File.Exists(DataLocation + "\\" + Orders.Kunde + "\\thumbnails.png");
                m_PreviewImageChecked = true;
            }

            // Availability is recomputed from the actual image object, so a stale flag set through
            // hasPreviewImage is corrected here.
            m_PreviewImageAvailable = (PreviewImage != null);

            if (Activated)
            {
                // Loads only when nothing is in memory yet, so repeated calls with true keep the
                // same bitmap.
                if (!m_PreviewImageAvailable && m_PreviewImageExists)
                {
                    try
                    {
                        PreviewImage = new Bitmap(DataLocation + "\\" + Orders.Kunde + "\\thumbnails.png");
                        m_PreviewImageAvailable = true;
                    }
                    catch (System.Exception)
                    {
                        m_PreviewImageAvailable = false;
                        // A failed load clears the check flag, so the next call looks at the disk
                        // again rather than trusting the old result.
                        m_PreviewImageChecked = false;
                    }
                }

            }
            else
            {
                if (m_PreviewImageAvailable)
                {
                    m_PreviewImageAvailable = false;
                    // A Bitmap built from a file path keeps that file open until disposed, so
                    // releasing it also frees thumbnails.png on disk.
                    PreviewImage.Dispose();
                    PreviewImage = null;

                    // Forces a garbage collection right after release so the large sheet's memory
                    // is reclaimed at once.
                    GC.Collect();
                }
            }
        }
        #endregion
        #region image functions

        /// <summary>
        /// Copies the file into the current customer's data folder under its own name; the source
        /// is left in place. All file errors are swallowed and the result is always true, so the
        /// return value does not tell whether the copy happened.
        /// </summary>
        public static bool MoveImage(string fullpath)
        {
            string imagename = getFilename(fullpath);
            // Uses getFilename, so only backslash paths are reduced to the bare name.
            string destination = DataLocation + "\\" + Orders.Kunde + "\\" + imagename;
            if (!Directory.Exists(DataLocation + "\\" + Orders.Kunde))
                try
                {
                    Directory.CreateDirectory(DataLocation + "\\" + Orders.Kunde);
                }
                catch
                {
                    // Vielleicht schon da
                }
            // An existing copy is deleted first because File.Copy without overwrite fails on an
            // existing target. If the delete fails, the copy below fails too and nothing changes.
            if (File.Exists(destination))
            {
                try
                {
                    File.Delete(destination);
                }
                catch
                {
                    // Vielleicht noch in Benutzung!?!?
                }
            }
            if (File.Exists(fullpath))
            {
                try
                {
                    File.Copy(fullpath, destination);
                }
                catch
                {
                    // Vielleicht noch in Benutzung!?!?
                }
            }
            return true;
        }

        /// <summary>
        /// Extract a Bitmap from imagedata.jpg into a temporary file
        /// </summary>
        /// <returns>Path of the temporary file, empty on failure</returns>
        public static string LoadBigBitmap(long dataOfs, long dataLen)
        {
            // Copies dataLen bytes starting at byte dataOfs of imagedata.jpg into a new .jpg in
            // the internet cache folder and returns its full path. The caller owns that temporary
            // file, and every failure returns an empty string.
            string tempFile;

            if (!Global.ImageDataFileExists)
            {
                return string.Empty;
            }

            Random r = new System.Random(System.Environment.TickCount);
            // The name joins two random numbers from 0 to 1000; 417 and 23 give "41723.jpg".
            tempFile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.InternetCache) + "\\" + System.Convert.ToInt32(r.NextDouble() * 1000) +
                       System.Convert.ToInt32(r.NextDouble() * 1000) + ".jpg";
            // Picks new names until one is free. Seeding from TickCount again within the same tick
            // repeats the same name, so this can loop until the tick count moves on.
            while (System.IO.File.Exists(tempFile))
            {
                r = new System.Random(System.Environment.TickCount);
                tempFile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.InternetCache) + "\\" + System.Convert.ToInt32(r.NextDouble() * 1000) +
                           System.Convert.ToInt32(r.NextDouble() * 1000) + ".jpg";
            }

            try
            {
                // Load File from imagedata.jpg
                FileStream fs;
                fs = new System.IO.FileStream(Global.ImageDataFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
                BinaryReader rfile;
                rfile = new System.IO.BinaryReader(fs);
                byte[] buffer = new byte[dataLen];
                // dataOfs is an absolute byte position from the start of imagedata.jpg; each
                // picture in that file is a range of offset and length.
                fs.Seek(dataOfs, System.IO.SeekOrigin.Begin);
                // ReadBytes returns fewer bytes if the file ends before dataOfs + dataLen. The
                // Write below then throws, and the catch removes the partial output file.
                buffer = rfile.ReadBytes(System.Convert.ToInt32(dataLen));
                rfile.Close();
                fs.Close();
                // Save as temporary Bitmap
                FileStream ofs = new System.IO.FileStream(tempFile, System.IO.FileMode.CreateNew);
                BinaryWriter wfile = new System.IO.BinaryWriter(ofs);
                // Convert.ToInt32 throws OverflowException for lengths above int.MaxValue; that
                // also ends in the catch and an empty result.
                wfile.Write(buffer, 0, System.Convert.ToInt32(dataLen));
                wfile.Close();
                ofs.Close();
            }
            catch
            {
                try
                {
                    // Removes a partly written temporary file. Errors during that cleanup are
                    // ignored so the method can still return the empty result.
                    System.IO.File.Delete(tempFile);
                }
                catch
                {
                }
                return "";
            }
            return tempFile;
        }



        /// <summary>
        /// Like LoadBigBitmap, but writes the cut-out to NAME.jpg in the customer's data folder and
        /// keeps it there as a cache. It returns the bare file name rather than a full path, and an
        /// empty string on failure.
        /// </summary>
        public static string ExtractBigBitmap(string name, long dataOfs, long dataLen)
        {
            // Bildnamen mit .jpg ergänzen
            string fullFilename;

            if (!Global.ImageDataFileExists)
            {
                return string.Empty;
            }

            Random r = new System.Random(System.Environment.TickCount);
            fullFilename = Global.ImageDataLocation + name + ".jpg";
            // A file extracted earlier is reused without reading imagedata.jpg, so changed offsets
            // for an existing name have no effect until that file is deleted.
            if (System.IO.File.Exists(fullFilename))
            {
                return name + ".jpg";
            }
            try
            {
                // Load File from imagedata.jpg
                FileStream fs;
                fs = new System.IO.FileStream(Global.ImageDataFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
                BinaryReader rfile;
                rfile = new System.IO.BinaryReader(fs);
                byte[] buffer = new byte[dataLen];
                fs.Seek(dataOfs, System.IO.SeekOrigin.Begin);
                buffer = rfile.ReadBytes(System.Convert.ToInt32(dataLen));
                rfile.Close();
                fs.Close();
                // Save as temporary Bitmap
                FileStream ofs = new System.IO.FileStream(fullFilename, System.IO.FileMode.CreateNew);
                BinaryWriter wfile = new System.IO.BinaryWriter(ofs);
                wfile.Write(buffer, 0, System.Convert.ToInt32(dataLen));
                wfile.Close();
                ofs.Close();
            }
            catch
            {
                try
                {
                    System.IO.File.Delete(fullFilename);
                }
                catch
                {
                }
                return "";
            }
            return name + ".jpg";
        }


        /// <summary>
        /// Builds an identification string as
        /// LOGINTYPE/MACHINE/USER/(LANGUAGE)#ASSEMBLY.MAJOR.MINOR.BUILD, with the language from
        /// Orders.LangArrLang and the version from CurrentVersion.
        /// </summary>
        public static string ProgramInfo(string LoginType)
        {
            return LoginType + "/" + Environment.MachineName + "/" + Environment.UserName + "/(" + Orders.LangArrLang + ")#" +
                   Assembly.GetExecutingAssembly().GetName().Name + "." + CurrentVersion;
        }
        #endregion

        #region String Extensions

        /// <summary>
        /// Extension that adds a StringComparison choice to string containment. A null source or
        /// search text gives false, while an empty search text gives true for any non-null source.
        /// </summary>
        public static bool Contains(this string source, string toCheck, StringComparison comp)
        {
            return source != null && toCheck != null && source.IndexOf(toCheck, comp) >= 0;
        }

        /// <summary>
        /// Returns every file under the folder, going depth first: a folder's own files come before
        /// those of each subfolder, in the order the file system reports them. Any error is
        /// wrapped, logged and rethrown; nesting repeats the message prefix once per folder level.
        /// </summary>
        public static List<string> getFilesfromDirectoryAndSubfolders(string strPathP)
        {
            bool boolReturn = false;

            // Indentation is only raised when debug logging is on, and boolReturn records that so
            // each exit path lowers it exactly once.
            if (Log.IsDebugEnabled)
            {
                Log.Debug(String.Format("{0}Entering: Global.getFilesfromDirectoryAndSubfolders( strPathP = \"{1}\") : {{{2}}}",
                        Log.GetIndentString(), strPathP, boolReturn));
                boolReturn = true;
                Log.Indent();
            }
            try
            {
                List<string> listReturn;

                listReturn = new List<string>();
                try
                {
                    String[] arrFileNames = Directory.GetFiles(strPathP);
                    foreach (string file in arrFileNames)
                    {
                        listReturn.Add(file);
                    }
                    String[] arrFolderNames = Directory.GetDirectories(strPathP);
                    foreach (string folder in arrFolderNames)
                    {
                        // Recursion has no depth limit, so a very deep folder tree means an
                        // equally deep call chain.
                        listReturn.AddRange(getFilesfromDirectoryAndSubfolders(folder));
                    }
                }
                catch (Exception e)
                {
                    throw new Exception("Fehler in getFilesfromDirectoryAndSubfolders(): " + e.Message, e);
                }
                if (boolReturn)
                {
                    Log.Unindent();
                }
                return listReturn;
            }
            catch (Exception e)
            {
                if (boolReturn)
                {
                    Log.Unindent();
                }
                if (Log.IsErrorEnabled)
                {
                    Log.Error(String.Format("{0}{1}: Global.getFilesfromDirectoryAndSubfolders(\"{2}\")", Log.GetIndentString(), e.GetType().Name,
                            strPathP));
                }
                throw;
            }
        }

        /// <summary>
        /// Deletes empty folders below the given one, never the given folder itself. Children are
        /// handled before their parent is tested, so a chain of nested empty folders is removed in
        /// one call.
        /// </summary>
        public static void deleteEmptySubdirectories(string strDirectoryP)
        {
            bool boolReturn = false;

            if (Log.IsDebugEnabled)
            {
                Log.Debug(String.Format("{0}Entering: Global.deleteEmptySubdirectories( strDirectoryP = \"{1}\")",
                        Log.GetIndentString(), strDirectoryP));
                boolReturn = true;
                Log.Indent();
            }
            try
            {
                foreach (string directory in Directory.GetDirectories(strDirectoryP))
                {
                    deleteEmptySubdirectories(directory);
                    // Delete with recursive=false removes only a folder already seen as empty; a
                    // file created in the meantime makes it throw, and that error is logged and
                    // rethrown.
                    if (Directory.GetFiles(directory).Length == 0 && Directory.GetDirectories(directory).Length == 0)
                    {
                        // Folder has no more Entries. Kill it!
                        Directory.Delete(directory, false);
                    }
                }
                if (boolReturn)
                {
                    Log.Unindent();
                }
                return;
            }
            catch (Exception e)
            {
                if (boolReturn)
                {
                    Log.Unindent();
                }
                if (Log.IsErrorEnabled)
                {
                    Log.Error(String.Format("{0}{1}: Global.deleteEmptySubdirectories(\"{2}\")", Log.GetIndentString(), e.GetType().Name,
                            strDirectoryP));
                }
                throw;
            }
        }

        /// <summary>
        /// Unpacks every entry of the zip archive into the destination folder, checking each
        /// entry's resolved path first. FileAction decides what happens to files that already
        /// exist.
        /// </summary>
        public static void unzipFiles(string strSourceFilepathP, string strDestinationFilepathP, ExtractExistingFileAction FileAction)
        {
            bool boolReturn = false;

            if (Log.IsDebugEnabled)
            {
                Log.Debug(String.Format("{0}Entering: Global.unzipFiles( strSourceFilepathP = \"{1}\",  strDestinationFilepathP = \"{2}\",  FileAction = {{{3}}})",
                        Log.GetIndentString(), strSourceFilepathP, strDestinationFilepathP, FileAction));
                boolReturn = true;
                Log.Indent();
            }
            try
            {
                try
                {
                    using (ZipFile zip = ZipFile.Read(strSourceFilepathP))
                    {
                        foreach (ZipEntry e in zip)
                        {
                            // An entry whose path leads outside the destination, such as
                            // "..\x.txt", stops the whole extraction. Entries already extracted
                            // before it stay on disk.
                            if (!isInsideFolder(strDestinationFilepathP, e.FileName))
                            {
                                throw new IOException("Ungültiger Eintrag im Archiv: " + e.FileName);
                            }
                            e.Extract(strDestinationFilepathP, FileAction);
                        }
                    }
                }
                catch (Exception e)
                {
                    // The original exception is kept as InnerException, while the outer catch logs
                    // the type name and rethrows.
                    throw new Exception("Fehler in unzipFiles(): " + e.Message, e);
                }
                if (boolReturn)
                {
                    Log.Unindent();
                }
                return;
            }
            catch (Exception e)
            {
                if (boolReturn)
                {
                    Log.Unindent();
                }
                if (Log.IsErrorEnabled)
                {
                    Log.Error(String.Format("{0}{1}: Global.unzipFiles(\"{2}\", \"{3}\", {{{4}}})", Log.GetIndentString(), e.GetType().Name,
                            strSourceFilepathP, strDestinationFilepathP, FileAction));
                }
                throw;
            }
        }

        /// <summary>
        /// Tells whether a zip entry name, resolved against the base folder, stays inside that
        /// folder; an empty base folder means the current directory.
        /// </summary>
        private static bool isInsideFolder(string baseFolder, string entryName)
        {
            // A single trailing separator is forced onto the base, so "C:\data" cannot match a
            // sibling such as "C:\data2\x".
            string basePath = Path.GetFullPath(string.IsNullOrEmpty(baseFolder) ? "." : baseFolder)
                .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            // GetFullPath resolves ".." segments, and Path.Combine returns a rooted entry name
            // unchanged, so both forms are judged by where they end up.
            string targetPath = Path.GetFullPath(Path.Combine(basePath, entryName));
            // With base "C:\data\", entry "..\x.txt" resolves to "C:\x.txt" and fails the prefix
            // test. Entry "." resolves to "C:\data" and passes only through the second comparison.
            // Case is ignored to match Windows paths.
            return targetPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) ||
                   (targetPath + Path.DirectorySeparatorChar).Equals(basePath, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Refreshes the customer's offline report files from the service server. It returns 1 when
        /// a file was downloaded, 0 when the checked file was current and -1 when an error reached
        /// the inner catch.
        /// </summary>
        public static int DownloadReportfiles()
        {
            int intReturn = 0;
            bool boolReturn = false;

            if (Log.IsDebugEnabled)
            {
                Log.Debug(String.Format("{0}Entering: Global.DownloadReportfiles() : {1}",
                        Log.GetIndentString(), intReturn));
                boolReturn = true;
                Log.Indent();
            }
            try
            {
                // Begins at -1; with the language report switched off and a default-report check
                // that produces no 200 response or error, -1 is returned.
                int retVal = -1;
                try
                {
                    bool mustDownload = false;

                    // Prepare Download
                    string path, reportRemotePath, reportLocalPath, defaultReportFilename,
                        languageReportFilename, actualLanguageReportFilename;

                    // Remote folder is "/CS" + customer + "_IMAGES/OfflineReport/", loaded over
                    // plain http from the service server.
                    path = "/CS" + Orders.Kunde + "_IMAGES/OfflineReport/";
                    reportRemotePath = "http://" + Orders.ServiceServerAddress + path;

                    reportLocalPath = Global.DataLocation + "\\" + Orders.Kunde + "\\";
                    defaultReportFilename = "Report-" + Orders.Kunde + ".rpt";

                    System.Net.HttpWebResponse resp = null;

                    // The language report is only handled when UseLanguageReportfile, read through
                    // Orders.GetSettingString with the application setting as default, converts to
                    // true.
                    if (Convert.ToBoolean(Orders.GetSettingString("UseLanguageReportfile",
                            WinComeleo.Properties.Settings.Default.UseLanguageReportfile)))
                    {
                        RegistryKey rk = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString, true);

                        // The language code comes straight from the registry, "GE" when unset;
                        // with customer "ABC" that gives "Report-ABC_GE.rpt".
                        string reportLanguage = rk.GetValue("Language", "GE").ToString();        // Browser informationen von mir aus DE->GE

                        // Try to determin if Report for the language exists

                        // Report file convention = Report-KUNDE_SPRACHE.rpt
                        languageReportFilename = "Report-" + Orders.Kunde + "_" + reportLanguage + ".rpt";

                        // A local copy is downloaded again only if the server's Last-Modified is
                        // newer than its write time. Failures of this check are only logged at
                        // debug level and leave mustDownload false.
                        if (System.IO.File.Exists(reportLocalPath + languageReportFilename) == true)        // only try to download if File native is there
                        {
                            try
                            {
                                HttpWebRequest rq = (HttpWebRequest)WebRequest.Create(reportRemotePath + languageReportFilename);
                                using (resp = (HttpWebResponse)rq.GetResponse())
                                {
                                    if (resp.StatusCode == HttpStatusCode.OK)
                                    {
                                        DateTime localDateTime = System.IO.File.GetLastWriteTime(reportLocalPath + languageReportFilename);
                                        if (localDateTime < resp.LastModified)
                                        {
                                            mustDownload = true;
                                        }
                                    }
                                }
                            }
                            catch (Exception exeptionDownload)
                            {
                                if (resp != null)
                                {
                                    resp.Close();
                                }
                                Log.Debug("Fehler beim prüfen der Reportdatei: " + exeptionDownload.Message, exeptionDownload);
                            }
                        }
                        else
                        {
                            // if not assume, that there is an update avialable
                            mustDownload = true;
                        }

                        // A failed language download is only logged at info level; it does not
                        // stop the default report below.
                        if (mustDownload == true)
                        {
                            try
                            {
                                if (!System.IO.Directory.Exists(reportLocalPath))
                                {
                                    System.IO.Directory.CreateDirectory(reportLocalPath);
                                }
                                WebClient myWebClient1 = new WebClient();
                                myWebClient1.DownloadFile(reportRemotePath + languageReportFilename,
                                                reportLocalPath + languageReportFilename);

                                Log.Debug("Report: " + reportRemotePath + languageReportFilename + " geladen.");
                                // This 1 is usually overwritten by the default-report step: a
                                // downloaded language file followed by a current default report
                                // ends with 0.
                                retVal = 1;
                            }
                            catch (Exception e)
                            {
                                Log.Info("Fehler beim Download " + reportRemotePath + languageReportFilename + ": " + e.Message, e);
                            }
                        }
                        else
                        {
                            retVal = 0; // 0 no update, file is there
                        }
                    }
                    // Lade immer den Defaultreport in den Reportordner
                    try
                    {
                        // Runs whether or not the language report is enabled; its result decides
                        // the return value whenever the server answers 200.
                        HttpWebRequest rq = (HttpWebRequest)WebRequest.Create(reportRemotePath + defaultReportFilename);
                        using (resp = (HttpWebResponse)rq.GetResponse())
                        {
                            if (resp.StatusCode == HttpStatusCode.OK)
                            {

                                // Reset because the flag may still hold the language report's
                                // result.
                                mustDownload = false;

                                if (System.IO.File.Exists(reportLocalPath + defaultReportFilename) == true)
                                {
                                    DateTime localDateTime = System.IO.File.GetLastWriteTime(reportLocalPath + defaultReportFilename);

                                    // Compares the local write time with the server's
                                    // Last-Modified; a local file at least as new is kept.
                                    if (localDateTime < resp.LastModified)
                                    {
                                        mustDownload = true;
                                    }
                                }
                                else
                                {
                                    mustDownload = true;
                                }

                                if (mustDownload == true)
                                {
                                    try
                                    {
                                        if (!System.IO.Directory.Exists(reportLocalPath))
                                        {
                                            System.IO.Directory.CreateDirectory(reportLocalPath);
                                        }
                                        WebClient myWebClient1 = new WebClient();
                                        myWebClient1.DownloadFile(reportRemotePath + defaultReportFilename,
                                                        reportLocalPath + defaultReportFilename);
                                        // Both file times are set to the server's Last-Modified,
                                        // so the next comparison sees equal times and skips the
                                        // download.
                                        System.IO.File.SetCreationTime(reportLocalPath + defaultReportFilename, resp.LastModified);
                                        System.IO.File.SetLastWriteTime(reportLocalPath + defaultReportFilename, resp.LastModified);

                                        Log.Debug("Report: " + reportRemotePath + defaultReportFilename + " geladen.");
                                        retVal = 1;

                                    }
                                    catch (Exception e)
                                    {
                                        // Unlike the language report, a failed default download
                                        // aborts the method and leads to -1 through the catches
                                        // below.
                                        throw new Exception("Fehler beim Download des Defaultreports " + reportRemotePath + defaultReportFilename + ": " + e.Message, e);
                                    }
                                }
                                else
                                {
                                    retVal = 0; // 0 no update, file is there
                                }
                            }
                        }
                    }
                    catch (Exception e)
                    {
                        throw new Exception("Fehler beim verarbeiten des Defaultreports " + reportRemotePath + defaultReportFilename + ": " + e.Message, e);
                    }

                }
                catch (Exception e)
                {
                    // All errors, including wrapped web errors, are logged here and turned into -1
                    // rather than thrown.
                    Log.Error("Fehler in DownloadReportfiles(): " + e.Message, e);
                    retVal = -1;
                }
                // The outer catch below only logs and rethrows exceptions thrown after this point,
                // because the inner catch already handles everything above.
                intReturn = retVal;
                if (boolReturn)
                {
                    Log.Unindent();
                }
                return intReturn;
            }
            catch (Exception e)
            {
                if (boolReturn)
                {
                    Log.Unindent();
                }
                if (Log.IsErrorEnabled)
                {
                    Log.Error(String.Format("{0}{1}: Global.DownloadReportfiles()", Log.GetIndentString(), e.GetType().Name));
                }
                throw;
            }
        }
        #endregion
    }
}
