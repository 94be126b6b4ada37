Imports System.IO
Imports NUnit.Framework

<TestFixture>
Public Class ReportTests

    <OneTimeSetUp>
    Public Sub SetUp()
        Fixture.Databases() : log4net.Config.BasicConfigurator.Configure()
    End Sub

    ''' <summary>The class the program picks for the customer writes the order (and only it) into a PDF.</summary>
    <TestCase("BELRIDEX"), TestCase("BO"), TestCase("BRIMEFEN"), TestCase("BRISATRA"), TestCase("CALVANIX"), TestCase("COMELEO"),
     TestCase("CYDENIA"), TestCase("GARDANIA"), TestCase("HUBERHOLDING40Metro"), TestCase("JALROZO"),
     TestCase("LANVOTEC2"), TestCase("LORDEVAN"), TestCase("LORRINOR"), TestCase("OBDATIA"), TestCase("OBROZA"),
     TestCase("PELBETIX"), TestCase("QUAVIVIO"), TestCase("RENVETIA"), TestCase("SYNOZA"), TestCase("SYVANOR"),
     TestCase("SYVEZA"), TestCase("TALNODEX"), TestCase("TELVAZO"), TestCase("VALTETOR"), TestCase("ZALSAVO30"), TestCase("ZENVORIO")>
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
