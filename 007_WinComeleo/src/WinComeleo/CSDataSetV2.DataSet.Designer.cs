#pragma warning disable 1591

namespace WinComeleo {
    // The rest of the typed DataSet whose positions table CSDataSetV2.Designer.cs holds: the
    // DataSet with its tables "Auftraege" (the columns AuftragsForm's grid binds) and
    // "Auftragspositionen", and the members of the positions table the designer part uses.
    public partial class CSDataSetV2 : global::System.Data.DataSet {
        private global::System.Data.DataTable tableAuftraege;
        private AuftragspositionenDataTable tableAuftragspositionen;

        public CSDataSetV2() {
            this.BeginInit();
            this.InitClass();
            this.EndInit();
        }

        private void InitClass() {
            this.DataSetName = "CSDataSetV2";
            this.tableAuftraege = new global::System.Data.DataTable("Auftraege");
            this.tableAuftraege.Columns.Add("AuftragsID", typeof(int));
            this.tableAuftraege.Columns.Add("MandantID", typeof(int));
            this.tableAuftraege.Columns.Add("MandantText", typeof(string));
            this.tableAuftraege.Columns.Add("BenutzerID", typeof(int));
            this.tableAuftraege.Columns.Add("BenutzerVollName", typeof(string));
            this.tableAuftraege.Columns.Add("VertreterID", typeof(int));
            this.tableAuftraege.Columns.Add("VertreterVollName", typeof(string));
            this.tableAuftraege.Columns.Add("Auftragsdatum", typeof(global::System.DateTime));
            this.tableAuftraege.Columns.Add("AuftragsartID", typeof(int));
            this.tableAuftraege.Columns.Add("AuftragsartText", typeof(string));
            this.tableAuftraege.Columns.Add("AuftragLagerID", typeof(int));
            this.tableAuftraege.Columns.Add("AuftragLagerText", typeof(string));
            this.tableAuftraege.Columns.Add("Saison", typeof(string));
            this.tableAuftraege.Columns.Add("Kundenauftrag", typeof(string));
            this.tableAuftraege.Columns.Add("Valuta", typeof(int));
            this.tableAuftraege.Columns.Add("TerminAb", typeof(global::System.DateTime));
            this.tableAuftraege.Columns.Add("TerminBis", typeof(global::System.DateTime));
            this.tableAuftraege.Columns.Add("NichtLiefernVor", typeof(global::System.DateTime));
            this.tableAuftraege.Columns.Add("Signatur", typeof(string));
            this.tableAuftraege.Columns.Add("Provision", typeof(decimal));
            this.tableAuftraege.Columns.Add("VersandartID", typeof(int));
            this.tableAuftraege.Columns.Add("VersandartText", typeof(string));
            this.tableAuftraege.Columns.Add("Bemerkung", typeof(string));
            this.tableAuftraege.Columns.Add("KopfTextID", typeof(int));
            this.tableAuftraege.Columns.Add("KopfText", typeof(string));
            this.tableAuftraege.Columns.Add("AuftragsText01", typeof(string));
            this.tableAuftraege.Columns.Add("AuftragsText02", typeof(string));
            this.tableAuftraege.Columns.Add("AuftragsText03", typeof(string));
            this.tableAuftraege.Columns.Add("AuftragsText04", typeof(string));
            this.tableAuftraege.Columns.Add("AuftragsText05", typeof(string));
            this.tableAuftraege.Columns.Add("StatusID", typeof(int));
            this.tableAuftraege.Columns.Add("StatusText", typeof(string));
            this.tableAuftraege.Columns.Add("ProduktbereichID", typeof(int));
            this.tableAuftraege.Columns.Add("ProduktbereichText", typeof(string));
            this.tableAuftraege.Columns.Add("KundenID", typeof(int));
            this.tableAuftraege.Columns.Add("KundePreisliste", typeof(string));
            this.tableAuftraege.Columns.Add("KundeWaehrung", typeof(string));
            this.tableAuftraege.Columns.Add("KundeRabatt", typeof(decimal));
            this.tableAuftraege.Columns.Add("KundeName1", typeof(string));
            this.tableAuftraege.Columns.Add("KundeName2", typeof(string));
            this.tableAuftraege.Columns.Add("KundeName3", typeof(string));
            this.tableAuftraege.Columns.Add("KundeStrasse", typeof(string));
            this.tableAuftraege.Columns.Add("KundePLZ", typeof(string));
            this.tableAuftraege.Columns.Add("KundeOrt", typeof(string));
            this.tableAuftraege.Columns.Add("KundeLaendercode", typeof(string));
            this.tableAuftraege.Columns.Add("KundeLand", typeof(string));
            this.tableAuftraege.Columns.Add("KundeTelefon", typeof(string));
            this.tableAuftraege.Columns.Add("KundeMobil", typeof(string));
            this.tableAuftraege.Columns.Add("KundeTelefax", typeof(string));
            this.tableAuftraege.Columns.Add("KundeEmail", typeof(string));
            this.tableAuftraege.Columns.Add("KundeUstID", typeof(string));
            this.tableAuftraege.Columns.Add("KundeZahlungsbedingung1", typeof(string));
            this.tableAuftraege.Columns.Add("KundeZahlungsbedingung2", typeof(string));
            this.tableAuftraege.Columns.Add("KundeZahlungsbedingung3", typeof(string));
            this.tableAuftraege.Columns.Add("KundeBemerkung", typeof(string));
            this.tableAuftraege.Columns.Add("RechnungName1", typeof(string));
            this.tableAuftraege.Columns.Add("RechnungName2", typeof(string));
            this.tableAuftraege.Columns.Add("RechnungStrasse", typeof(string));
            this.tableAuftraege.Columns.Add("RechnungPLZ", typeof(string));
            this.tableAuftraege.Columns.Add("RechnungOrt", typeof(string));
            this.tableAuftraege.Columns.Add("RechnungLand", typeof(string));
            this.tableAuftraege.Columns.Add("RechnungBemerkung", typeof(string));
            this.tableAuftraege.Columns.Add("LieferName1", typeof(string));
            this.tableAuftraege.Columns.Add("LieferName2", typeof(string));
            this.tableAuftraege.Columns.Add("LieferStrasse", typeof(string));
            this.tableAuftraege.Columns.Add("LieferPLZ", typeof(string));
            this.tableAuftraege.Columns.Add("LieferOrt", typeof(string));
            this.tableAuftraege.Columns.Add("LieferLand", typeof(string));
            this.tableAuftraege.Columns.Add("LieferBemerkung", typeof(string));
            this.tableAuftraege.Columns.Add("Kopftermin", typeof(string));
            this.tableAuftraege.Columns.Add("KopfterminText", typeof(string));
            this.tableAuftraege.Columns.Add("Valutadatum", typeof(global::System.DateTime));
            base.Tables.Add(this.tableAuftraege);
            this.tableAuftragspositionen = new AuftragspositionenDataTable();
            base.Tables.Add(this.tableAuftragspositionen);
        }

