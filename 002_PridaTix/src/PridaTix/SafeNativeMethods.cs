using System;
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
        /// attached. Outside Windows (Mono) there is no kernel32: the process keeps the terminal it
        /// was started from, as if one were attached.
        /// </summary>
        public static bool AllocConsole()
        {
            return Environment.OSVersion.Platform == PlatformID.Win32NT && NativeAllocConsole();
        }

        [DllImport("kernel32.dll", EntryPoint = "AllocConsole")]
        private static extern bool NativeAllocConsole();

        /// <summary>
        /// Detaches the calling process from its console; returns false on failure.
        /// </summary>
        [DllImport("kernel32.dll")]
        public static extern bool FreeConsole();
    }
}
