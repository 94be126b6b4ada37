/*
 * A TextBox that handles each key-down message itself and, when a pass control is set, then
 * forwards a copy to that control.
 */
using System;
using System.Windows.Forms;

namespace WinSolrolio.Components
{
    public class SearchTextBox : TextBox
    {
        private const int WM_KEYDOWN = 0x100;
        private const int WM_CHAR = 0x102;

        private Control m_PassControl;
        public Control PassControl
        {
            get { return m_PassControl; }
            set { m_PassControl = value; }
        }

        public SearchTextBox() {}

        protected override void WndProc(ref Message m)
        {
            base.WndProc(ref m);

            switch (m.Msg)
            {
                case WM_KEYDOWN:
                    // Created is checked first because reading Handle on a control without a
                    // window would create one.
                    if (m_PassControl != null && m_PassControl.Created)
                    {
                        GlobalUtils.PostMessage(m_PassControl.Handle, (uint)m.Msg, (Int32)m.WParam.ToInt32(), (Int32)m.LParam.ToInt32());
                    }
                    break;
            }
        }
    }
}
