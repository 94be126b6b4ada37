' Builds an order confirmation PDF from a DataSetConfirmAuftraege, taking order data from the
' first "Auftraege" row and one block per "Auftragspositionen" row. MakePDF lays out each position
' with its size grid, quantities, discounted prices and totals, moving a y coordinate down the
' page and calling CreateHeader for a new page whenever y drops below a limit. After the grand
' total and an optional order-level discount, it prints remarks, the delivery address and a
' signature. The signature is decoded from a hex string and drawn onto a bitmap through the
' gphDraw, SigData and szinToll fields. It can then add picture pages, stamps "page i of n" and
' CreateFooter on every page, writes the file, and appends a terms PDF when one is found.
Imports System.IO
Imports UniReport

''' <summary>
''' Only MakePDF overrides the base class; CreateHeader and CreateFooter are helpers it calls for
''' each page it creates or numbers.
''' </summary>
Public Class BOReportClass
    Inherits ReportBaseClass


    Private PrinterOffset As Integer = 50

    Private graphics As Drawing.Graphics
    Private bitmap As Drawing.Bitmap

    Private hasCapture As Boolean
    Private oldX, oldY As Integer

    ''' <summary>
    ''' Raw signature text taken from the order's Signatur column; MakePDF reads it four hex
    ''' characters at a time.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short

    ''' <summary>
    ''' Graphics over the signature bitmap; MakePDF creates it and disposes it in its Finally block,
    ''' so it is valid only during that call.
    ''' </summary>
    Private gphDraw As System.Drawing.Graphics
    Private strAuftragID As String
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private strPrintName As String
    Private currVertreterID As String
    ''' <summary>
    ''' Dark blue pen, width 4, used for every signature stroke.
    ''' </summary>
    Private szinToll As New Drawing.Pen(Drawing.Color.DarkBlue, 4)

    Private Lang As String
    Private iPageCounter As Integer = 1
    Private KundeSentBody As String = ""


    ''' <summary>
    ''' Lays out pages of 842 by 595, where y counts down the page. Running state across positions:
    ''' i sums printed pieces (times the assortment count), and decGesamtSumme sums discounted slot
    ''' values; both feed the totals row. Page only counts pages; the page labels are taken from
    ''' pdfPages.Count at the end.
    ''' </summary>
    Protected Overloads Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        Dim uniDOCFile As New UniReport.PDF.pdfDocument("BO pdf layout", "SOLROLIO GmbH.")
        Dim uniRepDOCPage As UniReport.PDF.pdfPage

        ' The first page gets the full header (flag True), whose column titles sit at 510 with a
        ' rule at 505, so article rows start just below them at 485.
        uniRepDOCPage = uniDOCFile.addPage(842, 595)
        CreateHeader(MyDS, uniRepDOCPage, True)

        ' Currency comes from the first order row; blank becomes EUR, then it is trimmed and
        ' uppercased. EUR and USD print as symbols and others as their code. For example " usd "
        ' gives "$", while orgCurrName keeps "USD" for the totals row.
        Dim CurrencyName As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString()
        If CurrencyName.Trim = "" Then CurrencyName = "EUR"
        CurrencyName = UCase(CurrencyName.Trim)

        Dim orgCurrName As String = CurrencyName
        If CurrencyName = "EUR" Then CurrencyName = "€"
        If CurrencyName = "USD" Then CurrencyName = "$"

        ' i is the running piece total printed in the totals row; it is later reused as a loop
        ' index once that row is drawn.
        Dim y As Integer = 485
        Dim i As Integer = 0
        Dim Page As Integer = 0

        Dim iAnzahlSort As Integer
        Dim decPreis As Decimal = 0
        Dim decLineSumme As Decimal = 0
        Dim decGesamtSumme As Decimal = 0

        ' One block per position row; each block takes at least 40 units of height, more with a
        ' discount or remark line.
        For ArticleCounter As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            ' Checked before drawing a position: below 170, a continuation page with the short
            ' header starts, and y goes back to 485.
            If y < 170 Then
                uniRepDOCPage = uniDOCFile.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                y = 485
                Page = Page + 1
            End If

            Dim Artikelgruppe As String = String.Empty
            Dim Groesse As String = String.Empty
            Dim Preis As String = String.Empty
            Dim Menge As String = String.Empty
            Dim lineValue As String = String.Empty
            Dim lineCount As String

            Dim lovingPreis As Decimal = 0
            Dim lovingPreisMPA As Decimal = 0
            Dim lovingMenge As Decimal = 0

            Dim posSumme As Decimal = 0

            Dim posLogic As Integer = 60
            Dim totPieces As Integer = 0
            Dim totPreis As Decimal = 0
            Dim totMenge As Decimal = 0

            Dim iTotMenge As Integer = 0
            Dim iTotPrice As Decimal = 0
            Dim bZus As Boolean = False

            ' The five discount percentages are added, not compounded. For example, 10 and 5 give
            ' 15, so a 100.00 value becomes 85.00 rather than 85.50.
            Dim intRabatt1, intRabatt2, intRabatt3, intRabatt4, intRabatt5, totRabatt As Decimal

            intRabatt1 = CType(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Rabatt1Value"), Decimal)
            intRabatt2 = CType(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Rabatt2Value"), Decimal)
            intRabatt3 = CType(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Rabatt3Value"), Decimal)
            intRabatt4 = CType(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Rabatt4Value"), Decimal)
            intRabatt5 = CType(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Rabatt5Value"), Decimal)
            totRabatt = intRabatt1 + intRabatt2 + intRabatt3 + intRabatt4 + intRabatt5
            ' A non-empty Sortiment marks an assortment, whose pieces and values are multiplied by
            ' AnzahlSortimente; Val turns non-numeric text into 0.
            lineCount = CStr(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Sortiment"))
            iAnzahlSort = Val(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("AnzahlSortimente"))
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Artikelgruppe").ToString(), 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            Dim strBez1 As String = MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Bezeichnung1").ToString()
            ' Descriptions longer than 30 characters are cut to 30 and get "...", keeping them
            ' inside the column between x 120 and 270.
            If strBez1.Length > 30 Then strBez1 = Left(strBez1, 30) + "..."
            uniRepDOCPage.addText(strBez1, 120, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)

            uniRepDOCPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Farbe")), 270, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)

            ' For AuftragsartID 2 only the delivery month is shown, as LangArr(1050) for January
            ' up to LangArr(1061) for December; other order types show the full LfzAb date.
            If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID") = 2 Then
                Dim tmpDate As Date = GetGermanDate(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("LfzAb"))
                Dim tmpMonth As Integer = tmpDate.Month
                Dim strMonth As String = " "
                Select Case tmpMonth
                    Case 1
                        strMonth = LangArr(1050) 'Januar
                    Case 2
                        strMonth = LangArr(1051) 'Februar
                    Case 3
                        strMonth = LangArr(1052) 'Lorrinor
                    Case 4
                        strMonth = LangArr(1053) 'April
                    Case 5
                        strMonth = LangArr(1054) 'Mai
                    Case 6
                        strMonth = LangArr(1055) 'Juni
                    Case 7
                        strMonth = LangArr(1056) 'Juli
                    Case 8
                        strMonth = LangArr(1057) 'August
                    Case 9
                        strMonth = LangArr(1058) 'September
                    Case 10
                        strMonth = LangArr(1059) 'Oktober
                    Case 11
                        strMonth = LangArr(1060) 'November
                    Case 12
                        strMonth = LangArr(1061) 'Dezember
                End Select
                uniRepDOCPage.addText(strMonth, 380, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            Else
                uniRepDOCPage.addText(GetGermanDate(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("LfzAb")), 380, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            End If
            ' The assortment label and value are added at x 440 only when Sortiment is not empty.
            If MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Sortiment") <> "" Then
                uniRepDOCPage.addText(LangArr(354) + ": " & MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Sortiment"), 440, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            End If
            ' The size grid goes 20 below the article line: size labels at y+8, quantities at y.
            y = y - 20

            ' Finds the reference price. It scans quantity columns ME01 to ME19 for the first
            ' whose value formats with "#" to non-empty text, meaning not zero after rounding, and
            ' takes that slot's PR price as lovingPreis. If no slot qualifies, lovingPreis stays
            ' 0.
            Dim u As Integer = 1
            While (u < 20)
                If u < 10 Then
                    Preis = "PR0" + CStr(u)
                    Menge = "ME0" + CStr(u)
                Else
                    Preis = "PR" + CStr(u)
                    Menge = "ME" + CStr(u)
                End If
                lineValue = MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item(Menge)
                If Format((Val(lineValue)), "#") <> "" Then
                    lovingPreis = MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item(Preis)
                    Exit While
                End If
                u = u + 1
            End While

            ' Walks the same 19 slots again. GRnn is the size label, MEnn the quantity and PRnn
            ' the price. Only slots with a size label get a grid column, which is 20 wide from x
            ' 60, so the third labelled slot sits at 100 whatever its slot number.
            Dim t As Integer = 1

            While (t < 20)
                If t < 10 Then
                    Artikelgruppe = "GR0" + CStr(t)
                    Menge = "ME0" + CStr(t)
                    Preis = "PR0" + CStr(t)
                Else
                    Artikelgruppe = "GR" + CStr(t)
                    Menge = "ME" + CStr(t)
                    Preis = "PR" + CStr(t)
                End If
                Groesse = MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item(Artikelgruppe).ToString.Trim
                lineValue = MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item(Menge)
                lovingPreisMPA = MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item(Preis)

                If Groesse <> "" Then
                    uniRepDOCPage.addText(Groesse, posLogic, y + 8, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6, UniReport.PDF.Enumerators.predefinedColor.Blue)

                    ' A quantity shares the current row only when its slot price equals the
                    ' current group price; a different price is handled below on a new row.
                    If lovingPreis = lovingPreisMPA Then
                        uniRepDOCPage.addText(Format((Val(lineValue)), "#"), posLogic, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6, UniReport.PDF.Enumerators.predefinedColor.Blue)
                    End If
                    ' The quantity text must convert to Double here. Slots with zero or negative
                    ' quantity still take a column but add nothing to any total.
                    If CType(lineValue, Double) > 0 Then

                        ' Price change inside the grid: first prints the subtotal of the group so
                        ' far (quantity, unit price, amount), then starts a new group at the new
                        ' price on a row 12 lower and reprints the quantity there. For example, S
                        ' and M at 10.00 with 2 each, then L at 12.00 with 1: the row shows 4,
                        ' 10.00, 40.00, and L moves down as a group priced 12.00. bZus records
                        ' that a split happened.
                        If lovingPreis <> lovingPreisMPA Then
                            '--- Summa neu
                            uniRepDOCPage.addParagraph(Format(iTotMenge, "#"), 400, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center, UniReport.PDF.Enumerators.predefinedColor.Blue)
                            uniRepDOCPage.addParagraph((lovingPreis).ToString("#,##0.00"), 450, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center, UniReport.PDF.Enumerators.predefinedColor.Blue)
                            uniRepDOCPage.addParagraph((iTotPrice).ToString("#,##0.00") + " " & CurrencyName, 500, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center)

                            lovingPreis = lovingPreisMPA
                            iTotPrice = 0
                            iTotMenge = 0

                            y = y - 12
                            uniRepDOCPage.addText(Format((Val(lineValue)), "#"), posLogic, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6, UniReport.PDF.Enumerators.predefinedColor.Blue)

                            bZus = True
                        End If
                        '--- print first anmd second line last just add up to the TotMenge & TotPrice

                        'Summa neu
                        iTotPrice = iTotPrice + (lovingPreis * Val(lineValue))
                        ' The group totals are undiscounted and feed the subtotal above and the
                        ' position total below; the price added just before already uses
                        ' lovingPreis after any switch.
                        iTotMenge = iTotMenge + Val(lineValue)

                        ' For an assortment, pieces and value are multiplied by the assortment
                        ' count. For example, price 10, quantity 3, discount 15 and 2 assortments
                        ' give (30 - 4.5) x 2 = 51.00 and add 6 pieces to i.
                        If Not lineCount.Equals("") Then
                            i = i + Val(lineValue) * iAnzahlSort
                            decLineSumme = ((lovingPreis * Val(lineValue)) - ((lovingPreis * Val(lineValue)) * totRabatt / 100)) * iAnzahlSort
                        Else
                            i = i + Val(lineValue)
                            decLineSumme = (lovingPreis * Val(lineValue)) - ((lovingPreis * Val(lineValue)) * totRabatt / 100)
                        End If

                        ' The grand total collects discounted slot values from all positions; the
                        ' order-level discount further down is applied to this sum.
                        decGesamtSumme = decGesamtSumme + decLineSumme

                        totPieces = totPieces + Val(lineValue)
                        posSumme = posSumme + (lovingPreis * Val(lineValue))

                    End If

                    ' Only slots with a size label move the column position, so slots without one
                    ' leave no gap.
                    posLogic = posLogic + 20
                End If

                t = t + 1
            End While

            '--- Print Total Menge & Total Preis
            If bZus = False Or (bZus = True And iTotMenge > 0) Then
                ' This block runs when the grid had no price split, or when the last price group
                ' still holds quantity. The quantity text comes from the TotalCount column, not
                ' from the summed slots.
                Dim Menge_t As String = Format((Val(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("TotalCount"))), "#")
                Dim tmpTotalCount As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("TotalCount"))
                ' zw keeps a leading space so it can be appended to the quantity; sEinheit falls
                ' back to "pcs" when Einheit is blank.
                Dim zw As String = " " & MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Einheit")
                Dim sEinheit As String = "pcs"
                If Trim(zw) <> "" Then
                    sEinheit = Trim(zw)
                End If

                ' Unit price after the summed discount, e.g. 20.00 with 15 % gives 17.00.
                Dim decLovingPreis As Decimal = (lovingPreis) - (lovingPreis * totRabatt / 100)

                ' Assortment with a positive TotalCount: the total is scaled by the assortment
                ' count, and the label shows count and pieces per assortment. For example,
                ' TotalCount 24 with 2 assortments gives "24 (2x12)". The test is true for any
                ' count of 1 or more; with 0 or less, the padded quantity plus unit is used.
                If tmpTotalCount > 0 And Not lineCount.Equals("") Then
                    totPreis = ((iTotPrice) - ((iTotPrice) * totRabatt / 100)) * iAnzahlSort

                    If iAnzahlSort = 1 Or iAnzahlSort > 1 Then
                        Menge_t = Menge_t + " (" + CStr(iAnzahlSort) + "x" + (tmpTotalCount / iAnzahlSort).ToString + ")"
                    Else
                        Menge_t = "        " + Menge_t + zw
                    End If

                    uniRepDOCPage.addParagraph(Menge_t, 415, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center, UniReport.PDF.Enumerators.predefinedColor.Blue)
                Else
                    ' Without the assortment case, the total is the discounted amount of the
                    ' current price group only; after a split this is just the last group.
                    totPreis = (iTotPrice) - ((iTotPrice) * totRabatt / 100)
                    uniRepDOCPage.addParagraph(Menge_t, 415, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center, UniReport.PDF.Enumerators.predefinedColor.Blue)
                End If

                ' The unit price and total columns line up with the header titles at x 460 and
                ' 500.
                uniRepDOCPage.addParagraph((decLovingPreis).ToString("#,##0.00"), 450, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center, UniReport.PDF.Enumerators.predefinedColor.Blue)
                uniRepDOCPage.addParagraph(totPreis.ToString("#,##0.00") + " " & CurrencyName, 505, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center)

            End If

            If MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("VK01") > 0 Or totRabatt <> 0 Then

                If Not MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("VK01") = 0 Then
                    uniRepDOCPage.addParagraph(LangArr(421) & " " + CType(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("VK01"), Decimal).ToString("#,##0.00"), 450, y - 15, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center, UniReport.PDF.Enumerators.predefinedColor.Blue)
                End If
                If totRabatt <> 0 Then
                    uniRepDOCPage.addText(CStr(totRabatt) + " % " + LangArr(333), 50, y - 15, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, UniReport.PDF.Enumerators.predefinedColor.Blue)
                End If
                y = y - 15
            End If

            'Incl. in description Kundenartikel
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Kundenartikel"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Artikelbemerkung"))) > 0 Then
                ' The remark line joins Kundenartikel and Artikelbemerkung with their labels, then
                ' Positionsbemerkung without a label, separated by three spaces. With a remark,
                ' the separator rule sits 21 below and y drops 47; otherwise the rule sits 15
                ' below and y drops 40.
                Dim sKA As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Kundenartikel"))) > 0 Then
                    sKA = sKA + LangArr(150) + ": " + Trim(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Kundenartikel")) + "   " 'Kundenartikel
                End If
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Artikelbemerkung"))) > 0 Then
                    sKA = sKA + LangArr(148) + ": " + Trim(MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Artikelbemerkung")) + "   " 'Artikelbemerkung
                End If
                sKA = sKA + MyDS.Tables("Auftragspositionen").Rows(ArticleCounter).Item("Positionsbemerkung")

                uniRepDOCPage.addText(sKA, 50, y - 15, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, UniReport.PDF.Enumerators.predefinedColor.Darkgray)
                uniRepDOCPage.drawLine(50, y - 21, 580, y - 21, UniReport.PDF.Enumerators.predefinedColor.Black, 1)
                y = y - 47
            Else
                uniRepDOCPage.drawLine(50, y - 15, 580, y - 15)
                y = y - 40
            End If

            ' Checked after each position: a continuation page carries only the one-line header at
            ' 800, and y restarts at 780.
            If y < 170 Then
                uniRepDOCPage = uniDOCFile.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                y = 780
                Page = Page + 1
            End If
        Next

        ' Totals row: a rule 15 above, then the label, currency code, piece total i and grand
        ' total with the currency symbol.
        uniRepDOCPage.drawLine(50, y + 15, 580, y + 15)
        uniRepDOCPage.addText(LangArr(1004), 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText(orgCurrName, 280, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addParagraph(Format((i), "#"), 415, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center, UniReport.PDF.Enumerators.predefinedColor.Blue)
        uniRepDOCPage.addParagraph((decGesamtSumme).ToString("#,##0.00") + " " + CurrencyName, 505, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center)

        ' *************************************************************
        ' -11- Mit Bo Einkauf Spezielligkeit
        ' *************************************************************
        If CType(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"), Decimal) > 0 Then
            ' The order-level discount applies to the already discounted grand total. For example,
            ' 1000.00 at 3 % gives 30.00 off and a net of 970.00, each on its own row 18 lower.
            y = y - 18
            Dim decRabatt As Decimal = CType(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"), Decimal)
            Dim totRabatt1 As Decimal = decGesamtSumme * (decRabatt / 100)
            uniRepDOCPage.addText(LangArr(473) + " " + decRabatt.ToString("#,##0.00") + " %", 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
            uniRepDOCPage.addParagraph((totRabatt1).ToString("#,##0.00") + " " + CurrencyName, 500, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center)

            y = y - 18
            Dim decNettoSumme = decGesamtSumme - totRabatt1
            uniRepDOCPage.addText(LangArr(422), 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addParagraph((decNettoSumme).ToString("#,##0.00") + " " + CurrencyName, 500, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center)
        End If

        ' After a 50 gap, the remarks, address and signature block reaches about 75 below y; under
        ' 200 it moves to a new page starting at 780.
        y = y - 50

        If y < 200 Then
            y = 780
            uniRepDOCPage = uniDOCFile.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, False)
            Page = Page + 1
        End If

        ' Order remark first, then the delivery address from 36 to 75 below it.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10, UniReport.PDF.Enumerators.predefinedColor.Darkgray)

        uniRepDOCPage.addText(LangArr(471), 50, y - 36, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse"), 50, y - 51, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"), 50, y - 63, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferland"), 50, y - 75, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)

        ' The signature label sits at x 400; the image is placed at y-70 and a rule at y-60 runs
        ' under it.
        uniRepDOCPage.addText(LangArr(417), 400, y - 75, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
        ' Canvas of 800 by 368 filled white; the bitmap and its Graphics are released in the
        ' Finally block, even when decoding throws.
        Dim bmp As New System.Drawing.Bitmap(800, 368)
        Dim sigcode As String
        gphDraw = System.Drawing.Graphics.FromImage(bmp)
        Try
        Try
            ' A missing Signatur column, or a value that cannot become a String, is treated as no
            ' signature.
            sigcode = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            sigcode = ""
        End Try
        gphDraw.FillRectangle(Drawing.Brushes.White, 0, 0, 800, 368)

        ' Both parseString calls get the signature canvas before any strokes are drawn, with y
        ' offsets -32 and 32. The first text joins the grand total twice with the absolute
        ' customer number; the second is the order date.
        Me.parseString(gphDraw, 0, -32, decGesamtSumme.ToString + " eur " + decGesamtSumme.ToString + " p " + Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString())
        Me.parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)
        ' The bitmap is placed on the page only for a non-empty signature.
        If sigcode <> "" Then
            Dim XFrom As Short
            Dim YFrom As Short
            Dim XTo As Short
            Dim YTo As Short
            Dim Pos As Short

            SigData = sigcode
            If SigData.Length > 0 Then
                Pos = 0
                XFrom = 0
                YFrom = 0
                XTo = 0
                YTo = 0
                ' Each four hex characters form one point: two for X, two for Y, each 0 to 255.
                ' The first point sets the start, and the loop reads it again as a zero-length
                ' stroke. A Y above 127 moves the pen without drawing, taking Y minus 128.
                ' Coordinates are multiplied by 4. For example "0A0A", "148A", "1E14" start at
                ' (10,10), move to (20,10) and draw from (80,40) to (120,80). A length that is not
                ' a multiple of 4 makes Substring throw.
                XFrom = Short.Parse(SigData.Substring(Pos, 2), Globalization.NumberStyles.AllowHexSpecifier)
                YFrom = Short.Parse(SigData.Substring(Pos + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                ' repeating string
                While Pos < SigData.Length
                    Dim sx, sy As String

                    sx = SigData.Substring(Pos, 2)
                    sy = SigData.Substring(Pos + 2, 2)

                    XTo = Short.Parse(sx, Globalization.NumberStyles.AllowHexSpecifier)
                    YTo = Short.Parse(sy, Globalization.NumberStyles.AllowHexSpecifier)

                    If YTo > 127 Then
                        XFrom = XTo
                        YFrom = YTo - 128
                    Else
                        gphDraw.DrawLine(szinToll, XFrom * 4, YFrom * 4, XTo * 4, YTo * 4)
                        XFrom = XTo
                        YFrom = YTo
                    End If

                    Pos = Pos + 4
                End While

                ' The image resolution is divided by 4 to match the x4 coordinate scale; it is
                ' skipped when no resolution is set.
                If bmp.HorizontalResolution > 0 Then bmp.SetResolution(bmp.HorizontalResolution / 4, bmp.VerticalResolution / 4)
                uniRepDOCPage.addImage(bmp, 400, y - 70, 46, 100)
            End If
        End If

        Finally
        ' The outer Try has no Catch, so decoding errors still leave MakePDF after both objects
        ' are disposed.
        bmp.Dispose()
        gphDraw.Dispose()
        End Try

        uniRepDOCPage.drawLine(400, y - 60, 570, y - 60, UniReport.PDF.Enumerators.predefinedColor.Black, 1)

        ' When AuftragsText01 is "Ja", picture pages follow, and i is reused as the row index.
        ' Each position uses 75 units: 50 above the label and image and 25 after them, with a page
        ' break below 200.
        If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").Equals("Ja") Then
            uniRepDOCPage = uniDOCFile.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, False)
            Page = Page + 1
            y = 750
            For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
                If y < 200 Then
                    y = 750
                    uniRepDOCPage = uniDOCFile.addPage(842, 595)
                    CreateHeader(MyDS, uniRepDOCPage, False)
                    Page = Page + 1
                End If
                ' The picture is looked up in the IMAGES subfolder first, then directly in
                ' ImageFolder; if neither exists, LangArr(1008) is printed instead.
                Dim strPicture As String = ImageFolder + "IMAGES\" + MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild").ToString.Trim + ".jpg"
                If Not File.Exists(strPicture) Then
                    strPicture = ImageFolder + MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild").ToString.Trim + ".jpg"
                End If

                y = y - 50
                uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe"), 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)

                If File.Exists(strPicture) Then
                    ' The image is loaded for each position and disposed, along with its bitmap
                    ' copy, right after addImage.
                    Using imgPic As System.Drawing.Image = System.Drawing.Image.FromFile(strPicture)
                        Using bmpPic As New System.Drawing.Bitmap(imgPic)
                            uniRepDOCPage.addImage(bmpPic, 200, y, 50, 70)
                        End Using
                    End Using
                Else
                    uniRepDOCPage.addText(LangArr(1008), 200, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10, UniReport.PDF.Enumerators.predefinedColor.Darkgray)
                End If
                y = y - 25
            Next

        End If ' end orderletter part

        'set up page numbers
        For i = 1 To uniDOCFile.pdfPages.Count Step 1
            ' Numbering runs after all pages exist so the page count is final. Labels are 1-based,
            ' while pdfPages is indexed from 0. The footer is then added to each page.
            uniRepDOCPage = uniDOCFile.pdfPages.Item(i - 1)
            uniRepDOCPage.addParagraph(LangArr(438) + " " + CType(i, String) + " " + LangArr(439) + " " + uniDOCFile.pdfPages.Count.ToString, _
            0, 95, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, 595, 0, UniReport.PDF.Enumerators.predefinedAlignment.right)
            CreateFooter(MyDS, uniRepDOCPage)
        Next

        ' Output path is PDFFolder\Auftrag_<AuftragsID>.pdf, also kept in GeneratedPDFFile for the
        ' caller.
        GeneratedPDFFile = PDFFolder + "\Auftrag_" + AuftragsID.ToString() + ".pdf"
        uniDOCFile.createPDF(GeneratedPDFFile)

        ' *************************************************************
        ' -10-
        ' Mit AGB oder AGBTXT
        ' *************************************************************

        If File.Exists(ImageFolder + "\agb" + LangArr(1111).ToLower + ".pdf") Then
            ' The terms file name comes from LangArr(1111) in lowercase, looked up in ImageFolder
            ' first and then in its IMAGES subfolder. The merge writes a _tmp file; the original
            ' is deleted and the merged file renamed, so the final name stays the same. Delete
            ' runs only after MergeFiles returns.
            Dim myAppend As New UniReport.PDF.SplitMerge.pdfMergerHelper
            Dim alFileNames As New ArrayList
            alFileNames.Add(PDFFolder + "\Auftrag_" + AuftragsID.ToString() + ".pdf")
            alFileNames.Add(ImageFolder + "\agb" + LangArr(1111).ToLower + ".pdf")
            myAppend.MergeFiles(PDFFolder + "\Auftrag_" + AuftragsID.ToString() + "_tmp.pdf", alFileNames)
            File.Delete(PDFFolder + "\Auftrag_" + AuftragsID.ToString() + ".pdf")
            File.Move(PDFFolder + "\Auftrag_" + AuftragsID.ToString() + "_tmp.pdf", PDFFolder + "\Auftrag_" + AuftragsID.ToString() + ".pdf")
        ElseIf File.Exists(ImageFolder + "\IMAGES\agb" + LangArr(1111).ToLower + ".pdf") Then
            Dim myAppend As New UniReport.PDF.SplitMerge.pdfMergerHelper
            Dim alFileNames As New ArrayList
            alFileNames.Add(PDFFolder + "\Auftrag_" + AuftragsID.ToString() + ".pdf")
            alFileNames.Add(ImageFolder + "\IMAGES\agb" + LangArr(1111).ToLower + ".pdf")
            myAppend.MergeFiles(PDFFolder + "\Auftrag_" + AuftragsID.ToString() + "_tmp.pdf", alFileNames)
            File.Delete(PDFFolder + "\Auftrag_" + AuftragsID.ToString() + ".pdf")
            File.Move(PDFFolder + "\Auftrag_" + AuftragsID.ToString() + "_tmp.pdf", PDFFolder + "\Auftrag_" + AuftragsID.ToString() + ".pdf")

        End If


    End Sub

    ''' <summary>
    ''' With NeedArtikelHeader True, draws the full first-page header: logo, sender line, title,
    ''' customer number and address, order date, representative, order numbers and the column titles
    ''' MakePDF's x positions match, closed by a thick rule at 505. With False, it writes one line
    ''' at y 800 with the order number and customer number.
    ''' </summary>
    Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage, ByVal NeedArtikelHeader As Boolean)
        If NeedArtikelHeader Then
            Dim Logo As String = ImageFolder + "\BOLogo.JPG"
            ' BOLogo.JPG is preferred. SOLROLIO.jpg is used only when that file is absent, and
            ' no logo is drawn if neither exists.
            If Not File.Exists(Logo) Then Logo = ImageFolder + "\SOLROLIO.jpg"
            If File.Exists(Logo) = True Then
                uniRepDOCPage.addImage(Logo, 170, 700, 90, 250)
            End If

            uniRepDOCPage.addText("Example Trading Ltd., Sample Street 1, 1000AA SAMPLETOWN", 50, 690, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)

            uniRepDOCPage.drawLine(50, 687, 270, 687)
            uniRepDOCPage.addText(LangArr(1000), 50, 658, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 14)

            uniRepDOCPage.addText(LangArr(196), 50, 630, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10) 'Kundennummer
            Dim KundeNr As Integer = MyDS.Tables("Auftraege").Rows(0).Item("KundenID")
            ' KundenID -1 prints LangArr(444) instead of a number; values below -1 print as
            ' positive, e.g. -1234 prints 1234. The short header below applies the same rules
            ' through Math.Abs.
            If KundeNr = -1 Then
                uniRepDOCPage.addText(LangArr(444), 100, 630, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            Else
                If KundeNr < -1 Then
                    uniRepDOCPage.addText(KundeNr * -1, 100, 630, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10) 'Kundennummer
                Else
                    uniRepDOCPage.addText(KundeNr.ToString(), 100, 630, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10) 'Kundennummer
                End If
            End If
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString(), 50, 618, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString(), 50, 606, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString(), 50, 594, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString() + " " + MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString(), 50, 582, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)

            uniRepDOCPage.addText(LangArr(1001), 360, 630, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(GetGermanDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")), 460, 630, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(LangArr(215), 360, 618, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString(), 460, 618, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(LangArr(1002), 360, 594, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString(), 460, 594, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10) 'Auftragsnummer
            uniRepDOCPage.addText(LangArr(324), 360, 582, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString(), 460, 582, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(LangArr(1005), 360, 540, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 10) 'Auftragsart


            uniRepDOCPage.addText(LangArr(346), 50, 510, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8)
            uniRepDOCPage.addText(LangArr(446), 270, 510, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8)
            uniRepDOCPage.addText(LangArr(1003), 380, 510, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8)
            uniRepDOCPage.addText("", 360, 522, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8)
            uniRepDOCPage.addParagraph(LangArr(113), 410, 510, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center)
            uniRepDOCPage.addParagraph(LangArr(149), 460, 510, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center)
            uniRepDOCPage.addParagraph(LangArr(422), 500, 510, UniReport.PDF.Enumerators.predefinedFont.Helvetica_Bold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.center)

            uniRepDOCPage.drawLine(50, 505, 580, 505, UniReport.PDF.Enumerators.predefinedColor.Black, 2)
        Else
            Dim KundeNr As String
            ' Same customer number rules as the full header: -1 shows LangArr(444), anything else
            ' shows its absolute value.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                KundeNr = LangArr(444)
            Else
                Dim tmpKundeNr As Integer = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")))
                KundeNr = tmpKundeNr.ToString
            End If
            uniRepDOCPage.addText("Example Trading Ltd., " + LangArr(437) + " " + MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString() + _
                    ", " + LangArr(196) + ": " + KundeNr, 160, 800, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
        End If
    End Sub

    ''' <summary>
    ''' Has no body, so the footer call MakePDF makes for each page adds nothing.
    ''' </summary>
    Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage)

    End Sub


End Class
