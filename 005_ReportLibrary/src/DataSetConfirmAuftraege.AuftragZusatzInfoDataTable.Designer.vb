Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AuftragZusatzInfoDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnAuftragsID As Global.System.Data.DataColumn
        
        Private columnSelectedVertreterID As Global.System.Data.DataColumn
        
        Private columnSelectedVertreterName As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "AuftragZusatzInfo"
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
        Public ReadOnly Property SelectedVertreterIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSelectedVertreterID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SelectedVertreterNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSelectedVertreterName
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As AuftragZusatzInfoRow
            Get
                Return CType(Me.Rows(index),AuftragZusatzInfoRow)
            End Get
        End Property
        
        Public Event AuftragZusatzInfoRowChanging As AuftragZusatzInfoRowChangeEventHandler
        
        Public Event AuftragZusatzInfoRowChanged As AuftragZusatzInfoRowChangeEventHandler
        
        Public Event AuftragZusatzInfoRowDeleting As AuftragZusatzInfoRowChangeEventHandler
        
        Public Event AuftragZusatzInfoRowDeleted As AuftragZusatzInfoRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddAuftragZusatzInfoRow(ByVal row As AuftragZusatzInfoRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddAuftragZusatzInfoRow(ByVal AuftragsID As String, ByVal SelectedVertreterID As String, ByVal SelectedVertreterName As String) As AuftragZusatzInfoRow
            Dim rowAuftragZusatzInfoRow As AuftragZusatzInfoRow = CType(Me.NewRow,AuftragZusatzInfoRow)
            Dim columnValuesArray() As Object = New Object() {AuftragsID, SelectedVertreterID, SelectedVertreterName}
            rowAuftragZusatzInfoRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowAuftragZusatzInfoRow)
            Return rowAuftragZusatzInfoRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As AuftragZusatzInfoDataTable = CType(MyBase.Clone,AuftragZusatzInfoDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New AuftragZusatzInfoDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnAuftragsID = MyBase.Columns("AuftragsID")
            Me.columnSelectedVertreterID = MyBase.Columns("SelectedVertreterID")
            Me.columnSelectedVertreterName = MyBase.Columns("SelectedVertreterName")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnAuftragsID = New Global.System.Data.DataColumn("AuftragsID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAuftragsID)
            Me.columnSelectedVertreterID = New Global.System.Data.DataColumn("SelectedVertreterID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSelectedVertreterID)
            Me.columnSelectedVertreterName = New Global.System.Data.DataColumn("SelectedVertreterName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSelectedVertreterName)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewAuftragZusatzInfoRow() As AuftragZusatzInfoRow
            Return CType(Me.NewRow,AuftragZusatzInfoRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New AuftragZusatzInfoRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(AuftragZusatzInfoRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent AuftragZusatzInfoRowChanged(Me, New AuftragZusatzInfoRowChangeEvent(CType(e.Row,AuftragZusatzInfoRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent AuftragZusatzInfoRowChanging(Me, New AuftragZusatzInfoRowChangeEvent(CType(e.Row,AuftragZusatzInfoRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent AuftragZusatzInfoRowDeleted(Me, New AuftragZusatzInfoRowChangeEvent(CType(e.Row,AuftragZusatzInfoRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent AuftragZusatzInfoRowDeleting(Me, New AuftragZusatzInfoRowChangeEvent(CType(e.Row,AuftragZusatzInfoRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveAuftragZusatzInfoRow(ByVal row As AuftragZusatzInfoRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As DataSetConfirmAuftraege = New DataSetConfirmAuftraege
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "AuftragZusatzInfoDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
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
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class AuftraegeRow
        Inherits Global.System.Data.DataRow
        
        Private tableAuftraege As AuftraegeDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAuftraege = CType(Me.Table,AuftraegeDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsID() As Integer
            Get
                Return CType(Me(Me.tableAuftraege.AuftragsIDColumn),Integer)
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MandantID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.MandantIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MandantID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.MandantIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MandantText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.MandantTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MandantText' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.MandantTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BenutzerID() As Integer
            Get
                Return CType(Me(Me.tableAuftraege.BenutzerIDColumn),Integer)
            End Get
            Set
                Me(Me.tableAuftraege.BenutzerIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BenutzerVollName() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.BenutzerVollNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BenutzerVollName' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.BenutzerVollNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VertreterID() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.VertreterIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VertreterID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.VertreterIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VertreterVollName() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.VertreterVollNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VertreterVollName' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.VertreterVollNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Auftragsdatum() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragsdatumColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Auftragsdatum' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsdatumColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsartID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragsartIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragsartID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsartIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsartText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragsartTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragsartText' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsartTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragLagerID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragLagerIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragLagerID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragLagerIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragLagerText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragLagerTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragLagerText' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragLagerTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Saison() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.SaisonColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Saison' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.SaisonColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Kundenauftrag() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundenauftragColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Kundenauftrag' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundenauftragColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Valuta() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.ValutaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Valuta' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.ValutaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TerminAb() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.TerminAbColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TerminAb' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.TerminAbColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TerminBis() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.TerminBisColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TerminBis' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.TerminBisColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property NichtLiefernVor() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.NichtLiefernVorColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NichtLiefernVor' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.NichtLiefernVorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Signatur() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.SignaturColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Signatur' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.SignaturColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Provision() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.ProvisionColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Provision' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.ProvisionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VersandartID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.VersandartIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VersandartID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.VersandartIDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
