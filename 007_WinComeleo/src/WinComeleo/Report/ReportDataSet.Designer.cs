#pragma warning disable 1591

namespace WinComeleo.Report {
    
    
    /// <summary>
    ///Represents a strongly typed in-memory cache of data.
    ///</summary>
    public partial class ReportDataSet : global::System.Data.DataSet {
        /// <summary>
        ///Represents the strongly named DataTable class.
        ///</summary>
        public partial class AuftraegeDataTable : global::System.Data.TypedTableBase<AuftraegeRow> {
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            private void InitClass() {
                columnAuftragsID = new global::System.Data.DataColumn("AuftragsID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsID);
                columnMandantID = new global::System.Data.DataColumn("MandantID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnMandantID);
                columnMandantText = new global::System.Data.DataColumn("MandantText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnMandantText);
                columnBenutzerID = new global::System.Data.DataColumn("BenutzerID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnBenutzerID);
                columnBenutzerVollName = new global::System.Data.DataColumn("BenutzerVollName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnBenutzerVollName);
                columnVertreterID = new global::System.Data.DataColumn("VertreterID", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnVertreterID);
                columnVertreterVollName = new global::System.Data.DataColumn("VertreterVollName", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnVertreterVollName);
                columnAuftragsdatum = new global::System.Data.DataColumn("Auftragsdatum", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsdatum);
                columnAuftragsartID = new global::System.Data.DataColumn("AuftragsartID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsartID);
                columnAuftragsartText = new global::System.Data.DataColumn("AuftragsartText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsartText);
                columnAuftragLagerID = new global::System.Data.DataColumn("AuftragLagerID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragLagerID);
                columnAuftragLagerText = new global::System.Data.DataColumn("AuftragLagerText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragLagerText);
                columnSaison = new global::System.Data.DataColumn("Saison", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnSaison);
                columnKundenauftrag = new global::System.Data.DataColumn("Kundenauftrag", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundenauftrag);
                columnValuta = new global::System.Data.DataColumn("Valuta", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnValuta);
                columnTerminAb = new global::System.Data.DataColumn("TerminAb", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnTerminAb);
                columnTerminBis = new global::System.Data.DataColumn("TerminBis", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnTerminBis);
                columnNichtLiefernVor = new global::System.Data.DataColumn("NichtLiefernVor", typeof(global::System.DateTime), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnNichtLiefernVor);
                columnSignatur = new global::System.Data.DataColumn("Signatur", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnSignatur);
                columnProvision = new global::System.Data.DataColumn("Provision", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnProvision);
                columnVersandartID = new global::System.Data.DataColumn("VersandartID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnVersandartID);
                columnVersandartText = new global::System.Data.DataColumn("VersandartText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnVersandartText);
                columnBemerkung = new global::System.Data.DataColumn("Bemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnBemerkung);
                columnAuftragsText01 = new global::System.Data.DataColumn("AuftragsText01", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsText01);
                columnAuftragsText02 = new global::System.Data.DataColumn("AuftragsText02", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsText02);
                columnAuftragsText03 = new global::System.Data.DataColumn("AuftragsText03", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsText03);
                columnAuftragsText04 = new global::System.Data.DataColumn("AuftragsText04", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsText04);
                columnAuftragsText05 = new global::System.Data.DataColumn("AuftragsText05", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnAuftragsText05);
                columnStatusID = new global::System.Data.DataColumn("StatusID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnStatusID);
                columnStatusText = new global::System.Data.DataColumn("StatusText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnStatusText);
                columnProduktbereichID = new global::System.Data.DataColumn("ProduktbereichID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnProduktbereichID);
                columnProduktbereichText = new global::System.Data.DataColumn("ProduktbereichText", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnProduktbereichText);
                columnKundenID = new global::System.Data.DataColumn("KundenID", typeof(int), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundenID);
                columnKundePreisliste = new global::System.Data.DataColumn("KundePreisliste", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundePreisliste);
                columnKundeWaehrung = new global::System.Data.DataColumn("KundeWaehrung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeWaehrung);
                columnKundeRabatt = new global::System.Data.DataColumn("KundeRabatt", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeRabatt);
                columnKundeName1 = new global::System.Data.DataColumn("KundeName1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeName1);
                columnKundeName2 = new global::System.Data.DataColumn("KundeName2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeName2);
                columnKundeName3 = new global::System.Data.DataColumn("KundeName3", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeName3);
                columnKundeStrasse = new global::System.Data.DataColumn("KundeStrasse", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeStrasse);
                columnKundePLZ = new global::System.Data.DataColumn("KundePLZ", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundePLZ);
                columnKundeOrt = new global::System.Data.DataColumn("KundeOrt", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeOrt);
                columnKundeLaendercode = new global::System.Data.DataColumn("KundeLaendercode", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeLaendercode);
                columnKundeLand = new global::System.Data.DataColumn("KundeLand", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeLand);
                columnKundeTelefon = new global::System.Data.DataColumn("KundeTelefon", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeTelefon);
                columnKundeMobil = new global::System.Data.DataColumn("KundeMobil", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeMobil);
                columnKundeTelefax = new global::System.Data.DataColumn("KundeTelefax", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeTelefax);
                columnKundeEmail = new global::System.Data.DataColumn("KundeEmail", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeEmail);
                columnKundeUstID = new global::System.Data.DataColumn("KundeUstID", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeUstID);
                columnKundeZahlungsbedingung1 = new global::System.Data.DataColumn("KundeZahlungsbedingung1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeZahlungsbedingung1);
                columnKundeZahlungsbedingung2 = new global::System.Data.DataColumn("KundeZahlungsbedingung2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeZahlungsbedingung2);
                columnKundeZahlungsbedingung3 = new global::System.Data.DataColumn("KundeZahlungsbedingung3", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeZahlungsbedingung3);
                columnKundeBemerkung = new global::System.Data.DataColumn("KundeBemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnKundeBemerkung);
                columnRechnungName1 = new global::System.Data.DataColumn("RechnungName1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnRechnungName1);
                columnRechnungName2 = new global::System.Data.DataColumn("RechnungName2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnRechnungName2);
                columnRechnungStrasse = new global::System.Data.DataColumn("RechnungStrasse", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnRechnungStrasse);
                columnRechnungPLZ = new global::System.Data.DataColumn("RechnungPLZ", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnRechnungPLZ);
                columnRechnungOrt = new global::System.Data.DataColumn("RechnungOrt", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnRechnungOrt);
                columnRechnungLand = new global::System.Data.DataColumn("RechnungLand", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnRechnungLand);
                columnRechnungBemerkung = new global::System.Data.DataColumn("RechnungBemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnRechnungBemerkung);
                columnLieferName1 = new global::System.Data.DataColumn("LieferName1", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnLieferName1);
                columnLieferName2 = new global::System.Data.DataColumn("LieferName2", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnLieferName2);
                columnLieferStrasse = new global::System.Data.DataColumn("LieferStrasse", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnLieferStrasse);
                columnLieferPLZ = new global::System.Data.DataColumn("LieferPLZ", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnLieferPLZ);
                columnLieferOrt = new global::System.Data.DataColumn("LieferOrt", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnLieferOrt);
                columnLieferLand = new global::System.Data.DataColumn("LieferLand", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnLieferLand);
                columnLieferBemerkung = new global::System.Data.DataColumn("LieferBemerkung", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnLieferBemerkung);
                columnRabatt = new global::System.Data.DataColumn("Rabatt", typeof(decimal), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnRabatt);
                columnEmail = new global::System.Data.DataColumn("Email", typeof(string), null, global::System.Data.MappingType.Element);
                base.Columns.Add(columnEmail);
                this.Constraints.Add(new global::System.Data.UniqueConstraint("DataSetConfirmAuftraegeKey1", new global::System.Data.DataColumn[] {
                                columnAuftragsID}, true));
                columnAuftragsID.AutoIncrement = true;
                columnAuftragsID.AllowDBNull = false;
                columnAuftragsID.ReadOnly = true;
                columnAuftragsID.Unique = true;
                columnBenutzerID.AllowDBNull = false;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public AuftraegeRow NewAuftraegeRow() {
                return ((AuftraegeRow)(this.NewRow()));
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override global::System.Data.DataRow NewRowFromBuilder(global::System.Data.DataRowBuilder builder) {
                return new AuftraegeRow(builder);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override global::System.Type GetRowType() {
                return typeof(AuftraegeRow);
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override void OnRowChanged(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanged(e);
                if ((this.AuftraegeRowChanged != null)) {
                    this.AuftraegeRowChanged(this, new AuftraegeRowChangeEvent(((AuftraegeRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override void OnRowChanging(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowChanging(e);
                if ((this.AuftraegeRowChanging != null)) {
                    this.AuftraegeRowChanging(this, new AuftraegeRowChangeEvent(((AuftraegeRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override void OnRowDeleted(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleted(e);
                if ((this.AuftraegeRowDeleted != null)) {
                    this.AuftraegeRowDeleted(this, new AuftraegeRowChangeEvent(((AuftraegeRow)(e.Row)), e.Action));
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected override void OnRowDeleting(global::System.Data.DataRowChangeEventArgs e) {
                base.OnRowDeleting(e);
                if ((this.AuftraegeRowDeleting != null)) {
                    this.AuftraegeRowDeleting(this, new AuftraegeRowChangeEvent(((AuftraegeRow)(e.Row)), e.Action));
                }
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public void RemoveAuftraegeRow(AuftraegeRow row) {
                this.Rows.Remove(row);
            }

            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public static global::System.Xml.Schema.XmlSchemaComplexType GetTypedTableSchema(global::System.Xml.Schema.XmlSchemaSet xs) {
                global::System.Xml.Schema.XmlSchemaComplexType type = new global::System.Xml.Schema.XmlSchemaComplexType();
                global::System.Xml.Schema.XmlSchemaSequence sequence = new global::System.Xml.Schema.XmlSchemaSequence();
                ReportDataSet ds = new ReportDataSet();
                global::System.Xml.Schema.XmlSchemaAny any1 = new global::System.Xml.Schema.XmlSchemaAny();
                any1.Namespace = "http://www.w3.org/2001/XMLSchema";
                any1.MinOccurs = new decimal(0);
                any1.MaxOccurs = decimal.MaxValue;
                any1.ProcessContents = global::System.Xml.Schema.XmlSchemaContentProcessing.Lax;
                sequence.Items.Add(any1);
                global::System.Xml.Schema.XmlSchemaAny any2 = new global::System.Xml.Schema.XmlSchemaAny();
                any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1";
                any2.MinOccurs = new decimal(1);
                any2.ProcessContents = global::System.Xml.Schema.XmlSchemaContentProcessing.Lax;
                sequence.Items.Add(any2);
                global::System.Xml.Schema.XmlSchemaAttribute attribute1 = new global::System.Xml.Schema.XmlSchemaAttribute();
                attribute1.Name = "namespace";
                attribute1.FixedValue = ds.Namespace;
                type.Attributes.Add(attribute1);
                global::System.Xml.Schema.XmlSchemaAttribute attribute2 = new global::System.Xml.Schema.XmlSchemaAttribute();
                attribute2.Name = "tableTypeName";
                attribute2.FixedValue = "AuftraegeDataTable";
                type.Attributes.Add(attribute2);
                type.Particle = sequence;
                global::System.Xml.Schema.XmlSchema dsSchema = ds.GetSchemaSerializable();
                if (xs.Contains(dsSchema.TargetNamespace)) {
                    global::System.IO.MemoryStream s1 = new global::System.IO.MemoryStream();
                    global::System.IO.MemoryStream s2 = new global::System.IO.MemoryStream();
                    try {
                        global::System.Xml.Schema.XmlSchema schema = null;
                        dsSchema.Write(s1);
                        for (global::System.Collections.IEnumerator schemas = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator(); schemas.MoveNext(); ) {
                            schema = ((global::System.Xml.Schema.XmlSchema)(schemas.Current));
                            s2.SetLength(0);
                            schema.Write(s2);
                            if ((s1.Length == s2.Length)) {
                                s1.Position = 0;
                                s2.Position = 0;
                                for (; ((s1.Position != s1.Length) 
                                            && (s1.ReadByte() == s2.ReadByte())); ) {
                                    ;
                                }
                                if ((s1.Position == s1.Length)) {
                                    return type;
                                }
                            }
                        }
                    }
                    finally {
                        if ((s1 != null)) {
                            s1.Close();
                        }
                        if ((s2 != null)) {
                            s2.Close();
                        }
                    }
                }
                xs.Add(dsSchema);
                return type;
            }
        }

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
            public AuftragspositionenDataTable() {
                this.TableName = "Auftragspositionen";
                this.BeginInit();
                this.InitClass();
                this.EndInit();
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public AuftragspositionenDataTable(bool initExpressions) {
                this.TableName = "Auftragspositionen";
                this.BeginInit();
                this.InitClass();
                if ((initExpressions == true)) {
                    this.InitExpressions();
                }
                this.EndInit();
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            internal AuftragspositionenDataTable(global::System.Data.DataTable table) {
                this.TableName = table.TableName;
                if ((table.CaseSensitive != table.DataSet.CaseSensitive)) {
                    this.CaseSensitive = table.CaseSensitive;
                }
                if ((table.Locale.ToString() != table.DataSet.Locale.ToString())) {
                    this.Locale = table.Locale;
                }
                if ((table.Namespace != table.DataSet.Namespace)) {
                    this.Namespace = table.Namespace;
                }
                this.Prefix = table.Prefix;
                this.MinimumCapacity = table.MinimumCapacity;
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            protected AuftragspositionenDataTable(global::System.Runtime.Serialization.SerializationInfo info, global::System.Runtime.Serialization.StreamingContext context) : 
                    base(info, context) {
                this.InitVars();
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public global::System.Data.DataColumn AuftragspositionIDColumn {
                get {
                    return this.columnAuftragspositionID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public global::System.Data.DataColumn AuftragsIDColumn {
                get {
                    return this.columnAuftragsID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public global::System.Data.DataColumn ArtikelColumn {
                get {
                    return this.columnArtikel;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public global::System.Data.DataColumn ArtikelgruppeColumn {
                get {
                    return this.columnArtikelgruppe;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public global::System.Data.DataColumn ProduktbereichIDColumn {
                get {
                    return this.columnProduktbereichID;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public global::System.Data.DataColumn ProduktbereichTextColumn {
                get {
                    return this.columnProduktbereichText;
                }
            }
            
            [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
            [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")]
            public global::System.Data.DataColumn Bezeichnung1Column {
                get {
                    return this.columnBezeichnung1;
                }
            }
        }
    }
}

#pragma warning restore 1591
