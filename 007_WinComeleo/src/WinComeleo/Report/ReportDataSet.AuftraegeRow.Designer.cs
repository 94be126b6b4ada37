namespace WinComeleo.Report {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class ReportDataSet : global::System.Data.DataSet {
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        public partial class AuftraegeRow : global::System.Data.DataRow {
            /// <summary>
            ///Gets or sets the name of the AuftragLagerText column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string AuftragLagerText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragLagerTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AuftragLagerText in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragLagerTextColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the Saison column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string Saison {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.SaisonColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Saison in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.SaisonColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the Kundenauftrag column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string Kundenauftrag {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundenauftragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Kundenauftrag in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundenauftragColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the Valuta column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public int Valuta {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.ValutaColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Valuta in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.ValutaColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the TerminAb column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public System.DateTime TerminAb {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tableAuftraege.TerminAbColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte TerminAb in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.TerminAbColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the TerminBis column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public System.DateTime TerminBis {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tableAuftraege.TerminBisColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte TerminBis in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.TerminBisColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the NichtLiefernVor column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public System.DateTime NichtLiefernVor {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tableAuftraege.NichtLiefernVorColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte NichtLiefernVor in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.NichtLiefernVorColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the Signatur column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string Signatur {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.SignaturColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Signatur in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.SignaturColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the Provision column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public decimal Provision {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftraege.ProvisionColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Provision in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.ProvisionColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the VersandartID column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public int VersandartID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.VersandartIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte VersandartID in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.VersandartIDColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the VersandartText column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string VersandartText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.VersandartTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte VersandartText in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.VersandartTextColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the Bemerkung column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string Bemerkung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.BemerkungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte Bemerkung in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.BemerkungColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the AuftragsText01 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string AuftragsText01 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText01Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AuftragsText01 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText01Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the AuftragsText02 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string AuftragsText02 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText02Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AuftragsText02 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText02Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the AuftragsText03 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string AuftragsText03 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText03Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AuftragsText03 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText03Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the AuftragsText04 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string AuftragsText04 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText04Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AuftragsText04 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText04Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the AuftragsText05 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string AuftragsText05 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsText05Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte AuftragsText05 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsText05Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the StatusID column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public int StatusID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.StatusIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte StatusID in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.StatusIDColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the StatusText column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string StatusText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.StatusTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte StatusText in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.StatusTextColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the ProduktbereichID column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public int ProduktbereichID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.ProduktbereichIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte ProduktbereichID in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.ProduktbereichIDColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the ProduktbereichText column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string ProduktbereichText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.ProduktbereichTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte ProduktbereichText in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.ProduktbereichTextColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundenID column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public int KundenID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.KundenIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundenID in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundenIDColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundePreisliste column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundePreisliste {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundePreislisteColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundePreisliste in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundePreislisteColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeWaehrung column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeWaehrung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeWaehrungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeWaehrung in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeWaehrungColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeRabatt column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public decimal KundeRabatt {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftraege.KundeRabattColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeRabatt in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeRabattColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeName1 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeName1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeName1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeName1 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeName1Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeName2 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeName2 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeName2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeName2 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeName2Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeName3 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeName3 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeName3Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeName3 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeName3Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeStrasse column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeStrasse {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeStrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeStrasse in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeStrasseColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundePLZ column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundePLZ {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundePLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundePLZ in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundePLZColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeOrt column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeOrt {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeOrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeOrt in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeOrtColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeLaendercode column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeLaendercode {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeLaendercodeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeLaendercode in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeLaendercodeColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeLand column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeLand {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeLandColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeLand in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeLandColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeTelefon column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeTelefon {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeTelefonColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeTelefon in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeTelefonColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeMobil column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeMobil {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeMobilColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeMobil in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeMobilColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeTelefax column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeTelefax {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeTelefaxColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeTelefax in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeTelefaxColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeEmail column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeEmail {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeEmailColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeEmail in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeEmailColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeUstID column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeUstID {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeUstIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeUstID in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeUstIDColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeZahlungsbedingung1 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeZahlungsbedingung1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeZahlungsbedingung1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeZahlungsbedingung1 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeZahlungsbedingung1Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeZahlungsbedingung2 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeZahlungsbedingung2 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeZahlungsbedingung2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeZahlungsbedingung2 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeZahlungsbedingung2Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeZahlungsbedingung3 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeZahlungsbedingung3 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeZahlungsbedingung3Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeZahlungsbedingung3 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeZahlungsbedingung3Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the KundeBemerkung column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string KundeBemerkung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundeBemerkungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte KundeBemerkung in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundeBemerkungColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the RechnungName1 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string RechnungName1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungName1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte RechnungName1 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungName1Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the RechnungName2 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string RechnungName2 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungName2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte RechnungName2 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungName2Column] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the RechnungStrasse column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string RechnungStrasse {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungStrasseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte RechnungStrasse in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungStrasseColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the RechnungPLZ column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string RechnungPLZ {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungPLZColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte RechnungPLZ in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungPLZColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the RechnungOrt column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string RechnungOrt {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungOrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte RechnungOrt in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungOrtColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the RechnungLand column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string RechnungLand {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungLandColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte RechnungLand in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungLandColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the RechnungBemerkung column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string RechnungBemerkung {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.RechnungBemerkungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte RechnungBemerkung in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.RechnungBemerkungColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets or sets the name of the LieferName1 column's value.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCode()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public string LieferName1 {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.LieferName1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("Der Wert für Spalte LieferName1 in Tabelle Auftraege ist DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.LieferName1Column] = value;
                }
            }
        }
    }
}
