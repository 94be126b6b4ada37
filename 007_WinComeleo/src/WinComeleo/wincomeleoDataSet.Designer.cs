#pragma warning disable 1591

namespace WinComeleo {
    /// <summary>
    ///Represents a strongly typed in-memory cache of data: the tables of the local database that
    ///Database loads. Only the columns the program reads are declared; Fill adds the others.
    ///</summary>
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class wincomeleoDataSet : global::System.Data.DataSet {
        private global::System.Data.DataTable tableProduktbereiche;
        private global::System.Data.DataTable tableLagerProduktbereiche;
        private global::System.Data.DataTable tableAuftragstexte;
        private global::System.Data.DataTable tableLaender;
        private global::System.Data.DataTable tablePreislisten;
        private global::System.Data.DataTable tableTextTable;
        private global::System.Data.DataTable tableSettings;
        private global::System.Data.DataTable tableKundenTexte;
        private global::System.Data.DataTable tableLieferKW;
        private global::System.Data.DataTable tableLagerartikel;

        public wincomeleoDataSet() {
            this.BeginInit();
            this.InitClass();
            this.EndInit();
        }

        public global::System.Data.DataTable Produktbereiche { get { return this.tableProduktbereiche; } }
        public global::System.Data.DataTable LagerProduktbereiche { get { return this.tableLagerProduktbereiche; } }
        public global::System.Data.DataTable Auftragstexte { get { return this.tableAuftragstexte; } }
        public global::System.Data.DataTable Laender { get { return this.tableLaender; } }
        public global::System.Data.DataTable Preislisten { get { return this.tablePreislisten; } }
        public global::System.Data.DataTable TextTable { get { return this.tableTextTable; } }
        public global::System.Data.DataTable Settings { get { return this.tableSettings; } }
        public global::System.Data.DataTable KundenTexte { get { return this.tableKundenTexte; } }
        public global::System.Data.DataTable LieferKW { get { return this.tableLieferKW; } }
        public global::System.Data.DataTable Lagerartikel { get { return this.tableLagerartikel; } }

        private void InitClass() {
            this.DataSetName = "wincomeleoDataSet";
            this.tableProduktbereiche = base.Tables.Add("Produktbereiche");
            this.tableLagerProduktbereiche = base.Tables.Add("LagerProduktbereiche");
            this.tableAuftragstexte = base.Tables.Add("Auftragstexte");
            this.tableLaender = base.Tables.Add("Laender");
            this.tablePreislisten = base.Tables.Add("Preislisten");
            this.tableTextTable = base.Tables.Add("TextTable");
            this.tableSettings = base.Tables.Add("Settings");
            this.tableSettings.Columns.Add("SettingName", typeof(string));
            this.tableSettings.Columns.Add("SettingValue", typeof(string));
            this.tableKundenTexte = base.Tables.Add("KundenTexte");
            this.tableKundenTexte.Columns.Add("Row", typeof(int));
            this.tableLieferKW = base.Tables.Add("LieferKW");
            this.tableLieferKW.Columns.Add("LieferKW", typeof(string));
            this.tableLieferKW.Columns.Add("LieferKWText", typeof(string));
            this.tableLagerartikel = base.Tables.Add("Lagerartikel");
        }
    }
}

