namespace WinComeleo
{
    partial class AuftragsForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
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
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            this.auftraegeBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.cSDataSetV2 = new CSDataSetV2();
            this.gbTotals = new System.Windows.Forms.GroupBox();
            this.labelTotalPriceMitKundenRabatt = new System.Windows.Forms.Label();
            this.btnPrint = new System.Windows.Forms.Button();
            this.panColorSizes = new System.Windows.Forms.Panel();
            this.grColorSizes = new System.Windows.Forms.DataGridView();
            this.lblRabattAmount = new System.Windows.Forms.Label();
            this.lblRabatt = new System.Windows.Forms.Label();
            this.tvTotals = new System.Windows.Forms.TreeView();
            this.lblTotalPrice = new System.Windows.Forms.Label();
            this.lblTotalPieces = new System.Windows.Forms.Label();
            this.chkFilter3 = new System.Windows.Forms.CheckBox();
            this.chkFilter2 = new System.Windows.Forms.CheckBox();
            this.chkFilter1 = new System.Windows.Forms.CheckBox();
            this.lblCustomer = new System.Windows.Forms.Label();
            this.btnOfflinePrint = new System.Windows.Forms.Button();
            this.mainPanel = new System.Windows.Forms.Panel();
            this.wcDataGridView1 = new WinComeleo.Components.WCDataGridView();
            this.auftragsIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.mandantIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.mandantTextDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.benutzerIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.benutzerVollNameDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.vertreterIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.vertreterVollNameDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragsdatumDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragsartIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragsartTextDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragLagerIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragLagerTextDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.saisonDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundenauftragDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.valutaDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.terminAbDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.terminBisDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.nichtLiefernVorDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.signaturDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.provisionDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.versandartIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.versandartTextDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.bemerkungDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kopfTextIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kopfTextDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragsText01DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragsText02DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragsText03DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragsText04DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.auftragsText05DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.statusIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.statusTextDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.produktbereichIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.produktbereichTextDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundenIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundePreislisteDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeWaehrungDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeRabattDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeName1DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeName2DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeName3DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeStrasseDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundePLZDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeOrtDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeLaendercodeDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeLandDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeTelefonDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeMobilDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeTelefaxDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeEmailDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeUstIDDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeZahlungsbedingung1DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeZahlungsbedingung2DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeZahlungsbedingung3DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kundeBemerkungDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.rechnungName1DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.rechnungName2DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.rechnungStrasseDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.rechnungPLZDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.rechnungOrtDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.rechnungLandDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.rechnungBemerkungDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.lieferName1DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.lieferName2DataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.lieferStrasseDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.lieferPLZDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.lieferOrtDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.lieferLandDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.lieferBemerkungDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kopfterminDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.kopfterminTextDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.valutadatumDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.btnOrderDetails = new System.Windows.Forms.Button();
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
            this.toolStripStatusLabel2 = new System.Windows.Forms.ToolStripStatusLabel();
            ((System.ComponentModel.ISupportInitialize)(this.auftraegeBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cSDataSetV2)).BeginInit();
            this.gbTotals.SuspendLayout();
            this.panColorSizes.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grColorSizes)).BeginInit();
            this.mainPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.wcDataGridView1)).BeginInit();
            this.statusStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // auftraegeBindingSource
            // 
            this.auftraegeBindingSource.DataMember = "Auftraege";
            this.auftraegeBindingSource.DataSource = this.cSDataSetV2;
            // 
            // cSDataSetV2
            // 
            this.cSDataSetV2.DataSetName = "CSDataSetV2";
            this.cSDataSetV2.Locale = new System.Globalization.CultureInfo("en-US");
            this.cSDataSetV2.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // gbTotals
            // 
            this.gbTotals.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.gbTotals.Controls.Add(this.labelTotalPriceMitKundenRabatt);
            this.gbTotals.Controls.Add(this.btnPrint);
            this.gbTotals.Controls.Add(this.panColorSizes);
            this.gbTotals.Controls.Add(this.lblRabattAmount);
            this.gbTotals.Controls.Add(this.lblRabatt);
            this.gbTotals.Controls.Add(this.tvTotals);
            this.gbTotals.Controls.Add(this.lblTotalPrice);
            this.gbTotals.Controls.Add(this.lblTotalPieces);
            this.gbTotals.Controls.Add(this.chkFilter3);
            this.gbTotals.Controls.Add(this.chkFilter2);
            this.gbTotals.Controls.Add(this.chkFilter1);
            this.gbTotals.Controls.Add(this.lblCustomer);
            this.gbTotals.Location = new System.Drawing.Point(8, 6);
            this.gbTotals.Name = "gbTotals";
            this.gbTotals.Size = new System.Drawing.Size(998, 216);
            this.gbTotals.TabIndex = 1;
            this.gbTotals.TabStop = false;
            this.gbTotals.Tag = "487";
            this.gbTotals.Text = "Order totals";
            // 
            // labelTotalPriceMitKundenRabatt
            // 
            this.labelTotalPriceMitKundenRabatt.BackColor = System.Drawing.Color.White;
            this.labelTotalPriceMitKundenRabatt.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.labelTotalPriceMitKundenRabatt.ForeColor = System.Drawing.Color.Red;
            this.labelTotalPriceMitKundenRabatt.Location = new System.Drawing.Point(815, 18);
            this.labelTotalPriceMitKundenRabatt.Name = "labelTotalPriceMitKundenRabatt";
            this.labelTotalPriceMitKundenRabatt.Size = new System.Drawing.Size(115, 20);
            this.labelTotalPriceMitKundenRabatt.TabIndex = 20;
            this.labelTotalPriceMitKundenRabatt.Text = "0 €";
            this.labelTotalPriceMitKundenRabatt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnPrint
            // 
            this.btnPrint.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnPrint.Location = new System.Drawing.Point(875, 105);
            this.btnPrint.Name = "btnPrint";
            this.btnPrint.Size = new System.Drawing.Size(98, 23);
            this.btnPrint.TabIndex = 18;
            this.btnPrint.Text = "Print";
            this.btnPrint.UseVisualStyleBackColor = true;
            this.btnPrint.Click += new System.EventHandler(this.btnPrint_Click);
            // 
            // panColorSizes
            // 
            this.panColorSizes.Controls.Add(this.grColorSizes);
            this.panColorSizes.Location = new System.Drawing.Point(164, 91);
            this.panColorSizes.Name = "panColorSizes";
            this.panColorSizes.Size = new System.Drawing.Size(670, 35);
            this.panColorSizes.TabIndex = 17;
            this.panColorSizes.Visible = false;
            // 
            // grColorSizes
            // 
            this.grColorSizes.AllowUserToAddRows = false;
            this.grColorSizes.AllowUserToDeleteRows = false;
            this.grColorSizes.AllowUserToResizeColumns = false;
            this.grColorSizes.AllowUserToResizeRows = false;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.grColorSizes.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.grColorSizes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.grColorSizes.ColumnHeadersVisible = false;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.grColorSizes.DefaultCellStyle = dataGridViewCellStyle2;
            this.grColorSizes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grColorSizes.Location = new System.Drawing.Point(0, 0);
            this.grColorSizes.Name = "grColorSizes";
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.grColorSizes.RowHeadersDefaultCellStyle = dataGridViewCellStyle3;
            this.grColorSizes.RowHeadersVisible = false;
            this.grColorSizes.RowTemplate.ReadOnly = true;
            this.grColorSizes.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.grColorSizes.Size = new System.Drawing.Size(670, 35);
            this.grColorSizes.TabIndex = 0;
            // 
            // lblRabattAmount
            // 
            this.lblRabattAmount.BackColor = System.Drawing.Color.White;
            this.lblRabattAmount.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblRabattAmount.ForeColor = System.Drawing.Color.Black;
            this.lblRabattAmount.Location = new System.Drawing.Point(696, 18);
            this.lblRabattAmount.Name = "lblRabattAmount";
            this.lblRabattAmount.Size = new System.Drawing.Size(115, 20);
            this.lblRabattAmount.TabIndex = 9;
            this.lblRabattAmount.Text = "0 %";
            this.lblRabattAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblRabatt
            // 
            this.lblRabatt.BackColor = System.Drawing.Color.White;
            this.lblRabatt.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblRabatt.ForeColor = System.Drawing.Color.Black;
            this.lblRabatt.Location = new System.Drawing.Point(577, 18);
            this.lblRabatt.Name = "lblRabatt";
            this.lblRabatt.Size = new System.Drawing.Size(115, 20);
            this.lblRabatt.TabIndex = 8;
            this.lblRabatt.Text = "0 %";
            this.lblRabatt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // tvTotals
            // 
            this.tvTotals.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.tvTotals.Location = new System.Drawing.Point(6, 42);
            this.tvTotals.Name = "tvTotals";
            this.tvTotals.Size = new System.Drawing.Size(863, 161);
            this.tvTotals.TabIndex = 7;
            this.tvTotals.NodeMouseClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.tvTotals_NodeMouseClick);
            this.tvTotals.Click += new System.EventHandler(this.tvTotals_Click);
            // 
            // lblTotalPrice
            // 
            this.lblTotalPrice.BackColor = System.Drawing.Color.White;
            this.lblTotalPrice.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblTotalPrice.ForeColor = System.Drawing.Color.Red;
            this.lblTotalPrice.Location = new System.Drawing.Point(458, 18);
            this.lblTotalPrice.Name = "lblTotalPrice";
            this.lblTotalPrice.Size = new System.Drawing.Size(115, 20);
            this.lblTotalPrice.TabIndex = 6;
            this.lblTotalPrice.Text = "0 €";
            this.lblTotalPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTotalPieces
            // 
            this.lblTotalPieces.BackColor = System.Drawing.Color.White;
            this.lblTotalPieces.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblTotalPieces.ForeColor = System.Drawing.Color.Red;
            this.lblTotalPieces.Location = new System.Drawing.Point(339, 18);
            this.lblTotalPieces.Name = "lblTotalPieces";
            this.lblTotalPieces.Size = new System.Drawing.Size(115, 20);
            this.lblTotalPieces.TabIndex = 5;
            this.lblTotalPieces.Text = "0 pcs";
            this.lblTotalPieces.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // chkFilter3
            // 
            this.chkFilter3.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkFilter3.Location = new System.Drawing.Point(875, 82);
            this.chkFilter3.Name = "chkFilter3";
            this.chkFilter3.Size = new System.Drawing.Size(117, 17);
            this.chkFilter3.TabIndex = 4;
            this.chkFilter3.Text = "Level 3";
            this.chkFilter3.UseVisualStyleBackColor = true;
            this.chkFilter3.CheckedChanged += new System.EventHandler(this.chkFilter3_CheckedChanged);
            // 
            // chkFilter2
            // 
            this.chkFilter2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkFilter2.Location = new System.Drawing.Point(875, 61);
            this.chkFilter2.Name = "chkFilter2";
            this.chkFilter2.Size = new System.Drawing.Size(117, 17);
            this.chkFilter2.TabIndex = 3;
            this.chkFilter2.Text = "Level 2";
            this.chkFilter2.UseVisualStyleBackColor = true;
            this.chkFilter2.CheckedChanged += new System.EventHandler(this.chkFilter2_CheckedChanged);
            // 
            // chkFilter1
            // 
            this.chkFilter1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.chkFilter1.Location = new System.Drawing.Point(875, 42);
            this.chkFilter1.Name = "chkFilter1";
            this.chkFilter1.Size = new System.Drawing.Size(117, 17);
            this.chkFilter1.TabIndex = 2;
            this.chkFilter1.Text = "Level 1";
            this.chkFilter1.UseVisualStyleBackColor = true;
            this.chkFilter1.CheckedChanged += new System.EventHandler(this.chkFilter1_CheckedChanged);
            // 
            // lblCustomer
            // 
            this.lblCustomer.BackColor = System.Drawing.Color.White;
            this.lblCustomer.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.lblCustomer.Location = new System.Drawing.Point(6, 18);
            this.lblCustomer.Name = "lblCustomer";
            this.lblCustomer.Size = new System.Drawing.Size(328, 20);
            this.lblCustomer.TabIndex = 1;
            this.lblCustomer.Text = "Order";
            this.lblCustomer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnOfflinePrint
            // 
            this.btnOfflinePrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnOfflinePrint.Location = new System.Drawing.Point(1, 3);
            this.btnOfflinePrint.Name = "btnOfflinePrint";
            this.btnOfflinePrint.Size = new System.Drawing.Size(110, 23);
            this.btnOfflinePrint.TabIndex = 19;
            this.btnOfflinePrint.Text = "Offline Print";
            this.btnOfflinePrint.UseVisualStyleBackColor = true;
            this.btnOfflinePrint.Click += new System.EventHandler(this.btnOfflinePrint_Click);
            // 
            // mainPanel
            // 
            this.mainPanel.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.mainPanel.Controls.Add(this.gbTotals);
            this.mainPanel.Location = new System.Drawing.Point(0, 396);
            this.mainPanel.Name = "mainPanel";
            this.mainPanel.Size = new System.Drawing.Size(1015, 231);
            this.mainPanel.TabIndex = 2;
            // 
            // wcDataGridView1
            // 
            this.wcDataGridView1.AllowUserToAddRows = false;
            this.wcDataGridView1.AllowUserToDeleteRows = false;
            this.wcDataGridView1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.wcDataGridView1.AutoGenerateColumns = false;
            this.wcDataGridView1.CanDelete = true;
            this.wcDataGridView1.CanInsert = true;
            this.wcDataGridView1.CanInsertPos = true;
            this.wcDataGridView1.CanModify = true;
            this.wcDataGridView1.CanUpload = true;
            this.wcDataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.wcDataGridView1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.auftragsIDDataGridViewTextBoxColumn,
            this.mandantIDDataGridViewTextBoxColumn,
            this.mandantTextDataGridViewTextBoxColumn,
            this.benutzerIDDataGridViewTextBoxColumn,
            this.benutzerVollNameDataGridViewTextBoxColumn,
            this.vertreterIDDataGridViewTextBoxColumn,
            this.vertreterVollNameDataGridViewTextBoxColumn,
            this.auftragsdatumDataGridViewTextBoxColumn,
            this.auftragsartIDDataGridViewTextBoxColumn,
            this.auftragsartTextDataGridViewTextBoxColumn,
            this.auftragLagerIDDataGridViewTextBoxColumn,
            this.auftragLagerTextDataGridViewTextBoxColumn,
            this.saisonDataGridViewTextBoxColumn,
            this.kundenauftragDataGridViewTextBoxColumn,
            this.valutaDataGridViewTextBoxColumn,
            this.terminAbDataGridViewTextBoxColumn,
            this.terminBisDataGridViewTextBoxColumn,
            this.nichtLiefernVorDataGridViewTextBoxColumn,
            this.signaturDataGridViewTextBoxColumn,
            this.provisionDataGridViewTextBoxColumn,
            this.versandartIDDataGridViewTextBoxColumn,
            this.versandartTextDataGridViewTextBoxColumn,
            this.bemerkungDataGridViewTextBoxColumn,
            this.kopfTextIDDataGridViewTextBoxColumn,
            this.kopfTextDataGridViewTextBoxColumn,
            this.auftragsText01DataGridViewTextBoxColumn,
            this.auftragsText02DataGridViewTextBoxColumn,
            this.auftragsText03DataGridViewTextBoxColumn,
            this.auftragsText04DataGridViewTextBoxColumn,
            this.auftragsText05DataGridViewTextBoxColumn,
            this.statusIDDataGridViewTextBoxColumn,
            this.statusTextDataGridViewTextBoxColumn,
            this.produktbereichIDDataGridViewTextBoxColumn,
            this.produktbereichTextDataGridViewTextBoxColumn,
            this.kundenIDDataGridViewTextBoxColumn,
            this.kundePreislisteDataGridViewTextBoxColumn,
            this.kundeWaehrungDataGridViewTextBoxColumn,
            this.kundeRabattDataGridViewTextBoxColumn,
            this.kundeName1DataGridViewTextBoxColumn,
            this.kundeName2DataGridViewTextBoxColumn,
            this.kundeName3DataGridViewTextBoxColumn,
            this.kundeStrasseDataGridViewTextBoxColumn,
            this.kundePLZDataGridViewTextBoxColumn,
            this.kundeOrtDataGridViewTextBoxColumn,
            this.kundeLaendercodeDataGridViewTextBoxColumn,
            this.kundeLandDataGridViewTextBoxColumn,
            this.kundeTelefonDataGridViewTextBoxColumn,
            this.kundeMobilDataGridViewTextBoxColumn,
            this.kundeTelefaxDataGridViewTextBoxColumn,
            this.kundeEmailDataGridViewTextBoxColumn,
            this.kundeUstIDDataGridViewTextBoxColumn,
            this.kundeZahlungsbedingung1DataGridViewTextBoxColumn,
            this.kundeZahlungsbedingung2DataGridViewTextBoxColumn,
            this.kundeZahlungsbedingung3DataGridViewTextBoxColumn,
            this.kundeBemerkungDataGridViewTextBoxColumn,
            this.rechnungName1DataGridViewTextBoxColumn,
            this.rechnungName2DataGridViewTextBoxColumn,
            this.rechnungStrasseDataGridViewTextBoxColumn,
            this.rechnungPLZDataGridViewTextBoxColumn,
            this.rechnungOrtDataGridViewTextBoxColumn,
            this.rechnungLandDataGridViewTextBoxColumn,
            this.rechnungBemerkungDataGridViewTextBoxColumn,
            this.lieferName1DataGridViewTextBoxColumn,
            this.lieferName2DataGridViewTextBoxColumn,
            this.lieferStrasseDataGridViewTextBoxColumn,
            this.lieferPLZDataGridViewTextBoxColumn,
            this.lieferOrtDataGridViewTextBoxColumn,
            this.lieferLandDataGridViewTextBoxColumn,
            this.lieferBemerkungDataGridViewTextBoxColumn,
            this.kopfterminDataGridViewTextBoxColumn,
            this.kopfterminTextDataGridViewTextBoxColumn,
            this.valutadatumDataGridViewTextBoxColumn});
            this.wcDataGridView1.DataSource = this.auftraegeBindingSource;
            this.wcDataGridView1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.wcDataGridView1.Location = new System.Drawing.Point(0, 32);
            this.wcDataGridView1.Name = "wcDataGridView1";
            this.wcDataGridView1.ReadOnly = true;
            this.wcDataGridView1.RowHeadersVisible = false;
            this.wcDataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.wcDataGridView1.Size = new System.Drawing.Size(1015, 358);
            this.wcDataGridView1.TabIndex = 0;
            this.wcDataGridView1.DoSelectRow += new System.EventHandler(this.wcDataGridView1_DoSelectRow);
            this.wcDataGridView1.DoInsertRow += new System.EventHandler(this.wcDataGridView1_DoInsertRow);
            this.wcDataGridView1.DoDeleteRow += new System.EventHandler(this.wcDataGridView1_DoDeleteRow);
            this.wcDataGridView1.DoSelectAllRow += new System.EventHandler(this.wcDataGridView1_DoSelectAllRow);
            this.wcDataGridView1.DoModifyRow += new System.EventHandler(this.wcDataGridView1_DoModifyRow);
            this.wcDataGridView1.DoUploadRow += new System.EventHandler(this.wcDataGridView1_DoUploadRow);
            this.wcDataGridView1.DoCopyRow += new System.EventHandler(this.wcDataGridView1_DoCopyRow);
            this.wcDataGridView1.DoPasteRow += new System.EventHandler(this.wcDataGridView1_DoPasteRow);
            this.wcDataGridView1.RowEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.wcDataGridView1_RowEnter);
            this.wcDataGridView1.RowLeave += new System.Windows.Forms.DataGridViewCellEventHandler(this.wcDataGridView1_RowLeave);
            this.wcDataGridView1.SelectionChanged += new System.EventHandler(this.wcDataGridView1_SelectionChanged);
            // 
            // auftragsIDDataGridViewTextBoxColumn
            // 
            this.auftragsIDDataGridViewTextBoxColumn.DataPropertyName = "AuftragsID";
            this.auftragsIDDataGridViewTextBoxColumn.HeaderText = "AuftragsID";
            this.auftragsIDDataGridViewTextBoxColumn.Name = "auftragsIDDataGridViewTextBoxColumn";
            this.auftragsIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragsIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // mandantIDDataGridViewTextBoxColumn
            // 
            this.mandantIDDataGridViewTextBoxColumn.DataPropertyName = "MandantID";
            this.mandantIDDataGridViewTextBoxColumn.HeaderText = "MandantID";
            this.mandantIDDataGridViewTextBoxColumn.Name = "mandantIDDataGridViewTextBoxColumn";
            this.mandantIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.mandantIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // mandantTextDataGridViewTextBoxColumn
            // 
            this.mandantTextDataGridViewTextBoxColumn.DataPropertyName = "MandantText";
            this.mandantTextDataGridViewTextBoxColumn.HeaderText = "MandantText";
            this.mandantTextDataGridViewTextBoxColumn.Name = "mandantTextDataGridViewTextBoxColumn";
            this.mandantTextDataGridViewTextBoxColumn.ReadOnly = true;
            this.mandantTextDataGridViewTextBoxColumn.Visible = false;
            // 
            // benutzerIDDataGridViewTextBoxColumn
            // 
            this.benutzerIDDataGridViewTextBoxColumn.DataPropertyName = "BenutzerID";
            this.benutzerIDDataGridViewTextBoxColumn.HeaderText = "BenutzerID";
            this.benutzerIDDataGridViewTextBoxColumn.Name = "benutzerIDDataGridViewTextBoxColumn";
            this.benutzerIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.benutzerIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // benutzerVollNameDataGridViewTextBoxColumn
            // 
            this.benutzerVollNameDataGridViewTextBoxColumn.DataPropertyName = "BenutzerVollName";
            this.benutzerVollNameDataGridViewTextBoxColumn.HeaderText = "BenutzerVollName";
            this.benutzerVollNameDataGridViewTextBoxColumn.Name = "benutzerVollNameDataGridViewTextBoxColumn";
            this.benutzerVollNameDataGridViewTextBoxColumn.ReadOnly = true;
            this.benutzerVollNameDataGridViewTextBoxColumn.Visible = false;
            // 
            // vertreterIDDataGridViewTextBoxColumn
            // 
            this.vertreterIDDataGridViewTextBoxColumn.DataPropertyName = "VertreterID";
            this.vertreterIDDataGridViewTextBoxColumn.HeaderText = "VertreterID";
            this.vertreterIDDataGridViewTextBoxColumn.Name = "vertreterIDDataGridViewTextBoxColumn";
            this.vertreterIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.vertreterIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // vertreterVollNameDataGridViewTextBoxColumn
            // 
            this.vertreterVollNameDataGridViewTextBoxColumn.DataPropertyName = "VertreterVollName";
            this.vertreterVollNameDataGridViewTextBoxColumn.HeaderText = "VertreterVollName";
            this.vertreterVollNameDataGridViewTextBoxColumn.Name = "vertreterVollNameDataGridViewTextBoxColumn";
            this.vertreterVollNameDataGridViewTextBoxColumn.ReadOnly = true;
            this.vertreterVollNameDataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragsdatumDataGridViewTextBoxColumn
            // 
            this.auftragsdatumDataGridViewTextBoxColumn.DataPropertyName = "Auftragsdatum";
            this.auftragsdatumDataGridViewTextBoxColumn.HeaderText = "Auftragsdatum";
            this.auftragsdatumDataGridViewTextBoxColumn.Name = "auftragsdatumDataGridViewTextBoxColumn";
            this.auftragsdatumDataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragsdatumDataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragsartIDDataGridViewTextBoxColumn
            // 
            this.auftragsartIDDataGridViewTextBoxColumn.DataPropertyName = "AuftragsartID";
            this.auftragsartIDDataGridViewTextBoxColumn.HeaderText = "AuftragsartID";
            this.auftragsartIDDataGridViewTextBoxColumn.Name = "auftragsartIDDataGridViewTextBoxColumn";
            this.auftragsartIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragsartIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragsartTextDataGridViewTextBoxColumn
            // 
            this.auftragsartTextDataGridViewTextBoxColumn.DataPropertyName = "AuftragsartText";
            this.auftragsartTextDataGridViewTextBoxColumn.HeaderText = "AuftragsartText";
            this.auftragsartTextDataGridViewTextBoxColumn.Name = "auftragsartTextDataGridViewTextBoxColumn";
            this.auftragsartTextDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // auftragLagerIDDataGridViewTextBoxColumn
            // 
            this.auftragLagerIDDataGridViewTextBoxColumn.DataPropertyName = "AuftragLagerID";
            this.auftragLagerIDDataGridViewTextBoxColumn.HeaderText = "AuftragLagerID";
            this.auftragLagerIDDataGridViewTextBoxColumn.Name = "auftragLagerIDDataGridViewTextBoxColumn";
            this.auftragLagerIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragLagerIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragLagerTextDataGridViewTextBoxColumn
            // 
            this.auftragLagerTextDataGridViewTextBoxColumn.DataPropertyName = "AuftragLagerText";
            this.auftragLagerTextDataGridViewTextBoxColumn.HeaderText = "AuftragLagerText";
            this.auftragLagerTextDataGridViewTextBoxColumn.Name = "auftragLagerTextDataGridViewTextBoxColumn";
            this.auftragLagerTextDataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragLagerTextDataGridViewTextBoxColumn.Visible = false;
            // 
            // saisonDataGridViewTextBoxColumn
            // 
            this.saisonDataGridViewTextBoxColumn.DataPropertyName = "Saison";
            this.saisonDataGridViewTextBoxColumn.HeaderText = "Saison";
            this.saisonDataGridViewTextBoxColumn.Name = "saisonDataGridViewTextBoxColumn";
            this.saisonDataGridViewTextBoxColumn.ReadOnly = true;
            this.saisonDataGridViewTextBoxColumn.Visible = false;
            // 
            // kundenauftragDataGridViewTextBoxColumn
            // 
            this.kundenauftragDataGridViewTextBoxColumn.DataPropertyName = "Kundenauftrag";
            this.kundenauftragDataGridViewTextBoxColumn.HeaderText = "Kundenauftrag";
            this.kundenauftragDataGridViewTextBoxColumn.Name = "kundenauftragDataGridViewTextBoxColumn";
            this.kundenauftragDataGridViewTextBoxColumn.ReadOnly = true;
            this.kundenauftragDataGridViewTextBoxColumn.Visible = false;
            // 
            // valutaDataGridViewTextBoxColumn
            // 
            this.valutaDataGridViewTextBoxColumn.DataPropertyName = "Valuta";
            this.valutaDataGridViewTextBoxColumn.HeaderText = "Valuta";
            this.valutaDataGridViewTextBoxColumn.Name = "valutaDataGridViewTextBoxColumn";
            this.valutaDataGridViewTextBoxColumn.ReadOnly = true;
            this.valutaDataGridViewTextBoxColumn.Visible = false;
            // 
            // terminAbDataGridViewTextBoxColumn
            // 
            this.terminAbDataGridViewTextBoxColumn.DataPropertyName = "TerminAb";
            this.terminAbDataGridViewTextBoxColumn.HeaderText = "TerminAb";
            this.terminAbDataGridViewTextBoxColumn.Name = "terminAbDataGridViewTextBoxColumn";
            this.terminAbDataGridViewTextBoxColumn.ReadOnly = true;
            this.terminAbDataGridViewTextBoxColumn.Visible = false;
            // 
            // terminBisDataGridViewTextBoxColumn
            // 
            this.terminBisDataGridViewTextBoxColumn.DataPropertyName = "TerminBis";
            this.terminBisDataGridViewTextBoxColumn.HeaderText = "TerminBis";
            this.terminBisDataGridViewTextBoxColumn.Name = "terminBisDataGridViewTextBoxColumn";
            this.terminBisDataGridViewTextBoxColumn.ReadOnly = true;
            this.terminBisDataGridViewTextBoxColumn.Visible = false;
            // 
            // nichtLiefernVorDataGridViewTextBoxColumn
            // 
            this.nichtLiefernVorDataGridViewTextBoxColumn.DataPropertyName = "NichtLiefernVor";
            this.nichtLiefernVorDataGridViewTextBoxColumn.HeaderText = "NichtLiefernVor";
            this.nichtLiefernVorDataGridViewTextBoxColumn.Name = "nichtLiefernVorDataGridViewTextBoxColumn";
            this.nichtLiefernVorDataGridViewTextBoxColumn.ReadOnly = true;
            this.nichtLiefernVorDataGridViewTextBoxColumn.Visible = false;
            // 
            // signaturDataGridViewTextBoxColumn
            // 
            this.signaturDataGridViewTextBoxColumn.DataPropertyName = "Signatur";
            this.signaturDataGridViewTextBoxColumn.HeaderText = "Signatur";
            this.signaturDataGridViewTextBoxColumn.Name = "signaturDataGridViewTextBoxColumn";
            this.signaturDataGridViewTextBoxColumn.ReadOnly = true;
            this.signaturDataGridViewTextBoxColumn.Visible = false;
            // 
            // provisionDataGridViewTextBoxColumn
            // 
            this.provisionDataGridViewTextBoxColumn.DataPropertyName = "Provision";
            this.provisionDataGridViewTextBoxColumn.HeaderText = "Provision";
            this.provisionDataGridViewTextBoxColumn.Name = "provisionDataGridViewTextBoxColumn";
            this.provisionDataGridViewTextBoxColumn.ReadOnly = true;
            this.provisionDataGridViewTextBoxColumn.Visible = false;
            // 
            // versandartIDDataGridViewTextBoxColumn
            // 
            this.versandartIDDataGridViewTextBoxColumn.DataPropertyName = "VersandartID";
            this.versandartIDDataGridViewTextBoxColumn.HeaderText = "VersandartID";
            this.versandartIDDataGridViewTextBoxColumn.Name = "versandartIDDataGridViewTextBoxColumn";
            this.versandartIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.versandartIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // versandartTextDataGridViewTextBoxColumn
            // 
            this.versandartTextDataGridViewTextBoxColumn.DataPropertyName = "VersandartText";
            this.versandartTextDataGridViewTextBoxColumn.HeaderText = "VersandartText";
            this.versandartTextDataGridViewTextBoxColumn.Name = "versandartTextDataGridViewTextBoxColumn";
            this.versandartTextDataGridViewTextBoxColumn.ReadOnly = true;
            this.versandartTextDataGridViewTextBoxColumn.Visible = false;
            // 
            // bemerkungDataGridViewTextBoxColumn
            // 
            this.bemerkungDataGridViewTextBoxColumn.DataPropertyName = "Bemerkung";
            this.bemerkungDataGridViewTextBoxColumn.HeaderText = "Bemerkung";
            this.bemerkungDataGridViewTextBoxColumn.Name = "bemerkungDataGridViewTextBoxColumn";
            this.bemerkungDataGridViewTextBoxColumn.ReadOnly = true;
            this.bemerkungDataGridViewTextBoxColumn.Visible = false;
            // 
            // kopfTextIDDataGridViewTextBoxColumn
            // 
            this.kopfTextIDDataGridViewTextBoxColumn.DataPropertyName = "KopfTextID";
            this.kopfTextIDDataGridViewTextBoxColumn.HeaderText = "KopfTextID";
            this.kopfTextIDDataGridViewTextBoxColumn.Name = "kopfTextIDDataGridViewTextBoxColumn";
            this.kopfTextIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.kopfTextIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // kopfTextDataGridViewTextBoxColumn
            // 
            this.kopfTextDataGridViewTextBoxColumn.DataPropertyName = "KopfText";
            this.kopfTextDataGridViewTextBoxColumn.HeaderText = "KopfText";
            this.kopfTextDataGridViewTextBoxColumn.Name = "kopfTextDataGridViewTextBoxColumn";
            this.kopfTextDataGridViewTextBoxColumn.ReadOnly = true;
            this.kopfTextDataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragsText01DataGridViewTextBoxColumn
            // 
            this.auftragsText01DataGridViewTextBoxColumn.DataPropertyName = "AuftragsText01";
            this.auftragsText01DataGridViewTextBoxColumn.HeaderText = "AuftragsText01";
            this.auftragsText01DataGridViewTextBoxColumn.Name = "auftragsText01DataGridViewTextBoxColumn";
            this.auftragsText01DataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragsText01DataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragsText02DataGridViewTextBoxColumn
            // 
            this.auftragsText02DataGridViewTextBoxColumn.DataPropertyName = "AuftragsText02";
            this.auftragsText02DataGridViewTextBoxColumn.HeaderText = "AuftragsText02";
            this.auftragsText02DataGridViewTextBoxColumn.Name = "auftragsText02DataGridViewTextBoxColumn";
            this.auftragsText02DataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragsText02DataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragsText03DataGridViewTextBoxColumn
            // 
            this.auftragsText03DataGridViewTextBoxColumn.DataPropertyName = "AuftragsText03";
            this.auftragsText03DataGridViewTextBoxColumn.HeaderText = "AuftragsText03";
            this.auftragsText03DataGridViewTextBoxColumn.Name = "auftragsText03DataGridViewTextBoxColumn";
            this.auftragsText03DataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragsText03DataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragsText04DataGridViewTextBoxColumn
            // 
            this.auftragsText04DataGridViewTextBoxColumn.DataPropertyName = "AuftragsText04";
            this.auftragsText04DataGridViewTextBoxColumn.HeaderText = "AuftragsText04";
            this.auftragsText04DataGridViewTextBoxColumn.Name = "auftragsText04DataGridViewTextBoxColumn";
            this.auftragsText04DataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragsText04DataGridViewTextBoxColumn.Visible = false;
            // 
            // auftragsText05DataGridViewTextBoxColumn
            // 
            this.auftragsText05DataGridViewTextBoxColumn.DataPropertyName = "AuftragsText05";
            this.auftragsText05DataGridViewTextBoxColumn.HeaderText = "AuftragsText05";
            this.auftragsText05DataGridViewTextBoxColumn.Name = "auftragsText05DataGridViewTextBoxColumn";
            this.auftragsText05DataGridViewTextBoxColumn.ReadOnly = true;
            this.auftragsText05DataGridViewTextBoxColumn.Visible = false;
            // 
            // statusIDDataGridViewTextBoxColumn
            // 
            this.statusIDDataGridViewTextBoxColumn.DataPropertyName = "StatusID";
            this.statusIDDataGridViewTextBoxColumn.HeaderText = "StatusID";
            this.statusIDDataGridViewTextBoxColumn.Name = "statusIDDataGridViewTextBoxColumn";
            this.statusIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.statusIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // statusTextDataGridViewTextBoxColumn
            // 
            this.statusTextDataGridViewTextBoxColumn.DataPropertyName = "StatusText";
            this.statusTextDataGridViewTextBoxColumn.HeaderText = "StatusText";
            this.statusTextDataGridViewTextBoxColumn.Name = "statusTextDataGridViewTextBoxColumn";
            this.statusTextDataGridViewTextBoxColumn.ReadOnly = true;
            this.statusTextDataGridViewTextBoxColumn.Visible = false;
            // 
            // produktbereichIDDataGridViewTextBoxColumn
            // 
            this.produktbereichIDDataGridViewTextBoxColumn.DataPropertyName = "ProduktbereichID";
            this.produktbereichIDDataGridViewTextBoxColumn.HeaderText = "ProduktbereichID";
            this.produktbereichIDDataGridViewTextBoxColumn.Name = "produktbereichIDDataGridViewTextBoxColumn";
            this.produktbereichIDDataGridViewTextBoxColumn.ReadOnly = true;
            this.produktbereichIDDataGridViewTextBoxColumn.Visible = false;
            // 
            // produktbereichTextDataGridViewTextBoxColumn
            // 
            this.produktbereichTextDataGridViewTextBoxColumn.DataPropertyName = "ProduktbereichText";
            this.produktbereichTextDataGridViewTextBoxColumn.HeaderText = "ProduktbereichText";
            this.produktbereichTextDataGridViewTextBoxColumn.Name = "produktbereichTextDataGridViewTextBoxColumn";
            this.produktbereichTextDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundenIDDataGridViewTextBoxColumn
            // 
            this.kundenIDDataGridViewTextBoxColumn.DataPropertyName = "KundenID";
            this.kundenIDDataGridViewTextBoxColumn.HeaderText = "KundenID";
            this.kundenIDDataGridViewTextBoxColumn.Name = "kundenIDDataGridViewTextBoxColumn";
            this.kundenIDDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundePreislisteDataGridViewTextBoxColumn
            // 
            this.kundePreislisteDataGridViewTextBoxColumn.DataPropertyName = "KundePreisliste";
            this.kundePreislisteDataGridViewTextBoxColumn.HeaderText = "KundePreisliste";
            this.kundePreislisteDataGridViewTextBoxColumn.Name = "kundePreislisteDataGridViewTextBoxColumn";
            this.kundePreislisteDataGridViewTextBoxColumn.ReadOnly = true;
            this.kundePreislisteDataGridViewTextBoxColumn.Visible = false;
            // 
            // kundeWaehrungDataGridViewTextBoxColumn
            // 
            this.kundeWaehrungDataGridViewTextBoxColumn.DataPropertyName = "KundeWaehrung";
            this.kundeWaehrungDataGridViewTextBoxColumn.HeaderText = "KundeWaehrung";
            this.kundeWaehrungDataGridViewTextBoxColumn.Name = "kundeWaehrungDataGridViewTextBoxColumn";
            this.kundeWaehrungDataGridViewTextBoxColumn.ReadOnly = true;
            this.kundeWaehrungDataGridViewTextBoxColumn.Visible = false;
            // 
            // kundeRabattDataGridViewTextBoxColumn
            // 
            this.kundeRabattDataGridViewTextBoxColumn.DataPropertyName = "KundeRabatt";
            this.kundeRabattDataGridViewTextBoxColumn.HeaderText = "KundeRabatt";
            this.kundeRabattDataGridViewTextBoxColumn.Name = "kundeRabattDataGridViewTextBoxColumn";
            this.kundeRabattDataGridViewTextBoxColumn.ReadOnly = true;
            this.kundeRabattDataGridViewTextBoxColumn.Visible = false;
            // 
            // kundeName1DataGridViewTextBoxColumn
            // 
            this.kundeName1DataGridViewTextBoxColumn.DataPropertyName = "KundeName1";
            this.kundeName1DataGridViewTextBoxColumn.HeaderText = "KundeName1";
            this.kundeName1DataGridViewTextBoxColumn.Name = "kundeName1DataGridViewTextBoxColumn";
            this.kundeName1DataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeName2DataGridViewTextBoxColumn
            // 
            this.kundeName2DataGridViewTextBoxColumn.DataPropertyName = "KundeName2";
            this.kundeName2DataGridViewTextBoxColumn.HeaderText = "KundeName2";
            this.kundeName2DataGridViewTextBoxColumn.Name = "kundeName2DataGridViewTextBoxColumn";
            this.kundeName2DataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeName3DataGridViewTextBoxColumn
            // 
            this.kundeName3DataGridViewTextBoxColumn.DataPropertyName = "KundeName3";
            this.kundeName3DataGridViewTextBoxColumn.HeaderText = "KundeName3";
            this.kundeName3DataGridViewTextBoxColumn.Name = "kundeName3DataGridViewTextBoxColumn";
            this.kundeName3DataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeStrasseDataGridViewTextBoxColumn
            // 
            this.kundeStrasseDataGridViewTextBoxColumn.DataPropertyName = "KundeStrasse";
            this.kundeStrasseDataGridViewTextBoxColumn.HeaderText = "KundeStrasse";
            this.kundeStrasseDataGridViewTextBoxColumn.Name = "kundeStrasseDataGridViewTextBoxColumn";
            this.kundeStrasseDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundePLZDataGridViewTextBoxColumn
            // 
            this.kundePLZDataGridViewTextBoxColumn.DataPropertyName = "KundePLZ";
            this.kundePLZDataGridViewTextBoxColumn.HeaderText = "KundePLZ";
            this.kundePLZDataGridViewTextBoxColumn.Name = "kundePLZDataGridViewTextBoxColumn";
            this.kundePLZDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeOrtDataGridViewTextBoxColumn
            // 
            this.kundeOrtDataGridViewTextBoxColumn.DataPropertyName = "KundeOrt";
            this.kundeOrtDataGridViewTextBoxColumn.HeaderText = "KundeOrt";
            this.kundeOrtDataGridViewTextBoxColumn.Name = "kundeOrtDataGridViewTextBoxColumn";
            this.kundeOrtDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeLaendercodeDataGridViewTextBoxColumn
            // 
            this.kundeLaendercodeDataGridViewTextBoxColumn.DataPropertyName = "KundeLaendercode";
            this.kundeLaendercodeDataGridViewTextBoxColumn.HeaderText = "KundeLaendercode";
            this.kundeLaendercodeDataGridViewTextBoxColumn.Name = "kundeLaendercodeDataGridViewTextBoxColumn";
            this.kundeLaendercodeDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeLandDataGridViewTextBoxColumn
            // 
            this.kundeLandDataGridViewTextBoxColumn.DataPropertyName = "KundeLand";
            this.kundeLandDataGridViewTextBoxColumn.HeaderText = "KundeLand";
            this.kundeLandDataGridViewTextBoxColumn.Name = "kundeLandDataGridViewTextBoxColumn";
            this.kundeLandDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeTelefonDataGridViewTextBoxColumn
            // 
            this.kundeTelefonDataGridViewTextBoxColumn.DataPropertyName = "KundeTelefon";
            this.kundeTelefonDataGridViewTextBoxColumn.HeaderText = "KundeTelefon";
            this.kundeTelefonDataGridViewTextBoxColumn.Name = "kundeTelefonDataGridViewTextBoxColumn";
            this.kundeTelefonDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeMobilDataGridViewTextBoxColumn
            // 
            this.kundeMobilDataGridViewTextBoxColumn.DataPropertyName = "KundeMobil";
            this.kundeMobilDataGridViewTextBoxColumn.HeaderText = "KundeMobil";
            this.kundeMobilDataGridViewTextBoxColumn.Name = "kundeMobilDataGridViewTextBoxColumn";
            this.kundeMobilDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeTelefaxDataGridViewTextBoxColumn
            // 
            this.kundeTelefaxDataGridViewTextBoxColumn.DataPropertyName = "KundeTelefax";
            this.kundeTelefaxDataGridViewTextBoxColumn.HeaderText = "KundeTelefax";
            this.kundeTelefaxDataGridViewTextBoxColumn.Name = "kundeTelefaxDataGridViewTextBoxColumn";
            this.kundeTelefaxDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeEmailDataGridViewTextBoxColumn
            // 
            this.kundeEmailDataGridViewTextBoxColumn.DataPropertyName = "KundeEmail";
            this.kundeEmailDataGridViewTextBoxColumn.HeaderText = "KundeEmail";
            this.kundeEmailDataGridViewTextBoxColumn.Name = "kundeEmailDataGridViewTextBoxColumn";
            this.kundeEmailDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeUstIDDataGridViewTextBoxColumn
            // 
            this.kundeUstIDDataGridViewTextBoxColumn.DataPropertyName = "KundeUstID";
            this.kundeUstIDDataGridViewTextBoxColumn.HeaderText = "KundeUstID";
            this.kundeUstIDDataGridViewTextBoxColumn.Name = "kundeUstIDDataGridViewTextBoxColumn";
            this.kundeUstIDDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kundeZahlungsbedingung1DataGridViewTextBoxColumn
            // 
            this.kundeZahlungsbedingung1DataGridViewTextBoxColumn.DataPropertyName = "KundeZahlungsbedingung1";
            this.kundeZahlungsbedingung1DataGridViewTextBoxColumn.HeaderText = "KundeZahlungsbedingung1";
            this.kundeZahlungsbedingung1DataGridViewTextBoxColumn.Name = "kundeZahlungsbedingung1DataGridViewTextBoxColumn";
            this.kundeZahlungsbedingung1DataGridViewTextBoxColumn.ReadOnly = true;
            this.kundeZahlungsbedingung1DataGridViewTextBoxColumn.Visible = false;
            // 
            // kundeZahlungsbedingung2DataGridViewTextBoxColumn
            // 
            this.kundeZahlungsbedingung2DataGridViewTextBoxColumn.DataPropertyName = "KundeZahlungsbedingung2";
            this.kundeZahlungsbedingung2DataGridViewTextBoxColumn.HeaderText = "KundeZahlungsbedingung2";
            this.kundeZahlungsbedingung2DataGridViewTextBoxColumn.Name = "kundeZahlungsbedingung2DataGridViewTextBoxColumn";
            this.kundeZahlungsbedingung2DataGridViewTextBoxColumn.ReadOnly = true;
            this.kundeZahlungsbedingung2DataGridViewTextBoxColumn.Visible = false;
            // 
            // kundeZahlungsbedingung3DataGridViewTextBoxColumn
            // 
            this.kundeZahlungsbedingung3DataGridViewTextBoxColumn.DataPropertyName = "KundeZahlungsbedingung3";
            this.kundeZahlungsbedingung3DataGridViewTextBoxColumn.HeaderText = "KundeZahlungsbedingung3";
            this.kundeZahlungsbedingung3DataGridViewTextBoxColumn.Name = "kundeZahlungsbedingung3DataGridViewTextBoxColumn";
            this.kundeZahlungsbedingung3DataGridViewTextBoxColumn.ReadOnly = true;
            this.kundeZahlungsbedingung3DataGridViewTextBoxColumn.Visible = false;
            // 
            // kundeBemerkungDataGridViewTextBoxColumn
            // 
            this.kundeBemerkungDataGridViewTextBoxColumn.DataPropertyName = "KundeBemerkung";
            this.kundeBemerkungDataGridViewTextBoxColumn.HeaderText = "KundeBemerkung";
            this.kundeBemerkungDataGridViewTextBoxColumn.Name = "kundeBemerkungDataGridViewTextBoxColumn";
            this.kundeBemerkungDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // rechnungName1DataGridViewTextBoxColumn
            // 
            this.rechnungName1DataGridViewTextBoxColumn.DataPropertyName = "RechnungName1";
            this.rechnungName1DataGridViewTextBoxColumn.HeaderText = "RechnungName1";
            this.rechnungName1DataGridViewTextBoxColumn.Name = "rechnungName1DataGridViewTextBoxColumn";
            this.rechnungName1DataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // rechnungName2DataGridViewTextBoxColumn
            // 
            this.rechnungName2DataGridViewTextBoxColumn.DataPropertyName = "RechnungName2";
            this.rechnungName2DataGridViewTextBoxColumn.HeaderText = "RechnungName2";
            this.rechnungName2DataGridViewTextBoxColumn.Name = "rechnungName2DataGridViewTextBoxColumn";
            this.rechnungName2DataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // rechnungStrasseDataGridViewTextBoxColumn
            // 
            this.rechnungStrasseDataGridViewTextBoxColumn.DataPropertyName = "RechnungStrasse";
            this.rechnungStrasseDataGridViewTextBoxColumn.HeaderText = "RechnungStrasse";
            this.rechnungStrasseDataGridViewTextBoxColumn.Name = "rechnungStrasseDataGridViewTextBoxColumn";
            this.rechnungStrasseDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // rechnungPLZDataGridViewTextBoxColumn
            // 
            this.rechnungPLZDataGridViewTextBoxColumn.DataPropertyName = "RechnungPLZ";
            this.rechnungPLZDataGridViewTextBoxColumn.HeaderText = "RechnungPLZ";
            this.rechnungPLZDataGridViewTextBoxColumn.Name = "rechnungPLZDataGridViewTextBoxColumn";
            this.rechnungPLZDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // rechnungOrtDataGridViewTextBoxColumn
            // 
            this.rechnungOrtDataGridViewTextBoxColumn.DataPropertyName = "RechnungOrt";
            this.rechnungOrtDataGridViewTextBoxColumn.HeaderText = "RechnungOrt";
            this.rechnungOrtDataGridViewTextBoxColumn.Name = "rechnungOrtDataGridViewTextBoxColumn";
            this.rechnungOrtDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // rechnungLandDataGridViewTextBoxColumn
            // 
            this.rechnungLandDataGridViewTextBoxColumn.DataPropertyName = "RechnungLand";
            this.rechnungLandDataGridViewTextBoxColumn.HeaderText = "RechnungLand";
            this.rechnungLandDataGridViewTextBoxColumn.Name = "rechnungLandDataGridViewTextBoxColumn";
            this.rechnungLandDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // rechnungBemerkungDataGridViewTextBoxColumn
            // 
            this.rechnungBemerkungDataGridViewTextBoxColumn.DataPropertyName = "RechnungBemerkung";
            this.rechnungBemerkungDataGridViewTextBoxColumn.HeaderText = "RechnungBemerkung";
            this.rechnungBemerkungDataGridViewTextBoxColumn.Name = "rechnungBemerkungDataGridViewTextBoxColumn";
            this.rechnungBemerkungDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // lieferName1DataGridViewTextBoxColumn
            // 
            this.lieferName1DataGridViewTextBoxColumn.DataPropertyName = "LieferName1";
            this.lieferName1DataGridViewTextBoxColumn.HeaderText = "LieferName1";
            this.lieferName1DataGridViewTextBoxColumn.Name = "lieferName1DataGridViewTextBoxColumn";
            this.lieferName1DataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // lieferName2DataGridViewTextBoxColumn
            // 
            this.lieferName2DataGridViewTextBoxColumn.DataPropertyName = "LieferName2";
            this.lieferName2DataGridViewTextBoxColumn.HeaderText = "LieferName2";
            this.lieferName2DataGridViewTextBoxColumn.Name = "lieferName2DataGridViewTextBoxColumn";
            this.lieferName2DataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // lieferStrasseDataGridViewTextBoxColumn
            // 
            this.lieferStrasseDataGridViewTextBoxColumn.DataPropertyName = "LieferStrasse";
            this.lieferStrasseDataGridViewTextBoxColumn.HeaderText = "LieferStrasse";
            this.lieferStrasseDataGridViewTextBoxColumn.Name = "lieferStrasseDataGridViewTextBoxColumn";
            this.lieferStrasseDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // lieferPLZDataGridViewTextBoxColumn
            // 
            this.lieferPLZDataGridViewTextBoxColumn.DataPropertyName = "LieferPLZ";
            this.lieferPLZDataGridViewTextBoxColumn.HeaderText = "LieferPLZ";
            this.lieferPLZDataGridViewTextBoxColumn.Name = "lieferPLZDataGridViewTextBoxColumn";
            this.lieferPLZDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // lieferOrtDataGridViewTextBoxColumn
            // 
            this.lieferOrtDataGridViewTextBoxColumn.DataPropertyName = "LieferOrt";
            this.lieferOrtDataGridViewTextBoxColumn.HeaderText = "LieferOrt";
            this.lieferOrtDataGridViewTextBoxColumn.Name = "lieferOrtDataGridViewTextBoxColumn";
            this.lieferOrtDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // lieferLandDataGridViewTextBoxColumn
            // 
            this.lieferLandDataGridViewTextBoxColumn.DataPropertyName = "LieferLand";
            this.lieferLandDataGridViewTextBoxColumn.HeaderText = "LieferLand";
            this.lieferLandDataGridViewTextBoxColumn.Name = "lieferLandDataGridViewTextBoxColumn";
            this.lieferLandDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // lieferBemerkungDataGridViewTextBoxColumn
            // 
            this.lieferBemerkungDataGridViewTextBoxColumn.DataPropertyName = "LieferBemerkung";
            this.lieferBemerkungDataGridViewTextBoxColumn.HeaderText = "LieferBemerkung";
            this.lieferBemerkungDataGridViewTextBoxColumn.Name = "lieferBemerkungDataGridViewTextBoxColumn";
            this.lieferBemerkungDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kopfterminDataGridViewTextBoxColumn
            // 
            this.kopfterminDataGridViewTextBoxColumn.DataPropertyName = "Kopftermin";
            this.kopfterminDataGridViewTextBoxColumn.HeaderText = "Kopftermin";
            this.kopfterminDataGridViewTextBoxColumn.Name = "kopfterminDataGridViewTextBoxColumn";
            this.kopfterminDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // kopfterminTextDataGridViewTextBoxColumn
            // 
            this.kopfterminTextDataGridViewTextBoxColumn.DataPropertyName = "KopfterminText";
            this.kopfterminTextDataGridViewTextBoxColumn.HeaderText = "KopfterminText";
            this.kopfterminTextDataGridViewTextBoxColumn.Name = "kopfterminTextDataGridViewTextBoxColumn";
            this.kopfterminTextDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // valutadatumDataGridViewTextBoxColumn
            // 
            this.valutadatumDataGridViewTextBoxColumn.DataPropertyName = "Valutadatum";
            this.valutadatumDataGridViewTextBoxColumn.HeaderText = "Valutadatum";
            this.valutadatumDataGridViewTextBoxColumn.Name = "valutadatumDataGridViewTextBoxColumn";
            this.valutadatumDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // btnOrderDetails
            // 
            this.btnOrderDetails.Image = global::WinComeleo.Properties.Resources.info;
            this.btnOrderDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnOrderDetails.Location = new System.Drawing.Point(116, 3);
            this.btnOrderDetails.Name = "btnOrderDetails";
            this.btnOrderDetails.Size = new System.Drawing.Size(110, 23);
            this.btnOrderDetails.TabIndex = 21;
            this.btnOrderDetails.Tag = "58";
            this.btnOrderDetails.Text = "Order details";
            this.btnOrderDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnOrderDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnOrderDetails.UseVisualStyleBackColor = true;
            this.btnOrderDetails.Click += new System.EventHandler(this.btnOrderDetails_Click);
            // 
            // statusStrip1
            // 
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel1,
            this.toolStripStatusLabel2});
            this.statusStrip1.Location = new System.Drawing.Point(0, 608);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(1016, 22);
            this.statusStrip1.TabIndex = 22;
            this.statusStrip1.Text = "statusStrip1";
            this.statusStrip1.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.statusStrip1_ItemClicked);
            // 
            // toolStripStatusLabel1
            // 
            this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
            this.toolStripStatusLabel1.Size = new System.Drawing.Size(1001, 17);
            this.toolStripStatusLabel1.Spring = true;
            // 
            // toolStripStatusLabel2
            // 
            this.toolStripStatusLabel2.Name = "toolStripStatusLabel2";
            this.toolStripStatusLabel2.Size = new System.Drawing.Size(0, 17);
            // 
            // AuftragsForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1016, 630);
            this.Controls.Add(this.statusStrip1);
            this.Controls.Add(this.btnOrderDetails);
            this.Controls.Add(this.btnOfflinePrint);
            this.Controls.Add(this.mainPanel);
            this.Controls.Add(this.wcDataGridView1);
            this.Name = "AuftragsForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Orders";
            this.Activated += new System.EventHandler(this.AuftragsForm_Activated);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.AuftragsForm_FormClosing);
            this.Load += new System.EventHandler(this.AuftragsForm_Load);
            this.SizeChanged += new System.EventHandler(this.AuftragsForm_SizeChanged);
            ((System.ComponentModel.ISupportInitialize)(this.auftraegeBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cSDataSetV2)).EndInit();
            this.gbTotals.ResumeLayout(false);
            this.panColorSizes.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grColorSizes)).EndInit();
            this.mainPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.wcDataGridView1)).EndInit();
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private WinComeleo.Components.WCDataGridView wcDataGridView1;
        private System.Windows.Forms.BindingSource auftraegeBindingSource;
        private CSDataSetV2 cSDataSetV2;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn mandantIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn mandantTextDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn benutzerIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn benutzerVollNameDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn vertreterIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn vertreterVollNameDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsdatumDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsartIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsartTextDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragLagerIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragLagerTextDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn saisonDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundenauftragDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn valutaDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn terminAbDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn terminBisDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn nichtLiefernVorDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn signaturDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn provisionDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn versandartIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn versandartTextDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn bemerkungDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kopfTextIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kopfTextDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsText01DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsText02DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsText03DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsText04DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn auftragsText05DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn statusIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn statusTextDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn produktbereichIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn produktbereichTextDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundenIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundePreislisteDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeWaehrungDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeRabattDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeName1DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeName2DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeName3DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeStrasseDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundePLZDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeOrtDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeLaendercodeDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeLandDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeTelefonDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeMobilDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeTelefaxDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeEmailDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeUstIDDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeZahlungsbedingung1DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeZahlungsbedingung2DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeZahlungsbedingung3DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kundeBemerkungDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn rechnungName1DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn rechnungName2DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn rechnungStrasseDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn rechnungPLZDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn rechnungOrtDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn rechnungLandDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn rechnungBemerkungDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn lieferName1DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn lieferName2DataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn lieferStrasseDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn lieferPLZDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn lieferOrtDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn lieferLandDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn lieferBemerkungDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kopfterminDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn kopfterminTextDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn valutadatumDataGridViewTextBoxColumn;
        private System.Windows.Forms.GroupBox gbTotals;
        private System.Windows.Forms.TreeView tvTotals;
        private System.Windows.Forms.Label lblTotalPrice;
        private System.Windows.Forms.Label lblTotalPieces;
        private System.Windows.Forms.CheckBox chkFilter3;
        private System.Windows.Forms.CheckBox chkFilter2;
        private System.Windows.Forms.CheckBox chkFilter1;
        private System.Windows.Forms.Label lblCustomer;
        private System.Windows.Forms.Panel mainPanel;
        private System.Windows.Forms.Label lblRabattAmount;
        private System.Windows.Forms.Label lblRabatt;
        private System.Windows.Forms.Panel panColorSizes;
        private System.Windows.Forms.DataGridView grColorSizes;
        private System.Windows.Forms.Button btnPrint;
        private System.Windows.Forms.Button btnOfflinePrint;
        private System.Windows.Forms.Label labelTotalPriceMitKundenRabatt;
        private System.Windows.Forms.Button btnOrderDetails;
        private System.Windows.Forms.StatusStrip statusStrip1;
        private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
        private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel2;
    }
}
