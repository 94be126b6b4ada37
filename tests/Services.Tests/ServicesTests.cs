/*
 * Runs the program's server-facing code against a separate server process: a login check, the
 * zipped download of one representative's articles, and the program update. Non-public members are
 * reached through reflection. One-time setup builds the server database, publishes an update zip,
 * starts the server and points the program's static settings at it. Each test writes its login
 * into the registry first. Message boxes the program shows are closed automatically and counted,
 * so failure paths are asserted by that count. The two update tests run first, by Order.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;
using Mono.Data.Sqlite;
using NUnit.Framework;
using WinComeleo;

namespace Services.Tests
{
    /// <summary>Log in, zipped download and program update through the program's proxies against the stand-in
    /// server (stubs/Server) on 127.0.0.1:18085, over the data stand-in's sample server database.</summary>
    [TestFixture]
    public class ServicesTests
    {
        const string Address = "127.0.0.1:18085";
        string dir, serverDb;
        Process server;

        [OneTimeSetUp]
        public void StartServer()
        {
            // The folder is named per process id and deleted whole in StopServer. It holds the
            // server database, files, updates and the program's local data.
            dir = Path.Combine(Path.GetTempPath(), "ServicesTests" + Process.GetCurrentProcess().Id);
            Environment.SetEnvironmentVariable("SERVER_DATABASE_FOLDER", Path.Combine(dir, "ServerDatabase"));
            // The database file lands under ServerDatabase.Folder; tests later change server
            // settings directly in it through Sql.
            serverDb = Path.Combine(DataStandIn.ServerDatabase.Folder, "CSCOMELEO.sqlite");
            DataStandIn.ServerDatabase.Build(serverDb);
            // The update zip sits in a numbered subfolder of the updates folder, and the server is
            // given the parent folder.
            string updates = Directory.CreateDirectory(Path.Combine(dir, "updates", "999999999")).Parent.FullName;
            using (Ionic.Zip.ZipFile zip = new Ionic.Zip.ZipFile())
            {
                // The zip's only entry holds the text new, which the first update test expects in
                // the installed file.
                zip.AddEntry("WinComeleo.exe", "new");
                zip.Save(Path.Combine(updates, "999999999", "WinComeleo.zip"));
            }
            string exe = Path.Combine(TestContext.CurrentContext.TestDirectory, "Server.exe");
            // The arguments are, in order, the port, the database folder, the files folder and the
            // updates folder. Output is redirected so the first line can be awaited.
            server = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\" 18085 \"" + DataStandIn.ServerDatabase.Folder + "\" \"" +
                Directory.CreateDirectory(Path.Combine(dir, "files")).FullName + "\" \"" + updates + "\"") { UseShellExecute = false, RedirectStandardOutput = true });
            // It says so once it listens; a server that could not listen (port taken) would leave the program's error boxes waiting.
            ManualResetEvent listening = new ManualResetEvent(false);
            // Any first line of output counts as the signal. After thirty seconds without one, the
            // fixture fails instead of hanging.
            server.OutputDataReceived += (s, e) => { if (e.Data != null) listening.Set(); };
            server.BeginOutputReadLine();
            Assert.IsTrue(listening.WaitOne(30000), "stand-in server did not start on " + Address);
            Orders.ServiceServerAddress = Orders.ServerAddress = Address;
            Orders.LangArrLang = "GE";
            // LangArr gets 10000 null entries.
            Orders.LangArr = new string[10000];
            Orders.Location = Global.DataLocation = Directory.CreateDirectory(Path.Combine(dir, "data")).FullName;
        }

        [OneTimeTearDown]
        public void StopServer()
        {
            // The server may already have ended, and Kill on an exited process would throw.
            if (!server.HasExited)
                server.Kill();
            Directory.Delete(dir, true);
        }

        static void Login(string user, string password)
        {
            // Writes the customer, user and password under the program's registry key. The server
            // address and ports go both there and under the customer's subkey.
            RegistryKey rk = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString);
            rk.SetValue("Kunde", "COMELEO");
            rk.SetValue("Benutzer", user);
            rk.SetValue("Passwort", password);
            foreach (RegistryKey key in new[] { rk, rk.CreateSubKey("COMELEO") })
            {
                key.SetValue("ServerAddress", Address);
                key.SetValue("ServiceServerAddress", Address);
                key.SetValue("ServerPort", "1433");
            }
        }

        static object Sql(string file, string sql)
        {
            // Each call opens and closes its own connection. ExecuteScalar gives the first column
            // of the first row, or null if there is none.
            using (SqliteConnection c = new SqliteConnection("Data Source=" + file))
            {
                c.Open();
                return new SqliteCommand(sql, c).ExecuteScalar();
            }
        }

        static object Call(object target, string method, params object[] args)
        {
            // Passing a Type calls a static method; any other object gets an instance call. The
            // name must be unique on the type, since GetMethod with only a name throws on
            // overloads. A missing method makes the call fail with a null reference.
            Type type = target as Type ?? target.GetType();
            return type.GetMethod(method, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Static | BindingFlags.Instance)
                .Invoke(target is Type ? null : target, args);
        }

        /// <summary>Runs the action, closing each message box it shows as the user would; gives their number.</summary>
        static int MessageBoxesWhile(Action action)
        {
            List<Form> boxes = new List<Form>();
            // A Windows Forms timer ticks on the UI thread only while messages are pumped, and a
            // shown message box's own loop does that. So each tick can find and close the box that
            // is blocking the action.
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                // Boxes already handled are skipped, so a box still listed among the open forms
                // while it closes is counted only once.
                Form box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.GetType().Name.Contains("MessageBox") && f.Visible && !boxes.Contains(f));
                if (box != null)
                {
                    boxes.Add(box);
                    box.Close();
                }
            };
            timer.Start();
            try
            {
                action();
            }
            finally
            {
                // The timer stops even if the action throws, so no later test has its boxes closed
                // behind its back.
                timer.Stop();
            }
            return boxes.Count;
        }

        [TestCase("anna", "anna-pw", true)]
        [TestCase("bert", "bert-pw", false)] // locked: Win_Benutzer.IstGesperrt
        [TestCase("anna", "wrong", false)] // no ticket
        public void CheckLogin(string user, string password, bool expected)
        {
            // A successful login shows no box, and each refused one shows exactly one.
            Login(user, password);
            // A refused login is told in one message box, which the user closes.
            bool loggedIn = false;
            Assert.AreEqual(expected ? 0 : 1, MessageBoxesWhile(() => loggedIn = DownloadForm.CheckLogin(null)));
            Assert.AreEqual(expected, loggedIn);
        }

        [Test]
        public void ZippedDownloadGivesTheChosenRepresentativesArticles()
        {
            Login("anna", "anna-pw");
            // The customer's first download: it has no settings of its own yet.
            Registry.CurrentUser.DeleteSubKeyTree(Orders.ProgramVersionString + @"\COMELEO");
            // Zero boxes means the download finished without an error message.
            Assert.AreEqual(0, ZippedDownloadOfRepresentative2());
            // The local database holds rows of representative 2 only, three of them, which gives
            // the text 2:3.
            Assert.AreEqual("2:3", Sql(Path.Combine(Orders.Location, "__COMELEO.mdb"), "SELECT group_concat(DISTINCT VertreterID) || ':' || COUNT(*) FROM Win_Artikel"));
            Assert.AreEqual(Address, Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + @"\COMELEO").GetValue("ServerAddress"), "the customer keeps the server it was downloaded from");
        }

        [Test]
        public void ZippedDownloadWhoseZipCannotBeFetched_FailsWithAMessage()
        {
            Login("anna", "anna-pw");
            // The zip can't be stored where it is fetched to (nor is one left from an earlier download).
            string zip = Path.Combine(Orders.Location, "mdb.zip");
            File.Delete(zip);
            // A directory under the zip's name makes writing the file fail.
            Directory.CreateDirectory(zip);
            try
            {
                // One box reports the failure, and no local database is made.
                Assert.AreEqual(1, ZippedDownloadOfRepresentative2());
                Assert.IsFalse(File.Exists(Path.Combine(Orders.Location, "__COMELEO.mdb")));
            }
            finally
            {
                // The directory is removed even if an assertion fails, so later downloads in the
                // fixture can write the zip.
                Directory.Delete(zip);
            }
        }

        /// <summary>Start in the download window with representative 2 ticked and the zipped download on; gives the number of message boxes.</summary>
        int ZippedDownloadOfRepresentative2()
        {
            // Switches the server to the zipped download for this run.
            Sql(serverDb, "UPDATE Settings SET SettingValue = '1' WHERE SettingName = 'ZippedDownload'");
            using (DownloadForm form = new DownloadForm())
            {
                // Logs in with the valid test login directly, without the dialog.
                Call(form, "Authenticate", "COMELEO", "anna", "anna-pw");
                ListView reps = (ListView)typeof(DownloadForm).GetField("ListViewVertreter", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
                foreach (ListViewItem item in reps.Items)
                    item.Checked = item.SubItems[1].Text == "2";
                Call(form, "UpdateSelectedVertreter");
                // The program restarts after each download, so each starts with the database state of a fresh start.
                typeof(Database).TypeInitializer.Invoke(null, null);
                return MessageBoxesWhile(() => Call(form, "MakeDownload"));
            }
        }

        // First: once Mono's SOAP client (System.Web) has run, a test domain no longer finds the WCF endpoint in its config.
        [Test, Order(1)]
        public void UpdateCheckFindsTheNewerVersionAndInstallsItsFiles()
        {
            Global.updateSERVER = Address;
            // The update class is looked up by name in the program's assembly and driven through
            // Call.
            Type update = typeof(DownloadForm).Assembly.GetType("WinComeleo.ManualUpdateClass");
            // The result Updated means a newer version was found. The following calls read its
            // file list and update folder back from static fields.
            Assert.AreEqual("Updated", Call(update, "InstallUpdateSyncCheck", "COMELEO").ToString());
            string app = Directory.CreateDirectory(Path.Combine(dir, "app")).FullName;
            File.WriteAllText(Path.Combine(app, "WinComeleo.exe"), "old");
            // Update receives the file list and folder left by the check, a Messages form, and the
            // target folder.
            using (Messages f = new Messages())
                Call(update, "Update", update.GetField("_strArrUpadteFilelist", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null),
                    update.GetField("_strUpdateFolder", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null), f, app);
            // The exe's content has been replaced by the zip entry's text.
            Assert.AreEqual("new", File.ReadAllText(Path.Combine(app, "WinComeleo.exe")));
        }

        [Test, Order(2)]
        public void UpdateWithAFileTheServerLacks_FailsAndKeepsTheOldFiles()
        {
            Global.updateSERVER = Address;
            Type update = typeof(DownloadForm).Assembly.GetType("WinComeleo.ManualUpdateClass");
            string app = Directory.CreateDirectory(Path.Combine(dir, "app-missing")).FullName;
            File.WriteAllText(Path.Combine(app, "WinComeleo.exe"), "old");
            // A file the server has no zip for makes Update throw, and reflection wraps that
            // exception in TargetInvocationException.
            using (Messages f = new Messages())
                Assert.Throws<TargetInvocationException>(() => Call(update, "Update", new[] { "missing.zip" }, "missing", f, app));
            // The old file stays in place after the failed update.
            Assert.AreEqual("old", File.ReadAllText(Path.Combine(app, "WinComeleo.exe")));
        }
    }
}
