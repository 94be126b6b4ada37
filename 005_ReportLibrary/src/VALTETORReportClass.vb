' Builds one order-confirmation PDF from a typed order dataset and saves it under the base class's
' PDF folder. MakePDF reads the header from the first Auftraege row and lays out one block per
' Auftragspositionen row, starting new pages as the cursor nears the bottom. It then prints the
' totals and renders the stored signature onto an in-memory bitmap that is placed on the last
' page. Footers and "page x of n" can only be written after all pages exist, so they come last.
' Option Strict Off matters because DataRow items are converted to numbers, strings and dates
' implicitly throughout.
Option Explicit On
Option Strict Off

Imports System.IO
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators

''' <summary>
''' Lays out the VALTETOR order confirmation PDF. It includes the signature stored with the order,
''' which is drawn from a hex string of points.
''' </summary>
Public Class VALTETORReportClass
    Inherits ReportBaseClass

    Private PrinterOffset As Integer = 50
    ' Signaturdaten Bildbearbeitung - Start
    Private sigGraphics As Graphics
    ''' <summary>
    ''' Bitmap, graphics and pen fields keep the signature rendering state, but MakePDF decodes into
    ''' its own local bitmap and the gphDraw field.
    ''' </summary>
    Private sigBitmap As Bitmap
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer

    ''' <summary>
    ''' Holds the hex signature text while MakePDF walks through it four characters at a time.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short
    ''' <summary>
    ''' VB array bounds are inclusive, so each array has 501 elements (indexes 0 to 500).
    ''' </summary>
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short
    ' Signaturdaten Bildbearbeitung - Ende
    Private gphDraw As Graphics

    Private strAuftragID As String
    ''' <summary>
    ''' Printed in the header as the order number next to LangArr(325); MakePDF never assigns it.
    ''' </summary>
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private strPrintName As String

    Private currVertreterID As String

    ''' <summary>
    ''' Stroke used for every signature segment: dark blue, 4 pixels wide on the 800×368 bitmap,
    ''' before it is scaled down.
    ''' </summary>
    Private szinToll As New Pen(Color.DarkBlue, 4)

    Private Lang As String = "GE"

    Private iPageCounter As Integer = 1
    ''' <summary>
    ''' A field rather than a local, so text appended by MakePDF accumulates across calls on the
    ''' same instance.
    ''' </summary>
    Private KundeSentBody As String = ""
