/*
 * Lets a child control signal its MDI main window. It climbs the parent chain to the hosting form,
 * takes that form's MDI parent, and posts a custom WM_USER-based message carrying a button code
 * and a 0/1 flag. The post returns without waiting for the main form to handle it. The class also
 * wraps error and yes/no message boxes.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace ZenteDor.Components
{
    public static class GlobalUtils
    {    
        /// <summary>
        /// Custom codes sit above WM_USER (0x0400) so they stay clear of system messages; the
        /// receiving main form must use the same numbers.
        /// </summary>
        public const int WM_USER = 0x0400;
        public const int WM_ACCEPT = WM_USER + 1;
        public const int WM_CANCEL = WM_USER + 2;
        public const int WM_ADDNEW = WM_USER + 3;
        public const int WM_DELETE = WM_USER + 4;
        public const int WM_SETBUTTONSTATE = WM_USER + 5;
        public const int WM_MODIFY = WM_USER + 6;

        [DllImport("User32.DLL", EntryPoint = "PostMessage", SetLastError = true)]
        public static extern bool PostMessage( IntPtr hWnd, uint Msg, int wParam, int lParam);

        public static void ErrorMessage(string s)
        {
            _ = MessageBox.Show(s, "Hiba", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        public static bool YesNoMessage(string s)
        {
            return MessageBox.Show(s, "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) ==
                   DialogResult.Yes;
        }

        public static int BoolValue(bool b)
        {
            return (b == true) ? 1 : 0;
        }

        /// <summary>
        /// Does nothing when the control has no host form or that form has no MDI parent; e.g.
        /// Delete with true posts wParam 3 and lParam 1.
        /// </summary>
        public static void SetMainButtonState(
            System.Windows.Forms.Control sender, 
            ToolButtons button, 
            bool enabled)
        {
            Form MainForm = GetMDIMainForm(sender);

            if (MainForm != null)
            {
                _ = PostMessage(MainForm.Handle,
                            WM_SETBUTTONSTATE,
                            (int)button,
                            BoolValue(enabled)
                            );
            }
        }

        public static Form GetMDIMainForm(System.Windows.Forms.Control sender)
        {
            System.Windows.Forms.Control visitelem = sender;

            // Stops at the first Form ancestor, which may be sender itself; reaching null ends the
            // climb.
            while (!(visitelem is Form) && (visitelem != null))
                visitelem = visitelem.Parent;

            if (visitelem != null)
                return (visitelem as Form).MdiParent;
            else
                return null;
        }
    } // class GlobalUtils
}  // namespace
