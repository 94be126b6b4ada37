' Builds an order confirmation as a PDF from a DataSetConfirmAuftraege and writes it to disk.
' MakePDF draws a header, then one block per order position with per-size quantities grouped by
' price, then running totals, the order discount, remarks and a signature image. Page numbers and
' footers are added to every page only after all pages exist, because the page count must be known
' first. CreateHeader draws a full header on the first page and a one-line header on later pages.
' The signature canvas uses the shared gphDraw surface and parseString, and two lookup functions
' read a price or a country name from the database that ServerConnectionString selects.
Imports System.Data.SqlClient
Imports System.Drawing
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators

''' <summary>
''' Page y coordinates shrink as content moves down the page: rows start high and each position
''' block lowers the running position, while footers sit near the bottom at 60 to 95.
''' </summary>
Public Class BELRIDEXReportClass
    Inherits ReportBaseClass

    Private m_Graphics As System.Drawing.Graphics
    Private m_Bitmap As System.Drawing.Bitmap
    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer
    '///  Signature
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short
    ''' <summary>
    ''' Drawing surface for the signature canvas; MakePDF creates it from a new bitmap for each
    ''' report and disposes it in the same Try/Finally.
    ''' </summary>
    Private gphDraw As System.Drawing.Graphics

    Private strAuftragID As String
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private m_Kunde As String
    Private m_ServerPath As String
    Private m_Bestaetigung As String
    Private ISDEBUG As Boolean

    ''' <summary>
    ''' Lower-cased, this value names the terms file that MakePDF appends, so "GE" looks for
    ''' agbge.pdf in PDFFolder.
    ''' </summary>
    Private Lang As String = "GE"
    ''' <summary>
    ''' Header text lines: CreateHeader prints indices 1 to 5 and 11 to 13 on the first page, and
    ''' index 11 also starts the one-line header on later pages.
    ''' </summary>
    Private RowsArr(100) As String
    Dim m_DS As DataSetConfirmAuftraege
    Dim IS_DEBUG As Boolean = False


    ''' <summary>
    ''' Pen for the signature strokes drawn on gphDraw.
    ''' </summary>
    Dim szinToll As System.Drawing.Pen = New System.Drawing.Pen(Drawing.Color.DarkBlue, 4.0F)
    Dim szinPecset As System.Drawing.Pen = New System.Drawing.Pen(Drawing.Color.DimGray, 2.0F)

    Dim strPrintName As String

    Dim m_AuftragID As Integer = -1

    ''' <summary>
    ''' Reads only the first Auftraege row for order data and walks every Auftragspositionen row in
    ''' order. The finished file is PDFFolder\Auftrag_&lt;AuftragsID&gt;.pdf, whose path is stored
    ''' in GeneratedPDFFile.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        Dim myPDFDoc As New pdfDocument("BELRIDEX pdf layout", "SOLROLIO GmbH.")
        Try

            ' First page; positions on it start at 485, just below the column headings that
            ' CreateHeader puts at 510 and their rule at 505.
            Dim myPage As pdfPage = myPDFDoc.addPage(842, 595)
            Dim PageCounter, iSumDarab As Integer
            Dim iLastPos As Integer
            Dim strBild As String

            CreateHeader(MyDS, myPage, True)

            Dim KundeWaehrung As String
            Dim strWaehrungCode As String
            ' An empty currency falls back to EUR. The upper-cased code is kept in strWaehrungCode
            ' for the total line. EUR and USD are shown as symbols after each amount, and any
            ' other code is printed as is, so "chf" becomes "CHF".
            KundeWaehrung = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
            If KundeWaehrung.Trim = "" Then
                KundeWaehrung = "EUR"
            End If
            KundeWaehrung = UCase(KundeWaehrung.Trim)
            strWaehrungCode = KundeWaehrung
            If KundeWaehrung = "EUR" Then
                KundeWaehrung = "€"
            End If
            If KundeWaehrung = "USD" Then
                KundeWaehrung = "$"
            End If


            ' Order-wide accumulators: iSumDarab counts pieces and iSumBrutto sums discounted
            ' values over all positions; sMaradek holds one size's discounted value at a time.
            Dim iSumBrutto As Decimal
            Dim sMaradek As Decimal
            iLastPos = 485
            iSumDarab = 0
            iSumBrutto = 0
            sMaradek = 0

            For for1 As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                If iLastPos < 170 Then
                    myPage = myPDFDoc.addPage(842, 595)
                    CreateHeader(MyDS, myPage, False)
                    iLastPos = 485
                    PageCounter += 1
                End If

                ' Thumbnail path ImageFolder\IMAGES\TN_<Bild>.jpg; the image is drawn only if this
                ' file exists.
                strBild = ImageFolder + "\IMAGES\TN_" + MyDS.Tables("Auftragspositionen").Rows(for1).Item("Bild").ToString.Trim + ".jpg"

                Dim sFeldIndulas As String = String.Empty
                Dim s22 As String = String.Empty
                Dim s11 As String = String.Empty
                Dim sArtSzam As String = String.Empty
                Dim SumPieces As String = String.Empty
                Dim sPreis As Decimal = 0
                Dim sPreisBase As Decimal = 0
                Dim iNetto As Decimal = 0
                Dim iPos As Integer = 60
                Dim iDarabPrice As Integer = 0
                Dim iSumNetto As Decimal = 0
                Dim sPrice As Decimal = 0
                Dim iSetDarab As Integer = 0
                Dim iSetPrice As Decimal = 0
                Dim bElozoMegvan As Boolean = False

                Dim s4 As String
                Dim sPosText, sDarab As String
                Dim mySet As String
                Dim iCntDarab As Integer
                Dim sDarabPrice As Decimal
                Dim iSetElem As Integer
                Dim sPrice3, testimg As String
                Dim dRS As Double
                Dim Rab1, Rab2, Rab3, Rab4, Rab5, sumRab As Decimal

                ' The five position discounts are percentages that are added, not compounded: 5
                ' and 3 give 8, so a price of 10 nets 9.20 rather than 9.215.
                Rab1 = MyDS.Tables("Auftragspositionen").Rows(for1).Item("Rabatt1Value")
                Rab2 = MyDS.Tables("Auftragspositionen").Rows(for1).Item("Rabatt2Value")
                Rab3 = MyDS.Tables("Auftragspositionen").Rows(for1).Item("Rabatt3Value")
                Rab4 = MyDS.Tables("Auftragspositionen").Rows(for1).Item("Rabatt4Value")
                Rab5 = MyDS.Tables("Auftragspositionen").Rows(for1).Item("Rabatt5Value")
                sumRab = Rab1 + Rab2 + Rab3 + Rab4 + Rab5

                mySet = CStr(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Sortiment"))
                ' Val yields 0 for non-numeric text, so a row without a usable element count gets
                ' 0.
                iSetElem = Val(MyDS.Tables("Auftragspositionen").Rows(for1).Item("AnzahlSortimente"))

                myPage.addText(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Artikelgruppe").ToString, 50, iLastPos, predefinedFont.pdfHelvetica, 8)

                sPosText = MyDS.Tables("Auftragspositionen").Rows(for1).Item("Bezeichnung1").ToString
                myPage.addText(sPosText, 120, iLastPos, predefinedFont.pdfHelvetica, 8)

                myPage.addText(GetGermanDate(MyDS.Tables("Auftragspositionen").Rows(for1).Item("LfzAb")), 380, iLastPos, predefinedFont.pdfHelvetica, 8)

                ' For an assortment, shows the element count, the assortment name and TotalCount
                ' divided by the element count, e.g. "6 - XY(4)" for a TotalCount of 24 and 6
                ' elements.
                If MyDS.Tables("Auftragspositionen").Rows(for1).Item("Sortiment") <> "" Then
                    myPage.addText(CStr(iSetElem) + " - " & MyDS.Tables("Auftragspositionen").Rows(for1).Item("Sortiment") & "(" & Val(MyDS.Tables("Auftragspositionen").Rows(for1).Item("TotalCount")) / iSetElem & ")", 290, iLastPos, predefinedFont.pdfHelvetica, 8)
                End If

                ' Line for quantities and prices, 20 below the title line. It moves down 12 for
                ' each new price group, and everything after the size loop is placed relative to
                ' it.
                Dim iLastPosLine As Integer = iLastPos - 20

                ' Format(Val(x), "#") gives an empty string for 0, so this takes the unit price of
                ' the first size with a non-zero quantity as the opening price group. If every
                ' quantity is 0, sPreisBase stays 0.
                For j As Integer = 1 To 19
                    If j < 10 Then
                        s11 = "PR0" + CStr(j)
                        s22 = "ME0" + CStr(j)
                    Else
                        s11 = "PR" + CStr(j)
                        s22 = "ME" + CStr(j)
                    End If
                    SumPieces = CStr(MyDS.Tables("Auftragspositionen").Rows(for1).Item(s22))
                    If Format(Val(SumPieces), "#") <> "" Then
                        sPreisBase = CDec(MyDS.Tables("Auftragspositionen").Rows(for1).Item(s11))
                        Exit For
                    End If
                Next

                ' Walks sizes 1 to 19 through the paired columns GRnn (label), MEnn (quantity) and
                ' PRnn (unit price). The suffix is zero-padded, so size 7 reads GR07, ME07 and
                ' PR07.
                For i As Integer = 1 To 19
                    If i < 10 Then
                        sFeldIndulas = "GR0" + CStr(i)
                        s22 = "ME0" + CStr(i)
                        s11 = "PR0" + CStr(i)
                    Else
                        sFeldIndulas = "GR" + CStr(i)
                        s22 = "ME" + CStr(i)
                        s11 = "PR" + CStr(i)
                    End If
                    sArtSzam = MyDS.Tables("Auftragspositionen").Rows(for1).Item(sFeldIndulas).ToString.Trim
                    SumPieces = CStr(MyDS.Tables("Auftragspositionen").Rows(for1).Item(s22))
                    sPreis = CDec(MyDS.Tables("Auftragspositionen").Rows(for1).Item(s11))
                    ' A size with an empty label is skipped entirely: its quantity is not counted
                    ' and the column position does not advance.
                    If sArtSzam <> "" Then
                        myPage.addText(sArtSzam, iPos, iLastPos - 12, predefinedFont.pdfHelvetica, 6, predefinedColor.pdfMagenta)
                        ' Quantities whose price matches the current group are printed on that
                        ' group's line, below their label.
                        If sPreisBase = sPreis Then
                            myPage.addText(Format(Val(SumPieces), "#"), iPos, iLastPosLine, predefinedFont.pdfHelvetica, 6, predefinedColor.pdfMagenta)
                        End If
                        If CDbl(SumPieces) > 0 Then
                            ' A size priced differently from the current group closes that group.
                            ' Its piece count, unit price and running net are printed, and a new
                            ' group starts one line lower with this size's price. Example: S and M
                            ' at 10 with 2 and 3 pieces, then L at 12 with 1 piece, print 5, 10.00
                            ' and 50.00, and L's 1 opens the next line.
                            If sPreisBase <> sPreis Then
                                myPage.addParagraph(Format(iDarabPrice, "#"), 400, iLastPosLine, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight, predefinedColor.pdfMagenta)
                                myPage.addParagraph(sPreisBase.ToString("#,##0.00") + " " + KundeWaehrung, 455, iLastPosLine, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight, predefinedColor.pdfMagenta)
                                myPage.addParagraph(iSumNetto.ToString("#,##0.00") + " " + KundeWaehrung, 505, iLastPosLine, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight)
                                sPreisBase = sPreis
                                iSumNetto = 0
                                iDarabPrice = 0
                                iLastPosLine = iLastPosLine - 12
                                myPage.addText(Format(Val(SumPieces), "#"), iPos, iLastPosLine, predefinedFont.pdfHelvetica, 6, predefinedColor.pdfMagenta)
                                bElozoMegvan = True
                            End If
                            ' iSumNetto and iDarabPrice belong to the current price group and are
                            ' reset on a split; iSetDarab and iSetPrice keep running over the
                            ' whole position.
                            iSumNetto = iSumNetto + sPreis * Val(SumPieces)
                            iDarabPrice = iDarabPrice + Val(SumPieces)
                            ' This size's value after the summed discount; for an assortment, it
                            ' and the piece count are multiplied by the element count. Example:
                            ' price 10, 3 pieces and 5 % give 28.50, or 171.00 with 6 elements.
                            If Not mySet.Equals("") Then
                                iSumDarab = iSumDarab + Val(SumPieces) * iSetElem
                                sMaradek = (sPreis * Val(SumPieces) - sPreis * Val(SumPieces) * sumRab / 100.0) * iSetElem
                            Else
                                iSumDarab = iSumDarab + Val(SumPieces)
                                sMaradek = sPreis * Val(SumPieces) - sPreis * Val(SumPieces) * sumRab / 100.0
                            End If
                            iSumBrutto = iSumBrutto + sMaradek

                            iSetDarab = iSetDarab + Val(SumPieces)
                            iSetPrice = iSetPrice + sPreis * Val(SumPieces)

                        End If
                        ' Columns advance 24 for labels longer than five characters and 20
                        ' otherwise, so long labels do not overlap.
                        If sArtSzam.Length > 5 Then
                            iPos = iPos + 24
                        Else
                            iPos = iPos + 20
                        End If
                    End If
                Next

                ' A VKPreis of 0 prints only blanks. Otherwise the label LangArr(1012) and the
                ' price go one line below the last quantity line.
                sPrice3 = MyDS.Tables("Auftragspositionen").Rows(for1).Item("VKPreis").ToString
                If CDbl(sPrice3) = 0 Then
                    myPage.addText("  ", 50, iLastPosLine - 12, predefinedFont.pdfHelvetica, 8)
                Else
                    myPage.addText(LangArr(1012) + " " + CDec(MyDS.Tables("Auftragspositionen").Rows(for1).Item("VKPreis")).ToString("#,##0.00") + " " + KundeWaehrung, 50, iLastPosLine - 12, predefinedFont.pdfHelvetica, 8)
                End If

                ' The summary runs when no price split happened. After a split, it runs when
                ' the last price group has pieces, so that group's count and totals are printed.
                If bElozoMegvan = False Or (bElozoMegvan = True And iDarabPrice > 0) Then
                    ' sDarab is TotalCount formatted with "#", so it is empty when the count is 0.
                    sDarab = Format(Val(MyDS.Tables("Auftragspositionen").Rows(for1).Item("TotalCount")), "#")
                    iCntDarab = Val(MyDS.Tables("Auftragspositionen").Rows(for1).Item("TotalCount"))
                    testimg = " " & MyDS.Tables("Auftragspositionen").Rows(for1).Item("Einheit")
                    s4 = "pcs"
                    dRS = 0.0
                    If Trim(testimg) <> "" Then
                        s4 = Trim(testimg)
                    End If
                    ' Unit price of the last price group after the summed discount, e.g. a base of
                    ' 12 with 8 % gives 11.04.
                    iNetto = sPreisBase - (sPreisBase * sumRab / 100)

                    If sumRab <> 0 Then
                        myPage.addText(CStr(sumRab) + " % " + LangArr(333), 230, iLastPos, predefinedFont.pdfHelveticaBold, 8, predefinedColor.pdfMagenta)
                    End If

                    ' Assortments multiply the discounted group value by the element count and
                    ' print TotalCount in bold on the quantity line. Other rows print the group
                    ' piece count at 400 and the formatted TotalCount in red on the title line.
                    If iCntDarab > 0 And Not mySet.Equals("") Then
                        sPrice = (iSumNetto - (iSumNetto * sumRab / 100)) * iSetElem
                        sDarab = "        " + CStr(iCntDarab)
                        dRS = dRS + iSumNetto
                        myPage.addParagraph(sDarab, 415, iLastPosLine, predefinedFont.pdfHelveticaBold, 8, 70, , predefinedAlignment.pdfRight, predefinedColor.pdfMagenta)
                    Else
                        sPrice = iSumNetto - (iSumNetto * sumRab / 100)
                        If iDarabPrice > 0 Then
                            myPage.addParagraph(CStr(iDarabPrice), 400, iLastPosLine, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight, predefinedColor.pdfMagenta)
                        Else
                            myPage.addParagraph(" ", 400, iLastPosLine, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight, predefinedColor.pdfMagenta)

                        End If
                        myPage.addParagraph(sDarab, 415, iLastPos, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight, predefinedColor.pdfRed)
                    End If

                    myPage.addParagraph(iNetto.ToString("#,##0.00") + " " + KundeWaehrung, 455, iLastPosLine, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight, predefinedColor.pdfMagenta)
                    myPage.addParagraph(sPrice.ToString("#,##0.00") + " " + KundeWaehrung, 505, iLastPosLine, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight)

                    ' The order-level Rabatt is applied to this position's value and printed one
                    ' line lower only when non-zero, e.g. 171.00 at 3 % shows 5.13.
                    sDarabPrice = sPrice * CDec(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) / 100
                    If sDarabPrice <> 0 Then
                        myPage.addParagraph(sDarabPrice.ToString("#,##0.00") + " " + KundeWaehrung, 505, iLastPosLine - 12, predefinedFont.pdfHelveticaBold, 8, 70, , predefinedAlignment.pdfRight)
                    End If
                End If

                ' Copying into a new bitmap inside Using lets the file be released at once, since
                ' Image.FromFile keeps the file open until the image is disposed.
                If System.IO.File.Exists(strBild) Then
                    Dim imgThumb As System.Drawing.Bitmap
                    Using imgFile As System.Drawing.Image = System.Drawing.Image.FromFile(strBild)
                        imgThumb = New System.Drawing.Bitmap(imgFile)
                    End Using
                    myPage.addImage(imgThumb, 400, iLastPosLine)
                    imgThumb.Dispose()
                End If


                ' When any of the three remark fields has text, they are joined on one blue line
                ' (customer article, then article remark, then position remark) under a red
                ' separator. The next position then starts 45 below the last quantity line instead
                ' of 40.
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Positionsbemerkung").ToString)) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Kundenartikel").ToString)) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Artikelbemerkung").ToString)) > 0 Then
                    Dim sKommentar As String
                    sKommentar = String.Empty
                    If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Kundenartikel").ToString)) > 0 Then sKommentar = sKommentar & LangArr(150) + ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Kundenartikel").ToString) & "   "
                    If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Artikelbemerkung").ToString)) > 0 Then sKommentar = sKommentar & LangArr(148) + ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(for1).Item("Artikelbemerkung").ToString) & "   "
                    sKommentar = sKommentar + MyDS.Tables("Auftragspositionen").Rows(for1).Item("Positionsbemerkung").ToString
                    myPage.addText(sKommentar, 50, iLastPosLine - 27, predefinedFont.pdfHelveticaBold, 8, predefinedColor.pdfBlue)
                    myPage.drawLine(50, iLastPosLine - 33, 580, iLastPosLine - 33, predefinedColor.pdfRed)
                    iLastPos = iLastPosLine - 45
                Else
                    myPage.drawLine(50, iLastPosLine - 27, 580, iLastPosLine - 27)
                    iLastPos = iLastPosLine - 40
                End If
                ' Page break after a finished block. Rows on later pages start at 780 because
                ' their header uses only the line at 800.
                If iLastPos < 170 Then
                    myPage = myPDFDoc.addPage(842, 595)
                    CreateHeader(MyDS, myPage, False)
                    iLastPos = 780
                    PageCounter += 1
                End If
            Next

            myPage.drawLine(50, iLastPos + 15, 580, iLastPos + 15)
            myPage.addText(LangArr(1004), 50, iLastPos, predefinedFont.pdfHelveticaBold, 10)
            myPage.addText(strWaehrungCode, 280, iLastPos, predefinedFont.pdfHelveticaBold, 10)

            ' The total piece count includes assortment elements. The total value is the sum of
            ' discounted size values before any order discount.
            myPage.addParagraph(Format(iSumDarab, "#"), 415, iLastPos, predefinedFont.pdfHelveticaBold, 10, 70, , predefinedAlignment.pdfRight, predefinedColor.pdfMagenta)
            myPage.addParagraph(iSumBrutto.ToString("#,##0.00") + " " + KundeWaehrung, 505, iLastPos, predefinedFont.pdfHelveticaBold, 10, 70, , predefinedAlignment.pdfRight)
            ' The order discount applies to the grand total: 1000.00 at 3 % prints 30.00 as the
            ' discount and 970.00 as the remainder.
            If CDec(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
                iLastPos = iLastPos - 18
                Dim dRabatt, dRabatt1 As Decimal
                dRabatt = CDec(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"))
                dRabatt1 = iSumBrutto * (dRabatt / 100)
                myPage.addText(LangArr(473) + " " + dRabatt.ToString("#,##0.00") + " %", 50, iLastPos, predefinedFont.pdfHelvetica, 8)
                myPage.addParagraph(dRabatt1.ToString("#,##0.00") + " " + KundeWaehrung, 500, iLastPos, predefinedFont.pdfHelvetica, 8, 70, , predefinedAlignment.pdfRight)
                iLastPos = iLastPos - 18
                Dim dLast As Decimal
                dLast = iSumBrutto - dRabatt1
                myPage.addText(LangArr(422), 50, iLastPos, predefinedFont.pdfHelveticaBold, 8)
                myPage.addParagraph(dLast.ToString("#,##0.00") + " " + KundeWaehrung, 500, iLastPos, predefinedFont.pdfHelveticaBold, 8, 70, , predefinedAlignment.pdfRight)
            End If

            ' Keeps at least 200 units for remarks, tax ID and signature; otherwise these move to
            ' a new page starting at 780.
            iLastPos = iLastPos - 50
            If iLastPos < 200 Then
                iLastPos = 780
                myPage = myPDFDoc.addPage(842, 595)
                CreateHeader(MyDS, myPage, False)
                PageCounter += 1
            End If

            myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString, 50, iLastPos, predefinedFont.pdfHelveticaBold, 10, predefinedColor.pdfBlue)
            myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungBemerkung").ToString, 50, iLastPos - 20, predefinedFont.pdfHelveticaBold, 10, predefinedColor.pdfBlue)
            If Not MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").Equals("") Then
                myPage.addText(LangArr(309) & MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID"), 50, iLastPos - 40, predefinedFont.pdfHelveticaBold, 10)
            End If

            myPage.addText(LangArr(417), 400, iLastPos - 75, predefinedFont.pdfHelvetica, 10)

            ' 800 by 368 canvas; parseString centres its text on exactly these dimensions, so the
            ' two must change together.
            Dim img As New Bitmap(800, 368)

            gphDraw = System.Drawing.Graphics.FromImage(img)
            Try

            Dim strSign As String
            ' A missing Signatur column, or a value that cannot convert to a string such as a
            ' database null, counts as no signature.
            Try
                strSign = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
            Catch
                strSign = ""
            End Try
            Using brWhite As New SolidBrush(Color.White)
                gphDraw.FillRectangle(brWhite, 0, 0, 800, 368)
            End Using
            ' Two text lines, the total with the absolute customer ID and the order date, are
            ' drawn 32 above and 32 below the canvas centre. The canvas is added to the page only
            ' when a signature exists, so without one these lines do not appear.
            parseString(gphDraw, 0, -32, iSumBrutto.ToString + " eur " + iSumBrutto.ToString + " p " + Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
            parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

            If strSign <> "" Then
                SigData = strSign
                ' Signatur holds groups of four hex digits, two for x and two for y. A y above 127
                ' lifts the pen: the point, with 128 removed from y, becomes the new start and no
                ' line is drawn. Otherwise a line runs from the previous point, and both points
                ' are scaled by 4. Example: 0A14 then 0C16 draw from (40,80) to (48,88), while
                ' 0A94 would only move to (10,20). The length must be a multiple of four, or
                ' Substring throws.
                If SigData.Length > 0 Then
                    Dim iSigCount As Short = 0
                    Dim pX As String
                    Dim py2 As String
                    Dim sx As Short = 0
                    Dim sy As Short = 0
                    Dim sx2 As Short = 0
                    Dim sy2 As Short = 0
                    ' The first group seeds the start point, so a leading pen-down point draws a
                    ' zero-length line to itself.
                    sx2 = Short.Parse(SigData.Substring(iSigCount, 2), Globalization.NumberStyles.AllowHexSpecifier)
                    sy2 = Short.Parse(SigData.Substring(iSigCount + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                    While iSigCount < SigData.Length
                        pX = SigData.Substring(iSigCount, 2)
                        py2 = SigData.Substring(iSigCount + 2, 2)
                        sx = Short.Parse(pX, Globalization.NumberStyles.AllowHexSpecifier)
                        sy = Short.Parse(py2, Globalization.NumberStyles.AllowHexSpecifier)
                        If sy > 127 Then
                            sx2 = sx
                            sy2 = sy - 128
                        Else
                            gphDraw.DrawLine(szinToll, sx2 * 4, sy2 * 4, sx * 4, sy * 4)
                            sx2 = sx
                            sy2 = sy
                        End If
                        iSigCount = iSigCount + 4
                    End While
                    ' Lowers the stored resolution to a quarter, matching the factor 4 used on the
                    ' stroke coordinates, e.g. 96 becomes 24. A zero resolution is left unchanged.
                    If img.HorizontalResolution > 0 Then img.SetResolution(img.HorizontalResolution / 4.0F, img.VerticalResolution / 4.0F)

                    myPage.addImage(img, 400, iLastPos - 70, 46, 100)
                End If
            End If

            Finally
            ' Runs even when parsing the signature throws; when a signature exists, addImage has
            ' already received the bitmap at this point.
            img.Dispose()
            gphDraw.Dispose()
            End Try
            myPage.drawLine(400, iLastPos - 60, 570, iLastPos - 60, predefinedColor.pdfRed)

            ' Runs after every page has been created, because the "page j of N" text needs the
            ' final count; each page also gets its footer here.
            For j As Integer = 1 To myPDFDoc.pdfPages.Count

                myPage = myPDFDoc.pdfPages(j - 1)

                myPage.addParagraph(LangArr(438) + " " + CStr(j) + " " + LangArr(439) + " " + myPDFDoc.pdfPages.Count.ToString, 0, 95, predefinedFont.pdfHelveticaBold, 8, 595, , predefinedAlignment.pdfCenter)
                CreateFooter(MyDS, myPage)
            Next

            GeneratedPDFFile = PDFFolder + "\Auftrag_" + AuftragsID.ToString + ".pdf"
            myPDFDoc.createPDF(GeneratedPDFFile)
            ' When the terms file exists, both files are merged into Auftrag_<id>_tmp.pdf. The
            ' first file is then deleted and the temporary file renamed, so GeneratedPDFFile keeps
            ' its path.
            If System.IO.File.Exists(PDFFolder & "\agb" & Lang.ToLower & ".pdf") Then
                Dim pdfMerger As SplitMerge.pdfMergerHelper
                pdfMerger = New SplitMerge.pdfMergerHelper
                Dim inputPath As ArrayList = New ArrayList
                inputPath.Add(GeneratedPDFFile)
                inputPath.Add(PDFFolder & "\agb" & Lang.ToLower & ".pdf")
                pdfMerger.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", inputPath)
                System.IO.File.Delete(GeneratedPDFFile)
                System.IO.File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", GeneratedPDFFile)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' With NeedArtikelHeader True (used for the first page only), draws logo, header lines,
    ''' customer and delivery address, order data and the column headings. Otherwise it draws a
    ''' single line at 800 with the order ID and customer.
    ''' </summary>
    Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage, ByVal NeedArtikelHeader As Boolean)
        Dim vevo As String
        Dim sKepStr As String
        vevo = MyDS.Tables("Auftraege").Rows(0).Item("KundeName1")
        If NeedArtikelHeader Then
            ' Tries three logo files in a fixed order and draws the first that exists; if none
            ' exists, the header has no image.
            sKepStr = ImageFolder & "\" & "BELRIDEX_pdf.jpg"
            If Not System.IO.File.Exists(sKepStr) Then
                sKepStr = ImageFolder & "\" & "BELRIDEX logo1.jpg"
            End If
            If Not System.IO.File.Exists(sKepStr) Then
                sKepStr = ImageFolder & "\" & "SOLROLIO.jpg"
            End If
            If System.IO.File.Exists(sKepStr) Then
                uniRepDOCPage.addImage(sKepStr, 50, 710, 105, 115)
            End If

            uniRepDOCPage.addText(RowsArr(11), 430, 740, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(RowsArr(12), 430, 730, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(RowsArr(13), 430, 720, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(RowsArr(2), 430, 710, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(RowsArr(3), 430, 700, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(RowsArr(4), 430, 690, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(RowsArr(5), 430, 680, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(RowsArr(1), 50, 690, predefinedFont.pdfHelvetica, 9)
            uniRepDOCPage.drawLine(50, 687, 303, 687)

            uniRepDOCPage.addText(LangArr(1000), 50, 658, predefinedFont.pdfHelveticaBold, 14)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 50, 642, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 50, 630, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 50, 618, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString + " " + MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 50, 606, predefinedFont.pdfHelveticaBold, 10)

            uniRepDOCPage.addText(LangArr(471), 50, 576, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse"), 50, 564, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"), 50, 552, predefinedFont.pdfHelvetica, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferland"), 50, 540, predefinedFont.pdfHelvetica, 10)

            uniRepDOCPage.addText(LangArr(450), 360, 654, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartText"), 460, 654, predefinedFont.pdfHelvetica, 10)

            uniRepDOCPage.addText(LangArr(1001), 360, 642, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(GetGermanDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")), 460, 642, predefinedFont.pdfHelvetica, 10)

            uniRepDOCPage.addText(LangArr(215), 360, 630, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString, 460, 630, predefinedFont.pdfHelvetica, 10)

            uniRepDOCPage.addText(LangArr(1002), 360, 618, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, 460, 618, predefinedFont.pdfHelvetica, 10)

            uniRepDOCPage.addText(LangArr(324), 360, 594, predefinedFont.pdfHelveticaBold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 460, 594, predefinedFont.pdfHelvetica, 10)

            uniRepDOCPage.addText(LangArr(1005), 360, 540, predefinedFont.pdfHelveticaBold, 10)

            uniRepDOCPage.addText(LangArr(346), 50, 510, predefinedFont.pdfHelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, predefinedFont.pdfHelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(354) + "/" + LangArr(113), 290, 510, predefinedFont.pdfHelveticaBold, 8)
            uniRepDOCPage.addText(LangArr(1003), 380, 510, predefinedFont.pdfHelveticaBold, 8)
            uniRepDOCPage.addParagraph(LangArr(1010), 420, 510, predefinedFont.pdfHelveticaBold, 8, 70, , predefinedAlignment.pdfRight)
            uniRepDOCPage.addParagraph(LangArr(1011), 465, 510, predefinedFont.pdfHelveticaBold, 8, 70, , predefinedAlignment.pdfRight)
            uniRepDOCPage.addParagraph(LangArr(1013), 510, 510, predefinedFont.pdfHelveticaBold, 8, 70, , predefinedAlignment.pdfRight)
            ' This red rule at 505 sits just above 485, where MakePDF places the first position.
            uniRepDOCPage.drawLine(50, 505, 580, 505, predefinedColor.pdfRed, 2)
        Else
            Dim myCompanyName As String
            ' A KundenID of -1 shows the text LangArr(444) in place of the customer name.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                myCompanyName = LangArr(444)
            Else
                myCompanyName = vevo
            End If
            uniRepDOCPage.addText(RowsArr(11) + " " + LangArr(437) + " " + MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString + ", " + LangArr(196) + ": " + myCompanyName, 180, 800, predefinedFont.pdfHelvetica, 10)
        End If
    End Sub

    ''' <summary>
    ''' Three small text lines at 80, 70 and 60 plus a bottom image; MakePDF calls this once per
    ''' page after numbering.
    ''' </summary>
    Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage)
        uniRepDOCPage.addText(GetCurrentText(8), 50, 80, predefinedFont.pdfHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(9), 50, 70, predefinedFont.pdfHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(10), 50, 60, predefinedFont.pdfHelvetica, 6)
        uniRepDOCPage.addImage(ImageFolder & "\" & "BELRIDEXBOTTOM.JPG", 49, 30, 372)
    End Sub

    ''' <summary>
    ''' Looks up VKPreis with a price-list key made of ArtikelGruppe followed directly by
    ''' KundePreisliste, so "A1" and "07" give "A107". AuftragsartID 2 reads ArtikelPreislisten and
    ''' any other value reads LagerPreislisten. Returns the first row's price, or 0 when there is no
    ''' row or any error occurs.
    ''' </summary>
    Public Function GetRefillmentAmount(ByVal ArtikelGruppe As String, ByVal KundePreisliste As String, ByVal AuftragsartID As Integer) As Double
        Dim con As New SqlClient.SqlConnection(ServerConnectionString("CS" & Customer))
        Dim cmd As SqlClient.SqlCommand
        Dim dtr As SqlClient.SqlDataReader
        Dim dAmount As Double


        dAmount = 0


        If AuftragsartID = 2 Then
            cmd = New SqlClient.SqlCommand("SELECT VKPreis FROM ArtikelPreislisten WHERE preisliste = @preisliste", con)
        Else
            cmd = New SqlClient.SqlCommand("SELECT VKPreis FROM LagerPreislisten WHERE preisliste = @preisliste", con)

        End If
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@preisliste", ArtikelGruppe & KundePreisliste)
        Try
            con.Open()
            ' CloseConnection closes the connection together with the reader. The Close in Finally
            ' covers a failure before the reader exists, and calling Close on a closed connection
            ' has no effect.
            dtr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If dtr.Read Then
                ' A database null here fails the conversion to Double; the Catch turns that into
                ' 0.
                dAmount = dtr("VKPreis")
            End If
            dtr.Close()
        Catch ex As Exception
            dAmount = 0
        Finally
            con.Close()
        End Try

        Return dAmount

    End Function

    ''' <summary>
    ''' Returns LandText for the country code, which is sent as a string parameter. No row, a null
    ''' text or any error gives an empty string.
    ''' </summary>
    Public Function GetLieferLand(ByVal LandCode As Integer) As String
        Dim con As New SqlClient.SqlConnection(ServerConnectionString("CS" & Customer))
        Dim cmd As SqlClient.SqlCommand
        Dim dtr As SqlClient.SqlDataReader
        Dim strReturn As String

        strReturn = ""


        cmd = New SqlClient.SqlCommand("SELECT LandText FROM Laender WHERE LandCode = @LandCode", con)

        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@LandCode", CStr(LandCode))
        Try
            con.Open()
            dtr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If dtr.Read Then
                strReturn = dtr("LandText")
            End If
            dtr.Close()
        Catch ex As Exception
            strReturn = ""
        Finally
            con.Close()
        End Try

        Return strReturn


    End Function

    ''' <summary>
    ''' Hands s to Letter one character at a time along a straight line tilted by 0.157 radians, 32
    ''' units per character. The start is chosen so the run is centred on the 800 by 368 canvas: a
    ''' 10-character string starts about 241.97 right of px and 158.98 below py. Letter receives
    ''' each position before px and py advance.
    ''' </summary>
    Private Sub parseString(ByVal gr As Graphics, ByVal px As Double, ByVal py As Double, ByVal s As String)
        '/////////////////////////////////////////////////////////////////////
        '///////////////////////////  A SZÖVEG PARSOLÁSA /////////////////////
        '/////////////////////////////////////////////////////////////////////
        px = px + (800 - 32 * Math.Cos(0.157) * s.Length) / 2
        py = py + (368 - 32 * Math.Sin(0.157) * s.Length) / 2
        For iChar64 As Integer = 0 To s.Length - 1
            Letter(gr, px, py, s.Substring(iChar64, 1))
            px = px + 32 * Math.Cos(0.157)
            py = py + 32 * Math.Sin(0.157)
        Next
    End Sub

End Class
