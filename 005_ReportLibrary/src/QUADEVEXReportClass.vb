' Builds an order PDF from the first row of the "Auftraege" table and all rows of
' "Auftragspositionen", drawing each element at fixed coordinates. MakePDF runs top to bottom:
' header and addresses, an order-data column, the position table with running group subtotals,
' totals with discount and VAT, an optional handwritten signature bitmap, then a footer pass over
' every page. One cursor, iY, falls as content is written and triggers a new page below a
' threshold. Labels come from LangArr by index. Page numbers and continuation headers are added
' only after all pages exist, because they need the final page count.
Imports System.IO
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports ClassLibrary_SOLROLIO
''' <summary>
''' Report layout that overrides MakePDF from ReportBaseClass, using the base members LangArr,
''' ImageFolder, PDFFolder and GeneratedPDFFile.
''' </summary>
Public Class QUADEVEXReportClass
    Inherits ReportBaseClass

    Private graphics As Graphics
    Private bitmap As Bitmap

    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer

    ''' <summary>
    ''' Holds the signature text while it is decoded into line segments in MakePDF.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short

    ''' <summary>
    ''' Graphics for the signature bitmap; it is created and disposed inside MakePDF for each call.
    ''' </summary>
    Dim gphDraw As Graphics
    ''' <summary>
    ''' Dark blue pen, 4 units wide, used for every signature segment.
    ''' </summary>
    Dim szinToll As Pen = New Pen(Color.DarkBlue, 4)
    ''' <summary>
    ''' Chooses the middle part of the table header label: "EN" gives "/DD/", any other value gives
    ''' "/LT/".
    ''' </summary>
    Dim Lang As String = "GE"

    ''' <summary>
    ''' -1 means no override, so the VAT rate is parsed from LangArr(459); a value of zero or more
    ''' replaces it.
    ''' </summary>
    Dim TheVAT As Decimal = -1

    ''' <summary>
    ''' Incremented on each page added; the footer reads pdfPages.Count instead.
    ''' </summary>
    Dim iPageCounter As Integer = 1

    ''' <summary>
    ''' Reads only Rows(0) of "Auftraege", so the order table must have at least one row or the
    ''' first access throws. The PDF is written to PDFFolder and its path is stored in
    ''' GeneratedPDFFile.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        ' Looks up the representative row by VertreterID; its Email, Mobil, Telefon and Telefax
        ' fill the order-data column further down.
        Dim drV As DataRow = GetCurrentVertreter(System.Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")))

        Dim MyPdfDocument As pdfDocument = New pdfDocument("QUADEVEX pdf layout", "Beispiel Software GmbH")

        Dim MyPage As pdfPage = MyPdfDocument.addPage(842, 595)
        Dim strLogoPath As String = ImageFolder & "\QUADEVEX.jpg"

        ' The logo is optional; without the file the header is left blank and nothing else moves.
        If System.IO.File.Exists(strLogoPath) Then MyPage.addImage(strLogoPath, 344, 745, 80, 230)

        MyPage.addText(LangArr(1), 70, 800, predefinedFont.Helvetica, 10)
        MyPage.addText(LangArr(2), 70, 788, predefinedFont.Helvetica, 10)
        MyPage.addText(LangArr(3), 70, 776, predefinedFont.Helvetica, 10)
        MyPage.addText(LangArr(4), 70, 764, predefinedFont.Helvetica, 10)
        MyPage.addText(LangArr(5), 70, 752, predefinedFont.Helvetica, 10)

        Dim BProcent As Boolean = False
        Dim strProcent As String = String.Empty

        ' Fixed sender line above the recipient address, underlined from x 70 to 345.
        MyPage.addText("Muster Sport GmbH & Co. Beispielweg 1 12345 Musterstadt", 70, 716, predefinedFont.Helvetica, 9)
        MyPage.drawLine(70, 713, 345, 713)

        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 70, 692, predefinedFont.Helvetica, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 70, 680, predefinedFont.Helvetica, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString, 70, 668, predefinedFont.Helvetica, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 70, 656, predefinedFont.Helvetica, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 70, 644, predefinedFont.Helvetica, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString, 70, 632, predefinedFont.Helvetica, 10)
        ' Joins email and fax, adding ", " only when both are present; for example "a@b" and
        ' "0123" give "a@b, 0123", and email alone gives just "a@b".
        Dim EMailTelemail As String = String.Empty
        EMailTelemail = MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail").ToString
        If MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString.Length > 0 Then
            If EMailTelemail.Length > 0 Then EMailTelemail += ", "
            EMailTelemail += MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString
        End If
        MyPage.addText(EMailTelemail, 70, 620, predefinedFont.Helvetica, 10)

        ' Vertical shift for the title and table. It stays 80 when there is no delivery address,
        ' so the title moves up into that empty space (580 instead of 500), and becomes 0 when the
        ' address is printed.
        Dim tempYDiff As Integer = 80
        ' The delivery block is shown if any one of name 1, name 2 or city is non-empty; street,
        ' postcode and country alone do not trigger it.
        If MyDS.Tables("Auftraege").Rows(0).Item("LieferName1").ToString <> "" Or MyDS.Tables("Auftraege").Rows(0).Item("LieferName2").ToString <> "" Or MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt").ToString <> "" Then
            MyPage.drawLine(70, 615, 345, 615)
            MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1").ToString, 70, 600, predefinedFont.Helvetica, 10)
            MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName2").ToString, 70, 582, predefinedFont.Helvetica, 10)
            MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferStrasse").ToString, 70, 558, predefinedFont.Helvetica, 10)
            MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt").ToString, 70, 546, predefinedFont.Helvetica, 10)
            MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferLand").ToString, 70, 532, predefinedFont.Helvetica, 10)
            tempYDiff = 0
        End If
        MyPage.addText(LangArr(325) & " " & AuftragsID.ToString, 70, 500 + tempYDiff, predefinedFont.HelveticaBold, 14)

        '--------------------------------Auftragsdaten------------------------------
        MyPage.addText(LangArr(450), 380, 716, predefinedFont.HelveticaBold, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartText").ToString, 465, 716, predefinedFont.HelveticaBold, 10)

        Dim tmpDateVar As Date

        ' CDate fails if Auftragsdatum is DBNull or not a date. ToShortDateString formats with the
        ' current culture.
        tmpDateVar = CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
        MyPage.addText(LangArr(372) & ":", 380, 704, predefinedFont.Helvetica, 10)
        MyPage.addText(tmpDateVar.ToShortDateString, 465, 704, predefinedFont.Helvetica, 10)

        MyPage.addText(LangArr(160) & ":", 380, 692, predefinedFont.Helvetica, 10)
        ' A KundenID of -1 marks an order without a customer number; LangArr(444) is printed in
        ' place of the number.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            MyPage.addText(LangArr(444), 465, 692, predefinedFont.Helvetica, 10)
        Else
            MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString, 465, 692, predefinedFont.Helvetica, 10)
        End If

        MyPage.addText(LangArr(324), 380, 680, predefinedFont.Helvetica, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 465, 680, predefinedFont.Helvetica, 10)

        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") <> -1 Then
            MyPage.addText(LangArr(314), 380, 668, predefinedFont.Helvetica, 10)
        End If
        Dim strZAF As String = MyDS.Tables("Auftraege").Rows(0).Item("VersandartText")
        ' Limits the shipping text to 30 characters: 27 kept plus "...". For example, a
        ' 35-character text becomes 27 characters and "...".
        If strZAF.Length > 30 Then
            strZAF = Left(strZAF, 27) & "..."
        End If
        ' For KundenID -1 this fixed sentence replaces the shipping text, even if it was already
        ' truncated.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then strZAF = "siehe rechtsgültige Auftragsbestätigung"
        MyPage.addText(strZAF, 465, 668, predefinedFont.Helvetica, 10)

        MyPage.addText(LangArr(26), 380, 656, predefinedFont.Helvetica, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("BenutzerVollName").ToString, 465, 656, predefinedFont.Helvetica, 10)

        MyPage.addText("Email:", 380, 644, predefinedFont.Helvetica, 10)
        MyPage.addText(drV.Item("Email").ToString, 465, 644, predefinedFont.Helvetica, 10)

        MyPage.addText("Mobil:", 380, 632, predefinedFont.Helvetica, 10)
        MyPage.addText(drV.Item("Mobil").ToString, 465, 632, predefinedFont.Helvetica, 10)

        MyPage.addText("Telefon:", 380, 620, predefinedFont.Helvetica, 10)
        MyPage.addText(drV.Item("Telefon").ToString, 465, 620, predefinedFont.Helvetica, 10)

        MyPage.addText("Telefax:", 380, 608, predefinedFont.Helvetica, 10)
        MyPage.addText(drV.Item("Telefax").ToString, 465, 608, predefinedFont.Helvetica, 10)

        ' Val returns 0 for empty or non-numeric text, so the payment-term row is skipped in that
        ' case.
        Dim iValuta As Integer = Val(MyDS.Tables("Auftraege").Rows(0).Item("Valuta"))

        ' Only the number of days is printed; tDate is not written to the page.
        If iValuta > 0 Then
            Dim tDate As Date

            tDate = CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))

            tDate = DateAdd(DateInterval.Day, iValuta, tDate)

            MyPage.addText(LangArr(322) & ":", 380, 596, predefinedFont.Helvetica, 10)
            MyPage.addText(iValuta.ToString & " " & LangArr(327), 465, 596, predefinedFont.Helvetica, 10)
        End If

        Dim strAText01 As String = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").ToString
        ' Only an exact match after trimming is replaced by the LangArr(458) text; any other order
        ' text is printed unchanged.
        If Trim(strAText01) = "Es gilt eine Nachlieferfrist von 12 Tagen." Then strAText01 = LangArr(458)
        MyPage.addText(strAText01, 380, 580, predefinedFont.HelveticaBold, 10)

        ' Table column headings; they move with tempYDiff like the title.
        MyPage.addText(LangArr(346) & "/" & LangArr(446), 70, 460 + tempYDiff, predefinedFont.Helvetica, 10)
        If Lang = "GE" Then
            MyPage.addText(LangArr(113) & "/LT/" & LangArr(136), 480, 460 + tempYDiff, predefinedFont.Helvetica, 10)
        ElseIf Lang = "EN" Then
            MyPage.addText(LangArr(113) & "/DD/" & LangArr(136), 480, 460 + tempYDiff, predefinedFont.Helvetica, 10)
        Else
            MyPage.addText(LangArr(113) & "/LT/" & LangArr(136), 480, 460 + tempYDiff, predefinedFont.Helvetica, 10)
        End If

        '--------------------------Verkaufsdaten------------------------------------     
        MyPage.drawLine(70, 457 + tempYDiff, 570, 457 + tempYDiff)


        ' The table starts 17 points below its header rule. iY is measured upward, so each row
        ' subtracts from it.
        Dim iY As Integer = 440 + tempYDiff
        Dim iKZ As Integer = 1
        Dim iGesamtMenge As Integer = 0

        Dim dGesamtEKWert As Decimal = 0
        Dim dGesamtEKWertOhneVat As Decimal = 0
        Dim dGesamtVKWert As Decimal = 0
        Dim dGesamtKundenpreisMenge As Decimal = 0

        ' Currency suffix for all amounts. An empty value becomes "Sfr" only for KundenID "-1"
        ' with country code "CH". Otherwise it is trimmed and upper-cased, with "EUR" mapped to
        ' "€" and "USD" to "$". Any other code, such as "CHF", is printed as is.
        Dim sKundenWaehrung As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        If sKundenWaehrung.Trim = "" Then
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString = "-1" And MyDS.Tables("Auftraege").Rows(0).Item("KundeLaendercode").ToString = "CH" Then sKundenWaehrung = "Sfr"
        End If
        sKundenWaehrung = UCase(sKundenWaehrung.Trim)
        If sKundenWaehrung = "EUR" Then sKundenWaehrung = "€"
        If sKundenWaehrung = "USD" Then sKundenWaehrung = "$"

        ' "--" means no group is open yet. The loop keeps two nested groups: product area
        ' (ProduktbereichText) and delivery date (LfzAb). Rows must arrive already ordered so that
        ' equal dates and areas are adjacent; otherwise the same group gets more than one
        ' subtotal.
        Dim sLast_P_Bezeichnung As String = "--"
        Dim dLast_TotalEK As Decimal = 0
        Dim sLast_LFZ_Ab As String = "--"
        Dim dLast_EK As Decimal = 0
        Dim dLast_VK As Decimal
        ' Within a group, dGroupSign and dLast_VK add up the TotalCount quantities, not prices.
        ' dLast_TotalEK and dLast_EK add up the TotalEKWert amounts.
        Dim dGroupSign As Decimal
        Dim iGroupSignShift As Integer = 0
        Dim bGroub As Boolean = True

        For i As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            If bGroub Then
                ' An area group closes when either the area or the date changes, so no area
                ' subtotal spans two dates.
                If sLast_P_Bezeichnung <> MyDS.Tables("Auftragspositionen").Rows(i).Item("ProduktbereichText") Or sLast_LFZ_Ab <> MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb").ToShortDateString Then
                    ' Skips the area subtotal when the date changed and the area total equals the
                    ' date total, so an identical line is not printed twice. For example, rows
                    ' A/d1, A/d2: at row 2 both totals hold row 1's value, so only the d1 date
                    ' subtotal is printed. With rows A/d1, B/d1, the A subtotal is printed at row
                    ' 2.
                    If sLast_P_Bezeichnung <> "--" And Not (dLast_TotalEK = dLast_EK And sLast_LFZ_Ab <> MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb").ToShortDateString) Then
                        ' Page break rule used throughout: below y 140 a new page starts and the
                        ' cursor goes back to 760. Pages are added with the same size arguments as
                        ' the first page.
                        If iY < 140 Then
                            iY = 760
                            MyPage = MyPdfDocument.addPage(842, 595)
                            iPageCounter += 1
                        End If
                        Dim strZ1 As String = dLast_TotalEK.ToString("#,##0.00")

                        MyPage.addText(sLast_P_Bezeichnung & " " & LangArr(422), 70 + iGroupSignShift, iY, predefinedFont.HelveticaBold, 10)
                        MyPage.addText("     " & dGroupSign, 450, iY, predefinedFont.HelveticaBold, 10)
                        MyPage.addText(dLast_TotalEK.ToString("#,##0.00") & " " & sKundenWaehrung & "", 510, iY, predefinedFont.HelveticaBold, 10)
                        ' A thin rule ends an area subtotal, and the cursor drops 18 points.
                        MyPage.drawLine(70, iY - 8, 570, iY - 8)
                        iY -= 18
                    End If
                    sLast_P_Bezeichnung = MyDS.Tables("Auftragspositionen").Rows(i).Item("ProduktbereichText")
                    dLast_TotalEK = 0
                    dGroupSign = 0
                End If
                ' A date group ends with its own subtotal, a 2-point rule 26 points lower, and a
                ' 36-point drop. The area subtotal for the same row, if any, is already printed
                ' above it.
                If sLast_LFZ_Ab <> MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb").ToShortDateString Then
                    If sLast_LFZ_Ab <> "--" Then
                        If iY < 140 Then
                            iY = 760
                            MyPage = MyPdfDocument.addPage(842, 595)
                            iPageCounter += 1
                        End If
                        Dim sZ1 As String = dLast_EK.ToString("#,##0.00")
                        MyPage.addText(sLast_LFZ_Ab & " " & LangArr(422), 70 + iGroupSignShift, iY, predefinedFont.HelveticaBold, 10)
                        MyPage.addText("     " & dLast_VK, 450, iY, predefinedFont.HelveticaBold, 10)
                        MyPage.addText(dLast_EK.ToString("#,##0.00") & " " & sKundenWaehrung & "", 510, iY, predefinedFont.HelveticaBold, 10)
                        MyPage.drawLine(70, iY - 26, 570, iY - 26, predefinedColor.Black, 2)
                        iY -= 36
                    End If
                    sLast_LFZ_Ab = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb").ToShortDateString
                    dLast_EK = 0
                    dLast_VK = 0
                End If
            End If
            ' Running position number, starting at 1 and increased once per row.
            MyPage.addText(iKZ, 50, iY, predefinedFont.Helvetica, 10)
            ' Farbnummer is zero-padded to six digits and placed directly after Artikelgruppe with
            ' no space; for example, 42 becomes "000042". Bezeichnung1 follows with no separator.
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe") & " " & Convert.ToInt64(MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbnummer")).ToString("000000") & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1") & " " & Convert.ToString(MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbe")), 70, iY, predefinedFont.Helvetica, 10)

            Dim sBezeichnung As String = MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1")
            If sBezeichnung.Length > 30 Then sBezeichnung = Left(sBezeichnung, 30) & "..."

            ' Each row's right side stacks three values: EK price at iY, VK price at iY-12, and
            ' total EK value at iY-20 under the delivery date. A DBNull in these columns makes the
            ' Decimal/Date conversions throw.
            Dim dPreisEK As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            MyPage.addText(dPreisEK.ToString("#,##0.00") & " " & sKundenWaehrung & "", 430, iY, predefinedFont.Helvetica, 10)
            Dim dPreisVK As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("VKPreis")
            MyPage.addText(dPreisVK.ToString("#,##0.00") & " " & sKundenWaehrung & "", 430, iY - 12, predefinedFont.Helvetica, 10)
            Dim dDatumSP As Date = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb")
            MyPage.addText(dDatumSP.ToShortDateString, 510, iY, predefinedFont.Helvetica, 10)
            Dim dSumEK As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
            MyPage.addText(dSumEK.ToString("#,##0.00") & " " & sKundenWaehrung & "", 510, iY - 20, predefinedFont.Helvetica, 10)

            ' Eighteen size headers (GR01 to GR18) in 7-point text, stepping 20 points from x 70
            ' to 410. They sit 8 points above the matching ME quantities below.
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR01"), 70, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR02"), 90, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR03"), 110, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR04"), 130, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR05"), 150, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR06"), 170, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR07"), 190, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR08"), 210, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR09"), 230, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR10"), 250, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR11"), 270, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR12"), 290, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR13"), 310, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR14"), 330, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR15"), 350, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR16"), 370, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR17"), 390, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("GR18"), 410, iY - 12, predefinedFont.Helvetica, 7, predefinedColor.White)

            ' Format with "#" turns 0 into an empty string, so sizes with zero quantity show no
            ' number.
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME01")), "#"), 70, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME02")), "#"), 90, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME03")), "#"), 110, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME04")), "#"), 130, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME05")), "#"), 150, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME06")), "#"), 170, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME07")), "#"), 190, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME08")), "#"), 210, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME09")), "#"), 230, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME10")), "#"), 250, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME11")), "#"), 270, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME12")), "#"), 290, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME13")), "#"), 310, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME14")), "#"), 330, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME15")), "#"), 350, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME16")), "#"), 370, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME17")), "#"), 390, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME18")), "#"), 410, iY - 20, predefinedFont.Helvetica, 7, predefinedColor.White)

            ' Quantity text. When both TotalCount and AnzahlSortimente are positive it becomes a
            ' breakdown. For example, 24 and 4 with Einheit "Stk" give "6 Stk x 4 = 24 Stk". "/"
            ' yields a Double, so 25 and 4 show 6.25.
            Dim tmpZH03 As String = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")), "#")
            Dim AnzahlSortimente As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("AnzahlSortimente"))
            Dim TotalCount As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
            Dim EH As String = " " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Einheit")
            If TotalCount > 0 And AnzahlSortimente > 0 Then
                tmpZH03 = (TotalCount / AnzahlSortimente).ToString & EH & " x " & AnzahlSortimente.ToString & " = " & tmpZH03 & EH
            End If

            MyPage.addText(tmpZH03, 430, iY - 20, predefinedFont.Helvetica, 7)

            Dim dA01 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA02 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA03 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA04 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA05 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA06 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA07 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA08 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA09 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA10 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA11 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA12 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA13 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA14 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA15 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA16 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA17 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA18 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
            Dim dA19 As Decimal = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")

            Dim dA20 As Decimal = -1

            Dim iMinusMarge As Double = 0
            Dim strZwaneEntdecke As String = ""

            Dim dZiXY As Double = iY - 22
            Dim strZImg As String = String.Empty

            ' Item image path is ImageFolder\IMAGES\<Bild trimmed>.jpg. When the file exists it is
            ' placed at x 502 (595-50-43), and the row grows 55 points.
            Dim strIPath As String = ImageFolder & "\IMAGES\" & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild").ToString.Trim & ".jpg"
            If System.IO.File.Exists(strIPath) Then
                Dim cutY As Integer = 50
                Dim cutX As Integer = 50

                Dim iXImage As Integer = 595 - cutX - 43
                Dim iYImage As Integer = (iY - 30 - iMinusMarge - cutY)

                MyPage.addImage(strIPath, iXImage, iYImage)
                iY -= (cutY + 5)
            End If
            iY -= iMinusMarge

            ' Checked before the remarks so they do not start below the page-break threshold.
            If iY < 140 Then
                iY = 760
                MyPage = MyPdfDocument.addPage(842, 595)
                iPageCounter += 1
            End If

            ' An article remark takes one extra 15-point line before the row's closing rule.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))) > 0 Then
                Dim slevegs As String = String.Empty

                slevegs = (MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))
                MyPage.addText(slevegs, 70, iY - 29, predefinedFont.HelveticaBold, 7, predefinedColor.DarkGray)
                iY = iY - 15
            End If

            ' A position remark or customer article number, or both, share one gray line. The
            ' article number comes first, with a LangArr(150) prefix and three spaces. The row
            ' then drops 37 points instead of 36.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then
                Dim strZ As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then
                    strZ += LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel")) & "   "
                End If

                strZ += MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung")
                MyPage.addText(strZ, 70, iY - 21, predefinedFont.HelveticaBold, 7, predefinedColor.DarkGray)

                MyPage.drawLine(70, iY - 26, 570, iY - 26)
                iY = iY - 37
            Else
                MyPage.drawLine(70, iY - 24, 570, iY - 24)
                iY = iY - 36
            End If
            iKZ += 1
            ' Val makes a non-numeric TotalCount count as 0 in the grand quantity.
            iGesamtMenge += Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))

            ' Group accumulators are updated after the row is drawn, so a subtotal printed at the
            ' next group change includes this row.
            If bGroub Then
                dLast_TotalEK += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
                dLast_EK += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
                dGroupSign += Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
                dLast_VK += Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
            End If
            dGesamtEKWert += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
            ' With a factor of 1, dGesamtEKWertOhneVat grows exactly like dGesamtEKWert. The two
            ' only differ after the order discount is applied further down.
            Dim dEuroFaktor As Double = 1
            If dEuroFaktor > 0 Then
                dGesamtEKWertOhneVat += (CDbl(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")) * dEuroFaktor)
            End If
            dGesamtVKWert += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalVKWert")

            If iY < 140 Then
                iY = 760
                MyPage = MyPdfDocument.addPage(842, 595)
                iPageCounter += 1
            End If
        Next

        ' Closes the last open groups after the loop: the area subtotal first, then the date
        ' subtotal. Unlike the check inside the loop, the area subtotal here is printed even when
        ' it equals the date subtotal.
        If bGroub Then
            If sLast_P_Bezeichnung <> "--" Then
                If iY < 140 Then
                    iY = 760
                    MyPage = MyPdfDocument.addPage(842, 595)
                    iPageCounter += 1
                End If
                Dim sZ1 As String = dLast_TotalEK.ToString("#,##0.00")

                MyPage.addText(sLast_P_Bezeichnung & " " & LangArr(422), 70 + iGroupSignShift, iY, predefinedFont.HelveticaBold, 10)
                MyPage.addText("     " & dGroupSign, 450, iY, predefinedFont.HelveticaBold, 10)
                MyPage.addText(dLast_TotalEK.ToString("#,##0.00") & " " & sKundenWaehrung & "", 510, iY, predefinedFont.HelveticaBold, 10)
                MyPage.drawLine(70, iY - 8, 570, iY - 8)
                iY -= 18
            End If
            ' Nothing assigned to a Decimal sets it to 0.
            dLast_TotalEK = Nothing
            dGroupSign = Nothing

            If sLast_LFZ_Ab <> "--" Then
                If iY < 140 Then
                    iY = 760
                    MyPage = MyPdfDocument.addPage(842, 595)
                    iPageCounter += 1
                End If
                Dim sZ1 As String = dLast_EK.ToString("#,##0.00")
                MyPage.addText(sLast_LFZ_Ab & " " & LangArr(422), 70 + iGroupSignShift, iY, predefinedFont.HelveticaBold, 10)
                MyPage.addText("     " & dLast_VK, 450, iY, predefinedFont.HelveticaBold, 10)
                MyPage.addText(dLast_EK.ToString("#,##0.00") & " " & sKundenWaehrung & "", 510, iY, predefinedFont.HelveticaBold, 10)
                MyPage.drawLine(70, iY - 26, 570, iY - 26, predefinedColor.Black, 2)
                iY -= 36
            End If
        End If

        If True Then
            Dim tmpReb As String = ""
            ' Total quantity line, drawn at the current cursor in 7-point white text.
            MyPage.addText(LangArr(462) & "   " & iGesamtMenge.ToString & " " & LangArr(463), 430, (iY + 1), predefinedFont.HelveticaBold, 7, predefinedColor.White)
            ' A numeric Rabatt always adds a rule and an 8-point drop. The discount text appears
            ' only when the value is above 0.
            If IsNumeric(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) Then
                If System.Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
                    tmpReb = "Auftragsrabatt " & System.Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")).ToString("#,##0.00") & "%   "
                    MyPage.addText(tmpReb, 70, (iY + 2), predefinedFont.HelveticaBold, 9)
                End If
                MyPage.drawLine(70, (iY - 2), 570, (iY - 2))
                iY -= 8
            End If
        End If


        ' The discount column is shown when the raw and discounted totals differ or Rabatt is
        ' positive. Before the discount is applied, only the Rabatt test can turn it on.
        BProcent = False
        If dGesamtEKWert <> dGesamtEKWertOhneVat Then BProcent = True
        If Val(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then BProcent = True

        ' CDbl parses the LangArr text using the current culture's decimal separator.
        Dim auftragsVat As Decimal = CDbl(LangArr(459))
        If TheVAT > -1 Then
            auftragsVat = TheVAT
        End If

        ' Totals header row, with columns at x 70 (gross), 180 (discount, optional), 295 (net),
        ' 380 (VAT, when the rate is above 0) and 460.
        MyPage.addText(LangArr(464), 70, iY - 6, predefinedFont.HelveticaBold, 10)
        If BProcent Then
            MyPage.addText(LangArr(466), 180, (iY - 6), predefinedFont.HelveticaBold, 10)
        End If
        MyPage.addText(LangArr(465), 295, iY - 6, predefinedFont.HelveticaBold, 10)

        If auftragsVat > 0 Then
            MyPage.addText(LangArr(460) & " " & auftragsVat.ToString("#,##0.00") & " %", 380, iY - 6, predefinedFont.HelveticaBold, 10)
        End If
        MyPage.addText(LangArr(461), 460, iY - 6, predefinedFont.HelveticaBold, 10)

        iY -= 12

        ' The order remark sits 35 points below the totals headers, in gray, below the totals
        ' line.
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 70, iY - 35, predefinedFont.HelveticaBold, 10, predefinedColor.DarkGray)

        Dim sZ As String = dGesamtEKWert.ToString("#,##0.00")
        MyPage.addText(sZ & " " & sKundenWaehrung & "", 70, iY - 8, predefinedFont.HelveticaBold, 10)
        ' Worked example: positions total 1000 and Rabatt 10 give a net of 900 and a discount of
        ' 100. A rate of 19 then gives VAT 171 and a final total of 1071 (900 * 1.19).
        If IsNumeric(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) Then
            dGesamtEKWertOhneVat *= (1 - (System.Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) / 100))
        End If
        Dim calcProcent As Decimal = (dGesamtEKWert - dGesamtEKWertOhneVat)
        sZ = (calcProcent).ToString("#,##0.00")

        If BProcent Then MyPage.addText(sZ & " " & sKundenWaehrung & "", 180, iY - 8, predefinedFont.HelveticaBold, 10)
        sZ = dGesamtEKWertOhneVat.ToString("#,##0.00")
        MyPage.addText(sZ & " " & sKundenWaehrung & "", 295, iY - 8, predefinedFont.HelveticaBold, 10)
        If auftragsVat > 0 Then
            sZ = (dGesamtEKWertOhneVat * 0.01 * auftragsVat).ToString("#,##0.00")
            MyPage.addText(sZ & " " & sKundenWaehrung & "", 380, iY - 8, predefinedFont.HelveticaBold, 10)
        End If
        ' The final total is net times (100 + rate)/100. With a rate of 0 it equals the net amount
        ' and no VAT column is printed.
        sZ = (dGesamtEKWertOhneVat * 0.01 * (100 + auftragsVat)).ToString("#,##0.00")
        MyPage.addText(sZ & " " & sKundenWaehrung & "", 510, iY - 8, predefinedFont.HelveticaBold, 10)
        MyPage.drawLine(70, iY - 12, 570, iY - 12, predefinedColor.Black, 2)

        ' Leaves room for the notes, signature and footer: below y 210 the closing block moves to
        ' a fresh page.
        If iY < 210 Then
            iY = 760
            MyPage = MyPdfDocument.addPage(842, 595)
            iPageCounter += 1
        End If

        ' For price lists "500" and "501" only, three fixed lines are added below the totals.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundePreisliste").ToString = "500" Or MyDS.Tables("Auftraege").Rows(0).Item("KundePreisliste").ToString = "501" Then
            MyPage.addText("In den oben genannten Preisen sind die vertraglich", 70, iY - 55, predefinedFont.HelveticaBold, 8)
            MyPage.addText("vereinbarten Verbandskonditionen noch nicht berücksichtigt.", 70, iY - 65, predefinedFont.HelveticaBold, 8)
            MyPage.addText("Diese werden auf der Auftragsbestätigung vermerkt.", 70, iY - 75, predefinedFont.HelveticaBold, 8)
        End If

        MyPage.addText(LangArr(417), 400, iY - 75, predefinedFont.Helvetica, 10)

        ' Canvas for the signature. Points are scaled by 4, so only raw coordinates up to 200 by
        ' 92 fall inside 800 by 368; anything beyond is clipped.
        Dim bmDraw As New Bitmap(800, 368)
        gphDraw = System.Drawing.Graphics.FromImage(bmDraw)
        ' The Finally disposes the bitmap and its graphics even when decoding throws; the
        ' exception still leaves MakePDF.
        Try

        Dim strSignatur As String
        ' A missing Signatur column or a DBNull value fails the string assignment and leaves the
        ' signature empty.
        Try
            strSignatur = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            strSignatur = ""
        End Try

        ' White background, so the bitmap is not transparent where nothing is drawn.
        Using brWhite As New SolidBrush(Color.White)
            gphDraw.FillRectangle(brWhite, 0, 0, 800, 368)
        End Using

        ' Writes the total EK value, total quantity and absolute customer ID onto the canvas. For
        ' example: "1000 eur 24 p 1". The order date follows with the opposite vertical offset.
        parseString(gphDraw, 0, -32, dGesamtEKWert.ToString & " eur " & iGesamtMenge.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        If strSignatur <> "" Then
            SigData = strSignatur

            Dim i As Short
            Dim x1 As Short
            Dim y1 As Short
            Dim X As Short
            Dim Y As Short

            If SigData.Length > 0 Then
                i = 0
                x1 = 0
                y1 = 0
                X = 0
                Y = 0
                ' Starts the pen at the first point, so a first point with Y at most 127 draws a
                ' zero-length segment.
                x1 = Short.Parse(SigData.Substring(i, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                y1 = Short.Parse(SigData.Substring(i + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                ' Each point is four hex digits: two for X, two for Y. A length that is not a
                ' multiple of four, or a non-hex digit, makes Substring or Short.Parse throw.
                While i < strSignatur.Length
                    Dim strX As String = SigData.Substring(i, 2)
                    Dim strY As String = SigData.Substring(i + 2, 2)

                    X = Short.Parse(strX, System.Globalization.NumberStyles.AllowHexSpecifier)
                    Y = Short.Parse(strY, System.Globalization.NumberStyles.AllowHexSpecifier)

                    ' A Y above 127 is a pen-up move. The pen moves to that point with the 128 bit
                    ' removed and draws nothing; for example, "0A8A" moves to (10,10). Otherwise a
                    ' segment is drawn from the previous point, scaled by 4, so "140A" after
                    ' (10,10) draws from pixel (40,40) to (80,40).
                    If Y > 127 Then
                        x1 = X
                        y1 = Y - 128
                    Else
                        gphDraw.DrawLine(Me.szinToll, x1 * 4, y1 * 4, X * 4, Y * 4)
                        x1 = X
                        y1 = Y
                    End If

                    i += 4
                End While

                ' Quarters the bitmap resolution to match the 4x drawing scale; for example, 96
                ' dpi becomes 24. The image is added only when signature data was present.
                If bmDraw.HorizontalResolution > 0 Then bmDraw.SetResolution(bmDraw.HorizontalResolution / 4, bmDraw.VerticalResolution / 4)
                MyPage.addImage(bmDraw, 400, iY - 70, 46, 100)
            End If

        End If

        Finally
        bmDraw.Dispose()
        gphDraw.Dispose()
        End Try

        ' Rule under the signature area, from x 400 to 570 on the page that holds the closing
        ' block.
        MyPage.drawLine(400, iY - 63, 570, iY - 63)

        'Footer
        For iPage As Integer = 1 To MyPdfDocument.pdfPages.Count
            ' pdfPages is zero-based while iPage counts from 1. This pass must run after the last
            ' addPage so every page gets the footer and the final count.
            MyPage = MyPdfDocument.pdfPages.Item(iPage - 1)
            MyPage.addText("Muster Sport GmbH & Co.", 60, 60, predefinedFont.Helvetica, 6)
            MyPage.addText("Beispielweg 1", 60, 53, predefinedFont.Helvetica, 6)
            MyPage.addText("12345 Musterstadt", 60, 46, predefinedFont.Helvetica, 6)
            MyPage.addText("Internet: www.shop.example", 60, 39, predefinedFont.Helvetica, 6)
            MyPage.addText("Email: info@shop.example", 60, 32, predefinedFont.Helvetica, 6)

            ' Page label of the form LangArr(438) + current page + LangArr(439) + total page
            ' count.
            MyPage.addText(LangArr(438) & " " & CStr(iPage) & " " & LangArr(439) & " " & MyPdfDocument.pdfPages.Count.ToString, 280, 85, predefinedFont.Helvetica, 10)
        Next

        ' Pages 2 and later get a one-line header with the order ID and customer number. Here any
        ' negative KundenID, not only -1, shows LangArr(444).
        If MyPdfDocument.pdfPages.Count > 1 Then
            Dim kid As String
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
                kid = LangArr(444)
            Else
                kid = MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString
            End If
            For iPage As Integer = 2 To MyPdfDocument.pdfPages.Count
                MyPage = MyPdfDocument.pdfPages.Item(iPage - 1)
                MyPage.addText("Muster Sport GmbH & Co., " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & kid, 175, 800, predefinedFont.Helvetica, 10)
            Next
        End If

        ' The file name depends only on the order ID, so writing the same order again targets the
        ' same path in PDFFolder.
        GeneratedPDFFile = PDFFolder & "\" & "Auftrag_" & AuftragsID.ToString & ".pdf"
        MyPdfDocument.createPDF(GeneratedPDFFile)

    End Sub

End Class
