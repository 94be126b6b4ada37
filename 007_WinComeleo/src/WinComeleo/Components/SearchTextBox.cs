using System.Windows.Forms;

namespace WinComeleo.Components
{
    public class SearchTextBox : TextBox
    {
        // Hier deklariere ich die Nachrichten die ich abfangen möchte
        private const int WM_KEYDOWN = 0x0100;
        private const int WM_CHAR = 0x0102;

        // Dieses Steuerelement enthält das Zielsteuerelement als Property
        private Control m_PassControl;

        public Control PassControl
        {
            set { m_PassControl = value; }
            get { return m_PassControl; }
        }

        // Konstruktor
        public SearchTextBox()
        {
        }

        /// <summary>
        /// The box handles the message itself first, so the key still edits its own text; only
        /// afterwards is a copy posted to the target control.
        /// </summary>
        protected override void WndProc(ref Message m)
        {
            //Hier prüfe ich auf WM_KEYDOWN
            //und übergebe die Nachricht an das Zielsteuerelement weiter
            base.WndProc(ref m);
            switch (m.Msg)
            {
                case WM_KEYDOWN:
                    //steuerelement für die Übergabe muss gesetzt sein
                    if (m_PassControl != null && m_PassControl.Created)
                    {
                        GlobalUtils.PostMessage
                            (m_PassControl.Handle, (uint) m.Msg, (int) m.WParam, (int) m.LParam);
                    }
                    break;
                default:
                    break;
            }
        }
    }
}
