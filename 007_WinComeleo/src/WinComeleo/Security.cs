/*
 * Static Windows account helpers that check whether the current process user is in the built-in
 * Administrator role, or whether a named user belongs to a group on a machine through WMI. They
 * also list the user accounts of the current domain, and read or add access rules on a directory.
 * The methods share no state and can be called in any order.
 */
using System;
using System.Text;
using System.Security.Principal;
using System.Collections;
using System.Management;
using System.IO;
using System.Security.AccessControl;
using System.Security;

namespace WinComeleo
{
    class Security
    {
        public static bool IsUserAdmin()
        {
            // Setting the principal policy makes the application domain's thread principals
            // Windows principals, but the role test below builds its principal directly from the
            // current Windows identity.
            AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal);
            WindowsPrincipal aPrinciple = new
            WindowsPrincipal(WindowsIdentity.GetCurrent());
            return (aPrinciple.IsInRole(WindowsBuiltInRole.Administrator));
        }


        /// <summary>
        /// Connects to root\cimv2 on the given machine with a two-second timeout and reads the
        /// members of the group from Win32_GroupUser. Any exception, for example an unreachable
        /// machine or denied access, is swallowed and the method returns false.
        /// </summary>
        public static bool IsUserAdmin(string machine, string groupname, string username)
        {
            bool ret = false;
            try
            {
                ConnectionOptions option = new ConnectionOptions();
                option.Timeout = TimeSpan.FromSeconds(2);
                ManagementScope mScope = new ManagementScope("\\\\" + machine + "\\root\\cimv2", option);
                mScope.Connect();
                StringBuilder query = new StringBuilder();
                query.AppendLine("SELECT PartComponent FROM Win32_GroupUser WHERE GroupComponent = \"Win32_Group.Domain='" + machine + "',Name='" + groupname + "'\"");
                ObjectQuery oQuery = new ObjectQuery(query.ToString());
                ManagementObjectSearcher mSearcher = new ManagementObjectSearcher(mScope, oQuery);
                ManagementObjectCollection oCollection = mSearcher.Get();

                foreach (ManagementObject o in oCollection)
                {
                    // PartComponent holds a WMI object path to the member account, and its
                    // relative path is parsed below.
                    ManagementPath aPath = new ManagementPath(o["PartComponent"].ToString());

                    string[] paths = aPath.RelativePath.Split(',');
                    // For a relative path such as Win32_UserAccount.Domain="PC",Name="bob", the
                    // second comma part is Name="bob". Cutting everything up to '=', turning the
                    // quotes into spaces and trimming leaves bob.
                    string user = paths[1].Substring(paths[1].IndexOf("=") + 1).Replace("\"", " ").Trim();
                    // The comparison ignores case, and the first matching member ends the search.
                    if (string.Equals(user, username, StringComparison.OrdinalIgnoreCase))
                    {
                        ret = true;
                        break;
                    }
                }
            }
            catch (Exception) { }

            return ret;
        }



        /// <summary>
        /// Returns the Name of every Win32_UserAccount whose Domain equals the current user's
        /// domain name. If the query fails, partial results are dropped and an empty list is
        /// returned.
        /// </summary>
        public static ArrayList GetUsers()
        {
            ArrayList aList = new ArrayList();
            SelectQuery sq = new SelectQuery("Win32_UserAccount", "Domain='" +
                      Environment.UserDomainName.ToString() + "'");

            try
            {

                ManagementObjectSearcher mos = new
                ManagementObjectSearcher(sq);

                foreach (ManagementObject mo in mos.Get())
                {
                    aList.Add(mo["Name"]);
                }
            }
            catch (Exception)
            {
                aList = new ArrayList();
            }

            return aList;
        }

        public static void GivePermission(string username, string folder)
        {
            DirectoryInfo info = new DirectoryInfo(folder);
            DirectorySecurity security = info.GetAccessControl();
            string user = Environment.UserDomainName + "\\" + username;
            security.AddAccessRule(
              new FileSystemAccessRule(
                user,
                FileSystemRights.FullControl,
                AccessControlType.Allow));

            info.SetAccessControl(security);
        }

        /// <summary>
        /// Looks through both explicit and inherited rules, with identities resolved to NTAccount
        /// names.
        /// </summary>
        public static bool HasUserRightForFolder(string folder)
        {
            bool found = false;
            DirectoryInfo info = new DirectoryInfo(folder);
            DirectorySecurity security = info.GetAccessControl();

            
            foreach (FileSystemAccessRule aRule in security.GetAccessRules(true, true, typeof(System.Security.Principal.NTAccount)))
            {

                // Matching is a plain substring test on the account name, so user ann also matches
                // DOMAIN\joann. The rule's rights and its allow or deny type are not examined.
                if (aRule.IdentityReference.ToString().Contains(Environment.UserName))
                {
                    found = true;
                    break;
                }
            }
            return found;
        }
    }
}
