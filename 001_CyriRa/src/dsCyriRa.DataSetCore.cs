// Parts of the typed DataSet dsCyriRa that none of its fragments holds: the DataSet core, the Auftraege table's
// column fields, first accessors and constructor, the dt* table classes, the head of dtKopfRow, and the row
// change event types.
// Rebuilt from what the fragments and SolrolioForm use. Texte, TextTable and Kundentexte are known by name only.
#pragma warning disable 1591

namespace CyriRa {

    public partial class dsCyriRa : global::System.Data.DataSet {

        /// <summary>
        /// Keeps a direct reference to the same table object that InitClass adds to Tables, so the
        /// dtDetails property needs no lookup by name. The field is assigned inside InitClass, so
        /// it is set by the time the constructor returns.
        /// </summary>
        private dtDetailsDataTable tabledtDetails;

        private dtPositionDataTable tabledtPosition;

        private dtSummeDataTable tabledtSumme;

        /// <summary>
        /// InitClass has to run between BeginInit and EndInit, and only once. A second run would
        /// add tables whose names are already in Tables, and DataTableCollection.Add throws
        /// DuplicateNameException for a repeated name.
        /// </summary>
        public dsCyriRa() {
            this.BeginInit();
            this.InitClass();
            this.EndInit();
        }

        /// <summary>
        /// Returns the stored field instead of searching Tables. Tables that have no such field,
        /// for example dtKopf, are reached as Tables["dtKopf"] and then cast to their table class.
        /// </summary>
        public dtDetailsDataTable dtDetails => this.tabledtDetails;

        public dtPositionDataTable dtPosition => this.tabledtPosition;

        public dtSummeDataTable dtSumme => this.tabledtSumme;

        /// <summary>
        /// Adds thirteen tables, and this order is also the index order of Tables: Auftraege is
        /// Tables[0] and dtSumme is Tables[12]. Kundentexte, TextTable and Texte go in through
        /// Tables.Add(string), which creates plain untyped DataTables with no columns, so callers
        /// must add columns before they can store rows there. Each typed table sets its own
        /// TableName in its constructor, and every name must be unique in the set.
        /// </summary>
        private void InitClass() {
            this.DataSetName = "dsCyriRa";
            base.Tables.Add(new AuftraegeDataTable());
            base.Tables.Add(new AuftragspositionenDataTable());
            base.Tables.Add("Kundentexte");
            base.Tables.Add("TextTable");
            base.Tables.Add("Texte");
            base.Tables.Add(new dtAuftragDataTable());
            // The assignment inside the argument stores the new table in the field and registers
            // it in Tables in one step. Field and Tables entry are therefore the same object, and
            // rows added through either are visible through both.
            base.Tables.Add(this.tabledtDetails = new dtDetailsDataTable());
            base.Tables.Add(new dtKontaktDataTable());
            base.Tables.Add(new dtKopfDataTable());
            base.Tables.Add(new dtKundenAnschriftDataTable());
            base.Tables.Add(new dtLieferAnschriftDataTable());
            base.Tables.Add(this.tabledtPosition = new dtPositionDataTable());
            base.Tables.Add(this.tabledtSumme = new dtSummeDataTable());
        }

        public partial class AuftraegeDataTable {
            /// <summary>
            /// Each accessor below returns one of these fields directly. Unlike the dt* tables
            /// further down, the accessors never look a column up in Columns by name.
            /// </summary>
            private global::System.Data.DataColumn columnAuftragsID, columnMandantID, columnMandantText,
                columnBenutzerID, columnBenutzerVollName, columnVertreterID, columnVertreterVollName,
                columnAuftragsdatum, columnAuftragsartID, columnAuftragsartText, columnAuftragLagerID,
                columnAuftragLagerText, columnSaison, columnKundenauftrag, columnValuta, columnTerminAb,
                columnTerminBis, columnNichtLiefernVor, columnSignatur, columnProvision, columnVersandartID,
                columnVersandartText, columnBemerkung, columnAuftragsText01, columnAuftragsText02,
                columnAuftragsText03, columnAuftragsText04, columnAuftragsText05, columnStatusID, columnStatusText,
                columnProduktbereichID, columnProduktbereichText, columnKundenID, columnKundePreisliste,
                columnKundeWaehrung, columnKundeRabatt, columnKundeName1, columnKundeName2, columnKundeName3,
                columnKundeStrasse, columnKundePLZ, columnKundeOrt, columnKundeLaendercode, columnKundeLand,
                columnKundeTelefon, columnKundeMobil, columnKundeTelefax, columnKundeEmail, columnKundeUstID,
                columnKundeZahlungsbedingung1, columnKundeZahlungsbedingung2, columnKundeZahlungsbedingung3,
                columnKundeBemerkung, columnRechnungName1, columnRechnungName2, columnRechnungStrasse,
                columnRechnungPLZ, columnRechnungOrt, columnRechnungLand, columnRechnungBemerkung, columnLieferName1,
                columnLieferName2, columnLieferStrasse, columnLieferPLZ, columnLieferOrt, columnLieferLand,
                columnLieferBemerkung, columnEmpfangen, columnRabatt;

