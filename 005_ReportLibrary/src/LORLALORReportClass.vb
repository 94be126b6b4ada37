' Builds a paginated PDF order confirmation from a DataSetConfirmAuftraege. It writes one table
' row per position and fills per-size quantity columns, summary totals, a signature image drawn
' from a hex point string, and "page i of n" footers, then saves the file under PDFFolder. MakePDF
' drives everything and owns the running y coordinate. CreateHeader draws the first-page header or
' the short header on follow-up pages. fillCollection supplies the size-label-to-x-column maps.
' The x coordinates of the grid lines in CreateHeader and in MakePDF must stay identical, or the
' row separators no longer line up with the header columns.
Imports UniReport
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports System.Math
Imports Microsoft.VisualBasic.Collection

''' <summary>
''' Overrides MakePDF from ReportBaseClass and relies on inherited members used here without
''' declaration: LangArr for label text, ImageFolder, PDFFolder, GeneratedPDFFile and parseString.
''' </summary>
Public Class LORLALORReportClass
    Inherits ReportBaseClass

    Private Lang As String

    ''' <summary>
    ''' Works top-down on each page, with y decreasing as rows are added. Each position row takes 15
    ''' points, or 30 with a remark line, plus 10 more for every price change inside its sizes. A
    ''' new page starts whenever y drops below 90, and the output file is only written after all
    ''' pages, including the footer numbering, are complete.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        ' DocumentNr fängt bei 0 an
        ' er wird immer um 1 erhöht wenn eine neue Seite angefangen wird.
        ' dadurch kann somit die Anzahl der erstellten Seiten ermittelt werden.

        Dim i, j As Integer '= counter

        ' The dark blue pen of width 4 is used only for the signature strokes in the bitmap; both
        ' pens are released in the outer Finally.
        Dim DrawPen As New System.Drawing.Pen(System.Drawing.Color.DarkBlue, 4)
        Dim ThinPen As New System.Drawing.Pen(System.Drawing.Color.DimGray, 2)
        ' The Finally of this Try disposes the pens even when a data lookup, a number conversion
        ' or the file write throws, so an exception still propagates but without leaking GDI
        ' objects.
        Try

        ' The document is constructed with a title string and an author string, and pages are
        ' added to it one at a time by addPage.
        Dim myPDF As New pdfDocument("LORLALOR .pdf layout", "SOLROLIO GmbH.")
        ' Every page, including later ones created on page breaks, is added with the same 595 by
        ' 842 dimensions.
        Dim pdfPg As pdfPage = myPDF.addPage(595, 842)

        ' True selects the full header whose table grid ends with a horizontal line at y=380,
        ' which is why Linesgin starts at 380 for the first row.
        CreateHeader(MyDS, pdfPg, True)

        Dim UnitPrice As String

        ' Only the first Auftraege row is used for order-level data throughout this method. A
        ' blank currency falls back to EUR, and the code is trimmed and uppercased: " usd" becomes
        ' "USD" and then "$", "eur" becomes "€", and any other code such as "CHF" is printed as
        ' the code itself.
        Dim Waehrung As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        If Waehrung.Trim() = "" Then Waehrung = "EUR"
        Waehrung = UCase(Waehrung.Trim)
        UnitPrice = Waehrung
        ' UnitPrice keeps the three-letter code, while Waehrung is replaced by the symbol that is
        ' appended to every printed amount.
        If Waehrung = "EUR" Then Waehrung = "€"
        If Waehrung = "USD" Then Waehrung = "$"

        ' In der Sparte Übersicht

        Dim VerticalPosition As Integer = 370 ' (Format A4 = 595) von links nach rechts
        ' Incremented on each page break, so after the loop it equals the number of pages minus
        ' one.
        Dim DocumentNr As Integer = 0

        ' Sums the TotalCount column of all rows, not the per-size quantities actually printed; it
        ' feeds the totals line and the signature bitmap text.
        Dim TotalCount As Integer = 0 ' enthält die Gesamtmenge aller Artikel
        ' Decimal accumulator of each row's TotalEKWert column; it is printed in de-de number
        ' format on the totals line.
        Dim TotalEKWert As Decimal = 0 ' enthält den Einkaufswert aller Artikel

        ' Argument 0 to 5 selects the size raster; each collection maps a size label (the GR
        ' value) to the x coordinate of its quantity column.
        Dim collGZ20 As Collection = fillCollection(0)
        Dim collGZ40 As Collection = fillCollection(1)
        Dim collGZ60 As Collection = fillCollection(2)
        Dim collGZ80 As Collection = fillCollection(3)
        Dim collGZ120 As Collection = fillCollection(4)
        Dim collGZ200 As Collection = fillCollection(5)

        ' Top y of the vertical separators for the row being drawn. It starts at the header's
        ' bottom line (380), becomes 545 on follow-up pages to match the line CreateHeader draws
        ' there, and otherwise takes the previous row's bottom line.
        Dim Linesgin As Integer = 380
        ' Bottom y of the current row's vertical separators, set from the horizontal line drawn
        ' under the row.
        Dim LineStart As Integer = 0
        ' Position 380 ist eine Arbeitsposition die dann nachher in der Tabelle wieder rückgängig gemacht wird
        For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            ' Checks the page break before a row is written. The end-of-loop check normally
            ' already triggers it, so this catches rows that start below 90 by other means.
            If VerticalPosition < 90 Then ' Seite gewechselt
                pdfPg = myPDF.addPage(595, 842)
                CreateHeader(MyDS, pdfPg, False)
                VerticalPosition = 535
                DocumentNr += 1
                Linesgin = 545
            End If


            ' Per-row working values. GR/ME/PR hold the size label, quantity and price for one of
            ' the 14 size slots, and the Key variables hold the column names being read.
            Dim GRKey As String = String.Empty
            Dim GRWert As String = String.Empty
            Dim MEKey As String = String.Empty
            Dim MEWert As String = String.Empty
            Dim PRKey As String = String.Empty
            Dim PRWert As String = String.Empty
            Dim ItemPrice As Integer = 0    ' Artikelpreis (Stückpreis)
            Dim CurrentPrice As Decimal = 0 ' Verkaufspreis (Anzahl x Artikelpreis)
            ' Stays -1 when Bild03 is empty or not an integer, and -1 matches no Case below. Such
            ' rows get no size quantities or unit price, but still get totals, remark and grid
            ' lines.
            Dim eindeutigeGagenId As Integer = -1
            Dim Groesse As Integer = 0
            Dim fixedSpalte As Integer = 0
            ' Width of the right-aligned quantity paragraph. It is 20 by default, widened to 25
            ' for the columns whose header paragraphs are 35 wide, and reset after each size.
            Dim spaltenDelta As Integer = 20 ' entferteste Spalte
            ' Price of the last size slot with a positive quantity. Several Cases print it after
            ' the loop and also compare it with the next price to detect a change.
            Dim lastPrice As String = String.Empty
            Dim TestCount As String = "   "

            ' Bild03 selects the size raster. A DBNull or non-numeric value makes Convert.ToInt32
            ' throw, and the empty Catch leaves eindeutigeGagenId at -1.
            If Not (MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild03").Equals("")) Then
                Try
                    eindeutigeGagenId = Convert.ToInt32(MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild03"))
                Catch ex As Exception
                End Try
            End If

            ' Cuts to 14 characters plus "..." so the value stays inside the first column. A
            ' 20-character article text becomes 17 characters.
            Dim myArtikelNummer As String = MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1").ToString
            If myArtikelNummer.Length > 14 Then
                myArtikelNummer = Left(myArtikelNummer, 14) + "..."
            End If
            pdfPg.addText(myArtikelNummer, 12, VerticalPosition, predefinedFont.Helvetica, 7)
            ' addParagraph takes x, y, font, size, then a box width, so the two text columns wrap
            ' inside 37 and 17 points.
            pdfPg.addParagraph(MyDS.Tables("Auftragspositionen").Rows(i).Item("AuftragspositionText01"), 75, VerticalPosition, predefinedFont.Helvetica, 7, 37, 0, predefinedAlignment.Left)
            pdfPg.addParagraph(MyDS.Tables("Auftragspositionen").Rows(i).Item("AuftragspositionText05"), 115, VerticalPosition, predefinedFont.Helvetica, 7, 17, 0, predefinedAlignment.Left)
            ' Formats the colour number to three digits, so 7 prints as "007". A non-numeric or
            ' null Farbnummer throws here and aborts the report.
            pdfPg.addParagraph(Convert.ToInt32(MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbnummer")).ToString("000"), 145, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)
            ' Raster 0 leaves its marker cell empty; any other value prints the raw Bild03 text in
            ' the narrow column at x=238.
            If eindeutigeGagenId = 0 Then
                pdfPg.addText("", 238, VerticalPosition, predefinedFont.Helvetica, 7)
            Else
                pdfPg.addText(MyDS.Tables("Auftragspositionen").Rows(i).Item("Bild03").ToString, 238, VerticalPosition, predefinedFont.Helvetica, 7)
            End If
            ' Each Case walks the 14 size slots of the row with the raster collection matching
            ' Bild03. Cases 1 to 4 share the same price-change logic and differ only in the
            ' collection consulted.
            Select Case eindeutigeGagenId

                ' Raster 0 has a single quantity column at x=248. Every slot with a positive
                ' quantity prints there at the same position, and only the price of the last such
                ' slot is kept.
                Case 0
                    ' Design-Kollektion
                    ' T-Shirt-Kollektion
                    ' Druck-Kollektion
                    ' Artikel DTS & DHS

                    For j = 1 To 14
                        ' Builds the zero-padded column names GR01..GR09 and then GR10..GR14, so
                        ' j=3 gives "GR03" and j=12 gives "GR12".
                        If j < 10 Then
                            GRKey = "GR0" & j
                            MEKey = "ME0" & j
                            PRKey = "PR0" & j
                        Else
                            GRKey = "GR" & j
                            MEKey = "ME" & j
                            PRKey = "PR" & j
                        End If

                        ' The string variables receive the raw column values. A DBNull in any of
                        ' these columns cannot be converted to String and throws.
                        GRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(GRKey)
                        MEWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(MEKey)
                        PRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(PRKey)

                        ' A slot counts if its label is a raster-0 key or if it has a positive
                        ' quantity, so any size with a quantity is printed in this raster.
                        If collGZ20.Contains(GRWert) Or MEWert > 0 Then
                            Groesse = 248
                            ' Both keys in collGZ20 map to 248, so Groesse is 248 either way.
                            If GRWert.Equals("1") Then Groesse = collGZ20(GRWert)
                            If MEWert > 0 Then ' Menge ungleich 0 
                                lastPrice = PRWert
                                pdfPg.addParagraph(MEWert.ToString, Groesse, VerticalPosition, predefinedFont.Helvetica, 7, spaltenDelta, 0, predefinedAlignment.Right)
                            End If
                            spaltenDelta = 20
                        End If

                    Next

                    ' Prints the kept price at x=745 in de-de format, so "12.5" becomes "12,50 €".
                    ' If no slot had a positive quantity, lastPrice is empty and Convert.ToDecimal
                    ' throws.
                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)


                ' Raster 1: only labels found in collGZ40 are placed; labels not in the map are
                ' skipped even when they have a quantity.
                Case 1
                    ' Kinderkollektion

                    For j = 1 To 14
                        If j < 10 Then
                            GRKey = "GR0" & j
                            MEKey = "ME0" & j
                            PRKey = "PR0" & j
                        Else
                            GRKey = "GR" & j
                            MEKey = "ME" & j
                            PRKey = "PR" & j
                        End If

                        GRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(GRKey)
                        MEWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(MEKey)
                        PRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(PRKey)

                        ' Collection lookup by string key is case-insensitive, so "xl" finds the
                        ' same entry as "XL"; the stored item is the column x coordinate.
                        If collGZ40.Contains(GRWert) Then
                            Groesse = collGZ40(GRWert)

                            ' These five x values are the columns whose header paragraphs are 35
                            ' points wide, so quantities there get a 25-point box instead of 20.
                            If Groesse = 315 Or Groesse = 380 Or Groesse = 445 Or Groesse = 510 Or Groesse = 278 Then
                                spaltenDelta = 25
                            End If

                            If MEWert > 0 Then ' Menge ungleich 0 
                                ' The first positive quantity sets lastPrice. When a later size
                                ' has a different price, the previous price is printed on the
                                ' current line and y moves down 10. For example, sizes 36 and 38
                                ' at 12.50 and size 40 at 13.00 put 36, 38 and "12,50" on line y,
                                ' then 40 and finally "13,00" on y-10.
                                If lastPrice.Length = 0 Or PRWert.Equals(lastPrice) Then
                                    lastPrice = PRWert
                                Else
                                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)
                                    VerticalPosition -= 10
                                    lastPrice = PRWert
                                End If
                                pdfPg.addParagraph(MEWert.ToString, Groesse, VerticalPosition, predefinedFont.Helvetica, 7, spaltenDelta, 0, predefinedAlignment.Right)
                            End If
                            ' Resets the box width so a 25-point width for one column does not
                            ' carry over to the next size.
                            spaltenDelta = 20
                        End If

                    Next
                    ' Prints the price of the last price group on the row's current line; like
                    ' Case 0 it needs at least one positive quantity.
                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)

                ' Raster 2 repeats Case 1's placement and price-change logic against the collGZ60
                ' map.
                Case 2
                    ' Festkollektion

                    For j = 1 To 14
                        If j < 10 Then
                            GRKey = "GR0" & j
                            MEKey = "ME0" & j
                            PRKey = "PR0" & j
                        Else
                            GRKey = "GR" & j
                            MEKey = "ME" & j
                            PRKey = "PR" & j
                        End If

                        GRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(GRKey)
                        MEWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(MEKey)
                        PRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(PRKey)

                        If collGZ60.Contains(GRWert) Then
                            Groesse = collGZ60(GRWert)

                            If Groesse = 315 Or Groesse = 380 Or Groesse = 445 Or Groesse = 510 Or Groesse = 278 Then
                                spaltenDelta = 25
                            End If

                            If MEWert > 0 Then ' Menge ungleich 0 
                                If lastPrice.Length = 0 Or PRWert.Equals(lastPrice) Then
                                    lastPrice = PRWert
                                Else
                                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)
                                    VerticalPosition -= 10
                                    lastPrice = PRWert
                                End If
                                pdfPg.addParagraph(MEWert.ToString, Groesse, VerticalPosition, predefinedFont.Helvetica, 7, spaltenDelta, 0, predefinedAlignment.Right)
                            End If

                            spaltenDelta = 20
                        End If

                    Next
                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)

                ' Raster 3 looks a label up in collGZ80 first and only falls back to the collGZ200
                ' map when it is missing there.
                Case 3
                    ' Damenkollektion
                    ' Dessous-Kollektion

                    For j = 1 To 14
                        If j < 10 Then
                            GRKey = "GR0" & j
                            MEKey = "ME0" & j
                            PRKey = "PR0" & j
                        Else
                            GRKey = "GR" & j
                            MEKey = "ME" & j
                            PRKey = "PR" & j
                        End If

                        GRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(GRKey)
                        MEWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(MEKey)
                        PRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(PRKey)

                        If collGZ80.Contains(GRWert) Then
                            Groesse = collGZ80(GRWert)

                            If Groesse = 315 Or Groesse = 380 Or Groesse = 445 Or Groesse = 510 Or Groesse = 278 Then
                                spaltenDelta = 25
                            End If

                            If MEWert > 0 Then ' Menge ungleich 0 
                                If lastPrice.Length = 0 Or PRWert.Equals(lastPrice) Then
                                    lastPrice = PRWert
                                Else
                                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)
                                    VerticalPosition -= 10
                                    lastPrice = PRWert
                                End If
                                pdfPg.addParagraph(MEWert.ToString, Groesse, VerticalPosition, predefinedFont.Helvetica, 7, spaltenDelta, 0, predefinedAlignment.Right)
                            End If

                            spaltenDelta = 20
                        Else
                            ' The fallback branch applies the same width, price-change and
                            ' quantity rules as the primary branch, only with x positions from
                            ' collGZ200.
                            If collGZ200.Contains(GRWert) Then
                                Groesse = collGZ200(GRWert)

                                If Groesse = 315 Or Groesse = 380 Or Groesse = 445 Or Groesse = 510 Or Groesse = 278 Then
                                    spaltenDelta = 25
                                End If

                                If MEWert > 0 Then ' Menge ungleich 0 
                                    If lastPrice.Length = 0 Or PRWert.Equals(lastPrice) Then
                                        lastPrice = PRWert
                                    Else
                                        pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)
                                        VerticalPosition -= 10
                                        lastPrice = PRWert
                                    End If
                                    pdfPg.addParagraph(MEWert.ToString, Groesse, VerticalPosition, predefinedFont.Helvetica, 7, spaltenDelta, 0, predefinedAlignment.Right)
                                End If

                                spaltenDelta = 20
                            End If
                        End If


                    Next

                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)

                ' Raster 4 repeats Case 1's logic against collGZ120.
                Case 4
                    ' Herrenkollektion

                    For j = 1 To 14
                        If j < 10 Then
                            GRKey = "GR0" & j
                            MEKey = "ME0" & j
                            PRKey = "PR0" & j
                        Else
                            GRKey = "GR" & j
                            MEKey = "ME" & j
                            PRKey = "PR" & j
                        End If

                        GRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(GRKey)
                        MEWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(MEKey)
                        PRWert = MyDS.Tables("Auftragspositionen").Rows(i).Item(PRKey)

                        If collGZ120.Contains(GRWert) Then
                            Groesse = collGZ120(GRWert)

                            If Groesse = 315 Or Groesse = 380 Or Groesse = 445 Or Groesse = 510 Or Groesse = 278 Then
                                spaltenDelta = 25
                            End If


                            If MEWert > 0 Then ' Menge ungleich 0 
                                If lastPrice.Length = 0 Or PRWert.Equals(lastPrice) Then
                                    lastPrice = PRWert
                                Else
                                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)
                                    VerticalPosition -= 10
                                    lastPrice = PRWert
                                End If
                                pdfPg.addParagraph(MEWert.ToString, Groesse, VerticalPosition, predefinedFont.Helvetica, 7, spaltenDelta, 0, predefinedAlignment.Right)
                            End If

                            spaltenDelta = 20
                        End If

                    Next

                    pdfPg.addParagraph(Convert.ToDecimal(lastPrice).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 745, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)
            End Select

            ' Adds the row's stored totals to the running sums. Non-numeric or DBNull values in
            ' these columns make the late-bound addition throw.
            TotalCount += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")
            TotalEKWert += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")

            ' Row totals go in the columns at x=700 (count) and x=785 (purchase value, 40 wide),
            ' on the row's last price line if prices changed.
            pdfPg.addParagraph(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount").ToString, 700, VerticalPosition, predefinedFont.Helvetica, 7, 30, 0, predefinedAlignment.Right)
            pdfPg.addParagraph(Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")).ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 785, VerticalPosition, predefinedFont.Helvetica, 7, 40, 0, predefinedAlignment.Right) ' EK-Preis eines Gebindes

            ' A remark line is added if any of the three remark columns has non-blank text;
            ' otherwise the row closes with a plain separator.
            If (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung"))) > 0) Or _
               (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0) Or _
               (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))) > 0) Then
                Dim MyBemerkung As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then
                    ' Combines customer article and article remark with their LangArr labels and
                    ' three-space gaps, then appends Positionsbemerkung untrimmed. With only
                    ' Kundenartikel "A1" the text is the label, ": A1" and three spaces.
                    MyBemerkung = MyBemerkung & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel")) & "   "
                End If
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))) > 0 Then
                    MyBemerkung = MyBemerkung & LangArr(148) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung")) & "   "
                End If
                MyBemerkung = MyBemerkung + MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung")
                ' The remark is written 12 points below the row in bold blue starting at x=12,
                ' across the first columns.
                pdfPg.addText(MyBemerkung, 12, VerticalPosition - 12, predefinedFont.Helvetica_Bold, 7, predefinedColor.Blue)
                ' Row separator 17 below the row baseline. Its y becomes LineStart, and y then
                ' drops by 30 so the next row starts 13 below the line.
                pdfPg.drawLine(10, VerticalPosition - 17, 832, VerticalPosition - 17, predefinedColor.Black, 1)
                LineStart = VerticalPosition - 17
                VerticalPosition = VerticalPosition - 30
            Else
                ' Without a remark the separator sits 5 below the baseline and the next row starts
                ' 15 lower, 10 below the line.
                pdfPg.drawLine(10, VerticalPosition - 5, 832, VerticalPosition - 5)
                LineStart = VerticalPosition - 5
                VerticalPosition = VerticalPosition - 15
            End If

            ' All rows except the last draw their vertical separators from Linesgin down to the
            ' separator line just drawn.
            If (MyDS.Tables("Auftragspositionen").Rows.Count - 1) > i Then ' Nicht den letzten Datensatz
                pdfPg.drawLine(10, Linesgin, 10, LineStart)
                If (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung"))) > 0) Or _
                   (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0) Or _
                   (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung"))) > 0) Then
                    ' With a remark, the first four inner separators end 12 above the row's bottom
                    ' line (at baseline-5), so they do not cross the remark text written at x=12.
                    pdfPg.drawLine(73, Linesgin, 73, LineStart + 12)
                    pdfPg.drawLine(113, Linesgin, 113, LineStart + 12)
                    pdfPg.drawLine(143, Linesgin, 143, LineStart + 12)
                    pdfPg.drawLine(183, Linesgin, 183, LineStart + 12)
                Else
                    pdfPg.drawLine(73, Linesgin, 73, LineStart)
                    pdfPg.drawLine(113, Linesgin, 113, LineStart)
                    pdfPg.drawLine(143, Linesgin, 143, LineStart)
                    pdfPg.drawLine(183, Linesgin, 183, LineStart)
                End If
                ' The remaining separators span the full row height regardless of a remark; their
                ' x values match CreateHeader's grid.
                pdfPg.drawLine(234, Linesgin, 234, LineStart)
                pdfPg.drawLine(246, Linesgin, 246, LineStart)
                pdfPg.drawLine(276, Linesgin, 276, LineStart)
                pdfPg.drawLine(313, Linesgin, 313, LineStart)
                pdfPg.drawLine(350, Linesgin, 350, LineStart)
                pdfPg.drawLine(378, Linesgin, 378, LineStart)
                pdfPg.drawLine(415, Linesgin, 415, LineStart)
                pdfPg.drawLine(443, Linesgin, 443, LineStart)
                pdfPg.drawLine(480, Linesgin, 480, LineStart)
                pdfPg.drawLine(508, Linesgin, 508, LineStart)
                pdfPg.drawLine(546, Linesgin, 546, LineStart)
                pdfPg.drawLine(573, Linesgin, 573, LineStart)
                pdfPg.drawLine(604, Linesgin, 604, LineStart)
                pdfPg.drawLine(633, Linesgin, 633, LineStart)
                pdfPg.drawLine(664, Linesgin, 664, LineStart)
                pdfPg.drawLine(703, Linesgin, 703, LineStart)
                pdfPg.drawLine(738, Linesgin, 738, LineStart)
                pdfPg.drawLine(783, Linesgin, 783, LineStart)
                pdfPg.drawLine(832, Linesgin, 832, LineStart)

            Else ' letzter Datensatz!!!
                ' The last row's separators end at y+10 after the decrement. Without a remark that
                ' is baseline-5, the same as LineStart; with a remark it is baseline-20, three
                ' points below the remark line.
                pdfPg.drawLine(10, Linesgin, 10, VerticalPosition + 10)
                pdfPg.drawLine(73, Linesgin, 73, VerticalPosition + 10)
                pdfPg.drawLine(113, Linesgin, 113, VerticalPosition + 10)
                pdfPg.drawLine(143, Linesgin, 143, VerticalPosition + 10)
                pdfPg.drawLine(183, Linesgin, 183, VerticalPosition + 10)
                pdfPg.drawLine(234, Linesgin, 234, VerticalPosition + 10)
                pdfPg.drawLine(246, Linesgin, 246, VerticalPosition + 10)
                pdfPg.drawLine(276, Linesgin, 276, VerticalPosition + 10)
                pdfPg.drawLine(313, Linesgin, 313, VerticalPosition + 10)
                pdfPg.drawLine(350, Linesgin, 350, VerticalPosition + 10)
                pdfPg.drawLine(378, Linesgin, 378, VerticalPosition + 10)
                pdfPg.drawLine(415, Linesgin, 415, VerticalPosition + 10)
                pdfPg.drawLine(443, Linesgin, 443, VerticalPosition + 10)
                pdfPg.drawLine(480, Linesgin, 480, VerticalPosition + 10)
                pdfPg.drawLine(508, Linesgin, 508, VerticalPosition + 10)
                pdfPg.drawLine(546, Linesgin, 546, VerticalPosition + 10)
                pdfPg.drawLine(573, Linesgin, 573, VerticalPosition + 10)
                pdfPg.drawLine(604, Linesgin, 604, VerticalPosition + 10)
                pdfPg.drawLine(633, Linesgin, 633, VerticalPosition + 10)
                pdfPg.drawLine(664, Linesgin, 664, VerticalPosition + 10)
                pdfPg.drawLine(703, Linesgin, 703, VerticalPosition + 10)
                pdfPg.drawLine(738, Linesgin, 738, VerticalPosition + 10)
                pdfPg.drawLine(783, Linesgin, 783, VerticalPosition + 10)
                pdfPg.drawLine(832, Linesgin, 832, VerticalPosition + 10)

            End If
            ' The next row's separators start at this row's bottom line, so the vertical lines
            ' join without gaps between rows.
            Linesgin = LineStart ' die Linien für die Tabelle merken um sie beim nächsten Artikel zu zeichnen !!!!

            ' Breaks the page after a row once y falls below 90. The reset values 535 and 545
            ' place the next row below the short header's line at 545.
            If VerticalPosition < 90 Then ' Seite gewechselt
                pdfPg = myPDF.addPage(595, 842)
                CreateHeader(MyDS, pdfPg, False)
                VerticalPosition = 535
                DocumentNr += 1
                Linesgin = 545
            End If

        Next

        pdfPg.drawLine(9, VerticalPosition + 8, 833, VerticalPosition + 8)
        VerticalPosition = VerticalPosition - 4
        pdfPg.addText(LangArr(1019), 12, VerticalPosition, predefinedFont.Helvetica_Bold, 8)
        pdfPg.addParagraph(TotalCount.ToString, 700, VerticalPosition, predefinedFont.Helvetica_Bold, 8, 30, 0, predefinedAlignment.Right)

        pdfPg.addParagraph(TotalEKWert.ToString("N", System.Globalization.CultureInfo.CreateSpecificCulture("de-de")) & " " & Waehrung, 785, VerticalPosition, predefinedFont.Helvetica_Bold, 8, 40, 0, predefinedAlignment.Right)

        ' The order-level Bemerkung is written 22 points below the totals line in bold blue.
        pdfPg.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 12, VerticalPosition - 22, predefinedFont.Helvetica_Bold, 8, predefinedColor.Blue)

        ' The signature block extends about 90 points below y, so a page with y below 110 is
        ' replaced by a fresh page at y=550 before it is drawn.
        If VerticalPosition < 110 Then ' Seite gewechselt
            pdfPg = myPDF.addPage(595, 842)
            CreateHeader(MyDS, pdfPg, False)
            VerticalPosition = 550
            DocumentNr += 1
        End If

        'Unterschrift unter Banderole einfügen
        pdfPg.addText(LangArr(417), 620, VerticalPosition - 90, predefinedFont.Helvetica_Bold, 8)

        ' The signature is drawn into an 800 by 368 bitmap at 4x scale, and the bitmap is placed
        ' on the page at a much smaller size.
        Dim MyBitmap As New System.Drawing.Bitmap(800, 368)
        Dim MyGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(MyBitmap)
        ' This Finally disposes the graphics and the bitmap even if reading or parsing the
        ' signature throws.
        Try
        Dim signArr As String

        ' A missing Signatur column, or a DBNull value that cannot be assigned to a String, leaves
        ' signArr empty, so no signature is drawn.
        Try
            signArr = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            signArr = ""
        End Try

        Using WhiteBrush As New System.Drawing.SolidBrush(System.Drawing.Color.White)
            ' Fills the whole bitmap white before any text or strokes are drawn on it.
            MyGraphics.FillRectangle(WhiteBrush, 0, 0, 800, 368)
        End Using

        ' parseString receives the bitmap graphics, an x offset of 0, a y offset of -32 or 32, and
        ' a text. The first text joins the total purchase value, the total count and the absolute
        ' customer id; the second is the order date.
        parseString(MyGraphics, 0, -32, TotalEKWert.ToString & " eur " & TotalCount.ToString & " p " & Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(MyGraphics, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        ' The signature is only placed on the page when the string is non-empty, but parseString
        ' has already drawn into the bitmap either way.
        If signArr <> "" Then
            ' WicklungsArray füllen
            Dim wArr As String = signArr

            If wArr.Length > 0 Then

                Dim x1, y1, x2, y2, xWeg As Short
                xWeg = 0
                x1 = 0
                y1 = 0
                x2 = 0 : y2 = 0

                ' Reads the first point as the starting pen position. Each point takes four hex
                ' characters: two for x and two for y, each 0 to 255.
                x1 = Int16.Parse(wArr.Substring(xWeg, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                y1 = Int16.Parse(wArr.Substring(xWeg + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                Dim lx1, ly1 As String ' linke hex werte x1,x2,lx1 = linkes hex von x1 

                ' Walks the string in steps of four from the start again, so the first point draws
                ' a zero-length segment onto itself. A length that is not a multiple of 4 makes
                ' Substring throw on the last partial point.
                While xWeg < signArr.Length

                    lx1 = wArr.Substring(xWeg, 2)
                    ly1 = wArr.Substring(xWeg + 2, 2)
                    x2 = Int16.Parse(lx1, System.Globalization.NumberStyles.AllowHexSpecifier)
                    y2 = Int16.Parse(ly1, System.Globalization.NumberStyles.AllowHexSpecifier)

                    ' A y byte above 127 marks a pen lift: the pen moves to x and y-128 without
                    ' drawing. For example "148A" gives x=20 and y=138, so the pen moves to
                    ' (20,10).
                    If y2 > 127 Then
                        x1 = x2
                        y1 = y2 - 128

                    Else
                        ' Otherwise a segment is drawn from the previous point to this one, with
                        ' both ends multiplied by 4 so the 0–255 range fills the bitmap.
                        MyGraphics.DrawLine(DrawPen, x1 * 4, y1 * 4, x2 * 4, y2 * 4)
                        x1 = x2
                        y1 = y2
                    End If
                    xWeg += 4
                End While
                ' Quartering the DPI enlarges the bitmap's nominal physical size to match the 4x
                ' drawing scale, and the guard skips this when no resolution is reported.
                If MyBitmap.HorizontalResolution > 0 Then MyBitmap.SetResolution(MyBitmap.HorizontalResolution / 4, MyBitmap.VerticalResolution / 4)
                ' Places the signature image just above the signature line that is drawn at y-75.
                pdfPg.addImage(MyBitmap, 620, VerticalPosition - 70, 46, 100)
            End If
        End If
        Finally
            MyGraphics.Dispose()
            MyBitmap.Dispose()
        End Try
        ' The signature line is drawn even when no signature string exists, with the LangArr(417)
        ' label written below it.
        pdfPg.drawLine(620, VerticalPosition - 75, 810, VerticalPosition - 75)

        'MyPDF-Dokument schreiben
        For i = 1 To myPDF.pdfPages.Count
            ' Pages are stamped only after they all exist, so each footer holds its own 1-based
            ' page number and the final page count.
            pdfPg = CType(myPDF.pdfPages(i - 1), pdfPage)
            pdfPg.addText(LangArr(438) & " " & CType(i, String) & " " & LangArr(439) & " " & myPDF.pdfPages.Count.ToString, 400, 10, predefinedFont.Helvetica_Bold, 8)
        Next

        ' The output name is built from PDFFolder and the order id, e.g. id 4711 gives
        ' "Auftrag_4711.pdf" in that folder. GeneratedPDFFile is set before writing, so it holds
        ' the path even if createPDF throws.
        GeneratedPDFFile = PDFFolder & "\" & "Auftrag_" & AuftragsID.ToString & ".pdf"
        myPDF.createPDF(GeneratedPDFFile)
        Finally
            DrawPen.Dispose()
            ThinPen.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' With NeedArtikelHeader True it draws the full first-page header: address block, logo, order
    ''' data, column captions and the table grid ending at y=380. With False it draws the one-line
    ''' header used on follow-up pages, ending with a rule at y=545. MakePDF's starting y values
    ''' depend on these two lines.
    ''' </summary>
    Public Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal NeedArtikelHeader As Boolean)
        'logo
        If NeedArtikelHeader Then
            ' KundenID is read as an Integer. The value -1 and negative values are displayed
            ' differently below.
            Dim KundenID As Integer = MyDS.Tables("Auftraege").Rows(0).Item("KundenID")
            Dim Auftragsdatum As Date = Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
            ' Builds a day.month.year text with two-digit day and month, so day 5 of month 3 gives
            ' "05.03." followed by the four-digit year.
            Dim strDatum As String = Auftragsdatum.Day.ToString("00") & "." & Auftragsdatum.Month.ToString("00") & "." & Auftragsdatum.Year
            ' Firmendaten versenden links
            uniRepDOCPage.addText(LangArr(1000), 25, 540, predefinedFont.Helvetica, 8)
            uniRepDOCPage.drawLine(25, 537, 278, 537)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 25, 514, predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 25, 502, predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString, 25, 490, predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 25, 478, predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 25, 466, predefinedFont.Helvetica, 10)

            ' Firmenlogo
            Dim uniRepDOCimage As String = ImageFolder & "\lorlalor_logo.JPG"
            ' lorlalor_logo.JPG is used if present, otherwise SOLROLIO.jpg. With neither file the
            ' header has no logo.
            If Not System.IO.File.Exists(uniRepDOCimage) Then
                uniRepDOCimage = ImageFolder & "\SOLROLIO.jpg"
            End If
            If System.IO.File.Exists(uniRepDOCimage) Then
                ' The logo is added from the file path at (315,500) with height 55 and width 150,
                ' only after the existence check passes.
                uniRepDOCPage.addImage(uniRepDOCimage, 315, 500, 55, 150) ' Bild rechts oben auf Seite
            End If

            ' Lieferschein rechts neben Firmenlogo eintragen
            uniRepDOCPage.addText(LangArr(1001), 510, 550, predefinedFont.Helvetica_Bold, 20)
            'Firmenangaben unter Lieferschein eintragen
            uniRepDOCPage.addText(LangArr(1002), 510, 535, predefinedFont.Helvetica, 7)
            uniRepDOCPage.addText(LangArr(1003), 510, 526, predefinedFont.Helvetica, 7)
            uniRepDOCPage.addText(LangArr(1004), 510, 518, predefinedFont.Helvetica, 7)
            'Lieferantendaten eintragen
            uniRepDOCPage.addText(LangArr(1005), 510, 502, predefinedFont.Helvetica, 10)
            'Lieferan.- Anrede eintragen
            uniRepDOCPage.addText(LangArr(1006), 720, 490, predefinedFont.Helvetica, 10)
            'Titel Ihre Bestellung
            uniRepDOCPage.addText(LangArr(450), 510, 484, predefinedFont.Helvetica, 14)
            'Datum und Bestell-Nummer eintragen
            uniRepDOCPage.addText(LangArr(1007), 510, 472, predefinedFont.Helvetica_Bold, 7)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID"), 510, 461, predefinedFont.Helvetica_Bold, 7)
            ' Kundennummer eintragen
            uniRepDOCPage.addText(LangArr(1008), 580, 472, predefinedFont.Helvetica_Bold, 7)
            ' Customer id -1 prints the LangArr(444) text. Ids below -1 print their absolute
            ' value, so -1234 shows 1234. All other ids print as stored.
            If KundenID = -1 Then
                uniRepDOCPage.addText(LangArr(444), 580, 461, predefinedFont.Helvetica_Bold, 7)
            ElseIf KundenID < -1 Then
                uniRepDOCPage.addText((KundenID * -1), 580, 461, predefinedFont.Helvetica_Bold, 7)
            Else
                uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"), 580, 461, predefinedFont.Helvetica_Bold, 7)
            End If
            'Vertreternummer eintragen
            uniRepDOCPage.drawLine(510, 457, 620, 457)
            uniRepDOCPage.addText(LangArr(1009), 650, 472, predefinedFont.Helvetica_Bold, 7)
            uniRepDOCPage.addText(LangArr(1010), 710, 472, predefinedFont.Helvetica_Bold, 7)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID"), 710, 461, predefinedFont.Helvetica_Bold, 7)
            'Datum anzeigen
            uniRepDOCPage.addText(LangArr(372), 770, 472, predefinedFont.Helvetica_Bold, 7)
            uniRepDOCPage.addText(strDatum, 770, 461, predefinedFont.Helvetica_Bold, 7)
            'Lieferkondition
            uniRepDOCPage.addText(LangArr(1011), 510, 450, predefinedFont.Helvetica_Bold, 6)
            uniRepDOCPage.addText(LangArr(1012), 510, 438, predefinedFont.Helvetica, 6)
            uniRepDOCPage.addText(LangArr(1013), 510, 430, predefinedFont.Helvetica, 6)

            ' Párbeállítás
            uniRepDOCPage.drawLine(10, 422, 832, 422)
            ' Column captions sit at y=398 between the header's top rule at 422 and bottom rule at
            ' 380; each paragraph's x and width line up with a column of the grid drawn below.
            uniRepDOCPage.addParagraph(LangArr(1014), 12, 398, predefinedFont.Helvetica_Bold, 7, 60, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1015), 75, 398, predefinedFont.Helvetica_Bold, 7, 40, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1016), 115, 398, predefinedFont.Helvetica_Bold, 7, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1017), 145, 398, predefinedFont.Helvetica_Bold, 7, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1018), 185, 398, predefinedFont.Helvetica_Bold, 7, 40, 0, predefinedAlignment.Center)

            ' The narrow marker column at x=238 gets five stacked caption lines, and each size
            ' column after it gets five lines too, one row per size raster.
            uniRepDOCPage.addText(LangArr(1023), 238, 414, predefinedFont.Helvetica_Bold, 6)
            uniRepDOCPage.addText(LangArr(1024), 238, 406, predefinedFont.Helvetica_Bold, 6)
            uniRepDOCPage.addText(LangArr(1025), 238, 398, predefinedFont.Helvetica_Bold, 6)
            uniRepDOCPage.addText(LangArr(1026), 238, 390, predefinedFont.Helvetica_Bold, 6)
            uniRepDOCPage.addText(LangArr(1027), 238, 382, predefinedFont.Helvetica_Bold, 6)

            uniRepDOCPage.addParagraph(LangArr(1028), 248, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1029), 248, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1030), 248, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1031), 248, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1032), 248, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1033), 278, 414, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1034), 278, 406, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1035), 278, 398, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1036), 278, 390, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1037), 278, 382, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1038), 315, 414, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1039), 315, 406, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1040), 315, 398, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1041), 315, 390, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1042), 315, 382, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1043), 350, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1044), 350, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1045), 350, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1046), 350, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1047), 350, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1048), 380, 414, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1049), 380, 406, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1050), 380, 398, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1051), 380, 390, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1052), 380, 382, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1053), 415, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1054), 415, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1055), 415, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1056), 415, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1057), 415, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1058), 445, 414, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1059), 445, 406, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1060), 445, 398, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1061), 445, 390, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1062), 445, 382, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1063), 480, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1064), 480, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1065), 480, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1066), 480, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1067), 480, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1068), 510, 414, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1069), 510, 406, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1070), 510, 398, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1071), 510, 390, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1072), 510, 382, predefinedFont.Helvetica_Bold, 6, 35, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1073), 545, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1074), 545, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1075), 545, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1076), 545, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1077), 545, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1078), 575, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1079), 575, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1080), 575, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1081), 575, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1082), 575, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1083), 605, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1084), 605, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1085), 605, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1086), 605, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1087), 605, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1088), 635, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1089), 635, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1090), 635, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1091), 635, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1092), 635, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1093), 668, 414, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1094), 668, 406, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1095), 668, 398, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1096), 668, 390, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1097), 668, 382, predefinedFont.Helvetica_Bold, 6, 30, 0, predefinedAlignment.Center)

            ' The count column caption is split over two lines at x=700, with the same
            ' LangArr(1019) text that MakePDF later uses for the totals line.
            uniRepDOCPage.addParagraph(LangArr(1019), 700, 400, predefinedFont.Helvetica_Bold, 7, 40, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(1098), 700, 391, predefinedFont.Helvetica_Bold, 7, 40, 0, predefinedAlignment.Center)

            uniRepDOCPage.addParagraph(LangArr(1020), 745, 398, predefinedFont.Helvetica_Bold, 7, 30, 0, predefinedAlignment.Center) ' Preis/Stück
            uniRepDOCPage.addParagraph(LangArr(1021), 793, 398, predefinedFont.Helvetica_Bold, 7, 30, 0, predefinedAlignment.Center) ' Preis

            ' Waagerechten Strich zeichnen
            uniRepDOCPage.drawLine(10, 380, 832, 380) ' obere Startkoordinate um eine Zeile nach Oben verschoben

            ' These x values must match the separators drawn per row in MakePDF. Moving a column
            ' here without changing both lists there breaks the table grid.
            uniRepDOCPage.drawLine(10, 422, 10, 380)
            uniRepDOCPage.drawLine(73, 422, 73, 380)
            uniRepDOCPage.drawLine(113, 422, 113, 380)
            uniRepDOCPage.drawLine(143, 422, 143, 380)
            uniRepDOCPage.drawLine(183, 422, 183, 380)
            uniRepDOCPage.drawLine(234, 422, 234, 380)
            uniRepDOCPage.drawLine(246, 422, 246, 380)
            uniRepDOCPage.drawLine(276, 422, 276, 380)
            uniRepDOCPage.drawLine(313, 422, 313, 380)
            uniRepDOCPage.drawLine(350, 422, 350, 380)
            uniRepDOCPage.drawLine(378, 422, 378, 380)
            uniRepDOCPage.drawLine(415, 422, 415, 380)
            uniRepDOCPage.drawLine(443, 422, 443, 380)
            uniRepDOCPage.drawLine(480, 422, 480, 380)
            uniRepDOCPage.drawLine(508, 422, 508, 380)
            uniRepDOCPage.drawLine(546, 422, 546, 380)
            uniRepDOCPage.drawLine(573, 422, 573, 380)
            uniRepDOCPage.drawLine(604, 422, 604, 380)
            uniRepDOCPage.drawLine(633, 422, 633, 380)
            uniRepDOCPage.drawLine(664, 422, 664, 380)
            uniRepDOCPage.drawLine(703, 422, 703, 380)
            uniRepDOCPage.drawLine(738, 422, 738, 380)
            uniRepDOCPage.drawLine(783, 422, 783, 380)
            uniRepDOCPage.drawLine(832, 422, 832, 380)
        Else ' "Anderer" Report   
            '-------------------Report NUR für bestimmte Kunden------------------
            ' Ausgabe für LagerAufträge, anderen Kunden mit NEGATIVEN KundenIDs K1234 und D1234

            Dim KundenNr As String
            ' Follow-up pages show only a single line with the order id and customer number. Id -1
            ' shows the LangArr(444) text and every other id shows its absolute value.
            If (MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1) Then
                KundenNr = LangArr(444) ' "LAGER"
            Else
                KundenNr = System.Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))).ToString ' -K12345 oder -D12345
            End If

            ' The line is written at y=550, just above the rule at 545 where MakePDF starts the
            ' vertical separators on new pages.
            uniRepDOCPage.addText("LORLALOR Renvotra GmbH & Co., " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & KundenNr, 300, 550, predefinedFont.Helvetica, 8)

            uniRepDOCPage.drawLine(10, 545, 832, 545)
            '-------------------Report NUR für bestimmte Kunden------------------

        End If

    End Sub

    ''' <summary>
    ''' Returns a VB Collection keyed by size label whose items are quantity-column x coordinates
    ''' (248 to 668). Several labels share an x coordinate so that alternative spellings of a size
    ''' land in the same column. An id outside 0 to 5 returns an empty collection. Adding a key
    ''' twice to one collection would throw, so keys must stay unique within each Case.
    ''' </summary>
    Private Function fillCollection(ByVal groessenrasterID As Integer) As Collection
        Dim Groessencoll As New Collection

        Select Case groessenrasterID

            ' Raster 0 has two keys, and both map to the first size column at 248.
            Case 0
                ' 20er-Raster
                Groessencoll.Add(248, "", , )

                Groessencoll.Add(248, "1", , )

            ' In raster 1 each column has its combined label plus the individual parts as keys;
            ' for example "125/55", "125" and "55" all resolve to 248.
            Case 1
                ' 40er-Raster
                Groessencoll.Add(248, "125/55", , )
                Groessencoll.Add(248, "125", , )
                Groessencoll.Add(248, "55", , )

                ' Column 278 also accepts "34", and 315 accepts "36", in addition to the combined
                ' labels.
                Groessencoll.Add(278, "130/60", , )
                Groessencoll.Add(278, "34", , )
                Groessencoll.Add(278, "130", , )
                Groessencoll.Add(278, "60", , )

                Groessencoll.Add(315, "135/65", , )
                Groessencoll.Add(315, "36", , )
                Groessencoll.Add(315, "135", , )
                Groessencoll.Add(315, "65", , )

                Groessencoll.Add(350, "38/70", , )
                Groessencoll.Add(350, "38", , )
                Groessencoll.Add(350, "70", , )

                Groessencoll.Add(380, "40/75", , )
                Groessencoll.Add(380, "40", , )
                Groessencoll.Add(380, "75", , )

                Groessencoll.Add(415, "42/80", , )
                Groessencoll.Add(415, "42", , )
                Groessencoll.Add(415, "80", , )

                Groessencoll.Add(445, "44/85", , )
                Groessencoll.Add(445, "44", , )
                Groessencoll.Add(445, "85", , )

                Groessencoll.Add(480, "46/90", , )
                Groessencoll.Add(480, "46", , )
                Groessencoll.Add(480, "90", , )

                Groessencoll.Add(510, "48/95", , )
                Groessencoll.Add(510, "48", , )
                Groessencoll.Add(510, "95", , )

                Groessencoll.Add(545, "50/100", , )
                Groessencoll.Add(545, "50", , )
                Groessencoll.Add(545, "100", , )

                Groessencoll.Add(575, "52/105", , )
                Groessencoll.Add(575, "52", , )
                Groessencoll.Add(575, "105", , )

                Groessencoll.Add(605, "54/110", , )
                Groessencoll.Add(605, "54", , )
                Groessencoll.Add(605, "110", , )

                Groessencoll.Add(635, "56/115", , )
                Groessencoll.Add(635, "56", , )
                Groessencoll.Add(635, "115", , )

                Groessencoll.Add(668, "58/120", , )
                Groessencoll.Add(668, "58", , )
                Groessencoll.Add(668, "120", , )

            Case 2
                ' 60er-Raster
                Groessencoll.Add(248, "58/60", , )
                Groessencoll.Add(248, "58", , )
                Groessencoll.Add(248, "60", , )

                Groessencoll.Add(278, "62/64", , )
                Groessencoll.Add(278, "62", , )
                Groessencoll.Add(278, "64", , )

                Groessencoll.Add(315, "66/68", , )
                Groessencoll.Add(315, "66", , )
                Groessencoll.Add(315, "68", , )

                Groessencoll.Add(350, "70/72", , )
                Groessencoll.Add(350, "70", , )
                Groessencoll.Add(350, "72", , )

                Groessencoll.Add(380, "74/76", , )
                Groessencoll.Add(380, "74", , )
                Groessencoll.Add(380, "76", , )

                Groessencoll.Add(415, "78/80", , )
                Groessencoll.Add(415, "78", , )
                Groessencoll.Add(415, "80", , )

                Groessencoll.Add(445, "82/84", , )
                Groessencoll.Add(445, "82", , )
                Groessencoll.Add(445, "84", , )

                Groessencoll.Add(480, "86/88", , )
                Groessencoll.Add(480, "86", , )
                Groessencoll.Add(480, "88", , )

                Groessencoll.Add(510, "90/92", , )
                Groessencoll.Add(510, "90", , )
                Groessencoll.Add(510, "92", , )

                Groessencoll.Add(545, "94/96", , )
                Groessencoll.Add(545, "94", , )
                Groessencoll.Add(545, "96", , )

                Groessencoll.Add(575, "98/100", , )
                Groessencoll.Add(575, "98", , )
                Groessencoll.Add(575, "100", , )

                Groessencoll.Add(605, "102/104", , )
                Groessencoll.Add(605, "102", , )
                Groessencoll.Add(605, "104", , )

                Groessencoll.Add(635, "106/108", , )
                Groessencoll.Add(635, "106", , )
                Groessencoll.Add(635, "108", , )

                Groessencoll.Add(668, "110/112", , )
                Groessencoll.Add(668, "110", , )
                Groessencoll.Add(668, "112", , )

            Case 3
                ' 80er-Raster
                Groessencoll.Add(248, "10/60", , )
                Groessencoll.Add(248, "10", , )
                Groessencoll.Add(248, "60", , )
                Groessencoll.Add(248, "Okt 60", , )

                Groessencoll.Add(278, "34/36", , )
                Groessencoll.Add(278, "34", , )

                Groessencoll.Add(315, "36/38", , )
                Groessencoll.Add(315, "36", , )

                Groessencoll.Add(350, "38/40", , )
                Groessencoll.Add(350, "38", , )

                Groessencoll.Add(380, "40/42", , )
                Groessencoll.Add(380, "40", , )

                Groessencoll.Add(415, "42/44", , )
                Groessencoll.Add(415, "42", , )

                Groessencoll.Add(445, "44/46", , )
                Groessencoll.Add(445, "44", , )

                Groessencoll.Add(480, "46/48", , )
                Groessencoll.Add(480, "46", , )
                Groessencoll.Add(480, "Mrz 46", , )

                Groessencoll.Add(510, "48/50", , )
                Groessencoll.Add(510, "48", , )
                Groessencoll.Add(510, "Apr 48", , )

                Groessencoll.Add(545, "50/52", , )
                Groessencoll.Add(545, "50", , )
                Groessencoll.Add(545, "Mai 50", , )

                Groessencoll.Add(575, "52/54", , )
                Groessencoll.Add(575, "52", , )
                Groessencoll.Add(575, "Jun 52", , )

                Groessencoll.Add(605, "54/56", , )
                Groessencoll.Add(605, "54", , )
                Groessencoll.Add(605, "Jul 54", , )

                Groessencoll.Add(635, "56/58", , )
                Groessencoll.Add(635, "56", , )
                Groessencoll.Add(635, "Aug 56", , )

                Groessencoll.Add(668, "58/60", , )
                Groessencoll.Add(668, "58", , )
                Groessencoll.Add(668, "Sep 58", , )

            ' Raster 4 maps numeric sizes and letter sizes into shared columns, e.g. "116/M",
            ' "116", "M" and "56" all go to 380. Some keys are single-value columns such as "92"
            ' at 278.
            Case 4
                ' 120er-Raster

                Groessencoll.Add(248, "80/XS", , )
                Groessencoll.Add(248, "80", , )
                Groessencoll.Add(248, "XS", , )

                Groessencoll.Add(278, "92", , )


                Groessencoll.Add(315, "104/S", , )
                Groessencoll.Add(315, "104", , )
                Groessencoll.Add(315, "S", , )

                Groessencoll.Add(380, "116/M", , )
                Groessencoll.Add(380, "56", , )
                Groessencoll.Add(380, "116", , )
                Groessencoll.Add(380, "M", , )

                Groessencoll.Add(395, "", , )
                Groessencoll.Add(415, "58", , )


                Groessencoll.Add(445, "128/L", , )
                Groessencoll.Add(445, "60", , )
                Groessencoll.Add(445, "128", , )
                Groessencoll.Add(445, "L", , )

                Groessencoll.Add(480, "62", , )


                Groessencoll.Add(510, "140/XL", , )
                Groessencoll.Add(510, "64", , )
                Groessencoll.Add(510, "140", , )
                Groessencoll.Add(510, "XL", , )

                Groessencoll.Add(545, "66", , )


                Groessencoll.Add(575, "152/XXL", , )
                Groessencoll.Add(575, "152", , )
                Groessencoll.Add(575, "XXL", , )


                Groessencoll.Add(605, "XXXL", , )
                Groessencoll.Add(605, "3XL", , )


                Groessencoll.Add(635, "164/XXXXL", , )
                Groessencoll.Add(635, "164", , )
                Groessencoll.Add(635, "XXXXL", , )
                Groessencoll.Add(635, "4XL", , )

                Groessencoll.Add(668, "176/5XL", , )
                Groessencoll.Add(668, "176", , )
                Groessencoll.Add(668, "5XL", , )

            ' Raster 5 uses x=263 for its second column and puts labels such as "4/S", "S" and "4"
            ' together at 510. Lookups are case-insensitive, so these keys must not differ from
            ' each other by letter case alone.
            Case 5
                ' 200er-Raster
                Groessencoll.Add(248, "4XL", , )
                Groessencoll.Add(263, "11/62", , )
                Groessencoll.Add(263, "11", , )
                Groessencoll.Add(263, "62", , )
                Groessencoll.Add(263, "Nov 62", , )

                Groessencoll.Add(315, "", , )

                Groessencoll.Add(480, "3", , )

                Groessencoll.Add(510, "4/S", , )
                Groessencoll.Add(510, "4", , )
                Groessencoll.Add(510, "S", , )

                Groessencoll.Add(545, "5/M", , )
                Groessencoll.Add(545, "5", , )
                Groessencoll.Add(545, "M", , )

                Groessencoll.Add(575, "6/L", , )
                Groessencoll.Add(575, "6", , )
                Groessencoll.Add(575, "L", , )

                Groessencoll.Add(605, "7/XL", , )
                Groessencoll.Add(605, "7", , )
                Groessencoll.Add(605, "XL", , )

                Groessencoll.Add(635, "8/XXL", , )
                Groessencoll.Add(635, "8", , )
                Groessencoll.Add(635, "XXL", , )

                Groessencoll.Add(668, "9/XXXL", , )
                Groessencoll.Add(668, "9/3XL", , )
                Groessencoll.Add(668, "9", , )
                Groessencoll.Add(668, "XXXL", , )
                Groessencoll.Add(668, "3XL", , )
        End Select

        ' Callers build each collection once per report, before the row loop, and then only read
        ' from it.
        Return Groessencoll

    End Function

End Class
