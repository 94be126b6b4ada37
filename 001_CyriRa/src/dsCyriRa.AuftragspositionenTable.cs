#pragma warning disable 1591

namespace CyriRa {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class dsCyriRa : global::System.Data.DataSet
    {
        /// <summary>
        ///Represents the strongly named DataTable class.
        ///</summary>
        public partial class AuftragspositionenDataTable : global::System.Data.TypedTableBase<AuftragspositionenRow>
        {
            
            /// <summary>
            /// Points every column field at the column of the same name already held in
            /// base.Columns and creates nothing. The string indexer of DataColumnCollection returns
            /// null for a name it cannot find, so a missing or renamed column leaves its field
            /// null, and the error only shows later when that field is used. The names here must
            /// match the ones given in InitClass exactly. The DebuggerNonUserCode attribute makes
            /// the debugger step over this method, so put breakpoints inside it on purpose.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            internal void InitVars() {
                // The fields are assigned in the same order that InitClass creates the columns,
                // which makes the two lists easy to compare line by line; the order in this method
                // has no effect on column ordinals, because lookups go by name.
                this.columnAuftragspositionID = base.Columns["AuftragspositionID"];
                this.columnAuftragsID = base.Columns["AuftragsID"];
                this.columnArtikel = base.Columns["Artikel"];
                this.columnArtikelgruppe = base.Columns["Artikelgruppe"];
                this.columnProduktbereichID = base.Columns["ProduktbereichID"];
                this.columnProduktbereichText = base.Columns["ProduktbereichText"];
                this.columnLagerID = base.Columns["LagerID"];
                this.columnLagerText = base.Columns["LagerText"];
                this.columnBezeichnung1 = base.Columns["Bezeichnung1"];
                this.columnBezeichnung2 = base.Columns["Bezeichnung2"];
                this.columnBezeichnung3 = base.Columns["Bezeichnung3"];
                this.columnBezeichnung4 = base.Columns["Bezeichnung4"];
                this.columnFarbnummer = base.Columns["Farbnummer"];
                this.columnFarbe = base.Columns["Farbe"];
                this.columnEinheit = base.Columns["Einheit"];
                this.columnBild = base.Columns["Bild"];
                this.columnBild02 = base.Columns["Bild02"];
                this.columnBild03 = base.Columns["Bild03"];
                this.columnEKPreis = base.Columns["EKPreis"];
                this.columnVKPreis = base.Columns["VKPreis"];
                this.columnArtikelbemerkung = base.Columns["Artikelbemerkung"];
                // GR01 through GR19 are nineteen consecutive string fields; a loop that builds
                // these names from a two-digit suffix must pad with a zero and stay within 01 to
                // 19, or the lookup returns null.
                this.columnGR01 = base.Columns["GR01"];
                this.columnGR02 = base.Columns["GR02"];
                this.columnGR03 = base.Columns["GR03"];
                this.columnGR04 = base.Columns["GR04"];
                this.columnGR05 = base.Columns["GR05"];
                this.columnGR06 = base.Columns["GR06"];
                this.columnGR07 = base.Columns["GR07"];
                this.columnGR08 = base.Columns["GR08"];
                this.columnGR09 = base.Columns["GR09"];
                this.columnGR10 = base.Columns["GR10"];
                this.columnGR11 = base.Columns["GR11"];
                this.columnGR12 = base.Columns["GR12"];
                this.columnGR13 = base.Columns["GR13"];
                this.columnGR14 = base.Columns["GR14"];
                this.columnGR15 = base.Columns["GR15"];
                this.columnGR16 = base.Columns["GR16"];
                this.columnGR17 = base.Columns["GR17"];
                this.columnGR18 = base.Columns["GR18"];
                this.columnGR19 = base.Columns["GR19"];
                // SollLfzAb, SollLfzBis, LfzAb and LfzBis are the four DateTime columns of this
                // group; LfzID is an int, and LfzText and LfzKW are strings.
                this.columnSollLfzAb = base.Columns["SollLfzAb"];
                this.columnSollLfzBis = base.Columns["SollLfzBis"];
                this.columnLfzAb = base.Columns["LfzAb"];
                this.columnLfzBis = base.Columns["LfzBis"];
                this.columnLfzID = base.Columns["LfzID"];
                this.columnLfzText = base.Columns["LfzText"];
                this.columnLfzKW = base.Columns["LfzKW"];
                this.columnKundenartikel = base.Columns["Kundenartikel"];
                this.columnPositionsbemerkung = base.Columns["Positionsbemerkung"];
                this.columnAuftragspositionText01 = base.Columns["AuftragspositionText01"];
                this.columnAuftragspositionText02 = base.Columns["AuftragspositionText02"];
                this.columnAuftragspositionText03 = base.Columns["AuftragspositionText03"];
                this.columnAuftragspositionText04 = base.Columns["AuftragspositionText04"];
                this.columnAuftragspositionText05 = base.Columns["AuftragspositionText05"];
                this.columnTerminAusVerfuegbarkeit = base.Columns["TerminAusVerfuegbarkeit"];
                this.columnSortiment = base.Columns["Sortiment"];
                this.columnAnzahlSortimente = base.Columns["AnzahlSortimente"];
                // ME01 through ME19 follow the same 01 to 19 naming as the GR and PR series, so
                // the same suffix rule applies when their names are built in code.
                this.columnME01 = base.Columns["ME01"];
                this.columnME02 = base.Columns["ME02"];
                this.columnME03 = base.Columns["ME03"];
                this.columnME04 = base.Columns["ME04"];
                this.columnME05 = base.Columns["ME05"];
                this.columnME06 = base.Columns["ME06"];
                this.columnME07 = base.Columns["ME07"];
                this.columnME08 = base.Columns["ME08"];
                this.columnME09 = base.Columns["ME09"];
                this.columnME10 = base.Columns["ME10"];
                this.columnME11 = base.Columns["ME11"];
                this.columnME12 = base.Columns["ME12"];
                this.columnME13 = base.Columns["ME13"];
                this.columnME14 = base.Columns["ME14"];
                this.columnME15 = base.Columns["ME15"];
                this.columnME16 = base.Columns["ME16"];
                this.columnME17 = base.Columns["ME17"];
                this.columnME18 = base.Columns["ME18"];
                this.columnME19 = base.Columns["ME19"];
                this.columnPR01 = base.Columns["PR01"];
                this.columnPR02 = base.Columns["PR02"];
                this.columnPR03 = base.Columns["PR03"];
                this.columnPR04 = base.Columns["PR04"];
                this.columnPR05 = base.Columns["PR05"];
                this.columnPR06 = base.Columns["PR06"];
                this.columnPR07 = base.Columns["PR07"];
                this.columnPR08 = base.Columns["PR08"];
                this.columnPR09 = base.Columns["PR09"];
                this.columnPR10 = base.Columns["PR10"];
                this.columnPR11 = base.Columns["PR11"];
                this.columnPR12 = base.Columns["PR12"];
                this.columnPR13 = base.Columns["PR13"];
                this.columnPR14 = base.Columns["PR14"];
                this.columnPR15 = base.Columns["PR15"];
                this.columnPR16 = base.Columns["PR16"];
                this.columnPR17 = base.Columns["PR17"];
                this.columnPR18 = base.Columns["PR18"];
                this.columnPR19 = base.Columns["PR19"];
                // Each of Rabatt1 to Rabatt5 comes as a Type, Text and Value column, fifteen
                // fields in all, and all three columns of each must be bound for that numbered
                // group to be usable.
                this.columnRabatt1Type = base.Columns["Rabatt1Type"];
                this.columnRabatt1Text = base.Columns["Rabatt1Text"];
                this.columnRabatt1Value = base.Columns["Rabatt1Value"];
                this.columnRabatt2Type = base.Columns["Rabatt2Type"];
                this.columnRabatt2Text = base.Columns["Rabatt2Text"];
                this.columnRabatt2Value = base.Columns["Rabatt2Value"];
                this.columnRabatt3Type = base.Columns["Rabatt3Type"];
                this.columnRabatt3Text = base.Columns["Rabatt3Text"];
                this.columnRabatt3Value = base.Columns["Rabatt3Value"];
                this.columnRabatt4Type = base.Columns["Rabatt4Type"];
                this.columnRabatt4Text = base.Columns["Rabatt4Text"];
                this.columnRabatt4Value = base.Columns["Rabatt4Value"];
                this.columnRabatt5Type = base.Columns["Rabatt5Type"];
                this.columnRabatt5Text = base.Columns["Rabatt5Text"];
                this.columnRabatt5Value = base.Columns["Rabatt5Value"];
            }
            
