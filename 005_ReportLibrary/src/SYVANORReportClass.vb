' Builds a one-order confirmation PDF from a DataSetConfirmAuftraege and writes it to PDFFolder.
' MakePDF lays out every order position in turn, moving a shared Y cursor (AktualPosY) down the
' page and opening a new page when it nears the footer area. It also carries running quantity and
' price totals across all positions for the closing totals block. CreateHeader is called with True
' only for the first page, which gets the full customer and column header, and with False for
' later pages, which get a single title line. Page numbers and CreateFooter are stamped only after
' every page exists, so the total page count is known; a terms PDF is then appended if one is
' found.
Imports System
Imports System.io
Imports UniReport
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports UniReport.PDF.SplitMerge
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging


''' <summary>
''' Fills in the MakePDF hook of ReportBaseClass. In all layout code X grows to the right and Y
''' falls down the page: the short header sits at 800 and the footer between 40 and 80.
''' </summary>
Public Class SYVANORReportClass
    Inherits ReportBaseClass
    Private PrinterOffset As Integer = 50
    Private sigGraphics As Graphics
    Private sigBitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer
    Dim SigData As String
    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short
    Dim gphDraw As Graphics
    Dim strAuftragID As String
    Dim strBlankAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    Dim currVertreterID As String
    ''' <summary>
    ''' Dark blue pen, 4 units wide, used for every stroke of the plotted signature.
    ''' </summary>
    Dim szinToll As New System.Drawing.Pen(System.Drawing.Color.DarkBlue, 4)
    Dim Lang As String
    Dim iPageCounter As Integer = 1
    Dim KundeSentBody As String = ""

    ''' <summary>
    ''' Reads the single row of the Auftraege table for order data and every row of
    ''' Auftragspositionen for positions. Column values are used directly, so a DBNull in a column
    ''' that is cast or compared can throw.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)


        Dim pdfReport As pdfDocument = New pdfDocument("SYVANOR pdf layout", "SOLROLIO GmbH.")


        Dim uniRepDOCPage As pdfPage = pdfReport.addPage(842, 595)
        CreateHeader(MyDS, uniRepDOCPage, True)

        ' An empty currency defaults to EUR. The code is trimmed and uppercased, then EUR and
        ' USD are shown as symbols and any other code as is. WaehrungCode1 keeps the code for
        ' the totals line. A value of only spaces counts as empty, too.
        Dim WaehrungCode As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        If WaehrungCode.Trim() = "" Then WaehrungCode = "EUR"
        WaehrungCode = UCase(WaehrungCode.Trim)
        Dim WaehrungCode1 As String = WaehrungCode
        If WaehrungCode = "EUR" Then WaehrungCode = "€"
        If WaehrungCode = "USD" Then WaehrungCode = "$"

        ' Rows start at 485, just below the column header rule that CreateHeader draws at 505.
        Dim AktualPosY As Integer = 485
        Dim AktualPageNumber As Integer
        ' OsszDB and SumPrice accumulate across all positions and feed the totals line after the
        ' loop; OsszAr holds only the current size column's discounted value.
        Dim OsszDB As Integer = 0
        Dim SumPrice As Decimal = 0
        Dim OsszAr As Decimal = 0

        ' Each position takes at least two lines: descriptive text at AktualPosY and size names 12
        ' below, then quantities and price rows starting 20 below.
        For i As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

            If AktualPosY < 170 Then 'uj lap kell

                uniRepDOCPage = pdfReport.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                AktualPosY = 485
                AktualPageNumber += 1
            End If

            Dim AktPos As String = String.Empty
            Dim MengeID As String = String.Empty
            Dim AktualPrice As String = String.Empty
            Dim GrName As String = String.Empty
            Dim MengeText As String = String.Empty

            Dim EKPreis As Decimal = 0
            Dim ArPreis As Decimal = 0
            Dim GrPosX As Integer = 60
            Dim MenPosition As Integer = 0
            Dim Sum As Decimal = 0
            Dim OsszAkcio As Decimal = 0

            Dim SumCount As Integer = 0
            Dim SumAr As Decimal = 0
            Dim Rabatt1Itm As Decimal = 0
            Dim Rabatt2Itm As Decimal = 0
            Dim Rabatt3Itm As Decimal = 0
            Dim Rabatt4Itm As Decimal = 0
            Dim Rabatt5Itm As Decimal = 0
            Dim RabattSumItm As Decimal = 0
            Dim SortVal As Integer
            Dim tSortiment As String
            Dim tArtikelName As String
            Dim SortOK As Boolean = False

            Rabatt1Itm = MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt1Value")
            Rabatt2Itm = MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt2Value")
            Rabatt3Itm = MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt3Value")
            Rabatt4Itm = MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt4Value")
            Rabatt5Itm = MyDS.Tables("Auftragspositionen").Rows(i).Item("Rabatt5Value")
            ' The five item discounts are added, not compounded: 10 % and 5 % give 15 %, not 14.5
            ' %.
            RabattSumItm = Rabatt1Itm + Rabatt2Itm + Rabatt3Itm + Rabatt4Itm + Rabatt5Itm

            tSortiment = MyDS.Tables("Auftragspositionen").Rows(i).Item("Sortiment")


            ' SortVal multiplies quantities and prices when the position is an assortment; Val
            ' yields 0 for non-numeric text.
            SortVal = Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("AnzahlSortimente"))

            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe").ToString, 50, AktualPosY, predefinedFont.Helvetica, 8)

            tArtikelName = MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1").ToString
            ' Names longer than 30 characters are cut to 30 and end in "...".
            If tArtikelName.Length > 30 Then tArtikelName = Left(tArtikelName, 30) + "..."

            uniRepDOCPage.addText(tArtikelName, 120, AktualPosY, predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbe")), 270, AktualPosY, predefinedFont.Helvetica, 8)

            ' For order type 2 only the delivery month is shown, picked from twelve consecutive
            ' LangArr entries starting at 1050; other orders show the full date.
            If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID") = 2 Then
                Dim tmpDate As Date = CDate(GetGermanDate(CDate(MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb"))))
                Dim tmpNum As Integer = tmpDate.Month
                Dim tmpMonth As String = " "

                Select Case tmpNum
                    Case 1
                        tmpMonth = LangArr(1050)
                    Case 2
                        tmpMonth = LangArr(1051)
                    Case 3
                        tmpMonth = LangArr(1052)
                    Case 4
                        tmpMonth = LangArr(1053)
                    Case 5
                        tmpMonth = LangArr(1054)
                    Case 6
                        tmpMonth = LangArr(1055)
                    Case 7
                        tmpMonth = LangArr(1056)
                    Case 8
                        tmpMonth = LangArr(1057)
                    Case 9
                        tmpMonth = LangArr(1058)
                    Case 10
                        tmpMonth = LangArr(1059)
                    Case 11
                        tmpMonth = LangArr(1060)
                    Case 12
                        tmpMonth = LangArr(1061)
                End Select
                uniRepDOCPage.addText(tmpMonth, 380, AktualPosY, predefinedFont.Helvetica, 8)
            Else
                uniRepDOCPage.addText(GetGermanDate(CDate(MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb"))), 380, AktualPosY, predefinedFont.Helvetica, 8)
            End If


            If MyDS.Tables("Auftragspositionen").Rows(i).Item("Sortiment") <> "" Then uniRepDOCPage.addText(LangArr(354) + ": " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Sortiment"), 440, AktualPosY, predefinedFont.Helvetica, 8)

            Dim xaxis As Integer = AktualPosY - 20
            ' Finds the first size column with a nonzero quantity and takes its price as the
            ' starting price. Format(0, "#") returns an empty string, so zero quantities are
            ' skipped. Example: ME01 = 0 and ME02 = 3 set ArPreis to PR02.
            For ip As Integer = 1 To 19 'AkcioArPrice Laufvariable

                If ip < 10 Then
                    AktualPrice = "PR0" & ip
                    MengeID = "ME0" & ip
                Else
                    AktualPrice = "PR" & ip
                    MengeID = "ME" & ip
                End If
                MengeText = MyDS.Tables("Auftragspositionen").Rows(i).Item(MengeID)
                If (Format(Val(MengeText), "#") <> "") Then
                    ArPreis = MyDS.Tables("Auftragspositionen").Rows(i).Item(AktualPrice)
                    Exit For
                End If
            Next

            For j As Integer = 1 To 19 'AktPos

                If j < 10 Then
                    AktPos = "GR0" & j
                    MengeID = "ME0" & j
                    AktualPrice = "PR0" & j
                Else
                    AktPos = "GR" & j
                    MengeID = "ME" & j
                    AktualPrice = "PR" & j
                End If

                GrName = MyDS.Tables("Auftragspositionen").Rows(i).Item(AktPos).ToString.Trim
                MengeText = MyDS.Tables("Auftragspositionen").Rows(i).Item(MengeID)  'Aktualis oszlop mennyiseg
                EKPreis = MyDS.Tables("Auftragspositionen").Rows(i).Item(AktualPrice)

                If GrName <> "" Then
                    uniRepDOCPage.addText(GrName, GrPosX, AktualPosY - 12, predefinedFont.Helvetica, 6, predefinedColor.Black)


                    ' Quantities at the current price are printed under their size name on the
                    ' current row; a differing-price quantity is printed only after its new row is
                    ' opened.
                    If ArPreis = EKPreis Then
                        uniRepDOCPage.addText(Format(Val(MengeText), "#"), GrPosX, (xaxis), predefinedFont.Helvetica, 6, predefinedColor.Black)
                    End If

                    If CDbl(MengeText) > 0 Then 'Ha van AkcioMennyisig

                        ' Flush example: prices 10, 10, 12 with quantities 2, 1, 3 first print 3
                        ' pieces at 10.00 totalling 30.00. The group then restarts with Sum 36 and
                        ' MenPosition 3 at price 12.
                        If Not ArPreis = EKPreis Then 'Ujsor

                            uniRepDOCPage.addParagraph(Format(MenPosition, "#"), 400, (xaxis), predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Black)
                            uniRepDOCPage.addParagraph(ArPreis.ToString("#,##0.00"), 450, (xaxis), predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Black)
                            uniRepDOCPage.addParagraph((Sum.ToString("#,##0.00") & " " & WaehrungCode), 500, (xaxis), predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right)
                            ArPreis = EKPreis
                            Sum = 0
                            MenPosition = 0
                            xaxis = xaxis - 12

                            uniRepDOCPage.addText(Format(Val(MengeText), "#"), GrPosX, (xaxis), predefinedFont.Helvetica, 6, predefinedColor.Black)
                            SortOK = True
                        End If

                        ' Sum and MenPosition cover only the current price group, because each
                        ' flush resets them.
                        Sum = CType(CType(Sum, Double) + (CType(EKPreis, Double) * Val(MengeText)), Decimal)
                        MenPosition = CInt(MenPosition + Val(MengeText))

                        ' The line value is price times quantity less the summed item discount,
                        ' times SortVal for assortments. Example: 10 × 3 with 15 % gives 25.50;
                        ' with SortVal 2 it gives 51.00 and adds 6 pieces to OsszDB.
                        If Not (tSortiment.Equals("")) Then
                            OsszDB = CInt(OsszDB + Val(MengeText) * SortVal)
                            OsszAr = CType(((CType(EKPreis, Double) * Val(MengeText)) - (CType(EKPreis, Double) * Val(MengeText)) * CDbl(RabattSumItm) / 100) * SortVal, Decimal)
                        Else
                            OsszDB = CInt(OsszDB + Val(MengeText))
                            OsszAr = CType((CType(EKPreis, Double) * Val(MengeText)) - (CType(EKPreis, Double) * Val(MengeText)) * CDbl(RabattSumItm) / 100, Decimal)
                        End If

                        SumPrice = SumPrice + OsszAr

                        SumCount = CInt(SumCount + Val(MengeText)) 'Eredeti osszdb
                        SumAr = CType(CType(SumAr, Double) + CType(EKPreis, Double) * Val(MengeText), Decimal)

                    End If

                    GrPosX = GrPosX + 20
                End If

            Next

            ' Writes the position's summary row on the last quantity line. It shows the total
            ' count, the unit price after discount and the discounted value of the last price
            ' group.
            If Not SortOK Or (SortOK And (Not ArPreis = EKPreis)) Then

                ' TotalCount is taken from the row itself, not from the size quantities summed
                ' above.
                Dim tmpSumCounter As String = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")), "#")
                Dim SumCounter As Integer = CType(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")), Integer)
                Dim tmpEinheit As String = CStr(" " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Einheit"))
                Dim Einheit As String = "pcs"

                If Not Trim(tmpEinheit) = "" Then Einheit = Trim(tmpEinheit)

                ' Unit price after item discount, e.g. 10.00 with 15 % gives 8.50.
                Dim OsszSolo As Decimal = ArPreis - ArPreis * RabattSumItm / 100
                If SumCounter > 0 And Not tSortiment.Equals("") Then
                    OsszAkcio = (Sum - Sum * RabattSumItm / 100) * SortVal
                    ' The condition means SortVal of 1 or more. Then the count is shown as total
                    ' (SortVal x per-assortment). Example: TotalCount 12 and SortVal 3 show "12
                    ' (3x4)". Otherwise the count is indented and followed by the unit text, which
                    ' already starts with a space.
                    If SortVal = 1 Or SortVal > 1 Then
                        tmpSumCounter = tmpSumCounter + " (" + SortVal.ToString + "x" + (SumCounter / SortVal).ToString + ")"
                        uniRepDOCPage.addParagraph(tmpSumCounter, 415, (xaxis), predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Black)
                    Else
                        tmpSumCounter = "        " + tmpSumCounter + tmpEinheit
                        uniRepDOCPage.addParagraph(tmpSumCounter, 415, (xaxis), predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Black)
                    End If

                Else
                    OsszAkcio = Sum - Sum * RabattSumItm / 100
                    uniRepDOCPage.addParagraph(tmpSumCounter, 415, (xaxis), predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Black)
                End If
                uniRepDOCPage.addParagraph(OsszSolo.ToString("#,##0.00"), 450, (xaxis), predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Black)
                uniRepDOCPage.addParagraph((OsszAkcio.ToString("#,##0.00") & " " & WaehrungCode), 505, (xaxis), predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)
            End If

            If MyDS.Tables("Auftragspositionen").Rows(i).Item("VK01") > 0 Or Not RabattSumItm = 0 Then

                If Not MyDS.Tables("Auftragspositionen").Rows(i).Item("VK01") = 0 Then
                    uniRepDOCPage.addParagraph(LangArr(421) & " " & CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("VK01"), Decimal).ToString("#,##0.00"), 450, (xaxis - 15), predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Black)
                End If

                If Not RabattSumItm = 0 Then uniRepDOCPage.addText(RabattSumItm & " % " & LangArr(333), 50, (xaxis - 15), predefinedFont.HelveticaBold, 8, predefinedColor.Black)

                xaxis = xaxis - 15
            End If

            ' When any remark field has text, the customer article, article remark and position
            ' remark are joined on one gray line. The position then needs 47 units of spacing
            ' instead of 40.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 _
            Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))) > 0 Then 'BEMERKUNGEN VAN

                Dim tmpAllBem As String = String.Empty

                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then _
                tmpAllBem = tmpAllBem & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel")) & "   "
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))) > 0 Then _
                tmpAllBem = tmpAllBem & LangArr(148) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung")) & "   "

                tmpAllBem = tmpAllBem + MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung")

                uniRepDOCPage.addText(tmpAllBem, 50, (xaxis - 15), predefinedFont.HelveticaBold, 8, predefinedColor.Gray)
                uniRepDOCPage.drawLine(50, (xaxis - 21), 580, (xaxis - 21), predefinedColor.LightGray, 1)
                AktualPosY = xaxis - 47

            Else
                uniRepDOCPage.drawLine(50, (xaxis - 15), 580, (xaxis - 15))
                AktualPosY = xaxis - 40
            End If

            ' Page break check after each position; continuation pages have only the short header
            ' at 800, so rows restart at 780.
            If AktualPosY < 170 Then
                uniRepDOCPage = pdfReport.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                AktualPosY = 780
                AktualPageNumber += 1
            End If

        Next i
        ' Totals row: overall piece count OsszDB and the discounted sum SumPrice. The currency
        ' code is shown in letters here, while amounts carry the symbol.
        uniRepDOCPage.drawLine(50, (AktualPosY + 15), 580, (AktualPosY + 15))
        uniRepDOCPage.addText(LangArr(1004), 50, (AktualPosY), predefinedFont.HelveticaBold, 10)
        uniRepDOCPage.addText(WaehrungCode1, 280, (AktualPosY), predefinedFont.HelveticaBold, 10)
        uniRepDOCPage.addParagraph(Format(OsszDB, "#"), 415, (AktualPosY), predefinedFont.HelveticaBold, 10, 70, 0, predefinedAlignment.Right, predefinedColor.Black)
        uniRepDOCPage.addParagraph((SumPrice.ToString("#,##0.00") & " " & WaehrungCode), 505, (AktualPosY), predefinedFont.HelveticaBold, 10, 70, 0, predefinedAlignment.Right)

        ' The order discount applies to the already item-discounted SumPrice. Example: 1000.00
        ' with 3 % shows 30.00 off and 970.00 net.
        If CDec(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then

            AktualPosY = AktualPosY - 18
            Dim SumRabatt As Decimal = CDec(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"))
            Dim RabattEro As Decimal = SumPrice * (SumRabatt / 100)

            uniRepDOCPage.addText(LangArr(473) & " " & SumRabatt.ToString("#,##0.00") & " %", 50, AktualPosY, predefinedFont.Helvetica, 10)
            uniRepDOCPage.addParagraph((RabattEro.ToString("#,##0.00") & " " & WaehrungCode), 500, AktualPosY, predefinedFont.Helvetica, 10, 70, 0, predefinedAlignment.Right)

            AktualPosY = AktualPosY - 18

            Dim RabattSUm As Decimal = SumPrice - RabattEro
            uniRepDOCPage.addText(LangArr(422), 50, AktualPosY, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addParagraph((RabattSUm.ToString("#,##0.00") & " " & WaehrungCode), 500, AktualPosY, predefinedFont.HelveticaBold, 10, 70, 0, predefinedAlignment.Right)

        End If

        ' The remark, delivery address and signature block reach about 75 units below this point.
        ' A cursor below 200 therefore moves the block to a new page.
        AktualPosY = AktualPosY - 50

        If AktualPosY < 200 Then
            AktualPosY = 780
            uniRepDOCPage = pdfReport.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, False)
            AktualPageNumber += 1
        End If

        uniRepDOCPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung")), 50, AktualPosY, predefinedFont.HelveticaBold, 10, predefinedColor.Gray)

        uniRepDOCPage.addText(LangArr(471), 50, AktualPosY - 36, predefinedFont.HelveticaBold, 10)
        uniRepDOCPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse")), 50, AktualPosY - 51, predefinedFont.Helvetica, 10)
        uniRepDOCPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt")), 50, AktualPosY - 63, predefinedFont.Helvetica, 10)
        uniRepDOCPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0).Item("Lieferland")), 50, AktualPosY - 75, predefinedFont.Helvetica, 10)
        uniRepDOCPage.addText(LangArr(417), 400, AktualPosY - 75, predefinedFont.Helvetica, 10)

        'signatur bild:
        Dim bm As Bitmap = New Bitmap(800, 368)
        ' The signature is drawn into an 800 × 368 bitmap. Finally releases the bitmap and its
        ' Graphics even if parsing throws; the image is added to the page before that.
        gphDraw = Graphics.FromImage(bm)
        Try
        Dim tmpSigDatas As String
        Try
            ' A missing Signatur column or a value that cannot become a String leaves the
            ' signature empty instead of failing the report.
            tmpSigDatas = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            tmpSigDatas = ""
        End Try

        ' The canvas is cleared to white first; parseString then gets it with vertical offsets -32
        ' and 32 before any strokes, so strokes are drawn over anything it adds.
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        parseString(gphDraw, 0, -32, (SumPrice.ToString + " eur " + SumPrice.ToString + " p " + Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString))
        parseString(gphDraw, 0, 32, (MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString))

        If Not tmpSigDatas = "" Then
            SigData = tmpSigDatas
            If SigData.Length > 0 Then
                Dim dataIndex As Short
                Dim x1Hex As Short
                Dim y1Hex As Short
                Dim x2Hex As Short
                Dim y2Hex As Short
                Dim toHexStr As String
                Dim toHexStr2 As String
                dataIndex = 0
                x1Hex = 0
                y1Hex = 0
                x2Hex = 0
                y2Hex = 0

                ' The data is a sequence of 4-hex-digit points: two digits for X, two for Y. A Y
                ' above 127 starts a new stroke at (X, Y - 128) without drawing. Any other point
                ' draws a line from the previous point, with both scaled by 4. Example: "0A14"
                ' then "0B15" draws (40,80) to (44,84), while "0C94" only moves to (12,20).
                x1Hex = Short.Parse(SigData.Substring(dataIndex, 2), Globalization.NumberStyles.AllowHexSpecifier)
                y1Hex = Short.Parse(SigData.Substring(dataIndex + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                ' The first point is read again here, so the first iteration draws a zero-length
                ' line or just sets the start.
                Do While (dataIndex < tmpSigDatas.Length)
                    toHexStr = SigData.Substring(dataIndex, 2)
                    toHexStr2 = SigData.Substring(dataIndex + 2, 2)
                    x2Hex = Short.Parse(toHexStr, Globalization.NumberStyles.AllowHexSpecifier)
                    y2Hex = Short.Parse(toHexStr2, Globalization.NumberStyles.AllowHexSpecifier)
                    If (y2Hex > 127) Then
                        x1Hex = x2Hex
                        y1Hex = y2Hex - 128
                    Else
                        gphDraw.DrawLine(szinToll, (x1Hex * 4), (y1Hex * 4), (x2Hex * 4), (y2Hex * 4))
                        x1Hex = x2Hex
                        y1Hex = y2Hex
                    End If
                    dataIndex = dataIndex + 4
                Loop
                ' Divides the stored resolution by 4 to match the ×4 scaling used when plotting,
                ' before the bitmap is placed in a 46 × 100 box.
                If bm.HorizontalResolution > 0 Then bm.SetResolution(bm.HorizontalResolution / 4, bm.VerticalResolution / 4)
                uniRepDOCPage.addImage(bm, 400, (AktualPosY - 70), 46, 100)
            End If
        End If

        Finally
        bm.Dispose()
        gphDraw.Dispose()
        End Try
        uniRepDOCPage.drawLine(400, AktualPosY - 60, 570, AktualPosY - 60, predefinedColor.LightGray, 1)

        ' The value "Ja" adds an appendix listing each position's article group with its picture,
        ' starting on a fresh page.
        If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").Equals("Ja") Then

            uniRepDOCPage = pdfReport.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, False)
            AktualPageNumber += 1

            AktualPosY = 750

            ' Each entry uses 75 units of height (50 before, 25 after); a cursor below 200 starts
            ' another page.
            For i As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                If AktualPosY < 200 Then
                    AktualPosY = 750
                    uniRepDOCPage = pdfReport.addPage(842, 595)
                    CreateHeader(MyDS, uniRepDOCPage, False)
                    AktualPageNumber += 1
                End If

                ' The picture is looked up in the IMAGES subfolder first, then in ImageFolder
                ' itself; if neither exists, a LangArr text is shown instead.
                Dim artikelImages As String = ImageFolder & "IMAGES\" & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild").ToString.Trim & ".jpg"
                If Not System.IO.File.Exists(artikelImages) Then artikelImages = ImageFolder & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild").ToString.Trim & ".jpg"

                AktualPosY = AktualPosY - 50
                uniRepDOCPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe")), 50, AktualPosY, predefinedFont.HelveticaBold, 10)
                If System.IO.File.Exists(artikelImages) Then
                    ' The file is copied into a new Bitmap inside Using, so the file handle is
                    ' released once the copy is added.
                    Using srcImg As Image = Image.FromFile(artikelImages)
                        Dim Bild1 As Bitmap = New Bitmap(srcImg)

                        uniRepDOCPage.addImage(Bild1, 200, AktualPosY, 50, 70)
                        Bild1.Dispose()
                    End Using
                Else
                    uniRepDOCPage.addText(LangArr(1008), 200, AktualPosY, predefinedFont.HelveticaBold, 10, predefinedColor.Gray)
                End If
                AktualPosY = AktualPosY - 25
            Next


        End If


        ' Runs after all pages are added, so each page gets "entry 438, j, entry 439, total count"
        ' and the footer. Page indexes in pdfPages are zero-based.
        For j As Integer = 1 To pdfReport.pdfPages.Count

            uniRepDOCPage = pdfReport.pdfPages(j - 1)

            uniRepDOCPage.addParagraph(LangArr(438) + " " + CStr(j) + " " + LangArr(439) + " " + pdfReport.pdfPages.Count.ToString, 0, 95, predefinedFont.HelveticaBold, 8, 595, 0, predefinedAlignment.Center)

            CreateFooter(MyDS, uniRepDOCPage)
        Next
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"

        ' The PDF is written before any merge; the merge below needs this file on disk.
        pdfReport.createPDF(GeneratedPDFFile)

        ' The terms file name ends with LangArr(1111) in lower case. ImageFolder is checked first,
        ' then its IMAGES subfolder. After merging into a _tmp file, the original is deleted and
        ' the merged file is renamed over it, so GeneratedPDFFile keeps its path.
        If File.Exists(ImageFolder & "\agb" & LangArr(1111).ToLower & ".pdf") Then
            Dim tmpMerge As New pdfMergerHelper
            Dim tmpDocList As New ArrayList

            tmpDocList.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            tmpDocList.Add(ImageFolder & "\agb" & LangArr(1111).ToLower & ".pdf")
            tmpMerge.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", tmpDocList)
            File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
        Else
            If File.Exists(ImageFolder & "\IMAGES\agb" & LangArr(1111).ToLower & ".pdf") Then
                Dim tmpMerge As New pdfMergerHelper
                Dim tmpDocList As New ArrayList

                tmpDocList.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
                tmpDocList.Add(ImageFolder & "\IMAGES\agb" & LangArr(1111).ToLower & ".pdf")
                tmpMerge.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", tmpDocList)
                File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
                File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            End If
        End If

    End Sub

    ''' <summary>
    ''' With NeedArtikelHeader True, draws the full first-page header: logo, sender line, customer
    ''' and order data, and column headings at Y 510 aligned with the row columns in MakePDF. With
    ''' False, draws one title line at Y 800 with the order number and customer number.
    ''' </summary>
    Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal NeedArtikelHeader As Boolean)

        If NeedArtikelHeader = True Then

            Dim artikelImages As String = ImageFolder & "\Syvanor Logo.JPG"
            ' If the first logo file is missing, a second file name is tried; the image is placed
            ' only if that file exists.
            If Not System.IO.File.Exists(artikelImages) Then artikelImages = ImageFolder & "\SOLROLIO.jpg"
            If File.Exists(artikelImages) Then
                uniRepDOCPage.addImage(artikelImages, 170, 700, 90, 250)
            End If

            uniRepDOCPage.addText("SYVANOR Sport B.V., Musterweg 1, 1000AA MUSTERSTAD", 50, 690, predefinedFont.Helvetica, 10)
            uniRepDOCPage.drawLine(50, 687, 285, 687)

            uniRepDOCPage.addText(LangArr(1000), 50, 658, predefinedFont.HelveticaBold, 14)
            uniRepDOCPage.addText(LangArr(196), 50, 630, predefinedFont.HelveticaBold, 10)

            ' A KundenID of -1 shows a LangArr(444) label instead of a number; IDs below -1 are
            ' shown negated, so -1234 prints as 1234.
            Dim KdnID As Integer = CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))
            If KdnID = -1 Then
                uniRepDOCPage.addText(LangArr(444), 100, 630, predefinedFont.HelveticaBold, 10)
            ElseIf KdnID < -1 Then
                uniRepDOCPage.addText(CStr(KdnID * -1), 100, 630, predefinedFont.HelveticaBold, 10)
            Else
                uniRepDOCPage.addText(KdnID.ToString, 100, 630, predefinedFont.HelveticaBold, 10)
            End If

            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 50, 618, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 50, 606, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 50, 594, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 50, 582, predefinedFont.HelveticaBold, 10)

            uniRepDOCPage.addText(LangArr(1001), 360, 630, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(GetGermanDate(CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))), 460, 630, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(215), 360, 618, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString, 460, 618, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(1002), 360, 594, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, 460, 594, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(324), 360, 582, predefinedFont.HelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 460, 582, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(1005), 360, 540, predefinedFont.HelveticaBold, 10)

            uniRepDOCPage.addText(LangArr(346), 50, 510, predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(446), 270, 510, predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(1003), 380, 510, predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addText("", 360, 522, predefinedFont.HelveticaBold, 8)
            uniRepDOCPage.addParagraph(LangArr(113), 410, 510, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(149), 460, 510, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(422), 500, 510, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)

            uniRepDOCPage.drawLine(50, 505, 580, 505, predefinedColor.LightGray, 2)

        Else

            'rövidebb Header
            Dim kdstr As String
            ' Same customer rule as the full header: -1 shows the label and any other ID shows its
            ' absolute value.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                kdstr = LangArr(444)
            Else
                Dim iKdNum As Integer = System.Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")))
                kdstr = iKdNum.ToString
            End If

            uniRepDOCPage.addText("SYVANOR Sport B.V., " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & kdstr, 160, 800, predefinedFont.Helvetica, 10)

        End If

    End Sub

    ''' <summary>
    ''' Places ten GetCurrentText entries in two columns of five, at X 50 and 230, from Y 80 down to
    ''' 40 in steps of 10. This area is below the page-number line at 95.
    ''' </summary>
    Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)

        uniRepDOCPage.addText(GetCurrentText(1), 50, 80, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(2), 50, 70, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(3), 50, 60, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(4), 50, 50, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(5), 50, 40, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(6), 230, 80, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(7), 230, 70, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(8), 230, 60, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(9), 230, 50, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(10), 230, 40, predefinedFont.Helvetica, 6)

    End Sub

End Class
