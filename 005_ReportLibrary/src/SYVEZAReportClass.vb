' Builds an order confirmation PDF from a typed order dataset: one header row in "Auftraege" and
' one row per line item in "Auftragspositionen". MakePDF drives everything. It calls CreateHeader
' on each new page, writes each line item's size grid and price groups while moving a vertical
' cursor down the page, then writes the order totals, an optional drawn signature, the footer and
' page numbers. It saves the file and can append a terms PDF. CreateHeader and CreateFooter only
' draw. They rely on the ImageFolder, LangArr and GetCurrentText members of the base class, and on
' the page MakePDF hands them.
Imports System
Imports System.Math
Imports System.IO
Imports System.Collections
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports UniReport.PDF.Parameters
Imports UniReport.PDF.SplitMerge
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Drawing.Graphics
Imports System.Drawing.Size
Imports System.Collections.Generic
Imports System.Net.Mail
Imports ABCpdf
''' <summary>
''' Order report whose layout is driven by MakePDF. The cursor value j and the running totals live
''' in that method's locals, not in fields.
''' </summary>
Public Class SYVEZAReportClass
    Inherits ReportBaseClass
    Dim PrinterOffset As Integer = 50
    Dim graphics As System.Drawing.Graphics
    Dim bitmap As System.Drawing.Bitmap
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer
    Dim SigData As String
    Dim SigMoves As Int16
    Dim SigArrayX(500) As Int16
    Dim SigArrayY(500) As Int16
    Dim gphDraw As System.Drawing.Graphics
    Dim strAuftragID As String
    Dim strBlankAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    Dim currVertreterID As String
    ''' <summary>
    ''' Dark blue pen, 4 units wide, used for every stroke of the decoded signature.
    ''' </summary>
    Dim szinToll As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.DarkBlue, 4)
    ''' <summary>
    ''' Language code; lower-cased, it picks the terms file, so "GE" looks for "agbge.pdf".
    ''' </summary>
    Dim Lang As String = "GE"
    Dim iPageCounter As Integer = 1
    Dim KundeSentBody As String = ""

    ''' <summary>
    ''' Overrides the base report hook. The page layout uses y values that fall as content moves
    ''' down; j marks the top of the next line item. Each line item takes a text row at j, a
    ''' size-label row at j-12, one or more quantity rows from j-20 down, a subtotal 15 below the
    ''' last quantity row, and a separator 20 below it. The next item starts 40 below that last
    ''' quantity row.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim uniRepDOC As New pdfDocument("van CALVAFEN pdf layout", "SOLROLIO GmbH.")
        Dim uniRepDOCPage As pdfPage
        Dim registerDOCPage As pdfPage
        ' Every page uses the same 842 by 595 size. The first page gets the column headings
        ' because it will hold line items.
        uniRepDOCPage = uniRepDOC.addPage(842, 595)
        CreateHeader(MyDS, uniRepDOCPage, True)
        Dim Counter As Integer
        Dim TempImage As System.Drawing.Bitmap
        Dim ImageFileName As String
        Dim i As Integer
        ' Only the first order row is read for order-wide values such as currency, discount,
        ' remark and signature.
        Dim WaehrungsSymbol As String = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString()
        Dim WaehrungsName As String

        Dim AnzahlRows As Integer
        Dim Preis As Decimal

        ' Line items start at 495, just under the heading rule that CreateHeader draws at 505.
        Dim j As Integer = 495
        ' SumMenge counts pieces over the whole order, multiplied by the assortment count for
        ' assortment items. SumPreis sums undiscounted price times quantity. Both feed the totals
        ' block and the text passed to parseString.
        Dim SumMenge As Integer = 0
        Dim SumPreis As Decimal = CDec(0.00)
        Dim SumPosPreis As Decimal = CDec(0.00)

        Dim nAnzahlCode As String
        Dim nAnzahlResult As String

        ' Blank currency falls back to EUR. The trimmed upper-case code is kept as the name, and
        ' only EUR and USD get a symbol. For example, " chf " prints as "CHF" in both places.
        If WaehrungsSymbol.Trim() = "" Then WaehrungsSymbol = "EUR"
        WaehrungsSymbol = UCase(WaehrungsSymbol.Trim)
        WaehrungsName = WaehrungsSymbol
        If WaehrungsSymbol = "EUR" Then WaehrungsSymbol = "€"
        If WaehrungsSymbol = "USD" Then WaehrungsSymbol = "$"

        For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            Dim SumPosmenge As Integer = 0
            Dim GesamtpreisPerPosition As Decimal = CDec(0.00)
            Dim GesamtpreisPerPositionPos5 As Decimal = CDec(0.00)

            ' A page break happens only before a line item starts, once the cursor is below 170.
            ' An item is never split, so a long size grid can run further down the page.
            If j < 170 Then
                uniRepDOCPage = uniRepDOC.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, True)
                j = 495
                Counter = Counter + 1
            End If

            ' Thumbnail path is ImageFolder\IMAGES\TN_ plus the trimmed "Bild" value plus ".jpg".
            ' The image is drawn only if that file exists.
            ImageFileName = Me.ImageFolder + "\IMAGES\TN_" + MyDS.Tables("Auftragspositionen").Rows(i)("Bild").ToString().Trim + ".jpg"
            Dim Zusatz As String = String.Empty
            Dim PreisSpalte As String = String.Empty
            Dim MengeSpalte As String = String.Empty

            Dim GrSpalte As String = String.Empty
            Dim Grname As String = String.Empty
            Dim Mengname As String = String.Empty
            Dim SumMenge1 As Decimal = CDec(0.00)
            Dim SumPreis1 As Decimal = CDec(0.00)
            Dim Preis1 As Decimal = CDec(0.00)
            Dim PosMenge As Integer = 60
            Dim RowMengeGr As Integer = 0
            Dim RowPreisGr As Decimal = CDec(0.00)
            Dim iWert As Integer = 0
            Dim gesamtPreisPosition As Decimal = CDec(0.00)
            Dim fPreisPosition As Decimal = CDec(0.00)
            Dim Sortiment As String
            Dim bHadSort As Boolean = False
            Dim Rabatt1 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i)("Rabatt1Value"))
            Dim Rabatt2 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i)("Rabatt2Value"))
            Dim Rabatt3 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i)("Rabatt3Value"))
            Dim Rabatt4 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i)("Rabatt4Value"))
            Dim Rabatt5 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i)("Rabatt5Value"))
            ' The five discount percentages are added up and applied once, not compounded. For
            ' example, 5 and 3 give 8 %, so 100.00 becomes 92.00.
            Dim sumRabatt As Decimal = Rabatt1 + Rabatt2 + Rabatt3 + Rabatt4 + Rabatt5
            Sortiment = CStr(MyDS.Tables("Auftragspositionen").Rows(i)("Sortiment"))

            ' Val yields 0 for a blank or non-numeric assortment count.
            Dim SortimentAnzahl As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(i)("AnzahlSortimente"))
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("Artikel").ToString(), 50, j, predefinedFont.Courier, 8)
            Dim Bez As String = MyDS.Tables("Auftragspositionen").Rows(i)("Bezeichnung1").ToString()
            ' Long descriptions are cut to 30 characters plus "...", so a 45-character text prints
            ' as 33 characters.
            If Bez.Length > 30 Then
                Bez = Left(Bez, 30) & "..."
            End If
            uniRepDOCPage.addText(Bez, 120, j, predefinedFont.Courier, 8)
            uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i)("LfzAb"))), 360, j, predefinedFont.Courier, 8)
            If MyDS.Tables("Auftragspositionen").Rows(i)("Sortiment") <> "" Then
                uniRepDOCPage.addText(LangArr(354) + ": " & MyDS.Tables("Auftragspositionen").Rows(i)("Sortiment"), 440, j, predefinedFont.Courier, 8)
            End If
            ' k is the row for quantities and price groups. It moves down 12 each time a price
            ' change starts a new group.
            Dim k As Integer = j - 20
            ' First pass over the 19 size columns (ME01..ME19 with prices PR01..PR19). It finds
            ' the first size whose quantity is not blank when formatted with "#"; zero formats to
            ' blank. That size's price becomes the opening group price.
            For Counter = 1 To 19
                If Counter < 10 Then
                    nAnzahlCode = "PR0" & Counter
                    nAnzahlResult = "ME0" & Counter
                Else
                    nAnzahlCode = "PR" & Counter
                    nAnzahlResult = "ME" & Counter
                End If

                Grname = CStr(MyDS.Tables("Auftragspositionen").Rows(i)(nAnzahlResult))

                If Format(Val(Grname), "#") <> "" Then
                    RowPreisGr = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i)(nAnzahlCode))
                    Exit For
                End If
            Next
            ' Second pass walks the same 19 sizes plus their labels (GR01..GR19). Sizes with a
            ' label get a 20-unit column starting at x 60. Sizes without a label get no column and
            ' add nothing to the totals.
            For Counter = 1 To 19
                If Counter < 10 Then
                    Zusatz = "GR0" & Counter
                    nAnzahlResult = "ME0" & Counter
                    nAnzahlCode = "PR0" & Counter
                Else
                    Zusatz = "GR" & Counter
                    nAnzahlResult = "ME" & Counter
                    nAnzahlCode = "PR" & Counter
                End If
                GrSpalte = MyDS.Tables("Auftragspositionen").Rows(i)(Zusatz).ToString.Trim
                Grname = CStr(MyDS.Tables("Auftragspositionen").Rows(i)(nAnzahlResult))
                Preis1 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i)(nAnzahlCode))
                If GrSpalte <> "" Then
                    uniRepDOCPage.addText(GrSpalte, PosMenge, j - 12, predefinedFont.Courier, 6, 14)
                    ' A quantity whose price equals the current group price goes on the current
                    ' quantity row. Zero quantities format to blank.
                    If RowPreisGr = Preis1 Then
                        uniRepDOCPage.addText(Format(Val(Grname), "#"), PosMenge, k, predefinedFont.Courier, 6, 14)
                    End If
                    If CDbl(Grname) > 0 Then
                        ' A different price with a positive quantity closes the running group and
                        ' opens a new one. For example, with S=2 and M=3 at 10.00 and L=1 at
                        ' 12.00, L triggers a row showing 5, 10.00 and 50.00. L's 1 then moves to
                        ' the next row, and that group continues at 12.00.
                        If RowPreisGr <> Preis1 Then
                            ' Neue Position eintragen mit alten Paramenten.
                            If Not (Sortiment.Equals("")) Then
                                fPreisPosition = (gesamtPreisPosition - (gesamtPreisPosition * sumRabatt / 100)) * SortimentAnzahl
                            Else
                                fPreisPosition = (gesamtPreisPosition - (gesamtPreisPosition * sumRabatt / 100))
                            End If

                            ' The closed group adds to this item's subtotal after the summed
                            ' discount, and times the assortment count if there is one. The row
                            ' itself shows the undiscounted group total.
                            SumMenge1 = SumMenge1 + fPreisPosition

                            uniRepDOCPage.addParagraph(Format(RowMengeGr, "#"), 400, k, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right, 14)
                            uniRepDOCPage.addParagraph(RowPreisGr.ToString("#,##0.00"), 450, k, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right, 14)
                            uniRepDOCPage.addParagraph(gesamtPreisPosition.ToString("#,##0.00") & " " & WaehrungsSymbol, 500, k, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right)
                            RowPreisGr = Preis1
                            gesamtPreisPosition = CDec(0.00)
                            RowMengeGr = 0
                            k = k - 12
                            uniRepDOCPage.addText(Format(Val(Grname), "#"), PosMenge, k, predefinedFont.Courier, 6, 14)
                            bHadSort = True
                        End If

                        ' Price times quantity accumulates into the open group after any flush, so
                        ' the size that caused the change starts the new group.
                        gesamtPreisPosition = gesamtPreisPosition + (Preis1 * Val(Grname))
                        RowMengeGr = RowMengeGr + Val(Grname)

                        ' For assortment items the piece count and discounted amount are
                        ' multiplied by SortimentAnzahl. For example, 2 pieces with an assortment
                        ' count of 3 add 6 to SumMenge.
                        If Not (Sortiment.Equals("")) Then
                            SumMenge = SumMenge + (Val(Grname) * SortimentAnzahl)
                            GesamtpreisPerPositionPos5 = (Preis1 * Val(Grname) - Preis1 * Val(Grname) * sumRabatt / 100) * SortimentAnzahl
                        Else
                            SumMenge = SumMenge + Val(Grname)
                            GesamtpreisPerPositionPos5 = Preis1 * Val(Grname) - Preis1 * Val(Grname) * sumRabatt / 100
                        End If

                        ' SumPreis gets no discount and no assortment multiplier; the order-level
                        ' discount later works on this value.
                        SumPreis = SumPreis + (Preis1 * Val(Grname))
                        SumPosmenge = SumPosmenge + Val(Grname)
                        SumPosPreis = SumPosPreis + (Preis1 * Val(Grname))
                    End If
                    ' The column advances only for sizes that have a label, so empty sizes leave
                    ' no gap.
                    PosMenge = PosMenge + 20
                End If
            Next

            ' Writes the last open sub-row. This happens when no price change split the position,
            ' or when a price change left a group of sizes that has not been written yet.
            If bHadSort = False Or (bHadSort = True And RowMengeGr > 0) Then
                ' The quantity shown for the final row comes from "TotalCount", not from the sizes
                ' summed above.
                Dim Menge As String = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("TotalCount")), "#")
                Dim Menge1 As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(i)("TotalCount"))
                Dim Einheit As String
                Dim PE As String
                PE = " " & MyDS.Tables("Auftragspositionen").Rows(i)("Einheit")
                Einheit = "pcs"
                If Trim(PE) <> "" Then
                    Einheit = Trim(PE)
                End If
                Dim PPreis As Decimal = RowPreisGr - (RowPreisGr * sumRabatt / 100)
                ' With a positive total and an assortment, the final group is multiplied by
                ' SortimentAnzahl.
                If Menge1 > 0 And Not (Sortiment.Equals("")) Then
                    Dim bWert As Integer = SortimentAnzahl
                    fPreisPosition = (gesamtPreisPosition - (gesamtPreisPosition * sumRabatt / 100)) * SortimentAnzahl
                    If (bWert = 1) Or (bWert > 1) Then
                        ' For example, TotalCount 12 with SortimentAnzahl 3 prints "12 (3x4)".
                        Menge = Menge & " (" & SortimentAnzahl.ToString & "x" & (Menge1 / SortimentAnzahl).ToString & ")"
                        uniRepDOCPage.addParagraph(Menge, 400, k, predefinedFont.Courier_Bold, 8, 70, 0, predefinedAlignment.Right, 14)
                    Else
                        ' Reached only when the assortment count is zero or negative; the count is
                        ' then padded and followed by the unit text.
                        Menge = "        " & Menge & PE
                        uniRepDOCPage.addParagraph(Menge, 400, k, predefinedFont.Courier_Bold, 8, 70, 0, predefinedAlignment.Right, 14)

                    End If
                Else
                    fPreisPosition = (gesamtPreisPosition - (gesamtPreisPosition * sumRabatt / 100))
                    uniRepDOCPage.addParagraph(Menge, 400, k, predefinedFont.Courier_Bold, 8, 70, 0, predefinedAlignment.Right, 14)
                End If

                ' SumMenge1 now holds the item subtotal: each discounted group, plus the final
                ' one.
                SumMenge1 = SumMenge1 + fPreisPosition

                uniRepDOCPage.addParagraph(RowPreisGr.ToString("#,##0.00"), 450, k, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right, 14)
                uniRepDOCPage.addParagraph(fPreisPosition.ToString("#,##0.00") & " " & WaehrungsSymbol, 500, k, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right)

                uniRepDOCPage.drawLine(440, k - 5, 580, k - 5)
                ' Under a short rule, the item total count and subtotal are repeated as a summary
                ' line.
                uniRepDOCPage.addParagraph(Menge, 415, k - 15, predefinedFont.Courier_Bold, 8, 55, 0, predefinedAlignment.Right, 14)
                uniRepDOCPage.addParagraph(SumMenge1.ToString("#,##0.00") & " " & WaehrungsSymbol, 500, k - 15, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right)
            End If


            If System.IO.File.Exists(ImageFileName) Then
                ' The thumbnail is copied into a new Bitmap inside Using. Image.FromFile keeps the
                ' file open until disposal, so the copy releases the file before drawing.
                Using SrcImage As System.Drawing.Image = System.Drawing.Image.FromFile(ImageFileName)
                    TempImage = New Bitmap(SrcImage)
                End Using
                uniRepDOCPage.addImage(TempImage, 400, k)
                TempImage.Dispose()
            End If

            uniRepDOCPage.drawLine(50, k - 20, 580, k - 20)
            ' The next item starts 40 below the last quantity row of this one.
            j = k - 40
        Next

        ' The totals get their own page when space is short. That page has no column headings, and
        ' the cursor restarts at 440.
        If j < 170 Then
            uniRepDOCPage = uniRepDOC.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, False)
            j = 440
            Counter = Counter + 1
        End If
        uniRepDOCPage.addText(LangArr(5014), 70, j, predefinedFont.Courier, 10)
        uniRepDOCPage.addText(WaehrungsName, 380, j, predefinedFont.Courier, 10)
        uniRepDOCPage.addParagraph(Format(SumMenge, "#"), 400, j, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right, 14)
        uniRepDOCPage.addParagraph(SumPreis.ToString("#,##0.00") & " " & WaehrungsSymbol, 500, j, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right)
        ' An order-level discount above zero adds two lines. For example, SumPreis 200.00 with 10
        ' % shows 20.00, then 180.00.
        Dim RabattSumme As Decimal = Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0)("Rabatt"))
        If RabattSumme > CDec(0.00) Then
            j = j - 18
            Dim Rabatt As Decimal = Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0)("Rabatt"))
            Dim RabPreis As Decimal = (SumPreis * (Rabatt / 100))
            uniRepDOCPage.addText(LangArr(473) & " " & Rabatt.ToString("#,##0.00") & " %", 70, j, predefinedFont.Courier, 10)
            uniRepDOCPage.addParagraph(RabPreis.ToString("#,##0.00") & " " & WaehrungsSymbol, 500, j, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right)

            j = j - 18
            Dim RFPreis As Decimal = SumPreis - RabPreis
            uniRepDOCPage.addText(LangArr(422), 70, j, predefinedFont.Courier, 10)
            uniRepDOCPage.addParagraph(RFPreis.ToString("#,##0.00") & " " & WaehrungsSymbol, 500, j, predefinedFont.Courier, 8, 70, 0, predefinedAlignment.Right)

        End If

        j = j - 50
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Bemerkung"), 70, j - 12, predefinedFont.Courier, 10)

        Dim Sign As String
        ' Any exception while reading the signature column, such as a missing column or a value
        ' that cannot convert to text, is treated as no signature.
        Try
            Sign = MyDS.Tables("Auftraege").Rows(0)("Signatur")
        Catch
            Sign = ""
        End Try
        If Sign <> "" Then
            ' The signature needs more room than a line item, so the break threshold here is 130.
            If j < 130 Then
                uniRepDOCPage = uniRepDOC.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                j = 480
                Counter = Counter + 1
            End If
            uniRepDOCPage.addText(LangArr(417), 400, j - 90, predefinedFont.Courier, 10)


            Dim TempSigImage As Bitmap
            ' The signature is drawn onto an 800 by 368 bitmap filled with white.
            TempSigImage = New Bitmap(800, 368)
            Me.gphDraw = System.Drawing.Graphics.FromImage(TempSigImage)
            Try
            Using WhiteBrush As New System.Drawing.SolidBrush(Color.White)
                gphDraw.FillRectangle(WhiteBrush, 0, 0, 800, 368)
            End Using
            ' The order summary (total, pieces, absolute customer number) and the order date are
            ' passed to parseString at vertical offsets -32 and 32 on the same drawing surface.
            parseString(gphDraw, 0, -32, SumPreis.ToString() + " eur " + SumMenge.ToString() + " p " + System.Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString())
            parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0)("AuftragsDatum").ToString())
            Me.SigData = Sign
            If Me.SigData.Length > 0 Then
                Dim SigPointer As Int16 = 0
                Dim CurrX As Int16 = 0
                Dim PrevX As Int16 = 0
                Dim CurrY As Int16 = 0
                Dim PrevY As Int16 = 0
                ' Each point is four hex characters: two for X, two for Y. The first point seeds
                ' the pen position. The length must be a multiple of four, or Substring throws on
                ' the last fragment.
                PrevX = Int16.Parse(Me.SigData.Substring(SigPointer, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                PrevY = Int16.Parse(Me.SigData.Substring(SigPointer + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                While SigPointer < Sign.Length
                    Dim sOne, sTwo As String
                    sOne = Me.SigData.Substring(SigPointer, 2)
                    sTwo = Me.SigData.Substring(SigPointer + 2, 2)
                    CurrX = Int16.Parse(sOne, System.Globalization.NumberStyles.AllowHexSpecifier)
                    CurrY = Int16.Parse(sTwo, System.Globalization.NumberStyles.AllowHexSpecifier)
                    ' A Y above 127 lifts the pen: the point only moves the start to (X, Y-128).
                    ' For example, "1E8A" moves to (30, 10) without drawing.
                    If CurrY > 127 Then
                        PrevX = CurrX
                        PrevY = CurrY - 128
                    Else
                        ' Coordinates are scaled by 4. From (30, 10), the point "2814" draws from
                        ' (120, 40) to (160, 80). The seed point is read again in the first pass,
                        ' which gives a zero-length first line.
                        gphDraw.DrawLine(Me.szinToll, PrevX * 4, PrevY * 4, CurrX * 4, CurrY * 4)
                        PrevX = CurrX
                        PrevY = CurrY
                    End If
                    SigPointer = SigPointer + 4
                End While
                ' The resolution is divided by 4 when positive, matching the 4× drawing scale.
                If TempSigImage.HorizontalResolution > 0 Then TempSigImage.SetResolution(TempSigImage.HorizontalResolution / 4, TempSigImage.VerticalResolution / 4)
                uniRepDOCPage.addImage(TempSigImage, 400, j - 80, 46, 100)
            End If
            Finally
            ' The Finally block disposes the bitmap and its Graphics even if parsing or drawing
            ' throws.
            TempSigImage.Dispose()
            gphDraw.Dispose()
            End Try

            j = j - 90
        End If
        ' The footer goes only on the current page, which at this point is the last one added.
        Me.CreateFooter(MyDS, uniRepDOCPage)

        ' Page numbers are added only after every page exists, so the total count is final.
        ' pdfPages is zero-based, hence Counter - 1.
        For Counter = 1 To uniRepDOC.pdfPages.Count

            uniRepDOCPage = uniRepDOC.pdfPages(Counter - 1)
            uniRepDOCPage.addParagraph(LangArr(438) & " " & Counter & " " & LangArr(439) & " " & uniRepDOC.pdfPages.Count.ToString, 0, 40, predefinedFont.Courier_Bold, 8, 595, 0, predefinedAlignment.Center)

        Next
        ' The output is always PDFFolder\Auftrag_<id>.pdf, so a second run for the same order
        ' targets the same file.
        GeneratedPDFFile = PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + ".pdf"
        uniRepDOC.createPDF(GeneratedPDFFile)
        ' A terms file in ImageFolder takes priority over one in ImageFolder\IMAGES; at most one
        ' is appended, after the order pages.
        If System.IO.File.Exists(Me.ImageFolder + "\agb" + Lang.ToLower + ".pdf") Then
            Dim mh As New pdfMergerHelper()
            Dim list As ArrayList = New ArrayList()
            list.Add(Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + ".pdf")
            list.Add(Me.ImageFolder + "\agb" + Lang.ToLower + ".pdf")
            ' The merge writes to a _tmp file because the order PDF is one of its inputs.
            mh.MergeFiles(Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + "_tmp.pdf", list)
            ' The original is deleted before the rename, because File.Move throws if the
            ' destination already exists.
            File.Delete(Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + ".pdf")
            File.Move(Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + "_tmp.pdf", Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + ".pdf")
        ElseIf System.IO.File.Exists(Me.ImageFolder + "\IMAGES\agb" + Lang.ToLower + ".pdf") Then
            Dim mh As New pdfMergerHelper()
            Dim list As ArrayList = New ArrayList()
            list.Add(Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + ".pdf")
            list.Add(Me.ImageFolder + "\IMAGES\agb" + Lang.ToLower + ".pdf")
            mh.MergeFiles(Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + "_tmp.pdf", list)
            File.Delete(Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + ".pdf")
            File.Move(Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + "_tmp.pdf", Me.PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + ".pdf")
        End If

    End Sub

    ''' <summary>
    ''' The header image is picked in the order bv03, bv04, bv10. Only if none exists is the smaller
    ''' SOLROLIO.jpg logo used instead.
    ''' </summary>
    Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal NeedArtikelHeader As Boolean)
        Dim SyveZaImage As String = ""

        Dim PreisHeader As String = ImageFolder + "\bv03.jpg"
        Dim SArrangementHeader As String = ImageFolder + "\bv04.jpg"
        Dim VarioHeader As String = ImageFolder + "\bv10.jpg"

        ' Each candidate image is checked for existence in turn; if none exists, SyveZaImage stays
        ' empty and the fallback logo is tried.
        If System.IO.File.Exists(PreisHeader) Then
            SyveZaImage = PreisHeader.ToString
        ElseIf System.IO.File.Exists(SArrangementHeader) Then
            SyveZaImage = SArrangementHeader.ToString
        ElseIf System.IO.File.Exists(VarioHeader) Then
            SyveZaImage = VarioHeader.ToString
        End If

        If System.IO.File.Exists(SyveZaImage) Then
            uniRepDOCPage.addImage(SyveZaImage, 1, 750, 90, 593)
        End If
        If Not (System.IO.File.Exists(SyveZaImage)) Then
            SyveZaImage = ImageFolder + "\SOLROLIO.jpg"
            If System.IO.File.Exists(SyveZaImage) Then
                uniRepDOCPage.addImage(SyveZaImage, 170, 700, 90, 250)
            End If
        End If
        uniRepDOCPage.addText(LangArr(1000), 220, 668, predefinedFont.Courier_Bold, 14) ' Auftragsformblatt

        uniRepDOCPage.addText(LangArr(196), 360, 630, predefinedFont.Courier_Bold, 10)
        ' KundenID -1 prints a fixed label; values below -1 print without the sign, so -1234 shows
        ' "1234"; others print as they are.
        Dim KundenNr As Integer = CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID"))
        If KundenNr = -1 Then
            uniRepDOCPage.addText(LangArr(444), 410, 630, predefinedFont.Courier_Bold, 10)
        ElseIf KundenNr < -1 Then
            uniRepDOCPage.addText(CStr(KundenNr * (-1)), 410, 630, predefinedFont.Courier_Bold, 10)
        Else
            uniRepDOCPage.addText(KundenNr.ToString, 410, 630, predefinedFont.Courier_Bold, 10)
        End If
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString, 360, 618, predefinedFont.Courier_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName2").ToString, 360, 606, predefinedFont.Courier_Bold, 10)

        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeStrasse").ToString, 360, 594, predefinedFont.Courier_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString, 360, 582, predefinedFont.Courier_Bold, 10)

        uniRepDOCPage.addText(LangArr(1001), 50, 630, predefinedFont.Courier_Bold, 10)
        uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum"))), 150, 630, predefinedFont.Courier, 10)

        uniRepDOCPage.addText(LangArr(215), 50, 618, predefinedFont.Courier_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("VertreterVollname").ToString(), 150, 618, predefinedFont.Courier, 10)

        uniRepDOCPage.addText(LangArr(1002), 50, 594, predefinedFont.Courier_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString(), 150, 594, predefinedFont.Courier, 10)

        uniRepDOCPage.addText(LangArr(324), 50, 582, predefinedFont.Courier_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Kundenauftrag").ToString(), 150, 582, predefinedFont.Courier, 10)

        uniRepDOCPage.addText(LangArr(1005), 50, 540, predefinedFont.Courier_Bold, 10) 'Bestellpositionen

        ' Column headings are drawn only where line items follow. Pages for totals or the
        ' signature pass False.
        If NeedArtikelHeader Then
            uniRepDOCPage.addText(LangArr(346), 50, 510, predefinedFont.Courier_Bold, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, predefinedFont.Courier_Bold, 8)
            uniRepDOCPage.addText(LangArr(1003), 360, 510, predefinedFont.Courier_Bold, 8)
            uniRepDOCPage.addText("", 360, 522, predefinedFont.Courier_Bold, 8)

            uniRepDOCPage.addParagraph(LangArr(113), 410, 510, predefinedFont.Courier_Bold, 8, 70, 0, predefinedAlignment.Right)

            uniRepDOCPage.addParagraph(LangArr(421), 470, 510, predefinedFont.Courier_Bold, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(422), 500, 510, predefinedFont.Courier_Bold, 8, 70, 0, predefinedAlignment.Right)

            uniRepDOCPage.drawLine(50, 505, 580, 505, predefinedColor.Black, 2)
        End If

    End Sub
    Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)
        ' The "Valuta" line appears only when the value is above zero; it is converted with
        ' Convert.ToInt32, so a non-numeric value throws.
        If Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0)("Valuta")) > 0 Then
            uniRepDOCPage.addText(LangArr(322) & ": ", 70, 144, predefinedFont.Courier_Bold, 6)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Valuta").ToString(), 130, 144, predefinedFont.Courier, 6)
        End If

        uniRepDOCPage.addText(LangArr(314), 70, 132, predefinedFont.Courier_Bold, 6)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeZahlungsbedingung2").ToString(), 130, 132, predefinedFont.Courier, 6)
        ' GetCurrentText entries 6, 1, 2 and 3 are stacked 12 units apart in that order, under the
        ' payment terms.
        uniRepDOCPage.addText(GetCurrentText(6), 70, 120, predefinedFont.Courier, 6)

        uniRepDOCPage.addText(GetCurrentText(1), 70, 108, predefinedFont.Courier, 6)
        uniRepDOCPage.addText(GetCurrentText(2), 70, 96, predefinedFont.Courier, 6)
        uniRepDOCPage.addText(GetCurrentText(3), 70, 84, predefinedFont.Courier, 6)
    End Sub
End Class
