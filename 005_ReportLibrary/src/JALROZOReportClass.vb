' Turns one order held in a DataSetConfirmAuftraege into a landscape-sized PDF confirmation and
' saves it under PDFFolder. MakePDF drives everything. It lays out one block per row of
' Auftragspositionen, grouping each row's size columns by unit price, and adds item and order
' totals. It then draws the decoded signature, an optional picture appendix, and a page counter
' and footer on every page. Last, it appends a language-specific terms PDF. CreateHeader runs on
' every new page, giving the full header on the first page and a single line after that.
' CreateFooter runs once per page after all pages exist.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators


Public Class JALROZOReportClass
    Inherits ReportBaseClass

    ''' <summary>
    ''' Stays at its initial value in this file.
    ''' </summary>
    Private PrinterOffset As Integer = 50

    Dim sigGraphics As Graphics
    Dim sigBitmap As Bitmap
    ''' <summary>
    ''' The values in these fields are only ever set here through SigData, assigned while the
    ''' signature is drawn in MakePDF.
    ''' </summary>
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer
    Dim SigData As String
    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short

    ''' <summary>
    ''' Holds the Graphics for the signature bitmap while MakePDF draws it; it is disposed in the
    ''' Finally block together with that bitmap.
    ''' </summary>
    Private gphDraw As Graphics

    Dim strAuftragID As String
    Dim strBlankAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    Dim currVertreterID As String

    ''' <summary>
    ''' Pen used for each signature stroke: dark blue, four units wide, matching the factor of 4
    ''' used to scale the stroke coordinates.
    ''' </summary>
    Dim szinToll As New System.Drawing.Pen(System.Drawing.Color.DarkBlue, 4)

    ''' <summary>
    ''' Two-letter language code picked near the end of MakePDF; it selects which agb file gets
    ''' appended.
    ''' </summary>
    Dim Lang As String

    ''' <summary>
    ''' Counts pages as they are added, starting at 1 for the first page; each addPage call in
    ''' MakePDF increments it.
    ''' </summary>
    Dim iPageCounter As Integer = 1

    Dim KundeSentBody As String = ""

    ''' <summary>
    ''' Builds and saves the whole PDF in one pass. Pages are added while the layout moves downward,
    ''' with LinesOnPage as the current y value. The layout works in this order: header, one block
    ''' per position, totals, remarks, delivery address and signature, optional pictures, page
    ''' numbers and footers, saving, and merging. Page numbers are written only after every page
    ''' exists, because each label needs the final count. On success the path of the written file is
    ''' in GeneratedPDFFile.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        Dim pdfDoc As pdfDocument
        pdfDoc = New pdfDocument("JALROZO pdf layout", "SOLROLIO GmbH.")
        Dim pdfPage As pdfPage
        Dim i As Int32
        Dim tmpTotal As Integer
        Dim tmpEinheit As String
        Dim GrandTotal As Decimal

        Try

            ' The first page gets the full header with column titles, which ends at y 505; item
            ' rows therefore start at y 485.
            pdfPage = pdfDoc.addPage(842, 595)
            CreateHeader(MyDS, pdfPage, True)

            ' Currency comes from the first order row and is normalised to a display symbol. For
            ' example, "" becomes "EUR" and then "€", " usd " becomes "USD" and then "$", and
            ' "chf" becomes "CHF" and stays as text. strCurrency keeps the code for the totals
            ' row.
            Dim Currency As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
            If (Currency.Trim = "") Then Currency = "EUR"
            Currency = UCase(Currency.Trim)
            Dim strCurrency As String = Currency
            If Currency = "EUR" Then Currency = "€"
            If Currency = "USD" Then Currency = "$"

            Dim Grosse As String

            '@@  Print all items added to list
            Dim iItemCount As Integer = 0

            ' y coordinate of the next item block. It shrinks as blocks are placed, and a new page
            ' is started once it drops below 170.
            Dim LinesOnPage As Integer = 485
            Dim ItemLinePos As Integer

            Dim tmpString As String
            Dim ItemArtikelgruppe As String
            Dim ItemMenge As String
            Dim ItemSortimentAnzahl As Integer

            Dim PosInhalt As String
            Dim PosMultiplier As String

            Dim PosPreis As String
            Dim MEPreis As String
            Dim PosME As String

            Dim NewPrice As Decimal
            Dim CurPrice As Decimal
            Dim Einzelpreis As Decimal
            Dim currItemTotal As Decimal
            Dim sumME As Decimal
            Dim PosPreisRab1 As Decimal
            Dim PosPreisRab2 As Decimal
            Dim PosPreisRab3 As Decimal
            Dim PosPreisRab4 As Decimal
            Dim PosPreisRab5 As Decimal
            Dim sumRabatt As Decimal

            Dim currItemMenge As Integer
            Dim currLineTotal As Decimal

            Dim CellXPos As Integer

            Dim currSumTotal As Decimal = 0

            Dim ItemMenge2 As Decimal
            Dim ItemMengeTotal As Integer

            Dim IsFirstItem As Boolean

            ' Each position row yields one block: an article line, one or more price-group rows,
            ' and an optional remark line. All per-row accumulators are reset at the start of each
            ' block.
            For ITableRows As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                If LinesOnPage < 170 Then

                    pdfPage = pdfDoc.addPage(842, 595)
                    CreateHeader(MyDS, pdfPage, False)
                    LinesOnPage = 485
                    iPageCounter += 1

                End If

                PosInhalt = String.Empty
                PosME = String.Empty
                PosPreis = String.Empty
                PosMultiplier = String.Empty
                MEPreis = String.Empty

                CurPrice = 0
                NewPrice = 0
                Einzelpreis = 0
                sumME = 0

                CellXPos = 60

                currItemMenge = 0
                currLineTotal = 0
                currItemTotal = 0

                ItemMengeTotal = 0
                ItemMenge2 = 0
                IsFirstItem = False

                ' The five discount columns are added together and applied as one percentage; for
                ' example, 5 and 3 give 8 %, not a compounded rate.
                PosPreisRab1 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Rabatt1Value"))
                PosPreisRab2 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Rabatt2Value"))
                PosPreisRab3 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Rabatt3Value"))
                PosPreisRab4 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Rabatt4Value"))
                PosPreisRab5 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Rabatt5Value"))

                sumRabatt = PosPreisRab1 + PosPreisRab2 + PosPreisRab3 + PosPreisRab4 + PosPreisRab5

                '@@  Add Artikel infos

                Grosse = CStr(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Sortiment"))
                ' Val turns an empty or non-numeric assortment count into 0, which sends the final
                ' quantity text into the branch without the "(Nx…)" breakdown.
                ItemSortimentAnzahl = Val(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("AnzahlSortimente"))

                pdfPage.addText(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Artikelgruppe").ToString, 50, LinesOnPage, predefinedFont.Helvetica, 8)
                ItemArtikelgruppe = MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Bezeichnung1").ToString
                ' Long descriptions are cut to 30 characters plus "..." so they stay clear of the
                ' delivery column at x 360.
                If ItemArtikelgruppe.Length > 30 Then ItemArtikelgruppe = Left(ItemArtikelgruppe, 30) & "..."
                pdfPage.addText(ItemArtikelgruppe, 120, LinesOnPage, predefinedFont.Helvetica, 8)

                ' For order type 2 only the delivery month is shown, mapped in order to LangArr
                ' entries 1050 to 1061. Every other order type shows the full date.
                If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID") = 2 Then
                    Dim LfzAb As DateTime = System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("LfzAb"))
                    Dim LfzAbMonth As Int32 = LfzAb.Month
                    Dim strLfzAb As String = " "
                    Select Case LfzAbMonth
                        Case 1 : strLfzAb = LangArr(1050)
                        Case 2 : strLfzAb = LangArr(1051)
                        Case 3 : strLfzAb = LangArr(1052)
                        Case 4 : strLfzAb = LangArr(1053)
                        Case 5 : strLfzAb = LangArr(1054)
                        Case 6 : strLfzAb = LangArr(1055)
                        Case 7 : strLfzAb = LangArr(1056)
                        Case 8 : strLfzAb = LangArr(1057)
                        Case 9 : strLfzAb = LangArr(1058)
                        Case 10 : strLfzAb = LangArr(1059)
                        Case 11 : strLfzAb = LangArr(1060)
                        Case 12 : strLfzAb = LangArr(1061)
                    End Select

                    pdfPage.addText(strLfzAb, 360, LinesOnPage, predefinedFont.Helvetica, 8)
                Else
                    pdfPage.addText(GetGermanDate(System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("LfzAb"))), 360, LinesOnPage, predefinedFont.Helvetica, 8)
                End If

                If MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Sortiment") <> "" Then pdfPage.addText(LangArr(354) & ": " & MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Sortiment"), 440, LinesOnPage, predefinedFont.Helvetica, 8)

                '@@Searching for next Preis1Value in Rows
                ItemLinePos = LinesOnPage - 20

                ' Finds the first column pair whose quantity is non-zero and takes its price as
                ' the starting group price. Format(0, "#") yields "", so zero quantities are
                ' skipped. For example, ME01 = 0 and ME02 = 3 with PR02 = 10 gives NewPrice 10. If
                ' every quantity is zero, NewPrice stays 0.
                For i = 1 To 19

                    If i < 10 Then
                        PosPreis = "PR0" & CStr(i)
                        PosME = "ME0" & CStr(i)
                    Else
                        PosPreis = "PR" & CStr(i)
                        PosME = "ME" & CStr(i)
                    End If

                    MEPreis = MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item(PosME)

                    If Format(Val(MEPreis), "#") <> "" Then
                        NewPrice = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item(PosPreis))
                        Exit For
                    End If

                Next

                ' Walks all 19 size columns. Each column with a non-empty GRnn label takes a
                ' 20-unit-wide cell starting at x 60. Consecutive columns with the same price
                ' share one row. A price change closes that row and opens a new one 12 units
                ' lower.
                For i = 1 To 19

                    If i < 10 Then
                        PosInhalt = "GR0" & CStr(i)
                        PosME = "ME0" & CStr(i)
                        PosPreis = "PR0" & CStr(i)
                    Else
                        PosInhalt = "GR" & CStr(i)
                        PosME = "ME" & CStr(i)
                        PosPreis = "PR" & CStr(i)
                    End If

                    PosMultiplier = MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item(PosInhalt).ToString.Trim
                    MEPreis = MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item(PosME)
                    CurPrice = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item(PosPreis))

                    If PosMultiplier <> "" Then

                        pdfPage.addText(PosMultiplier, CellXPos, LinesOnPage - 12, predefinedFont.Helvetica, 6, predefinedColor.DarkGray)

                        ' The quantity goes under its size label on the current group row only
                        ' when the column's price matches the open group; otherwise the change
                        ' branch below prints it on the next row.
                        If (NewPrice = CurPrice) Then
                            pdfPage.addText(Format(Val(MEPreis), "#"), CellXPos, ItemLinePos, predefinedFont.Helvetica, 6, predefinedColor.DarkGray)
                        End If

                        ' MEPreis is a string compared with a number; with Option Strict Off it is
                        ' converted at run time.
                        If MEPreis > 0 Then

                            ' Price changed: print the finished group's quantity, price and
                            ' undiscounted subtotal, then open a new group at the new price. For
                            ' example, S has quantity 2 at 10 and M has quantity 3 at 12. The row
                            ' "2 / 10.00 / 20.00" is printed, and M's 3 starts the next row at
                            ' price 12.
                            If (NewPrice = CurPrice) = False Then

                                pdfPage.addParagraph(Format(currItemMenge, "#"), 400, ItemLinePos, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
                                pdfPage.addParagraph(NewPrice.ToString("#,##0.00"), 450, ItemLinePos, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
                                pdfPage.addParagraph(currLineTotal.ToString("#,##0.00") & " " & Currency, 500, ItemLinePos, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right)
                                NewPrice = CurPrice
                                currLineTotal = 0
                                currItemMenge = 0
                                ItemLinePos = ItemLinePos - 12
                                pdfPage.addText(Format(Val(MEPreis), "#"), CellXPos, ItemLinePos, predefinedFont.Helvetica, 6, predefinedColor.DarkGray)
                                IsFirstItem = True

                            End If

                            ' Undiscounted running values for the open group; the last group is
                            ' printed after the loop with the discount applied.
                            currLineTotal += CurPrice * Val(MEPreis)
                            currItemMenge += Val(MEPreis)

                            ' Assortment lines multiply quantity and value by the assortment
                            ' count. For example, price 20, quantity 3, discount 10 % and count 2
                            ' gives (60 - 6) × 2 = 108 added to GrandTotal, and 6 pieces added to
                            ' the item count.
                            If Not Grosse.Equals("") Then

                                iItemCount += Val(MEPreis) * ItemSortimentAnzahl
                                currSumTotal = CDec((CurPrice * Val(MEPreis) - ((CurPrice * Val(MEPreis)) * sumRabatt / 100)) * ItemSortimentAnzahl)

                            Else

                                iItemCount += Val(MEPreis)
                                currSumTotal = CDec(CurPrice * Val(MEPreis) - ((CurPrice * Val(MEPreis)) * sumRabatt / 100))

                            End If

                            GrandTotal += currSumTotal

                            ' ItemMengeTotal and ItemMenge2 are reset per position and only added
                            ' to in this method.
                            ItemMengeTotal += Val(MEPreis)
                            ItemMenge2 += CurPrice * Val(MEPreis)

                        End If

                        CellXPos = CellXPos + 20

                    End If

                Next

                '@@ Add last artikel line

                If Not IsFirstItem Or currItemMenge > 0 Then

                    ' The last price group is printed in bold at ItemLinePos, including its
                    ' discounted unit price and its discounted total. TotalCount supplies the bold
                    ' quantity text, with "#" formatting, so 0 prints as empty.
                    tmpString = Format(Val(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("TotalCount")), "#")
                    tmpTotal = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("TotalCount")))
                    tmpEinheit = " " & MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Einheit")
                    ItemMenge = "pcs"
                    If Trim(tmpEinheit) <> "" Then ItemMenge = Trim(tmpEinheit)

                    ' Discounted unit price of the last group; for example, 12 with 10 % gives
                    ' 10.80.
                    Einzelpreis = NewPrice - (((NewPrice * sumRabatt) / 100))

                    If Not sumRabatt = 0 Then
                        pdfPage.addText(CStr(sumRabatt) & " % " & LangArr(333), 280, LinesOnPage, predefinedFont.HelveticaBold, 8, predefinedColor.DarkGray)
                    End If

                    ' When both a total quantity and an assortment are present, the quantity shows
                    ' as "total (count x per assortment)". For example, TotalCount 24 and count 2
                    ' gives "24 (2x12)".
                    If tmpTotal > 0 And Not Grosse.Equals("") Then

                        currItemTotal = (currLineTotal - ((currLineTotal * sumRabatt) / 100)) * ItemSortimentAnzahl

                        ' The two conditions together mean any count of 1 or more; a count of 0 or
                        ' less uses the plain text with the unit.
                        If (ItemSortimentAnzahl = 1) Or (ItemSortimentAnzahl > 1) Then
                            tmpString = tmpString & " (" & ItemSortimentAnzahl.ToString & "x" & (tmpTotal / ItemSortimentAnzahl).ToString & ")"
                            pdfPage.addParagraph(tmpString, 415, ItemLinePos, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
                        Else
                            tmpString = "        " & tmpString & tmpEinheit
                            pdfPage.addParagraph(tmpString, 415, ItemLinePos, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
                        End If

                    Else

                        currItemTotal = (currLineTotal - ((currLineTotal * sumRabatt) / 100))

                        ' If the last group's quantity equals the position's total, only the total
                        ' is shown. Otherwise the group quantity appears at x 400, next to the
                        ' bold total.
                        If Format(currItemMenge, "#") = tmpString Then
                            pdfPage.addParagraph("     " & tmpString, 415, ItemLinePos, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
                        Else
                            pdfPage.addParagraph(CStr(currItemMenge), 400, ItemLinePos, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
                            pdfPage.addParagraph(tmpString, 415, ItemLinePos, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
                        End If

                    End If

                    pdfPage.addParagraph(Einzelpreis.ToString("#,##0.00"), 450, ItemLinePos, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
                    pdfPage.addParagraph(currItemTotal.ToString("#,##0.00") & " " & Currency, 505, ItemLinePos, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)

                End If

                ' Any remark or customer article number adds a blue text line under the block,
                ' which needs 7 more units of height. For example, a block with a single price
                ' group starting at 485 ends at 438 with a remark line, or at 445 without one.
                If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Positionsbemerkung")))) > 0 Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Kundenartikel")))) > 0 Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Artikelbemerkung")))) > 0 Then ' If any comment or kundenartikel then show it
                    Dim stringOutput As String = String.Empty
                    If Not MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Positionsbemerkung").Equals("") Then stringOutput += (LangArr(150) & ": ") + MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Positionsbemerkung") + "     "
                    If Not MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Kundenartikel").Equals("") Then stringOutput += MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Kundenartikel").ToString.Trim & "     "
                    If Not MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Artikelbemerkung").Equals("") Then stringOutput += (LangArr(148) & ": ") + MyDS.Tables("Auftragspositionen").Rows(ITableRows).Item("Artikelbemerkung")
                    pdfPage.addText(stringOutput, 50, ItemLinePos - 15, predefinedFont.HelveticaBold, 8, predefinedColor.Blue)
                    pdfPage.drawLine(50, ItemLinePos - 21, 580, ItemLinePos - 21, predefinedColor.Black, 1)
                    ' Next block begins 26 units below the separator line; the branch without
                    ' remarks keeps the same gap below its own line.
                    LinesOnPage = ItemLinePos - 47
                Else
                    pdfPage.drawLine(50, ItemLinePos - 15, 580, ItemLinePos - 15)
                    LinesOnPage = ItemLinePos - 40
                End If

                'Create new Page
                If LinesOnPage < 170 Then
                    pdfPage = pdfDoc.addPage(842, 595)
                    CreateHeader(MyDS, pdfPage, False)
                    LinesOnPage = 780
                    iPageCounter += 1
                End If
            Next

            '@@ Add grand total of items
            pdfPage.drawLine(50, LinesOnPage + 15, 580, LinesOnPage + 15)
            pdfPage.addText(LangArr(1004), 50, LinesOnPage, predefinedFont.HelveticaBold, 10)
            pdfPage.addText(strCurrency, 280, LinesOnPage, predefinedFont.HelveticaBold, 10)
            pdfPage.addParagraph(Format(iItemCount, "#"), 415, LinesOnPage, predefinedFont.HelveticaBold, 10, 70, 0, predefinedAlignment.Right, predefinedColor.DarkGray)
            pdfPage.addParagraph(GrandTotal.ToString("#,##0.00") & " " & Currency, 505, LinesOnPage, predefinedFont.HelveticaBold, 10, 70, 0, predefinedAlignment.Right)

            ' An order-level discount is applied to the grand total as two extra rows. For
            ' example, total 1000 with 5 % shows 50.00 as the discount and 950.00 as the net
            ' amount.
            If System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then

                LinesOnPage = LinesOnPage - 18
                Dim iRabatt As Decimal = System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"))
                Dim curRabatt As Decimal = CDec(GrandTotal * (iRabatt / 100))

                pdfPage.addText(LangArr(473) & " " & iRabatt.ToString("#,##0.00") & " %", 50, LinesOnPage, predefinedFont.Helvetica, 8)
                pdfPage.addParagraph(curRabatt.ToString("#,##0.00") & " " & Currency, 500, LinesOnPage, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right)

                LinesOnPage = LinesOnPage - 18

                pdfPage.addText(LangArr(422), 50, LinesOnPage, predefinedFont.HelveticaBold, 8)
                pdfPage.addParagraph(CDec(GrandTotal - curRabatt).ToString("#,##0.00") & " " & Currency, 500, LinesOnPage, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)

            End If

            ' Remarks, delivery address and signature need about 200 units, so a new page is
            ' started below that mark.
            LinesOnPage = LinesOnPage - 50

            'Create new Page
            If LinesOnPage < 200 Then
                LinesOnPage = 780
                pdfPage = pdfDoc.addPage(842, 595)
                CreateHeader(MyDS, pdfPage, False)
                iPageCounter += 1
            End If

            pdfPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 50, LinesOnPage, predefinedFont.HelveticaBold, 10, predefinedColor.Blue)

            '@@ Add Kunden Lieferadresse
            pdfPage.addText(LangArr(471), 50, LinesOnPage - 36, predefinedFont.HelveticaBold, 10)
            pdfPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse"), 50, LinesOnPage - 51, predefinedFont.Helvetica, 10)
            pdfPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"), 50, LinesOnPage - 63, predefinedFont.Helvetica, 10)
            pdfPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferland"), 50, LinesOnPage - 75, predefinedFont.Helvetica, 10)

            ' This label sits at x 400, beside the signature image and the line drawn under it.
            pdfPage.addText(LangArr(417), 400, LinesOnPage - 75, predefinedFont.Helvetica, 10)

            ' White 800 × 368 canvas for the signature. Both the canvas and its Graphics are
            ' released in the Finally block even when drawing throws.
            Dim gphBitmap As System.Drawing.Bitmap
            gphBitmap = New Bitmap(800, 368)
            gphDraw = Graphics.FromImage(gphBitmap)
            Try

            Dim strSig As String
            Try
                ' A missing Signatur column or a value that cannot be converted falls back to an
                ' empty string, so no strokes are drawn.
                strSig = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
            Catch
                strSig = ""
            End Try

            gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

            ' parseString is given the canvas at offsets 0/-32 and 0/32. The signature strokes are
            ' drawn after it, so they paint over its output.
            parseString(gphDraw, 0, -32, GrandTotal.ToString & " eur " & GrandTotal.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
            parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

            If Not strSig = "" Then

                Me.SigData = strSig

                If SigData.Length > 0 Then

                    Dim sigIndex As Short
                    Dim SigX As Short
                    Dim SigY As Short
                    Dim OldSigX As Short
                    Dim OldSigY As Short
                    Dim sSigX As String
                    Dim sSigY As String

                    sigIndex = 0


                    SigX = 0
                    SigY = 0
                    OldSigX = 0
                    OldSigY = 0

                    ' The signature is hex text read in 4-character steps: two digits for X and
                    ' two for Y. The first pair seeds the start point. A string shorter than 4
                    ' characters makes Substring throw here.
                    OldSigX = Short.Parse(SigData.Substring(sigIndex, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                    OldSigY = Short.Parse(SigData.Substring(sigIndex + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                    Do While (sigIndex < strSig.Length)

                        sSigX = SigData.Substring(sigIndex, 2)
                        sSigY = SigData.Substring(sigIndex + 2, 2)

                        SigX = Short.Parse(sSigX, System.Globalization.NumberStyles.AllowHexSpecifier)
                        SigY = Short.Parse(sSigY, System.Globalization.NumberStyles.AllowHexSpecifier)

                        ' A Y above 127 marks the start of a new stroke: the point moves to (X, Y
                        ' - 128) and nothing is drawn. Otherwise a line joins the previous point
                        ' to this one, scaled by 4. For example, "0A8A" then "1405" moves to
                        ' (10,10), then draws from (40,40) to (80,20).
                        If SigY > 127 Then
                            OldSigX = SigX
                            OldSigY = SigY - 128
                        Else
                            gphDraw.DrawLine(szinToll, OldSigX * 4, OldSigY * 4, SigX * 4, SigY * 4)
                            OldSigX = SigX
                            OldSigY = SigY
                        End If

                        sigIndex = sigIndex + 4
                    Loop

                    ' Divides the bitmap resolution by the same factor of 4 used for the strokes
                    ' before the bitmap is placed on the page. The guard skips this when the
                    ' bitmap reports no resolution.
                    If gphBitmap.HorizontalResolution > 0 Then gphBitmap.SetResolution(gphBitmap.HorizontalResolution / 4, gphBitmap.VerticalResolution / 4)
                    pdfPage.addImage(gphBitmap, 400, LinesOnPage - 70, 46, 100)

                End If

            End If

            Finally
            gphBitmap.Dispose()
            gphDraw.Dispose()
            End Try
            ' Signature line, drawn whether or not any signature data exists.
            pdfPage.drawLine(400, LinesOnPage - 60, 570, LinesOnPage - 60, predefinedColor.Black, 1)


            ' When AuftragsText01 is exactly "Ja", an appendix is added. It starts on its own page
            ' and shows each position's Artikelgruppe beside its picture, or beside a placeholder
            ' text if no picture is found.
            If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").Equals("Ja") Then
                pdfPage = pdfDoc.addPage(842, 595)
                CreateHeader(MyDS, pdfPage, False)
                iPageCounter += 1
                LinesOnPage = 750

                For ItemLoop As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                    If LinesOnPage < 200 Then
                        LinesOnPage = 750
                        pdfPage = pdfDoc.addPage(842, 595)
                        CreateHeader(MyDS, pdfPage, False)
                        iPageCounter += 1
                    End If

                    ' Picture path is ImageFolder\IMAGES\ plus the trimmed Bild value plus ".jpg";
                    ' an empty Bild looks for a file named ".jpg".
                    Dim thisPicture As String = ImageFolder & "\IMAGES\" & MyDS.Tables("Auftragspositionen").Rows(ItemLoop).Item("Bild").ToString.Trim & ".jpg"

                    LinesOnPage = LinesOnPage - 50

                    pdfPage.addText(MyDS.Tables("Auftragspositionen").Rows(ItemLoop).Item("Artikelgruppe"), 50, LinesOnPage, predefinedFont.HelveticaBold, 10)

                    If System.IO.File.Exists(thisPicture) Then
                        ' The file is copied into a new Bitmap and both are disposed after use, so
                        ' the image file is not left locked by Image.FromFile.
                        Using srcBild As Image = Image.FromFile(thisPicture), thisBild As New Bitmap(srcBild)
                            pdfPage.addImage(thisBild, 200, LinesOnPage, 50, 70)
                        End Using
                    Else
                        pdfPage.addText(LangArr(1008), 200, LinesOnPage, predefinedFont.HelveticaBold, 10, predefinedColor.Blue)
                    End If

                    ' Each appendix entry uses 75 units in total (50 before, 25 after); a new page
                    ' starts below 200.
                    LinesOnPage = LinesOnPage - 25

                Next

            End If

            ' Runs only after all pages exist, so each page label can show the final page count.
            ' Every page, including the first, gets the centred counter at y 95 and the footer.
            For icount As Integer = 1 To pdfDoc.pdfPages.Count()
                pdfPage = pdfDoc.pdfPages(icount - 1)
                pdfPage.addParagraph(LangArr(438) & " " & icount & " " & LangArr(439) & " " & pdfDoc.pdfPages.Count().ToString, 0, 95, predefinedFont.HelveticaBold, 8, 595, 0, predefinedAlignment.Center)
                CreateFooter(MyDS, pdfPage)
            Next

            ' LangArr(0) holds the language name. Six names map to codes. Any other name stays as
            ' it is and is lower-cased into the terms file name, so an unknown language finds an
            ' agb file only if one is named after it.
            Lang = LangArr(0)

            Dim tmpCurLang As String = LangArr(0)

            If tmpCurLang = "English" Then
                Lang = "EN"
            ElseIf tmpCurLang = "Nederlands" Then
                Lang = "NL"
            ElseIf tmpCurLang = "Francais" Then
                Lang = "FR"
            ElseIf tmpCurLang = "Deutsch" Then
                Lang = "GE"
            ElseIf tmpCurLang = "Italiano" Then
                Lang = "IT"
            ElseIf tmpCurLang = "Espanol" Then
                Lang = "ES"
            End If

            ' Output is always PDFFolder\Auftrag_<id>.pdf; an existing file of that name is
            ' overwritten by createPDF.
            GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
            pdfDoc.createPDF(GeneratedPDFFile)

            ' If a terms file exists for the language, for example agben.pdf for English, it is
            ' appended. The merge writes to a _tmp file first, because the original is one of its
            ' inputs. Only after that is the original deleted and the merged file renamed into its
            ' place.
            If (System.IO.File.Exists(PDFFolder & "\agb" & Lang.ToLower & ".pdf")) Then

                Dim tmp As UniReport.PDF.SplitMerge.pdfMergerHelper = New UniReport.PDF.SplitMerge.pdfMergerHelper

                Dim lstFiles As New ArrayList

                Dim mergedFile As String = PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf"

                lstFiles.Add(GeneratedPDFFile)
                lstFiles.Add(PDFFolder & "\agb" & Lang.ToLower & ".pdf")

                tmp.MergeFiles(mergedFile, lstFiles)

                System.IO.File.Delete(GeneratedPDFFile)
                System.IO.File.Move(mergedFile, GeneratedPDFFile)

            End If

        Catch ex As Exception
            ' Rethrows unchanged, keeping the original stack trace; a failure before createPDF
            ' leaves no output file behind.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Draws the page header. With NeedArtikelHeader set, it draws the full first-page block: logo,
    ''' sender line, customer and order data, and the item column titles down to the rule at y 505.
    ''' Otherwise it draws only one summary line at the top, which is why continuation pages restart
    ''' layout at 780.
    ''' </summary>
    Public Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage, ByVal NeedArtikelHeader As Boolean)

        Dim DefaultImage As String

        'First Page
        If NeedArtikelHeader Then
            ' Falls back to a second logo file when the first is missing, and draws no logo when
            ' neither exists.
            DefaultImage = ImageFolder & "\jalrozo logo.jpg"
            If Not System.IO.File.Exists(DefaultImage) Then
                DefaultImage = ImageFolder & "\SOLROLIO.jpg"
            End If
            If System.IO.File.Exists(DefaultImage) Then
                uniRepDOCPage.addImage(DefaultImage, 240, 700, 140, 120)
            End If

            '@@ Company address
            uniRepDOCPage.addText("Jalrozo Fashion BV, Sample Street 1, 1000 AA SAMPLETOWN", 50, 690, predefinedFont.Helvetica, 10)
            uniRepDOCPage.drawLine(50, 687, 292, 687)
            uniRepDOCPage.addText(LangArr(1000), 50, 658, predefinedFont.HelveticaBold, 14)

            uniRepDOCPage.addText(LangArr(196), 50, 630, predefinedFont.HelveticaBold, 10)
            Dim KundeID As Int32 = CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))

            ' KundenID -1 shows a LangArr(444) text. More negative IDs show their absolute value,
            ' so -1234 prints as 1234. Non-negative IDs print as they are.
            If KundeID = -1 Then
                uniRepDOCPage.addText(LangArr(444), 100, 630, predefinedFont.HelveticaBold, 10)
            ElseIf KundeID < -1 Then
                uniRepDOCPage.addText(CStr(KundeID * -1), 100, 630, predefinedFont.HelveticaBold, 10)
            Else
                uniRepDOCPage.addText(KundeID.ToString, 100, 630, predefinedFont.HelveticaBold, 10)
            End If

            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 50, 618, predefinedFont.HelveticaBold, 10)
            'Kunde
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 50, 606, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 50, 594, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 50, 582, predefinedFont.HelveticaBold, 10)

            uniRepDOCPage.addText(LangArr(1001), 360, 630, predefinedFont.HelveticaBold, 10)
            Dim AuftragsDatum As Date = System.Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
            ' Date is built as day.month.year without zero padding, so day 5 of month 3 prints as
            ' "5.3." followed by the year.
            uniRepDOCPage.addText(AuftragsDatum.Day & "." & AuftragsDatum.Month & "." & AuftragsDatum.Year, 460, 630, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(215), 360, 618, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString, 460, 618, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(1002), 360, 594, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, 460, 594, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(324), 360, 582, predefinedFont.HelveticaBold, 10)

            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 460, 582, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(1005), 360, 540, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(LangArr(346), 50, 510, predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(1003), 360, 510, predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText("", 360, 522, predefinedFont.HelveticaBold, 8)
            ' Column titles are right-aligned in 70-unit boxes at x 410, 470 and 500. The item
            ' rows use the matching x values 415, 450 and 505.
            uniRepDOCPage.addParagraph(LangArr(113), 410, 510, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(421), 470, 510, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(422), 500, 510, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right) 'preis

            uniRepDOCPage.drawLine(50, 505, 580, 505, predefinedColor.Black, 2)
        Else

            Dim KundeID As String

            ' Same ID rule as the first page: -1 shows the LangArr(444) text, any other value
            ' shows its absolute value.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then

                KundeID = LangArr(444)

            Else

                Dim KDID As Int32 = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")))
                KundeID = KDID.ToString

            End If

            ' One-line header at y 800, made of the sender, the order ID and the customer ID.
            uniRepDOCPage.addText("Jalrozo Fashion BV, " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & KundeID, 160, 800, predefinedFont.Helvetica, 10)

        End If

    End Sub

    ''' <summary>
    ''' Writes LanguagesArr entries 1 to 5 as six-point lines, stepping down 10 units from y 80 to y
    ''' 40. MakePDF calls it once for every page after the page counters are placed.
    ''' </summary>
    Public Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage)

        'second page

        uniRepDOCPage.addText(LanguagesArr(1), 50, 80, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(LanguagesArr(2), 50, 70, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(LanguagesArr(3), 50, 60, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(LanguagesArr(4), 50, 50, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(LanguagesArr(5), 50, 40, predefinedFont.Helvetica, 6)

    End Sub

End Class
