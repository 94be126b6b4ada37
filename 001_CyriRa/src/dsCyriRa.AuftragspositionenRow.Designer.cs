namespace CyriRa {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class dsCyriRa : global::System.Data.DataSet {
        
        public partial class AuftragspositionenRow : global::System.Data.DataRow {
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal PR19 {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftragspositionen.PR19Column]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'PR19\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.PR19Column] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt1Type {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt1TypeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt1Type\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt1TypeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt1Text {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt1TextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt1Text\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt1TextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Rabatt1Value {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftragspositionen.Rabatt1ValueColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt1Value\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt1ValueColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt2Type {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt2TypeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt2Type\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt2TypeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt2Text {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt2TextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt2Text\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt2TextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Rabatt2Value {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftragspositionen.Rabatt2ValueColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt2Value\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt2ValueColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt3Type {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt3TypeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt3Type\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt3TypeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt3Text {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt3TextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt3Text\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt3TextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Rabatt3Value {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftragspositionen.Rabatt3ValueColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt3Value\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt3ValueColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt4Type {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt4TypeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt4Type\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt4TypeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt4Text {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt4TextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt4Text\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt4TextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Rabatt4Value {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftragspositionen.Rabatt4ValueColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt4Value\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt4ValueColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt5Type {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt5TypeColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt5Type\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt5TypeColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public string Rabatt5Text {
                get {
                    try {
                        return ((string)(this[this.tableAuftragspositionen.Rabatt5TextColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt5Text\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt5TextColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public decimal Rabatt5Value {
                get {
                    try {
                        return ((decimal)(this[this.tableAuftragspositionen.Rabatt5ValueColumn]));
                    }
                    catch (global::System.InvalidCastException e) {
                        throw new global::System.Data.StrongTypingException("The value for column \'Rabatt5Value\' in table \'Auftragspositionen\' is DBNull.", e);
                    }
                }
                set {
                    this[this.tableAuftragspositionen.Rabatt5ValueColumn] = value;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsArtikelNull() {
                return this.IsNull(this.tableAuftragspositionen.ArtikelColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetArtikelNull() {
                this[this.tableAuftragspositionen.ArtikelColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsArtikelgruppeNull() {
                return this.IsNull(this.tableAuftragspositionen.ArtikelgruppeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetArtikelgruppeNull() {
                this[this.tableAuftragspositionen.ArtikelgruppeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsProduktbereichIDNull() {
                return this.IsNull(this.tableAuftragspositionen.ProduktbereichIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetProduktbereichIDNull() {
                this[this.tableAuftragspositionen.ProduktbereichIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsProduktbereichTextNull() {
                return this.IsNull(this.tableAuftragspositionen.ProduktbereichTextColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetProduktbereichTextNull() {
                this[this.tableAuftragspositionen.ProduktbereichTextColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLagerIDNull() {
                return this.IsNull(this.tableAuftragspositionen.LagerIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLagerIDNull() {
                this[this.tableAuftragspositionen.LagerIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLagerTextNull() {
                return this.IsNull(this.tableAuftragspositionen.LagerTextColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLagerTextNull() {
                this[this.tableAuftragspositionen.LagerTextColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBezeichnung1Null() {
                return this.IsNull(this.tableAuftragspositionen.Bezeichnung1Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBezeichnung1Null() {
                this[this.tableAuftragspositionen.Bezeichnung1Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBezeichnung2Null() {
                return this.IsNull(this.tableAuftragspositionen.Bezeichnung2Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBezeichnung2Null() {
                this[this.tableAuftragspositionen.Bezeichnung2Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBezeichnung3Null() {
                return this.IsNull(this.tableAuftragspositionen.Bezeichnung3Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBezeichnung3Null() {
                this[this.tableAuftragspositionen.Bezeichnung3Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBezeichnung4Null() {
                return this.IsNull(this.tableAuftragspositionen.Bezeichnung4Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBezeichnung4Null() {
                this[this.tableAuftragspositionen.Bezeichnung4Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsFarbnummerNull() {
                return this.IsNull(this.tableAuftragspositionen.FarbnummerColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetFarbnummerNull() {
                this[this.tableAuftragspositionen.FarbnummerColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsFarbeNull() {
                return this.IsNull(this.tableAuftragspositionen.FarbeColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetFarbeNull() {
                this[this.tableAuftragspositionen.FarbeColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEinheitNull() {
                return this.IsNull(this.tableAuftragspositionen.EinheitColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEinheitNull() {
                this[this.tableAuftragspositionen.EinheitColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBildNull() {
                return this.IsNull(this.tableAuftragspositionen.BildColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBildNull() {
                this[this.tableAuftragspositionen.BildColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBild02Null() {
                return this.IsNull(this.tableAuftragspositionen.Bild02Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBild02Null() {
                this[this.tableAuftragspositionen.Bild02Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsBild03Null() {
                return this.IsNull(this.tableAuftragspositionen.Bild03Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetBild03Null() {
                this[this.tableAuftragspositionen.Bild03Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsEKPreisNull() {
                return this.IsNull(this.tableAuftragspositionen.EKPreisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetEKPreisNull() {
                this[this.tableAuftragspositionen.EKPreisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsVKPreisNull() {
                return this.IsNull(this.tableAuftragspositionen.VKPreisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetVKPreisNull() {
                this[this.tableAuftragspositionen.VKPreisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsArtikelbemerkungNull() {
                return this.IsNull(this.tableAuftragspositionen.ArtikelbemerkungColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetArtikelbemerkungNull() {
                this[this.tableAuftragspositionen.ArtikelbemerkungColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR01Null() {
                return this.IsNull(this.tableAuftragspositionen.GR01Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR01Null() {
                this[this.tableAuftragspositionen.GR01Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR02Null() {
                return this.IsNull(this.tableAuftragspositionen.GR02Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR02Null() {
                this[this.tableAuftragspositionen.GR02Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR03Null() {
                return this.IsNull(this.tableAuftragspositionen.GR03Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR03Null() {
                this[this.tableAuftragspositionen.GR03Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR04Null() {
                return this.IsNull(this.tableAuftragspositionen.GR04Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR04Null() {
                this[this.tableAuftragspositionen.GR04Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR05Null() {
                return this.IsNull(this.tableAuftragspositionen.GR05Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR05Null() {
                this[this.tableAuftragspositionen.GR05Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR06Null() {
                return this.IsNull(this.tableAuftragspositionen.GR06Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR06Null() {
                this[this.tableAuftragspositionen.GR06Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR07Null() {
                return this.IsNull(this.tableAuftragspositionen.GR07Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR07Null() {
                this[this.tableAuftragspositionen.GR07Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR08Null() {
                return this.IsNull(this.tableAuftragspositionen.GR08Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR08Null() {
                this[this.tableAuftragspositionen.GR08Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR09Null() {
                return this.IsNull(this.tableAuftragspositionen.GR09Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR09Null() {
                this[this.tableAuftragspositionen.GR09Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR10Null() {
                return this.IsNull(this.tableAuftragspositionen.GR10Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR10Null() {
                this[this.tableAuftragspositionen.GR10Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR11Null() {
                return this.IsNull(this.tableAuftragspositionen.GR11Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR11Null() {
                this[this.tableAuftragspositionen.GR11Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR12Null() {
                return this.IsNull(this.tableAuftragspositionen.GR12Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR12Null() {
                this[this.tableAuftragspositionen.GR12Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR13Null() {
                return this.IsNull(this.tableAuftragspositionen.GR13Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR13Null() {
                this[this.tableAuftragspositionen.GR13Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR14Null() {
                return this.IsNull(this.tableAuftragspositionen.GR14Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR14Null() {
                this[this.tableAuftragspositionen.GR14Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR15Null() {
                return this.IsNull(this.tableAuftragspositionen.GR15Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR15Null() {
                this[this.tableAuftragspositionen.GR15Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR16Null() {
                return this.IsNull(this.tableAuftragspositionen.GR16Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR16Null() {
                this[this.tableAuftragspositionen.GR16Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR17Null() {
                return this.IsNull(this.tableAuftragspositionen.GR17Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR17Null() {
                this[this.tableAuftragspositionen.GR17Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR18Null() {
                return this.IsNull(this.tableAuftragspositionen.GR18Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR18Null() {
                this[this.tableAuftragspositionen.GR18Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsGR19Null() {
                return this.IsNull(this.tableAuftragspositionen.GR19Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetGR19Null() {
                this[this.tableAuftragspositionen.GR19Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSollLfzAbNull() {
                return this.IsNull(this.tableAuftragspositionen.SollLfzAbColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSollLfzAbNull() {
                this[this.tableAuftragspositionen.SollLfzAbColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSollLfzBisNull() {
                return this.IsNull(this.tableAuftragspositionen.SollLfzBisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSollLfzBisNull() {
                this[this.tableAuftragspositionen.SollLfzBisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLfzAbNull() {
                return this.IsNull(this.tableAuftragspositionen.LfzAbColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLfzAbNull() {
                this[this.tableAuftragspositionen.LfzAbColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLfzBisNull() {
                return this.IsNull(this.tableAuftragspositionen.LfzBisColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLfzBisNull() {
                this[this.tableAuftragspositionen.LfzBisColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLfzIDNull() {
                return this.IsNull(this.tableAuftragspositionen.LfzIDColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLfzIDNull() {
                this[this.tableAuftragspositionen.LfzIDColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLfzTextNull() {
                return this.IsNull(this.tableAuftragspositionen.LfzTextColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLfzTextNull() {
                this[this.tableAuftragspositionen.LfzTextColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsLfzKWNull() {
                return this.IsNull(this.tableAuftragspositionen.LfzKWColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetLfzKWNull() {
                this[this.tableAuftragspositionen.LfzKWColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsKundenartikelNull() {
                return this.IsNull(this.tableAuftragspositionen.KundenartikelColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetKundenartikelNull() {
                this[this.tableAuftragspositionen.KundenartikelColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsPositionsbemerkungNull() {
                return this.IsNull(this.tableAuftragspositionen.PositionsbemerkungColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetPositionsbemerkungNull() {
                this[this.tableAuftragspositionen.PositionsbemerkungColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragspositionText01Null() {
                return this.IsNull(this.tableAuftragspositionen.AuftragspositionText01Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragspositionText01Null() {
                this[this.tableAuftragspositionen.AuftragspositionText01Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragspositionText02Null() {
                return this.IsNull(this.tableAuftragspositionen.AuftragspositionText02Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragspositionText02Null() {
                this[this.tableAuftragspositionen.AuftragspositionText02Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragspositionText03Null() {
                return this.IsNull(this.tableAuftragspositionen.AuftragspositionText03Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragspositionText03Null() {
                this[this.tableAuftragspositionen.AuftragspositionText03Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragspositionText04Null() {
                return this.IsNull(this.tableAuftragspositionen.AuftragspositionText04Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragspositionText04Null() {
                this[this.tableAuftragspositionen.AuftragspositionText04Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAuftragspositionText05Null() {
                return this.IsNull(this.tableAuftragspositionen.AuftragspositionText05Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAuftragspositionText05Null() {
                this[this.tableAuftragspositionen.AuftragspositionText05Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsTerminAusVerfuegbarkeitNull() {
                return this.IsNull(this.tableAuftragspositionen.TerminAusVerfuegbarkeitColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetTerminAusVerfuegbarkeitNull() {
                this[this.tableAuftragspositionen.TerminAusVerfuegbarkeitColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsSortimentNull() {
                return this.IsNull(this.tableAuftragspositionen.SortimentColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetSortimentNull() {
                this[this.tableAuftragspositionen.SortimentColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsAnzahlSortimenteNull() {
                return this.IsNull(this.tableAuftragspositionen.AnzahlSortimenteColumn);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetAnzahlSortimenteNull() {
                this[this.tableAuftragspositionen.AnzahlSortimenteColumn] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME01Null() {
                return this.IsNull(this.tableAuftragspositionen.ME01Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME01Null() {
                this[this.tableAuftragspositionen.ME01Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME02Null() {
                return this.IsNull(this.tableAuftragspositionen.ME02Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME02Null() {
                this[this.tableAuftragspositionen.ME02Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME03Null() {
                return this.IsNull(this.tableAuftragspositionen.ME03Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME03Null() {
                this[this.tableAuftragspositionen.ME03Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME04Null() {
                return this.IsNull(this.tableAuftragspositionen.ME04Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME04Null() {
                this[this.tableAuftragspositionen.ME04Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME05Null() {
                return this.IsNull(this.tableAuftragspositionen.ME05Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME05Null() {
                this[this.tableAuftragspositionen.ME05Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME06Null() {
                return this.IsNull(this.tableAuftragspositionen.ME06Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME06Null() {
                this[this.tableAuftragspositionen.ME06Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME07Null() {
                return this.IsNull(this.tableAuftragspositionen.ME07Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME07Null() {
                this[this.tableAuftragspositionen.ME07Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME08Null() {
                return this.IsNull(this.tableAuftragspositionen.ME08Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME08Null() {
                this[this.tableAuftragspositionen.ME08Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME09Null() {
                return this.IsNull(this.tableAuftragspositionen.ME09Column);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public void SetME09Null() {
                this[this.tableAuftragspositionen.ME09Column] = global::System.Convert.DBNull;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            public bool IsME10Null() {
                return this.IsNull(this.tableAuftragspositionen.ME10Column);
            }
        }
    }
}

#pragma warning restore 1591
