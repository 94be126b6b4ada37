Imports System.IO
Imports NUnit.Framework

<TestFixture>
Public Class ReportTests

    <OneTimeSetUp>
    Public Sub SetUp()
        Fixture.Databases() : log4net.Config.BasicConfigurator.Configure()
    End Sub

    ''' <summary>Job 14: the class the program picks for the customer writes the order (and only it) into a PDF.</summary>
    <TestCase("ALDEFEN30"), TestCase("BELRIDEX"), TestCase("BO"), TestCase("BRIMEFEN"), TestCase("BRISATRA"), TestCase("CALVANIX"), TestCase("COMELEO"),
     TestCase("CYDENIA"), TestCase("GARDANIA"), TestCase("HUBERHOLDING40Metro"), TestCase("HUBERHOLDING40"), TestCase("HUBERHOLDING"), TestCase("JALROZO"),
     TestCase("LANVOTEC2"), TestCase("LORDEVAN"), TestCase("LORRINOR"), TestCase("OBDATIA"), TestCase("OBROZA"),
     TestCase("PELBETIX"), TestCase("QUAVIVIO"), TestCase("RENVETIA"), TestCase("SYNOZA"), TestCase("SYVANOR"),
     TestCase("SYVEZA"), TestCase("TALNODEX"), TestCase("TELVAZO"), TestCase("TORRIMEXMULTI"), TestCase("VALTETOR"), TestCase("ZALSAVO30"), TestCase("ZENVORIO")>
    Public Sub CreatePDFWritesTheOrder(customer As String)
        Dim folder As String = Path.Combine(Fixture.Folder, customer)
        Directory.CreateDirectory(folder)
        Using bottom As New Drawing.Bitmap(40, 10) : bottom.Save(Path.Combine(folder, "BELRIDEXBOTTOM.JPG"), Drawing.Imaging.ImageFormat.Jpeg) : End Using
        Dim report As Object = Activator.CreateInstance(GetType(ReportBaseClass).Assembly.GetType("ReportLibrary." & customer & "ReportClass"))
        report.setLoginData("user", "password", "127.0.0.1", "1433")
        report.LangArr = Fixture.LangArr("Deutsch")
        report.PDFFolder = folder
        report.ImageFolder = folder
        report.Customer = customer
        If TypeOf report Is ReportBaseClass Then
            report.dtKundenTexts = Fixture.Texts()
            report.dtKundenArtikelnummer = Fixture.Table("KundenID, Artikel, Kundenartikelnummer")
            report.dtAuftragserweiterungen = Fixture.Table("AuftragsID, ErweiterungsName, ErweiterungsWert")
            report.Vertreter = Fixture.Table("VertreterID, Name1, Email, Mobil, Telefax, Telefon", {"3", "Hans Vertreter", "hv@example.org", "0170", "030-2", "030-1"})
        End If

        Assert.IsTrue(report.CreatePDF(Fixture.Orders(), 7))

        Dim text As String = Fixture.PdfText(report.GeneratedPDFFile)
        Assert.That(text, Does.Contain("Schwarz").Or.Contain("Boot Beta"))
        StringAssert.Contains("14", text)
        Assert.That(text, Does.Not.Contain("Blau").And.Not.Contain("Other Order"))
    End Sub

    ''' <summary>Records what the base hands to MakePDF, and reads the base's texts and dates.</summary>
    Private Class Probe
        Inherits ReportBaseClass
        Public Given As DataSetConfirmAuftraege
        Protected Overrides Sub MakePDF(MyDS As DataSetConfirmAuftraege, AuftragsID As Integer)
            Given = MyDS
            If MyDS.Auftraege.Rows.Count = 0 Then Throw New InvalidOperationException("no order")
        End Sub
        Public Function Text(n As Integer) As String
            Return GetCurrentText(n)
        End Function
        Public Function GermanDate(d As Object) As String
            Return GetGermanDate(d)
        End Function
    End Class

    <Test>
    Public Sub CreatePDFHandsOnOnlyTheOrderInTheViewsOrder()
        Dim orders As DataSetConfirmAuftraege = Fixture.Orders()
        orders.Auftragspositionen.DefaultView.Sort = "Artikel DESC"
        Dim report As New Probe

        Assert.IsTrue(report.CreatePDF(orders, 7))
        Assert.AreEqual({"B-2002", "A-1001"}, report.Given.Auftragspositionen.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Artikel"))).ToArray())
        Assert.AreEqual(1, report.Given.Auftraege.Rows.Count)
        Assert.AreEqual(1, report.Given.AuftragZusatzInfo.Rows.Count)
        Assert.IsFalse(report.CreatePDF(orders, 99))
    End Sub

    <Test>
    Public Sub TextsFollowTheLanguageAndDatesAreGerman()
        Dim report As New Probe With {.dtKundenTexts = Fixture.Table("LANG, KundenID, Row, Texte", {"GE", "0", 1, "Lieferbedingungen"}, {"EN", "0", 1, "Terms of delivery"})}
        report.LangArr = Fixture.LangArr("English")
        Assert.AreEqual("Terms of delivery", report.Text(1))
        report.LangArr = Fixture.LangArr("Deutsch")
        Assert.AreEqual("Lieferbedingungen", report.Text(1))
        Assert.AreEqual("", report.Text(2))
        Assert.AreEqual("02.03.2026", report.GermanDate(New DateTime(2026, 3, 2)))
        Assert.AreEqual("", report.GermanDate(DBNull.Value))
    End Sub

    ''' <summary>The totals page (ZALSAVO30): level 1, 2, 3 rows in tree order with their pieces and purchase value.</summary>
    <Test>
    Public Sub OrderTotalsGroupByTheThreeLevels()
        Dim pieces As Integer, value As Double
        Dim totals As DataTable = Utils.CalculateOrderTotals(Fixture.Orders(), "7", "ProduktbereichText", "Artikelgruppe", "Farbe", pieces, value)
        Assert.AreEqual({"1 Schuhe 39 920", "2 Schuhe>Sneaker 25 500", "3 Rot 25 500", "2 Schuhe>Boots 14 420", "3 Schwarz 14 420"},
                        totals.Rows.Cast(Of DataRow).Select(Function(r) r("LevelID") & " " & r("NodeText") & " " & r("TotalPieces") & " " & r("TotalValue")).ToArray())
        Assert.AreEqual(39, pieces)
        Assert.AreEqual(920, value)
    End Sub

    ''' <summary>The terms PDF agb&lt;language&gt;.pdf in the image folder is appended to the confirmation.</summary>
    <Test>
    Public Sub TermsAreAppended()
        Dim folder As String = Path.Combine(Fixture.Folder, "terms")
        Directory.CreateDirectory(folder)
        Dim terms As New UniReport.PDF.pdfDocument("AGB", "test")
        terms.addPage(842, 595).addText("Allgemeine Geschaeftsbedingungen", 50, 700)
        terms.createPDF(Path.Combine(folder, "agbde.pdf"))
        Dim report As New BOReportClass With {.PDFFolder = folder, .ImageFolder = folder, .Customer = "BO", .LangArr = Fixture.LangArr("Deutsch"),
            .dtKundenTexts = Fixture.Table("LANG, KundenID, Row, Texte"), .Vertreter = Fixture.Table("VertreterID")}

        Assert.IsTrue(report.CreatePDF(Fixture.Orders(), 7))
        Dim text As String = Fixture.PdfText(report.GeneratedPDFFile)
        StringAssert.Contains("Schwarz", text)
        StringAssert.Contains("Allgemeine Geschaeftsbedingungen", text)
    End Sub

End Class
