/*
 * Defines part of the typed table AuftraegeDataTable, which is nested in the dsCyriRa DataSet. It
 * offers typed column accessors, a typed row count and indexer, four row change events, row
 * creation from a full list of values, lookup by key, and cloning. Each column property returns a
 * field that InitVars fills by looking up that column by name in Columns, so InitVars must run
 * before the properties return anything useful, and Clone runs it again on the copy.
 * AddAuftraegeRow builds a row with NewRow, fills it by position through ItemArray and appends it
 * to Rows, and FindByAuftragsID reads rows back through Rows.Find on the primary key. The event
 * accessors store subscribers in the fields al, am, an and ao.
 */
namespace CyriRa {

    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class dsCyriRa : global::System.Data.DataSet {

        /// <summary>
        ///Represents the strongly named DataTable class.
        ///</summary>
        public partial class AuftraegeDataTable : global::System.Data.TypedTableBase<AuftraegeRow> {
            
            /// <summary>
            /// AuftragsText03Column and each column property after it only return the DataColumn
            /// field that InitVars cached, and do no lookup of their own. A property therefore
            /// returns null if InitVars has not run yet, or if no column of that name existed when
            /// it did. Passing these objects to a row indexer, such as row[table.StatusIDColumn],
            /// avoids a name lookup on every access.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AuftragsText03Column {
                get {
                    return this.columnAuftragsText03;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AuftragsText04Column {
                get {
                    return this.columnAuftragsText04;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AuftragsText05Column {
                get {
                    return this.columnAuftragsText05;
                }
            }
            
            /// <summary>
            /// StatusIDColumn and StatusTextColumn pair an ID column with a text column, and
            /// AddAuftraegeRow takes the two as separate parameters. Nothing in this table keeps
            /// the text in step with the ID, so a caller can store a StatusText that does not match
            /// the StatusID.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn StatusIDColumn {
                get {
                    return this.columnStatusID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn StatusTextColumn {
                get {
                    return this.columnStatusText;
                }
            }
            
            /// <summary>
            /// ProduktbereichIDColumn and ProduktbereichTextColumn follow the same ID and text
            /// pairing as the status columns above, and each is filled independently.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ProduktbereichIDColumn {
                get {
                    return this.columnProduktbereichID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ProduktbereichTextColumn {
                get {
                    return this.columnProduktbereichText;
                }
            }
            
            /// <summary>
            /// The matching KundenID parameter of AddAuftraegeRow is a long, while the other ID
            /// parameters are int. Whether ItemArray accepts a value depends on the column's
            /// DataType, and a value that cannot be converted makes the setter throw.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundenIDColumn {
                get {
                    return this.columnKundenID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundePreislisteColumn {
                get {
                    return this.columnKundePreisliste;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeWaehrungColumn {
                get {
                    return this.columnKundeWaehrung;
                }
            }
            
            /// <summary>
            /// KundeRabattColumn and RabattColumn near the end are separate columns, and each gets
            /// its own decimal parameter in AddAuftraegeRow. Setting one never changes the other.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeRabattColumn {
                get {
                    return this.columnKundeRabatt;
                }
            }
            
            /// <summary>
            /// The Kunde columns from here through KundeBemerkungColumn use the same cached field
            /// pattern. The order of these properties does not matter. The order of their values in
            /// the array built by AddAuftraegeRow does matter.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeName1Column {
                get {
                    return this.columnKundeName1;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeName2Column {
                get {
                    return this.columnKundeName2;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeName3Column {
                get {
                    return this.columnKundeName3;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeStrasseColumn {
                get {
                    return this.columnKundeStrasse;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundePLZColumn {
                get {
                    return this.columnKundePLZ;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeOrtColumn {
                get {
                    return this.columnKundeOrt;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeLaendercodeColumn {
                get {
                    return this.columnKundeLaendercode;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeLandColumn {
                get {
                    return this.columnKundeLand;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeTelefonColumn {
                get {
                    return this.columnKundeTelefon;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeMobilColumn {
                get {
                    return this.columnKundeMobil;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeTelefaxColumn {
                get {
                    return this.columnKundeTelefax;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeEmailColumn {
                get {
                    return this.columnKundeEmail;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeUstIDColumn {
                get {
                    return this.columnKundeUstID;
                }
            }
            
            /// <summary>
            /// The three numbered Zahlungsbedingung columns are separate string columns. A null
            /// passed for any of them becomes a null entry in ItemArray, which leaves that column
            /// at its default value (DBNull unless a DefaultValue is set) rather than storing null.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeZahlungsbedingung1Column {
                get {
                    return this.columnKundeZahlungsbedingung1;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeZahlungsbedingung2Column {
                get {
                    return this.columnKundeZahlungsbedingung2;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeZahlungsbedingung3Column {
                get {
                    return this.columnKundeZahlungsbedingung3;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundeBemerkungColumn {
                get {
                    return this.columnKundeBemerkung;
                }
            }
            
            /// <summary>
            /// The Rechnung columns repeat the address layout of the Kunde columns, but without a
            /// third name line or a Laendercode. AddAuftraegeRow fills them independently of the
            /// Kunde values, so nothing copies one address into the other.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RechnungName1Column {
                get {
                    return this.columnRechnungName1;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RechnungName2Column {
                get {
                    return this.columnRechnungName2;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RechnungStrasseColumn {
                get {
                    return this.columnRechnungStrasse;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RechnungPLZColumn {
                get {
                    return this.columnRechnungPLZ;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RechnungOrtColumn {
                get {
                    return this.columnRechnungOrt;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RechnungLandColumn {
                get {
                    return this.columnRechnungLand;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RechnungBemerkungColumn {
                get {
                    return this.columnRechnungBemerkung;
                }
            }
            
            /// <summary>
            /// The Liefer columns have the same shape as the Rechnung columns and are also filled
            /// independently, so a caller wanting identical addresses has to pass the same values
            /// twice.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LieferName1Column {
                get {
                    return this.columnLieferName1;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LieferName2Column {
                get {
                    return this.columnLieferName2;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LieferStrasseColumn {
                get {
                    return this.columnLieferStrasse;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LieferPLZColumn {
                get {
                    return this.columnLieferPLZ;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LieferOrtColumn {
                get {
                    return this.columnLieferOrt;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LieferLandColumn {
                get {
                    return this.columnLieferLand;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LieferBemerkungColumn {
                get {
                    return this.columnLieferBemerkung;
                }
            }
            
            /// <summary>
            /// Empfangen is passed to AddAuftraegeRow as a DateTime, which is a value type and can
            /// never be null. The column therefore always receives the caller's value,
            /// default(DateTime) included, and never its own default. The same holds for every int,
            /// long and decimal parameter.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn EmpfangenColumn {
                get {
                    return this.columnEmpfangen;
                }
            }
            
            /// <summary>
            /// RabattColumn is the last of these properties, and Rabatt is the last entry in
            /// AddAuftraegeRow's value array.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn RabattColumn {
                get {
                    return this.columnRabatt;
                }
            }
            
            /// <summary>
            /// Count returns Rows.Count, which includes rows marked Deleted until AcceptChanges
            /// removes them. For example, with 3 rows where one has been deleted but not accepted,
            /// Count is still 3. Browsable(false) hides the property from designer property grids.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.ComponentModel.Browsable(false)]
            public int Count {
                get {
                    return this.Rows.Count;
                }
            }
            
            /// <summary>
            /// The indexer reads Rows[index] and casts the result, so an index outside 0 to Count
            /// minus 1 throws IndexOutOfRangeException. A row in the Deleted state is returned
            /// normally, but reading its current values throws.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AuftraegeRow this[int index] {
                get {
                    return ((AuftraegeRow)(this.Rows[index]));
                }
            }
            
            /// <summary>
            /// MethodImplOptions.Synchronized makes each accessor lock on this table instance, so
            /// concurrent subscribe and unsubscribe calls on one table cannot lose a handler. Other
            /// code that locks on the same table object will contend with these accessors. Handlers
            /// are combined into al.
            /// </summary>
            public event AuftraegeRowChangeEventHandler AuftraegeRowChanging {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add {
                    this.al += value;
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove {
                    this.al -= value;
                }
            }
            
            /// <summary>
            /// These accessors use the same per-instance lock as the ones above and combine
            /// handlers into am.
            /// </summary>
            public event AuftraegeRowChangeEventHandler AuftraegeRowChanged {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add {
                    this.am += value;
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove {
                    this.am -= value;
                }
            }
            
            /// <summary>
            /// These accessors use the same per-instance lock and combine handlers into an.
            /// </summary>
            public event AuftraegeRowChangeEventHandler AuftraegeRowDeleting {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add {
                    this.an += value;
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove {
                    this.an -= value;
                }
            }
            
            /// <summary>
            /// These accessors use the same per-instance lock and combine handlers into ao.
            /// </summary>
            public event AuftraegeRowChangeEventHandler AuftraegeRowDeleted {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add {
                    this.ao += value;
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove {
                    this.ao -= value;
                }
            }
            
            /// <summary>
            /// Appends a row the caller built, normally from NewRow on this table. Rows.Add throws
            /// ArgumentException if the row belongs to another table or is already in this one.
            /// Constraint violations, such as a duplicate key, surface here as exceptions.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void AddAuftraegeRow(AuftraegeRow row) {
                this.Rows.Add(row);
            }
            
            /// <summary>
            /// Takes one argument for every column except the first, in column order. The first
            /// column's value is left to the table, as the null entry in the array below shows.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AuftraegeRow AddAuftraegeRow(int MandantID, string MandantText, int BenutzerID, string BenutzerVollName, string VertreterID, string VertreterVollName, System.DateTime Auftragsdatum, int AuftragsartID, string AuftragsartText, int AuftragLagerID, string AuftragLagerText, string Saison, string Kundenauftrag, int Valuta, System.DateTime TerminAb, System.DateTime TerminBis, System.DateTime NichtLiefernVor, string Signatur, decimal Provision, int VersandartID, string VersandartText, string Bemerkung, string AuftragsText01, string AuftragsText02, string AuftragsText03, string AuftragsText04, string AuftragsText05, int StatusID, string StatusText, int ProduktbereichID, string ProduktbereichText, long KundenID, string KundePreisliste, string KundeWaehrung, decimal KundeRabatt, string KundeName1, string KundeName2, string KundeName3, string KundeStrasse, string KundePLZ, string KundeOrt, string KundeLaendercode, string KundeLand, string KundeTelefon, string KundeMobil, string KundeTelefax, string KundeEmail, string KundeUstID, string KundeZahlungsbedingung1, string KundeZahlungsbedingung2, string KundeZahlungsbedingung3, string KundeBemerkung, string RechnungName1, string RechnungName2, string RechnungStrasse, string RechnungPLZ, string RechnungOrt, string RechnungLand, string RechnungBemerkung, string LieferName1, string LieferName2, string LieferStrasse, string LieferPLZ, string LieferOrt, string LieferLand, string LieferBemerkung, System.DateTime Empfangen, decimal Rabatt) {
                // NewRow returns a detached row that has this table's schema and default values.
                // The row is not part of Rows until it is added below.
                AuftraegeRow rowAuftraegeRow = ((AuftraegeRow)(this.NewRow()));
                // ItemArray is positional, so this array must follow the order of Columns exactly.
                // The leading null leaves the first column at its default or auto-increment value.
                // If a column were inserted into the schema without a matching entry here, every
                // later value would shift into its neighbour's column: a type mismatch would
                // throw, and a compatible type would silently store wrong data.
                object[] columnValuesArray = new object[] {
                        null,
                        MandantID,
                        MandantText,
                        BenutzerID,
                        BenutzerVollName,
                        VertreterID,
                        VertreterVollName,
                        Auftragsdatum,
                        AuftragsartID,
                        AuftragsartText,
                        AuftragLagerID,
                        AuftragLagerText,
                        Saison,
                        Kundenauftrag,
                        Valuta,
                        TerminAb,
                        TerminBis,
                        NichtLiefernVor,
                        Signatur,
                        Provision,
                        VersandartID,
                        VersandartText,
                        Bemerkung,
                        AuftragsText01,
                        AuftragsText02,
                        AuftragsText03,
                        AuftragsText04,
                        AuftragsText05,
                        StatusID,
                        StatusText,
                        ProduktbereichID,
                        ProduktbereichText,
                        KundenID,
                        KundePreisliste,
                        KundeWaehrung,
                        KundeRabatt,
                        KundeName1,
                        KundeName2,
                        KundeName3,
                        KundeStrasse,
                        KundePLZ,
                        KundeOrt,
                        KundeLaendercode,
                        KundeLand,
                        KundeTelefon,
                        KundeMobil,
                        KundeTelefax,
                        KundeEmail,
                        KundeUstID,
                        KundeZahlungsbedingung1,
                        KundeZahlungsbedingung2,
                        KundeZahlungsbedingung3,
                        KundeBemerkung,
                        RechnungName1,
                        RechnungName2,
                        RechnungStrasse,
                        RechnungPLZ,
                        RechnungOrt,
                        RechnungLand,
                        RechnungBemerkung,
                        LieferName1,
                        LieferName2,
                        LieferStrasse,
                        LieferPLZ,
                        LieferOrt,
                        LieferLand,
                        LieferBemerkung,
                        Empfangen,
                        Rabatt};
                // The values are converted to the column types here, while the row is still
                // detached. An array longer than Columns.Count makes the setter throw
                // ArgumentException.
                rowAuftraegeRow.ItemArray = columnValuesArray;
                // Attaching the row is when constraints are checked. If Add throws, the row stays
                // detached, is never returned, and the table is unchanged.
                this.Rows.Add(rowAuftraegeRow);
                // Returns the attached row so the caller can read the value the table placed in
                // the first column.
                return rowAuftraegeRow;
            }
            
            /// <summary>
            /// Rows.Find matches the one given value against the table's PrimaryKey, which
            /// therefore must be a single column. Find throws MissingPrimaryKeyException when no
            /// key is set, and throws if the key has more columns than values supplied. It returns
            /// null when no row matches, and the cast passes that null through.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AuftraegeRow FindByAuftragsID(int AuftragsID) {
                return ((AuftraegeRow)(this.Rows.Find(new object[] {
                            AuftragsID})));
            }
            
            /// <summary>
            /// base.Clone obtains a new instance through CreateInstance and copies the schema but
            /// no rows. InitVars then points the copy's column fields at the copy's own columns, so
            /// cln.StatusIDColumn belongs to cln.Columns and not to this table.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public override global::System.Data.DataTable Clone() {
                AuftraegeDataTable cln = ((AuftraegeDataTable)(base.Clone()));
                cln.InitVars();
                return cln;
            }
            
            /// <summary>
            /// DataTable.Clone and Copy build their result through this method. Overriding it is
            /// what makes them produce an AuftraegeDataTable, which the cast in Clone depends on.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override global::System.Data.DataTable CreateInstance() {
                return new AuftraegeDataTable();
            }
            
            /// <summary>
            /// Looks up every column by name in Columns. The string indexer of DataColumnCollection
            /// returns null for a name that is not present instead of throwing, so a renamed or
            /// missing column only shows up later as a null column property. Call it again whenever
            /// the table's columns are rebuilt, as Clone does.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal void InitVars() {
                // The AuftragsID column is bound first. It is cached here even though this part of
                // the class has no public property for it.
                this.columnAuftragsID = base.Columns["AuftragsID"];
                this.columnMandantID = base.Columns["MandantID"];
                this.columnMandantText = base.Columns["MandantText"];
                this.columnBenutzerID = base.Columns["BenutzerID"];
                this.columnBenutzerVollName = base.Columns["BenutzerVollName"];
                this.columnVertreterID = base.Columns["VertreterID"];
                this.columnVertreterVollName = base.Columns["VertreterVollName"];
                this.columnAuftragsdatum = base.Columns["Auftragsdatum"];
                this.columnAuftragsartID = base.Columns["AuftragsartID"];
                this.columnAuftragsartText = base.Columns["AuftragsartText"];
                this.columnAuftragLagerID = base.Columns["AuftragLagerID"];
                this.columnAuftragLagerText = base.Columns["AuftragLagerText"];
                this.columnSaison = base.Columns["Saison"];
                this.columnKundenauftrag = base.Columns["Kundenauftrag"];
                this.columnValuta = base.Columns["Valuta"];
                this.columnTerminAb = base.Columns["TerminAb"];
                this.columnTerminBis = base.Columns["TerminBis"];
                this.columnNichtLiefernVor = base.Columns["NichtLiefernVor"];
                this.columnSignatur = base.Columns["Signatur"];
                this.columnProvision = base.Columns["Provision"];
                this.columnVersandartID = base.Columns["VersandartID"];
                this.columnVersandartText = base.Columns["VersandartText"];
                this.columnBemerkung = base.Columns["Bemerkung"];
                this.columnAuftragsText01 = base.Columns["AuftragsText01"];
                this.columnAuftragsText02 = base.Columns["AuftragsText02"];
                // This and the following assignments back the column properties declared above.
                // Each field name matches its property and the string it looks up.
                this.columnAuftragsText03 = base.Columns["AuftragsText03"];
                this.columnAuftragsText04 = base.Columns["AuftragsText04"];
                this.columnAuftragsText05 = base.Columns["AuftragsText05"];
                this.columnStatusID = base.Columns["StatusID"];
                this.columnStatusText = base.Columns["StatusText"];
                this.columnProduktbereichID = base.Columns["ProduktbereichID"];
                this.columnProduktbereichText = base.Columns["ProduktbereichText"];
                // From here through KundeBemerkung the assignments bind the Kunde group, in the
                // same order as their values appear in AddAuftraegeRow.
                this.columnKundenID = base.Columns["KundenID"];
                this.columnKundePreisliste = base.Columns["KundePreisliste"];
                this.columnKundeWaehrung = base.Columns["KundeWaehrung"];
                this.columnKundeRabatt = base.Columns["KundeRabatt"];
                this.columnKundeName1 = base.Columns["KundeName1"];
                this.columnKundeName2 = base.Columns["KundeName2"];
                this.columnKundeName3 = base.Columns["KundeName3"];
                this.columnKundeStrasse = base.Columns["KundeStrasse"];
                this.columnKundePLZ = base.Columns["KundePLZ"];
                this.columnKundeOrt = base.Columns["KundeOrt"];
                this.columnKundeLaendercode = base.Columns["KundeLaendercode"];
                this.columnKundeLand = base.Columns["KundeLand"];
                this.columnKundeTelefon = base.Columns["KundeTelefon"];
                this.columnKundeMobil = base.Columns["KundeMobil"];
                this.columnKundeTelefax = base.Columns["KundeTelefax"];
                this.columnKundeEmail = base.Columns["KundeEmail"];
                this.columnKundeUstID = base.Columns["KundeUstID"];
                this.columnKundeZahlungsbedingung1 = base.Columns["KundeZahlungsbedingung1"];
                this.columnKundeZahlungsbedingung2 = base.Columns["KundeZahlungsbedingung2"];
                this.columnKundeZahlungsbedingung3 = base.Columns["KundeZahlungsbedingung3"];
                this.columnKundeBemerkung = base.Columns["KundeBemerkung"];
                // The Rechnung group has seven columns, the same as the seven Rechnung parameters
                // of AddAuftraegeRow.
                this.columnRechnungName1 = base.Columns["RechnungName1"];
                this.columnRechnungName2 = base.Columns["RechnungName2"];
                this.columnRechnungStrasse = base.Columns["RechnungStrasse"];
                this.columnRechnungPLZ = base.Columns["RechnungPLZ"];
                this.columnRechnungOrt = base.Columns["RechnungOrt"];
                this.columnRechnungLand = base.Columns["RechnungLand"];
                this.columnRechnungBemerkung = base.Columns["RechnungBemerkung"];
                // The Liefer group mirrors the Rechnung group, one field per Liefer parameter.
                this.columnLieferName1 = base.Columns["LieferName1"];
                this.columnLieferName2 = base.Columns["LieferName2"];
                this.columnLieferStrasse = base.Columns["LieferStrasse"];
                this.columnLieferPLZ = base.Columns["LieferPLZ"];
                this.columnLieferOrt = base.Columns["LieferOrt"];
                this.columnLieferLand = base.Columns["LieferLand"];
                this.columnLieferBemerkung = base.Columns["LieferBemerkung"];
                // Empfangen and Rabatt are the last two values in AddAuftraegeRow's array. If they
                // do not match the last two columns of the table, the positional fill puts their
                // values in the wrong columns.
                this.columnEmpfangen = base.Columns["Empfangen"];
                this.columnRabatt = base.Columns["Rabatt"];
            }
        }
    }
}

#pragma warning restore 1591