            // Handlers of the four typed events, raised by OnRowChanging/Changed/Deleting/Deleted.
            private AuftraegeRowChangeEventHandler al, am, an, ao;

            /// <summary>
            /// The table's name is fixed here rather than in dsCyriRa.InitClass, which adds the
            /// table without a name. Lookups such as Tables["Auftraege"] therefore depend on this
            /// string.
            /// </summary>
            public AuftraegeDataTable() {
                this.TableName = "Auftraege";
                this.BeginInit();
                this.InitClass();
                this.EndInit();
            }

            /// <summary>
            /// Expression-bodied accessors return the stored DataColumn field on every call; the
            /// value is whatever the field holds at that moment.
            /// </summary>
            public global::System.Data.DataColumn AuftragsIDColumn => this.columnAuftragsID;
            public global::System.Data.DataColumn MandantIDColumn => this.columnMandantID;
            public global::System.Data.DataColumn MandantTextColumn => this.columnMandantText;
            public global::System.Data.DataColumn BenutzerIDColumn => this.columnBenutzerID;
            public global::System.Data.DataColumn BenutzerVollNameColumn => this.columnBenutzerVollName;
            public global::System.Data.DataColumn VertreterIDColumn => this.columnVertreterID;
            public global::System.Data.DataColumn VertreterVollNameColumn => this.columnVertreterVollName;
            public global::System.Data.DataColumn AuftragsdatumColumn => this.columnAuftragsdatum;
            public global::System.Data.DataColumn AuftragsartIDColumn => this.columnAuftragsartID;
            public global::System.Data.DataColumn AuftragsartTextColumn => this.columnAuftragsartText;
            public global::System.Data.DataColumn AuftragLagerIDColumn => this.columnAuftragLagerID;
            public global::System.Data.DataColumn AuftragLagerTextColumn => this.columnAuftragLagerText;
            public global::System.Data.DataColumn SaisonColumn => this.columnSaison;
            public global::System.Data.DataColumn KundenauftragColumn => this.columnKundenauftrag;
            public global::System.Data.DataColumn ValutaColumn => this.columnValuta;
            public global::System.Data.DataColumn TerminAbColumn => this.columnTerminAb;
            public global::System.Data.DataColumn TerminBisColumn => this.columnTerminBis;
            public global::System.Data.DataColumn NichtLiefernVorColumn => this.columnNichtLiefernVor;
            public global::System.Data.DataColumn SignaturColumn => this.columnSignatur;
            public global::System.Data.DataColumn ProvisionColumn => this.columnProvision;
            public global::System.Data.DataColumn VersandartIDColumn => this.columnVersandartID;
            public global::System.Data.DataColumn VersandartTextColumn => this.columnVersandartText;
            public global::System.Data.DataColumn BemerkungColumn => this.columnBemerkung;
            public global::System.Data.DataColumn AuftragsText01Column => this.columnAuftragsText01;
            public global::System.Data.DataColumn AuftragsText02Column => this.columnAuftragsText02;
        }

        public partial class AuftragspositionenDataTable {

            // Handlers of the four typed events, raised by OnRowChanging/Changed/Deleting/Deleted.
            private AuftragspositionenRowChangeEventHandler ap, aq, ar, at;
        }

        /// <summary>
        /// Every column is a string, so AuftragsDatum holds already formatted text rather than a
        /// DateTime. Columns with the label prefix sit beside value columns of the same stem, for
        /// example labelKundenId and KundenId.
        /// </summary>
        public class dtAuftragDataTable : global::System.Data.TypedTableBase<dtAuftragRow> {

