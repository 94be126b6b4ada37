namespace WinComeleo.Report {
    using System;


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
        #region Typed DataTable definition

        /// <summary>
        ///Represents the strongly named DataTable class.
        ///</summary>
        [global::System.Serializable()]
        [global::System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")]
        public partial class AuftragspositionenDataTable : global::System.Data.TypedTableBase<AuftragspositionenRow> {
            
            private global::System.Data.DataColumn columnAuftragspositionID;
            
            private global::System.Data.DataColumn columnAuftragsID;
            
            private global::System.Data.DataColumn columnArtikel;
            
            private global::System.Data.DataColumn columnArtikelgruppe;
            
            private global::System.Data.DataColumn columnProduktbereichID;
            
            private global::System.Data.DataColumn columnProduktbereichText;
            
            private global::System.Data.DataColumn columnBezeichnung1;
            
            private global::System.Data.DataColumn columnBezeichnung2;
            
            private global::System.Data.DataColumn columnBezeichnung3;
            
            private global::System.Data.DataColumn columnBezeichnung4;
            
            private global::System.Data.DataColumn columnFarbnummer;
            
            private global::System.Data.DataColumn columnFarbe;
            
            private global::System.Data.DataColumn columnEinheit;
            
            private global::System.Data.DataColumn columnBild;
            
            private global::System.Data.DataColumn columnEKPreis;
            
            private global::System.Data.DataColumn columnVKPreis;
            
            private global::System.Data.DataColumn columnArtikelbemerkung;
            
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
            
            private global::System.Data.DataColumn columnSollLfzAb;
            
            private global::System.Data.DataColumn columnSollLfzBis;
            
            private global::System.Data.DataColumn columnLfzAb;
            
            private global::System.Data.DataColumn columnLfzBis;
            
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
            
            private global::System.Data.DataColumn columnLagerID;
            
            private global::System.Data.DataColumn columnLagerText;
            
            private global::System.Data.DataColumn columnBild02;
            
            private global::System.Data.DataColumn columnBild03;
            
            private global::System.Data.DataColumn columnGR19;
            
            private global::System.Data.DataColumn columnLfzID;
            
            private global::System.Data.DataColumn columnLfzText;
            
            private global::System.Data.DataColumn columnLfzKW;
            
            private global::System.Data.DataColumn columnME19;
            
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
            
            private global::System.Data.DataColumn columnTotalCount;
            
            private global::System.Data.DataColumn columnTotalEKWert;
            
            private global::System.Data.DataColumn columnTotalVKWert;
            
            private global::System.Data.DataColumn columnVK01;
            
            private global::System.Data.DataColumn columnVK02;
            
            private global::System.Data.DataColumn columnVK03;
            
            private global::System.Data.DataColumn columnVK04;
            
            private global::System.Data.DataColumn columnVK05;
            
            private global::System.Data.DataColumn columnVK06;
            
            private global::System.Data.DataColumn columnVK07;
            
            private global::System.Data.DataColumn columnVK08;
            
            private global::System.Data.DataColumn columnVK09;
            
            private global::System.Data.DataColumn columnVK10;
            
            private global::System.Data.DataColumn columnVK11;
            
            private global::System.Data.DataColumn columnVK12;
            
            private global::System.Data.DataColumn columnVK13;
            
            private global::System.Data.DataColumn columnVK14;
            
            private global::System.Data.DataColumn columnVK15;
            
            private global::System.Data.DataColumn columnVK16;
            
            private global::System.Data.DataColumn columnVK17;
            
            private global::System.Data.DataColumn columnVK18;
            
            private global::System.Data.DataColumn columnVK19;
            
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
            
            private global::System.Data.DataColumn columnPosTotalPrice;
            
            private global::System.Data.DataColumn columnPosTotalQuantity;
            
            private global::System.Data.DataColumn columnArtikelArtSortierung;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            internal void InitVars() {
                this.columnAuftragspositionID = base.Columns["AuftragspositionID"];
                this.columnAuftragsID = base.Columns["AuftragsID"];
                this.columnArtikel = base.Columns["Artikel"];
                this.columnArtikelgruppe = base.Columns["Artikelgruppe"];
                this.columnProduktbereichID = base.Columns["ProduktbereichID"];
                this.columnProduktbereichText = base.Columns["ProduktbereichText"];
                this.columnBezeichnung1 = base.Columns["Bezeichnung1"];
                this.columnBezeichnung2 = base.Columns["Bezeichnung2"];
                this.columnBezeichnung3 = base.Columns["Bezeichnung3"];
                this.columnBezeichnung4 = base.Columns["Bezeichnung4"];
                this.columnFarbnummer = base.Columns["Farbnummer"];
                this.columnFarbe = base.Columns["Farbe"];
                this.columnEinheit = base.Columns["Einheit"];
                this.columnBild = base.Columns["Bild"];
                this.columnEKPreis = base.Columns["EKPreis"];
                this.columnVKPreis = base.Columns["VKPreis"];
                this.columnArtikelbemerkung = base.Columns["Artikelbemerkung"];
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
                this.columnSollLfzAb = base.Columns["SollLfzAb"];
                this.columnSollLfzBis = base.Columns["SollLfzBis"];
                this.columnLfzAb = base.Columns["LfzAb"];
                this.columnLfzBis = base.Columns["LfzBis"];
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
                this.columnLagerID = base.Columns["LagerID"];
                this.columnLagerText = base.Columns["LagerText"];
                this.columnBild02 = base.Columns["Bild02"];
                this.columnBild03 = base.Columns["Bild03"];
                this.columnGR19 = base.Columns["GR19"];
                this.columnLfzID = base.Columns["LfzID"];
                this.columnLfzText = base.Columns["LfzText"];
                this.columnLfzKW = base.Columns["LfzKW"];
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
                this.columnTotalCount = base.Columns["TotalCount"];
                this.columnTotalEKWert = base.Columns["TotalEKWert"];
                this.columnTotalVKWert = base.Columns["TotalVKWert"];
                this.columnVK01 = base.Columns["VK01"];
                this.columnVK02 = base.Columns["VK02"];
                this.columnVK03 = base.Columns["VK03"];
                this.columnVK04 = base.Columns["VK04"];
                this.columnVK05 = base.Columns["VK05"];
                this.columnVK06 = base.Columns["VK06"];
                this.columnVK07 = base.Columns["VK07"];
                this.columnVK08 = base.Columns["VK08"];
                this.columnVK09 = base.Columns["VK09"];
                this.columnVK10 = base.Columns["VK10"];
                this.columnVK11 = base.Columns["VK11"];
                this.columnVK12 = base.Columns["VK12"];
                this.columnVK13 = base.Columns["VK13"];
                this.columnVK14 = base.Columns["VK14"];
                this.columnVK15 = base.Columns["VK15"];
                this.columnVK16 = base.Columns["VK16"];
                this.columnVK17 = base.Columns["VK17"];
                this.columnVK18 = base.Columns["VK18"];
                this.columnVK19 = base.Columns["VK19"];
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
                this.columnPosTotalPrice = base.Columns["PosTotalPrice"];
                this.columnPosTotalQuantity = base.Columns["PosTotalQuantity"];
                this.columnArtikelArtSortierung = base.Columns["ArtikelArtSortierung"];
            }
        }
        #endregion
    }
}

#pragma warning restore 1591
