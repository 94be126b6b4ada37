Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftragspositionenRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR08Null()
            Me(Me.tableAuftragspositionen.PR08Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR09Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR09Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR09Null()
            Me(Me.tableAuftragspositionen.PR09Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR10Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR10Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR10Null()
            Me(Me.tableAuftragspositionen.PR10Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR11Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR11Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR11Null()
            Me(Me.tableAuftragspositionen.PR11Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR12Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR12Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR12Null()
            Me(Me.tableAuftragspositionen.PR12Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR13Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR13Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR13Null()
            Me(Me.tableAuftragspositionen.PR13Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR14Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR14Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR14Null()
            Me(Me.tableAuftragspositionen.PR14Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR15Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR15Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR15Null()
            Me(Me.tableAuftragspositionen.PR15Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR16Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR16Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR16Null()
            Me(Me.tableAuftragspositionen.PR16Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR17Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR17Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR17Null()
            Me(Me.tableAuftragspositionen.PR17Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR18Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR18Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR18Null()
            Me(Me.tableAuftragspositionen.PR18Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR19Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR19Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR19Null()
            Me(Me.tableAuftragspositionen.PR19Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalCountNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.TotalCountColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalCountNull()
            Me(Me.tableAuftragspositionen.TotalCountColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalEKWertNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.TotalEKWertColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalEKWertNull()
            Me(Me.tableAuftragspositionen.TotalEKWertColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTotalVKWertNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.TotalVKWertColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTotalVKWertNull()
            Me(Me.tableAuftragspositionen.TotalVKWertColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK01Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK01Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK01Null()
            Me(Me.tableAuftragspositionen.VK01Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK02Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK02Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK02Null()
            Me(Me.tableAuftragspositionen.VK02Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK03Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK03Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK03Null()
            Me(Me.tableAuftragspositionen.VK03Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK04Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK04Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK04Null()
            Me(Me.tableAuftragspositionen.VK04Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK05Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK05Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK05Null()
            Me(Me.tableAuftragspositionen.VK05Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK06Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK06Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK06Null()
            Me(Me.tableAuftragspositionen.VK06Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK07Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK07Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK07Null()
            Me(Me.tableAuftragspositionen.VK07Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK08Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK08Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK08Null()
            Me(Me.tableAuftragspositionen.VK08Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK09Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK09Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK09Null()
            Me(Me.tableAuftragspositionen.VK09Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK10Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK10Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK10Null()
            Me(Me.tableAuftragspositionen.VK10Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK11Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK11Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK11Null()
            Me(Me.tableAuftragspositionen.VK11Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK12Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK12Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK12Null()
            Me(Me.tableAuftragspositionen.VK12Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK13Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK13Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK13Null()
            Me(Me.tableAuftragspositionen.VK13Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK14Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK14Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK14Null()
            Me(Me.tableAuftragspositionen.VK14Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK15Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK15Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK15Null()
            Me(Me.tableAuftragspositionen.VK15Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK16Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK16Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK16Null()
            Me(Me.tableAuftragspositionen.VK16Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK17Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK17Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK17Null()
            Me(Me.tableAuftragspositionen.VK17Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK18Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK18Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK18Null()
            Me(Me.tableAuftragspositionen.VK18Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVK19Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VK19Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVK19Null()
            Me(Me.tableAuftragspositionen.VK19Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt1TypeNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt1TypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt1TypeNull()
            Me(Me.tableAuftragspositionen.Rabatt1TypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt1TextNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt1TextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt1TextNull()
            Me(Me.tableAuftragspositionen.Rabatt1TextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt1ValueNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt1ValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt1ValueNull()
            Me(Me.tableAuftragspositionen.Rabatt1ValueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt2TypeNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt2TypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt2TypeNull()
            Me(Me.tableAuftragspositionen.Rabatt2TypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt2TextNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt2TextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt2TextNull()
            Me(Me.tableAuftragspositionen.Rabatt2TextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt2ValueNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt2ValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt2ValueNull()
            Me(Me.tableAuftragspositionen.Rabatt2ValueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt3TypeNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt3TypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt3TypeNull()
            Me(Me.tableAuftragspositionen.Rabatt3TypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt3TextNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt3TextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt3TextNull()
            Me(Me.tableAuftragspositionen.Rabatt3TextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt3ValueNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt3ValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt3ValueNull()
            Me(Me.tableAuftragspositionen.Rabatt3ValueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt4TypeNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt4TypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt4TypeNull()
            Me(Me.tableAuftragspositionen.Rabatt4TypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt4TextNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt4TextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt4TextNull()
            Me(Me.tableAuftragspositionen.Rabatt4TextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt4ValueNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt4ValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt4ValueNull()
            Me(Me.tableAuftragspositionen.Rabatt4ValueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt5TypeNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt5TypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt5TypeNull()
            Me(Me.tableAuftragspositionen.Rabatt5TypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt5TextNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt5TextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt5TextNull()
            Me(Me.tableAuftragspositionen.Rabatt5TextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabatt5ValueNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Rabatt5ValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabatt5ValueNull()
            Me(Me.tableAuftragspositionen.Rabatt5ValueColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AuftragZusatzInfoRow
        Inherits Global.System.Data.DataRow
        
        Private tableAuftragZusatzInfo As AuftragZusatzInfoDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAuftragZusatzInfo = CType(Me.Table,AuftragZusatzInfoDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsID() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragZusatzInfo.AuftragsIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragsID' in table 'AuftragZusatzInfo' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragZusatzInfo.AuftragsIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SelectedVertreterID() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragZusatzInfo.SelectedVertreterIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SelectedVertreterID' in table 'AuftragZusatzInfo' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragZusatzInfo.SelectedVertreterIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SelectedVertreterName() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragZusatzInfo.SelectedVertreterNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SelectedVertreterName' in table 'AuftragZusatzInfo' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragZusatzInfo.SelectedVertreterNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftragZusatzInfo.AuftragsIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsIDNull()
            Me(Me.tableAuftragZusatzInfo.AuftragsIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSelectedVertreterIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftragZusatzInfo.SelectedVertreterIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSelectedVertreterIDNull()
            Me(Me.tableAuftragZusatzInfo.SelectedVertreterIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSelectedVertreterNameNull() As Boolean
            Return Me.IsNull(Me.tableAuftragZusatzInfo.SelectedVertreterNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSelectedVertreterNameNull()
            Me(Me.tableAuftragZusatzInfo.SelectedVertreterNameColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AuftraegeRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As AuftraegeRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As AuftraegeRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As AuftraegeRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AuftragspositionenRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As AuftragspositionenRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As AuftragspositionenRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As AuftragspositionenRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class AuftragZusatzInfoRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As AuftragZusatzInfoRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As AuftragZusatzInfoRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As AuftragZusatzInfoRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    Public Delegate Sub AuftragspositionenRowChangeEventHandler(ByVal sender As Object, ByVal e As AuftragspositionenRowChangeEvent)
    
    Public Delegate Sub AuftragZusatzInfoRowChangeEventHandler(ByVal sender As Object, ByVal e As AuftragZusatzInfoRowChangeEvent)
    
    Public Delegate Sub AuftraegeRowChangeEventHandler(ByVal sender As Object, ByVal e As AuftraegeRowChangeEvent)
End Class