            /// <summary>
            /// Columns are created here by name, and each accessor below finds its column again
            /// through Columns[name]. A column renamed here must also be renamed in its accessor,
            /// otherwise the accessor gets null from the DataColumnCollection indexer.
            /// </summary>
            public dtAuftragDataTable() {
                this.TableName = "dtAuftrag";
                this.Columns.Add("labelKundenId", typeof(string));
                this.Columns.Add("labelKundenAuftrag", typeof(string));
                this.Columns.Add("labelAuftragsDatum", typeof(string));
                this.Columns.Add("labelAuftragsId", typeof(string));
                this.Columns.Add("KundenId", typeof(string));
                this.Columns.Add("KundenAuftrag", typeof(string));
                this.Columns.Add("AuftragsDatum", typeof(string));
                this.Columns.Add("AuftragsId", typeof(string));
                this.Columns.Add("Vertreter", typeof(string));
                this.Columns.Add("labelVertreter", typeof(string));
                this.Columns.Add("Sprache", typeof(string));
                this.Columns.Add("labelAuftrag", typeof(string));
                this.Columns.Add("labelAuftragsArt", typeof(string));
                this.Columns.Add("AuftragsArt", typeof(string));
                this.Columns.Add("VersandArt", typeof(string));
                this.Columns.Add("labelVersandArt", typeof(string));
            }

            public global::System.Data.DataColumn labelKundenIdColumn => this.Columns["labelKundenId"];
            public global::System.Data.DataColumn labelKundenAuftragColumn => this.Columns["labelKundenAuftrag"];
            public global::System.Data.DataColumn labelAuftragsDatumColumn => this.Columns["labelAuftragsDatum"];
            public global::System.Data.DataColumn labelAuftragsIdColumn => this.Columns["labelAuftragsId"];
            public global::System.Data.DataColumn KundenIdColumn => this.Columns["KundenId"];
            public global::System.Data.DataColumn KundenAuftragColumn => this.Columns["KundenAuftrag"];
            public global::System.Data.DataColumn AuftragsDatumColumn => this.Columns["AuftragsDatum"];
            public global::System.Data.DataColumn AuftragsIdColumn => this.Columns["AuftragsId"];
            public global::System.Data.DataColumn VertreterColumn => this.Columns["Vertreter"];
            public global::System.Data.DataColumn labelVertreterColumn => this.Columns["labelVertreter"];
            public global::System.Data.DataColumn SpracheColumn => this.Columns["Sprache"];
            public global::System.Data.DataColumn labelAuftragColumn => this.Columns["labelAuftrag"];
            public global::System.Data.DataColumn labelAuftragsArtColumn => this.Columns["labelAuftragsArt"];
            public global::System.Data.DataColumn AuftragsArtColumn => this.Columns["AuftragsArt"];
            public global::System.Data.DataColumn VersandArtColumn => this.Columns["VersandArt"];
            public global::System.Data.DataColumn labelVersandArtColumn => this.Columns["labelVersandArt"];

            /// <summary>
            /// DataTable.NewRow calls this override, so the rows of this table are dtAuftragRow
            /// instances. GetRowType must name the same class, because the table uses it when it
            /// creates arrays of rows.
            /// </summary>
            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new dtAuftragRow(builder);
            }

            protected override global::System.Type GetRowType() {
                return typeof(dtAuftragRow);
            }
        }

        /// <summary>
        /// Rows hold Groesse as text, Menge as int, two decimal prices, and an int Auftragsposition
        /// that also exists as a column of dtPosition. InitClass adds no DataRelation between the
        /// two tables, so detail rows are matched to position rows only by comparing that value,
        /// and nothing checks that the position exists.
        /// </summary>
        public class dtDetailsDataTable : global::System.Data.TypedTableBase<dtDetailsRow> {

            public dtDetailsDataTable() {
                this.TableName = "dtDetails";
                this.Columns.Add("Groesse", typeof(string));
                this.Columns.Add("Menge", typeof(int));
                this.Columns.Add("Preis", typeof(decimal));
                this.Columns.Add("EmpfohlenerVerkaufspreis", typeof(decimal));
                this.Columns.Add("Auftragsposition", typeof(int));
            }

            public global::System.Data.DataColumn GroesseColumn => this.Columns["Groesse"];
            public global::System.Data.DataColumn MengeColumn => this.Columns["Menge"];
            public global::System.Data.DataColumn PreisColumn => this.Columns["Preis"];
            public global::System.Data.DataColumn EmpfohlenerVerkaufspreisColumn => this.Columns["EmpfohlenerVerkaufspreis"];
            public global::System.Data.DataColumn AuftragspositionColumn => this.Columns["Auftragsposition"];

