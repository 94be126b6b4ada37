Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftraegeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RechnungName2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnRechnungName2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RechnungStrasseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRechnungStrasse
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RechnungPLZColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRechnungPLZ
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RechnungOrtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRechnungOrt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RechnungLandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRechnungLand
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RechnungBemerkungColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRechnungBemerkung
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LieferName1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLieferName1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LieferName2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnLieferName2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LieferStrasseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLieferStrasse
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LieferPLZColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLieferPLZ
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LieferOrtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLieferOrt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LieferLandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLieferLand
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LieferBemerkungColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLieferBemerkung
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RabattColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As AuftraegeRow
            Get
                Return CType(Me.Rows(index),AuftraegeRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddAuftraegeRow(ByVal row As AuftraegeRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddAuftraegeRow( _
                    ByVal MandantID As Integer,  _
                    ByVal MandantText As String,  _
                    ByVal BenutzerID As Integer,  _
                    ByVal BenutzerVollName As String,  _
                    ByVal VertreterID As String,  _
                    ByVal VertreterVollName As String,  _
                    ByVal Auftragsdatum As Date,  _
                    ByVal AuftragsartID As Integer,  _
                    ByVal AuftragsartText As String,  _
                    ByVal AuftragLagerID As Integer,  _
                    ByVal AuftragLagerText As String,  _
                    ByVal Saison As String,  _
                    ByVal Kundenauftrag As String,  _
                    ByVal Valuta As Integer,  _
                    ByVal TerminAb As Date,  _
                    ByVal TerminBis As Date,  _
                    ByVal NichtLiefernVor As Date,  _
                    ByVal Signatur As String,  _
                    ByVal Provision As Decimal,  _
                    ByVal VersandartID As Integer,  _
                    ByVal VersandartText As String,  _
                    ByVal Bemerkung As String,  _
                    ByVal AuftragsText01 As String,  _
                    ByVal AuftragsText02 As String,  _
                    ByVal AuftragsText03 As String,  _
                    ByVal AuftragsText04 As String,  _
                    ByVal AuftragsText05 As String,  _
                    ByVal StatusID As Integer,  _
                    ByVal StatusText As String,  _
                    ByVal ProduktbereichID As Integer,  _
                    ByVal ProduktbereichText As String,  _
                    ByVal KundenID As Integer,  _
                    ByVal KundePreisliste As String,  _
                    ByVal KundeWaehrung As String,  _
                    ByVal KundeRabatt As Decimal,  _
                    ByVal KundeName1 As String,  _
                    ByVal KundeName2 As String,  _
                    ByVal KundeName3 As String,  _
                    ByVal KundeStrasse As String,  _
                    ByVal KundePLZ As String,  _
                    ByVal KundeOrt As String,  _
                    ByVal KundeLaendercode As String,  _
                    ByVal KundeLand As String,  _
                    ByVal KundeTelefon As String,  _
                    ByVal KundeMobil As String,  _
                    ByVal KundeTelefax As String,  _
                    ByVal KundeEmail As String,  _
                    ByVal KundeUstID As String,  _
                    ByVal KundeZahlungsbedingung1 As String,  _
                    ByVal KundeZahlungsbedingung2 As String,  _
                    ByVal KundeZahlungsbedingung3 As String,  _
                    ByVal KundeBemerkung As String,  _
                    ByVal RechnungName1 As String,  _
                    ByVal RechnungName2 As String,  _
                    ByVal RechnungStrasse As String,  _
                    ByVal RechnungPLZ As String,  _
                    ByVal RechnungOrt As String,  _
                    ByVal RechnungLand As String,  _
                    ByVal RechnungBemerkung As String,  _
                    ByVal LieferName1 As String,  _
                    ByVal LieferName2 As String,  _
                    ByVal LieferStrasse As String,  _
                    ByVal LieferPLZ As String,  _
                    ByVal LieferOrt As String,  _
                    ByVal LieferLand As String,  _
                    ByVal LieferBemerkung As String,  _
                    ByVal Rabatt As Decimal) As AuftraegeRow
            Dim rowAuftraegeRow As AuftraegeRow = CType(Me.NewRow,AuftraegeRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, MandantID, MandantText, BenutzerID, BenutzerVollName, VertreterID, VertreterVollName, Auftragsdatum, AuftragsartID, AuftragsartText, AuftragLagerID, AuftragLagerText, Saison, Kundenauftrag, Valuta, TerminAb, TerminBis, NichtLiefernVor, Signatur, Provision, VersandartID, VersandartText, Bemerkung, AuftragsText01, AuftragsText02, AuftragsText03, AuftragsText04, AuftragsText05, StatusID, StatusText, ProduktbereichID, ProduktbereichText, KundenID, KundePreisliste, KundeWaehrung, KundeRabatt, KundeName1, KundeName2, KundeName3, KundeStrasse, KundePLZ, KundeOrt, KundeLaendercode, KundeLand, KundeTelefon, KundeMobil, KundeTelefax, KundeEmail, KundeUstID, KundeZahlungsbedingung1, KundeZahlungsbedingung2, KundeZahlungsbedingung3, KundeBemerkung, RechnungName1, RechnungName2, RechnungStrasse, RechnungPLZ, RechnungOrt, RechnungLand, RechnungBemerkung, LieferName1, LieferName2, LieferStrasse, LieferPLZ, LieferOrt, LieferLand, LieferBemerkung, Rabatt}
            rowAuftraegeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAuftraegeRow)
            Return rowAuftraegeRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function FindByAuftragsID(ByVal AuftragsID As Integer) As AuftraegeRow
            Return CType(Me.Rows.Find(New Object() {AuftragsID}),AuftraegeRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AuftraegeDataTable = CType(MyBase.Clone,AuftraegeDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AuftraegeDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnAuftragsID = MyBase.Columns("AuftragsID")
            Me.columnMandantID = MyBase.Columns("MandantID")
            Me.columnMandantText = MyBase.Columns("MandantText")
            Me.columnBenutzerID = MyBase.Columns("BenutzerID")
            Me.columnBenutzerVollName = MyBase.Columns("BenutzerVollName")
            Me.columnVertreterID = MyBase.Columns("VertreterID")
            Me.columnVertreterVollName = MyBase.Columns("VertreterVollName")
            Me.columnAuftragsdatum = MyBase.Columns("Auftragsdatum")
            Me.columnAuftragsartID = MyBase.Columns("AuftragsartID")
            Me.columnAuftragsartText = MyBase.Columns("AuftragsartText")
            Me.columnAuftragLagerID = MyBase.Columns("AuftragLagerID")
            Me.columnAuftragLagerText = MyBase.Columns("AuftragLagerText")
            Me.columnSaison = MyBase.Columns("Saison")
            Me.columnKundenauftrag = MyBase.Columns("Kundenauftrag")
            Me.columnValuta = MyBase.Columns("Valuta")
            Me.columnTerminAb = MyBase.Columns("TerminAb")
            Me.columnTerminBis = MyBase.Columns("TerminBis")
            Me.columnNichtLiefernVor = MyBase.Columns("NichtLiefernVor")
            Me.columnSignatur = MyBase.Columns("Signatur")
            Me.columnProvision = MyBase.Columns("Provision")
            Me.columnVersandartID = MyBase.Columns("VersandartID")
            Me.columnVersandartText = MyBase.Columns("VersandartText")
            Me.columnBemerkung = MyBase.Columns("Bemerkung")
            Me.columnAuftragsText01 = MyBase.Columns("AuftragsText01")
            Me.columnAuftragsText02 = MyBase.Columns("AuftragsText02")
            Me.columnAuftragsText03 = MyBase.Columns("AuftragsText03")
            Me.columnAuftragsText04 = MyBase.Columns("AuftragsText04")
            Me.columnAuftragsText05 = MyBase.Columns("AuftragsText05")
            Me.columnStatusID = MyBase.Columns("StatusID")
            Me.columnStatusText = MyBase.Columns("StatusText")
            Me.columnProduktbereichID = MyBase.Columns("ProduktbereichID")
            Me.columnProduktbereichText = MyBase.Columns("ProduktbereichText")
            Me.columnKundenID = MyBase.Columns("KundenID")
            Me.columnKundePreisliste = MyBase.Columns("KundePreisliste")
            Me.columnKundeWaehrung = MyBase.Columns("KundeWaehrung")
            Me.columnKundeRabatt = MyBase.Columns("KundeRabatt")
            Me.columnKundeName1 = MyBase.Columns("KundeName1")
            Me.columnKundeName2 = MyBase.Columns("KundeName2")
            Me.columnKundeName3 = MyBase.Columns("KundeName3")
            Me.columnKundeStrasse = MyBase.Columns("KundeStrasse")
            Me.columnKundePLZ = MyBase.Columns("KundePLZ")
            Me.columnKundeOrt = MyBase.Columns("KundeOrt")
            Me.columnKundeLaendercode = MyBase.Columns("KundeLaendercode")
            Me.columnKundeLand = MyBase.Columns("KundeLand")
            Me.columnKundeTelefon = MyBase.Columns("KundeTelefon")
            Me.columnKundeMobil = MyBase.Columns("KundeMobil")
            Me.columnKundeTelefax = MyBase.Columns("KundeTelefax")
            Me.columnKundeEmail = MyBase.Columns("KundeEmail")
            Me.columnKundeUstID = MyBase.Columns("KundeUstID")
            Me.columnKundeZahlungsbedingung1 = MyBase.Columns("KundeZahlungsbedingung1")
            Me.columnKundeZahlungsbedingung2 = MyBase.Columns("KundeZahlungsbedingung2")
            Me.columnKundeZahlungsbedingung3 = MyBase.Columns("KundeZahlungsbedingung3")
            Me.columnKundeBemerkung = MyBase.Columns("KundeBemerkung")
            Me.columnRechnungName1 = MyBase.Columns("RechnungName1")
            Me.columnRechnungName2 = MyBase.Columns("RechnungName2")
            Me.columnRechnungStrasse = MyBase.Columns("RechnungStrasse")
            Me.columnRechnungPLZ = MyBase.Columns("RechnungPLZ")
            Me.columnRechnungOrt = MyBase.Columns("RechnungOrt")
            Me.columnRechnungLand = MyBase.Columns("RechnungLand")
            Me.columnRechnungBemerkung = MyBase.Columns("RechnungBemerkung")
            Me.columnLieferName1 = MyBase.Columns("LieferName1")
            Me.columnLieferName2 = MyBase.Columns("LieferName2")
            Me.columnLieferStrasse = MyBase.Columns("LieferStrasse")
            Me.columnLieferPLZ = MyBase.Columns("LieferPLZ")
            Me.columnLieferOrt = MyBase.Columns("LieferOrt")
            Me.columnLieferLand = MyBase.Columns("LieferLand")
            Me.columnLieferBemerkung = MyBase.Columns("LieferBemerkung")
            Me.columnRabatt = MyBase.Columns("Rabatt")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnAuftragsID = New Global.System.Data.DataColumn("AuftragsID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsID)
            Me.columnMandantID = New Global.System.Data.DataColumn("MandantID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMandantID)
            Me.columnMandantText = New Global.System.Data.DataColumn("MandantText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMandantText)
            Me.columnBenutzerID = New Global.System.Data.DataColumn("BenutzerID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBenutzerID)
            Me.columnBenutzerVollName = New Global.System.Data.DataColumn("BenutzerVollName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBenutzerVollName)
            Me.columnVertreterID = New Global.System.Data.DataColumn("VertreterID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVertreterID)
            Me.columnVertreterVollName = New Global.System.Data.DataColumn("VertreterVollName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVertreterVollName)
            Me.columnAuftragsdatum = New Global.System.Data.DataColumn("Auftragsdatum", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsdatum)
            Me.columnAuftragsartID = New Global.System.Data.DataColumn("AuftragsartID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsartID)
            Me.columnAuftragsartText = New Global.System.Data.DataColumn("AuftragsartText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsartText)
            Me.columnAuftragLagerID = New Global.System.Data.DataColumn("AuftragLagerID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragLagerID)
            Me.columnAuftragLagerText = New Global.System.Data.DataColumn("AuftragLagerText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragLagerText)
            Me.columnSaison = New Global.System.Data.DataColumn("Saison", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSaison)
            Me.columnKundenauftrag = New Global.System.Data.DataColumn("Kundenauftrag", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundenauftrag)
            Me.columnValuta = New Global.System.Data.DataColumn("Valuta", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValuta)
            Me.columnTerminAb = New Global.System.Data.DataColumn("TerminAb", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTerminAb)
            Me.columnTerminBis = New Global.System.Data.DataColumn("TerminBis", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTerminBis)
            Me.columnNichtLiefernVor = New Global.System.Data.DataColumn("NichtLiefernVor", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNichtLiefernVor)
            Me.columnSignatur = New Global.System.Data.DataColumn("Signatur", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSignatur)
            Me.columnProvision = New Global.System.Data.DataColumn("Provision", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProvision)
            Me.columnVersandartID = New Global.System.Data.DataColumn("VersandartID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVersandartID)
            Me.columnVersandartText = New Global.System.Data.DataColumn("VersandartText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVersandartText)
            Me.columnBemerkung = New Global.System.Data.DataColumn("Bemerkung", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBemerkung)
            Me.columnAuftragsText01 = New Global.System.Data.DataColumn("AuftragsText01", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsText01)
            Me.columnAuftragsText02 = New Global.System.Data.DataColumn("AuftragsText02", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsText02)
            Me.columnAuftragsText03 = New Global.System.Data.DataColumn("AuftragsText03", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsText03)
            Me.columnAuftragsText04 = New Global.System.Data.DataColumn("AuftragsText04", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsText04)
            Me.columnAuftragsText05 = New Global.System.Data.DataColumn("AuftragsText05", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsText05)
            Me.columnStatusID = New Global.System.Data.DataColumn("StatusID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusID)
            Me.columnStatusText = New Global.System.Data.DataColumn("StatusText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusText)
            Me.columnProduktbereichID = New Global.System.Data.DataColumn("ProduktbereichID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProduktbereichID)
            Me.columnProduktbereichText = New Global.System.Data.DataColumn("ProduktbereichText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProduktbereichText)
            Me.columnKundenID = New Global.System.Data.DataColumn("KundenID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundenID)
            Me.columnKundePreisliste = New Global.System.Data.DataColumn("KundePreisliste", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundePreisliste)
            Me.columnKundeWaehrung = New Global.System.Data.DataColumn("KundeWaehrung", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeWaehrung)
            Me.columnKundeRabatt = New Global.System.Data.DataColumn("KundeRabatt", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeRabatt)
            Me.columnKundeName1 = New Global.System.Data.DataColumn("KundeName1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeName1)
            Me.columnKundeName2 = New Global.System.Data.DataColumn("KundeName2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeName2)
            Me.columnKundeName3 = New Global.System.Data.DataColumn("KundeName3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeName3)
            Me.columnKundeStrasse = New Global.System.Data.DataColumn("KundeStrasse", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeStrasse)
            Me.columnKundePLZ = New Global.System.Data.DataColumn("KundePLZ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundePLZ)
            Me.columnKundeOrt = New Global.System.Data.DataColumn("KundeOrt", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeOrt)
            Me.columnKundeLaendercode = New Global.System.Data.DataColumn("KundeLaendercode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeLaendercode)
            Me.columnKundeLand = New Global.System.Data.DataColumn("KundeLand", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeLand)
            Me.columnKundeTelefon = New Global.System.Data.DataColumn("KundeTelefon", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeTelefon)
            Me.columnKundeMobil = New Global.System.Data.DataColumn("KundeMobil", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeMobil)
            Me.columnKundeTelefax = New Global.System.Data.DataColumn("KundeTelefax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeTelefax)
            Me.columnKundeEmail = New Global.System.Data.DataColumn("KundeEmail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeEmail)
            Me.columnKundeUstID = New Global.System.Data.DataColumn("KundeUstID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeUstID)
            Me.columnKundeZahlungsbedingung1 = New Global.System.Data.DataColumn("KundeZahlungsbedingung1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeZahlungsbedingung1)
            Me.columnKundeZahlungsbedingung2 = New Global.System.Data.DataColumn("KundeZahlungsbedingung2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeZahlungsbedingung2)
            Me.columnKundeZahlungsbedingung3 = New Global.System.Data.DataColumn("KundeZahlungsbedingung3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeZahlungsbedingung3)
            Me.columnKundeBemerkung = New Global.System.Data.DataColumn("KundeBemerkung", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKundeBemerkung)
            Me.columnRechnungName1 = New Global.System.Data.DataColumn("RechnungName1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRechnungName1)
            Me.columnRechnungName2 = New Global.System.Data.DataColumn("RechnungName2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRechnungName2)
            Me.columnRechnungStrasse = New Global.System.Data.DataColumn("RechnungStrasse", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRechnungStrasse)
            Me.columnRechnungPLZ = New Global.System.Data.DataColumn("RechnungPLZ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRechnungPLZ)
            Me.columnRechnungOrt = New Global.System.Data.DataColumn("RechnungOrt", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRechnungOrt)
            Me.columnRechnungLand = New Global.System.Data.DataColumn("RechnungLand", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRechnungLand)
            Me.columnRechnungBemerkung = New Global.System.Data.DataColumn("RechnungBemerkung", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRechnungBemerkung)
            Me.columnLieferName1 = New Global.System.Data.DataColumn("LieferName1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLieferName1)
            Me.columnLieferName2 = New Global.System.Data.DataColumn("LieferName2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLieferName2)
            Me.columnLieferStrasse = New Global.System.Data.DataColumn("LieferStrasse", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLieferStrasse)
            Me.columnLieferPLZ = New Global.System.Data.DataColumn("LieferPLZ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLieferPLZ)
            Me.columnLieferOrt = New Global.System.Data.DataColumn("LieferOrt", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLieferOrt)
            Me.columnLieferLand = New Global.System.Data.DataColumn("LieferLand", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLieferLand)
            Me.columnLieferBemerkung = New Global.System.Data.DataColumn("LieferBemerkung", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLieferBemerkung)
            Me.columnRabatt = New Global.System.Data.DataColumn("Rabatt", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRabatt)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("DataSetConfirmAuftraegeKey1", New Global.System.Data.DataColumn() {Me.columnAuftragsID}, true))
            Me.columnAuftragsID.AutoIncrement = true
            Me.columnAuftragsID.AllowDBNull = false
            Me.columnAuftragsID.ReadOnly = true
            Me.columnAuftragsID.Unique = true
            Me.columnBenutzerID.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewAuftraegeRow() As AuftraegeRow
            Return CType(Me.NewRow,AuftraegeRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AuftraegeRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AuftraegeRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.AuftraegeRowChangedEvent) Is Nothing) Then
                RaiseEvent AuftraegeRowChanged(Me, New AuftraegeRowChangeEvent(CType(e.Row,AuftraegeRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.AuftraegeRowChangingEvent) Is Nothing) Then
                RaiseEvent AuftraegeRowChanging(Me, New AuftraegeRowChangeEvent(CType(e.Row,AuftraegeRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.AuftraegeRowDeletedEvent) Is Nothing) Then
                RaiseEvent AuftraegeRowDeleted(Me, New AuftraegeRowChangeEvent(CType(e.Row,AuftraegeRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.AuftraegeRowDeletingEvent) Is Nothing) Then
                RaiseEvent AuftraegeRowDeleting(Me, New AuftraegeRowChangeEvent(CType(e.Row,AuftraegeRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveAuftraegeRow(ByVal row As AuftraegeRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class
