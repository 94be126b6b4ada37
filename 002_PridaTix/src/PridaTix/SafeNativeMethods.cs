using System.Security;
using System.Runtime.InteropServices;

namespace PridaTix
{
    //http://msdn.microsoft.com/en-us/library/ms182161.aspx
    [SuppressUnmanagedCodeSecurityAttribute()]
    public static class SafeNativeMethods
    {
        /// <summary>
        /// Gives a process without a window its own console; returns false if one is already
        /// attached.
        /// </summary>
        [DllImport("kernel32.dll")]
        public static extern bool AllocConsole();

        /// <summary>
        /// Detaches the calling process from its console; returns false on failure.
        /// </summary>
        [DllImport("kernel32.dll")]
        public static extern bool FreeConsole();
    }
}
