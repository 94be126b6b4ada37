/*
 * A list box of articles that turns keys, double-clicks and three numeric window messages into
 * four row events (select, insert, delete, modify) for its owner to handle. While it has focus, it
 * sets the main toolbar's AddNew, Delete and Modify buttons from the CanInsert, CanDelete and
 * CanModify flags. When focus leaves, it disables all three. The flags are read only on entry, so
 * changing them while focused leaves the buttons as they were until the next entry.
 */
namespace WinSolrolio.Components {
    using System;
    using System.Windows.Forms;

    public class WCArtikelsListBox : ArtikelsListBox {

        /// <summary>
        /// These default to false, so the buttons stay disabled unless the owner sets the flags
        /// before the control gets focus.
        /// </summary>
        protected bool m_CanInsert;
        protected bool m_CanDelete;
        protected bool m_CanModify;

        public bool CanInsert{ 
            get {
                return m_CanInsert;
            }
            set {
                m_CanInsert = value;
            }
        }

        public bool CanDelete {
            get {
                return m_CanDelete;
            }
            set {
                m_CanDelete = value;
            }
        }

        public bool CanModify {
            get {
                return m_CanModify;
            }
            set {
                m_CanModify= value;
            }
        }

        public event EventHandler DoSelectRow;
        public event EventHandler DoInsertRow;
        public event EventHandler DoDeleteRow;
        public event EventHandler DoModifyRow;

        #region  Constructor
        public WCArtikelsListBox():base() {
        }

        #endregion

        protected override void OnEnter(EventArgs e) {
            base.OnEnter(e);
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNew, m_CanInsert);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, m_CanDelete); 
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, m_CanModify); 
        }

        protected override void OnLeave(EventArgs e) {
            base.OnLeave(e);
            // The flags are ignored here, so a control that later takes focus must re-enable any
            // buttons it needs.
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNew, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, false); 
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, false); 
        }

        /// <summary>
        /// Return, F2, F12 and F10 are marked handled without calling base, so the KeyDown event
        /// does not fire for them. These keys raise their row events even when the matching Can
        /// flag is false.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e) {
            switch (e.KeyCode) {
                case Keys.Return:
                    OnRowSelect();
                    e.Handled = true;
                    break;
                case Keys.F2:
                    OnRowInsert();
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
                default:
                    base.OnKeyDown(e);
                    break;
            }
        }

        protected override void OnDoubleClick(EventArgs e) {
            // The base DoubleClick event fires first, then DoSelectRow.
            base.OnDoubleClick(e);
            OnRowSelect();
        }

        protected override void WndProc(ref Message m) {
            switch (m.Msg)
            {
                // These three message numbers raise the insert, delete and modify events and are
                // not passed to base.WndProc. All other messages go through normal processing.
                case 1027:
                    OnRowInsert();
                    break;

                case 1028:
                    OnRowDelete();
                    break;

                case 1030:
                    OnRowModify();
                    break;

                default:
                    // Call the default form procedure
                    base.WndProc(ref m);
                    break;
            }
        }

        /// <summary>
        /// Each raiser fires only when there is a subscriber, passing this control and a new empty
        /// EventArgs.
        /// </summary>
        protected virtual void OnRowSelect() {
            if (DoSelectRow != null) {
                DoSelectRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowInsert() {
            if (DoInsertRow != null) {
                DoInsertRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowDelete() {
            if (DoDeleteRow != null) {
                DoDeleteRow(this, new EventArgs());
            }
        }

        protected virtual void OnRowModify() {
            if (DoModifyRow != null) {
                DoModifyRow(this, new EventArgs());
            }
        }
    }
}
