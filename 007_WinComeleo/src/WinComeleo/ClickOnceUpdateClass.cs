/*
 * Checks for and installs a ClickOnce update of the running network-deployed application, and
 * reports the outcome as an UpdateFailures value. InstallUpdateSync stores the deployed version in
 * a static field that CurrentVersion reads. It then asks CheckUpdate whether this customer may
 * update, runs the ClickOnce check and, if an update exists, shows a Messages window and installs
 * it. Deployment exceptions are turned into enum values instead of being thrown.
 */
using System;
using System.Deployment.Application;
using System.Windows.Forms;
using log4net;
using System.Reflection;

namespace WinComeleo
{
    class ClickOnceUpdateClass
    {
        public enum UpdateFailures
        {
            NotNetworkDeployed,
            NoUpdateAvailable,
            ConnectionFaiure,
            InvalidDeployment,
            UnderUpdateProcess,
            Updated,
            TrustingFailure,
            NoGrantForUpdate
        }

        static string _currentversion;

        public static string CurrentVersion
        {
            get
            {
                return _currentversion;
            }
        }

        public static UpdateFailures InstallUpdateSync(string customer)
        {
            UpdateFailures result = UpdateFailures.NotNetworkDeployed;
            if (!ApplicationDeployment.IsNetworkDeployed)
                return result;
            bool updateAvailable = false;
            ApplicationDeployment currentDeployment = ApplicationDeployment.CurrentDeployment;
            try
            {
                String strVersion = Assembly.GetExecutingAssembly().GetName().Version.ToString().Replace(".", "");

                _currentversion = currentDeployment.CurrentVersion.ToString().Replace(".", "");

                System.Threading.Thread.Sleep(2000);

                if (!CheckUpdate(strVersion + _currentversion, customer))
                    return UpdateFailures.NoGrantForUpdate;

                updateAvailable = currentDeployment.CheckForUpdate();
            }
            catch (DeploymentDownloadException)
            {
                result = UpdateFailures.ConnectionFaiure;
            }
            catch (InvalidDeploymentException)
            {
                result = UpdateFailures.InvalidDeployment;
            }
            catch (InvalidOperationException)
            {
                result = UpdateFailures.UnderUpdateProcess;
            }
            if (!updateAvailable)
                return result == UpdateFailures.NotNetworkDeployed ? UpdateFailures.NoUpdateAvailable : result;

            try
            {
                Form f = new Messages();
                f.Show();
                f.Refresh();
                currentDeployment.Update();
                result = UpdateFailures.Updated;
            }
            catch (DeploymentDownloadException)
            {
                result = UpdateFailures.ConnectionFaiure;
            }
            catch (TrustNotGrantedException)
            {
                result = UpdateFailures.TrustingFailure;
            }
            return result;
        }

        /// <summary>
        /// Points the version service client at the URL from the application settings; its return
        /// value decides whether InstallUpdateSync goes on to the ClickOnce check.
        /// </summary>
        static bool CheckUpdate(string VersionID, string Customer)
        {
            bool isUpdateGranted = false;

            // Holt den Zusätzlichen Eintrag aus dem .Config File ohne das .dll in Interface zu integrieren welches dafür bräuchte. NIE WIEDER !!!
            WinComeleo.VersionWS.Versions versionWS = new WinComeleo.VersionWS.Versions();
            versionWS.Url = WinComeleo.Properties.Settings.Default.WinComeleo_VersionWS_VersionService;
            return isUpdateGranted;
        }

    }
}
