using System;
using System.IO;
using System.Xml;
using log4net;
using log4net.Config;
using NUnit.Framework;
using PridaTix;

namespace PridaTix.Tests
{
    [TestFixture, NonParallelizable]
    public class LoggingTests
    {
        private string _dir;

        [SetUp]
        public void SetUp()
        {
            _dir = Path.Combine(Path.GetTempPath(), "logtest" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(_dir);
        }

        [TearDown]
        public void TearDown()
        {
            LogManager.ResetConfiguration();
            Directory.Delete(_dir, true);
        }

        private static void Configure(string xml)
        {
            var document = new XmlDocument();
            document.LoadXml(xml);
            LogManager.ResetConfiguration();
            XmlConfigurator.Configure(document.DocumentElement);
        }

        [Test]
        public void ConfiguredAndFilterPassesOnlyOrderEntriesFromProcessToAlert()
        {
            string file = Path.Combine(_dir, "app.log");
            Configure(@"<log4net>
  <level><name value='PROCESS' /><value value='45000' /></level>
  <appender name='File' type='log4net.Appender.FileAppender'>
    <file value='" + file + @"' />
    <layout type='log4net.Layout.PatternLayout'><conversionPattern value='%level %message %property{CustomObject}%newline' /></layout>
    <filter type='PridaTix.AndFilter, PridaTix'>
      <filter type='log4net.Filter.LevelRangeFilter'><levelMin value='PROCESS' /><levelMax value='ALERT' /><acceptOnMatch value='true' /></filter>
      <filter type='log4net.Filter.StringMatchFilter'><stringToMatch value='Auftrag' /></filter>
      <acceptOnMatch value='true' />
    </filter>
    <filter type='log4net.Filter.DenyAllFilter' />
  </appender>
  <root><level value='ALL' /><appender-ref ref='File' /></root>
</log4net>");
            ILog log = LogManager.GetLogger(typeof(LoggingTests));

            log.Process("Auftrag 7 gesendet", null, 4711);
            log.Notice("Auftrag 8 gespeichert");
            log.Alert("Auftrag 9 gesperrt", null, "");
            log.Notice("Download fertig");
            log.Info("Auftrag 10 geöffnet");
            log.Emergency("Auftrag 11 verloren");
            LogManager.Shutdown();

            CollectionAssert.AreEqual(new[] { "PROCESS Auftrag 7 gesendet 4711", "NOTICE Auftrag 8 gespeichert <NULL>", "ALERT Auftrag 9 gesperrt <EMPTY>" },
                File.ReadAllLines(file));
        }

        [Test]
        public void CleanUpLogfilesDeletesOldLogfilesOnly()
        {
            string file = Path.Combine(_dir, "app.log");
            Configure(@"<log4net>
  <appender name='Rolling' type='log4net.Appender.RollingFileAppender'>
    <file value='" + file + @"' />
    <layout type='log4net.Layout.SimpleLayout' />
  </appender>
  <root><level value='ALL' /><appender-ref ref='Rolling' /></root>
</log4net>");
            foreach (string name in new[] { "app.log.1", "app.log.2", "notes.txt" })
            {
                File.WriteAllText(Path.Combine(_dir, name), "x");
            }
            File.SetCreationTime(Path.Combine(_dir, "app.log.1"), DateTime.Now.AddDays(-40));
            File.SetLastWriteTime(Path.Combine(_dir, "app.log.1"), DateTime.Now.AddDays(-40));
            File.SetCreationTime(Path.Combine(_dir, "notes.txt"), DateTime.Now.AddDays(-40));
            File.SetLastWriteTime(Path.Combine(_dir, "notes.txt"), DateTime.Now.AddDays(-40));

            new LogfileHelper().CleanUpLogfiles(DateTime.Now.AddDays(-30));

            CollectionAssert.AreEquivalent(new[] { "app.log", "app.log.2", "notes.txt" }, Array.ConvertAll(Directory.GetFiles(_dir), Path.GetFileName));
        }
    }
}
