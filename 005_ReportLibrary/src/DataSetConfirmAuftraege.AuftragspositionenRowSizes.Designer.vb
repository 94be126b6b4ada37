Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftragspositionenRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TerminAusVerfuegbarkeit() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.TerminAusVerfuegbarkeitColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TerminAusVerfuegbarkeit' in table 'Auftragspositionen' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.TerminAusVerfuegbarkeitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Sortiment() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.SortimentColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Sortiment' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.SortimentColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AnzahlSortimente() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.AnzahlSortimenteColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AnzahlSortimente' in table 'Auftragspositionen' is DBNul"& _ 
                            "l.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.AnzahlSortimenteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME01() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME01Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME01' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME01Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME02() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME02Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME02' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME02Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME03() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME03Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME03' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME03Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME04() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME04Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME04' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME04Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME05() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME05Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME05' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME05Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME06() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME06Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME06' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME06Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME07() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME07Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME07' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME07Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME08() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME08Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME08' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME08Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME09() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME09Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME09' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME09Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME10() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME10Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME10' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME11() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME11Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME11' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME11Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME12() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME12Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME12' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME13() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME13Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME13' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME14() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME14Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME14' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME15() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME15Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME15' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME15Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME16() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME16Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME16' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME17() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME17Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME17' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME17Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME18() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME18Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME18' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME18Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LagerID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.LagerIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LagerID' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.LagerIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LagerText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.LagerTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LagerText' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.LagerTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bild02() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Bild02Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bild02' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Bild02Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bild03() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Bild03Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bild03' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Bild03Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR19() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR19Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR19' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR19Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LfzID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.LfzIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LfzID' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.LfzIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LfzText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.LfzTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LfzText' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.LfzTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LfzKW() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.LfzKWColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LfzKW' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.LfzKWColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ME19() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ME19Column),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ME19' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ME19Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR01() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR01Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR01' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR01Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR02() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR02Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR02' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR02Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR03() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR03Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR03' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR03Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR04() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR04Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR04' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR04Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR05() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR05Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR05' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR05Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR06() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR06Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR06' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR06Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR07() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR07Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR07' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR07Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR08() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR08Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR08' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR08Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR09() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR09Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR09' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR09Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR10() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR10Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR10' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR11() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR11Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR11' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR11Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR12() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR12Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR12' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR13() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR13Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR13' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR14() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR14Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR14' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PR15() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PR15Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PR15' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PR15Column) = value
            End Set
        End Property
        
    End Class
    
End Class
