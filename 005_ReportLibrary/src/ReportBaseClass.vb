Imports UniReport.PDF.Enumerators

''' <summary>
''' Base of the per-customer order confirmation reports. The program sets the public fields, then
''' calls CreatePDF, which copies the one order into a DataSetConfirmAuftraege and hands it to the
''' customer's MakePDF; MakePDF writes the file and sets GeneratedPDFFile.
''' </summary>
Public MustInherit Class ReportBaseClass

    Public LangArr As IList(Of String)
    Public PDFFolder As String = String.Empty
    Public ImageFolder As String = String.Empty
    Public Customer As String = String.Empty
    Public GeneratedPDFFile As String = String.Empty
    ''' <summary>Columns LANG, KundenID, Row, Texte.</summary>
    Public dtKundenTexts As DataTable
    Public Vertreter As DataTable
    Public dtKundenArtikelnummer As DataTable
    Public dtAuftragserweiterungen As DataTable

    Protected strDBUsername, strDBPassword, strDBServerAddress, strDBServerPort As String

    Protected font1 As predefinedFont = predefinedFont.Helvetica
    Protected font2 As predefinedFont = predefinedFont.HelveticaBold
    Protected alignCenter As predefinedAlignment = predefinedAlignment.Center
    Protected alignRight As predefinedAlignment = predefinedAlignment.Right

    Protected Enum TotalLevels
        ProductGroup = 1
        Qualities = 2
        Shades = 3
    End Enum

    ' The check stamp is drawn by LANVOTEC's working copy of parseString and Letter.
    Private Shared ReadOnly Stamp As New LANVOTECReportClass

    Protected MustOverride Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

    Public Sub setLoginData(ByVal user As String, ByVal password As String, ByVal server As String, ByVal port As String)
        strDBUsername = user
        strDBPassword = password
        strDBServerAddress = server
        strDBServerPort = port
    End Sub

    ''' <summary>The connection string to a catalog on the program's server, with the login setLoginData gave.</summary>
    Protected Function ServerConnectionString(ByVal catalog As String) As String
        Return "data source=" & strDBServerAddress & "," & strDBServerPort & ";initial catalog=" & catalog & ";password=" & strDBPassword & ";persist security info=True;user id=" & strDBUsername & ";packet size=4096"
    End Function

    ''' <summary>
    ''' Copies the order and its positions (in the order of the views' sort) out of OrderDS and
    ''' renders them. The RowFilters stay set on OrderDS's DefaultViews. False on any failure.
    ''' </summary>
    Public Function CreatePDF(ByVal OrderDS As DataSet, ByVal AuftragsID As Integer) As Boolean
        Dim MyDS As New DataSetConfirmAuftraege
        Try
            For Each name As String In New String() {"Auftraege", "Auftragspositionen", "AuftragZusatzInfo"}
                If OrderDS.Tables.Contains(name) Then
                    Dim dv As DataView = OrderDS.Tables(name).DefaultView
                    dv.RowFilter = "AuftragsID = '" & AuftragsID.ToString & "'"
                    For Each drv As DataRowView In dv
                        MyDS.Tables(name).ImportRow(drv.Row)
                    Next
                End If
            Next
            MakePDF(MyDS, AuftragsID)
            Return True
        Catch ex As Exception
            Log.Error("CreatePDF " & Customer & " " & AuftragsID.ToString, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Customer text number n: the row of dtKundenTexts with Row = n, in the language of LangArr(0)
    ''' where there is one; "" when there is none (PrintPDF gives most layouts no text table).
    ''' </summary>
    Protected Function GetCurrentText(ByVal n As Integer) As String
        If dtKundenTexts Is Nothing Then Return String.Empty
        Dim rows() As DataRow = dtKundenTexts.Select("Row = '" & n.ToString & "'")
        For Each row As DataRow In rows
            If row("LANG").ToString.Trim.ToUpper = TextLanguage() Then Return row("Texte").ToString
        Next
        If rows.Length = 0 Then Return String.Empty
        Return rows(0)("Texte").ToString
    End Function

    Protected Function CurrentTexts(ByVal n As Integer) As String
        Return GetCurrentText(n)
    End Function

    Protected Function FooterArr(ByVal n As Integer) As String
        Return GetCurrentText(n)
    End Function

    Protected Function LanguagesArr(ByVal n As Integer) As String
        Return GetCurrentText(n)
    End Function

    ''' <summary>The text table's code for the language named in LangArr(0); German is "GE".</summary>
    Private Function TextLanguage() As String
        If LangArr Is Nothing OrElse LangArr.Count = 0 Then Return String.Empty
        Select Case LangArr(0)
            Case "English" : Return "EN"
            Case "Nederlands" : Return "NL"
            Case "Francais" : Return "FR"
            Case "Deutsch" : Return "GE"
            Case "Italiano" : Return "IT"
            Case "Espanol" : Return "ES"
        End Select
        Return Convert.ToString(LangArr(0)).ToUpper
    End Function

    ''' <summary>dd.MM.yyyy; "" for an empty value.</summary>
    Protected Function GetGermanDate(ByVal d As Object) As String
        If d Is Nothing OrElse IsDBNull(d) Then Return String.Empty
        Return CDate(d).ToString("dd.MM.yyyy")
    End Function

    Protected Function GetDateAsFilenameYYYYMMDDHHMMSS(ByVal d As Date) As String
        Return d.ToString("yyyyMMddHHmmss")
    End Function

    ''' <summary>The text with each character that file names may not hold replaced by "_".</summary>
    Protected Function GetSafeFileNamePart(ByVal text As String) As String
        For Each c As Char In System.IO.Path.GetInvalidFileNameChars()
            text = text.Replace(c, "_"c)
        Next
        Return text
    End Function

    ''' <summary>The representative's row in Vertreter, or Nothing.</summary>
    Protected Function GetCurrentVertreter(ByVal id As Integer) As DataRow
        If Vertreter Is Nothing Then Return Nothing
        Dim rows() As DataRow = Vertreter.Select("VertreterID = '" & id.ToString & "'")
        If rows.Length = 0 Then Return Nothing
        Return rows(0)
    End Function

    Protected Function CheckLandCode(ByVal code As String, ByVal expected As String) As Boolean
        Return String.Equals(Trim(code), Trim(expected), StringComparison.OrdinalIgnoreCase)
    End Function

    Protected Sub parseString(ByVal gr As Graphics, ByVal px As Double, ByVal py As Double, ByVal s As String)
        Stamp.parseString(gr, px, py, s)
    End Sub

    Protected Sub Letter(ByVal gr As Graphics, ByVal px As Double, ByVal py As Double, ByVal c As String)
        Stamp.Letter(gr, px, py, c)
    End Sub

End Class

''' <summary>Error log of the report library, written through log4net.</summary>
Public Class Log
    Private Shared ReadOnly Logger As log4net.ILog = log4net.LogManager.GetLogger(GetType(Log))

    Public Shared Sub [Error](ByVal message As String, ByVal ex As Exception)
        Logger.Error(message, ex)
    End Sub
End Class
