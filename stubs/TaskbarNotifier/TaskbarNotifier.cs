// Stand-in for CustomUIControls.TaskbarNotifier, which can't be had here. A popup, so plain: a small borderless
// window at the bottom right of the screen that shows the title and content over the background bitmap for the
// given time (no sliding); a click on the close bitmap closes it.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace CustomUIControls
{
    public class TaskbarNotifier : Form
    {
        private Bitmap closeBitmap;
        private Point closeLocation;
        private string title = "", content = "";
        private readonly Timer timer = new Timer();

        public TaskbarNotifier()
        {
            FormBorderStyle = FormBorderStyle.None;
            StartPosition = FormStartPosition.Manual;
            ShowInTaskbar = false;
            TopMost = true;
            Size = new Size(300, 120);
            timer.Tick += (s, e) =>
            {
                // With ReShowOnMouseOver the window stays while the mouse is over it.
                if (ReShowOnMouseOver && Bounds.Contains(Cursor.Position)) return;
                timer.Stop();
                Hide();
            };
        }

        public Rectangle TitleRectangle { get; set; }
        public Rectangle ContentRectangle { get; set; }
        public bool ReShowOnMouseOver { get; set; }

        public void SetBackgroundBitmap(Image image, Color transparencyColor)
        {
            var bitmap = new Bitmap(image);
            bitmap.MakeTransparent(transparencyColor);
            BackgroundImage = bitmap;
            Size = bitmap.Size;
        }

        public void SetCloseBitmap(Image image, Color transparencyColor, Point position)
        {
            closeBitmap = new Bitmap(image);
            closeBitmap.MakeTransparent(transparencyColor);
            closeLocation = position;
        }

        // The window stays for timeToShow + timeToStay + timeToHide milliseconds, the whole time the real one is seen.
        public void Show(string strTitle, string strContent, int nTimeToShow, int nTimeToStay, int nTimeToHide)
        {
            title = strTitle;
            content = strContent;
            Rectangle area = Screen.PrimaryScreen.WorkingArea;
            Location = new Point(area.Right - Width, area.Bottom - Height);
            Show();
            Invalidate();
            timer.Interval = Math.Max(1, nTimeToShow + nTimeToStay + nTimeToHide);
            timer.Start();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (closeBitmap != null) e.Graphics.DrawImage(closeBitmap, closeLocation);
            using (var bold = new Font(Font, FontStyle.Bold))
                TextRenderer.DrawText(e.Graphics, title, bold, TitleRectangle, Color.Black, TextFormatFlags.WordBreak);
            TextRenderer.DrawText(e.Graphics, content, Font, ContentRectangle, Color.Black, TextFormatFlags.WordBreak);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (closeBitmap != null && new Rectangle(closeLocation, closeBitmap.Size).Contains(e.Location))
            {
                timer.Stop();
                Hide();
            }
        }
    }
}
