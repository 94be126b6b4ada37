Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftragspositionenRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsID() As Integer
            Get
                Return CType(Me(Me.tableAuftragspositionen.AuftragsIDColumn),Integer)
            End Get
            Set
                Me(Me.tableAuftragspositionen.AuftragsIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Artikel() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ArtikelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Artikel' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ArtikelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Artikelgruppe() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ArtikelgruppeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Artikelgruppe' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ArtikelgruppeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProduktbereichID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ProduktbereichIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProduktbereichID' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ProduktbereichIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProduktbereichText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ProduktbereichTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProduktbereichText' in table 'Auftragspositionen' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ProduktbereichTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bezeichnung1() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Bezeichnung1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bezeichnung1' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Bezeichnung1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bezeichnung2() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Bezeichnung2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bezeichnung2' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Bezeichnung2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bezeichnung3() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Bezeichnung3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bezeichnung3' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Bezeichnung3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bezeichnung4() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.Bezeichnung4Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bezeichnung4' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.Bezeichnung4Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Farbnummer() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.FarbnummerColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Farbnummer' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.FarbnummerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Farbe() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.FarbeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Farbe' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.FarbeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Einheit() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.EinheitColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Einheit' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.EinheitColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bild() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.BildColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bild' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.BildColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property EKPreis() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.EKPreisColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EKPreis' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.EKPreisColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VKPreis() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.VKPreisColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VKPreis' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.VKPreisColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Artikelbemerkung() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.ArtikelbemerkungColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Artikelbemerkung' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.ArtikelbemerkungColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR01() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR01Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR01' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR01Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR02() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR02Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR02' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR02Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR03() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR03Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR03' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR03Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR04() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR04Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR04' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR04Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR05() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR05Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR05' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR05Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR06() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR06Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR06' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR06Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR07() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR07Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR07' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR07Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR08() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR08Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR08' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR08Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR09() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR09Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR09' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR09Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR10() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR10Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR10' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR10Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR11() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR11Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR11' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR11Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR12() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR12Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR12' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR12Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR13() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR13Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR13' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR13Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR14() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR14Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR14' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR14Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR15() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR15Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR15' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR15Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR16() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR16Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR16' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR16Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR17() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR17Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR17' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR17Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GR18() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.GR18Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'GR18' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.GR18Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SollLfzAb() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.SollLfzAbColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SollLfzAb' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.SollLfzAbColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SollLfzBis() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.SollLfzBisColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SollLfzBis' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.SollLfzBisColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LfzAb() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.LfzAbColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LfzAb' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.LfzAbColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LfzBis() As Date
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.LfzBisColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LfzBis' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.LfzBisColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Kundenartikel() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.KundenartikelColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Kundenartikel' in table 'Auftragspositionen' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.KundenartikelColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Positionsbemerkung() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.PositionsbemerkungColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Positionsbemerkung' in table 'Auftragspositionen' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.PositionsbemerkungColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragspositionText01() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.AuftragspositionText01Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragspositionText01' in table 'Auftragspositionen' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.AuftragspositionText01Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragspositionText02() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.AuftragspositionText02Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragspositionText02' in table 'Auftragspositionen' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.AuftragspositionText02Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragspositionText03() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.AuftragspositionText03Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragspositionText03' in table 'Auftragspositionen' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.AuftragspositionText03Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragspositionText04() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.AuftragspositionText04Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragspositionText04' in table 'Auftragspositionen' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.AuftragspositionText04Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragspositionText05() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftragspositionen.AuftragspositionText05Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragspositionText05' in table 'Auftragspositionen' is D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftragspositionen.AuftragspositionText05Column) = value
            End Set
        End Property
        
    End Class
    
End Class
