Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftraegeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DataSetConfirmAuftraege = New DataSetConfirmAuftraege()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "AuftraegeDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class AuftragspositionenDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnAuftragspositionID As Global.System.Data.DataColumn
        
        Private columnAuftragsID As Global.System.Data.DataColumn
        
        Private columnArtikel As Global.System.Data.DataColumn
        
        Private columnArtikelgruppe As Global.System.Data.DataColumn
        
        Private columnProduktbereichID As Global.System.Data.DataColumn
        
        Private columnProduktbereichText As Global.System.Data.DataColumn
        
        Private columnBezeichnung1 As Global.System.Data.DataColumn
        
        Private columnBezeichnung2 As Global.System.Data.DataColumn
        
        Private columnBezeichnung3 As Global.System.Data.DataColumn
        
        Private columnBezeichnung4 As Global.System.Data.DataColumn
        
        Private columnFarbnummer As Global.System.Data.DataColumn
        
        Private columnFarbe As Global.System.Data.DataColumn
        
        Private columnEinheit As Global.System.Data.DataColumn
        
        Private columnBild As Global.System.Data.DataColumn
        
        Private columnEKPreis As Global.System.Data.DataColumn
        
        Private columnVKPreis As Global.System.Data.DataColumn
        
        Private columnArtikelbemerkung As Global.System.Data.DataColumn
        
        Private columnGR01 As Global.System.Data.DataColumn
        
        Private columnGR02 As Global.System.Data.DataColumn
        
        Private columnGR03 As Global.System.Data.DataColumn
        
        Private columnGR04 As Global.System.Data.DataColumn
        
        Private columnGR05 As Global.System.Data.DataColumn
        
        Private columnGR06 As Global.System.Data.DataColumn
        
        Private columnGR07 As Global.System.Data.DataColumn
        
        Private columnGR08 As Global.System.Data.DataColumn
        
        Private columnGR09 As Global.System.Data.DataColumn
        
        Private columnGR10 As Global.System.Data.DataColumn
        
        Private columnGR11 As Global.System.Data.DataColumn
        
        Private columnGR12 As Global.System.Data.DataColumn
        
        Private columnGR13 As Global.System.Data.DataColumn
        
        Private columnGR14 As Global.System.Data.DataColumn
        
        Private columnGR15 As Global.System.Data.DataColumn
        
        Private columnGR16 As Global.System.Data.DataColumn
        
        Private columnGR17 As Global.System.Data.DataColumn
        
        Private columnGR18 As Global.System.Data.DataColumn
        
        Private columnSollLfzAb As Global.System.Data.DataColumn
        
        Private columnSollLfzBis As Global.System.Data.DataColumn
        
        Private columnLfzAb As Global.System.Data.DataColumn
        
        Private columnLfzBis As Global.System.Data.DataColumn
        
        Private columnKundenartikel As Global.System.Data.DataColumn
        
        Private columnPositionsbemerkung As Global.System.Data.DataColumn
        
        Private columnAuftragspositionText01 As Global.System.Data.DataColumn
        
        Private columnAuftragspositionText02 As Global.System.Data.DataColumn
        
        Private columnAuftragspositionText03 As Global.System.Data.DataColumn
        
        Private columnAuftragspositionText04 As Global.System.Data.DataColumn
        
        Private columnAuftragspositionText05 As Global.System.Data.DataColumn
        
        Private columnTerminAusVerfuegbarkeit As Global.System.Data.DataColumn
        
        Private columnSortiment As Global.System.Data.DataColumn
        
        Private columnAnzahlSortimente As Global.System.Data.DataColumn
        
        Private columnME01 As Global.System.Data.DataColumn
        
        Private columnME02 As Global.System.Data.DataColumn
        
        Private columnME03 As Global.System.Data.DataColumn
        
        Private columnME04 As Global.System.Data.DataColumn
        
        Private columnME05 As Global.System.Data.DataColumn
        
        Private columnME06 As Global.System.Data.DataColumn
        
        Private columnME07 As Global.System.Data.DataColumn
        
        Private columnME08 As Global.System.Data.DataColumn
        
        Private columnME09 As Global.System.Data.DataColumn
        
        Private columnME10 As Global.System.Data.DataColumn
        
        Private columnME11 As Global.System.Data.DataColumn
        
        Private columnME12 As Global.System.Data.DataColumn
        
        Private columnME13 As Global.System.Data.DataColumn
        
        Private columnME14 As Global.System.Data.DataColumn
        
        Private columnME15 As Global.System.Data.DataColumn
        
        Private columnME16 As Global.System.Data.DataColumn
        
        Private columnME17 As Global.System.Data.DataColumn
        
        Private columnME18 As Global.System.Data.DataColumn
        
        Private columnLagerID As Global.System.Data.DataColumn
        
        Private columnLagerText As Global.System.Data.DataColumn
        
        Private columnBild02 As Global.System.Data.DataColumn
        
        Private columnBild03 As Global.System.Data.DataColumn
        
        Private columnGR19 As Global.System.Data.DataColumn
        
        Private columnLfzID As Global.System.Data.DataColumn
        
        Private columnLfzText As Global.System.Data.DataColumn
        
        Private columnLfzKW As Global.System.Data.DataColumn
        
        Private columnME19 As Global.System.Data.DataColumn
        
        Private columnPR01 As Global.System.Data.DataColumn
        
        Private columnPR02 As Global.System.Data.DataColumn
        
        Private columnPR03 As Global.System.Data.DataColumn
        
        Private columnPR04 As Global.System.Data.DataColumn
        
        Private columnPR05 As Global.System.Data.DataColumn
        
        Private columnPR06 As Global.System.Data.DataColumn
        
        Private columnPR07 As Global.System.Data.DataColumn
        
        Private columnPR08 As Global.System.Data.DataColumn
        
        Private columnPR09 As Global.System.Data.DataColumn
        
        Private columnPR10 As Global.System.Data.DataColumn
        
        Private columnPR11 As Global.System.Data.DataColumn
        
        Private columnPR12 As Global.System.Data.DataColumn
        
        Private columnPR13 As Global.System.Data.DataColumn
        
        Private columnPR14 As Global.System.Data.DataColumn
        
        Private columnPR15 As Global.System.Data.DataColumn
        
        Private columnPR16 As Global.System.Data.DataColumn
        
        Private columnPR17 As Global.System.Data.DataColumn
        
        Private columnPR18 As Global.System.Data.DataColumn
        
        Private columnPR19 As Global.System.Data.DataColumn
        
        Private columnTotalCount As Global.System.Data.DataColumn
        
        Private columnTotalEKWert As Global.System.Data.DataColumn
        
        Private columnTotalVKWert As Global.System.Data.DataColumn
        
        Private columnVK01 As Global.System.Data.DataColumn
        
        Private columnVK02 As Global.System.Data.DataColumn
        
        Private columnVK03 As Global.System.Data.DataColumn
        
        Private columnVK04 As Global.System.Data.DataColumn
        
        Private columnVK05 As Global.System.Data.DataColumn
        
        Private columnVK06 As Global.System.Data.DataColumn
        
        Private columnVK07 As Global.System.Data.DataColumn
        
        Private columnVK08 As Global.System.Data.DataColumn
        
        Private columnVK09 As Global.System.Data.DataColumn
        
        Private columnVK10 As Global.System.Data.DataColumn
        
        Private columnVK11 As Global.System.Data.DataColumn
        
        Private columnVK12 As Global.System.Data.DataColumn
        
        Private columnVK13 As Global.System.Data.DataColumn
        
        Private columnVK14 As Global.System.Data.DataColumn
        
        Private columnVK15 As Global.System.Data.DataColumn
        
        Private columnVK16 As Global.System.Data.DataColumn
        
        Private columnVK17 As Global.System.Data.DataColumn
        
        Private columnVK18 As Global.System.Data.DataColumn
        
        Private columnVK19 As Global.System.Data.DataColumn
        
        Private columnRabatt1Type As Global.System.Data.DataColumn
        
        Private columnRabatt1Text As Global.System.Data.DataColumn
        
        Private columnRabatt1Value As Global.System.Data.DataColumn
        
        Private columnRabatt2Type As Global.System.Data.DataColumn
        
        Private columnRabatt2Text As Global.System.Data.DataColumn
        
        Private columnRabatt2Value As Global.System.Data.DataColumn
        
        Private columnRabatt3Type As Global.System.Data.DataColumn
        
        Private columnRabatt3Text As Global.System.Data.DataColumn
        
        Private columnRabatt3Value As Global.System.Data.DataColumn
        
        Private columnRabatt4Type As Global.System.Data.DataColumn
        
        Private columnRabatt4Text As Global.System.Data.DataColumn
        
        Private columnRabatt4Value As Global.System.Data.DataColumn
        
        Private columnRabatt5Type As Global.System.Data.DataColumn
        
        Private columnRabatt5Text As Global.System.Data.DataColumn
        
        Private columnRabatt5Value As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            Me.New(False)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal withExpressions As Boolean)
            MyBase.New
            Me.TableName = "Auftragspositionen"
            Me.BeginInit
            Me.InitClass
            If withExpressions Then
                Me.InitExpressions
            End If
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragspositionIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragspositionID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ArtikelColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnArtikel
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ArtikelgruppeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnArtikelgruppe
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ProduktbereichIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProduktbereichID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ProduktbereichTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProduktbereichText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Bezeichnung1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBezeichnung1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Bezeichnung2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBezeichnung2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Bezeichnung3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBezeichnung3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Bezeichnung4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBezeichnung4
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FarbnummerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFarbnummer
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FarbeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFarbe
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property EinheitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEinheit
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BildColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBild
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property EKPreisColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEKPreis
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VKPreisColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVKPreis
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ArtikelbemerkungColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnArtikelbemerkung
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR01Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR01
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR02Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR03Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR03
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR04Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR04
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR05Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR05
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR06Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR06
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR07Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR07
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR08Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR08
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR09Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR09
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR10
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR11Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR11
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR12Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR12
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR13Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR13
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR14Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR14
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR15Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR15
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR16
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR17Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR17
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR18Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR18
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SollLfzAbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSollLfzAb
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SollLfzBisColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSollLfzBis
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LfzAbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLfzAb
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LfzBisColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLfzBis
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundenartikelColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundenartikel
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PositionsbemerkungColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPositionsbemerkung
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragspositionText01Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragspositionText01
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragspositionText02Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragspositionText02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragspositionText03Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragspositionText03
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragspositionText04Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragspositionText04
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragspositionText05Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragspositionText05
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TerminAusVerfuegbarkeitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTerminAusVerfuegbarkeit
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SortimentColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSortiment
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AnzahlSortimenteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAnzahlSortimente
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME01Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME01
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME02Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME03Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME03
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME04Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME04
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME05Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME05
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME06Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME06
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME07Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME07
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME08Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME08
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME09Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME09
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME10
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME11Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME11
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME12Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME12
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME13Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME13
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME14Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME14
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME15Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME15
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME16
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME17Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME17
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME18Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME18
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LagerIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLagerID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LagerTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLagerText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Bild02Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBild02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Bild03Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnBild03
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property GR19Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnGR19
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LfzIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLfzID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LfzTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLfzText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property LfzKWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLfzKW
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ME19Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnME19
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR01Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR01
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR02Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR03Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR03
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR04Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR04
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR05Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR05
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR06Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR06
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR07Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR07
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR08Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR08
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR09Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR09
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR10
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR11Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR11
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR12Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR12
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR13Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR13
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR14Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR14
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR15Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR15
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR16
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR17Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR17
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR18Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR18
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property PR19Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPR19
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TotalCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TotalEKWertColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalEKWert
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TotalVKWertColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalVKWert
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK01Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK01
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK02Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK03Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK03
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK04Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK04
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK05Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK05
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK06Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK06
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK07Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK07
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK08Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK08
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK09Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK09
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK10
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK11Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK11
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK12Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK12
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK13Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK13
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VK14Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnVK14
            End Get
        End Property
        
        Public Event AuftragspositionenRowChanging As AuftragspositionenRowChangeEventHandler
        
        Public Event AuftragspositionenRowChanged As AuftragspositionenRowChangeEventHandler
        
        Public Event AuftragspositionenRowDeleting As AuftragspositionenRowChangeEventHandler
        
        Public Event AuftragspositionenRowDeleted As AuftragspositionenRowChangeEventHandler
        
    End Class
    
End Class
