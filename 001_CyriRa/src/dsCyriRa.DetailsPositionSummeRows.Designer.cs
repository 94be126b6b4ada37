#pragma warning disable 1591

namespace CyriRa {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class dsCyriRa : global::System.Data.DataSet {

        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        public partial class dtAuftragRow : global::System.Data.DataRow {
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsArt {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.AuftragsArtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsArt\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.AuftragsArtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string VersandArt {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.VersandArtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'VersandArt\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.VersandArtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelVersandArt {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.labelVersandArtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelVersandArt\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.labelVersandArtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelKundenIdNull() {
                return this.IsNull(this.tabledtAuftrag.labelKundenIdColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelKundenIdNull() {
                this[this.tabledtAuftrag.labelKundenIdColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelKundenAuftragNull() {
                return this.IsNull(this.tabledtAuftrag.labelKundenAuftragColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelKundenAuftragNull() {
                this[this.tabledtAuftrag.labelKundenAuftragColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelAuftragsDatumNull() {
                return this.IsNull(this.tabledtAuftrag.labelAuftragsDatumColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelAuftragsDatumNull() {
                this[this.tabledtAuftrag.labelAuftragsDatumColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelAuftragsIdNull() {
                return this.IsNull(this.tabledtAuftrag.labelAuftragsIdColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelAuftragsIdNull() {
                this[this.tabledtAuftrag.labelAuftragsIdColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundenIdNull() {
                return this.IsNull(this.tabledtAuftrag.KundenIdColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundenIdNull() {
                this[this.tabledtAuftrag.KundenIdColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundenAuftragNull() {
                return this.IsNull(this.tabledtAuftrag.KundenAuftragColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundenAuftragNull() {
                this[this.tabledtAuftrag.KundenAuftragColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsDatumNull() {
                return this.IsNull(this.tabledtAuftrag.AuftragsDatumColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsDatumNull() {
                this[this.tabledtAuftrag.AuftragsDatumColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsIdNull() {
                return this.IsNull(this.tabledtAuftrag.AuftragsIdColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsIdNull() {
                this[this.tabledtAuftrag.AuftragsIdColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVertreterNull() {
                return this.IsNull(this.tabledtAuftrag.VertreterColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVertreterNull() {
                this[this.tabledtAuftrag.VertreterColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelVertreterNull() {
                return this.IsNull(this.tabledtAuftrag.labelVertreterColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelVertreterNull() {
                this[this.tabledtAuftrag.labelVertreterColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSpracheNull() {
                return this.IsNull(this.tabledtAuftrag.SpracheColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSpracheNull() {
                this[this.tabledtAuftrag.SpracheColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelAuftragNull() {
                return this.IsNull(this.tabledtAuftrag.labelAuftragColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelAuftragNull() {
                this[this.tabledtAuftrag.labelAuftragColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelAuftragsArtNull() {
                return this.IsNull(this.tabledtAuftrag.labelAuftragsArtColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelAuftragsArtNull() {
                this[this.tabledtAuftrag.labelAuftragsArtColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragsArtNull() {
                return this.IsNull(this.tabledtAuftrag.AuftragsArtColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragsArtNull() {
                this[this.tabledtAuftrag.AuftragsArtColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVersandArtNull() {
                return this.IsNull(this.tabledtAuftrag.VersandArtColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVersandArtNull() {
                this[this.tabledtAuftrag.VersandArtColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelVersandArtNull() {
                return this.IsNull(this.tabledtAuftrag.labelVersandArtColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelVersandArtNull() {
                this[this.tabledtAuftrag.labelVersandArtColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class dtDetailsRow : global::System.Data.DataRow {
            
            private dtDetailsDataTable tabledtDetails;

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal dtDetailsRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tabledtDetails = ((dtDetailsDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Groesse {
                get {
                    try {
                        return ((string)(this[this.tabledtDetails.GroesseColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Groesse\' in table \'dtDetails\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtDetails.GroesseColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Menge {
                get {
                    try {
                        return ((int)(this[this.tabledtDetails.MengeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Menge\' in table \'dtDetails\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtDetails.MengeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Preis {
                get {
                    try {
                        return ((decimal)(this[this.tabledtDetails.PreisColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Preis\' in table \'dtDetails\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtDetails.PreisColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal EmpfohlenerVerkaufspreis {
                get {
                    try {
                        return ((decimal)(this[this.tabledtDetails.EmpfohlenerVerkaufspreisColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'EmpfohlenerVerkaufspreis\' in table \'dtDetails\' is DBNull." +
                                "", e);
                    }
                }
                set {
                    this[this.tabledtDetails.EmpfohlenerVerkaufspreisColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Auftragsposition {
                get {
                    try {
                        return ((int)(this[this.tabledtDetails.AuftragspositionColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Auftragsposition\' in table \'dtDetails\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtDetails.AuftragspositionColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGroesseNull() {
                return this.IsNull(this.tabledtDetails.GroesseColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGroesseNull() {
                this[this.tabledtDetails.GroesseColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsMengeNull() {
                return this.IsNull(this.tabledtDetails.MengeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetMengeNull() {
                this[this.tabledtDetails.MengeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPreisNull() {
                return this.IsNull(this.tabledtDetails.PreisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPreisNull() {
                this[this.tabledtDetails.PreisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEmpfohlenerVerkaufspreisNull() {
                return this.IsNull(this.tabledtDetails.EmpfohlenerVerkaufspreisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEmpfohlenerVerkaufspreisNull() {
                this[this.tabledtDetails.EmpfohlenerVerkaufspreisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragspositionNull() {
                return this.IsNull(this.tabledtDetails.AuftragspositionColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragspositionNull() {
                this[this.tabledtDetails.AuftragspositionColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class dtPositionRow : global::System.Data.DataRow {
            
            private dtPositionDataTable tabledtPosition;

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal dtPositionRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tabledtPosition = ((dtPositionDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Auftragsposition {
                get {
                    try {
                        return ((int)(this[this.tabledtPosition.AuftragspositionColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Auftragsposition\' in table \'dtPosition\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtPosition.AuftragspositionColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Artikelgruppe {
                get {
                    try {
                        return ((string)(this[this.tabledtPosition.ArtikelgruppeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Artikelgruppe\' in table \'dtPosition\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtPosition.ArtikelgruppeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Bezeichnung {
                get {
                    try {
                        return ((string)(this[this.tabledtPosition.BezeichnungColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Bezeichnung\' in table \'dtPosition\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtPosition.BezeichnungColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Farbe {
                get {
                    try {
                        return ((string)(this[this.tabledtPosition.FarbeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Farbe\' in table \'dtPosition\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtPosition.FarbeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public System.DateTime Lieferdatum {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tabledtPosition.LieferdatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Lieferdatum\' in table \'dtPosition\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtPosition.LieferdatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int PositionsMenge {
                get {
                    try {
                        return ((int)(this[this.tabledtPosition.PositionsMengeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'PositionsMenge\' in table \'dtPosition\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtPosition.PositionsMengeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal PositionsPreis {
                get {
                    try {
                        return ((decimal)(this[this.tabledtPosition.PositionsPreisColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'PositionsPreis\' in table \'dtPosition\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtPosition.PositionsPreisColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Farbnummer {
                get {
                    try {
                        return ((int)(this[this.tabledtPosition.FarbnummerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Farbnummer\' in table \'dtPosition\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtPosition.FarbnummerColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragspositionNull() {
                return this.IsNull(this.tabledtPosition.AuftragspositionColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragspositionNull() {
                this[this.tabledtPosition.AuftragspositionColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsArtikelgruppeNull() {
                return this.IsNull(this.tabledtPosition.ArtikelgruppeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetArtikelgruppeNull() {
                this[this.tabledtPosition.ArtikelgruppeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBezeichnungNull() {
                return this.IsNull(this.tabledtPosition.BezeichnungColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBezeichnungNull() {
                this[this.tabledtPosition.BezeichnungColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsFarbeNull() {
                return this.IsNull(this.tabledtPosition.FarbeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetFarbeNull() {
                this[this.tabledtPosition.FarbeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLieferdatumNull() {
                return this.IsNull(this.tabledtPosition.LieferdatumColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLieferdatumNull() {
                this[this.tabledtPosition.LieferdatumColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPositionsMengeNull() {
                return this.IsNull(this.tabledtPosition.PositionsMengeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPositionsMengeNull() {
                this[this.tabledtPosition.PositionsMengeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPositionsPreisNull() {
                return this.IsNull(this.tabledtPosition.PositionsPreisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPositionsPreisNull() {
                this[this.tabledtPosition.PositionsPreisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsFarbnummerNull() {
                return this.IsNull(this.tabledtPosition.FarbnummerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetFarbnummerNull() {
                this[this.tabledtPosition.FarbnummerColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class dtSummeRow : global::System.Data.DataRow {
            
            private dtSummeDataTable tabledtSumme;

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal dtSummeRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tabledtSumme = ((dtSummeDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal GesamtMenge {
                get {
                    try {
                        return ((decimal)(this[this.tabledtSumme.GesamtMengeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GesamtMenge\' in table \'dtSumme\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtSumme.GesamtMengeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal GesamtPreis {
                get {
                    try {
                        return ((decimal)(this[this.tabledtSumme.GesamtPreisColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'GesamtPreis\' in table \'dtSumme\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtSumme.GesamtPreisColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Mehrwertsteuer {
                get {
                    try {
                        return ((decimal)(this[this.tabledtSumme.MehrwertsteuerColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Mehrwertsteuer\' in table \'dtSumme\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtSumme.MehrwertsteuerColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGesamtMengeNull() {
                return this.IsNull(this.tabledtSumme.GesamtMengeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGesamtMengeNull() {
                this[this.tabledtSumme.GesamtMengeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGesamtPreisNull() {
                return this.IsNull(this.tabledtSumme.GesamtPreisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGesamtPreisNull() {
                this[this.tabledtSumme.GesamtPreisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsMehrwertsteuerNull() {
                return this.IsNull(this.tabledtSumme.MehrwertsteuerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetMehrwertsteuerNull() {
                this[this.tabledtSumme.MehrwertsteuerColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public partial class AuftraegeRow : global::System.Data.DataRow {
            
            private AuftraegeDataTable tableAuftraege;

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal AuftraegeRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tableAuftraege = ((AuftraegeDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int AuftragsID {
                get {
                    return ((int)(this[this.tableAuftraege.AuftragsIDColumn]));
                }
                set {
                    this[this.tableAuftraege.AuftragsIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int MandantID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.MandantIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'MandantID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.MandantIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string MandantText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.MandantTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'MandantText\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.MandantTextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int BenutzerID {
                get {
                    return ((int)(this[this.tableAuftraege.BenutzerIDColumn]));
                }
                set {
                    this[this.tableAuftraege.BenutzerIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string BenutzerVollName {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.BenutzerVollNameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'BenutzerVollName\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.BenutzerVollNameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string VertreterID {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.VertreterIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'VertreterID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.VertreterIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string VertreterVollName {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.VertreterVollNameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'VertreterVollName\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.VertreterVollNameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public System.DateTime Auftragsdatum {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tableAuftraege.AuftragsdatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Auftragsdatum\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsdatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int AuftragsartID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.AuftragsartIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsartID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsartIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsartText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragsartTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsartText\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragsartTextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int AuftragLagerID {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.AuftragLagerIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragLagerID\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragLagerIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragLagerText {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.AuftragLagerTextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragLagerText\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.AuftragLagerTextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Saison {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.SaisonColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Saison\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.SaisonColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Kundenauftrag {
                get {
                    try {
                        return ((string)(this[this.tableAuftraege.KundenauftragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Kundenauftrag\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.KundenauftragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public int Valuta {
                get {
                    try {
                        return ((int)(this[this.tableAuftraege.ValutaColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Valuta\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.ValutaColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public System.DateTime TerminAb {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tableAuftraege.TerminAbColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'TerminAb\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.TerminAbColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public System.DateTime TerminBis {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tableAuftraege.TerminBisColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'TerminBis\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.TerminBisColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public System.DateTime NichtLiefernVor {
                get {
                    try {
                        return ((global::System.DateTime)(this[this.tableAuftraege.NichtLiefernVorColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'NichtLiefernVor\' in table \'Auftraege\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftraege.NichtLiefernVorColumn] = value;
                }
            }
        }
    }
}

#pragma warning restore 1591
