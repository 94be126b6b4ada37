/*
 * A dialog that lets the user tick which values to change for all positions, and exposes the
 * choice as two boolean flags. One shared handler, fired on CheckStateChanged, keeps mChangeDate
 * and mChangeDiscount equal to the first two checkboxes. The discount row is shown or hidden by a
 * setting in both the constructor and Load. Rows three to five are hidden and change nothing. OK
 * and Cancel set DialogResult and close the form.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace WinComeleo
{
  public class MultiSelectedPositionForm : Form
  {
    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.GroupBox groupBox1;
    private System.Windows.Forms.Label lblauswahl;
    private System.Windows.Forms.Button button1;
    private System.Windows.Forms.CheckBox checkBoxAuswahl01;
    private System.Windows.Forms.CheckBox checkBoxAuswahl02;
    private System.Windows.Forms.CheckBox checkBoxAuswahl03;
    private System.Windows.Forms.CheckBox checkBoxAuswahl04;
    private System.Windows.Forms.CheckBox checkBoxAuswahl05;
    private System.Windows.Forms.Label auswahl01;
    private System.Windows.Forms.Label auswahl02;
    private System.Windows.Forms.Label auswahl03;
    private System.Windows.Forms.Label auswahl04;
    private System.Windows.Forms.Label auswahl05;
    private System.Windows.Forms.Button button2;

    /// <summary>
    /// ChangeDate follows checkBoxAuswahl01 and ChangeDiscount follows checkBoxAuswahl02.
    /// </summary>
    public bool ChangeDate { get { return mChangeDate; } set { mChangeDate = value; } }
    public bool ChangeDiscount { get { return mChangeDiscount; } set { mChangeDiscount = value; } }

    /// <summary>
    /// Both start true to match the designer's Checked = true, so flags and boxes agree before any
    /// click.
    /// </summary>
    bool mChangeDate = true;
    bool mChangeDiscount = true;

    public MultiSelectedPositionForm()
    {
      //
      // Required for Windows Form Designer support
      //
      InitializeComponent();
      // Visible texts come from Orders.LangArr by index and replace the designer texts; the three
      // unused rows are blanked.
      auswahl01.Text = Orders.LangArr[345];
      auswahl02.Text = Orders.LangArr[333];
      auswahl03.Text = "";
      auswahl04.Text = "";
      auswahl05.Text = "";
      button1.Text = Orders.LangArr[ 21 ];
      button2.Text = Orders.LangArr[ 20 ];
      lblauswahl.Text =  Orders.LangArr[ 911 ];
      // Hiding the discount row leaves its checkbox checked, so ChangeDiscount still reports true.
      if( !(bool)Orders.GetSettingString( "ShowDiscountInMultiSelectedPositionForm", WinComeleo.Properties.Settings.Default.ShowDiscountInMultiSelectedPositionForm ))
      {
        checkBoxAuswahl02.Visible = false;
        auswahl02.Visible = false;
      }
    }

    //---------------------------------------------------------------------------
    private void MultiSelectedPositionForm_Load(object sender, System.EventArgs e)
    {
      // Applies the same visibility rule again at Load and hides rows three to five, on top of the
      // designer's Visible = false.
      if( !(bool)Orders.GetSettingString( "ShowDiscountInMultiSelectedPositionForm", WinComeleo.Properties.Settings.Default.ShowDiscountInMultiSelectedPositionForm ))
      {
        checkBoxAuswahl02.Visible = false;
        auswahl02.Visible = false;
      }
      checkBoxAuswahl03.Visible = false;
      checkBoxAuswahl04.Visible = false;
      checkBoxAuswahl05.Visible = false;
      auswahl03.Visible = false;
      auswahl04.Visible = false;
      auswahl05.Visible = false;
    }
    //---------------------------------------------------------------------------
    private void CheckBoxAuswahl_Click(object sender, System.EventArgs e)
    {
      // All five checkboxes share this handler and are told apart only by Name, so renaming a
      // checkbox in the designer silently drops its flag update.
      string name = ((CheckBox)sender).Name;
      // In effect each flag becomes the box's Checked value: unchecked clears it, checked sets it,
      // and rows three to five change nothing.
      if( ((CheckBox)sender).Checked == false )
      {
        if (name.Equals("checkBoxAuswahl01"))
        {
          mChangeDate = false;
        }
        else if (name.Equals("checkBoxAuswahl02"))
        {
          mChangeDiscount = false;
        }
        else if (name.Equals("checkBoxAuswahl03"))
        {
        }
        else if (name.Equals("checkBoxAuswahl04"))
        {
        }
        else if (name.Equals("checkBoxAuswahl05"))
        {
        }
      }
      else {	// Checked
        if (name.Equals("checkBoxAuswahl01"))
        {
          mChangeDate = true;
        }
        else if (name.Equals("checkBoxAuswahl02"))
        {
          mChangeDiscount = true;
        }
        else if (name.Equals("checkBoxAuswahl03"))
        {
        }
        else if (name.Equals("checkBoxAuswahl04"))
        {
        }
        else if (name.Equals("checkBoxAuswahl05"))
        {
        }
      }
    }

    
    private void button1_Click(object sender, System.EventArgs e)
    {
      // AcceptButton routes Enter here as well, so Enter also returns OK.
      DialogResult = DialogResult.OK;
      Close();
    }

    private void button2_Click(object sender, System.EventArgs e)
    {
      // The flags keep whatever the boxes showed when Cancel was pressed.
      DialogResult = DialogResult.Cancel;
      Close();
    }

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      // Container components are released only on explicit disposal, not from a finalizer.
      if( disposing )
      {
        if(components != null)
        {
          components.Dispose();
        }
      }
      base.Dispose(disposing);
    }

    #region Windows Form Designer generated code
    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      ComponentResourceManager resources = new ComponentResourceManager( typeof(MultiSelectedPositionForm) );
      this.groupBox1 = new System.Windows.Forms.GroupBox();
      this.lblauswahl = new System.Windows.Forms.Label();
      this.checkBoxAuswahl01 = new System.Windows.Forms.CheckBox();
      this.checkBoxAuswahl02 = new System.Windows.Forms.CheckBox();
      this.checkBoxAuswahl03 = new System.Windows.Forms.CheckBox();
      this.checkBoxAuswahl04 = new System.Windows.Forms.CheckBox();
      this.checkBoxAuswahl05 = new System.Windows.Forms.CheckBox();
      this.auswahl01 = new System.Windows.Forms.Label();
      this.auswahl02 = new System.Windows.Forms.Label();
      this.auswahl03 = new System.Windows.Forms.Label();
      this.auswahl04 = new System.Windows.Forms.Label();
      this.auswahl05 = new System.Windows.Forms.Label();
      this.button1 = new System.Windows.Forms.Button();
      this.button2 = new System.Windows.Forms.Button();
      this.groupBox1.SuspendLayout();
      this.SuspendLayout();
      // 
      // groupBox1
      // 
      this.groupBox1.Controls.Add(this.lblauswahl);
      this.groupBox1.Controls.Add(this.checkBoxAuswahl01);
      this.groupBox1.Controls.Add(this.checkBoxAuswahl02);
      this.groupBox1.Controls.Add(this.checkBoxAuswahl03);
      this.groupBox1.Controls.Add(this.checkBoxAuswahl04);
      this.groupBox1.Controls.Add(this.checkBoxAuswahl05);
      this.groupBox1.Controls.Add(this.auswahl01);
      this.groupBox1.Controls.Add(this.auswahl02);
      this.groupBox1.Controls.Add(this.auswahl03);
      this.groupBox1.Controls.Add(this.auswahl04);
      this.groupBox1.Controls.Add(this.auswahl05);
      this.groupBox1.Location = new System.Drawing.Point(12, 12);
      this.groupBox1.Name = "groupBox1";
      this.groupBox1.Size = new System.Drawing.Size(391, 238);
      this.groupBox1.TabIndex = 3;
      this.groupBox1.TabStop = false;
      // 
      // lblauswahl
      // 
      this.lblauswahl.AutoSize = true;
      this.lblauswahl.Location = new System.Drawing.Point(6, 30);
      this.lblauswahl.Name = "lblauswahl";
      this.lblauswahl.Size = new System.Drawing.Size(266, 13);
      this.lblauswahl.TabIndex = 66;
      this.lblauswahl.Text = "Welche Werte möchten Sie für alle Positionen ändern?";
      // 
      // checkBoxAuswahl01
      // 
      this.checkBoxAuswahl01.AutoSize = true;
      this.checkBoxAuswahl01.Checked = true;
      this.checkBoxAuswahl01.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBoxAuswahl01.Location = new System.Drawing.Point(9, 69);
      this.checkBoxAuswahl01.Name = "checkBoxAuswahl01";
      this.checkBoxAuswahl01.Size = new System.Drawing.Size(15, 14);
      this.checkBoxAuswahl01.TabIndex = 67;
      this.checkBoxAuswahl01.UseVisualStyleBackColor = false;
      this.checkBoxAuswahl01.CheckStateChanged += new System.EventHandler(this.CheckBoxAuswahl_Click);
      // 
      // checkBoxAuswahl02
      // 
      this.checkBoxAuswahl02.AutoSize = true;
      this.checkBoxAuswahl02.Checked = true;
      this.checkBoxAuswahl02.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBoxAuswahl02.Location = new System.Drawing.Point(9, 99);
      this.checkBoxAuswahl02.Name = "checkBoxAuswahl02";
      this.checkBoxAuswahl02.Size = new System.Drawing.Size(15, 14);
      this.checkBoxAuswahl02.TabIndex = 68;
      this.checkBoxAuswahl02.CheckStateChanged += new System.EventHandler(this.CheckBoxAuswahl_Click);
      // 
      // checkBoxAuswahl03
      // 
      this.checkBoxAuswahl03.AutoSize = true;
      this.checkBoxAuswahl03.Checked = true;
      this.checkBoxAuswahl03.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBoxAuswahl03.Location = new System.Drawing.Point(9, 129);
      this.checkBoxAuswahl03.Name = "checkBoxAuswahl03";
      this.checkBoxAuswahl03.Size = new System.Drawing.Size(15, 14);
      this.checkBoxAuswahl03.TabIndex = 69;
      this.checkBoxAuswahl03.Visible = false;
      this.checkBoxAuswahl03.CheckStateChanged += new System.EventHandler(this.CheckBoxAuswahl_Click);
      // 
      // checkBoxAuswahl04
      // 
      this.checkBoxAuswahl04.AutoSize = true;
      this.checkBoxAuswahl04.Checked = true;
      this.checkBoxAuswahl04.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBoxAuswahl04.Location = new System.Drawing.Point(9, 159);
      this.checkBoxAuswahl04.Name = "checkBoxAuswahl04";
      this.checkBoxAuswahl04.Size = new System.Drawing.Size(15, 14);
      this.checkBoxAuswahl04.TabIndex = 70;
      this.checkBoxAuswahl04.Visible = false;
      this.checkBoxAuswahl04.CheckStateChanged += new System.EventHandler(this.CheckBoxAuswahl_Click);
      // 
      // checkBoxAuswahl05
      // 
      this.checkBoxAuswahl05.AutoSize = true;
      this.checkBoxAuswahl05.Checked = true;
      this.checkBoxAuswahl05.CheckState = System.Windows.Forms.CheckState.Checked;
      this.checkBoxAuswahl05.Location = new System.Drawing.Point(9, 189);
      this.checkBoxAuswahl05.Name = "checkBoxAuswahl05";
      this.checkBoxAuswahl05.Size = new System.Drawing.Size(15, 14);
      this.checkBoxAuswahl05.TabIndex = 71;
      this.checkBoxAuswahl05.Visible = false;
      this.checkBoxAuswahl05.CheckStateChanged += new System.EventHandler(this.CheckBoxAuswahl_Click);
      // 
      // auswahl01
      // 
      this.auswahl01.AutoSize = true;
      this.auswahl01.Location = new System.Drawing.Point(31, 70);
      this.auswahl01.Name = "auswahl01";
      this.auswahl01.Size = new System.Drawing.Size(38, 13);
      this.auswahl01.TabIndex = 72;
      this.auswahl01.Text = "Datum";
      this.auswahl01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      // 
      // auswahl02
      // 
      this.auswahl02.AutoSize = true;
      this.auswahl02.Location = new System.Drawing.Point(30, 100);
      this.auswahl02.Name = "auswahl02";
      this.auswahl02.Size = new System.Drawing.Size(45, 13);
      this.auswahl02.TabIndex = 73;
      this.auswahl02.Text = "Rabatte";
      this.auswahl02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      // 
      // auswahl03
      // 
      this.auswahl03.AutoSize = true;
      this.auswahl03.Location = new System.Drawing.Point(31, 130);
      this.auswahl03.Name = "auswahl03";
      this.auswahl03.Size = new System.Drawing.Size(53, 13);
      this.auswahl03.TabIndex = 74;
      this.auswahl03.Text = "Auswahl3";
      this.auswahl03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.auswahl03.Visible = false;
      // 
      // auswahl04
      // 
      this.auswahl04.AutoSize = true;
      this.auswahl04.Location = new System.Drawing.Point(31, 160);
      this.auswahl04.Name = "auswahl04";
      this.auswahl04.Size = new System.Drawing.Size(53, 13);
      this.auswahl04.TabIndex = 75;
      this.auswahl04.Text = "Auswahl4";
      this.auswahl04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.auswahl04.Visible = false;
      // 
      // auswahl05
      // 
      this.auswahl05.AutoSize = true;
      this.auswahl05.Location = new System.Drawing.Point(30, 190);
      this.auswahl05.Name = "auswahl05";
      this.auswahl05.Size = new System.Drawing.Size(53, 13);
      this.auswahl05.TabIndex = 76;
      this.auswahl05.Text = "Auswahl5";
      this.auswahl05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      this.auswahl05.Visible = false;
      // 
      // button1
      // 
      this.button1.Location = new System.Drawing.Point(209, 267);
      this.button1.Name = "button1";
      this.button1.Size = new System.Drawing.Size(88, 23);
      this.button1.TabIndex = 39;
      this.button1.Text = "Ok";
      this.button1.UseVisualStyleBackColor = true;
      this.button1.Click += new System.EventHandler(this.button1_Click);
      // 
      // button2
      // 
      this.button2.Location = new System.Drawing.Point(313, 267);
      this.button2.Name = "button2";
      this.button2.Size = new System.Drawing.Size(88, 23);
      this.button2.TabIndex = 40;
      this.button2.Text = "Cancel";
      this.button2.UseVisualStyleBackColor = true;
      this.button2.Click += new System.EventHandler(this.button2_Click);
      // 
      // MultiSelectedPositionForm
      // 
      this.AcceptButton = this.button1;
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange;
      this.ClientSize = new System.Drawing.Size(413, 302);
      this.Controls.Add(this.button2);
      this.Controls.Add(this.button1);
      this.Controls.Add(this.groupBox1);
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.Name = "MultiSelectedPositionForm";
      this.Text = "Positions";
      this.groupBox1.ResumeLayout(false);
      this.groupBox1.PerformLayout();
      this.ResumeLayout(false);

		}
    #endregion
  }
}
