using System.Drawing;
using System.Windows.Forms;

namespace WinComeleo
{
    /// <summary>
    /// The small wait window of the zipped download: the loader animation, without a frame.
    /// </summary>
    public class barForm : Form
    {
        public barForm()
        {
            PictureBox loader = new PictureBox();
            loader.Image = Properties.Resources.zip_loader;
            loader.SizeMode = PictureBoxSizeMode.AutoSize;
            loader.Location = new Point(10, 10);

            this.Controls.Add(loader);
            this.ClientSize = new Size(loader.Width + 20, loader.Height + 20);
            this.FormBorderStyle = FormBorderStyle.None;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.ShowInTaskbar = false;
            this.TopMost = true;
            this.Text = "Download";
        }
    }
}
