' Builds an order confirmation PDF from a DataSetConfirmAuftraege order and its positions. MakePDF
' lays out one row per position, with sizes grouped by price, then the order totals, order remarks
' and a handwritten signature redrawn from a hex stroke string. It then writes the file and
' appends a terms PDF when one is found. CreateHeader runs for every new page, giving the detailed
' header only on the first page, and a final pass adds the page numbers and CreateFooter once the
' page count is known. Layout follows a vertical cursor PageY that falls as the page fills; when
' it drops below a threshold, a new page with a short header is started.
Imports UniReport
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports UniReport.PDF.SplitMerge
Imports System.Drawing.Printing
Imports System.Drawing



Public Class ZENVORIOReportClass
    Inherits ReportLibrary.ReportBaseClass

    ''' <summary>
    ''' Not read anywhere in this class.
    ''' </summary>
    Private PrinterOffset As Integer = 50

	Dim sigGraphics As Graphics
	Dim sigBitmap As Bitmap
	Dim hasCapture As Boolean
	Dim oldX, oldY As Integer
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
    ''' Dark blue pen, four units wide, used for every signature stroke drawn in MakePDF.
    ''' </summary>
    Dim szinToll As System.Drawing.Pen = New System.Drawing.Pen(Color.DarkBlue, 4)

    Dim Lang As String
    Dim iPageCounter As Integer = 1

    Dim KundeSentBody As String = ""

    ''' <summary>
    ''' Overrides the MakePDF, creates the order PDF from the dataset and appends the Allgemeine Geschaeftsbedingungen
    ''' if they exist, replacing the old PDF
    ''' </summary>
    ''' <param name="MyDS">Dataset</param>
    ''' <param name="AuftragsID">Primary Key for the AUftraege datatable</param>
    ''' <remarks></remarks>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        ' All pages are added to this document, and it is written to disk only after the footer
        ' pass.
        Dim uniRepDOCDoc As New pdfDocument("ZENVORIO pdf layout", "SOLROLIO GmbH.")	'Megnyitjuk az uniReport.Docot
        Dim uniRepDOCPage As pdfPage	'Letrehozunk egy Page-t

        Dim pageCounter As Integer
        Dim CountedPositions As Integer
        Dim Eurosumme, TotalEurosumme As Decimal

        'Hozzáadunk egy lapot a doc-hoz
        uniRepDOCPage = uniRepDOCDoc.addPage(842, 595)
        'A fejlec:
        CreateHeader(MyDS, uniRepDOCPage, True)
        ' Nur das Symbol holen
        Dim HeaderCurrency As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString()
        ' A blank currency falls back to EUR and is upper-cased. MyCurrency keeps the code for the
        ' totals label, while HeaderCurrency maps EUR to "€" and USD to "$" and leaves any other
        ' code, such as "CHF", as it is.
        If HeaderCurrency.Trim() = "" Then
            HeaderCurrency = "EUR" ' falls es im Datensatz nicht steht, nehmen wir "EUR"
        End If
        HeaderCurrency = UCase(HeaderCurrency.Trim())
        Dim MyCurrency As String = HeaderCurrency ' Kopie für die Summenzeile
        If HeaderCurrency = "EUR" Then HeaderCurrency = "€"
        If HeaderCurrency = "USD" Then HeaderCurrency = "$"
        ' Table rows start at 485, just under the column headings that CreateHeader draws at 510,
        ' since y counts upward from the page bottom.
        Dim PageY As Integer = 485
        CountedPositions = 0
        Eurosumme = 0
        TotalEurosumme = 0

        ' Each position writes its first line at PageY, one or more price lines at PreisY, and an
        ' optional remark line, then moves PageY below what it drew.
        For x As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

            ' Neue Seite beginnen, wenn noetig
            If PageY < 170 Then
                ' Will add the usual data to the uniReport.doc is we are on a new page...
                uniRepDOCPage = uniRepDOCDoc.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                PageY = 485
                pageCounter = pageCounter + 1
            End If

            ' Bild einfuegen, falls vorhanden
            Dim jpgFile As String
            ' Thumbnail path built from the row's Bild value with a TN_ prefix; it is drawn later
            ' only if the file exists.
            jpgFile = ImageFolder + "\IMAGES\TN_" + MyDS.Tables("Auftragspositionen").Rows(x).Item("Bild").ToString.Trim() + ".jpg"

            Dim ProduktID As String = String.Empty
            Dim Groesse As String = String.Empty
            Dim PreisSpalte As String = String.Empty
            Dim Variante As String = String.Empty
            Dim Menge As String = String.Empty
            Dim PreisReal As Decimal = 0
            Dim PreisNormal As Decimal = 0
            Dim TotalPreisNormal As Decimal = 0
            Dim MengeReal As Decimal = 0
            Dim BildViewPort As Integer = 60
            Dim MengeSumme As Integer = 0
            Dim PreisSumme As Decimal = 0
            Dim TotalPreisReal As Decimal = 0
            Dim PosSumme As Integer = 0
            Dim VKPreisSumme As Decimal = 0
            Dim NeedSum As Boolean = False
            'Die Rabatte bestimmen:
            Dim Rabatt1 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(x).Item("Rabatt1Value"))
            Dim Rabatt2 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(x).Item("Rabatt2Value"))
            Dim Rabatt3 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(x).Item("Rabatt3Value"))
            Dim Rabatt4 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(x).Item("Rabatt4Value"))
            Dim Rabatt5 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(x).Item("Rabatt5Value"))
            Dim RabattTotal As Decimal = Rabatt1 + Rabatt2 + Rabatt3 + Rabatt4 + Rabatt5
            Dim Sortimenti As String = MyDS.Tables("Auftragspositionen").Rows(x).Item("Sortiment")
            ' Val turns a blank or non-numeric assortment count into 0.
            Dim Sortimentsanzahl As Integer = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("AnzahlSortimente")))

            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(x).Item("Artikelgruppe").ToString(), 50, PageY, font1, 8)
            Dim Bezeichnung As String = MyDS.Tables("Auftragspositionen").Rows(x).Item("Bezeichnung1").ToString()
            ' Descriptions longer than 30 characters are cut to 30 plus "...", so a 35-character
            ' name prints as 33 characters.
            If Bezeichnung.Length > 30 Then
                Bezeichnung = Left(Bezeichnung, 30) & "..."
            End If
            uniRepDOCPage.addText(Bezeichnung, 120, PageY, font1, 8)

            uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(x).Item("LfzAb"))), 380, PageY, font1, 8)
            If MyDS.Tables("Auftragspositionen").Rows(x).Item("Sortiment") <> "" Then
                ' Shows the assortment count, the assortment, and the pieces per assortment in
                ' brackets, e.g. TotalCount 24 with Sortimentsanzahl 2 prints "2 - X(12)".
                uniRepDOCPage.addText(CStr(Sortimentsanzahl) & " - " & MyDS.Tables("Auftragspositionen").Rows(x).Item("Sortiment") & "(" & (Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("TotalCount")) / Sortimentsanzahl) & ")", 290, PageY, font1, 8)
            End If
            ' Price lines start 20 below the position's first line; each new price group moves
            ' them down another 12.
            Dim PreisY As Integer = PageY - 20
            ' Der erste gefundene Preis gilt
            For i As Integer = 1 To 19
                If i < 10 Then
                    PreisSpalte = "PR0" & i
                    Groesse = "ME0" & i
                Else
                    PreisSpalte = "PR" & i
                    Groesse = "ME" & i
                End If
                Menge = MyDS.Tables("Auftragspositionen").Rows(x).Item(Groesse)
                If Format(Val(Menge), "#") <> "" Then
                    PreisNormal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(x).Item(PreisSpalte))
                    Exit For
                End If
            Next
            ' Walks all 19 size columns. Each size with a variant label gets a column 20 wide,
            ' starting at x 60, with its quantity below. Consecutive sizes with the same price are
            ' summed, and a price change on a size with a quantity closes the open group as its
            ' own line.
            For i As Integer = 1 To 19
                If i < 10 Then
                    ProduktID = "GR0" & i
                    Groesse = "ME0" & i
                    PreisSpalte = "PR0" & i
                Else
                    ProduktID = "GR" & i
                    Groesse = "ME" & i
                    PreisSpalte = "PR" & i
                End If
                Variante = MyDS.Tables("Auftragspositionen").Rows(x).Item(ProduktID).ToString.Trim()
                Menge = MyDS.Tables("Auftragspositionen").Rows(x).Item(Groesse)
                PreisReal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(x).Item(PreisSpalte))

                If Variante <> "" Then
                    uniRepDOCPage.addText(Variante, BildViewPort, PageY - 12, font1, 6, predefinedColor.Blue)
                    If PreisNormal = PreisReal Then
                        uniRepDOCPage.addText(Format(Val(Menge), "#"), BildViewPort, PreisY, font1, 6, predefinedColor.Blue)
                    End If
                    ' Menge is still a string here and is compared numerically through late
                    ' binding.
                    If Menge > 0 Then
                        ' Zwischensumme einfuegen, falls noetig
                        If Not (PreisNormal = PreisReal) Then
                            uniRepDOCPage.addParagraph(Format(MengeSumme, "#"), 400, PreisY, font1, 8, 70, 0, alignCenter, predefinedColor.Blue)
                            uniRepDOCPage.addParagraph(PreisNormal.ToString("#,##0.00"), 450, PreisY, font1, 8, 70, 0, alignCenter, predefinedColor.Blue)
                            uniRepDOCPage.addParagraph(PreisSumme.ToString("#,##0.00") + " " + HeaderCurrency, 500, PreisY, font1, 8, 70, 0, alignCenter)
                            PreisNormal = PreisReal
                            PreisSumme = 0
                            MengeSumme = 0
                            PreisY -= 12
                            uniRepDOCPage.addText(Format(Val(Menge), "#"), BildViewPort, PreisY, font1, 6, predefinedColor.Blue)
                            NeedSum = True
                        End If
                        PreisSumme = PreisSumme + (PreisReal * (Val(Menge)))
                        MengeSumme = MengeSumme + (Val(Menge))
                        ' With an assortment set, quantities and amounts count once per
                        ' assortment: 3 pieces at 40.00 with 15 % discount and Sortimentsanzahl 2
                        ' add 6 to CountedPositions and 204 to TotalEurosumme.
                        If Not Sortimenti.Equals("") Then
                            ' Das Sortiment ist gesetzt
                            CountedPositions += (Val(Menge) * Sortimentsanzahl)
                            'Preise inkl. MwSt
                            Eurosumme = (PreisReal * Val(Menge) - (PreisReal * Val(Menge) * RabattTotal / 100)) * Sortimentsanzahl
                        Else
                            CountedPositions += Val(Menge)
                            'Preise inkl. MwSt
                            Eurosumme = PreisReal * Val(Menge) - (PreisReal * Val(Menge) * RabattTotal / 100)
                        End If
                        TotalEurosumme += Eurosumme
                        ' PosSumme and VKPreisSumme are accumulated but not printed.
                        PosSumme += Val(Menge)
                        VKPreisSumme += (PreisReal * (Val(Menge)))
                    End If
                    BildViewPort = BildViewPort + 20

                End If
            Next
            ' Prints the row's VKPreis one line below the last price line.
            uniRepDOCPage.addText(LangArr(1012) + " " + Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(x).Item("VKPreis")).ToString("#,##0.00") + " " + HeaderCurrency, 50, PreisY - 12, font1, 8)

            ' The loop prints only the price groups it closes, so the last group is still open
            ' here and is printed in every case.
            If (Not NeedSum) Or (NeedSum And (MengeSumme > 0)) Then
                ' Echte Zeile einfuegen
                Dim TotalAnzahl As String = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("TotalCount")), "#")
                Dim TotalAnzahlInt As Integer = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("TotalCount")))
                Dim LocalUnitDescriptionFull As String = " " & MyDS.Tables("Auftragspositionen").Rows(x).Item("Einheit")
                Dim LocalUnitDescription = "pcs"
                If Not (Trim(LocalUnitDescriptionFull) = "") Then
                    LocalUnitDescription = Trim(LocalUnitDescriptionFull)
                End If

                ' Unit price of the open group less the position discount: 50.00 at 15 % gives
                ' 42.50.
                TotalPreisNormal = PreisNormal - ((PreisNormal * RabattTotal) / 100)
                ' When there is an assortment and TotalCount is positive, the group amount is
                ' multiplied by the assortment count, and the quantity is printed padded with
                ' eight spaces.
                If TotalAnzahlInt > 0 And Not Sortimenti.Equals("") Then
                    TotalPreisReal = (PreisSumme - ((PreisSumme * RabattTotal) / 100)) * Sortimentsanzahl
                    TotalAnzahl = "        " & CStr(TotalAnzahlInt)
                    uniRepDOCPage.addParagraph(TotalAnzahl, 415, PreisY, font2, 8, 70, 0, alignCenter, predefinedColor.Blue)
                Else
                    TotalPreisReal = PreisSumme - ((PreisSumme * RabattTotal) / 100)
                    uniRepDOCPage.addParagraph(TotalAnzahl, 415, PreisY, font2, 8, 70, 0, alignCenter, predefinedColor.Blue)
                End If
                ' Rabatt hinzufuegen:
                If Not RabattTotal = 0 Then
                    ' The summed discount percentage goes on the position's first line at x 230,
                    ' not on the price line.
                    uniRepDOCPage.addText(CStr(RabattTotal) & " % " + LangArr(333), 230, PageY, font2, 8, predefinedColor.Blue)
                End If

                uniRepDOCPage.addParagraph(TotalPreisNormal.ToString("#,##0.00") + " " + HeaderCurrency, 455, PreisY, font2, 8, 70, 0, alignCenter, predefinedColor.Blue)
                uniRepDOCPage.addParagraph(TotalPreisReal.ToString("#,##0.00") + " " + HeaderCurrency, 505, PreisY, font2, 8, 70, 0, alignCenter)

                ' The order-level Rabatt percentage applied to this line total is shown beneath
                ' it, e.g. 204 at 3 % shows 6.12.
                Dim RabattPreis As Decimal = (TotalPreisReal * Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"))) / 100
                If Not RabattPreis = 0 Then
                    uniRepDOCPage.addParagraph(RabattPreis.ToString("#,##0.00") + " " + HeaderCurrency, 505, PreisY - 12, font2, 8, 70, 0, alignCenter)
                End If
            End If

            ' Bild einfuegen, falls Bild gefunden wurde
            If System.IO.File.Exists(jpgFile) Then
                Using srcImage As System.Drawing.Image = System.Drawing.Image.FromFile(jpgFile)
                    Using bmpImage As New System.Drawing.Bitmap(srcImage)
                        uniRepDOCPage.addImage(bmpImage, 400, PreisY)
                    End Using
                End Using
            End If

            ' Bemerkungen anspringen, falls auch vorhanden
            If (Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(x).Item("Positionsbemerkung"))))) > 0 Or _
        (Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(x).Item("Kundenartikel"))))) > 0 Or _
        (Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(x).Item("Artikelbemerkung"))))) > 0 Then
                ' Eine Bemerkungszeile einfuegen
                Dim Bemerkungsfeld As String = String.Empty

                ' The customer article and the article remark each get a LangArr label and are
                ' followed by three spaces; the position remark is appended last without a label.
                If (Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(x).Item("Kundenartikel"))))) > 0 Then
                    Bemerkungsfeld = Bemerkungsfeld + LangArr(150) + ": " + Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(x).Item("Kundenartikel"))) + "   "
                End If

                If (Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(x).Item("Artikelbemerkung"))))) > 0 Then
                    Bemerkungsfeld = Bemerkungsfeld + LangArr(148) + ": " + Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(x).Item("Artikelbemerkung"))) + "   "
                End If

                Bemerkungsfeld = Bemerkungsfeld + MyDS.Tables("Auftragspositionen").Rows(x).Item("Positionsbemerkung")

                uniRepDOCPage.addText(Bemerkungsfeld, 50, PreisY - 27, font2, 8, predefinedColor.DarkRed)
                uniRepDOCPage.drawLine(50, PreisY - 33, 580, PreisY - 33, predefinedColor.Black, 1)
                PageY = PreisY - 45
            Else
                uniRepDOCPage.drawLine(50, PreisY - 27, 580, PreisY - 27)
                PageY = PreisY - 40
            End If

            ' Checked after the row as well, so the totals after the last position also land on a
            ' page with room left.
            If PageY < 170 Then
                ' Will add the usual data to the uniReport.doc is we are on a new page...
                uniRepDOCPage = uniRepDOCDoc.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                PageY = 780
                pageCounter = pageCounter + 1
            End If
        Next
        ' The totals row is drawn at the current cursor on whichever page is current, with a rule
        ' 15 above it.
        uniRepDOCPage.drawLine(50, PageY + 15, 580, PageY + 15)
        uniRepDOCPage.addText(LangArr(1004), 50, PageY, font2, 10)
        uniRepDOCPage.addText(MyCurrency, 280, PageY, font2, 10)
        uniRepDOCPage.addParagraph(Format(CountedPositions, "#"), 415, PageY, font2, 10, 70, 0, alignCenter, predefinedColor.Blue)
        uniRepDOCPage.addParagraph(TotalEurosumme.ToString("#,##0.00") + " " + HeaderCurrency, 505, PageY, font2, 10, 70, 0, alignCenter)

        ' The order discount is shown only when positive: a total of 1000.00 at 3 % prints 30.00
        ' and a final price of 970.00.
        If Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            PageY = PageY - 18
            Dim Prozente As Decimal = Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"))
            Dim Rabatt As Decimal = (TotalEurosumme * (Prozente / 100))

            uniRepDOCPage.addText(LangArr(473) + " " + Prozente.ToString("#,##0.00") + " %", 50, PageY, font1, 8)
            uniRepDOCPage.addParagraph(Rabatt.ToString("#,##0.00") + " " + HeaderCurrency, 500, PageY, font1, 8, 70, 0, alignCenter)
            PageY = PageY - 18

            Dim Endpreis As Decimal = TotalEurosumme - Rabatt
            uniRepDOCPage.addText(LangArr(422), 50, PageY, font2, 8)
            uniRepDOCPage.addParagraph(Endpreis.ToString("#,##0.00") + " " + HeaderCurrency, 500, PageY, font2, 8, 70, 0, alignCenter)
        End If

        ' Leaves 50 units of space; if fewer than 200 remain, remarks and signature move to a new
        ' page starting at 780.
        PageY = PageY - 50

        ' Neue Seite beginnen, wenn noetig
        If PageY < 200 Then
            PageY = 780
            ' Will add the usual data to the uniReport.doc is we are on a new page...
            uniRepDOCPage = uniRepDOCDoc.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, False)
            pageCounter = pageCounter + 1
        End If

        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 50, PageY, font2, 10, predefinedColor.DarkRed)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungBemerkung"), 50, PageY - 20, font2, 10, predefinedColor.DarkRed)
        ' The VAT ID line is written only when the field is not an empty string.
        If Not MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").Equals("") Then
            uniRepDOCPage.addText(LangArr(309) & MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID"), 50, PageY - 40, font2, 10)
        End If

        uniRepDOCPage.addText(LangArr(417), 400, PageY - 75, font1, 10)

        ' 600 * 4 \ 3 and 276 * 4 \ 3 give an 800 by 368 bitmap, matching the white fill rectangle
        ' below.
        Dim bmp As New Bitmap(600 * 4 \ 3, 276 * 4 \ 3)
        Dim sigtext As String
        gphDraw = Graphics.FromImage(bmp)
        Try
        ' A missing or unreadable Signatur value leaves sigtext empty, which skips the stroke
        ' drawing.
        Try
            sigtext = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            sigtext = ""
        End Try
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
        ' Two strings are passed to parseString at y offsets -32 and 32 on the bitmap before any
        ' signature strokes are drawn.
        parseString(gphDraw, 0, -32, TotalEurosumme.ToString() + " eur " + TotalEurosumme.ToString() + " p " + Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString())
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        If Not sigtext = "" Then
            SigData = sigtext
            If SigData.Length > 0 Then
                Dim xx As Int16 = 0
                Dim lastX1 As Int16 = 0
                Dim lastY1 As Int16 = 0
                Dim toX1 As Int16 = 0
                Dim toY1 As Int16 = 0

                ' The signature is a run of four-hex-digit groups, two digits for x and two for y.
                ' The first group sets the start point, and the string length must be a multiple
                ' of four or Substring throws.
                lastX1 = Int16.Parse(SigData.Substring(xx, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                lastY1 = Int16.Parse(SigData.Substring(xx + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                While xx < sigtext.Length
                    Dim tmp_X As String = SigData.Substring(xx, 2)
                    Dim tmp_Y As String = SigData.Substring(xx + 2, 2)
                    toX1 = Int16.Parse(tmp_X, System.Globalization.NumberStyles.AllowHexSpecifier)
                    toY1 = Int16.Parse(tmp_Y, System.Globalization.NumberStyles.AllowHexSpecifier)
                    ' A y above 127 marks a pen lift: the point becomes the new start after
                    ' subtracting 128 and nothing is drawn. For example, "0A8A" moves to (10, 10)
                    ' and a following "1414" draws from (40, 40) to (80, 80) after the scale of 4.
                    If toY1 > 127 Then
                        lastX1 = toX1
                        lastY1 = toY1 - 128
                    Else
                        gphDraw.DrawLine(szinToll, lastX1 * 4, lastY1 * 4, toX1 * 4, toY1 * 4)
                        lastX1 = toX1
                        lastY1 = toY1
                    End If
                    xx = xx + 4
                End While

                ' Dividing the resolution by 4 undoes the 4x stroke scaling when the bitmap is
                ' placed on the page.
                If bmp.HorizontalResolution > 0 Then bmp.SetResolution(bmp.HorizontalResolution / 4, bmp.VerticalResolution / 4)
				uniRepDOCPage.addImage(bmp, 400, PageY - 70, 138 / 3, 300 / 3)
            End If
        End If
        Finally
        ' The bitmap and its Graphics are disposed in every case, including when no signature was
        ' drawn.
        bmp.Dispose()
        gphDraw.Dispose()
        End Try

        ' Signature rule drawn below the signature image and the LangArr(417) text on the current
        ' page.
        uniRepDOCPage.drawLine(400, PageY - 60, 570, PageY - 60, predefinedColor.Black, 1)
        'Die Footer auf alle Seiten

        For i As Integer = 1 To uniRepDOCDoc.pdfPages.Count
            uniRepDOCPage = uniRepDOCDoc.pdfPages(i - 1)
            uniRepDOCPage.addParagraph(LangArr(438) + " " + CStr(i) + " " + LangArr(439) + " " & uniRepDOCDoc.pdfPages.Count.ToString, 0, 95, font2, 8, 595, 0, alignRight)
            CreateFooter(MyDS, uniRepDOCPage)
        Next

        ' Stored in the inherited GeneratedPDFFile, named Auftrag_ followed by the order ID.
        GeneratedPDFFile = PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + ".pdf"

        ' Create the pdf
        uniRepDOCDoc.createPDF(GeneratedPDFFile)

        ' Append agb if existent
        If System.IO.File.Exists(ImageFolder & "\" & "agb" & LangArr(1111).ToLower() & ".pdf") Then
            Dim pdfMergeHelper As New pdfMergerHelper()
            Dim files As ArrayList = New ArrayList()
            files.Add(PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + ".pdf")
            files.Add(ImageFolder & "\" & "agb" & LangArr(1111).ToLower() & ".pdf")
            ' The merge writes to a _tmp file; the order PDF is deleted only after that, and the
            ' merged file is renamed to the original name.
            pdfMergeHelper.MergeFiles(PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + "_tmp" + ".pdf", files)
            System.IO.File.Delete(PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + ".pdf")
            System.IO.File.Move(PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + "_tmp" + ".pdf", PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + ".pdf")
        Else
            ' Same merge as above, but for a terms file found in the IMAGES subfolder.
            If System.IO.File.Exists(ImageFolder & "\IMAGES\" & "agb" & LangArr(1111).ToLower() & ".pdf") Then
                Dim pdfMergeHelper As New pdfMergerHelper()
                Dim files As ArrayList = New ArrayList()
                files.Add(PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + ".pdf")
                files.Add(ImageFolder & "\IMAGES\" & "agb" & LangArr(1111).ToLower() & ".pdf")
                pdfMergeHelper.MergeFiles(PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + "_tmp" + ".pdf", files)
                System.IO.File.Delete(PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + ".pdf")
                System.IO.File.Move(PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + "_tmp" + ".pdf", PDFFolder & "\" & "Auftrag_" + AuftragsID.ToString() + ".pdf")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a header (a detailed one for the first page, a short one for the following pages)
    ''' </summary>
    ''' <param name="MyDS">Dataset</param>
    ''' <param name="uniRepDOCPage">pdf page</param>
    ''' <param name="NeedArtikelHeader">should come the header for the first or the artikel page?</param>
    ''' <remarks></remarks>
    Public Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal NeedArtikelHeader As Boolean)
        Dim imageFilename As String
        Dim KundeString As String

        ' True only for the first page. Later pages get a single line at y 800 that names the
        ' order and the customer.
        If NeedArtikelHeader Then
            imageFilename = ImageFolder & "\" & "ZENVORIO.jpg"
            ' The logo is chosen from three files in fallback order; if none exists, no logo is
            ' drawn.
            If Not System.IO.File.Exists(imageFilename) Then
                ' Falls Zenvorio nicht mehr gefunden wurde, nehmen wir Zenvorio logo1
                imageFilename = ImageFolder & "\" & "Zenvorio logo1.jpg"
            End If

            If Not System.IO.File.Exists(imageFilename) Then
                ' Fallback SOLROLIO
                imageFilename = ImageFolder & "\" & "SOLROLIO.jpg"
            End If

            If System.IO.File.Exists(imageFilename) Then
                uniRepDOCPage.addImage(imageFilename, 50, 730, 40, 160)
            End If

            uniRepDOCPage.addText(GetCurrentText(1), 460, 730, font1, 8)
            uniRepDOCPage.addText(GetCurrentText(2), 460, 720, font1, 8)
            uniRepDOCPage.addText(GetCurrentText(3), 460, 710, font1, 8)
            uniRepDOCPage.addText(GetCurrentText(4), 460, 700, font1, 8)
            uniRepDOCPage.addText(GetCurrentText(5), 460, 690, font1, 8)

            uniRepDOCPage.addText("ZENVORIO Shoes BV, Example Street 1, 1000 AA EXAMPLETOWN", 50, 690, font1, 10)

            'Das Liniechen fuer den Fensterumschlag:
            uniRepDOCPage.drawLine(50, 687, 303, 687)

            ' Customer address block under the LangArr(1000) heading, one line every 12 units.
            uniRepDOCPage.addText(LangArr(1000), 50, 658, font2, 14)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString(), 50, 642, font2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString(), 50, 630, font2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString(), 50, 618, font2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString() + " " + MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString(), 50, 606, font2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString(), 50, 594, font2, 10)


            ' Delivery address block under its own LangArr heading.
            uniRepDOCPage.addText(LangArr(471), 50, 576, font2, 10)
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse"), 50, 564, font1, 10)
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"), 50, 552, font1, 10)
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferland"), 50, 540, font1, 10)

            ' Order details to the right: order date, Vertreter name, order ID and the customer's
            ' own order reference.
            uniRepDOCPage.addText(LangArr(1001), 360, 642, font2, 10)
            uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))), 460, 642, font1, 10)
            uniRepDOCPage.addText(LangArr(215), 360, 630, font2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString(), 460, 630, font1, 10)
            uniRepDOCPage.addText(LangArr(1002), 360, 618, font2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString(), 460, 618, font1, 10)
            uniRepDOCPage.addText(LangArr(324), 360, 594, font2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString(), 460, 594, font1, 10)

            uniRepDOCPage.addText(LangArr(1005), 360, 540, font2, 10)

            ' Column headings at y 510 line up with the x positions MakePDF uses for position
            ' rows; the rule at 505 sits just above the first row at 485.
            uniRepDOCPage.addText(LangArr(346), 50, 510, font2, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, font2, 8)
            uniRepDOCPage.addText(LangArr(354) + "/" + LangArr(113), 290, 510, font2, 8)
            uniRepDOCPage.addText(LangArr(1003), 380, 510, font2, 8)
            uniRepDOCPage.addParagraph(LangArr(1010), 420, 510, font2, 8, 70, 0, alignCenter)
            uniRepDOCPage.addParagraph(LangArr(1011), 465, 510, font2, 8, 70, 0, alignCenter)
            uniRepDOCPage.addParagraph(LangArr(1013), 510, 510, font2, 8, 70, 0, alignCenter)
            uniRepDOCPage.drawLine(50, 505, 580, 505, predefinedColor.Black, 2)
        Else
            ' A KundenID of -1 prints the LangArr(444) text; any other ID prints as its absolute
            ' value, so -42 shows as 42.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                KundeString = LangArr(444)
            Else
                Dim kid As Integer = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")))
                KundeString = kid.ToString()
            End If


            uniRepDOCPage.addText("ZENVORIO Shoes BV, " + LangArr(437) + " " + MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString() + ", " + LangArr(196) + ": " + KundeString, 180, 800, font1, 10)


        End If
    End Sub
    ''' <summary>
    ''' The pdf's footer. We need five lines here.
    ''' </summary>
    ''' <param name="MyDS">Dataset</param>
    ''' <param name="uniRepDOCPage">pdf page</param>
    ''' <remarks></remarks>
    Public Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)

        ' Five GetCurrentText lines (6 to 10) from y 80 down to 40 in small type, below the page
        ' number line that MakePDF adds at y 95.
        uniRepDOCPage.addText(GetCurrentText(6), 50, 80, font1, 6)
        uniRepDOCPage.addText(GetCurrentText(7), 50, 70, font1, 6)
        uniRepDOCPage.addText(GetCurrentText(8), 50, 60, font1, 6)
        uniRepDOCPage.addText(GetCurrentText(9), 50, 50, font1, 6)
        uniRepDOCPage.addText(GetCurrentText(10), 50, 40, font1, 6)
    End Sub


End Class
