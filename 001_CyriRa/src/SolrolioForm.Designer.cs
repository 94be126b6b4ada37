namespace CyriRa
{
    partial class SolrolioForm
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource1 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource2 = new Microsoft.Reporting.WinForms.ReportDataSource();
            Microsoft.Reporting.WinForms.ReportDataSource reportDataSource3 = new Microsoft.Reporting.WinForms.ReportDataSource();
            this.dtAuftragBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dsCyriRa = new CyriRa.dsCyriRa();
            this.TexteBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.AuftraegeBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtKopfBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtKontaktBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dtKundenAnschriftBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.reportViewer1 = new Microsoft.Reporting.WinForms.ReportViewer();
            ((System.ComponentModel.ISupportInitialize)(this.dtAuftragBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsCyriRa)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.TexteBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AuftraegeBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtKopfBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtKontaktBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtKundenAnschriftBindingSource)).BeginInit();
            this.SuspendLayout();
            // 
            // dtAuftragBindingSource
            // 
            this.dtAuftragBindingSource.DataMember = "dtAuftrag";
            this.dtAuftragBindingSource.DataSource = this.dsCyriRa;
            // 
            // dsCyriRa
            // 
            this.dsCyriRa.DataSetName = "dsCyriRa";
            this.dsCyriRa.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // TexteBindingSource
            // 
            this.TexteBindingSource.DataMember = "Texte";
            this.TexteBindingSource.DataSource = this.dsCyriRa;
            // 
            // AuftraegeBindingSource
            // 
            this.AuftraegeBindingSource.DataMember = "Auftraege";
            this.AuftraegeBindingSource.DataSource = this.dsCyriRa;
            // 
            // dtKopfBindingSource
            // 
            this.dtKopfBindingSource.DataMember = "dtKopf";
            this.dtKopfBindingSource.DataSource = this.dsCyriRa;
            // 
            // dtKontaktBindingSource
            // 
            this.dtKontaktBindingSource.DataMember = "dtKontakt";
            this.dtKontaktBindingSource.DataSource = this.dsCyriRa;
            // 
            // dtKundenAnschriftBindingSource
            // 
            this.dtKundenAnschriftBindingSource.DataMember = "dtKundenAnschrift";
            this.dtKundenAnschriftBindingSource.DataSource = this.dsCyriRa;
            // 
            // reportViewer1
            // 
            this.reportViewer1.Dock = System.Windows.Forms.DockStyle.Fill;
            reportDataSource1.Name = "dsCyriRa_dtAuftrag";
            reportDataSource1.Value = this.dtAuftragBindingSource;
            reportDataSource2.Name = "dsCyriRa_Texte";
            reportDataSource2.Value = this.TexteBindingSource;
            reportDataSource3.Name = "dsCyriRa_Auftraege";
            reportDataSource3.Value = this.AuftraegeBindingSource;
            this.reportViewer1.LocalReport.DataSources.Add(reportDataSource1);
            this.reportViewer1.LocalReport.DataSources.Add(reportDataSource2);
            this.reportViewer1.LocalReport.DataSources.Add(reportDataSource3);
            this.reportViewer1.LocalReport.ReportEmbeddedResource = "CyriRa.Quadevex.rdlc";
            this.reportViewer1.Location = new System.Drawing.Point(0, 0);
            this.reportViewer1.Name = "reportViewer1";
            this.reportViewer1.Size = new System.Drawing.Size(892, 573);
            this.reportViewer1.TabIndex = 0;
            // 
            // SolrolioForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(892, 573);
            this.Controls.Add(this.reportViewer1);
            this.Name = "SolrolioForm";
            this.Text = "SolrolioForm";
            this.Load += new System.EventHandler(this.SolrolioForm_Load);
            ((System.ComponentModel.ISupportInitialize)(this.dtAuftragBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dsCyriRa)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.TexteBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AuftraegeBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtKopfBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtKontaktBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtKundenAnschriftBindingSource)).EndInit();
            this.ResumeLayout(false);
        }

        private Microsoft.Reporting.WinForms.ReportViewer reportViewer1;
        private System.Windows.Forms.BindingSource dtKopfBindingSource;
        private dsCyriRa dsCyriRa;
        private System.Windows.Forms.BindingSource dtKontaktBindingSource;
        private System.Windows.Forms.BindingSource dtKundenAnschriftBindingSource;
        private System.Windows.Forms.BindingSource dtAuftragBindingSource;
        private System.Windows.Forms.BindingSource TexteBindingSource;
        private System.Windows.Forms.BindingSource AuftraegeBindingSource;
    }
}
