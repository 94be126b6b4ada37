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
            public string Signatur {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.SignaturColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Signatur\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.SignaturColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Provision {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftraege.ProvisionColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Provision\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.ProvisionColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int VersandartID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.VersandartIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'VersandartID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.VersandartIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string VersandartText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.VersandartTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'VersandartText\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.VersandartTextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bemerkung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.BemerkungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bemerkung\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.BemerkungColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsText01 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText01Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsText01\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText01Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsText02 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText02Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsText02\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText02Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsText03 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText03Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsText03\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText03Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsText04 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText04Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsText04\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText04Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsText05 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText05Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsText05\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText05Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int StatusID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.StatusIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'StatusID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.StatusIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string StatusText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.StatusTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'StatusText\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.StatusTextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int ProduktbereichID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.ProduktbereichIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'ProduktbereichID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.ProduktbereichIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string ProduktbereichText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.ProduktbereichTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'ProduktbereichText\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.ProduktbereichTextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public long KundenID {
                get {
                    try {
                        return ((long)(this[this.tableAuftraege.KundenIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundenID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundenIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundePreisliste {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundePreislisteColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundePreisliste\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundePreislisteColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeWaehrung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeWaehrungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeWaehrung\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeWaehrungColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal KundeRabatt {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftraege.KundeRabattColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeRabatt\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeRabattColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeName1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeName1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeName1\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeName1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeName2 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeName2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeName2\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeName2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeName3 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeName3Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeName3\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeName3Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeStrasse {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeStrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeStrasse\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeStrasseColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundePLZ {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundePLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundePLZ\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundePLZColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeOrt {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeOrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeOrt\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeOrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeLaendercode {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeLaendercodeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeLaendercode\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeLaendercodeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeLand {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeLandColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeLand\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeLandColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeTelefon {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeTelefonColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeTelefon\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeTelefonColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeMobil {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeMobilColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeMobil\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeMobilColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeTelefax {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeTelefaxColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeTelefax\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeTelefaxColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeEmail {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeEmailColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeEmail\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeEmailColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeUstID {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeUstIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeUstID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeUstIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeZahlungsbedingung1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeZahlungsbedingung1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeZahlungsbedingung1\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeZahlungsbedingung1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeZahlungsbedingung2 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeZahlungsbedingung2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeZahlungsbedingung2\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeZahlungsbedingung2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeZahlungsbedingung3 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeZahlungsbedingung3Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeZahlungsbedingung3\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeZahlungsbedingung3Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundeBemerkung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeBemerkungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundeBemerkung\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeBemerkungColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string RechnungName1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungName1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'RechnungName1\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungName1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string RechnungName2 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungName2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'RechnungName2\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungName2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string RechnungStrasse {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungStrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'RechnungStrasse\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungStrasseColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string RechnungPLZ {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungPLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'RechnungPLZ\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungPLZColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string RechnungOrt {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungOrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'RechnungOrt\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungOrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string RechnungLand {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungLandColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'RechnungLand\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungLandColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string RechnungBemerkung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungBemerkungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'RechnungBemerkung\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungBemerkungColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LieferName1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.LieferName1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LieferName1\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.LieferName1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LieferName2 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.LieferName2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LieferName2\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.LieferName2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LieferStrasse {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.LieferStrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LieferStrasse\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.LieferStrasseColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LieferPLZ {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.LieferPLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LieferPLZ\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.LieferPLZColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LieferOrt {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.LieferOrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LieferOrt\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.LieferOrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LieferLand {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.LieferLandColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LieferLand\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.LieferLandColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string LieferBemerkung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.LieferBemerkungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'LieferBemerkung\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.LieferBemerkungColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public System.DateTime Empfangen {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tableAuftraege.EmpfangenColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Empfangen\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.EmpfangenColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Rabatt {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftraege.RabattColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RabattColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsMandantIDNull() {
                return this.IsNull(this.tableAuftraege.MandantIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetMandantIDNull() {
                this[this.tableAuftraege.MandantIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsMandantTextNull() {
                return this.IsNull(this.tableAuftraege.MandantTextColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetMandantTextNull() {
                this[this.tableAuftraege.MandantTextColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBenutzerVollNameNull() {
                return this.IsNull(this.tableAuftraege.BenutzerVollNameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBenutzerVollNameNull() {
                this[this.tableAuftraege.BenutzerVollNameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVertreterIDNull() {
                return this.IsNull(this.tableAuftraege.VertreterIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVertreterIDNull() {
                this[this.tableAuftraege.VertreterIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVertreterVollNameNull() {
                return this.IsNull(this.tableAuftraege.VertreterVollNameColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVertreterVollNameNull() {
                this[this.tableAuftraege.VertreterVollNameColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsdatumNull() {
                return this.IsNull(this.tableAuftraege.AuftragsdatumColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsdatumNull() {
                this[this.tableAuftraege.AuftragsdatumColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsartIDNull() {
                return this.IsNull(this.tableAuftraege.AuftragsartIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsartIDNull() {
                this[this.tableAuftraege.AuftragsartIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsartTextNull() {
                return this.IsNull(this.tableAuftraege.AuftragsartTextColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsartTextNull() {
                this[this.tableAuftraege.AuftragsartTextColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragLagerIDNull() {
                return this.IsNull(this.tableAuftraege.AuftragLagerIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragLagerIDNull() {
                this[this.tableAuftraege.AuftragLagerIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragLagerTextNull() {
                return this.IsNull(this.tableAuftraege.AuftragLagerTextColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragLagerTextNull() {
                this[this.tableAuftraege.AuftragLagerTextColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSaisonNull() {
                return this.IsNull(this.tableAuftraege.SaisonColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSaisonNull() {
                this[this.tableAuftraege.SaisonColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundenauftragNull() {
                return this.IsNull(this.tableAuftraege.KundenauftragColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundenauftragNull() {
                this[this.tableAuftraege.KundenauftragColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsValutaNull() {
                return this.IsNull(this.tableAuftraege.ValutaColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetValutaNull() {
                this[this.tableAuftraege.ValutaColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsTerminAbNull() {
                return this.IsNull(this.tableAuftraege.TerminAbColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetTerminAbNull() {
                this[this.tableAuftraege.TerminAbColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsTerminBisNull() {
                return this.IsNull(this.tableAuftraege.TerminBisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetTerminBisNull() {
                this[this.tableAuftraege.TerminBisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsNichtLiefernVorNull() {
                return this.IsNull(this.tableAuftraege.NichtLiefernVorColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetNichtLiefernVorNull() {
                this[this.tableAuftraege.NichtLiefernVorColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSignaturNull() {
                return this.IsNull(this.tableAuftraege.SignaturColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSignaturNull() {
                this[this.tableAuftraege.SignaturColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsProvisionNull() {
                return this.IsNull(this.tableAuftraege.ProvisionColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetProvisionNull() {
                this[this.tableAuftraege.ProvisionColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVersandartIDNull() {
                return this.IsNull(this.tableAuftraege.VersandartIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVersandartIDNull() {
                this[this.tableAuftraege.VersandartIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVersandartTextNull() {
                return this.IsNull(this.tableAuftraege.VersandartTextColumn);
            }
        }
    }
}

#pragma warning restore 1591
