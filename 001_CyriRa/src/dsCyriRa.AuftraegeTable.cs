#pragma warning disable 1591

namespace CyriRa {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    [global::System.Serializable()]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    [global::System.ComponentModel.ToolboxItem(true)]
    [global::System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema")]
    [global::System.Xml.Serialization.XmlRootAttribute("dsCyriRa")]
    [global::System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")]
    public partial class dsCyriRa : global::System.Data.DataSet {
        /// <summary>
        /// Represents the strongly named DataTable class.
        /// </summary>
        [global::System.Serializable()]
        [global::System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")]
        public partial class AuftraegeDataTable : global::System.Data.TypedTableBase<AuftraegeRow> {

            /// <summary>
            /// Fills the empty table with its columns in a fixed order and then applies the key
            /// constraint and column rules. The constraint has to come after the Columns.Add calls
            /// because it refers to columns that must already be in the collection. Each column is
            /// kept in a field as well as in Columns, so typed accessors reach it without a lookup
            /// by name. Running this a second time on the same table would fail, because
            /// Columns.Add rejects a second column with a name already present.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            private void InitClass() {
                // Ordinals follow the order of these Add calls: AuftragsID is ordinal 0, MandantID
                // 1, MandantText 2, and so on. ItemArray contents and any positional access depend
                // on this sequence. MappingType.Element makes each column a child element rather
                // than an attribute when the table is written as XML.
                this.columnAuftragsID = new global::System.Data.DataColumn("AuftragsID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsID);
                this.columnMandantID = new global::System.Data.DataColumn("MandantID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnMandantID);
                this.columnMandantText = new global::System.Data.DataColumn("MandantText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnMandantText);
                this.columnBenutzerID = new global::System.Data.DataColumn("BenutzerID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBenutzerID);
                this.columnBenutzerVollName = new global::System.Data.DataColumn("BenutzerVollName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBenutzerVollName);
                // VertreterID is a string column limited to 10 characters, unlike the int-typed ID
                // columns around it, so comparing it with those IDs needs a conversion.
                this.columnVertreterID = new global::System.Data.DataColumn("VertreterID", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVertreterID);
                this.columnVertreterVollName = new global::System.Data.DataColumn("VertreterVollName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVertreterVollName);
                // No column here has a DefaultValue set, so apart from the auto-incremented
                // AuftragsID a new row holds DBNull in every column, this DateTime one included,
                // until a value is assigned.
                this.columnAuftragsdatum = new global::System.Data.DataColumn("Auftragsdatum", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsdatum);
                this.columnAuftragsartID = new global::System.Data.DataColumn("AuftragsartID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsartID);
                this.columnAuftragsartText = new global::System.Data.DataColumn("AuftragsartText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsartText);
                this.columnAuftragLagerID = new global::System.Data.DataColumn("AuftragLagerID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragLagerID);
                this.columnAuftragLagerText = new global::System.Data.DataColumn("AuftragLagerText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragLagerText);
                this.columnSaison = new global::System.Data.DataColumn("Saison", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSaison);
                this.columnKundenauftrag = new global::System.Data.DataColumn("Kundenauftrag", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundenauftrag);
                this.columnValuta = new global::System.Data.DataColumn("Valuta", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnValuta);
                this.columnTerminAb = new global::System.Data.DataColumn("TerminAb", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTerminAb);
                this.columnTerminBis = new global::System.Data.DataColumn("TerminBis", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTerminBis);
                this.columnNichtLiefernVor = new global::System.Data.DataColumn("NichtLiefernVor", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnNichtLiefernVor);
                this.columnSignatur = new global::System.Data.DataColumn("Signatur", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSignatur);
                // Provision, KundeRabatt and Rabatt are the decimal columns of this table; decimal
                // keeps base-10 fractions such as 0.1 exact, which double would not.
                this.columnProvision = new global::System.Data.DataColumn("Provision", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnProvision);
                this.columnVersandartID = new global::System.Data.DataColumn("VersandartID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVersandartID);
                this.columnVersandartText = new global::System.Data.DataColumn("VersandartText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVersandartText);
                this.columnBemerkung = new global::System.Data.DataColumn("Bemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBemerkung);
                // AuftragsText01 to AuftragsText05 take ordinals 23 to 27 and each is limited to
                // 50 characters further down.
                this.columnAuftragsText01 = new global::System.Data.DataColumn("AuftragsText01", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsText01);
                this.columnAuftragsText02 = new global::System.Data.DataColumn("AuftragsText02", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsText02);
                this.columnAuftragsText03 = new global::System.Data.DataColumn("AuftragsText03", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsText03);
                this.columnAuftragsText04 = new global::System.Data.DataColumn("AuftragsText04", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsText04);
                this.columnAuftragsText05 = new global::System.Data.DataColumn("AuftragsText05", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsText05);
                this.columnStatusID = new global::System.Data.DataColumn("StatusID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnStatusID);
                this.columnStatusText = new global::System.Data.DataColumn("StatusText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnStatusText);
                this.columnProduktbereichID = new global::System.Data.DataColumn("ProduktbereichID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnProduktbereichID);
                this.columnProduktbereichText = new global::System.Data.DataColumn("ProduktbereichText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnProduktbereichText);
                // KundenID is the only 64-bit (long) column in this table; the other ID columns
                // are int, except VertreterID, which is a string.
                this.columnKundenID = new global::System.Data.DataColumn("KundenID", typeof(long), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundenID);
                this.columnKundePreisliste = new global::System.Data.DataColumn("KundePreisliste", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundePreisliste);
                this.columnKundeWaehrung = new global::System.Data.DataColumn("KundeWaehrung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeWaehrung);
                this.columnKundeRabatt = new global::System.Data.DataColumn("KundeRabatt", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeRabatt);
                // KundeName1 to KundeName3 take ordinals 36 to 38, each limited to 50 characters.
                this.columnKundeName1 = new global::System.Data.DataColumn("KundeName1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeName1);
                this.columnKundeName2 = new global::System.Data.DataColumn("KundeName2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeName2);
                this.columnKundeName3 = new global::System.Data.DataColumn("KundeName3", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeName3);
                this.columnKundeStrasse = new global::System.Data.DataColumn("KundeStrasse", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeStrasse);
                this.columnKundePLZ = new global::System.Data.DataColumn("KundePLZ", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundePLZ);
                this.columnKundeOrt = new global::System.Data.DataColumn("KundeOrt", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeOrt);
                this.columnKundeLaendercode = new global::System.Data.DataColumn("KundeLaendercode", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeLaendercode);
                this.columnKundeLand = new global::System.Data.DataColumn("KundeLand", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeLand);
                this.columnKundeTelefon = new global::System.Data.DataColumn("KundeTelefon", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeTelefon);
                this.columnKundeMobil = new global::System.Data.DataColumn("KundeMobil", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeMobil);
                this.columnKundeTelefax = new global::System.Data.DataColumn("KundeTelefax", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeTelefax);
                this.columnKundeEmail = new global::System.Data.DataColumn("KundeEmail", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeEmail);
                this.columnKundeUstID = new global::System.Data.DataColumn("KundeUstID", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeUstID);
                this.columnKundeZahlungsbedingung1 = new global::System.Data.DataColumn("KundeZahlungsbedingung1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeZahlungsbedingung1);
                this.columnKundeZahlungsbedingung2 = new global::System.Data.DataColumn("KundeZahlungsbedingung2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeZahlungsbedingung2);
                this.columnKundeZahlungsbedingung3 = new global::System.Data.DataColumn("KundeZahlungsbedingung3", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeZahlungsbedingung3);
                this.columnKundeBemerkung = new global::System.Data.DataColumn("KundeBemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundeBemerkung);
                // The Rechnung columns occupy ordinals 53 to 59 and the Liefer columns below them
                // ordinals 60 to 66; each group ends with a Bemerkung column limited to 150
                // characters.
                this.columnRechnungName1 = new global::System.Data.DataColumn("RechnungName1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRechnungName1);
                this.columnRechnungName2 = new global::System.Data.DataColumn("RechnungName2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRechnungName2);
                this.columnRechnungStrasse = new global::System.Data.DataColumn("RechnungStrasse", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRechnungStrasse);
                this.columnRechnungPLZ = new global::System.Data.DataColumn("RechnungPLZ", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRechnungPLZ);
                this.columnRechnungOrt = new global::System.Data.DataColumn("RechnungOrt", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRechnungOrt);
                this.columnRechnungLand = new global::System.Data.DataColumn("RechnungLand", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRechnungLand);
                this.columnRechnungBemerkung = new global::System.Data.DataColumn("RechnungBemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRechnungBemerkung);
                this.columnLieferName1 = new global::System.Data.DataColumn("LieferName1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLieferName1);
                this.columnLieferName2 = new global::System.Data.DataColumn("LieferName2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLieferName2);
                this.columnLieferStrasse = new global::System.Data.DataColumn("LieferStrasse", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLieferStrasse);
                this.columnLieferPLZ = new global::System.Data.DataColumn("LieferPLZ", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLieferPLZ);
                this.columnLieferOrt = new global::System.Data.DataColumn("LieferOrt", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLieferOrt);
                this.columnLieferLand = new global::System.Data.DataColumn("LieferLand", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLieferLand);
                this.columnLieferBemerkung = new global::System.Data.DataColumn("LieferBemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLieferBemerkung);
                this.columnEmpfangen = new global::System.Data.DataColumn("Empfangen", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnEmpfangen);
                // Rabatt is added last, at ordinal 68, which gives the table 69 columns; a column
                // appended after it leaves every earlier ordinal unchanged.
                this.columnRabatt = new global::System.Data.DataColumn("Rabatt", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt);
                // The final true argument makes this constraint the primary key, so PrimaryKey
                // becomes the single AuftragsID column and Rows.Find(id) can look rows up by it.
                // While constraints are enforced, adding a row whose AuftragsID equals that of an
                // existing row throws a ConstraintException.
                this.Constraints.Add(new global::System.Data.UniqueConstraint("Constraint1", new global::System.Data.DataColumn[] {
                                this.columnAuftragsID}, true));
                // AutoIncrement fills AuftragsID for each new row, which is why a row can be added
                // without assigning this non-null, read-only column.
                this.columnAuftragsID.AutoIncrement = true;
                // With seed -1 and step -1 the first new row gets -1, the next -2, then -3, and so
                // on. Keys created locally are therefore negative and stay apart from any positive
                // keys loaded into the table.
                this.columnAuftragsID.AutoIncrementSeed = -1;
                this.columnAuftragsID.AutoIncrementStep = -1;
                // Not allowing DBNull together with the auto-increment above means every row in
                // the table carries a key value.
                this.columnAuftragsID.AllowDBNull = false;
                // ReadOnly makes any assignment to AuftragsID on a row that is already in the
                // table throw a ReadOnlyException; the value comes from the auto-increment when
                // the row is created.
                this.columnAuftragsID.ReadOnly = true;
                // Unique is true, as the primary key constraint above already requires.
                this.columnAuftragsID.Unique = true;
                // MaxLength applies to string columns: assigning a longer string, for example a
                // 51-character MandantText, throws an ArgumentException, while exactly 50
                // characters are accepted. Every string column of this table gets a limit in the
                // lines below; the non-string columns keep the default of -1, meaning no limit.
                this.columnMandantText.MaxLength = 50;
                // BenutzerID and AuftragsID are the only columns that disallow DBNull. BenutzerID
                // has neither a default nor an auto-increment, so it must be assigned before
                // Rows.Add, or adding the row throws a NoNullAllowedException.
                this.columnBenutzerID.AllowDBNull = false;
                this.columnBenutzerVollName.MaxLength = 50;
                this.columnVertreterID.MaxLength = 10;
                this.columnVertreterVollName.MaxLength = 50;
                this.columnAuftragsartText.MaxLength = 20;
                this.columnAuftragLagerText.MaxLength = 50;
                this.columnSaison.MaxLength = 10;
                this.columnKundenauftrag.MaxLength = 20;
                // Signatur allows 1500 characters, far more than any other column here; the next
                // largest limit is 150, on the KundeBemerkung, RechnungBemerkung and
                // LieferBemerkung columns.
                this.columnSignatur.MaxLength = 1500;
                this.columnVersandartText.MaxLength = 20;
                this.columnBemerkung.MaxLength = 100;
                this.columnAuftragsText01.MaxLength = 50;
                this.columnAuftragsText02.MaxLength = 50;
                this.columnAuftragsText03.MaxLength = 50;
                this.columnAuftragsText04.MaxLength = 50;
                this.columnAuftragsText05.MaxLength = 50;
                this.columnStatusText.MaxLength = 20;
                this.columnProduktbereichText.MaxLength = 20;
                this.columnKundePreisliste.MaxLength = 10;
                // KundeWaehrung has the tightest limit at 3 characters: a three-character value is
                // accepted and a four-character value throws.
                this.columnKundeWaehrung.MaxLength = 3;
                this.columnKundeName1.MaxLength = 50;
                this.columnKundeName2.MaxLength = 50;
                this.columnKundeName3.MaxLength = 50;
                this.columnKundeStrasse.MaxLength = 50;
                this.columnKundePLZ.MaxLength = 10;
                this.columnKundeOrt.MaxLength = 50;
                this.columnKundeLaendercode.MaxLength = 10;
                this.columnKundeLand.MaxLength = 50;
                this.columnKundeTelefon.MaxLength = 50;
                this.columnKundeMobil.MaxLength = 50;
                this.columnKundeTelefax.MaxLength = 50;
                this.columnKundeEmail.MaxLength = 50;
                this.columnKundeUstID.MaxLength = 20;
                this.columnKundeZahlungsbedingung1.MaxLength = 50;
                this.columnKundeZahlungsbedingung2.MaxLength = 50;
                this.columnKundeZahlungsbedingung3.MaxLength = 50;
                this.columnKundeBemerkung.MaxLength = 150;
                this.columnRechnungName1.MaxLength = 50;
                this.columnRechnungName2.MaxLength = 50;
                this.columnRechnungStrasse.MaxLength = 50;
                this.columnRechnungPLZ.MaxLength = 10;
                this.columnRechnungOrt.MaxLength = 50;
                this.columnRechnungLand.MaxLength = 50;
                this.columnRechnungBemerkung.MaxLength = 150;
                this.columnLieferName1.MaxLength = 50;
                this.columnLieferName2.MaxLength = 50;
                this.columnLieferStrasse.MaxLength = 50;
                this.columnLieferPLZ.MaxLength = 10;
                this.columnLieferOrt.MaxLength = 50;
                this.columnLieferLand.MaxLength = 50;
                this.columnLieferBemerkung.MaxLength = 150;
            }

            /// <summary>
            /// NewRow builds the row through NewRowFromBuilder below, so the cast to AuftraegeRow
            /// succeeds for this table. The returned row is detached: it has the table's columns
            /// and an AuftragsID, but it is not in Rows until Rows.Add is called. The
            /// auto-increment value is consumed at creation, so a discarded row leaves a gap; if
            /// the row given -1 is never added, the next added row gets -2.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public AuftraegeRow NewAuftraegeRow() {
                return ((AuftraegeRow)(this.NewRow()));
            }

            /// <summary>
            /// DataTable calls this whenever it needs a new row object, for NewRow and when rows
            /// are loaded, so the rows this table builds are AuftraegeRow instances.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new AuftraegeRow(builder);
            }

            /// <summary>
            /// Returning the typed row class lets the table create arrays of AuftraegeRow rather
            /// than plain DataRow arrays when it builds row arrays, for example for Select.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            protected override global::System.Type GetRowType() {
                return typeof(AuftraegeRow);
            }

            /// <summary>
            /// Calls base.OnRowChanged first, which raises DataTable's own RowChanged event, and
            /// then invokes am if it is set. The three overrides below follow the same pattern with
            /// their own fields: al before a change, an before a deletion and ao after one. Casting
            /// e.Row is valid because NewRowFromBuilder makes the rows of this table AuftraegeRow
            /// objects.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            protected override void OnRowChanged(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanged(e);
                // When am is null, no AuftraegeRowChangeEvent is created.
                if ((this.am != null)) {
                    // e.Action is passed on unchanged, for example DataRowAction.Add for a row
                    // just added and DataRowAction.Change for an edited one.
                    this.am(this, new AuftraegeRowChangeEvent(((AuftraegeRow)(e.Row)), e.Action));
                }
            }

            /// <summary>
            /// Runs before the change takes effect, with the base event raised first; handlers in
            /// al therefore still see the row's values from before the change.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            protected override void OnRowChanging(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanging(e);
                if ((this.al != null)) {
                    this.al(this, new AuftraegeRowChangeEvent(((AuftraegeRow)(e.Row)), e.Action));
                }
            }

            /// <summary>
            /// Handlers in ao receive a row already in the Deleted state; reading its current
            /// values throws a DeletedRowInaccessibleException, so only its DataRowVersion.Original
            /// values can be read.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            protected override void OnRowDeleted(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleted(e);
                if ((this.ao != null)) {
                    this.ao(this, new AuftraegeRowChangeEvent(((AuftraegeRow)(e.Row)), e.Action));
                }
            }

            /// <summary>
            /// Runs before the deletion happens, so handlers in an can still read the row's current
            /// values.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            protected override void OnRowDeleting(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleting(e);
                if ((this.an != null)) {
                    this.an(this, new AuftraegeRowChangeEvent(((AuftraegeRow)(e.Row)), e.Action));
                }
            }

            /// <summary>
            /// Rows.Remove takes the row out of the table at once, where row.Delete would only mark
            /// it Deleted until AcceptChanges. After Remove the table keeps no record of the
            /// deletion among its pending changes.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public void RemoveAuftraegeRow(AuftraegeRow row) {
                this.Rows.Remove(row);
            }

            /// <summary>
            /// XmlSchemaProviderAttribute on the class names this method, so XmlSerializer calls it
            /// with the schema set it is building. The returned complex type describes the table as
            /// a sequence of XML Schema elements followed by one diffgram element, plus two fixed
            /// attributes that name the dataset namespace and the table type. As a side effect, it
            /// makes sure the dataset's own schema is in xs.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public static global::System.Xml.Schema.XmlSchemaComplexType GetTypedTableSchema(global::System.Xml.Schema.XmlSchemaSet xs) {
                global::System.Xml.Schema.XmlSchemaComplexType type = new global::System.Xml.Schema.XmlSchemaComplexType();
                global::System.Xml.Schema.XmlSchemaSequence sequence = new global::System.Xml.Schema.XmlSchemaSequence();
                // A throwaway dsCyriRa is built only to read its Namespace and its serializable
                // schema; no rows are involved.
                dsCyriRa ds = new dsCyriRa();
                global::System.Xml.Schema.XmlSchemaAny any1 = new global::System.Xml.Schema.XmlSchemaAny();
                // First wildcard: zero or more elements from the XML Schema namespace, so an
                // inline schema can precede the data.
                any1.Namespace = "http://www.w3.org/2001/XMLSchema";
                any1.MinOccurs = new decimal(0);
                // decimal.MaxValue is how XmlSchemaParticle represents maxOccurs="unbounded".
                any1.MaxOccurs = decimal.MaxValue;
                // Lax processing validates content when a matching declaration is found and
                // accepts it unchecked otherwise.
                any1.ProcessContents = global::System.Xml.Schema.XmlSchemaContentProcessing.Lax;
                sequence.Items.Add(any1);
                global::System.Xml.Schema.XmlSchemaAny any2 = new global::System.Xml.Schema.XmlSchemaAny();
                // Second wildcard: one element from the diffgram namespace, with MinOccurs 1 and
                // MaxOccurs left at its default of 1.
                any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1";
                any2.MinOccurs = new decimal(1);
                any2.ProcessContents = global::System.Xml.Schema.XmlSchemaContentProcessing.Lax;
                sequence.Items.Add(any2);
                global::System.Xml.Schema.XmlSchemaAttribute attribute1 = new global::System.Xml.Schema.XmlSchemaAttribute();
                attribute1.Name = "namespace";
                // Fixes the namespace attribute to the dataset's Namespace, read from the
                // temporary dsCyriRa built above.
                attribute1.FixedValue = ds.Namespace;
                type.Attributes.Add(attribute1);
                global::System.Xml.Schema.XmlSchemaAttribute attribute2 = new global::System.Xml.Schema.XmlSchemaAttribute();
                attribute2.Name = "tableTypeName";
                // The type name is a string literal, so renaming the class leaves this value
                // unchanged.
                attribute2.FixedValue = "AuftraegeDataTable";
                type.Attributes.Add(attribute2);
                type.Particle = sequence;
                // GetSchemaSerializable returns the dataset's schema; its TargetNamespace is the
                // key used to look for existing schemas in xs.
                global::System.Xml.Schema.XmlSchema dsSchema = ds.GetSchemaSerializable();
                // When xs holds no schema in that namespace, the comparison is skipped and
                // dsSchema is added directly.
                if (xs.Contains(dsSchema.TargetNamespace)) {
                    global::System.IO.MemoryStream s1 = new global::System.IO.MemoryStream();
                    global::System.IO.MemoryStream s2 = new global::System.IO.MemoryStream();
                    try {
                        global::System.Xml.Schema.XmlSchema schema = null;
                        // dsSchema is written into s1 once. Each candidate is written into s2, and
                        // SetLength(0) clears the previous candidate's bytes first, so s2 holds
                        // exactly one schema at a time.
                        dsSchema.Write(s1);
                        // Walks every schema xs holds for the target namespace, comparing each
                        // with dsSchema in turn.
                        for (global::System.Collections.IEnumerator schemas = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator(); schemas.MoveNext(); ) {
                            schema = ((global::System.Xml.Schema.XmlSchema)(schemas.Current));
                            s2.SetLength(0);
                            schema.Write(s2);
                            // Candidates whose written length differs from s1's are skipped
                            // without a byte comparison; both streams are rewound before the
                            // comparison starts.
                            if ((s1.Length == s2.Length)) {
                                s1.Position = 0;
                                s2.Position = 0;
                                // The loop body is empty: the condition does the work, and each
                                // ReadByte advances both streams by one byte. The loop stops when
                                // s1 reaches its end or at the first unequal pair of bytes.
                                for (; ((s1.Position != s1.Length) 
                                            && (s1.ReadByte() == s2.ReadByte())); ) {
                                    ;
                                }
                                // When s1's position has reached its length, the candidate counts
                                // as already present, and type is returned without adding
                                // dsSchema, so xs does not receive a second copy for that
                                // namespace.
                                if ((s1.Position == s1.Length)) {
                                    return type;
                                }
                            }
                        }
                    }
                    finally {
                        // The finally block closes both streams on every exit path, including the
                        // early return and any exception thrown by Write.
                        if ((s1 != null)) {
                            s1.Close();
                        }
                        if ((s2 != null)) {
                            s2.Close();
                        }
                    }
                }
                // Reached when the namespace was absent or no candidate matched; dsSchema is added
                // so the type's content can be resolved against it.
                xs.Add(dsSchema);
                return type;
            }
        }
        
        /// <summary>
        ///Represents the strongly named DataTable class.
        ///</summary>
        [global::System.Serializable()]
        [global::System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")]
        public partial class AuftragspositionenDataTable : global::System.Data.TypedTableBase<AuftragspositionenRow> {
            
            /// <summary>
            /// Each field holds one column of the Auftragspositionen table, and the column
            /// properties below return these fields directly. The list includes runs of 19 numbered
            /// fields each for GR, ME and PR (01 to 19) and five Rabatt groups of Type, Text and
            /// Value.
            /// </summary>
            private global::System.Data.DataColumn columnAuftragspositionID;
            
            private global::System.Data.DataColumn columnAuftragsID;
            
            private global::System.Data.DataColumn columnArtikel;
            
            private global::System.Data.DataColumn columnArtikelgruppe;
            
            private global::System.Data.DataColumn columnProduktbereichID;
            
            private global::System.Data.DataColumn columnProduktbereichText;
            
            private global::System.Data.DataColumn columnLagerID;
            
            private global::System.Data.DataColumn columnLagerText;
            
            private global::System.Data.DataColumn columnBezeichnung1;
            
            private global::System.Data.DataColumn columnBezeichnung2;
            
            private global::System.Data.DataColumn columnBezeichnung3;
            
            private global::System.Data.DataColumn columnBezeichnung4;
            
            private global::System.Data.DataColumn columnFarbnummer;
            
            private global::System.Data.DataColumn columnFarbe;
            
            private global::System.Data.DataColumn columnEinheit;
            
            private global::System.Data.DataColumn columnBild;
            
            private global::System.Data.DataColumn columnBild02;
            
            private global::System.Data.DataColumn columnBild03;
            
            private global::System.Data.DataColumn columnEKPreis;
            
            private global::System.Data.DataColumn columnVKPreis;
            
            private global::System.Data.DataColumn columnArtikelbemerkung;
            
            /// <summary>
            /// GR01 to GR19 form a run of 19 fields, matched number for number by the ME01 to ME19
            /// and PR01 to PR19 runs below.
            /// </summary>
            private global::System.Data.DataColumn columnGR01;
            
            private global::System.Data.DataColumn columnGR02;
            
            private global::System.Data.DataColumn columnGR03;
            
            private global::System.Data.DataColumn columnGR04;
            
            private global::System.Data.DataColumn columnGR05;
            
            private global::System.Data.DataColumn columnGR06;
            
            private global::System.Data.DataColumn columnGR07;
            
            private global::System.Data.DataColumn columnGR08;
            
            private global::System.Data.DataColumn columnGR09;
            
            private global::System.Data.DataColumn columnGR10;
            
            private global::System.Data.DataColumn columnGR11;
            
            private global::System.Data.DataColumn columnGR12;
            
            private global::System.Data.DataColumn columnGR13;
            
            private global::System.Data.DataColumn columnGR14;
            
            private global::System.Data.DataColumn columnGR15;
            
            private global::System.Data.DataColumn columnGR16;
            
            private global::System.Data.DataColumn columnGR17;
            
            private global::System.Data.DataColumn columnGR18;
            
            private global::System.Data.DataColumn columnGR19;
            
            private global::System.Data.DataColumn columnSollLfzAb;
            
            private global::System.Data.DataColumn columnSollLfzBis;
            
            private global::System.Data.DataColumn columnLfzAb;
            
            private global::System.Data.DataColumn columnLfzBis;
            
            private global::System.Data.DataColumn columnLfzID;
            
            private global::System.Data.DataColumn columnLfzText;
            
            private global::System.Data.DataColumn columnLfzKW;
            
            private global::System.Data.DataColumn columnKundenartikel;
            
            private global::System.Data.DataColumn columnPositionsbemerkung;
            
            private global::System.Data.DataColumn columnAuftragspositionText01;
            
            private global::System.Data.DataColumn columnAuftragspositionText02;
            
            private global::System.Data.DataColumn columnAuftragspositionText03;
            
            private global::System.Data.DataColumn columnAuftragspositionText04;
            
            private global::System.Data.DataColumn columnAuftragspositionText05;
            
            private global::System.Data.DataColumn columnTerminAusVerfuegbarkeit;
            
            private global::System.Data.DataColumn columnSortiment;
            
            private global::System.Data.DataColumn columnAnzahlSortimente;
            
            /// <summary>
            /// ME01 to ME19 repeat the 01 to 19 numbering of the GR run above.
            /// </summary>
            private global::System.Data.DataColumn columnME01;
            
            private global::System.Data.DataColumn columnME02;
            
            private global::System.Data.DataColumn columnME03;
            
            private global::System.Data.DataColumn columnME04;
            
            private global::System.Data.DataColumn columnME05;
            
            private global::System.Data.DataColumn columnME06;
            
            private global::System.Data.DataColumn columnME07;
            
            private global::System.Data.DataColumn columnME08;
            
            private global::System.Data.DataColumn columnME09;
            
            private global::System.Data.DataColumn columnME10;
            
            private global::System.Data.DataColumn columnME11;
            
            private global::System.Data.DataColumn columnME12;
            
            private global::System.Data.DataColumn columnME13;
            
            private global::System.Data.DataColumn columnME14;
            
            private global::System.Data.DataColumn columnME15;
            
            private global::System.Data.DataColumn columnME16;
            
            private global::System.Data.DataColumn columnME17;
            
            private global::System.Data.DataColumn columnME18;
            
            private global::System.Data.DataColumn columnME19;
            
            /// <summary>
            /// PR01 to PR19 complete the third run with the same 01 to 19 numbering.
            /// </summary>
            private global::System.Data.DataColumn columnPR01;
            
            private global::System.Data.DataColumn columnPR02;
            
            private global::System.Data.DataColumn columnPR03;
            
            private global::System.Data.DataColumn columnPR04;
            
            private global::System.Data.DataColumn columnPR05;
            
            private global::System.Data.DataColumn columnPR06;
            
            private global::System.Data.DataColumn columnPR07;
            
            private global::System.Data.DataColumn columnPR08;
            
            private global::System.Data.DataColumn columnPR09;
            
            private global::System.Data.DataColumn columnPR10;
            
            private global::System.Data.DataColumn columnPR11;
            
            private global::System.Data.DataColumn columnPR12;
            
            private global::System.Data.DataColumn columnPR13;
            
            private global::System.Data.DataColumn columnPR14;
            
            private global::System.Data.DataColumn columnPR15;
            
            private global::System.Data.DataColumn columnPR16;
            
            private global::System.Data.DataColumn columnPR17;
            
            private global::System.Data.DataColumn columnPR18;
            
            private global::System.Data.DataColumn columnPR19;
            
            /// <summary>
            /// Five Rabatt groups follow, numbered 1 to 5, each holding a Type, a Text and a Value
            /// column field.
            /// </summary>
            private global::System.Data.DataColumn columnRabatt1Type;
            
            private global::System.Data.DataColumn columnRabatt1Text;
            
            private global::System.Data.DataColumn columnRabatt1Value;
            
            private global::System.Data.DataColumn columnRabatt2Type;
            
            private global::System.Data.DataColumn columnRabatt2Text;
            
            private global::System.Data.DataColumn columnRabatt2Value;
            
            private global::System.Data.DataColumn columnRabatt3Type;
            
            private global::System.Data.DataColumn columnRabatt3Text;
            
            private global::System.Data.DataColumn columnRabatt3Value;
            
            private global::System.Data.DataColumn columnRabatt4Type;
            
            private global::System.Data.DataColumn columnRabatt4Text;
            
            private global::System.Data.DataColumn columnRabatt4Value;
            
            private global::System.Data.DataColumn columnRabatt5Type;
            
            private global::System.Data.DataColumn columnRabatt5Text;
            
            private global::System.Data.DataColumn columnRabatt5Value;
            

            /// <summary>
            /// Sets the table name before InitClass runs. BeginInit and EndInit bracket the column
            /// setup, so the table finishes its initialization in EndInit only after InitClass has
            /// added everything.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public AuftragspositionenDataTable() {
                this.TableName = "Auftragspositionen";
                this.BeginInit();
                this.InitClass();
                this.EndInit();
            }
            
            /// <summary>
            /// Copies settings from an existing table; it adds no columns and no rows. The table
            /// passed in must belong to a DataSet, because table.DataSet is dereferenced in each of
            /// the three comparisons, and a null DataSet would throw a NullReferenceException.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            internal AuftragspositionenDataTable(global::System.Data.DataTable table) {
                this.TableName = table.TableName;
                // Each setting is copied only when the source table's value differs from its
                // DataSet's. Otherwise it stays unset here and keeps following the DataSet the new
                // table is added to.
                if ((table.CaseSensitive != table.DataSet.CaseSensitive)) {
                    this.CaseSensitive = table.CaseSensitive;
                }
                // Locales are compared by ToString, which gives the culture name, for example
                // "de-DE" against "en-US"; equal names count as the same locale and nothing is
                // copied.
                if ((table.Locale.ToString() != table.DataSet.Locale.ToString())) {
                    this.Locale = table.Locale;
                }
                if ((table.Namespace != table.DataSet.Namespace)) {
                    this.Namespace = table.Namespace;
                }
                // Prefix and MinimumCapacity are copied whether or not they differ from the
                // DataSet's.
                this.Prefix = table.Prefix;
                this.MinimumCapacity = table.MinimumCapacity;
            }
            
            /// <summary>
            /// Used when a serialized table is restored. Unlike the public constructor it does not
            /// call InitClass: base(info, context) restores the table's contents, and InitVars runs
            /// afterwards.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            protected AuftragspositionenDataTable(global::System.Runtime.Serialization.SerializationInfo info, global::System.Runtime.Serialization.StreamingContext context) : 
                    base(info, context) {
                        this.InitVars();
            }

            /// <summary>
            /// Each column property returns its cached field without searching Columns by name, and
            /// it returns null for as long as that field has not been assigned.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn AuftragspositionIDColumn {
                get {
                    return this.columnAuftragspositionID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn AuftragsIDColumn {
                get {
                    return this.columnAuftragsID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn ArtikelColumn {
                get {
                    return this.columnArtikel;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn ArtikelgruppeColumn {
                get {
                    return this.columnArtikelgruppe;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn ProduktbereichIDColumn {
                get {
                    return this.columnProduktbereichID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn ProduktbereichTextColumn {
                get {
                    return this.columnProduktbereichText;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn LagerIDColumn {
                get {
                    return this.columnLagerID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn LagerTextColumn {
                get {
                    return this.columnLagerText;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn Bezeichnung1Column {
                get {
                    return this.columnBezeichnung1;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn Bezeichnung2Column {
                get {
                    return this.columnBezeichnung2;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
            public global::System.Data.DataColumn Bezeichnung3Column {
                get {
                    return this.columnBezeichnung3;
                }
            }
        }
    }
}

#pragma warning restore 1591
