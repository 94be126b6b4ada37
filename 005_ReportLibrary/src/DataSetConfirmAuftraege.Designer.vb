Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
 Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("DataSetConfirmAuftraege"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Private tableAuftraege As AuftraegeDataTable
    
    Private tableAuftragspositionen As AuftragspositionenDataTable
    
    Private tableAuftragZusatzInfo As AuftragZusatzInfoDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
        Me.InitExpressions
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.ExcludeSchema) Then
                Me.InitExpressions
            End If
            Return
        End If
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("Auftraege")) Is Nothing) Then
                MyBase.Tables.Add(New AuftraegeDataTable(ds.Tables("Auftraege")))
            End If
            If (Not (ds.Tables("Auftragspositionen")) Is Nothing) Then
                MyBase.Tables.Add(New AuftragspositionenDataTable(ds.Tables("Auftragspositionen")))
            End If
            If (Not (ds.Tables("AuftragZusatzInfo")) Is Nothing) Then
                MyBase.Tables.Add(New AuftragZusatzInfoDataTable(ds.Tables("AuftragZusatzInfo")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            Me.InitExpressions
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Auftraege() As AuftraegeDataTable
        Get
            Return Me.tableAuftraege
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property Auftragspositionen() As AuftragspositionenDataTable
        Get
            Return Me.tableAuftragspositionen
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property AuftragZusatzInfo() As AuftragZusatzInfoDataTable
        Get
            Return Me.tableAuftragZusatzInfo
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As DataSetConfirmAuftraege = CType(MyBase.Clone,DataSetConfirmAuftraege)
        cln.InitVars
        cln.InitExpressions
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("Auftraege")) Is Nothing) Then
                MyBase.Tables.Add(New AuftraegeDataTable(ds.Tables("Auftraege")))
            End If
            If (Not (ds.Tables("Auftragspositionen")) Is Nothing) Then
                MyBase.Tables.Add(New AuftragspositionenDataTable(ds.Tables("Auftragspositionen")))
            End If
            If (Not (ds.Tables("AuftragZusatzInfo")) Is Nothing) Then
                MyBase.Tables.Add(New AuftragZusatzInfoDataTable(ds.Tables("AuftragZusatzInfo")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableAuftraege = CType(MyBase.Tables("Auftraege"),AuftraegeDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAuftraege) Is Nothing) Then
                Me.tableAuftraege.InitVars
            End If
        End If
        Me.tableAuftragspositionen = CType(MyBase.Tables("Auftragspositionen"),AuftragspositionenDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAuftragspositionen) Is Nothing) Then
                Me.tableAuftragspositionen.InitVars
            End If
        End If
        Me.tableAuftragZusatzInfo = CType(MyBase.Tables("AuftragZusatzInfo"),AuftragZusatzInfoDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAuftragZusatzInfo) Is Nothing) Then
                Me.tableAuftragZusatzInfo.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DataSetConfirmAuftraege"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DataSetConfirmAuftraege.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableAuftraege = New AuftraegeDataTable()
        MyBase.Tables.Add(Me.tableAuftraege)
        Me.tableAuftragspositionen = New AuftragspositionenDataTable(false)
        MyBase.Tables.Add(Me.tableAuftragspositionen)
        Me.tableAuftragZusatzInfo = New AuftragZusatzInfoDataTable()
        MyBase.Tables.Add(Me.tableAuftragZusatzInfo)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAuftraege() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAuftragspositionen() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAuftragZusatzInfo() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DataSetConfirmAuftraege = New DataSetConfirmAuftraege()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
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
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitExpressions()
        Me.Auftragspositionen.TotalCountColumn.Expression = "(ME01+ME02+ME03+ME04+ME05+ME06+ME07+ME08+ME09+ME10+ME11+ME12+ME13+ME14+ME15+ME" & _
            "16+ME17+ME18+ME19)*AnzahlSortimente"
        Me.Auftragspositionen.TotalEKWertColumn.Expression = "((ME01*PR01+ME02*PR02+ME03*PR03+ME04*PR04+ME05*PR05+ME06*PR06+ME07*PR07+ME08*PR08+M" & _
            "E09*PR09+ME10*PR10+ME11*PR11+ME12*PR12+ME13*PR13+ME14*PR14+ME15*PR15+ME16*PR16+" & _
            "ME17*PR17+ME18*PR18+ME19*PR19)*AnzahlSortimente)+(((ME01+ME02+ME03+ME04+ME05+ME" & _
            "06+ME07+ME08+ME09+ME10+ME11+ME12+ME13+ME14+ME15+ME16+ME17+ME18+ME19)*AnzahlSortimen" & _
            "te)*EKPreis)"
        Me.Auftragspositionen.TotalVKWertColumn.Expression = "(ME01+ME02+ME03+ME04+ME05+ME06+ME07+ME08+ME09+ME10+ME11+ME12+ME13+ME14+ME15+ME16+ME" & _
            "17+ME18+ME19)*AnzahlSortimente*VKPreis"
    End Sub
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0"),  _
     Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class AuftraegeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnAuftragsID As Global.System.Data.DataColumn
        
        Private columnMandantID As Global.System.Data.DataColumn
        
        Private columnMandantText As Global.System.Data.DataColumn
        
        Private columnBenutzerID As Global.System.Data.DataColumn
        
        Private columnBenutzerVollName As Global.System.Data.DataColumn
        
        Private columnVertreterID As Global.System.Data.DataColumn
        
        Private columnVertreterVollName As Global.System.Data.DataColumn
        
        Private columnAuftragsdatum As Global.System.Data.DataColumn
        
        Private columnAuftragsartID As Global.System.Data.DataColumn
        
        Private columnAuftragsartText As Global.System.Data.DataColumn
        
        Private columnAuftragLagerID As Global.System.Data.DataColumn
        
        Private columnAuftragLagerText As Global.System.Data.DataColumn
        
        Private columnSaison As Global.System.Data.DataColumn
        
        Private columnKundenauftrag As Global.System.Data.DataColumn
        
        Private columnValuta As Global.System.Data.DataColumn
        
        Private columnTerminAb As Global.System.Data.DataColumn
        
        Private columnTerminBis As Global.System.Data.DataColumn
        
        Private columnNichtLiefernVor As Global.System.Data.DataColumn
        
        Private columnSignatur As Global.System.Data.DataColumn
        
        Private columnProvision As Global.System.Data.DataColumn
        
        Private columnVersandartID As Global.System.Data.DataColumn
        
        Private columnVersandartText As Global.System.Data.DataColumn
        
        Private columnBemerkung As Global.System.Data.DataColumn
        
        Private columnAuftragsText01 As Global.System.Data.DataColumn
        
        Private columnAuftragsText02 As Global.System.Data.DataColumn
        
        Private columnAuftragsText03 As Global.System.Data.DataColumn
        
        Private columnAuftragsText04 As Global.System.Data.DataColumn
        
        Private columnAuftragsText05 As Global.System.Data.DataColumn
        
        Private columnStatusID As Global.System.Data.DataColumn
        
        Private columnStatusText As Global.System.Data.DataColumn
        
        Private columnProduktbereichID As Global.System.Data.DataColumn
        
        Private columnProduktbereichText As Global.System.Data.DataColumn
        
        Private columnKundenID As Global.System.Data.DataColumn
        
        Private columnKundePreisliste As Global.System.Data.DataColumn
        
        Private columnKundeWaehrung As Global.System.Data.DataColumn
        
        Private columnKundeRabatt As Global.System.Data.DataColumn
        
        Private columnKundeName1 As Global.System.Data.DataColumn
        
        Private columnKundeName2 As Global.System.Data.DataColumn
        
        Private columnKundeName3 As Global.System.Data.DataColumn
        
        Private columnKundeStrasse As Global.System.Data.DataColumn
        
        Private columnKundePLZ As Global.System.Data.DataColumn
        
        Private columnKundeOrt As Global.System.Data.DataColumn
        
        Private columnKundeLaendercode As Global.System.Data.DataColumn
        
        Private columnKundeLand As Global.System.Data.DataColumn
        
        Private columnKundeTelefon As Global.System.Data.DataColumn
        
        Private columnKundeMobil As Global.System.Data.DataColumn
        
        Private columnKundeTelefax As Global.System.Data.DataColumn
        
        Private columnKundeEmail As Global.System.Data.DataColumn
        
        Private columnKundeUstID As Global.System.Data.DataColumn
        
        Private columnKundeZahlungsbedingung1 As Global.System.Data.DataColumn
        
        Private columnKundeZahlungsbedingung2 As Global.System.Data.DataColumn
        
        Private columnKundeZahlungsbedingung3 As Global.System.Data.DataColumn
        
        Private columnKundeBemerkung As Global.System.Data.DataColumn
        
        Private columnRechnungName1 As Global.System.Data.DataColumn
        
        Private columnRechnungName2 As Global.System.Data.DataColumn
        
        Private columnRechnungStrasse As Global.System.Data.DataColumn
        
        Private columnRechnungPLZ As Global.System.Data.DataColumn
        
        Private columnRechnungOrt As Global.System.Data.DataColumn
        
        Private columnRechnungLand As Global.System.Data.DataColumn
        
        Private columnRechnungBemerkung As Global.System.Data.DataColumn
        
        Private columnLieferName1 As Global.System.Data.DataColumn
        
        Private columnLieferName2 As Global.System.Data.DataColumn
        
        Private columnLieferStrasse As Global.System.Data.DataColumn
        
        Private columnLieferPLZ As Global.System.Data.DataColumn
        
        Private columnLieferOrt As Global.System.Data.DataColumn
        
        Private columnLieferLand As Global.System.Data.DataColumn
        
        Private columnLieferBemerkung As Global.System.Data.DataColumn
        
        Private columnRabatt As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Auftraege"
            Me.BeginInit
            Me.InitClass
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
        Public ReadOnly Property AuftragsIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MandantIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMandantID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property MandantTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMandantText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BenutzerIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBenutzerID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BenutzerVollNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBenutzerVollName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VertreterIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVertreterID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VertreterVollNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVertreterVollName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsdatumColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsdatum
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsartIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsartID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsartTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsartText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragLagerIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragLagerID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragLagerTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragLagerText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SaisonColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSaison
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundenauftragColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundenauftrag
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ValutaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValuta
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TerminAbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTerminAb
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TerminBisColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTerminBis
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property NichtLiefernVorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNichtLiefernVor
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SignaturColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSignatur
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ProvisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProvision
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VersandartIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVersandartID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property VersandartTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVersandartText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BemerkungColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBemerkung
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsText01Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsText01
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsText02Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsText02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsText03Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsText03
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsText04Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsText04
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property AuftragsText05Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnAuftragsText05
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property StatusIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property StatusTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStatusText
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
        Public ReadOnly Property KundenIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundenID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundePreislisteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundePreisliste
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeWaehrungColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeWaehrung
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeRabattColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeRabatt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeName1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeName1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeName2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeName2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeName3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeName3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeStrasseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeStrasse
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundePLZColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundePLZ
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeOrtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeOrt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeLaendercodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeLaendercode
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeLandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeLand
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeTelefonColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeTelefon
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeMobilColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeMobil
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeTelefaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeTelefax
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeEmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeEmail
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeUstIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeUstID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeZahlungsbedingung1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeZahlungsbedingung1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeZahlungsbedingung2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeZahlungsbedingung2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeZahlungsbedingung3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeZahlungsbedingung3
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property KundeBemerkungColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKundeBemerkung
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RechnungName1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnRechnungName1
            End Get
        End Property
        
        Public Event AuftraegeRowChanging As AuftraegeRowChangeEventHandler
        
        Public Event AuftraegeRowChanged As AuftraegeRowChangeEventHandler
        
        Public Event AuftraegeRowDeleting As AuftraegeRowChangeEventHandler
        
        Public Event AuftraegeRowDeleted As AuftraegeRowChangeEventHandler
        
    End Class
    
End Class
