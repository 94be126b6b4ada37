using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using WinComeleo.Components;

namespace WinComeleo
{
    /// <summary>
    /// The MDI main window. Its children post the state of the toolbar buttons and of the Edit and
    /// Print menu items to it; it sends the row and edit commands to the focused control of the
    /// active child.
    /// </summary>
    public class MainForm : Form
    {
        private readonly Dictionary<MenuActions, FormActivateDelegate> m_Screens = new Dictionary<MenuActions, FormActivateDelegate>();
        private readonly Dictionary<ToolButtons, ToolStripButton> m_Buttons = new Dictionary<ToolButtons, ToolStripButton>();
        private readonly Dictionary<MenuItems, ToolStripMenuItem> m_MenuItems = new Dictionary<MenuItems, ToolStripMenuItem>();
        private readonly ToolStripStatusLabel m_StatusLabel = new ToolStripStatusLabel();

        public MainForm()
        {
            Text = "winCOMELEO " + Global.CurrentVersion + " - " + Orders.Kunde;
            IsMdiContainer = true;
            Width = 1024;
            Height = 768;
            m_Screens.Add(AuftragsForm.MenuAction, AuftragsForm.ActivateForm);

            MenuStrip menu = new MenuStrip();
            ToolStripMenuItem file = new ToolStripMenuItem("Datei");
            m_MenuItems[MenuItems.Print] = new ToolStripMenuItem("Drucken", null, PrintSelectedOrder, Keys.Control | Keys.P) { Enabled = false };
            file.DropDownItems.Add(m_MenuItems[MenuItems.Print]);
            file.DropDownItems.Add(new ToolStripMenuItem("Daten herunterladen", null, (s, e) => StartDownload()));
            file.DropDownItems.Add(new ToolStripMenuItem("Nach Updates suchen", null, CheckForUpdate));
            file.DropDownItems.Add(new ToolStripMenuItem("Beenden", null, (s, e) => Close()));
            ToolStripMenuItem edit = new ToolStripMenuItem("Bearbeiten");
            AddEditItem(edit, MenuItems.Cut, "Ausschneiden", GlobalUtils.WM_USER_EDIT_CUT);
            AddEditItem(edit, MenuItems.Copy, "Kopieren", GlobalUtils.WM_USER_EDIT_COPY);
            AddEditItem(edit, MenuItems.Paste, "Einfügen", GlobalUtils.WM_USER_EDIT_PASTE);
            AddEditItem(edit, MenuItems.Delete, "Löschen", GlobalUtils.WM_USER_EDIT_DELETE);
            AddEditItem(edit, MenuItems.SelectAll, "Alles markieren", GlobalUtils.WM_USER_EDIT_SELECT_ALL);
            ToolStripMenuItem window = new ToolStripMenuItem("Fenster");
            window.DropDownItems.Add(new ToolStripMenuItem(Orders.LangArr[39] ?? "Aufträge", null, (s, e) => m_Screens[MenuActions.Auftrags](this, e)));
            menu.Items.AddRange(new ToolStripItem[] { file, edit, window });
            menu.MdiWindowListItem = window;

            ToolStrip tools = new ToolStrip();
            AddButton(tools, ToolButtons.AddNew, "Neu", GlobalUtils.WM_USER_ROW_INSERT);
            AddButton(tools, ToolButtons.AddNewPos, "Neue Position", GlobalUtils.WM_USER_ROW_INSERT_POS);
            AddButton(tools, ToolButtons.Modify, "Ändern", GlobalUtils.WM_USER_ROW_MODIFY);
            AddButton(tools, ToolButtons.Delete, "Löschen", GlobalUtils.WM_USER_ROW_DELETE);
            AddButton(tools, ToolButtons.Upload, "Senden", GlobalUtils.WM_USER_ROW_UPLOAD);

            StatusStrip status = new StatusStrip();
            status.Items.Add(m_StatusLabel);

            Controls.Add(tools);
            Controls.Add(menu);
            Controls.Add(status);
            MainMenuStrip = menu;
        }

        private void AddEditItem(ToolStripMenuItem edit, MenuItems item, string text, int message)
        {
            m_MenuItems[item] = new ToolStripMenuItem(text, null, (s, e) => SendToActiveChild(message)) { Enabled = false };
            edit.DropDownItems.Add(m_MenuItems[item]);
        }