#Region "Defines for Auftragsbestätigung and Produktion"

    ''' <summary>
    ''' Overrides the base report hook. The steps run in this order: header, position rows with
    ''' paging, totals, signature, per-page footers, continuation headers, and finally the file
    ''' write. The Auftraege table must have at least one row, because Rows(0) is read without any
    ''' check.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim curPagePosY As Integer
        Dim I As Integer
        Dim iPageNr As Integer = 1
        ' The title and author strings passed here become document metadata; they are not printed
        ' on any page.
        Dim newDoc As New pdfDocument("Valtetor .pdf Layout", "SOLROLIO GmbH.")

        ' Every page, including those added later during paging, is created with the same 842 by
        ' 595 size. Y coordinates fall towards the bottom of the page, so header text sits near
        ' 800 and footers near 40.
        Dim newPage As pdfPage = newDoc.addPage(842, 595)

        Dim iTmpInteger As Integer
        Dim sTmpString As String
        Dim iLoop As Integer
        Dim iTmpInteger1 As Integer

        Dim iData1 As Short
        Dim iData2 As Short
        Dim iData3 As Short
        Dim iData4 As Short
        Dim iData5 As Short
        Dim iTmpString1 As String
        Dim iTmpString2 As String

        Dim lEKTotalPrice As Decimal
        Dim lVKTotalPrice As Decimal

        Dim sLFZAb As String
        Dim sLFZBis As String
        Dim dtTmpDate As Date

        Dim strLogoFile As String

        Dim aPrice As Decimal
        Dim bPrice As Decimal
        Dim iSum As Integer

        Dim FullCounter As Integer
        Dim TransferMessage1 As String
        Dim strSignatur As String

        ' ImageFolder is concatenated directly, so it must end with a path separator. If the logo
        ' file is missing, the header is laid out without it and no error is raised.
        strLogoFile = ImageFolder & "IMAGES\VALTETOR-LOGO gross.jpg"

        If File.Exists(strLogoFile) Then
            newPage.addImage(strLogoFile, 70, 760, 50, 200)
        End If

        ' Only order types 1, 2 and 3 get a title line; any other AuftragsartID leaves the title
        ' area blank.
        Select Case MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID")
            Case 1
                newPage.addText(LangArr(329), 70, 740, predefinedFont.HelveticaBold, 20)
            Case 2
                newPage.addText(LangArr(330), 70, 740, predefinedFont.HelveticaBold, 20)
            Case 3
                newPage.addText("Webauftrag", 70, 740, predefinedFont.HelveticaBold, 20)
        End Select

        newPage.addText("VALTETOR GmbH, Musterstrasse 1, 12345 Musterstadt", 70, 690, predefinedFont.Helvetica, 10)
        newPage.drawLine(70, 687, 300, 687, predefinedColor.Black, 1)

        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 70, 670, predefinedFont.HelveticaBold)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 70, 658, predefinedFont.HelveticaBold)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString, 70, 646, predefinedFont.HelveticaBold)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 70, 634)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 70, 622)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString, 70, 610)

        newPage.addText(LangArr(325), 360, 800, predefinedFont.HelveticaBold)
        newPage.addText(strBlankAuftragID, 445, 800)

        ' CDate fails on a DBNull order date. Day, Month and Year are joined without zero padding,
        ' so single-digit days and months print as one digit.
        dtTmpDate = CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
        sTmpString = dtTmpDate.Day & "." & dtTmpDate.Month & "." & dtTmpDate.Year
        newPage.addText(LangArr(372), 360, 788)
        newPage.addText(sTmpString, 445, 788)

        newPage.addText(LangArr(160) & ":", 360, 776)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString, 445, 776)

        newPage.addText(LangArr(324), 360, 764)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 445, 764)

        newPage.addText(LangArr(323), 360, 752)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VersandartText").ToString, 445, 752)

        newPage.addText(LangArr(215), 360, 740)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString, 445, 740)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").ToString, 360, 622, predefinedFont.HelveticaBold, 10)

        newPage.addText(LangArr(418), 70, 560, predefinedFont.HelveticaBold, 10)
        newPage.addText(LangArr(446), 120, 560, predefinedFont.HelveticaBold, 10)
        newPage.addText(LangArr(105), 250, 560, predefinedFont.HelveticaBold, 10)
        newPage.addText(LangArr(113), 480, 560, predefinedFont.HelveticaBold, 10)
        newPage.addText(LangArr(123), 535, 560, predefinedFont.HelveticaBold, 10)


        ' The remark is also printed after the position list; this only adds it to the text
        ' collected in KundeSentBody.
        If MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString.Length > 0 Then
            KundeSentBody = KundeSentBody & vbCrLf & "Bemerkung" & vbCrLf & MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString & vbCrLf
        End If

        newPage.drawLine(70, 556, 570, 556, predefinedColor.Black, 2)

        ' Y of the first position row, just below the column header rule at 556.
        curPagePosY = 540

        Dim tmpString As String
        I = 1
        iTmpInteger1 = 0
        lEKTotalPrice = 0
        lVKTotalPrice = 0

        For iLoop = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            newPage.addText(I.ToString, 50, curPagePosY, predefinedFont.HelveticaBold, 10)

            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Artikelgruppe").ToString, 70, curPagePosY, predefinedFont.HelveticaBold, 10)

            ' Assigning Farbnummer to an Integer converts it implicitly, so a DBNull or
            ' non-numeric value throws here.
            iTmpInteger = MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Farbnummer")
            newPage.addText(iTmpInteger.ToString & " " & MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Farbe").ToString, 120, curPagePosY, predefinedFont.HelveticaBold, 10)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Bezeichnung1") & ", " & MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Bezeichnung3"), 250, curPagePosY, , 10)

            aPrice = MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("PR01")
            ' The "#,##0.00" format uses the current culture's separators before " €" is appended.
            newPage.addText(Replace(aPrice.ToString("#,##0.00") & " €", ",", ","), 535, curPagePosY, , 10)

            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR01"), 70, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR02"), 90, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR03"), 110, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR04"), 130, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR05"), 150, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR06"), 170, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR07"), 190, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR08"), 210, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR09"), 230, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR10"), 250, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR11"), 270, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR12"), 290, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR13"), 310, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR14"), 330, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR15"), 350, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR16"), 370, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR17"), 390, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("GR18"), 410, curPagePosY - 15, , 8, predefinedColor.DarkGray)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Sortiment"), 440, curPagePosY - 15, , 10)

            ' Number of assortments ordered. Each size quantity below is this count times the
            ' per-assortment ME value.
            iSum = MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("AnzahlSortimente")

            ' Example: AnzahlSortimente 3 and ME05 "2" print 6 under GR05 at x 150. Val returns 0
            ' for non-numeric text, and Format with "#" turns 0 into an empty string, so unused
            ' sizes stay blank.
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME01")), "#"), 70, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME02")), "#"), 90, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME03")), "#"), 110, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME04")), "#"), 130, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME05")), "#"), 150, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME06")), "#"), 170, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME07")), "#"), 190, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME08")), "#"), 210, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME09")), "#"), 230, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME10")), "#"), 250, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME11")), "#"), 270, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME12")), "#"), 290, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME13")), "#"), 310, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME14")), "#"), 330, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME15")), "#"), 350, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME16")), "#"), 370, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME17")), "#"), 390, curPagePosY - 23, , 8, predefinedColor.DarkGray)
            newPage.addText(Format(iSum * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("ME18")), "#"), 410, curPagePosY - 23, , 8, predefinedColor.DarkGray)

            dtTmpDate = CDate(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("LfzAb"))
            sLFZAb = dtTmpDate.Day & "." & dtTmpDate.Month & "." & dtTmpDate.Year

            dtTmpDate = CDate(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("LfzBis"))
            sLFZBis = dtTmpDate.Day & "." & dtTmpDate.Month & "." & dtTmpDate.Year

            newPage.addText(sLFZAb & " - " & sLFZBis, 70, curPagePosY - 33, , 8)

            newPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("TotalCount")), "#"), 485, curPagePosY - 33, predefinedFont.HelveticaBold, 10, predefinedColor.DarkGray)
            ' Row total is the unit price PR01 times TotalCount, for example 12.50 × 6 = 75.00.
            ' This value is shown only on the row; the grand total uses TotalEKWert.
            bPrice = MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("PR01") * Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("TotalCount"))
            newPage.addText(Replace(bPrice.ToString("#,##0.00") & " €", ",", ","), 535, curPagePosY - 33, predefinedFont.HelveticaBold, 10, predefinedColor.DarkGray)

            ' When a customer article or a remark exists, an extra blue line is printed, which
            ' makes the row 64 units tall instead of 52.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Kundenartikel"))) > 0 Then
                tmpString = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Kundenartikel"))) > 0 Then
                    tmpString = tmpString & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Kundenartikel")) & "   "
                End If
                tmpString = tmpString + MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("Positionsbemerkung")

                newPage.addText(tmpString, 70, curPagePosY - 44, predefinedFont.HelveticaBold, 8, predefinedColor.Blue)

                ' The row separator moves down with the extra line, keeping the gap to the next
                ' row the same as for plain rows.
                newPage.drawLine(70, curPagePosY - 51, 570, curPagePosY - 51, predefinedColor.Black, 1)
                curPagePosY -= 64
            Else
                newPage.drawLine(70, curPagePosY - 39, 570, curPagePosY - 39, predefinedColor.Black, 1)
                curPagePosY -= 52
            End If

            I += 1

            ' Counts go through Val, while the value columns are added with implicit Decimal
            ' conversion, so a DBNull value there throws.
            iTmpInteger1 = iTmpInteger1 + Val(MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("TotalCount"))
            lEKTotalPrice = lEKTotalPrice + MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("TotalEKWert")
            lVKTotalPrice = lVKTotalPrice + MyDS.Tables("Auftragspositionen").Rows(iLoop).Item("TotalVKWert")

            ' The check runs after each row, leaving room for one more tall row above y 100.
            ' Example with plain rows from 540: after eight rows the cursor is 124, and 124 − 64 =
            ' 60 < 100, so the ninth row starts on a new page at 780. The new page gets no column
            ' headers.
            If curPagePosY - 64 < 100 Then
                curPagePosY = 780 : newPage = newDoc.addPage(842, 595) : iPageNr += 1
            End If
        Next

        ' Printed 30 units below the cursor, under the totals line drawn next.
        newPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 70, curPagePosY - 30, predefinedFont.HelveticaBold, 10, predefinedColor.Blue)
        ' The heavy rule sits just above the cursor, closing off the last row's area.
        newPage.drawLine(70, curPagePosY + 7, 570, curPagePosY + 7, predefinedColor.Black, 2)

        newPage.addText(LangArr(353), 70, curPagePosY - 12, predefinedFont.HelveticaBold, 10)
        ' The integer count is converted to text implicitly. The price column shows the summed
        ' TotalEKWert.
        newPage.addText(iTmpInteger1, 485, curPagePosY - 12, predefinedFont.HelveticaBold, 10)
        tmpString = lEKTotalPrice.ToString("#,##0.00")
        newPage.addText(Replace(tmpString & " €", ",", ","), 535, curPagePosY - 12, predefinedFont.HelveticaBold, 10)
        newPage.drawLine(70, curPagePosY - 16, 570, curPagePosY - 16, predefinedColor.Black, 2)

        ' The signature block extends about 70 units below the cursor, so it moves to a fresh page
        ' when fewer than 200 units remain.
        If curPagePosY < 200 Then
            curPagePosY = 780 : newPage = newDoc.addPage(842, 595) : iPageNr += 1
        End If

        ' Label placed above the signature line drawn at curPagePosY − 60.
        newPage.addText(LangArr(417), 400, curPagePosY - 75)

        ' Signature handling - Start
        Dim bm As Bitmap = New Bitmap(400 * 2, 184 * 2)

        ' The Finally below disposes both the bitmap and this graphics object, including when
        ' decoding throws.
        gphDraw = System.Drawing.Graphics.FromImage(bm)
        Try

        ' A missing column, or a DBNull that fails the String conversion, ends up in Catch and is
        ' treated as no signature.
        Try
            strSignatur = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            strSignatur = ""
        End Try

        ' The canvas is 800×368 and starts white, so areas without strokes stay white when placed
        ' in the PDF.
        gphDraw.FillRectangle(Brushes.White, 0, 0, 400 * 2, 184 * 2)
        ' Called before the strokes are decoded, on the same canvas, with vertical offset −32 and
        ' text built from the total value, total count and absolute customer ID.
        parseString(gphDraw, 0, -32, lEKTotalPrice.ToString & " eur " & iTmpInteger1.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)

        ' Second call, with offset +32, passing the raw order date text.
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        If strSignatur <> "" Then
            SigData = strSignatur

            If SigData.Length > 0 Then
                iData4 = 0
                iData1 = 0 : iData2 = 0 : iData3 = 0 : iData5 = 0

                ' The pen start is set from the first point before the loop runs. If that point is
                ' not a move, the first segment is zero length.
                iData3 = Short.Parse(SigData.Substring(iData4, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                iData5 = Short.Parse(SigData.Substring(iData4 + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                ' Each point is four hex characters: an X byte, then a Y byte. A Y above 127 means
                ' "move without drawing" to (X, Y − 128). Example: "0A8A0B0C" moves to (10,10) and
                ' then draws from (40,40) to (44,48), since coordinates are multiplied by 4. A
                ' length that is not a multiple of 4 makes Substring throw, and non-hex text makes
                ' Short.Parse throw. Either exception leaves MakePDF after the Finally runs.
                Do While (iData4 < strSignatur.Length)
                    iTmpString1 = SigData.Substring(iData4, 2)
                    iTmpString2 = SigData.Substring(iData4 + 2, 2)

                    iData1 = Short.Parse(iTmpString1, System.Globalization.NumberStyles.AllowHexSpecifier)
                    iData2 = Short.Parse(iTmpString2, System.Globalization.NumberStyles.AllowHexSpecifier)

                    ' For a move, only the pen position changes; the next drawn segment starts
                    ' from here.
                    If (iData2 > 127) Then
                        iData3 = iData1
                        iData5 = iData2 - 128
                    Else
                        gphDraw.DrawLine(szinToll, iData3 * 4, iData5 * 4, iData1 * 4, iData2 * 4)
                        iData3 = iData1
                        iData5 = iData2
                    End If
                    iData4 = iData4 + 4
                Loop

                ' Dividing the DPI by 4 (for example, 96 becomes 24) offsets the ×4 scaling of the
                ' coordinates. This happens only when the bitmap reports a positive resolution.
                If bm.HorizontalResolution > 0 Then bm.SetResolution(bm.HorizontalResolution / 4, bm.VerticalResolution / 4)
                ' Integer division makes the two size arguments 46 and 100. The image is placed
                ' only when a signature string exists.
                newPage.addImage(bm, 400, curPagePosY - 70, 92 \ 2, 200 \ 2)
            End If
        End If

        Finally
        ' Disposal runs whether or not a signature was drawn or parsing failed.
        bm.Dispose()

        gphDraw.Dispose()
        End Try

        ' The signature line is drawn on every confirmation, even when no signature was decoded.
        newPage.drawLine(400, curPagePosY - 60, 570, curPagePosY - 60, predefinedColor.Black, 1)
        ' Signature handling - Ende

        For I = 1 To newDoc.pdfPages.Count
            newPage = newDoc.pdfPages(I - 1)

            ' Five fixed footer lines are stacked 8 units apart, from y 72 down to 40, on every
            ' page.
            newPage.addText("Telefon: 01234/5678-0 · Telefax: 01234/5679 · Email: info@valtetor.example", 180, 72, predefinedFont.Helvetica, 8)
            newPage.addText("Geschäftsführer: Max Mustermann, Erika Mustermann · HRB 123456 · Registergericht Stuttgart · Gerichtsstand Reutlingen", 100, 64, predefinedFont.Helvetica, 8)
            newPage.addText("Es gelten unsere Lieferungs- und Zahlungsbedingungen", 220, 56, predefinedFont.Helvetica, 8)
            newPage.addText("Retouren werden nur 'FREI' angenommen", 240, 48, predefinedFont.Helvetica, 8)
            newPage.addText("Bei berechtigten Reklamationen erfolgt die Erstattung der Portokosten nur entsprechend der günstigsten Versandart.", 100, 40, predefinedFont.Helvetica, 8)

            ' The total page count is known only now, which is why page numbering runs after all
            ' pages have been added.
            newPage.addText(LangArr(438) & " " & I & " " & LangArr(439) & " " & iPageNr.ToString, 280, 100, , 10)
        Next

        ' Continuation pages (2 to iPageNr) get a header line with the order ID. A KundenID of −1
        ' shows LangArr(444) instead of the absolute customer number.
        If iPageNr > 1 Then
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                TransferMessage1 = LangArr(444)
            Else
                TransferMessage1 = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))).ToString
            End If

            For FullCounter = 2 To iPageNr
                newPage = newDoc.pdfPages(FullCounter - 1)
                newPage.addText("Valtetor Baby- und Kindermoden GmbH, " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & TransferMessage1, 120, 800, , 10)
            Next
        End If
        ' The file name uses the AuftragsID parameter, while the continuation header uses the
        ' dataset's AuftragsID column. PDFFolder is joined with a backslash, and createPDF writes
        ' the file to that path.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        newDoc.createPDF(GeneratedPDFFile)
    End Sub
#End Region
End Class
