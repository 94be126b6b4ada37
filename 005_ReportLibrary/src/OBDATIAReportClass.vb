' Renders one order as a paginated PDF and then appends a second PDF chosen by LangArr(1111) when
' one exists. MakePDF drives the whole flow. It takes the order header from row 0 of the Auftraege
' table and builds one block per Auftragspositionen row. It calls CreateHeader for every new page:
' the first page gets the full header with column titles, and later pages get a single reference
' line. Each block lays out up to 19 size columns, grouping sizes by price, and feeds running
' totals that are printed after the last block, followed by an order discount, remarks, the
' delivery address and a signature drawn from a hex stroke string. Page numbers and CreateFooter
' are applied in a final pass, once the page count is known, and only then is the file written and
' merged.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports UniReport.PDF.SplitMerge
Imports OrderLibrary.OrderDataSet


''' <summary>
''' MakePDF builds the document, and CreateHeader and CreateFooter act on single pages it hands
''' them.
''' </summary>
Public Class OBDATIAReportClass
    Inherits ReportBaseClass

    Private PrinterOffset As Integer = 50
    Private graphics As Graphics
    Private bitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer
    ''' <summary>
    ''' Holds the order's signature stroke string while it is drawn, four hex characters per point,
    ''' parsed in MakePDF.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short
    ''' <summary>
    ''' Graphics over the signature bitmap; MakePDF creates it and disposes it in the same run.
    ''' </summary>
    Private gphDraw As Graphics
    Private strAuftragID As String
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private strPrintName As String
    Private currVertreterID As String
    ''' <summary>
    ''' Pen for every signature stroke, dark blue and 4 wide; strokes are drawn at four times the
    ''' stored coordinates.
    ''' </summary>
    Private szinToll As New Pen(Color.DarkBlue, 4)
    Private Lang As String
    Private iPageCounter As Integer = 1
    Private KundeSentBody As String = ""


    ''' <summary>
    ''' Builds the document for one order from MyDS, writes it to
    ''' PDFFolder\Auftrag_&lt;AuftragsID&gt;.pdf and stores that path in GeneratedPDFFile.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim PdfDoc As New pdfDocument("SYVANOR pdf layout", "SOLROLIO GmbH.")
        ' Y counts down the page: each following line subtracts from Y, and a block that drops too
        ' low forces a new page.
        Dim PdfPage As pdfPage = PdfDoc.addPage(842, 595)

        ' Only the first page gets the full header; it ends with the column titles and a rule at
        ' 505, so the item blocks start at Y 485.
        CreateHeader(MyDS, PdfPage, True)

        ' Meine Berechnung Variablen
        Dim PageCount As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim R As Integer
        Dim Zeilenanzahl As Integer
        Dim GesamtMenge As Integer
        Dim GesamtGesamtbetrag As Decimal
        Dim GesamtNetto As Decimal
        Dim Gesamtsumme As Decimal

        Dim Prize As String
        Dim [ME] As String = String.Empty
        Dim GR As String = String.Empty
        Dim oldPreis As Decimal
        Dim Preis As Decimal
        Dim Rabatt1 As Decimal
        Dim Rabatt2 As Decimal
        Dim Rabatt3 As Decimal
        Dim Rabatt4 As Decimal
        Dim Rabatt5 As Decimal
        Dim TotalRabatt As Decimal
        Dim Gesamtbetrag As Decimal
        Dim Bezeichnung1 As String
        Dim Bezeichnung As String
        Dim Reihengroesse As Integer
        Dim Reihenanzahl As Integer
        Dim Reihen_ME As Decimal
        Dim SummeAnzahl As Integer
        Dim Currency As String
        Dim iCurrency As String
        Dim Sortiment As String
        Dim RecordTotal As Integer
        Dim Gesamtanzahl As Integer
        Dim LFZDate2 As Date
        Dim Month As String
        Dim MonthName As Integer
        Dim EinzelEK As Decimal
        Dim Gesamtbrutto As Decimal
        Dim GesamtBruttoNetto As Decimal
        Dim HasOtherValues As Boolean
        Dim ReihenanzahlText As String
        Dim ReihenanzahlUndMenge As String
        Dim Mengeneinheit As String
        Dim Einheit As String
        Dim iOldEinzelpreis As Decimal
        Dim br As System.Drawing.Bitmap
        Dim helper As pdfMergerHelper

        Dim alJobFilenames As ArrayList
        Dim zeilencraft As pdfMergerHelper

        Dim alJobFilenames2 As ArrayList

        ' Currency formatting
        Currency = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        ' A blank currency defaults to EUR. EUR and USD become symbols for the amounts, and any
        ' other code is printed as it is. iCurrency keeps the code, so "usd " shows as "USD" in
        ' the totals row and "$" after each amount.
        If Currency.Trim = "" Then
            Currency = "EUR"
        End If
        Currency = UCase(Currency.Trim)
        iCurrency = Currency
        If Currency = "EUR" Then
            Currency = "€"
        End If
        If Currency = "USD" Then
            Currency = "$"
        End If

        ' Y Startwert
        Y = 485

        ' Order-wide accumulators: GesamtMenge counts pieces, and Gesamtsumme sums the
        ' per-position totals that become the printed order total.
        GesamtMenge = 0
        GesamtNetto = 0
        Gesamtbetrag = 0
        Gesamtsumme = 0


        ' One block per position. Below Y 170 a new page starts before the block and the block
        ' restarts at 485 under a continuation header.
        For X = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            ' Header Schreiben
            If Y < 170 Then
                PdfPage = PdfDoc.addPage(842, 595)
                CreateHeader(MyDS, PdfPage, False)
                Y = 485
                PageCount += 1
            End If
            ' Per-position reset: Reihengroesse is the x of the first size column, and Preis,
            ' Gesamtbrutto and SummeAnzahl describe the current price group.
            Bezeichnung = String.Empty
            [ME] = String.Empty
            Prize = String.Empty
            GR = String.Empty
            ReihenanzahlUndMenge = String.Empty
            EinzelEK = 0
            Preis = 0
            iOldEinzelpreis = 0
            oldPreis = 0
            Reihengroesse = 60
            SummeAnzahl = 0
            Gesamtbrutto = 0
            GesamtBruttoNetto = 0
            Reihenanzahl = 0
            Reihen_ME = 0
            GesamtGesamtbetrag = 0
            HasOtherValues = False
            Rabatt1 = CDec(MyDS.Tables("Auftragspositionen").Rows(X).Item("Rabatt1Value"))
            Rabatt2 = CDec(MyDS.Tables("Auftragspositionen").Rows(X).Item("Rabatt2Value"))
            Rabatt3 = CDec(MyDS.Tables("Auftragspositionen").Rows(X).Item("Rabatt3Value"))
            Rabatt4 = CDec(MyDS.Tables("Auftragspositionen").Rows(X).Item("Rabatt4Value"))
            Rabatt5 = CDec(MyDS.Tables("Auftragspositionen").Rows(X).Item("Rabatt5Value"))
            ' The five discounts are added, not compounded: 10 and 5 give 15 %, so 100.00 nets
            ' 85.00 rather than 85.50.
            TotalRabatt = Rabatt1 + Rabatt2 + Rabatt3 + Rabatt4 + Rabatt5

            Sortiment = MyDS.Tables("Auftragspositionen").Rows(X).Item("Sortiment")
            ' Val turns a non-numeric count into 0. RecordTotal multiplies quantities and amounts
            ' only when Sortiment is non-empty.
            RecordTotal = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(X).Item("AnzahlSortimente")))

            ' Textdaten Schreiben
            PdfPage.addText(MyDS.Tables("Auftragspositionen").Rows(X).Item("Artikelgruppe").ToString, 50, Y, 1, 8)
            Bezeichnung1 = MyDS.Tables("Auftragspositionen").Rows(X).Item("Bezeichnung1").ToString
            ' Descriptions longer than 30 characters are cut to 30 plus "..." so they stay in the
            ' column before Farbe at x 270.
            If Bezeichnung1.Length > 30 Then
                Bezeichnung1 = Left(Bezeichnung1, 30) & "..."
            End If
            PdfPage.addText(Bezeichnung1, 120, Y, 1, 8)
            PdfPage.addText(MyDS.Tables("Auftragspositionen").Rows(X).Item("Farbe"), 270, Y, 1, 8)
            ' Kollektion ( aufs Datum )
            If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID") = 2 Then
                LFZDate2 = GetGermanDate(CDate(MyDS.Tables("Auftragspositionen").Rows(X).Item("LfzAb")))
                MonthName = LFZDate2.Month
                Month = " "
                Select Case MonthName
                    Case 1
                        Month = LangArr(1050)
                    Case 2
                        Month = LangArr(1051)
                    Case 3
                        Month = LangArr(1052)
                    Case 4
                        Month = LangArr(1053)
                    Case 5
                        Month = LangArr(1054)
                    Case 6
                        Month = LangArr(1055)
                    Case 7
                        Month = LangArr(1056)
                    Case 8
                        Month = LangArr(1057)
                    Case 9
                        Month = LangArr(1058)
                    Case 10
                        Month = LangArr(1059)
                    Case 11
                        Month = LangArr(1060)
                    Case 12
                        Month = LangArr(1061)
                End Select
                PdfPage.addText(Month, 380, Y, 1, 8)
            Else
                PdfPage.addText(GetGermanDate(CDate(MyDS.Tables("Auftragspositionen").Rows(X).Item("LfzAb"))), 380, Y, 1, 8)
            End If
            If MyDS.Tables("Auftragspositionen").Rows(X).Item("Sortiment") <> "" Then
                PdfPage.addText(LangArr(354) & ": " & MyDS.Tables("Auftragspositionen").Rows(X).Item("Sortiment"), 440, Y, 1, 8)
            End If

            ' Preis Eingentlich erste Preisgruppe
            Zeilenanzahl = Y - 20
            ' Finds the starting group price: the price of the first of the 19 columns whose
            ' quantity is non-zero. Format(Val(x), "#") is empty for 0, so zero columns are passed
            ' over; if no column has a quantity, Preis stays 0. Names run PR01 to PR09, then PR10
            ' to PR19.
            For R = 1 To 19
                If R < 10 Then
                    Prize = "PR0" & R
                    [ME] = "ME0" & R
                Else
                    Prize = "PR" & R
                    [ME] = "ME" & R
                End If

                ReihenanzahlUndMenge = MyDS.Tables("Auftragspositionen").Rows(X).Item([ME])
                If Format(Val(ReihenanzahlUndMenge), "#") <> "" Then
                    Preis = CDec(MyDS.Tables("Auftragspositionen").Rows(X).Item(Prize))
                    Exit For
                End If
            Next

            ' Lap fut ciklus a tablazaton
            For R = 1 To 19
                ' Second pass over the same 19 columns, reading the label (GR), quantity (ME) and
                ' price (PR) of each.
                If R < 10 Then
                    Bezeichnung = "GR0" & R
                    [ME] = "ME0" & R
                    Prize = "PR0" & R

                Else
                    Bezeichnung = "GR" & R
                    [ME] = "ME" & R
                    Prize = "PR" & R
                End If

                GR = MyDS.Tables("Auftragspositionen").Rows(X).Item(Bezeichnung).ToString.Trim
                ReihenanzahlUndMenge = MyDS.Tables("Auftragspositionen").Rows(X).Item([ME])
                EinzelEK = CDec(MyDS.Tables("Auftragspositionen").Rows(X).Item(Prize))

                ' Columns with an empty label are skipped without moving x, so labelled sizes are
                ' packed from x 60 in steps of 20. Labels sit at Y-12 and quantities start on
                ' Zeilenanzahl, which is Y-20.
                If GR <> "" Then
                    ' Ennek az oszlopnak a neve
                    PdfPage.addText(GR, Reihengroesse, Y - 12, 1, 6, 14)
                    ' EinzelbreisEK kivult
                    If Preis = EinzelEK Then
                        ' A quantity goes on the current row only when its column price equals the
                        ' group price; a column with another price gets its quantity on a new row
                        ' below.
                        PdfPage.addText(Format(Val(ReihenanzahlUndMenge), "#"), Reihengroesse, Zeilenanzahl, 1, 6, 14)
                    End If
                    ' Atellenorzi, hogy az adott oszlop ures,-e
                    If ReihenanzahlUndMenge > 0 Then
                        ' A column with a quantity and a different price closes the current group.
                        ' Its count, price and gross are written, the row moves down 12 and the
                        ' group restarts at this column's price. Example: sizes at 20.00 with 2
                        ' and 3 pieces, then one at 22.00 with 1 piece, give a row of 5, 20.00,
                        ' 100.00, and a new row starts with 1 under the third size.
                        If Preis <> EinzelEK Then
                            ' The closed group's net, after TotalRabatt and multiplied by
                            ' RecordTotal for assortments, is added to the position total
                            ' GesamtGesamtbetrag; the row itself shows the gross.
                            If Sortiment.Equals(String.Empty) = False Then
                                GesamtBruttoNetto = (Gesamtbrutto - ((Gesamtbrutto * TotalRabatt) / 100)) * RecordTotal
                            Else
                                GesamtBruttoNetto = Gesamtbrutto - ((Gesamtbrutto * TotalRabatt) / 100)
                            End If
                            GesamtGesamtbetrag = GesamtGesamtbetrag + GesamtBruttoNetto
                            ' csak akkor irja be az uj eladasi arat, ha az Kulonbozik a regi arbol
                            PdfPage.addParagraph(Format(SummeAnzahl, "#"), 400, Zeilenanzahl, 1, 8, 70, 0, predefinedAlignment.Right, 14)
                            PdfPage.addParagraph(Preis.ToString("#,##0.00"), 450, Zeilenanzahl, 1, 8, 70, 0, predefinedAlignment.Right, 14)
                            PdfPage.addParagraph(Gesamtbrutto.ToString("#,##0.00") & " " & Currency, 500, Zeilenanzahl, 1, 8, 70, 0, predefinedAlignment.Right)
                            Preis = EinzelEK
                            Gesamtbrutto = 0
                            SummeAnzahl = 0
                            Zeilenanzahl = Zeilenanzahl - 12
                            'EntsprechendeEK anschaffungen
                            PdfPage.addText(Format(Val(ReihenanzahlUndMenge), "#"), Reihengroesse, Zeilenanzahl, 1, 6, 14)
                            HasOtherValues = True
                        End If
                        ' Elso betesekor
                        Gesamtbrutto = Gesamtbrutto + (EinzelEK * Val(ReihenanzahlUndMenge))
                        SummeAnzahl = SummeAnzahl + Val(ReihenanzahlUndMenge)

                        ' Order-wide pieces and per-column net. Example with Sortiment set: 20.00
                        ' x 3 at 10 % with RecordTotal 2 gives (60 - 6) x 2 = 108.00 and adds 6
                        ' pieces.
                        If Sortiment.Equals(String.Empty) = False Then
                            GesamtMenge = GesamtMenge + (Val(ReihenanzahlUndMenge) * RecordTotal)
                            Gesamtbetrag = ((EinzelEK * Val(ReihenanzahlUndMenge)) - ((EinzelEK * Val(ReihenanzahlUndMenge) * TotalRabatt) / 100)) * RecordTotal
                        Else
                            GesamtMenge = GesamtMenge + (Val(ReihenanzahlUndMenge))
                            Gesamtbetrag = (EinzelEK * Val(ReihenanzahlUndMenge)) - ((EinzelEK * Val(ReihenanzahlUndMenge) * TotalRabatt / 100))
                        End If

                        ' GesamtNetto is replaced by Gesamtsumme after the loop, so the printed
                        ' order total comes from the per-position totals.
                        GesamtNetto = GesamtNetto + Gesamtbetrag
                        Reihenanzahl = Reihenanzahl + Val(ReihenanzahlUndMenge)

                        Reihen_ME = Reihen_ME + ((EinzelEK * Val(ReihenanzahlUndMenge)))
                    End If
                    Reihengroesse = Reihengroesse + 20
                End If
            Next

                ' Closes the last price group and prints the position total. ReihenanzahlText is
                ' TotalCount; for an assortment with a count it gains the pack split, so 24 with
                ' RecordTotal 2 gives "24 (2x12)".
                ReihenanzahlText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(X).Item("TotalCount")), "#")
                Gesamtanzahl = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(X).Item("TotalCount")))
                Mengeneinheit = " " & MyDS.Tables("Auftragspositionen").Rows(X).Item("Einheit")
                Einheit = "pcs"
                If Trim(Mengeneinheit) <> "" Then
                    Einheit = Trim(Mengeneinheit)
                End If
                iOldEinzelpreis = Preis - ((Preis * TotalRabatt) / 100)
                ' For assortments the last group's net is multiplied by RecordTotal; otherwise
                ' only the discount is applied.
                If Gesamtanzahl > 0 And Sortiment.Equals(String.Empty) = False Then
                    GesamtBruttoNetto = (Gesamtbrutto - ((Gesamtbrutto * TotalRabatt) / 100)) * RecordTotal
                    If RecordTotal = 1 Or RecordTotal > 1 Then
                        ReihenanzahlText = ReihenanzahlText & " (" & RecordTotal.ToString & "x" & (Gesamtanzahl / RecordTotal).ToString & ")"
                    Else
                        ReihenanzahlText = "        " & ReihenanzahlText & Mengeneinheit
                    End If
                Else
                    GesamtBruttoNetto = Gesamtbrutto - ((Gesamtbrutto * TotalRabatt) / 100)
                End If
                GesamtGesamtbetrag = GesamtGesamtbetrag + GesamtBruttoNetto
                PdfPage.addParagraph(Format(SummeAnzahl, "#"), 400, Zeilenanzahl, 1, 8, 70, 0, predefinedAlignment.Right, 14)
                PdfPage.addParagraph(Preis.ToString("#,##0.00"), 450, Zeilenanzahl, 1, 8, 70, 0, predefinedAlignment.Right, 14)
                PdfPage.addParagraph(GesamtBruttoNetto.ToString("#,##0.00") & " " & Currency, 500, Zeilenanzahl, 1, 8, 70, 0, predefinedAlignment.Right)
                ' A rule under the last group row spans the price and amount columns. The position
                ' total goes 15 below it and is added to Gesamtsumme, then reset for the next
                ' position.
                PdfPage.drawLine(440, Zeilenanzahl - 5, 580, Zeilenanzahl - 5)
                PdfPage.addParagraph(GesamtGesamtbetrag.ToString("#,##0.00") & " " & Currency, 500, Zeilenanzahl - 15, 1, 8, 70, 0, predefinedAlignment.Right)
                Gesamtsumme = Gesamtsumme + GesamtGesamtbetrag
                GesamtGesamtbetrag = 0
                ' Menge und Einzelpreis linken seite
                PdfPage.addParagraph(ReihenanzahlText, 415, Zeilenanzahl - 15, 2, 8, 55, 0, predefinedAlignment.Right, 14)
                Zeilenanzahl = Zeilenanzahl - 15

            'Ha van peldaul ra, akor kiirja
            If MyDS.Tables("Auftragspositionen").Rows(X).Item("VK01") > 0 Or TotalRabatt <> 0 Then
                ' Ha az eladasi ar kulonbozik az alap arbol, akkor kiirja
                If Not MyDS.Tables("Auftragspositionen").Rows(X).Item("VK01") = 0 Then
                    PdfPage.addParagraph(LangArr(421) & " " & CDec(MyDS.Tables("Auftragspositionen").Rows(X).Item("VK01")).ToString("#,##0.00"), 450, Zeilenanzahl - 15, 1, 8, 70, 0, predefinedAlignment.Right, 14)
                End If
                'ha van pedall  rabatt akor kiirja
                If TotalRabatt <> 0 Then
                    PdfPage.addText(TotalRabatt & " % " & LangArr(333), 50, Zeilenanzahl - 15, 2, 8, 14)
                End If
                Zeilenanzahl = Zeilenanzahl - 15
            End If
            ' Remarks line: customer article, article remark and position remark, in that order,
            ' each non-empty one with its label and three trailing spaces. A thin rule follows and
            ' the next block starts 47 below; without remarks the rule sits at -15 and the gap is
            ' 40.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(X).Item("Positionsbemerkung"))) > 0 Or _
            Len(Trim(MyDS.Tables("Auftragspositionen").Rows(X).Item("Kundenartikel"))) > 0 Or _
            Len(Trim(MyDS.Tables("Auftragspositionen").Rows(X).Item("Artikelbemerkung"))) > 0 Then
                Dim Bemerkung As String

                Bemerkung = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(X).Item("Kundenartikel"))) > 0 Then
                    Bemerkung = Bemerkung & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(X).Item("Kundenartikel")) & "   "
                End If
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(X).Item("Artikelbemerkung"))) > 0 Then
                    Bemerkung = Bemerkung & LangArr(148) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(X).Item("Artikelbemerkung")) & "   "
                End If
                Bemerkung += MyDS.Tables("Auftragspositionen").Rows(X).Item("Positionsbemerkung")
                PdfPage.addText(Bemerkung, 50, Zeilenanzahl - 15, 2, 8, 3)
                PdfPage.drawLine(50, Zeilenanzahl - 21, 580, Zeilenanzahl - 21, 1, 1)
                Y = Zeilenanzahl - 47

            Else
                PdfPage.drawLine(50, Zeilenanzahl - 15, 580, Zeilenanzahl - 15)
                Y = Zeilenanzahl - 40

            End If
            ' The check after a block also breaks below 170 but continues at 780, while the check
            ' at the top of the loop restarts at 485.
            If Y < 170 Then
                PdfPage = PdfDoc.addPage(842, 595)
                CreateHeader(MyDS, PdfPage, False)
                Y = 780
                PageCount += 1
            End If
        Next

        ' Zeile unterstrichen
        PdfPage.drawLine(50, Y + 15, 580, Y + 15)
        ' Betrag und Menge auf der rechten Seite = ( menge x Breis )
        GesamtNetto = Gesamtsumme

        ' Unten Betrag, Menge und Waehrung Eintragen
        PdfPage.addText(LangArr(1004), 50, Y, 2, 10)
        ' Totals row: label, currency code, total pieces with assortment quantities already
        ' multiplied, and the sum of position totals with the symbol.
        PdfPage.addText(iCurrency, 280, Y, 2, 10)
        PdfPage.addParagraph(Format(GesamtMenge, "#"), 415, Y, 2, 10, 70, 0, predefinedAlignment.Right, 14)
        PdfPage.addParagraph(GesamtNetto.ToString("#,##0.00") & " " & Currency, 505, Y, 2, 10, 70, 0, predefinedAlignment.Right)


        ' sonst ist immer Y ohne totale rabatt eingefuegt
        If CDec(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            Y = Y - 18
            Dim Rabatt As Decimal = CDec(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"))
            Dim TotalRabatt3 As Decimal = GesamtNetto * (Rabatt / 100)
            PdfPage.addText(LangArr(473) & " " & Rabatt.ToString("#,##0.00") & " %", 50, Y, 1, 10)
            PdfPage.addParagraph(TotalRabatt3.ToString("#,##0.00") & " " & Currency, 500, Y, 1, 10, 70, 0, predefinedAlignment.Right)
            Y = Y - 18
            Dim GesamtNetto2 As Decimal = GesamtNetto - TotalRabatt3
            PdfPage.addText(LangArr(422), 50, Y, 2, 10)
            PdfPage.addParagraph(GesamtNetto2.ToString("#,##0.00") & " " & Currency, 500, Y, 2, 10, 70, 0, predefinedAlignment.Right)
        End If
        ' Gap before the remarks; below 200 the remarks and signature move to a new page starting
        ' at 780.
        Y = Y - 50

        If Y < 200 Then
            Y = 780
            PdfPage = PdfDoc.addPage(842, 595)
            CreateHeader(MyDS, PdfPage, False)
            PageCount += 1
        End If
        ' Order remark, then the delivery address block from Y-36 to Y-75, then a label at x 400
        ' above the signature.
        PdfPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 50, Y, 2, 10, 3)
        PdfPage.addText(LangArr(471), 50, Y - 36, 2, 10)
        PdfPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse"), 50, Y - 51, 1, 10)
        PdfPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"), 50, Y - 63, 1, 10)
        PdfPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferland"), 50, Y - 75, 1, 10)

        PdfPage.addText(LangArr(417), 400, Y - 75, 1, 10)
        'Bitmap 
        br = New Bitmap(800, 368)
        ' Signature canvas of 800 x 368 pixels with its Graphics, both owned by the Try that
        ' follows.
        Me.gphDraw = System.Drawing.Graphics.FromImage(br)
        Try
        Dim erez As String
        ' A missing or unreadable Signatur column is treated as no signature.
        Try
            erez = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            erez = ""
        End Try
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
        ' parseString receives two strings at vertical offsets -32 and 32: the net total written
        ' twice with the absolute customer ID, and the order date.
        Me.parseString(gphDraw, 0, -32, GesamtNetto.ToString & " eur " & (GesamtNetto).ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        Me.parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)
        If Not (erez = "") Then
            SigData = erez
            If SigData.Length > 0 Then

                Dim SigPos As Short = 0
                Dim curX As Short = 0
                Dim lastX As Short = 0
                Dim curY As Short = 0
                Dim lastY As Short = 0
                Dim dummyX As String
                Dim dummyY As String

                ' Each point is four hex characters, two for X and two for Y. A Y above 127 lifts
                ' the pen, which moves to (X, Y-128) without drawing; any other Y draws a line
                ' from the last point. Example: "0A8C" moves to (10, 12), then "1410" draws from
                ' (40, 48) to (80, 64) after the 4x scale. A length that is not a multiple of four
                ' makes Substring throw.
                lastY = Short.Parse(SigData.Substring(SigPos + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                While SigPos < erez.Length
                    dummyX = SigData.Substring(SigPos, 2)
                    dummyY = SigData.Substring(SigPos + 2, 2)
                    curX = Short.Parse(dummyX, System.Globalization.NumberStyles.AllowHexSpecifier)
                    curY = Short.Parse(dummyY, System.Globalization.NumberStyles.AllowHexSpecifier)

                    If curY > 127 Then
                        lastX = curX
                        lastY = curY - 128
                    Else
                        gphDraw.DrawLine(szinToll, lastX * 4, lastY * 4, curX * 4, curY * 4)
                        lastX = curX
                        lastY = curY
                    End If

                    SigPos = SigPos + 4
                End While
                ' Divides the bitmap's stated resolution by four before it is embedded at (400,
                ' Y-70) with size arguments 46 and 100.
                If br.HorizontalResolution > 0 Then br.SetResolution(br.HorizontalResolution / 4, br.VerticalResolution / 4)
                PdfPage.addImage(br, 400, Y - 70, 46, 100)
            End If
        End If
        ' The Graphics and Bitmap are released here, also when parsing the signature throws.
        Finally
            br.Dispose()
            gphDraw.Dispose()
        End Try
        ' Signature line under the image.
        PdfPage.drawLine(400, Y - 60, 570, Y - 60, 1, 1)

        'metines pavyzdziu puslapiu spausdinimas
        If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").Equals("Ja") Then
            ' When AuftragsText01 is "Ja", appended pages show each position's Artikelgruppe with
            ' its picture, 75 units per entry, with a new page below 200.
            PdfPage = PdfDoc.addPage(842, 595)
            CreateHeader(MyDS, PdfPage, False)
            PageCount += 1
            Y = 750
            Dim GrafikPath As String
            For X = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
                If Y < 200 Then
                    Y = 750
                    PdfPage = PdfDoc.addPage(842, 595)
                    CreateHeader(MyDS, PdfPage, False)
                    PageCount += 1
                End If
                ' Picture lookup tries ImageFolder + IMAGES\<Bild>.jpg first, then ImageFolder +
                ' <Bild>.jpg; if neither exists, LangArr(1008) is printed instead.
                GrafikPath = ImageFolder & "IMAGES\" & MyDS.Tables("Auftragspositionen").Rows(X).Item("Bild").ToString.Trim & ".jpg"
                If File.Exists(GrafikPath) = False Then
                    GrafikPath = ImageFolder & MyDS.Tables("Auftragspositionen").Rows(X).Item("Bild").ToString.Trim & ".jpg"
                End If
                Y = Y - 50
                PdfPage.addText(MyDS.Tables("Auftragspositionen").Rows(X).Item("Artikelgruppe"), 50, Y, 2, 10)
                If File.Exists(GrafikPath) = True Then
                    ' Using disposes both the file-backed image and the Bitmap copy handed to
                    ' addImage once the call returns.
                    Using img As Image = Image.FromFile(GrafikPath), bm As New Bitmap(img)
                        PdfPage.addImage(bm, 200, Y, 50, 70)
                    End Using
                Else
                    PdfPage.addText(LangArr(1008), 200, Y, 2, 10, 3)
                End If
                Y = Y - 25

            Next
        End If
        ' Page numbers are added in a final pass because the total is known only after every page
        ' exists; the footer is then applied to each page.
        For i As Integer = 1 To PdfDoc.pdfPages.Count
            PdfPage = PdfDoc.pdfPages(i - 1)
            PdfPage.addParagraph(LangArr(438) & " " & CStr(i) & " " & LangArr(439) & " " & PdfDoc.pdfPages.Count.ToString, 0, 95, 2, 8, 595, 0, predefinedAlignment.Center)
            CreateFooter(MyDS, PdfPage)

        Next


        ' Writes the PDF, then appends the first of ImageFolder\agb<code>.pdf and
        ' ImageFolder\IMAGES\agb<code>.pdf that exists, where the code is LangArr(1111) in lower
        ' case.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        PdfDoc.createPDF(GeneratedPDFFile)
        If File.Exists(ImageFolder & "\agb" & LangArr(1111).ToLower & ".pdf") = True Then
            helper = New pdfMergerHelper
            alJobFilenames = New ArrayList

            alJobFilenames.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            alJobFilenames.Add(ImageFolder & "\agb" & LangArr(1111).ToLower & ".pdf")

            ' The merge writes to a _tmp file with the order pages first. The original is deleted
            ' before the move because File.Move throws when the target exists.
            helper.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", alJobFilenames)
            File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
        Else
            ' Fallback location used only when the file is not directly in ImageFolder; the merge
            ' steps are the same.
            If File.Exists(ImageFolder & "\IMAGES\agb" & LangArr(1111).ToLower & ".pdf") = True Then
                zeilencraft = New pdfMergerHelper
                alJobFilenames2 = New ArrayList

                alJobFilenames2.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
                alJobFilenames2.Add(ImageFolder & "\IMAGES\agb" & LangArr(1111).ToLower & ".pdf")

                zeilencraft.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", alJobFilenames2)
                File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
                File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")

            End If
        End If
    End Sub
    ''' <summary>
    ''' With NeedArtikelHeader true, draws the full first-page header: logo, sender line, title,
    ''' customer block, order data and the item column titles ending in the rule at 505. Otherwise
    ''' it writes one reference line at the top with the order ID and the customer.
    ''' </summary>
    Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal NeedArtikelHeader As Boolean)
        Dim KundenID As Integer
        Dim KundeDaten As String
        Dim logo As String
        Dim abs As Integer
        If NeedArtikelHeader Then

            ' The logo falls back to a second file; if neither exists, no image is drawn.
            logo = ImageFolder & "\OBDATIALogo.JPG"
            If File.Exists(logo) = False Then
                logo = ImageFolder & "\SOLROLIO.jpg"
            End If
            If File.Exists(logo) Then uniRepDOCPage.addImage(logo, 170, 700, 90, 250)
            uniRepDOCPage.addText("Obdatia Fashion Shoes B.V., Voorbeeldstraat 1, 1234AB VOORBEELD", 50, 690, 1, 10)
            uniRepDOCPage.drawLine(50, 687, 320, 687)
            uniRepDOCPage.addText(LangArr(1000), 50, 658, 2, 14)
            uniRepDOCPage.addText(LangArr(196), 50, 630, 2, 10)
            KundenID = MyDS.Tables("Auftraege").Rows(0).Item("KundenID")
            ' KundenID -1 shows LangArr(444) instead of a number; other negative IDs print as
            ' positive, so -250 shows as 250.
            If KundenID = -1 Then
                uniRepDOCPage.addText(LangArr(444), 100, 630, 2, 10)
            ElseIf KundenID < -1 Then
                uniRepDOCPage.addText(KundenID * -1, 100, 630, 2, 10)
            Else
                uniRepDOCPage.addText(KundenID.ToString, 100, 630, 2, 10)
            End If
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 50, 618, 2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 50, 606, 2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 50, 594, 2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 50, 582, 2, 10)

            uniRepDOCPage.addText(LangArr(1001), 360, 630, 2, 10)
            uniRepDOCPage.addText(GetGermanDate(CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))), 460, 630, 1, 10)
            uniRepDOCPage.addText(LangArr(215), 360, 618, 2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString, 460, 618, 1, 10)
            uniRepDOCPage.addText(LangArr(1002), 360, 594, 2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, 460, 594, 1, 10)
            uniRepDOCPage.addText(LangArr(324), 360, 582, 2, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 460, 582, 1, 10)

            uniRepDOCPage.addText(LangArr(1005), 360, 540, 2, 10)

            uniRepDOCPage.addText(LangArr(346), 50, 510, 2, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, 2, 8)
            uniRepDOCPage.addText(LangArr(446), 270, 510, 2, 8)
            uniRepDOCPage.addText(LangArr(1003), 380, 510, 2, 8)
            uniRepDOCPage.addText("", 360, 522, 2, 8)


            uniRepDOCPage.addParagraph(LangArr(113), 410, 510, 2, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(149), 460, 510, 2, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(422), 500, 510, 2, 8, 70, 0, predefinedAlignment.Right)

            uniRepDOCPage.drawLine(50, 505, 580, 505, 1, 2)
        Else


            ' The continuation line uses the same customer rule as the full header, through
            ' Math.Abs.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                KundeDaten = LangArr(444)
            Else
                abs = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")))
                KundeDaten = abs.ToString
            End If
            uniRepDOCPage.addText("OBDATIA Sport B.V., " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & KundeDaten, 160, 800, 1, 10)

        End If
    End Sub

    Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)
    End Sub
End Class