        private void AddButton(ToolStrip tools, ToolButtons button, string text, int message)
        {
            m_Buttons[button] = new ToolStripButton(text, null, (s, e) => SendToActiveChild(message)) { Enabled = false };
            tools.Items.Add(m_Buttons[button]);
        }

        /// <summary>A first run without a local database goes to the download; else the order list opens.</summary>
        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            SetStatusLine();
            if (!File.Exists(Path.Combine(Global.DataLocation, Orders.Kunde + ".mdb")))
                StartDownload();
            else
                m_Screens[MenuActions.Auftrags](this, e);
        }

        /// <summary>
        /// Under Mono a child's activation takes the focus from its control with no Enter after it, and only
        /// that Enter sets the toolbar and the menu (order list, positions): the focus goes to the next control and back.
        /// </summary>
        protected override void OnMdiChildActivate(EventArgs e)
        {
            base.OnMdiChildActivate(e);
            Form child = ActiveMdiChild;
            if (child != null)
                BeginInvoke((MethodInvoker)(() =>
                {
                    Control focused = child.ActiveControl;
                    if (focused != null && !focused.IsDisposed)
                    {
                        child.SelectNextControl(focused, true, true, true, true);
                        focused.Select();
                    }
                }));
        }

        /// <summary>Shows customer, representative and the date of the last data download.</summary>
        public void SetStatusLine()
        {
            string lastDownload = Path.Combine(Global.DataLocation, Orders.Kunde + "_LastDownload.txt");
            m_StatusLabel.Text = Orders.Kunde + "  " + Orders.VertreterVollName + "  "
                + (File.Exists(lastDownload) ? File.ReadAllText(lastDownload).Replace(Environment.NewLine, " ") : "");
        }

        private void StartDownload()
        {
            if (DownloadForm.CheckLogin(this))
                DownloadForm.Download(this);
        }

        private void PrintSelectedOrder(object sender, EventArgs e)
        {
            if (Orders.SelectedPrintID < 0)
                return;
            // In an order's positions window it prints the statistic of the selected positions.
            if (ActiveMdiChild is OrdersForm)
                ((OrdersForm)ActiveMdiChild).PrintSelectedPositions();
            else if (Orders.CheckPDFPrintingAvailable())
                Orders.PrintPDF((int)Orders.SelectedPrintID);
            else
                Orders.Print();
        }

        private void CheckForUpdate(object sender, EventArgs e)
        {
            if (ManualUpdateClass.InstallUpdateSyncCheck(Orders.Kunde) == ManualUpdateClass.UpdateFailures.Updated)
                ManualUpdateClass.InstallUpdateSync(Orders.Kunde);
            else
                MessageBox.Show("Kein Update verfügbar.", Text);
        }

        private void SendToActiveChild(int message)
        {
            Control target = ActiveMdiChild;
            while (target is ContainerControl && ((ContainerControl)target).ActiveControl != null)
                target = ((ContainerControl)target).ActiveControl;
            if (target != null)
                GlobalUtils.SendMessage(target.Handle, message, 0, 0);
        }

        /// <summary>
        /// The children go first, while this window still has its handle: under Mono a grid clears its
        /// selection when it is disposed, and the order list then posts its button states here.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
                foreach (Form child in MdiChildren)
                    child.Dispose();
            base.Dispose(disposing);
        }

        protected override void WndProc(ref Message m)
        {
            bool enabled = m.LParam != IntPtr.Zero;
            switch (m.Msg)
            {
                case GlobalUtils.WM_SETBUTTONSTATE:
                    if (m_Buttons.ContainsKey((ToolButtons)m.WParam.ToInt32()))
                        m_Buttons[(ToolButtons)m.WParam.ToInt32()].Enabled = enabled;
                    break;
                case GlobalUtils.WM_SETMENUSTATE:
                case GlobalUtils.WM_SETFILEMENUSTATE:
                    m_MenuItems[(MenuItems)m.WParam.ToInt32()].Enabled = enabled;
                    break;
                default:
                    base.WndProc(ref m);
                    break;
            }
        }
    }
}
