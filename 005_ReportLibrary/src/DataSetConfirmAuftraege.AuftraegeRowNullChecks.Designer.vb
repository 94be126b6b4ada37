Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftraegeRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LieferBemerkung() As String
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.LieferBemerkungColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LieferBemerkung' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.LieferBemerkungColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Rabatt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableAuftraege.RabattColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Rabatt' in table 'Auftraege' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAuftraege.RabattColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMandantIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.MandantIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMandantIDNull()
            Me(Me.tableAuftraege.MandantIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsMandantTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.MandantTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetMandantTextNull()
            Me(Me.tableAuftraege.MandantTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBenutzerVollNameNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.BenutzerVollNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBenutzerVollNameNull()
            Me(Me.tableAuftraege.BenutzerVollNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVertreterIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.VertreterIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVertreterIDNull()
            Me(Me.tableAuftraege.VertreterIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVertreterVollNameNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.VertreterVollNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVertreterVollNameNull()
            Me(Me.tableAuftraege.VertreterVollNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsdatumNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragsdatumColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsdatumNull()
            Me(Me.tableAuftraege.AuftragsdatumColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsartIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragsartIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsartIDNull()
            Me(Me.tableAuftraege.AuftragsartIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsartTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragsartTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsartTextNull()
            Me(Me.tableAuftraege.AuftragsartTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragLagerIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragLagerIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragLagerIDNull()
            Me(Me.tableAuftraege.AuftragLagerIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragLagerTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragLagerTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragLagerTextNull()
            Me(Me.tableAuftraege.AuftragLagerTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSaisonNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.SaisonColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSaisonNull()
            Me(Me.tableAuftraege.SaisonColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundenauftragNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundenauftragColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundenauftragNull()
            Me(Me.tableAuftraege.KundenauftragColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsValutaNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.ValutaColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetValutaNull()
            Me(Me.tableAuftraege.ValutaColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTerminAbNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.TerminAbColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTerminAbNull()
            Me(Me.tableAuftraege.TerminAbColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTerminBisNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.TerminBisColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTerminBisNull()
            Me(Me.tableAuftraege.TerminBisColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsNichtLiefernVorNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.NichtLiefernVorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetNichtLiefernVorNull()
            Me(Me.tableAuftraege.NichtLiefernVorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSignaturNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.SignaturColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSignaturNull()
            Me(Me.tableAuftraege.SignaturColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProvisionNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.ProvisionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProvisionNull()
            Me(Me.tableAuftraege.ProvisionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVersandartIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.VersandartIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVersandartIDNull()
            Me(Me.tableAuftraege.VersandartIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVersandartTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.VersandartTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVersandartTextNull()
            Me(Me.tableAuftraege.VersandartTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBemerkungNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.BemerkungColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBemerkungNull()
            Me(Me.tableAuftraege.BemerkungColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsText01Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragsText01Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsText01Null()
            Me(Me.tableAuftraege.AuftragsText01Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsText02Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragsText02Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsText02Null()
            Me(Me.tableAuftraege.AuftragsText02Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsText03Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragsText03Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsText03Null()
            Me(Me.tableAuftraege.AuftragsText03Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsText04Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragsText04Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsText04Null()
            Me(Me.tableAuftraege.AuftragsText04Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragsText05Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.AuftragsText05Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragsText05Null()
            Me(Me.tableAuftraege.AuftragsText05Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsStatusIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.StatusIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetStatusIDNull()
            Me(Me.tableAuftraege.StatusIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsStatusTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.StatusTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetStatusTextNull()
            Me(Me.tableAuftraege.StatusTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProduktbereichIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.ProduktbereichIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProduktbereichIDNull()
            Me(Me.tableAuftraege.ProduktbereichIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsProduktbereichTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.ProduktbereichTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetProduktbereichTextNull()
            Me(Me.tableAuftraege.ProduktbereichTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundenIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundenIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundenIDNull()
            Me(Me.tableAuftraege.KundenIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundePreislisteNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundePreislisteColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundePreislisteNull()
            Me(Me.tableAuftraege.KundePreislisteColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeWaehrungNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeWaehrungColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeWaehrungNull()
            Me(Me.tableAuftraege.KundeWaehrungColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeRabattNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeRabattColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeRabattNull()
            Me(Me.tableAuftraege.KundeRabattColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeName1Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeName1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeName1Null()
            Me(Me.tableAuftraege.KundeName1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeName2Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeName2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeName2Null()
            Me(Me.tableAuftraege.KundeName2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeName3Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeName3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeName3Null()
            Me(Me.tableAuftraege.KundeName3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeStrasseNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeStrasseColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeStrasseNull()
            Me(Me.tableAuftraege.KundeStrasseColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundePLZNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundePLZColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundePLZNull()
            Me(Me.tableAuftraege.KundePLZColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeOrtNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeOrtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeOrtNull()
            Me(Me.tableAuftraege.KundeOrtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeLaendercodeNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeLaendercodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeLaendercodeNull()
            Me(Me.tableAuftraege.KundeLaendercodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeLandNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeLandColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeLandNull()
            Me(Me.tableAuftraege.KundeLandColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeTelefonNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeTelefonColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeTelefonNull()
            Me(Me.tableAuftraege.KundeTelefonColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeMobilNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeMobilColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeMobilNull()
            Me(Me.tableAuftraege.KundeMobilColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeTelefaxNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeTelefaxColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeTelefaxNull()
            Me(Me.tableAuftraege.KundeTelefaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeEmailNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeEmailColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeEmailNull()
            Me(Me.tableAuftraege.KundeEmailColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeUstIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeUstIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeUstIDNull()
            Me(Me.tableAuftraege.KundeUstIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeZahlungsbedingung1Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeZahlungsbedingung1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeZahlungsbedingung1Null()
            Me(Me.tableAuftraege.KundeZahlungsbedingung1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeZahlungsbedingung2Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeZahlungsbedingung2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeZahlungsbedingung2Null()
            Me(Me.tableAuftraege.KundeZahlungsbedingung2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeZahlungsbedingung3Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeZahlungsbedingung3Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeZahlungsbedingung3Null()
            Me(Me.tableAuftraege.KundeZahlungsbedingung3Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundeBemerkungNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.KundeBemerkungColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundeBemerkungNull()
            Me(Me.tableAuftraege.KundeBemerkungColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRechnungName1Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.RechnungName1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRechnungName1Null()
            Me(Me.tableAuftraege.RechnungName1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRechnungName2Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.RechnungName2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRechnungName2Null()
            Me(Me.tableAuftraege.RechnungName2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRechnungStrasseNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.RechnungStrasseColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRechnungStrasseNull()
            Me(Me.tableAuftraege.RechnungStrasseColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRechnungPLZNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.RechnungPLZColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRechnungPLZNull()
            Me(Me.tableAuftraege.RechnungPLZColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRechnungOrtNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.RechnungOrtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRechnungOrtNull()
            Me(Me.tableAuftraege.RechnungOrtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRechnungLandNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.RechnungLandColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRechnungLandNull()
            Me(Me.tableAuftraege.RechnungLandColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRechnungBemerkungNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.RechnungBemerkungColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRechnungBemerkungNull()
            Me(Me.tableAuftraege.RechnungBemerkungColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLieferName1Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.LieferName1Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLieferName1Null()
            Me(Me.tableAuftraege.LieferName1Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLieferName2Null() As Boolean
            Return Me.IsNull(Me.tableAuftraege.LieferName2Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLieferName2Null()
            Me(Me.tableAuftraege.LieferName2Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLieferStrasseNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.LieferStrasseColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLieferStrasseNull()
            Me(Me.tableAuftraege.LieferStrasseColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLieferPLZNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.LieferPLZColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLieferPLZNull()
            Me(Me.tableAuftraege.LieferPLZColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLieferOrtNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.LieferOrtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLieferOrtNull()
            Me(Me.tableAuftraege.LieferOrtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLieferLandNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.LieferLandColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLieferLandNull()
            Me(Me.tableAuftraege.LieferLandColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLieferBemerkungNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.LieferBemerkungColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLieferBemerkungNull()
            Me(Me.tableAuftraege.LieferBemerkungColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRabattNull() As Boolean
            Return Me.IsNull(Me.tableAuftraege.RabattColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRabattNull()
            Me(Me.tableAuftraege.RabattColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Partial Public Class AuftragspositionenRow
        Inherits Global.System.Data.DataRow
        
        Private tableAuftragspositionen As AuftragspositionenDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAuftragspositionen = CType(Me.Table,AuftragspositionenDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AuftragspositionID() As Integer
            Get
                Return CType(Me(Me.tableAuftragspositionen.AuftragspositionIDColumn),Integer)
            End Get
            Set
                Me(Me.tableAuftragspositionen.AuftragspositionIDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
