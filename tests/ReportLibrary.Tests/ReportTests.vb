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
        Dim report As Object = NewReport(customer)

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

    ''' <summary>A quantity in the 19th size counts in the pieces and the purchase value of the totals.</summary>
    <Test>
    Public Sub OrderTotalsCountTheNineteenthSize()
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        ds.Auftragspositionen.Rows(0)("ME19") = 5
        Dim pieces As Integer, value As Double
        Utils.CalculateOrderTotals(ds, "7", "ProduktbereichText", "Artikelgruppe", "Farbe", pieces, value)
        Assert.AreEqual(44, pieces)
        Assert.AreEqual(1020, value)
    End Sub

    ''' <summary>A position whose price changes between sizes prints its last price group (13 at 55), also when PR19 holds that price.</summary>
    <TestCase("BELRIDEX"), TestCase("BO"), TestCase("BRISATRA"), TestCase("JALROZO"), TestCase("OBDATIA"), TestCase("SYVEZA"),
     TestCase("TORRIMEXMULTI"), TestCase("ZENVORIO")>
    Public Sub TheLastPriceGroupIsPrinted(customer As String)
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        Dim position As DataRow = ds.Auftragspositionen.Rows(0)
        position("PR01") = 50D : position("PR02") = 55D : position("PR19") = 55D
        Dim report As Object = NewReport(customer)

        Assert.IsTrue(report.CreatePDF(ds, 7))
        StringAssert.Contains((13 * 55D).ToString("#,##0.00"), Fixture.PdfText(report.GeneratedPDFFile))
    End Sub

    ''' <summary>A position with no pieces still leaves the confirmation whole.</summary>
    <TestCase("BRISATRA"), TestCase("JALROZO")>
    Public Sub APositionWithoutPiecesIsPrinted(customer As String)
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        ds.Auftragspositionen.Rows(1)("ME01") = 0
        Dim report As Object = NewReport(customer)

        Assert.IsTrue(report.CreatePDF(ds, 7))
        StringAssert.Contains("Sneaker Alpha", Fixture.PdfText(report.GeneratedPDFFile))
    End Sub

    ''' <summary>The subtotals and totals of a customer who pays in US dollars show no euro.</summary>
    <TestCase("RENVETIA"), TestCase("SYNOZA"), TestCase("TALNODEX")>
    Public Sub TotalsUseTheCustomersCurrency(customer As String)
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        For Each order As DataRow In ds.Auftraege.Rows : order("KundeWaehrung") = "USD" : Next
        Dim report As Object = NewReport(customer)

        Assert.IsTrue(report.CreatePDF(ds, 7))
        Assert.That(Fixture.PdfText(report.GeneratedPDFFile), Does.Not.Contain("€").And.Not.Match("\bEU\b"))
    End Sub

    ''' <summary>The representative's fax line shows the fax number (030-2), not the phone number.</summary>
    <TestCase("CYDENIA"), TestCase("OBROZA")>
    Public Sub TheFaxLineShowsTheFaxNumber(customer As String)
        Dim report As Object = NewReport(customer)

        Assert.IsTrue(report.CreatePDF(Fixture.Orders(), 7))
        StringAssert.Contains("030-2", Fixture.PdfText(report.GeneratedPDFFile))
    End Sub

    ''' <summary>Discounts lower the net total that VAT and gross are worked out from: 10 % off 920,00 is 828,00 net, 985,32 gross.</summary>
    <Test>
    Public Sub TheOrderDiscountLowersVATAndGross()
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        ds.Auftraege.Rows(0)("Rabatt") = 10
        Dim report As Object = NewReport("TELVAZO")

        Assert.IsTrue(report.CreatePDF(ds, 7))
        StringAssert.Contains(985.32D.ToString("#,##0.00"), Fixture.PdfText(report.GeneratedPDFFile))
    End Sub

    ''' <summary>A fractional VAT rate counts as stored: 7,7 % on 920,00 is 70,84 VAT, 990,84 gross.</summary>
    <Test>
    Public Sub AFractionalVATRateIsNotRounded()
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        ds.Auftraege.Rows(0)("KundeLaendercode") = "CH"
        Dim report As Object = NewReport("ALDEFEN30")

        Assert.IsTrue(report.CreatePDF(ds, 7))
        StringAssert.Contains(990.84D.ToString("#,##0.00"), Fixture.PdfText(report.GeneratedPDFFile))
    End Sub

    ''' <summary>The extra payment-terms discount of 3 % prints as 3,00 %.</summary>
    <TestCase("PELBETIX"), TestCase("QUAVIVIO")>
    Public Sub ThePaymentTermsDiscountPrintsItsPercentage(customer As String)
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        ds.Auftraege.Rows(0)("KundeZahlungsbedingung2") = "3"
        Dim report As Object = NewReport(customer)

        Assert.IsTrue(report.CreatePDF(ds, 7))
        StringAssert.Contains("L1006 " & 3D.ToString("#,##0.00") & " %", Fixture.PdfText(report.GeneratedPDFFile))
    End Sub

    ''' <summary>A customer name with a slash is written into the file name of the PDF folder.</summary>
    <TestCase("ALDEFEN30"), TestCase("HUBERHOLDING40Metro")>
    Public Sub ACustomerNameWithASlashGivesAFileInThePDFFolder(customer As String)
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        ds.Auftraege.Rows(0)("KundeName1") = "Schuh / Sohn"
        Dim report As Object = NewReport(customer)

        Assert.IsTrue(report.CreatePDF(ds, 7))
        FileAssert.Exists(report.GeneratedPDFFile)
    End Sub

    ''' <summary>The price and country lookups read the customer's server database.</summary>
    <TestCase("BELRIDEX"), TestCase("SOLROLIO")>
    Public Sub TheLookupsReadTheServerDatabase(customer As String)
        Dim report As Object = NewReport(customer)

        Assert.AreEqual(12.5, report.GetRefillmentAmount("A1", "03", 1))
        Assert.AreEqual("Deutschland", report.GetLieferLand(49))
    End Sub

    ''' <summary>The signature is on the confirmation, as the 800 x 368 picture it is drawn into.</summary>
    <TestCase("LORLALOR"), TestCase("ZALSAVO30")>
    Public Sub TheSignatureIsOnThePage(customer As String)
        Dim report As Object = NewReport(customer)

        Assert.IsTrue(report.CreatePDF(Fixture.Orders(), 7))
        StringAssert.IsMatch("\s800\s+368\s", Fixture.Poppler("pdfimages -list {0}", report.GeneratedPDFFile))
    End Sub

    ''' <summary>The footer texts 6, 1, 2 and 3 stand on lines of their own.</summary>
    <Test>
    Public Sub TheFooterTextsDoNotOverprint()
        Dim report As Object = NewReport("SYVEZA")

        Assert.IsTrue(report.CreatePDF(Fixture.Orders(), 7))
        StringAssert.IsMatch("Text 6\s*\n\s*Text 1\s*\n\s*Text 2\s*\n\s*Text 3", Fixture.PdfText(report.GeneratedPDFFile))
    End Sub

    ''' <summary>An order the layout can't read to the end (a signature cut short) fails, and no part of it is written as the confirmation.</summary>
    <TestCase("HUBERHOLDING"), TestCase("HUBERHOLDING40")>
    Public Sub AnOrderThatCannotBeReadFails(customer As String)
        Dim ds As DataSetConfirmAuftraege = Fixture.Orders()
        ds.Auftraege.Rows(0)("Signatur") = "0A0A14"
        Dim report As Object = NewReport(customer)

        Assert.IsFalse(report.CreatePDF(ds, 7))
        Assert.IsEmpty(report.GeneratedPDFFile)
    End Sub

    ''' <summary>The class the program picks for the customer, set up as the program sets it up.</summary>
    Private Function NewReport(customer As String) As Object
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
        Return report
    End Function

End Class
