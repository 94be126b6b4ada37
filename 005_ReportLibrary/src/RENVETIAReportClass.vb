' Builds a multi-page PDF order confirmation from one order row and its position rows, then writes
' it to the PDF folder. MakePDF walks the positions in their given order and draws one block per
' position with size labels, quantities, discount text and an optional picture. It prints a
' subtotal whenever the product area changes and starts a new page when the vertical position
' drops below a fixed margin. GetSortiments is called from that loop to expand assortment lots
' into per-size quantities read from a database table. After the totals, a signature image is
' rebuilt from a hex stroke string, one attachment page may be added, and a final pass puts page
' numbers and footer lines on every page.
Imports UniReport.PDF.Enumerators
Imports UniReport.PDF
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Image
Imports System.Drawing.Imaging

''' <summary>
''' Report variant built on ReportBaseClass. The language texts (LangArr, GetCurrentText,
''' CurrentTexts), the folders, ServerConnectionString, Log and GeneratedPDFFile are used here but
''' not declared in this class.
''' </summary>
Public Class RENVETIAReportClass
    Inherits ReportBaseClass

    ''' <summary>
    ''' Delivery-date table read by GetTabLiefertermine and GetTabLieferSaison. It must be assigned
    ''' before either is called, because both build a DataView over it.
    ''' </summary>
    Public TABLieferTermine As DataTable

    Private drawGraphics As Graphics   'Declare an object of the Graphics class
    Private drawBitmap As Bitmap      'Declare an object of the Bitmap class
    Private hasCapture As Boolean = False  'Variable to check whether the mouse has captured any image
    Private oldX As Integer = 0   'Old X co-ordinate of mouse
    Private oldY As Integer = 0   'Old Y co-ordinate of mouse

    ''' <summary>
    ''' Holds the hex stroke string while MakePDF rebuilds the signature picture.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX() As Short = New Short(500) {}
    Private SigArrayY() As Short = New Short(500) {}

    ''' <summary>
    ''' Graphics over the signature bitmap. MakePDF creates it for each run and disposes it in its
    ''' Finally block, so it is only valid while MakePDF is drawing the signature.
    ''' </summary>
    Private gphDraw As Graphics

    Private strAuftragID, strBlankAuftragID As String

    Private m_Kunde, m_Bestaetigung As String

    ''' <summary>
    ''' Dark blue pen, 4 wide, used for every signature stroke.
    ''' </summary>
    Private szinToll As New System.Drawing.Pen(Color.DarkBlue, 4)
    Private szinPecset As New System.Drawing.Pen(Color.DimGray, 2)

    Private Lang As String = "DE"
    Private CurrentBestaetigung As String = ""
    Private TheImageName As String = ""
    Private AuftragsEinheit As String = "pcs"

    ''' <summary>
    ''' Draws the whole confirmation top to bottom. PDF y values grow upward, so actual_row starts
    ''' high and is decreased after each element. MyDS must contain an "Auftraege" table with at
    ''' least one row (only row 0 is read) and an "Auftragspositionen" table. Many columns are cast
    ''' without null checks, so a DBNull in a cast column ends the run with an exception.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        Dim PosGesamtGewicht As Decimal
        Dim AnzahlPosInPack As Decimal

        Dim strLand As String

        Dim ValutaText, Valuta, RabattText, EBText, AverText As String
        Dim TotalEKPreis, TotalEKWert, HeaderText, FooterText, UStText, NettoText, BruttoText As String
        Dim BishArtEKPreis, BishArtEKWert, BishTotalEKWert As Decimal
        Dim BishArtTotalCount, TotalArtTotal As Integer
        Dim FirstKondit As Boolean
        Dim RabattBetrag, BishRabattBetrag As Decimal
        Dim AnzahlSortimente As Integer


        Dim actual_row, actual_col As Integer
        Dim ErsterAbsatz As Boolean
        Dim AktPosText As String
        Dim NewProduktbereich As Boolean
        Dim Produktbereich As String
        Dim ProduktBereichGenerated As Boolean
        Dim BishProduktbereich As String
        Dim BishalerWert As Decimal
        Dim BishalerMenge As Decimal
        Dim BishTotalEKmenge As Decimal
        Dim BishBruttoWert As Decimal
        Dim BishNettoWert As Decimal

        Dim Bestaetigung As String
        Dim KundenText01 As String
        Dim BishERSTTotalEK As Decimal
        Dim BishTotalEK As Decimal
        Dim GenKundenauftrag As String

        Dim CurrentDatum As Date
        Dim CurrentVertreter As DataRow
        Dim CurrentTelefax As String
        Dim strKunde As String

        Dim NumberOfAdditionalColumns, AddColIdx, AC_X_Col1, AC_X_Col2, AC_X_Col3, AC_X_Col4, _
             ACTable_X_Start, ACTable_X_End, hol01, hol02, CommonValute As Integer

        Dim GR01, GR02, GR03, GR04, GR05, GR06, GR07, GR08, GR09, GR10, GR11, GR12, GR13, GR14, GR15, GR16, GR17, GR18 As String
        Dim ME01, ME02, ME03, ME04, ME05, ME06, ME07, ME08, ME09, ME10, ME11, ME12, ME13, ME14, ME15, ME16, ME17, ME18 As Integer

        Dim TotalEKSchnitt As Decimal
        Dim Rabatt_Row_ADD As Double
        Dim ArtDataStr As String
        Dim BildBezeichnung As String
        Dim strBildPath As String

        Dim ACFreightCost As Decimal
        Dim pag As Integer

        ' Every page is added with the same size, and all x positions below assume a page width of
        ' 595.
        Dim MyPdfDocument As New UniReport.PDF.pdfDocument("RenveTia PDF Layout", "SOLROLIO Systems.")
        Dim newPage As pdfPage = MyPdfDocument.addPage(842, 595)

        Dim dateLFZAB As Date


        Dim testletter As String
        Dim AuftragsDatum As Date

        ' The logo is optional. When the file is missing it is skipped silently and the layout
        ' does not change.
        Dim strImagePath As String = ImageFolder & "\RENVETIA.jpg"
        If System.IO.File.Exists(strImagePath) Then
            newPage.addImage(strImagePath, 172, 740, 70, 215)
        End If

        ' Startposition Anschrift 
        newPage.addText(GetCurrentText(1), 70, 800, predefinedFont.csHelvetica, 10)
        ' The sender lines are 12 apart, from y 800 down to 752, with texts 1 to 5 from the base
        ' class.
        newPage.addText(GetCurrentText(2), 70, 800 - 12, predefinedFont.csHelvetica, 10)
        newPage.addText(GetCurrentText(3), 70, 800 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addText(GetCurrentText(4), 70, 800 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addText(GetCurrentText(5), 70, 800 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)

        Dim Index2 As Integer

        Dim FirstSort As Boolean = False
        Dim NewBestAufPageTitle As String = String.Empty
        Dim NewBestellId As String

        Dim EOF_REACHED As Boolean = False
        Dim ID_CHANGED As Boolean

        ' Text 11 sits seven steps below 800 (y 716) and is underlined 2 points lower over a width
        ' of 225.
        newPage.addText(GetCurrentText(11), 70, 800 - 12 - 12 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 9)
        newPage.drawLine(70, 800 - 12 - 12 - 12 - 12 - 12 - 12 - 12 - 2, 70 + 225, 800 - 12 - 12 - 12 - 12 - 12 - 12 - 12 - 2)

        ' The country is uppercased before it is printed as the last address line.
        strLand = MyDS.Tables("Auftraege").Rows(0)("KundeLand").ToString.ToUpper

        ' The customer address block starts at y 692 and drops 12 per line, so the country line
        ' lands at 632 and the contact line at 620.
        newPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString, 70, 692, predefinedFont.csHelvetica, 10)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName2").ToString, 70, 692 - 12, predefinedFont.csHelvetica, 10)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName3").ToString, 70, 692 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeStrasse").ToString, 70, 692 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString, 70, 692 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addText(strLand, 70, 692 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)

        ' VertreterID is converted to Int32, so a null or non-numeric value throws here. The
        ' returned row supplies the Email, Mobil and Telefax columns used further down.
        CurrentVertreter = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0)("VertreterID")))

        testletter = String.Empty

        ' The contact line joins email and fax with " ,", and only when both are present. With
        ' just one of them it is printed alone, and with neither an empty string is drawn.
        testletter = MyDS.Tables("Auftraege").Rows(0)("KundeEmail").ToString
        If MyDS.Tables("Auftraege").Rows(0)("KundeTelefax").ToString.Length > 0 Then
            If testletter.Length > 0 Then
                testletter += " ,"
            End If
            testletter += MyDS.Tables("Auftraege").Rows(0)("KundeTelefax").ToString
        End If
        newPage.addText(testletter, 70, 692 - 12 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)

        strBlankAuftragID = AuftragsID.ToString
        ' The title with the order number is placed at y 590, above the table header at 560.
        newPage.addText(LangArr(325) & " " & strBlankAuftragID, 70, 595 - 5, predefinedFont.csHelveticaBold, 14)
        newPage.addText(LangArr(450), 370, 692 + 24, predefinedFont.csHelveticaBold, 10)
        ' Only order types 1 and 2 get a label next to LangArr(450). Any other value leaves that
        ' cell empty.
        Select Case MyDS.Tables("Auftraege").Rows(0)("AuftragsartID")
            Case 1
                newPage.addParagraph(LangArr(329), 370 + 110, 692 + 24, predefinedFont.csHelveticaBold, 10, 100, 0, _
                                     predefinedAlignment.ParaCenter)
            Case 2
                newPage.addParagraph(LangArr(330), 370 + 110, 692 + 24, predefinedFont.csHelveticaBold, 10, 100, 0, _
                                     predefinedAlignment.ParaCenter)
        End Select

        CurrentDatum = CType(MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum"), Date)
        newPage.addText(LangArr(372) & ":", 370, 692 + 12, predefinedFont.csHelvetica, 10)
        newPage.addParagraph(CurrentDatum.ToShortDateString, 370 + 110, 692 + 12, predefinedFont.csHelvetica, 10, 100, 0, _
                                 predefinedAlignment.ParaCenter)
        newPage.addText(LangArr(160) & ":", 370, 692, predefinedFont.csHelvetica, 10)
        ' A customer id of -1 prints the text LangArr(444) instead of a number. Other values,
        ' including other negatives, are printed as they are.
        If MyDS.Tables("Auftraege").Rows(0)("KundenID") = -1 Then
            newPage.addParagraph(LangArr(444), 370 + 110, 692, predefinedFont.csHelvetica, 10, 100, 0, _
                                 predefinedAlignment.ParaCenter)
        Else
            newPage.addParagraph(MyDS.Tables("Auftraege").Rows(0)("KundenID").ToString, 370 + 110, 692, predefinedFont.csHelvetica, 10, 100, 0, _
                                 predefinedAlignment.ParaCenter)
        End If

        newPage.addText(LangArr(324), 370, 692 - 12, predefinedFont.csHelvetica, 10)
        ' Kundenauftrag is passed to addParagraph as the raw cell value, without ToString.
        newPage.addParagraph(MyDS.Tables("Auftraege").Rows(0)("Kundenauftrag"), 370 + 110, 692 - 12, predefinedFont.csHelvetica, 10, 100, 0, _
                            predefinedAlignment.ParaCenter)

        Dim strTransportmittel As String

        strTransportmittel = MyDS.Tables("Auftraege").Rows(0)("VersandartText")
        ' Shipping text longer than 30 characters is cut to 27 characters plus "...", so it never
        ' exceeds 30. A 35-character text becomes 27 characters and the ellipsis.
        If strTransportmittel.Length > 30 Then
            strTransportmittel = Left(strTransportmittel, 27) & "..."
        End If
        newPage.addText(LangArr(314), 370, 692 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addParagraph(strTransportmittel, 370 + 110, 692 - 12 - 12, predefinedFont.csHelvetica, 10, 100, 0, _
                                                   predefinedAlignment.ParaCenter)
        ' Kundenberater
        newPage.addText(LangArr(26), 370, 692 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addParagraph(MyDS.Tables("Auftraege").Rows(0)("BenutzerVollName").ToString, 370 + 10, 692 - 12 - 12 - 12, predefinedFont.csHelvetica, 10, 200, 0, _
                                  predefinedAlignment.ParaCenter)

        ' Each contact value falls back to a fixed text when empty. Email uses CurrentTexts(12),
        ' while mobile and fax use GetCurrentText(13) and (14).
        CurrentTelefax = CurrentVertreter("Email").ToString.Trim
        If CurrentTelefax.Length = 0 Then
            CurrentTelefax = CurrentTexts(12)
        End If
        newPage.addText(LangArr(726), 370, 692 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addParagraph(CurrentTelefax, 370 + 10, 692 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 9, 200, 1, _
                                 predefinedAlignment.ParaCenter)

        CurrentTelefax = CurrentVertreter("Mobil").ToString.Trim
        If CurrentTelefax.Length = 0 Then
            CurrentTelefax = GetCurrentText(13)
        End If
        newPage.addText(LangArr(727), 370, 692 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addParagraph(CurrentTelefax, 370 + 110, 692 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10, 100, 0, _
                                 predefinedAlignment.ParaCenter)

        CurrentTelefax = CurrentVertreter("Telefax").ToString.Trim
        If CurrentTelefax.Length = 0 Then
            CurrentTelefax = GetCurrentText(14)
        End If
        newPage.addText(LangArr(728), 370, 692 - 12 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)
        newPage.addParagraph(CurrentTelefax, 370 + 110, 692 - 12 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10, 100, 0, _
                                 predefinedAlignment.ParaCenter)

        ' Val reads the leading number of the Valuta column and returns 0 for non-numeric text.
        ' Only a positive value prints the payment-days line. For example, 30 prints "30" followed
        ' by LangArr(327).
        CommonValute = Val(MyDS.Tables("Auftraege").Rows(0)("Valuta"))
        If CommonValute > 0 Then
            dateLFZAB = MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum")
            dateLFZAB = DateAdd(DateInterval.Day, CommonValute, dateLFZAB)

            newPage.addText(LangArr(322) & ":", 370, 692 - 12 - 12 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10)
            newPage.addParagraph(CommonValute.ToString & " " & LangArr(327), 370 + 110, 692 - 12 - 12 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelvetica, 10, 100, 0, _
                                predefinedAlignment.ParaCenter)
        End If

        ' AuftragsText01 is printed in bold at y 596 (eight steps below 692), under the info
        ' column.
        Bestaetigung = MyDS.Tables("Auftraege").Rows(0)("AuftragsText01").ToString

        newPage.addText(Bestaetigung, 370 + 10, 692 - 12 - 12 - 12 - 12 - 12 - 12 - 12 - 12, predefinedFont.csHelveticaBold, 10)

        ' Table column x positions. Lines run from hol01 (70) to ACTable_X_End (570), the running
        ' number sits at 50, and the header's right block starts at 480.
        ACTable_X_Start = 50
        hol01 = 70
        hol02 = 370
        AC_X_Col1 = 480
        AC_X_Col2 = 510
        ACTable_X_End = 570

        Dim strArtNo As String

        newPage.addText(LangArr(346) & "/" & LangArr(446), hol01, 560, predefinedFont.csHelvetica, 10)
        newPage.addText(LangArr(113) & "/" & LangArr(729) & "/" & LangArr(136), AC_X_Col1, 560, predefinedFont.csHelvetica, 10)

        newPage.drawLine(hol01, 556, ACTable_X_End, 556)

        ' The first position row starts at y 540, just below the header rule at 556.
        actual_row = 595 - 20 - 35
        BishArtTotalCount = 1
        TotalArtTotal = 0

        BishBruttoWert = 0
        BishTotalEK = 0
        BishERSTTotalEK = 0
        BishNettoWert = 0

        ' BERECHNUNG AVI UMRECHNUNGSKURS
        Valuta = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString
        ' A blank currency defaults to EUR. EUR and USD are shown as their symbols, and any other
        ' code is printed trimmed and uppercased.
        If Valuta.Trim = "" Then
            Valuta = "EUR"
        End If

        Valuta = UCase(Valuta.Trim)
        If Valuta = "EUR" Then
            Valuta = "€"
        End If
        If Valuta = "USD" Then
            Valuta = "$"
        End If

        ' "--" marks that no product area has been seen yet, so the first row does not print an
        ' empty subtotal.
        BishProduktbereich = "--"
        BishalerWert = 0
        TotalEKPreis = "--"
        BishTotalEKWert = 0

        AddColIdx = 0
        ' FirstKondit is set True here and not changed, so the group and subtotal branches always
        ' run.
        FirstKondit = True

        ' One pass per position. Grouping is by consecutive rows, so positions must already be
        ' sorted by ProduktbereichText. Otherwise the same area gets several subtotals.
        For Index2 = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

            If FirstKondit Then
                ' Kalkulieren des aktuellen Produktbereiches
                If BishProduktbereich <> MyDS.Tables("Auftragspositionen").Rows(Index2)("ProduktbereichText") Then
                    If BishProduktbereich <> "--" Then
                        ' Pruefen vom Zeiten.
                        If actual_row < 140 Then
                            newPage = MyPdfDocument.addPage(842, 595)
                            actual_row = 760
                        End If
                        TotalEKPreis = BishalerWert.ToString("#,##0.00")
                        newPage.addText(BishProduktbereich & " " & LangArr(422), 70 + AddColIdx, actual_row, predefinedFont.csHelveticaBold, 10)
                        newPage.addText("     " & BishalerMenge, 70 + 380 + AddColIdx, actual_row, predefinedFont.csHelveticaBold, 10)
                        newPage.addText(BishalerWert.ToString("#,##0.00") & " " & Valuta, 70 + 440 + AddColIdx, actual_row, predefinedFont.csHelveticaBold, 10)
                        newPage.drawLine(hol01, actual_row - 5, ACTable_X_End, actual_row - 5)
                        ' After a subtotal, the row moves down 18 points (-35 + 17).
                        actual_row = actual_row - 35 + 17
                    End If
                    BishProduktbereich = MyDS.Tables("Auftragspositionen").Rows(Index2)("ProduktbereichText")
                    BishalerWert = 0
                    BishalerMenge = 0
                End If
            End If
            ' Pruefen vom Zeiten.
            If actual_row < 140 Then
                newPage = MyPdfDocument.addPage(842, 595)
                actual_row = 760
            End If
            ' Bearbeitung einzelnerr Artikel:
            newPage.addText(BishArtTotalCount, ACTable_X_Start, actual_row, predefinedFont.csHelvetica, 10)
            newPage.addText(MyDS.Tables("Auftragspositionen").Rows(Index2)("Artikelgruppe") & " " & MyDS.Tables("Auftragspositionen").Rows(Index2)("Bezeichnung2") & " " & Convert.ToString(MyDS.Tables("Auftragspositionen").Rows(Index2)("Farbnummer")) & " " & Convert.ToString(MyDS.Tables("Auftragspositionen").Rows(Index2)("Farbe")), hol01, actual_row, predefinedFont.csHelvetica, 10)
            strArtNo = MyDS.Tables("Auftragspositionen").Rows(Index2)("Bezeichnung1")
            If strArtNo.Length > 30 Then
                strArtNo = Left(strArtNo, 30) & "..."
            End If
            ' The EKPreis unit price goes on the position line. VKPreis is shown 10 points lower,
            ' and only when it is positive.
            BishArtEKPreis = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("EKPreis"), Decimal)

            newPage.addParagraph(BishArtEKPreis.ToString("#,##0.00") & " " & Valuta, 370 + 40, actual_row, predefinedFont.csHelvetica, 10, 70, 0, _
                                     predefinedAlignment.ParaCenter)
            BishArtEKPreis = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("VKPreis"), Decimal)
            If BishArtEKPreis > 0 Then
                newPage.addParagraph(BishArtEKPreis.ToString("#,##0.00") & " " & Valuta, 370 + 40, actual_row - 10, predefinedFont.csHelvetica, 10, 70, 0, _
                                     predefinedAlignment.ParaCenter)
            End If

            ' LfzAb and LfzBis are both cast to Date, so a null date throws. They print in the
            ' right column one above the other, each with the LangArr(474) prefix.
            dateLFZAB = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("LfzAb"), Date)
            newPage.addParagraph(LangArr(474) & " " & dateLFZAB.ToShortDateString, ACTable_X_End - 90, actual_row, predefinedFont.csHelvetica, 10, 92, 0, _
                     predefinedAlignment.ParaCenter)
            dateLFZAB = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("LfzBis"), Date)

            newPage.addParagraph(LangArr(474) & " " & dateLFZAB.ToShortDateString, ACTable_X_End - 90, actual_row - 10, predefinedFont.csHelvetica, 10, 92, 0, _
                     predefinedAlignment.ParaCenter)

            ' The position total is right-aligned in a 70-wide box ending at 569, 19 points below
            ' the line.
            BishArtEKWert = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalEKWert"), Decimal)
            newPage.addParagraph(BishArtEKWert.ToString("#,##0.00") & " " & Valuta, ACTable_X_End - 71, actual_row - 19, predefinedFont.csHelvetica, 10, 70, 0, _
                                     predefinedAlignment.ParaRight)


            '==================GR ME

            GR01 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR01").ToString
            GR02 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR02").ToString
            GR03 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR03").ToString
            GR04 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR04").ToString
            GR05 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR05").ToString
            GR06 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR06").ToString
            GR07 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR07").ToString
            GR08 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR08").ToString
            GR09 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR09").ToString
            GR10 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR10").ToString
            GR11 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR11").ToString
            GR12 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR12").ToString
            GR13 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR13").ToString
            GR14 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR14").ToString
            GR15 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR15").ToString
            GR16 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR16").ToString
            GR17 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR17").ToString
            GR18 = MyDS.Tables("Auftragspositionen").Rows(Index2)("GR18").ToString

            ME01 = 0
            ME02 = 0
            ME03 = 0
            ME04 = 0
            ME05 = 0
            ME06 = 0
            ME07 = 0
            ME08 = 0
            ME09 = 0
            ME10 = 0
            ME11 = 0
            ME12 = 0
            ME13 = 0
            ME14 = 0
            ME15 = 0
            ME16 = 0
            ME17 = 0
            ME18 = 0

            ' Bild03 = "0" means the quantities are taken directly from ME01 to ME18. Any other
            ' value treats each GRnn with a positive MEnn as a lot name and adds that lot's
            ' expanded quantities.
            If MyDS.Tables("Auftragspositionen").Rows(Index2)("Bild03") = "0" Then
                ME01 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME01"), Integer)
                ME02 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME02"), Integer)
                ME03 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME03"), Integer)
                ME04 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME04"), Integer)
                ME05 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME05"), Integer)
                ME06 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME06"), Integer)
                ME07 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME07"), Integer)
                ME08 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME08"), Integer)
                ME09 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME09"), Integer)
                ME10 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME10"), Integer)
                ME11 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME11"), Integer)
                ME12 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME12"), Integer)
                ME13 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME13"), Integer)
                ME14 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME14"), Integer)
                ME15 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME15"), Integer)
                ME16 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME16"), Integer)
                ME17 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME17"), Integer)
                ME18 = CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME18"), Integer)


            End If
            If MyDS.Tables("Auftragspositionen").Rows(Index2)("Bild03") <> "0" Then
                ' The lot name and count are read from the row itself, not from the GR and ME
                ' variables. So GetSortiments overwriting those ByRef variables does not affect
                ' later iterations. The labels shown are those of the last lot found.
                For iX As Integer = 1 To 18
                    If CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME" & (iX.ToString("00"))), Integer) > 0 Then
                        GetSortiments(MyDS.Tables("Auftragspositionen").Rows(Index2)("GR" & (iX.ToString("00"))).ToString, _
                         CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("ME" & (iX.ToString("00"))), Integer), _
                     GR01, GR02, GR03, GR04, GR05, GR06, GR07, GR08, GR09, GR10, GR11, GR12, GR13, GR14, GR15, GR16, GR17, GR18, _
                     ME01, ME02, ME03, ME04, ME05, ME06, ME07, ME08, ME09, ME10, ME11, ME12, ME13, ME14, ME15, ME16, ME17, ME18)

                    End If
                Next
            End If

            ' There are 18 size columns, 20 points apart from x 70 to 410. Labels sit 12 below the
            ' row and quantities 20 below.
            newPage.addText(GR01, 70, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR02, 90, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR03, 110, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR04, 130, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR05, 150, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR06, 170, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR07, 190, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR08, 210, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR09, 230, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR10, 250, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR11, 270, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR12, 290, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR13, 310, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR14, 330, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR15, 350, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR16, 370, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR17, 390, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(GR18, 410, actual_row - 12, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            ' Format(0, "#") gives an empty string, so sizes with no quantity show a blank rather
            ' than 0.
            newPage.addText(Format(ME01, "#"), 70, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME02, "#"), 90, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME03, "#"), 110, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME04, "#"), 130, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME05, "#"), 150, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME06, "#"), 170, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME07, "#"), 190, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME08, "#"), 210, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME09, "#"), 230, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME10, "#"), 250, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME11, "#"), 270, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME12, "#"), 290, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME13, "#"), 310, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME14, "#"), 330, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME15, "#"), 350, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME16, "#"), 370, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME17, "#"), 390, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)
            newPage.addText(Format(ME18, "#"), 410, actual_row - 20, predefinedFont.csHelvetica, 7, predefinedColor.htmlNavy)

            ' strArtNo is reused here for the quantity text. Its earlier truncated value is
            ' replaced.
            strArtNo = Format(Val(MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalCount")), "#")
            AnzahlSortimente = Val(MyDS.Tables("Auftragspositionen").Rows(Index2)("AnzahlSortimente"))

            Dim TotalCountZ As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalCount"))

            ArtDataStr = " " & MyDS.Tables("Auftragspositionen").Rows(Index2)("Einheit")
            ' With more than one assortment the text shows per-assortment count × assortments =
            ' total. For example, TotalCount 24 with 4 assortments and unit pcs gives "6 pcs x 4 =
            ' 24 pcs". The division is not integral, so 25 / 4 shows 6.25.
            If TotalCountZ > 0 And AnzahlSortimente > 0 Then
                If AnzahlSortimente > 1 Then
                    strArtNo = ((TotalCountZ / AnzahlSortimente).ToString & ArtDataStr & " x " & AnzahlSortimente.ToString & " = " & strArtNo & ArtDataStr)
                Else
                    strArtNo = "        " & strArtNo & ArtDataStr

                End If
            End If

            newPage.addParagraph(strArtNo, 370 + 20, actual_row - 20, predefinedFont.csHelvetica, 7, 95, 0, _
                                     predefinedAlignment.ParaCenter, predefinedColor.htmlNavy)

            '===================
            Rabatt_Row_ADD = 0

            ' Builds the text for up to five position discounts. A slot is included only when its
            ' value is numeric and positive, and each one adds "text value%" followed by three
            ' spaces.
            EBText = ""

            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt1Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt1Value")) > 0 Then
                    EBText &= MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt1Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt1Value")).ToString("#,##0.00") & "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt2Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt2Value")) > 0 Then
                    EBText &= MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt2Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt2Value")).ToString("#,##0.00") & "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt3Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt3Value")) > 0 Then
                    EBText &= MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt3Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt3Value")).ToString("#,##0.00") & "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt4Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt4Value")) > 0 Then
                    EBText &= MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt4Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt4Value")).ToString("#,##0.00") & "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt5Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt5Value")) > 0 Then
                    EBText &= MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt5Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt5Value")).ToString("#,##0.00") & "%   "
                End If
            End If
            ' The first discounted position adds a bold LangArr(730) heading to
            ' NewBestAufPageTitle. Each discounted position then adds its Artikelgruppe and
            ' discount text.
            If EBText.Length > 0 Then
                If Not FirstSort Then
                    NewBestAufPageTitle &= vbNewLine & "<b>" & LangArr(730) & "</b>" & vbNewLine
                    FirstSort = True
                End If
                NewBestAufPageTitle &= MyDS.Tables("Auftragspositionen").Rows(Index2)("Artikelgruppe").ToString & " " & EBText & vbNewLine
                newPage.addText(EBText, hol01, actual_row - 30, predefinedFont.csHelvetica, 10)
                ' The 8-point offset moves the picture and the next row down to make room for the
                ' discount line at row - 30.
                Rabatt_Row_ADD = 8
            End If

            BildBezeichnung = String.Empty

            ' The position picture is looked up as IMAGES\<Bild>.jpg under ImageFolder. If the
            ' file is missing, no picture is drawn and no space is reserved.
            strBildPath = ImageFolder & "\IMAGES\" & MyDS.Tables("Auftragspositionen").Rows(Index2)("Bild").ToString.Trim & ".jpg"
            If System.IO.File.Exists(strBildPath) Then
                Dim aimage As System.Drawing.Image
                Dim bimage_WIDTH, bimage_HEIGHT As Integer
                Dim target_WIDTH As Double
                ' The image is opened only to read its size, then disposed before addImage
                ' receives the path, so the file is not held open by this code.
                aimage = System.Drawing.Image.FromFile(strBildPath)

                bimage_WIDTH = aimage.Size.Width
                bimage_HEIGHT = aimage.Size.Height
                aimage.Dispose()

                target_WIDTH = 50

                ' The longer side is scaled to 50 and the other side keeps the ratio. A 400×200
                ' picture becomes 50×25, and a 200×400 one becomes 25×50. The results are rounded
                ' into Integers.
                If bimage_WIDTH > bimage_HEIGHT Then
                    bimage_HEIGHT = bimage_HEIGHT * (target_WIDTH / bimage_WIDTH)
                    bimage_WIDTH = bimage_WIDTH * (target_WIDTH / bimage_WIDTH)
                Else
                    bimage_WIDTH = bimage_WIDTH * (target_WIDTH / bimage_HEIGHT)
                    bimage_HEIGHT = bimage_HEIGHT * (target_WIDTH / bimage_HEIGHT)
                End If

                ' The picture's right edge is placed at x 552 (595 - width - 43). Its top is 25
                ' points plus the discount offset below the row.
                newPage.addImage(strBildPath, 595 - bimage_WIDTH - 43, actual_row - 25 - Rabatt_Row_ADD - bimage_HEIGHT, bimage_WIDTH)
                ' The row is lowered by the picture height so the next elements do not overlap it.
                actual_row = actual_row - bimage_HEIGHT
            End If

            actual_row = actual_row - Rabatt_Row_ADD - 5
            '===========
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(Index2)("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(Index2)("Kundenartikel"))) > 0 Then
                AktPosText = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(Index2)("Kundenartikel"))) > 0 Then
                    AktPosText &= LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(Index2)("Kundenartikel")) & "   "
                End If
                AktPosText += MyDS.Tables("Auftragspositionen").Rows(Index2)("Positionsbemerkung")
                newPage.addText(AktPosText, hol01, actual_row - 41 + 12, predefinedFont.csHelvetica, 9)
                newPage.drawLine(hol01, actual_row - 37, ACTable_X_End, actual_row - 37)
                actual_row = actual_row - 48
            Else
                newPage.drawLine(hol01, actual_row - 27, ACTable_X_End, actual_row - 27)
                actual_row = actual_row - 40
            End If
            BishArtTotalCount += 1
            ' Val reads TotalCount, so a non-numeric value counts as 0 in the piece total.
            TotalArtTotal = TotalArtTotal + Val(MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalCount"))

            ' The group accumulators feed the area subtotal. BishTotalEKWert and BishTotalEKmenge
            ' build order-wide sums.
            If FirstKondit Then
                BishalerWert += MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalEKWert")
                BishTotalEKWert += MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalEKWert")
                BishalerMenge += Val(MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalCount"))
                BishTotalEKmenge += Val(MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalCount"))
            End If

            ' BishBruttoWert is the plain sum of TotalEKWert with no discount applied. It is the
            ' figure printed as the grand total and passed to the signature picture.
            BishBruttoWert += MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalEKWert")

            ' Applies the position discounts one after another. Discounts of 10 and 5 give 0.9 ×
            ' 0.95 = 0.855, so a TotalEKWert of 200 adds 171 to BishTotalEK.
            Dim EBTProcent As Double = 1
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt1Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt1Value")) > 0 Then
                    EBTProcent = Math.Abs(EBTProcent) * (1.0 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt1Value")) / 100))
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt2Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt2Value")) > 0 Then
                    EBTProcent = Math.Abs(EBTProcent) * (1.0 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt2Value")) / 100))
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt3Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt3Value")) > 0 Then
                    EBTProcent = Math.Abs(EBTProcent) * (1.0 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt3Value")) / 100))
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt4Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt4Value")) > 0 Then
                    EBTProcent = Math.Abs(EBTProcent) * (1.0 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt4Value")) / 100))
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt5Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt5Value")) > 0 Then
                    EBTProcent = Math.Abs(EBTProcent) * (1.0 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(Index2)("Rabatt5Value")) / 100))
                End If
            End If

            ' A factor of zero or less adds nothing. This happens, for example, when a single
            ' discount is 100 or more.
            If EBTProcent > 0 Then
                BishTotalEK += CType(MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalEKWert"), Double) * EBTProcent
            End If
            BishNettoWert += MyDS.Tables("Auftragspositionen").Rows(Index2)("TotalVKWert")
            If actual_row < 140 Then
                newPage = MyPdfDocument.addPage(842, 595)
                actual_row = 760
            End If
        Next

        ' The last area's subtotal is printed here, because inside the loop a subtotal is only
        ' printed when the next area starts.
        If FirstKondit Then
            If BishProduktbereich <> "--" Then
                ' Pruefen vom Zeiten.
                If actual_row < 140 Then
                    newPage = MyPdfDocument.addPage(842, 595)
                    actual_row = 760
                End If
                testletter = BishalerWert.ToString("#,##0.00")
                newPage.addText(BishProduktbereich & " " & LangArr(422), hol01 + AddColIdx, actual_row, predefinedFont.csHelveticaBold, 10)

                newPage.addText("     " & BishalerMenge, 70 + 380, actual_row, predefinedFont.csHelveticaBold, 10)
                newPage.addText(BishalerWert.ToString("#,##0.00") & " " & Valuta, 70 + 440, actual_row, predefinedFont.csHelveticaBold, 10)
                newPage.drawLine(hol01, actual_row - 7, ACTable_X_End, actual_row - 7)
                actual_row = actual_row - 35 + 17
            End If
            BishalerWert = 0
            BishalerMenge = 0
        End If

        RabattText = ""
        ' Prints the total piece count of all positions on the current row, at x 450.
        newPage.addText(LangArr(462) & "   " & TotalArtTotal.ToString & " " & LangArr(463), 70 + 380, actual_row, predefinedFont.csHelveticaBold, 10)

        ' The order-level discount line is printed only if positive. However, the row moves down 8
        ' points whenever the value is numeric, including zero.
        If IsNumeric(MyDS.Tables("Auftraege").Rows(0)("Rabatt")) Then
            If Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0)("Rabatt")) > 0 Then
                RabattText = LangArr(731) & " " & Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0)("Rabatt")).ToString("#,##0.00") & "%   "
                newPage.addText(RabattText, hol01, actual_row + 2, predefinedFont.csHelveticaBold, 9)
            End If
            actual_row = actual_row - 12 + 4
        End If

        Dim bShowRabatt As Boolean = False

        ' bShowRabatt becomes true when discounts changed the total or the order has a positive
        ' discount.
        If BishTotalEK <> BishBruttoWert Then
            bShowRabatt = True
        End If
        If Val(MyDS.Tables("Auftraege").Rows(0)("Rabatt")) > 0 Then
            bShowRabatt = True
        End If
        Dim ACProzent As Decimal
        ' CDbl parses LangArr(459) outside the Try, so a non-numeric text throws.
        ACProzent = CDbl(LangArr(459))
        Dim tsto As Date = Today
        ' If the first position's LfzAb is in 2007 or later, the percentage is set to 19.0. When
        ' the table is empty or LfzAb cannot be cast, the exception is swallowed and the parsed
        ' value is kept.
        Try
            tsto = CType(MyDS.Tables("Auftragspositionen").Rows(0)("LfzAb"), Date)
            If Not Year(tsto) < 2007 Then
                ACProzent = 19.0
            End If
        Catch ex As Exception
        End Try

        ' Druck der Auftraggeberinformation
        actual_row = (actual_row - 12)
        ' The order remark is printed in maroon 35 points below the total line.
        newPage.addText(MyDS.Tables("Auftraege").Rows(0)("Bemerkung"), hol01, actual_row - 35, predefinedFont.csHelvetica, 10, predefinedColor.htmlMaroon)

        newPage.addText(LangArr(464), hol01, actual_row - 3, predefinedFont.csHelveticaBold, 10)

        NettoText = BishBruttoWert.ToString("#,##0.00")

        ' The order discount scales the discounted sum. For example, 171 with a 3% order discount
        ' becomes 171 × 0.97 = 165.87.
        If IsNumeric(MyDS.Tables("Auftraege").Rows(0)("Rabatt")) Then
            BishTotalEK = BishTotalEK * (1.0 - (Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0)("Rabatt")) / 100))
        End If
        Dim ErsterTV As Decimal

        ErsterTV = BishBruttoWert - BishTotalEK
        NettoText = ErsterTV.ToString("#,##0.00")

        NettoText = BishTotalEK.ToString("#,##0.00")
        NettoText = (BishTotalEK * 0.01 * ACProzent).ToString("#,##0.00")
        NettoText = (BishTotalEK * 0.01 * (100 + ACProzent)).ToString("#,##0.00")
        ' Only this last assignment reaches the page, so the printed total is the undiscounted
        ' BishBruttoWert.
        NettoText = BishBruttoWert.ToString("#,##0.00")

        newPage.addParagraph(NettoText & " " & Valuta, ACTable_X_End - 112, actual_row - 3, predefinedFont.csHelveticaBold, 10, 110, 0, _
                             predefinedAlignment.ParaCenter)
        newPage.drawLine(hol01, actual_row - 5, ACTable_X_End, actual_row - 5)
        newPage.addText(LangArr(735), hol01, actual_row - 15, predefinedFont.csHelvetica, 8)
        newPage.addText(LangArr(736), hol01, actual_row - 25, predefinedFont.csHelvetica, 8)
        ' A new page is started when fewer than 210 points remain, so the signature line at row -
        ' 85 and the image above it fit.
        If actual_row < 210 Then
            newPage = MyPdfDocument.addPage(842, 595)
            actual_row = 760
        End If
        newPage.drawLine(400, actual_row - 85, ACTable_X_End, actual_row - 85)


        'CGS Hanging Sig Box Location

        newPage.addText(LangArr(417), 400, actual_row - 85 + 3, predefinedFont.csHelvetica, 10)


        ' The signature bitmap is 800×368. Stroke points are multiplied by 4 when drawn.
        Dim sigBitmap As New Bitmap(800, 368)  'The Bitmap size is defined as 800,368

        'Create an object of the Graphics class on which you are going to draw
        gphDraw = Graphics.FromImage(sigBitmap)
        ' Try/Finally with no Catch. The bitmap and graphics are always disposed, but any parsing
        ' error still ends MakePDF.
        Try
        Dim strOnlineSigCodeHex As String

        Try
            ' A missing Signatur column or a DBNull that cannot be assigned to a String falls back
            ' to an empty string, which skips the signature.
            strOnlineSigCodeHex = MyDS.Tables("Auftraege").Rows(0)("Signatur")

        Catch
            strOnlineSigCodeHex = ""
        End Try

        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
        ' Math.Abs is used because the customer id can be -1 for orders without a customer number.
        parseString(gphDraw, 0, -32, BishBruttoWert.ToString & " eur " & TotalArtTotal.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString())
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0)("AuftragsDatum").ToString())


        If strOnlineSigCodeHex <> "" Then
            SigData = strOnlineSigCodeHex
            If SigData.Length > 0 Then
                Dim byno As Short = 0
                Dim bx As Short = 0
                Dim by As Short = 0
                Dim nx As Short = 0
                Dim ny As Short = 0

                ' The first four hex characters set the start point, so a string shorter than 4
                ' characters throws here.
                bx = Short.Parse(SigData.Substring(byno, 2), Globalization.NumberStyles.AllowHexSpecifier)
                by = Short.Parse(SigData.Substring(byno + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                ' Each 4-character step is two hex bytes, nx and ny. If ny is above 127, the pen
                ' moves without drawing to (nx, ny - 128). Otherwise a line is drawn from the
                ' previous point. For example, "0A0C" draws to (40, 48), while "0A8C" only moves
                ' to (10, 12). A length that is not a multiple of 4 makes Substring throw on the
                ' last step.
                While byno < strOnlineSigCodeHex.Length
                    Dim shtl As String = SigData.Substring(byno, 2)
                    Dim shtr As String = SigData.Substring(byno + 2, 2)
                    nx = Short.Parse(shtl, Globalization.NumberStyles.AllowHexSpecifier)
                    ny = Short.Parse(shtr, Globalization.NumberStyles.AllowHexSpecifier)

                    If ny > 127 Then
                        bx = nx
                        by = ny - 128
                    Else
                        gphDraw.DrawLine(szinToll, bx * 4, by * 4, nx * 4, ny * 4)
                        bx = nx
                        by = ny
                    End If
                    byno += 4
                End While

                ' The resolution is reduced to a quarter so the bitmap drawn at four times scale
                ' is embedded smaller.
                If sigBitmap.HorizontalResolution > 0 Then sigBitmap.SetResolution(sigBitmap.HorizontalResolution / 4, sigBitmap.VerticalResolution / 4)
                newPage.addImage(sigBitmap, 400, actual_row - 70, 36, 80)

            End If

        End If
        Finally
        sigBitmap.Dispose()
        gphDraw.Dispose()
        End Try

        ' Druck eines Anhanges
        ' === Index mehrere Anhanges
        Dim strTestHasAnhang As Boolean = False

        Dim AnhangIndex As Integer
        AnhangIndex = 1

        Dim strAnhangVertreterID As String = "29"
        ' The attachment is added only when the row's VertreterID value Equals the string "29".
        If MyDS.Tables("Auftraege").Rows(0)("VertreterID").Equals(strAnhangVertreterID) Then
            strTestHasAnhang = True
        End If

        If strTestHasAnhang Then


            Dim strAnhangImagePath As String
            strAnhangImagePath = ImageFolder & "\Anhang_RU.jpg"

            Dim anhangImage As System.Drawing.Image
            Dim aimage_WIDTH, aimage_HEIGHT, WIDTH_OUT, HEIGHT_OUT As Integer
            Dim page_Y, page_X As Integer
            Dim pdfVerticalLines As Integer
            If System.IO.File.Exists(strAnhangImagePath) Then
            anhangImage = System.Drawing.Image.FromFile(strAnhangImagePath)
            Try


            aimage_WIDTH = anhangImage.Size.Width
            aimage_HEIGHT = anhangImage.Size.Height

            WIDTH_OUT = 440
            HEIGHT_OUT = 490

            page_X = ACTable_X_Start
            page_Y = actual_row


            pdfVerticalLines = 595


                ' The attachment is first limited to a width of 490 and then to a height of 440,
                ' keeping the ratio each time.
                If aimage_WIDTH > HEIGHT_OUT Then
                    aimage_HEIGHT = aimage_HEIGHT * (HEIGHT_OUT / aimage_WIDTH)
                    aimage_WIDTH = aimage_WIDTH * (HEIGHT_OUT / aimage_WIDTH)
                End If
                If aimage_HEIGHT > WIDTH_OUT Then
                    aimage_WIDTH = aimage_WIDTH * (WIDTH_OUT / aimage_HEIGHT)
                    aimage_HEIGHT = aimage_HEIGHT * (WIDTH_OUT / aimage_HEIGHT)
                End If

                ' This simplifies to 297.5 - width / 2, which centres the image on the 595-wide
                ' page. A width of 490 gives x 52.5, which is rounded into the Integer.
                page_X = pdfVerticalLines - aimage_WIDTH - ((pdfVerticalLines / 2) - (aimage_WIDTH / 2))
                ' AnhangIndex is 1, so exactly one attachment page is added. It is placed below
                ' the existing pages.
                For i As Integer = 1 To AnhangIndex
                    newPage = MyPdfDocument.addPage(842, 595)
                    actual_row = 760
                    newPage.addImage(anhangImage, page_X, actual_row - aimage_HEIGHT, aimage_HEIGHT, aimage_WIDTH)
                Next


            Finally
                anhangImage.Dispose()
            End Try
            End If
        End If

        ' Druck der Fussnote
        If MyPdfDocument.pdfPages.Count > 1 Then
            ' The customer label for the repeated header is only set when there are several pages,
            ' since the first page already shows it.
            If MyDS.Tables("Auftraege").Rows(0)("KundenID") < 0 Then
                strKunde = LangArr(444)
            Else
                strKunde = MyDS.Tables("Auftraege").Rows(0)("KundenID").ToString
            End If
        End If
        ' pdfPages is zero-based, hence iX - 1. Every page gets "page x of n" at y 75 and texts 6
        ' to 10 from y 60 down to 20, right-aligned.
        For iX As Integer = 1 To MyPdfDocument.pdfPages.Count
            newPage = MyPdfDocument.pdfPages(iX - 1)
            ' Pages after the first get a small header at y 800 with text 15, the order id and the
            ' customer.
            If iX > 1 Then
                newPage.addParagraph(GetCurrentText(15) & ", " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString & ", " & LangArr(196) & ": " & strKunde, 0, 800, predefinedFont.csHelvetica, 8, 595, 0, _
                                predefinedAlignment.ParaRight)
            End If
            newPage.addParagraph(LangArr(438) & " " & iX & " " & LangArr(439) & " " & MyPdfDocument.pdfPages.Count.ToString, 0, 75, predefinedFont.csHelvetica, 8, 595, 0, _
                                predefinedAlignment.ParaRight)
            newPage.addParagraph(GetCurrentText(6), 0, 60, predefinedFont.csHelvetica, 8, 595, 0, _
                                     predefinedAlignment.ParaRight)
            newPage.addParagraph(GetCurrentText(7), 0, 50, predefinedFont.csHelvetica, 8, 595, 0, _
                     predefinedAlignment.ParaRight)
            newPage.addParagraph(GetCurrentText(8), 0, 40, predefinedFont.csHelvetica, 8, 595, 0, _
                     predefinedAlignment.ParaRight)
            newPage.addParagraph(GetCurrentText(9), 0, 30, predefinedFont.csHelvetica, 8, 595, 0, _
                  predefinedAlignment.ParaRight)
            newPage.addParagraph(GetCurrentText(10), 0, 20, predefinedFont.csHelvetica, 8, 595, 0, _
                 predefinedAlignment.ParaRight)

        Next

        ' The file name is Auftrag_<id>.pdf in PDFFolder. An existing file with that name is
        ' handled by createPDF.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        MyPdfDocument.createPDF(GeneratedPDFFile)
    End Sub

    ''' <summary>
    ''' Writes texts 1 to 5 and 6 to 10 as two columns of 6-point lines at x 50 and 230, from y 80
    ''' down to 40.
    ''' </summary>
    Public Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)

        uniRepDOCPage.addText(GetCurrentText(1), 50, 80, predefinedFont.csHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(2), 50, 70, predefinedFont.csHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(3), 50, 60, predefinedFont.csHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(4), 50, 50, predefinedFont.csHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(5), 50, 40, predefinedFont.csHelvetica, 6)

        uniRepDOCPage.addText(GetCurrentText(6), 230, 80, predefinedFont.csHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(7), 230, 70, predefinedFont.csHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(8), 230, 60, predefinedFont.csHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(9), 230, 50, predefinedFont.csHelvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(10), 230, 40, predefinedFont.csHelvetica, 6)

    End Sub
    ''' <summary>
    ''' Expands one assortment lot into per-size quantities. The lot's GR labels replace all 18
    ''' labels, and each size gets SOnn × BYNR / Anzahl added to its ME value. When called
    ''' repeatedly, quantities accumulate and labels are overwritten.
    ''' </summary>
    Sub GetSortiments(ByVal Lot As String, ByVal BYNR As Integer, _
                        ByRef GR01 As String, ByRef GR02 As String, ByRef GR03 As String, ByRef GR04 As String, ByRef GR05 As String, ByRef GR06 As String, ByRef GR07 As String, ByRef GR08 As String _
                         , ByRef GR09 As String, ByRef GR10 As String, ByRef GR11 As String, ByRef GR12 As String, ByRef GR13 As String, ByRef GR14 As String, ByRef GR15 As String, ByRef GR16 As String _
                         , ByRef GR17 As String, ByRef GR18 As String _
                         , ByRef ME01 As Integer, ByRef ME02 As Integer, ByRef ME03 As Integer, ByRef ME04 As Integer, ByRef ME05 As Integer, ByRef ME06 As Integer, ByRef ME07 As Integer, ByRef ME08 As Integer _
                         , ByRef ME09 As Integer, ByRef ME10 As Integer, ByRef ME11 As Integer, ByRef ME12 As Integer, ByRef ME13 As Integer, ByRef ME14 As Integer, ByRef ME15 As Integer, ByRef ME16 As Integer _
                         , ByRef ME17 As Integer, ByRef ME18 As Integer)

        Dim testConnection As New SqlClient.SqlConnection(ServerConnectionString("CSAMBEE"))
        Dim testCommand As New SqlClient.SqlCommand("SELECT * " & _
                                   "FROM TAB_Sortimente " & _
                            "WHERE Lot = @Lot", _
                            testConnection)
        testCommand.CommandType = CommandType.Text
        ' The lot name is passed as a parameter rather than inserted into the SQL text.
        testCommand.Parameters.AddWithValue("@Lot", Lot)
        Try

            testConnection.Open()
            Dim myReader As SqlClient.SqlDataReader = testCommand.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first matching row is used. If no row matches, the labels and quantities
            ' are left unchanged.
            If myReader.Read Then

                GR01 = myReader("GR01").ToString
                GR02 = myReader("GR02").ToString
                GR03 = myReader("GR03").ToString
                GR04 = myReader("GR04").ToString
                GR05 = myReader("GR05").ToString
                GR06 = myReader("GR06").ToString
                GR07 = myReader("GR07").ToString
                GR08 = myReader("GR08").ToString
                GR09 = myReader("GR09").ToString
                GR10 = myReader("GR10").ToString
                GR11 = myReader("GR11").ToString
                GR12 = myReader("GR12").ToString
                GR13 = myReader("GR13").ToString
                GR14 = myReader("GR14").ToString
                GR15 = myReader("GR15").ToString
                GR16 = myReader("GR16").ToString
                GR17 = myReader("GR17").ToString
                GR18 = myReader("GR18").ToString

                ' Uses floating division, rounded back into the Integer. SO 2, BYNR 3 and Anzahl 6
                ' add 1, while 5 × 3 / 6 = 2.5 adds 2 (banker's rounding). An Anzahl of 0 gives
                ' infinity, and the Integer conversion then throws into the Catch.
                ME01 = ME01 + (((CType(myReader("SO01"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME02 = ME02 + (((CType(myReader("SO02"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME03 = ME03 + (((CType(myReader("SO03"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME04 = ME04 + (((CType(myReader("SO04"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME05 = ME05 + (((CType(myReader("SO05"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME06 = ME06 + (((CType(myReader("SO06"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME07 = ME07 + (((CType(myReader("SO07"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME08 = ME08 + (((CType(myReader("SO08"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME09 = ME09 + (((CType(myReader("SO09"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME10 = ME10 + (((CType(myReader("SO10"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME11 = ME11 + (((CType(myReader("SO11"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME12 = ME12 + (((CType(myReader("SO12"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME13 = ME13 + (((CType(myReader("SO13"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME14 = ME14 + (((CType(myReader("SO14"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME15 = ME15 + (((CType(myReader("SO15"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME16 = ME16 + (((CType(myReader("SO16"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME17 = ME17 + (((CType(myReader("SO17"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))
                ME18 = ME18 + (((CType(myReader("SO18"), Integer) * BYNR)) / CType(myReader("Anzahl"), Integer))

            End If

            myReader.Close()

        Catch ex As Exception
            ' Errors are logged with the lot name and not rethrown, so MakePDF continues with
            ' whatever quantities were set.
            Log.Error("GetSortiments " & Lot, ex)
        Finally
            ' This runs after success or after a logged error. ME slots assigned before a
            ' failing line keep their new values; later slots keep their old ones.
            testConnection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns KundenText01 of the last matching row, or "" when there is none. Connection and
    ''' query errors are swallowed, returning "" or a value already read. A DBNull text fails the
    ''' cast and ends reading the same way.
    ''' </summary>
    Public Function GetKundenText01(ByVal KundenID As String) As String

        GetKundenText01 = ""
        Dim testConnection As New SqlClient.SqlConnection(ServerConnectionString("CSAMBEE30"))
        Dim testCommand As New SqlClient.SqlCommand("SELECT KundenText01 " & _
                                   "FROM Kunden " & _
                                    "WHERE KundenID = @KundenID", _
                            testConnection)
        testCommand.CommandType = CommandType.Text
        testCommand.Parameters.AddWithValue("@KundenID", KundenID.Trim)
        Try

            testConnection.Open()
            Dim myReader As SqlClient.SqlDataReader = testCommand.ExecuteReader(CommandBehavior.CloseConnection)
            While myReader.Read
                GetKundenText01 = CType(myReader("KundenText01"), String)
            End While

            myReader.Close()

        Catch ex As Exception
        Finally
            testConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns the LfzAb and LfzBis of the first TABLieferTermine row whose LieferKW equals the
    ''' trimmed week text. If no row matches, Rows(0) throws and both ByRef dates keep their old
    ''' values.
    ''' </summary>
    Public Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As Date, ByRef lfzbis As Date)
        Dim SaisonName As String = ""

        Dim TestDV As New DataView(TABLieferTermine)
        ' The week text is placed inside quotes in the filter expression, so a quote character in
        ' it changes the expression.
        TestDV.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"

        lfzab = Convert.ToDateTime(TestDV.ToTable.Rows(0)("LfzAb"))
        lfzbis = Convert.ToDateTime(TestDV.ToTable.Rows(0)("LfzBis"))


    End Sub

    ''' <summary>
    ''' Returns the Saisonname of the first row matching the trimmed week text, with the same filter
    ''' as GetTabLiefertermine. If no row matches, Rows(0) throws.
    ''' </summary>
    Public Function GetTabLieferSaison(ByVal lieferkw As String) As String
        Dim SaisonName As String = ""

        Dim TestDV As New DataView(TABLieferTermine)
        TestDV.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"

        SaisonName = TestDV.ToTable.Rows(0)("Saisonname").ToString
        Return SaisonName
    End Function

End Class
