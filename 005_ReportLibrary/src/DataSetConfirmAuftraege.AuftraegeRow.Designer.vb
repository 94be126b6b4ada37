Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftraegeRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property VersandartText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.VersandartTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'VersandartText' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.VersandartTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Bemerkung() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.BemerkungColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bemerkung' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.BemerkungColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsText01() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragsText01Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragsText01' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsText01Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsText02() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragsText02Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragsText02' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsText02Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsText03() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragsText03Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragsText03' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsText03Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsText04() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragsText04Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragsText04' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsText04Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragsText05() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.AuftragsText05Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AuftragsText05' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.AuftragsText05Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property StatusID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.StatusIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StatusID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.StatusIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property StatusText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.StatusTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StatusText' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.StatusTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProduktbereichID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.ProduktbereichIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProduktbereichID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.ProduktbereichIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ProduktbereichText() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.ProduktbereichTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ProduktbereichText' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.ProduktbereichTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundenID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundenIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundenID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundenIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundePreisliste() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundePreislisteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundePreisliste' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundePreislisteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeWaehrung() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeWaehrungColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeWaehrung' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeWaehrungColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeRabatt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeRabattColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeRabatt' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeRabattColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeName1() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeName1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeName1' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeName1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeName2() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeName2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeName2' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeName2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeName3() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeName3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeName3' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeName3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeStrasse() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeStrasseColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeStrasse' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeStrasseColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundePLZ() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundePLZColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundePLZ' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundePLZColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeOrt() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeOrtColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeOrt' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeOrtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeLaendercode() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeLaendercodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeLaendercode' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeLaendercodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeLand() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeLandColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeLand' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeLandColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeTelefon() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeTelefonColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeTelefon' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeTelefonColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeMobil() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeMobilColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeMobil' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeMobilColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeTelefax() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeTelefaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeTelefax' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeTelefaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeEmail() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeEmailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeEmail' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeEmailColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeUstID() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeUstIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeUstID' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeUstIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeZahlungsbedingung1() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeZahlungsbedingung1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeZahlungsbedingung1' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeZahlungsbedingung1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeZahlungsbedingung2() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeZahlungsbedingung2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeZahlungsbedingung2' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeZahlungsbedingung2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeZahlungsbedingung3() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeZahlungsbedingung3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeZahlungsbedingung3' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeZahlungsbedingung3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property KundeBemerkung() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.KundeBemerkungColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KundeBemerkung' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.KundeBemerkungColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RechnungName1() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.RechnungName1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RechnungName1' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.RechnungName1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RechnungName2() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.RechnungName2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RechnungName2' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.RechnungName2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RechnungStrasse() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.RechnungStrasseColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RechnungStrasse' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.RechnungStrasseColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RechnungPLZ() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.RechnungPLZColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RechnungPLZ' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.RechnungPLZColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RechnungOrt() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.RechnungOrtColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RechnungOrt' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.RechnungOrtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RechnungLand() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.RechnungLandColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RechnungLand' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.RechnungLandColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RechnungBemerkung() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.RechnungBemerkungColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RechnungBemerkung' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.RechnungBemerkungColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LieferName1() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.LieferName1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LieferName1' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.LieferName1Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LieferName2() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.LieferName2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LieferName2' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.LieferName2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LieferStrasse() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.LieferStrasseColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LieferStrasse' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.LieferStrasseColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LieferPLZ() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.LieferPLZColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LieferPLZ' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.LieferPLZColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LieferOrt() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.LieferOrtColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LieferOrt' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.LieferOrtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LieferLand() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.LieferLandColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LieferLand' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.LieferLandColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
