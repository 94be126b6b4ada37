/*
 * Startup prepares the application in a fixed order and then runs the MDI main window. Start sets
 * up log4net from a configurable file, can open a debug console, and copies bundled print
 * configurations into the data folder. It then fills the static Orders state from the registry,
 * the startup XML and the orders file. Next it connects to the customer's local database and
 * builds the language text table. A synchronous update check runs last, and only then is MainForm
 * created. Later steps read values set by earlier ones, so reordering them can leave Orders or
 * Database fields unset.
 */
using System;
using System.Configuration;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using log4net;
using log4net.Config;
using PridaTix;

namespace WinComeleo
{
    /// <summary>
    /// Start of the program: logging, the registry settings, the orders file, the local database,
    /// the language texts and the update check, then the main window with the order list.
    /// </summary>
    static class Program
    {
        private static readonly ILog Log = LogManager.GetLogger(typeof(Program));

        /// <summary>The MDI main window; the screens open as its children.</summary>
        public static MainForm AppMainForm { get; private set; }

        /// <summary>
        /// Windows Forms needs a single-threaded apartment on the UI thread.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            // Start must finish first, because it is what assigns AppMainForm, which
            // Application.Run needs.
            Start(args);
            Application.Run(AppMainForm);
        }

        /// <summary>Sets everything up and creates the main window, without running it.</summary>
        public static void Start(string[] args)
        {
            // Falls back to LoggingConstants.LOGFILE when the app settings have no entry under
            // that key.
            string logConfig = ConfigurationManager.AppSettings[LoggingConstants.LOGFILE_NAME] ?? LoggingConstants.LOGFILE;
            // ConfigureAndWatch also reloads the logging configuration when the file changes while
            // the program runs.
            XmlConfigurator.ConfigureAndWatch(new FileInfo(Path.Combine(Application.StartupPath, logConfig)));
            // Needs an exact, case-sensitive match of a whole argument.
            if (args.Contains(LoggingConstants.PARAM_DEBUG))
            {
                ConsoleHelper.DebugMode = true;
                SafeNativeMethods.AllocConsole();
            }
            // Passes a cutoff of thirty days before the current time.
            new LogfileHelper().CleanUpLogfiles(DateTime.Now.AddDays(-30));
            Log.Info("Start " + Global.CurrentVersion);

            Global.Init();
            Global.CheckNewDownloads();
            string printconfig = Path.Combine(Application.StartupPath, "printconfig");
            // Without a printconfig folder the loop gets an empty array and copies nothing.
            foreach (string config in Directory.Exists(printconfig) ? Directory.GetFiles(printconfig, "*printconfig.xml") : new string[0])
            {
                string target = Path.Combine(Global.DataLocation, Path.GetFileName(config));
                // Files already in the data folder are never overwritten, so copies edited there
                // are kept.
                if (!File.Exists(target))
                    File.Copy(config, target);
            }

            Orders.Kunde = Global.RegRead("Kunde", "COMELEO");
            // Convert.ToInt32 throws a FormatException if the stored value is not a number.
            Orders.BenutzerID = Convert.ToInt32(Global.RegRead("BenutzerID", "0"));
            Orders.VertreterID = Convert.ToInt32(Global.RegRead("VertreterID", "0"));
            Orders.BenutzerName = Global.RegRead("Benutzer");
            Orders.BenutzerPasswort = Global.RegRead("Passwort");
            Orders.BenutzerVollName = Global.RegRead("BenutzerVollName");
            Orders.VertreterVollName = Global.RegRead("VertreterName");
            Orders.VertreterEmail = Global.RegRead("VertreterEmail");
            Orders.RabattVersion = Convert.ToBoolean(Global.RegRead("RabattVersion", "True"));
            Orders.isLieferKWFarbe = Convert.ToBoolean(Global.RegRead("isLieferKWFarbe", "False"));
            Orders.ServerAddress = Global.RegRead("ServerAddress");
            Orders.ServerPort = Global.RegRead("ServerPort", "1433");
            Orders.ServiceServerAddress = Global.RegRead("ServiceServerAddress");
            Orders.LangArrLang = Global.RegRead("Language", "GE");

            // Runs before ReadStartupFile, which reads Orders.StartupFileName.
            Orders.Init(Global.DataLocation);
            ReadStartupFile();
            Orders.CheckOrdersFile();
            Orders.ReadOrdersFile();

            Database.Connect(Orders.Kunde);
            Database.LoadSettingsAndTexts();
            Database.Load();
            Database.LoadKundenTexte();
            Database.GetKundeLanguage();

            // Text IDs index this array directly, so a matching row with an ID of 10000 or more
            // throws IndexOutOfRangeException. Example: with language "GE", a row (ID 110, LANG
            // "GE") fills LangArr[110]; rows in other languages are skipped.
            Orders.LangArr = new string[10000];
            foreach (DataRow text in Database.DataSource.TextTable.Rows)
            {
                if (text["LANG"].ToString().Equals(Orders.LangArrLang))
                    Orders.LangArr[Convert.ToInt32(text["ID"])] = text["TEXT"].ToString();
            }
            Orders.InitAuftragsArten();

            Global.updateSERVER = Orders.GetSettingString("UpdateServer", "NOSETTING").ToString();
            // The install runs only when the check returns Updated; every other result skips it.
            if (ManualUpdateClass.InstallUpdateSyncCheck(Orders.Kunde) == ManualUpdateClass.UpdateFailures.Updated)
            {
                ManualUpdateClass.InstallUpdateSync(Orders.Kunde);
            }

            AppMainForm = new MainForm();
        }

        /// <summary>
        /// Startup.xml names the customers with PDF printing and the tables the download treats as
        /// special or optional; the copy in the data folder wins over the one beside the program.
        /// </summary>
        private static void ReadStartupFile()
        {
            string file = File.Exists(Orders.StartupFileName) ? Orders.StartupFileName : Path.Combine(Application.StartupPath, "Startup.xml");
            XElement startup = XDocument.Load(file).Root;
            // Values are upper-cased. An element that is missing gives an empty array.
            Orders.PDFAvailable = startup.Elements("PDFAvailable").Select(e => e.Value.ToUpper()).ToArray();
            Orders.SpecialTables = startup.Elements("SpecialTable").Select(e => e.Value.ToUpper()).ToArray();
            Orders.OptionalTables = startup.Elements("OptionalTable").Select(e => e.Value.ToUpper()).ToArray();
        }
    }
}
