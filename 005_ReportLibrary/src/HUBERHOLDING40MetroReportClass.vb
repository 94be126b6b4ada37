' Builds an order confirmation PDF with the UniReport PDF classes from the first Auftraege row and
' the Auftragspositionen rows of the order dataset. MakePDF drives the whole layout. It loads
' customer texts into kundenTexteArr, picks a logo from Customer, and draws the page header, the
' address boxes and the column header. It then expands each position's size slots into one printed
' row per filled size and adds subtotals, a summary box and a footer with the signature image.
' Three appendix listings then regroup the positions by delivery day and by the
' AuftragspositionText01/03/05 columns, and finally every page gets its page number and every page
' after the first gets an identification line. The helpers share state through fields, above all
' kundenTexteArr, PDF_Logo, mwst and tblSPend, so GetKundenText and CreateHeader must run before
' the parts that read those fields.
Imports UniReport
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports OrderLibrary
Imports System.Drawing

Imports System.Globalization
''' <summary>
''' Overrides MakePDF of ReportBaseClass; the other members are helpers called from it or
''' stand-alone lookups against tables and databases.
''' </summary>
Public Class HUBERHOLDING40MetroReportClass
    Inherits ReportBaseClass
    ''' <summary>
    ''' Must be assigned before GetTabLiefertermine or GetTabLieferSaison is called; both filter it
    ''' by LieferKW and read the first matching row.
    ''' </summary>
    Public TABLieferTermine As DataTable
    Dim m_Graphics As Graphics
    Dim m_Bitmap As Bitmap
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer
    ''' <summary>
    ''' Hex text of the signature, read from the Signatur column in CreateFooter; it is empty when
    ''' that column cannot be read as a string.
    ''' </summary>
    Dim SigData As String
    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short
    ''' <summary>
    ''' Graphics of the footer bitmap. CreateFooter creates it and disposes it in its Finally block,
    ''' so it is usable only during that call.
    ''' </summary>
    Dim gphDraw As Graphics
    Dim strAuftragID As String
    Dim m_Kunde As String
    Dim m_Bestaetigung As String
    ''' <summary>
    ''' Dark blue pen, 4 wide, used for every signature stroke drawn in CreateFooter.
    ''' </summary>
    Dim szinToll As New Pen(Color.DarkBlue, 4)
    Dim szinPecset As New Pen(Color.DimGray, 2)
    ''' <summary>
    ''' Language code used by GetKundenText; the value DE, in any case, is sent to the text table as
    ''' GE.
    ''' </summary>
    Dim Lang As String = "DE"

    Dim CurrentBestaetigung As String = ""
    Dim TheImageName As String = ""

    Dim AuftragsEinheit As String = "pcs"
    ''' <summary>
    ''' Top y of the page header text. Rows further down the page get smaller y values, so header
    ''' lines below it count down from 560 in steps of 10 or 12.
    ''' </summary>
    Dim PDF_Text_Oben As Integer = 560
    ''' <summary>
    ''' Passed to addPage as 595 then 842; the layout uses x up to 817 and y up to 560, so the pages
    ''' are laid out landscape.
    ''' </summary>
    Dim PDF_A4_Breite As Integer = 842
    Dim PDF_A4_Hoehe As Integer = 595
    ''' <summary>
    ''' Lower limit for the position table and the appendix listings: once the running y drops below
    ''' 95, a new page is started.
    ''' </summary>
    Dim PDF_Seitenumbruch As Integer = 95
    ''' <summary>
    ''' If the position table ends below y 119, there is no room for the summary box drawn from 125
    ''' down to 85, so MakePDF moves the box to a fresh page.
    ''' </summary>
    Dim PDF_SeitenumbruchSumme As Integer = 119
    ''' <summary>
    ''' VAT percentage. MakePDF sets it to 0 before drawing, which skips both the VAT header and the
    ''' VAT amount in the summary box.
    ''' </summary>
    Dim mwst As Integer = 20
    Dim PDF_Text_Links_Text As Integer = 25
    ''' <summary>
    ''' Right page margin; CreateHeader copies it into tblSPend, widening the right edge of every
    ''' table from 765 to 817.
    ''' </summary>
    Dim PDF_Text_Rechts As Integer = 817


    ''' <summary>
    ''' Column x positions (tblSPn) and widths (tblSPnbr) of the position table. Each start plus its
    ''' width is the next start (25+20=45, 45+50=95, … 730+35=765), so changing one width means
    ''' shifting every later start.
    ''' </summary>
    Dim tblSP1 As Integer = 25
    Dim tblSP1br As Integer = 20
    Dim tblSP2 As Integer = 45
    Dim tblSP2br As Integer = 50
    Dim tblSP3 As Integer = 95
    Dim tblSP3br As Integer = 100
    Dim tblSP4 As Integer = 195
    Dim tblSP4br As Integer = 100
    Dim tblSP5 As Integer = 295
    Dim tblSP5br As Integer = 100
    Dim tblSP6 As Integer = 395
    Dim tblSP6br As Integer = 250
    Dim tblSP7 As Integer = 645
    Dim tblSP7br As Integer = 35
    Dim tblSP8 As Integer = 680
    Dim tblSP8br As Integer = 50
    Dim tblSP9 As Integer = 730
    Dim tblSP9br As Integer = 35
    ''' <summary>
    ''' Right table edge. It holds 765 from this initializer until CreateHeader overwrites it with
    ''' 817. The column header boxes and table frame lines read it, so CreateHeader must run before
    ''' them.
    ''' </summary>
    Dim tblSPend As Integer = tblSP9 + tblSP9br

    ''' <summary>
    ''' Shorthands for the UniReport font, alignment, colour and line-style values passed to
    ''' addText, addParagraph and the draw calls.
    ''' </summary>
    Dim FONTbold As predefinedFont = predefinedFont.csHelveticaBold
    Dim FONT As predefinedFont = predefinedFont.csHelvetica
    Dim csRIGHT As predefinedAlignment = predefinedAlignment.csRIGHT
    Dim csCENTER As predefinedAlignment = predefinedAlignment.csCENTER
    Dim csLEFT As predefinedAlignment = predefinedAlignment.csLEFT

    Dim BLACK As predefinedColor = predefinedColor.csRGBBlack
    Dim BLUE As predefinedColor = predefinedColor.csRGBBlue
    Dim DARKBLUE As predefinedColor = predefinedColor.csRGBDarkBlue
    Dim WHITE As predefinedColor = predefinedColor.csRGBWhite
    Dim LINIE As predefinedLineStyle = predefinedLineStyle.csPlain

    Dim dtKundenTexte As DataTable
    ''' <summary>
    ''' Customer text lines indexed by the Row column of the text table (0 to 50); CreatePageHeader
    ''' reads slots 1 to 8 and CreateFooter reads 9 and 10. Slots are never cleared, and a slot
    ''' never filled is Nothing, so the ToString or Trim called on it throws.
    ''' </summary>
    Dim kundenTexteArr(50) As String
    ''' <summary>
    ''' Logo file name inside ImageFolder. MakePDF replaces it for the listed customer keys before
    ''' CreatePageHeader reads it; being a field, a replaced name stays for later calls on the same
    ''' instance.
    ''' </summary>
    Dim PDF_Logo As String = "SOLROLIO240.jpg"

    ''' <summary>
    ''' Lays out the whole document for the order in the first Auftraege row and writes it to
    ''' GeneratedPDFFile; AuftragsID is not read, the order comes from the dataset. Call order
    ''' matters: GetKundenText fills the header and footer texts, the logo choice precedes
    ''' CreatePageHeader, and CreateHeader sets tblSPend before any table is drawn.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim myDoc As New pdfDocument("VELNEFEN International", "SOLROLIO systems")
        Dim KundenID As Integer = CInt(myDS.Tables("Auftraege").Rows(0)("KundenID"))
        Dim sKundenID As String = ""
        ' An ID below -1 loses its sign, so -1234 looks up texts for 1234. An ID of -1 or above is
        ' passed unchanged.
        If KundenID < -1 Then
            sKundenID = (KundenID * -1).ToString
        Else
            sKundenID = KundenID.ToString
        End If
        ' Must run before CreatePageHeader and CreateFooter, which read kundenTexteArr.
        GetKundenText(sKundenID)
        Dim ZahlungsbedingungDruck As String = ""

        Dim view As DataView = New DataView(dtAuftragserweiterungen)
        ' Limits the extension rows to this order. The last of them named DruckArt sets
        ' PDFPageZusatzfelderstring, which stays 0 when there is none.
        view.RowFilter = "AuftragsID = '" & myDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString.Trim & "'"
        Dim PDFPageZusatzfelderstring As String = "0"
        For i As Integer = 0 To view.ToTable.Rows.Count - 1
            If myDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString.Trim.Equals(view(i)("AuftragsID").ToString.Trim) Then
                If "DruckArt".Equals(view(i)("ErweiterungsName").ToString) Then
                    PDFPageZusatzfelderstring = view(i)("ErweiterungsWert").ToString
                End If
            End If
        Next

        Dim Zusatzspalte1 As Boolean = False
        Dim Zusatzspalte2 As Boolean = False
        Select Case PDFPageZusatzfelderstring.ToString
            Case "0"
                Zusatzspalte1 = False
                Zusatzspalte2 = False
            Case "1" ' Artikelnummer
                Zusatzspalte1 = False
                Zusatzspalte2 = True
            Case "2" ' Firma + Artikelnummer
                Zusatzspalte1 = True
                Zusatzspalte2 = True
            Case "3" ' alles
                Zusatzspalte1 = True
                Zusatzspalte2 = False
        End Select


        ' Chooses the logo by Customer regardless of letter case; keys not listed keep the current
        ' PDF_Logo.
        Select Case Customer.ToUpper
            Case "HUBERTEST"
                PDF_Logo = "beltevan.jpg"
            Case "HUBERTEST30"
                PDF_Logo = "beltevan.jpg"
            Case "HUBERHOLDING30"
                PDF_Logo = "beltevan.jpg"
            Case "HUBERTEST40"
                PDF_Logo = "elbenor.jpg"
            Case "HUBERHOLDING40"
                PDF_Logo = "elbenor.jpg"
            Case "HUBERTEST50"
                PDF_Logo = "syralin.jpg"
            Case "HUBERHOLDING50"
                PDF_Logo = "syralin.jpg"
        End Select

        ' Any exception from here on is passed on to the caller, and no file is written.
        Try
            ' These locals shadow the fields of the same name for the rest of the block.
            Dim PDF_A4_Hoehe As Integer = Me.PDF_A4_Hoehe
            Dim PDF_A4_Breite As Integer = Me.PDF_A4_Breite

            ' With VAT at zero, the summary box leaves out the VAT header and the VAT amount,
            ' because both test mwst.
            mwst = 0
            ' First page: page header with logo, the three address boxes, then the column header
            ' with its first line at y 343.
            Dim thePage As pdfPage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
            CreatePageHeader(myDS, thePage, 170, 700) 'Top logo 420,760 or 170,760
            CreateHeader(myDS, thePage)
            CreateTableHeaderOhneGrRaster(myDS, thePage, True)
            ' Linienposxoben is the top y of the table's side borders on the current page: 330 on
            ' the first page, just under the column header box. Linienposxunten is set when a
            ' page's borders are closed.
            Dim Linienposy As Integer = 280
            Dim Linienposxoben As Integer = 330
            Dim Linienposxunten As Integer = 0

            ' Currency symbol for all amounts. An empty KundeWaehrung counts as EUR, EUR becomes
            ' €, USD becomes $, and any other code prints upper-cased, so chf prints as CHF.
            Dim theWaehrung As String = myDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString.Trim
            If theWaehrung = "" Then theWaehrung = "EUR"
            theWaehrung = UCase(theWaehrung.Trim)
            If theWaehrung = "EUR" Then theWaehrung = "€"
            If theWaehrung = "USD" Then theWaehrung = "$"

            ' y of the first position row; each later row is 12 lower, and a subtotal takes 20
            ' more.
            Dim Zeile As Integer = 315
            Dim i As Integer = 0

            ' Order totals over all printed rows. AnzahlGesamt and PreisGesamt feed the summary
            ' box and the footer; PreisGesamt is also the base of the percentages in the third
            ' listing.
            Dim AnzahlGesamt As Integer = 0
            Dim PreisGesamt As Decimal = 0.0
            Dim PreisGesamtEK As Decimal = 0.0

            Dim Farbe As String = ""
            Dim KDArtikelnummer As String = ""

            ' This reads position row 0, so an order without positions throws here and no file is
            ' written.
            Dim EUPREIS As Decimal = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(i)("VKPreis"))
            EUPREIS = 0

            Dim AuftragsartID As String = myDS.Tables("Auftraege").Rows(0)("AuftragsartID").ToString

            ' Flat table of printable rows, one per position and filled size slot, sorted before
            ' printing.
            Dim dtZumDrucken As New DataTable("dtZumDrucken")
            dtZumDrucken.Columns.Add("LfzAb", Type.GetType("System.DateTime"))
            dtZumDrucken.Columns.Add("Kundenartikelnummer", Type.GetType("System.String"))
            dtZumDrucken.Columns.Add("Artikelgruppe", Type.GetType("System.String"))
            dtZumDrucken.Columns.Add("Farbe", Type.GetType("System.String"))
            dtZumDrucken.Columns.Add("GR", Type.GetType("System.String"))
            dtZumDrucken.Columns.Add("ME", Type.GetType("System.String"))
            dtZumDrucken.Columns.Add("Stueck", Type.GetType("System.Int32"))
            dtZumDrucken.Columns.Add("EKPreis", Type.GetType("System.Decimal"))
            dtZumDrucken.Columns.Add("PreisGesamt", Type.GetType("System.Decimal"))

            ' Expands each position into up to 19 rows, one for each size slot.
            For i = 0 To myDS.Tables("Auftragspositionen").Rows.Count - 1
                ' The order's KundeZahlungsbedingung3 serves as the customer key when looking up
                ' customer article numbers.
                Dim dduu As String = CStr(myDS.Tables("Auftraege").Rows(0)("KundeZahlungsbedingung3"))
                Dim GR01 As String = myDS.Tables("Auftragspositionen").Rows(i)("Artikel").ToString.Trim
                Dim FNR01 As String = myDS.Tables("Auftragspositionen").Rows(i)("Farbnummer").ToString.Trim
                Dim Farbart As String = "-"

                Dim grXX As String = ""
                Dim zenvoRio As String = ""
                Dim KDArtikelnr As String = ""
                Dim KDArtikelnrGrXX As String = ""
                Dim aktMe As String = ""

                Dim preisgr As Decimal = 0.0
                Dim GesamtmengeGr As Decimal = 0.0
                Dim PreisGrXXME As Decimal = 0.0

                Dim prisspalte As Integer = tblSP6
                Dim groessenabstand As Integer = 30
                Dim aktuellesDatum As Date = Date.Now
                Dim prisGr As String = ""
                Dim meGr As String = ""
                Dim JetztLieferbar As String = ""
                Dim KundenArtikelNummerKunde As String = ""
                Dim KundenAInr As String = ""
                Dim KundeLieferZeitAlt As String = ""
                Dim Aktpreis As Decimal = 0.0
                Dim GesamtAnzahlGr As Decimal = 0.0
                Dim GesamtpreisGr As Decimal = 0.0

                ' Customer article number row for this article. myResult may be empty, which the
                ' Try below handles.
                Dim aFilter As String = "(KundenID = '" & dduu.ToString & "') AND (Artikel = '" & GR01 & "') "
                Dim myResult() As DataRow = dtKundenArtikelnummer.Select(aFilter)

                ' Slot numbers 1 to 9 are zero-padded to two digits. For example, 7 gives GR07,
                ' ME07, PR07 and KDArtikelNRGr07, while 12 gives GR12.
                For iX As Integer = 1 To 19
                    If iX < 10 Then
                        grXX = "GR0" & CStr(iX)
                        zenvoRio = "ME0" & CStr(iX)
                        aktMe = "PR0" & CStr(iX)
                        KDArtikelnrGrXX = "KDArtikelNRGr0" & CStr(iX)
                    Else
                        grXX = "GR" & CStr(iX)
                        zenvoRio = "ME" & CStr(iX)
                        aktMe = "PR" & CStr(iX)
                        KDArtikelnrGrXX = "KDArtikelNRGr" & CStr(iX)
                    End If

                    ' CStr and Convert.ToDecimal throw on DBNull. Every GR, ME and PR slot column
                    ' therefore needs a value, even an empty string for GR and ME.
                    prisGr = CStr(myDS.Tables("Auftragspositionen").Rows(i)(grXX))
                    meGr = CStr(myDS.Tables("Auftragspositionen").Rows(i)(zenvoRio))
                    GesamtpreisGr = Convert.ToDecimal(myDS.Tables("Auftragspositionen").Rows(i)(aktMe))
                    ' A slot becomes a row only when its size text is non-empty and its quantity
                    ' is above zero; ME must then hold a number for CDec.
                    If Not prisGr = "" Then
                        If CDec(meGr) > 0 Then

                            Dim SingleRowNew As DataRow = dtZumDrucken.NewRow
                            ' The time of day is cut off, so rows of the same delivery day sort
                            ' and print together.
                            SingleRowNew("LfzAb") = CDate(myDS.Tables("Auftragspositionen").Rows(i)("LfzAb")).Date
                            Try
                                ' Takes the slot's column from the first match. With no match, or
                                ' no such column, the exception is caught and --- is stored
                                ' instead.
                                SingleRowNew("Kundenartikelnummer") = myResult(0)(KDArtikelnrGrXX).ToString
                            Catch ex As Exception
                                SingleRowNew("Kundenartikelnummer") = "---"
                            End Try
                            SingleRowNew("Artikelgruppe") = myDS.Tables("Auftragspositionen").Rows(i)("Artikelgruppe")
                            SingleRowNew("Farbe") = myDS.Tables("Auftragspositionen").Rows(i)("Farbe")
                            SingleRowNew("GR") = prisGr
                            SingleRowNew("ME") = meGr
                            ' Stueck and ME both receive the quantity text; printing reads ME.
                            SingleRowNew("Stueck") = meGr
                            SingleRowNew("EKPreis") = GesamtpreisGr
                            ' Line value is quantity times slot price: ME 3 and PR 12.50 give
                            ' 37.50.
                            SingleRowNew("PreisGesamt") = CDec(meGr) * GesamtpreisGr
                            dtZumDrucken.Rows.Add(SingleRowNew)
                        End If
                    End If
                    prisspalte = prisspalte + groessenabstand
                Next
            Next

            Dim aktv As New DataView(dtZumDrucken)
            ' Sorts by delivery day first, then customer article number, group and colour.
            ' Subtotals follow changes of customer article number in this order, so the same
            ' number on two delivery days gets two subtotals.
            aktv.Sort = "LfzAb ASC, Kundenartikelnummer ASC, Artikelgruppe ASC, Farbe ASC "
            dtZumDrucken = aktv.ToTable

            Dim KDArtikelnummerKunde As String = "-"
            Dim GrosseART1 As String = "-"
            ' Running value of the current customer article number; it is printed and reset at
            ' each subtotal.
            Dim PreisGesamtZeile As Decimal = 0.0
            For i = 0 To dtZumDrucken.Rows.Count - 1
                ' Running row number, starting at 1.
                thePage.addText(CStr(i + 1), tblSP1, Zeile, FONTbold, 8)
                Dim LfzAb As Date = Convert.ToDateTime(dtZumDrucken.Rows(i)("LfzAb"))
                Dim KundeLieferZeitNeu As String

                ' Order type 2 always prints the date. For other types, a delivery day on or
                ' before now prints the text LangArr(743) instead; because LfzAb is midnight,
                ' today's date already counts as reached.
                Select Case AuftragsartID
                    Case "2" 'SOO - Bestellung ()
                        KundeLieferZeitNeu = GetGermanDateDDMMYY(dtZumDrucken.Rows(i)("LfzAb"))
                    Case Else
                        If LfzAb <= Date.Now Then
                            KundeLieferZeitNeu = LangArr(743)
                        Else
                            KundeLieferZeitNeu = GetGermanDateDDMMYY(dtZumDrucken.Rows(i)("LfzAb"))
                        End If
                End Select

                thePage.addText(KundeLieferZeitNeu, tblSP2, Zeile, FONT, 8)

                ' A repeated customer article number is left blank. GrosseART1 holds the previous
                ' row's number and starts as -.
                If Not (GrosseART1.Equals(dtZumDrucken.Rows(i)("Kundenartikelnummer").ToString)) Then
                    thePage.addText(dtZumDrucken.Rows(i)("Kundenartikelnummer").ToString, tblSP3, Zeile, FONT, 8)
                End If

                Dim KundenArtikelgruppeNeu As String = dtZumDrucken.Rows(i)("Artikelgruppe").ToString
                ' Long texts are cut to 30 characters: 27 kept plus ..., so a 35-character text
                ' prints as 30.
                If KundenArtikelgruppeNeu.Length > 30 Then KundenArtikelgruppeNeu = Left(KundenArtikelgruppeNeu, 27) & "..."
                thePage.addText(KundenArtikelgruppeNeu, tblSP4, Zeile, FONT, 8)
                Dim Farbe01 As String = dtZumDrucken.Rows(i)("Farbe").ToString.Trim
                ' Colour is cut to 19 characters (16 plus ...), and the value 0000 prints as
                ' blank.
                If Farbe01.Length > 19 Then Farbe01 = Left(Farbe01, 16) & "..."
                If ("0000".Equals(Farbe01)) Then
                    Farbe01 = ""
                End If

                thePage.addText(Farbe01, tblSP5, Zeile, FONT, 8)

                Dim grXX As String = ""
                Dim GROESSE As String = ""
                Dim zenvoRio As String = ""
                Dim ME01 As String = ""
                Dim ME01MITRATIO As String = ""
                Dim prisGr As Decimal = 0.0
                Dim GesamtpreisGr As Decimal = 0.0
                Dim prisspalte As Integer = tblSP6
                Dim groessenabstand As Integer = 30
                Dim prisXXKundenwaehrung As String = ""
                Dim I5 As Integer = 1

                ' Runs exactly once, because I5 starts at 1 and the loop stops at 2. The size text
                ' goes into the first size column at tblSP6 = 395.
                Do While I5 < 2
                    GROESSE = dtZumDrucken.Rows(i)("GR").ToString
                    ME01 = dtZumDrucken.Rows(i)("ME").ToString

                    If Not (GROESSE = "") Then
                        thePage.addText(GROESSE, prisspalte, Zeile, predefinedFont.csHelveticaBold, 8)
                    End If
                    prisspalte = prisspalte + groessenabstand

                    I5 = I5 + 1
                Loop
                ' EKPreis holds the slot price from the PR column; a price of 0 prints blank
                ' rather than 0.00.
                prisGr = Convert.ToDecimal(dtZumDrucken.Rows(i)("EKPreis"))
                prisXXKundenwaehrung = prisGr.ToString("#,##0.00")
                If prisGr = 0 Then
                    prisXXKundenwaehrung = ""
                End If
                thePage.addParagraph(prisXXKundenwaehrung, tblSP8 - 45, Zeile, FONT, 8, 80, 0, csRIGHT, BLACK)

                Dim tsumme As Integer = 0
                ' ME is stored as text and CInt converts it, so it must hold a whole number.
                Dim anz As Integer = CInt(dtZumDrucken.Rows(i)("ME"))

                tsumme = tsumme + anz

                ' Row value recomputed from price and quantity (12.50 × 3 = 37.50). It feeds
                ' PreisGesamt and the current article-number subtotal.
                Dim PreisGes As Decimal = prisGr * tsumme
                thePage.addParagraph(PreisGes.ToString("#,##0.00"), tblSP9 - 35, Zeile, FONT, 8, 95, 0, csRIGHT, BLACK)
                thePage.addText(tsumme, tblSP7, Zeile, predefinedFont.csHelvetica, 8)

                AnzahlGesamt = AnzahlGesamt + tsumme
                PreisGesamt = PreisGesamt + PreisGes
                PreisGesamtEK = PreisGesamtEK + EUPREIS
                PreisGesamtZeile = PreisGesamtZeile + PreisGes
                GrosseART1 = dtZumDrucken.Rows(i)("Kundenartikelnummer").ToString
                ' The subtotal and rule of a customer article number follow its last row.
                If i = dtZumDrucken.Rows.Count - 1 OrElse Not (GrosseART1.Equals(dtZumDrucken.Rows(i + 1)("Kundenartikelnummer").ToString)) Then
                    ' A subtotal takes 20 extra points: 12 down to its own line, 6 down to the
                    ' rule and 2 below the rule.
                    Zeile = Zeile - 12
                    thePage.addParagraph(PreisGesamtZeile.ToString("#,##0.00"), tblSP9 - 85, Zeile, FONTbold, 8, 145, 0, csRIGHT, BLACK)
                    PreisGesamtZeile = 0
                    Zeile = Zeile - 6
                    thePage.drawLine(tblSP1 - 2, Zeile, tblSPend - 15, Zeile)
                    Zeile = Zeile - 2
                End If
                ' Next row 12 lower.
                Zeile = Zeile - 12

                ' Without subtotals, 315 − 12 × 19 = 87 is the first value below 95, so the 19th
                ' row starts a new page. Before switching, the side borders of the old page are
                ' drawn down to 14 above the next row position.
                If Zeile < PDF_Seitenumbruch Then
                    Linienposxunten = Zeile + 14
                    thePage.drawLine(tblSP1 - 3, Linienposxoben, tblSP1 - 3, Linienposxunten)
                    thePage.drawLine(tblSPend, Linienposxoben, tblSPend, Linienposxunten)
                    thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                    ' Continuation pages get only the column header, at y 543. Rows restart at
                    ' 515, and the side borders begin at 545.
                    CreateTableHeaderOhneGrRaster(myDS, thePage, False)
                    Zeile = 515
                    Linienposxoben = Zeile + 30
                End If

            Next
            ' Closes the table frame 15 below the last row position: both sides and the bottom
            ' line.
            Linienposxunten = Zeile - 15
            thePage.drawLine(tblSP1 - 3, Linienposxoben, tblSP1 - 3, Linienposxunten)
            thePage.drawLine(tblSPend, Linienposxoben, tblSPend, Linienposxunten)
            thePage.drawLine(tblSP1 - 3, Linienposxunten, tblSPend, Linienposxunten)

            ' Below 119 the summary box at 115 would clash with the rows. It goes to a new page
            ' that shows an empty framed table from 530 down to 500 − 500 + 140 = 140.
            If Zeile < PDF_SeitenumbruchSumme Then
                thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                CreateTableHeaderOhneGrRaster(myDS, thePage, False)
                Linienposy = 500
                Linienposxoben = Linienposy + 30
                Linienposxunten = Linienposy - 500 + 140
                thePage.drawLine(tblSP1 - 3, Linienposxoben, tblSP1 - 3, Linienposxunten)
                thePage.drawLine(tblSPend, Linienposxoben, tblSPend, Linienposxunten)
                thePage.drawLine(tblSP1 - 3, Linienposxunten, tblSPend, Linienposxunten)
            End If
            ' The summary box is drawn at y 115 of the current page, framed from 125 down to 85.
            ' Labels sit at 115 and values 14 lower at 101; the bracketed figure is a further 12
            ' lower.
            Zeile = 115
            Dim ZeileThumdiff As Integer = Zeile + 10
            Dim ZeilenendeKastenrahmen As Integer = Zeile - 30
            Dim pos0 As Integer = 0
            Dim pos1 As Integer = 0
            Dim pos2 As Integer = 0
            Dim pos3 As Integer = 0
            Dim pos4 As Integer = 0
            Dim pos5 As Integer = 0
            Dim pos6 As Integer = 0
            ' Summary column x positions derived from pos0 = 240: 270, 420, 500, 585, 630 and 665.
            pos0 = 240
            pos1 = 30 + pos0
            pos2 = 180 + pos0
            pos3 = 260 + pos0
            pos4 = 345 + pos0
            pos5 = 390 + pos0
            pos6 = 425 + pos0

            Dim MitRatio As Boolean = False
            Dim SummeRatioAbrechnung As Decimal = 0.0
            Dim wertWarenAbzügliRatio As Decimal = 0.0
            Dim wertNachAbzug As Decimal = 0.0
            Dim wertRatioAbzugAbsolut As Decimal = 0.0
            Dim TotalpreismitMWST As Decimal = 0.0
            ' SummeRatioAbrechnung is 0 here, so MitRatio stays False. The deduction header and
            ' amount are skipped, and wertRatioAbzugAbsolut stays 0.
            If SummeRatioAbrechnung > 0 Then
                MitRatio = True
            End If


            thePage.drawRectangle(tblSP1 - 3, ZeileThumdiff, tblSPend, ZeilenendeKastenrahmen, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, LINIE)

            'Text für Summe, Mwst, ... erstellen

            'Ebene 0
            thePage.addText(" ", pos1, Zeile, FONTbold, 9)
            'Ebene 1
            thePage.addParagraph(LangArr(745), pos2, Zeile, FONTbold, 9, 80, 0, csRIGHT, BLACK)

            'Ebene 1
            thePage.addParagraph(LangArr(465), pos3, Zeile, FONTbold, 9, 110, 0, csRIGHT, BLACK)
            If MitRatio Then

                thePage.addParagraph(LangArr(473), pos4, Zeile, FONTbold, 9, 110, 0, csRIGHT, BLACK)

            End If
            If mwst > 0 Then
                thePage.addParagraph(LangArr(460), pos5, Zeile, FONTbold, 9, 110, 0, csRIGHT, BLACK)

            End If
            thePage.addParagraph(LangArr(461).ToString.Trim, pos6, Zeile, FONTbold, 9, 145, 0, csRIGHT, BLACK)

            'Ebene 2
            Zeile = Zeile - 14

            thePage.addText(LangArr(422), pos1, Zeile, FONTbold, 9)
            thePage.addParagraph(AnzahlGesamt.ToString, pos2, Zeile, FONT, 9, 80, 0, csRIGHT, BLACK)
            thePage.addParagraph(PreisGesamt.ToString("#,##0.00") & " " & theWaehrung, pos3, Zeile, FONT, 9, 110, 0, csRIGHT, BLACK)

            If MitRatio Then
                ' Deduction as a percentage of PreisGesamt: 1,000.00 at 5 gives 50.00.
                wertRatioAbzugAbsolut = PreisGesamt * (SummeRatioAbrechnung / 100)
                thePage.addParagraph(wertRatioAbzugAbsolut.ToString("#,##0.00") & " " & theWaehrung, pos4, Zeile, FONT, 9, 110, 0, csRIGHT, BLACK)

            End If

            ' With no deduction this equals PreisGesamt.
            wertNachAbzug = PreisGesamt - wertRatioAbzugAbsolut

            If Not mwst = 0 Then
                ' VAT on the amount after deduction: 1,000.00 at 20 gives 200.00. With mwst set to
                ' 0 above, this branch is skipped.
                Dim wertMwstAbsolut As Decimal = (wertNachAbzug * mwst) / 100
                thePage.addParagraph(wertMwstAbsolut.ToString("#,##0.00") & " " & theWaehrung, pos5, Zeile, FONT, 9, 110, 0, csRIGHT, BLACK)

            End If

            thePage.addParagraph("(" & PreisGesamtEK.ToString("#,##0.00") & " " & theWaehrung & ")", pos6, Zeile - 12, FONT, 9, 145, 0, csRIGHT, BLACK)
            ' Adding the deduction back to wertNachAbzug gives PreisGesamt again, and no VAT is
            ' added. The printed total and the value passed to CreateFooter therefore equal the
            ' sum of the row values.
            TotalpreismitMWST = wertNachAbzug + wertRatioAbzugAbsolut
            thePage.addParagraph(TotalpreismitMWST.ToString("#,##0.00") & " " & theWaehrung, pos6, Zeile, FONT, 9, 145, 0, csRIGHT, BLACK)

            ' Footer and signature go on the page that holds the summary box.
            CreateFooter(myDS, thePage, AnzahlGesamt, TotalpreismitMWST)

            ' UpToPos is the running y of the three appendix listings, starting at 490 under the
            ' title frame.
            Dim AktuelleSeitenbreite As Integer = 490
            Dim SpaltenabstandNormal As Integer = 14
            Dim BereitsHochgezaehlt As Boolean = True
            Dim UpToPos As Integer = 490

            'Ins PDF die Uebersicht ueber die Lieferdaten eintragen ...
            If BereitsHochgezaehlt = True Then
                Dim thePreisGesamt As Decimal = PreisGesamt
                thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                thePage.drawRectangle(tblSP1 - 3, 550, tblSPend, 520, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, LINIE)
                ' Title centred at y 530, inside the frame drawn from 550 to 520.
                thePage.addParagraph(LangArr(1563).ToString(), 0, 530, predefinedFont.csHelveticaBold, 10, 841, 0, predefinedAlignment.csCENTER)
                Dim FONTPOSTEN As Integer = 10
                Dim ColLieferTermineTextStart As Integer = PDF_Text_Links_Text
                Dim ColLieferTermineMengeStart As Integer = 650
                Dim ColLieferTermineWertStart As Integer = 750
                Dim iFortlaufendeNummer As Integer = 1
                Dim AltePos As String = "-"
                Dim alteKDArtikelNummer As String = "-"
                Dim AltePosText As String = "Artikel"
                Dim PosNeu As Boolean = True
                Dim colMerker As Boolean = False
                Dim SpaltenabstandGL As Boolean = True
                ' Works on a copy, so cutting LfzAb to the day leaves the dataset's
                ' Auftragspositionen unchanged.
                Dim dtGeordneteLiefertermine As DataTable = myDS.Tables("Auftragspositionen").Clone
                For Each singleRowOrig As DataRow In myDS.Tables("Auftragspositionen").Rows
                    dtGeordneteLiefertermine.ImportRow(singleRowOrig)
                Next

                For i = 0 To dtGeordneteLiefertermine.Rows.Count - 1
                    Dim tmpVDatum As DateTime = CDate(dtGeordneteLiefertermine.Rows(i)("LfzAb")) 'Altes SuchDatum '
                    ' This cuts each date to midnight.
                    dtGeordneteLiefertermine.Rows(i)("LfzAb") = tmpVDatum.Date 'Neues SuchDatum '
                Next

                ' Distinct delivery days; each one gets a numbered block.
                Dim aTable As DataTable = New DataView(dtGeordneteLiefertermine).ToTable(True, "LfzAb")

                Dim zurArtikelgruppeFilter As String = "LfzAb"
                Dim zurFarbeFilter As String = "AuftragspositionText01"
                Dim zurGroesseFilter As String = "AuftragspositionText03"
                Dim zurMengeFilter As String = "AuftragspositionText05"

                For Each drLiefetr As DataRow In aTable.Rows

                    ' Checked before each day's block; the new page has no title or frame.
                    If UpToPos < PDF_Seitenumbruch Then
                        thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                        UpToPos = 490
                    End If
                    Dim ColLieferTermineMenge As Integer = 0
                    Dim ColLieferTermineWert As Decimal = Decimal.Zero
                    Dim dtAFNew As DataTable = myDS.Tables("Auftragspositionen").Clone
                    ' Block heading with running number and the day. The two paragraphs that
                    ' follow place the column titles at the quantity position (650) and the value
                    ' position (750).
                    thePage.addText(iFortlaufendeNummer & ". " & LangArr(449) & " ( " & drLiefetr(zurArtikelgruppeFilter) & " )", ColLieferTermineTextStart, UpToPos, FONTbold, FONTPOSTEN)
                    thePage.addParagraph(LangArr(2512), ColLieferTermineTextStart, UpToPos, FONTbold, 10, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                    thePage.addParagraph(LangArr(1565).ToString(), ColLieferTermineTextStart, UpToPos, FONTbold, 10, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)
                    ' The heading takes 9 points down to its rule and 24 more to the first line.
                    UpToPos = UpToPos - (SpaltenabstandNormal - 5)
                    thePage.drawLine(ColLieferTermineTextStart, UpToPos, tblSPend, UpToPos)
                    UpToPos = UpToPos - (SpaltenabstandNormal + 10)

                    iFortlaufendeNummer = iFortlaufendeNummer + 1
                    ' Rows of this day are grouped by distinct AuftragspositionText01, inside that
                    ' by AuftragspositionText03, and inside that by AuftragspositionText05.
                    Dim myFarbeSelect() As DataRow = dtGeordneteLiefertermine.Select(zurArtikelgruppeFilter & " = '" & drLiefetr(zurArtikelgruppeFilter) & "' ")
                    For Each dAF As DataRow In myFarbeSelect
                        dtAFNew.ImportRow(dAF)
                    Next

                    For Each dr As DataRow In dtAFNew.DefaultView.ToTable(True, zurFarbeFilter).Rows

                        Dim dtGroesseCopy As DataTable = myDS.Tables("Auftragspositionen").Clone
                        ' Quotes in values are doubled because Select and RowFilter string
                        ' literals are delimited by single quotes.
                        Dim MySelect() As DataRow = dtAFNew.Select(zurFarbeFilter & " = '" & dr(zurFarbeFilter).ToString.Replace("'", "''") & "' ")
                        For Each dat As DataRow In MySelect
                            dtGroesseCopy.ImportRow(dat)
                        Next

                        For Each drGroesse As DataRow In dtGroesseCopy.DefaultView.ToTable(True, zurGroesseFilter).Rows

                            Dim dtMengeCopy As DataTable = myDS.Tables("Auftragspositionen").Clone
                            Dim GroesseMenge As Integer = 0
                            Dim GroesseWert As Decimal = 0
                            Dim myMSelect() As DataRow = dtGroesseCopy.Select(zurGroesseFilter & " = '" & drGroesse(zurGroesseFilter).ToString.Replace("'", "''") & "' ")
                            For Each msel As DataRow In myMSelect
                                dtMengeCopy.ImportRow(msel)
                            Next

                            ' Page check before each Text03 group.
                            If UpToPos < PDF_Seitenumbruch Then
                                thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                                UpToPos = 490
                            End If

                            For Each drMenge As DataRow In dtMengeCopy.DefaultView.ToTable(True, zurMengeFilter).Rows
                                Dim dtMengeAnzeigeVerkauft As DataTable = myDS.Tables("Auftragspositionen").Clone
                                Dim MSum As Integer = 0
                                Dim WSum As Decimal = 0
                                Dim mySummenSelect() As DataRow = dtMengeCopy.Select(zurMengeFilter & " = '" & drMenge(zurMengeFilter).ToString.Replace("'", "''") & "' ")
                                For Each sumRow As DataRow In mySummenSelect
                                    dtMengeAnzeigeVerkauft.ImportRow(sumRow)
                                    ' Each printed line sums TotalCount and TotalEKWert over all
                                    ' rows of this day that share the same Text01, Text03 and
                                    ' Text05.
                                    MSum = MSum + sumRow("TotalCount")
                                    WSum = WSum + sumRow("TotalEKWert")
                                Next

                                ' Inside a group the page breaks only below 50. After such a break
                                ' the text column moves to x 50 for the rest of this listing, and
                                ' the rules that follow start at 50 + 625.
                                If UpToPos < 50 Then
                                    thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                                    UpToPos = 490
                                    ColLieferTermineTextStart = 50
                                End If
                                Dim AnzahlverkaufteArtikel As Integer = 0

                                ' Line label in the form Text01 | Text03 | Text05.
                                alteKDArtikelNummer = dr(zurFarbeFilter) & " | " & drGroesse(zurGroesseFilter) & " | " & drMenge(zurMengeFilter)
                                thePage.addText(alteKDArtikelNummer, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN)
                                thePage.addParagraph(MSum, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                                thePage.addParagraph(WSum.ToString("#,##0.00"), ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)

                                GroesseMenge = GroesseMenge + MSum
                                GroesseWert = GroesseWert + WSum

                                UpToPos = UpToPos - SpaltenabstandNormal
                            Next

                            ' Moving up 7 puts the rule between the last line and the subtotal.
                            ' For example, a last line at 400 leaves UpToPos at 386, the rule at
                            ' 393 and the subtotal at 379.
                            UpToPos = UpToPos + 7
                            thePage.drawLine(ColLieferTermineTextStart + 625, UpToPos, tblSPend, UpToPos)
                            UpToPos = UpToPos - SpaltenabstandNormal

                            thePage.addParagraph(GroesseMenge, ColLieferTermineTextStart, UpToPos, FONTbold, FONTPOSTEN, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                            thePage.addParagraph(GroesseWert.ToString("#,##0.00"), ColLieferTermineTextStart, UpToPos, FONTbold, FONTPOSTEN, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)
                            ' Group totals add up into the day totals, which are printed after all
                            ' groups of the day.
                            ColLieferTermineMenge = ColLieferTermineMenge + GroesseMenge
                            ColLieferTermineWert = ColLieferTermineWert + GroesseWert

                            UpToPos = UpToPos - SpaltenabstandNormal
                            UpToPos = UpToPos - SpaltenabstandNormal
                        Next
                    Next

                    ' Net 7 down to the day's rule, then 14 to the day totals, then a 28-point gap
                    ' before the next day.
                    UpToPos = UpToPos - SpaltenabstandNormal
                    UpToPos = UpToPos + 7
                    thePage.drawLine(ColLieferTermineTextStart + 625, UpToPos, tblSPend, UpToPos)
                    UpToPos = UpToPos - SpaltenabstandNormal
                    thePage.addParagraph(ColLieferTermineMenge, ColLieferTermineTextStart, UpToPos, FONTbold, FONTPOSTEN, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                    thePage.addParagraph(ColLieferTermineWert.ToString("#,##0.00"), ColLieferTermineTextStart, UpToPos, FONTbold, FONTPOSTEN, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)

                    UpToPos = UpToPos - SpaltenabstandNormal
                    UpToPos = UpToPos - SpaltenabstandNormal

                Next
                UpToPos = UpToPos - SpaltenabstandNormal
                AktuelleSeitenbreite = 90

            End If

            Dim BereitsHochgezaehlte2 As Boolean = True



            ' Second listing on a new page. It uses the same title and grouping, but over all
            ' positions regardless of delivery day, and has no day totals.
            If BereitsHochgezaehlte2 = True Then
                Dim thePreisGesamt As Decimal = PreisGesamt
                thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                UpToPos = 490

                thePage.drawRectangle(tblSP1 - 3, 550, tblSPend, 520, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, LINIE)
                thePage.addParagraph(LangArr(1563).ToString(), 0, 530, predefinedFont.csHelveticaBold, 10, 841, 0, predefinedAlignment.csCENTER)


                Dim FONTPOSTEN As Integer = 10
                Dim ColLieferTermineTextStart As Integer = PDF_Text_Links_Text
                Dim ColLieferTermineMengeStart As Integer = 650
                Dim ColLieferTermineWertStart As Integer = 750
                Dim iFortlaufendeNummer As Integer = 1
                Dim AltePos As String = "-"
                Dim alteKDArtikelNummer As String = "-"
                Dim AltePosText As String = "Artikel"
                Dim PosNeu As Boolean = True
                Dim colMerker As Boolean = False
                Dim SpaltenabstandGL As Boolean = True
                Dim dtGeordneteLiefertermine As DataTable = myDS.Tables("Auftragspositionen").Clone
                For Each singleRowOrig As DataRow In myDS.Tables("Auftragspositionen").Rows
                    dtGeordneteLiefertermine.ImportRow(singleRowOrig)
                Next

                For i = 0 To dtGeordneteLiefertermine.Rows.Count - 1
                    Dim tmpVDatum As DateTime = CDate(dtGeordneteLiefertermine.Rows(i)("LfzAb")) 'Altes SuchDatum '
                    dtGeordneteLiefertermine.Rows(i)("LfzAb") = tmpVDatum.Date 'Neues SuchDatum '
                Next

                Dim zurArtikelgruppeFilter As String = "LfzAb"
                Dim zurFarbeFilter As String = "AuftragspositionText01"
                Dim zurGroesseFilter As String = "AuftragspositionText03"
                Dim zurMengeFilter As String = "AuftragspositionText05"

                ' dtAFNew starts as a full copy of the prepared positions, so the grouping below
                ' spans every day.
                Dim dtAFNew As DataTable = dtGeordneteLiefertermine.DefaultView.ToTable(dtGeordneteLiefertermine.TableName)
                Dim MyselectArtikelFarbe() As DataRow = dtGeordneteLiefertermine.Select(zurFarbeFilter & " = '" & zurFarbeFilter & "' ")
                For Each dAF As DataRow In MyselectArtikelFarbe
                    dtAFNew.ImportRow(dAF)
                Next

                ' Groups by Text01, then Text03 with a bold subtotal, then Text05 lines with
                ' summed TotalCount and TotalEKWert, as in the first listing.
                For Each dr As DataRow In dtAFNew.DefaultView.ToTable(True, zurFarbeFilter).Rows

                    Dim dtGroesseCopy As DataTable = myDS.Tables("Auftragspositionen").Clone
                    Dim MySelect() As DataRow = dtAFNew.Select(zurFarbeFilter & " = '" & dr(zurFarbeFilter).ToString.Replace("'", "''") & "' ")
                    For Each dat As DataRow In MySelect
                        dtGroesseCopy.ImportRow(dat)
                    Next

                    For Each drGroesse As DataRow In dtGroesseCopy.DefaultView.ToTable(True, zurGroesseFilter).Rows

                        Dim dtMengeCopy As DataTable = myDS.Tables("Auftragspositionen").Clone
                        Dim GroesseMenge As Integer = 0
                        Dim GroesseWert As Decimal = 0
                        Dim myMSelect() As DataRow = dtGroesseCopy.Select(zurGroesseFilter & " = '" & drGroesse(zurGroesseFilter).ToString.Replace("'", "''") & "' ")
                        For Each msel As DataRow In myMSelect
                            dtMengeCopy.ImportRow(msel)
                        Next

                        ' Page check before each Text03 group; inside a group, the limit is 50, as
                        ' in the first listing.
                        If UpToPos < PDF_Seitenumbruch Then
                            thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                            UpToPos = 490
                        End If

                        For Each drMenge As DataRow In dtMengeCopy.DefaultView.ToTable(True, zurMengeFilter).Rows
                            Dim dtMengeAnzeigeVerkauft As DataTable = myDS.Tables("Auftragspositionen").Clone
                            Dim MSum As Integer = 0
                            Dim WSum As Decimal = 0
                            Dim mySummenSelect() As DataRow = dtMengeCopy.Select(zurMengeFilter & " = '" & drMenge(zurMengeFilter).ToString.Replace("'", "''") & "' ")
                            For Each sumRow As DataRow In mySummenSelect
                                dtMengeAnzeigeVerkauft.ImportRow(sumRow)
                                MSum = MSum + sumRow("TotalCount")
                                WSum = WSum + sumRow("TotalEKWert")
                            Next

                            If UpToPos < 50 Then
                                thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                                UpToPos = 490
                                ColLieferTermineTextStart = 50
                            End If
                            Dim AnzahlverkaufteArtikel As Integer = 0

                            alteKDArtikelNummer = dr(zurFarbeFilter) & " | " & drGroesse(zurGroesseFilter) & " | " & drMenge(zurMengeFilter)
                            thePage.addText(alteKDArtikelNummer, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN)
                            thePage.addParagraph(MSum, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                            thePage.addParagraph(WSum.ToString("#,##0.00"), ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)

                            GroesseMenge = GroesseMenge + MSum
                            GroesseWert = GroesseWert + WSum

                            UpToPos = UpToPos - SpaltenabstandNormal
                        Next

                        ' Same rule placement as in the first listing: 7 up from the next free
                        ' position, then 14 down to the subtotal.
                        UpToPos = UpToPos + 7
                        thePage.drawLine(ColLieferTermineTextStart + 625, UpToPos, tblSPend, UpToPos)
                        UpToPos = UpToPos - SpaltenabstandNormal

                        thePage.addParagraph(GroesseMenge, ColLieferTermineTextStart, UpToPos, FONTbold, FONTPOSTEN, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                        thePage.addParagraph(GroesseWert.ToString("#,##0.00"), ColLieferTermineTextStart, UpToPos, FONTbold, FONTPOSTEN, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)

                        UpToPos = UpToPos - SpaltenabstandNormal
                        UpToPos = UpToPos - SpaltenabstandNormal
                    Next
                Next
                UpToPos = UpToPos - SpaltenabstandNormal
                AktuelleSeitenbreite = 90

            End If

            ' The third listing continues on the current page at UpToPos, unless that is already
            ' below 95.
            If BereitsHochgezaehlte2 = True Then
                Dim thePreisGesamt As Decimal = PreisGesamt


                Dim ColLieferTermineTextStart As Integer = PDF_Text_Links_Text
                ' Columns for count, value and percentage at 350, 450 and 550.
                Dim ColLieferTermineMengeStart As Integer = 350
                Dim ColLieferTermineWertStart As Integer = 450
                Dim ColLieferTermineMWSTStart As Integer = 550

                Dim FONTPOSTEN As Integer = 10
                Dim iFortlaufendeNummer As Integer = 1
                Dim AltePos As String = "-"
                Dim alteKDArtikelNummer As String = "-"
                Dim AltePosText As String = "Artikel"
                Dim PosNeu As Boolean = True
                Dim colMerker As Boolean = False
                Dim SpaltenabstandGL As Boolean = True
                If UpToPos < PDF_Seitenumbruch Then
                    thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                    UpToPos = 490

                End If

                Dim dtGeordneteLiefertermine As DataTable = myDS.Tables("Auftragspositionen").Clone
                For Each singleRowOrig As DataRow In myDS.Tables("Auftragspositionen").Rows
                    dtGeordneteLiefertermine.ImportRow(singleRowOrig)
                Next
                ' Sorted copy; only its distinct Text01 values are used, and the rows for each
                ' value are fetched again below.
                Dim aktv0 As New DataView(dtGeordneteLiefertermine)
                aktv0.Sort = "AuftragspositionText01 ASC, AuftragspositionText03 ASC, AuftragspositionText05 ASC"
                dtGeordneteLiefertermine = aktv0.ToTable


                Dim aTable As DataTable = New DataView(dtGeordneteLiefertermine).ToTable(True, "AuftragspositionText01")
                Dim tmpSumme As String = " "
                Dim anzahl01 As Integer = 0
                Dim wert01 As Decimal = 0.0
                Dim wert02 As Decimal = 0.0
                ' Double rule above the list, 5 and 10 below the start; the first entry comes 15
                ' further down.
                UpToPos = UpToPos - 5

                thePage.drawLine(ColLieferTermineTextStart, UpToPos, tblSPend, UpToPos)
                UpToPos = UpToPos - 5

                thePage.drawLine(ColLieferTermineTextStart, UpToPos, tblSPend, UpToPos)
                UpToPos = UpToPos - 15

                For Each drpsatz As DataRow In aTable.Rows
                    tmpSumme = drpsatz("AuftragspositionText01")
                    Dim dtAuftraegePos As DataTable = myDS.Tables("Auftragspositionen").Clone
                    ' All positions with this Text01, then sorted so that rows with equal Text03
                    ' values are adjacent for the group walk below.
                    Dim tmpSelect() As DataRow = myDS.Tables("Auftragspositionen").Select("AuftragspositionText01 = '" & drpsatz("AuftragspositionText01").ToString.Replace("'", "''") & "' ")

                    For Each tmpdr As DataRow In tmpSelect
                        dtAuftraegePos.ImportRow(tmpdr)
                    Next

                    Dim aktvPos As New DataView(dtAuftraegePos)
                    aktvPos.Sort = "AuftragspositionText01 ASC, AuftragspositionText03 ASC, AuftragspositionText05 ASC"
                    dtAuftraegePos = aktvPos.ToTable

                    Dim alteText03 As String = "-"
                    Dim RowAnzahl As Integer = 0

                    Dim eheEK As Decimal = 0.0
                    Dim anzahlMeZeile As Integer = 0

                    Dim gesamtratio01 As Decimal = 0.0
                    Dim oneRow As DataRow = Nothing
                    ' Walks the rows in Text03 groups. A row whose Text03 differs from alteText03
                    ' first prints the previous group (unless it is row 0), then sets alteText03
                    ' and steps ie back one, so the same row is read again and counted into the
                    ' new group. With Text03 values A, A, B, rows 0 and 1 are counted as A. Row 2
                    ' prints A, then is counted as B, and B is printed after the loop.
                    For ie As Integer = 0 To dtAuftraegePos.Rows.Count - 1
                        oneRow = dtAuftraegePos.Rows(ie)

                        ' A row of the current group adds its ME01 to ME19 to the count and its
                        ' TotalEKWert to the value.
                        If alteText03.Equals(oneRow("AuftragspositionText03")) Then
                            ' Countmenge 
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME01")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME02")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME03")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME04")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME05")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME06")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME07")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME08")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME09")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME10")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME11")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME12")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME13")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME14")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME15")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME16")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME17")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME18")
                            anzahlMeZeile = anzahlMeZeile + oneRow("ME19")

                            eheEK = eheEK + oneRow("TotalEKWert")


                            RowAnzahl = RowAnzahl + 1
                        Else
                            If ie > 0 Then

                                ' Label is Text01 followed by the finished group's Text03. oneRow
                                ' already holds the next group's row, but Text01 is the same for
                                ' every row here.
                                tmpSumme = oneRow("AuftragspositionText01") & " " & alteText03
                                thePage.addText(tmpSumme, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN)
                                tmpSumme = anzahlMeZeile
                                thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                                tmpSumme = eheEK.ToString("#,##0.00") & " " & theWaehrung
                                thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)

                                Try
                                    ' Share of the group's value in PreisGesamt from the position
                                    ' table: 250.00 of 1,000.00 gives 25.00 %. A zero PreisGesamt
                                    ' makes the Decimal division throw, and the share prints as
                                    ' 0.00 %.
                                    gesamtratio01 = (eheEK / thePreisGesamt) * 100
                                Catch ex As Exception
                                    gesamtratio01 = 0.0
                                End Try

                                tmpSumme = gesamtratio01.ToString("#,##0.00") & " %"
                                thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineMWSTStart, 0, predefinedAlignment.csRIGHT)

                                RowAnzahl = 0

                                ' Group figures add into the grand totals printed under the list;
                                ' wert02 adds up the percentages.
                                anzahl01 = anzahl01 + anzahlMeZeile
                                wert01 = wert01 + eheEK
                                wert02 = wert02 + gesamtratio01

                                anzahlMeZeile = 0
                                eheEK = 0
                                gesamtratio01 = 0
                                UpToPos = UpToPos - SpaltenabstandNormal

                            End If

                            alteText03 = oneRow("AuftragspositionText03")
                            ie = ie - 1

                        End If

                    Next
                    ' The last group of each Text01 is printed here, after the loop, from the last
                    ' row read.
                    tmpSumme = drpsatz("AuftragspositionText01") & " " & oneRow("AuftragspositionText03")
                    thePage.addText(tmpSumme, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN)
                    tmpSumme = anzahlMeZeile
                    thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                    tmpSumme = eheEK.ToString("#,##0.00") & " " & theWaehrung
                    thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)

                    gesamtratio01 = 0
                    Try
                        gesamtratio01 = (eheEK / thePreisGesamt) * 100
                    Catch ex As Exception
                        gesamtratio01 = 0.0
                    End Try

                    tmpSumme = gesamtratio01.ToString("#,##0.00") & " %"
                    thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONT, FONTPOSTEN, ColLieferTermineMWSTStart, 0, predefinedAlignment.csRIGHT)

                    UpToPos = UpToPos - SpaltenabstandNormal
                    RowAnzahl = 0

                    anzahl01 = anzahl01 + anzahlMeZeile
                    wert01 = wert01 + eheEK
                    wert02 = wert02 + gesamtratio01

                    anzahlMeZeile = 0
                    eheEK = 0
                    gesamtratio01 = 0
                Next


                ' Page check before the totals line. The rule runs from x 345 to tblSPend − 245
                ' (572 when tblSPend is 817), and the totals sit 9 below it.
                If UpToPos < PDF_Seitenumbruch Then
                    thePage = myDoc.addPage(PDF_A4_Hoehe, PDF_A4_Breite)
                    UpToPos = 490
                End If
                thePage.drawLine(ColLieferTermineTextStart + 320, UpToPos, tblSPend - 245, UpToPos)
                UpToPos = UpToPos - (SpaltenabstandNormal - 5)
                tmpSumme = anzahl01
                thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONTbold, 10, ColLieferTermineMengeStart, 0, predefinedAlignment.csRIGHT)
                tmpSumme = wert01.ToString("#,##0.00") & " " & theWaehrung
                thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONTbold, 10, ColLieferTermineWertStart, 0, predefinedAlignment.csRIGHT)
                tmpSumme = wert02.ToString("#,##0.00") & " %"
                thePage.addParagraph(tmpSumme, ColLieferTermineTextStart, UpToPos, FONTbold, 10, ColLieferTermineMWSTStart, 0, predefinedAlignment.csRIGHT)
                UpToPos = UpToPos - SpaltenabstandNormal

                UpToPos = UpToPos - SpaltenabstandNormal

                AktuelleSeitenbreite = 90

            End If


        'Text 'Sites' in <#1> of <#2> umwandeln ...
        For seitenNr As Integer = 1 To myDoc.pdfPages.Count
            ' Runs after all pages exist, so the total count is known. Each page gets a centred
            ' line at y 25 with its own number and the page count, for example 2 and 5.
            thePage = CType(myDoc.pdfPages.Item(seitenNr - 1), pdfPage)
            thePage.addParagraph(LangArr(438) & " " & seitenNr & " " & LangArr(439) & " " & myDoc.pdfPages.Count.ToString, 0, 25, predefinedFont.csHelveticaBold, 8, 841, 0, predefinedAlignment.csCENTER)
            ' Pages after the first get an identification line at y 560, where the first page has
            ' its page header.
            If seitenNr > 1 Then
                Dim SeitenKundenID As Integer = CInt(myDS.Tables("Auftraege").Rows(0)("KundenID"))

                Dim sSeitenKundenID As String = ""
                ' For the two customer keys ending in 40, the line starts with
                ' KundeZahlungsbedingung3. For other keys ZahlungsbedingungDruck is still empty
                ' here, so the line begins with " / ".
                If "HUBERHOLDING40".Equals(Customer.ToUpper) Or "HUBERTEST40".Equals(Customer.ToUpper) Then
                    ZahlungsbedingungDruck = CStr(myDS.Tables("Auftraege").Rows(0)("KundeZahlungsbedingung3"))
                Else
                    If SeitenKundenID = -1 Then
                        sSeitenKundenID = LangArr(444)
                    Else
                        If SeitenKundenID < -1 Then
                            sSeitenKundenID = (SeitenKundenID * -1).ToString
                        Else
                            sSeitenKundenID = SeitenKundenID.ToString
                        End If
                    End If
                End If
                thePage.addParagraph(ZahlungsbedingungDruck & " / " & myDS.Tables("Auftraege").Rows(0)("AuftragsID") & " / " & myDS.Tables("Auftraege").Rows(0)("KundeName1"), 0, 560, predefinedFont.csHelveticaBold, 8, 842, 0, predefinedAlignment.csCENTER)
            End If
        Next

        Catch ex As Exception
            Throw
        End Try

        ' This runs after the Try and is reached only when the layout completed. The name
        ' follows the pattern Auftrag_<Customer>_<KundeZahlungsbedingung3>_<KundeName1>.pdf in
        ' PDFFolder.
        ZahlungsbedingungDruck = GetSafeFileNamePart(CStr(myDS.Tables("Auftraege").Rows(0)("KundeZahlungsbedingung3") & "_" & myDS.Tables("Auftraege").Rows(0)("KundeName1").ToString))
        ' Customer enters the name unchanged; only the part built from KundeZahlungsbedingung3 and
        ' KundeName1 goes through GetSafeFileNamePart.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & Customer & "_" & ZahlungsbedingungDruck & ".pdf"

        'PDF erzeugen ...
        myDoc.createPDF(GeneratedPDFFile)

    End Sub
    'Kundenspezifischer Ausdruck des PageHeaders ...
    Sub CreatePageHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, Optional ByVal logoX As Double = 460, Optional ByVal logoY As Integer = 780)

        Dim ColHoehe As Integer = PDF_Text_Links_Text
        Dim Col1 As Integer = 190
        Dim Col2 As Integer = 360
        Dim RowHoehe As Integer = PDF_Text_Oben

        Dim i As Integer = 0

        i = RowHoehe
        uniRepDOCPage.addText(kundenTexteArr(1).ToString, ColHoehe, i, predefinedFont.csHelveticaBold, 8)
        i = i - 10
        uniRepDOCPage.addText(kundenTexteArr(2).ToString, ColHoehe, i, predefinedFont.csHelvetica, 8)
        i = i - 10
        uniRepDOCPage.addText(kundenTexteArr(3).ToString, ColHoehe, i, predefinedFont.csHelvetica, 8)
        i = i - 10
        uniRepDOCPage.addText(kundenTexteArr(4).ToString, ColHoehe, i, predefinedFont.csHelvetica, 8)
        i = i - 10


        i = RowHoehe
        uniRepDOCPage.addText(kundenTexteArr(5).ToString, Col1, i, predefinedFont.csHelvetica, 8)
        i = i - 10
        uniRepDOCPage.addText(kundenTexteArr(6).ToString, Col1, i, predefinedFont.csHelvetica, 8)
        i = i - 10
        uniRepDOCPage.addText(kundenTexteArr(7).ToString, Col1, i, predefinedFont.csHelvetica, 8)
        i = i - 10
        uniRepDOCPage.addText(kundenTexteArr(8).ToString, Col1, i, predefinedFont.csHelvetica, 8)
        i = i - 10

        'Logo ...
        Dim logoFile As String = ImageFolder & "\\" & PDF_Logo
        ' If the customer logo file is missing, solrolio.jpg is tried.
        If Not System.IO.File.Exists(logoFile) Then logoFile = ImageFolder & "\solrolio.jpg" 'Fallback solrolio logo

        ' Any error while loading or placing the logo is swallowed, and the page is drawn without
        ' it.
        Try
            If System.IO.File.Exists(logoFile) Then


                Dim theLogoImage As Image
                theLogoImage = System.Drawing.Image.FromFile(logoFile)

                ' Placement depends on the customer key group; a key in none of the three groups
                ' loads the image but places nothing.
                If ("HUBERTEST50".Equals(Customer.ToUpper) Or "HUBERHOLDING50".Equals(Customer.ToUpper)) Then
                    'different location for extended width logos
                    uniRepDOCPage.addImage(theLogoImage, 646, 497, 48, 171)
                End If
                If ("HUBERTEST40".Equals(Customer.ToUpper) Or "HUBERHOLDING40".Equals(Customer.ToUpper)) Then
                    'different location for extended width logos
                    uniRepDOCPage.addImage(theLogoImage, 741, 497, 86, 75)
                End If
                If ("HUBERTEST".Equals(Customer.ToUpper) Or "HUBERTEST30".Equals(Customer.ToUpper) Or "HUBERHOLDING30".Equals(Customer.ToUpper)) Then
                    'different location for extended width logos
                    uniRepDOCPage.addImage(theLogoImage, 392, 765, 61, 185)
                End If
                ' The image is disposed right after placement.
                theLogoImage.Dispose()
            Else
                uniRepDOCPage.addImage(logoFile, 70, 750, 72, 236)
            End If
        Catch ex As Exception
        End Try


        'Titelzeile ...
        i = i - 18
        ' After the two four-line columns, i is 520; 18 lower gives the title line at 502, in bold
        ' size 12.
        uniRepDOCPage.addText(LangArr(740) & " - " & MyDS.Tables("Auftraege").Rows(0)("AuftragsartText").ToString, ColHoehe, i, predefinedFont.csHelveticaBold, 12)
    End Sub
    'Kundenspezifischer Ausdruck der Kopfdaten ...
    Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)
        ' Draws three framed boxes side by side: customer address, delivery address and order
        ' data. All three run from y 475 down to 382, with an optional remark below them. It also
        ' sets the shared tblSPend that all later table drawing uses.
        Dim colHoehe01 As Integer = 0
        Dim colHoehe02 As Integer = 0
        Dim colHoehe03 As Integer = 0
        Dim colHoehe04 As Integer = 0
        Dim i As Integer = 0
        Dim RowHoehe As Integer = 0
        Dim tabPitchSmall As Integer
        Dim myDat As Date
        ' Representative row supplying the telephone and email lines; VertreterID must convert to
        ' Int32.
        Dim vertreterRow As DataRow = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0)("VertreterID")))


        colHoehe01 = PDF_Text_Links_Text
        colHoehe02 = 290
        colHoehe03 = 565
        colHoehe04 = 665

        RowHoehe = PDF_Text_Oben
        ' Shared field: from here on, every table ends at 817 instead of 765.
        tblSPend = PDF_Text_Rechts
        'REchteckrahmen für alle 3 Spalten zeichnen:
        RowHoehe = RowHoehe - 100

        ' Box edges run from 20 to 285, 285 to 560 and 560 to 817, with the top at RowHoehe + 15 =
        ' 475 and the bottom at 460 − 78 = 382.
        uniRepDOCPage.drawRectangle(colHoehe01 - 5, RowHoehe + 15, colHoehe02 - 5, RowHoehe - 78, BLACK, WHITE, 1, (LINIE))

        uniRepDOCPage.drawRectangle(colHoehe02 - 5, RowHoehe + 15, colHoehe03 - 5, RowHoehe - 78, BLACK, WHITE, 1, (LINIE))

        uniRepDOCPage.drawRectangle(colHoehe03 - 5, RowHoehe + 15, tblSPend, RowHoehe - 78, BLACK, WHITE, 1, (LINIE))


        tabPitchSmall = 8


        Dim kundeName1 As String = "-"
        Dim kundeName2 As String = "-"
        Dim kundeStrasse As String = "-"
        Dim lieferName1 As String = "-"
        Dim lieferName2 As String = "-"
        Dim lieferStrasse As String = "-"

        'Kunde linker Spalte ...
        i = RowHoehe
        uniRepDOCPage.addText(LangArr(196).ToUpper, colHoehe01, i, predefinedFont.csHelveticaBold, 9)
        i = i - 12

        tabPitchSmall = 8
        kundeName1 = MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString
        tabPitchSmall = 8
        ' Long lines get a smaller font: size 7 above 49 characters, 6 above 54 and 5 above 60, so
        ' 57 characters print at size 6. The same rule is applied to every address line.
        If kundeName1.Length > 49 Then tabPitchSmall = 7
        If kundeName1.Length > 54 Then tabPitchSmall = 6
        If kundeName1.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(kundeName1, colHoehe01, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 12

        kundeName2 = MyDS.Tables("Auftraege").Rows(0)("KundeName2").ToString
        tabPitchSmall = 8
        If kundeName2.Length > 49 Then tabPitchSmall = 7
        If kundeName2.Length > 54 Then tabPitchSmall = 6
        If kundeName2.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(kundeName2, colHoehe01, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 12

        kundeStrasse = MyDS.Tables("Auftraege").Rows(0)("KundeStrasse").ToString
        tabPitchSmall = 8
        If kundeStrasse.Length > 49 Then tabPitchSmall = 7
        If kundeStrasse.Length > 54 Then tabPitchSmall = 6
        If kundeStrasse.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(kundeStrasse, colHoehe01, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 12

        Dim plzort As String = MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString

        uniRepDOCPage.addText(plzort, colHoehe01, i, predefinedFont.csHelvetica, 8)
        i = i - 12

        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeLand").ToString, colHoehe01, i, predefinedFont.csHelvetica, 8)
        i = RowHoehe

        uniRepDOCPage.addText(LangArr(471).ToUpper, colHoehe02, i, predefinedFont.csHelveticaBold, 9)
        i = i - 12

        lieferName1 = MyDS.Tables("Auftraege").Rows(0)("LieferName1").ToString
        tabPitchSmall = 8
        If lieferName1.Length > 49 Then tabPitchSmall = 7
        If lieferName1.Length > 54 Then tabPitchSmall = 6
        If lieferName1.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(lieferName1, colHoehe02, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 12

        lieferName2 = MyDS.Tables("Auftraege").Rows(0)("LieferName2").ToString
        tabPitchSmall = 8
        If lieferName2.Length > 49 Then tabPitchSmall = 7
        If lieferName2.Length > 54 Then tabPitchSmall = 6
        If lieferName2.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(lieferName2, colHoehe02, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 12

        tabPitchSmall = 8
        lieferStrasse = MyDS.Tables("Auftraege").Rows(0)("Lieferstrasse").ToString
        tabPitchSmall = 8
        If lieferStrasse.Length > 49 Then tabPitchSmall = 7
        If lieferStrasse.Length > 54 Then tabPitchSmall = 6
        If lieferStrasse.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(lieferStrasse, colHoehe02, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 12

        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("LieferPLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("LieferOrt").ToString, colHoehe02, i, predefinedFont.csHelvetica, 8)
        i = i - 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Lieferland").ToString, colHoehe02, i, predefinedFont.csHelvetica, 8)
        i = RowHoehe

        ' Right box has labels at x 565 and values at x 665 on the same rows: 460, 448, then steps
        ' of 10 down to 388, eight rows each.
        uniRepDOCPage.addText(LangArr(741), colHoehe03, i, predefinedFont.csHelveticaBold, 9)
        i = i - 12

        uniRepDOCPage.addText(LangArr(372), colHoehe03, i, predefinedFont.csHelvetica, 8)
        i = i - 10

        uniRepDOCPage.addText(LangArr(160), colHoehe03, i, predefinedFont.csHelvetica, 8)
        i = i - 10
        uniRepDOCPage.addText(LangArr(742), colHoehe03, i, predefinedFont.csHelvetica, 8)
        i = i - 10

        uniRepDOCPage.addText(LangArr(215), colHoehe03, i, predefinedFont.csHelvetica, 8)
        i = i - 10


        uniRepDOCPage.addText(LangArr(172), colHoehe03, i, predefinedFont.csHelvetica, 8)
        i = i - 10

        uniRepDOCPage.addText(LangArr(173), colHoehe03, i, predefinedFont.csHelvetica, 8)
        i = i - 10


        uniRepDOCPage.addText(LangArr(309), colHoehe03, i, predefinedFont.csHelvetica, 8) 'rep

        i = RowHoehe
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString, colHoehe04, i, predefinedFont.csHelveticaBold, 9)
        i = i - 12

        myDat = Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum"))
        ' Order date as day.month.year without zero padding.
        uniRepDOCPage.addText(myDat.Day & "." & myDat.Month & "." & myDat.Year, colHoehe04, i, predefinedFont.csHelvetica, 8)
        i = i - 10

        Dim kundenid As Integer = CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID"))

        Dim sKundenID As String = ""
        ' KundenID -1 shows the text LangArr(444); any other ID shows KundeZahlungsbedingung1,
        ' whatever its sign.
        If kundenid = -1 Then
            sKundenID = LangArr(444)
        Else
            If kundenid < -1 Then
                sKundenID = MyDS.Tables("Auftraege").Rows(0)("KundeZahlungsbedingung1")

            Else
                sKundenID = MyDS.Tables("Auftraege").Rows(0)("KundeZahlungsbedingung1")

            End If
        End If

        'KundeZahlungsbedingung1
        uniRepDOCPage.addText(sKundenID, colHoehe04, i, predefinedFont.csHelvetica, 8)

        i = i - 10
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Kundenauftrag").ToString, colHoehe04, i, predefinedFont.csHelvetica, 8)
        i = i - 10

        tabPitchSmall = 8
        Dim vertreter As String = "(" & MyDS.Tables("Auftraege").Rows(0)("VertreterID").ToString & ") " & MyDS.Tables("Auftraege").Rows(0)("VertreterVollname").ToString
        tabPitchSmall = 8
        If vertreter.Length > 49 Then tabPitchSmall = 7
        If vertreter.Length > 54 Then tabPitchSmall = 6
        If vertreter.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(vertreter, colHoehe04, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 10


        tabPitchSmall = 8
        Dim telefon As String = vertreterRow("Telefon").ToString.Trim
        tabPitchSmall = 8
        If telefon.Length > 49 Then tabPitchSmall = 7
        If telefon.Length > 54 Then tabPitchSmall = 6
        If telefon.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(telefon, colHoehe04, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 10

        tabPitchSmall = 8
        Dim email As String = vertreterRow("Email").ToString.Trim
        tabPitchSmall = 8
        ' Email starts shrinking above 39 characters instead of 49.
        If email.Length > 39 Then tabPitchSmall = 7
        If email.Length > 54 Then tabPitchSmall = 6
        If email.Length > 60 Then tabPitchSmall = 5
        uniRepDOCPage.addText(email, colHoehe04, i, predefinedFont.csHelvetica, tabPitchSmall)
        i = i - 10

        'USt-ID
        Dim ustid As String = MyDS.Tables("Auftraege").Rows(0)("KundeUstID").ToString
        ' Printed in the font size left over from the email line.
        uniRepDOCPage.addText(ustid, colHoehe04, i, predefinedFont.csHelvetica, tabPitchSmall)

        'Bemerkung unter Kundereihe:
        Dim bemerkung As String = MyDS.Tables("Auftraege").Rows(0)("Bemerkung").ToString
        If bemerkung.Length > 0 Then
            ' The remark goes 32 below the last value row, at 388 − 32 = 356 in dark red. That is
            ' just above the first page's column header box, which starts at 353.
            i = i - 32
            uniRepDOCPage.addText(bemerkung, colHoehe01, i, FONT, 9, predefinedColor.csRGBDarkRed)
        End If


    End Sub
    'Kundenspezifischer Ausdruck der Tabellenüberschrift ...
    Sub CreateTableHeaderOhneGrRaster(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal mitHeader As Boolean)
        ' Draws nine boxed column headers with two text lines each. With mitHeader (first page,
        ' below the address boxes) the first line is at y 343, otherwise at 543; the boxes span
        ' from 10 above to 15 below it, e.g. 353 to 328.
        Dim i As Integer = PDF_Text_Oben
        If mitHeader Then
            i = 343
        Else
            i = 543


        End If
        ' Same currency mapping as in MakePDF; the symbol is shown in brackets under the last
        ' column.
        Dim theWaehrung As String = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString.Trim
        If theWaehrung = "" Then theWaehrung = "EUR"
        theWaehrung = UCase(theWaehrung.Trim)
        If theWaehrung = "EUR" Then theWaehrung = "€"
        If theWaehrung = "USD" Then theWaehrung = "$"

        Dim j As Integer = 0
        Dim RandoberPos As Integer = i + 10
        Dim Randunterpos As Integer = i - 15
        Dim PDF_Header_Hoehe As Integer = 10

        uniRepDOCPage.drawRectangle(tblSP1 - 3, RandoberPos, tblSP1 + tblSP1br, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))
        uniRepDOCPage.drawRectangle(tblSP2 - 3, RandoberPos, tblSP2 + tblSP2br, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))
        uniRepDOCPage.drawRectangle(tblSP3 - 3, RandoberPos, tblSP3 + tblSP3br, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))
        uniRepDOCPage.drawRectangle(tblSP4 - 3, RandoberPos, tblSP4 + tblSP4br, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))
        uniRepDOCPage.drawRectangle(tblSP5 - 5, RandoberPos, tblSP5 + tblSP5br, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))
        uniRepDOCPage.drawRectangle(tblSP6 - 3, RandoberPos, tblSP6 + tblSP6br, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))
        uniRepDOCPage.drawRectangle(tblSP7 - 5, RandoberPos, tblSP7 + tblSP7br, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))
        uniRepDOCPage.drawRectangle(tblSP8 - 5, RandoberPos, tblSP8 + tblSP8br, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))
        ' The last box ends at tblSPend, so its width depends on CreateHeader having run.
        uniRepDOCPage.drawRectangle(tblSP9 - 3, RandoberPos, tblSPend, Randunterpos, predefinedColor.csRGBBlack, predefinedColor.csRGBWhite, 1, (LINIE))


        uniRepDOCPage.addText(LangArr(445), tblSP1, i, FONTbold, 8)
        uniRepDOCPage.addText(LangArr(2500), tblSP2, i, FONTbold, 8)
        uniRepDOCPage.addText(LangArr(346), tblSP3, i, FONTbold, 8)
        uniRepDOCPage.addText(LangArr(105), tblSP4, i, FONTbold, 8)
        uniRepDOCPage.addText(LangArr(446), tblSP5, i, FONTbold, 8)
        uniRepDOCPage.addText(LangArr(2501), tblSP6, i, FONTbold, 8)
        uniRepDOCPage.addText(LangArr(744), tblSP7, i, FONTbold, 8)

        uniRepDOCPage.addParagraph(LangArr(149), tblSP8 - 55, i, FONTbold, 8, 100, 0, csRIGHT, BLACK)

        uniRepDOCPage.addParagraph(LangArr(422), tblSP9 - 35, i, FONTbold, 8, 100, 0, csRIGHT, BLACK)


        ' Second header line, 10 lower.
        i = i - PDF_Header_Hoehe

        uniRepDOCPage.addText(" ", tblSP1, i, predefinedFont.csHelveticaBold, 8)
        uniRepDOCPage.addText(" ", tblSP2, i, predefinedFont.csHelveticaBold, 8)
        uniRepDOCPage.addText(" ", tblSP3, i, predefinedFont.csHelveticaBold, 8)
        uniRepDOCPage.addText(LangArr(1500), tblSP4, i, FONTbold, 8)
        uniRepDOCPage.addText(" ", tblSP5, i, predefinedFont.csHelveticaBold, 8)
        uniRepDOCPage.addText(" ", tblSP6, i, predefinedFont.csHelveticaBold, 8)
        uniRepDOCPage.addText(" ", tblSP6, i, predefinedFont.csHelveticaBold, 8)

        uniRepDOCPage.addParagraph(LangArr(421), tblSP8 - 55, i, FONTbold, 8, 100, 0, csRIGHT, BLACK)

        uniRepDOCPage.addParagraph("(" & theWaehrung & ")", tblSP9 - 40, i, FONTbold, 8, 100, 0, csRIGHT, BLACK)

    End Sub
    'Kundenspezifischer Ausdruck der Tabellenüberschrift ...
    Sub CreateTableHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal mitHeader As Boolean)

    End Sub
    'Kundenspezifischer Ausdruck der Fusszeile ...
    Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal anzahl As Integer, ByVal preis As Decimal)
        ' Prints customer texts 9 and 10 centred at y 70 and y 15. It draws a bitmap holding a
        ' summary text, the order date and the signature from the Signatur column, and places the
        ' bitmap when a signature exists. A signature rule with its label follows. Errors while
        ' drawing the signature are not caught here, so they end MakePDF.
        Dim strGeneral1 As String
        Dim strGeneral2 As String
        Dim myImage As Bitmap


        Dim FussColHoehe As Integer = 70
        uniRepDOCPage.addParagraph(kundenTexteArr(9).Trim, 1, FussColHoehe, predefinedFont.csHelveticaBold, 9, 841, 0, predefinedAlignment.csCENTER, predefinedColor.csRGBBlack)
        uniRepDOCPage.addParagraph(kundenTexteArr(10).Trim, 1, 15, predefinedFont.csHelvetica, 8, 841, 0, predefinedAlignment.csCENTER, predefinedColor.csRGBBlack)
        FussColHoehe = FussColHoehe - 25

        ' Builds text such as "1234 5 pcs 37.50 eur": KundenID without sign, count and total.
        ' Formatting with # turns a count of 0 into an empty string.
        strGeneral1 = Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString
        strGeneral1 = strGeneral1 & " " & Format(anzahl, "#") & " pcs"

        strGeneral1 = strGeneral1 & " " & preis.ToString("#,##0.00") & " eur"
        strGeneral2 = MyDS.Tables("Auftraege").Rows(0)("AuftragsDatum").ToString

        ' 800 × 368 drawing surface filled white; parseString writes the two text lines at
        ' vertical offsets −32 and 32.
        myImage = New Bitmap(800, 368)
        Dim gph As Graphics = Graphics.FromImage(myImage)
        gphDraw = gph
        Try

        Try
            ' CStr fails on DBNull and a missing column throws; either case counts as no
            ' signature.
            SigData = CStr(MyDS.Tables("Auftraege").Rows(0)("Signatur"))
        Catch
            SigData = ""
        End Try

        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
        parseString(gphDraw, 0, -32, strGeneral1)

        parseString(gphDraw, 0, 32, strGeneral2)

        If Not SigData = "" Then
            Dim szamlalo As Short
            Dim x1 As Short
            Dim y1 As Short
            Dim x2sh As Short
            Dim y2sh As Short
            Dim strx1sh As String
            Dim stry1sh As String
            If SigData.Length > 0 Then
                szamlalo = 0
                x1 = 0
                y1 = 0
                x2sh = 0
                y2sh = 0
                strx1sh = ""
                stry1sh = ""
                ' The first group also sets the starting point, with its pen-up bit left in place.
                y2sh = Short.Parse(SigData.Substring(szamlalo, 2), Globalization.NumberStyles.AllowHexSpecifier)
                x2sh = Short.Parse(SigData.Substring(szamlalo + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                ' SigData is read in groups of four hex digits, two for x and two for y. A y above
                ' 127 marks a pen-up point: it becomes the new start at (x, y − 128) and nothing
                ' is drawn. Otherwise a line goes from the previous point to (x, y), both scaled
                ' by 4. So 0A05 draws to (40, 20), while 0A85 only moves the start to (10, 5),
                ' which is (40, 20) in pixels. A length that is not a multiple of 4 makes
                ' Substring throw.
                While szamlalo < SigData.Length
                    strx1sh = SigData.Substring(szamlalo, 2)
                    stry1sh = SigData.Substring(szamlalo + 2, 2)
                    x1 = Int16.Parse(strx1sh, Globalization.NumberStyles.AllowHexSpecifier)
                    y1 = Int16.Parse(stry1sh, Globalization.NumberStyles.AllowHexSpecifier)
                    If y1 > 127 Then
                        y2sh = x1
                        x2sh = y1 - (128)
                    Else
                        gphDraw.DrawLine(szinToll, y2sh * 4, x2sh * 4, x1 * 4, y1 * 4) 'toll/szinPecset drawToBit
                        y2sh = x1
                        x2sh = y1
                    End If
                    szamlalo = szamlalo + 4
                End While

                ' Quarters the stored resolution, matching the fourfold scale of the strokes.
                If myImage.HorizontalResolution > 0 Then myImage.SetResolution(myImage.HorizontalResolution / 4, myImage.VerticalResolution / 4)

                ' Placed only when there is a signature; otherwise the bitmap and its two text
                ' lines are not added to the page.
                uniRepDOCPage.addImage(myImage, 400, FussColHoehe, 46, 100)

            End If

        End If
        Finally
        ' Runs on every path, including failed parsing.
        myImage.Dispose()
        gphDraw.Dispose()
        End Try

        ' Rule at y 33 from x 640 to tblSPend, with the label at 18.
        FussColHoehe = FussColHoehe - 12

        uniRepDOCPage.drawLine(640, FussColHoehe, tblSPend, FussColHoehe, predefinedColor.csRGBBlack, 1)
        FussColHoehe = FussColHoehe - 10
        uniRepDOCPage.addText(LangArr(417), 640, FussColHoehe - 5, predefinedFont.csHelvetica, 10)


    End Sub

    ''' <summary>
    ''' Reads KundenText01 for one KundenID through a parameterised query on the connection string
    ''' found under the fixed key. With several rows the last one wins, and any error leaves the
    ''' value read so far, which is empty at first.
    ''' </summary>
    Function GetKundenText01(ByVal KundenID As String) As String
        GetKundenText01 = ""


        Dim cn As SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader


        cn = New SqlClient.SqlConnection(ServerConnectionString("CSHUBERHOLDING30"))
        cmd = New SqlClient.SqlCommand("SELECT KundenText01 FROM Kunden WHERE KundenID = @KundenID", cn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@KundenID", KundenID.Trim)

        Try
            cn.Open()
            ' CloseConnection closes the connection together with the reader, and the Finally
            ' block closes it in every case.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While dr.Read()
                GetKundenText01 = dr("KundenText01")
            End While
            dr.Close()
        Catch ex As Exception
        Finally
            cn.Close()
        End Try
    End Function

    Function GetKundenArtikelnummer(ByVal KundenID As String, ByVal Artikel As String, ByVal grXX As String) As ArrayList
        GetKundenArtikelnummer = New ArrayList
    End Function
    ''' <summary>
    ''' Loads all Auftraege_Zusatzinfos rows of one order, sending Nothing for aid as an empty
    ''' string. On any error the result is Nothing rather than an empty table, so callers must check
    ''' for it.
    ''' </summary>
    Function GetAuftragsZusatzInfos(ByVal aid As String) As DataTable
        GetAuftragsZusatzInfos = New DataTable
        Dim cn As SqlClient.SqlConnection
        Dim cmd As SqlClient.SqlCommand
        cn = New SqlClient.SqlConnection(ServerConnectionString("CSHUBERHOLDING30"))
        cmd = New SqlClient.SqlCommand("SELECT * FROM Auftraege_Zusatzinfos where AuftragsID = @AuftragsID", cn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@AuftragsID", If(aid, ""))
        Try


            cn.Open()
            Dim cmdAdapter As New SqlClient.SqlDataAdapter(cmd)
            cmdAdapter.Fill(GetAuftragsZusatzInfos)

        Catch ex As Exception
            GetAuftragsZusatzInfos = Nothing
        Finally
            cn.Close()
        End Try
    End Function
    Function GetAuftragspositionenZusatzInfos(ByVal apid As String) As DataTable
        Dim myDataSet As New DataSet
        Dim strSQL As String = "SELECT * FROM Auftragspositionen_Zusatzinfos where AuftragspositionID = '" & apid & "'"
        strSQL = "SELECT * FROM Kunden"
        Dim myDB As String = ""


        myDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                  System.IO.Path.Combine(System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), Customer & ".mdb")

        Dim cmd As OleDb.OleDbConnection = New OleDb.OleDbConnection
        cmd = New OleDb.OleDbConnection(myDB)
        Dim adapter As New OleDb.OleDbDataAdapter(strSQL, cmd)

        Try
            cmd.Open()
            adapter.Fill(myDataSet, "kunden")
            adapter.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            cmd.Close()
        End Try
    End Function
    ''' <summary>
    ''' Day and month are padded to two digits, and only the third and fourth digits of the year are
    ''' kept, joined with dots; a day of 5 becomes 05. Substring(2, 2) needs a year of at least four
    ''' digits.
    ''' </summary>
    Private Function GetGermanDateDDMMYY(ByVal myDate As Date) As String
        Return myDate.Day.ToString.PadLeft(2, "0") & "." & myDate.Month.ToString.PadLeft(2, "0") & "." & myDate.Year.ToString.Substring(2, 2)
    End Function
    ''' <summary>
    ''' Same layout with the full year.
    ''' </summary>
    Private Function GetGermanDateDDMMYYYY(ByVal myDate As Date) As String
        Return myDate.Day.ToString.PadLeft(2, "0") & "." & myDate.Month.ToString.PadLeft(2, "0") & "." & myDate.Year.ToString
    End Function
    ''' <summary>
    ''' Same layout with the fixed text 00:00:00 appended; the time of myDate is ignored.
    ''' </summary>
    Private Function GetGermanDateDDMMYYYYmmss(ByVal myDate As Date) As String
        Return myDate.Day.ToString.PadLeft(2, "0") & "." & myDate.Month.ToString.PadLeft(2, "0") & "." & myDate.Year.ToString & " 00:00:00"
    End Function
    ''' <summary>
    ''' Returns through lfzab and lfzbis the LfzAb and LfzBis of the first TABLieferTermine row
    ''' whose LieferKW equals the trimmed lieferkw. No match makes Rows(0) throw.
    ''' </summary>
    Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As Date, ByRef lfzbis As Date)
        Dim theSaisonName As String = ""

        Dim dv As New DataView(TABLieferTermine)
        dv.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"
        lfzab = Convert.ToDateTime(dv.ToTable.Rows(0)("LfzAb"))
        lfzbis = Convert.ToDateTime(dv.ToTable.Rows(0)("LfzBis"))
    End Sub
    ''' <summary>
    ''' Same lookup, returning Saisonname.
    ''' </summary>
    Function GetTabLieferSaison(ByVal lieferkw As String) As String
        Dim theSaisonName As String = ""

        Dim dv As New DataView(TABLieferTermine)
        dv.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"
        theSaisonName = dv.ToTable.Rows(0)("Saisonname").ToString
        GetTabLieferSaison = theSaisonName
    End Function
    ''' <summary>
    ''' Loads the customer's text lines into kundenTexteArr through the default view of
    ''' dtKundenTexts.
    ''' </summary>
    Private Sub GetKundenText(ByVal kundenID As String)
        Dim myKundenTexte As New DataTable
        Dim dv As System.Data.DataView = dtKundenTexts.DefaultView
        ' DE in any case maps to GE; other codes are used as they are.
        Dim theLang As String = Lang
        If ("DE".Equals(Lang.ToUpper)) Then theLang = "GE"
        Try
            ' Texts stored for the customer; if none exist, those under KundenID 0 are used. The
            ' filter stays set on the table's DefaultView after this call, and errors while
            ' setting it are swallowed.
            dv.RowFilter = "LANG = '" & theLang & "' AND KundenID = '" & kundenID & "' "
            If (dv.ToTable.Rows.Count < 1) Then
                dv.RowFilter = "LANG = '" & theLang & "' AND KundenID = '0' "

            End If

        Catch ex As Exception


        End Try

        For i As Integer = 0 To dv.ToTable.Rows.Count - 1
            ' Column Row gives the array slot (0 to 50) and Texte the line; slots not in the
            ' result keep their earlier content. Each ToTable access builds a new table from the
            ' view.
            kundenTexteArr(Convert.ToInt32(dv.ToTable.Rows(i)("Row"))) = Convert.ToString(dv.ToTable.Rows(i)("Texte"))
        Next

    End Sub

End Class
