namespace WinComeleo.Report {
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    [global::System.Serializable()]
    [global::System.ComponentModel.DesignerCategoryAttribute("code")]
    [global::System.ComponentModel.ToolboxItem(true)]
    [global::System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema")]
    [global::System.Xml.Serialization.XmlRootAttribute("ReportDataSet")]
    [global::System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")]
    public partial class ReportDataSet : global::System.Data.DataSet {
        /// <summary>
        ///Represents the strongly named DataTable class.
        ///</summary>
        [global::System.Serializable()]
        [global::System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")]
        public partial class AuftragspositionenDataTable : global::System.Data.TypedTableBase<AuftragspositionenRow> {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            private void InitClass() {
                this.columnAuftragspositionID = new global::System.Data.DataColumn("AuftragspositionID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragspositionID);
                this.columnAuftragsID = new global::System.Data.DataColumn("AuftragsID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAuftragsID);
                this.columnArtikel = new global::System.Data.DataColumn("Artikel", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnArtikel);
                this.columnArtikelgruppe = new global::System.Data.DataColumn("Artikelgruppe", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnArtikelgruppe);
                this.columnProduktbereichID = new global::System.Data.DataColumn("ProduktbereichID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnProduktbereichID);
                this.columnProduktbereichText = new global::System.Data.DataColumn("ProduktbereichText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnProduktbereichText);
                this.columnBezeichnung1 = new global::System.Data.DataColumn("Bezeichnung1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBezeichnung1);
                this.columnBezeichnung2 = new global::System.Data.DataColumn("Bezeichnung2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBezeichnung2);
                this.columnBezeichnung3 = new global::System.Data.DataColumn("Bezeichnung3", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBezeichnung3);
                this.columnBezeichnung4 = new global::System.Data.DataColumn("Bezeichnung4", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBezeichnung4);
                this.columnFarbnummer = new global::System.Data.DataColumn("Farbnummer", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnFarbnummer);
                this.columnFarbe = new global::System.Data.DataColumn("Farbe", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnFarbe);
                this.columnEinheit = new global::System.Data.DataColumn("Einheit", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnEinheit);
                this.columnBild = new global::System.Data.DataColumn("Bild", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBild);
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
                this.columnSollLfzAb = new global::System.Data.DataColumn("SollLfzAb", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSollLfzAb);
                this.columnSollLfzBis = new global::System.Data.DataColumn("SollLfzBis", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSollLfzBis);
                this.columnLfzAb = new global::System.Data.DataColumn("LfzAb", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzAb);
                this.columnLfzBis = new global::System.Data.DataColumn("LfzBis", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzBis);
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
                this.columnTerminAusVerfuegbarkeit = new global::System.Data.DataColumn("TerminAusVerfuegbarkeit", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTerminAusVerfuegbarkeit);
                this.columnSortiment = new global::System.Data.DataColumn("Sortiment", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnSortiment);
                this.columnAnzahlSortimente = new global::System.Data.DataColumn("AnzahlSortimente", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnAnzahlSortimente);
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
                this.columnLagerID = new global::System.Data.DataColumn("LagerID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLagerID);
                this.columnLagerText = new global::System.Data.DataColumn("LagerText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLagerText);
                this.columnBild02 = new global::System.Data.DataColumn("Bild02", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBild02);
                this.columnBild03 = new global::System.Data.DataColumn("Bild03", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnBild03);
                this.columnGR19 = new global::System.Data.DataColumn("GR19", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnGR19);
                this.columnLfzID = new global::System.Data.DataColumn("LfzID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzID);
                this.columnLfzText = new global::System.Data.DataColumn("LfzText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzText);
                this.columnLfzKW = new global::System.Data.DataColumn("LfzKW", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnLfzKW);
                this.columnME19 = new global::System.Data.DataColumn("ME19", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnME19);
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
                this.columnTotalCount = new global::System.Data.DataColumn("TotalCount", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTotalCount);
                this.columnTotalEKWert = new global::System.Data.DataColumn("TotalEKWert", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTotalEKWert);
                this.columnTotalVKWert = new global::System.Data.DataColumn("TotalVKWert", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnTotalVKWert);
                this.columnVK01 = new global::System.Data.DataColumn("VK01", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK01);
                this.columnVK02 = new global::System.Data.DataColumn("VK02", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK02);
                this.columnVK03 = new global::System.Data.DataColumn("VK03", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK03);
                this.columnVK04 = new global::System.Data.DataColumn("VK04", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK04);
                this.columnVK05 = new global::System.Data.DataColumn("VK05", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK05);
                this.columnVK06 = new global::System.Data.DataColumn("VK06", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK06);
                this.columnVK07 = new global::System.Data.DataColumn("VK07", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK07);
                this.columnVK08 = new global::System.Data.DataColumn("VK08", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK08);
                this.columnVK09 = new global::System.Data.DataColumn("VK09", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK09);
                this.columnVK10 = new global::System.Data.DataColumn("VK10", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK10);
                this.columnVK11 = new global::System.Data.DataColumn("VK11", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK11);
                this.columnVK12 = new global::System.Data.DataColumn("VK12", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK12);
                this.columnVK13 = new global::System.Data.DataColumn("VK13", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK13);
                this.columnVK14 = new global::System.Data.DataColumn("VK14", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK14);
                this.columnVK15 = new global::System.Data.DataColumn("VK15", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK15);
                this.columnVK16 = new global::System.Data.DataColumn("VK16", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK16);
                this.columnVK17 = new global::System.Data.DataColumn("VK17", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK17);
                this.columnVK18 = new global::System.Data.DataColumn("VK18", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK18);
                this.columnVK19 = new global::System.Data.DataColumn("VK19", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnVK19);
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
                this.columnPosTotalPrice = new global::System.Data.DataColumn("PosTotalPrice", typeof(double), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPosTotalPrice);
                this.columnPosTotalQuantity = new global::System.Data.DataColumn("PosTotalQuantity", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnPosTotalQuantity);
                this.columnArtikelArtSortierung = new global::System.Data.DataColumn("ArtikelArtSortierung", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(this.columnArtikelArtSortierung);
                this.columnAuftragspositionID.AutoIncrement = true;
                this.columnAuftragspositionID.AllowDBNull = false;
                this.columnAuftragspositionID.ReadOnly = true;
                this.columnAuftragsID.AllowDBNull = false;
                this.columnTotalCount.ReadOnly = true;
                this.columnTotalEKWert.ReadOnly = true;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public AuftragspositionenRow NewAuftragspositionenRow() {
                return ((AuftragspositionenRow)(this.NewRow()));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new AuftragspositionenRow(builder);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override global::System.Type GetRowType() {
                return typeof(AuftragspositionenRow);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            private void InitExpressions() {
                this.TotalCountColumn.Expression = "(ME01+ME02+ME03+ME04+ME05+ME06+ME07+ME08+ME09+ME10+ME11+ME12+ME13+ME14+ME15+ME" +
                    "16+ME17+ME18)*AnzahlSortimente";
                this.TotalEKWertColumn.Expression = "((ME01*PR01+ME02*PR02+ME03*PR03+ME04*PR04+ME05*PR05+ME06*PR06+ME07*PR07+ME08*PR08+" +
                    "ME09*PR09+ME10*PR10+ME11*PR11+ME12*PR12+ME13*PR13+ME14*PR14+ME15*PR15+ME16*PR16+ME17*" +
                    "PR17+ME18*PR18+ME19*PR19)*AnzahlSortimente)+(((ME01+ME02+ME03+ME04+ME05+ME06+ME07+ME0" +
                    "8+ME09+ME10+ME11+ME12+ME13+ME14+ME15+ME16+ME17+ME18)*AnzahlSortimente)*EKPreis)";
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override void OnRowChanged(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanged(e);
                if ((this.AuftragspositionenRowChanged != null)) {
                    this.AuftragspositionenRowChanged(this, new AuftragspositionenRowChangeEvent(((AuftragspositionenRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override void OnRowChanging(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanging(e);
                if ((this.AuftragspositionenRowChanging != null)) {
                    this.AuftragspositionenRowChanging(this, new AuftragspositionenRowChangeEvent(((AuftragspositionenRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override void OnRowDeleted(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleted(e);
                if ((this.AuftragspositionenRowDeleted != null)) {
                    this.AuftragspositionenRowDeleted(this, new AuftragspositionenRowChangeEvent(((AuftragspositionenRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override void OnRowDeleting(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleting(e);
                if ((this.AuftragspositionenRowDeleting != null)) {
                    this.AuftragspositionenRowDeleting(this, new AuftragspositionenRowChangeEvent(((AuftragspositionenRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public void RemoveAuftragspositionenRow(AuftragspositionenRow row) {
                this.Rows.Remove(row);
            }
        }
    }
}

#pragma warning restore 1591
