/*
 * Appends timestamped messages to one log file per day, and creates that file when it is missing.
 */
using System;
using System.Data.SqlClient;
using System.Windows.Forms;
using System.IO;

namespace WinComeleo.Utils {
  class ComeleoLogger {
    static string logDirectory = @"e:\kunden\LOG";

    public ComeleoLogger() {
      // Konstruktor
    }

    public void add(string fehlerArt, string message) {
      DateTime Heute;
      Heute = DateTime.Now;
      // The date goes straight after logDirectory, and no path separator is added.
      string FileName = ComeleoLogger.logDirectory + Heute.ToString("yyyyMMdd") + ".log";
      if (!File.Exists(FileName)) {
        FileStream fs = File.Create(FileName);
        fs.Close();
      }
      // Write errors are swallowed, but an error from creating the file above reaches the caller.
      try {
        StreamWriter sw = File.AppendText(FileName);
        sw.WriteLine(Heute.ToString("HH:mm:ss") + "|" + message);
        sw.Flush();
        sw.Close();
      }
      catch (Exception) {
      }
    }    
  }
}
