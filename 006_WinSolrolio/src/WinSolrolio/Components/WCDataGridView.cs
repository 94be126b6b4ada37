/*
 * Extends the standard data grid so that keys, double-clicks and three window messages raise four
 * row events: select, insert, delete and modify. When focus enters, the main toolbar buttons are
 * enabled or disabled through GlobalUtils to match the CanInsert, CanDelete and CanModify flags,
 * and when focus leaves they are all disabled. Public events store subscribers in private backing
 * events. Protected virtual On* methods raise those events, so subclasses can change how they are
 * raised. The flags only affect the buttons; keys and messages raise the events whatever the flags
 * are.
 */
using System;
using System.Windows.Forms;
using System.Security.Permissions;
namespace WinSolrolio.Components
{
    public class WCDataGridView : DataGridView
    {
        /// <summary>
        /// Backing delegates for the public Do* events; they stay null until someone subscribes.
        /// </summary>
        event EventHandler oRowSelect = null;
        event EventHandler oRowInsert = null;
        event EventHandler oRowDelete = null;
        event EventHandler oRowModify = null;

        /// <summary>
        /// Read only in OnEnter, to set the toolbar buttons.
        /// </summary>
        protected bool  m_CanInsert = false;
        protected bool m_CanDelete = false;
        protected bool m_CanModify = false;

        public bool CanInsert { get { return m_CanInsert; } set { m_CanInsert = value; } }
        public bool CanDelete { get { return m_CanDelete; } set { m_CanDelete = value; } }
        public bool CanModify { get { return m_CanModify; } set { m_CanModify = value; } }

        public WCDataGridView() { }

        #region eventos


        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);
            // Runs after the base enter handling, so the buttons match this grid's flags while it
            // has focus.
            GlobalUtils.SetMainButtonState(this,ToolButtons.AddNew,m_CanInsert);
            GlobalUtils.SetMainButtonState(this,ToolButtons.Delete, m_CanDelete);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, m_CanModify);
        }

        protected override void OnLeave(EventArgs e)
        {
            base.OnLeave(e);
            // Leaving disables all three buttons, whatever the flags are.
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNew,false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, false);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, false);
        }

        protected override void OnDataBindingComplete(DataGridViewBindingCompleteEventArgs e)
        {
            base.OnDataBindingComplete(e);
     
        }
  
        protected override void OnKeyDown(KeyEventArgs e)
        {
            // Return, F2, F12 and F10 are marked handled and never reach the base grid, so its
            // default Return behaviour does not run. F11 and all other keys go to the base
            // handler.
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
                case Keys.F12:
                    OnRowDelete();
                    e.Handled = true;
                    break;
                case Keys.F10:
                    OnRowModify();
                      e.Handled = true;
                      break;
               case Keys.F11:
                default:
                    base.OnKeyDown(e);
                    break;
            }
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            // Base double-click handling runs first, then selection is raised; double-clicks
            // anywhere on the grid count.
            base.OnDoubleClick(e);
            OnRowSelect();
        }

        #region User messages
        protected override void WndProc(ref Message m)
        {
            // Only 1027, 1028 and 1030 are handled here, raising insert, delete and modify; they
            // are not passed to the base. Every other message goes to the base.
            switch (m.Msg)
            {
                case 1027:
                {
                    OnRowInsert();
                    break;
                }
                case 1028:
                {
                    OnRowDelete();
                    break;
                }
                case 1030:
                {
                    OnRowModify();
                    break;
                }
                
                default:
                    base.WndProc(ref m);
                    break;
            }
        }
        #endregion


        #region public events
        public event EventHandler DoSelectRow
        {
            // Subscribing to the public event adds to the private delegate, which the matching On*
            // method invokes.
            add { oRowSelect += value; }
            remove { oRowSelect -= value; }
        }

        public event EventHandler DoInsertRow
        {
            add { oRowInsert += value; }
            remove { oRowInsert -= value; }
        }

        public event EventHandler DoDeleteRow
        {
            add { oRowDelete += value; }
            remove { oRowDelete -= value; }
        }

        public event EventHandler DoModifyRow
        {
            add { oRowModify += value; }
            remove { oRowModify -= value; }
        }

        #endregion

        #region Internal event handlers
        protected virtual void OnRowSelect()
        {
            // When no handler is attached, nothing is raised. Each call sends a new empty
            // EventArgs with this grid as sender.
            if (oRowSelect != null)
                oRowSelect(this, new EventArgs());
        }
        protected virtual void OnRowInsert()
        {
            if (oRowInsert != null)
                oRowInsert(this, new EventArgs());
        }
        protected virtual void OnRowDelete()
        {
            if (oRowDelete != null)
                oRowDelete(this, new EventArgs());
        }
        protected virtual void OnRowModify()
        {
            if (oRowModify != null)
                oRowModify(this, new EventArgs());
        }
        #endregion

        #endregion
    }
}
