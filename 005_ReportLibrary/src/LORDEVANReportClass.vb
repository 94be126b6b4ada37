' Builds the PDF for one order. It draws a header with address lines, a logo, customer data and
' order data, then a table of order positions with sizes and quantities, subtotals by product area
' and delivery date, grand totals with discount and margin, a signature image, contact and address
' blocks, and footers on every page. Each page break adds a page to both documents at once, so
' page n of sgLordevan pairs with index n - 1 of xpdf. A single running baseline, intTest, moves
' down the table and starts a new page once it falls below 90. The first Auftraege row supplies
' all header data, and Auftragspositionen rows are printed in table order.
Imports UniReport.PDF
Imports WebSupergoo.ABCpdf5
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text


''' <summary>
''' Report class whose only member with code is the MakePDF override. LangArr texts by index,
''' ImageFolder, PDFFolder, GeneratedPDFFile and parseString are used by it but are not declared in
''' this class.
''' </summary>
Public Class LORDEVANReportClass
    Inherits ReportBaseClass


    'Async-Eingabe-Deklar:
    Dim captureGraphics As Graphics
    Dim captureBitmap As Bitmap
    Dim hasCapture As Boolean
    Dim oldX, oldY As Integer
    'Asynchrone Signatur
    Dim SigData As String
    Dim SigMoves As Int16
    'Max. 501 Punkte über eine Signatur
    Dim SigArrayX(500) As Int16
    Dim SigArrayY(500) As Int16
    ''' <summary>
    ''' Drawing surface for the signature bitmap in MakePDF, together with SigData above, which
    ''' receives the raw hex signature text. It is created on each call and disposed at the end of
    ''' the signature step, so between calls the field holds a disposed object and must be recreated
    ''' before use.
    ''' </summary>
    Dim gphDraw As Graphics
    ''' <summary>
    ''' Dark blue pen, 4 units wide, used for every signature stroke; the signature coordinates are
    ''' scaled by the same factor of 4.
    ''' </summary>
    Dim szinToll As New Pen(Drawing.Color.DarkBlue, 4)   'Rettentoll
    Dim Lang As String = "GE"
    ''' <summary>
    ''' Added to the left-hand X positions: the header address box, the counter and description
    ''' columns, and the row labels. With 50, the counter column lands at 90 and the description at
    ''' 110, while fixed X values such as 330, 610 or 670 do not move.
    ''' </summary>
    Dim PrinterOffset As Integer = 50

    ''' <summary>
    ''' Reads the first Auftraege row and all Auftragspositionen rows of MyDS; AuftragsID only
    ''' labels the order and names the file. On return GeneratedPDFFile holds the written path. Any
    ''' of these throws and stops the method before the file is written: an empty Auftraege table, a
    ''' missing column, or a DBNull in a field that is converted, such as Auftragsdatum or LfzAb.
    ''' </summary>
    Protected Overloads Overrides Sub MakePDF(ByVal MyDS As ReportLibrary.DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim xPos As Integer
        Dim ObererY As Integer
        Dim FarbeVorher, ProduktbereichVorher As String
        Dim KuDB As Boolean = False
        Dim KuDF As Boolean = False
        Dim SummeVK, SummeVKbericht, SummeVKTotal As Decimal
        Dim SummeVKFarbe, SummeVKProduktbereich As Decimal
        Dim SummeVKFarbeP, SummeVKProduktbereichP As Decimal


        Dim SummeEK As Decimal
        Dim SummeEKFarbe, SummeEKProduktbereich As Decimal
        Dim SummeEKTotal As Decimal
        Dim SummeMenge, SummeMengebericht As Decimal
        Dim SummeMengeFarbe, SummeMengeProduktbereich As Decimal
        Dim intTest As Integer
        Dim totCount As Integer
        Dim dblTotCount As Double
        ' ABCpdf document laid out in landscape points, 842 wide and 595 high. Its origin is at
        ' the bottom left, so Y values fall as content moves down the page.
        Dim sgLordevan As Doc = New Doc
        Dim iRowPos As Integer
        Dim strAuftragsartText As String
        Dim MySuchString As String
        Dim ImageFile As String
        Dim tmpInteger, tmpInteger2 As Integer
        Dim tmpString As String
        Dim tmpDate As Date
        Dim Waehrung As String
        Dim strSummeFarbe, strSummeProduktbereich As String
        Dim strSummeFarbeEnde, strSummeProduktbereichEnde As String
        Dim strSummeEK As String
        ' Every element is drawn twice, once to sgLordevan and once to xpdf, and each page break
        ' adds a page to both. Only xpdf is written to a file at the end. Keep the two calls of
        ' each pair together when moving anything.
        Dim xpdf As pdfDocument = New pdfDocument("Lordevan pdf layout", "SOLROLIO GmbH.")
        ' Current page of xpdf. Each page break replaces it with a fresh page, and the footer
        ' loops later fetch pages again by index.
        Dim xpage As pdfPage = xpdf.addPage(595, 842)
        Dim tmpX, tmpY As Integer
        Dim tmpDblo As Double

        '------ hier werden die logos und die adresse eingefügt
        sgLordevan.MediaBox.Width = 842
        sgLordevan.MediaBox.Height = 595
        sgLordevan.Rect.Width = 842
        sgLordevan.Rect.Height = 595
        ' Rect is the area AddText lays text into; it starts as the whole page at origin 0,0.
        sgLordevan.Rect.Position(0, 0)
        sgLordevan.Font = sgLordevan.AddFont("Helvetica")

        ' With the default offset tmpInteger is 80. The three address lines therefore sit in
        ' 12-point-high boxes from x 80 to 300 (485–497, 473–485 and 461–473), centred by HPos
        ' 0.5.
        tmpInteger = 30 + PrinterOffset
        sgLordevan.FontSize = 10
        sgLordevan.HPos = 0.5
        sgLordevan.Rect.String = tmpInteger.ToString & " 485 300 497"
        sgLordevan.AddText("Musterweg 1, Haus A, D-00000 Musterstadt")
        sgLordevan.Rect.String = tmpInteger.ToString & " 473 300 485"
        sgLordevan.AddText("Tel.: +49 ( 0 ) 30 123 456-10 Fax : -19")
        sgLordevan.Rect.String = tmpInteger.ToString & " 461 300 473"
        sgLordevan.AddText("E-Mail: verkauf@firma.example")


        ' xpdf gets the same three lines at x 80 with width 220. Its Y steps 497, 485, 473,
        ' matching the top of each sgLordevan box.
        tmpY = 497
        xpage.addParagraph("Musterweg 1, Haus A, D-00000 Musterstadt", tmpInteger, tmpY, Enumerators.predefinedFont.Helvetica, 10, 220, 0, Enumerators.predefinedAlignment.Center)
        tmpY = tmpY - 12
        xpage.addParagraph("Tel.: +49 ( 0 ) 30 123 456-10 Fax : -19", tmpInteger, tmpY, Enumerators.predefinedFont.Helvetica, 10, 220, 0, Enumerators.predefinedAlignment.Center)
        tmpY = tmpY - 12
        xpage.addParagraph("E-Mail: verkauf@firma.example", tmpInteger, tmpY, Enumerators.predefinedFont.Helvetica, 10, 220, 0, Enumerators.predefinedAlignment.Center)

        ' HPos and Rect go back to left-aligned and full-page, so text placed later by Pos is not
        ' confined to the last address box.
        sgLordevan.HPos = 0
        sgLordevan.Rect.Width = 842
        sgLordevan.Rect.Height = 595
        sgLordevan.Rect.Position(0, 0)

        '-- Lordevan Labels
        ImageFile = ImageFolder & "\LORDEVANL.JPG"

        ' The logo box runs from x 110 to 260 and y 510 to 550, 150 by 40. When the file does not
        ' exist the logo is skipped on both documents and nothing else changes.
        intTest = 60 + PrinterOffset
        sgLordevan.Rect.String = intTest.ToString & " 510 260 550"
        If File.Exists(ImageFile) Then
            sgLordevan.AddImage(ImageFile)
        End If
        If File.Exists(ImageFile) Then
            xpage.addImage(ImageFile, 110, 510, 40, 150)
        End If


        sgLordevan.Rect.Width = 842
        sgLordevan.Rect.Height = 595
        sgLordevan.Rect.Position(0, 0)

        '------ die Konstanten für die einzelnen Spalten:
        Dim c1 As Integer = 330
        ' c1, c2 and c3 are the xpdf X positions for the customer block and for the label and
        ' value columns on the right. They equal the literal 330, 600 and 700 used for sgLordevan,
        ' so a change needs both.
        Dim c2 As Integer = 600
        Dim c3 As Integer = 700

        ' mYPos is the xpdf Y for the header rows. sgLordevan uses literal Y values instead, so
        ' the two are kept in step only by the matching subtractions below.
        Dim mYPos As Integer = 550


        sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
        sgLordevan.FontSize = 20
        sgLordevan.Pos.X = 330
        sgLordevan.Pos.Y = 550
        ' All header fields come from Rows(0); AddText receives the raw field value.
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartText"))
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartText"), c1, mYPos, Enumerators.predefinedFont.Helvetica_Bold, 20)

        sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
        sgLordevan.FontSize = 10
        sgLordevan.Pos.X = 330
        sgLordevan.Pos.Y = 514
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1"))
        ' mYPos moves in 12-point steps that follow the fixed sgLordevan Y values: 550, then 514
        ' after the 36-point gap under the title, then 502, 490, 478, 466 and 454.
        mYPos = mYPos - 36
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1"), c1, mYPos, Enumerators.predefinedFont.Helvetica_Bold, 10)

        sgLordevan.Pos.X = 330
        sgLordevan.Pos.Y = 502
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2"))
        mYPos = mYPos - 12
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2"), c1, mYPos, Enumerators.predefinedFont.Helvetica_Bold, 10)

        sgLordevan.Pos.X = 330
        sgLordevan.Pos.Y = 490
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3"))
        mYPos = mYPos - 12
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3"), c1, mYPos, Enumerators.predefinedFont.Helvetica_Bold, 10)

        ' From the street line on, sgLordevan switches to regular Helvetica, while xpdf keeps
        ' Helvetica_Bold for every customer line.
        sgLordevan.Font = sgLordevan.AddFont("Helvetica")
        sgLordevan.Pos.X = 330
        sgLordevan.Pos.Y = 478
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse"))
        mYPos = mYPos - 12
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse"), c1, mYPos, Enumerators.predefinedFont.Helvetica_Bold, 10)

        sgLordevan.Pos.X = 330
        sgLordevan.Pos.Y = 466
        ' Postal code and town are joined with a single space; ToString turns a DBNull in either
        ' field into an empty string.
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString)
        mYPos = mYPos - 12
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, c1, mYPos, Enumerators.predefinedFont.Helvetica_Bold, 10)

        sgLordevan.Pos.X = 330
        sgLordevan.Pos.Y = 454
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand"))
        mYPos = mYPos - 12
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand"), c1, mYPos, Enumerators.predefinedFont.Helvetica_Bold, 10)

        ' The right-hand block restarts at Y 550, with labels at 600 and values at 700. mYPos is
        ' reset so xpdf follows the same rows.
        mYPos = 550
        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 550
        sgLordevan.AddText(LangArr(437))
        sgLordevan.Pos.X = 700
        sgLordevan.Pos.Y = 550
        sgLordevan.AddText(AuftragsID.ToString)
        xpage.addText(LangArr(437), c2, mYPos, Enumerators.predefinedFont.Helvetica, 10)
        xpage.addText(AuftragsID.ToString, c3, mYPos, Enumerators.predefinedFont.Helvetica, 10)

        sgLordevan.FontSize = 10


        ' Auftragsdatum is assigned to a Date, so the field must hold a date value.
        ' ToShortDateString then formats it in the current culture.
        tmpDate = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 538
        sgLordevan.AddText(LangArr(372) & ":")
        sgLordevan.Pos.X = 700
        sgLordevan.Pos.Y = 538
        sgLordevan.AddText(tmpDate.ToShortDateString)
        mYPos = mYPos - 12
        xpage.addText(LangArr(372), c2, mYPos, Enumerators.predefinedFont.Helvetica, 10)
        xpage.addText(tmpDate.ToShortDateString, c3, mYPos, Enumerators.predefinedFont.Helvetica, 10)

        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 526
        sgLordevan.Pos.X = 700
        sgLordevan.Pos.Y = 526

        If MyDS.Tables("Auftragspositionen").Rows.Count > 0 Then
            tmpString = Left(MyDS.Tables("Auftragspositionen").Rows(0).Item("Artikel"), 3)
            MySuchString = MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzAb")
        Else
            MySuchString = String.Empty
        End If
        ' mYPos steps twice here, from 538 through 526 to 514, so the xpdf customer number lines
        ' up with sgLordevan's Y 514.
        mYPos = mYPos - 12
        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 514
        sgLordevan.AddText(LangArr(160) & ":")
        sgLordevan.Pos.X = 700
        sgLordevan.Pos.Y = 514
        ' A KundenID of exactly -1 prints the LangArr(444) text in red instead of a number. Any
        ' other ID prints its absolute value, so -5 and 5 both show as 5. The colour goes back to
        ' black right away so that later text is not red.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            sgLordevan.Color.String = "255 0 0"
            sgLordevan.AddText(LangArr(444))
            sgLordevan.Color.String = "0 0 0"
        Else
            sgLordevan.AddText(Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))).ToString)
        End If
        mYPos = mYPos - 12
        xpage.addText(LangArr(160) & ":", c2, mYPos, Enumerators.predefinedFont.Helvetica, 10)
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            xpage.addText(LangArr(444), c3, mYPos, Enumerators.predefinedFont.Helvetica, 10, Enumerators.predefinedColor.pdfColorRed)
        Else
            xpage.addText(Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))).ToString, c3, mYPos, Enumerators.predefinedFont.Helvetica, 10)
        End If


        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 502
        sgLordevan.AddText(LangArr(324) & ":")
        sgLordevan.Pos.X = 700
        sgLordevan.Pos.Y = 502
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag"))
        mYPos = mYPos - 12
        xpage.addText(LangArr(324) & ":", c2, mYPos, Enumerators.predefinedFont.Helvetica, 10)
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag"), c3, mYPos, Enumerators.predefinedFont.Helvetica, 10)

        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 490
        sgLordevan.AddText(LangArr(26))
        sgLordevan.Pos.X = 700
        sgLordevan.Pos.Y = 490
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") & " " & MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname"))
        mYPos = mYPos - 12
        xpage.addText(LangArr(26), c2, mYPos, Enumerators.predefinedFont.Helvetica, 10)
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") & " " & MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname"), c3, mYPos, Enumerators.predefinedFont.Helvetica, 10)

        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 466
        sgLordevan.Pos.X = 700
        sgLordevan.Pos.Y = 466

        ' mYPos keeps stepping through three rows that draw nothing: 478, 466 and 454. The remark
        ' then lands at 442 in xpdf, while sgLordevan places it at 418.
        mYPos = mYPos - 12

        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 454
        sgLordevan.Pos.X = 700
        sgLordevan.Pos.Y = 454
        mYPos = mYPos - 12

        sgLordevan.Pos.X = 600
        sgLordevan.Pos.Y = 430
        mYPos = mYPos - 12

        sgLordevan.Pos.X = 330
        sgLordevan.Pos.Y = 418
        ' The order remark is red on sgLordevan and light red on xpdf; the colour is reset after
        ' it.
        sgLordevan.Color.String = "255 0 0"
        sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"))
        sgLordevan.Color.String = "0 0 0"
        mYPos = mYPos - 12
        xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), c1, mYPos, Enumerators.predefinedFont.Helvetica, 10, Enumerators.predefinedColor.pdfColorLightRed)

        ' FirstY is an Object, so the arithmetic on it below is late-bound. It starts at header
        ' row 385 and drops 12 at a time: 373 for the second header row and 361 for the rule under
        ' the headers.
        Dim FirstY As Object = 385


        ' Table column X positions with the default offset: 90 counter, 110 description, 338
        ' sizes, 610 prices, 670 pieces, 710 values and 750 dates. sgLordevan repeats them as
        ' literals.
        Dim tmpX0 As Integer = 40 + PrinterOffset
        Dim tmpX1 As Integer = 60 + PrinterOffset
        Dim tmpX2 As Integer = 338
        Dim tmpX3 As Integer = 610
        Dim tmpX4 As Integer = 670
        Dim tmpX5 As Integer = 710
        Dim tmpX6 As Integer = 750


        sgLordevan.FontSize = 8
        sgLordevan.Pos.Y = 385
        sgLordevan.Pos.X = 40 + PrinterOffset
        sgLordevan.AddText(LangArr(445))
        sgLordevan.Pos.X = 60 + PrinterOffset
        sgLordevan.AddText(LangArr(418))
        '------------------------
        ' die Ursprungsposition Y sgLordevan.Pos.X = 298
        sgLordevan.Pos.X = 298
        xpage.addText(LangArr(445), tmpX0, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        xpage.addText(LangArr(418), tmpX1, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        '------------------------
        sgLordevan.Pos.X = 338
        sgLordevan.AddText(LangArr(354))
        xpage.addText(LangArr(354), tmpX2, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.X = 610
        sgLordevan.AddText(LangArr(149))
        xpage.addText(LangArr(149), tmpX3, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.X = 670
        sgLordevan.AddText(LangArr(422))
        xpage.addText(LangArr(422), tmpX4, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.X = 710
        sgLordevan.AddText("EK-Wert")
        xpage.addText(LangArr(625), tmpX5, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.X = 750
        sgLordevan.AddText(LangArr(345) & " " & LangArr(95))
        xpage.addText(LangArr(345) & " " & LangArr(95), tmpX6, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)

        ' Second header row at 373. xpdf writes single spaces in the columns that have no second
        ' label.
        FirstY = FirstY - 12
        xpage.addText(" ", tmpX0, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.Y = 373
        sgLordevan.Pos.X = 60 + PrinterOffset
        xpage.addText(" ", tmpX1, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        xpage.addText(" ", tmpX2, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.X = 610
        sgLordevan.AddText(LangArr(421))
        xpage.addText(LangArr(421), tmpX3, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.X = 670
        sgLordevan.AddText("VE")
        xpage.addText("VE", tmpX4, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        xpage.addText(" ", tmpX5, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.X = 750
        sgLordevan.AddText(LangArr(345) & " " & LangArr(94))
        xpage.addText(LangArr(345), tmpX6, FirstY, Enumerators.predefinedFont.Helvetica_Bold, 8)

        ' A 2-point header rule at Y 360 (373 - 13) spans x 30 to 812 on sgLordevan. xpdf draws
        ' its rule at 361, starting at the offset of 50.
        sgLordevan.Width = 2
        sgLordevan.AddLine(30, 373 - 13, 812, 373 - 13)

        FirstY = FirstY - 12
        xpage.drawLine(PrinterOffset, FirstY, 812, FirstY, Enumerators.predefinedLineStyle.pdfLineSolid, 2)

        Dim tmpY1 As Integer = 373 - 25
        Dim tmpY2 As Integer
        ' intTest is the running baseline for table rows on both documents. It starts at 352, just
        ' under the header rule, and every row, subtotal and total lowers it.
        intTest = 352
        Dim Counter As Integer = 1
        ' Order totals that ignore grouping: XAuftragsSumme counts pieces as an Integer, while
        ' XEKSumme and XVKSumme add each row's purchase and sale values.
        Dim XAuftragsSumme As Integer = 0
        Dim XEKSumme As Decimal = 0
        Dim XVKSumme As Decimal = 0

        SummeEKTotal = 0
        SummeVKTotal = 0
        SummeMenge = 0
        SummeMengebericht = 0
        ' The two Vorher values hold the group keys of the previous row. ProduktbereichVorher
        ' keeps the LfzAb date as short-date text, and FarbeVorher keeps ProduktbereichText. "--"
        ' means no group has started yet, which stops a subtotal from printing before the first
        ' row.
        ProduktbereichVorher = "--"
        SummeVKProduktbereich = 0
        SummeVKProduktbereichP = 0
        FarbeVorher = "--"
        SummeVKFarbe = 0
        SummeVKFarbeP = 0
        ' Currency text follows every amount. A blank KundeWaehrung defaults to EUR, and the code
        ' is trimmed and uppercased. EUR then becomes € and USD becomes $, while any other code is
        ' printed as it is, so " chf" gives CHF.
        Waehrung = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        If Waehrung.Trim = "" Then Waehrung = "EUR"
        Waehrung = UCase(Waehrung.Trim)

        If Waehrung = "EUR" Then Waehrung = "€"
        If Waehrung = "USD" Then Waehrung = "$"

        ' Group breaks, subtotals and the group sums run only while xxxx is True.
        Dim xxxx As Boolean = True


        Dim i As Integer
        Dim LastValuePreis, GetValuePreis As Decimal
        Dim SumeVKAnzahl As Decimal
        ' One pass over the positions in DataTable order. Grouping compares each row only with the
        ' previous one, so rows must arrive ordered by LfzAb and then ProduktbereichText for a
        ' subtotal to cover a whole group. With no rows the loop is skipped, and the totals below
        ' print zeros.
        For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

            If xxxx = True Then

                '- hier wird die Überschrift erstellt, die Anzahl, wert vk und ...
                If (FarbeVorher <> MyDS.Tables("Auftragspositionen").Rows(i).Item("ProduktbereichText")) Or (ProduktbereichVorher <> MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb").ToShortDateString) Then

                    ' Example: date A holds area X worth 100 and area Y worth 50, then date B
                    ' follows. At the first Y row the area changes but the date does not, so
                    ' subtotal X 100 prints. At the first B row the sums are 50 and 150, so Y 50
                    ' prints before the date subtotal of 150. Had date A held only X, the two sums
                    ' would both be 100 and only the date subtotal would print.
                    If ((FarbeVorher <> "--") And Not ((SummeVKFarbe = SummeVKProduktbereich) And (ProduktbereichVorher <> MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb").ToShortDateString))) Then
                        ' Page check before drawing: below 90 both documents get a new page and
                        ' the baseline restarts at 530, under the Y 550 line that continuation
                        ' pages receive later.
                        If intTest < 90 Then
                            intTest = 530
                            sgLordevan.Page = sgLordevan.AddPage()
                            xpage = xpdf.addPage(595, 842)
                        End If
                        sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
                        sgLordevan.FontSize = 8
                        sgLordevan.Pos.Y = intTest
                        sgLordevan.Pos.X = 330
                        strSummeFarbe = SummeVKFarbe.ToString("#,##0.00")
                        sgLordevan.Rect.Position(690, intTest - 10)
                        sgLordevan.Rect.Width = 50
                        sgLordevan.Rect.Height = 10
                        sgLordevan.HPos = 1
                        sgLordevan.HPos = 0
                        sgLordevan.Rect.Width = 842
                        sgLordevan.Rect.Height = 595
                        sgLordevan.Rect.Position(0, 0)

                        ' The subtotal label is the date, the product area and LangArr(422). The
                        ' piece count goes at 670.
                        sgLordevan.Pos.Y = intTest
                        sgLordevan.Pos.X = 60 + PrinterOffset
                        sgLordevan.AddText(ProduktbereichVorher & " " & FarbeVorher & " " & LangArr(422))
                        xpage.addText(ProduktbereichVorher & " " & FarbeVorher & " " & LangArr(422), tmpX1, intTest, Enumerators.predefinedFont.Helvetica, 8)
                        sgLordevan.Pos.Y = intTest
                        sgLordevan.Pos.X = 670
                        ' SummeVKFarbeP is the group's piece count, summed from TotalCount, and is
                        ' printed as a Decimal.
                        sgLordevan.AddText(SummeVKFarbeP)
                        xpage.addText(SummeVKFarbeP, tmpX4, intTest, Enumerators.predefinedFont.Helvetica, 8)
                        sgLordevan.Pos.X = 690
                        ' The amount is right-aligned (HPos 1) in a 50 by 10 box from x 690 to 740
                        ' whose top is the baseline; at intTest 352 that is y 342 to 352. HPos and
                        ' Rect are reset afterwards so that later text placed by Pos is not
                        ' squeezed into the box.
                        sgLordevan.Rect.Position(690, intTest - 10)
                        sgLordevan.Rect.Width = 50
                        sgLordevan.Rect.Height = 10
                        sgLordevan.HPos = 1
                        sgLordevan.AddText(SummeVKFarbe.ToString("#,##0.00") & " " & Waehrung)
                        xpage.addText(SummeVKFarbe.ToString("#,##0.00") & " " & Waehrung, tmpX4 + 20, intTest - 10, Enumerators.predefinedFont.Helvetica, 8)

                        sgLordevan.HPos = 0
                        sgLordevan.Rect.Width = 842
                        sgLordevan.Rect.Height = 595
                        sgLordevan.Rect.Position(0, 0)

                        sgLordevan.Pos.Y = intTest
                        sgLordevan.Width = 1
                        ' A 1-point rule 15 below the baseline closes the product-area group, and
                        ' the baseline then moves down 18.
                        sgLordevan.AddLine(30, intTest - 15, 812, intTest - 15)

                        xpage.drawLine(30, intTest - 15, 812, intTest - 15)


                        intTest = intTest - 18
                    End If

                    ' The new product area becomes the current group and its sums restart at zero.
                    ' This also runs for the first row, replacing the "--" start value.
                    FarbeVorher = MyDS.Tables("Auftragspositionen").Rows(i).Item("ProduktbereichText")

                    SummeVKFarbe = 0
                    SummeVKFarbeP = 0

                    SummeEKFarbe = 0
                    SummeMengeFarbe = 0
                End If
                ' Date break on LfzAb. It is checked after the product-area break, so an area
                ' subtotal always prints above the date subtotal it belongs to.
                If ProduktbereichVorher <> MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb").ToShortDateString Then
                    ' Nothing prints for the first row, where the previous date is still "--".
                    If Not (ProduktbereichVorher = "--") Then
                        If intTest < 90 Then
                            intTest = 530
                            sgLordevan.Page = sgLordevan.AddPage()
                            xpage = xpdf.addPage(595, 842)
                        End If
                        sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
                        sgLordevan.FontSize = 8
                        sgLordevan.Pos.Y = intTest
                        sgLordevan.Pos.X = 330
                        strSummeProduktbereich = SummeVKProduktbereich.ToString("#,##0.00")
                        sgLordevan.Rect.Position(690, intTest - 10)
                        sgLordevan.Rect.Width = 50
                        sgLordevan.Rect.Height = 10
                        sgLordevan.HPos = 1
                        sgLordevan.HPos = 0
                        sgLordevan.Rect.Width = 842
                        sgLordevan.Rect.Height = 595
                        sgLordevan.Rect.Position(0, 0)

                        sgLordevan.Pos.Y = intTest
                        sgLordevan.Pos.X = 60 + PrinterOffset
                        ' The date subtotal shows the date with LangArr(422), the piece count at
                        ' 670 and the value in the 690–740 box, in bold on both documents.
                        sgLordevan.AddText(ProduktbereichVorher & " " & LangArr(422))
                        xpage.addText(ProduktbereichVorher & " " & LangArr(422), tmpX1, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)
                        sgLordevan.Pos.Y = intTest
                        sgLordevan.Pos.X = 670
                        sgLordevan.AddText(SummeVKProduktbereichP)
                        xpage.addText(SummeVKProduktbereichP, tmpX4, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)
                        sgLordevan.Pos.X = 690
                        sgLordevan.Rect.Position(690, intTest - 10)
                        sgLordevan.Rect.Width = 50
                        sgLordevan.Rect.Height = 10
                        sgLordevan.HPos = 1
                        sgLordevan.AddText(SummeVKProduktbereich.ToString("#,##0.00") & " " & Waehrung)
                        xpage.addText(SummeVKProduktbereich.ToString("#,##0.00") & " " & Waehrung, tmpX5, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)

                        sgLordevan.HPos = 0
                        sgLordevan.Rect.Width = 842
                        sgLordevan.Rect.Height = 595
                        sgLordevan.Rect.Position(0, 0)

                        sgLordevan.Pos.Y = intTest
                        ' A date group ends with a 2-point rule and a 36-point step, twice the 18
                        ' of an area subtotal, which leaves a gap before the next date. The line
                        ' width goes back to 1 for the row rules.
                        sgLordevan.Width = 2
                        sgLordevan.AddLine(30, intTest - 33, 812, intTest - 33)
                        xpage.drawLine(30, intTest - 12, 812, intTest - 12)
                        intTest = intTest - 36
                        sgLordevan.Width = 1
                    End If
                    ' The new date becomes the outer key, and all four date sums restart.
                    ProduktbereichVorher = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb").ToShortDateString

                    SummeVKProduktbereich = 0
                    SummeVKProduktbereichP = 0
                    SummeEKProduktbereich = 0
                    SummeMengeProduktbereich = 0
                End If

            End If

            ' Second page check, made even when no group changed, so that a row never starts below
            ' 90.
            If intTest < 90 Then
                intTest = 530
                sgLordevan.Page = sgLordevan.AddPage()
                xpage = xpdf.addPage(595, 842)
            End If

            ' First row line: the running number, then Bezeichnung1 and Farbe separated by three
            ' spaces.
            sgLordevan.Font = sgLordevan.AddFont("Helvetica")
            sgLordevan.Pos.Y = intTest
            sgLordevan.Pos.X = 40 + PrinterOffset
            sgLordevan.AddText(Counter)
            xpage.addText(Counter, tmpX0, intTest, Enumerators.predefinedFont.Helvetica, 8)
            sgLordevan.Pos.X = 60 + PrinterOffset
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1") & "   " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbe"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1") & "   " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbe"), tmpX1, intTest, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.Font = sgLordevan.AddFont("Helvetica")
            sgLordevan.HPos = 1
            sgLordevan.HPos = 0
            sgLordevan.Rect.Width = 842
            sgLordevan.Rect.Height = 595
            sgLordevan.Rect.Position(0, 0)

            sgLordevan.Pos.Y = intTest
            ' Sizes GR01 to GR12 go in 7-point type from x 340. Each label widens its column to 30
            ' when it is longer than 5 characters and to 20 otherwise. So a 2-character GR01 puts
            ' GR02 at 360, and a 7-character GR02 then puts GR03 at 390.
            sgLordevan.FontSize = 7
            sgLordevan.Pos.X = 340
            tmpDblo = tmpX2 + 2
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR01"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR01"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR01").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR02"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR02"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR02").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR03"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR03"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR03").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR04"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR04"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR04").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR05"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR05"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR05").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR06"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR06"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR06").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR07"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR07"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR07").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR08"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR08"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR08").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR09"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR09"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR09").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR10"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR10"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR10").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR11"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR11"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR11").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR12"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR12"), tmpDblo, intTest, Enumerators.predefinedFont.Helvetica, 7)

            ' The first line ends with the piece count at 670. Val reads the leading number of
            ' TotalCount, and Format "#" prints it without decimals, so a count of 0 leaves the
            ' cell empty.
            sgLordevan.FontSize = 8
            sgLordevan.Pos.X = 670
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")), "#"), tmpX4, intTest, Enumerators.predefinedFont.Helvetica, 8)


            ' Purchase price EKPreis is right-aligned on sgLordevan in a 40-point box from x 610
            ' to 650, followed by the currency. Assigning it to a Decimal requires a numeric
            ' field.
            sgLordevan.Pos.X = 610
            sgLordevan.Rect.Position(610, intTest - 10)
            sgLordevan.Rect.Width = 40
            sgLordevan.Rect.Height = 10
            sgLordevan.HPos = 1
            GetValuePreis = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            sgLordevan.AddText(GetValuePreis.ToString("#,##0.00") & " " & Waehrung)
            xpage.addText(GetValuePreis.ToString("#,##0.00") & " " & Waehrung, tmpX3, intTest, Enumerators.predefinedFont.Helvetica, 8)
            sgLordevan.Pos.X = 690
            sgLordevan.Rect.Position(690, intTest - 10)
            sgLordevan.Rect.Width = 50
            sgLordevan.Rect.Height = 10
            sgLordevan.HPos = 1
            ' The row's purchase value TotalEKWert is right-aligned in the 690–740 box.
            SummeEK = MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
            sgLordevan.AddText(SummeEK.ToString("#,##0.00") & " " & Waehrung)
            xpage.addText(SummeEK.ToString("#,##0.00") & " " & Waehrung, tmpX5, intTest, Enumerators.predefinedFont.Helvetica, 8)
            sgLordevan.Pos.X = 750
            sgLordevan.Pos.Y = intTest - 11
            sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")

            sgLordevan.Font = sgLordevan.AddFont("Helvetica")

            ' Second row line, 11 below the baseline: the sale price VKPreis goes under the
            ' purchase price, again right-aligned in the 610–650 box.
            sgLordevan.Pos.X = 330
            sgLordevan.Rect.Position(610, intTest - 21)
            sgLordevan.Rect.Width = 40
            sgLordevan.Rect.Height = 10
            sgLordevan.HPos = 1
            SumeVKAnzahl = MyDS.Tables("Auftragspositionen").Rows(i).Item("VKPreis")
            sgLordevan.AddText(SumeVKAnzahl.ToString("#,##0.00") & " " & Waehrung)
            xpage.addText(SumeVKAnzahl.ToString("#,##0.00") & " " & Waehrung, tmpX3, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.HPos = 0
            sgLordevan.Rect.Width = 842
            sgLordevan.Rect.Height = 595
            sgLordevan.Rect.Position(0, 0)

            sgLordevan.Pos.Y = intTest - 11
            sgLordevan.Font = sgLordevan.AddFont("Helvetica")

            ' Bezeichnung2 goes under the description on the second line.
            sgLordevan.Pos.X = 60 + PrinterOffset
            sgLordevan.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung2"))
            xpage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung2"), tmpX1, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)

            ' Quantities ME01 to ME12 go under their sizes. The step after each one is taken from
            ' the length of the matching GR label, so every quantity sits directly below its size.
            ' Zero or blank quantities become empty cells through Val and Format "#".
            sgLordevan.Pos.X = 340
            tmpDblo = tmpX2 + 2
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME01")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME01")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR01").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME02")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME02")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR02").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME03")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME03")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR03").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME04")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME04")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR04").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME05")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME05")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR05").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME06")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME06")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR06").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME07")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME07")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR07").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME08")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME08")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR08").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME09")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME09")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR09").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME10")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME10")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR10").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME11")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME11")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i).Item("GR11").ToString.Length > 5 Then
                tmpDblo = tmpDblo + 30
            Else
                tmpDblo = tmpDblo + 20
            End If
            sgLordevan.Pos.X = tmpDblo
            sgLordevan.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME12")), "#"))
            xpage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME12")), "#"), tmpDblo, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.Font = sgLordevan.AddFont("Helvetica")

            ' Assortment note on the second line: 3 assortments and 36 pieces read "( 3 x 12 )".
            ' The division is floating point, so 10 pieces in 4 assortments give 2.5 in the
            ' current culture. The note is left out when either number is 0 or less.
            tmpInteger = Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("AnzahlSortimente"))
            tmpInteger2 = Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
            If (tmpInteger2 > 0) And (tmpInteger > 0) Then
                sgLordevan.Pos.X = 670
                sgLordevan.AddText("( " & tmpInteger.ToString & " x " & (tmpInteger2 / tmpInteger).ToString & " )")
                xpage.addText("( " & tmpInteger.ToString & " x " & (tmpInteger2 / tmpInteger).ToString & " )", tmpX4, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)
            End If


            sgLordevan.Pos.X = 750
            ' Delivery range in the date column: LfzAb with a trailing dash on line one and LfzBis
            ' on line two. Both fields must convert to Date, and xpdf receives the Date values
            ' themselves.
            tmpDate = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzBis")
            sgLordevan.AddText(tmpDate.ToShortDateString)
            xpage.addText(tmpDate, tmpX6, intTest - 11, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.Pos.Y = intTest
            sgLordevan.Pos.X = 750
            tmpDate = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb")
            sgLordevan.AddText(tmpDate.ToShortDateString & " -")
            xpage.addText(tmpDate, tmpX6, intTest, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.Pos.Y = intTest - 11
            ' A third line appears when Kundenartikel or Positionsbemerkung is not blank: the
            ' customer article after its LangArr(150) label and three spaces, then the remark.
            ' Such a row takes 36 points and a plain row 25, each closed by a 1-point rule.
            If (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung"))) > 0) Or (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0) Then
                sgLordevan.Pos.Y = intTest - 22
                sgLordevan.Pos.X = 60 + PrinterOffset
                Dim tmpSTR As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then
                    tmpSTR = tmpSTR & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel")) & "   "
                End If
                tmpSTR = tmpSTR + MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung")
                sgLordevan.AddText(tmpSTR)
                xpage.addText(tmpSTR, tmpX1, intTest - 22, Enumerators.predefinedFont.Helvetica, 8)
                sgLordevan.Width = 1
                sgLordevan.AddLine(30, intTest - 33, 812, intTest - 33)

                xpage.drawLine(PrinterOffset, intTest - 24, 812, intTest - 24)
                intTest = intTest - 36
            Else
                sgLordevan.Width = 1
                sgLordevan.AddLine(30, intTest - 22, 812, intTest - 22)

                xpage.drawLine(PrinterOffset, intTest - 13, 812, intTest - 13)
                intTest = intTest - 25

            End If

            Counter = Counter + 1

            ' The piece total adds Val of TotalCount, rounded into the Integer sum. Purchase and
            ' sale values are added as read.
            XAuftragsSumme = XAuftragsSumme + Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))

            XEKSumme = XEKSumme + MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")

            If xxxx = True Then
                ' Both group sums grow by the row's TotalEKWert and TotalCount. They are printed
                ' and reset at the next break of their level, so each one covers exactly the rows
                ' since that break.
                SummeVKFarbe = SummeVKFarbe + MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
                SummeVKProduktbereich = SummeVKProduktbereich + MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")

                SummeVKFarbeP = SummeVKFarbeP + Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
                SummeVKProduktbereichP = SummeVKProduktbereichP + Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
            End If

            XVKSumme = XVKSumme + MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalVKWert")

            ' Third page check: when this row ended below 90, the next iteration's subtotal or row
            ' starts on a fresh page.
            If intTest < 90 Then
                intTest = 530
                sgLordevan.Page = sgLordevan.AddPage()
                xpage = xpdf.addPage(595, 842)
            End If

        Next

        ' After the last row, the open groups are closed the same way as inside the loop.
        If xxxx = True Then
            ' The final area subtotal is skipped when its sum equals the date sum, as when the
            ' last date held a single product area. With no rows FarbeVorher is still "--", so
            ' neither subtotal prints.
            If (FarbeVorher <> "--") And Not (SummeVKFarbe = SummeVKProduktbereich) Then
                If intTest < 90 Then
                    intTest = 530
                    sgLordevan.Page = sgLordevan.AddPage()
                    xpage = xpdf.addPage(595, 842)
                End If
                sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
                sgLordevan.FontSize = 8
                sgLordevan.Pos.Y = intTest
                sgLordevan.Pos.X = 330
                strSummeFarbeEnde = SummeVKFarbe.ToString("#,##0.00")
                sgLordevan.Rect.Position(690, intTest - 10)
                sgLordevan.Rect.Width = 50
                sgLordevan.Rect.Height = 10
                sgLordevan.HPos = 1
                sgLordevan.HPos = 0
                sgLordevan.Rect.Width = 842
                sgLordevan.Rect.Height = 595
                sgLordevan.Rect.Position(0, 0)

                sgLordevan.Pos.Y = intTest
                sgLordevan.Pos.X = 60 + PrinterOffset
                sgLordevan.AddText(ProduktbereichVorher & " " & FarbeVorher & " " & LangArr(422))
                xpage.addText(ProduktbereichVorher & " " & FarbeVorher & " " & LangArr(422), tmpX1, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)
                sgLordevan.Pos.Y = intTest
                sgLordevan.Pos.X = 670
                sgLordevan.AddText(SummeVKFarbeP)
                xpage.addText(SummeVKFarbeP, tmpX4, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)
                sgLordevan.Pos.X = 690
                sgLordevan.Rect.Position(690, intTest - 10)
                sgLordevan.Rect.Width = 50
                sgLordevan.Rect.Height = 10
                sgLordevan.HPos = 1
                sgLordevan.AddText(SummeVKFarbe.ToString("#,##0.00") & " " & Waehrung)
                xpage.addText(SummeVKFarbe.ToString("#,##0.00") & " " & Waehrung, tmpX3, intTest - 10, Enumerators.predefinedFont.Helvetica_Bold, 8)

                sgLordevan.HPos = 0
                sgLordevan.Rect.Width = 842
                sgLordevan.Rect.Height = 595
                sgLordevan.Rect.Position(0, 0)

                sgLordevan.Pos.Y = intTest
                sgLordevan.Width = 1
                sgLordevan.AddLine(30, intTest - 15, 812, intTest - 15)

                xpage.drawLine(PrinterOffset, intTest - 15, 812, intTest - 15)

                intTest = intTest - 18
            End If
            ' The final date subtotal prints whenever at least one row was read.
            If ProduktbereichVorher <> "--" Then

                If intTest < 90 Then
                    intTest = 530
                    sgLordevan.Page = sgLordevan.AddPage()
                    xpage = xpdf.addPage(595, 842)
                End If
                sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
                sgLordevan.FontSize = 8
                sgLordevan.Pos.Y = intTest
                sgLordevan.Pos.X = 330
                strSummeProduktbereichEnde = SummeVKProduktbereich.ToString("#,##0.00")
                sgLordevan.Rect.Position(690, intTest - 10)
                sgLordevan.Rect.Width = 50
                sgLordevan.Rect.Height = 10
                sgLordevan.HPos = 1
                sgLordevan.HPos = 0
                sgLordevan.Rect.Width = 842
                sgLordevan.Rect.Height = 595
                sgLordevan.Rect.Position(0, 0)

                sgLordevan.Pos.Y = intTest
                sgLordevan.Pos.X = 60 + PrinterOffset
                sgLordevan.AddText(ProduktbereichVorher & " " & LangArr(422))
                xpage.addText(ProduktbereichVorher & " " & LangArr(422), tmpX1, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)
                sgLordevan.Pos.Y = intTest
                sgLordevan.Pos.X = 670
                sgLordevan.AddText(SummeVKProduktbereichP)
                xpage.addText(SummeVKProduktbereichP, tmpX4, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)
                sgLordevan.Pos.X = 690
                sgLordevan.Rect.Position(690, intTest - 10)
                sgLordevan.Rect.Width = 50
                sgLordevan.Rect.Height = 10
                sgLordevan.HPos = 1
                sgLordevan.AddText(SummeVKProduktbereich.ToString("#,##0.00") & " " & Waehrung)
                xpage.addText(SummeVKProduktbereich.ToString("#,##0.00") & " " & Waehrung, tmpX5, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)

                sgLordevan.HPos = 0
                sgLordevan.Rect.Width = 842
                sgLordevan.Rect.Height = 595
                sgLordevan.Rect.Position(0, 0)

                sgLordevan.Pos.Y = intTest
                sgLordevan.Width = 2
                sgLordevan.AddLine(30, intTest - 33, 812, intTest - 33)
                xpage.drawLine(PrinterOffset, intTest - 33, 812, intTest - 33, Enumerators.predefinedLineStyle.pdfLineSolid, 2)
                intTest = intTest - 36
                sgLordevan.Width = 1
            End If
        End If

        ' Grand total line: the purchase value of all rows right-aligned in the 690–740 box,
        ' LangArr(424) as the label, and the piece count at 670.
        sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
        sgLordevan.FontSize = 8
        sgLordevan.Pos.Y = intTest
        sgLordevan.Pos.X = 290
        strSummeEK = XEKSumme.ToString("#,##0.00")
        sgLordevan.Rect.Position(690, intTest - 10)
        sgLordevan.Rect.Width = 50
        sgLordevan.Rect.Height = 10
        sgLordevan.HPos = 1
        sgLordevan.AddText(strSummeEK & " " & Waehrung)
        xpage.addText(strSummeEK & " " & Waehrung, tmpX5, intTest - 10, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.HPos = 0
        sgLordevan.Rect.Width = 842
        sgLordevan.Rect.Height = 595
        sgLordevan.Rect.Position(0, 0)

        sgLordevan.Pos.Y = intTest
        sgLordevan.Pos.X = 60 + PrinterOffset
        sgLordevan.AddText(LangArr(424))
        xpage.addText(LangArr(424), tmpX1, intTest - 10, Enumerators.predefinedFont.Helvetica_Bold, 8)
        sgLordevan.Pos.Y = intTest
        sgLordevan.Pos.X = 670
        sgLordevan.AddText(XAuftragsSumme)
        xpage.addText(XAuftragsSumme, tmpX4, intTest - 10, Enumerators.predefinedFont.Helvetica_Bold, 8)

        ' Discount, shown only for a rate above 0. KundeRabatt is read as a percent of the
        ' purchase total: with 1,000.00 and 5, TTTT is 50.00 and TTTT2 the remaining 950.00. The
        ' sale total and margin below are not reduced by it.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt") > 0 Then
            strSummeEK = XEKSumme.ToString("#,##0.00")
            Dim TTTT As Decimal = (XEKSumme * MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt") / 100)
            Dim TTTT2 As Decimal = XEKSumme - TTTT
            sgLordevan.Pos.Y = intTest - 10
            sgLordevan.Pos.X = 120
            sgLordevan.AddText("abznglich Kundenrabatt: ")
            sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt").ToString & "% = " & TTTT.ToString("#,##0.00") & " " & Waehrung)
            xpage.addText(LangArr(627) & MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt").ToString & "% = " & TTTT.ToString("#,##0.00") & " " & Waehrung, tmpX1 + 10, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)
            sgLordevan.Rect.Position(690, intTest - 20)
            sgLordevan.Rect.Width = 50
            sgLordevan.Rect.Height = 10
            sgLordevan.HPos = 1
            ' The net value carries the currency inside the format string. This yields the same
            ' text as the separate concatenation passed to xpdf.
            sgLordevan.AddText(TTTT2.ToString("#,##0.00 " & Waehrung))
            xpage.addText(TTTT2.ToString("#,##0.00") & " " & Waehrung, tmpX4, intTest - 20, Enumerators.predefinedFont.Helvetica_Bold, 8)
            sgLordevan.HPos = 0
            sgLordevan.Rect.Width = 842
            sgLordevan.Rect.Height = 595
            sgLordevan.Rect.Position(0, 0)

            sgLordevan.Pos.Y = intTest - 10
            sgLordevan.Pos.X = 60 + PrinterOffset
            sgLordevan.AddText(LangArr(424))
            xpage.addText(LangArr(424), tmpX1 + 10, intTest - 20, Enumerators.predefinedFont.Helvetica_Bold, 8)
        End If


        sgLordevan.FontSize = 8
        sgLordevan.Pos.Y = intTest - 12
        sgLordevan.Pos.X = 40

        sgLordevan.Pos.Y = intTest - 10
        sgLordevan.Pos.X = 710


        ' Sale total, margin and margin rate are stacked 22, 12 and 12 points under the baseline
        ' at x 710, with their trailing words built into the format strings.
        intTest = intTest - 22
        sgLordevan.AddText(XVKSumme.ToString("#,##0.00 " & Waehrung & " VK-Wert"))
        xpage.addText(XVKSumme.ToString("#,##0.00 " & Waehrung & " VK-Wert"), tmpX5, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)

        sgLordevan.Pos.Y = intTest - 20
        sgLordevan.Pos.X = 710

        intTest = intTest - 12

        sgLordevan.AddText((XVKSumme - XEKSumme).ToString("#,##0.00 " & Waehrung & " Marge"))
        xpage.addText((XVKSumme - XEKSumme).ToString("#,##0.00 " & Waehrung & " Marge"), tmpX5, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)

        sgLordevan.Pos.Y = intTest - 30
        sgLordevan.Pos.X = 710

        intTest = intTest - 12
        ' The rate is (VK - EK) / EK, and the % format multiplies by 100. VK 1,500.00 and EK
        ' 1,000.00 give a 500.00 margin and 50.0 %. The rate is left out for a purchase total of
        ' 0, where Decimal division would throw.
        If XEKSumme <> 0 Then
            sgLordevan.AddText(((XVKSumme - XEKSumme) / XEKSumme).ToString("#,#0.0 %"))
            xpage.addText(((XVKSumme - XEKSumme) / XEKSumme).ToString("#,#0.0 %"), tmpX5, intTest, Enumerators.predefinedFont.Helvetica_Bold, 8)
        End If


        sgLordevan.FontSize = 8

        sgLordevan.Pos.Y = intTest - 12
        sgLordevan.Pos.X = 40
        intTest = intTest - 12

        ' The signature and address blocks reach down to 130 points under the baseline. A baseline
        ' below 120 therefore starts a new page, and the baseline restarts at 530.
        If intTest < 120 Then
            sgLordevan.Page = sgLordevan.AddPage()
            intTest = 530
            xpage = xpdf.addPage(595, 842)
        End If


        ' Signature label LangArr(417) at x 630, next to the image box placed below.
        sgLordevan.Pos.X = 630
        sgLordevan.Pos.Y = intTest - 62
        sgLordevan.AddText(LangArr(417))
        xpage.addText(LangArr(417), 630, intTest - 64, Enumerators.predefinedFont.Helvetica_Bold, 8)

        ' The signature is drawn on an 800 by 368 bitmap filled white. parseString receives the
        ' graphics, the offsets (0, -32) and (0, 32), and text built from the purchase total,
        ' pieces, customer number and order date.
        Dim myImage As New Bitmap(800, 368)
        Dim tmpSigData As String
        gphDraw = Graphics.FromImage(myImage)
        Try
        ' Reading Signatur is wrapped so that any failure leaves an empty string. With no
        ' signature, no image is added at all, including the parseString text.
        Try
            tmpSigData = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            tmpSigData = ""
        End Try
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
        parseString(gphDraw, 0, -32, XEKSumme.ToString & " eur " & XAuftragsSumme.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)
        'Jetzt die Zeichnung ausgeben
        If Not tmpSigData = "" Then
            SigData = tmpSigData
            If SigData.Length > 0 Then
                Dim SigCurPos As Int16 = 0
                Dim X1 As Int16 = 0
                Dim Y1 As Int16 = 0
                Dim X2 As Int16 = 0
                Dim Y2 As Int16 = 0
                Dim tmpX20, tmpX22, tmpY20, tmpY22 As String


                'Ersten Punkt holen:
                Y1 = Int16.Parse(SigData.Substring(SigCurPos, 2), NumberStyles.AllowHexSpecifier)
                Y2 = Int16.Parse(SigData.Substring(SigCurPos + 2, 2), NumberStyles.AllowHexSpecifier)
                ' Each pass consumes 4 characters. A length that is not a multiple of 4 makes
                ' Substring throw, and a non-hex character makes Int16.Parse throw. Either one
                ' ends the method after Finally has disposed the bitmap.
                While SigCurPos < tmpSigData.Length
                    'Hole hex Daten
                    tmpX20 = SigData.Substring(SigCurPos, 2)
                    tmpX22 = SigData.Substring(SigCurPos + 2, 2)

                    'Konvertiere sie von hex
                    X1 = Int16.Parse(tmpX20, NumberStyles.AllowHexSpecifier)
                    X2 = Int16.Parse(tmpX22, NumberStyles.AllowHexSpecifier)
                    'Ein Wert größer als 127 kennzeichnet den Beginn eines neuen Strichs,
                    'deshalb wird dann 128 abgezogen und keine Linie gezeichnet:
                    If X2 > 127 Then
                        Y1 = X1
                        Y2 = X2 - 128
                    Else
                        ' Coordinates are multiplied by 4, so X values up to 255 reach pixel 1020
                        ' and Y values up to 127 reach 508.
                        gphDraw.DrawLine(szinToll, Y1 * 4, Y2 * 4, X1 * 4, X2 * 4)
                        Y1 = X1
                        Y2 = X2
                    End If
                    SigCurPos = SigCurPos + 4
                End While

                ' The resolution is divided by 4 in both directions, so 96 dpi becomes 24. The
                ' bitmap is then placed in a 100 by 46 box at x 630, with its bottom 60 under the
                ' baseline, on both documents.
                If myImage.HorizontalResolution > 0 Then myImage.SetResolution(myImage.HorizontalResolution / 4, myImage.VerticalResolution / 4)
                sgLordevan.Rect.Width = 100
                sgLordevan.Rect.Height = 46
                sgLordevan.Rect.Position(630, intTest - 60)
                sgLordevan.AddImage(myImage)
                xpage.addImage(myImage, 630, intTest - 60, 46, 100)
            End If
        End If
        Finally
            ' Runs whether or not decoding succeeds, releasing the bitmap and its graphics.
            myImage.Dispose()
            gphDraw.Dispose()
        End Try


        ' A 2-point signature line from x 600 to 780, 57 under the baseline.
        sgLordevan.Width = 2
        sgLordevan.AddLine(600, intTest - 57, 780, intTest - 57)
        xpage.drawLine(600, intTest - 56, 780, intTest - 56)

        '-------- RECHNUNGS- UND LIEFERADRESSE ----------
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
            sgLordevan.FontSize = 8
            sgLordevan.Rect.Width = 190
            sgLordevan.Rect.Height = 90
            sgLordevan.Rect.Position(30, intTest - 70 - 60)

            sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
            sgLordevan.Pos.X = 40
            sgLordevan.Pos.Y = intTest - 10
            sgLordevan.TextStyle.Underline = True
            sgLordevan.Color.String = "255 0 0"
            sgLordevan.AddText(LangArr(456))
            xpage.addText(LangArr(456), 40, intTest - 10, Enumerators.predefinedFont.Helvetica_Bold, 8, Enumerators.predefinedColor.pdfColorDarkRed)

            sgLordevan.Color.String = "0 0 0"
            sgLordevan.TextStyle.Underline = False
            sgLordevan.Font = sgLordevan.AddFont("Helvetica")

            ' On sgLordevan each contact value follows a LangArr label at x 40, with the value at
            ' 80; xpdf receives the values only.
            sgLordevan.Pos.X = 40
            sgLordevan.Pos.Y = intTest - 22
            sgLordevan.AddText(LangArr(313))
            sgLordevan.Pos.X = 80
            sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefon"))
            xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefon"), 80, intTest - 22, Enumerators.predefinedFont.Helvetica, 8, Enumerators.predefinedColor.pdfColorBlack)

            sgLordevan.Pos.X = 40
            sgLordevan.Pos.Y = intTest - 30
            sgLordevan.AddText(LangArr(311))
            sgLordevan.Pos.X = 80
            sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeMobil"))
            xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeMobil"), 80, intTest - 30, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.Pos.X = 40
            sgLordevan.Pos.Y = intTest - 38
            sgLordevan.AddText(LangArr(312))
            sgLordevan.Pos.X = 80
            sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax"))
            xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax"), 80, intTest - 38, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.Pos.X = 40
            sgLordevan.Pos.Y = intTest - 46
            sgLordevan.AddText(LangArr(310))
            sgLordevan.Pos.X = 80
            sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail"))
            xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail"), 80, intTest - 46, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.Pos.X = 40
            sgLordevan.Pos.Y = intTest - 54
            sgLordevan.AddText(LangArr(309))
            sgLordevan.Pos.X = 80
            sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID"))
            xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID"), 80, intTest - 54, Enumerators.predefinedFont.Helvetica, 8)

            sgLordevan.Pos.X = 40
            sgLordevan.Pos.Y = intTest - 62
            sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeBemerkung"))
            xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeBemerkung"), 80, intTest - 62, Enumerators.predefinedFont.Helvetica, 8)

            ' The delivery address block at x 200 appears only when LieferName1 is not blank.
            If Len(Trim(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1"))) > 0 Then
                sgLordevan.Rect.Width = 160
                sgLordevan.Rect.Height = 90
                sgLordevan.Rect.Position(220, intTest - 70 - 60)

                sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
                sgLordevan.Pos.X = 200
                sgLordevan.Pos.Y = intTest - 10
                sgLordevan.TextStyle.Underline = True
                sgLordevan.Color.String = "255 0 0"
                sgLordevan.AddText(LangArr(307))
                xpage.addText(LangArr(307), 200, intTest - 10, Enumerators.predefinedFont.Helvetica_Bold, 8, Enumerators.predefinedColor.pdfColorDarkRed)

                sgLordevan.Color.String = "0 0 0"
                sgLordevan.TextStyle.Underline = False
                sgLordevan.Font = sgLordevan.AddFont("Helvetica")

                sgLordevan.Pos.X = 200
                sgLordevan.Pos.Y = intTest - 22
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1"), 200, intTest - 22, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 200
                sgLordevan.Pos.Y = intTest - 30
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName2"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName2"), 200, intTest - 30, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 200
                sgLordevan.Pos.Y = intTest - 38
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferStrasse"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferStrasse"), 200, intTest - 38, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 200
                sgLordevan.Pos.Y = intTest - 46
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") + " " + MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") + " " + MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"), 200, intTest - 46, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 200
                sgLordevan.Pos.Y = intTest - 54
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferLand"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferLand"), 200, intTest - 54, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 200
                sgLordevan.Pos.Y = intTest - 62
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferBemerkung"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferBemerkung"), 200, intTest - 62, Enumerators.predefinedFont.Helvetica, 8)
            End If

            ' The billing address block at x 360 appears only when RechnungName1 is not blank. It
            ' uses the same rows as the delivery block.
            If Len(Trim(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName1"))) > 0 Then
                sgLordevan.Rect.Width = 160
                sgLordevan.Rect.Height = 90
                sgLordevan.Rect.Position(380, intTest - 70 - 60)

                sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")
                sgLordevan.Pos.X = 360
                sgLordevan.Pos.Y = intTest - 10
                sgLordevan.TextStyle.Underline = True
                sgLordevan.Color.String = "255 0 0"
                sgLordevan.AddText(LangArr(308))
                xpage.addText(LangArr(308), 360, intTest - 10, Enumerators.predefinedFont.Helvetica_Bold, 8, Enumerators.predefinedColor.pdfColorDarkRed)

                sgLordevan.Color.String = "0 0 0"
                sgLordevan.TextStyle.Underline = False
                sgLordevan.Font = sgLordevan.AddFont("Helvetica")

                sgLordevan.Pos.X = 360
                sgLordevan.Pos.Y = intTest - 22
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName1"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName1"), 360, intTest - 22, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 360
                sgLordevan.Pos.Y = intTest - 30
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName2"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName2"), 360, intTest - 30, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 360
                sgLordevan.Pos.Y = intTest - 38
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungStrasse"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungStrasse"), 360, intTest - 38, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 360
                sgLordevan.Pos.Y = intTest - 46
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungPLZ") + " " + MyDS.Tables("Auftraege").Rows(0).Item("RechnungOrt"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungPLZ") + " " + MyDS.Tables("Auftraege").Rows(0).Item("RechnungOrt"), 360, intTest - 46, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 360
                sgLordevan.Pos.Y = intTest - 54
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungLand"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungLand"), 360, intTest - 54, Enumerators.predefinedFont.Helvetica, 8)

                sgLordevan.Pos.X = 360
                sgLordevan.Pos.Y = intTest - 62
                sgLordevan.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungBemerkung"))
                xpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungBemerkung"), 360, intTest - 62, Enumerators.predefinedFont.Helvetica, 8)
            End If
        End If

        ' Rect goes back to the full page before the footers are added.
        sgLordevan.Rect.Width = 842
        sgLordevan.Rect.Height = 595
        sgLordevan.Rect.Position(0, 0)
        '--- Footer pro Seite ------------------
        Dim tmpInt As Integer
        ' Footer lines and the page counter are written once for each page of sgLordevan, and
        ' PageCount gives the total shown.
        For tmpInt = 1 To sgLordevan.PageCount
            ' Page tmpInt of sgLordevan pairs with xpdf page tmpInt - 1. This holds because every
            ' AddPage above is matched by an addPage.
            xpage = xpdf.pdfPages(tmpInt - 1)

            sgLordevan.Font = sgLordevan.AddFont("Helvetica")
            ' Footer boxes: the contact line in y 52–64 and the notice line in 40–52, both centred
            ' across x 30 to 812.
            sgLordevan.Rect.String = "30 52 812 64"
            sgLordevan.HPos = 0.5
            sgLordevan.AddText("Tel.: +49 ( 0 ) 30 123 456-10 Fax : +49 ( 0 ) 30 123 456-19 E-Mail: verkauf@firma.example ")
            xpage.addParagraph("Tel.: +49 ( 0 ) 30 123 456-10 Fax : +49 ( 0 ) 30 123 456-19 E-Mail: verkauf@firma.example ", 30, 52, Enumerators.predefinedFont.Helvetica, 8, 800, 10, Enumerators.predefinedAlignment.Center)
            sgLordevan.Rect.String = "30 40 812 52"
            sgLordevan.AddText("Dies ist keine Auftragsbestaetigung * Auftragsbestaetigung per Post von Lordevan/Hamburg * Es gelten unsere Geschaefts- und Lieferbedingungen")
            xpage.addParagraph("Dies ist keine Auftragsbestaetigung * Auftragsbestaetigung per Post von Lordevan/Hamburg * Es gelten unsere Geschaefts- und Lieferbedingungen", 30, 40, Enumerators.predefinedFont.Helvetica, 8, 800, 10, Enumerators.predefinedAlignment.Center)
            sgLordevan.Rect.String = "30 30 812 42"
            sgLordevan.HPos = 0
            sgLordevan.Font = sgLordevan.AddFont("Helvetica-Bold")

            ' PageNumber selects the page that the following AddText draws on. The page text is
            ' LangArr(438), the number, LangArr(439) and the total, so page 2 of 3 shows 2 and 3.
            sgLordevan.PageNumber = tmpInt
            sgLordevan.Pos.X = 400
            sgLordevan.Pos.Y = 10
            sgLordevan.AddText(LangArr(438) & " " & sgLordevan.PageNumber & " " & LangArr(439) & " " & sgLordevan.PageCount.ToString)
            xpage.addParagraph(LangArr(438) & " " & sgLordevan.PageNumber & " " & LangArr(439) & " " & sgLordevan.PageCount.ToString, 30, 12, Enumerators.predefinedFont.Helvetica_Bold, 8, 800, 10, Enumerators.predefinedAlignment.Center)

        Next
        '-- Nur wenn mehr als 1 Seite, dann Kunden-Nr. oben auf den Folgeseiten
        If sgLordevan.PageCount > 1 Then
            Dim MyAusgabe As String
            ' Same rule as the header: -1 shows LangArr(444), and any other ID shows its absolute
            ' value.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                MyAusgabe = LangArr(444) 'Neuer Kunde
            Else
                MyAusgabe = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))).ToString
            End If
            ' Pages 2 to n each get one centred 10-point line at Y 550, in a 812-point box
            ' starting at x 5, above the 530 where table rows restart.
            For tmpInt = 2 To sgLordevan.PageCount
                xpage = xpdf.pdfPages(tmpInt - 1)
                sgLordevan.PageNumber = tmpInt

                sgLordevan.TextStyle.Justification = 2
                sgLordevan.FontSize = 10
                sgLordevan.Color.String = "0 0 0"

                sgLordevan.Rect.Width = 812
                sgLordevan.Rect.Height = 12
                sgLordevan.HPos = 0.5

                sgLordevan.Rect.Position(5, 550)
                sgLordevan.AddText("LORDEVAN, , " & LangArr(196) & ": " & MyAusgabe)
                xpage.addText("LORDEVAN, , " & LangArr(196) & ": " & MyAusgabe, 360, 550, Enumerators.predefinedFont.Helvetica_Bold, 10)

            Next
        End If

        ' The file is named after the order, so AuftragsID 4711 gives Auftrag_4711.pdf in
        ' PDFFolder, and GeneratedPDFFile keeps that path. sgLordevan's content is cleared after
        ' xpdf has been saved.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        xpdf.createPDF(GeneratedPDFFile)
        sgLordevan.Clear()

    End Sub


End Class
