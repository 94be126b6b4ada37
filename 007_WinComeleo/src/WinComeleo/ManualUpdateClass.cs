/*
 * Updates the installed application by hand through a WCF version service, in two calls that share
 * static state. InstallUpdateSyncCheck normalises the current version and asks the service,
 * through CheckUpdate, whether an update exists; the service fills in the file list and folder
 * kept in static fields. InstallUpdateSync must come after it: it opens a Messages window and runs
 * Update, which backs up the installed files by renaming them with a leading underscore, downloads
 * and unzips the listed files, and then deletes the backups. If Update aborts,
 * restoreOldSystemStatus renames the backups back before the error reaches InstallUpdateSync.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Threading;
using System.Collections.Generic;
using WinComeleo.winComeleoVersions;
using System.ServiceModel; 


//Log4Net
using log4net;
using System.Reflection;

using PostSharp.Patterns.Diagnostics;

namespace WinComeleo
{
    class ManualUpdateClass
    {
        /// <summary>
        /// Result codes; InvalidOperation covers any exception, whether it comes from the check or
        /// from the update.
        /// </summary>
        public enum UpdateFailures
        {
            NoUpdateAvailable,
            DownloadFailure,
            InvalidOperation,
            Updated
        }

        private static readonly ILog Log = LogManager.GetLogger(MethodInfo.GetCurrentMethod().DeclaringType);

        private static string _strCurrentVersion = "";

        /// <summary>
        /// Filled by the service during InstallUpdateSyncCheck and read by InstallUpdateSync. If
        /// the check never ran, the list is still null, so the download loop in Update throws, the
        /// backups are restored and InstallUpdateSync returns InvalidOperation.
        /// </summary>
        private static string[] _strArrUpadteFilelist = null;
        private static string _strUpdateFolder = string.Empty;

        private static string[] m_VersionFiles = {"COMELEOSetup.ico", "CSDataSetV21.xsd", "CSDSVerfuegbarkeit.xsd", "CSLanguageV21.xml",
            "MainMenu.xml", "MainMenuEN.xml", "MainMenuES.xml", "MainMenuFR.xml","MainMenuGE.xml", "MainMenuIT.xml",
            "MainMenuNL.xml", "OrderLibrary.dll", "ReportLibrary.dll", "Startup.xml", "UniReport.dll", "wincomeleoDataSet.xsd",
            "ComeleoZusatzInfos.xsd", "WinComeleo_V4.exe.manifest", "WinComeleo_V4.exe.config", "wincomeleo._", "Valvivio.WinComeleo.Plugins.OrderConfirmation.dll", "Valvivio.WinComeleo.Plugins.Shared.dll", "log4net.dll", "PostSharp.dll", "PostSharp.Patterns.Diagnostics.dll","config\\log4net.config", Global.ExecutableName };

        /// <summary>
        /// Returns Updated when the service offers a version, which here only means an update is
        /// available; nothing is installed until InstallUpdateSync runs. An empty customer returns
        /// NoUpdateAvailable without calling the service.
        /// </summary>
        public static UpdateFailures InstallUpdateSyncCheck(string customer)
        {
            UpdateFailures result = UpdateFailures.NoUpdateAvailable;

            Log.Info("InstallUpdateSyncCheck");

            if(string.IsNullOrEmpty(customer))
                return result;

            try
            {
                _strCurrentVersion = Global.CurrentVersion;
                string[] _strArrVersion = _strCurrentVersion.Split('.');
                if (_strArrVersion.Length == 3)
                {
                    _strCurrentVersion = _strArrVersion[0] + _strArrVersion[1] + _strArrVersion[2].PadLeft(3, '0'); 
                }
                //Punkte in der Version löschen
                _strCurrentVersion = _strCurrentVersion.Replace(".", "");

                Log.Debug("Prüfe Update: aktuelle Version = " + _strCurrentVersion);

                // Update ist angeboten
                String updateVersionAvailable = CheckUpdate(_strCurrentVersion, customer, ref _strArrUpadteFilelist, ref _strUpdateFolder);

                // CheckUpdate logs its own errors and returns an empty string, so a failed service
                // call ends here as NoUpdateAvailable, not InvalidOperation.
                if(string.IsNullOrEmpty(updateVersionAvailable))
                    return UpdateFailures.NoUpdateAvailable; 

                result = UpdateFailures.Updated;

            }
            catch (System.Exception)
            {
                result = UpdateFailures.InvalidOperation;
            } 
            
           
            return result;
        }
        
        /// <summary>
        /// Any exception from Update, thrown after Update has restored the backups, becomes
        /// InvalidOperation; the window is closed in every case.
        /// </summary>
        public static UpdateFailures InstallUpdateSync(string customer)
        {
            UpdateFailures result = UpdateFailures.NoUpdateAvailable;

            if (string.IsNullOrEmpty(customer))
                return result;

            Messages f = null;
            try
            {
                f = new Messages();
                f.Show();
                f.Refresh();

                string strApplicationStartupPath = System.Windows.Forms.Application.StartupPath;
                Update(_strArrUpadteFilelist, _strUpdateFolder, f, strApplicationStartupPath);
                result = UpdateFailures.Updated;
            }
            catch (System.Exception)
            {
                result = UpdateFailures.InvalidOperation;
            }
            finally
            {
                if (f != null)
                    f.Close();
            }

            return result;
        }

        static string CheckUpdate(string VersionID, string Customer, ref string[] filelist, ref string folder)
        {
            string updateVersionAvailable = string.Empty;

            winComeleoVersions.IwinComeleoVersionsClient winComeleoVersions = new winComeleoVersions.IwinComeleoVersionsClient();
            // Under Mono the WCF client finishes a call through the thread's synchronization context,
            // which a window sets: on the window's thread, waiting for the answer, it would wait for itself.
            SynchronizationContext context = SynchronizationContext.Current;
            SynchronizationContext.SetSynchronizationContext(null);
            try
            {
                if (Global.updateSERVER.ToUpper().Equals("NOSETTING"))
                {
                    Log.Debug("Setting 'UpdateServer' nicht gefunden. Versuche default connection zu: " + winComeleoVersions.Endpoint.Address.ToString());
                    updateVersionAvailable = winComeleoVersions.CheckWinComeleoUpdate(_strCurrentVersion, Customer, ref filelist, ref folder);
                }
                else if (!Global.updateSERVER.ToUpper().Equals("NOUPDATE"))
                {
                    winComeleoVersions.Endpoint.Address = new EndpointAddress("http://" + Global.updateSERVER + "/cswincomversions/winComeleoVersions.svc?wsdl");
                    Log.Debug("Versuche connection zu: " + winComeleoVersions.Endpoint.Address.ToString());
                    updateVersionAvailable = winComeleoVersions.CheckWinComeleoUpdate(_strCurrentVersion, Customer, ref filelist, ref folder);
                }
                else
                {
                    Log.Debug("Kein Update durchgeführt, da das 'UpdateServer' Setting 'NOUPDATE' zurück gibt.");
                }
            }
            catch (System.Exception ex)
            {
                Log.Error("Fehler in CheckUpdate(): " + ex.Message, ex);
            }
            finally
            {
                // Restored in finally, so the window's thread gets its context back even when the
                // call throws.
                SynchronizationContext.SetSynchronizationContext(context);
            }
            return updateVersionAvailable;
        }

        private static void Update(string[] filelistP, string folder, Messages f, string strApplicationPathP)
        {
            try
            {
                Log.Debug("Try update");

                f.WriteFileToList("Delete old temporary files ...");

                Log.Debug("Delete old temporary files ...");

                try
                {
                    // Underscore files left over from an earlier run are removed first, because
                    // the backup step below uses that prefix; failures here are only logged.
                    List<string> _arrOldFilepath = Global.getFilesfromDirectoryAndSubfolders(strApplicationPathP);
                    foreach (string strFilepath in _arrOldFilepath)
                    {
                        FileInfo fileInfo = new FileInfo(strFilepath);
                        if (fileInfo.Name.StartsWith("_"))
                        {
                            if (File.Exists(fileInfo.FullName))
                                File.Delete(fileInfo.FullName);
                            Application.DoEvents();
                        }
                    }
                }
                catch(System.Exception ex)
                {
                    Log.Error("Fehler beim Versuch alte Save-files zu löschen: " + ex.Message, ex);
                }

                f.WriteFileToList("Rename files ...");

                string[] _arrFilepath = null;
                try
                {
                    List<string> _arrFilepathList = Global.getFilesfromDirectoryAndSubfolders(strApplicationPathP);
                    if (_arrFilepathList != null && _arrFilepathList.Count > 0)
                    { 
                        // The array keeps the list's length. Paths containing ".log" or
                        // "Uninstall" stay as null slots, which File.Exists rejects below and the
                        // cleanup loop skips.
                        _arrFilepath = new string[_arrFilepathList.Count];
                        for(int i = 0; i < _arrFilepathList.Count; i++)
                        {
                            if (!_arrFilepathList[i].Contains(".log") && !_arrFilepathList[i].Contains("Uninstall"))
                                _arrFilepath[i] = _arrFilepathList[i];
                        }
                    }
                    else
                        throw new System.Exception("Keine Dateien in " + strApplicationPathP + " gefunden.");
                }
                catch (System.Exception ex)
                {
                    // If no files are found, the update stops here, before anything has been
                    // renamed.
                    throw new System.Exception("Fehler beim winCOMELEO-Installpfad durchsuchen: " + ex.Message, ex);
                }

                foreach (string file in _arrFilepath)
                {
                    try
                    {
                        if (File.Exists(file))
                        {
                            FileInfo fileInfo = new FileInfo(file);
                            // The backup name keeps the folder and prefixes the file name, e.g.
                            // ...\sub\a.dll becomes ...\sub\_a.dll; restoreOldSystemStatus
                            // reverses exactly this.
                            string strTempFile = fileInfo.Directory + "\\_" + fileInfo.Name;
                            if (File.Exists(strTempFile))
                                File.Delete(strTempFile);

                            File.Move(fileInfo.FullName, strTempFile);
                        }
                    }
                    catch (System.Exception ex)
                    {
                        // One failed rename aborts the update; restoreOldSystemStatus puts back
                        // the files already renamed.
                        throw new System.Exception("Fehler beim sichern der Datei: " + file + " " + ex.Message, ex); 
                    }

                    Application.DoEvents();
                }

                f.WriteFileToList("");
                f.WriteFileToList("Download files ...");

                Log.Debug("Try to Download files ....");

                WinComeleo.winComeleoVersions.IwinComeleoVersionsClient _versionWS = new winComeleoVersions.IwinComeleoVersionsClient();
                // Uses the same endpoint choice as CheckUpdate, except that "NOUPDATE" also falls
                // back to the default address.
                if (!Global.updateSERVER.ToUpper().Equals("NOSETTING") && !Global.updateSERVER.ToUpper().Equals("NOUPDATE"))
                    _versionWS.Endpoint.Address = new EndpointAddress("http://" + Global.updateSERVER + "/cswincomversions/winComeleoVersions.svc?wsdl");
                // As in CheckUpdate: the answers must not wait for the window's thread.
                SynchronizationContext context = SynchronizationContext.Current;
                SynchronizationContext.SetSynchronizationContext(null);

                try
                {
                    foreach (string remoteFilename in filelistP)
                    {
                        try
                        {
                            WinComeleo.winComeleoVersions.FileData theFile = _versionWS.GetWinComeleoFile(remoteFilename);

                            // The name comes from the service's reply, so GetPathInsideFolder
                            // rejects any name that would land outside the install folder.
                            string strFilePath = GetPathInsideFolder(strApplicationPathP, theFile.Name);

                            using (FileStream destination = File.OpenWrite(strFilePath))
                            {
                                // The original was renamed to its backup earlier, so the target is
                                // usually new; if a file with that name already exists, the data
                                // is written after its current end.
                                destination.Seek(0, SeekOrigin.End);
                                destination.Write(theFile.Contents, 0, theFile.Contents.Length-1);
                            }

                            f.WriteFileToList(theFile.Name);
                        }
                        catch (Exception ex)
                        {
                            // Any download failure aborts the whole update and so triggers the
                            // restore.
                            throw new System.Exception("Fehler beim Versuch die Datei: " + remoteFilename + " herunter zu laden: " + ex.Message, ex);
                        }
                    }
                }
                finally
                {
                    ((IDisposable)_versionWS).Dispose();
                    SynchronizationContext.SetSynchronizationContext(context);
                }

                f.WriteFileToList("");
                f.WriteFileToList("Unzip new files ...");

                Log.Debug("Try to unzip new files ...");

                string strDummy = "";
                try
                {
                    foreach (string remoteFilename in filelistP)
                    {
                        strDummy = remoteFilename;

                        FileInfo fi = new FileInfo(remoteFilename);
                        // Each listed file must now exist directly in the install folder under its
                        // own file name. Only .zip files are unpacked, overwriting what they
                        // contain, and a missing file aborts the update.
                        if (File.Exists(strApplicationPathP + "\\" + fi.Name))
                        {
                            if (fi.Extension.Equals(".zip", StringComparison.CurrentCultureIgnoreCase))
                            {
                                Global.unzipFiles(strApplicationPathP + "\\" + fi.Name, strApplicationPathP, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently);
                            }
                        }
                        else
                        {
                            throw new System.Exception("Gesuchte Update-Datei: " + strDummy + " nicht gefunden.");
                        }
                    }
                    f.WriteFileToList("Unzip complete ...");

                    Log.Debug("Unzip complete ...");
                }
                catch (System.Exception ex)
                {
                    throw new System.Exception("Fehler beim entpacken der Update-Datei: " + strDummy + ". " + ex.Message, ex);
                }

                f.WriteFileToList("");
                f.WriteFileToList("Delete temporary files ...");

                Log.Debug("Try to delete temporary files ...");

                try
                {
                    // Backups are deleted only after every download and unpack has succeeded; from
                    // here on errors are logged but no longer roll back.
                    foreach (string file in _arrFilepath)
                    {
                        if (file != null)
                        {
                            FileInfo fileInfo = new FileInfo(file);
                            string strTempFile = fileInfo.Directory + "\\_" + fileInfo.Name;
                            if (File.Exists(strTempFile) && !strTempFile.Equals(Global.ExecutableName))
                            {
                                try
                                {
                                    FileInfo dummy = new FileInfo(strTempFile);
                                    File.Delete(dummy.FullName);
                                }
                                catch(System.Exception ex)
                                {
                                    Log.Error("Fehler beim Löschen der Datei " + strTempFile + ": " + ex.Message, ex);
                                }
                            }
                            Application.DoEvents();
                        }
                    }
                    // Removes folders left empty after their contents were moved or deleted.
                    Global.deleteEmptySubdirectories(strApplicationPathP);
                }
                catch (System.Exception ex)
                {
                    Log.Error("Fehler beim Löschen der alten Daten: " + ex.Message, ex);
                }

                f.WriteFileToList("Update complete ...");
                Log.Debug("Update complete ...");

                // Keeps the final message on screen for two seconds before InstallUpdateSync
                // closes the window.
                Thread.Sleep(2000);
            }
            catch (Exception ex)
            {
                Log.Error("Fehler in Update(): " + ex.Message, ex);
                // Rolls back the renames, then rethrows so InstallUpdateSync reports
                // InvalidOperation.
                restoreOldSystemStatus(f, strApplicationPathP);
                throw;
            }
        }

        /// <summary>
        /// Normalises both paths and requires the result to start with the base plus a separator.
        /// Base C:\App with "..\x.dll" gives C:\x.dll and throws, and the trailing separator stops
        /// C:\AppOld\x.dll from passing as inside C:\App. An empty base means the current
        /// directory.
        /// </summary>
        private static string GetPathInsideFolder(string baseFolder, string fileName)
        {
            string fullBase = Path.GetFullPath(string.IsNullOrEmpty(baseFolder) ? "." : baseFolder)
                .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
            if (string.IsNullOrEmpty(fileName))
                throw new System.Exception("Ungültiger Dateiname.");
            string fullPath = Path.GetFullPath(Path.Combine(fullBase, fileName));
            if (!fullPath.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase))
                throw new System.Exception("Ungültiger Dateiname: " + fileName);
            return fullPath;
        }

        /// <summary>
        /// Renames each underscore file whose name doesn't contain ".log" back to its original
        /// name, deleting any new file in the way, e.g. _a.dll replaces a.dll. Errors are logged,
        /// not thrown, so the caller's original exception is the one that propagates.
        /// </summary>
        private static void restoreOldSystemStatus(Messages f, string strApplicationPathP)
        {
            try
            {
                f.WriteFileToList("Error happend while updateing ...");
                f.WriteFileToList("Restore files ...");

                List<string> _arrFilepath = Global.getFilesfromDirectoryAndSubfolders(strApplicationPathP);
                if (_arrFilepath != null && _arrFilepath.Count > 0)
                {
                    foreach (string file in _arrFilepath)
                    {
                        if (File.Exists(file))
                        {
                            FileInfo fileInfo = new FileInfo(file);

                            // Requiring a length above one keeps a file named just "_" from
                            // mapping to an empty name.
                            if (!fileInfo.Name.Contains(".log") && fileInfo.Name.StartsWith("_") && fileInfo.Name.Length > 1)
                            {
                                if (File.Exists(fileInfo.Directory + "\\" + fileInfo.Name.Substring(1)))
                                    File.Delete(fileInfo.Directory + "\\" + fileInfo.Name.Substring(1));
                                try
                                {
                                    File.Move(fileInfo.FullName, fileInfo.Directory + "\\" + fileInfo.Name.Substring(1));
                                } catch(System.Exception ex)
                                {
                                    throw new System.Exception("Fehler beim Versuch die Datei: " + fileInfo.FullName + " in " + fileInfo.Directory + "\\" + fileInfo.Name.Substring(1) + " umzubennen. " + ex.Message, ex);
                                }
                            }
                        }
                    }
                }
                else
                {
                    throw new System.Exception("Keine Dateien in " + strApplicationPathP + " zum löschen gefunden.");
                }
            }
            catch (System.Exception ex)
            {
                Log.Error("Fehler in restoreOldSystemStatus(): " + ex.Message, ex);
            }
        }
    }
}
