using log4net.Appender;
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using log4net.Repository;
using log4net;

namespace PridaTix
{
    public class LogfileHelper
    {
        private static readonly ILog Log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

        public void CleanUpLogfiles(DateTime date)
        {
            try
            {
                string strLogDirectory = string.Empty;
                string strLogPrefix = string.Empty;

                // Only the first repository is searched for appenders.
                ILoggerRepository logRepository = LogManager.GetAllRepositories().FirstOrDefault();
                if (logRepository == null)
                {
                    // Caught below and logged, so the caller never sees it.
                    throw new NotSupportedException("Log4Net has not been configured yet.");
                }
                else
                {
                    // Only an exact RollingFileAppender type matches, so subclasses are skipped,
                    // and only the first match is used. With none, nothing is deleted and nothing
                    // is logged.
                    IAppender rollingFileAppender = logRepository.GetAppenders().Where(x => x.GetType() == typeof(RollingFileAppender)).FirstOrDefault();
                    if (rollingFileAppender != null)
                    {
                        RollingFileAppender rfa = rollingFileAppender as RollingFileAppender;
                        strLogDirectory = Path.GetDirectoryName(rfa.File);
                        // For a file "app.log" this yields ".log", and the filter "*.log*" also
                        // matches rolled names such as "app.log.1".
                        strLogPrefix = Path.GetExtension(rfa.File);

                        // Dateien löschen
                        DeleteLogfile(strLogDirectory, strLogPrefix, date);
                    }
                }
            }
            catch (Exception ex)
            {
                // CleanUpLogfiles never throws, and every failure ends up here.
                Log.Error("Error in CleanUpLogfiles(): " + ex.Message, ex);
            }
        }

        private void DeleteLogfile(string logDirectory, string logPrefix, DateTime date)
        {
            try
            {
                if (string.IsNullOrEmpty(logDirectory)) throw new ArgumentException("logDirectory is missing");
                // A log file name without an extension gives an empty value and stops the cleanup
                // here.
                if (string.IsNullOrEmpty(logPrefix))    throw new ArgumentException("logPrefix is missing");

                // Verzeichnisinformationen holen
                DirectoryInfo logDirectoryInfo = new DirectoryInfo(logDirectory);

                // Gibt es das Verzeichnis?
                if (logDirectoryInfo.Exists)
                {
                    // Alle Dateien holen, die mit dem Logfile-Namen zu tun haben
                    FileInfo[] logFilesInfo = logDirectoryInfo.GetFiles("*" + logPrefix + "*");

                    // Gibt es Dateien im LogDirectory?
                    if (logFilesInfo.Length > 0)
                    {
                        // Dateien, deren Erstell-Datum älter ist als das in date übergebene Datum sollen gelöscht werden.
                        foreach (FileInfo fileInfo in logFilesInfo)
                        {
                            // Erstell-Datum der Datei <fileInfo> kleiner?
                            if (fileInfo.CreationTime < date)
                            {
                                // Each deletion is guarded on its own, so one failed file is
                                // logged and the loop goes on.
                                try
                                {
                                    fileInfo.Delete(); // Datei löschen.
                                }
                                catch (Exception exc)
                                {
                                    Log.Debug("Datei: " + fileInfo + " konnte nicht gelöscht werden. " + exc.Message, exc);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Error in DeleteLogfile(): " + ex.Message, ex);
            }
        }

        public void SaveLogfiles(DateTime date, string strFileSavePath)
        {
        }
    }
}