namespace WinComeleo.wincomeleoDataSetTableAdapters {
    /// <summary>
    ///What every TableAdapter here shares: a connection to the local database and the SELECT
    ///that fills its table.
    ///</summary>
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    public abstract class TableAdapterBase : global::System.ComponentModel.Component {
        private global::System.Data.OleDb.OleDbDataAdapter _adapter;
        private global::System.Data.OleDb.OleDbConnection _connection;
        private bool _clearBeforeFill = true;
        private string _selectCommandText;

        protected TableAdapterBase(string selectCommandText) {
            this._selectCommandText = selectCommandText;
        }

        internal global::System.Data.OleDb.OleDbConnection Connection {
            get {
                if ((this._connection == null)) {
                    this.InitConnection();
                }
                return this._connection;
            }
            set {
                this._connection = value;
            }
        }

        // The query Fill runs.
        internal string SelectCommandText {
            set { this._selectCommandText = value; }
        }

        public bool ClearBeforeFill {
            get { return this._clearBeforeFill; }
            set { this._clearBeforeFill = value; }
        }

        // An adapter that is given no connection opens the customer's local database, the file
        // Database.Connect opens.
        private void InitConnection() {
            string dbs = global::System.IO.Path.Combine(global::System.Environment.GetFolderPath(global::System.Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO") + "\\" + global::WinComeleo.Orders.Kunde + ".mdb";
            this._connection = new global::System.Data.OleDb.OleDbConnection(new global::System.Data.OleDb.OleDbConnectionStringBuilder() { Provider = "Microsoft.Jet.OLEDB.4.0", DataSource = dbs }.ConnectionString);
        }

        public virtual int Fill(global::System.Data.DataTable dataTable) {
            if ((this._adapter == null)) {
                this._adapter = new global::System.Data.OleDb.OleDbDataAdapter(new global::System.Data.OleDb.OleDbCommand(this._selectCommandText));
            }
            this._adapter.SelectCommand.CommandText = this._selectCommandText;
            this._adapter.SelectCommand.Connection = this.Connection;
            if ((this.ClearBeforeFill == true)) {
                dataTable.Clear();
            }
            return this._adapter.Fill(dataTable);
        }

        protected override void Dispose(bool disposing) {
            if ((disposing && (this._adapter != null))) {
                this._adapter.SelectCommand.Dispose();
                this._adapter.Dispose();
                this._adapter = null;
            }
            base.Dispose(disposing);
        }
    }

    public partial class ProduktbereicheTableAdapter : TableAdapterBase {
        public ProduktbereicheTableAdapter() : base("SELECT * FROM Produktbereiche") { }
    }

    public partial class LagerProduktbereicheTableAdapter : TableAdapterBase {
        public LagerProduktbereicheTableAdapter() : base("SELECT * FROM LagerProduktbereiche") { }
    }

    public partial class AuftragstexteTableAdapter : TableAdapterBase {
        public AuftragstexteTableAdapter() : base("SELECT * FROM Auftragstexte") { }
    }

    public partial class LaenderTableAdapter : TableAdapterBase {
        public LaenderTableAdapter() : base("SELECT * FROM Laender") { }
    }

    public partial class PreislistenTableAdapter : TableAdapterBase {
        public PreislistenTableAdapter() : base("SELECT * FROM Preislisten") { }
    }

    public partial class TextTableTableAdapter : TableAdapterBase {
        public TextTableTableAdapter() : base("SELECT * FROM TextTable") { }
    }

    public partial class SettingsTableAdapter : TableAdapterBase {
        public SettingsTableAdapter() : base("SELECT SettingName, SettingValue FROM Settings") { }
    }

    public partial class KundenTexteTableAdapter : TableAdapterBase {
        public KundenTexteTableAdapter() : base("SELECT * FROM KundenTexte") { }
    }

    public partial class LieferKWTableAdapter : TableAdapterBase {
        public LieferKWTableAdapter() : base("SELECT * FROM LieferKW") { }
    }

    // The stock articles are the article table of the immediate order type ("Lager").
    public partial class LagerartikelTableAdapter : TableAdapterBase {
        public LagerartikelTableAdapter() : base("SELECT * FROM Lager") { }
    }

    public partial class LanguageTableAdapter : TableAdapterBase {
        private const string KundenLanguageQuery = "SELECT Kundesprache FROM DefaultLanguage";

        public LanguageTableAdapter() : base(KundenLanguageQuery) { }

        /// <summary>The language of the first row of DefaultLanguage.</summary>
        public virtual object GetKundenLanguage() {
            global::System.Data.OleDb.OleDbCommand command = new global::System.Data.OleDb.OleDbCommand(KundenLanguageQuery, this.Connection);
            global::System.Data.ConnectionState previousConnectionState = command.Connection.State;
            if (((command.Connection.State & global::System.Data.ConnectionState.Open) != global::System.Data.ConnectionState.Open)) {
                command.Connection.Open();
            }
            try {
                return command.ExecuteScalar();
            }
            finally {
                if ((previousConnectionState == global::System.Data.ConnectionState.Closed)) {
                    command.Connection.Close();
                }
                command.Dispose();
            }
        }
    }
}
