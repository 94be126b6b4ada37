' Builds one PDF for one order held in a DataSetConfirmAuftraege. MakePDF draws each position row
' with its per-size article numbers, quantities and price groups, keeping running totals. It then
' prints the order-level discounts, a drawn signature image and optional article pictures, and
' adds page numbers and footers to every page. CreateHeader is called for each new page, with the
' full header on the first page and a one-line running header on later ones. Y coordinates count
' down the page, and a new page starts once y drops below a threshold. After the file is written,
' an agb PDF picked by LangArr(1111) is merged onto its end when one exists.
Imports System.Globalization
Imports OrderLibrary
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Text
Public Class PELBETIXReportClass
    Inherits ReportBaseClass

    Dim PrinterOffset As Integer = 50

    Dim captureGraphics As Graphics
    Dim captureBitmap As Bitmap
    Dim hasCapture As Boolean
    Dim oldX, oldY As Integer

    ''' <summary>
    ''' Hex text of the signature being decoded, copied from the Signatur column before drawing.
    ''' </summary>
    Dim SigData As String

    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short

    ''' <summary>
    ''' Graphics over the current signature bitmap; set by Graphics.FromImage for each bitmap and
    ''' disposed together with it.
    ''' </summary>
    Dim gphDraw As Graphics

    Dim strAuftragID As String
    Dim strBlankAuftragID As String

    Dim strAuftragIDKunde As String

    Dim strPrintName As String

    Dim currVertreterID As String
    ''' <summary>
    ''' Stroke pen for signature lines: dark blue, width 4, shared by both signature drawing blocks.
    ''' </summary>
    Dim szinToll As Pen = New Pen(Color.DarkBlue, 4)

    Dim Lang As String

    Dim iPageCounter As Integer = 1

    Dim KundeSentBody As String = ""

    ''' <summary>
    ''' Needs row 0 in Auftraege and the listed columns in every Auftragspositionen row. The file
    ''' goes to PDFFolder as Auftrag_&lt;AuftragsID&gt;.pdf, and GeneratedPDFFile is set to that
    ''' path before any agb merge replaces the file under the same name.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        Dim MyPDF As New UniReport.PDF.pdfDocument("Pelbetix .pdf layout", "SOLROLIO GmbH.")
        Dim MyPage As UniReport.PDF.pdfPage = MyPDF.addPage(842, 595)


        '-----------------------------------------------------------------------------------------
        CreateHeader(MyDS, MyPage, True)

        '***** Page Created *****
        'create Table output

        Dim Waehrung As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString()
        ' An empty or blank KundeWaehrung falls back to EUR. Currency keeps the upper-case code
        ' for the totals line, while Waehrung becomes a symbol only for EUR and USD; any other
        ' code is printed as the code itself.
        If Waehrung.Trim = "" Then Waehrung = "EUR"
        Waehrung = UCase(Waehrung.Trim)
        Dim Currency As String = Waehrung

        If Waehrung = "EUR" Then Waehrung = "€"
        If Waehrung = "USD" Then Waehrung = "$"

        ' First row line on a page; rows move down by lowering y, and a page break happens once y
        ' is below 170.
        Dim y As Integer = 485

        Dim j, i As Integer
        Dim iLoop As Integer
        i = 0
        Dim strPreisID As String

        Dim SortBez1, ApPR As String
        Dim ApPreis As Decimal
        Dim Artikelnummer, Bezeichnung, [ME] As String
        Dim Masse As String
        Dim dblGesamtPreisRabatt As Decimal = 0
        Dim dblGesamtPreis As Decimal = 0
        Dim decGesamtPreisProOrder As Decimal = 0
        Dim decTotalGesamtPreisProOrder As Decimal = 0

        Dim i_Total As Integer

        ' Each pass prints one position row and leaves y just below it for the next one.
        For iLoop = 0 To myDS.Tables("Auftragspositionen").Rows.Count - 1
            ' This check runs before any drawing, so a row never starts below 170. Rows on a
            ' continuation page restart at 485.
            If y < 170 Then
                MyPage = MyPDF.addPage(842, 595)

                CreateHeader(MyDS, MyPage, False)
                y = 485
                j = j + 1
            End If

            strPreisID = String.Empty
            [ME] = String.Empty
            ApPR = String.Empty
            Artikelnummer = String.Empty
            Masse = String.Empty

            ApPreis = 0
            Dim ApPreisRabatt As Decimal = 0
            Dim PreisProSortiment As Decimal = 0
            Dim ApMenge As Decimal = 0

            Dim x As Integer = 60
            Dim intPosAVGCounter As Integer = 0
            Dim decRestpreis As Decimal = 0
            Dim decRestgesamtpreis As Decimal = 0
            Dim AnzahlMassen As Integer = 0
            Dim mengeProSortiment As Decimal = 0
            Dim blnZwischensumme As Boolean = False

            ' The five discount percentages are simply added, e.g. 5 + 3 + 0 + 0 + 2 = 10, and
            ' that sum is applied once to the price. They are not compounded.
            Dim decRabatt1 As Decimal = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Rabatt1Value"))
            Dim decRabatt2 As Decimal = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Rabatt2Value"))
            Dim decRabatt3 As Decimal = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Rabatt3Value"))
            Dim decRabatt4 As Decimal = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Rabatt4Value"))
            Dim decRabatt5 As Decimal = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Rabatt5Value"))

            Dim decTotalRabatt As Decimal = decRabatt1 + decRabatt2 + decRabatt3 + decRabatt4 + decRabatt5

            Dim strSortiment As String = myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Sortiment")
            ' Val returns 0 for a non-numeric AnzahlSortimente, so a row with a Sortiment but no
            ' usable count gives zero amounts in the Sortiment branches below.
            Dim AnzahlFarben As Integer = Val(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("AnzahlSortimente"))

            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Artikelgruppe").ToString, 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)

            Bezeichnung = MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Bezeichnung1").ToString
            ' Long texts are cut so they fit before the next column: a 25-character Bezeichnung
            ' prints as its first 20 characters plus "...". Farbe is cut the same way at 17.
            If Bezeichnung.Length > 20 Then Bezeichnung = Left(Bezeichnung, 20) + "..."

            MyPage.addText(Bezeichnung, 120, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)

            Dim Farbe As String = MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Farbe").ToString
            If Farbe.Length > 17 Then Farbe = Left(Farbe, 17) + "..."

            MyPage.addText(Farbe, 235, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)


            ' Only orders whose AuftragsartID is 2 can get the month-span form; every other order
            ' type prints the delivery date.
            If myDS.Tables("Auftraege").Rows(0).Item("AuftragsartID") = 2 Then
                Dim myDATE As Date = Convert.ToDateTime(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("LfzAb"))
                Dim ende As Integer = myDATE.Day
                Dim myDate2 As Date = myDATE.AddDays(14)

                Dim tagVon As String = " "
                Dim tagBis As String = " "


                ' For this order type, a delivery day of 14 or less is read as a month span rather
                ' than a date. The span ends 14 days after the delivery date, so day 4 of month 3
                ' prints month 3 to month 3. Later days print the full date.
                If myDATE.Day <= 14 Then
                    ' The month number picks one of twelve consecutive LangArr entries: March
                    ' gives Month - 1 = 2, so LangArr(1064).
                    Select Case myDate.Month - 1
                        Case 0
                            tagVon = LangArr(1062)
                        Case 1
                            tagVon = LangArr(1063)
                        Case 2
                            tagVon = LangArr(1064)
                        Case 3
                            tagVon = LangArr(1065)
                        Case 4
                            tagVon = LangArr(1066)
                        Case 5
                            tagVon = LangArr(1067)
                        Case 6
                            tagVon = LangArr(1068)
                        Case 7
                            tagVon = LangArr(1069)
                        Case 8
                            tagVon = LangArr(1070)
                        Case 9
                            tagVon = LangArr(1071)
                        Case 10
                            tagVon = LangArr(1072)
                        Case 11
                            tagVon = LangArr(1073)
                    End Select

                    Select Case myDate2.Month - 1
                        Case 0
                            tagBis = LangArr(1062)
                        Case 1
                            tagBis = LangArr(1063)
                        Case 2
                            tagBis = LangArr(1064)
                        Case 3
                            tagBis = LangArr(1065)
                        Case 4
                            tagBis = LangArr(1066)
                        Case 5
                            tagBis = LangArr(1067)
                        Case 6
                            tagBis = LangArr(1068)
                        Case 7
                            tagBis = LangArr(1069)
                        Case 8
                            tagBis = LangArr(1070)
                        Case 9
                            tagBis = LangArr(1071)
                        Case 10
                            tagBis = LangArr(1072)
                        Case 11
                            tagBis = LangArr(1073)
                    End Select


                    ' Printed as "<start month text> <year> - <end month text> <year>" in the date
                    ' column at x 310.
                    MyPage.addText(tagVon & " " & myDate.Year & " - " & tagBis & " " & myDate2.Year, 310, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
                Else
                    MyPage.addText(GetGermanDate(Convert.ToDateTime(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("LfzAb"))), 310, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
                End If


            Else

                MyPage.addText(GetGermanDate(Convert.ToDateTime(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("LfzAb"))), 310, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            End If

            ' Sortiment
            If myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Sortiment") <> "" Then
                ' The Sortiment label is centred in a 70-wide box at x 390, the same box that
                ' later holds the quantity total.
                MyPage.addParagraph(LangArr(354) & ": " & myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Sortiment"), 390, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)

            End If


            Dim j_Sav As Integer
            j_Sav = y - 20

            Dim m As Integer
            'Artikel <-> Grösen verarbeitung
            For m = 1 To 19

                ' The 19 size columns are named with two digits: m = 7 reads PR07/ME07 and m = 12
                ' reads PR12/ME12. The second pass also reads GR07 or GR12 the same way.
                If m < 10 Then
                    ApPR = "PR0" & m
                    [ME] = "ME0" & m
                Else
                    ApPR = "PR" & m
                    [ME] = "ME" & m
                End If


                Masse = myDS.Tables("Auftragspositionen").Rows(iLoop).Item([ME])
                If Format(Val(Masse), "#") <> "" Then


                    ApPreisRabatt = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(iLoop).Item(ApPR))
                    Exit For
                End If
            Next

            ' Second pass: sizes that share a price form a group. When a size with a quantity has
            ' a price different from the open group, that group's count, price and sum are printed
            ' and a new group starts one line lower. Example: quantities 2, 3, 1 at 10, 10, 12
            ' give a closed group of 5 at 10.00 = 50.00, followed by an open group of 1 at 12.
            For m = 1 To 19

                If m < 10 Then
                    strPreisID = "GR0" & m
                    [ME] = "ME0" & m
                    ApPR = "PR0" & m
                Else
                    strPreisID = "GR" & m
                    [ME] = "ME" & m
                    ApPR = "PR" & m
                End If

                Artikelnummer = myDS.Tables("Auftragspositionen").Rows(iLoop).Item(strPreisID).ToString.Trim

                Masse = myDS.Tables("Auftragspositionen").Rows(iLoop).Item([ME])


                ApPreis = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(iLoop).Item(ApPR))

                PreisProSortiment = ApPreisRabatt - (ApPreisRabatt * decTotalRabatt) / 100
                decRestgesamtpreis = decRestpreis - (decRestpreis * decTotalRabatt) / 100


                ' Sizes without an article number are skipped completely, and x does not advance
                ' for them, so the printed size columns leave no gaps.
                If Artikelnummer <> "" Then


                    MyPage.addText(Artikelnummer, x, y - 12, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6, UniReport.PDF.Enumerators.predefinedColor.Gray)

                    ' The quantity is drawn here only while the size's price matches the open
                    ' group; a size that starts a new group has its quantity drawn on the new line
                    ' instead.
                    If ApPreis = ApPreisRabatt Then
                        MyPage.addText(Format(Val(Masse), "#"), x, j_Sav, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6, UniReport.PDF.Enumerators.predefinedColor.Gray)
                    End If

                    If Masse > 0 Then

                        If ApPreisRabatt <> ApPreis Then
                            MyPage.addParagraph(Format(intPosAVGCounter, "#"), 400, j_Sav, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center, UniReport.PDF.Enumerators.predefinedColor.Gray)
                            MyPage.addParagraph(ApPreisRabatt.ToString("#,##0.00"), 450, j_Sav, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center, UniReport.PDF.Enumerators.predefinedColor.Gray)
                            ' The subtotal of a closed group is the undiscounted sum of price
                            ' times quantity for that group.
                            MyPage.addParagraph(decRestpreis.ToString("#,##0.00") & " " & Waehrung, 500, j_Sav, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)
                            ' Resetting these three values starts the new group at this size's
                            ' price with nothing accumulated yet.
                            ApPreisRabatt = ApPreis
                            decRestpreis = 0
                            intPosAVGCounter = 0
                            j_Sav = j_Sav - 12
                            MyPage.addText(Format(Val(Masse), "#"), x, j_Sav, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6, UniReport.PDF.Enumerators.predefinedColor.Gray)
                            blnZwischensumme = True
                        End If


                        ' Adds this size to the open group. Example: at 12 with quantity 1,
                        ' decRestpreis becomes 12 and the counter becomes 1.
                        decRestpreis = decRestpreis + ApPreisRabatt * Val(Masse)
                        intPosAVGCounter = intPosAVGCounter + Val(Masse)

                        ' Accumulate the totals in each order (netto)

                        If Not strSortiment.Equals("") Then
                            ' For a Sortiment row, pieces and amount count once per assortment:
                            ' quantity 3 at 10 with a 10 % discount gives 30 - 3 = 27, and with
                            ' AnzahlFarben 2 that becomes 54 and adds 6 pieces to i.
                            i = i + (Val(Masse) * AnzahlFarben)
                            dblGesamtPreis = ((ApPreis * Val(Masse)) - (ApPreis * Val(Masse) * decTotalRabatt / 100)) * AnzahlFarben
                        Else
                            i = i + Val(Masse)
                            dblGesamtPreis = (ApPreis * Val(Masse)) - (ApPreis * Val(Masse) * decTotalRabatt / 100)
                        End If
                        '******************************




                        dblGesamtPreisRabatt = dblGesamtPreisRabatt + dblGesamtPreis

                        ' Formatting with "#,##0.00" and converting back rounds the amount to two
                        ' decimals, e.g. 26.994 becomes 26.99. Both steps use the current culture,
                        ' so the group separator parses back.
                        Dim strGesamtPreis As String = dblGesamtPreis.ToString("#,##0.00")

                        decGesamtPreisProOrder = decGesamtPreisProOrder + Convert.ToDecimal(strGesamtPreis)
                        AnzahlMassen = AnzahlMassen + Val(Masse)
                        mengeProSortiment = mengeProSortiment + (ApPreis * Val(Masse))
                    End If
                    x = x + 20
                End If
            Next


            ' The loop prints only the groups it closes, so the last group (or the single group
            ' of a row with no price change) is printed here.
            If Not blnZwischensumme Or (blnZwischensumme And intPosAVGCounter > 0) Then

                SortBez1 = Format(Val(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("TotalCount")), "#")
                i_Total = Val(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("TotalCount"))

                Dim myEinheit As String = " " & myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Einheit")
                Dim myEinheitText As String = "pcs"
                If Not Trim(myEinheit) = "" Then
                    myEinheitText = Trim(myEinheit)
                End If

                ' The group price printed below is ApPreisRabatt without the discount; this
                ' discounted value is only computed here.
                PreisProSortiment = ApPreisRabatt - (ApPreisRabatt * decTotalRabatt / 100)

                If i_Total > 0 And Not strSortiment.Equals("") Then

                    ' The discount and AnzahlFarben are applied to the open group's sum: 50 with
                    ' 10 % and 2 assortments gives 45 × 2 = 90.
                    decRestgesamtpreis = ((decRestpreis - (decRestpreis * decTotalRabatt / 100)) * AnzahlFarben)

                    ' The count shows assortments times pieces per assortment: TotalCount 12 with
                    ' AnzahlFarben 2 prints "12 (2x6)". The division is not integer, so 13 prints
                    ' 6.5. Only an AnzahlFarben of zero or less reaches the Else branch.
                    If AnzahlFarben = 1 Or AnzahlFarben > 1 Then
                        SortBez1 = SortBez1 & " (" & AnzahlFarben.ToString & "x" & (i_Total / AnzahlFarben).ToString & ")"


                        MyPage.addParagraph(SortBez1, 390, j_Sav, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center, UniReport.PDF.Enumerators.predefinedColor.Gray)
                    Else

                        SortBez1 = "        " & SortBez1 & myEinheit
                        MyPage.addParagraph(SortBez1, 390, j_Sav, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center, UniReport.PDF.Enumerators.predefinedColor.Gray)

                    End If
                Else
                    ' Without a Sortiment, or with a TotalCount of 0, the open group sum gets only
                    ' the discount, and the plain TotalCount is printed.
                    decRestgesamtpreis = (decRestpreis - (decRestpreis * decTotalRabatt / 100))
                    MyPage.addParagraph(SortBez1, 390, j_Sav, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center, UniReport.PDF.Enumerators.predefinedColor.Gray)
                End If

                MyPage.addParagraph(ApPreisRabatt.ToString("#,##0.00"), 450, j_Sav, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center, UniReport.PDF.Enumerators.predefinedColor.Gray)
                MyPage.addParagraph(decRestgesamtpreis.ToString("#,##0.00") & " " & Waehrung, 505, j_Sav, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)

            End If

            ' Each row total is rounded to two decimals before it is summed, so the grand total
            ' printed after the loop matches the sum of the printed row totals.
            Dim strRestgesamtpreis As String = decRestgesamtpreis.ToString("#,##0.00")
            decTotalGesamtPreisProOrder = decTotalGesamtPreisProOrder + Convert.ToDecimal(strRestgesamtpreis)


            ' Adds one extra line under the row when VK01 is set or any discount applies: VK01 in
            ' the price column and the summed discount percent at the left edge.
            If myDS.Tables("Auftragspositionen").Rows(iLoop).Item("VK01") > 0 Or decTotalRabatt <> 0 Then

                If Not myDS.Tables("Auftragspositionen").Rows(iLoop).Item("VK01") = 0 Then
                    MyPage.addParagraph(LangArr(421) & " " & Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("VK01")).ToString("#,##0.00"), 450, j_Sav - 15, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center, UniReport.PDF.Enumerators.predefinedColor.Gray)
                End If
                If decTotalRabatt <> 0 Then
                    MyPage.addText(CStr(decTotalRabatt) & " % " & LangArr(333), 50, j_Sav - 15, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, UniReport.PDF.Enumerators.predefinedColor.Gray)
                End If
                j_Sav = j_Sav - 15
            End If

            ' A remark line is printed only if at least one of the three text columns holds more
            ' than blanks. The customer article and the article remark come first, each with its
            ' label, and the position remark is appended last.
            If Len(Trim(CStr(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Positionsbemerkung")))) > 0 Or Len(Trim(CStr(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Kundenartikel")))) > 0 Or Len(Trim(CStr(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Artikelbemerkung")))) > 0 Then
                Dim strArticleCode As String = String.Empty

                If Len(Trim(CStr(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Kundenartikel")))) > 0 Then
                    strArticleCode &= LangArr(150) & ": " & Trim(CStr(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Kundenartikel"))) & "   "
                End If

                If Len(Trim(CStr(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Artikelbemerkung")))) > 0 Then
                    strArticleCode &= LangArr(148) & ": " & Trim(CStr(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Artikelbemerkung"))) & "   "
                End If

                strArticleCode += myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Positionsbemerkung")
                MyPage.addText(strArticleCode, 50, j_Sav - 15, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, UniReport.PDF.Enumerators.predefinedColor.DarkGray)
                MyPage.drawLine(50, j_Sav - 21, 580, j_Sav - 21, UniReport.PDF.Enumerators.predefinedColor.Black, 1)

                ' Rows with a remark line take 7 more points of height (47 against 40) because the
                ' separator sits below that extra line.
                y = j_Sav - 47
            Else
                MyPage.drawLine(50, j_Sav - 15, 580, j_Sav - 15)
                y = j_Sav - 40
            End If

            ' A row that ends below 170 forces a new page here as well, so the totals block after
            ' the loop starts high enough; the next page continues at 780.
            If y < 170 Then
                MyPage = MyPDF.addPage(842, 595)
                CreateHeader(MyDS, MyPage, False)
                y = 780
                j = j + 1
            End If
        Next

        ' The totals line uses the y left by the last row: a rule 15 above it, then the label, the
        ' currency code, the piece count i and the rounded sum of all row totals.
        MyPage.drawLine(50, y + 15, 580, y + 15)

        MyPage.addText(LangArr(1004), 50, y, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
        MyPage.addText(Currency, 280, y, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
        MyPage.addParagraph(Format(i, "#"), 390, y, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center, UniReport.PDF.Enumerators.predefinedColor.Gray)
        MyPage.addParagraph(decTotalGesamtPreisProOrder.ToString("#,##0.00") & " " & Waehrung, 505, y, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)

        Dim dblRabattPerOrder As Decimal = 0
        Dim dblRabattPerPosition As Decimal = 0

        Dim decNettoPreis As Decimal = 0

        ' Calculate total discount (Rabatt)
        If Convert.ToDecimal(myDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            y = y - 18
            dblRabattPerOrder = Convert.ToDecimal(myDS.Tables("Auftraege").Rows(0).Item("Rabatt"))
            dblRabattPerPosition = dblGesamtPreisRabatt * (dblRabattPerOrder / 100)
            MyPage.addText(LangArr(473) & " " & dblRabattPerOrder.ToString("#,##0.00") & " %", 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
            MyPage.addParagraph((dblRabattPerPosition).ToString("#,##0.00") & " " & Waehrung, 500, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)
            decNettoPreis = decTotalGesamtPreisProOrder - dblRabattPerPosition
        End If


        Dim decZahlungsbedingung2 As Decimal = 0
        Dim decZahlungsbedingung2Price As Decimal = 0

        ' Any value that cannot be converted to a decimal, such as an empty database value, drops
        ' this whole line, and the netto keeps its value from the order discount step.
        Try
            ' GET ADDITIONAL DISCOUNT (IF EXISTS) BECAUSE OF AUSNAHMEWS
            If Convert.ToDecimal(myDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung2")) > 0 Then
                y = y - 18
                decZahlungsbedingung2 = Convert.ToDecimal(myDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung2"))

                ' With an order discount, the payment percentage applies to the already reduced
                ' netto: 190.00 with 2 % gives 3.80 and leaves 186.20. Without one, it applies to
                ' dblGesamtPreisRabatt directly.
                If dblRabattPerPosition <> 0 Then
                    decZahlungsbedingung2Price = decNettoPreis * (decZahlungsbedingung2 / 100)
                    decNettoPreis = decNettoPreis - decZahlungsbedingung2Price
                Else
                    decZahlungsbedingung2Price = dblGesamtPreisRabatt * (decZahlungsbedingung2 / 100)
                    decNettoPreis = dblGesamtPreisRabatt - decZahlungsbedingung2Price
                End If

                MyPage.addText(LangArr(1006) & " " & decZahlungsbedingung2.ToString("#,##0.00") & " %", 50, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
                MyPage.addParagraph((decZahlungsbedingung2Price).ToString("#,##0.00") & " " & Waehrung, 500, y, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)
            End If
        Catch ex As Exception
        End Try


        ' The netto line appears only when at least one of the two discounts produced an amount;
        ' otherwise the grand total is the last figure.
        If dblRabattPerPosition <> 0 Or decZahlungsbedingung2Price <> 0 Then
            y = y - 18
            MyPage.addText(LangArr(422), 50, y, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            MyPage.addParagraph((decNettoPreis).ToString("#,##0.00") & " " & Waehrung, 500, y, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)
        End If

        'Starting with the EndPage
        y = y - 50


        ' The closing texts and the signature need room below y, so under 200 they move to a fresh
        ' page that starts at 780.
        If y < 200 Then
            y = 780
            MyPage = MyPDF.addPage(842, 595)
            j = j + 1
        End If

        ' The two order texts are printed 12 and 24 points below the current y.
        MyPage.addText(myDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 50, y - 12, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10, UniReport.PDF.Enumerators.predefinedColor.DarkGray)

        MyPage.addText(myDS.Tables("Auftraege").Rows(0).Item("AuftragsText02"), 50, y - 24, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10, UniReport.PDF.Enumerators.predefinedColor.DarkGray)

        MyPage.addText(LangArr(417), 400, y - 80, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)

        '----------------------------------

        Dim bm As Bitmap = New Bitmap(800, 368)
        gphDraw = Graphics.FromImage(bm)

        Dim strSignatur As String
        Try
        ' Reading Signatur can fail, for example on an empty database value; that case is treated
        ' as no signature.
        Try
            strSignatur = myDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            strSignatur = ""
        End Try

        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        ' Both parseString calls draw on the same graphics before the strokes, at vertical offsets
        ' -32 and 32.
        parseString(gphDraw, 0, -32, dblGesamtPreisRabatt.ToString & " eur " & dblGesamtPreisRabatt.ToString & " p " & Math.Abs(myDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0, 32, myDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)
        If Not strSignatur = "" Then
            SigData = strSignatur

            If SigData.Length > 0 Then
                Dim myCnt As Short = 0
                Dim myAktX As Short = 0
                Dim myAktY As Short = 0
                Dim myLastX As Short = 0
                Dim myLastY As Short = 0

                ' The pen starts at the first record's point. That record is read again in the
                ' loop, where it becomes a move or a zero-length line.
                myLastX = Short.Parse(SigData.Substring(myCnt, 2), Globalization.NumberStyles.AllowHexSpecifier)
                myLastY = Short.Parse(SigData.Substring(myCnt + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                ' Each record has four hex digits, two for X and two for Y, so the length must be
                ' a multiple of four. Otherwise Substring throws, and the Finally still disposes
                ' the bitmap and its graphics.
                While myCnt < strSignatur.Length

                    Dim myXHex As String = SigData.Substring(myCnt, 2)
                    Dim myYHex As String = SigData.Substring(myCnt + 2, 2)

                    myAktX = Short.Parse(myXHex, Globalization.NumberStyles.AllowHexSpecifier)
                    myAktY = Short.Parse(myYHex, Globalization.NumberStyles.AllowHexSpecifier)

                    ' A Y byte above 127 marks a pen-up move: "0A85" gives X 10 and Y 133 - 128 =
                    ' 5, so the pen moves to (10, 5) without drawing. A Y of 127 or less draws
                    ' from the last point, scaled by 4, e.g. (10, 5) to (12, 7) becomes (40, 20)
                    ' to (48, 28).
                    If myAktY > 127 Then
                        myLastX = myAktX
                        myLastY = myAktY - 128
                    Else
                        gphDraw.DrawLine(szinToll, myLastX * 4, myLastY * 4, myAktX * 4, myAktY * 4)

                        myLastX = myAktX
                        myLastY = myAktY
                    End If

                    myCnt = myCnt + 4

                End While


                ' The strokes were drawn four times larger, so the resolution is lowered by the
                ' same factor before the bitmap is placed at 400, y - 70.
                If bm.HorizontalResolution > 0 Then bm.SetResolution((bm.HorizontalResolution / 4), (bm.VerticalResolution / 4))

                MyPage.addImage(bm, 400, y - 70, 46, 100)
            End If

        End If

        Finally
        bm.Dispose()
        gphDraw.Dispose()
        End Try

        ' The rule under the signature area is drawn whether or not a signature image was added.
        MyPage.drawLine(400, y - 60, 570, y - 60, UniReport.PDF.Enumerators.predefinedColor.Black, 1)

        ' Moves down to the second signature area. It gets its own page check and, unlike the
        ' check above, a running header on a new page.
        y = y - 75


        If y < 200 Then
            y = 780
            MyPage = MyPDF.addPage(842, 595)
            CreateHeader(MyDS, MyPage, False)
            j = j + 1
        End If

        ' Label for the second signature area, placed 75 below the new y, matching the first
        ' area's label offset of 80.
        MyPage.addText(LangArr(1007), 400, y - 75, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)


        '----------------------------------

        bm = New Bitmap(800, 368)
        gphDraw = Graphics.FromImage(bm)

        strSignatur = ""

        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        parseString(gphDraw, 0, -32, dblGesamtPreisRabatt.ToString & " eur " & dblGesamtPreisRabatt.ToString & " p " & Math.Abs(myDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0, 32, myDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)
        If Not strSignatur = "" Then
            SigData = strSignatur

            If SigData.Length > 0 Then
                Dim myCnt As Short = 0
                Dim myAktX As Short = 0
                Dim myAktY As Short = 0
                Dim myLastX As Short = 0
                Dim myLastY As Short = 0

                myLastX = Short.Parse(SigData.Substring(myCnt, 2), Globalization.NumberStyles.AllowHexSpecifier)
                myLastY = Short.Parse(SigData.Substring(myCnt + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                While myCnt < strSignatur.Length

                    Dim myXHex As String = SigData.Substring(myCnt, 2)
                    Dim myYHex As String = SigData.Substring(myCnt + 2, 2)

                    myAktX = Short.Parse(myXHex, Globalization.NumberStyles.AllowHexSpecifier)
                    myAktY = Short.Parse(myYHex, Globalization.NumberStyles.AllowHexSpecifier)

                    If myAktY > 127 Then
                        myLastX = myAktX
                        myLastY = myAktY - 128
                    Else
                        gphDraw.DrawLine(szinToll, myLastX * 4, myLastY * 4, myAktX * 4, myAktY * 4)

                        myLastX = myAktX
                        myLastY = myAktY
                    End If

                    myCnt = myCnt + 4

                End While


                If bm.HorizontalResolution > 0 Then bm.SetResolution((bm.HorizontalResolution / 4), (bm.VerticalResolution / 4))

                MyPage.addImage(bm, 400, y - 70, 46, 100)
            End If

        End If

        bm.Dispose()
        gphDraw.Dispose()

        MyPage.drawLine(400, y - 60, 570, y - 60, UniReport.PDF.Enumerators.predefinedColor.Black, 1)

        ' Article pictures are added only when AuftragsText01 is exactly "Ja"; they always start
        ' on a new page.
        If myDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").Equals("Ja") Then

            MyPage = MyPDF.addPage(842, 595)
            CreateHeader(MyDS, MyPage, False)
            j = j + 1


            y = 750

            Dim strImage As String
            For iLoop = 0 To myDS.Tables("Auftragspositionen").Rows.Count - 1

                If y < 200 Then
                    y = 750
                    MyPage = MyPDF.addPage(842, 595)
                    CreateHeader(MyDS, MyPage, False)
                    j = j + 1
                End If


                ' The picture is looked for in the IMAGES subfolder first and then directly in
                ' ImageFolder, both with the Bild value plus ".jpg".
                strImage = ImageFolder & "IMAGES\" & myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Bild").ToString.Trim & ".jpg"
                If Not IO.File.Exists(strImage) Then
                    strImage = ImageFolder & myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Bild").ToString.Trim & ".jpg"
                End If
                y = y - 50

                MyPage.addText(myDS.Tables("Auftragspositionen").Rows(iLoop).Item("Artikelgruppe"), 50, y, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
                If IO.File.Exists(strImage) Then
                    Dim myBmp As Bitmap
                    ' The picture is copied into a new Bitmap inside Using so the file is released
                    ' once it has been read.
                    Using srcImg As Image = Image.FromFile(strImage)
                        myBmp = New Bitmap(srcImg)
                    End Using
                    MyPage.addImage(myBmp, 200, y, 50, 70)
                Else
                    MyPage.addText(LangArr(1008), 200, y, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10, UniReport.PDF.Enumerators.predefinedColor.DarkGray)
                End If

                y = y - 25

            Next
        End If

        ' Page numbers and footers are added only now, because the total page count is known only
        ' after the last page exists. pdfPages is zero-based, while the printed number starts at
        ' 1.
        For iLoop = 1 To MyPDF.pdfPages.Count
            MyPage = MyPDF.pdfPages(iLoop - 1)
            MyPage.addParagraph(LangArr(438) & " " & iLoop & " " & LangArr(439) & " " & MyPDF.pdfPages.Count.ToString, 0, 95, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 595, 0, UniReport.PDF.Enumerators.predefinedAlignment.Right)
            CreateFooter(MyDS, MyPage)
        Next

        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        MyPDF.createPDF(GeneratedPDFFile)

        '*****************************************************************************
        '*********************************** AGB Part ********************************
        '*****************************************************************************

        Dim myAGBPath As String
        Dim myAGBImage As String
        Dim myAGBPathImage As String
        Dim agblanguage As String = LangArr(1111).ToLower

        ' The file name is "agb" plus LangArr(1111) in lower case. A copy directly in ImageFolder
        ' wins over one in the IMAGES subfolder.
        myAGBPath = ImageFolder & "\agb" & LangArr(1111).ToLower & ".pdf"
        myAGBPathImage = ImageFolder & "\IMAGES\agb" & LangArr(1111).ToLower & ".pdf"

        myAGBImage = ImageFolder & "\agb" & LangArr(1111).ToLower & ".pdf.jpg"
        Dim myAGBIMAGE_IMAGES As String = ImageFolder & "\IMAGES\agb" & LangArr(1111).ToLower & ".pdf.jpg"

        ' When only the ".pdf.jpg" file exists, it is copied to the ".pdf" name as it is. Later
        ' runs then find the ".pdf" directly and skip the copy.
        If Not File.Exists(myAGBPath) Then
            If File.Exists(myAGBImage) Then
                File.Copy(myAGBImage, myAGBPath)
            End If
        End If

        If Not File.Exists(myAGBPathImage) Then
            If File.Exists(myAGBIMAGE_IMAGES) Then
                File.Copy(myAGBIMAGE_IMAGES, myAGBPathImage)
            End If
        End If


        ' The merge writes to a _tmp file, then deletes the order PDF and renames the _tmp file to
        ' its name, so the final file keeps the path stored in GeneratedPDFFile.
        If File.Exists(myAGBPath) Then
            Dim mpg As New UniReport.PDF.SplitMerge.pdfMergerHelper
            Dim filesArray As New ArrayList
            filesArray.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            filesArray.Add(myAGBPath)
            mpg.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", filesArray)
            File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
        ElseIf File.Exists(myAGBPathImage) Then
            Dim mpg As New UniReport.PDF.SplitMerge.pdfMergerHelper
            Dim filesArray As New ArrayList
            filesArray.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            filesArray.Add(myAGBPathImage)
            mpg.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", filesArray)
            File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
        End If
    End Sub

    ''' <summary>
    ''' NeedArtikelHeader is True only for the first page. That page gets the logo, addresses, order
    ''' data and the column headings whose x positions match the row columns in MakePDF; every other
    ''' page gets a single running line at the top.
    ''' </summary>
    Public Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage, ByVal NeedArtikelHeader As Boolean)
        If NeedArtikelHeader Then
            Dim myImg As String
            myImg = ImageFolder & "\PELBETIX.jpg"
            ' The logo is the first of two jpg files found in ImageFolder; if neither exists, the
            ' page has no logo.
            If Not File.Exists(myImg) Then
                myImg = ImageFolder & "\SOLROLIO.jpg"
            End If

            If File.Exists(myImg) Then
                uniRepDOCPage.addImage(myImg, 220, 720, 100, 150)
            End If

            uniRepDOCPage.addText(GetCurrentText(11), 50, 690, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
            uniRepDOCPage.drawLine(50, 687, 333, 687)

            uniRepDOCPage.addText(LangArr(1000), 50, 658, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 14)

            uniRepDOCPage.addText(LangArr(196), 50, 630, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            Dim KundenNummer As Integer
            KundenNummer = CInt(myDS.Tables("Auftraege").Rows(0).Item("KundenID"))
            ' KundenID -1 prints the LangArr(444) text instead of a number; any lower value prints
            ' without its sign, so -1234 shows as 1234.
            If KundenNummer = -1 Then
                uniRepDOCPage.addText(LangArr(444), 100, 630, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            ElseIf KundenNummer < -1 Then
                uniRepDOCPage.addText(CStr(KundenNummer * -1), 100, 630, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            Else
                uniRepDOCPage.addText(KundenNummer.ToString, 100, 630, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            End If

            ' The billing address lines are spaced 12 points apart from 618 down to 570; the
            ' delivery address is joined into one line at 530.
            uniRepDOCPage.addText(myDS.Tables("Auftraege").Rows(0).Item("RechnungName1").ToString, 50, 618, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(myDS.Tables("Auftraege").Rows(0).Item("RechnungName2").ToString, 50, 606, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(myDS.Tables("Auftraege").Rows(0).Item("RechnungStrasse").ToString, 50, 594, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(myDS.Tables("Auftraege").Rows(0).Item("RechnungPLZ").ToString & " " & myDS.Tables("Auftraege").Rows(0).Item("RechnungOrt").ToString, 50, 582, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(myDS.Tables("Auftraege").Rows(0).Item("RechnungLand").ToString, 50, 570, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)

            uniRepDOCPage.addText(LangArr(471) & ": " & myDS.Tables("Auftraege").Rows(0).Item("LieferName1") & ", " & myDS.Tables("Auftraege").Rows(0).Item("LieferName2") & "," & myDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse") & ", " & myDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & myDS.Tables("Auftraege").Rows(0).Item("LieferOrt") & ", " & myDS.Tables("Auftraege").Rows(0).Item("Lieferland"), 50, 530, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(1001), 360, 630, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(myDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))), 460, 630, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(215), 360, 618, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(myDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString, 460, 618, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(1002), 360, 594, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(myDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, 460, 594, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(324), 360, 582, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(myDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 460, 582, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(1005), 360, 540, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)

            ' The headings sit at 510 and the first row starts at 485, so the thick rule at 505
            ' separates them.
            uniRepDOCPage.addText(LangArr(346), 50, 510, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(446), 235, 510, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(1003), 310, 510, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText("", 360, 510 + 12, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8)

            uniRepDOCPage.addParagraph(LangArr(113), 390, 510, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(149), 450, 510, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(422), 510, 510, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 8, 70, 0, UniReport.PDF.Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.drawLine(50, 510 - 5, 580, 510 - 5, UniReport.PDF.Enumerators.predefinedColor.Black, 2)
        Else
            ' The running header uses the same KundenID rules, with Math.Abs covering every value
            ' other than -1.
            Dim KundenNummer As String

            If myDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                KundenNummer = LangArr(444)
            Else
                KundenNummer = Math.Abs(CInt(myDS.Tables("Auftraege").Rows(0).Item("KundenID"))).ToString
            End If

            uniRepDOCPage.addText("Pelbetix Trading GmbH" & LangArr(437) & " " & myDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & KundenNummer, 160, 800, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 10)
        End If
    End Sub

    ''' <summary>
    ''' Adds ten texts from GetCurrentText at font size 6, indices 1 to 5 at x 50 and 6 to 10 at x
    ''' 230, stepping down 10 points from 80 to 40. MakePDF calls it once per page after all pages
    ''' exist.
    ''' </summary>
    Public Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage)
        uniRepDOCPage.addText(GetCurrentText(1), 50, 80, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(2), 50, 70, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(3), 50, 60, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(4), 50, 50, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(5), 50, 40, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)

        uniRepDOCPage.addText(GetCurrentText(6), 230, 80, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(7), 230, 70, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(8), 230, 60, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(9), 230, 50, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(10), 230, 40, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 6)

    End Sub
End Class
