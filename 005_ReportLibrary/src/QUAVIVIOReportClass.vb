' Builds an order confirmation as a PDF of 842 by 595 point pages from a dataset that holds one
' order row in table Auftraege and its position rows in Auftragspositionen. MakePDF writes every
' position as a block with per-size quantities grouped by price and a discounted position total.
' It then writes the order totals, an optional order discount and tax line, two signature boxes,
' and optional per-position pictures. A final pass adds page numbers and footers, saves the file
' and appends a terms PDF when one exists. The running vertical cursor j decreases down the page;
' whenever it falls below a threshold, a new page is added and CreateHeader(False) draws the short
' follow-up header.
Imports System.Drawing
Imports UniReport.PDF
Imports UniReport.PDF.SplitMerge
Imports System.IO
Public Class QUAVIVIOReportClass : Inherits ReportBaseClass
    Private printBitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX As Int32
    Private oldY As Int32
    ''' <summary>
    ''' Holds the hex signature text while MakePDF decodes it: every four characters form one point,
    ''' two hex digits for X and two for Y.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short
    ''' <summary>
    ''' Graphics over the signature bitmap; MakePDF creates and disposes it separately for each of
    ''' the two signature boxes.
    ''' </summary>
    Dim gphDraw As Graphics

    Private strAuftragID As String
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private strPrintName As String

    Private currVertreterID As String

    Private PrinterOffset As Integer = 50
    ''' <summary>
    ''' Dark blue pen of width 4 used for every signature stroke; the width matches the factor 4 by
    ''' which stroke coordinates are scaled.
    ''' </summary>
    Dim szinToll As New Pen(Color.DarkBlue, 4)
    Private printGraphics As Graphics

    Public Sub New()
        MyBase.New()
    End Sub
    Private Lang As String
    Private iPageCounter As Integer = 1
    Dim KundeSentBody As String = ""

    ''' <summary>
    ''' All content comes from MyDS: row 0 of Auftraege is the order and each row of
    ''' Auftragspositionen is one position; AuftragsID is only used to name the output file, whose
    ''' path is left in GeneratedPDFFile. Columns are read without null checks, so a missing or
    ''' non-numeric value in most of them throws out of the method.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As ReportLibrary.DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim intLetzterTag As Integer
        Dim ImageFileName As String
        Dim i As Integer

        Dim KundengruppeTextName As String
        Dim KundengruppeTextFileTMP As String
        Dim KundengruppeTextFile As String
        Dim KundengruppeTextFileTMP_JPG As String
        Dim KundengruppeTextFile_JPG As String

        Dim itemCount As Integer = 0
        Dim myXPos As Integer

        Dim Sig As String, colorName As String
        Dim mySize2 As Integer, colorValue As Decimal
        Dim myDesignName As String

        Dim pdfDoc As New pdfDocument("CONVERSE .pdf layout", "SOLROLIO GmbH.")

        ' The first page gets the full header with column titles, whose rule at y 505 sits just
        ' above the first position line at 485.
        Dim pdfPage As pdfPage = pdfDoc.addPage(842, 595)

        CreateHeader(MyDS, pdfPage, True)

        ' An empty currency code becomes EUR. baseWaehrung keeps the code for the totals line,
        ' while currWaehrung is turned into a symbol for EUR and USD only; for example " usd "
        ' gives baseWaehrung "USD" and currWaehrung "$", and any other code is printed as it is.
        Dim currWaehrung As String = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString
        If currWaehrung.Trim = "" Then currWaehrung = "EUR"
        currWaehrung = UCase(currWaehrung.Trim)
        Dim baseWaehrung As String = currWaehrung
        If currWaehrung = "EUR" Then
            currWaehrung = "€"
        End If
        If currWaehrung = "USD" Then currWaehrung = "$"

        Dim tempSTChar As String
        Dim tempENDChar As String

        ' j is the y baseline of the current position; y grows upward, so each printed line moves
        ' down by lowering j.
        Dim j As Integer = 485
        ' itemTotal counts pieces, and assortment positions are multiplied by their assortment
        ' count. total sums the unrounded discounted values and totalMoney the same values
        ' rounded. calcMoney sums the rounded position totals as printed and becomes the grand
        ' total.
        Dim itemTotal As Integer = 0
        Dim total As Decimal = 0
        Dim changeValue As Decimal = 0
        Dim totalMoney As Decimal = 0
        Dim calcMoney As Decimal = 0
        Dim Gruppe As String
        Dim [ME] As String
        Dim PR As String
        Dim temp3 As String
        Dim Z As String
        Dim PR2 As Decimal
        Dim GesamtpreisDecimal As Decimal
        Dim originalPreis As Decimal
        Dim reducePreis As Decimal
        Dim reducePreis2 As Decimal
        Dim mengX As Integer
        Dim reMengDezimal As Decimal
        Dim isPriceChanged As Boolean

        Dim rabatt1Value As Decimal
        Dim rabatt2Value As Decimal
        Dim rabatt3Value As Decimal
        Dim rabatt4Value As Decimal
        Dim rabatt5Value As Decimal
        Dim GesamtRabattValue As Decimal
        Dim GesamtGroesseStr As String
        Dim Gesamtgroesse As Integer
        Dim sortimentStr As String
        Dim AnzahlSortimente As Integer

        For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            ' Page break before a position once fewer than 170 points remain above the footer
            ' area; the position then starts at 485 again.
            If (j < 170) Then
                pdfPage = pdfDoc.addPage(842, 595)
                CreateHeader(MyDS, pdfPage, False)
                j = 485
                itemCount += 1
            End If
            ' Every per-position value is reset here so nothing from the previous position leaks
            ' into this one.
            Gruppe = String.Empty
            [ME] = String.Empty
            PR = String.Empty
            temp3 = String.Empty
            Z = String.Empty

            PR2 = 0.0
            originalPreis = 0.0
            reducePreis2 = 0.0
            colorValue = 0
            myXPos = 60
            mengX = 0
            GesamtpreisDecimal = 0.0
            reducePreis = 0.0
            mySize2 = 0
            reMengDezimal = 0.0
            isPriceChanged = False

            rabatt1Value = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt1Value"))
            rabatt2Value = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt2Value"))
            rabatt3Value = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt3Value"))
            rabatt4Value = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt4Value"))
            rabatt5Value = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt5Value"))
            ' The five position discounts are added as percentages, not compounded: 10 and 5 give
            ' 15 percent off, not 14.5.
            GesamtRabattValue = rabatt1Value + rabatt2Value + rabatt3Value + rabatt4Value + rabatt5Value
            sortimentStr = MyDS.Tables("Auftragspositionen").Rows(i).Item("Sortiment")
            ' Val yields 0 for text that does not start with a number, so a missing assortment
            ' count becomes 0.
            AnzahlSortimente = Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("AnzahlSortimente"))

            pdfPage.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe").ToString, 50, j, , 8)
            myDesignName = MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1").ToString
            ' Long names are cut to 20 characters plus an ellipsis to stay inside their column;
            ' colours are cut the same way at 17.
            If myDesignName.Length > 20 Then
                myDesignName = Left(myDesignName, 20) & "..."
            End If
            pdfPage.AddText(myDesignName, 120, j, , 8)
            colorName = MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbe").ToString
            If colorName.Length > 17 Then
                colorName = Left(colorName, 17) & "..."
            End If
            pdfPage.AddText(colorName, 235, j, , 8)


            ' For order type 2, a start day of 14 or earlier is shown as a month range built from
            ' month names LangArr(1062) to LangArr(1073), indexed by Month - 1. Because day + 14
            ' is at most 28, both ends always fall in the same month, for example the 10th gives
            ' the 24th. A later start day, and every other order type, shows the plain date.
            If (MyDS.Tables("Auftraege").Rows(0)("AuftragsartID") = 2) Then
                Dim startDate As Date = System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i)("LfzAb"))

                intLetzterTag = startDate.Day
                ' stopDate is 14 days after startDate. For example, a start on the 3rd gives a stop
                ' on the 17th of the same month.
                Dim stopDate As Date = startDate.AddDays(14)

                tempSTChar = " "
                tempENDChar = " "
                If (startDate.Day <= 14) Then

                    Select Case startDate.Month - 1
                        Case 0
                            tempSTChar = LangArr(1062)

                        Case 1
                            tempSTChar = LangArr(1063)

                        Case 2
                            tempSTChar = LangArr(1064)

                        Case 3
                            tempSTChar = LangArr(1065)

                        Case 4
                            tempSTChar = LangArr(1066)

                        Case 5
                            tempSTChar = LangArr(1067)

                        Case 6
                            tempSTChar = LangArr(1068)

                        Case 7
                            tempSTChar = LangArr(1069)

                        Case 8
                            tempSTChar = LangArr(1070)

                        Case 9
                            tempSTChar = LangArr(1071)

                        Case 10
                            tempSTChar = LangArr(1072)

                        Case 11
                            tempSTChar = LangArr(1073)

                    End Select

                    Select Case stopDate.Month - 1
                        Case 0
                            tempENDChar = LangArr(1062)

                        Case 1
                            tempENDChar = LangArr(1063)

                        Case 2
                            tempENDChar = LangArr(1064)

                        Case 3
                            tempENDChar = LangArr(1065)

                        Case 4
                            tempENDChar = LangArr(1066)

                        Case 5
                            tempENDChar = LangArr(1067)

                        Case 6
                            tempENDChar = LangArr(1068)

                        Case 7
                            tempENDChar = LangArr(1069)

                        Case 8
                            tempENDChar = LangArr(1070)

                        Case 9
                            tempENDChar = LangArr(1071)

                        Case 10
                            tempENDChar = LangArr(1072)

                        Case 11
                            tempENDChar = LangArr(1073)

                    End Select

                    pdfPage.AddText(tempSTChar & " " & startDate.Year & " - " & tempENDChar & " " & stopDate.Year, 310, j, , 8)
                Else
                    pdfPage.AddText(GetGermanDate(System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i)("LfzAb"))), 310, j, , 8)
                End If
            Else
                pdfPage.AddText(GetGermanDate(System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i)("LfzAb"))), 310, j, , 8)
            End If

            If MyDS.Tables("Auftragspositionen").Rows(i).Item("Sortiment") <> "" Then
                ' The assortment label goes into the quantity column, right-aligned at x 390.
                pdfPage.AddParagraph(LangArr(354) & ": " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Sortiment"), 390, j, , 8, , , 1)
            End If

            ' pdfY2 is the line for per-size quantities and block totals, 20 below the position
            ' line; size names go 12 below it.
            Dim pdfY2 As Integer = j - 20

            Dim temp4 As String
            ' Finds the price of the first size slot with a non-zero quantity, because Format with
            ' "#" turns 0 into an empty string. Column names are padded to two digits: ME01..ME19
            ' and PR01..PR19.
            For p As Integer = 1 To 19
                If p < 10 Then
                    PR = "PR0" & p
                    [ME] = "ME0" & p
                Else
                    PR = "PR" & p
                    [ME] = "ME" & p
                End If
                Z = MyDS.Tables("Auftragspositionen").Rows(i).Item([ME])
                If Format((Val(Z)), "#") <> "" Then
                    originalPreis = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item(PR))
                    Exit For
                End If
            Next

            ' Walks all 19 size slots. Each slot with a non-empty size name gets a 20 point column
            ' starting at x 60; a slot with an empty size name is skipped entirely, together with
            ' its quantity and price. Quantities are collected into blocks of equal price.
            For g As Integer = 1 To 19
                If g < 10 Then
                    Gruppe = "GR0" & g
                    [ME] = "ME0" & g
                    PR = "PR0" & g
                Else
                    Gruppe = "GR" & g
                    [ME] = "ME" & g
                    PR = "PR" & g
                End If

                temp3 = MyDS.Tables("Auftragspositionen").Rows(i).Item(Gruppe).ToString.Trim
                Z = MyDS.Tables("Auftragspositionen").Rows(i).Item([ME])
                PR2 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item(PR))
                reducePreis2 = originalPreis - ((originalPreis * GesamtRabattValue) / 100)
                reducePreis = GesamtpreisDecimal - ((GesamtpreisDecimal * GesamtRabattValue) / 100)

                If temp3 <> "" Then

                    pdfPage.AddText(temp3, myXPos, j - 12, , 6, 14)

                    ' A quantity at the current block price is printed on the current quantity
                    ' line; at another price it is printed only after the block is closed and a
                    ' new line started. A zero quantity formats to nothing.
                    If originalPreis = PR2 Then
                        pdfPage.AddText(Format(Val(Z), "#"), myXPos, pdfY2, , 6, 14)
                    End If
                    ' Only slots with a positive quantity count toward the sums.
                    If Z > 0 Then
                        If originalPreis <> PR2 Then

                            pdfPage.AddParagraph(Format(mengX, "#"), 400, pdfY2, , 8, , , 1, 14)
                            pdfPage.AddParagraph((originalPreis).ToString("#,##0.00"), 450, pdfY2, , 8, , , 1, 14)
                            pdfPage.AddParagraph(GesamtpreisDecimal.ToString("#,##0.00") & " " & currWaehrung, 500, pdfY2, , 8, , , 1)

                            originalPreis = PR2
                            GesamtpreisDecimal = 0
                            mengX = 0
                            pdfY2 -= 12
                            pdfPage.AddText(Format(Val(Z), "#"), myXPos, pdfY2, , 6, 14)
                            isPriceChanged = True
                        End If
                        GesamtpreisDecimal += PR2 * Val(Z)
                        mengX += Val(Z)
                        ' For an assortment the slot quantities describe one assortment, so pieces
                        ' and value are multiplied by AnzahlSortimente. For example, 2 pieces at
                        ' 10.00 with 10 percent discount and 3 assortments give changeValue (20 -
                        ' 2) * 3 = 54 and add 6 to itemTotal.
                        If Not sortimentStr.Equals("") Then
                            itemTotal += (Val(Z) * AnzahlSortimente)
                            changeValue = ((PR2 * Val(Z)) - ((PR2 * Val(Z)) * GesamtRabattValue / 100)) * AnzahlSortimente
                        Else
                            itemTotal += Val(Z)
                            changeValue = (PR2 * Val(Z)) - ((PR2 * Val(Z)) * GesamtRabattValue / 100)
                        End If
                        total += changeValue
                        ' The value is rounded to two decimals by formatting it and parsing it
                        ' back in the current culture before it is added to totalMoney.
                        temp4 = changeValue.ToString("#,##0.00")
                        totalMoney += System.Convert.ToDecimal(temp4)
                        mySize2 += Val(Z)
                        reMengDezimal += (PR2 * Val(Z))

                    End If

                    ' Only named slots advance the column position, so the size columns stay
                    ' contiguous.
                    myXPos += 20
                End If

            Next
            ' The loop prints only the price blocks it closes, so the last block is still open
            ' here and is printed in every case.
            If isPriceChanged = False Or (isPriceChanged = True And mengX > 0) Then ' erster Fall: kein Preiswechsel 2: es gab gleich von anfang an nur 1 preis 3 es gab mehr als 1 also gerade vorher was geaendert
                ' The printed total quantity comes from the row's TotalCount column, not from the
                ' slot quantities summed above; a count of 0 prints as empty.
                GesamtGroesseStr = Format(CDbl(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))), "#")
                Gesamtgroesse = Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
                Dim ZusatzMenge As String = " " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Einheit")
                Dim ZusatzMengeneinheit As String = "pcs"
                If Trim(ZusatzMenge) <> "" Then
                    ZusatzMengeneinheit = Trim(ZusatzMenge)
                End If
                reducePreis2 = originalPreis - ((originalPreis * GesamtRabattValue) / 100)
                ' With an assortment, the last block's discounted sum is multiplied by the
                ' assortment count and the quantity gets a breakdown: TotalCount 12 with 3
                ' assortments prints "12 (3x4)". A count of 0 or below takes the padded form with
                ' the unit from Einheit appended.
                If Gesamtgroesse > 0 And Not sortimentStr.Equals("") Then
                    reducePreis = (GesamtpreisDecimal - ((GesamtpreisDecimal * GesamtRabattValue) / 100)) * AnzahlSortimente
                    If AnzahlSortimente = 1 Or AnzahlSortimente > 1 Then
                        GesamtGroesseStr = GesamtGroesseStr & " (" & AnzahlSortimente.ToString & "x" & CDbl(Gesamtgroesse / AnzahlSortimente).ToString & ")"
                        pdfPage.AddParagraph(GesamtGroesseStr, 390, pdfY2, 2, 8, , , 1, 14)
                    Else
                        ' keine Sortimente
                        GesamtGroesseStr = "        " & GesamtGroesseStr & ZusatzMenge
                        pdfPage.AddParagraph(GesamtGroesseStr, 390, pdfY2, 2, 8, , , 1, 14)
                    End If
                Else
                    reducePreis = GesamtpreisDecimal - ((GesamtpreisDecimal * GesamtRabattValue) / 100)
                    pdfPage.AddParagraph(GesamtGroesseStr, 390, pdfY2, 2, 8, , , 1, 14)
                End If


                pdfPage.AddParagraph((originalPreis).ToString("#,##0.00"), 450, pdfY2, 2, 8, , , 1, 14)
                pdfPage.AddParagraph(reducePreis.ToString("#,##0.00") & " " & currWaehrung, 505, pdfY2, 2, 8, , , 1)
            End If
            ' The position total is added to calcMoney as it would be printed, rounded to two
            ' decimals.
            Dim temp5 As String = reducePreis.ToString("#,##0.00")
            calcMoney += System.Convert.ToDecimal(temp5)

            If (MyDS.Tables("Auftragspositionen").Rows(i).Item("VK01") > 0) Or (GesamtRabattValue <> 0) Then
                If Not (MyDS.Tables("Auftragspositionen").Rows(i).Item("VK01") = 0) Then
                    pdfPage.AddParagraph(LangArr(421) & " " & (System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item("VK01"))).ToString("#,##0.00"), 450, pdfY2 - 15, , 8, , , 1, 14)
                End If
                If GesamtRabattValue <> 0 Then
                    pdfPage.AddText(GesamtRabattValue & " % " & LangArr(333), 50, pdfY2 - 15, 2, 8, 14)
                End If
                pdfY2 -= 15
            End If

            ' Customer article, article remark and position remark are joined into one line, each
            ' of the first two labelled. With such a line the separator and the next position move
            ' 7 points further down than without it.
            If (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))) > 0) Then
                Dim strArtikelbemerkung As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then strArtikelbemerkung = strArtikelbemerkung & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel")) & "   "
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))) > 0 Then strArtikelbemerkung = strArtikelbemerkung & LangArr(148) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung")) & "   "
                strArtikelbemerkung = strArtikelbemerkung + MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung")
                pdfPage.AddText(strArtikelbemerkung, 50, pdfY2 - 15, 2, 8, 3)
                pdfPage.DrawLine(50, pdfY2 - 21, 580, pdfY2 - 21, , 1)
                j = pdfY2 - 47
            Else
                pdfPage.DrawLine(50, pdfY2 - 15, 580, pdfY2 - 15)
                j = pdfY2 - 40
            End If

            ' Page break after a position; follow-up pages continue at 780 because their header is
            ' only one line at y 800.
            If (j < 170) Then
                pdfPage = pdfDoc.addPage(842, 595)
                CreateHeader(MyDS, pdfPage, False)
                j = 780
                itemCount += 1
            End If
        Next

        ' Totals line: label, currency code, piece count and the sum of the printed position
        ' totals.
        pdfPage.DrawLine(50, j + 15, 580, j + 15)
        pdfPage.AddText(LangArr(1004), 50, j, 2, 10)
        pdfPage.AddText(baseWaehrung, 280, j, 2, 10)
        pdfPage.AddParagraph(Format(itemTotal, "#"), 390, j, 2, 10, , , 1, 14)
        pdfPage.AddParagraph((calcMoney).ToString("#,##0.00") & " " & currWaehrung, 505, j, 2, 10, , , 1)

        ' change total 
        Dim rabattPercent As Decimal = 0.0
        Dim rabattValue As Decimal = 0.0
        Dim totalWithoutRabatt As Decimal = 0.0

        ' The order discount is a percentage applied to the unrounded total, but the remaining
        ' amount is taken from calcMoney: with total and calcMoney at 200.00 and Rabatt 5, the
        ' discount line shows 10.00 and totalWithoutRabatt becomes 190.00.
        If System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then

            j -= 18
            rabattPercent = System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"))
            rabattValue = total * (rabattPercent / 100)
            pdfPage.AddText(LangArr(473) & " " & rabattPercent.ToString("#,##0.00") & " %", 50, j, , 10)
            pdfPage.AddParagraph((rabattValue).ToString("#,##0.00") & " " & currWaehrung, 500, j, , 10, , , 1)
            totalWithoutRabatt = calcMoney - rabattValue
        End If

        Dim MwStPercent As Decimal = 0.0
        Dim MwstValue As Decimal = 0.0

        ' KundeZahlungsbedingung2 is read as a percentage. It is applied to the amount after
        ' discount when a discount was printed, otherwise to total, and then subtracted. If the
        ' value cannot be converted, the empty Catch drops the whole line.
        Try
            If (System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung2")) > 0) Then
                j -= 18
                MwStPercent = System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung2"))
                If rabattValue <> 0 Then
                    MwstValue = totalWithoutRabatt * (MwStPercent / 100)
                    totalWithoutRabatt = totalWithoutRabatt - MwstValue
                Else
                    MwstValue = total * (MwStPercent / 100)
                    totalWithoutRabatt = total - MwstValue
                End If
                pdfPage.AddText(LangArr(1006) & " " & MwStPercent.ToString("#,##0.00") & " %", 50, j, , 10)
                pdfPage.AddParagraph((MwstValue).ToString("#,##0.00") & " " & currWaehrung, 500, j, , 10, , , 1)
            End If
        Catch ex2 As Exception
        End Try


        ' The final amount line appears only when a discount or tax line was printed above it.
        If rabattValue <> 0 Or MwstValue <> 0 Then
            j -= 18
            pdfPage.AddText(LangArr(422), 50, j, 2, 10)
            pdfPage.AddParagraph((totalWithoutRabatt).ToString("#,##0.00") & " " & currWaehrung, 500, j, 2, 10, , , 1)
        End If

        ' Leaves 50 points under the totals; with less than 200 left, the remarks continue at 780
        ' on a new page, to which this step adds no header.
        j -= 50
        If (j < 200) Then
            j = 780
            pdfPage = pdfDoc.addPage(842, 595)
            itemCount += 1
        End If

        ' Order remark and the second order text, one under the other, below the totals.
        pdfPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 50, j - 12, 2, 10, 3)
        pdfPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText02"), 50, j - 24, 2, 10, 3)

        pdfPage.AddText(LangArr(417), 400, j - 80, , 10)

        ' White 800 by 368 bitmap into which the signature strokes are drawn before it is placed
        ' on the page.
        Dim sign As Bitmap = New Bitmap(800, 368)

        gphDraw = Graphics.FromImage(sign)
        Try
        ' A missing Signatur column or a value that cannot be turned into a string leaves Sig
        ' empty, so no signature image is added.
        Try
            Sig = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            Sig = ""
        End Try

        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
        parseString(gphDraw, 0, -(32), _
            total.ToString & " eur " & total.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        If Sig <> "" Then
            SigData = Sig
            If SigData.Length > 0 Then
                Dim pos As Short = 0
                Dim XX1 As Short = 0
                Dim YY1 As Short = 0
                Dim XX2 As Short = 0
                Dim YY2 As Short = 0

                Dim C1 As String, C2 As String

                ' The first point is read before the loop, so the loop's first step draws from
                ' that point to itself. A Y above 127 marks a pen lift: the point becomes the
                ' start of a new stroke at Y - 128 without drawing. For example "0A14" draws to
                ' (10, 20), scaled by 4 to (40, 80), and "1E94" moves to (30, 20). The length must
                ' be a multiple of four, or Substring throws.
                XX1 = Short.Parse(SigData.Substring(pos, 2), Globalization.NumberStyles.AllowHexSpecifier)
                YY1 = Short.Parse(SigData.Substring(pos + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                While pos < Sig.Length

                    C1 = SigData.Substring(pos, 2)
                    C2 = SigData.Substring(pos + 2, 2)

                    XX2 = Short.Parse(C1, Globalization.NumberStyles.AllowHexSpecifier)
                    YY2 = Short.Parse(C2, Globalization.NumberStyles.AllowHexSpecifier)

                    If (YY2 > 127) Then
                        XX1 = XX2
                        YY1 = CShort(YY2 - 128)
                    Else
                        gphDraw.DrawLine(szinToll, XX1 * 4, YY1 * 4, XX2 * 4, YY2 * 4)
                        XX1 = XX2
                        YY1 = YY2
                    End If

                    pos += 4
                End While
                ' Lowers the bitmap resolution by the same factor 4 used to scale the coordinates.
                If sign.HorizontalResolution > 0 Then sign.SetResolution((sign.HorizontalResolution / 4), (sign.VerticalResolution / 4))

                pdfPage.addImage(sign, 400, j - 70, 46, 100)
            End If
        End If

        Finally
        sign.Dispose()
        gphDraw.Dispose()
        End Try

        ' Signature line under the first box, then 75 points down to the second box, with a page
        ' break that does get a header.
        pdfPage.DrawLine(400, j - 60, 570, j - 60, , 1)
        j -= 75
        If (j < 200) Then
            j = 780
            pdfPage = pdfDoc.addPage(842, 595)
            CreateHeader(MyDS, pdfPage, False)
            itemCount += 1
        End If
        pdfPage.AddText(LangArr(1007), 400, j - 75, , 10)

        ' A new bitmap and graphics are needed because the first pair was disposed above.
        sign = New Bitmap(800, 368)

        gphDraw = Graphics.FromImage(sign)

        Sig = ""

        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        parseString(gphDraw, 0, -(32), _
            total.ToString & " eur " & total.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        If Sig <> "" Then
            SigData = Sig

            If SigData.Length > 0 Then
                Dim pos As Short = 0
                Dim XX1 As Short = 0
                Dim YY1 As Short = 0
                Dim XX2 As Short = 0
                Dim YY2 As Short = 0

                Dim C1 As String, C2 As String

                XX1 = Short.Parse(SigData.Substring(pos, 2), Globalization.NumberStyles.AllowHexSpecifier)
                YY1 = Short.Parse(SigData.Substring(pos + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                While pos < Sig.Length

                    C1 = SigData.Substring(pos, 2)
                    C2 = SigData.Substring(pos + 2, 2)

                    XX2 = Short.Parse(C1, Globalization.NumberStyles.AllowHexSpecifier)
                    YY2 = Short.Parse(C2, Globalization.NumberStyles.AllowHexSpecifier)

                    If (YY2 > 127) Then
                        XX1 = XX2
                        YY1 = CShort(YY2 - 128)
                    Else
                        gphDraw.DrawLine(szinToll, XX1 * 4, YY1 * 4, XX2 * 4, YY2 * 4)
                        XX1 = XX2
                        YY1 = YY2
                    End If

                    pos += 4
                End While
                If sign.HorizontalResolution > 0 Then sign.SetResolution((sign.HorizontalResolution / 4), (sign.VerticalResolution / 4))

                pdfPage.addImage(sign, 400, j - 70, 46, 100)
            End If

        End If

        sign.Dispose()

        gphDraw.Dispose()
        ' Signature line under the second box.
        pdfPage.DrawLine(400, j - 60, 570, j - 60, , 1)
        'Zeichnungen einfügen
        If (MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").Equals("Ja")) Then
            'neue Page für Zeichnung
            pdfPage = pdfDoc.addPage(842, 595)
            CreateHeader(MyDS, pdfPage, False)
            itemCount += 1
            j = 750
            ' Pictures section when AuftragsText01 equals "Ja": one row per position with its
            ' group text and the picture named by Bild plus ".jpg". The picture is looked up first
            ' in the IMAGES subfolder and then in ImageFolder itself; when it is missing,
            ' LangArr(1008) is printed instead. Each row takes 75 points, with a new page below
            ' 200.
            For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
                If (j < 200) Then
                    j = 750
                    pdfPage = pdfDoc.addPage(842, 595)
                    CreateHeader(MyDS, pdfPage, False)
                    itemCount += 1
                End If
                ImageFileName = ImageFolder & "IMAGES\" & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild").ToString.Trim & ".jpg"
                If Not File.Exists(ImageFileName) Then
                    ImageFileName = ImageFolder & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild").ToString.Trim & ".jpg"
                End If
                j -= 50
                pdfPage.AddText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe"), 50, j, 2, 10)
                If File.Exists(ImageFileName) Then
                    ' Image.FromFile keeps the file locked until disposed, so the picture is
                    ' copied into a new Bitmap and the source is disposed right away.
                    Dim SrcImg As System.Drawing.Image = System.Drawing.Image.FromFile(ImageFileName)
                    Dim LogoImg As Bitmap = New Bitmap(SrcImg)
                    SrcImg.Dispose()
                    pdfPage.addImage(LogoImg, 200, j, 50, 70)
                    LogoImg.Dispose()
                Else
                    pdfPage.AddText(LangArr(1008), 200, j, 2, 10, 3)
                End If
                j -= 25
            Next
        End If
        ' Page numbers and footers are added only after every page exists, so the total count is
        ' known; for example the second of three pages gets LangArr(438) 2 LangArr(439) 3.
        For page As Integer = 1 To pdfDoc.pdfPages.Count
            pdfPage = pdfDoc.pdfPages(page - 1)
            pdfPage.addParagraph(LangArr(438) & " " & page & " " & LangArr(439) & " " & pdfDoc.pdfPages.Count.ToString, 0, 95, 2, 8, 595, , 2)
            CreateFooter(MyDS, pdfPage)
        Next

        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"

        pdfDoc.createPDF(GeneratedPDFFile)


        ' The terms file name is "agb" plus the lowercased language entry 1111 plus ".pdf", looked
        ' for in ImageFolder and in its IMAGES subfolder; where only a ".pdf.jpg" copy exists, it
        ' is copied to the ".pdf" name first.
        KundengruppeTextName = CStr(LangArr(1111)).ToLower
        KundengruppeTextFileTMP = ImageFolder & "\" & "agb" & CStr(LangArr(1111)).ToLower & ".pdf"
        KundengruppeTextFile = ImageFolder & "\IMAGES\" & "agb" & CStr(LangArr(1111)).ToLower & ".pdf"
        KundengruppeTextFileTMP_JPG = ImageFolder & "\" & "agb" & CStr(LangArr(1111)).ToLower & ".pdf" & ".jpg"
        KundengruppeTextFile_JPG = ImageFolder & "\IMAGES\" & "agb" & CStr(LangArr(1111)).ToLower & ".pdf" & ".jpg"

        If Not File.Exists(KundengruppeTextFileTMP) Then
            If File.Exists(KundengruppeTextFileTMP_JPG) Then
                File.Copy(KundengruppeTextFileTMP_JPG, KundengruppeTextFileTMP)
            End If
        End If

        If Not File.Exists(KundengruppeTextFile) Then
            If File.Exists(KundengruppeTextFile_JPG) Then
                File.Copy(KundengruppeTextFile_JPG, KundengruppeTextFile)
            End If
        End If

        ' Zum original Anschreiben die Datei 'KundengruppeTextFile' anhängen
        If File.Exists(KundengruppeTextFileTMP) Then
            ' The order PDF comes first and the terms second; the merge writes to a _tmp file,
            ' then the original is deleted and the _tmp file renamed, so GeneratedPDFFile names
            ' the merged result. The copy in ImageFolder wins over the one in IMAGES.
            Dim merger4 As New pdfMergerHelper
            Dim filesToMerge4 As New ArrayList
            filesToMerge4.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            filesToMerge4.Add(KundengruppeTextFileTMP)


            merger4.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp" & ".pdf", filesToMerge4)
            File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp" & ".pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
        ElseIf File.Exists(KundengruppeTextFile) Then
            Dim merger4 As New pdfMergerHelper
            Dim filesToMerge4 As New ArrayList
            filesToMerge4.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            filesToMerge4.Add(KundengruppeTextFile)


            merger4.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp" & ".pdf", filesToMerge4)
            File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp" & ".pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
        End If


    End Sub
    ''' <summary>
    ''' With NeedArtikelHeader True it draws the full first-page header: logo, sender, title,
    ''' customer and billing address, delivery address, order data and the column titles at 510 with
    ''' their rule at 505, where MakePDF's first position line at 485 relies on it. Otherwise it
    ''' draws one line at y 800 with order number and customer number.
    ''' </summary>
    Public Sub CreateHeader(ByVal MyDS As ReportLibrary.DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal NeedArtikelHeader As Boolean)
        Dim tmpKundenID As Integer

        Dim imageFileName As String
        Dim KID As String

        If NeedArtikelHeader = True Then
            ' Falls back to a second logo file; when neither exists the header has no logo.
            imageFileName = ImageFolder & "\CONVERSE.jpg"
            If Not File.Exists(imageFileName) Then imageFileName = ImageFolder & "\SOLROLIO.jpg"
            If File.Exists(imageFileName) Then
                uniRepDOCPage.addImage(imageFileName, 220, 720, 100, 150)
            End If

            uniRepDOCPage.AddText("Beispiel Vertrieb GmbH, Musterstraße 1, 12345 Musterstadt", 50, 690, , 10)
            uniRepDOCPage.DrawLine(50, 687, 333, 687)
            uniRepDOCPage.AddText(LangArr(1000), 50, 658, 2, 14)

            uniRepDOCPage.AddText(LangArr(196), 50, 630, 2, 10)
            tmpKundenID = MyDS.Tables("Auftraege").Rows(0).Item("KundenID")
            ' KundenID -1 prints the placeholder LangArr(444); any lower value is printed without
            ' its sign, so -1234 shows as 1234.
            If tmpKundenID = -1 Then
                uniRepDOCPage.AddText(LangArr(444), 100, 630, 2, 10)
            ElseIf tmpKundenID < -1 Then
                uniRepDOCPage.AddText((tmpKundenID * -1), 100, 630, 2, 10)
            Else
                uniRepDOCPage.AddText(tmpKundenID.ToString, 100, 630, 2, 10)
            End If
            uniRepDOCPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName1").ToString, 50, 618, 2, 10)
            uniRepDOCPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName2").ToString, 50, 606, 2, 10)
            uniRepDOCPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungStrasse").ToString, 50, 594, 2, 10)
            uniRepDOCPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungPLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("RechnungOrt").ToString, 50, 582, 2, 10)
            uniRepDOCPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungLand").ToString, 50, 570, 2, 10)

            ' The whole delivery address is joined into one line at y 530.
            uniRepDOCPage.AddText(LangArr(471) & ": " & MyDS.Tables("Auftraege").Rows(0).Item("LieferName1") & ", " & MyDS.Tables("Auftraege").Rows(0).Item("LieferName2") & "," _
                                  & MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse") & ", " & MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt") & ", " & MyDS.Tables("Auftraege").Rows(0).Item("Lieferland"), 50, 530, , 10)

            uniRepDOCPage.AddText(LangArr(1001), 360, 630, 2, 10)
            uniRepDOCPage.AddText(GetGermanDate(System.Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))), 460, 630, , 10)
            uniRepDOCPage.AddText(LangArr(215), 360, 618, 2, 10)
            uniRepDOCPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString, 460, 618, , 10)
            uniRepDOCPage.AddText(LangArr(1002), 360, 594, 2, 10)
            uniRepDOCPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, 460, 594, , 10)
            uniRepDOCPage.AddText(LangArr(324), 360, 582, 2, 10)
            uniRepDOCPage.AddText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 460, 582, , 10)

            uniRepDOCPage.AddText(LangArr(1005), 360, 540, 2, 10)

            uniRepDOCPage.AddText(LangArr(346), 50, 510, 2, 8) 'Gruppe
            uniRepDOCPage.AddText(LangArr(105), 120, 510, 2, 8) 'bezeichnung
            uniRepDOCPage.AddText(LangArr(446), 235, 510, 2, 8) 'farbe
            uniRepDOCPage.AddText(LangArr(1003), 310, 510, 2, 8) ' von bis
            uniRepDOCPage.AddText("", 360, 522, 2, 8)
            uniRepDOCPage.AddParagraph(LangArr(113), 390, 510, 2, 8, , , 1)
            uniRepDOCPage.AddParagraph(LangArr(149), 450, 510, 2, 8, , , 1)
            uniRepDOCPage.AddParagraph(LangArr(422), 510, 510, 2, 8, , , 1)

            uniRepDOCPage.DrawLine(50, 505, 580, 505, , 2)
        Else
            ' Same customer number rule as the full header: -1 gives the placeholder, any other
            ' value is shown without its sign.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                KID = LangArr(444)
            Else
                tmpKundenID = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")))
                KID = tmpKundenID.ToString
            End If
            uniRepDOCPage.AddText("Beispiel Vertrieb GmbH, " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & KID, 160, 800, , 10)

        End If
    End Sub
    ''' <summary>
    ''' Writes ten text lines from GetCurrentText(1) to GetCurrentText(10) in two columns of five,
    ''' at x 50 and 230 and y 80 down to 40, below the page number at y 95; MakePDF calls it once
    ''' per page in its final pass.
    ''' </summary>
    Public Sub CreateFooter(ByVal MyDS As ReportLibrary.DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)
        uniRepDOCPage.AddText(GetCurrentText(1), 50, 80, , 6)
        uniRepDOCPage.AddText(GetCurrentText(2), 50, 70, , 6)
        uniRepDOCPage.AddText(GetCurrentText(3), 50, 60, , 6)
        uniRepDOCPage.AddText(GetCurrentText(4), 50, 50, , 6)
        uniRepDOCPage.AddText(GetCurrentText(5), 50, 40, , 6)
        uniRepDOCPage.AddText(GetCurrentText(6), 230, 80, , 6)
        uniRepDOCPage.AddText(GetCurrentText(7), 230, 70, , 6)
        uniRepDOCPage.AddText(GetCurrentText(8), 230, 60, , 6)
        uniRepDOCPage.AddText(GetCurrentText(9), 230, 50, , 6)
        uniRepDOCPage.AddText(GetCurrentText(10), 230, 40, , 6)
    End Sub

End Class