            /// <summary>
            /// Builds all 110 columns in a fixed order, and each one is added right after it is
            /// created, so its ordinal is its position in this sequence. Counting from zero,
            /// AuftragspositionID is 0, GR01 is 21 because 21 columns come before it, ME01 is 57,
            /// PR01 is 76, Rabatt1Type is 95 and Rabatt5Value is 109. Code that reads values by
            /// ordinal, for example through ItemArray, will shift if a column is inserted anywhere
            /// except at the end. The constraint and the column settings come after all columns
            /// exist.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            private void InitClass() {
                // A null expression makes each column a stored value rather than a computed one,
                // and MappingType.Element writes it as a child element when the DataSet is saved
                // as XML.
                this.columnAuftragspositionID = new global::System.Data.DataColumn("AuftragspositionID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragspositionID);
                // AuftragsID is an int column that allows no nulls; that rule is set further down,
                // together with the key settings.
                this.columnAuftragsID = new global::System.Data.DataColumn("AuftragsID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsID);
                // Artikel is the first string column; its 25-character limit is set in the
                // MaxLength block below, like the limits of all string columns here.
                this.columnArtikel = new global::System.Data.DataColumn("Artikel", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnArtikel);
                this.columnArtikelgruppe = new global::System.Data.DataColumn("Artikelgruppe", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnArtikelgruppe);
                // ProduktbereichID and LagerID are int columns, each followed by a separate string
                // column; nothing in this table keeps an ID and its text consistent with each
                // other.
                this.columnProduktbereichID = new global::System.Data.DataColumn("ProduktbereichID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnProduktbereichID);
                this.columnProduktbereichText = new global::System.Data.DataColumn("ProduktbereichText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnProduktbereichText);
                this.columnLagerID = new global::System.Data.DataColumn("LagerID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLagerID);
                this.columnLagerText = new global::System.Data.DataColumn("LagerText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLagerText);
                this.columnBezeichnung1 = new global::System.Data.DataColumn("Bezeichnung1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBezeichnung1);
                this.columnBezeichnung2 = new global::System.Data.DataColumn("Bezeichnung2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBezeichnung2);
                this.columnBezeichnung3 = new global::System.Data.DataColumn("Bezeichnung3", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBezeichnung3);
                this.columnBezeichnung4 = new global::System.Data.DataColumn("Bezeichnung4", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBezeichnung4);
                // Farbnummer is typed int, while the Farbe column next to it is a string; each
                // holds its own value independently.
                this.columnFarbnummer = new global::System.Data.DataColumn("Farbnummer", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnFarbnummer);
                this.columnFarbe = new global::System.Data.DataColumn("Farbe", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnFarbe);
                this.columnEinheit = new global::System.Data.DataColumn("Einheit", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnEinheit);
                // Bild, Bild02 and Bild03 are plain strings of at most 20 characters each.
                this.columnBild = new global::System.Data.DataColumn("Bild", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBild);
                this.columnBild02 = new global::System.Data.DataColumn("Bild02", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBild02);
                this.columnBild03 = new global::System.Data.DataColumn("Bild03", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBild03);
                // EKPreis and VKPreis use decimal, as do PR01 to PR19 and the five Rabatt Value
                // columns, so amounts keep exact decimal digits instead of the binary rounding of
                // double.
                this.columnEKPreis = new global::System.Data.DataColumn("EKPreis", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnEKPreis);
                this.columnVKPreis = new global::System.Data.DataColumn("VKPreis", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVKPreis);
                this.columnArtikelbemerkung = new global::System.Data.DataColumn("Artikelbemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnArtikelbemerkung);
                this.columnGR01 = new global::System.Data.DataColumn("GR01", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR01);
                this.columnGR02 = new global::System.Data.DataColumn("GR02", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR02);
                this.columnGR03 = new global::System.Data.DataColumn("GR03", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR03);
                this.columnGR04 = new global::System.Data.DataColumn("GR04", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR04);
                this.columnGR05 = new global::System.Data.DataColumn("GR05", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR05);
                this.columnGR06 = new global::System.Data.DataColumn("GR06", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR06);
                this.columnGR07 = new global::System.Data.DataColumn("GR07", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR07);
                this.columnGR08 = new global::System.Data.DataColumn("GR08", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR08);
                this.columnGR09 = new global::System.Data.DataColumn("GR09", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR09);
                this.columnGR10 = new global::System.Data.DataColumn("GR10", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR10);
                this.columnGR11 = new global::System.Data.DataColumn("GR11", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR11);
                this.columnGR12 = new global::System.Data.DataColumn("GR12", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR12);
                this.columnGR13 = new global::System.Data.DataColumn("GR13", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR13);
                this.columnGR14 = new global::System.Data.DataColumn("GR14", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR14);
                this.columnGR15 = new global::System.Data.DataColumn("GR15", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR15);
                this.columnGR16 = new global::System.Data.DataColumn("GR16", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR16);
                this.columnGR17 = new global::System.Data.DataColumn("GR17", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR17);
                this.columnGR18 = new global::System.Data.DataColumn("GR18", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR18);
                this.columnGR19 = new global::System.Data.DataColumn("GR19", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR19);
                // Four DateTime columns start here; none of them has a default value, so a new row
                // holds DBNull in each until a value is set.
                this.columnSollLfzAb = new global::System.Data.DataColumn("SollLfzAb", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSollLfzAb);
                this.columnSollLfzBis = new global::System.Data.DataColumn("SollLfzBis", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSollLfzBis);
                this.columnLfzAb = new global::System.Data.DataColumn("LfzAb", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzAb);
                this.columnLfzBis = new global::System.Data.DataColumn("LfzBis", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzBis);
                this.columnLfzID = new global::System.Data.DataColumn("LfzID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzID);
                this.columnLfzText = new global::System.Data.DataColumn("LfzText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzText);
                // LfzKW is a string column limited to 10 characters, not a number or a date, so
                // any arithmetic on it needs parsing first.
                this.columnLfzKW = new global::System.Data.DataColumn("LfzKW", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzKW);
                this.columnKundenartikel = new global::System.Data.DataColumn("Kundenartikel", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnKundenartikel);
                this.columnPositionsbemerkung = new global::System.Data.DataColumn("Positionsbemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPositionsbemerkung);
                this.columnAuftragspositionText01 = new global::System.Data.DataColumn("AuftragspositionText01", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragspositionText01);
                this.columnAuftragspositionText02 = new global::System.Data.DataColumn("AuftragspositionText02", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragspositionText02);
                this.columnAuftragspositionText03 = new global::System.Data.DataColumn("AuftragspositionText03", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragspositionText03);
                this.columnAuftragspositionText04 = new global::System.Data.DataColumn("AuftragspositionText04", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragspositionText04);
                this.columnAuftragspositionText05 = new global::System.Data.DataColumn("AuftragspositionText05", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragspositionText05);
                // TerminAusVerfuegbarkeit is one more DateTime column, separate from the Lfz group
                // above and also DBNull until it is set.
                this.columnTerminAusVerfuegbarkeit = new global::System.Data.DataColumn("TerminAusVerfuegbarkeit", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTerminAusVerfuegbarkeit);
                this.columnSortiment = new global::System.Data.DataColumn("Sortiment", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSortiment);
                // AnzahlSortimente is an int stored independently of the Sortiment string before
                // it; the table does not derive one from the other.
                this.columnAnzahlSortimente = new global::System.Data.DataColumn("AnzahlSortimente", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAnzahlSortimente);
                // ME01 to ME19 are all int columns; with no default value, each is DBNull in a new
                // row rather than zero.
                this.columnME01 = new global::System.Data.DataColumn("ME01", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME01);
                this.columnME02 = new global::System.Data.DataColumn("ME02", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME02);
                this.columnME03 = new global::System.Data.DataColumn("ME03", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME03);
                this.columnME04 = new global::System.Data.DataColumn("ME04", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME04);
                this.columnME05 = new global::System.Data.DataColumn("ME05", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME05);
                this.columnME06 = new global::System.Data.DataColumn("ME06", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME06);
                this.columnME07 = new global::System.Data.DataColumn("ME07", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME07);
                this.columnME08 = new global::System.Data.DataColumn("ME08", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME08);
                this.columnME09 = new global::System.Data.DataColumn("ME09", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME09);
                this.columnME10 = new global::System.Data.DataColumn("ME10", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME10);
                this.columnME11 = new global::System.Data.DataColumn("ME11", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME11);
                this.columnME12 = new global::System.Data.DataColumn("ME12", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME12);
                this.columnME13 = new global::System.Data.DataColumn("ME13", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME13);
                this.columnME14 = new global::System.Data.DataColumn("ME14", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME14);
                this.columnME15 = new global::System.Data.DataColumn("ME15", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME15);
                this.columnME16 = new global::System.Data.DataColumn("ME16", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME16);
                this.columnME17 = new global::System.Data.DataColumn("ME17", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME17);
                this.columnME18 = new global::System.Data.DataColumn("ME18", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME18);
                this.columnME19 = new global::System.Data.DataColumn("ME19", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME19);
                // PR01 to PR19 are all decimal columns, created in the same 01 to 19 order as the
                // ME series before them.
                this.columnPR01 = new global::System.Data.DataColumn("PR01", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR01);
                this.columnPR02 = new global::System.Data.DataColumn("PR02", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR02);
                this.columnPR03 = new global::System.Data.DataColumn("PR03", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR03);
                this.columnPR04 = new global::System.Data.DataColumn("PR04", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR04);
                this.columnPR05 = new global::System.Data.DataColumn("PR05", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR05);
                this.columnPR06 = new global::System.Data.DataColumn("PR06", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR06);
                this.columnPR07 = new global::System.Data.DataColumn("PR07", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR07);
                this.columnPR08 = new global::System.Data.DataColumn("PR08", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR08);
                this.columnPR09 = new global::System.Data.DataColumn("PR09", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR09);
                this.columnPR10 = new global::System.Data.DataColumn("PR10", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR10);
                this.columnPR11 = new global::System.Data.DataColumn("PR11", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR11);
                this.columnPR12 = new global::System.Data.DataColumn("PR12", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR12);
                this.columnPR13 = new global::System.Data.DataColumn("PR13", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR13);
                this.columnPR14 = new global::System.Data.DataColumn("PR14", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR14);
                this.columnPR15 = new global::System.Data.DataColumn("PR15", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR15);
                this.columnPR16 = new global::System.Data.DataColumn("PR16", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR16);
                this.columnPR17 = new global::System.Data.DataColumn("PR17", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR17);
                this.columnPR18 = new global::System.Data.DataColumn("PR18", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR18);
                this.columnPR19 = new global::System.Data.DataColumn("PR19", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPR19);
                // The Rabatt groups repeat a pattern of string Type, string Text and decimal
                // Value, in order 1 to 5, and they end the column list at ordinal 109.
                this.columnRabatt1Type = new global::System.Data.DataColumn("Rabatt1Type", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt1Type);
                this.columnRabatt1Text = new global::System.Data.DataColumn("Rabatt1Text", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt1Text);
                this.columnRabatt1Value = new global::System.Data.DataColumn("Rabatt1Value", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt1Value);
                this.columnRabatt2Type = new global::System.Data.DataColumn("Rabatt2Type", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt2Type);
                this.columnRabatt2Text = new global::System.Data.DataColumn("Rabatt2Text", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt2Text);
                this.columnRabatt2Value = new global::System.Data.DataColumn("Rabatt2Value", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt2Value);
                this.columnRabatt3Type = new global::System.Data.DataColumn("Rabatt3Type", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt3Type);
                this.columnRabatt3Text = new global::System.Data.DataColumn("Rabatt3Text", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt3Text);
                this.columnRabatt3Value = new global::System.Data.DataColumn("Rabatt3Value", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt3Value);
                this.columnRabatt4Type = new global::System.Data.DataColumn("Rabatt4Type", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt4Type);
                this.columnRabatt4Text = new global::System.Data.DataColumn("Rabatt4Text", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt4Text);
                this.columnRabatt4Value = new global::System.Data.DataColumn("Rabatt4Value", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt4Value);
                this.columnRabatt5Type = new global::System.Data.DataColumn("Rabatt5Type", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt5Type);
                this.columnRabatt5Text = new global::System.Data.DataColumn("Rabatt5Text", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt5Text);
                this.columnRabatt5Value = new global::System.Data.DataColumn("Rabatt5Value", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnRabatt5Value);
                // The final true argument makes this unique constraint the primary key, so the
                // table's PrimaryKey becomes AuftragspositionID and Rows.Find can search by it.
                // Adding a row whose ID is already present fails with a constraint exception.
                this.Constraints.Add(new global::System.Data.UniqueConstraint("Constraint1", new global::System.Data.DataColumn[] {
                                this.columnAuftragspositionID}, true));
                // A seed of -1 and a step of -1 give the first row created the ID -1, the next -2,
                // then -3 and so on. IDs created locally are therefore negative and cannot equal
                // any positive ID loaded into the table.
                this.columnAuftragspositionID.AutoIncrement = true;
                this.columnAuftragspositionID.AutoIncrementSeed = -1;
                this.columnAuftragspositionID.AutoIncrementStep = -1;
                // With AllowDBNull false the key must always have a value. ReadOnly blocks
                // changing it once the row is in the table, so the ID comes from the autoincrement
                // or from a value set before the row is added.
                this.columnAuftragspositionID.AllowDBNull = false;
                this.columnAuftragspositionID.ReadOnly = true;
                // Unique states again, on the column itself, the rule that the primary-key
                // constraint above already enforces.
                this.columnAuftragspositionID.Unique = true;
                // AuftragsID has no default value, so a row that never gets one holds DBNull, and
                // adding it to the table throws NoNullAllowedException; set AuftragsID before
                // calling Rows.Add. Every other column except the key allows DBNull.
                this.columnAuftragsID.AllowDBNull = false;
                // MaxLength applies only to string columns; a longer value throws on assignment
                // and is not cut down. Artikel takes up to 25 characters, so a 26-character
                // article value fails.
                this.columnArtikel.MaxLength = 25;
                this.columnArtikelgruppe.MaxLength = 50;
                this.columnProduktbereichText.MaxLength = 25;
                this.columnLagerText.MaxLength = 50;
                this.columnBezeichnung1.MaxLength = 50;
                this.columnBezeichnung2.MaxLength = 50;
                this.columnBezeichnung3.MaxLength = 50;
                this.columnBezeichnung4.MaxLength = 50;
                this.columnFarbe.MaxLength = 50;
                this.columnEinheit.MaxLength = 50;
                // The three Bild columns allow 20 characters each, the shortest limit among the
                // text columns apart from LfzKW and the GR series.
                this.columnBild.MaxLength = 20;
                this.columnBild02.MaxLength = 20;
                this.columnBild03.MaxLength = 20;
                // Artikelbemerkung allows 200 characters, and so does Positionsbemerkung further
                // down; these two have the largest limit in the table.
                this.columnArtikelbemerkung.MaxLength = 200;
                // Each GR column is limited to 13 characters, so a 14-character value in any of
                // GR01 to GR19 throws.
                this.columnGR01.MaxLength = 13;
                this.columnGR02.MaxLength = 13;
                this.columnGR03.MaxLength = 13;
                this.columnGR04.MaxLength = 13;
                this.columnGR05.MaxLength = 13;
                this.columnGR06.MaxLength = 13;
                this.columnGR07.MaxLength = 13;
                this.columnGR08.MaxLength = 13;
                this.columnGR09.MaxLength = 13;
                this.columnGR10.MaxLength = 13;
                this.columnGR11.MaxLength = 13;
                this.columnGR12.MaxLength = 13;
                this.columnGR13.MaxLength = 13;
                this.columnGR14.MaxLength = 13;
                this.columnGR15.MaxLength = 13;
                this.columnGR16.MaxLength = 13;
                this.columnGR17.MaxLength = 13;
                this.columnGR18.MaxLength = 13;
                this.columnGR19.MaxLength = 13;
                this.columnLfzText.MaxLength = 50;
                // LfzKW allows only 10 characters, a tighter limit than the 50 used for LfzText
                // just above.
                this.columnLfzKW.MaxLength = 10;
                this.columnKundenartikel.MaxLength = 50;
                this.columnPositionsbemerkung.MaxLength = 200;
                this.columnAuftragspositionText01.MaxLength = 50;
                this.columnAuftragspositionText02.MaxLength = 50;
                this.columnAuftragspositionText03.MaxLength = 50;
                this.columnAuftragspositionText04.MaxLength = 50;
                this.columnAuftragspositionText05.MaxLength = 50;
                this.columnSortiment.MaxLength = 50;
                // Only the Type and Text columns of each Rabatt group get a limit of 50; the
                // decimal Value columns have no MaxLength.
                this.columnRabatt1Type.MaxLength = 50;
                this.columnRabatt1Text.MaxLength = 50;
                this.columnRabatt2Type.MaxLength = 50;
                this.columnRabatt2Text.MaxLength = 50;
                this.columnRabatt3Type.MaxLength = 50;
                this.columnRabatt3Text.MaxLength = 50;
                this.columnRabatt4Type.MaxLength = 50;
                this.columnRabatt4Text.MaxLength = 50;
                this.columnRabatt5Type.MaxLength = 50;
                this.columnRabatt5Text.MaxLength = 50;
            }
            
            /// <summary>
            /// Returns a detached row that has the table's schema but is not in Rows until it is
            /// passed to Rows.Add. Constraints such as the non-null AuftragsID and the unique key
            /// are checked only when it is added. The cast cannot fail, because NewRow builds its
            /// row through NewRowFromBuilder below.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            public AuftragspositionenRow NewAuftragspositionenRow() {
                return ((AuftragspositionenRow)(this.NewRow()));
            }
            
            /// <summary>
            /// Every row this table creates passes through this override, whether through NewRow or
            /// when data is loaded. That is why the casts of e.Row to AuftragspositionenRow in the
            /// event overrides below hold.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new AuftragspositionenRow(builder);
            }
            
            /// <summary>
            /// Must name the same class that NewRowFromBuilder creates, so that the base DataTable
            /// and the rows it builds agree on the row type.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            protected override global::System.Type GetRowType() {
                return typeof(AuftragspositionenRow);
            }
            
            /// <summary>
            /// Runs after a row has been added or changed. base.OnRowChanged raises the standard
            /// RowChanged event first, and only then is aq called, with e.Action saying what
            /// happened, such as Add for a new row or Change for an edit.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            protected override void OnRowChanged(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanged(e);
                // The null check skips the call when aq holds nothing; otherwise aq receives this
                // table and a fresh AuftragspositionenRowChangeEvent made from the row and the
                // action.
                if ((this.aq != null)) {
                    this.aq(this, new AuftragspositionenRowChangeEvent(((AuftragspositionenRow)(e.Row)), e.Action));
                }
            }
            
            /// <summary>
            /// Runs before a change is applied, in the same order: base first, then ap. An
            /// exception thrown from a RowChanging handler stops the change, so checks meant to
            /// block an edit fit here better than in OnRowChanged.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            protected override void OnRowChanging(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanging(e);
                // Same pattern as in OnRowChanged: ap is called only when it is not null, and the
                // row is cast to the typed row class.
                if ((this.ap != null)) {
                    this.ap(this, new AuftragspositionenRowChangeEvent(((AuftragspositionenRow)(e.Row)), e.Action));
                }
            }
            
            /// <summary>
            /// Runs after a row has been deleted, base first, then at. A row marked deleted has no
            /// current values, so reading its columns without DataRowVersion.Original throws
            /// DeletedRowInaccessibleException.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            protected override void OnRowDeleted(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleted(e);
                if ((this.at != null)) {
                    this.at(this, new AuftragspositionenRowChangeEvent(((AuftragspositionenRow)(e.Row)), e.Action));
                }
            }
            
            /// <summary>
            /// Runs before the delete, while the row still has its current values, so this is the
            /// last point where its columns can be read normally; the order is base first, then ar.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            protected override void OnRowDeleting(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleting(e);
                if ((this.ar != null)) {
                    this.ar(this, new AuftragspositionenRowChangeEvent(((AuftragspositionenRow)(e.Row)), e.Action));
                }
            }
            
            /// <summary>
            /// Rows.Remove takes the row out of the collection entirely, instead of marking it
            /// Deleted as row.Delete does, so no deleted row is left behind for a later update to
            /// act on. Passing a row that is not in this table throws an exception.
            /// </summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")]
            public void RemoveAuftragspositionenRow(AuftragspositionenRow row) {
                this.Rows.Remove(row);
            }
        }
    }
}

#pragma warning restore 1591
