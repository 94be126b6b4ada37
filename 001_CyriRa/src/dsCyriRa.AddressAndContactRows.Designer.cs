namespace CyriRa {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class dsCyriRa : global::System.Data.DataSet {
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        public partial class dtKopfRow : global::System.Data.DataRow {
            
            /// <summary>
            ///Sets the value of the 'fileLogo1' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetfileLogo1Null() {
                this[this.tabledtKopf.fileLogo1Column] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'fileLogo2' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsfileLogo2Null() {
                return this.IsNull(this.tabledtKopf.fileLogo2Column);
            }
            
            /// <summary>
            ///Sets the value of the 'fileLogo2' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetfileLogo2Null() {
                this[this.tabledtKopf.fileLogo2Column] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'labelAuftragsBestaetigung' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelAuftragsBestaetigungNull() {
                return this.IsNull(this.tabledtKopf.labelAuftragsBestaetigungColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'labelAuftragsBestaetigung' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelAuftragsBestaetigungNull() {
                this[this.tabledtKopf.labelAuftragsBestaetigungColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class dtKundenAnschriftRow : global::System.Data.DataRow {
            
            private dtKundenAnschriftDataTable tabledtKundenAnschrift;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal dtKundenAnschriftRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tabledtKundenAnschrift = ((dtKundenAnschriftDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelKunde {
                get {
                    try {
                        return ((string)(this[this.tabledtKundenAnschrift.labelKundeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelKunde\' in table \'dtKundenAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKundenAnschrift.labelKundeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Name {
                get {
                    try {
                        return ((string)(this[this.tabledtKundenAnschrift.NameColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Name\' in table \'dtKundenAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKundenAnschrift.NameColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Straße {
                get {
                    try {
                        return ((string)(this[this.tabledtKundenAnschrift.StraßeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Straße\' in table \'dtKundenAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKundenAnschrift.StraßeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Plz {
                get {
                    try {
                        return ((string)(this[this.tabledtKundenAnschrift.PlzColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Plz\' in table \'dtKundenAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKundenAnschrift.PlzColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Ort {
                get {
                    try {
                        return ((string)(this[this.tabledtKundenAnschrift.OrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Ort\' in table \'dtKundenAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKundenAnschrift.OrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string UstID {
                get {
                    try {
                        return ((string)(this[this.tabledtKundenAnschrift.UstIDColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'UstID\' in table \'dtKundenAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKundenAnschrift.UstIDColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Name2 {
                get {
                    try {
                        return ((string)(this[this.tabledtKundenAnschrift.Name2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Name2\' in table \'dtKundenAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKundenAnschrift.Name2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Name3 {
                get {
                    try {
                        return ((string)(this[this.tabledtKundenAnschrift.Name3Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Name3\' in table \'dtKundenAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKundenAnschrift.Name3Column] = value;
                }
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'labelKunde' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelKundeNull() {
                return this.IsNull(this.tabledtKundenAnschrift.labelKundeColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'labelKunde' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelKundeNull() {
                this[this.tabledtKundenAnschrift.labelKundeColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Name' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsNameNull() {
                return this.IsNull(this.tabledtKundenAnschrift.NameColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Name' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetNameNull() {
                this[this.tabledtKundenAnschrift.NameColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Straße' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsStraßeNull() {
                return this.IsNull(this.tabledtKundenAnschrift.StraßeColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Straße' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetStraßeNull() {
                this[this.tabledtKundenAnschrift.StraßeColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Plz' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPlzNull() {
                return this.IsNull(this.tabledtKundenAnschrift.PlzColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Plz' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPlzNull() {
                this[this.tabledtKundenAnschrift.PlzColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Ort' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsOrtNull() {
                return this.IsNull(this.tabledtKundenAnschrift.OrtColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Ort' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetOrtNull() {
                this[this.tabledtKundenAnschrift.OrtColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'UstID' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsUstIDNull() {
                return this.IsNull(this.tabledtKundenAnschrift.UstIDColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'UstID' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetUstIDNull() {
                this[this.tabledtKundenAnschrift.UstIDColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Name2' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsName2Null() {
                return this.IsNull(this.tabledtKundenAnschrift.Name2Column);
            }
            
            /// <summary>
            ///Sets the value of the 'Name2' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetName2Null() {
                this[this.tabledtKundenAnschrift.Name2Column] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Name3' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsName3Null() {
                return this.IsNull(this.tabledtKundenAnschrift.Name3Column);
            }
            
            /// <summary>
            ///Sets the value of the 'Name3' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetName3Null() {
                this[this.tabledtKundenAnschrift.Name3Column] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class dtLieferAnschriftRow : global::System.Data.DataRow {
            
            private dtLieferAnschriftDataTable tabledtLieferAnschrift;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal dtLieferAnschriftRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tabledtLieferAnschrift = ((dtLieferAnschriftDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelLieferungAn {
                get {
                    try {
                        return ((string)(this[this.tabledtLieferAnschrift.labelLieferungAnColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelLieferungAn\' in table \'dtLieferAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtLieferAnschrift.labelLieferungAnColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Name1 {
                get {
                    try {
                        return ((string)(this[this.tabledtLieferAnschrift.Name1Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Name1\' in table \'dtLieferAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtLieferAnschrift.Name1Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Name2 {
                get {
                    try {
                        return ((string)(this[this.tabledtLieferAnschrift.Name2Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Name2\' in table \'dtLieferAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtLieferAnschrift.Name2Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Straße {
                get {
                    try {
                        return ((string)(this[this.tabledtLieferAnschrift.StraßeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Straße\' in table \'dtLieferAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtLieferAnschrift.StraßeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Plz {
                get {
                    try {
                        return ((string)(this[this.tabledtLieferAnschrift.PlzColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Plz\' in table \'dtLieferAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtLieferAnschrift.PlzColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Ort {
                get {
                    try {
                        return ((string)(this[this.tabledtLieferAnschrift.OrtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Ort\' in table \'dtLieferAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtLieferAnschrift.OrtColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Land {
                get {
                    try {
                        return ((string)(this[this.tabledtLieferAnschrift.LandColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Land\' in table \'dtLieferAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtLieferAnschrift.LandColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool bitIstSichtbar {
                get {
                    try {
                        return ((bool)(this[this.tabledtLieferAnschrift.bitIstSichtbarColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'bitIstSichtbar\' in table \'dtLieferAnschrift\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtLieferAnschrift.bitIstSichtbarColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'labelLieferungAn' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelLieferungAnNull() {
                return this.IsNull(this.tabledtLieferAnschrift.labelLieferungAnColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'labelLieferungAn' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelLieferungAnNull() {
                this[this.tabledtLieferAnschrift.labelLieferungAnColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Name1' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsName1Null() {
                return this.IsNull(this.tabledtLieferAnschrift.Name1Column);
            }
            
            /// <summary>
            ///Sets the value of the 'Name1' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetName1Null() {
                this[this.tabledtLieferAnschrift.Name1Column] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Name2' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsName2Null() {
                return this.IsNull(this.tabledtLieferAnschrift.Name2Column);
            }
            
            /// <summary>
            ///Sets the value of the 'Name2' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetName2Null() {
                this[this.tabledtLieferAnschrift.Name2Column] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Straße' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsStraßeNull() {
                return this.IsNull(this.tabledtLieferAnschrift.StraßeColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Straße' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetStraßeNull() {
                this[this.tabledtLieferAnschrift.StraßeColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Plz' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPlzNull() {
                return this.IsNull(this.tabledtLieferAnschrift.PlzColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Plz' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPlzNull() {
                this[this.tabledtLieferAnschrift.PlzColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Ort' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsOrtNull() {
                return this.IsNull(this.tabledtLieferAnschrift.OrtColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Ort' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetOrtNull() {
                this[this.tabledtLieferAnschrift.OrtColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Land' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLandNull() {
                return this.IsNull(this.tabledtLieferAnschrift.LandColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Land' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLandNull() {
                this[this.tabledtLieferAnschrift.LandColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'bitIstSichtbar' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsbitIstSichtbarNull() {
                return this.IsNull(this.tabledtLieferAnschrift.bitIstSichtbarColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'bitIstSichtbar' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetbitIstSichtbarNull() {
                this[this.tabledtLieferAnschrift.bitIstSichtbarColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public class dtKontaktRow : global::System.Data.DataRow {
            
            private dtKontaktDataTable tabledtKontakt;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal dtKontaktRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tabledtKontakt = ((dtKontaktDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelTelefonVerkauf {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.labelTelefonVerkaufColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelTelefonVerkauf\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.labelTelefonVerkaufColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelFaxVerkauf {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.labelFaxVerkaufColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelFaxVerkauf\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.labelFaxVerkaufColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelEmailVerkauf {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.labelEmailVerkaufColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelEmailVerkauf\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.labelEmailVerkaufColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelTelefonZentrale {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.labelTelefonZentraleColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelTelefonZentrale\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.labelTelefonZentraleColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string TelefonVerkauf {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.TelefonVerkaufColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'TelefonVerkauf\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.TelefonVerkaufColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string FaxVerkauf {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.FaxVerkaufColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'FaxVerkauf\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.FaxVerkaufColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string EmailVerkauf {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.EmailVerkaufColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'EmailVerkauf\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.EmailVerkaufColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string TelefonZentrale {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.TelefonZentraleColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'TelefonZentrale\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.TelefonZentraleColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Anschrift {
                get {
                    try {
                        return ((string)(this[this.tabledtKontakt.AnschriftColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Anschrift\' in table \'dtKontakt\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtKontakt.AnschriftColumn] = value;
                }
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'labelTelefonVerkauf' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelTelefonVerkaufNull() {
                return this.IsNull(this.tabledtKontakt.labelTelefonVerkaufColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'labelTelefonVerkauf' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelTelefonVerkaufNull() {
                this[this.tabledtKontakt.labelTelefonVerkaufColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'labelFaxVerkauf' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelFaxVerkaufNull() {
                return this.IsNull(this.tabledtKontakt.labelFaxVerkaufColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'labelFaxVerkauf' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelFaxVerkaufNull() {
                this[this.tabledtKontakt.labelFaxVerkaufColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'labelEmailVerkauf' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelEmailVerkaufNull() {
                return this.IsNull(this.tabledtKontakt.labelEmailVerkaufColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'labelEmailVerkauf' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelEmailVerkaufNull() {
                this[this.tabledtKontakt.labelEmailVerkaufColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'labelTelefonZentrale' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IslabelTelefonZentraleNull() {
                return this.IsNull(this.tabledtKontakt.labelTelefonZentraleColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'labelTelefonZentrale' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetlabelTelefonZentraleNull() {
                this[this.tabledtKontakt.labelTelefonZentraleColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'TelefonVerkauf' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsTelefonVerkaufNull() {
                return this.IsNull(this.tabledtKontakt.TelefonVerkaufColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'TelefonVerkauf' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetTelefonVerkaufNull() {
                this[this.tabledtKontakt.TelefonVerkaufColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'FaxVerkauf' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsFaxVerkaufNull() {
                return this.IsNull(this.tabledtKontakt.FaxVerkaufColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'FaxVerkauf' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetFaxVerkaufNull() {
                this[this.tabledtKontakt.FaxVerkaufColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'EmailVerkauf' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEmailVerkaufNull() {
                return this.IsNull(this.tabledtKontakt.EmailVerkaufColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'EmailVerkauf' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEmailVerkaufNull() {
                this[this.tabledtKontakt.EmailVerkaufColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'TelefonZentrale' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsTelefonZentraleNull() {
                return this.IsNull(this.tabledtKontakt.TelefonZentraleColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'TelefonZentrale' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetTelefonZentraleNull() {
                this[this.tabledtKontakt.TelefonZentraleColumn] = global::System.Convert.DBNull;
            }
            
            /// <summary>
            ///Gets a value indicating whether the 'Anschrift' column value is missing or null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAnschriftNull() {
                return this.IsNull(this.tabledtKontakt.AnschriftColumn);
            }
            
            /// <summary>
            ///Sets the value of the 'Anschrift' column to null.
            ///</summary>
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAnschriftNull() {
                this[this.tabledtKontakt.AnschriftColumn] = global::System.Convert.DBNull;
            }
        }
        
        /// <summary>
        ///Represents strongly named DataRow class.
        ///</summary>
        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")]
        public partial class dtAuftragRow : global::System.Data.DataRow {
            
            private dtAuftragDataTable tabledtAuftrag;
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            internal dtAuftragRow(global::System.Data.DataRowBuilder rb) : 
                    base(rb) {
                this.tabledtAuftrag = ((dtAuftragDataTable)(this.Table));
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelKundenId {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.labelKundenIdColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelKundenId\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.labelKundenIdColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelKundenAuftrag {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.labelKundenAuftragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelKundenAuftrag\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.labelKundenAuftragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelAuftragsDatum {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.labelAuftragsDatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelAuftragsDatum\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.labelAuftragsDatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelAuftragsId {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.labelAuftragsIdColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelAuftragsId\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.labelAuftragsIdColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundenId {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.KundenIdColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundenId\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.KundenIdColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string KundenAuftrag {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.KundenAuftragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'KundenAuftrag\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.KundenAuftragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsDatum {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.AuftragsDatumColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsDatum\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.AuftragsDatumColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string AuftragsId {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.AuftragsIdColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'AuftragsId\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.AuftragsIdColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Vertreter {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.VertreterColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Vertreter\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.VertreterColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelVertreter {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.labelVertreterColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelVertreter\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.labelVertreterColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Sprache {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.SpracheColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Sprache\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.SpracheColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelAuftrag {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.labelAuftragColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelAuftrag\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.labelAuftragColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string labelAuftragsArt {
                get {
                    try {
                        return ((string)(this[this.tabledtAuftrag.labelAuftragsArtColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'labelAuftragsArt\' in table \'dtAuftrag\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tabledtAuftrag.labelAuftragsArtColumn] = value;
                }
            }
        }
    }
}

#pragma warning restore 1591
