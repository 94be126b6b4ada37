namespace CyriRa {
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class dsCyriRa : global::System.Data.DataSet {
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        public partial class AuftraegeRow : global::System.Data.DataRow {

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVersandartTextNull() {
                this[this.tableAuftraege.VersandartTextColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBemerkungNull() {
                return this.IsNull(this.tableAuftraege.BemerkungColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBemerkungNull() {
                this[this.tableAuftraege.BemerkungColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsText01Null() {
                return this.IsNull(this.tableAuftraege.AuftragsText01Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsText01Null() {
                this[this.tableAuftraege.AuftragsText01Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsText02Null() {
                return this.IsNull(this.tableAuftraege.AuftragsText02Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsText02Null() {
                this[this.tableAuftraege.AuftragsText02Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsText03Null() {
                return this.IsNull(this.tableAuftraege.AuftragsText03Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsText03Null() {
                this[this.tableAuftraege.AuftragsText03Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsText04Null() {
                return this.IsNull(this.tableAuftraege.AuftragsText04Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsText04Null() {
                this[this.tableAuftraege.AuftragsText04Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsText05Null() {
                return this.IsNull(this.tableAuftraege.AuftragsText05Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsText05Null() {
                this[this.tableAuftraege.AuftragsText05Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsStatusIDNull() {
                return this.IsNull(this.tableAuftraege.StatusIDColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetStatusIDNull() {
                this[this.tableAuftraege.StatusIDColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsStatusTextNull() {
                return this.IsNull(this.tableAuftraege.StatusTextColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetStatusTextNull() {
                this[this.tableAuftraege.StatusTextColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsProduktbereichIDNull() {
                return this.IsNull(this.tableAuftraege.ProduktbereichIDColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetProduktbereichIDNull() {
                this[this.tableAuftraege.ProduktbereichIDColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsProduktbereichTextNull() {
                return this.IsNull(this.tableAuftraege.ProduktbereichTextColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetProduktbereichTextNull() {
                this[this.tableAuftraege.ProduktbereichTextColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundenIDNull() {
                return this.IsNull(this.tableAuftraege.KundenIDColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundenIDNull() {
                this[this.tableAuftraege.KundenIDColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundePreislisteNull() {
                return this.IsNull(this.tableAuftraege.KundePreislisteColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundePreislisteNull() {
                this[this.tableAuftraege.KundePreislisteColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeWaehrungNull() {
                return this.IsNull(this.tableAuftraege.KundeWaehrungColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeWaehrungNull() {
                this[this.tableAuftraege.KundeWaehrungColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeRabattNull() {
                return this.IsNull(this.tableAuftraege.KundeRabattColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeRabattNull() {
                this[this.tableAuftraege.KundeRabattColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeName1Null() {
                return this.IsNull(this.tableAuftraege.KundeName1Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeName1Null() {
                this[this.tableAuftraege.KundeName1Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeName2Null() {
                return this.IsNull(this.tableAuftraege.KundeName2Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeName2Null() {
                this[this.tableAuftraege.KundeName2Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeName3Null() {
                return this.IsNull(this.tableAuftraege.KundeName3Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeName3Null() {
                this[this.tableAuftraege.KundeName3Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeStrasseNull() {
                return this.IsNull(this.tableAuftraege.KundeStrasseColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeStrasseNull() {
                this[this.tableAuftraege.KundeStrasseColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundePLZNull() {
                return this.IsNull(this.tableAuftraege.KundePLZColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundePLZNull() {
                this[this.tableAuftraege.KundePLZColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeOrtNull() {
                return this.IsNull(this.tableAuftraege.KundeOrtColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeOrtNull() {
                this[this.tableAuftraege.KundeOrtColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeLaendercodeNull() {
                return this.IsNull(this.tableAuftraege.KundeLaendercodeColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeLaendercodeNull() {
                this[this.tableAuftraege.KundeLaendercodeColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeLandNull() {
                return this.IsNull(this.tableAuftraege.KundeLandColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeLandNull() {
                this[this.tableAuftraege.KundeLandColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeTelefonNull() {
                return this.IsNull(this.tableAuftraege.KundeTelefonColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeTelefonNull() {
                this[this.tableAuftraege.KundeTelefonColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeMobilNull() {
                return this.IsNull(this.tableAuftraege.KundeMobilColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeMobilNull() {
                this[this.tableAuftraege.KundeMobilColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeTelefaxNull() {
                return this.IsNull(this.tableAuftraege.KundeTelefaxColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeTelefaxNull() {
                this[this.tableAuftraege.KundeTelefaxColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeEmailNull() {
                return this.IsNull(this.tableAuftraege.KundeEmailColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeEmailNull() {
                this[this.tableAuftraege.KundeEmailColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeUstIDNull() {
                return this.IsNull(this.tableAuftraege.KundeUstIDColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeUstIDNull() {
                this[this.tableAuftraege.KundeUstIDColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeZahlungsbedingung1Null() {
                return this.IsNull(this.tableAuftraege.KundeZahlungsbedingung1Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeZahlungsbedingung1Null() {
                this[this.tableAuftraege.KundeZahlungsbedingung1Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeZahlungsbedingung2Null() {
                return this.IsNull(this.tableAuftraege.KundeZahlungsbedingung2Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeZahlungsbedingung2Null() {
                this[this.tableAuftraege.KundeZahlungsbedingung2Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeZahlungsbedingung3Null() {
                return this.IsNull(this.tableAuftraege.KundeZahlungsbedingung3Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeZahlungsbedingung3Null() {
                this[this.tableAuftraege.KundeZahlungsbedingung3Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundeBemerkungNull() {
                return this.IsNull(this.tableAuftraege.KundeBemerkungColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundeBemerkungNull() {
                this[this.tableAuftraege.KundeBemerkungColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRechnungName1Null() {
                return this.IsNull(this.tableAuftraege.RechnungName1Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRechnungName1Null() {
                this[this.tableAuftraege.RechnungName1Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRechnungName2Null() {
                return this.IsNull(this.tableAuftraege.RechnungName2Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRechnungName2Null() {
                this[this.tableAuftraege.RechnungName2Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRechnungStrasseNull() {
                return this.IsNull(this.tableAuftraege.RechnungStrasseColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRechnungStrasseNull() {
                this[this.tableAuftraege.RechnungStrasseColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRechnungPLZNull() {
                return this.IsNull(this.tableAuftraege.RechnungPLZColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRechnungPLZNull() {
                this[this.tableAuftraege.RechnungPLZColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRechnungOrtNull() {
                return this.IsNull(this.tableAuftraege.RechnungOrtColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRechnungOrtNull() {
                this[this.tableAuftraege.RechnungOrtColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRechnungLandNull() {
                return this.IsNull(this.tableAuftraege.RechnungLandColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRechnungLandNull() {
                this[this.tableAuftraege.RechnungLandColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRechnungBemerkungNull() {
                return this.IsNull(this.tableAuftraege.RechnungBemerkungColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRechnungBemerkungNull() {
                this[this.tableAuftraege.RechnungBemerkungColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLieferName1Null() {
                return this.IsNull(this.tableAuftraege.LieferName1Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLieferName1Null() {
                this[this.tableAuftraege.LieferName1Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLieferName2Null() {
                return this.IsNull(this.tableAuftraege.LieferName2Column);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLieferName2Null() {
                this[this.tableAuftraege.LieferName2Column] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLieferStrasseNull() {
                return this.IsNull(this.tableAuftraege.LieferStrasseColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLieferStrasseNull() {
                this[this.tableAuftraege.LieferStrasseColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLieferPLZNull() {
                return this.IsNull(this.tableAuftraege.LieferPLZColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLieferPLZNull() {
                this[this.tableAuftraege.LieferPLZColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLieferOrtNull() {
                return this.IsNull(this.tableAuftraege.LieferOrtColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLieferOrtNull() {
                this[this.tableAuftraege.LieferOrtColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLieferLandNull() {
                return this.IsNull(this.tableAuftraege.LieferLandColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLieferLandNull() {
                this[this.tableAuftraege.LieferLandColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLieferBemerkungNull() {
                return this.IsNull(this.tableAuftraege.LieferBemerkungColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLieferBemerkungNull() {
                this[this.tableAuftraege.LieferBemerkungColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEmpfangenNull() {
                return this.IsNull(this.tableAuftraege.EmpfangenColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEmpfangenNull() {
                this[this.tableAuftraege.EmpfangenColumn] = global::System.Convert.DBNull;
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsRabattNull() {
                return this.IsNull(this.tableAuftraege.RabattColumn);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetRabattNull() {
                this[this.tableAuftraege.RabattColumn] = global::System.Convert.DBNull;
            }
        }

        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public partial class AuftragspositionenRow : global::System.Data.DataRow {

            private AuftragspositionenDataTable tableAuftragspositionen;

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal AuftragspositionenRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableAuftragspositionen = ((AuftragspositionenDataTable)(this.Table));
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int AuftragspositionID {
                get {
                    return ((int)(this[this.tableAuftragspositionen.AuftragspositionIDColumn]));
                }
                set {
                    this[this.tableAuftragspositionen.AuftragspositionIDColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int AuftragsID {
                get {
                    return ((int)(this[this.tableAuftragspositionen.AuftragsIDColumn]));
                }
                set {
                    this[this.tableAuftragspositionen.AuftragsIDColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Artikel {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.ArtikelColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Artikel\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.ArtikelColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Artikelgruppe {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.ArtikelgruppeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Artikelgruppe\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.ArtikelgruppeColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int ProduktbereichID {
                get {
                    try {
                        return ((int)(this[this.tableAuftragspositionen.ProduktbereichIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'ProduktbereichID\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.ProduktbereichIDColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string ProduktbereichText {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.ProduktbereichTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'ProduktbereichText\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.ProduktbereichTextColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int LagerID {
                get {
                    try {
                        return ((int)(this[this.tableAuftragspositionen.LagerIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LagerID\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.LagerIDColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LagerText {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.LagerTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LagerText\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.LagerTextColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bezeichnung1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Bezeichnung1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bezeichnung1\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Bezeichnung1Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bezeichnung2 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Bezeichnung2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bezeichnung2\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Bezeichnung2Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bezeichnung3 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Bezeichnung3Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bezeichnung3\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Bezeichnung3Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bezeichnung4 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Bezeichnung4Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bezeichnung4\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Bezeichnung4Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Farbnummer {
                get {
                    try {
                        return ((int)(this[this.tableAuftragspositionen.FarbnummerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Farbnummer\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.FarbnummerColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Farbe {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.FarbeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Farbe\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.FarbeColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Einheit {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.EinheitColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Einheit\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.EinheitColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bild {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.BildColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bild\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.BildColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bild02 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Bild02Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bild02\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Bild02Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bild03 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Bild03Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bild03\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Bild03Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal EKPreis {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftragspositionen.EKPreisColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'EKPreis\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.EKPreisColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal VKPreis {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftragspositionen.VKPreisColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'VKPreis\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.VKPreisColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Artikelbemerkung {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.ArtikelbemerkungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Artikelbemerkung\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.ArtikelbemerkungColumn] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string GR01 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.GR01Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GR01\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.GR01Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string GR02 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.GR02Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GR02\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.GR02Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string GR03 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.GR03Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GR03\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.GR03Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string GR04 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.GR04Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GR04\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.GR04Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string GR05 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.GR05Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GR05\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.GR05Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string GR06 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.GR06Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GR06\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.GR06Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string GR07 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.GR07Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GR07\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.GR07Column] = value;
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string GR08 {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.GR08Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GR08\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.GR08Column] = value;
                }
            }
        }
    }
}
#pragma warning restore 1591
