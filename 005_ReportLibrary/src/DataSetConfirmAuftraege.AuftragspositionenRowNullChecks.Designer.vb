Option Strict Off
Option Explicit On

Partial Public Class DataSetConfirmAuftraege
    Inherits Global.System.Data.DataSet
    
    Partial Public Class AuftragspositionenRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFarbnummerNull()
            Me(Me.tableAuftragspositionen.FarbnummerColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFarbeNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.FarbeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFarbeNull()
            Me(Me.tableAuftragspositionen.FarbeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsEinheitNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.EinheitColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetEinheitNull()
            Me(Me.tableAuftragspositionen.EinheitColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBildNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.BildColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBildNull()
            Me(Me.tableAuftragspositionen.BildColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsEKPreisNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.EKPreisColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetEKPreisNull()
            Me(Me.tableAuftragspositionen.EKPreisColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsVKPreisNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.VKPreisColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetVKPreisNull()
            Me(Me.tableAuftragspositionen.VKPreisColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsArtikelbemerkungNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ArtikelbemerkungColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetArtikelbemerkungNull()
            Me(Me.tableAuftragspositionen.ArtikelbemerkungColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR01Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR01Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR01Null()
            Me(Me.tableAuftragspositionen.GR01Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR02Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR02Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR02Null()
            Me(Me.tableAuftragspositionen.GR02Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR03Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR03Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR03Null()
            Me(Me.tableAuftragspositionen.GR03Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR04Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR04Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR04Null()
            Me(Me.tableAuftragspositionen.GR04Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR05Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR05Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR05Null()
            Me(Me.tableAuftragspositionen.GR05Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR06Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR06Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR06Null()
            Me(Me.tableAuftragspositionen.GR06Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR07Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR07Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR07Null()
            Me(Me.tableAuftragspositionen.GR07Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR08Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR08Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR08Null()
            Me(Me.tableAuftragspositionen.GR08Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR09Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR09Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR09Null()
            Me(Me.tableAuftragspositionen.GR09Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR10Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR10Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR10Null()
            Me(Me.tableAuftragspositionen.GR10Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR11Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR11Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR11Null()
            Me(Me.tableAuftragspositionen.GR11Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR12Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR12Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR12Null()
            Me(Me.tableAuftragspositionen.GR12Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR13Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR13Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR13Null()
            Me(Me.tableAuftragspositionen.GR13Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR14Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR14Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR14Null()
            Me(Me.tableAuftragspositionen.GR14Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR15Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR15Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR15Null()
            Me(Me.tableAuftragspositionen.GR15Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR16Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR16Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR16Null()
            Me(Me.tableAuftragspositionen.GR16Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR17Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR17Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR17Null()
            Me(Me.tableAuftragspositionen.GR17Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR18Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR18Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR18Null()
            Me(Me.tableAuftragspositionen.GR18Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSollLfzAbNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.SollLfzAbColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSollLfzAbNull()
            Me(Me.tableAuftragspositionen.SollLfzAbColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSollLfzBisNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.SollLfzBisColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSollLfzBisNull()
            Me(Me.tableAuftragspositionen.SollLfzBisColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLfzAbNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.LfzAbColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLfzAbNull()
            Me(Me.tableAuftragspositionen.LfzAbColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLfzBisNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.LfzBisColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLfzBisNull()
            Me(Me.tableAuftragspositionen.LfzBisColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsKundenartikelNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.KundenartikelColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetKundenartikelNull()
            Me(Me.tableAuftragspositionen.KundenartikelColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPositionsbemerkungNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PositionsbemerkungColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPositionsbemerkungNull()
            Me(Me.tableAuftragspositionen.PositionsbemerkungColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragspositionText01Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.AuftragspositionText01Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragspositionText01Null()
            Me(Me.tableAuftragspositionen.AuftragspositionText01Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragspositionText02Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.AuftragspositionText02Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragspositionText02Null()
            Me(Me.tableAuftragspositionen.AuftragspositionText02Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragspositionText03Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.AuftragspositionText03Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragspositionText03Null()
            Me(Me.tableAuftragspositionen.AuftragspositionText03Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragspositionText04Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.AuftragspositionText04Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragspositionText04Null()
            Me(Me.tableAuftragspositionen.AuftragspositionText04Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAuftragspositionText05Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.AuftragspositionText05Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAuftragspositionText05Null()
            Me(Me.tableAuftragspositionen.AuftragspositionText05Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTerminAusVerfuegbarkeitNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.TerminAusVerfuegbarkeitColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTerminAusVerfuegbarkeitNull()
            Me(Me.tableAuftragspositionen.TerminAusVerfuegbarkeitColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSortimentNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.SortimentColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSortimentNull()
            Me(Me.tableAuftragspositionen.SortimentColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAnzahlSortimenteNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.AnzahlSortimenteColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAnzahlSortimenteNull()
            Me(Me.tableAuftragspositionen.AnzahlSortimenteColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME01Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME01Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME01Null()
            Me(Me.tableAuftragspositionen.ME01Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME02Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME02Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME02Null()
            Me(Me.tableAuftragspositionen.ME02Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME03Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME03Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME03Null()
            Me(Me.tableAuftragspositionen.ME03Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME04Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME04Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME04Null()
            Me(Me.tableAuftragspositionen.ME04Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME05Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME05Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME05Null()
            Me(Me.tableAuftragspositionen.ME05Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME06Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME06Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME06Null()
            Me(Me.tableAuftragspositionen.ME06Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME07Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME07Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME07Null()
            Me(Me.tableAuftragspositionen.ME07Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME08Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME08Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME08Null()
            Me(Me.tableAuftragspositionen.ME08Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME09Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME09Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME09Null()
            Me(Me.tableAuftragspositionen.ME09Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME10Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME10Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME10Null()
            Me(Me.tableAuftragspositionen.ME10Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME11Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME11Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME11Null()
            Me(Me.tableAuftragspositionen.ME11Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME12Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME12Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME12Null()
            Me(Me.tableAuftragspositionen.ME12Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME13Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME13Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME13Null()
            Me(Me.tableAuftragspositionen.ME13Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME14Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME14Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME14Null()
            Me(Me.tableAuftragspositionen.ME14Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME15Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME15Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME15Null()
            Me(Me.tableAuftragspositionen.ME15Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME16Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME16Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME16Null()
            Me(Me.tableAuftragspositionen.ME16Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME17Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME17Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME17Null()
            Me(Me.tableAuftragspositionen.ME17Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME18Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME18Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME18Null()
            Me(Me.tableAuftragspositionen.ME18Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLagerIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.LagerIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLagerIDNull()
            Me(Me.tableAuftragspositionen.LagerIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLagerTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.LagerTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLagerTextNull()
            Me(Me.tableAuftragspositionen.LagerTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBild02Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Bild02Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBild02Null()
            Me(Me.tableAuftragspositionen.Bild02Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBild03Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.Bild03Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBild03Null()
            Me(Me.tableAuftragspositionen.Bild03Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsGR19Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.GR19Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetGR19Null()
            Me(Me.tableAuftragspositionen.GR19Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLfzIDNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.LfzIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLfzIDNull()
            Me(Me.tableAuftragspositionen.LfzIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLfzTextNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.LfzTextColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLfzTextNull()
            Me(Me.tableAuftragspositionen.LfzTextColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsLfzKWNull() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.LfzKWColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetLfzKWNull()
            Me(Me.tableAuftragspositionen.LfzKWColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsME19Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.ME19Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetME19Null()
            Me(Me.tableAuftragspositionen.ME19Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR01Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR01Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR01Null()
            Me(Me.tableAuftragspositionen.PR01Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR02Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR02Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR02Null()
            Me(Me.tableAuftragspositionen.PR02Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR03Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR03Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR03Null()
            Me(Me.tableAuftragspositionen.PR03Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR04Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR04Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR04Null()
            Me(Me.tableAuftragspositionen.PR04Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR05Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR05Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR05Null()
            Me(Me.tableAuftragspositionen.PR05Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR06Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR06Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR06Null()
            Me(Me.tableAuftragspositionen.PR06Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR07Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR07Column)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetPR07Null()
            Me(Me.tableAuftragspositionen.PR07Column) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsPR08Null() As Boolean
            Return Me.IsNull(Me.tableAuftragspositionen.PR08Column)
        End Function
        
    End Class
    
End Class
