/*
 * Defines a list box and a grid that turn shortcut keys, double clicks and custom window messages
 * into named events. They also pass per-control permission flags to GlobalUtils.SetMainButtonState
 * when focus arrives or leaves. Both controls work the same way: OnKeyDown, OnDoubleClick or
 * WndProc picks a case and calls a protected virtual On... method. That method raises the matching
 * event only if a handler is attached. The Can... flags are plain state set from outside; OnEnter
 * reads them and OnLeave sends false in their place. The small WCArtikelListBox class only holds a
 * designer component container.
 */
using System;
using System.Windows.Forms;

namespace WinComeleo.Components
{
    /// <summary>
    /// ArtikelsListBox subclass that forwards row actions (select, insert, insert position, delete,
    /// modify, upload) and edit actions (cut, copy, paste, delete, select all) to subscribers
    /// through events.
    /// </summary>
    public class WCArtikelsListBox : ArtikelsListBox
    {
        #region Events...

        /// <summary>
        /// Every event below is raised with this control as sender and a new EventArgs; when no
        /// handler is attached, the trigger is silently ignored.
        /// </summary>
        public event EventHandler DoSelectRow = null;
        public event EventHandler DoInsertRow = null;
        public event EventHandler DoInsertPosRow = null;
        public event EventHandler DoDeleteRow = null;
        public event EventHandler DoModifyRow = null;
        /// <summary>
        /// No key is mapped to upload, so DoUploadRow fires only when a WM_USER_ROW_UPLOAD message
        /// reaches WndProc.
        /// </summary>
        public event EventHandler DoUploadRow = null;
        /// <summary>
        /// DoEditCut is reachable only through WM_USER_EDIT_CUT in WndProc; no shortcut key is
        /// mapped to it.
        /// </summary>
        public event EventHandler DoEditCut = null;
        public event EventHandler DoEditCopy = null;
        public event EventHandler DoEditPaste = null;
        /// <summary>
        /// DoEditDelete is reachable only through WM_USER_EDIT_DELETE; F12 raises DoDeleteRow
        /// instead.
        /// </summary>
        public event EventHandler DoEditDelete = null;
        public event EventHandler DoEditSelectAll = null;
        /// <summary>
        /// HidelblGesamt is raised only by Ctrl+H in OnKeyDown.
        /// </summary>
        public event EventHandler HidelblGesamt = null;

        #endregion

        #region Properties...

        /// <summary>
        /// The Can... flags all start false, so entering the control before any are set passes
        /// false for every toolbar button. In this class they are read only in OnEnter, so a change
        /// made while the control has focus takes effect on the next Enter.
        /// </summary>
        protected bool m_CanInsert = false;
        public bool CanInsert
        {
            get
            {
                return m_CanInsert;
            }
            set
            {
                m_CanInsert = value;
            }
        }

        protected bool m_CanInsertPos = false;
        public bool CanInsertPos
        {
            get
            {
                return m_CanInsertPos;
            }
            set
            {
                m_CanInsertPos = value;
            }
        }

        protected bool m_CanDelete = false;
        public bool CanDelete
        {
            get
            {
                return m_CanDelete;
            }
            set
            {
                m_CanDelete = value;
            }
        }

        protected bool m_CanModify = false;
        public bool CanModify
        {
            get
            {
                return m_CanModify;
            }
            set
            {
                m_CanModify = value;
            }
        }

        protected bool m_CanUpload = false;
        public bool CanUpload
        {
            get
            {
                return m_CanUpload;
            }
            set
            {
                m_CanUpload = value;
            }
        }

        #endregion

        #region Methods...

