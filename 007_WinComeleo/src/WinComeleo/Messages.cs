/*
 * Shows a topmost progress window without a close box, whose list grows by one file name per
 * WriteFileToList call.
 */
using System.Drawing;
using System.Windows.Forms;

namespace WinComeleo {
	/// <summary>
	/// Die Klasse bereitet die im Formular anzuzeigende Texte auf und zeigt die
	/// Texte dann im Formular an.
	/// </summary>
	public class Messages : Form {

		// Deklarationen fuer Formularelemente

		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Label lbText;
		private System.Windows.Forms.ListBox lbDownloadables;

		/// <summary>
		/// Konstruktor , der bei jedem Aufruf ein frisches Formular erzeugt
		/// </summary>
		public Messages() {
			InitializeComponent();
		}

		public void WriteFileToList(string filename) {
			lbDownloadables.Items.Add (filename);
			// Pumps pending window messages so the new entry repaints while the caller keeps the
			// UI thread busy.
			Application.DoEvents ();
		}

		protected override void Dispose(bool disposing) {
			if (disposing && components != null) {
				components.Dispose ();
			}
			base.Dispose (disposing);
		}

		/// <summary>
		/// The icon is read from the form's resource file, and both the form and the label show the
		/// wait cursor.
		/// </summary>
		private void InitializeComponent() {
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager (typeof (Messages));
			this.lbText = new System.Windows.Forms.Label ();
			this.lbDownloadables = new System.Windows.Forms.ListBox ();
			this.SuspendLayout ();
			// 
			// lbText
			// 
			this.lbText.Font = new Font ("Verdana", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(238)));
			this.lbText.ForeColor = Color.Black;
			this.lbText.Location = new Point (4, 9);
			this.lbText.Name = "lbText";
			this.lbText.Size = new Size (303, 21);
			this.lbText.TabIndex = 0;
			this.lbText.Text = "winCOMELEO update process is in progress ...";
			this.lbText.TextAlign = ContentAlignment.MiddleLeft;
			this.lbText.UseWaitCursor = true;
			// 
			// lbDownloadables
			// 
			this.lbDownloadables.FormattingEnabled = true;
			this.lbDownloadables.Location = new Point (7, 33);
			this.lbDownloadables.Name = "lbDownloadables";
			this.lbDownloadables.Size = new Size (370, 407);
			this.lbDownloadables.TabIndex = 1;
			// 
			// Messages
			// 
			this.AutoScaleDimensions = new SizeF (7F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.BackColor = SystemColors.Control;
			this.ClientSize = new Size (384, 448);
			this.ControlBox = false;
			this.Controls.Add (this.lbDownloadables);
			this.Controls.Add (this.lbText);
			this.DoubleBuffered = true;
			this.Font = new Font ("Verdana", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(238)));
			this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			this.Icon = ((Icon)(resources.GetObject ("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "Messages";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.StartPosition = FormStartPosition.CenterScreen;
			this.TopMost = true;
			this.UseWaitCursor = true;
			this.ResumeLayout (false);
		}
	}
}
