namespace CyriRa {
    
    
    public partial class dsCyriRa : global::System.Data.DataSet {
        public partial class AuftragspositionenDataTable : global::System.Data.TypedTableBase<AuftragspositionenRow> {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Bezeichnung4Column {
                get {
                    return this.columnBezeichnung4;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn FarbnummerColumn {
                get {
                    return this.columnFarbnummer;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn FarbeColumn {
                get {
                    return this.columnFarbe;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn EinheitColumn {
                get {
                    return this.columnEinheit;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn BildColumn {
                get {
                    return this.columnBild;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Bild02Column {
                get {
                    return this.columnBild02;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Bild03Column {
                get {
                    return this.columnBild03;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn EKPreisColumn {
                get {
                    return this.columnEKPreis;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn VKPreisColumn {
                get {
                    return this.columnVKPreis;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ArtikelbemerkungColumn {
                get {
                    return this.columnArtikelbemerkung;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR01Column {
                get {
                    return this.columnGR01;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR02Column {
                get {
                    return this.columnGR02;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR03Column {
                get {
                    return this.columnGR03;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR04Column {
                get {
                    return this.columnGR04;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR05Column {
                get {
                    return this.columnGR05;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR06Column {
                get {
                    return this.columnGR06;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR07Column {
                get {
                    return this.columnGR07;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR08Column {
                get {
                    return this.columnGR08;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR09Column {
                get {
                    return this.columnGR09;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR10Column {
                get {
                    return this.columnGR10;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR11Column {
                get {
                    return this.columnGR11;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR12Column {
                get {
                    return this.columnGR12;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR13Column {
                get {
                    return this.columnGR13;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR14Column {
                get {
                    return this.columnGR14;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR15Column {
                get {
                    return this.columnGR15;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR16Column {
                get {
                    return this.columnGR16;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR17Column {
                get {
                    return this.columnGR17;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR18Column {
                get {
                    return this.columnGR18;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn GR19Column {
                get {
                    return this.columnGR19;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SollLfzAbColumn {
                get {
                    return this.columnSollLfzAb;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SollLfzBisColumn {
                get {
                    return this.columnSollLfzBis;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LfzAbColumn {
                get {
                    return this.columnLfzAb;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LfzBisColumn {
                get {
                    return this.columnLfzBis;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LfzIDColumn {
                get {
                    return this.columnLfzID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LfzTextColumn {
                get {
                    return this.columnLfzText;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn LfzKWColumn {
                get {
                    return this.columnLfzKW;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn KundenartikelColumn {
                get {
                    return this.columnKundenartikel;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PositionsbemerkungColumn {
                get {
                    return this.columnPositionsbemerkung;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AuftragspositionText01Column {
                get {
                    return this.columnAuftragspositionText01;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AuftragspositionText02Column {
                get {
                    return this.columnAuftragspositionText02;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AuftragspositionText03Column {
                get {
                    return this.columnAuftragspositionText03;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AuftragspositionText04Column {
                get {
                    return this.columnAuftragspositionText04;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AuftragspositionText05Column {
                get {
                    return this.columnAuftragspositionText05;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn TerminAusVerfuegbarkeitColumn {
                get {
                    return this.columnTerminAusVerfuegbarkeit;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn SortimentColumn {
                get {
                    return this.columnSortiment;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn AnzahlSortimenteColumn {
                get {
                    return this.columnAnzahlSortimente;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME01Column {
                get {
                    return this.columnME01;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME02Column {
                get {
                    return this.columnME02;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME03Column {
                get {
                    return this.columnME03;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME04Column {
                get {
                    return this.columnME04;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME05Column {
                get {
                    return this.columnME05;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME06Column {
                get {
                    return this.columnME06;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME07Column {
                get {
                    return this.columnME07;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME08Column {
                get {
                    return this.columnME08;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME09Column {
                get {
                    return this.columnME09;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME10Column {
                get {
                    return this.columnME10;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME11Column {
                get {
                    return this.columnME11;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME12Column {
                get {
                    return this.columnME12;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME13Column {
                get {
                    return this.columnME13;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME14Column {
                get {
                    return this.columnME14;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME15Column {
                get {
                    return this.columnME15;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME16Column {
                get {
                    return this.columnME16;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME17Column {
                get {
                    return this.columnME17;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME18Column {
                get {
                    return this.columnME18;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn ME19Column {
                get {
                    return this.columnME19;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR01Column {
                get {
                    return this.columnPR01;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR02Column {
                get {
                    return this.columnPR02;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR03Column {
                get {
                    return this.columnPR03;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR04Column {
                get {
                    return this.columnPR04;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR05Column {
                get {
                    return this.columnPR05;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR06Column {
                get {
                    return this.columnPR06;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR07Column {
                get {
                    return this.columnPR07;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR08Column {
                get {
                    return this.columnPR08;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR09Column {
                get {
                    return this.columnPR09;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR10Column {
                get {
                    return this.columnPR10;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR11Column {
                get {
                    return this.columnPR11;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR12Column {
                get {
                    return this.columnPR12;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR13Column {
                get {
                    return this.columnPR13;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR14Column {
                get {
                    return this.columnPR14;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR15Column {
                get {
                    return this.columnPR15;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR16Column {
                get {
                    return this.columnPR16;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR17Column {
                get {
                    return this.columnPR17;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR18Column {
                get {
                    return this.columnPR18;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn PR19Column {
                get {
                    return this.columnPR19;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt1TypeColumn {
                get {
                    return this.columnRabatt1Type;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt1TextColumn {
                get {
                    return this.columnRabatt1Text;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt1ValueColumn {
                get {
                    return this.columnRabatt1Value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt2TypeColumn {
                get {
                    return this.columnRabatt2Type;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt2TextColumn {
                get {
                    return this.columnRabatt2Text;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt2ValueColumn {
                get {
                    return this.columnRabatt2Value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt3TypeColumn {
                get {
                    return this.columnRabatt3Type;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt3TextColumn {
                get {
                    return this.columnRabatt3Text;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt3ValueColumn {
                get {
                    return this.columnRabatt3Value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt4TypeColumn {
                get {
                    return this.columnRabatt4Type;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt4TextColumn {
                get {
                    return this.columnRabatt4Text;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt4ValueColumn {
                get {
                    return this.columnRabatt4Value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt5TypeColumn {
                get {
                    return this.columnRabatt5Type;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt5TextColumn {
                get {
                    return this.columnRabatt5Text;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public global::System.Data.DataColumn Rabatt5ValueColumn {
                get {
                    return this.columnRabatt5Value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.ComponentModel.Browsable(false)]
            public int Count {
                get {
                    return this.Rows.Count;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AuftragspositionenRow this[int index] {
                get {
                    return ((AuftragspositionenRow)(this.Rows[index]));
                }
            }
            
            public event AuftragspositionenRowChangeEventHandler AuftragspositionenRowChanging {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add {
                    this.ap += value;
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove {
                    this.ap -= value;
                }
            }
            
            public event AuftragspositionenRowChangeEventHandler AuftragspositionenRowChanged {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add {
                    this.aq += value;
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove {
                    this.aq -= value;
                }
            }
            
            public event AuftragspositionenRowChangeEventHandler AuftragspositionenRowDeleting {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add {
                    this.ar += value;
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove {
                    this.ar -= value;
                }
            }
            
            public event AuftragspositionenRowChangeEventHandler AuftragspositionenRowDeleted {
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                add {
                    this.at += value;
                }
                [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
                remove {
                    this.at -= value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void AddAuftragspositionenRow(AuftragspositionenRow row) {
                this.Rows.Add(row);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AuftragspositionenRow AddAuftragspositionenRow(int AuftragsID, string Artikel, string Artikelgruppe, int ProduktbereichID, string ProduktbereichText, int LagerID, string LagerText, string Bezeichnung1, string Bezeichnung2, string Bezeichnung3, string Bezeichnung4, int Farbnummer, string Farbe, string Einheit, string Bild, string Bild02, string Bild03, decimal EKPreis, decimal VKPreis, string Artikelbemerkung, string GR01, string GR02, string GR03, string GR04, string GR05, string GR06, string GR07, string GR08, string GR09, string GR10, string GR11, string GR12, string GR13, string GR14, string GR15, string GR16, string GR17, string GR18, string GR19, System.DateTime SollLfzAb, System.DateTime SollLfzBis, System.DateTime LfzAb, System.DateTime LfzBis, int LfzID, string LfzText, string LfzKW, string Kundenartikel, string Positionsbemerkung, string AuftragspositionText01, string AuftragspositionText02, string AuftragspositionText03, string AuftragspositionText04, string AuftragspositionText05, System.DateTime TerminAusVerfuegbarkeit, string Sortiment, int AnzahlSortimente, int ME01, int ME02, int ME03, int ME04, int ME05, int ME06, int ME07, int ME08, int ME09, int ME10, int ME11, int ME12, int ME13, int ME14, int ME15, int ME16, int ME17, int ME18, int ME19, decimal PR01, decimal PR02, decimal PR03, decimal PR04, decimal PR05, decimal PR06, decimal PR07, decimal PR08, decimal PR09, decimal PR10, decimal PR11, decimal PR12, decimal PR13, decimal PR14, decimal PR15, decimal PR16, decimal PR17, decimal PR18, decimal PR19, string Rabatt1Type, string Rabatt1Text, decimal Rabatt1Value, string Rabatt2Type, string Rabatt2Text, decimal Rabatt2Value, string Rabatt3Type, string Rabatt3Text, decimal Rabatt3Value, string Rabatt4Type, string Rabatt4Text, decimal Rabatt4Value, string Rabatt5Type, string Rabatt5Text, decimal Rabatt5Value) {
                AuftragspositionenRow rowAuftragspositionenRow = ((AuftragspositionenRow)(this.NewRow()));
                object[] columnValuesArray = new object[] {
                        null,
                        AuftragsID,
                        Artikel,
                        Artikelgruppe,
                        ProduktbereichID,
                        ProduktbereichText,
                        LagerID,
                        LagerText,
                        Bezeichnung1,
                        Bezeichnung2,
                        Bezeichnung3,
                        Bezeichnung4,
                        Farbnummer,
                        Farbe,
                        Einheit,
                        Bild,
                        Bild02,
                        Bild03,
                        EKPreis,
                        VKPreis,
                        Artikelbemerkung,
                        GR01,
                        GR02,
                        GR03,
                        GR04,
                        GR05,
                        GR06,
                        GR07,
                        GR08,
                        GR09,
                        GR10,
                        GR11,
                        GR12,
                        GR13,
                        GR14,
                        GR15,
                        GR16,
                        GR17,
                        GR18,
                        GR19,
                        SollLfzAb,
                        SollLfzBis,
                        LfzAb,
                        LfzBis,
                        LfzID,
                        LfzText,
                        LfzKW,
                        Kundenartikel,
                        Positionsbemerkung,
                        AuftragspositionText01,
                        AuftragspositionText02,
                        AuftragspositionText03,
                        AuftragspositionText04,
                        AuftragspositionText05,
                        TerminAusVerfuegbarkeit,
                        Sortiment,
                        AnzahlSortimente,
                        ME01,
                        ME02,
                        ME03,
                        ME04,
                        ME05,
                        ME06,
                        ME07,
                        ME08,
                        ME09,
                        ME10,
                        ME11,
                        ME12,
                        ME13,
                        ME14,
                        ME15,
                        ME16,
                        ME17,
                        ME18,
                        ME19,
                        PR01,
                        PR02,
                        PR03,
                        PR04,
                        PR05,
                        PR06,
                        PR07,
                        PR08,
                        PR09,
                        PR10,
                        PR11,
                        PR12,
                        PR13,
                        PR14,
                        PR15,
                        PR16,
                        PR17,
                        PR18,
                        PR19,
                        Rabatt1Type,
                        Rabatt1Text,
                        Rabatt1Value,
                        Rabatt2Type,
                        Rabatt2Text,
                        Rabatt2Value,
                        Rabatt3Type,
                        Rabatt3Text,
                        Rabatt3Value,
                        Rabatt4Type,
                        Rabatt4Text,
                        Rabatt4Value,
                        Rabatt5Type,
                        Rabatt5Text,
                        Rabatt5Value};
                rowAuftragspositionenRow.ItemArray = columnValuesArray;
                this.Rows.Add(rowAuftragspositionenRow);
                return rowAuftragspositionenRow;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public AuftragspositionenRow FindByAuftragspositionID(int AuftragspositionID) {
                return ((AuftragspositionenRow)(this.Rows.Find(new object[] {
                            AuftragspositionID})));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public override global::System.Data.DataTable Clone() {
                AuftragspositionenDataTable cln = ((AuftragspositionenDataTable)(base.Clone()));
                cln.InitVars();
                return cln;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            protected override global::System.Data.DataTable CreateInstance() {
                return new AuftragspositionenDataTable();
            }
        }
    }
}

#pragma warning restore 1591
