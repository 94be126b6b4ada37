Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftragspositionenRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR16() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR16Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR16' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR17() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR17Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR17' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR17Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR18() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR18Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR18' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR18Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR19() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR19Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR19' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR19Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TotalCount() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.TotalCountColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotalCount' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.TotalCountColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TotalEKWert() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.TotalEKWertColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotalEKWert' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.TotalEKWertColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TotalVKWert() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.TotalVKWertColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TotalVKWert' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.TotalVKWertColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK01() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK01Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK01' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK01Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK02() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK02Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK02' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK02Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK03() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK03Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK03' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK03Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK04() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK04Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK04' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK04Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK05() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK05Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK05' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK05Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK06() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK06Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK06' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK06Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK07() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK07Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK07' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK07Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK08() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK08Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK08' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK08Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK09() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK09Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK09' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK09Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK10() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK10Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK10' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK11() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK11Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK11' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK11Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK12() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK12Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK12' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK13() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK13Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK13' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK14() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK14Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK14' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK15() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK15Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK15' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK15Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK16() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK16Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK16' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK17() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK17Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK17' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK17Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK18() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK18Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK18' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK18Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VK19() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VK19Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VK19' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VK19Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt1Type() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt1TypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt1Type' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt1TypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt1Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt1TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt1Text' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt1TextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt1Value() As Decimal
            Get
                If Me.IsRabatt1ValueNull Then
                    Return 0D
                Else
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt1ValueColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt1ValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt2Type() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt2TypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt2Type' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt2TypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt2Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt2TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt2Text' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt2TextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt2Value() As Decimal
            Get
                If Me.IsRabatt2ValueNull Then
                    Return 0D
                Else
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt2ValueColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt2ValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt3Type() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt3TypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt3Type' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt3TypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt3Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt3TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt3Text' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt3TextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt3Value() As Decimal
            Get
                If Me.IsRabatt3ValueNull Then
                    Return 0D
                Else
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt3ValueColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt3ValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt4Type() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt4TypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt4Type' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt4TypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt4Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt4TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt4Text' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt4TextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt4Value() As Decimal
            Get
                If Me.IsRabatt4ValueNull Then
                    Return 0D
                Else
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt4ValueColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt4ValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt5Type() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt5TypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt5Type' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt5TypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt5Text() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt5TextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt5Text' in table 'Auftragspositionen' is DBNull.",e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt5TextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt5Value() As Decimal
            Get
                If Me.IsRabatt5ValueNull Then
                    Return 0D
                Else
                    Return CType(Me(Me.tableAuftragspositionen.Rabatt5ValueColumn),Decimal)
                End If
            End Get
            Set
                Me(Me.tableAuftragspositionen.Rabatt5ValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsArtikelNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ArtikelColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetArtikelNull()
            Me(Me.tableAuftragspositionen.ArtikelColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsArtikelgruppeNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ArtikelgruppeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetArtikelgruppeNull()
            Me(Me.tableAuftragspositionen.ArtikelgruppeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProduktbereichIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ProduktbereichIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProduktbereichIDNull()
            Me(Me.tableAuftragspositionen.ProduktbereichIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProduktbereichTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ProduktbereichTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProduktbereichTextNull()
            Me(Me.tableAuftragspositionen.ProduktbereichTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBezeichnung1Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Bezeichnung1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBezeichnung1Null()
            Me(Me.tableAuftragspositionen.Bezeichnung1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBezeichnung2Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Bezeichnung2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBezeichnung2Null()
            Me(Me.tableAuftragspositionen.Bezeichnung2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBezeichnung3Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Bezeichnung3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBezeichnung3Null()
            Me(Me.tableAuftragspositionen.Bezeichnung3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBezeichnung4Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Bezeichnung4Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBezeichnung4Null()
            Me(Me.tableAuftragspositionen.Bezeichnung4Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFarbnummerNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.FarbnummerColumn)
        End Function
        
    End Class
    
End Class
