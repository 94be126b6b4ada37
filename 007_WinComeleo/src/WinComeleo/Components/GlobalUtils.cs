/*
 * Collects Windows helpers for the forms: P/Invoke declarations, custom window message numbers
 * offset from WM_USER, message-box wrappers, and calls that let a child control enable or disable
 * buttons and menu entries on its MDI parent form. The Set* helpers walk up from the sender to its
 * containing Form, take that form's MdiParent, and post a message whose wParam is the button or
 * menu enum value and whose lParam is 1 or 0. On Windows NT platforms PostMessage and SendMessage
 * call user32. Elsewhere they find the Control behind the handle and run its WndProc through
 * reflection, posting through BeginInvoke or sending directly.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace WinComeleo.Components
{
    public static class GlobalUtils
    {

        /// <summary>
        /// Sequential layout matches the native struct, and both fields point to strings inside the
        /// buffer the netapi call returns.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
        internal struct LOCALGROUP_INFO_1
        {
            public IntPtr lpszGroupName;
            public IntPtr lpszComment;
        }

        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
        internal struct LOCALGROUP_MEMBERS_INFO_1
        {
            public IntPtr lgrmi1_sid;
            public IntPtr lgrmi1_sidusage;
            public IntPtr lgrmi1_name;
        }

        /// <summary>
        /// The API allocates the buffer written to siPtr, which must be released with
        /// NetApiBufferFree; a return of zero means success.
        /// </summary>
        [DllImport("netapi32.dll")]
        internal extern static uint NetLocalGroupGetMembers(IntPtr ServerName,
           IntPtr GrouprName, uint level, ref IntPtr siPtr, uint prefmaxlen, ref uint entriesread, ref uint totalentries, IntPtr resumeHandle);

        [DllImport("netapi32.dll")]
        internal extern static uint NetLocalGroupEnum(IntPtr ServerName, uint level, ref IntPtr siPtr,
            uint prefmaxlen, ref uint entriesread, ref uint totalentries, IntPtr resumeHandle);

        [DllImport("netapi32.dll")]
        internal extern static void NetApiBufferFree(IntPtr bufptr);

        /// <summary>
        /// Values combine bitwise, e.g. a LAN connection through a proxy reports 0x2 | 0x4 = 0x6.
        /// </summary>
        [Flags]
        enum ConnectionState : int
        {
            INTERNET_CONNECTION_MODEM = 0x1,
            INTERNET_CONNECTION_LAN = 0x2,
            INTERNET_CONNECTION_PROXY = 0x4,
            INTERNET_RAS_INSTALLED = 0x10,
            INTERNET_CONNECTION_OFFLINE = 0x20,
            INTERNET_CONNECTION_CONFIGURED = 0x40
        }

        [DllImport("wininet.dll", CharSet = CharSet.Auto)]
        static extern bool InternetGetConnectedState(ref ConnectionState lpdwFlags, int dwReserved = 0);

        #region Statische Variablen
        /// <summary>
        /// Application commands start at WM_USER (0x400), e.g. WM_ADDNEW = 0x400 + 3 = 0x403;
        /// WM_ADDNEWPOS uses +15 out of sequence, and every offset from 1 to 15 is used once.
        /// </summary>
        public const int WM_USER = 0x400;
        public const int WM_ACCEPT = WM_USER + 1;
        public const int WM_CANCEL = WM_USER + 2;
        public const int WM_ADDNEW = WM_USER + 3;
        public const int WM_ADDNEWPOS = WM_USER + 15;
        public const int WM_DELETE = WM_USER + 4;
        public const int WM_SETBUTTONSTATE = WM_USER + 5;
        public const int WM_MODIFY = WM_USER + 6;
        public const int WM_UPLOAD = WM_USER + 7;
        public const int WM_SETMENUSTATE = WM_USER + 8;

        public const int WM_CUT = WM_USER + 9;
        public const int WM_COPY = WM_USER + 10;
        public const int WM_PASTE = WM_USER + 11;
        public const int WM_DEL = WM_USER + 12;
        public const int WM_SELECTALL = WM_USER + 13;
        public const int WM_SETFILEMENUSTATE = WM_USER + 14;

        // Row and edit commands that the main window sends to its active child.
        public const int WM_USER_ROW_INSERT = WM_ADDNEW;
        public const int WM_USER_ROW_INSERT_POS = WM_ADDNEWPOS;
        public const int WM_USER_ROW_DELETE = WM_DELETE;
        public const int WM_USER_ROW_MODIFY = WM_MODIFY;
        public const int WM_USER_ROW_UPLOAD = WM_UPLOAD;
        /// <summary>
        /// WM_USER_ROW_SELECTALL and WM_USER_EDIT_SELECT_ALL share one number, so a receiver cannot
        /// tell them apart.
        /// </summary>
        public const int WM_USER_ROW_SELECTALL = WM_SELECTALL;
        public const int WM_USER_EDIT_CUT = WM_CUT;
        public const int WM_USER_EDIT_COPY = WM_COPY;
        public const int WM_USER_EDIT_PASTE = WM_PASTE;
        public const int WM_USER_EDIT_DELETE = WM_DEL;
        public const int WM_USER_EDIT_SELECT_ALL = WM_SELECTALL;

        /// <summary>
        /// Posting WM_NCLBUTTONDOWN with HT_CAPTION after ReleaseCapture makes a click count as a
        /// press on the title bar, which starts a window drag.
        /// </summary>
        public const int WM_NCLBUTTONDOWN = 161;
        public const int HT_CAPTION = 2;

        /// <summary>
        /// WM_CHAR carries the character code in wParam; the VK_ values are the codes for
        /// backspace, tab, clear and return.
        /// </summary>
        public const int WM_CHAR = 258;
        public const int VK_BACK = 8;
        public const int VK_TAB = 9;
        public const int VK_CLEAR = 12;
        public const int VK_RETURN = 13;

        public const int WM_QUERYENDSESSION = 17;
        #endregion

        #region API-Deklarationen

        /// <summary>
        /// SetLastError lets callers read the failure code through Marshal.GetLastWin32Error after
        /// a false return.
        /// </summary>
        [DllImport("User32.DLL", SetLastError = true, EntryPoint = "PostMessage")]
        private static extern bool NativePostMessage(IntPtr hWnd, uint Msg, int wParam, int lParam);

        [DllImport("user32.dll", EntryPoint = "SendMessage")]
        private static extern int NativeSendMessage(IntPtr hWnd, int Msg, int wParam, int lParam);

        /// <summary>
        /// Outside Windows there is no user32: the message goes to the window's WndProc on the
        /// window's own thread, later for PostMessage and at once for SendMessage.
        /// </summary>
        public static bool PostMessage(IntPtr hWnd, uint Msg, int wParam, int lParam)
        {
            // Win32NT covers the NT-based Windows versions; any other platform takes the managed
            // path below.
            if (Environment.OSVersion.Platform == PlatformID.Win32NT)
                return NativePostMessage(hWnd, Msg, wParam, lParam);
            // FromHandle gives null when no control in this process owns the handle, and the post
            // then reports failure.
            Control target = Control.FromHandle(hWnd);
            if (target == null)
                return false;
            // BeginInvoke queues delivery on the control's UI thread and returns at once, so the
            // handler runs later, as it would after a real post.
            target.BeginInvoke((MethodInvoker)(() => DeliverMessage(target, (int)Msg, wParam, lParam)));
            return true;
        }

        public static int SendMessage(IntPtr hWnd, int Msg, int wParam, int lParam)
        {
            if (Environment.OSVersion.Platform == PlatformID.Win32NT)
                return NativeSendMessage(hWnd, Msg, wParam, lParam);
            Control target = Control.FromHandle(hWnd);
            // The handler runs on the calling thread, with no switch to the control's thread; an
            // unknown handle yields 0.
            return target == null ? 0 : DeliverMessage(target, Msg, wParam, lParam);
        }

        private static int DeliverMessage(Control target, int msg, int wParam, int lParam)
        {
            // Message is a struct boxed into the array; WndProc takes it by ref and writes Result
            // into that boxed copy, so the result is read back from args[0].
            object[] args = { Message.Create(target.Handle, msg, (IntPtr)wParam, (IntPtr)lParam) };
            // WndProc is protected, hence the NonPublic lookup; invoking the base method still
            // dispatches to the target's override.
            typeof(Control).GetMethod("WndProc", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(target, args);
            return ((Message)args[0]).Result.ToInt32();
        }

        [DllImport("user32.dll")]
        public static extern bool ReleaseCapture();
        #endregion


        public static void ErrorMessage(string s)
        {
            System.Windows.Forms.MessageBox.Show(s, "Hiba", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
        }

        public static bool YesNoMessage(string s)
        {
            return (System.Windows.Forms.MessageBox.Show(s, "",
                System.Windows.Forms.MessageBoxButtons.YesNo,
                System.Windows.Forms.MessageBoxIcon.Exclamation) == System.Windows.Forms.DialogResult.Yes);
        }

        /// <summary>
        /// Gives the 1 or 0 that the state messages carry as lParam.
        /// </summary>
        public static int BoolValue(bool b)
        {
            if (b)
            {
                return 1;
            }
            else
            {
                return 0;
            }
        }
        /// <summary>
        /// Because the message is posted, the main form changes the button after current message
        /// handling ends, not before this returns; nothing is sent when no MDI parent is found.
        /// </summary>
        public static void SetMainButtonState(Control sender, ToolButtons button, bool enabled)
        {
            Form frm = GetMDIMainForm(sender);

            if (frm != null)
            {
                PostMessage(frm.Handle, (uint)GlobalUtils.WM_SETBUTTONSTATE,
                    (int)button, BoolValue(enabled));
            }
        }

        public static void SetMainMenuState(Control sender, MenuItems button, bool enabled)
        {
            Form frm = GetMDIMainForm(sender);

            if (frm != null)
            {
                PostMessage(frm.Handle, (uint)GlobalUtils.WM_SETMENUSTATE,
                    (int)button, BoolValue(enabled));
            }
        }

        /// <summary>
        /// Differs from SetMainMenuState only in the message number, so the main form can route it
        /// to the file menu.
        /// </summary>
        public static void SetMainFileMenuState(Control sender, MenuItems button, bool enabled)
        {
            Form frm = GetMDIMainForm(sender);

            if (frm != null)
            {
                PostMessage(frm.Handle, (uint)GlobalUtils.WM_SETFILEMENUSTATE,
                    (int)button, BoolValue(enabled));
            }
        }


        /// <summary>
        /// The loop starts at sender itself, so a Form passed in is used directly; e.g. a grid on
        /// child form F with MdiParent M returns M, and a form that is not an MDI child returns
        /// null.
        /// </summary>
        public static Form GetMDIMainForm(Control sender)
        {
            Control parent = sender;

            while (parent != null && !(parent is Form))
            {
                parent = parent.Parent;
            }

            if (parent != null)
            {
                return ((Form)parent).MdiParent;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// The flags the API writes back are discarded; only the API's overall connected result is
        /// returned.
        /// </summary>
        public static bool CheckNetworkConnection()
        {
            ConnectionState stat = 0;

            return InternetGetConnectedState(ref stat);
        }
    }
}
