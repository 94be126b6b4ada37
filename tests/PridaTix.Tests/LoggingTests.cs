/*
 * Loads the program's log4net configuration afresh for each test and checks where entries end up.
 * It checks which loggers and levels reach the log file and which reach the console, and that the
 * log clean-up removes only old log files. Console output is redirected into a StringWriter so it
 * can be read back. The log folder is deleted after each test. Both are process-wide, so the
 * fixture does not run in parallel with others.
 */
using System;
using System.IO;
using log4net;
using log4net.Config;
using NUnit.Framework;
using PridaTix;

namespace PridaTix.Tests
{
    /// <summary>The program's logging: its config/log4net.config, loaded as Program.Start loads it.</summary>
    [TestFixture, NonParallelizable]
    public class LoggingTests
    {
        private string _dir;
        private StringWriter _console;
        private TextWriter _out;

        [SetUp]
        public void SetUp()
        {
            // This is the folder the configuration writes its log file into; TearDown deletes it
            // whole.
            _dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO", "winCOMELEO", "log");
            _console = new StringWriter();
            _out = Console.Out;
            Console.SetOut(_console);
            // Clears any configuration an earlier test left, so only the file loaded below
            // applies.
            LogManager.ResetConfiguration();
            XmlConfigurator.ConfigureAndWatch(new FileInfo(Path.Combine(TestContext.CurrentContext.TestDirectory, LoggingConstants.LOGFILE)));
        }

        [TearDown]
        public void TearDown()
        {
            LogManager.Shutdown();
            Console.SetOut(_out);
            Directory.Delete(_dir, true);
        }

        [Test]
        public void FileTakesInfoAndUp_ConsoleOnlyTheProgramsOwnEntries()
        {
            ILog program = LogManager.GetLogger("WinComeleo.Orders");
            ILog other = LogManager.GetLogger("System.Net");

            program.Debug("Auftrag 7 geöffnet");
            program.Process("Auftrag 7 gesendet", null, 4711);
            other.Info("Verbindung offen");
            other.Debug("Verbindung Puffer");
            // Shutdown flushes and closes the appenders, so the file is complete before it is
            // read.
            LogManager.Shutdown();

            string file = File.ReadAllText(Path.Combine(_dir, "WinComeleo.log"));
            StringAssert.Contains("PROCESS  WinComeleo.Orders - Auftrag 7 gesendet [4711]", file);
            StringAssert.Contains("INFO     System.Net - Verbindung offen", file);
            StringAssert.DoesNotContain("geöffnet", file);
            StringAssert.DoesNotContain("Puffer", file);
            string console = _console.ToString();
            StringAssert.Contains("DEBUG    WinComeleo.Orders - Auftrag 7 geöffnet", console);
            StringAssert.Contains("Auftrag 7 gesendet", console);
            StringAssert.DoesNotContain("Verbindung", console);
        }

        [Test]
        public void CleanUpLogfilesDeletesOldLogfilesOnly()
        {
            // The folder and the current log file already exist, because the configuration loaded
            // in SetUp opened them.
            foreach (string name in new[] { "WinComeleo.log20261001", "WinComeleo.log20261210", "notes.txt" })
                File.WriteAllText(Path.Combine(_dir, name), "x");
            foreach (string name in new[] { "WinComeleo.log20261001", "notes.txt" })
            {
                // Both times are set forty days back, past the thirty-day cutoff, so whichever the
                // helper checks marks these files as old. The unrelated text file is old too but
                // is kept, so the file name counts as well as the age.
                File.SetCreationTime(Path.Combine(_dir, name), DateTime.Now.AddDays(-40));
                File.SetLastWriteTime(Path.Combine(_dir, name), DateTime.Now.AddDays(-40));
            }

            new LogfileHelper().CleanUpLogfiles(DateTime.Now.AddDays(-30));

            CollectionAssert.AreEquivalent(new[] { "WinComeleo.log", "WinComeleo.log20261210", "notes.txt" }, Array.ConvertAll(Directory.GetFiles(_dir), Path.GetFileName));
        }
    }
}
