' Turns one order held in a DataSetConfirmAuftraege into a PDF file with a header, one block per
' order position with size columns and price runs, totals with an optional order discount, a
' remark and delivery address, a drawn signature, optional picture pages and numbered footers.
' MakePDF drives the run and calls CreateHeader whenever it opens a page, with the full header
' only on the first page. Once all pages exist it calls CreateFooter on every page. A single y
' cursor, counting down the page, decides where each block goes and when a new page opens.
Imports System
Imports System.IO
Imports System.XML
Imports System.Data.SqlClient
Imports System.Globalization
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports System.Drawing

''' <summary>
''' Report class whose MakePDF override produces the document; the signature Graphics and pen kept
''' in fields are used inside MakePDF.
''' </summary>
Public Class BRISATRAReportClass
    Inherits ReportBaseClass
    Private PrinterOffset As Integer = 50

    Private drawGraphics As Graphics
    Private drawBitmap As Bitmap

    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer
    ''' <summary>
    ''' Holds the raw signature text while MakePDF draws it.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short

    ' maximális mentési pontok
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short


    ''' <summary>
    ''' Graphics over the signature bitmap, created and disposed within each MakePDF call.
    ''' </summary>
    Private gphDraw As Graphics
    Private strAuftragID As String
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private strPrintName As String
    Private currVertreterID As String
    ''' <summary>
    ''' Dark blue pen, 4 units wide, used for every signature stroke.
    ''' </summary>
    Private szinToll As New Pen(Color.DarkBlue, 4)
    ''' <summary>
    ''' Language code set at the end of MakePDF from LangArr(0); it selects which terms PDF is
    ''' appended.
    ''' </summary>
    Private Lang As String
    Private iPageCounter As Integer = 1
    Private KundeSentBody As String = ""

    ''' <summary>
    ''' Builds the whole PDF for order AuftragsID and saves it as Auftrag_&lt;id&gt;.pdf in
    ''' PDFFolder, leaving that path in GeneratedPDFFile. Order-wide values come from the first
    ''' Auftraege row and lines from every Auftragspositionen row, so an empty Auftraege table makes
    ''' Rows(0) throw before any file is written.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        Dim iCounter As Integer
        Dim ImagePath As String
        Dim PosBemerkung As String
        Dim BetragEinzel As Decimal
        Dim BetragEinzelBasisRabatt As Decimal


        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Start of document
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim Druck As New pdfDocument("BRISATRA pdf layout", "SOLROLIO GmbH.")
        Dim uniRepDOCPage As pdfPage
        Dim y As Integer
        Dim PageCounter As Integer

        Dim ColumnPos, iColumnCounter, PriceLine As Integer
        Dim ArtNmb, ArtGr, SpMe, Dim4, Dim5 As String
        Dim First As Boolean

        Dim ArtGrID As String

        Dim Waehrung, currWhg As String

        Dim MengenSumme, TotalRabattMenge, LastMengeSum As Integer

        Dim Rabatt, RabattSumme, Pr, LastPreis, LastMengeSumPreis, TotalMengenSumme As Decimal
        Dim Rab1, Rab2, Rab3, Rab4, Rab5, URabatt As Decimal
        Dim ArtBezeichnung, ArtNummer As String
        Dim PakCount As String


        Dim CurrentLFABDate As Date

        Dim CurrentLFABText As String
        Dim LastPakCount As Integer
        Dim LastMonth As Integer

        Dim Perc, RabattWert, Gesamtwert, Nettowert As Decimal

        Dim SCM As String

        Dim PriceListCount As Integer


        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Header
        '''''''''''''''''''''''''''''''''''''''''''''''''''''

        Try

            ' The first page gets the full header with column captions at 510 and a rule at 505,
            ' so positions start at y 485 just below them.
            uniRepDOCPage = Druck.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, True)


            '''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Creating the article part of the pdf
            '''''''''''''''''''''''''''''''''''''''''''''''''''''

            Waehrung = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString

            ' A blank currency falls back to EUR; the code is trimmed and upper-cased and kept in
            ' currWhg for the subtotal line, and only EUR and USD become symbols, so any other
            ' code is printed after amounts as it stands.
            If Waehrung.Trim = "" Then Waehrung = "EUR"

            Waehrung = UCase(Waehrung.Trim)
            currWhg = Waehrung

            If Waehrung = "EUR" Then Waehrung = "€"
            If Waehrung = "USD" Then Waehrung = "$"

            y = 485
            MengenSumme = 0
            Gesamtwert = 0
            RabattSumme = 0

            For iCounter = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                ' Opens a new page before a position once y has dropped below 170; later pages get
                ' only the one-line header, and the block restarts at 485.
                If y < 170 Then
                    uniRepDOCPage = Druck.addPage(842, 595)
                    CreateHeader(MyDS, uniRepDOCPage, False)
                    y = 485
                    PageCounter += 1
                End If


                ' Per-position accumulators are reset here; MengenSumme and Gesamtwert are not,
                ' because they carry the order totals.
                ArtGr = String.Empty
                SpMe = String.Empty
                ArtNmb = String.Empty
                ArtGrID = String.Empty
                ArtNummer = String.Empty
                Pr = 0
                LastPreis = 0
                BetragEinzelBasisRabatt = 0
                Rabatt = 0
                ColumnPos = 60
                LastMengeSum = 0
                LastMengeSumPreis = 0
                BetragEinzel = 0
                TotalRabattMenge = 0
                TotalMengenSumme = 0
                First = False

                ' The five discount percentages are added, not compounded: 10 and 5 with three
                ' zeros give URabatt 15, so a price of 50.00 becomes 42.50. Convert.ToDecimal
                ' throws on a DBNull value.
                Rab1 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Rabatt1Value"))
                Rab2 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Rabatt2Value"))
                Rab3 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Rabatt3Value"))
                Rab4 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Rabatt4Value"))
                Rab5 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Rabatt5Value"))
                URabatt = Rab1 + Rab2 + Rab3 + Rab4 + Rab5


                ' A non-empty Sortiment makes quantities and amounts count PriceListCount times
                ' further down; Val turns a non-numeric AnzahlSortimente into 0.
                SCM = MyDS.Tables("Auftragspositionen").Rows(iCounter)("Sortiment")
                PriceListCount = Val(MyDS.Tables("Auftragspositionen").Rows(iCounter)("AnzahlSortimente"))


                uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Artikelgruppe").ToString, 50, y, predefinedFont.Helvetica, 8)

                ArtBezeichnung = MyDS.Tables("Auftragspositionen").Rows(iCounter)("Bezeichnung1").ToString
                'Bezeichnung 1 wird auf 30 Zeichen begrenzt
                If ArtBezeichnung.Length > 30 Then ArtBezeichnung = Microsoft.VisualBasic.Left(ArtBezeichnung, 30) & "..."
                ' A 35-character name prints as its first 30 characters plus three dots, 33
                ' characters in all.
                uniRepDOCPage.addText(ArtBezeichnung, 120, y, predefinedFont.Helvetica, 8)

                ' For AuftragsartID 2 only the month of LfzAb is printed, as text from LangArr:
                ' month n maps to entry 1049 + n, so March gives LangArr(1052). Other order types
                ' print the full date through GetGermanDate.
                If MyDS.Tables("Auftraege").Rows(0)("AuftragsartID") = 2 Then
                    CurrentLFABDate = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(iCounter)("LfzAb"))
                    LastMonth = CurrentLFABDate.Month
                    CurrentLFABText = " "
                    Select Case LastMonth
                        Case 1
                            CurrentLFABText = LangArr(1050)
                        Case 2
                            CurrentLFABText = LangArr(1051)
                        Case 3
                            CurrentLFABText = LangArr(1052)
                        Case 4
                            CurrentLFABText = LangArr(1053)
                        Case 5
                            CurrentLFABText = LangArr(1054)
                        Case 6
                            CurrentLFABText = LangArr(1055)
                        Case 7
                            CurrentLFABText = LangArr(1056)
                        Case 8
                            CurrentLFABText = LangArr(1057)
                        Case 9
                            CurrentLFABText = LangArr(1058)
                        Case 10
                            CurrentLFABText = LangArr(1059)
                        Case 11
                            CurrentLFABText = LangArr(1060)
                        Case 12
                            CurrentLFABText = LangArr(1061)
                    End Select


                    uniRepDOCPage.addText(CurrentLFABText, 360, y, predefinedFont.Helvetica, 8)
                Else
                    uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(iCounter)("LfzAb"))), 360, y, predefinedFont.Helvetica, 8)
                End If


                ' An assortment name is printed with its label beside the date; positions without
                ' one leave that place empty.
                If MyDS.Tables("Auftragspositionen").Rows(iCounter)("Sortiment") <> "" Then
                    uniRepDOCPage.addText(LangArr(354) & ": " & MyDS.Tables("Auftragspositionen").Rows(iCounter)("Sortiment"), 440, y, predefinedFont.Helvetica, 8)
                End If

                ''''''''''''''''''''''''''''''''''''''''''''''''''''
                ' Header (nomenklatur)
                '''''''''''''''''''''''''''''''''''''''''''''''''''


                PriceLine = y - 20



                '''''''''''''''''''''''''''''''''''''''''''''
                ' Calculating first price
                '''''''''''''''''''''''''''''''''''''''''''''

                For iColumnCounter = 1 To 19
                    ' Finds the price of the first size column with a non-zero quantity. Format
                    ' with "#" yields an empty string for 0, so zero or non-numeric ME values are
                    ' skipped; if no column has a quantity, LastPreis stays 0.
                    If iColumnCounter < 10 Then
                        ArtNmb = "PR0" & iColumnCounter
                        SpMe = "ME0" & iColumnCounter
                    Else
                        ArtNmb = "PR" & iColumnCounter
                        SpMe = "ME" & iColumnCounter
                    End If
                    ArtNummer = MyDS.Tables("Auftragspositionen").Rows(iCounter)(SpMe)
                    If (Format(Val(ArtNummer), "#") <> "") Then
                        LastPreis = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(iCounter)(ArtNmb))
                        Exit For

                    End If
                Next


                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ' Packaging eleje
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                For iColumnCounter = 1 To 19

                    If iColumnCounter < 10 Then
                        ArtGr = "GR0" & iColumnCounter
                        SpMe = "ME0" & iColumnCounter
                        ArtNmb = "PR0" & iColumnCounter
                    Else
                        ArtGr = "GR" & iColumnCounter
                        SpMe = "ME" & iColumnCounter
                        ArtNmb = "PR" & iColumnCounter
                    End If


                    ArtGrID = MyDS.Tables("Auftragspositionen").Rows(iCounter)(ArtGr).ToString.Trim
                    ArtNummer = MyDS.Tables("Auftragspositionen").Rows(iCounter)(SpMe)
                    ' Every PR column goes through Convert.ToDecimal, even for columns without a
                    ' size, so a DBNull in any of the 19 price fields throws.
                    Pr = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(iCounter)(ArtNmb))


                    If ArtGrID <> "" Then

                        ' Size label in 6-point type 12 points below the position line; quantities
                        ' go on PriceLine, 20 points below it.
                        uniRepDOCPage.addText(ArtGrID, ColumnPos, y - 12, predefinedFont.Helvetica, 6, predefinedColor.Blue)

                        ' Quantities at the current run's price are written on the current price
                        ' line; a column with a different price is written only after the run is
                        ' closed, on the next line.
                        If LastPreis = Pr Then
                            uniRepDOCPage.addText(Format(Val(ArtNummer), "#"), ColumnPos, PriceLine, predefinedFont.Helvetica, 6, predefinedColor.Blue)
                        End If

                        ' ArtNummer is a string compared with 0, so it is converted to a number;
                        ' zero-quantity columns keep their size label and slot but add nothing to
                        ' any total.
                        If ArtNummer > 0 Then
                            '''''''''''''''''''''''
                            ' Külön árat fújunk ki
                            '''''''''''''''''''''''

                            If LastPreis <> Pr Then


                                ' Closes the previous run with its quantity, unit price and
                                ' undiscounted amount. Example: quantities 2 and 3 at 50.00, then
                                ' 1 at 60.00, print 5, 50.00 and 250.00 here when the 60.00 column
                                ' is reached, and the 1 starts the next line.
                                uniRepDOCPage.addParagraph(Format(LastMengeSum, "#"), 400, PriceLine, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)
                                uniRepDOCPage.addParagraph(LastPreis.ToString("#,##0.00"), 450, PriceLine, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)
                                uniRepDOCPage.addParagraph(LastMengeSumPreis.ToString("#,##0.00") & " " & Waehrung, 500, PriceLine, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right)

                                LastPreis = Pr
                                LastMengeSumPreis = 0
                                LastMengeSum = 0
                                PriceLine = PriceLine - 12

                                uniRepDOCPage.addText(Format(Val(ArtNummer), "#"), ColumnPos, PriceLine, predefinedFont.Helvetica, 6, predefinedColor.Blue)

                                ' Records that at least one run was closed, which the final-run
                                ' check after the loop reads.
                                First = True

                            End If

                            ' Run totals stay undiscounted; the discount is applied only when the
                            ' final run is printed.
                            LastMengeSumPreis = LastMengeSumPreis + (Pr * Val(ArtNummer))
                            LastMengeSum = LastMengeSum + Val(ArtNummer)


                            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                            ' Ha van szortimentsméret
                            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''


                            If SCM.Equals("") = False Then
                                ' Order quantity and value grow per column; with an assortment
                                ' both are multiplied by PriceListCount, so 6 pieces with a count
                                ' of 3 add 18. RabattSumme holds only this column's discounted
                                ' amount before it is added to Gesamtwert.
                                MengenSumme += (Val(ArtNummer) * PriceListCount)
                                RabattSumme = ((Pr * Val(ArtNummer)) - ((Pr * Val(ArtNummer) * URabatt) / 100)) * PriceListCount
                            Else
                                MengenSumme += Val(ArtNummer)
                                RabattSumme = ((Pr * Val(ArtNummer)) - ((Pr * Val(ArtNummer) * URabatt) / 100))
                            End If

                            Gesamtwert += RabattSumme

                            TotalRabattMenge += Val(ArtNummer)
                            TotalMengenSumme += (Pr * Val(ArtNummer))

                        End If

                        ColumnPos = ColumnPos + 20

                    End If

                Next iColumnCounter

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '  Utolsó árat valóban kifújjuk
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''


                If (First = False) Or (LastMengeSum > 0) Then

                    ' After the loop Pr still holds the price of column 19. The last group is
                    ' always written, whether or not the price changed along the line.
                    PakCount = Format(Val(MyDS.Tables("Auftragspositionen").Rows(iCounter)("TotalCount")), "#")
                    ' LastPakCount is the numeric form of TotalCount, while PakCount is its
                    ' display text, which is empty when TotalCount is 0.
                    LastPakCount = Val(MyDS.Tables("Auftragspositionen").Rows(iCounter)("TotalCount"))

                    Dim4 = " " & MyDS.Tables("Auftragspositionen").Rows(iCounter)("Einheit")
                    Dim5 = "pcs"

                    ' The unit text falls back to pcs when Einheit is blank; Dim4 keeps its
                    ' leading space for the line that appends it.
                    If Trim(Dim4) <> "" Then Dim5 = Trim(Dim4)


                    ' Unit price shown for the final run after the summed discount: with URabatt
                    ' 15 and LastPreis 60.00 it is 51.00.
                    BetragEinzelBasisRabatt = LastPreis - (LastPreis * URabatt / 100)


                    ''''''''''''''''''''''''''''''''''''''''''''''''
                    ' Ha van rabattal teli, vagy sem formázásnak:
                    ''''''''''''''''''''''''''''''''''''''''''''''''

                    If URabatt <> 0 Then

                        ' The discount percentage is printed on the position line only when it is
                        ' non-zero.
                        uniRepDOCPage.addText(URabatt & " % " & LangArr(333), 280, y, predefinedFont.Helvetica_Bold, 8, predefinedColor.Blue)

                    End If



                    ' With a total count and an assortment, the final run amount is multiplied by
                    ' PriceListCount and the count is shown as total and split, so TotalCount 24
                    ' with 2 assortments reads 24 (2x12). The division is not integer, so 25 with
                    ' 2 shows a decimal part.
                    If LastPakCount > 0 And SCM.Equals("") = False Then
                        BetragEinzel = (LastMengeSumPreis - (LastMengeSumPreis * URabatt / 100)) * PriceListCount
                        If PriceListCount = 1 Or PriceListCount > 1 Then
                            PakCount = PakCount & " (" & PriceListCount.ToString & "x" & (LastPakCount / PriceListCount).ToString & ")"
                            uniRepDOCPage.addParagraph(PakCount, 405, PriceLine, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)
                        Else
                            PakCount = "         " & PakCount & Dim4
                            uniRepDOCPage.addParagraph(PakCount, 405, PriceLine, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)

                        End If


                    Else

                        ' Without an assortment the final run is discounted once. If the run
                        ' quantity equals TotalCount it is printed once in bold; otherwise the run
                        ' quantity and TotalCount are both printed, 10 points apart.
                        BetragEinzel = LastMengeSumPreis - (LastMengeSumPreis * URabatt / 100)

                        If Format(LastMengeSum, "#") = PakCount Then
                            uniRepDOCPage.addParagraph("     " & PakCount, 395, PriceLine, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)
                        Else
                            uniRepDOCPage.addParagraph(LastMengeSum, 395, PriceLine, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)
                            uniRepDOCPage.addParagraph(PakCount, 385, PriceLine, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)
                        End If

                    End If

                    ' The final run's discounted unit price and discounted amount are bold, while
                    ' the runs closed above show undiscounted values.
                    uniRepDOCPage.addParagraph(BetragEinzelBasisRabatt.ToString("#,##0.00"), 435, PriceLine, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)
                    uniRepDOCPage.addParagraph(BetragEinzel.ToString("#,##0.00") & " " & Waehrung, 505, PriceLine, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right)

                End If

                '''''''''''''''''''''''''''''''''''''''''''
                ' Sornyomtatás
                '''''''''''''''''''''''''''''''''''''''''''


                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Positionsbemerkung"))) > 0 Or
                    Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Kundenartikel"))) > 0 Or
                    Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Artikelbemerkung"))) > 0 Then

                    ' Position remark and article remark are each prefixed by their label, and
                    ' the customer article number between them is printed bare. A row with
                    ' remarks takes 7 points more room than one without.
                    PosBemerkung = String.Empty

                    If MyDS.Tables("Auftragspositionen").Rows(iCounter)("Positionsbemerkung").Equals("") = False Then
                        PosBemerkung += LangArr(150) + ": " + MyDS.Tables("Auftragspositionen").Rows(iCounter)("Positionsbemerkung") + "     "
                    End If

                    If MyDS.Tables("Auftragspositionen").Rows(iCounter)("Kundenartikel").Equals("") = False Then
                        PosBemerkung += MyDS.Tables("Auftragspositionen").Rows(iCounter)("Kundenartikel").ToString.Trim + "     "
                    End If

                    If MyDS.Tables("Auftragspositionen").Rows(iCounter)("Artikelbemerkung").Equals("") = False Then
                        PosBemerkung += LangArr(148) + ": " + MyDS.Tables("Auftragspositionen").Rows(iCounter)("Artikelbemerkung")
                    End If

                    ' The remark text sits 15 points under the last price line, so it follows
                    ' however many price runs the position opened.
                    uniRepDOCPage.addText(PosBemerkung, 50, PriceLine - 15, predefinedFont.Helvetica_Bold, 8, predefinedColor.DarkBlue)
                    uniRepDOCPage.drawLine(50, PriceLine - 21, 580, PriceLine - 21, predefinedColor.SteelBlue, 1)
                    y = PriceLine - 47
                Else
                    uniRepDOCPage.drawLine(50, PriceLine - 15, 580, PriceLine - 15)

                    y = PriceLine - 40

                End If

                ' A second page check after the block; here the cursor restarts at 780 instead of
                ' 485.
                If y < 170 Then
                    uniRepDOCPage = Druck.addPage(842, 595)
                    CreateHeader(MyDS, uniRepDOCPage, False)
                    y = 780
                    PageCounter += 1
                End If

            Next

            ''''''''''''''''''''''''''''''''''''''''
            ' Subsumme
            ''''''''''''''''''''''''''''''''''''''''

            uniRepDOCPage.drawLine(50, y + 15, 580, y + 15)
            ' Subtotal row with the order quantity, the currency code and the sum of discounted
            ' position amounts. With no positions both totals are 0, and Format(0, "#") leaves the
            ' quantity empty.
            uniRepDOCPage.addText(LangArr(1004), 50, y, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(currWhg, 280, y, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addParagraph(Format(MengenSumme, "#"), 405, y, predefinedFont.Helvetica_Bold, 10, 70, 0, predefinedAlignment.Right, predefinedColor.Blue)
            uniRepDOCPage.addParagraph(Gesamtwert.ToString("#,##0.00") & " " & Waehrung, 475, y, predefinedFont.Helvetica_Bold, 10, 100, 0, predefinedAlignment.Right)

            ' Volt-e rabatt vagy sem
            If Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0)("Rabatt")) > 0 Then
                ' An order-level Rabatt above 0 adds two rows below the subtotal: Gesamtwert
                ' 1000.00 with Rabatt 5 gives 50.00 of discount and 950.00 net. With 0 or less,
                ' the subtotal is the last amount shown.
                y = y - 18
                Perc = System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0)("Rabatt"))
                RabattWert = Gesamtwert * (Perc / 100)
                uniRepDOCPage.addText(LangArr(473) & " " & Perc.ToString("#,##0.00") & " %", 50, y, predefinedFont.Helvetica, 8)
                uniRepDOCPage.addParagraph(RabattWert.ToString("#,##0.00") & " " & Waehrung, 500, y, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right)

                y = y - 18
                Nettowert = Gesamtwert - RabattWert
                uniRepDOCPage.addText(LangArr(422), 50, y, predefinedFont.Helvetica_Bold, 8)
                uniRepDOCPage.addParagraph(Nettowert.ToString("#,##0.00") & " " & Waehrung, 500, y, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right)
            End If


            '''''''''''''''''''''''''''''''''''''''
            ' Bemerkung
            '''''''''''''''''''''''''''''''''''''''

            y = y - 50
            ' The remark, delivery address and signature area reach 75 points below y, so below
            ' 200 they move to a new page that starts at 780.
            If y < 200 Then
                y = 780
                uniRepDOCPage = Druck.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                PageCounter += 1
            End If

            ' The remark goes on top, then 36 points lower a caption followed by street, postcode
            ' and city, and country.
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Bemerkung"), 50, y, predefinedFont.Helvetica_Bold, 10, predefinedColor.DarkBlue)
            uniRepDOCPage.addText(LangArr(471), 50, y - 36, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Lieferstrasse"), 50, y - 51, predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0)("LieferOrt"), 50, y - 63, predefinedFont.Helvetica, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Lieferland"), 50, y - 75, predefinedFont.Helvetica, 10)

            ''''''''''''''''''''''''''''
            ' Ügyfél aláírás
            ''''''''''''''''''''''''''''

            uniRepDOCPage.addText(LangArr(417), 400, y - 75, predefinedFont.Helvetica, 10)

            ' Signature kép előállítása

            Dim imaSign As New Bitmap(800, 368)
            ' Signature canvas of 800 by 368 pixels, filled white first; the Finally below
            ' disposes it and its Graphics whether drawing succeeds or throws.
            gphDraw = Graphics.FromImage(imaSign)
            Try

            Dim SigText As String

            Try
                ' A missing Signatur column, or a value that cannot become a string, throws here,
                ' and the Catch turns that into no signature.
                SigText = MyDS.Tables("Auftraege").Rows(0)("Signatur")
            Catch
                SigText = ""
            End Try


            gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

            ' parseString gets text built from the order total, written twice, and the absolute
            ' customer number, then the order date, at vertical offsets -32 and 32, before any
            ' strokes, so later strokes draw over it.
            parseString(gphDraw, 0.0, -32.0, Gesamtwert.ToString & " eur " & Gesamtwert.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
            parseString(gphDraw, 0.0, 32.0, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)


            If SigText <> "" Then

                ' The signature is a run of 4-character groups, two hex digits for X and two for
                ' Y. A Y above 7F starts a new stroke at X and Y minus 80 hex without drawing, and
                ' any other group draws from the previous point. Example: 0A8B moves to (10, 11),
                ' then 0C0D draws to (12, 13), which becomes pixels (40, 44) to (48, 52).
                SigData = SigText

                '''''''''''''''''''''''''''''''''''''''''''''''
                ' Kirajzoljuk az aláírást a PDF-be
                '''''''''''''''''''''''''''''''''''''''''''''''
                If (SigData.Length > 0) Then
                    Dim i As Short = 0
                    ' helyezzük a kezdőpontot
                    Dim posX As Short = 0
                    Dim posY As Short = 0

                    Dim PrevX As Short = 0
                    Dim PrevY As Short = 0

                    ' The start point comes from the first group; the loop reads that group again,
                    ' so a first group without the high Y bit draws a zero-length line.
                    posX = Short.Parse(SigData.Substring(i, 2), Globalization.NumberStyles.AllowHexSpecifier)
                    posY = Short.Parse(SigData.Substring(i + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                    Dim xHex As String
                    Dim yHex As String

                    ' Each pass uses four characters; if the length is not a multiple of four,
                    ' Substring throws on the last group and the Finally still runs.
                    While i < SigText.Length
                        ' kiszedjük a koordinátákat
                        xHex = SigData.Substring(i, 2)
                        yHex = SigData.Substring(i + 2, 2)

                        PrevX = Short.Parse(xHex, Globalization.NumberStyles.AllowHexSpecifier)
                        PrevY = Short.Parse(yHex, Globalization.NumberStyles.AllowHexSpecifier)

                        If PrevY > &H7F Then
                            ' az első bit kisHex
                            posX = PrevX
                            posY = CShort(PrevY - &H80)
                        Else
                            ' Every coordinate is scaled by 4 into the bitmap's pixel space.
                            gphDraw.DrawLine(szinToll, posX * 4, posY * 4, PrevX * 4, PrevY * 4)
                            posX = PrevX
                            posY = PrevY
                        End If

                        i += 4
                    End While

                    ' :))) gphDraw.Dispose() parancs jo, mert a bitmapon látszik a rajz

                    If imaSign.HorizontalResolution > 0 Then imaSign.SetResolution(imaSign.HorizontalResolution / 4, imaSign.VerticalResolution / 4)

                    ' The image is placed only when the signature text is non-empty, so an
                    ' unsigned order shows the caption and line with no image.
                    uniRepDOCPage.addImage(imaSign, 400, y - 70, 46, 100)
                End If

            End If

            Finally
            imaSign.Dispose()
            gphDraw.Dispose()
            End Try

            ' The signature line sits above the caption printed at y - 75.
            uniRepDOCPage.drawLine(400, y - 60, 570, y - 60, predefinedColor.SteelBlue, 1)


            ' Only the exact text Ja in AuftragsText01 adds picture pages; each position takes 75
            ' points, and a new page opens when y drops below 200.
            If MyDS.Tables("Auftraege").Rows(0)("AuftragsText01").Equals("Ja") Then

                ''''''''''''''''''''''''''''''
                ' Képes mellékletek az elsőhöz
                ''''''''''''''''''''''''''''''

                uniRepDOCPage = Druck.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                PageCounter += 1

                y = 750


                For iCounter = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                    If y < 200 Then
                        y = 750
                        uniRepDOCPage = Druck.addPage(842, 595)
                        CreateHeader(MyDS, uniRepDOCPage, False)
                        PageCounter += 1
                    End If


                    ' The picture path is ImageFolder\IMAGES\ plus the trimmed Bild value and
                    ' .jpg, so a blank Bild looks for a file named just .jpg.
                    ImagePath = ImageFolder & "\IMAGES\" & MyDS.Tables("Auftragspositionen").Rows(iCounter)("Bild").ToString.Trim & ".jpg"

                    y = y - 50

                    uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(iCounter)("Artikelgruppe"), 50, y, predefinedFont.Helvetica_Bold, 10)


                    If File.Exists(ImagePath) Then
                        ' Image.FromFile keeps the file locked until it is disposed; the two Using
                        ' blocks release the file and its Bitmap copy right after addImage.
                        Using srcImage As Drawing.Image = Drawing.Image.FromFile(ImagePath)
                            Using bmImage As New Bitmap(srcImage)
                                uniRepDOCPage.addImage(bmImage, 200, y, 50, 70)
                            End Using
                        End Using
                    Else
                        ' A missing picture file prints LangArr(1008) in place of the image.
                        uniRepDOCPage.addText(LangArr(1008), 200, y, predefinedFont.Helvetica_Bold, 10, predefinedColor.DarkBlue)
                    End If

                    y = y - 25


                Next

            End If

            ''''''''''''''''''''''''''''''
            ' Lábjegyzetek
            ''''''''''''''''''''''''''''''

            For iCounter = 1 To Druck.pdfPages.Count

                ' Footers run only after every page exists, so the page-of-count text uses the
                ' final count; pdfPages is zero-based while the printed numbers start at 1.
                uniRepDOCPage = Druck.pdfPages(iCounter - 1)
                uniRepDOCPage.addParagraph(LangArr(438) & " " & CStr(iCounter) & " " & LangArr(439) & " " & Druck.pdfPages.Count.ToString, 0, 95, predefinedFont.Helvetica_Bold, 8, 595, 0, predefinedAlignment.Center)
                CreateFooter(MyDS, uniRepDOCPage)

            Next iCounter

            Dim Nyelv As String
            ' LangArr(0) is matched against six language names to get a two-letter code; an
            ' unmatched name is used as the code itself.
            Lang = LangArr(0)

            Nyelv = LangArr(0)

            If Nyelv = "English" Then Lang = "EN"
            If Nyelv = "Nederlands" Then Lang = "NL"
            If Nyelv = "Francais" Then Lang = "FR"
            If Nyelv = "Deutsch" Then Lang = "GE"
            If Nyelv = "Italiano" Then Lang = "IT"
            If Nyelv = "Espanol" Then Lang = "ES"


            ' The file name depends only on the order ID, so running again for the same order
            ' writes to the same path.
            GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
            Druck.createPDF(GeneratedPDFFile)

            ' When PDFFolder holds an agb file for the lower-cased language code, it is appended.
            ' The merge writes to a _tmp file because the generated file is one of its inputs,
            ' then the original is deleted and the temp file takes its name.
            If File.Exists(PDFFolder & "\agb" & Lang.ToLower & ".pdf") Then
                Dim Merger As New UniReport.PDF.SplitMerge.pdfMergerHelper
                Dim paths As New ArrayList
                Dim TempPDFFile As String = PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf"

                paths.Add(GeneratedPDFFile)
                paths.Add(PDFFolder & "\agb" & Lang.ToLower & ".pdf")
                Merger.MergeFiles(TempPDFFile, paths)

                File.Delete(GeneratedPDFFile)

                File.Move(TempPDFFile, GeneratedPDFFile)

            End If

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its original stack trace.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Draws a page header. True gives the first-page layout with logo, sender line, customer and
    ''' order fields, and the position column captions ending in the rule at 505. False gives a
    ''' single line at y 800 with the order number and customer number; both read the first
    ''' Auftraege row.
    ''' </summary>
    Public Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal NeedArtikelHeader As Boolean)

        Dim LFAB As Date
        Dim iKdID As String
        Dim MyKundenID As Integer
        Dim LogoPath As String

        If NeedArtikelHeader Then

            ' brivanix logo.jpg is used when present, otherwise SOLROLIO.jpg; with neither, the
            ' header has no logo.
            LogoPath = ImageFolder & "\brivanix logo.jpg"

            If File.Exists(LogoPath) = False Then
                LogoPath = ImageFolder & "\SOLROLIO.jpg"
            End If

            If File.Exists(LogoPath) Then
                uniRepDOCPage.addImage(LogoPath, 170, 700, 90, 250)
            End If


            uniRepDOCPage.addText("BRISATRA SHOES B.V., Voorbeeldstraat 1, 1000AA VOORBEELD", 50, 690, predefinedFont.Helvetica, 10)
            uniRepDOCPage.drawLine(50, 687, 292, 687)

            ' ''''''''''''''''''''''''''''''
            '' Rendelési adatok feltöltése
            ' ''''''''''''''''''''''''''''''

            ' Felső rész
            '''''''''''''
            uniRepDOCPage.addText(LangArr(1000), 50, 658, predefinedFont.Helvetica_Bold, 14)
            uniRepDOCPage.addText(LangArr(196), 50, 630, predefinedFont.Helvetica_Bold, 10)
            ' KundenID -1 prints the LangArr(444) text, values below -1 print their absolute value
            ' so -1234 shows 1234, and other values print as stored.
            MyKundenID = MyDS.Tables("Auftraege").Rows(0)("KundenID")

            If MyKundenID = -1 Then
                uniRepDOCPage.addText(LangArr(444), 100, 630, predefinedFont.Helvetica_Bold, 10)
            ElseIf MyKundenID < -1 Then
                uniRepDOCPage.addText((MyKundenID * -1), 100, 630, predefinedFont.Helvetica_Bold, 10)
            Else
                uniRepDOCPage.addText(MyKundenID.ToString, 100, 630, predefinedFont.Helvetica_Bold, 10)
            End If

            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString, 50, 618, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName2").ToString, 50, 606, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeStrasse").ToString, 50, 594, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString, 50, 582, predefinedFont.Helvetica_Bold, 10)

            uniRepDOCPage.addText(LangArr(1001), 360, 630, predefinedFont.Helvetica_Bold, 10)

            LFAB = Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum"))
            ' The order date is printed as day.month.year with no leading zeros.
            uniRepDOCPage.addText(LFAB.Day & "." & LFAB.Month & "." & LFAB.Year, 460, 630, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(215), 360, 618, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("VertreterVollname").ToString, 460, 618, predefinedFont.Helvetica, 10)


            uniRepDOCPage.addText(LangArr(1002), 360, 594, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString, 460, 594, predefinedFont.Helvetica, 10)

            uniRepDOCPage.addText(LangArr(324), 360, 582, predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Kundenauftrag").ToString, 460, 582, predefinedFont.Helvetica, 10)

            ' Cím és Dátum fejlécben.

            uniRepDOCPage.addText(LangArr(1005), 360, 540, predefinedFont.Helvetica_Bold, 10)


            ' Fejléc
            ''''''''''
            uniRepDOCPage.addText(LangArr(346), 50, 510, predefinedFont.Helvetica_Bold, 8)
            uniRepDOCPage.addText(LangArr(105), 120, 510, predefinedFont.Helvetica_Bold, 8)
            uniRepDOCPage.addText(LangArr(1003), 360, 510, predefinedFont.Helvetica_Bold, 8)
            uniRepDOCPage.addText("", 360, 522, predefinedFont.Helvetica_Bold, 8)

            uniRepDOCPage.addParagraph(LangArr(113), 400, 510, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(421), 440, 510, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(422), 500, 510, predefinedFont.Helvetica_Bold, 8, 70, 0, predefinedAlignment.Right)


            uniRepDOCPage.drawLine(50, 505, 580, 505, predefinedColor.SteelBlue, 2)


        Else

            ' Same customer-number rule as the full header: -1 uses LangArr(444), and Math.Abs
            ' turns any other negative value, such as -1234, into 1234.
            If MyDS.Tables("Auftraege").Rows(0)("KundenID") = -1 Then
                iKdID = LangArr(444)
            Else
                iKdID = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID"))).ToString
            End If

            uniRepDOCPage.addText("BRISATRA SHOES B.V., " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString & ", " & LangArr(196) & ": " & iKdID, 160, 800, predefinedFont.Helvetica, 10)

        End If

    End Sub

    ''' <summary>
    ''' Writes FooterArr entries 1 to 5 in 6-point type, one line every 10 points from y 80 down to
    ''' 40; entry 0 is not printed. MakePDF calls it once per page after all pages exist.
    ''' </summary>
    Public Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)

        uniRepDOCPage.addText(FooterArr(1), 50, 80, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(FooterArr(2), 50, 70, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(FooterArr(3), 50, 60, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(FooterArr(4), 50, 50, predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(FooterArr(5), 50, 40, predefinedFont.Helvetica, 6)

    End Sub


End Class
