' Builds a multi-page PDF order document from one order row and its position rows, then appends
' summary pages and page numbers. MakePDF draws the header and then walks the positions from top
' to bottom with one shared vertical cursor, which starts a new page whenever it drops below a
' threshold. It prints a subtotal line whenever the product-area text or the Bild02 value changes,
' and ends with totals, a signature image and optional address blocks. It then reads the Settings
' table from a per-customer database file and hands it to WriteOrderTotals, which gets grouped
' totals from OrderLibrary.Utils.CalculateOrderTotals and prints each row through WriteTotalValue.
' Page numbering runs last so that it counts every page, including the totals pages.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Pen
Imports System.Windows.Forms.PaintEventArgs
Imports ABCpdf
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators

''' <summary>
''' Supplies the MakePDF layout for ReportBaseClass; all captions come from LangArr by index, and
''' the finished file path is stored in GeneratedPDFFile.
''' </summary>
Public Class ZALSAVO30ReportClass
    Inherits ReportBaseClass
    Dim graphics As System.Drawing.Graphics
    Dim bitmap As System.Drawing.Bitmap
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer

    ''' <summary>
    ''' Holds the hex stroke text copied from the order's Signatur column while the signature bitmap
    ''' is drawn.
    ''' </summary>
    Dim SigData As String
    Dim SigMoves As Int16
    Dim SigArrayX(500) As Int16
    Dim SigArrayY(500) As Int16
    ''' <summary>
    ''' Created from the signature bitmap in MakePDF and disposed in that method's Finally block, so
    ''' it is only usable inside that block.
    ''' </summary>
    Dim gphDraw As System.Drawing.Graphics
    Dim strAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    Dim m_AuftragID As Int32 = -1
    ''' <summary>
    ''' Dark blue pen, 4 units wide, used for every signature stroke drawn onto the signature
    ''' bitmap.
    ''' </summary>
    Dim szinToll As Pen = New Pen(System.Drawing.Color.DarkBlue, 4)

    Dim Lang As String = "GE"
    Private iPageCounter As Integer = 1

    ''' <summary>
    ''' Renders the order in MyDS into a PDF saved as Auftrag_&lt;AuftragsID&gt;.pdf under
    ''' PDFFolder. It uses only row 0 of Auftraege and all rows of Auftragspositionen. The cursor
    ''' intRowPosition counts down because y grows upward on the page. When it falls below 90 (70
    ''' after a position, 110 before the signature), a fresh page is added and the cursor is reset
    ''' to 550. An exception from data access or conversion propagates, and since createPDF is the
    ''' last step, no file is written then.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        Dim intRowCount As Integer = 0

        Dim intColorNumber As Integer
        Dim strProductGroup As String
        Dim intTotalCountPage As Integer = 0
        Dim intTotalCount As Integer
        Dim decTotalValuePage As Decimal
        Dim decTotalValue As Decimal
        decTotalValuePage = 0
        Dim decTotalValueBrutto As Decimal
        decTotalValueBrutto = 0
        Dim decTotalValueBruttoPage As Decimal

        Dim decRabattPosValue As Decimal
        Dim decRabatt1Value As Decimal
        Dim decRabatt2Value As Decimal
        Dim decRabatt3Value As Decimal
        Dim decRabatt4Value As Decimal
        Dim decRabatt5Value As Decimal

        Dim intPosCounter As Integer
        Dim splitChar As String()
        Dim intRowPosition As Integer
        Dim decTotalVKValue As Decimal

        Dim sales As String

        ' The lastPos/lastEK/lastVK variables carry two open groups across loop passes: the _01
        ' ones belong to the group keyed by ProduktbereichText, the _02 ones to the group keyed by
        ' Bild02, and "--" means no group is open yet.
        Dim lastPosBrandID_02 As String
        Dim lastPosBrandText_01 As String
        Dim lastEKPrice_01 As Decimal
        Dim lastEKPrice_02 As Decimal
        ' Summed from each row's TotalCount, so it holds the piece count of the open product-area
        ' group and is printed in the Stk. column of that group's subtotal line.
        Dim lastVKPrice_01 As Decimal
        Dim auftragsdatum As Date
        Dim strSignature As String

        Dim x As Integer

        Dim uniRepDOC As pdfDocument = New pdfDocument("ZALSAVO pdf layout", "SOLROLIO GmbH")
        ' First page; later pages are added with the same size arguments whenever the cursor runs
        ' low, and uniRepDOCPage always points at the newest page, so later text goes there.
        Dim uniRepDOCPage As pdfPage = uniRepDOC.addPage(595, 842)

        ' The five sender lines are right-aligned paragraphs stepping down 12 units each, from y
        ' 444 to y 396.
        uniRepDOCPage.addParagraph("Beispielfirma AG  Beispielweg 1  CH 0000 Musterort", 25, 444, predefinedFont.poHelvetica, 10, 300, 0, predefinedAlignment.poRight)
        uniRepDOCPage.addParagraph("Ihr Kontakt : Beispiel Vertrieb", 25, 432, predefinedFont.poHelvetica, 10, 300, 0, predefinedAlignment.poRight)
        uniRepDOCPage.addParagraph("Musterstr. 1   00000 Musterstadt", 25, 420, predefinedFont.poHelvetica, 10, 300, 0, predefinedAlignment.poRight)
        uniRepDOCPage.addParagraph("Tel.: 0000 00000000   Fax: 0000 00000001", 25, 408, predefinedFont.poHelvetica, 10, 300, 0, predefinedAlignment.poRight)
        uniRepDOCPage.addParagraph("Email: info@company.example", 25, 396, predefinedFont.poHelvetica, 10, 300, 0, predefinedAlignment.poRight)

        ' The logo is optional: if the file is absent the header is drawn without it and no error
        ' is raised.
        Dim ImagePath As String = ImageFolder + "\ZALSAVO30.jpg"
        If File.Exists(ImagePath) Then
            uniRepDOCPage.addImage(ImagePath, 30, 455, 100, 280)
        End If

        ' Only AuftragsartID 1 and 2 produce a document title; any other value leaves the title
        ' area empty.
        Select Case MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID") 'holen sich die ID
            Case 1
                uniRepDOCPage.addText(LangArr(329), 350, 536, predefinedFont.poHelveticaB, 20) 'Bestellung
            Case 2
                uniRepDOCPage.addText(LangArr(330), 350, 536, predefinedFont.poHelveticaB, 20) 'Auftragsbestätigung
        End Select
        ' Customer lines step down 12 units from y 504; KundePLZ and KundeOrt share one line,
        ' joined by a space.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1"), 350, 504, predefinedFont.poHelveticaB, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2"), 350, 492, predefinedFont.poHelveticaB, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3"), 350, 480, predefinedFont.poHelveticaB, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse"), 350, 468, predefinedFont.poHelvetica, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString() + " " + MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString(), 350, 456, predefinedFont.poHelvetica, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand"), 350, 444, predefinedFont.poHelvetica, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 350, 408, predefinedFont.poHelveticaB, 10, predefinedColor.poBlue) 'blaue Schrift auf der rechten Seite unten

        ' The right-hand block pairs labels at x 600 with values at x 700, rows 12 units apart;
        ' the jump from 528 to 504 leaves one row empty.
        uniRepDOCPage.addText(LangArr(437), 600, 540, predefinedFont.poHelvetica, 10) 'Auftrags Nr.
        uniRepDOCPage.addText(strAuftragID, 700, 540, predefinedFont.poHelvetica, 10)
        ' CDate throws if Auftragsdatum is null or not a date, which aborts the whole report.
        auftragsdatum = CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
        uniRepDOCPage.addText(LangArr(372), 600, 528, predefinedFont.poHelvetica, 10) 'Datum
        uniRepDOCPage.addText(auftragsdatum.ToShortDateString(), 700, 528, predefinedFont.poHelvetica, 10)
        uniRepDOCPage.addText(LangArr(160), 600, 504, predefinedFont.poHelvetica, 10) 'Kunden Nr.
        ' A negative KundenID marks a customer without a regular number. The LangArr(444) text is
        ' shown instead of the number, and the same test later adds the full contact block near
        ' the signature.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
            uniRepDOCPage.addText(LangArr(444), 700, 504, predefinedFont.poHelvetica, 10, predefinedColor.poBlue) 'blaue Textfarbe auf der rechten Seite bei Neuanlage Kunde
        Else
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString(), 700, 504, predefinedFont.poHelvetica, 10)
        End If
        uniRepDOCPage.addText(LangArr(324), 600, 492, predefinedFont.poHelvetica, 10) 'Kundenauftrag
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag"), 700, 492, predefinedFont.poHelvetica, 10)
        uniRepDOCPage.addText(LangArr(314), 600, 480, predefinedFont.poHelvetica, 10) 'Versandart
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VersandartText"), 700, 480, predefinedFont.poHelvetica, 10)
        uniRepDOCPage.addText(LangArr(26), 600, 468, predefinedFont.poHelvetica, 10) 'Vertreter Nr.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") & " " & MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname"), 700, 468, predefinedFont.poHelvetica, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01"), 600, 418, predefinedFont.poHelveticaB, 10) 'Auftragstext bekommt fette Schrift

        'Kopfzeilen der Tabelle
        'linke Seite
        uniRepDOCPage.addText(LangArr(445), 40, 367, predefinedFont.poHelveticaB, 8) 'Pos
        uniRepDOCPage.addText(LangArr(418), 60, 367, predefinedFont.poHelveticaB, 8) 'Artikel
        'mittig
        uniRepDOCPage.addText(LangArr(149), 310, 367, predefinedFont.poHelveticaB, 8) 'Preis €
        uniRepDOCPage.addText(LangArr(354), 350, 367, predefinedFont.poHelveticaB, 8) 'Menge
        'rechts
        uniRepDOCPage.addText(LangArr(95), 700, 367, predefinedFont.poHelveticaB, 8) 'Gültig
        uniRepDOCPage.addText(LangArr(422), 770, 367, predefinedFont.poHelveticaB, 8) 'Stk.

        'untere Zeile
        uniRepDOCPage.addText(LangArr(446), 60, 355, predefinedFont.poHelveticaB, 8) 'Farbe
        uniRepDOCPage.addText(LangArr(447), 220, 355, predefinedFont.poHelveticaB, 8) 'Oberfläche
        uniRepDOCPage.addText(LangArr(421), 310, 355, predefinedFont.poHelveticaB, 8) 'VK.-Preis
        uniRepDOCPage.addText(LangArr(94), 700, 355, predefinedFont.poHelveticaB, 8) 'bis

        ' Thick rule under the two header rows; the cursor starts at 353, so the first row's text
        ' at cursor - 15 lands at 338, just below this rule at 350.
        uniRepDOCPage.drawLine(30, 350, 812, 350, predefinedColor.poBlack, 2)

        ' The "--" sentinels mean no group is open, so the first position opens both groups
        ' without printing any subtotal.
        intRowPosition = 353
        intPosCounter = 1
        intTotalCount = 0
        decTotalValue = 0
        decTotalVKValue = 0
        lastPosBrandText_01 = "--"
        lastEKPrice_01 = 0
        lastPosBrandID_02 = "--"
        lastEKPrice_02 = 0

        ' Each pass prints one position as two text lines, at cursor - 15 and cursor - 26, plus
        ' optional remark lines, and then updates the running totals. A subtotal for a closed
        ' group is printed before the row that opens the next group.
        For intRowCount = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            decRabatt1Value = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Rabatt1Value"))
            decRabatt2Value = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Rabatt2Value"))
            decRabatt3Value = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Rabatt3Value"))
            decRabatt4Value = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Rabatt4Value"))
            decRabatt5Value = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Rabatt5Value"))
            ' The five discounts are added, not compounded. For example, 10 and 5 give 15 %, so a
            ' row worth 72.00 counts as 72.00 - 10.80 = 61.20 further down.
            decRabattPosValue = decRabatt1Value + decRabatt2Value + decRabatt3Value + decRabatt4Value + decRabatt5Value
            ' A change in either key closes the product-area group. Its subtotal is skipped when
            ' Bild02 also changed and both running EK sums are equal, because the gray Bild02 line
            ' printed next then carries the same amount.
            If lastPosBrandText_01 <> MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ProduktbereichText") _
            Or lastPosBrandID_02 <> MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Bild02") Then
                If (lastPosBrandText_01 <> "--") And _
                   Not ((lastEKPrice_01 = lastEKPrice_02) And (lastPosBrandID_02 <> MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Bild02"))) Then 'Preiszeile ausgeben
                    ' A subtotal line needs room for its 23-unit step, so below 90 it moves to a
                    ' new page at the top position 550.
                    If intRowPosition < 90 Then
                        intRowPosition = 550
                        uniRepDOCPage = uniRepDOC.addPage(595, 842)
                    End If
                    Dim strDecPriceFormat As String
                    strDecPriceFormat = lastEKPrice_01.ToString("#,##0.00")
                    ' Shows the group's discounted EK sum, its Bild02 value and text, and its
                    ' accumulated piece count, followed by a thin rule; the cursor then drops 23
                    ' units.
                    uniRepDOCPage.addText(strDecPriceFormat & " €", 310, intRowPosition - 16, predefinedFont.poHelveticaB, 8)
                    uniRepDOCPage.addText(lastPosBrandID_02 & " " & lastPosBrandText_01 & " " & LangArr(422), 60, intRowPosition - 16, predefinedFont.poHelveticaB, 8)
                    uniRepDOCPage.addText(lastVKPrice_01, 770, intRowPosition - 17, predefinedFont.poHelveticaB, 8)
                    uniRepDOCPage.drawLine(30, intRowPosition - 20, 812, intRowPosition - 20)
                    intRowPosition = intRowPosition - 23
                End If
                ' Opening a new product-area group resets its sums. The Bild02 key is updated
                ' separately below, so the second check still compares against the old value.
                lastPosBrandText_01 = MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ProduktbereichText")
                lastEKPrice_01 = 0
                lastVKPrice_01 = 0
            End If

            'Daten im oberen HG-Band (1)
            If lastPosBrandID_02 <> MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Bild02") Then  'prüfen ob Vergleichswert anstatt Produktbereichstext einzutragen
                ' Only a group that was actually open gets a gray closing line; on the first row
                ' the "--" sentinel suppresses it.
                If lastPosBrandID_02 <> "--" Then                             'Preis und Gesamtmenge ausgeben

                    If intRowPosition < 90 Then
                        intRowPosition = 550
                        uniRepDOCPage = uniRepDOC.addPage(595, 842)
                    End If
                    Dim strDecPriceFormat As String
                    strDecPriceFormat = lastEKPrice_02.ToString("#,##0.00")

                    ' Gray line with the Bild02 group's discounted EK sum and its piece count
                    ' (decTotalValueBruttoPage is summed from TotalCount), with a 2-unit rule 33
                    ' below the cursor; the cursor then drops 36 units.
                    uniRepDOCPage.addText(strDecPriceFormat & " €", 322, intRowPosition - 10, predefinedFont.poHelveticaB, 8, predefinedColor.poGrayLight)
                    uniRepDOCPage.addText(lastPosBrandID_02 & " " & LangArr(422), 60, intRowPosition, predefinedFont.poHelveticaB, 8, predefinedColor.poGrayLight)
                    uniRepDOCPage.addText(decTotalValueBruttoPage, 750, intRowPosition, predefinedFont.poHelveticaB, 8, predefinedColor.poGrayLight)
                    uniRepDOCPage.drawLine(30, intRowPosition - 33, 812, intRowPosition - 33, predefinedColor.poGrayLight, 2)
                    intRowPosition = intRowPosition - 36

                End If

                ' After this both keys match the current row, so following rows with the same
                ' values pass both checks silently and only add to the sums.
                lastPosBrandID_02 = MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Bild02")
                lastEKPrice_02 = 0
                decTotalValueBruttoPage = 0
            End If


            ' intPosCounter numbers the positions consecutively from 1, across pages and groups.
            uniRepDOCPage.addText(intPosCounter, 40, intRowPosition - 15, predefinedFont.poHelveticaB, 8)
            'Format Produktgruppe, Bezeichnung2, Bezeichnung4
            strProductGroup = MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Artikelgruppe") & "  " & _
                              MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Bezeichnung2") & ", " & _
                              MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Bezeichnung4")

            ' Longer descriptions are cut to 52 characters plus "...", so the text never exceeds
            ' 55 characters and stays left of the price column at x 310.
            If strProductGroup.Length > 52 Then strProductGroup = strProductGroup.Substring(0, 52) + "..."
            uniRepDOCPage.addText(strProductGroup, 60, intRowPosition - 15, predefinedFont.poHelveticaB, 8)


            ' Both accumulators are declared inside the loop, but each is fully reassigned at the
            ' start of every row, so no value carries over from the previous position.
            Dim intTotalCountCurrentRowBase As Decimal
            Dim decPriceCurrentRow As Decimal
            ' Val reads the leading number of each quantity and yields 0 for blank text, so empty
            ' slots add nothing. ME01 through ME19 are summed, although only ME01 to ME18 get a
            ' printed column below.
            intTotalCountCurrentRowBase = Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME01"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME02"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME03"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME04"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME05"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME06"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME07"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME08"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME09"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME10"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME11"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME12"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME13"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME14"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME15"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME16"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME17"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME18"))
            intTotalCountCurrentRowBase = intTotalCountCurrentRowBase + Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME19"))

            ' The row value is each PRnn times its MEnn, plus EKPreis times the total quantity,
            ' all multiplied by AnzahlSortimente. Example: ME01 = 2 at PR01 = 3, ME02 = 1 at PR02
            ' = 0, EKPreis = 10 and 2 assortments give (6 + 0 + 30) × 2 = 72.
            decPriceCurrentRow = MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR01") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME01"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR02") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME02"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR03") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME03"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR04") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME04"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR05") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME05"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR06") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME06"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR07") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME07"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR08") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME08"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR09") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME09"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR10") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME10"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR11") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME11"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR12") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME12"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR13") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME13"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR14") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME14"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR15") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME15"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR16") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME16"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR17") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME17"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR18") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME18"))
            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR19") * Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME19"))

            decPriceCurrentRow = decPriceCurrentRow + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("EKPreis") * intTotalCountCurrentRowBase
            decPriceCurrentRow = decPriceCurrentRow * MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("AnzahlSortimente")
            decTotalValueBrutto = decPriceCurrentRow

            'Sortierung der Grösseninhalte
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR01"), 350, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR02"), 370, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR03"), 390, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR04"), 410, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR05"), 430, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR06"), 450, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR07"), 470, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR08"), 490, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR09"), 510, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR10"), 530, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR11"), 550, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR12"), 570, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR13"), 590, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR14"), 610, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR15"), 630, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR16"), 650, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR17"), 670, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("GR18"), 690, intRowPosition - 15, predefinedFont.poHelvetica, 8)

            ' Only a non-zero summed discount prints its percentage, in dark gray on the upper
            ' line.
            If decRabattPosValue <> 0 Then
                uniRepDOCPage.addText(LangArr(333) & " " & decRabattPosValue.ToString() & " %", 640, intRowPosition - 15, predefinedFont.poHelveticaB, 8, predefinedColor.poDarkGrayLight)
            End If
            ' Assigning the item straight to a Date requires SollLfzAb to hold a date; a null
            ' value raises an exception and stops the report.
            Dim SollLfzAbGR01 As Date = MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("SollLfzAb")
            ' The trailing " -" links this start date to SollLfzBis, which is printed in the same
            ' column on the line below.
            uniRepDOCPage.addText(SollLfzAbGR01.ToShortDateString + " -", 700, intRowPosition - 15, predefinedFont.poHelvetica, 8)

            'Format ColorNumber
            intColorNumber = MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Farbnummer")

            'Farbe/Bezeichnung - Um 1 in der Y Rchtung nach unten
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Farbe"), 60, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ProduktbereichText"), 220, intRowPosition - 26, predefinedFont.poHelveticaB, 8)

            decTotalValuePage = decPriceCurrentRow
            ''VK-Preis LFZ Bis
            uniRepDOCPage.addText(Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("PR01")).ToString("#,##0.00") & " €", 310, intRowPosition - 15, predefinedFont.poHelvetica, 8)
            If Not (MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("VKPreis") = 0) Then
                uniRepDOCPage.addText(Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("VKPreis")).ToString("#,##0.00") & " €", 310, intRowPosition - 26, predefinedFont.poHelvetica, 8)
            End If

            ''Sortierung -- GR01 bis GR18
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME01")), "#"), 350, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME02")), "#"), 370, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME03")), "#"), 390, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME04")), "#"), 410, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME05")), "#"), 430, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME06")), "#"), 450, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME07")), "#"), 470, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME08")), "#"), 490, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME09")), "#"), 510, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME10")), "#"), 530, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME11")), "#"), 550, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME12")), "#"), 570, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME13")), "#"), 590, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME14")), "#"), 610, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME15")), "#"), 630, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME16")), "#"), 650, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME17")), "#"), 670, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("ME18")), "#"), 690, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            ' TotalCount is printed as stored and is not recomputed from the ME columns summed
            ' above.
            uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalCount")), "#"), 770, intRowPosition - 26, predefinedFont.poHelveticaB, 8)
            Dim SollLfzBis As Date = MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("SollLfzBis")

            uniRepDOCPage.addText(SollLfzBis.ToShortDateString, 700, intRowPosition - 26, predefinedFont.poHelvetica, 8)

            ' An article remark moves everything after it down 10 units, so that the position
            ' remark, also drawn at cursor - 37, lands below it.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Artikelbemerkung"))) > 0 Then
                Dim strArtikelBemerkung As String = String.Empty
                strArtikelBemerkung = MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Artikelbemerkung")
                uniRepDOCPage.addText(LangArr(90) + ": " + strArtikelBemerkung, 60, intRowPosition - 37, predefinedFont.poHelvetica, 8, predefinedColor.poBlue)
                intRowPosition = intRowPosition - 10
            End If


            ' The customer article number and the position remark share one blue line, article
            ' number first and followed by three spaces; either one being present is enough.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Positionsbemerkung"))) > 0 Or _
               Len(Trim(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Kundenartikel"))) > 0 Then
                Dim strPositionsbemerkung As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Kundenartikel"))) > 0 Then _
                    strPositionsbemerkung = strPositionsbemerkung & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Kundenartikel")) & "   "
                strPositionsbemerkung = strPositionsbemerkung + MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("Positionsbemerkung")
                uniRepDOCPage.addText(strPositionsbemerkung, 60, intRowPosition - 37, predefinedFont.poHelvetica, 8, predefinedColor.poBlue)

                ' A row with remarks uses 46 units, with its rule 40 below the cursor. A plain row
                ' advances only 25 units with its rule 30 below the cursor, so the next row's text
                ' at cursor - 15 starts 10 units under that rule.
                uniRepDOCPage.drawLine(30, intRowPosition - 40, 812, intRowPosition - 40)
                intRowPosition = intRowPosition - 46
            Else
                uniRepDOCPage.drawLine(30, intRowPosition - 30, 812, intRowPosition - 30)
                intRowPosition = intRowPosition - 25
            End If

            intPosCounter = intPosCounter + 1
            ' Sums TotalCount over every position of the order; the variable is never reset when a
            ' new page starts.
            intTotalCountPage += Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalCount"))
            ' decTotalValue is the order's net value, built from each row value reduced by that
            ' row's summed discount percentage.
            If decRabattPosValue <> 0 Then
                decTotalValue += decPriceCurrentRow - decPriceCurrentRow * decRabattPosValue / 100
            Else
                decTotalValue += decPriceCurrentRow
            End If

            decTotalVKValue += MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalVKWert")
            ' Both open groups receive the same discounted TotalEKWert, which is what the
            ' equal-sums test at a group change relies on.
            If decRabattPosValue <> 0 Then
                lastEKPrice_01 += MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalEKWert") - MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalEKWert") * decRabattPosValue / 100
                lastEKPrice_02 += MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalEKWert") - MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalEKWert") * decRabattPosValue / 100
            Else
                lastEKPrice_01 += MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalEKWert")
                lastEKPrice_02 += MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalEKWert")
            End If


            ' Piece counts, not prices, feed lastVKPrice_01 and decTotalValueBruttoPage; they
            ' become the count columns of the two subtotal lines.
            lastVKPrice_01 += CDbl(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalCount")))
            decTotalValueBruttoPage += CDbl(Val(MyDS.Tables("Auftragspositionen").Rows(intRowCount).Item("TotalCount")))

            ' After each row the page breaks once the cursor is below 70, and the next row then
            ' starts at 550.
            If intRowPosition < 70 Then
                intRowPosition = 550
                uniRepDOCPage = uniRepDOC.addPage(595, 842)
            End If
        Next

        ' After the last position, one product-area style line closes the open group with its
        ' Bild02 value, text, EK sum and piece count; no separate gray line follows. With no
        ' positions the sentinel is still "--" and nothing is printed.
        If lastPosBrandID_02 <> "--" Then  'prüfen ob Vergleichswert anstatt Produktbereichstext einzutragen
            If intRowPosition < 90 Then
                intRowPosition = 550
                uniRepDOCPage = uniRepDOC.addPage(595, 842)
            End If
            Dim strDecPriceFormat As String
            strDecPriceFormat = lastEKPrice_01.ToString("#,##0.00")

            uniRepDOCPage.addText(strDecPriceFormat & " €", 310, intRowPosition - 15, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(lastPosBrandID_02 & " " & lastPosBrandText_01 & " " & LangArr(422), 60, intRowPosition - 15, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(lastVKPrice_01, 770, intRowPosition - 15, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.drawLine(30, intRowPosition - 18, 812, intRowPosition - 18)
            intRowPosition = intRowPosition - 21
        End If

        ' Grand total row: the net value of all positions and the total piece count, with a thick
        ' rule 26 units below.
        uniRepDOCPage.addText(decTotalValue.ToString("#,##0.00") & " €", 310, intRowPosition - 8, predefinedFont.poHelveticaB, 8)
        uniRepDOCPage.addText(LangArr(422), 60, intRowPosition - 8, predefinedFont.poHelveticaB, 8)
        uniRepDOCPage.addText(intTotalCountPage, 770, intRowPosition - 8, predefinedFont.poHelveticaB, 8)
        uniRepDOCPage.drawLine(30, intRowPosition - 26, 812, intRowPosition - 26, predefinedColor.poBlack, 2)

        intRowPosition = intRowPosition - 29
        sales = decTotalValue.ToString("#,##0.00")
        ' Only the first word of LangArr(424) and LangArr(423) is appended; Split(" ") on a text
        ' without spaces returns the whole text as that word.
        splitChar = LangArr(424).Split(" ")
        uniRepDOCPage.addText(sales & " € " & splitChar(0), 310, intRowPosition - 10, predefinedFont.poHelveticaB, 8)
        uniRepDOCPage.addText(LangArr(422), 60, intRowPosition - 10, predefinedFont.poHelveticaB, 8)
        splitChar = LangArr(423).Split(" ")
        uniRepDOCPage.addText(intTotalCountPage & " " & splitChar(0), 770, intRowPosition - 10, predefinedFont.poHelveticaB, 8)

        ' The customer discount is only displayed. For example, 1,000.00 at 5 % prints 50.00 and
        ' 950.00, while decTotalValue stays 1,000.00, and that figure is what reaches the
        ' signature text and WriteOrderTotals.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt") > 0 Then
            sales = decTotalValue.ToString("#,##0.00")
            Dim KundeRabatt As Decimal = decTotalValue * MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt") / 100
            Dim decAPreis As Decimal = decTotalValue - KundeRabatt
            ' The discount line sits 30 units below the cursor and moves the cursor down 30, so
            ' the signature area shifts with it.
            uniRepDOCPage.addText("abzüglich Kundenrabatt: " & MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt").ToString & "% = " & KundeRabatt.ToString("#,##0.00") & " €", 120, intRowPosition - 30, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(decAPreis.ToString("#,##0.00") & " €", 280, intRowPosition - 30, predefinedFont.poHelveticaB, 8)
            uniRepDOCPage.addText(LangArr(424), 60, intRowPosition - 30, predefinedFont.poHelveticaB, 8)
            intRowPosition = intRowPosition - 30
        End If

        ' The signature area reaches about 90 units below the cursor, so below 110 it moves to a
        ' new page.
        If intRowPosition < 110 Then
            intRowPosition = 550
            uniRepDOCPage = uniRepDOC.addPage(595, 842)
        End If
        'Ort/Datum/Unterschrift
        uniRepDOCPage.addText(LangArr(417), 620, intRowPosition - 90, predefinedFont.poHelveticaB, 8)

        'ROWS DEFINITION Signature
        Const SIGNATURE_X_POS2 As Integer = 0
        Const SIGNATURE_Y_POS2 As Integer = -32

        Const SIGNATURE_X_POS3 As Integer = 0
        Const SIGNATURE_Y_POS3 As Integer = 32


        ' The bitmap is filled white before anything is drawn on it, so the signature image has an
        ' opaque background.
        Dim imgSignature As Bitmap = New Bitmap(800, (368))
        gphDraw = Graphics.FromImage(imgSignature)
        ' The Finally block disposes the bitmap and its graphics even when reading or parsing the
        ' signature throws.
        Try
        Try
            ' Any failure reading Signatur, such as a missing column or a null value, leaves the
            ' text empty, and then no stroke image is added.
            strSignature = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            strSignature = ""
        End Try
        Using brushWhite As New SolidBrush(System.Drawing.Color.White)
            gphDraw.FillRectangle(brushWhite, 0, 0, 800, 368)
        End Using

        ' Math.Abs drops the minus sign of a negative KundenID before it goes into the text.
        parseString(gphDraw, SIGNATURE_X_POS2, SIGNATURE_Y_POS2, decTotalValue.ToString + " eur " + intTotalCountPage.ToString + " p " + Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString())
        parseString(gphDraw, SIGNATURE_X_POS3, SIGNATURE_Y_POS3, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString())

        ' Stroke data is a run of 4-character hex groups: two digits for x and two for y. A y
        ' above 127 starts a new stroke at (x, y - 128) without drawing. Otherwise a line runs
        ' from the previous point to (x, y), both scaled by 4. Example: "0A8A" moves to (10, 10),
        ' then "1414" draws from (40, 40) to (80, 80) in bitmap pixels.
        If strSignature <> "" Then
            SigData = strSignature
            If SigData.Length > 0 Then
                Dim i As Int16
                Dim SigX1 As Int16
                Dim SigY1 As Int16
                Dim SigX2 As Int16
                Dim SigY2 As Int16
                i = 0
                SigX1 = 0
                SigY1 = 0
                SigX2 = 0
                SigY2 = 0
                ' The previous point is primed from the first group before the loop, which then
                ' reads that group again. If that group carries the pen-up flag, it replaces the
                ' primed point; if not, it draws a zero-length segment.
                SigY1 = Int16.Parse(SigData.Substring(i, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                SigY2 = Int16.Parse(SigData.Substring(i + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                ' The text length must be a multiple of 4; a Substring past the end throws, and
                ' the Finally block only disposes the resources, so the exception leaves MakePDF.
                While (i < strSignature.Length)
                    Dim sX1 As String = SigData.Substring(i, 2)
                    Dim sY1 As String = SigData.Substring(i + 2, 2)
                    SigX1 = Int16.Parse(sX1, System.Globalization.NumberStyles.AllowHexSpecifier)
                    SigX2 = Int16.Parse(sY1, System.Globalization.NumberStyles.AllowHexSpecifier)
                    ' SigY1 and SigY2 hold the previous point, while SigX1 and SigX2 hold the
                    ' current one.
                    If (SigX2 > 127) Then
                        SigY1 = SigX1
                        SigY2 = SigX2 - 128
                    Else
                        gphDraw.DrawLine(szinToll, SigY1 * 4, SigY2 * 4, SigX1 * 4, SigX2 * 4)
                        SigY1 = SigX1
                        SigY2 = SigX2
                    End If
                    i = i + 4
                End While
                ' The resolution is cut to a quarter only when the bitmap reports a positive
                ' horizontal value.
                If imgSignature.HorizontalResolution > 0 Then imgSignature.SetResolution(imgSignature.HorizontalResolution / 4, imgSignature.VerticalResolution / 4)
                ' Placed at x 620 and y cursor - 70, just above the signature rule drawn at cursor
                ' - 75.
                uniRepDOCPage.addImage(imgSignature, 620, intRowPosition - 70, 46, 100)

            End If
        End If
        Finally
        imgSignature.Dispose()
        gphDraw.Dispose()
        End Try
        ' This rule is drawn even when no signature image was added.
        uniRepDOCPage.drawLine(620, intRowPosition - 75, 810, intRowPosition - 75, predefinedColor.poBlack, 2)

        ' The contact block is drawn in up to three columns, at x 40, 200 and 360, on rows 8 units
        ' apart from cursor - 42 to cursor - 82, beside the signature area.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
            'Adressdaten des Auftraggebers
            uniRepDOCPage.addText(LangArr(456), 40, intRowPosition - 30, predefinedFont.poHelveticaB, 8, predefinedColor.poBlue) '"Kundenadresse:"
            uniRepDOCPage.drawLine(40, intRowPosition - 32, 135, intRowPosition - 32, predefinedColor.poBlue, 2)
            uniRepDOCPage.addText(LangArr(313), 40, intRowPosition - 42, predefinedFont.poHelvetica, 8) '"Telefon: "
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefon"), 80, intRowPosition - 42, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(LangArr(311), 40, intRowPosition - 50, predefinedFont.poHelvetica, 8) '"Handy:  "
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeMobil"), 80, intRowPosition - 50, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(LangArr(312), 40, intRowPosition - 58, predefinedFont.poHelvetica, 8) '"Telefax: "
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax"), 80, intRowPosition - 58, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(LangArr(310), 40, intRowPosition - 66, predefinedFont.poHelvetica, 8) '"E-Mail: "
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail"), 80, intRowPosition - 66, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(LangArr(309), 40, intRowPosition - 74, predefinedFont.poHelvetica, 8) '"UstID: "
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID"), 80, intRowPosition - 74, predefinedFont.poHelvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeBemerkung"), 40, intRowPosition - 82, predefinedFont.poHelvetica, 8)
            'Lieferadresse gesondert - muss sich von der Kundenadresse unterscheiden
            If Len(Trim(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1"))) > 0 Then
                ' Drawn only when LieferName1 is not blank; the blue underline spans 105 units
                ' under the heading.
                uniRepDOCPage.addText(LangArr(307), 200, intRowPosition - 30, predefinedFont.poHelveticaB, 8, predefinedColor.poBlue) '"Lieferadresse:"
                uniRepDOCPage.drawLine(200, intRowPosition - 32, 305, intRowPosition - 32, predefinedColor.poBlue, 2)

                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1"), 200, intRowPosition - 42, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName2"), 200, intRowPosition - 50, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferStrasse"), 200, intRowPosition - 58, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"), 200, intRowPosition - 66, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferLand"), 200, intRowPosition - 74, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferBemerkung"), 200, intRowPosition - 82, predefinedFont.poHelvetica, 8)
            End If
            'Rechnungsadresse gesondert - muss sich von der Kundenadresse unterscheiden
            If Len(Trim(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName1"))) > 0 Then
                ' Drawn only when RechnungName1 is not blank; the blue underline spans 126 units
                ' under the heading.
                uniRepDOCPage.addText(LangArr(308), 360, intRowPosition - 30, predefinedFont.poHelveticaB, 8, predefinedColor.poBlue) '"Rechnungsadresse:"
                uniRepDOCPage.drawLine(360, intRowPosition - 32, 486, intRowPosition - 32, predefinedColor.poBlue, 2)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName1"), 360, intRowPosition - 42, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName2"), 360, intRowPosition - 50, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungStrasse"), 360, intRowPosition - 58, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("RechnungOrt"), 360, intRowPosition - 66, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungLand"), 360, intRowPosition - 74, predefinedFont.poHelvetica, 8)
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungBemerkung"), 360, intRowPosition - 82, predefinedFont.poHelvetica, 8)
            End If
        End If

        ' Settings are read from a .mdb file named after Customer, in the current user's
        ' application data folder, through the Jet OLE DB provider; the builder assembles the
        ' connection string from the provider and path.
        Dim dsPositions As DataSet = New DataSet
        Dim dataAdapter As New OleDb.OleDbDataAdapter
        Dim sqlConnection As New OleDb.OleDbConnection
        Dim sqlConnectionBuilder As New OleDb.OleDbConnectionStringBuilder

        sqlConnectionBuilder.Provider = "Microsoft.Jet.OLEDB.4.0"
        sqlConnectionBuilder.DataSource = System.IO.Path.Combine(System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), Customer + ".mdb")
        sqlConnection.ConnectionString = sqlConnectionBuilder.ConnectionString

        ' Fill opens and closes the connection itself. Any read error is passed on to the
        ' caller.
        Try

            dataAdapter.SelectCommand = New OleDb.OleDbCommand
            dataAdapter.SelectCommand.Connection = sqlConnection
            dataAdapter.SelectCommand.CommandText = "Select SettingName, SettingValue, SettingHeader from Settings"
            dataAdapter.Fill(dsPositions, "Settings")
        Catch ex As Exception
            Throw
        End Try

        ' Order totals are written after all position pages exist and before numbering, so the
        ' totals pages get page numbers too; decTotalValue is passed without the customer
        ' discount.
        WriteOrderTotals(dsPositions, MyDS, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString(), uniRepDOC, decTotalValue)

        ' Numbering must be the last step that adds pages. Each page gets "LangArr(438) x
        ' LangArr(439) n" at the bottom, with x counted from 1 while pdfPages is indexed from 0.
        For x = 1 To uniRepDOC.pdfPages.Count
            uniRepDOCPage = uniRepDOC.pdfPages(x - 1)
            uniRepDOCPage.addText(LangArr(438) + " " + CType(x, String) + " " + LangArr(439) + " " + uniRepDOC.pdfPages.Count.ToString, 400, 10, predefinedFont.poHelveticaB, 8)
        Next

        ' GeneratedPDFFile is set before the write, so it holds the path even if createPDF fails.
        GeneratedPDFFile = PDFFolder + "\Auftrag_" + AuftragsID.ToString + ".pdf"
        uniRepDOC.createPDF(GeneratedPDFFile)

    End Sub


    ''' <summary>
    ''' Scans every Settings row. If a name occurs more than once the last match wins, and a name
    ''' that is absent returns an empty string.
    ''' </summary>
    Private Function GetSettingValue(ByVal SettingsDS As DataSet, ByVal SettingName As String) As String
        Dim i As Integer
        GetSettingValue = String.Empty
        For i = 0 To SettingsDS.Tables("Settings").Rows.Count - 1
            If SettingsDS.Tables("Settings").Rows(i).Item("SettingName") = SettingName Then _
                GetSettingValue = SettingsDS.Tables("Settings").Rows(i).Item("SettingValue").ToString
        Next
    End Function



    ''' <summary>
    ''' Adds a new page that opens with the overall piece count and the value passed in totalPrices,
    ''' each followed by its unit or currency. It then prints one line per row of the table from
    ''' OrderLibrary.Utils.CalculateOrderTotals, filtered by the three column names taken from
    ''' Settings. The printed count is the TotalPieces variable handed to that call.
    ''' </summary>
    Private Sub WriteOrderTotals(ByVal SettingDS As DataSet, ByVal OrderDS As DataSet, ByVal OrderID As String, ByVal uniRepDOC As pdfDocument, ByVal totalPrices As Decimal)
        Dim TotalPieces As Integer = 0
        Dim TotalPiecesStr As String
        Dim Value As Double = 0

        Dim RowPos As Integer = 515
        Dim i As Integer

        Dim ValuesPDF As String = String.Empty
        Dim totalPricesStr As String = String.Empty
        Dim maxRowIndex As Integer = 0

        ' Filter names that are absent from Settings are passed on as empty strings.
        Dim FilterCol1 As String = GetSettingValue(SettingDS, "FilterColumn1Name")
        Dim FilterCol2 As String = GetSettingValue(SettingDS, "FilterColumn2Name")
        Dim FilterCol3 As String = GetSettingValue(SettingDS, "FilterColumn3Name")

        Dim TotalDS As DataTable
        TotalDS = OrderLibrary.Utils.CalculateOrderTotals(OrderDS, OrderID, FilterCol1, FilterCol2, FilterCol3, TotalPieces, Value)

        Dim uniRepDOCPage As pdfPage = uniRepDOC.addPage(595, 842)

        'Gesamtsumme aller Angebotspositionen hervorheben
        uniRepDOCPage.addText(LangArr(804), 30, 550, predefinedFont.poHelveticaB, 20) 'Total

        ' In VB a string compared with Nothing treats Nothing as empty, so both a missing and an
        ' empty LangArr(610) fall back to " pcs"; Format with "#" leaves a zero count blank,
        ' printing just the unit.
        If LangArr(610) = Nothing Then
            TotalPiecesStr = Format(TotalPieces, "#") & " pcs"
        Else
            TotalPiecesStr = Format(TotalPieces, "#") & " " & LangArr(610)
        End If
        uniRepDOCPage.addParagraph(TotalPiecesStr, 470, 544, predefinedFont.poHelveticaB, 14, 100, 0, predefinedAlignment.poCentre)
        ' The currency text comes from the order's KundeWaehrung, unlike the main pages, which
        ' print a fixed € sign.
        totalPricesStr = totalPrices.ToString("#,##0.00") & " " & OrderDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        uniRepDOCPage.addParagraph(totalPricesStr, 670, 544, predefinedFont.poHelveticaB, 14, 100, 0, predefinedAlignment.poCentre)
        uniRepDOCPage.drawLine(30, 535, 812, 535, predefinedColor.poBlack, 2)

        ' Rows step 12 units down from 515, and a new page starting at 550 follows once the
        ' position drops below 90. Example: rows at 515, 503 and so on up to 95 make 36 rows on
        ' the first page; the 37th opens the next page.
        maxRowIndex = TotalDS.Rows.Count - 1
        For i = 0 To maxRowIndex
            WriteTotalValue(uniRepDOCPage, _
                            TotalDS.Rows(i).Item("NodeText").ToString(), _
                            TotalDS.Rows(i).Item("TotalPieces").ToString(), _
                            Format(TotalDS.Rows(i).Item("TotalValue"), "#,##0.00"), _
                            Convert.ToInt32(TotalDS.Rows(i).Item("LevelID")), _
                            RowPos, _
                            OrderDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString)
            RowPos = RowPos - 12
            If RowPos < 90 Then
                RowPos = 550
                uniRepDOCPage = uniRepDOC.addPage(595, 842)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Prints one totals row, indented and colored by Level: ProductGroup at x 30 in blue,
    ''' Qualities at x 50 in grey, Shades at x 70 in the default color. The piece and value columns
    ''' are centred paragraphs at x 470 and x 670. A Level matching none of these prints nothing,
    ''' although the caller still advances the row position.
    ''' </summary>
    Private Sub WriteTotalValue(ByVal uniRepDOCPage As pdfPage, ByVal Text As String, ByVal Piece As String, ByVal Values As String, ByVal Level As Integer, ByVal YPos As Integer, ByVal Curr As String)

        ' Same unit fallback as on the totals heading: a missing or empty LangArr(610) yields "
        ' pcs".
        If LangArr(610) = Nothing Then
            Piece = Piece & " pcs"
        Else
            Piece = Piece & " " & LangArr(610)
        End If

        ' Values arrives already formatted with thousands separators and two decimals, so only the
        ' currency is appended here.
        Values = Values & " " & Curr
        'Checks the level of the totals ... 
        Select Case Level
            Case TotalLevels.ProductGroup
                uniRepDOCPage.addText(Text, 30, YPos, predefinedFont.poHelveticaB, 8, predefinedColor.poBlue)
                uniRepDOCPage.addParagraph(Piece, 470, YPos, predefinedFont.poHelveticaB, 8, 100, 0, predefinedAlignment.poCentre, predefinedColor.poBlue)
                uniRepDOCPage.addParagraph(Values, 670, YPos, predefinedFont.poHelveticaB, 8, 100, 0, predefinedAlignment.poCentre, predefinedColor.poBlue)
            Case TotalLevels.Qualities
                uniRepDOCPage.addText(Text, 50, YPos, predefinedFont.poHelveticaB, 8, predefinedColor.poGrey)
                uniRepDOCPage.addParagraph(Piece, 470, YPos, predefinedFont.poHelveticaB, 8, 100, 0, predefinedAlignment.poCentre, predefinedColor.poGrey)
                uniRepDOCPage.addParagraph(Values, 670, YPos, predefinedFont.poHelveticaB, 8, 100, 0, predefinedAlignment.poCentre, predefinedColor.poGrey)
            Case TotalLevels.Shades
                uniRepDOCPage.addText(Text, 70, YPos, predefinedFont.poHelveticaB, 8)
                uniRepDOCPage.addParagraph(Piece, 470, YPos, predefinedFont.poHelveticaB, 8, 100, 0, predefinedAlignment.poCentre)
                uniRepDOCPage.addParagraph(Values, 670, YPos, predefinedFont.poHelveticaB, 8, 100, 0, predefinedAlignment.poCentre)
        End Select

    End Sub

End Class
