namespace WinComeleo
{
    partial class PositionForm
    {
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PositionForm));
            this.ME01 = new System.Windows.Forms.TextBox();
            this.GR01 = new System.Windows.Forms.Label();
            this.PR01 = new System.Windows.Forms.TextBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.KundenartikelComboBox = new System.Windows.Forms.ComboBox();
            this.SizePositionLbl = new System.Windows.Forms.Label();
            this.QuantitiesPositionLbl = new System.Windows.Forms.Label();
            this.PricePositionLbl = new System.Windows.Forms.Label();
            this.cbWerbeKennzeichen = new System.Windows.Forms.CheckBox();
            this.uGR18 = new System.Windows.Forms.Label();
            this.uGR17 = new System.Windows.Forms.Label();
            this.uGR16 = new System.Windows.Forms.Label();
            this.uGR13 = new System.Windows.Forms.Label();
            this.uGR14 = new System.Windows.Forms.Label();
            this.uGR15 = new System.Windows.Forms.Label();
            this.uGR12 = new System.Windows.Forms.Label();
            this.uGR11 = new System.Windows.Forms.Label();
            this.uGR10 = new System.Windows.Forms.Label();
            this.uGR09 = new System.Windows.Forms.Label();
            this.uGR08 = new System.Windows.Forms.Label();
            this.uGR07 = new System.Windows.Forms.Label();
            this.uGR04 = new System.Windows.Forms.Label();
            this.uGR05 = new System.Windows.Forms.Label();
            this.uGR06 = new System.Windows.Forms.Label();
            this.uGR03 = new System.Windows.Forms.Label();
            this.uGR02 = new System.Windows.Forms.Label();
            this.uGR01 = new System.Windows.Forms.Label();
            this.GR18 = new System.Windows.Forms.Label();
            this.PR18 = new System.Windows.Forms.TextBox();
            this.ME18 = new System.Windows.Forms.TextBox();
            this.GR17 = new System.Windows.Forms.Label();
            this.PR17 = new System.Windows.Forms.TextBox();
            this.ME17 = new System.Windows.Forms.TextBox();
            this.GR16 = new System.Windows.Forms.Label();
            this.PR16 = new System.Windows.Forms.TextBox();
            this.ME16 = new System.Windows.Forms.TextBox();
            this.GR13 = new System.Windows.Forms.Label();
            this.PR13 = new System.Windows.Forms.TextBox();
            this.ME13 = new System.Windows.Forms.TextBox();
            this.GR14 = new System.Windows.Forms.Label();
            this.PR14 = new System.Windows.Forms.TextBox();
            this.ME14 = new System.Windows.Forms.TextBox();
            this.GR15 = new System.Windows.Forms.Label();
            this.PR15 = new System.Windows.Forms.TextBox();
            this.ME15 = new System.Windows.Forms.TextBox();
            this.GR12 = new System.Windows.Forms.Label();
            this.PR12 = new System.Windows.Forms.TextBox();
            this.ME12 = new System.Windows.Forms.TextBox();
            this.GR11 = new System.Windows.Forms.Label();
            this.PR11 = new System.Windows.Forms.TextBox();
            this.ME11 = new System.Windows.Forms.TextBox();
            this.GR10 = new System.Windows.Forms.Label();
            this.PR10 = new System.Windows.Forms.TextBox();
            this.ME10 = new System.Windows.Forms.TextBox();
            this.GR09 = new System.Windows.Forms.Label();
            this.PR09 = new System.Windows.Forms.TextBox();
            this.ME09 = new System.Windows.Forms.TextBox();
            this.GR08 = new System.Windows.Forms.Label();
            this.PR08 = new System.Windows.Forms.TextBox();
            this.ME08 = new System.Windows.Forms.TextBox();
            this.GR07 = new System.Windows.Forms.Label();
            this.PR07 = new System.Windows.Forms.TextBox();
            this.ME07 = new System.Windows.Forms.TextBox();
            this.GR04 = new System.Windows.Forms.Label();
            this.PR04 = new System.Windows.Forms.TextBox();
            this.ME04 = new System.Windows.Forms.TextBox();
            this.GR05 = new System.Windows.Forms.Label();
            this.PR05 = new System.Windows.Forms.TextBox();
            this.ME05 = new System.Windows.Forms.TextBox();
            this.GR06 = new System.Windows.Forms.Label();
            this.PR06 = new System.Windows.Forms.TextBox();
            this.ME06 = new System.Windows.Forms.TextBox();
            this.GR03 = new System.Windows.Forms.Label();
            this.PR03 = new System.Windows.Forms.TextBox();
            this.ME03 = new System.Windows.Forms.TextBox();
            this.GR02 = new System.Windows.Forms.Label();
            this.PR02 = new System.Windows.Forms.TextBox();
            this.ME02 = new System.Windows.Forms.TextBox();
            this.button2 = new System.Windows.Forms.Button();
            this.button1 = new System.Windows.Forms.Button();
            this.lblCurrency = new System.Windows.Forms.Label();
            this.txtEKPrice = new WinComeleo.ValidationTextBox();
            this.lblEKPrice = new System.Windows.Forms.Label();
            this.dateTimePickerBis = new System.Windows.Forms.DateTimePicker();
            this.dateTimePickerAb = new System.Windows.Forms.DateTimePicker();
            this.label21 = new System.Windows.Forms.Label();
            this.cbLfzKW = new System.Windows.Forms.ComboBox();
            this.lieferkwSource = new System.Windows.Forms.BindingSource(this.components);
            this.wincomeleoDataSet = new wincomeleoDataSet();
            this.txtBemerkung = new System.Windows.Forms.TextBox();
            this.label20 = new System.Windows.Forms.Label();
            this.txtKundenartikel = new System.Windows.Forms.TextBox();
            this.label19 = new System.Windows.Forms.Label();
            this.lblRabattarten = new System.Windows.Forms.Label();
            this.checkBoxRabattArt01 = new System.Windows.Forms.CheckBox();
            this.checkBoxRabattArt02 = new System.Windows.Forms.CheckBox();
            this.checkBoxRabattArt03 = new System.Windows.Forms.CheckBox();
            this.checkBoxRabattArt04 = new System.Windows.Forms.CheckBox();
            this.checkBoxRabattArt05 = new System.Windows.Forms.CheckBox();
            this.rabattArt01 = new System.Windows.Forms.Label();
            this.rabattArt02 = new System.Windows.Forms.Label();
            this.rabattArt03 = new System.Windows.Forms.Label();
            this.rabattArt04 = new System.Windows.Forms.Label();
            this.rabattArt05 = new System.Windows.Forms.Label();
            this.rabattWert01 = new WinComeleo.ValidationTextBox();
            this.rabattWert02 = new WinComeleo.ValidationTextBox();
            this.rabattWert03 = new WinComeleo.ValidationTextBox();
            this.rabattWert04 = new WinComeleo.ValidationTextBox();
            this.rabattWert05 = new WinComeleo.ValidationTextBox();
            this.rabattProzent01 = new System.Windows.Forms.Label();
            this.rabattProzent02 = new System.Windows.Forms.Label();
            this.rabattProzent03 = new System.Windows.Forms.Label();
            this.rabattProzent04 = new System.Windows.Forms.Label();
            this.rabattProzent05 = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.lblInfoZeile1 = new System.Windows.Forms.Label();
            this.lblInfoZeile2 = new System.Windows.Forms.Label();
            this.lblInfoZeile3 = new System.Windows.Forms.Label();
            this.lblInfoZeile4 = new System.Windows.Forms.Label();
            this.lblInfoZeile5 = new System.Windows.Forms.Label();
            this.picBoxPositionsDetail = new System.Windows.Forms.PictureBox();
            this.picBox2PositionsDetail = new System.Windows.Forms.PictureBox();
            this.lblUberGR = new System.Windows.Forms.Label();
            this.lieferKWTableAdapter = new WinComeleo.wincomeleoDataSetTableAdapters.LieferKWTableAdapter();
            this.LA18 = new System.Windows.Forms.Label();
            this.LA17 = new System.Windows.Forms.Label();
            this.LA16 = new System.Windows.Forms.Label();
            this.LA13 = new System.Windows.Forms.Label();
            this.LA14 = new System.Windows.Forms.Label();
            this.LA15 = new System.Windows.Forms.Label();
            this.LA12 = new System.Windows.Forms.Label();
            this.LA11 = new System.Windows.Forms.Label();
            this.LA10 = new System.Windows.Forms.Label();
            this.LA09 = new System.Windows.Forms.Label();
            this.LA08 = new System.Windows.Forms.Label();
            this.LA07 = new System.Windows.Forms.Label();
            this.LA04 = new System.Windows.Forms.Label();
            this.LA05 = new System.Windows.Forms.Label();
            this.LA06 = new System.Windows.Forms.Label();
            this.LA03 = new System.Windows.Forms.Label();
            this.LA02 = new System.Windows.Forms.Label();
            this.LA01 = new System.Windows.Forms.Label();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lieferkwSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.wincomeleoDataSet)).BeginInit();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picBoxPositionsDetail)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picBox2PositionsDetail)).BeginInit();
            this.SuspendLayout();
            // 
            // ME01
            // 
            this.ME01.Location = new System.Drawing.Point(69, 238);
            this.ME01.MaxLength = 7;
            this.ME01.Name = "ME01";
            this.ME01.Size = new System.Drawing.Size(36, 20);
            this.ME01.TabIndex = 0;
            this.ME01.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME01.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME01.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME01.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR01
            // 
            this.GR01.AutoSize = true;
            this.GR01.Location = new System.Drawing.Point(69, 222);
            this.GR01.Name = "GR01";
            this.GR01.Size = new System.Drawing.Size(35, 13);
            this.GR01.TabIndex = 1;
            this.GR01.Text = "GR01";
            this.GR01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR01
            // 
            this.PR01.Location = new System.Drawing.Point(69, 265);
            this.PR01.MaxLength = 10;
            this.PR01.Name = "PR01";
            this.PR01.Size = new System.Drawing.Size(36, 20);
            this.PR01.TabIndex = 18;
            this.PR01.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // groupBox1
            // 
            this.groupBox1.AutoSize = true;
            this.groupBox1.Controls.Add(this.KundenartikelComboBox);
            this.groupBox1.Controls.Add(this.SizePositionLbl);
            this.groupBox1.Controls.Add(this.QuantitiesPositionLbl);
            this.groupBox1.Controls.Add(this.PricePositionLbl);
            this.groupBox1.Controls.Add(this.cbWerbeKennzeichen);
            this.groupBox1.Controls.Add(this.uGR18);
            this.groupBox1.Controls.Add(this.uGR17);
            this.groupBox1.Controls.Add(this.uGR16);
            this.groupBox1.Controls.Add(this.uGR13);
            this.groupBox1.Controls.Add(this.uGR14);
            this.groupBox1.Controls.Add(this.uGR15);
            this.groupBox1.Controls.Add(this.uGR12);
            this.groupBox1.Controls.Add(this.uGR11);
            this.groupBox1.Controls.Add(this.uGR10);
            this.groupBox1.Controls.Add(this.uGR09);
            this.groupBox1.Controls.Add(this.uGR08);
            this.groupBox1.Controls.Add(this.uGR07);
            this.groupBox1.Controls.Add(this.uGR04);
            this.groupBox1.Controls.Add(this.uGR05);
            this.groupBox1.Controls.Add(this.uGR06);
            this.groupBox1.Controls.Add(this.uGR03);
            this.groupBox1.Controls.Add(this.uGR02);
            this.groupBox1.Controls.Add(this.uGR01);
            this.groupBox1.Controls.Add(this.GR18);
            this.groupBox1.Controls.Add(this.PR18);
            this.groupBox1.Controls.Add(this.ME18);
            this.groupBox1.Controls.Add(this.GR17);
            this.groupBox1.Controls.Add(this.PR17);
            this.groupBox1.Controls.Add(this.ME17);
            this.groupBox1.Controls.Add(this.GR16);
            this.groupBox1.Controls.Add(this.PR16);
            this.groupBox1.Controls.Add(this.ME16);
            this.groupBox1.Controls.Add(this.GR13);
            this.groupBox1.Controls.Add(this.PR13);
            this.groupBox1.Controls.Add(this.ME13);
            this.groupBox1.Controls.Add(this.GR14);
            this.groupBox1.Controls.Add(this.PR14);
            this.groupBox1.Controls.Add(this.ME14);
            this.groupBox1.Controls.Add(this.GR15);
            this.groupBox1.Controls.Add(this.PR15);
            this.groupBox1.Controls.Add(this.ME15);
            this.groupBox1.Controls.Add(this.GR12);
            this.groupBox1.Controls.Add(this.PR12);
            this.groupBox1.Controls.Add(this.ME12);
            this.groupBox1.Controls.Add(this.GR11);
            this.groupBox1.Controls.Add(this.PR11);
            this.groupBox1.Controls.Add(this.ME11);
            this.groupBox1.Controls.Add(this.GR10);
            this.groupBox1.Controls.Add(this.PR10);
            this.groupBox1.Controls.Add(this.ME10);
            this.groupBox1.Controls.Add(this.GR09);
            this.groupBox1.Controls.Add(this.PR09);
            this.groupBox1.Controls.Add(this.ME09);
            this.groupBox1.Controls.Add(this.GR08);
            this.groupBox1.Controls.Add(this.PR08);
            this.groupBox1.Controls.Add(this.ME08);
            this.groupBox1.Controls.Add(this.GR07);
            this.groupBox1.Controls.Add(this.PR07);
            this.groupBox1.Controls.Add(this.ME07);
            this.groupBox1.Controls.Add(this.GR04);
            this.groupBox1.Controls.Add(this.PR04);
            this.groupBox1.Controls.Add(this.ME04);
            this.groupBox1.Controls.Add(this.GR05);
            this.groupBox1.Controls.Add(this.PR05);
            this.groupBox1.Controls.Add(this.ME05);
            this.groupBox1.Controls.Add(this.GR06);
            this.groupBox1.Controls.Add(this.PR06);
            this.groupBox1.Controls.Add(this.ME06);
            this.groupBox1.Controls.Add(this.GR03);
            this.groupBox1.Controls.Add(this.PR03);
            this.groupBox1.Controls.Add(this.ME03);
            this.groupBox1.Controls.Add(this.GR02);
            this.groupBox1.Controls.Add(this.PR02);
            this.groupBox1.Controls.Add(this.ME02);
            this.groupBox1.Controls.Add(this.GR01);
            this.groupBox1.Controls.Add(this.PR01);
            this.groupBox1.Controls.Add(this.ME01);
            this.groupBox1.Controls.Add(this.button2);
            this.groupBox1.Controls.Add(this.button1);
            this.groupBox1.Controls.Add(this.lblCurrency);
            this.groupBox1.Controls.Add(this.txtEKPrice);
            this.groupBox1.Controls.Add(this.lblEKPrice);
            this.groupBox1.Controls.Add(this.dateTimePickerBis);
            this.groupBox1.Controls.Add(this.dateTimePickerAb);
            this.groupBox1.Controls.Add(this.label21);
            this.groupBox1.Controls.Add(this.cbLfzKW);
            this.groupBox1.Controls.Add(this.txtBemerkung);
            this.groupBox1.Controls.Add(this.label20);
            this.groupBox1.Controls.Add(this.txtKundenartikel);
            this.groupBox1.Controls.Add(this.label19);
            this.groupBox1.Controls.Add(this.lblRabattarten);
            this.groupBox1.Controls.Add(this.checkBoxRabattArt01);
            this.groupBox1.Controls.Add(this.checkBoxRabattArt02);
            this.groupBox1.Controls.Add(this.checkBoxRabattArt03);
            this.groupBox1.Controls.Add(this.checkBoxRabattArt04);
            this.groupBox1.Controls.Add(this.checkBoxRabattArt05);
            this.groupBox1.Controls.Add(this.rabattArt01);
            this.groupBox1.Controls.Add(this.rabattArt02);
            this.groupBox1.Controls.Add(this.rabattArt03);
            this.groupBox1.Controls.Add(this.rabattArt04);
            this.groupBox1.Controls.Add(this.rabattArt05);
            this.groupBox1.Controls.Add(this.rabattWert01);
            this.groupBox1.Controls.Add(this.rabattWert02);
            this.groupBox1.Controls.Add(this.rabattWert03);
            this.groupBox1.Controls.Add(this.rabattWert04);
            this.groupBox1.Controls.Add(this.rabattWert05);
            this.groupBox1.Controls.Add(this.rabattProzent01);
            this.groupBox1.Controls.Add(this.rabattProzent02);
            this.groupBox1.Controls.Add(this.rabattProzent03);
            this.groupBox1.Controls.Add(this.rabattProzent04);
            this.groupBox1.Controls.Add(this.rabattProzent05);
            this.groupBox1.Controls.Add(this.panel2);
            this.groupBox1.Controls.Add(this.lblUberGR);
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(971, 656);
            this.groupBox1.TabIndex = 3;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Article";
            // 
            // KundenartikelComboBox
            // 
            this.KundenartikelComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.KundenartikelComboBox.FormattingEnabled = true;
            this.KundenartikelComboBox.Location = new System.Drawing.Point(126, 343);
            this.KundenartikelComboBox.Name = "KundenartikelComboBox";
            this.KundenartikelComboBox.Size = new System.Drawing.Size(202, 21);
            this.KundenartikelComboBox.TabIndex = 121;
            this.KundenartikelComboBox.Visible = false;
            // 
            // SizePositionLbl
            // 
            this.SizePositionLbl.AutoSize = true;
            this.SizePositionLbl.Location = new System.Drawing.Point(13, 222);
            this.SizePositionLbl.Name = "SizePositionLbl";
            this.SizePositionLbl.Size = new System.Drawing.Size(32, 13);
            this.SizePositionLbl.TabIndex = 120;
            this.SizePositionLbl.Text = "Sizes";
            this.SizePositionLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // QuantitiesPositionLbl
            // 
            this.QuantitiesPositionLbl.AutoSize = true;
            this.QuantitiesPositionLbl.Location = new System.Drawing.Point(13, 241);
            this.QuantitiesPositionLbl.Name = "QuantitiesPositionLbl";
            this.QuantitiesPositionLbl.Size = new System.Drawing.Size(46, 13);
            this.QuantitiesPositionLbl.TabIndex = 119;
            this.QuantitiesPositionLbl.Text = "Quantity";
            this.QuantitiesPositionLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // PricePositionLbl
            // 
            this.PricePositionLbl.AutoSize = true;
            this.PricePositionLbl.Location = new System.Drawing.Point(13, 268);
            this.PricePositionLbl.Name = "PricePositionLbl";
            this.PricePositionLbl.Size = new System.Drawing.Size(31, 13);
            this.PricePositionLbl.TabIndex = 118;
            this.PricePositionLbl.Text = "Price";
            this.PricePositionLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cbWerbeKennzeichen
            // 
            this.cbWerbeKennzeichen.AutoSize = true;
            this.cbWerbeKennzeichen.Location = new System.Drawing.Point(126, 320);
            this.cbWerbeKennzeichen.Name = "cbWerbeKennzeichen";
            this.cbWerbeKennzeichen.Size = new System.Drawing.Size(120, 17);
            this.cbWerbeKennzeichen.TabIndex = 117;
            this.cbWerbeKennzeichen.Text = "WerbeKennzeichen";
            this.cbWerbeKennzeichen.UseVisualStyleBackColor = true;
            this.cbWerbeKennzeichen.CheckedChanged += new System.EventHandler(this.cbWerbeKennzeichen_CheckedChanged);
            // 
            // uGR18
            // 
            this.uGR18.AutoSize = true;
            this.uGR18.Location = new System.Drawing.Point(917, 175);
            this.uGR18.Name = "uGR18";
            this.uGR18.Size = new System.Drawing.Size(41, 13);
            this.uGR18.TabIndex = 113;
            this.uGR18.Text = "label10";
            this.uGR18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR17
            // 
            this.uGR17.AutoSize = true;
            this.uGR17.Location = new System.Drawing.Point(863, 175);
            this.uGR17.Name = "uGR17";
            this.uGR17.Size = new System.Drawing.Size(41, 13);
            this.uGR17.TabIndex = 112;
            this.uGR17.Text = "label11";
            this.uGR17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR16
            // 
            this.uGR16.AutoSize = true;
            this.uGR16.Location = new System.Drawing.Point(809, 175);
            this.uGR16.Name = "uGR16";
            this.uGR16.Size = new System.Drawing.Size(41, 13);
            this.uGR16.TabIndex = 111;
            this.uGR16.Text = "label12";
            this.uGR16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR13
            // 
            this.uGR13.AutoSize = true;
            this.uGR13.Location = new System.Drawing.Point(647, 175);
            this.uGR13.Name = "uGR13";
            this.uGR13.Size = new System.Drawing.Size(41, 13);
            this.uGR13.TabIndex = 110;
            this.uGR13.Text = "label13";
            this.uGR13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR14
            // 
            this.uGR14.AutoSize = true;
            this.uGR14.Location = new System.Drawing.Point(701, 175);
            this.uGR14.Name = "uGR14";
            this.uGR14.Size = new System.Drawing.Size(41, 13);
            this.uGR14.TabIndex = 109;
            this.uGR14.Text = "label14";
            this.uGR14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR15
            // 
            this.uGR15.AutoSize = true;
            this.uGR15.Location = new System.Drawing.Point(755, 175);
            this.uGR15.Name = "uGR15";
            this.uGR15.Size = new System.Drawing.Size(41, 13);
            this.uGR15.TabIndex = 108;
            this.uGR15.Text = "label15";
            this.uGR15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR12
            // 
            this.uGR12.AutoSize = true;
            this.uGR12.Location = new System.Drawing.Point(593, 175);
            this.uGR12.Name = "uGR12";
            this.uGR12.Size = new System.Drawing.Size(41, 13);
            this.uGR12.TabIndex = 107;
            this.uGR12.Text = "label16";
            this.uGR12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR11
            // 
            this.uGR11.AutoSize = true;
            this.uGR11.Location = new System.Drawing.Point(539, 175);
            this.uGR11.Name = "uGR11";
            this.uGR11.Size = new System.Drawing.Size(41, 13);
            this.uGR11.TabIndex = 106;
            this.uGR11.Text = "label17";
            this.uGR11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR10
            // 
            this.uGR10.AutoSize = true;
            this.uGR10.Location = new System.Drawing.Point(485, 175);
            this.uGR10.Name = "uGR10";
            this.uGR10.Size = new System.Drawing.Size(41, 13);
            this.uGR10.TabIndex = 105;
            this.uGR10.Text = "label18";
            this.uGR10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR09
            // 
            this.uGR09.AutoSize = true;
            this.uGR09.Location = new System.Drawing.Point(437, 175);
            this.uGR09.Name = "uGR09";
            this.uGR09.Size = new System.Drawing.Size(35, 13);
            this.uGR09.TabIndex = 104;
            this.uGR09.Text = "label9";
            this.uGR09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR08
            // 
            this.uGR08.AutoSize = true;
            this.uGR08.Location = new System.Drawing.Point(389, 175);
            this.uGR08.Name = "uGR08";
            this.uGR08.Size = new System.Drawing.Size(35, 13);
            this.uGR08.TabIndex = 103;
            this.uGR08.Text = "label8";
            this.uGR08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR07
            // 
            this.uGR07.AutoSize = true;
            this.uGR07.Location = new System.Drawing.Point(341, 175);
            this.uGR07.Name = "uGR07";
            this.uGR07.Size = new System.Drawing.Size(35, 13);
            this.uGR07.TabIndex = 102;
            this.uGR07.Text = "label7";
            this.uGR07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR04
            // 
            this.uGR04.AutoSize = true;
            this.uGR04.Location = new System.Drawing.Point(203, 175);
            this.uGR04.Name = "uGR04";
            this.uGR04.Size = new System.Drawing.Size(35, 13);
            this.uGR04.TabIndex = 101;
            this.uGR04.Text = "label4";
            this.uGR04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR05
            // 
            this.uGR05.AutoSize = true;
            this.uGR05.Location = new System.Drawing.Point(248, 175);
            this.uGR05.Name = "uGR05";
            this.uGR05.Size = new System.Drawing.Size(35, 13);
            this.uGR05.TabIndex = 100;
            this.uGR05.Text = "label5";
            this.uGR05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR06
            // 
            this.uGR06.AutoSize = true;
            this.uGR06.Location = new System.Drawing.Point(293, 175);
            this.uGR06.Name = "uGR06";
            this.uGR06.Size = new System.Drawing.Size(35, 13);
            this.uGR06.TabIndex = 99;
            this.uGR06.Text = "label6";
            this.uGR06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR03
            // 
            this.uGR03.AutoSize = true;
            this.uGR03.Location = new System.Drawing.Point(163, 175);
            this.uGR03.Name = "uGR03";
            this.uGR03.Size = new System.Drawing.Size(35, 13);
            this.uGR03.TabIndex = 98;
            this.uGR03.Text = "label3";
            this.uGR03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR02
            // 
            this.uGR02.AutoSize = true;
            this.uGR02.Location = new System.Drawing.Point(118, 175);
            this.uGR02.Name = "uGR02";
            this.uGR02.Size = new System.Drawing.Size(35, 13);
            this.uGR02.TabIndex = 97;
            this.uGR02.Text = "label2";
            this.uGR02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // uGR01
            // 
            this.uGR01.AutoSize = true;
            this.uGR01.Location = new System.Drawing.Point(73, 175);
            this.uGR01.Name = "uGR01";
            this.uGR01.Size = new System.Drawing.Size(35, 13);
            this.uGR01.TabIndex = 96;
            this.uGR01.Text = "label1";
            this.uGR01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // GR18
            // 
            this.GR18.AutoSize = true;
            this.GR18.Location = new System.Drawing.Point(910, 222);
            this.GR18.Name = "GR18";
            this.GR18.Size = new System.Drawing.Size(41, 13);
            this.GR18.TabIndex = 52;
            this.GR18.Text = "label10";
            this.GR18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR18
            // 
            this.PR18.Location = new System.Drawing.Point(910, 264);
            this.PR18.MaxLength = 10;
            this.PR18.Name = "PR18";
            this.PR18.Size = new System.Drawing.Size(36, 20);
            this.PR18.TabIndex = 35;
            this.PR18.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME18
            // 
            this.ME18.Location = new System.Drawing.Point(910, 238);
            this.ME18.MaxLength = 7;
            this.ME18.Name = "ME18";
            this.ME18.Size = new System.Drawing.Size(36, 20);
            this.ME18.TabIndex = 17;
            this.ME18.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME18.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME18.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME18.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR17
            // 
            this.GR17.AutoSize = true;
            this.GR17.Location = new System.Drawing.Point(863, 222);
            this.GR17.Name = "GR17";
            this.GR17.Size = new System.Drawing.Size(41, 13);
            this.GR17.TabIndex = 49;
            this.GR17.Text = "label11";
            this.GR17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR17
            // 
            this.PR17.Location = new System.Drawing.Point(863, 264);
            this.PR17.MaxLength = 10;
            this.PR17.Name = "PR17";
            this.PR17.Size = new System.Drawing.Size(36, 20);
            this.PR17.TabIndex = 34;
            this.PR17.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME17
            // 
            this.ME17.Location = new System.Drawing.Point(863, 238);
            this.ME17.MaxLength = 7;
            this.ME17.Name = "ME17";
            this.ME17.Size = new System.Drawing.Size(36, 20);
            this.ME17.TabIndex = 16;
            this.ME17.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME17.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME17.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME17.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR16
            // 
            this.GR16.AutoSize = true;
            this.GR16.Location = new System.Drawing.Point(813, 222);
            this.GR16.Name = "GR16";
            this.GR16.Size = new System.Drawing.Size(41, 13);
            this.GR16.TabIndex = 46;
            this.GR16.Text = "label12";
            this.GR16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR16
            // 
            this.PR16.Location = new System.Drawing.Point(813, 264);
            this.PR16.MaxLength = 10;
            this.PR16.Name = "PR16";
            this.PR16.Size = new System.Drawing.Size(36, 20);
            this.PR16.TabIndex = 33;
            this.PR16.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME16
            // 
            this.ME16.Location = new System.Drawing.Point(813, 238);
            this.ME16.MaxLength = 7;
            this.ME16.Name = "ME16";
            this.ME16.Size = new System.Drawing.Size(36, 20);
            this.ME16.TabIndex = 15;
            this.ME16.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME16.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME16.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME16.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR13
            // 
            this.GR13.AutoSize = true;
            this.GR13.Location = new System.Drawing.Point(661, 222);
            this.GR13.Name = "GR13";
            this.GR13.Size = new System.Drawing.Size(41, 13);
            this.GR13.TabIndex = 43;
            this.GR13.Text = "label13";
            this.GR13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR13
            // 
            this.PR13.Location = new System.Drawing.Point(661, 264);
            this.PR13.MaxLength = 10;
            this.PR13.Name = "PR13";
            this.PR13.Size = new System.Drawing.Size(36, 20);
            this.PR13.TabIndex = 30;
            this.PR13.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME13
            // 
            this.ME13.Location = new System.Drawing.Point(661, 238);
            this.ME13.MaxLength = 7;
            this.ME13.Name = "ME13";
            this.ME13.Size = new System.Drawing.Size(36, 20);
            this.ME13.TabIndex = 12;
            this.ME13.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME13.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME13.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME13.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR14
            // 
            this.GR14.AutoSize = true;
            this.GR14.Location = new System.Drawing.Point(713, 222);
            this.GR14.Name = "GR14";
            this.GR14.Size = new System.Drawing.Size(41, 13);
            this.GR14.TabIndex = 40;
            this.GR14.Text = "label14";
            this.GR14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR14
            // 
            this.PR14.Location = new System.Drawing.Point(713, 264);
            this.PR14.MaxLength = 10;
            this.PR14.Name = "PR14";
            this.PR14.Size = new System.Drawing.Size(36, 20);
            this.PR14.TabIndex = 31;
            this.PR14.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME14
            // 
            this.ME14.Location = new System.Drawing.Point(713, 238);
            this.ME14.MaxLength = 7;
            this.ME14.Name = "ME14";
            this.ME14.Size = new System.Drawing.Size(36, 20);
            this.ME14.TabIndex = 13;
            this.ME14.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME14.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME14.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME14.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR15
            // 
            this.GR15.AutoSize = true;
            this.GR15.Location = new System.Drawing.Point(763, 222);
            this.GR15.Name = "GR15";
            this.GR15.Size = new System.Drawing.Size(41, 13);
            this.GR15.TabIndex = 37;
            this.GR15.Text = "label15";
            this.GR15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR15
            // 
            this.PR15.Location = new System.Drawing.Point(763, 264);
            this.PR15.MaxLength = 10;
            this.PR15.Name = "PR15";
            this.PR15.Size = new System.Drawing.Size(36, 20);
            this.PR15.TabIndex = 32;
            this.PR15.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME15
            // 
            this.ME15.Location = new System.Drawing.Point(763, 238);
            this.ME15.MaxLength = 7;
            this.ME15.Name = "ME15";
            this.ME15.Size = new System.Drawing.Size(36, 20);
            this.ME15.TabIndex = 14;
            this.ME15.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME15.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME15.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME15.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR12
            // 
            this.GR12.AutoSize = true;
            this.GR12.Location = new System.Drawing.Point(610, 222);
            this.GR12.Name = "GR12";
            this.GR12.Size = new System.Drawing.Size(41, 13);
            this.GR12.TabIndex = 34;
            this.GR12.Text = "label16";
            this.GR12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR12
            // 
            this.PR12.Location = new System.Drawing.Point(610, 264);
            this.PR12.MaxLength = 10;
            this.PR12.Name = "PR12";
            this.PR12.Size = new System.Drawing.Size(36, 20);
            this.PR12.TabIndex = 29;
            this.PR12.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME12
            // 
            this.ME12.Location = new System.Drawing.Point(610, 238);
            this.ME12.MaxLength = 7;
            this.ME12.Name = "ME12";
            this.ME12.Size = new System.Drawing.Size(36, 20);
            this.ME12.TabIndex = 11;
            this.ME12.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME12.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME12.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME12.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR11
            // 
            this.GR11.AutoSize = true;
            this.GR11.Location = new System.Drawing.Point(557, 222);
            this.GR11.Name = "GR11";
            this.GR11.Size = new System.Drawing.Size(41, 13);
            this.GR11.TabIndex = 31;
            this.GR11.Text = "label17";
            this.GR11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR11
            // 
            this.PR11.Location = new System.Drawing.Point(557, 264);
            this.PR11.MaxLength = 10;
            this.PR11.Name = "PR11";
            this.PR11.Size = new System.Drawing.Size(36, 20);
            this.PR11.TabIndex = 28;
            this.PR11.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME11
            // 
            this.ME11.Location = new System.Drawing.Point(557, 238);
            this.ME11.MaxLength = 7;
            this.ME11.Name = "ME11";
            this.ME11.Size = new System.Drawing.Size(36, 20);
            this.ME11.TabIndex = 10;
            this.ME11.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME11.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME11.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME11.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR10
            // 
            this.GR10.AutoSize = true;
            this.GR10.Location = new System.Drawing.Point(508, 222);
            this.GR10.Name = "GR10";
            this.GR10.Size = new System.Drawing.Size(41, 13);
            this.GR10.TabIndex = 28;
            this.GR10.Text = "label18";
            this.GR10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR10
            // 
            this.PR10.Location = new System.Drawing.Point(508, 264);
            this.PR10.MaxLength = 10;
            this.PR10.Name = "PR10";
            this.PR10.Size = new System.Drawing.Size(36, 20);
            this.PR10.TabIndex = 27;
            this.PR10.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME10
            // 
            this.ME10.Location = new System.Drawing.Point(508, 238);
            this.ME10.MaxLength = 7;
            this.ME10.Name = "ME10";
            this.ME10.Size = new System.Drawing.Size(36, 20);
            this.ME10.TabIndex = 9;
            this.ME10.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME10.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME10.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME10.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR09
            // 
            this.GR09.AutoSize = true;
            this.GR09.Location = new System.Drawing.Point(458, 222);
            this.GR09.Name = "GR09";
            this.GR09.Size = new System.Drawing.Size(35, 13);
            this.GR09.TabIndex = 25;
            this.GR09.Text = "label9";
            this.GR09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR09
            // 
            this.PR09.Location = new System.Drawing.Point(458, 264);
            this.PR09.MaxLength = 10;
            this.PR09.Name = "PR09";
            this.PR09.Size = new System.Drawing.Size(36, 20);
            this.PR09.TabIndex = 26;
            this.PR09.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME09
            // 
            this.ME09.Location = new System.Drawing.Point(458, 238);
            this.ME09.MaxLength = 7;
            this.ME09.Name = "ME09";
            this.ME09.Size = new System.Drawing.Size(36, 20);
            this.ME09.TabIndex = 8;
            this.ME09.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME09.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME09.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME09.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR08
            // 
            this.GR08.AutoSize = true;
            this.GR08.Location = new System.Drawing.Point(407, 222);
            this.GR08.Name = "GR08";
            this.GR08.Size = new System.Drawing.Size(35, 13);
            this.GR08.TabIndex = 22;
            this.GR08.Text = "label8";
            this.GR08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR08
            // 
            this.PR08.Location = new System.Drawing.Point(407, 264);
            this.PR08.MaxLength = 10;
            this.PR08.Name = "PR08";
            this.PR08.Size = new System.Drawing.Size(36, 20);
            this.PR08.TabIndex = 25;
            this.PR08.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME08
            // 
            this.ME08.Location = new System.Drawing.Point(407, 238);
            this.ME08.MaxLength = 7;
            this.ME08.Name = "ME08";
            this.ME08.Size = new System.Drawing.Size(36, 20);
            this.ME08.TabIndex = 7;
            this.ME08.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME08.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME08.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME08.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR07
            // 
            this.GR07.AutoSize = true;
            this.GR07.Location = new System.Drawing.Point(358, 222);
            this.GR07.Name = "GR07";
            this.GR07.Size = new System.Drawing.Size(35, 13);
            this.GR07.TabIndex = 19;
            this.GR07.Text = "label7";
            this.GR07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR07
            // 
            this.PR07.Location = new System.Drawing.Point(358, 264);
            this.PR07.MaxLength = 10;
            this.PR07.Name = "PR07";
            this.PR07.Size = new System.Drawing.Size(36, 20);
            this.PR07.TabIndex = 24;
            this.PR07.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME07
            // 
            this.ME07.Location = new System.Drawing.Point(358, 238);
            this.ME07.MaxLength = 7;
            this.ME07.Name = "ME07";
            this.ME07.Size = new System.Drawing.Size(36, 20);
            this.ME07.TabIndex = 6;
            this.ME07.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME07.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME07.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME07.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR04
            // 
            this.GR04.AutoSize = true;
            this.GR04.Location = new System.Drawing.Point(213, 222);
            this.GR04.Name = "GR04";
            this.GR04.Size = new System.Drawing.Size(35, 13);
            this.GR04.TabIndex = 16;
            this.GR04.Text = "label4";
            this.GR04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR04
            // 
            this.PR04.Location = new System.Drawing.Point(213, 264);
            this.PR04.MaxLength = 10;
            this.PR04.Name = "PR04";
            this.PR04.Size = new System.Drawing.Size(36, 20);
            this.PR04.TabIndex = 21;
            this.PR04.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME04
            // 
            this.ME04.Location = new System.Drawing.Point(213, 238);
            this.ME04.MaxLength = 7;
            this.ME04.Name = "ME04";
            this.ME04.Size = new System.Drawing.Size(36, 20);
            this.ME04.TabIndex = 3;
            this.ME04.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME04.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME04.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME04.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR05
            // 
            this.GR05.AutoSize = true;
            this.GR05.Location = new System.Drawing.Point(263, 222);
            this.GR05.Name = "GR05";
            this.GR05.Size = new System.Drawing.Size(35, 13);
            this.GR05.TabIndex = 13;
            this.GR05.Text = "label5";
            this.GR05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR05
            // 
            this.PR05.Location = new System.Drawing.Point(263, 264);
            this.PR05.MaxLength = 10;
            this.PR05.Name = "PR05";
            this.PR05.Size = new System.Drawing.Size(36, 20);
            this.PR05.TabIndex = 22;
            this.PR05.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME05
            // 
            this.ME05.Location = new System.Drawing.Point(263, 238);
            this.ME05.MaxLength = 7;
            this.ME05.Name = "ME05";
            this.ME05.Size = new System.Drawing.Size(36, 20);
            this.ME05.TabIndex = 4;
            this.ME05.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME05.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME05.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME05.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR06
            // 
            this.GR06.AutoSize = true;
            this.GR06.Location = new System.Drawing.Point(311, 222);
            this.GR06.Name = "GR06";
            this.GR06.Size = new System.Drawing.Size(35, 13);
            this.GR06.TabIndex = 10;
            this.GR06.Text = "label6";
            this.GR06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR06
            // 
            this.PR06.Location = new System.Drawing.Point(311, 264);
            this.PR06.MaxLength = 10;
            this.PR06.Name = "PR06";
            this.PR06.Size = new System.Drawing.Size(36, 20);
            this.PR06.TabIndex = 23;
            this.PR06.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME06
            // 
            this.ME06.Location = new System.Drawing.Point(311, 238);
            this.ME06.MaxLength = 7;
            this.ME06.Name = "ME06";
            this.ME06.Size = new System.Drawing.Size(36, 20);
            this.ME06.TabIndex = 5;
            this.ME06.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME06.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME06.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME06.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR03
            // 
            this.GR03.AutoSize = true;
            this.GR03.Location = new System.Drawing.Point(165, 222);
            this.GR03.Name = "GR03";
            this.GR03.Size = new System.Drawing.Size(35, 13);
            this.GR03.TabIndex = 7;
            this.GR03.Text = "label3";
            this.GR03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR03
            // 
            this.PR03.Location = new System.Drawing.Point(165, 264);
            this.PR03.MaxLength = 10;
            this.PR03.Name = "PR03";
            this.PR03.Size = new System.Drawing.Size(36, 20);
            this.PR03.TabIndex = 20;
            this.PR03.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME03
            // 
            this.ME03.Location = new System.Drawing.Point(165, 238);
            this.ME03.MaxLength = 7;
            this.ME03.Name = "ME03";
            this.ME03.Size = new System.Drawing.Size(36, 20);
            this.ME03.TabIndex = 2;
            this.ME03.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME03.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME03.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME03.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // GR02
            // 
            this.GR02.AutoSize = true;
            this.GR02.Location = new System.Drawing.Point(117, 222);
            this.GR02.Name = "GR02";
            this.GR02.Size = new System.Drawing.Size(35, 13);
            this.GR02.TabIndex = 4;
            this.GR02.Text = "GR02";
            this.GR02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PR02
            // 
            this.PR02.Location = new System.Drawing.Point(117, 264);
            this.PR02.MaxLength = 10;
            this.PR02.Name = "PR02";
            this.PR02.Size = new System.Drawing.Size(36, 20);
            this.PR02.TabIndex = 19;
            this.PR02.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // ME02
            // 
            this.ME02.Location = new System.Drawing.Point(117, 238);
            this.ME02.MaxLength = 7;
            this.ME02.Name = "ME02";
            this.ME02.Size = new System.Drawing.Size(36, 20);
            this.ME02.TabIndex = 1;
            this.ME02.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.ME02.DoubleClick += new System.EventHandler(this.ME_DoubleClick);
            this.ME02.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            this.ME02.Leave += new System.EventHandler(this.ME_KeyLeave);
            // 
            // button2
            // 
            this.button2.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.button2.Location = new System.Drawing.Point(870, 600);
            this.button2.Name = "button2";
            this.button2.Size = new System.Drawing.Size(88, 23);
            this.button2.TabIndex = 40;
            this.button2.Text = "Cancel";
            this.button2.UseVisualStyleBackColor = true;
            this.button2.Click += new System.EventHandler(this.button2_Click);
            // 
            // button1
            // 
            this.button1.Location = new System.Drawing.Point(776, 600);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(88, 23);
            this.button1.TabIndex = 39;
            this.button1.Text = "Ok";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // lblCurrency
            // 
            this.lblCurrency.AutoSize = true;
            this.lblCurrency.Location = new System.Drawing.Point(207, 472);
            this.lblCurrency.Name = "lblCurrency";
            this.lblCurrency.Size = new System.Drawing.Size(13, 13);
            this.lblCurrency.TabIndex = 65;
            this.lblCurrency.Text = "€";
            // 
            // txtEKPrice
            // 
            this.txtEKPrice.CaseSensitiveValidation = false;
            this.txtEKPrice.Location = new System.Drawing.Point(126, 468);
            this.txtEKPrice.MaxLength = 5;
            this.txtEKPrice.Name = "txtEKPrice";
            this.txtEKPrice.Size = new System.Drawing.Size(105, 20);
            this.txtEKPrice.TabIndex = 64;
            this.txtEKPrice.ValidationString = "0123456789,";
            this.txtEKPrice.TextChanged += new System.EventHandler(this.ME_TextChanged);
            // 
            // lblEKPrice
            // 
            this.lblEKPrice.AutoSize = true;
            this.lblEKPrice.Location = new System.Drawing.Point(12, 472);
            this.lblEKPrice.Name = "lblEKPrice";
            this.lblEKPrice.Size = new System.Drawing.Size(47, 13);
            this.lblEKPrice.TabIndex = 63;
            this.lblEKPrice.Text = "EK price";
            // 
            // dateTimePickerBis
            // 
            this.dateTimePickerBis.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dateTimePickerBis.Location = new System.Drawing.Point(126, 426);
            this.dateTimePickerBis.Name = "dateTimePickerBis";
            this.dateTimePickerBis.Size = new System.Drawing.Size(105, 20);
            this.dateTimePickerBis.TabIndex = 61;
            // 
            // dateTimePickerAb
            // 
            this.dateTimePickerAb.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dateTimePickerAb.Location = new System.Drawing.Point(126, 399);
            this.dateTimePickerAb.Name = "dateTimePickerAb";
            this.dateTimePickerAb.Size = new System.Drawing.Size(105, 20);
            this.dateTimePickerAb.TabIndex = 60;
            this.dateTimePickerAb.ValueChanged += new System.EventHandler(this.dateTimePickerAb_ValueChanged);
            // 
            // label21
            // 
            this.label21.AutoSize = true;
            this.label21.Location = new System.Drawing.Point(12, 403);
            this.label21.Name = "label21";
            this.label21.Size = new System.Drawing.Size(30, 13);
            this.label21.TabIndex = 59;
            this.label21.Text = "Date";
            // 
            // cbLfzKW
            // 
            this.cbLfzKW.DataSource = this.lieferkwSource;
            this.cbLfzKW.DisplayMember = "LieferKWText";
            this.cbLfzKW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbLfzKW.FormattingEnabled = true;
            this.cbLfzKW.Location = new System.Drawing.Point(126, 399);
            this.cbLfzKW.Name = "cbLfzKW";
            this.cbLfzKW.Size = new System.Drawing.Size(283, 21);
            this.cbLfzKW.TabIndex = 38;
            this.cbLfzKW.ValueMember = "LieferKW";
            // 
            // lieferkwSource
            // 
            this.lieferkwSource.DataMember = "LieferKW";
            this.lieferkwSource.DataSource = this.wincomeleoDataSet;
            // 
            // wincomeleoDataSet
            // 
            this.wincomeleoDataSet.DataSetName = "wincomeleoDataSet";
            this.wincomeleoDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // txtBemerkung
            // 
            this.txtBemerkung.Location = new System.Drawing.Point(126, 373);
            this.txtBemerkung.Name = "txtBemerkung";
            this.txtBemerkung.Size = new System.Drawing.Size(202, 20);
            this.txtBemerkung.TabIndex = 37;
            this.txtBemerkung.Tag = "KundeStrasse";
            // 
            // label20
            // 
            this.label20.AutoSize = true;
            this.label20.Location = new System.Drawing.Point(12, 377);
            this.label20.Name = "label20";
            this.label20.Size = new System.Drawing.Size(30, 13);
            this.label20.TabIndex = 56;
            this.label20.Text = "Note";
            // 
            // txtKundenartikel
            // 
            this.txtKundenartikel.Location = new System.Drawing.Point(126, 343);
            this.txtKundenartikel.MaxLength = 10;
            this.txtKundenartikel.Name = "txtKundenartikel";
            this.txtKundenartikel.Size = new System.Drawing.Size(202, 20);
            this.txtKundenartikel.TabIndex = 36;
            this.txtKundenartikel.Tag = "KundeStrasse";
            // 
            // label19
            // 
            this.label19.AutoSize = true;
            this.label19.Location = new System.Drawing.Point(12, 347);
            this.label19.Name = "label19";
            this.label19.Size = new System.Drawing.Size(60, 13);
            this.label19.TabIndex = 54;
            this.label19.Text = "Client order";
            // 
            // lblRabattarten
            // 
            this.lblRabattarten.AutoSize = true;
            this.lblRabattarten.Location = new System.Drawing.Point(13, 485);
            this.lblRabattarten.Name = "lblRabattarten";
            this.lblRabattarten.Size = new System.Drawing.Size(39, 13);
            this.lblRabattarten.TabIndex = 66;
            this.lblRabattarten.Text = "Rabatt";
            this.lblRabattarten.Visible = false;
            // 
            // checkBoxRabattArt01
            // 
            this.checkBoxRabattArt01.AutoSize = true;
            this.checkBoxRabattArt01.Checked = true;
            this.checkBoxRabattArt01.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxRabattArt01.Location = new System.Drawing.Point(16, 516);
            this.checkBoxRabattArt01.Name = "checkBoxRabattArt01";
            this.checkBoxRabattArt01.Size = new System.Drawing.Size(15, 14);
            this.checkBoxRabattArt01.TabIndex = 67;
            this.checkBoxRabattArt01.Visible = false;
            this.checkBoxRabattArt01.CheckStateChanged += new System.EventHandler(this.CheckBoxRabattArt_Click);
            // 
            // checkBoxRabattArt02
            // 
            this.checkBoxRabattArt02.AutoSize = true;
            this.checkBoxRabattArt02.Checked = true;
            this.checkBoxRabattArt02.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxRabattArt02.Location = new System.Drawing.Point(16, 542);
            this.checkBoxRabattArt02.Name = "checkBoxRabattArt02";
            this.checkBoxRabattArt02.Size = new System.Drawing.Size(15, 14);
            this.checkBoxRabattArt02.TabIndex = 68;
            this.checkBoxRabattArt02.Visible = false;
            this.checkBoxRabattArt02.CheckStateChanged += new System.EventHandler(this.CheckBoxRabattArt_Click);
            // 
            // checkBoxRabattArt03
            // 
            this.checkBoxRabattArt03.AutoSize = true;
            this.checkBoxRabattArt03.Checked = true;
            this.checkBoxRabattArt03.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxRabattArt03.Location = new System.Drawing.Point(16, 568);
            this.checkBoxRabattArt03.Name = "checkBoxRabattArt03";
            this.checkBoxRabattArt03.Size = new System.Drawing.Size(15, 14);
            this.checkBoxRabattArt03.TabIndex = 69;
            this.checkBoxRabattArt03.Visible = false;
            this.checkBoxRabattArt03.CheckStateChanged += new System.EventHandler(this.CheckBoxRabattArt_Click);
            // 
            // checkBoxRabattArt04
            // 
            this.checkBoxRabattArt04.AutoSize = true;
            this.checkBoxRabattArt04.Checked = true;
            this.checkBoxRabattArt04.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxRabattArt04.Location = new System.Drawing.Point(16, 594);
            this.checkBoxRabattArt04.Name = "checkBoxRabattArt04";
            this.checkBoxRabattArt04.Size = new System.Drawing.Size(15, 14);
            this.checkBoxRabattArt04.TabIndex = 70;
            this.checkBoxRabattArt04.Visible = false;
            this.checkBoxRabattArt04.CheckStateChanged += new System.EventHandler(this.CheckBoxRabattArt_Click);
            // 
            // checkBoxRabattArt05
            // 
            this.checkBoxRabattArt05.AutoSize = true;
            this.checkBoxRabattArt05.Checked = true;
            this.checkBoxRabattArt05.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxRabattArt05.Location = new System.Drawing.Point(16, 620);
            this.checkBoxRabattArt05.Name = "checkBoxRabattArt05";
            this.checkBoxRabattArt05.Size = new System.Drawing.Size(15, 14);
            this.checkBoxRabattArt05.TabIndex = 71;
            this.checkBoxRabattArt05.Visible = false;
            this.checkBoxRabattArt05.CheckStateChanged += new System.EventHandler(this.CheckBoxRabattArt_Click);
            // 
            // rabattArt01
            // 
            this.rabattArt01.AutoSize = true;
            this.rabattArt01.Location = new System.Drawing.Point(38, 516);
            this.rabattArt01.Name = "rabattArt01";
            this.rabattArt01.Size = new System.Drawing.Size(69, 13);
            this.rabattArt01.TabIndex = 72;
            this.rabattArt01.Text = "lblrabattArt01";
            this.rabattArt01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.rabattArt01.Visible = false;
            // 
            // rabattArt02
            // 
            this.rabattArt02.AutoSize = true;
            this.rabattArt02.Location = new System.Drawing.Point(38, 542);
            this.rabattArt02.Name = "rabattArt02";
            this.rabattArt02.Size = new System.Drawing.Size(69, 13);
            this.rabattArt02.TabIndex = 73;
            this.rabattArt02.Text = "lblrabattArt02";
            this.rabattArt02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.rabattArt02.Visible = false;
            // 
            // rabattArt03
            // 
            this.rabattArt03.AutoSize = true;
            this.rabattArt03.Location = new System.Drawing.Point(38, 568);
            this.rabattArt03.Name = "rabattArt03";
            this.rabattArt03.Size = new System.Drawing.Size(69, 13);
            this.rabattArt03.TabIndex = 74;
            this.rabattArt03.Text = "lblrabattArt03";
            this.rabattArt03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.rabattArt03.Visible = false;
            // 
            // rabattArt04
            // 
            this.rabattArt04.AutoSize = true;
            this.rabattArt04.Location = new System.Drawing.Point(38, 594);
            this.rabattArt04.Name = "rabattArt04";
            this.rabattArt04.Size = new System.Drawing.Size(69, 13);
            this.rabattArt04.TabIndex = 75;
            this.rabattArt04.Text = "lblrabattArt04";
            this.rabattArt04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.rabattArt04.Visible = false;
            // 
            // rabattArt05
            // 
            this.rabattArt05.AutoSize = true;
            this.rabattArt05.Location = new System.Drawing.Point(38, 620);
            this.rabattArt05.Name = "rabattArt05";
            this.rabattArt05.Size = new System.Drawing.Size(69, 13);
            this.rabattArt05.TabIndex = 76;
            this.rabattArt05.Text = "lblrabattArt05";
            this.rabattArt05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.rabattArt05.Visible = false;
            // 
            // rabattWert01
            // 
            this.rabattWert01.CaseSensitiveValidation = false;
            this.rabattWert01.Location = new System.Drawing.Point(167, 513);
            this.rabattWert01.MaxLength = 5;
            this.rabattWert01.Name = "rabattWert01";
            this.rabattWert01.Size = new System.Drawing.Size(54, 20);
            this.rabattWert01.TabIndex = 77;
            this.rabattWert01.ValidationString = "0123456789,";
            this.rabattWert01.Visible = false;
            this.rabattWert01.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.rabattWert01.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // rabattWert02
            // 
            this.rabattWert02.CaseSensitiveValidation = false;
            this.rabattWert02.Location = new System.Drawing.Point(167, 539);
            this.rabattWert02.Name = "rabattWert02";
            this.rabattWert02.Size = new System.Drawing.Size(54, 20);
            this.rabattWert02.TabIndex = 78;
            this.rabattWert02.ValidationString = "0123456789,";
            this.rabattWert02.Visible = false;
            this.rabattWert02.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.rabattWert02.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // rabattWert03
            // 
            this.rabattWert03.CaseSensitiveValidation = false;
            this.rabattWert03.Location = new System.Drawing.Point(167, 565);
            this.rabattWert03.Name = "rabattWert03";
            this.rabattWert03.Size = new System.Drawing.Size(54, 20);
            this.rabattWert03.TabIndex = 79;
            this.rabattWert03.ValidationString = "0123456789,";
            this.rabattWert03.Visible = false;
            this.rabattWert03.TextChanged += new System.EventHandler(this.ME_TextChanged);
            this.rabattWert03.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.ME_KeyPress);
            // 
            // rabattWert04
            // 
            this.rabattWert04.CaseSensitiveValidation = false;
            this.rabattWert04.Location = new System.Drawing.Point(167, 591);
            this.rabattWert04.Name = "rabattWert04";
            this.rabattWert04.Size = new System.Drawing.Size(54, 20);
            this.rabattWert04.TabIndex = 80;
            this.rabattWert04.ValidationString = "0123456789,";
            this.rabattWert04.Visible = false;
            this.rabattWert04.TextChanged += new System.EventHandler(this.rabattWert04_TextChanged);
            // 
            // rabattWert05
            // 
            this.rabattWert05.CaseSensitiveValidation = false;
            this.rabattWert05.Location = new System.Drawing.Point(167, 617);
            this.rabattWert05.Name = "rabattWert05";
            this.rabattWert05.Size = new System.Drawing.Size(54, 20);
            this.rabattWert05.TabIndex = 81;
            this.rabattWert05.ValidationString = "0123456789,";
            this.rabattWert05.Visible = false;
            this.rabattWert05.TextChanged += new System.EventHandler(this.rabattWert05_TextChanged);
            // 
            // rabattProzent01
            // 
            this.rabattProzent01.AutoSize = true;
            this.rabattProzent01.Location = new System.Drawing.Point(227, 516);
            this.rabattProzent01.Name = "rabattProzent01";
            this.rabattProzent01.Size = new System.Drawing.Size(15, 13);
            this.rabattProzent01.TabIndex = 82;
            this.rabattProzent01.Text = "%";
            this.rabattProzent01.Visible = false;
            // 
            // rabattProzent02
            // 
            this.rabattProzent02.AutoSize = true;
            this.rabattProzent02.Location = new System.Drawing.Point(227, 542);
            this.rabattProzent02.Name = "rabattProzent02";
            this.rabattProzent02.Size = new System.Drawing.Size(15, 13);
            this.rabattProzent02.TabIndex = 83;
            this.rabattProzent02.Text = "%";
            this.rabattProzent02.Visible = false;
            // 
            // rabattProzent03
            // 
            this.rabattProzent03.AutoSize = true;
            this.rabattProzent03.Location = new System.Drawing.Point(227, 568);
            this.rabattProzent03.Name = "rabattProzent03";
            this.rabattProzent03.Size = new System.Drawing.Size(15, 13);
            this.rabattProzent03.TabIndex = 84;
            this.rabattProzent03.Text = "%";
            this.rabattProzent03.Visible = false;
            // 
            // rabattProzent04
            // 
            this.rabattProzent04.AutoSize = true;
            this.rabattProzent04.Location = new System.Drawing.Point(227, 594);
            this.rabattProzent04.Name = "rabattProzent04";
            this.rabattProzent04.Size = new System.Drawing.Size(15, 13);
            this.rabattProzent04.TabIndex = 85;
            this.rabattProzent04.Text = "%";
            this.rabattProzent04.Visible = false;
            // 
            // rabattProzent05
            // 
            this.rabattProzent05.AutoSize = true;
            this.rabattProzent05.Location = new System.Drawing.Point(227, 620);
            this.rabattProzent05.Name = "rabattProzent05";
            this.rabattProzent05.Size = new System.Drawing.Size(15, 13);
            this.rabattProzent05.TabIndex = 86;
            this.rabattProzent05.Text = "%";
            this.rabattProzent05.Visible = false;
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.SystemColors.Info;
            this.panel2.Controls.Add(this.lblInfoZeile1);
            this.panel2.Controls.Add(this.lblInfoZeile2);
            this.panel2.Controls.Add(this.lblInfoZeile3);
            this.panel2.Controls.Add(this.lblInfoZeile4);
            this.panel2.Controls.Add(this.lblInfoZeile5);
            this.panel2.Controls.Add(this.picBoxPositionsDetail);
            this.panel2.Controls.Add(this.picBox2PositionsDetail);
            this.panel2.Location = new System.Drawing.Point(6, 19);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(959, 131);
            this.panel2.TabIndex = 114;
            // 
            // lblInfoZeile1
            // 
            this.lblInfoZeile1.AutoSize = true;
            this.lblInfoZeile1.Location = new System.Drawing.Point(257, 12);
            this.lblInfoZeile1.Name = "lblInfoZeile1";
            this.lblInfoZeile1.Size = new System.Drawing.Size(99, 13);
            this.lblInfoZeile1.TabIndex = 90;
            this.lblInfoZeile1.Text = "Artikelgruppe-Farbe";
            // 
            // lblInfoZeile2
            // 
            this.lblInfoZeile2.AutoSize = true;
            this.lblInfoZeile2.Location = new System.Drawing.Point(257, 35);
            this.lblInfoZeile2.Name = "lblInfoZeile2";
            this.lblInfoZeile2.Size = new System.Drawing.Size(75, 13);
            this.lblInfoZeile2.TabIndex = 91;
            this.lblInfoZeile2.Text = "Bezeichnung1";
            // 
            // lblInfoZeile3
            // 
            this.lblInfoZeile3.AutoSize = true;
            this.lblInfoZeile3.Location = new System.Drawing.Point(257, 58);
            this.lblInfoZeile3.Name = "lblInfoZeile3";
            this.lblInfoZeile3.Size = new System.Drawing.Size(75, 13);
            this.lblInfoZeile3.TabIndex = 92;
            this.lblInfoZeile3.Text = "Bezeichnung2";
            // 
            // lblInfoZeile4
            // 
            this.lblInfoZeile4.AutoSize = true;
            this.lblInfoZeile4.Location = new System.Drawing.Point(257, 81);
            this.lblInfoZeile4.Name = "lblInfoZeile4";
            this.lblInfoZeile4.Size = new System.Drawing.Size(75, 13);
            this.lblInfoZeile4.TabIndex = 93;
            this.lblInfoZeile4.Text = "Bezeichnung3";
            // 
            // lblInfoZeile5
            // 
            this.lblInfoZeile5.AutoSize = true;
            this.lblInfoZeile5.Location = new System.Drawing.Point(257, 104);
            this.lblInfoZeile5.Name = "lblInfoZeile5";
            this.lblInfoZeile5.Size = new System.Drawing.Size(75, 13);
            this.lblInfoZeile5.TabIndex = 94;
            this.lblInfoZeile5.Text = "Bezeichnung4";
            // 
            // picBoxPositionsDetail
            // 
            this.picBoxPositionsDetail.InitialImage = global::WinComeleo.Properties.Resources.zip_loader;
            this.picBoxPositionsDetail.Location = new System.Drawing.Point(19, 17);
            this.picBoxPositionsDetail.Name = "picBoxPositionsDetail";
            this.picBoxPositionsDetail.Size = new System.Drawing.Size(100, 100);
            this.picBoxPositionsDetail.TabIndex = 87;
            this.picBoxPositionsDetail.TabStop = false;
            // 
            // picBox2PositionsDetail
            // 
            this.picBox2PositionsDetail.Location = new System.Drawing.Point(128, 17);
            this.picBox2PositionsDetail.Name = "picBox2PositionsDetail";
            this.picBox2PositionsDetail.Size = new System.Drawing.Size(100, 100);
            this.picBox2PositionsDetail.TabIndex = 88;
            this.picBox2PositionsDetail.TabStop = false;
            this.picBox2PositionsDetail.Visible = false;
            // 
            // lblUberGR
            // 
            this.lblUberGR.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblUberGR.Location = new System.Drawing.Point(22, 175);
            this.lblUberGR.Name = "lblUberGR";
            this.lblUberGR.Size = new System.Drawing.Size(55, 61);
            this.lblUberGR.TabIndex = 95;
            this.lblUberGR.Text = "Typ";
            // 
            // lieferKWTableAdapter
            // 
            this.lieferKWTableAdapter.ClearBeforeFill = true;
            // 
            // LA18
            // 
            this.LA18.Location = new System.Drawing.Point(920, 301);
            this.LA18.Name = "LA18";
            this.LA18.Size = new System.Drawing.Size(49, 13);
            this.LA18.TabIndex = 70;
            this.LA18.Text = "LA18";
            this.LA18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA17
            // 
            this.LA17.Location = new System.Drawing.Point(871, 301);
            this.LA17.Name = "LA17";
            this.LA17.Size = new System.Drawing.Size(49, 13);
            this.LA17.TabIndex = 69;
            this.LA17.Text = "LA17";
            this.LA17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA16
            // 
            this.LA16.Location = new System.Drawing.Point(821, 301);
            this.LA16.Name = "LA16";
            this.LA16.Size = new System.Drawing.Size(49, 13);
            this.LA16.TabIndex = 68;
            this.LA16.Text = "LA16";
            this.LA16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA13
            // 
            this.LA13.Location = new System.Drawing.Point(669, 301);
            this.LA13.Name = "LA13";
            this.LA13.Size = new System.Drawing.Size(49, 13);
            this.LA13.TabIndex = 67;
            this.LA13.Text = "LA13";
            this.LA13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA14
            // 
            this.LA14.Location = new System.Drawing.Point(721, 301);
            this.LA14.Name = "LA14";
            this.LA14.Size = new System.Drawing.Size(49, 13);
            this.LA14.TabIndex = 66;
            this.LA14.Text = "LA14";
            this.LA14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA15
            // 
            this.LA15.Location = new System.Drawing.Point(771, 301);
            this.LA15.Name = "LA15";
            this.LA15.Size = new System.Drawing.Size(49, 13);
            this.LA15.TabIndex = 65;
            this.LA15.Text = "LA15";
            this.LA15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA12
            // 
            this.LA12.Location = new System.Drawing.Point(618, 301);
            this.LA12.Name = "LA12";
            this.LA12.Size = new System.Drawing.Size(49, 13);
            this.LA12.TabIndex = 64;
            this.LA12.Text = "LA12";
            this.LA12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA11
            // 
            this.LA11.Location = new System.Drawing.Point(565, 301);
            this.LA11.Name = "LA11";
            this.LA11.Size = new System.Drawing.Size(49, 13);
            this.LA11.TabIndex = 63;
            this.LA11.Text = "LA11";
            this.LA11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA10
            // 
            this.LA10.Location = new System.Drawing.Point(516, 301);
            this.LA10.Name = "LA10";
            this.LA10.Size = new System.Drawing.Size(49, 13);
            this.LA10.TabIndex = 62;
            this.LA10.Text = "LA10";
            this.LA10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA09
            // 
            this.LA09.Location = new System.Drawing.Point(466, 301);
            this.LA09.Name = "LA09";
            this.LA09.Size = new System.Drawing.Size(49, 13);
            this.LA09.TabIndex = 61;
            this.LA09.Text = "LA09";
            this.LA09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA08
            // 
            this.LA08.Location = new System.Drawing.Point(415, 301);
            this.LA08.Name = "LA08";
            this.LA08.Size = new System.Drawing.Size(49, 13);
            this.LA08.TabIndex = 60;
            this.LA08.Text = "LA08";
            this.LA08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA07
            // 
            this.LA07.Location = new System.Drawing.Point(366, 301);
            this.LA07.Name = "LA07";
            this.LA07.Size = new System.Drawing.Size(49, 13);
            this.LA07.TabIndex = 59;
            this.LA07.Text = "LA07";
            this.LA07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA04
            // 
            this.LA04.Location = new System.Drawing.Point(220, 301);
            this.LA04.Name = "LA04";
            this.LA04.Size = new System.Drawing.Size(49, 13);
            this.LA04.TabIndex = 58;
            this.LA04.Text = "LA04";
            this.LA04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA05
            // 
            this.LA05.Location = new System.Drawing.Point(270, 301);
            this.LA05.Name = "LA05";
            this.LA05.Size = new System.Drawing.Size(49, 13);
            this.LA05.TabIndex = 57;
            this.LA05.Text = "LA05";
            this.LA05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA06
            // 
            this.LA06.Location = new System.Drawing.Point(319, 301);
            this.LA06.Name = "LA06";
            this.LA06.Size = new System.Drawing.Size(49, 13);
            this.LA06.TabIndex = 56;
            this.LA06.Text = "LA06";
            this.LA06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA03
            // 
            this.LA03.Location = new System.Drawing.Point(171, 301);
            this.LA03.Name = "LA03";
            this.LA03.Size = new System.Drawing.Size(49, 13);
            this.LA03.TabIndex = 55;
            this.LA03.Text = "LA03";
            this.LA03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA02
            // 
            this.LA02.Location = new System.Drawing.Point(123, 301);
            this.LA02.Name = "LA02";
            this.LA02.Size = new System.Drawing.Size(49, 13);
            this.LA02.TabIndex = 54;
            this.LA02.Text = "LA02";
            this.LA02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // LA01
            // 
            this.LA01.Location = new System.Drawing.Point(73, 301);
            this.LA01.Name = "LA01";
            this.LA01.Size = new System.Drawing.Size(49, 13);
            this.LA01.TabIndex = 53;
            this.LA01.Text = "LA01";
            this.LA01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // PositionForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoSize = true;
            this.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange;
            this.CancelButton = this.button2;
            this.ClientSize = new System.Drawing.Size(989, 681);
            this.Controls.Add(this.LA01);
            this.Controls.Add(this.LA18);
            this.Controls.Add(this.LA17);
            this.Controls.Add(this.LA16);
            this.Controls.Add(this.LA13);
            this.Controls.Add(this.LA14);
            this.Controls.Add(this.LA15);
            this.Controls.Add(this.LA12);
            this.Controls.Add(this.LA11);
            this.Controls.Add(this.LA10);
            this.Controls.Add(this.LA09);
            this.Controls.Add(this.LA08);
            this.Controls.Add(this.LA07);
            this.Controls.Add(this.LA04);
            this.Controls.Add(this.LA05);
            this.Controls.Add(this.LA06);
            this.Controls.Add(this.LA03);
            this.Controls.Add(this.LA02);
            this.Controls.Add(this.groupBox1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "PositionForm";
            this.Text = "Positions";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.PositionForm_FormClosing);
            this.Load += new System.EventHandler(this.PositionForm_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.PositionForm_KeyDown);
            this.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.PositionForm_KeyPress);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lieferkwSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.wincomeleoDataSet)).EndInit();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picBoxPositionsDetail)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picBox2PositionsDetail)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
