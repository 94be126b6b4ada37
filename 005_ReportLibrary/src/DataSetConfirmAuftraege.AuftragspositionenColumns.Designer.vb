Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftragspositionenDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK15Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK15
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK16
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK17Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK17
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK18Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK18
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK19Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK19
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt1TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt1Type
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt1TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt1Text
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt1ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt1Value
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt2TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt2Type
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt2TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt2Text
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt2ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt2Value
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt3TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt3Type
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt3TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt3Text
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt3ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt3Value
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt4TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt4Type
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt4TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt4Text
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt4ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt4Value
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt5TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt5Type
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt5TextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt5Text
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Rabatt5ValueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRabatt5Value
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Default Public ReadOnly Property Item(ByVal index As Integer) As AuftragspositionenRow
            Get
                Return CType(Me.Rows(index),AuftragspositionenRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddAuftragspositionenRow(ByVal row As AuftragspositionenRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddAuftragspositionenRow( _
                    ByVal AuftragsID As Integer,  _
                    ByVal Artikel As String,  _
                    ByVal Artikelgruppe As String,  _
                    ByVal ProduktbereichID As Integer,  _
                    ByVal ProduktbereichText As String,  _
                    ByVal Bezeichnung1 As String,  _
                    ByVal Bezeichnung2 As String,  _
                    ByVal Bezeichnung3 As String,  _
                    ByVal Bezeichnung4 As String,  _
                    ByVal Farbnummer As Integer,  _
                    ByVal Farbe As String,  _
                    ByVal Einheit As String,  _
                    ByVal Bild As String,  _
                    ByVal EKPreis As Decimal,  _
                    ByVal VKPreis As Decimal,  _
                    ByVal Artikelbemerkung As String,  _
                    ByVal GR01 As String,  _
                    ByVal GR02 As String,  _
                    ByVal GR03 As String,  _
                    ByVal GR04 As String,  _
                    ByVal GR05 As String,  _
                    ByVal GR06 As String,  _
                    ByVal GR07 As String,  _
                    ByVal GR08 As String,  _
                    ByVal GR09 As String,  _
                    ByVal GR10 As String,  _
                    ByVal GR11 As String,  _
                    ByVal GR12 As String,  _
                    ByVal GR13 As String,  _
                    ByVal GR14 As String,  _
                    ByVal GR15 As String,  _
                    ByVal GR16 As String,  _
                    ByVal GR17 As String,  _
                    ByVal GR18 As String,  _
                    ByVal SollLfzAb As Date,  _
                    ByVal SollLfzBis As Date,  _
                    ByVal LfzAb As Date,  _
                    ByVal LfzBis As Date,  _
                    ByVal Kundenartikel As String,  _
                    ByVal Positionsbemerkung As String,  _
                    ByVal AuftragspositionText01 As String,  _
                    ByVal AuftragspositionText02 As String,  _
                    ByVal AuftragspositionText03 As String,  _
                    ByVal AuftragspositionText04 As String,  _
                    ByVal AuftragspositionText05 As String,  _
                    ByVal TerminAusVerfuegbarkeit As Date,  _
                    ByVal Sortiment As String,  _
                    ByVal AnzahlSortimente As Integer,  _
                    ByVal ME01 As Integer,  _
                    ByVal ME02 As Integer,  _
                    ByVal ME03 As Integer,  _
                    ByVal ME04 As Integer,  _
                    ByVal ME05 As Integer,  _
                    ByVal ME06 As Integer,  _
                    ByVal ME07 As Integer,  _
                    ByVal ME08 As Integer,  _
                    ByVal ME09 As Integer,  _
                    ByVal ME10 As Integer,  _
                    ByVal ME11 As Integer,  _
                    ByVal ME12 As Integer,  _
                    ByVal ME13 As Integer,  _
                    ByVal ME14 As Integer,  _
                    ByVal ME15 As Integer,  _
                    ByVal ME16 As Integer,  _
                    ByVal ME17 As Integer,  _
                    ByVal ME18 As Integer,  _
                    ByVal LagerID As Integer,  _
                    ByVal LagerText As String,  _
                    ByVal Bild02 As String,  _
                    ByVal Bild03 As String,  _
                    ByVal GR19 As String,  _
                    ByVal LfzID As Integer,  _
                    ByVal LfzText As String,  _
                    ByVal LfzKW As String,  _
                    ByVal ME19 As Integer,  _
                    ByVal PR01 As Decimal,  _
                    ByVal PR02 As Decimal,  _
                    ByVal PR03 As Decimal,  _
                    ByVal PR04 As Decimal,  _
                    ByVal PR05 As Decimal,  _
                    ByVal PR06 As Decimal,  _
                    ByVal PR07 As Decimal,  _
                    ByVal PR08 As Decimal,  _
                    ByVal PR09 As Decimal,  _
                    ByVal PR10 As Decimal,  _
                    ByVal PR11 As Decimal,  _
                    ByVal PR12 As Decimal,  _
                    ByVal PR13 As Decimal,  _
                    ByVal PR14 As Decimal,  _
                    ByVal PR15 As Decimal,  _
                    ByVal PR16 As Decimal,  _
                    ByVal PR17 As Decimal,  _
                    ByVal PR18 As Decimal,  _
                    ByVal PR19 As Decimal,  _
                    ByVal TotalCount As Integer,  _
                    ByVal TotalEKWert As Decimal,  _
                    ByVal TotalVKWert As Decimal,  _
                    ByVal VK01 As Decimal,  _
                    ByVal VK02 As Decimal,  _
                    ByVal VK03 As Decimal,  _
                    ByVal VK04 As Decimal,  _
                    ByVal VK05 As Decimal,  _
                    ByVal VK06 As Decimal,  _
                    ByVal VK07 As Decimal,  _
                    ByVal VK08 As Decimal,  _
                    ByVal VK09 As Decimal,  _
                    ByVal VK10 As Decimal,  _
                    ByVal VK11 As Decimal,  _
                    ByVal VK12 As Decimal,  _
                    ByVal VK13 As Decimal,  _
                    ByVal VK14 As Decimal,  _
                    ByVal VK15 As Decimal,  _
                    ByVal VK16 As Decimal,  _
                    ByVal VK17 As Decimal,  _
                    ByVal VK18 As Decimal,  _
                    ByVal VK19 As Decimal,  _
                    ByVal Rabatt1Type As String,  _
                    ByVal Rabatt1Text As String,  _
                    ByVal Rabatt1Value As Decimal,  _
                    ByVal Rabatt2Type As String,  _
                    ByVal Rabatt2Text As String,  _
                    ByVal Rabatt2Value As Decimal,  _
                    ByVal Rabatt3Type As String,  _
                    ByVal Rabatt3Text As String,  _
                    ByVal Rabatt3Value As Decimal,  _
                    ByVal Rabatt4Type As String,  _
                    ByVal Rabatt4Text As String,  _
                    ByVal Rabatt4Value As Decimal,  _
                    ByVal Rabatt5Type As String,  _
                    ByVal Rabatt5Text As String,  _
                    ByVal Rabatt5Value As Decimal) As AuftragspositionenRow
            Dim rowAuftragspositionenRow As AuftragspositionenRow = CType(Me.NewRow,AuftragspositionenRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, AuftragsID, Artikel, Artikelgruppe, ProduktbereichID, ProduktbereichText, Bezeichnung1, Bezeichnung2, Bezeichnung3, Bezeichnung4, Farbnummer, Farbe, Einheit, Bild, EKPreis, VKPreis, Artikelbemerkung, GR01, GR02, GR03, GR04, GR05, GR06, GR07, GR08, GR09, GR10, GR11, GR12, GR13, GR14, GR15, GR16, GR17, GR18, SollLfzAb, SollLfzBis, LfzAb, LfzBis, Kundenartikel, Positionsbemerkung, AuftragspositionText01, AuftragspositionText02, AuftragspositionText03, AuftragspositionText04, AuftragspositionText05, TerminAusVerfuegbarkeit, Sortiment, AnzahlSortimente, ME01, ME02, ME03, ME04, ME05, ME06, ME07, ME08, ME09, ME10, ME11, ME12, ME13, ME14, ME15, ME16, ME17, ME18, LagerID, LagerText, Bild02, Bild03, GR19, LfzID, LfzText, LfzKW, ME19, PR01, PR02, PR03, PR04, PR05, PR06, PR07, PR08, PR09, PR10, PR11, PR12, PR13, PR14, PR15, PR16, PR17, PR18, PR19, TotalCount, TotalEKWert, TotalVKWert, VK01, VK02, VK03, VK04, VK05, VK06, VK07, VK08, VK09, VK10, VK11, VK12, VK13, VK14, VK15, VK16, VK17, VK18, VK19, Rabatt1Type, Rabatt1Text, Rabatt1Value, Rabatt2Type, Rabatt2Text, Rabatt2Value, Rabatt3Type, Rabatt3Text, Rabatt3Value, Rabatt4Type, Rabatt4Text, Rabatt4Value, Rabatt5Type, Rabatt5Text, Rabatt5Value}
            rowAuftragspositionenRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAuftragspositionenRow)
            Return rowAuftragspositionenRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddAuftragspositionenRow( _
                    ByVal AuftragsID As Integer,  _
                    ByVal Artikel As String,  _
                    ByVal Artikelgruppe As String,  _
                    ByVal ProduktbereichID As Integer,  _
                    ByVal ProduktbereichText As String,  _
                    ByVal Bezeichnung1 As String,  _
                    ByVal Bezeichnung2 As String,  _
                    ByVal Bezeichnung3 As String,  _
                    ByVal Bezeichnung4 As String,  _
                    ByVal Farbnummer As Integer,  _
                    ByVal Farbe As String,  _
                    ByVal Einheit As String,  _
                    ByVal Bild As String,  _
                    ByVal EKPreis As Decimal,  _
                    ByVal VKPreis As Decimal,  _
                    ByVal Artikelbemerkung As String,  _
                    ByVal GR01 As String,  _
                    ByVal GR02 As String,  _
                    ByVal GR03 As String,  _
                    ByVal GR04 As String,  _
                    ByVal GR05 As String,  _
                    ByVal GR06 As String,  _
                    ByVal GR07 As String,  _
                    ByVal GR08 As String,  _
                    ByVal GR09 As String,  _
                    ByVal GR10 As String,  _
                    ByVal GR11 As String,  _
                    ByVal GR12 As String,  _
                    ByVal GR13 As String,  _
                    ByVal GR14 As String,  _
                    ByVal GR15 As String,  _
                    ByVal GR16 As String,  _
                    ByVal GR17 As String,  _
                    ByVal GR18 As String,  _
                    ByVal SollLfzAb As Date,  _
                    ByVal SollLfzBis As Date,  _
                    ByVal LfzAb As Date,  _
                    ByVal LfzBis As Date,  _
                    ByVal Kundenartikel As String,  _
                    ByVal Positionsbemerkung As String,  _
                    ByVal AuftragspositionText01 As String,  _
                    ByVal AuftragspositionText02 As String,  _
                    ByVal AuftragspositionText03 As String,  _
                    ByVal AuftragspositionText04 As String,  _
                    ByVal AuftragspositionText05 As String,  _
                    ByVal TerminAusVerfuegbarkeit As Date,  _
                    ByVal Sortiment As String,  _
                    ByVal AnzahlSortimente As Integer,  _
                    ByVal ME01 As Integer,  _
                    ByVal ME02 As Integer,  _
                    ByVal ME03 As Integer,  _
                    ByVal ME04 As Integer,  _
                    ByVal ME05 As Integer,  _
                    ByVal ME06 As Integer,  _
                    ByVal ME07 As Integer,  _
                    ByVal ME08 As Integer,  _
                    ByVal ME09 As Integer,  _
                    ByVal ME10 As Integer,  _
                    ByVal ME11 As Integer,  _
                    ByVal ME12 As Integer,  _
                    ByVal ME13 As Integer,  _
                    ByVal ME14 As Integer,  _
                    ByVal ME15 As Integer,  _
                    ByVal ME16 As Integer,  _
                    ByVal ME17 As Integer,  _
                    ByVal ME18 As Integer,  _
                    ByVal LagerID As Integer,  _
                    ByVal LagerText As String,  _
                    ByVal Bild02 As String,  _
                    ByVal Bild03 As String,  _
                    ByVal GR19 As String,  _
                    ByVal LfzID As Integer,  _
                    ByVal LfzText As String,  _
                    ByVal LfzKW As String,  _
                    ByVal ME19 As Integer,  _
                    ByVal PR01 As Decimal,  _
                    ByVal PR02 As Decimal,  _
                    ByVal PR03 As Decimal,  _
                    ByVal PR04 As Decimal,  _
                    ByVal PR05 As Decimal,  _
                    ByVal PR06 As Decimal,  _
                    ByVal PR07 As Decimal,  _
                    ByVal PR08 As Decimal,  _
                    ByVal PR09 As Decimal,  _
                    ByVal PR10 As Decimal,  _
                    ByVal PR11 As Decimal,  _
                    ByVal PR12 As Decimal,  _
                    ByVal PR13 As Decimal,  _
                    ByVal PR14 As Decimal,  _
                    ByVal PR15 As Decimal,  _
                    ByVal PR16 As Decimal,  _
                    ByVal PR17 As Decimal,  _
                    ByVal PR18 As Decimal,  _
                    ByVal PR19 As Decimal,  _
                    ByVal VK01 As Decimal,  _
                    ByVal VK02 As Decimal,  _
                    ByVal VK03 As Decimal,  _
                    ByVal VK04 As Decimal,  _
                    ByVal VK05 As Decimal,  _
                    ByVal VK06 As Decimal,  _
                    ByVal VK07 As Decimal,  _
                    ByVal VK08 As Decimal,  _
                    ByVal VK09 As Decimal,  _
                    ByVal VK10 As Decimal,  _
                    ByVal VK11 As Decimal,  _
                    ByVal VK12 As Decimal,  _
                    ByVal VK13 As Decimal,  _
                    ByVal VK14 As Decimal,  _
                    ByVal VK15 As Decimal,  _
                    ByVal VK16 As Decimal,  _
                    ByVal VK17 As Decimal,  _
                    ByVal VK18 As Decimal,  _
                    ByVal VK19 As Decimal,  _
                    ByVal Rabatt1Type As String,  _
                    ByVal Rabatt1Text As String,  _
                    ByVal Rabatt1Value As Decimal,  _
                    ByVal Rabatt2Type As String,  _
                    ByVal Rabatt2Text As String,  _
                    ByVal Rabatt2Value As Decimal,  _
                    ByVal Rabatt3Type As String,  _
                    ByVal Rabatt3Text As String,  _
                    ByVal Rabatt3Value As Decimal,  _
                    ByVal Rabatt4Type As String,  _
                    ByVal Rabatt4Text As String,  _
                    ByVal Rabatt4Value As Decimal,  _
                    ByVal Rabatt5Type As String,  _
                    ByVal Rabatt5Text As String,  _
                    ByVal Rabatt5Value As Decimal) As AuftragspositionenRow
            Dim rowAuftragspositionenRow As AuftragspositionenRow = CType(Me.NewRow,AuftragspositionenRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, AuftragsID, Artikel, Artikelgruppe, ProduktbereichID, ProduktbereichText, Bezeichnung1, Bezeichnung2, Bezeichnung3, Bezeichnung4, Farbnummer, Farbe, Einheit, Bild, EKPreis, VKPreis, Artikelbemerkung, GR01, GR02, GR03, GR04, GR05, GR06, GR07, GR08, GR09, GR10, GR11, GR12, GR13, GR14, GR15, GR16, GR17, GR18, SollLfzAb, SollLfzBis, LfzAb, LfzBis, Kundenartikel, Positionsbemerkung, AuftragspositionText01, AuftragspositionText02, AuftragspositionText03, AuftragspositionText04, AuftragspositionText05, TerminAusVerfuegbarkeit, Sortiment, AnzahlSortimente, ME01, ME02, ME03, ME04, ME05, ME06, ME07, ME08, ME09, ME10, ME11, ME12, ME13, ME14, ME15, ME16, ME17, ME18, LagerID, LagerText, Bild02, Bild03, GR19, LfzID, LfzText, LfzKW, ME19, PR01, PR02, PR03, PR04, PR05, PR06, PR07, PR08, PR09, PR10, PR11, PR12, PR13, PR14, PR15, PR16, PR17, PR18, PR19, Nothing, Nothing, Nothing, VK01, VK02, VK03, VK04, VK05, VK06, VK07, VK08, VK09, VK10, VK11, VK12, VK13, VK14, VK15, VK16, VK17, VK18, VK19, Rabatt1Type, Rabatt1Text, Rabatt1Value, Rabatt2Type, Rabatt2Text, Rabatt2Value, Rabatt3Type, Rabatt3Text, Rabatt3Value, Rabatt4Type, Rabatt4Text, Rabatt4Value, Rabatt5Type, Rabatt5Text, Rabatt5Value}
            rowAuftragspositionenRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAuftragspositionenRow)
            Return rowAuftragspositionenRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AuftragspositionenDataTable = CType(MyBase.Clone,AuftragspositionenDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AuftragspositionenDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnAuftragspositionID = MyBase.Columns("AuftragspositionID")
            Me.columnAuftragsID = MyBase.Columns("AuftragsID")
            Me.columnArtikel = MyBase.Columns("Artikel")
            Me.columnArtikelgruppe = MyBase.Columns("Artikelgruppe")
            Me.columnProduktbereichID = MyBase.Columns("ProduktbereichID")
            Me.columnProduktbereichText = MyBase.Columns("ProduktbereichText")
            Me.columnBezeichnung1 = MyBase.Columns("Bezeichnung1")
            Me.columnBezeichnung2 = MyBase.Columns("Bezeichnung2")
            Me.columnBezeichnung3 = MyBase.Columns("Bezeichnung3")
            Me.columnBezeichnung4 = MyBase.Columns("Bezeichnung4")
            Me.columnFarbnummer = MyBase.Columns("Farbnummer")
            Me.columnFarbe = MyBase.Columns("Farbe")
            Me.columnEinheit = MyBase.Columns("Einheit")
            Me.columnBild = MyBase.Columns("Bild")
            Me.columnEKPreis = MyBase.Columns("EKPreis")
            Me.columnVKPreis = MyBase.Columns("VKPreis")
            Me.columnArtikelbemerkung = MyBase.Columns("Artikelbemerkung")
            Me.columnGR01 = MyBase.Columns("GR01")
            Me.columnGR02 = MyBase.Columns("GR02")
            Me.columnGR03 = MyBase.Columns("GR03")
            Me.columnGR04 = MyBase.Columns("GR04")
            Me.columnGR05 = MyBase.Columns("GR05")
            Me.columnGR06 = MyBase.Columns("GR06")
            Me.columnGR07 = MyBase.Columns("GR07")
            Me.columnGR08 = MyBase.Columns("GR08")
            Me.columnGR09 = MyBase.Columns("GR09")
            Me.columnGR10 = MyBase.Columns("GR10")
            Me.columnGR11 = MyBase.Columns("GR11")
            Me.columnGR12 = MyBase.Columns("GR12")
            Me.columnGR13 = MyBase.Columns("GR13")
            Me.columnGR14 = MyBase.Columns("GR14")
            Me.columnGR15 = MyBase.Columns("GR15")
            Me.columnGR16 = MyBase.Columns("GR16")
            Me.columnGR17 = MyBase.Columns("GR17")
            Me.columnGR18 = MyBase.Columns("GR18")
            Me.columnSollLfzAb = MyBase.Columns("SollLfzAb")
            Me.columnSollLfzBis = MyBase.Columns("SollLfzBis")
            Me.columnLfzAb = MyBase.Columns("LfzAb")
            Me.columnLfzBis = MyBase.Columns("LfzBis")
            Me.columnKundenartikel = MyBase.Columns("Kundenartikel")
            Me.columnPositionsbemerkung = MyBase.Columns("Positionsbemerkung")
            Me.columnAuftragspositionText01 = MyBase.Columns("AuftragspositionText01")
            Me.columnAuftragspositionText02 = MyBase.Columns("AuftragspositionText02")
            Me.columnAuftragspositionText03 = MyBase.Columns("AuftragspositionText03")
            Me.columnAuftragspositionText04 = MyBase.Columns("AuftragspositionText04")
            Me.columnAuftragspositionText05 = MyBase.Columns("AuftragspositionText05")
            Me.columnTerminAusVerfuegbarkeit = MyBase.Columns("TerminAusVerfuegbarkeit")
            Me.columnSortiment = MyBase.Columns("Sortiment")
            Me.columnAnzahlSortimente = MyBase.Columns("AnzahlSortimente")
            Me.columnME01 = MyBase.Columns("ME01")
            Me.columnME02 = MyBase.Columns("ME02")
            Me.columnME03 = MyBase.Columns("ME03")
            Me.columnME04 = MyBase.Columns("ME04")
            Me.columnME05 = MyBase.Columns("ME05")
            Me.columnME06 = MyBase.Columns("ME06")
            Me.columnME07 = MyBase.Columns("ME07")
            Me.columnME08 = MyBase.Columns("ME08")
            Me.columnME09 = MyBase.Columns("ME09")
            Me.columnME10 = MyBase.Columns("ME10")
            Me.columnME11 = MyBase.Columns("ME11")
            Me.columnME12 = MyBase.Columns("ME12")
            Me.columnME13 = MyBase.Columns("ME13")
            Me.columnME14 = MyBase.Columns("ME14")
            Me.columnME15 = MyBase.Columns("ME15")
            Me.columnME16 = MyBase.Columns("ME16")
            Me.columnME17 = MyBase.Columns("ME17")
            Me.columnME18 = MyBase.Columns("ME18")
            Me.columnLagerID = MyBase.Columns("LagerID")
            Me.columnLagerText = MyBase.Columns("LagerText")
            Me.columnBild02 = MyBase.Columns("Bild02")
            Me.columnBild03 = MyBase.Columns("Bild03")
            Me.columnGR19 = MyBase.Columns("GR19")
            Me.columnLfzID = MyBase.Columns("LfzID")
            Me.columnLfzText = MyBase.Columns("LfzText")
            Me.columnLfzKW = MyBase.Columns("LfzKW")
            Me.columnME19 = MyBase.Columns("ME19")
            Me.columnPR01 = MyBase.Columns("PR01")
            Me.columnPR02 = MyBase.Columns("PR02")
            Me.columnPR03 = MyBase.Columns("PR03")
            Me.columnPR04 = MyBase.Columns("PR04")
            Me.columnPR05 = MyBase.Columns("PR05")
            Me.columnPR06 = MyBase.Columns("PR06")
            Me.columnPR07 = MyBase.Columns("PR07")
            Me.columnPR08 = MyBase.Columns("PR08")
            Me.columnPR09 = MyBase.Columns("PR09")
            Me.columnPR10 = MyBase.Columns("PR10")
            Me.columnPR11 = MyBase.Columns("PR11")
            Me.columnPR12 = MyBase.Columns("PR12")
            Me.columnPR13 = MyBase.Columns("PR13")
            Me.columnPR14 = MyBase.Columns("PR14")
            Me.columnPR15 = MyBase.Columns("PR15")
            Me.columnPR16 = MyBase.Columns("PR16")
            Me.columnPR17 = MyBase.Columns("PR17")
            Me.columnPR18 = MyBase.Columns("PR18")
            Me.columnPR19 = MyBase.Columns("PR19")
            Me.columnTotalCount = MyBase.Columns("TotalCount")
            Me.columnTotalEKWert = MyBase.Columns("TotalEKWert")
            Me.columnTotalVKWert = MyBase.Columns("TotalVKWert")
            Me.columnVK01 = MyBase.Columns("VK01")
            Me.columnVK02 = MyBase.Columns("VK02")
            Me.columnVK03 = MyBase.Columns("VK03")
            Me.columnVK04 = MyBase.Columns("VK04")
            Me.columnVK05 = MyBase.Columns("VK05")
            Me.columnVK06 = MyBase.Columns("VK06")
            Me.columnVK07 = MyBase.Columns("VK07")
            Me.columnVK08 = MyBase.Columns("VK08")
            Me.columnVK09 = MyBase.Columns("VK09")
            Me.columnVK10 = MyBase.Columns("VK10")
            Me.columnVK11 = MyBase.Columns("VK11")
            Me.columnVK12 = MyBase.Columns("VK12")
            Me.columnVK13 = MyBase.Columns("VK13")
            Me.columnVK14 = MyBase.Columns("VK14")
            Me.columnVK15 = MyBase.Columns("VK15")
            Me.columnVK16 = MyBase.Columns("VK16")
            Me.columnVK17 = MyBase.Columns("VK17")
            Me.columnVK18 = MyBase.Columns("VK18")
            Me.columnVK19 = MyBase.Columns("VK19")
            Me.columnRabatt1Type = MyBase.Columns("Rabatt1Type")
            Me.columnRabatt1Text = MyBase.Columns("Rabatt1Text")
            Me.columnRabatt1Value = MyBase.Columns("Rabatt1Value")
            Me.columnRabatt2Type = MyBase.Columns("Rabatt2Type")
            Me.columnRabatt2Text = MyBase.Columns("Rabatt2Text")
            Me.columnRabatt2Value = MyBase.Columns("Rabatt2Value")
            Me.columnRabatt3Type = MyBase.Columns("Rabatt3Type")
            Me.columnRabatt3Text = MyBase.Columns("Rabatt3Text")
            Me.columnRabatt3Value = MyBase.Columns("Rabatt3Value")
            Me.columnRabatt4Type = MyBase.Columns("Rabatt4Type")
            Me.columnRabatt4Text = MyBase.Columns("Rabatt4Text")
            Me.columnRabatt4Value = MyBase.Columns("Rabatt4Value")
            Me.columnRabatt5Type = MyBase.Columns("Rabatt5Type")
            Me.columnRabatt5Text = MyBase.Columns("Rabatt5Text")
            Me.columnRabatt5Value = MyBase.Columns("Rabatt5Value")
        End Sub
        
    End Class
    
End Class