        public delegate void AuftragspositionenRowChangeEventHandler(object sender, AuftragspositionenRowChangeEvent e);

        public partial class AuftragspositionenDataTable {
            private global::System.Data.DataColumn columnAuftragspositionID, columnAuftragsID, columnArtikel, columnArtikelgruppe, columnProduktbereichID, columnProduktbereichText;
            private global::System.Data.DataColumn columnLagerID, columnLagerText, columnBezeichnung1, columnBezeichnung2, columnBezeichnung3, columnBezeichnung4;
            private global::System.Data.DataColumn columnFarbnummer, columnFarbe, columnEinheit, columnBild, columnBild02, columnBild03;
            private global::System.Data.DataColumn columnEKPreis, columnVKPreis, columnArtikelbemerkung, columnGR01, columnGR02, columnGR03;
            private global::System.Data.DataColumn columnGR04, columnGR05, columnGR06, columnGR07, columnGR08, columnGR09;
            private global::System.Data.DataColumn columnGR10, columnGR11, columnGR12, columnGR13, columnGR14, columnGR15;
            private global::System.Data.DataColumn columnGR16, columnGR17, columnGR18, columnGR19, columnSollLfzAb, columnSollLfzBis;
            private global::System.Data.DataColumn columnLfzAb, columnLfzBis, columnLfzID, columnLfzText, columnLfzKW, columnKundenartikel;
            private global::System.Data.DataColumn columnPositionsbemerkung, columnAuftragspositionText01, columnAuftragspositionText02, columnAuftragspositionText03, columnAuftragspositionText04, columnAuftragspositionText05;
            private global::System.Data.DataColumn columnTerminAusVerfuegbarkeit, columnSortiment, columnAnzahlSortimente, columnVerkaufseinheit, columnME01, columnME02;
            private global::System.Data.DataColumn columnME03, columnME04, columnME05, columnME06, columnME07, columnME08;
            private global::System.Data.DataColumn columnME09, columnME10, columnME11, columnME12, columnME13, columnME14;
            private global::System.Data.DataColumn columnME15, columnME16, columnME17, columnME18, columnME19, columnTotalMenge;
            private global::System.Data.DataColumn columnPR01, columnPR02, columnPR03, columnPR04, columnPR05, columnPR06;
            private global::System.Data.DataColumn columnPR07, columnPR08, columnPR09, columnPR10, columnPR11, columnPR12;
            private global::System.Data.DataColumn columnPR13, columnPR14, columnPR15, columnPR16, columnPR17, columnPR18;
            private global::System.Data.DataColumn columnPR19, columnTotalWert, columnRabatt1Type, columnRabatt1Text, columnRabatt1Value, columnRabatt2Type;
            private global::System.Data.DataColumn columnRabatt2Text, columnRabatt2Value, columnRabatt3Type, columnRabatt3Text, columnRabatt3Value, columnRabatt4Type;
            private global::System.Data.DataColumn columnRabatt4Text, columnRabatt4Value, columnRabatt5Type, columnRabatt5Text, columnRabatt5Value, columnTotalWertMitPositionsrabatt;

            public AuftragspositionenDataTable() {
                this.TableName = "Auftragspositionen";
                this.BeginInit();
                this.InitClass();
                this.InitExpressions();
                this.EndInit();
            }

            public global::System.Data.DataColumn TotalMengeColumn { get { return this.columnTotalMenge; } }
            public global::System.Data.DataColumn TotalWertColumn { get { return this.columnTotalWert; } }
            public global::System.Data.DataColumn TotalWertMitPositionsrabattColumn { get { return this.columnTotalWertMitPositionsrabatt; } }

            public event AuftragspositionenRowChangeEventHandler AuftragspositionenRowChanged;
        }

        public partial class AuftragspositionenRow : global::System.Data.DataRow {
            internal AuftragspositionenRow(global::System.Data.DataRowBuilder rb) : base(rb) {
            }
        }

        public class AuftragspositionenRowChangeEvent : global::System.EventArgs {
            private AuftragspositionenRow eventRow;
            private global::System.Data.DataRowAction eventAction;

            public AuftragspositionenRowChangeEvent(AuftragspositionenRow row, global::System.Data.DataRowAction action) {
                this.eventRow = row;
                this.eventAction = action;
            }

            public AuftragspositionenRow Row { get { return this.eventRow; } }
            public global::System.Data.DataRowAction Action { get { return this.eventAction; } }
        }
    }
}
