' Builds a multi-page A4 order confirmation PDF from a DataSetConfirmAuftraege and writes it to
' PDFFolder. MakePDF drives the whole run. It reads the print mode and the customer texts, builds
' the first page with CreatePageHeader, CreateHeader and CreateTableHeader, and draws one table
' row per order position, starting new pages as needed. It then adds a totals box and
' CreateFooter. When the DruckArt value is "2" or "3", three summary sections follow; they group
' positions by delivery date and by AuftragspositionText01, 03 and 05. Page numbers are stamped on
' every page once all pages exist, and the file is written last. Column positions and page
' coordinates are fields shared by all drawing methods, and GetKundenText must fill kundenTexteArr
' before the header and footer read it.
Imports System
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing

Imports UniReport
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators


''' <summary>
''' Order confirmation report that overrides MakePDF from ReportBaseClass. It relies on base members
''' used here, such as LangArr, Customer, PDFFolder, ImageFolder, dtAuftragserweiterungen,
''' dtKundenTexts and ServerConnectionString.
''' </summary>
Public Class HUBERHOLDINGReportClass
    Inherits ReportBaseClass



    ''' <summary>
    ''' Delivery-week table read by GetTabLiefertermine and GetTabLieferSaison. Each lookup filters
    ''' it on LieferKW and takes the first match, so it must be set and hold the week before either
    ''' method is called.
    ''' </summary>
    Public TABLieferTermine As DataTable

    Dim sigGraphics As Graphics
    Dim sigBitmap As Bitmap
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer
    Dim SigData As String
    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short

    Dim gphDraw As Graphics

    Dim strAuftragID As String

    Dim m_Kunde As String
    Dim m_Bestaetigung As String

    ''' <summary>
    ''' Dark blue pen, 4 units wide, that CreateFooter uses for every signature stroke drawn on the
    ''' footer bitmap.
    ''' </summary>
    Dim szinToll As New System.Drawing.Pen(Color.DarkBlue, 4)
    Dim szinPecset As New System.Drawing.Pen(Color.DimGray, 2)

    ''' <summary>
    ''' Language code read by GetKundenText. "DE" in any case is mapped to "GE" before the customer
    ''' texts are filtered; every other code is used as it stands.
    ''' </summary>
    Dim Lang As String = "DE"
    Dim CurrentBestaetigung As String = ""
    Dim TheImageName As String = ""

    Dim AuftragsEinheit As String = "pcs"

    ''' <summary>
    ''' Baseline y of the topmost header text. In these coordinates y grows upward: the header
    ''' starts at 810 and the page numbers sit at 23.
    ''' </summary>
    Dim PDF_Text_Oben As Int32 = 810
    ''' <summary>
    ''' A4 size in points, 595 wide and 842 high, passed to addPage for every page of the document.
    ''' </summary>
    Dim PDF_A4_Breite As Int32 = 595
    Dim PDF_A4_Hoehe As Int32 = 842

    ''' <summary>
    ''' Page-break threshold. Once the running y of the position table or of a summary section drops
    ''' below 190, MakePDF starts a new page.
    ''' </summary>
    Dim PDF_Seitenumbruch As Int32 = 190

    ''' <summary>
    ''' VAT percent used by the totals box. MakePDF sets it to 0 before drawing, so the VAT heading
    ''' and amount stay out of the box for as long as that assignment remains.
    ''' </summary>
    Dim mwst As Int32 = 20

    ''' <summary>
    ''' Left x margin of the summary sections; their right-aligned number boxes are measured from
    ''' here.
    ''' </summary>
    Dim PDF_Text_Links_Text As Int32 = 25

    ''' <summary>
    ''' Column grid of the position table. Each tblSPn is a column's left x and each tblSPnbr its
    ''' width, and every column starts where the previous one ends, for example 25 + 20 = 45 and 45
    ''' + 50 = 95. tblSP5 to tblSP14 are the ten quantity columns filled from ME01 to ME10. Changing
    ''' one width means shifting every later start value, or the header boxes and the printed values
    ''' drift apart.
    ''' </summary>
    Dim tblSP1 As Int32 = 25
    Dim tblSP1br As Int32 = 20
    Dim tblSP2 As Int32 = 45
    Dim tblSP2br As Int32 = 50
    Dim tblSP3 As Int32 = 95
    Dim tblSP3br As Int32 = 30
    Dim tblSP4 As Int32 = 125
    Dim tblSP4br As Int32 = 105

    Dim tblSP5 As Int32 = 230
    Dim tblSP5br As Int32 = 25

    Dim tblSP6 As Int32 = 255
    Dim tblSP6br As Int32 = 25
    Dim tblSP7 As Int32 = 280
    Dim tblSP7br As Int32 = 25
    Dim tblSP8 As Int32 = 305
    Dim tblSP8br As Int32 = 25
    Dim tblSP9 As Int32 = 330
    Dim tblSP9br As Int32 = 25
    Dim tblSP10 As Int32 = 355
    Dim tblSP10br As Int32 = 25
    Dim tblSP11 As Int32 = 380
    Dim tblSP11br As Int32 = 25
    Dim tblSP12 As Int32 = 405
    Dim tblSP12br As Int32 = 25
    Dim tblSP13 As Int32 = 430
    Dim tblSP13br As Int32 = 25
    Dim tblSP14 As Int32 = 455
    Dim tblSP14br As Int32 = 25
    Dim tblSP15 As Int32 = 480
    Dim tblSP15br As Int32 = 20
    Dim tblSP16 As Int32 = 500
    Dim tblSP16br As Int32 = 35

    Dim tblSP17 As Int32 = 535
    Dim tblSP17br As Int32 = 45

    ''' <summary>
    ''' Right edge of the table, 535 + 45 = 580. Row rectangles, frame lines, header boxes and the
    ''' rules in the summary sections all end here.
    ''' </summary>
    Dim tblSPend As Int32 = tblSP17 + tblSP17br


    ''' <summary>
    ''' Shorthands for library fonts, alignments, colours and line style, so the drawing calls stay
    ''' short.
    ''' </summary>
    Dim FONTbold As Enumerators.predefinedFont = Enumerators.predefinedFont.HELVETICAbold
    Dim FONT As Enumerators.predefinedFont = Enumerators.predefinedFont.HELVETICA

    Dim csRIGHT As Enumerators.predefinedAlignment = Enumerators.predefinedAlignment.FlatRight
    Dim csCENTER As Enumerators.predefinedAlignment = Enumerators.predefinedAlignment.FlatCenter
    Dim csLEFT As Enumerators.predefinedAlignment = Enumerators.predefinedAlignment.FlatLeft

    Dim BLACK As Enumerators.predefinedColor = Enumerators.predefinedColor.black
    Dim BLUE As Enumerators.predefinedColor = Enumerators.predefinedColor.blue
    Dim DARKBLUE As Enumerators.predefinedColor = Enumerators.predefinedColor.darkblue



    Dim LINIE As Enumerators.predefinedLineStyle = Enumerators.predefinedLineStyle.solid


    Dim dtKundenTexte As DataTable


    ''' <summary>
    ''' Header and footer texts indexed by the Row column of dtKundenTexts. Indexes 1 to 8 fill the
    ''' page header and 9 and 10 the footer. The array holds indexes 0 to 50, and GetKundenText only
    ''' overwrites the entries it finds, so values from an earlier call stay in place.
    ''' </summary>
    Dim kundenTexteArr(50) As String

    ''' <summary>
    ''' Default logo file name inside ImageFolder. MakePDF replaces it for some customer names
    ''' before CreatePageHeader reads it, so that order of calls must be kept.
    ''' </summary>
    Dim PDF_Logo As String = "SOLROLIO240.jpg"


    ''' <summary>
    ''' Produces the whole PDF for one order. Running values carry the layout and the totals: PosY
    ''' for the table rows, ZeilenHohe for the top of the open table frame, dummyint1 for the total
    ''' quantity and dummydbl1 for the total of line amounts. The totals feed the totals box, the
    ''' footer and the percentages in the summary sections. All drawing happens inside one Try, so
    ''' any failure is passed on before the file is written.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        ' The two strings are passed to the document constructor of the PDF library.
        Dim mydoc As pdfDocument = New pdfDocument("VELNEFEN International", "SOLROLIO systems")
        Dim mypage As pdfPage
        Dim myrow As System.Data.DataRow
        Dim sPartner As String
        Dim sKunde As Integer
        Dim ionlyclspage As Boolean
        Dim iwithclspage As Boolean

        Dim Erw_DruckArt As String = "0"


        ' The extension row named DruckArt selects the print mode. When several rows match, the
        ' last one wins; without a match the mode stays "0".
        For Each myrow In dtAuftragserweiterungen.Rows
            If "DruckArt".Equals(myrow.Item("ErweiterungsName").ToString) Then
                Erw_DruckArt = myrow.Item("ErweiterungsWert").ToString
            End If
        Next


        ionlyclspage = False
        iwithclspage = False

        ' "2" and "3" set ionlyclspage, which adds the three summary sections after the footer.
        ' "0", "1" and any unknown value leave it False, so the document ends with the totals
        ' page.
        Select Case Erw_DruckArt.ToString
            Case "0"
                ionlyclspage = False
                iwithclspage = False
            Case "1"
                ionlyclspage = False
                iwithclspage = True
            Case "2"
                ionlyclspage = True
                iwithclspage = True
            Case "3"
                ionlyclspage = True
                iwithclspage = False
        End Select

        ' A few customer names, compared in upper case, switch to other logo files. Every other
        ' customer keeps the default held in PDF_Logo.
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
        End Select


        ' A customer ID below -1 is used without its sign as the key for the customer texts, so
        ' -1234 looks up "1234". An ID of -1 or above is used as it stands.
        sKunde = CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID"))
        sPartner = ""

        If (sKunde < -1) Then
            sPartner = (sKunde * -1)
        Else

            sPartner = sKunde.ToString()

        End If

        ' Must run before CreatePageHeader and CreateFooter, because both read kundenTexteArr by
        ' index.
        GetKundenText(sPartner)

        Dim Kummulierung As String = ""
        Try

            Dim iPageHeight As Int32 = PDF_A4_Hoehe
            Dim iPageWidth As Int32 = PDF_A4_Breite

            ' Forcing mwst to 0 here skips both VAT branches of the totals box further down.
            mwst = 0

            mypage = mydoc.addPage(iPageHeight, iPageWidth) '-- CREATES a new Page


            ' The first page gets the customer-text header, the three address and order boxes, and
            ' the table header whose first label row is at y 600. Continuation pages get only the
            ' table header, placed at y 800.
            CreatePageHeader(MyDS, mypage, 170, 700)
            CreateHeader(MyDS, mypage)

            CreateTableHeader(MyDS, mypage, True)


            Dim linecount2 As Int32
            Dim linecount As Int32


            ' ZeilenHohe is the top of the side lines of the table frame on the current page. At
            ' every page break and after the last row, those side lines are drawn from it down to
            ' the bottom of the frame. On the first page that top is 560.
            Dim PosYMax As Int32 = 530
            Dim ZeilenHohe As Int32 = 560
            Dim ZeilenHoheNEU As Int32 = 0

            Dim EinheitWaehrung As String
            ' Currency label: an empty value becomes EUR, then EUR and USD are replaced by their
            ' symbols, and any other code prints in upper case, so "chf" prints as "CHF".
            ' CreateTableHeader repeats the same mapping for its own heading.
            EinheitWaehrung = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString.Trim

            If EinheitWaehrung = "" Then
                EinheitWaehrung = "EUR"
            End If


            EinheitWaehrung = UCase(EinheitWaehrung.Trim)

            If (EinheitWaehrung = "EUR") Then EinheitWaehrung = "€"
            If (EinheitWaehrung = "USD") Then EinheitWaehrung = "$"


            ' PosY is the baseline of the current table row and only decreases on a page. At 530
            ' the first row sits just below the table header, which ends at 555.
            Dim PosY As Int32 = 530

            Dim dummyint1 As Int32 = 0
            Dim dummydbl1 As Decimal = 0
            Dim dummydbl2 As Decimal = 0
            Dim Zwischenmenge As Decimal = 0
            Dim RausVKPreis As Decimal


            Dim stmpReihenfolge As String = ""
            Dim stmpSorteng As String = ""

            ' Reading row 0 throws when the order has no positions, and no file is written.
            RausVKPreis = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(0).Item("VKPreis"))

            ' RausVKPreis is reset to 0 right after the read, so the final amount in the totals
            ' box equals the net amount after the order discount.
            RausVKPreis = 0
            Dim AuftragsartID As String
            AuftragsartID = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID").ToString

            'für verteilte lieferdaten und Termine
            Dim LfzAb As Date
            Dim LfzAB_str As String

            Dim LfzBis As Date
            Dim LfzBis_str As String
            Dim LfzPro_str As String
            Dim Saison_str As String
            Dim gData_str1 As String


            Dim Row As Int32

            ' Each position draws a shaded row of two or three text lines, plus an optional
            ' remarks line. It also adds its quantity and line amount to dummyint1 and dummydbl1.
            For Row = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                Dim bemerkung As String
                Dim pBem As String
                Dim iSort As Int32


                Dim myRabatt1 As Decimal
                Dim myRabatt2 As Decimal
                Dim myRabatt3 As Decimal
                Dim myRabatt4 As Decimal
                Dim myRabatt5 As Decimal
                Dim ges_Rabatt As Decimal

                myRabatt1 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Rabatt1Value"))
                myRabatt2 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Rabatt2Value"))
                myRabatt3 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Rabatt3Value"))
                myRabatt4 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Rabatt4Value"))
                myRabatt5 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Rabatt5Value"))
                ges_Rabatt = myRabatt1 + myRabatt2 + myRabatt3 + myRabatt4 + myRabatt5

                pBem = CStr(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Sortiment"))
                iSort = CType(Val(MyDS.Tables("Auftragspositionen").Rows(Row).Item("AnzahlSortimente")), Int32)
                ' A Farbe longer than 75 characters is cut to 72 characters plus "..." so it stays
                ' at 75. The placeholder "0000" prints as nothing.
                stmpSorteng = MyDS.Tables("Auftragspositionen").Rows(Row).Item("Farbe").ToString.Trim
                If stmpSorteng.Length > 75 Then
                    stmpSorteng = Left(stmpSorteng, 72) & "..."
                End If

                If "0000".Equals(stmpSorteng) Then stmpSorteng = ""
                Dim addLiniexCup As String = ""

                Dim cupFlag As Boolean = False

                'bestell positionen
                addLiniexCup = MyDS.Tables("Auftragspositionen").Rows(Row).Item("Bezeichnung4").ToString.Trim

                ' A Bezeichnung4 made only of ASCII letters marks a cup variant. It gets " - CUP"
                ' appended, the row grows by one line, and the last two characters of Farbe are
                ' dropped. For example, "AB" with Farbe "RED12" prints "AB - CUP" and "RED". Any
                ' other non-empty value, such as "A1", is blanked.
                If addLiniexCup.Length > 0 Then
                    If Text.RegularExpressions.Regex.IsMatch(addLiniexCup, "^[a-zA-Z]+$") Then
                        addLiniexCup = addLiniexCup & " - CUP"
                        cupFlag = True

                        If stmpSorteng.Length > 2 Then
                            stmpSorteng = stmpSorteng.Substring(0, stmpSorteng.Length - 2)
                        End If

                    Else
                        addLiniexCup = ""

                    End If

                End If


                ' recth is how far the row rectangle reaches below the baseline: 19 for a normal
                ' row and 31 when the extra cup line is printed.
                Dim recth As Int32 = 19

                If cupFlag = True Then
                    recth = recth + 12
                End If

                'Rechteck zeichnen
                If Row Mod 2 Then
                    ' In VB a nonzero Mod result counts as True. The 2nd, 4th and later
                    ' even-numbered rows get the gray25 fill and the others gray2, which
                    ' alternates the shading. Each rectangle reaches from 9 above the baseline to
                    ' recth below it, across the full table width.
                    mypage.drawRectangle(tblSP1 - 3,
                                        PosY + 9,
                                        tblSPend,
                                        PosY - recth,
                                        Enumerators.predefinedColor.gray2,
                                        Enumerators.predefinedColor.gray25)
                Else
                    mypage.drawRectangle(tblSP1 - 3,
                                        PosY + 9,
                                        tblSPend,
                                        PosY - recth,
                                        Enumerators.predefinedColor.gray2,
                                        Enumerators.predefinedColor.gray2)
                End If


                Dim dtTable3 As DataTable
                ' GetAuftragspositionenZusatzInfos opens its own database connection on every
                ' call, so this runs once for every position.
                dtTable3 = GetAuftragspositionenZusatzInfos(MyDS.Tables("Auftragspositionen").Rows(Row).Item("AuftragspositionID"))

                ' The position number printed in the first column is 1-based.
                mypage.addText(CStr(Row + 1), tblSP1, PosY, FONTbold, 8)


                LfzAb = System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(Row).Item("LfzAb"))


                ' For AuftragsartID "2" the delivery date is always printed. For other order
                ' types, a date that is not later than the current time is replaced by the text
                ' LangArr(743), so only future dates appear as dates.
                Select Case AuftragsartID
                    Case "2"
                        LfzAB_str = GetGermanDate(System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(Row).Item("LfzAb")))
                    Case Else
                        If Not (LfzAb > Date.Now) Then
                            LfzAB_str = LangArr(743)
                        Else
                            LfzAB_str = GetGermanDate(System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(Row).Item("LfzAb")))
                        End If
                End Select

                mypage.addText(LfzAB_str, tblSP2, PosY, FONT, 8)

                ' Artikelgruppe shares the row's first line with the position number, the delivery
                ' text and Bezeichnung1.
                mypage.addText(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Artikelgruppe").ToString, tblSP3, PosY, FONT, 8)

                Dim stmpbez As String
                stmpbez = MyDS.Tables("Auftragspositionen").Rows(Row).Item("Bezeichnung1").ToString
                ' A Bezeichnung1 over 100 characters is cut to 97 characters plus "...".
                If stmpbez.Length > 100 Then
                    stmpbez = Left(stmpbez, 97) & "..."
                End If

                mypage.addText(stmpbez, tblSP4, PosY, FONT, 8)
                'Zeile runtersetzen
                PosY = PosY - 12

                ' Farbe and the cup text are computed again from the same row for the second line.
                ' The result equals the first pass, and cupFlag keeps the value set there.
                stmpSorteng = MyDS.Tables("Auftragspositionen").Rows(Row).Item("Farbe").ToString.Trim
                If stmpSorteng.Length > 75 Then
                    stmpSorteng = Left(stmpSorteng, 72) & "..."
                End If

                If "0000".Equals(stmpSorteng) Then stmpSorteng = ""


                addLiniexCup = MyDS.Tables("Auftragspositionen").Rows(Row).Item("Bezeichnung4").ToString.Trim
                If addLiniexCup.Length > 0 Then
                    If Text.RegularExpressions.Regex.IsMatch(addLiniexCup, "^[a-zA-Z]+$") Then
                        addLiniexCup = addLiniexCup & " - CUP"
                        cupFlag = True

                        If stmpSorteng.Length > 2 Then
                            stmpSorteng = stmpSorteng.Substring(0, stmpSorteng.Length - 2)
                        End If
                    Else
                        addLiniexCup = ""
                    End If
                End If

                ' Second line: Farbe goes under the description and the cup text one line lower.
                ' An empty cup text leaves that lower line blank.
                mypage.addText(stmpSorteng, tblSP4, PosY, FONT, 8)
                mypage.addText(addLiniexCup, tblSP4, PosY - 12, FONT, 8)

                ' ginsgesamt is the position's total quantity over the size columns ME01 to ME10.
                ' Each size prints only when it is above zero, so empty sizes leave their cells
                ' blank, but the total is always printed.
                Dim ginsgesamt As Int32 = 0
                Dim strgr As String
                Dim intme As Int32


                strgr = MyDS.Tables("Auftragspositionen").Rows(Row).Item("GR01").ToString.Trim
                ' CType to Int32 throws on a DBNull quantity, which ends the whole report without
                ' a file.
                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME01"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP5 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)


                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME02"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP6 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME03"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP7 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME04"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP8 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME05"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP9 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME06"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP10 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME07"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP11 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME08"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP12 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME09"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP13 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                intme = CType(MyDS.Tables("Auftragspositionen").Rows(Row).Item("ME10"), Int32)
                ginsgesamt = ginsgesamt + intme
                If intme > 0 Then mypage.addText(CStr(intme), tblSP14 + 2, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                mypage.addText(CStr(ginsgesamt), tblSP15, PosY, Enumerators.predefinedFont.HELVETICA, 8)

                'codieren
                Dim ausgabestring As String
                Dim detailout As String
                Dim outstring As String
                Dim codeme As String
                Dim dummy1 As Decimal
                Dim dummy2 As Decimal
                Dim totalpriceeach As Decimal

                ' The unit price shown is EKPreis. It is right-aligned in a box 100 wide starting
                ' at x 435, so it ends at 535, where the last column begins.
                dummy1 = System.Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(Row).Item("EKPreis"))
                ausgabestring = dummy1.ToString("#,##0.00")
                mypage.addParagraph(ausgabestring, 435, PosY, FONT, 8, 100, 0, csRIGHT, BLACK)

                ' The line amount is EKPreis times the total quantity. For example, 12.50 with
                ' sizes 3 and 5 gives 8 pieces and 100.00. It is right-aligned in a box 80 wide
                ' from x 495, ending at 575 inside the last column.
                totalpriceeach = dummy1 * ginsgesamt
                outstring = totalpriceeach.ToString("#,##0.00")
                mypage.addParagraph(outstring, tblSP16 - 5, PosY, FONT, 8, 80, 0, csRIGHT, BLACK)

                ' Order totals used by the totals box, the footer, and as the 100 percent base of
                ' the summary sections.
                dummyint1 = dummyint1 + ginsgesamt

                dummydbl1 = dummydbl1 + totalpriceeach


                ' After a cup row the next position starts 24 points lower, so its extra line is
                ' not overwritten; otherwise the step is 12.
                If cupFlag = True Then
                    PosY = PosY - 24
                Else
                    PosY = PosY - 12
                End If

                'Bemerkungen zur Position
                If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Positionsbemerkung")))) > 0 Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Kundenartikel")))) > 0 Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Artikelbemerkung")))) > 0 Then
                    ' The remarks line puts the customer article and the article remark first,
                    ' each behind its label LangArr(150) or LangArr(148) and followed by three
                    ' spaces. The position remark is appended last, and the line prints in gray
                    ' bold one step below the row.
                    bemerkung = String.Empty

                    If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Kundenartikel")))) > 0 Then
                        bemerkung = bemerkung & LangArr(150) & ": " & Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Kundenartikel"))) & "   "
                    End If

                    If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Artikelbemerkung")))) > 0 Then
                        bemerkung = bemerkung & LangArr(148) & ": " & Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(Row).Item("Artikelbemerkung"))) & "   "
                    End If

                    bemerkung = bemerkung + MyDS.Tables("Auftragspositionen").Rows(Row).Item("Positionsbemerkung")

                    mypage.addText(bemerkung, tblSP2, PosY, Enumerators.predefinedFont.HELVETICAbold, 8, Enumerators.predefinedColor.gray)
                    PosY = PosY - 12
                End If

                'ueberpruefen, ob seitenumbruch notwendig ist
                If (PosY < PDF_Seitenumbruch) Then
                    ' When the row cursor falls below 190, the current frame is closed: two side
                    ' lines from ZeilenHohe down to 55 and a bottom line at 55. A new page then
                    ' starts with the short table header at 800, rows from 750, and side lines
                    ' from 768. The check runs after a row is drawn, so the last row on a page
                    ' lies partly below 190.
                    ZeilenHoheNEU = 55
                    'rechteck unterbruch abschliessen
                    mypage.drawLine(tblSP1 - 3, ZeilenHohe, tblSP1 - 3, ZeilenHoheNEU)
                    mypage.drawLine(tblSPend, ZeilenHohe, tblSPend, ZeilenHoheNEU)
                    mypage.drawLine(tblSP1 - 3, ZeilenHoheNEU, tblSPend, ZeilenHoheNEU)

                    'neue Seite
                    mypage = mydoc.addPage(iPageHeight, iPageWidth)
                    CreateTableHeader(MyDS, mypage, False)

                    PosY = 750 'Startposition y

                    ZeilenHohe = PosY + 18

                End If

            Next

            'rechteck unterbruch abschliessen
            ZeilenHoheNEU = 180
            ' After the last row, the frame on the current page is closed at y 180, just above the
            ' totals box.
            mypage.drawLine(tblSP1 - 3, ZeilenHohe, tblSP1 - 3, ZeilenHoheNEU)
            mypage.drawLine(tblSPend, ZeilenHohe, tblSPend, ZeilenHoheNEU)
            mypage.drawLine(tblSP1 - 3, ZeilenHoheNEU, tblSPend, ZeilenHoheNEU)

            'Ab hier die Übersicht über die Artiel mit den Totalen (Startposition Total Qty)
            PosY = 140
            ' The totals box reaches from 10 above to 23 below the heading baseline at 140. It
            ' holds a heading row and a value row 14 points lower.
            Dim PosY_Ueber1 As Int32 = PosY + 10
            Dim PosY_Unter1 As Int32 = PosY - 23

            Dim PosXt1 As Int32 = 30
            Dim PosXt2 As Int32 = 225
            Dim PosXt3 As Int32 = 260
            Dim PosXt4 As Int32 = 345
            Dim PosXt5 As Int32 = 390
            Dim PosXt6 As Int32 = 425

            Dim bshowrabatt As Boolean = False

            ' The order discount percent comes from Auftraege.Rabatt. Its column in the totals box
            ' only appears when the value is above zero.
            Dim rab6 As Decimal = System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0)("Rabatt"))
            Dim dezent As Decimal = 0
            Dim endbetrag As Decimal = 0
            Dim dbl As Decimal = 0

            If rab6 > 0 Then
                bshowrabatt = True
            End If


            mypage.drawRectangle(tblSP1 - 3,
                    PosY_Ueber1,
                     tblSPend,
                    PosY_Unter1,
                                        Enumerators.predefinedColor.black,
                                        Enumerators.predefinedColor.gray2,
                                        1,
                                        Enumerators.predefinedLineStyle.solid)

            mypage.addText(" ", PosXt1, PosY, FONTbold, 9)
            ' Headings of the totals box. The quantity, gross and final columns are always
            ' present; discount and VAT appear only when their conditions hold.
            mypage.addParagraph(LangArr(745), PosXt2, PosY, FONTbold, 9, 80, 0, csRIGHT, BLACK)
            mypage.addParagraph(LangArr(465), PosXt3, PosY, FONTbold, 9, 110, 0, csRIGHT, BLACK)

            If bshowrabatt = True Then
                mypage.addParagraph(LangArr(473), PosXt4, PosY, FONTbold, 9, 110, 0, csRIGHT, BLACK)
            End If
            If mwst > 0 Then
                mypage.addParagraph(LangArr(460), PosXt5, PosY, FONTbold, 9, 110, 0, csRIGHT, BLACK)
            End If
            mypage.addParagraph(LangArr(461).ToString.Trim, PosXt6, PosY, FONTbold, 9, 145, 0, csRIGHT, BLACK)
            PosY = PosY - 14
            mypage.addText(LangArr(422), PosXt1, PosY, FONTbold, 9)
            mypage.addParagraph(dummyint1.ToString, PosXt2, PosY, FONT, 9, 80, 0, csRIGHT, BLACK)
            mypage.addParagraph(dummydbl1.ToString("#,##0.00") & " " & EinheitWaehrung, PosXt3, PosY, FONT, 9, 110, 0, csRIGHT, BLACK)

            If bshowrabatt = True Then
                ' The discount amount is a percentage of the gross line sum. For example, 1,000.00
                ' with Rabatt 5 gives 50.00 and a net of 950.00. Because RausVKPreis is 0, the
                ' final amount is also 950.00. Without a discount, dbl stays 0 and the net equals
                ' the gross.
                dbl = dummydbl1 * (rab6 / 100)
                mypage.addParagraph(dbl.ToString("#,##0.00") & " " & EinheitWaehrung, PosXt4, PosY, FONT, 9, 110, 0, csRIGHT, BLACK)
            End If

            dezent = dummydbl1 - dbl

            If mwst > 0 Then
                ' VAT would be the net amount times mwst percent. With mwst at 0 this branch does
                ' not run.
                mypage.addParagraph(((dezent * mwst) / 100).ToString("#,##0.00") & " " & EinheitWaehrung, PosXt5, PosY, FONT, 9, 110, 0, csRIGHT, BLACK)
            End If
            endbetrag = dezent + RausVKPreis
            mypage.addParagraph(endbetrag.ToString("#,##0.00") & " " & EinheitWaehrung, PosXt6, PosY, FONT, 9, 150, 0, csRIGHT, BLACK)


            If System.Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0)("Rabatt")) > 0 Then
            End If

            ' The footer goes on the page that holds the totals box and gets the total quantity
            ' and the final amount.
            CreateFooter(MyDS, mypage, dummyint1, endbetrag)

            'jetzt Bestätigungspositionen
            'hier sind Positionen drin, die mit bestätigung übernommen werden
            'können. Je nach dem welche klassen dazugehören, subsummen berechnen
            'und vergleichen


            Dim YY As Int32 = 785
            ' YY is the running baseline of the summary sections and Yhg their line step of 14
            ' points. Both are set back to these values before the second section.
            Dim Yhg As Int32 = 14

            Dim UeFehler As Decimal

            ' First summary section, drawn only when DruckArt is "2" or "3". On a new page,
            ' positions are grouped by delivery date, then by AuftragspositionText01, 03 and 05.
            ' Each Text05 value prints a line with its quantity and value, and each Text03 group
            ' ends with a subtotal.
            If ionlyclspage = True Then

                ' UeFehler is the total of line amounts. The second section uses it as the base
                ' for each run's share.
                UeFehler = dummydbl1

                mypage = mydoc.addPage(iPageHeight, iPageWidth)


                ' Title bar from 785 down to 754, with LangArr(1563) centred across the full page
                ' width.
                mypage.drawRectangle(tblSP1 - 3,
                     YY,
                     tblSPend,
                     YY - 31,
                             Enumerators.predefinedColor.black,
                             Enumerators.predefinedColor.gray2,
                             1,
                             Enumerators.predefinedLineStyle.solid)

                YY = YY - 20
                mypage.addParagraph(LangArr(1563).ToString, 0, YY, Enumerators.predefinedFont.HELVETICAbold, 10, 595, 0, Enumerators.predefinedAlignment.FlatCenter)

                ' Font size for the section's text lines, passed to addText as an Object.
                Dim irowspace As Object = 10


                YY = YY - 40

                Dim PosX As Int32 = PDF_Text_Links_Text
                Dim dl As Int32 = 445
                Dim dm As Int32 = 545

                Dim iFound As Integer = 1
                Dim sAPText01 As String = "-"
                Dim sAPText03 As String = "-"
                Dim sAPText05 As String = "-"
                Dim sAPText01zus As String = "-"
                Dim Bemerkung_Kopf As String = "Artikel"
                Dim FirstRun As Boolean = True
                Dim isPrintedAPText01 As Boolean = False
                Dim isPrintedDate As Boolean = True

                Dim holdmyds As DataTable

                Dim indexa As Integer

                ' The section works on a copy, so it can truncate the delivery dates without
                ' changing the dataset the caller passed in.
                holdmyds = MyDS.Tables("Auftragspositionen").Clone

                For Each myrow In MyDS.Tables("Auftragspositionen").Rows
                    holdmyds.ImportRow(myrow)
                Next

                For indexa = 0 To holdmyds.Rows.Count - 1
                    ' Each delivery date is cut to midnight by building "day.month.year 00:00:00"
                    ' and parsing it with Convert.ToDateTime. Positions delivering on the same day
                    ' then compare equal, whatever their time of day. The parse uses the current
                    ' culture, which must read the day first for this string.
                    Dim lliefDate As Date = CDate(holdmyds.Rows(indexa).Item("LfzAb"))
                    Dim sliefDate As String = lliefDate.Day & "." & lliefDate.Month & "." & lliefDate.Year & " 00:00:00"

                    holdmyds.Rows(indexa).Item("LfzAb") = Convert.ToDateTime(sliefDate)

                Next


                ' mydt is the copy sorted by date and then by the three text fields, so the rows
                ' selected from it for each date come out in that order.
                Dim mvDV1 As New DataView(holdmyds)
                mvDV1.Sort = "LfzAb ASC, AuftragspositionText01 ASC, AuftragspositionText03 ASC, AuftragspositionText05 ASC"
                Dim mydt As DataTable = mvDV1.ToTable

                ' The distinct dates keep the order in which they first occur among the positions;
                ' they are not sorted. Each one becomes a numbered block.
                Dim dtLTermine As DataTable = holdmyds.DefaultView.ToTable(True, "LfzAb")


                'Master count
                Dim rowmasternum As String = " "
                Dim rowmasternum2 As Int32 = 1

                'alimwo-Textparameber limwoText
                Dim alimwoText01 As String = ""
                Dim alimwoText03 As String = ""
                Dim alimwoText05 As String = ""
                'neu
                Dim r_cols As DataRow()
                Dim r_cols_AP As DataRow()
                Dim r_cols_Daten As DataRow()
                Dim d As DataRow

                'DataTables
                Dim dt_tmp1 As DataTable
                Dim dt_tmp_AP As DataTable
                Dim dt_tmp_Daten As DataTable

                ' Free space is checked once per date block. A new page continues at 790 without
                ' repeating the title bar.
                For Each myrow In dtLTermine.Rows

                    'Check on New Page if not enough space on the page:
                    If (YY < PDF_Seitenumbruch) Then

                        mypage = mydoc.addPage(iPageHeight, iPageWidth)
                        YY = 790

                    End If

                    ' The block heading is the running number, the text LangArr(449), and the date
                    ' in parentheses as the DataRow value converts to a string.
                    rowmasternum = CStr(iFound) & ". " & LangArr(449) & " " & "( " & myrow("LfzAb") & " )"
                    mypage.addText(rowmasternum, PosX, YY, FONTbold, irowspace)

                    YY = YY - 12


                    'filtern jetzt nach dem Datum in classy diff alimwo und limwo- PRODUKTE
                    r_cols = mydt.Select("LfzAb = '" & myrow("LfzAb") & "' ")

                    ' The rows of this date are copied into dtx, which has the positions' schema,
                    ' so they can be regrouped with DefaultView.ToTable and Select.
                    Dim dtx As DataTable = MyDS.Tables("Auftragspositionen").Clone

                    For Each d In r_cols
                        dtx.ImportRow(d)
                    Next d

                    'filter AuftragspositionText01 
                    Dim dtQRT As DataTable = dtx.DefaultView.ToTable(True, "AuftragspositionText01")

                    ' These are the distinct Text01 values within the date. dtx was filled from
                    ' the sorted view, so they come out in ascending order.
                    For Each myrow_AP As DataRow In dtQRT.Rows
                        alimwoText01 = myrow_AP.Item("AuftragspositionText01")

                        ' Group values are put between single quotes in the filter, with each
                        ' apostrophe doubled so that Select reads it as part of the value.
                        r_cols_AP = dtx.Select("AuftragspositionText01 = '" & myrow_AP.Item("AuftragspositionText01").ToString.Replace("'", "''") & "' ")

                        'tmp table für print limwo at position 2
                        dt_tmp_AP = MyDS.Tables("Auftragspositionen").Clone

                        For Each d In r_cols_AP
                            dt_tmp_AP.ImportRow(d)
                        Next d


                        ' Distinct Text03 values within this Text01 group. Each gets its own set
                        ' of Text05 lines and a subtotal.
                        Dim dtQRT_AP As DataTable = dt_tmp_AP.DefaultView.ToTable(True, "AuftragspositionText03")

                        For Each myrow_Daten As DataRow In dtQRT_AP.Rows
                            alimwoText03 = myrow_Daten.Item("AuftragspositionText03")

                            r_cols_Daten = dt_tmp_AP.Select("AuftragspositionText03 = '" & myrow_Daten.Item("AuftragspositionText03").ToString.Replace("'", "''") & "' ")

                            'tmp table für print limwo at position 4
                            dt_tmp_Daten = MyDS.Tables("Auftragspositionen").Clone

                            For Each d In r_cols_Daten
                                dt_tmp_Daten.ImportRow(d)
                            Next d

                            ' Distinct Text05 values within the Text03 group; each one prints one
                            ' line.
                            Dim dtQRT_Daten As DataTable = dt_tmp_Daten.DefaultView.ToTable(True, "AuftragspositionText05")


                            Dim itmpSumMeng As Integer
                            Dim ztmp_summ As Decimal
                            Dim ztmp_summT As Decimal

                            Dim ze_summturatme As Decimal = 0
                            Dim ze_summturatmeVK As Decimal = 0
                            Dim ze_summturatmeEK As Decimal = 0
                            Dim r_cols_SerieC As DataRow()
                            Dim dt_tmp_SerieC As DataTable

                            ' For each Text05 value, the matching rows are summed: TotalCount
                            ' gives the quantity and TotalEKWert the printed amount. The line
                            ' reads "Text01 >  Text03  > Text05". The quantity is right-aligned to
                            ' x 470 and the amount to 570, that is PosX 25 plus box widths of 445
                            ' and 545.
                            For Each myrow_Datenb As DataRow In dtQRT_Daten.Rows

                                r_cols_SerieC = dt_tmp_Daten.Select("AuftragspositionText05 = '" & myrow_Datenb.Item("AuftragspositionText05").ToString.Replace("'", "''") & "' ")

                                'tmp table für print limwo at position 4
                                dt_tmp_SerieC = MyDS.Tables("Auftragspositionen").Clone

                                For Each d In r_cols_SerieC
                                    dt_tmp_SerieC.ImportRow(d)
                                Next d

                                itmpSumMeng = 0
                                ztmp_summ = 0
                                ztmp_summT = 0
                                'neu summe mengen und zwischensysmmen art
                                For Each myrow_Datencc As DataRow In dt_tmp_SerieC.Rows
                                    ' Each addition converts the field value implicitly, so a
                                    ' DBNull in TotalCount, TotalEKWert or TotalVKWert throws and
                                    ' ends the report.
                                    itmpSumMeng += myrow_Datencc.Item("TotalCount")
                                    ztmp_summ += myrow_Datencc.Item("TotalEKWert")
                                    ztmp_summT += myrow_Datencc.Item("TotalVKWert")
                                Next myrow_Datencc


                                rowmasternum = alimwoText01 & " >  " & alimwoText03 & "  > " & myrow_Datenb.Item("AuftragspositionText05")
                                mypage.addText(rowmasternum, PosX, YY, FONT, irowspace)

                                rowmasternum = itmpSumMeng.ToString
                                mypage.addParagraph(rowmasternum, PosX, YY, FONT, 10, dl, 0, csRIGHT)

                                rowmasternum = ztmp_summ.ToString("#,##0.00")
                                mypage.addParagraph(rowmasternum, PosX, YY, FONT, 10, dm, 0, csRIGHT)

                                YY = YY - 12


                                ' Subtotal accumulators: ze_summturatme adds up pieces, and
                                ' ze_summturatmeVK adds up the TotalEKWert sums, which is the
                                ' amount shown in the subtotal. ze_summturatmeEK adds up the
                                ' TotalVKWert sums.
                                ze_summturatme = ze_summturatme + itmpSumMeng
                                ze_summturatmeVK = ze_summturatmeVK + ztmp_summ
                                ze_summturatmeEK = ze_summturatmeEK + ztmp_summT

                            Next myrow_Datenb


                            ' Subtotal: a short rule from x 445 to the table edge 10 points below
                            ' the last line. The bold sums follow 9 points lower, then a gap of 28
                            ' points before the next Text03 group.
                            YY = YY - (Yhg - 4)

                            mypage.drawLine(PosX + 420, YY, tblSPend, YY)

                            YY = YY - (Yhg - 5)

                            rowmasternum = ze_summturatme.ToString
                            mypage.addParagraph(rowmasternum, PosX, YY, FONTbold, 10, dl, 0, csRIGHT)
                            rowmasternum = ze_summturatmeVK.ToString("#,##0.00")
                            mypage.addParagraph(rowmasternum, PosX, YY, FONTbold, 10, dm, 0, csRIGHT)

                            YY = YY - Yhg
                            YY = YY - Yhg

                        Next myrow_Daten

                    Next myrow_AP

                    ' iFound numbers the date blocks from 1 in the order they are drawn.
                    iFound = iFound + 1

                Next myrow


                ZeilenHoheNEU = 90

            End If

            YY = 785
            Yhg = 14


            ' Second summary section, also only for DruckArt "2" or "3". On a new page, positions
            ' are grouped by AuftragspositionText01. Within each group, runs of equal Text05 in
            ' sorted order become one line with the summed sizes ME01 to ME10 and TotalEKWert, and
            ' each group ends with a bold total.
            If ionlyclspage = True Then

                UeFehler = dummydbl1

                mypage = mydoc.addPage(iPageHeight, iPageWidth)


                mypage.drawRectangle(tblSP1 - 3,
                    YY,
                     tblSPend,
                    YY - 31,
                                        Enumerators.predefinedColor.black,
                                        Enumerators.predefinedColor.gray2,
                                        1,
                                        Enumerators.predefinedLineStyle.solid)
                YY = YY - 20
                mypage.addParagraph(LangArr(1563).ToString, 0, YY, Enumerators.predefinedFont.HELVETICAbold, 10, 595, 0, Enumerators.predefinedAlignment.FlatCenter)
                YY = YY - 40

                Dim Untote As Object = 10

                Dim PosX As Int32 = PDF_Text_Links_Text
                Dim d1 As Int32 = 445
                Dim d2 As Int32 = 545

                Dim iFound As Integer = 1

                Dim sAPText01 As String = "-"
                Dim sAPText03 As String = "-"
                Dim sAPText05 As String = "-"
                Dim sAPText01zus As String = "-"

                Dim Bemerkung_Kopf As String = "Artikel"

                Dim FirstRun As Boolean = True
                Dim isPrintedAPText01 As Boolean = False
                Dim isPrintedDate As Boolean = True

                ' The dates are cut to midnight as in the first section, although this section
                ' groups by the text fields only.
                Dim dt_tmp_main As DataTable = MyDS.Tables("Auftragspositionen").Clone

                For Each myrow In MyDS.Tables("Auftragspositionen").Rows
                    dt_tmp_main.ImportRow(myrow)
                Next

                Dim x As Integer
                For x = 0 To dt_tmp_main.Rows.Count - 1

                    Dim lliefDate As Date = CDate(dt_tmp_main.Rows(x).Item("LfzAb"))
                    Dim sliefDate As String = lliefDate.Day & "." & lliefDate.Month & "." & lliefDate.Year & " 00:00:00"

                    dt_tmp_main.Rows(x).Item("LfzAb") = Convert.ToDateTime(sliefDate)

                Next


                ' Distinct Text01 values in the order they first occur among the positions; each
                ' becomes one group.
                Dim dtLTermine As DataTable = dt_tmp_main.DefaultView.ToTable(True, "AuftragspositionText01")


                'Master count
                Dim rowmasternum As String = " "
                Dim rowmasternum2 As Int32 = 1

                Dim cols1 As DataRow()
                Dim d2_tmp As DataRow

                Dim dt2_tmp As DataTable

                For Each myrow In dtLTermine.Rows

                    'Check on New Page if not enough space on the page:
                    If (YY < PDF_Seitenumbruch) Then

                        ' A new page continues at 490 without repeating the title bar.
                        mypage = mydoc.addPage(iPageHeight, iPageWidth)
                        YY = 490

                    End If

                    ' The group heading prints in bold. Its column headings LangArr(1564) and
                    ' LangArr(1565) with the currency are right-aligned to 470 and 570, and a rule
                    ' across to the table edge follows.
                    rowmasternum = myrow("AuftragspositionText01")


                    mypage.addText(rowmasternum, PosX, YY, FONTbold, Untote)


                    'jetzt Kopfüberschrift
                    rowmasternum = LangArr(1564).ToString
                    mypage.addParagraph(rowmasternum, PosX, YY, FONTbold, 10, d1, 0, csRIGHT)

                    rowmasternum = LangArr(1565).ToString & " " & "(" & EinheitWaehrung & ") "
                    mypage.addParagraph(rowmasternum, PosX, YY, FONTbold, 10, d2, 0, csRIGHT)

                    YY = YY - (Yhg - 5)

                    'jetzt Linie
                    mypage.drawLine(PosX, YY, tblSPend, YY)

                    YY = YY - (Yhg + 10)


                    rowmasternum2 = rowmasternum2 + 1

                    ' cols1 holds every position with this Text01. They are copied into dt2_tmp
                    ' and sorted by Text01, 03 and 05 into mydt2, so equal Text05 values under one
                    ' Text03 sit next to each other.
                    cols1 = dt_tmp_main.Select("AuftragspositionText01 = '" & myrow.Item("AuftragspositionText01").ToString.Replace("'", "''") & "' ")

                    'tmp table für print limwo at position 2
                    dt2_tmp = MyDS.Tables("Auftragspositionen").Clone

                    For Each d2_tmp In cols1
                        dt2_tmp.ImportRow(d2_tmp)
                    Next d2_tmp

                    Dim mvDV2 As New DataView(dt2_tmp)
                    mvDV2.Sort = "AuftragspositionText01 ASC, AuftragspositionText03 ASC, AuftragspositionText05 ASC"
                    Dim mydt2 As DataTable = mvDV2.ToTable

                    'filter AuftragspositionText01
                    Dim varDataname2() As String = {"AuftragspositionText01"}

                    Dim nrDV As DataView = mydt2.DefaultView
                    ' Every row of mydt2 has the same Text01, so this distinct table has a single
                    ' row and the loop below runs once per group.
                    Dim mydt2_tmp As DataTable = nrDV.ToTable(True, varDataname2)


                    ' Variromnum5 and Variromnum6 collect the group's quantity and amount for the
                    ' bold group line after the loop; they are reset for each Text01.
                    Dim Variromnum1 As Int32 = 1
                    Dim Variromnum5 As Int32 = 0
                    Dim Variromnum6 As Decimal = 0
                    Dim Variromnum7 As Decimal = 0

                    For Each myrow_sub As DataRow In mydt2_tmp.Rows

                        'filtern, um subtotal zusammen zurechenen
                        Dim rsum1() As DataRow = mydt2.Select("AuftragspositionText01 = '" & myrow_sub.Item("AuftragspositionText01").ToString.Replace("'", "''") & "' ")


                        'tmp table für print limwo at position 
                        Dim dt4_tmp As DataTable = MyDS.Tables("Auftragspositionen").Clone

                        For Each d2_tmp In rsum1
                            dt4_tmp.ImportRow(d2_tmp)
                        Next d2_tmp

                        Dim rsum2() As DataRow = dt4_tmp.Select("AuftragspositionText03 = '" & dt4_tmp.Rows(0).Item("AuftragspositionText03").ToString.Replace("'", "''") & "' ")


                        'tmp table für print limwo at position 
                        Dim dt5_tmp As DataTable = MyDS.Tables("Auftragspositionen").Clone

                        For Each d2_tmp In rsum2
                            dt5_tmp.ImportRow(d2_tmp)
                        Next d2_tmp


                        'jetzt ausrechnen

                        Dim ALIMWO2 As String = "-"

                        Dim summemenge As Integer = 0
                        Dim summeme As Integer = 0
                        Dim summe2 As Decimal = 0
                        Dim VKpreisgesamt As Decimal = 0
                        Dim VKsumme As Integer = 0
                        Dim VKpreisManuelgesamt As Decimal = 0
                        Dim VKsumme2 As Decimal = 0
                        Dim summezaehler As Integer = 0

                        Dim y As Int32

                        ' Run detection: ALIMWO2 starts as "-". When a row's Text05 differs from
                        ' it, the finished run is printed if it has rows, ALIMWO2 takes the new
                        ' value, and y steps back so the same row is read again into the new run.
                        ' For example, with Text05 values A, A, B: row 0 starts run A and is
                        ' reread, rows 0 and 1 are summed, row 2 prints the A line and starts B,
                        ' and the B line is printed after the loop.
                        For y = 0 To dt4_tmp.Rows.Count - 1

                            ' String.Equals with an Object argument matches only when the field
                            ' holds a string with the same value.
                            If ALIMWO2.Equals(dt4_tmp.Rows(y).Item("AuftragspositionText05")) Then

                                summeme = summeme + dt4_tmp.Rows(y).Item("ME01")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME02")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME03")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME04")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME05")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME06")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME07")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME08")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME09")
                                summeme = summeme + dt4_tmp.Rows(y).Item("ME10")

                                summe2 = summe2 + dt4_tmp.Rows(y).Item("TotalEKWert")

                                summemenge = summemenge + 1
                                summezaehler = summezaehler + 1
                            Else
                                ' summezaehler is never reset. It only keeps the first change,
                                ' before any row has been summed, from printing an empty line.
                                If summezaehler > 0 Then
                                    ' The line label comes from the previous row, which is the
                                    ' last row of the finished run.
                                    rowmasternum = dt4_tmp.Rows(y - 1).Item("AuftragspositionText01") & " " & dt4_tmp.Rows(y - 1).Item("AuftragspositionText03") & " " & dt4_tmp.Rows(y - 1).Item("AuftragspositionText05")
                                    mypage.addText(rowmasternum, PosX, YY, FONT, Untote)

                                    rowmasternum = summeme
                                    mypage.addParagraph(rowmasternum, PosX, YY, FONT, 10, d1, 0, csRIGHT)

                                    rowmasternum = summe2.ToString("#,##0.00")
                                    mypage.addParagraph(rowmasternum, PosX, YY, FONT, 10, d2, 0, csRIGHT)

                                    'Haendisch
                                    If UeFehler <> 0 Then VKpreisgesamt = (summe2 / UeFehler) * 100

                                    ' VKpreisgesamt, computed just above, is the run's share of
                                    ' UeFehler in percent; for example, 300.00 of 1,200.00 gives
                                    ' 25. VKpreisManuelgesamt collects the run amounts and VKsumme
                                    ' the run quantities for the bold subtotal after the loop.
                                    VKpreisManuelgesamt = VKpreisManuelgesamt + summe2
                                    VKsumme = VKsumme + summeme

                                    VKsumme2 = VKsumme2 + VKpreisgesamt

                                    'Zuruecksetzen
                                    summeme = 0
                                    summe2 = 0
                                    VKpreisgesamt = 0
                                    summemenge = 0

                                    YY = YY - Yhg

                                End If

                                ALIMWO2 = dt4_tmp.Rows(y).Item("AuftragspositionText05")
                                y = y - 1
                            End If

                        Next y

                        ' After the loop y equals the row count, so Rows(y - 1) is the last row.
                        ' This prints the final run, which the loop never closes itself. The group
                        ' always has at least one row, because its Text01 value was taken from an
                        ' existing position.
                        rowmasternum = dt4_tmp.Rows(y - 1).Item("AuftragspositionText01") & " " & dt4_tmp.Rows(y - 1).Item("AuftragspositionText03") & " " & dt4_tmp.Rows(y - 1).Item("AuftragspositionText05")
                        mypage.addText(rowmasternum, PosX, YY, FONT, Untote)

                        rowmasternum = summeme
                        mypage.addParagraph(rowmasternum, PosX, YY, FONT, 10, d1, 0, csRIGHT)

                        rowmasternum = summe2.ToString("#,##0.00")
                        mypage.addParagraph(rowmasternum, PosX, YY, FONT, 10, d2, 0, csRIGHT)

                        'Haendisch
                        If UeFehler <> 0 Then VKpreisgesamt = (summe2 / UeFehler) * 100

                        VKpreisManuelgesamt = VKpreisManuelgesamt + summe2
                        VKsumme = VKsumme + summeme

                        VKsumme2 = VKsumme2 + VKpreisgesamt

                        'Zuruecksetzen
                        summeme = 0
                        summe2 = 0
                        VKpreisgesamt = 0

                        ' Subtotal rule from x 425 to the table edge, then the group's quantity
                        ' and amount in bold, followed by 28 points of space.
                        YY = YY - (Yhg - 5)

                        mypage.drawLine(PosX + 400, YY, tblSPend, YY)

                        YY = YY - (Yhg - 5)
                        rowmasternum = VKsumme.ToString
                        mypage.addParagraph(rowmasternum, PosX, YY, FONTbold, 10, d1, 0, csRIGHT)

                        rowmasternum = VKpreisManuelgesamt.ToString("#,##0.00")
                        mypage.addParagraph(rowmasternum, PosX, YY, FONTbold, 10, d2, 0, csRIGHT)


                        YY = YY - Yhg
                        YY = YY - Yhg

                        Variromnum5 = Variromnum5 + VKsumme
                        Variromnum6 = Variromnum6 + VKpreisManuelgesamt
                        Variromnum7 = Variromnum7 + VKsumme2

                        VKpreisManuelgesamt = 0
                        VKsumme = 0
                        VKsumme2 = 0

                    Next myrow_sub


                    ' Space check before the group total, so the rule and its sums start on one
                    ' page.
                    If (YY < PDF_Seitenumbruch) Then

                        mypage = mydoc.addPage(iPageHeight, iPageWidth)
                        YY = 790

                    End If


                    ' Group total: a rule, then Variromnum5 and Variromnum6 in bold, then 42
                    ' points of space before the next Text01 group.
                    mypage.drawLine(PosX + 400, YY, tblSPend, YY)

                    YY = YY - (Yhg - 5)
                    rowmasternum = Variromnum5
                    mypage.addParagraph(rowmasternum, PosX, YY, FONTbold, 10, d1, 0, csRIGHT)

                    rowmasternum = Variromnum6.ToString("#,##0.00")
                    mypage.addParagraph(rowmasternum, PosX, YY, FONTbold, 10, d2, 0, csRIGHT)


                    YY = YY - Yhg
                    YY = YY - Yhg
                    YY = YY - Yhg

                    Variromnum5 = 0
                    Variromnum6 = 0
                    Variromnum7 = 0

                Next myrow

                ZeilenHoheNEU = 90

            End If

            'neue listung code , wo sonderrang seitenumnummer definiert

            Dim RausVKPreise1 As Decimal
            ' Third summary section, again only for DruckArt "2" or "3". Positions are grouped by
            ' Text01 and then by runs of equal Text03. Each run prints its quantity, its amount
            ' and its percent share of the order total, and an overall total row closes the
            ' section. While YY is at least 190 it continues on the second section's page;
            ' otherwise it opens a new page with its own title bar.
            If ionlyclspage = True Then

                RausVKPreise1 = dummydbl1

                'Master count
                Dim Untote1 As Object = 10

                Dim PosXx As Int32 = PDF_Text_Links_Text

                ' Right edges of the three number columns are 375, 475 and 575, since each box
                ' starts at PosXx 25.
                Dim d11x As Int32 = 350
                Dim d22x As Int32 = 450
                Dim d33x As Int32 = 550
                'anzahl stücke total qty
                Dim myifoundx As Integer = 1
                Dim sAPText01x As String = "-"
                Dim sAPText03x As String = "-"
                Dim sAPText05x As String = "-"
                Dim sAPText01zusx As String = "-"

                Dim Bemerkung_Kopfx As String = "Artikel"

                Dim FirstRunx As Boolean = True
                Dim isPrintedAPText01x As Boolean = False
                Dim isPrintedDatex As Boolean = True


                'call ausgabe part in new page if not enought space on page header

                If YY < PDF_Seitenumbruch Then
                    mypage = mydoc.addPage(iPageHeight, iPageWidth)
                    'Eventuell seitenheader


                    mypage.drawRectangle(tblSP1 - 3,
                                        550,
                                         tblSPend,
                                        520,
                                        Enumerators.predefinedColor.black,
                                        Enumerators.predefinedColor.gray2,
                                        1,
                                        Enumerators.predefinedLineStyle.solid)

                    ' Title bar from 550 to 520 on the new page, with the list starting at 490.
                    mypage.addParagraph(LangArr(1563).ToString, 0, 530, Enumerators.predefinedFont.HELVETICAbold, 10, 595, 0, Enumerators.predefinedAlignment.FlatCenter)
                    YY = 490


                End If

                Dim cols_L1 As DataRow()
                Dim d2_L1 As DataRow

                Dim dt2_L1 As DataTable

                'holding large table

                Dim dtOrderText3 As DataTable = MyDS.Tables("Auftragspositionen").Clone

                For Each myrow In MyDS.Tables("Auftragspositionen").Rows
                    dtOrderText3.ImportRow(myrow)
                Next

                'sorty for order text 1 and 3
                Dim mvDV1x As New DataView(dtOrderText3)
                mvDV1x.Sort = "AuftragspositionText01 ASC, AuftragspositionText03 ASC, AuftragspositionText05 ASC"
                Dim mydt As DataTable = mvDV1x.ToTable

                'table for order text 1
                Dim dtQRT As DataTable = dtOrderText3.DefaultView.ToTable(True, "AuftragspositionText01")

                'Master count
                Dim rowmasternumx As String = " "
                Dim rowmasternum2x As Int32 = 0
                Dim RausVKPreise2 As Decimal = 0
                Dim RausVKPreise3 As Decimal = 0

                'for each auftrags positionen text 01
                For Each myrow In dtQRT.Rows

                    rowmasternumx = myrow.Item("AuftragspositionText01")

                    ' The positions of this Text01 are copied and sorted by the three text fields
                    ' into mydt2, so equal Text03 values are adjacent.
                    cols_L1 = dtOrderText3.Select("AuftragspositionText01 = '" & myrow.Item("AuftragspositionText01").ToString.Replace("'", "''") & "' ")

                    dt2_L1 = MyDS.Tables("Auftragspositionen").Clone

                    For Each d2_L1 In cols_L1
                        dt2_L1.ImportRow(d2_L1)
                    Next d2_L1

                    Dim mvDV2 As New DataView(dt2_L1)
                    mvDV2.Sort = "AuftragspositionText01 ASC, AuftragspositionText03 ASC, AuftragspositionText05 ASC"
                    Dim mydt2 As DataTable = mvDV2.ToTable


                    Dim rausexvat As String = "-"
                    Dim rausb As Int32 = 0
                    Dim rausGesTot As Int32 = 0

                    Dim rausp As Decimal = 0
                    Dim rausp2 As Decimal = 0

                    Dim u As Int32 = 0

                    ' Same stepping-back technique as the second section, keyed on Text03 in
                    ' rausexvat. The guard u > 0 keeps the first change, at the first row, from
                    ' printing an empty line.
                    For u = 0 To mydt2.Rows.Count - 1
                        If rausexvat.Equals(mydt2.Rows(u).Item("AuftragspositionText03")) Then

                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME01")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME02")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME03")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME04")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME05")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME06")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME07")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME08")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME09")
                            rausGesTot = rausGesTot + mydt2.Rows(u).Item("ME10")

                            rausp = rausp + mydt2.Rows(u).Item("TotalEKWert")
                            rausb = rausb + 1

                        Else
                            If u > 0 Then
                                ' The label is Text01 and Text03 of the last row of the finished
                                ' run.
                                rowmasternumx = mydt2.Rows(u - 1).Item("AuftragspositionText01") & " " & mydt2.Rows(u - 1).Item("AuftragspositionText03")
                                mypage.addText(rowmasternumx, PosXx, YY, FONT, Untote1)

                                rowmasternumx = rausGesTot
                                mypage.addParagraph(rowmasternumx, PosXx, YY, FONT, 10, d11x, 0, csRIGHT)

                                rowmasternumx = rausp.ToString("#,##0.00")
                                mypage.addParagraph(rowmasternumx, PosXx, YY, FONT, 10, d22x, 0, csRIGHT)

                                ' This is the group's share of the order value. For example,
                                ' 250.00 of an order total of 1,000.00 prints 25.00 %.
                                ' RausVKPreise1 is the order total. When it is 0, the share
                                ' stays 0.
                                If RausVKPreise1 <> 0 Then rausp2 = (rausp / RausVKPreise1) * 100
                                rowmasternumx = rausp2.ToString("#,##0.00") & " %"
                                mypage.addParagraph(rowmasternumx, PosXx, YY, FONT, 10, d33x, 0, csRIGHT)

                                'Zuruecksetzen
                                rausb = 0
                                ' Grand total accumulators over all groups: rowmasternum2x counts
                                ' pieces, RausVKPreise2 adds amounts and RausVKPreise3 adds the
                                ' printed percentages.
                                rowmasternum2x = rowmasternum2x + rausGesTot
                                RausVKPreise2 = RausVKPreise2 + rausp
                                RausVKPreise3 = RausVKPreise3 + rausp2
                                rausGesTot = 0
                                rausp = 0
                                rausp2 = 0
                                YY = YY - Yhg
                            End If

                            rausexvat = mydt2.Rows(u).Item("AuftragspositionText03")
                            u = u - 1
                        End If

                    Next u

                    'drueber oben , ausgeben fur leztes

                    rowmasternumx = mydt2.Rows(u - 1).Item("AuftragspositionText01") & " " & mydt2.Rows(u - 1).Item("AuftragspositionText03")
                    ' After the loop u equals the row count, so u - 1 is the last row. This prints
                    ' the final run of the group.
                    mypage.addText(rowmasternumx, PosXx, YY, FONT, Untote1)

                    rowmasternumx = rausGesTot
                    mypage.addParagraph(rowmasternumx, PosXx, YY, FONT, 10, d11x, 0, csRIGHT)

                    rowmasternumx = rausp.ToString("#,##0.00")
                    mypage.addParagraph(rowmasternumx, PosXx, YY, FONT, 10, d22x, 0, csRIGHT)

                    If RausVKPreise1 <> 0 Then rausp2 = (rausp / RausVKPreise1) * 100
                    rowmasternumx = rausp2.ToString("#,##0.00") & " %"
                    mypage.addParagraph(rowmasternumx, PosXx, YY, FONT, 10, d33x, 0, csRIGHT)

                    'Zuruecksetzen
                    YY = YY - Yhg

                    rausb = 0
                    rowmasternum2x = rowmasternum2x + rausGesTot
                    RausVKPreise2 = RausVKPreise2 + rausp
                    RausVKPreise3 = RausVKPreise3 + rausp2
                    rausGesTot = 0
                    rausp = 0
                    rausp2 = 0

                Next

                ' Space check before the grand total line.
                If YY < PDF_Seitenumbruch Then

                    mypage = mydoc.addPage(iPageHeight, iPageWidth)
                    YY = 490

                End If

                ' Grand total: a full-width rule from x 25 to 580, then total pieces, amount and
                ' summed percent in bold.
                mypage.drawLine(PosXx, YY, tblSPend, YY)
                YY = YY - (Yhg - 5)

                rowmasternumx = rowmasternum2x
                mypage.addParagraph(rowmasternumx, PosXx, YY, FONTbold, 10, d11x, 0, csRIGHT)

                rowmasternumx = RausVKPreise2.ToString("#,##0.00")
                mypage.addParagraph(rowmasternumx, PosXx, YY, FONTbold, 10, d22x, 0, csRIGHT)
                rowmasternumx = RausVKPreise3.ToString("#,##0.00") & " %"
                mypage.addParagraph(rowmasternumx, PosXx, YY, FONTbold, 10, d33x, 0, csRIGHT)
                YY = YY - Yhg
                YY = YY - Yhg

                ZeilenHoheNEU = 90

            End If

            'Seitenzahlen
            Dim iSeite As Int32
            ' Page numbers are added only once every page exists, so the page count is final. Each
            ' page gets LangArr(438), its number, LangArr(439) and the count, centred at y 23. A
            ' page added after this loop would have no number.
            For iSeite = 1 To mydoc.pdfPages.Count
                mypage = CType(mydoc.pdfPages(iSeite - 1), pdfPage)
                mypage.addParagraph(LangArr(438) & " " & CStr(iSeite) & " " & LangArr(439) & " " & mydoc.pdfPages.Count.ToString, 0, 23, Enumerators.predefinedFont.HELVETICAbold, 8, 595, 0, Enumerators.predefinedAlignment.FlatCenter)
            Next

        Catch ex As Exception
            ' The exception is passed on unchanged, and createPDF below is skipped, so a failed
            ' run writes no file.
            Throw
        End Try

        ' The name combines Customer, AuftragsID and the value from
        ' GetDateAsFilenameYYYYMMDDHHMMSS.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & Customer & "_" & AuftragsID.ToString & "_" & GetDateAsFilenameYYYYMMDDHHMMSS(Now) & ".pdf"

        ' Writes the finished document to GeneratedPDFFile.
        mydoc.createPDF(GeneratedPDFFile)


    End Sub

    ''' <summary>
    ''' Prints the customer texts at the top of the first page, then the logo and the title. Texts 1
    ''' to 4 go at the left margin, the first in bold; texts 5 to 8 go at x 190. Each line is 10
    ''' points below the one before, starting at 810. Each of indexes 1 to 8 must have been filled
    ''' by GetKundenText, or ToString on the empty entry throws. The logoX and logoY arguments are
    ''' not read; logo positions are fixed per customer name.
    ''' </summary>
    Sub CreatePageHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, Optional ByVal logoX As Double = 460, Optional ByVal logoY As Int32 = 780)

        'nur die header daten drucken
        Dim SpaltePos As Int32 = PDF_Text_Links_Text
        Dim SpaltePos1 As Int32 = 190
        Dim SpaltePos2 As Int32 = 360
        Dim Strecke As Int32 = PDF_Text_Oben
        Dim Ausgabestring As String

        Dim HeaderStrecke As Int32 = 0

        'links

        HeaderStrecke = Strecke

        uniRepDOCPage.addText(kundenTexteArr(1).ToString, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICAbold, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(kundenTexteArr(2).ToString, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)

        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(kundenTexteArr(3).ToString, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(kundenTexteArr(4).ToString, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10

        'Mitte
        HeaderStrecke = Strecke

        uniRepDOCPage.addText(kundenTexteArr(5).ToString, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(kundenTexteArr(6).ToString, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)

        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(kundenTexteArr(7).ToString, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(kundenTexteArr(8).ToString, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)

        HeaderStrecke = HeaderStrecke - 10

        Dim BildPfadName As String
        ' The logo path is built from ImageFolder and PDF_Logo. If that file is missing, a fixed
        ' default file name in the same folder is tried.
        BildPfadName = ImageFolder & "\\" & PDF_Logo

        If Not System.IO.File.Exists(BildPfadName) Then
            BildPfadName = ImageFolder & "\solrolio.jpg"
        End If

        ' Any exception while loading or placing the logo is swallowed, so a bad image file leaves
        ' the page without a logo instead of stopping the report.
        Try
            If System.IO.File.Exists(BildPfadName) Then
                Dim logoImage As Image
                logoImage = Image.FromFile(BildPfadName)

                ' Position and size depend on the customer name. For names in neither list, the
                ' image is loaded and disposed without being drawn.
                If ("HUBERTEST40".Equals(Customer.ToUpper) Or "HUBERHOLDING40".Equals(Customer.ToUpper)) Then
                    uniRepDOCPage.addImage(logoImage, 500, 745, 86, 76)
                End If

                If ("HUBERTEST".Equals(Customer.ToUpper) Or "HUBERTEST30".Equals(Customer.ToUpper) Or "HUBERHOLDING30".Equals(Customer.ToUpper)) Then
                    uniRepDOCPage.addImage(logoImage, 392, 765, 61, 185)
                End If


                ' The image is disposed after addImage, so it must not be used again here.
                logoImage.Dispose()
            Else
                ' Reached only when neither file exists. Any error from this call is swallowed by
                ' the Catch below.
                uniRepDOCPage.addImage(BildPfadName, 70, 750, 72, 236)
            End If

        Catch ex As Exception

        End Try

        ' The title baseline is 770 after the middle column, minus 18, giving 752, drawn in
        ' 12-point bold.
        HeaderStrecke = HeaderStrecke - 18

        uniRepDOCPage.addText(LangArr(740), SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICAbold, 12)

    End Sub

    ''' <summary>
    ''' Draws three boxed columns on the first page: the customer address, the delivery address, and
    ''' the order data labels with their values at x 430. The order remark follows in red when
    ''' present. It reads only row 0 of Auftraege. The agent row from GetCurrentVertreter must have
    ''' Telefon and Email columns.
    ''' </summary>
    Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)


        ' The agent row is looked up by Auftraege.VertreterID; a value that does not convert to
        ' Int32 throws before anything is drawn.
        Dim rowVertreter As DataRow = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0)("VertreterID")))

        Dim SpaltePos As Int32 = PDF_Text_Links_Text
        Dim SpaltePos1 As Int32 = 190
        Dim SpaltePos2 As Int32 = 360
        Dim SpaltePos3 As Int32 = 430

        Dim Strecke As Int32 = PDF_Text_Oben 'ehemals 760

        Dim Ausgabestring As String
        Dim stmp As String
        Dim setn As Int16
        Dim Px1 As Integer 'RECHTECK UNTE
        Dim Px2 As Integer 'RECHTECK UNTE

        Dim HeaderStrecke As Int32 = 0

        ' Strecke is set to 720 here, so the boxes reach from 735 (720 + 15) down to 642 (720 -
        ' 78) and all three columns start at 720.
        Strecke = 720
        HeaderStrecke = Strecke
        'rechtecke links oben

        '1

        uniRepDOCPage.drawRectangle(SpaltePos - 5,
          HeaderStrecke + 15,
          SpaltePos1 - 5,
          HeaderStrecke - 78,
                                      Enumerators.predefinedColor.black,
                                      Enumerators.predefinedColor.gray2
                           )

        '2
        uniRepDOCPage.drawRectangle(SpaltePos1 - 5,
HeaderStrecke + 15,
SpaltePos2 - 5,
HeaderStrecke - 78,
                                    Enumerators.predefinedColor.black,
                                    Enumerators.predefinedColor.gray2
                         )

        '3
        uniRepDOCPage.drawRectangle(SpaltePos2 - 5,
HeaderStrecke + 15,
tblSPend,
HeaderStrecke - 78,
                                    Enumerators.predefinedColor.black,
                                    Enumerators.predefinedColor.gray2
                         )

        Dim stmpi As String = "-"

        setn = 8

        HeaderStrecke = Strecke

        uniRepDOCPage.addText(LangArr(196).ToUpper, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICAbold, 9)

        HeaderStrecke = HeaderStrecke - 12
        stmpi = MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString
        ' Font size rule: 8 points for up to 29 characters, 7 for 30 to 34, 6 for 35 to 40 and 5
        ' above 40. The checks run in rising order, so the last one that holds wins; a
        ' 36-character name prints at 6. The same rule is repeated for every name, street and
        ' agent line.
        setn = 8

        If stmpi.Length > 29 Then
            setn = 7
        End If

        If stmpi.Length > 34 Then
            setn = 6
        End If

        If stmpi.Length > 40 Then
            setn = 5
        End If

        uniRepDOCPage.addText(stmpi, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)

        HeaderStrecke = HeaderStrecke - 12
        stmpi = MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString
        setn = 8
        If stmpi.Length > 29 Then
            setn = 7
        End If
        If stmpi.Length > 34 Then
            setn = 6
        End If
        If stmpi.Length > 40 Then
            setn = 5
        End If
        uniRepDOCPage.addText(stmpi, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)

        HeaderStrecke = HeaderStrecke - 12
        stmpi = MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString
        setn = 8
        If stmpi.Length > 29 Then
            setn = 7
        End If
        If stmpi.Length > 34 Then
            setn = 6
        End If
        If stmpi.Length > 40 Then
            setn = 5
        End If
        uniRepDOCPage.addText(stmpi, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)

        HeaderStrecke = HeaderStrecke - 12
        ' Postcode and city are joined by one space on the line under the street; the country
        ' follows 12 points lower.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString, SpaltePos, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)

        'lieferadresse
        HeaderStrecke = Strecke

        ' The delivery address uses the same layout and font rule at x 190, under the heading
        ' LangArr(471) in upper case.
        uniRepDOCPage.addText(LangArr(471).ToUpper, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICAbold, 9)
        HeaderStrecke = HeaderStrecke - 12
        setn = 8
        stmpi = MyDS.Tables("Auftraege").Rows(0).Item("LieferName1").ToString
        setn = 8
        If stmpi.Length > 29 Then
            setn = 7
        End If
        If stmpi.Length > 34 Then
            setn = 6
        End If
        If stmpi.Length > 40 Then
            setn = 5
        End If
        uniRepDOCPage.addText(stmpi, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)

        HeaderStrecke = HeaderStrecke - 12
        setn = 8
        stmpi = MyDS.Tables("Auftraege").Rows(0).Item("LieferName2").ToString
        setn = 8
        If stmpi.Length > 29 Then
            setn = 7
        End If
        If stmpi.Length > 34 Then
            setn = 6
        End If
        If stmpi.Length > 40 Then
            setn = 5
        End If
        uniRepDOCPage.addText(stmpi, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)

        HeaderStrecke = HeaderStrecke - 12
        setn = 8
        stmpi = MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse").ToString
        setn = 8
        If stmpi.Length > 29 Then
            setn = 7
        End If
        If stmpi.Length > 34 Then
            setn = 6
        End If
        If stmpi.Length > 40 Then
            setn = 5
        End If
        uniRepDOCPage.addText(stmpi, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)

        HeaderStrecke = HeaderStrecke - 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt").ToString, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferland").ToString, SpaltePos1, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)


        HeaderStrecke = Strecke
        ' The right box has labels at x 360 and values at x 430 on matching baselines: 720 and
        ' 708, then every 10 points down to 648. Each label therefore sits level with its value:
        ' order ID, date, customer ID, customer order, agent, phone, email and VAT ID.
        uniRepDOCPage.addText(LangArr(741), SpaltePos2, HeaderStrecke, Enumerators.predefinedFont.HELVETICAbold, 9)
        HeaderStrecke = HeaderStrecke - 12
        uniRepDOCPage.addText(LangArr(372), SpaltePos2, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)

        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(LangArr(160), SpaltePos2, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(LangArr(742), SpaltePos2, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(LangArr(215), SpaltePos2, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(LangArr(172), SpaltePos2, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(LangArr(173), SpaltePos2, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10
        uniRepDOCPage.addText(LangArr(309), SpaltePos2, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)

        Dim mDatum As Date
        Dim sDatum As String

        HeaderStrecke = Strecke
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, SpaltePos3, HeaderStrecke, Enumerators.predefinedFont.HELVETICAbold, 9)
        HeaderStrecke = HeaderStrecke - 12

        mDatum = Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
        ' The order date prints as day.month.year without zero padding.
        uniRepDOCPage.addText(mDatum.Day & "." & mDatum.Month & "." & mDatum.Year, SpaltePos3, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10

        Dim xkunId As Int32
        Dim closingKunId As String

        xkunId = CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))
        closingKunId = ""

        ' An ID of -1 prints the text LangArr(444), an ID below -1 prints without its sign, so
        ' -1234 prints 1234, and all others print as they are.
        If xkunId = -1 Then
            closingKunId = LangArr(444)
        ElseIf xkunId < -1 Then
            closingKunId = xkunId * -1
        Else
            closingKunId = xkunId.ToString
        End If

        uniRepDOCPage.addText(closingKunId, SpaltePos3, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10

        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, SpaltePos3, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, 8)
        HeaderStrecke = HeaderStrecke - 10


        setn = 8
        stmpi = "(" & MyDS.Tables("Auftraege").Rows(0).Item("VertreterID").ToString & ") " & MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString
        setn = 8
        If stmpi.Length > 29 Then
            setn = 7
        End If
        If stmpi.Length > 34 Then
            setn = 6
        End If
        If stmpi.Length > 40 Then
            setn = 5
        End If
        uniRepDOCPage.addText(stmpi, SpaltePos3, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)
        HeaderStrecke = HeaderStrecke - 10
        setn = 8
        stmpi = rowVertreter("Telefon").ToString.Trim
        setn = 8
        If stmpi.Length > 29 Then
            setn = 7
        End If
        If stmpi.Length > 34 Then
            setn = 6
        End If
        If stmpi.Length > 40 Then
            setn = 5
        End If
        uniRepDOCPage.addText(stmpi, SpaltePos3, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)

        HeaderStrecke = HeaderStrecke - 10
        setn = 8
        stmpi = rowVertreter("Email").ToString.Trim
        setn = 8
        If stmpi.Length > 29 Then
            setn = 7
        End If
        If stmpi.Length > 34 Then
            setn = 6
        End If
        If stmpi.Length > 40 Then
            setn = 5
        End If
        uniRepDOCPage.addText(stmpi, SpaltePos3, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)
        HeaderStrecke = HeaderStrecke - 10

        stmpi = MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").ToString


        ' The VAT ID uses the font size left over from the email line, so its size follows the
        ' email's length.
        uniRepDOCPage.addText(stmpi, SpaltePos3, HeaderStrecke, Enumerators.predefinedFont.HELVETICA, setn)

        'header

        stmp = MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString

        ' The order remark prints only when it is not empty: the label in red bold 18 points
        ' lower, at 630, and the text in 9-point red 14 points below that, at 616, above the table
        ' header of the first page.
        If stmp.Length > 0 Then
            HeaderStrecke = HeaderStrecke - 18
            uniRepDOCPage.addText(LangArr(148) & ":", SpaltePos, HeaderStrecke, FONTbold, 10, Enumerators.predefinedColor.red)
            HeaderStrecke = HeaderStrecke - 14
            uniRepDOCPage.addText(stmp, SpaltePos, HeaderStrecke, FONT, 9, Enumerators.predefinedColor.red)
        End If

    End Sub

    ''' <summary>
    ''' Draws the column boxes and five rows of column labels for the position table. mitHeader True
    ''' places the first label row at 600, below the address boxes of the first page; False places
    ''' it at 800 for continuation pages. The boxes reach from 10 above the first row to 45 below
    ''' it. The currency label is computed here the same way as in MakePDF.
    ''' </summary>
    Sub CreateTableHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal mitHeader As Boolean)

        Dim YP1 As Int32
        Dim YP2 As Int32
        Dim YP3 As Int32
        'tblSPend ersetzt tblsp180

        Dim SpaltePos As Int32 = PDF_Text_Oben

        Dim yperiode As Int32 = 10

        If mitHeader Then

            SpaltePos = 600
        Else
            SpaltePos = 800
        End If


        Dim EinheitWaehrung As String
        EinheitWaehrung = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString.Trim

        If EinheitWaehrung = "" Then
            EinheitWaehrung = "EUR"
        End If


        EinheitWaehrung = UCase(EinheitWaehrung.Trim)

        If (EinheitWaehrung = "EUR") Then EinheitWaehrung = "€"
        If (EinheitWaehrung = "USD") Then EinheitWaehrung = "$"

        'to print the EV Pos
        Dim gewhohe As Int32 = 0


        'zwei hoehen bei pos
        'pos

        YP1 = SpaltePos + 10
        ' YP2 is 45 below the first row, just under the fifth label row at 40 below.
        YP2 = SpaltePos - (15 * 3)

        uniRepDOCPage.drawRectangle(tblSP1 - 3,
                YP1,
                tblSP1 + tblSP1br,
                YP2,
                                    Enumerators.predefinedColor.black,
                                    Enumerators.predefinedColor.gray2
                             )

        'menge

        uniRepDOCPage.drawRectangle(tblSP2 - 3,
YP1,
tblSP2 + tblSP2br,
YP2,
Enumerators.predefinedColor.black,
Enumerators.predefinedColor.gray2
                     )

        'AO
        uniRepDOCPage.drawRectangle(tblSP3 - 3,
YP1,
tblSP3 + tblSP3br,
YP2,
                                    Enumerators.predefinedColor.black,
                                    Enumerators.predefinedColor.gray2
                         )

        'AK
        uniRepDOCPage.drawRectangle(tblSP4 - 3,
        YP1,
        tblSP4 + tblSP4br,
        YP2,
                                    Enumerators.predefinedColor.black,
                                    Enumerators.predefinedColor.gray2
                                  )

        '1
        uniRepDOCPage.drawRectangle(tblSP5 - 5,
        YP1,
        tblSP5 + tblSP5br,
        YP2,
                                     Enumerators.predefinedColor.black,
                                     Enumerators.predefinedColor.gray2
                                   )
        '2
        uniRepDOCPage.drawRectangle(tblSP6 - 3,
        YP1,
        tblSP6 + tblSP6br,
        YP2,
                                 Enumerators.predefinedColor.black,
                                 Enumerators.predefinedColor.gray2
                               )
        '3
        uniRepDOCPage.drawRectangle(tblSP7 - 5,
        YP1,
        tblSP7 + tblSP7br,
        YP2,
                             Enumerators.predefinedColor.black,
                             Enumerators.predefinedColor.gray2
                           )
        '4
        uniRepDOCPage.drawRectangle(tblSP8 - 3,
        YP1,
        tblSP8 + tblSP8br,
        YP2,
                         Enumerators.predefinedColor.black,
                         Enumerators.predefinedColor.gray2
                       )
        '5
        uniRepDOCPage.drawRectangle(tblSP9 - 3,
        YP1,
        tblSP9 + tblSP9br,
        YP2,
                     Enumerators.predefinedColor.black,
                     Enumerators.predefinedColor.gray2
                   )
        '6
        uniRepDOCPage.drawRectangle(tblSP10 - 3,
        YP1,
        tblSP10 + tblSP10br,
        YP2,
                 Enumerators.predefinedColor.black,
                 Enumerators.predefinedColor.gray2
               )
        '7
        uniRepDOCPage.drawRectangle(tblSP11 - 3,
        YP1,
        tblSP11 + tblSP11br,
        YP2,
             Enumerators.predefinedColor.black,
             Enumerators.predefinedColor.gray2
           )
        '8
        uniRepDOCPage.drawRectangle(tblSP12 - 3,
        YP1,
        tblSP12 + tblSP12br,
        YP2,
         Enumerators.predefinedColor.black,
         Enumerators.predefinedColor.gray2
       )
        '9
        uniRepDOCPage.drawRectangle(tblSP13 - 3,
        YP1,
        tblSP13 + tblSP13br,
        YP2,
     Enumerators.predefinedColor.black,
     Enumerators.predefinedColor.gray2
   )
        '10
        uniRepDOCPage.drawRectangle(tblSP14 - 3,
       YP1,
      tblSP14 + tblSP14br,
      YP2,
 Enumerators.predefinedColor.black,
 Enumerators.predefinedColor.gray2
)
        'total
        uniRepDOCPage.drawRectangle(tblSP15 - 3,
       YP1,
      tblSP15 + tblSP15br,
      YP2,
 Enumerators.predefinedColor.black,
 Enumerators.predefinedColor.gray2
)
        ' preis velang
        uniRepDOCPage.drawRectangle(tblSP16 - 3,
YP1,
tblSP16 + tblSP16br,
YP2,
             Enumerators.predefinedColor.black,
             Enumerators.predefinedColor.gray2
           )

        'ptlsp emd
        uniRepDOCPage.drawRectangle(tblSP17 - 3,
YP1,
tblSPend,
YP2,
                Enumerators.predefinedColor.black,
                Enumerators.predefinedColor.gray2
              )

        ' Five label rows follow, 10 points apart. For the ten size columns the labels come from
        ' LangArr 1501 to 1510, 1511 to 1520, 1521 to 1530, 1531 to 1540 and 1541 to 1550, one set
        ' per row. The single-space strings leave cells empty.
        uniRepDOCPage.addText(" ", tblSP1, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addText(" ", tblSP2, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addText(" ", tblSP3, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addText(" ", tblSP4, SpaltePos, FONTbold, 8)

        uniRepDOCPage.addText(LangArr(1501), tblSP5, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1502), tblSP6, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1503), tblSP7, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1504), tblSP8, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1505), tblSP9, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1506), tblSP10, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1507), tblSP11, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1508), tblSP12, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1509), tblSP13, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1510), tblSP14, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addText(" ", tblSP15, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(" ", tblSP16, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addParagraph(" ", tblSP16, SpaltePos, FONTbold, 8, 75, 0, csRIGHT, BLACK)

        SpaltePos = SpaltePos - yperiode

        uniRepDOCPage.addText(" ", tblSP1, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(" ", tblSP2, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(" ", tblSP3, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(105) & " / " & LangArr(1500), tblSP4, SpaltePos, FONTbold, 8)

        ' A LangArr(1511) longer than five characters is drawn one point smaller and 4 points
        ' further left, so it fits the 25-point column.
        If LangArr(1511).ToString.Length > 5 Then
            uniRepDOCPage.addText(LangArr(1511), tblSP5 - 4, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 7)
        Else
            uniRepDOCPage.addText(LangArr(1511), tblSP5, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        End If

        uniRepDOCPage.addText(LangArr(1512), tblSP6, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1513), tblSP7, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1514), tblSP8, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1515), tblSP9, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1516), tblSP10, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1517), tblSP11, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1518), tblSP12, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1519), tblSP13, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1520), tblSP14, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addText(" ", tblSP15, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8) 'total
        uniRepDOCPage.addText(LangArr(123), tblSP16, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addParagraph(" ", tblSP16, SpaltePos, FONTbold, 8, 75, 0, csRIGHT, BLACK)

        SpaltePos = SpaltePos - yperiode

        uniRepDOCPage.addText(LangArr(445), tblSP1, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(480), tblSP2, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(346), tblSP3, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        ' A rule under the description heading, from tblSP4 to the first size column, 2 points
        ' above the third row's baseline.
        uniRepDOCPage.drawLine(tblSP4 - 2, SpaltePos + 2, tblSP5 - 5, SpaltePos + 2)

        'links
        uniRepDOCPage.addText(LangArr(1521), tblSP5, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1522), tblSP6, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1523), tblSP7, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1524), tblSP8, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1525), tblSP9, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1526), tblSP10, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1527), tblSP11, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1528), tblSP12, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1529), tblSP13, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1530), tblSP14, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addText(LangArr(744), tblSP15 - 2, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addText("   /", tblSP16, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addParagraph(LangArr(422), tblSP16, SpaltePos, FONTbold, 8, 75, 0, csRIGHT, BLACK)


        SpaltePos = SpaltePos - yperiode
        uniRepDOCPage.addText(" ", tblSP1, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(" ", tblSP2, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(" ", tblSP3, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(446), tblSP4, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        'links
        uniRepDOCPage.addText(LangArr(1531), tblSP5, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1532), tblSP6, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1533), tblSP7, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1534), tblSP8, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1535), tblSP9, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1536), tblSP10, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1537), tblSP11, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1538), tblSP12, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1539), tblSP13, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1540), tblSP14, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        uniRepDOCPage.addText(" ", tblSP15, SpaltePos, FONTbold, 8) 'total

        uniRepDOCPage.addText(LangArr(744), tblSP16, SpaltePos, FONTbold, 8)

        uniRepDOCPage.addParagraph(" ", tblSP16 - 5, SpaltePos, FONTbold, 8, 75, 0, csRIGHT, BLACK)

        SpaltePos = SpaltePos - yperiode

        uniRepDOCPage.addText(" ", tblSP1, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(" ", tblSP2, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(" ", tblSP3, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(" ", tblSP4, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        'limwo 1
        uniRepDOCPage.addText(LangArr(1541), tblSP5, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1542), tblSP6, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1543), tblSP7, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1544), tblSP8, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1545), tblSP9, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1546), tblSP10, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1547), tblSP11, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1548), tblSP12, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1549), tblSP13, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)
        uniRepDOCPage.addText(LangArr(1550), tblSP14, SpaltePos, Enumerators.predefinedFont.HELVETICAbold, 8)

        'total qty
        uniRepDOCPage.addText(" ", tblSP15, SpaltePos, FONTbold, 8)
        uniRepDOCPage.addText(" ", tblSP16, SpaltePos, FONTbold, 8)

        ' The currency symbol in parentheses is right-aligned in the price column's last label
        ' row, ending at x 570.
        uniRepDOCPage.addParagraph("(" & EinheitWaehrung & ")", tblSP16 - 5, SpaltePos, FONTbold, 8, 75, 0, csRIGHT, BLACK)

    End Sub

    ''' <summary>
    ''' Draws the footer on the totals page. Customer texts 9 and 10 are centred at y 105 and y 10.
    ''' A signature bitmap goes at x 400 when the order has a signature, followed by a rule and the
    ''' label LangArr(417) below it. anzahl and preis come from MakePDF's total quantity and final
    ''' amount. Indexes 9 and 10 of kundenTexteArr must be filled, or Trim on the empty entry
    ''' throws.
    ''' </summary>
    Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal anzahl As Int32, ByVal preis As Decimal)

        Dim anzseiten_tmp2 As String
        Dim reihenfolge_tmp As String

        Dim FUSZ As Int32 = 105

        uniRepDOCPage.addParagraph(kundenTexteArr(9).Trim, 1, FUSZ, Enumerators.predefinedFont.HELVETICAbold, 9, 594, 0, Enumerators.predefinedAlignment.FlatCenter, Enumerators.predefinedColor.black)
        uniRepDOCPage.addParagraph(kundenTexteArr(10).Trim, 1, 10, Enumerators.predefinedFont.HELVETICA, 8, 594, 0, Enumerators.predefinedAlignment.FlatCenter, Enumerators.predefinedColor.black)

        FUSZ = FUSZ - 50

        ' The text for the bitmap is the customer ID without its sign, the piece count and the
        ' amount. For example, ID -1234 with 8 pieces and 950.00 gives "1234 8 pcs 950.00 eur".
        ' Format with "#" turns a count of 0 into an empty string.
        anzseiten_tmp2 = Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString
        anzseiten_tmp2 = anzseiten_tmp2 & " " & Format(anzahl, "#") & " pcs"
        anzseiten_tmp2 = anzseiten_tmp2 & " " & preis.ToString("#,##0.00") & " eur"

        reihenfolge_tmp = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString

        Dim img As Bitmap
        ' This 800 by 368 bitmap is filled white and receives the text and the signature strokes.
        ' It only reaches the page when a signature exists.
        img = New Bitmap(800, 368)
        gphDraw = Graphics.FromImage(img)

        Try
        Dim s As String
        Try
            ' Any failure while reading Signatur, such as a missing column or a DBNull value,
            ' leaves s empty, and no image is added.
            s = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            s = ""
        End Try

        Using whiteBrush As New SolidBrush(Color.White)
            gphDraw.FillRectangle(whiteBrush, 0, 0, 800, 368)
        End Using

        parseString(gphDraw, 0, -32, anzseiten_tmp2)
        parseString(gphDraw, 0, 32, reihenfolge_tmp)


        'signatur

        'bild drucken
        'anstatt text druck
        If s <> "" Then

            SigData = s
            If SigData.Length > 0 Then

                Dim data As Char
                Dim cs As String
                Dim idx As Short

                Dim x1 As Short = 0
                Dim y1 As Short = 0
                Dim x2 As Short = 0
                Dim y2 As Short = 0
                idx = 0

                ' The first point preloads x2 and y2. The loop then reads that point again, so it
                ' only moves to itself or draws a segment of zero length.
                x2 = Short.Parse(SigData.Substring(idx, 2), Globalization.NumberStyles.AllowHexSpecifier)
                y2 = Short.Parse(SigData.Substring(idx + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)

                Dim XX, YY As String

                ' Each point takes four hex digits: two for x and two for y. The string length
                ' must be a multiple of four. Otherwise Substring throws on the last point, and
                ' MakePDF passes the error on, and no file is written.
                While idx < s.Length
                    XX = SigData.Substring(idx, 2)
                    YY = SigData.Substring(idx + 2, 2)

                    x1 = Short.Parse(XX, Globalization.NumberStyles.AllowHexSpecifier)
                    y1 = Short.Parse(YY, Globalization.NumberStyles.AllowHexSpecifier)

                    ' A y byte above 127 means the pen is lifted: the cursor moves to (x1, y1 -
                    ' 128) without drawing. Otherwise a line runs from the previous point to this
                    ' one, with both coordinates scaled by 4. For example, "0A14" after a move to
                    ' the same spot draws to (40, 80), while "0A94" moves to (10, 20) without
                    ' drawing.
                    If y1 > 127 Then
                        x2 = x1
                        y2 = y1 - 128

                    Else
                        gphDraw.DrawLine(szinToll, x2 * 4, y2 * 4, x1 * 4, y1 * 4)
                        x2 = x1
                        y2 = y1

                    End If

                    idx = idx + 4
                End While

                ' The bitmap's stored resolution is set to a quarter of its current value; a zero
                ' resolution is left unchanged.
                If img.HorizontalResolution > 0 Then img.SetResolution(img.HorizontalResolution / 4, img.VerticalResolution / 4)

                ' The bitmap is placed at x 400, y 55, with 46 and 100 as its size arguments.
                uniRepDOCPage.addImage(img, 400, FUSZ, 46, 100)

            End If
        End If

        Finally
            ' The bitmap and its Graphics are disposed even when parsing fails; the exception
            ' still reaches MakePDF.
            img.Dispose()
            gphDraw.Dispose()
        End Try

        ' The signature rule runs at y 43 from x 400 to the table edge, and the label prints at y
        ' 28.
        FUSZ = FUSZ - 12
        uniRepDOCPage.drawLine(400, FUSZ, tblSPend, FUSZ, Enumerators.predefinedColor.black, 1)

        FUSZ = FUSZ - 10

        uniRepDOCPage.addText(LangArr(417), 400, FUSZ - 5, Enumerators.predefinedFont.HELVETICA, 10)
    End Sub

    ''' <summary>
    ''' Returns KundenText01 of the customer row with this ID. It returns an empty string when no
    ''' row matches or when any error occurs, because the Catch is empty.
    ''' </summary>
    Function GetKundenText01(ByVal KundenID As String) As String

        Dim returnString As String = ""

        ' The connection uses ServerConnectionString with a fixed key; the ID is passed as a
        ' parameter, trimmed.
        Dim con As New SqlConnection(ServerConnectionString("CSHUBERHOLDING30"))

        Dim com As New SqlCommand("SELECT KundenText01 FROM Kunden WHERE KundenID = @KundenID", con)
        com.CommandType = CommandType.Text
        com.Parameters.AddWithValue("@KundenID", KundenID.Trim)

        Try
            con.Open()

            Dim dr As SqlDataReader = com.ExecuteReader(CommandBehavior.CloseConnection)

            ' When several rows match, the last one read wins. A DBNull value fails the string
            ' assignment, and the Catch leaves the result empty.
            While dr.Read
                returnString = dr("KundenText01")
            End While
            dr.Close()

        Catch ex As Exception

        Finally
            con.Close()
        End Try

        Return returnString

    End Function

    ''' <summary>
    ''' Loads all columns of the extra order data for one AuftragsID. On any error it returns
    ''' Nothing instead of an empty table, so a caller must test for Nothing. A null ID is sent as
    ''' an empty string.
    ''' </summary>
    Function GetAuftragsZusatzInfos(ByVal aid As String) As DataTable

        Dim AZD As New DataTable
        Dim constr As String

        Dim con As New SqlConnection(ServerConnectionString("CSHUBERHOLDING30"))

        Dim com As New SqlCommand("SELECT * FROM " & "Auftraege_Zusatzinfos" & " where AuftragsID = @AuftragsID", con)
        com.CommandType = CommandType.Text
        com.Parameters.AddWithValue("@AuftragsID", If(aid, ""))

        Try
            con.Open()
            Dim da As New SqlDataAdapter(com)
            da.Fill(AZD)
        Catch ex As Exception
            AZD = Nothing
        Finally
            con.Close()
        End Try

        GetAuftragsZusatzInfos = AZD
    End Function

    ''' <summary>
    ''' The function value is set to Nothing at the start and never assigned again, so every caller
    ''' receives Nothing. The query only fills the local DataSet ds. Errors show a message box with
    ''' the exception text and are not passed on.
    ''' </summary>
    Function GetAuftragspositionenZusatzInfos(ByVal apid As String) As DataTable

        GetAuftragspositionenZusatzInfos = Nothing

        Dim ds As New DataSet
        Dim strSQL As String
        Dim constr As String
        Dim con As System.Data.OleDb.OleDbConnection
        Dim da As System.Data.OleDb.OleDbDataAdapter

        strSQL = "SELECT * FROM " & "Auftragspositionen_Zusatzinfos" & " where AuftragspositionID = '" & apid & "'"
        strSQL = "SELECT * FROM " & "Kunden"

        constr = ""
        ' Jet OLE DB connection to a file named after Customer with the extension .mdb, in a fixed
        ' subfolder of the user's application data folder.
        constr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), Customer & ".mdb")

        con = New System.Data.OleDb.OleDbConnection

        con = New System.Data.OleDb.OleDbConnection(constr)
        da = New System.Data.OleDb.OleDbDataAdapter(strSQL, con)
        Try
            con.Open()
            da.Fill(ds, "kunden")
            da.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns the first LfzAb and LfzBis for a delivery week through the ByRef arguments. The week
    ''' is trimmed before filtering. When no row matches, Rows(0) throws.
    ''' </summary>
    Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As Date, ByRef lfzbis As Date)

        Dim strSaison As String = ""
        Dim mvDV1 As New DataView(TABLieferTermine)
        mvDV1.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"
        lfzab = Convert.ToDateTime(mvDV1.ToTable.Rows(0).Item("LfzAb"))
        lfzbis = Convert.ToDateTime(mvDV1.ToTable.Rows(0).Item("LfzBis"))
    End Sub

    ''' <summary>
    ''' Returns Saisonname of the first row for the trimmed delivery week; when no row matches,
    ''' Rows(0) throws.
    ''' </summary>
    Function GetTabLieferSaison(ByVal lieferkw As String) As String

        Dim strSaison As String = ""
        Dim mvDV1 As New DataView(TABLieferTermine)
        mvDV1.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"
        strSaison = mvDV1.ToTable.Rows(0).Item("Saisonname").ToString

        GetTabLieferSaison = strSaison
    End Function

    ''' <summary>
    ''' Fills kundenTexteArr with the texts for a customer in the current language. If that customer
    ''' has no rows, the texts stored under KundenID "0" are used instead. The Row column of each
    ''' text picks the array index and Texte gives the value.
    ''' </summary>
    Private Sub GetKundenText(ByVal kundenID As String)

        Dim dtKundenText As New DataTable

        Dim mvDV1 As DataView

        ' This is the table's shared DefaultView, so the filter set below stays on
        ' dtKundenTexts.DefaultView after the method returns.
        mvDV1 = dtKundenTexts.DefaultView

        Dim currentLang As String = Lang

        If "DE".Equals(Lang.ToUpper) Then
            currentLang = "GE"
        End If

        Try
            ' A filter error is swallowed, and the loop below then reads whatever filter the view
            ' still has.
            mvDV1.RowFilter = "LANG = '" & currentLang & "' AND KundenID = '" & kundenID & "' "

            If mvDV1.ToTable.Rows.Count < 1 Then
                mvDV1.RowFilter = "LANG = '" & currentLang & "' AND KundenID = '0' "
            End If

        Catch ex As Exception

        End Try


        Dim i As Integer

        ' Each Row value must lie between 0 and 50, or the array index throws. Convert.ToString
        ' turns a DBNull text into an empty string.
        For i = 0 To mvDV1.ToTable.Rows.Count - 1
            kundenTexteArr(Convert.ToInt32(mvDV1.ToTable.Rows(i).Item("Row"))) = Convert.ToString(mvDV1.ToTable.Rows(i).Item("Texte"))
        Next

    End Sub
End Class