        /// <summary>
        /// base.OnEnter runs first, so Enter event subscribers run before the five button states
        /// are pushed. Each flag is paired with its ToolButtons entry, e.g. CanDelete = true gives
        /// SetMainButtonState(this, ToolButtons.Delete, true).
        /// </summary>
        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);

            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNew, m_CanInsert);
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNewPos, m_CanInsertPos);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, m_CanDelete);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, m_CanModify);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Upload, m_CanUpload);
        }

        /// <summary>
        /// Sends false for the same five buttons whatever the flags hold, so a control that loses
        /// focus never leaves its permissions on the toolbar.
        /// </summary>
        protected override void OnLeave(EventArgs e)
        {
            base.OnLeave(e);

            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNew, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNewPos, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Upload, false);
        }

        /// <summary>
        /// Handled keys skip base.OnKeyDown, so KeyDown subscribers never see Return, F2, F3, F10
        /// or F12.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Return:
                    OnRowSelect();
                    e.Handled = true;
                    break;
                case Keys.F2:
                    OnRowInsert();
                    e.Handled = true;
                    break;
                case Keys.F3:
                    OnRowInsertPos();
                    e.Handled = true;
                    break;
                case Keys.F12:
                    OnRowDelete();
                    e.Handled = true;
                    break;
                case Keys.F10:
                    OnRowModify();
                    e.Handled = true;
                    break;
                // For A, C, V and H without Control the case breaks without calling
                // base.OnKeyDown, so those plain keys do not raise KeyDown either; only keys in
                // the default branch reach the base handler.
                case Keys.A:
                    if (e.Control)
                    {
                        OnEditSelectAll();
                        e.Handled = true;
                    }
                    break;
                case Keys.C:
                    if (e.Control)
                    {
                        OnEditCopy();
                        e.Handled = true;
                    }
                    break;
                case Keys.V:
                    if (e.Control)
                    {
                        OnEditPaste();
                        e.Handled = true;
                    }
                    break;
                case Keys.H:
                    if (e.Control)
                    {
                        OnHideGesamtLabel();
                        e.Handled = true;
                    }
                    break;
                // Any other key, including Delete and Escape, goes to the base class unchanged.
                default:
                    base.OnKeyDown(e);
                    break;
            }
        }

        /// <summary>
        /// The base call comes first, so DoubleClick subscribers run before DoSelectRow fires.
        /// </summary>
        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);

            OnRowSelect();
        }

        /// <summary>
        /// The custom GlobalUtils messages are consumed here and not passed to base.WndProc, so the
        /// native control never sees them and m.Result is left as it is. Every other message takes
        /// the default branch.
        /// </summary>
        protected override void WndProc(ref Message m)
        {
            switch (m.Msg)
            {
                // Each message maps to one On... method, which matches the F-key mapping in
                // OnKeyDown; upload, cut and delete exist only here.
                case GlobalUtils.WM_USER_ROW_INSERT:
                    OnRowInsert();
                    break;
                case GlobalUtils.WM_USER_ROW_INSERT_POS:
                    OnRowInsertPos();
                    break;
                case GlobalUtils.WM_USER_ROW_DELETE:
                    OnRowDelete();
                    break;
                case GlobalUtils.WM_USER_ROW_MODIFY:
                    OnRowModify();
                    break;
                case GlobalUtils.WM_USER_ROW_UPLOAD:
                    OnRowUpload();
                    break;
                case GlobalUtils.WM_USER_EDIT_CUT:
                    OnEditCut();
                    break;
                case GlobalUtils.WM_USER_EDIT_COPY:
                    OnEditCopy();
                    break;
                case GlobalUtils.WM_USER_EDIT_PASTE:
                    OnEditPaste();
                    break;
                case GlobalUtils.WM_USER_EDIT_DELETE:
                    OnEditDelete();
                    break;
                case GlobalUtils.WM_USER_EDIT_SELECT_ALL:
                    OnEditSelectAll();
                    break;
                default:
                    base.WndProc(ref m);
                    break;
            }
        }

        /// <summary>
        /// The On... methods are protected virtual, so a subclass can override one to change or
        /// suppress a single action without touching the key or message routing.
        /// </summary>
        protected virtual void OnRowSelect()
        {
            if (this.DoSelectRow != null)
            {
                this.DoSelectRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowInsert()
        {
            if (this.DoInsertRow != null)
            {
                this.DoInsertRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowInsertPos()
        {
            if (this.DoInsertPosRow != null)
            {
                this.DoInsertPosRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowDelete()
        {
            if (this.DoDeleteRow != null)
            {
                this.DoDeleteRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowModify()
        {
            if (this.DoModifyRow != null)
            {
                this.DoModifyRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowUpload()
        {
            if (this.DoUploadRow != null)
            {
                this.DoUploadRow(this, new EventArgs());
            }
        }

        protected virtual void OnEditCut()
        {
            if (this.DoEditCut != null)
            {
                this.DoEditCut(this, new EventArgs());
            }
        }

        protected virtual void OnEditCopy()
        {
            if (this.DoEditCopy != null)
            {
                this.DoEditCopy(this, new EventArgs());
            }
        }

        protected virtual void OnEditPaste()
        {
            if (this.DoEditPaste != null)
            {
                this.DoEditPaste(this, new EventArgs());
            }
        }

        protected virtual void OnEditDelete()
        {
            if (this.DoEditDelete != null)
            {
                this.DoEditDelete(this, new EventArgs());
            }
        }

        protected virtual void OnEditSelectAll()
        {
            if (this.DoEditSelectAll != null)
            {
                this.DoEditSelectAll(this, new EventArgs());
            }
        }

        /// <summary>
        /// Ctrl+H reaches this method and raises HidelblGesamt; no window message maps to it.
        /// </summary>
        protected virtual void OnHideGesamtLabel()
        {
            if (this.HidelblGesamt != null)
            {
                this.HidelblGesamt(this, new EventArgs());
            }
        }

        #endregion
    }

    /// <summary>
    /// Holds only a component container that its InitializeComponent creates; nothing in this class
    /// derives from a control or raises events.
    /// </summary>
    class WCArtikelListBox
    {
        private System.ComponentModel.IContainer components;
        #region Component Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }
        #endregion
    }

    /// <summary>
    /// DataGridView subclass with the same focus and permission handling as WCArtikelsListBox, but
    /// with a row-oriented set of events. Its copy, paste and select-all actions are exposed as row
    /// events.
    /// </summary>
    public class WCDataGridView : DataGridView
    {
        #region Events...

        /// <summary>
        /// There is no DoInsertPosRow here; F3 and WM_USER_ROW_INSERT_POS reuse DoSelectRow (see
        /// OnRowInsertPos).
        /// </summary>
        public event EventHandler DoSelectRow = null;
        public event EventHandler DoInsertRow = null;
        public event EventHandler DoDeleteRow = null;
        public event EventHandler DoSelectAllRow = null;
        public event EventHandler DoModifyRow = null;
        public event EventHandler DoUploadRow = null;
        public event EventHandler DoCopyRow = null;
        public event EventHandler DoPasteRow = null;

        #endregion

        #region Properties...

        /// <summary>
        /// CanInsertPos is only passed to the AddNewPos button in OnEnter; it does not gate
        /// OnRowInsertPos, just as no flag gates any other action in this class.
        /// </summary>
        protected bool m_CanInsert = false;
        public bool CanInsert
        {
            get
            {
                return m_CanInsert;
            }
            set
            {
                m_CanInsert = value;
            }
        }

        protected bool m_CanInsertPos = false;
        public bool CanInsertPos
        {
            get
            {
                return m_CanInsertPos;
            }
            set
            {
                m_CanInsertPos = value;
            }
        }

        protected bool m_CanDelete = false;
        public bool CanDelete
        {
            get
            {
                return m_CanDelete;
            }
            set
            {
                m_CanDelete = value;
            }
        }

        protected bool m_CanModify = false;
        public bool CanModify
        {
            get
            {
                return m_CanModify;
            }
            set
            {
                m_CanModify = value;
            }
        }

        protected bool m_CanUpload = false;
        public bool CanUpload
        {
            get
            {
                return m_CanUpload;
            }
            set
            {
                m_CanUpload = value;
            }
        }

        #endregion

        #region Methods...

        /// <summary>
        /// The order and pairing match the list box: base first, then one SetMainButtonState call
        /// per flag.
        /// </summary>
        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNew, m_CanInsert);
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNewPos, m_CanInsertPos);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, m_CanDelete);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, m_CanModify);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Upload, m_CanUpload);
        }

        /// <summary>
        /// Clears all five buttons to false on leave, independent of the flags.
        /// </summary>
        protected override void OnLeave(EventArgs e)
        {
            base.OnLeave(e);
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNew, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNewPos, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Upload, false);
        }

        /// <summary>
        /// Forwards to the base handler with no added behaviour, so DataBindingComplete is raised
        /// as usual.
        /// </summary>
        protected override void OnDataBindingComplete(DataGridViewBindingCompleteEventArgs e)
        {
            base.OnDataBindingComplete(e);
        }

        /// <summary>
        /// Return, F2, F3, F10 and F12 are marked handled and skip base.OnKeyDown. Ctrl+H is not
        /// mapped here, so H falls to the default branch and reaches the base class.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Return:
                    OnRowSelect();
                    e.Handled = true;
                    break;
                case Keys.F2:
                    OnRowInsert();
                    e.Handled = true;
                    break;
                case Keys.F3:
                    OnRowInsertPos();
                    e.Handled = true;
                    break;
                case Keys.F12:
                    OnRowDelete();
                    e.Handled = true;
                    break;
                case Keys.F10:
                    OnRowModify();
                    e.Handled = true;
                    break;
                // As in the list box, plain A, C and V without Control break out without calling
                // the base handler.
                case Keys.A:
                    if (e.Control)
                    {
                        OnRowSelectAll();
                        e.Handled = true;
                    }
                    break;
                case Keys.C:
                    if (e.Control)
                    {
                        OnRowCopy();
                        e.Handled = true;
                    }
                    break;
                case Keys.V:
                    if (e.Control)
                    {
                        OnRowPaste();
                        e.Handled = true;
                    }
                    break;
                default:
                    base.OnKeyDown(e);
                    break;
            }
        }

        /// <summary>
        /// Base first, then DoSelectRow, so a double click anywhere on the grid raises the select
        /// event.
        /// </summary>
        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            OnRowSelect();
        }

        /// <summary>
        /// Unlike the list box, the grid has a WM_USER_ROW_SELECTALL case and no edit-message
        /// cases. WM_USER_EDIT_* messages therefore fall to base.WndProc here.
        /// </summary>
        protected override void WndProc(ref Message m)
        {
            switch (m.Msg)
            {
                case GlobalUtils.WM_USER_ROW_INSERT:
                    OnRowInsert();
                    break;
                case GlobalUtils.WM_USER_ROW_INSERT_POS:
                    OnRowInsertPos();
                    break;
                case GlobalUtils.WM_USER_ROW_DELETE:
                    OnRowDelete();
                    break;
                case GlobalUtils.WM_USER_ROW_MODIFY:
                    OnRowModify();
                    break;
                case GlobalUtils.WM_USER_ROW_UPLOAD:
                    OnRowUpload();
                    break;
                // Select all is reachable both by this message and by Ctrl+A in OnKeyDown.
                case GlobalUtils.WM_USER_ROW_SELECTALL:
                    OnRowSelectAll();
                    break;
                default:
                    base.WndProc(ref m);
                    break;
            }
        }

        /// <summary>
        /// Raises DoSelectRow with a plain EventArgs; OnRowInsertPos raises the same event with a
        /// different args type.
        /// </summary>
        protected virtual void OnRowSelect()
        {
            if (this.DoSelectRow != null)
            {
                this.DoSelectRow(this, new EventArgs());
            }
        }

        /// <summary>
        /// Raises DoSelectRow rather than a separate event, passing a System.ResolveEventArgs whose
        /// Name is "Search". A DoSelectRow handler can tell this call from a plain select by
        /// checking whether the args are ResolveEventArgs.
        /// </summary>
        protected virtual void OnRowInsertPos()
        {
            if (this.DoSelectRow != null)
            {
                this.DoSelectRow(this, new ResolveEventArgs("Search"));
            }
        }

        /// <summary>
        /// F2 and WM_USER_ROW_INSERT both end here; nothing fires without a DoInsertRow handler.
        /// </summary>
        protected virtual void OnRowInsert()
        {
            if (this.DoInsertRow != null)
            {
                this.DoInsertRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowDelete()
        {
            if (this.DoDeleteRow != null)
            {
                this.DoDeleteRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowSelectAll()
        {
            if (this.DoSelectAllRow != null)
            {
                this.DoSelectAllRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowModify()
        {
            if (this.DoModifyRow != null)
            {
                this.DoModifyRow(this, new EventArgs());
            }
        }

        /// <summary>
        /// As in the list box, upload has no key binding and fires only through WM_USER_ROW_UPLOAD.
        /// </summary>
        protected virtual void OnRowUpload()
        {
            if (this.DoUploadRow != null)
            {
                this.DoUploadRow(this, new EventArgs());
            }
        }

        /// <summary>
        /// Ctrl+C raises DoCopyRow; the grid has no window message that reaches copy or paste.
        /// </summary>
        protected virtual void OnRowCopy()
        {
            if (this.DoCopyRow != null)
            {
                this.DoCopyRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowPaste()
        {
            if (this.DoPasteRow != null)
            {
                this.DoPasteRow(this, new EventArgs());
            }
        }

        #endregion
    }
}
