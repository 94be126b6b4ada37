Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>A small order set (orders 7 and 8), the texts and tables the program hands to a report.</summary>
Module Fixture
    ''' <summary>
    ''' Every file the tests create lives under this one temp folder, and Databases deletes the
    ''' folder and rebuilds it on each call.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ReportLibrary.Tests")

    Public Function Orders() As DataSetConfirmAuftraege
        Dim ds As New DataSetConfirmAuftraege
        ' Both orders get the same header, so only the positions tell them apart. Order 8's
        ' position must never appear in a report for order 7.
        For Each id As Integer In {7, 8}
            Row(ds.Auftraege, "AuftragsID", id, "KundenID", 1234, "KundeName1", "Muster Schuh GmbH", "KundeStrasse", "Hauptstr. 1", "KundePLZ", "10115", "KundeOrt", "Berlin", "KundeLand", "Deutschland",
                "KundeLaendercode", "DE", "Auftragsdatum", New DateTime(2026, 3, 2), "VertreterID", "3", "VertreterVollName", "Hans Vertreter", "KundeWaehrung", "EUR",
                "AuftragsartID", 1, "AuftragsartText", "Vororder", "Signatur", "0A0A14141E0A28FF")
        Next
        ' Positions 1 and 2 belong to order 7 and carry quantities 12 + 13 = 25 and 14. No PR
        ' column is set, so their size prices keep Row's zero default.
        Row(ds.Auftragspositionen, "AuftragspositionID", 1, "AuftragsID", 7, "Artikel", "A-1001", "Bezeichnung1", "Sneaker Alpha", "Farbe", "Rot", "Artikelgruppe", "Schuhe>Sneaker",
            "ProduktbereichText", "Schuhe", "GR01", "38", "ME01", 12, "GR02", "39", "ME02", 13, "EKPreis", 20D, "VKPreis", 40D, "AnzahlSortimente", 1)
        Row(ds.Auftragspositionen, "AuftragspositionID", 2, "AuftragsID", 7, "Artikel", "B-2002", "Bezeichnung1", "Boot Beta", "Farbe", "Schwarz", "Artikelgruppe", "Schuhe>Boots",
            "ProduktbereichText", "Schuhe", "GR01", "40", "ME01", 14, "EKPreis", 30D, "VKPreis", 60D, "AnzahlSortimente", 1)
        Row(ds.Auftragspositionen, "AuftragspositionID", 3, "AuftragsID", 8, "Artikel", "Z-9999", "Bezeichnung1", "Other Order", "Farbe", "Blau", "Artikelgruppe", "Taschen>Tote",
            "ProduktbereichText", "Taschen", "GR01", "41", "ME01", 17, "EKPreis", 10D, "AnzahlSortimente", 1)
        ' Only order 7 has extra info, so a report for order 8 sees an empty AuftragZusatzInfo
        ' table.
        Row(ds.AuftragZusatzInfo, "AuftragsID", "7", "SelectedVertreterID", "3", "SelectedVertreterName", "Hans Vertreter")
        Return ds
    End Function

    ''' <summary>A row with every plain column filled (as an order from the program is), then the given values.</summary>
    Private Sub Row(t As DataTable, ParamArray values() As Object)
        Dim r As DataRow = t.NewRow()
        For Each c As DataColumn In t.Columns
            ' Columns without an Expression get "", a fixed date, or 0, so no plain column is left
            ' as DBNull. Computed columns are skipped because they cannot be assigned.
            If c.Expression = "" Then r(c) = If(c.DataType Is GetType(String), "", If(c.DataType Is GetType(DateTime), CObj(New DateTime(2026, 4, 1)), CObj(0)))
        Next
        ' The values come as name/value pairs, and each pair overwrites the default written above.
        For i As Integer = 0 To values.Length - 1 Step 2
            r(CStr(values(i))) = values(i + 1)
        Next
        t.Rows.Add(r)
    End Sub

    ''' <summary>The program's language table: LangArr(0) names the language, 1111 is its code; other texts are "L" &amp; index.</summary>
    Public Function LangArr(language As String) As String()
        ' The array holds indices 0 to 10000. Each text is "L" plus its index, so a printed
        ' heading shows which entry a report used; for example, LangArr(422) prints "L422".
        Dim texts(10000) As String
        For i As Integer = 1 To 10000 : texts(i) = "L" & i : Next
        ' These three entries replace their "L" texts.
        texts(0) = language : texts(459) = "19" : texts(1111) = "DE"
        Return texts
    End Function

    ''' <summary>The customer texts 1 to 50 in German, "Text 1" ...</summary>
    Public Function Texts() As DataTable
        Dim t As DataTable = Table("LANG, KundenID, Row, Texte")
        ' Every row is German with Row = i. With LangArr(0) = "Deutsch", GetCurrentText(5) matches
        ' "GE" and returns "Text 5". With another language it falls back to the first row for that
        ' number, which is still German.
        For i As Integer = 1 To 50 : t.Rows.Add("GE", "0", i, "Text " & i) : Next
        Return t
    End Function

    Public Function Table(columns As String, ParamArray rows()() As Object) As DataTable
        Dim t As New DataTable
        ' Columns are added without a type, and each row array fills them by position.
        For Each c As String In columns.Split(","c) : t.Columns.Add(c.Trim) : Next
        For Each r As Object() In rows : t.Rows.Add(r) : Next
        Return t
    End Function

    ''' <summary>The local customer databases and the server database the reports read, as the data stand-in's SQLite files.</summary>
    Public Sub Databases()
        ' A fresh folder is needed because the CREATE TABLE in Sqlite fails on a table that
        ' already exists.
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Folder, "config"))
        Environment.SetEnvironmentVariable("SERVER_DATABASE_FOLDER", Path.Combine(Folder, "server"))
        Dim local As String = Path.Combine(Folder, "config", "winCOMELEO", "winCOMELEO")
        ' These files use the .mdb name but are written as SQLite. The three filter columns name
        ' the fields that the positions in Orders fill.
        Sqlite(Path.Combine(local, "ZALSAVO30.mdb"), "Settings", "SettingName, SettingValue, SettingHeader",
               {"FilterColumn1Name", "ProduktbereichText", ""}, {"FilterColumn2Name", "Artikelgruppe", ""}, {"FilterColumn3Name", "Farbe", ""})
        Sqlite(Path.Combine(local, "LORRINOR.mdb"), "Vertreter", "VertreterID int, Name1, Strasse, PLZ, Ort, Telefon, Telefax, Email",
               {3, "Hans Vertreter", "Weg 2", "10117", "Berlin", "030-1", "030-2", "hv@example.org"})
        Sqlite(Path.Combine(local, "ALDEFEN30.mdb"), "LaenderMWST", "LandCode, MWST double", {"DE", 19}, {"CH", 7.7})
        For Each customer As String In {"ALDEFEN30", "HUBERHOLDING", "HUBERHOLDING40", "HUBERHOLDING40Metro"}
            Sqlite(Path.Combine(local, customer & ".mdb"), "Kunden", "KundenID int, Name1", {1234, "Muster Schuh GmbH"})
        Next
        Sqlite(Path.Combine(Folder, "server", "CSKIEFER30.sqlite"), "Artikel_0", "ProduktbereichID int, ProduktbereichText, Artikelgruppe", {2, "Schuhe", "Schuhe>Sneaker"})
        For Each customer As String In {"BELRIDEX", "SOLROLIO"}
            ' Each table gets its own CREATE, so one file can receive several tables through
            ' separate calls.
            Sqlite(Path.Combine(Folder, "server", "CS" & customer & ".sqlite"), "LagerPreislisten", "Preisliste, VKPreis", {"A103", 12.5})
            Sqlite(Path.Combine(Folder, "server", "CS" & customer & ".sqlite"), "Laender", "LandCode, LandText", {"49", "Deutschland"})
        Next
    End Sub

    Private Sub Sqlite(file As String, name As String, columns As String, ParamArray rows()() As Object)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using c As New SqliteConnection("Data Source=" & file)
            c.Open()
            ' SQLite accepts columns with or without a type, so "VertreterID int, Name1" gives one
            ' typed column and one untyped column.
            Call New SqliteCommand("CREATE TABLE " & name & " (" & columns & ")", c).ExecuteNonQuery()
            For Each r As Object() In rows
                ' There is one "?" per value, and the parameters are added in the same order, so
                ' they bind by position.
                Dim cmd As New SqliteCommand("INSERT INTO " & name & " VALUES (" & String.Join(", ", Enumerable.Repeat("?", r.Length)) & ")", c)
                For Each v As Object In r : cmd.Parameters.Add(New SqliteParameter With {.Value = v}) : Next
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The "-" argument makes pdftotext write its output to standard output.
    ''' </summary>
    Public Function PdfText(file As String) As String
        Return Poppler("pdftotext {0} -", file)
    End Function

    ''' <summary>What a poppler command writes; {0} stands for the file.</summary>
    Public Function Poppler(command As String, file As String) As String
        ' The path is quoted and its backslashes turned into slashes, then the command is split at
        ' the first space. For example, "pdftotext {0} -" with C:\t\a.pdf runs pdftotext with the
        ' arguments "C:/t/a.pdf" -.
        Dim parts() As String = String.Format(command, """" & file.Replace("\", "/") & """").Split({" "c}, 2)
        Dim p As Process = Process.Start(New ProcessStartInfo(parts(0), parts(1)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Reading all output before WaitForExit keeps a full output pipe from stalling the child
        ' process.
        Dim text As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function
End Module