            /// <summary>
            /// NewRow builds the row through NewRowFromBuilder below, which is why the cast to
            /// dtDetailsRow holds. The new row is detached, its columns hold DBNull until they are
            /// set, and it is not in Rows until AdddtDetailsRow adds it.
            /// </summary>
            public dtDetailsRow NewdtDetailsRow() {
                return ((dtDetailsRow)(this.NewRow()));
            }

            /// <summary>
            /// Rows.Add throws ArgumentException if the row already belongs to this table or to
            /// another one, so each row created by NewdtDetailsRow can be added only once.
            /// </summary>
            public void AdddtDetailsRow(dtDetailsRow row) {
                this.Rows.Add(row);
            }

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new dtDetailsRow(builder);
            }

            protected override global::System.Type GetRowType() {
                return typeof(dtDetailsRow);
            }
        }

        /// <summary>
        /// Pairs of a label column and a value column with the same stem (four pairs), plus
        /// Anschrift, which has no label column. All nine columns are strings.
        /// </summary>
        public class dtKontaktDataTable : global::System.Data.TypedTableBase<dtKontaktRow> {

            public dtKontaktDataTable() {
                this.TableName = "dtKontakt";
                this.Columns.Add("labelTelefonVerkauf", typeof(string));
                this.Columns.Add("labelFaxVerkauf", typeof(string));
                this.Columns.Add("labelEmailVerkauf", typeof(string));
                this.Columns.Add("labelTelefonZentrale", typeof(string));
                this.Columns.Add("TelefonVerkauf", typeof(string));
                this.Columns.Add("FaxVerkauf", typeof(string));
                this.Columns.Add("EmailVerkauf", typeof(string));
                this.Columns.Add("TelefonZentrale", typeof(string));
                this.Columns.Add("Anschrift", typeof(string));
            }

            public global::System.Data.DataColumn labelTelefonVerkaufColumn => this.Columns["labelTelefonVerkauf"];
            public global::System.Data.DataColumn labelFaxVerkaufColumn => this.Columns["labelFaxVerkauf"];
            public global::System.Data.DataColumn labelEmailVerkaufColumn => this.Columns["labelEmailVerkauf"];
            public global::System.Data.DataColumn labelTelefonZentraleColumn => this.Columns["labelTelefonZentrale"];
            public global::System.Data.DataColumn TelefonVerkaufColumn => this.Columns["TelefonVerkauf"];
            public global::System.Data.DataColumn FaxVerkaufColumn => this.Columns["FaxVerkauf"];
            public global::System.Data.DataColumn EmailVerkaufColumn => this.Columns["EmailVerkauf"];
            public global::System.Data.DataColumn TelefonZentraleColumn => this.Columns["TelefonZentrale"];
            public global::System.Data.DataColumn AnschriftColumn => this.Columns["Anschrift"];

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new dtKontaktRow(builder);
            }

            protected override global::System.Type GetRowType() {
                return typeof(dtKontaktRow);
            }
        }

        /// <summary>
        /// The row class dtKopfRow keeps a typed reference to this table, which it takes in its
        /// constructor from the Table of the builder.
        /// </summary>
        public class dtKopfDataTable : global::System.Data.TypedTableBase<dtKopfRow> {

            public dtKopfDataTable() {
                this.TableName = "dtKopf";
                this.Columns.Add("fileLogo1", typeof(string));
                this.Columns.Add("fileLogo2", typeof(string));
                this.Columns.Add("labelAuftragsBestaetigung", typeof(string));
            }

            public global::System.Data.DataColumn fileLogo1Column => this.Columns["fileLogo1"];
            public global::System.Data.DataColumn fileLogo2Column => this.Columns["fileLogo2"];
            public global::System.Data.DataColumn labelAuftragsBestaetigungColumn => this.Columns["labelAuftragsBestaetigung"];

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new dtKopfRow(builder);
            }

            protected override global::System.Type GetRowType() {
                return typeof(dtKopfRow);
            }
        }

        /// <summary>
        /// The street column is spelled Straße, with a non-ASCII letter. StraßeColumn looks it up
        /// with exactly that spelling, so any caller that indexes the column by name must use the
        /// same string.
        /// </summary>
        public class dtKundenAnschriftDataTable : global::System.Data.TypedTableBase<dtKundenAnschriftRow> {

            public dtKundenAnschriftDataTable() {
                this.TableName = "dtKundenAnschrift";
                this.Columns.Add("labelKunde", typeof(string));
                this.Columns.Add("Name", typeof(string));
                this.Columns.Add("Straße", typeof(string));
                this.Columns.Add("Plz", typeof(string));
                this.Columns.Add("Ort", typeof(string));
                this.Columns.Add("UstID", typeof(string));
                this.Columns.Add("Name2", typeof(string));
                this.Columns.Add("Name3", typeof(string));
            }

            public global::System.Data.DataColumn labelKundeColumn => this.Columns["labelKunde"];
            public global::System.Data.DataColumn NameColumn => this.Columns["Name"];
            public global::System.Data.DataColumn StraßeColumn => this.Columns["Straße"];
            public global::System.Data.DataColumn PlzColumn => this.Columns["Plz"];
            public global::System.Data.DataColumn OrtColumn => this.Columns["Ort"];
            public global::System.Data.DataColumn UstIDColumn => this.Columns["UstID"];
            public global::System.Data.DataColumn Name2Column => this.Columns["Name2"];
            public global::System.Data.DataColumn Name3Column => this.Columns["Name3"];

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new dtKundenAnschriftRow(builder);
            }

            protected override global::System.Type GetRowType() {
                return typeof(dtKundenAnschriftRow);
            }
        }

        /// <summary>
        /// bitIstSichtbar is the only bool column in this table. The name columns are Name1 and
        /// Name2 here, but Name, Name2 and Name3 in dtKundenAnschrift, so code that fills both
        /// address tables cannot share one set of column names.
        /// </summary>
        public class dtLieferAnschriftDataTable : global::System.Data.TypedTableBase<dtLieferAnschriftRow> {

            public dtLieferAnschriftDataTable() {
                this.TableName = "dtLieferAnschrift";
                this.Columns.Add("labelLieferungAn", typeof(string));
                this.Columns.Add("Name1", typeof(string));
                this.Columns.Add("Name2", typeof(string));
                this.Columns.Add("Straße", typeof(string));
                this.Columns.Add("Plz", typeof(string));
                this.Columns.Add("Ort", typeof(string));
                this.Columns.Add("Land", typeof(string));
                this.Columns.Add("bitIstSichtbar", typeof(bool));
            }

            public global::System.Data.DataColumn labelLieferungAnColumn => this.Columns["labelLieferungAn"];
            public global::System.Data.DataColumn Name1Column => this.Columns["Name1"];
            public global::System.Data.DataColumn Name2Column => this.Columns["Name2"];
            public global::System.Data.DataColumn StraßeColumn => this.Columns["Straße"];
            public global::System.Data.DataColumn PlzColumn => this.Columns["Plz"];
            public global::System.Data.DataColumn OrtColumn => this.Columns["Ort"];
            public global::System.Data.DataColumn LandColumn => this.Columns["Land"];
            public global::System.Data.DataColumn bitIstSichtbarColumn => this.Columns["bitIstSichtbar"];

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new dtLieferAnschriftRow(builder);
            }

            protected override global::System.Type GetRowType() {
                return typeof(dtLieferAnschriftRow);
            }
        }

        /// <summary>
        /// Auftragsposition is the int value that dtDetails rows repeat. Lieferdatum is a DateTime
        /// column, so an unset date is DBNull rather than a default date. Farbnummer is an int
        /// here, while Farbe is text.
        /// </summary>
        public class dtPositionDataTable : global::System.Data.TypedTableBase<dtPositionRow> {

            public dtPositionDataTable() {
                this.TableName = "dtPosition";
                this.Columns.Add("Auftragsposition", typeof(int));
                this.Columns.Add("Artikelgruppe", typeof(string));
                this.Columns.Add("Bezeichnung", typeof(string));
                this.Columns.Add("Farbe", typeof(string));
                this.Columns.Add("Lieferdatum", typeof(global::System.DateTime));
                this.Columns.Add("PositionsMenge", typeof(int));
                this.Columns.Add("PositionsPreis", typeof(decimal));
                this.Columns.Add("Farbnummer", typeof(int));
            }

            public global::System.Data.DataColumn AuftragspositionColumn => this.Columns["Auftragsposition"];
            public global::System.Data.DataColumn ArtikelgruppeColumn => this.Columns["Artikelgruppe"];
            public global::System.Data.DataColumn BezeichnungColumn => this.Columns["Bezeichnung"];
            public global::System.Data.DataColumn FarbeColumn => this.Columns["Farbe"];
            public global::System.Data.DataColumn LieferdatumColumn => this.Columns["Lieferdatum"];
            public global::System.Data.DataColumn PositionsMengeColumn => this.Columns["PositionsMenge"];
            public global::System.Data.DataColumn PositionsPreisColumn => this.Columns["PositionsPreis"];
            public global::System.Data.DataColumn FarbnummerColumn => this.Columns["Farbnummer"];

            /// <summary>
            /// Works like NewdtDetailsRow: the cast relies on NewRowFromBuilder below, and the row
            /// stays detached until AdddtPositionRow adds it.
            /// </summary>
            public dtPositionRow NewdtPositionRow() {
                return ((dtPositionRow)(this.NewRow()));
            }

            /// <summary>
            /// Like AdddtDetailsRow, this throws if the row is already in a table.
            /// </summary>
            public void AdddtPositionRow(dtPositionRow row) {
                this.Rows.Add(row);
            }

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new dtPositionRow(builder);
            }

            protected override global::System.Type GetRowType() {
                return typeof(dtPositionRow);
            }
        }

        /// <summary>
        /// All three totals are decimal, including GesamtMenge, although Menge and PositionsMenge
        /// are int columns. Storing an int sum such as 3 + 4 gives the value 7m.
        /// </summary>
        public class dtSummeDataTable : global::System.Data.TypedTableBase<dtSummeRow> {

            public dtSummeDataTable() {
                this.TableName = "dtSumme";
                this.Columns.Add("GesamtMenge", typeof(decimal));
                this.Columns.Add("GesamtPreis", typeof(decimal));
                this.Columns.Add("Mehrwertsteuer", typeof(decimal));
            }

            public global::System.Data.DataColumn GesamtMengeColumn => this.Columns["GesamtMenge"];
            public global::System.Data.DataColumn GesamtPreisColumn => this.Columns["GesamtPreis"];
            public global::System.Data.DataColumn MehrwertsteuerColumn => this.Columns["Mehrwertsteuer"];

            /// <summary>
            /// The cast relies on NewRowFromBuilder below; the row holds DBNull in every column
            /// until the caller sets values.
            /// </summary>
            public dtSummeRow NewdtSummeRow() {
                return ((dtSummeRow)(this.NewRow()));
            }

            public void AdddtSummeRow(dtSummeRow row) {
                this.Rows.Add(row);
            }

            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new dtSummeRow(builder);
            }

            protected override global::System.Type GetRowType() {
                return typeof(dtSummeRow);
            }
        }

        public partial class dtKopfRow {

            /// <summary>
            /// A typed reference to the owning table, so code in this row class can reach the
            /// table's typed column accessors without casting Table each time.
            /// </summary>
            private dtKopfDataTable tabledtKopf;

            internal dtKopfRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                // Rows built by dtKopfDataTable.NewRowFromBuilder always have a dtKopfDataTable as
                // their Table, so this cast holds. A builder coming from any other table would
                // make it throw InvalidCastException.
                this.tabledtKopf = ((dtKopfDataTable)(this.Table));
            }
        }

        /// <summary>
        /// The signature of the handlers held in the fields al, am, an and ao of
        /// AuftraegeDataTable.
        /// </summary>
        public delegate void AuftraegeRowChangeEventHandler(object sender, AuftraegeRowChangeEvent e);

        /// <summary>
        /// Row and Action are read-only and are set only in the constructor, so every handler sees
        /// the same row and the same DataRowAction, for example Add, Change or Delete, that the
        /// event was raised with.
        /// </summary>
        public class AuftraegeRowChangeEvent : global::System.EventArgs {

            public AuftraegeRowChangeEvent(AuftraegeRow row, global::System.Data.DataRowAction action) {
                this.Row = row;
                this.Action = action;
            }

            public AuftraegeRow Row { get; }

            public global::System.Data.DataRowAction Action { get; }
        }

        /// <summary>
        /// The signature of the handlers held in the fields ap, aq, ar and at of
        /// AuftragspositionenDataTable.
        /// </summary>
        public delegate void AuftragspositionenRowChangeEventHandler(object sender, AuftragspositionenRowChangeEvent e);

        /// <summary>
        /// Has the same shape as AuftraegeRowChangeEvent. The row and action passed in stay fixed
        /// for every handler.
        /// </summary>
        public class AuftragspositionenRowChangeEvent : global::System.EventArgs {

            public AuftragspositionenRowChangeEvent(AuftragspositionenRow row, global::System.Data.DataRowAction action) {
                this.Row = row;
                this.Action = action;
            }

            public AuftragspositionenRow Row { get; }

            public global::System.Data.DataRowAction Action { get; }
        }
    }
}

#pragma warning restore 1591
