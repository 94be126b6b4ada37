' Builds the PDF for one order held in a DataSetConfirmAuftraege. MakePDF reads the order row, its
' positions and several lookup tables, then draws a first page with CreatePageHeader, CreateHeader
' and CreateTableHeaderOhneGrRaster, and adds pages whenever the running Y position falls below a
' break line. After the positions it draws a totals box and CreateFooter, then three summary
' sections that group positions by delivery day and position texts, and finally numbers every page
' before writing the file. The helpers share class state: GetKundenText fills kundenTexteArr
' before any header is drawn, PDF_Logo and paymentText are chosen from Customer, and CreateHeader
' widens tblSPend, which every later table line uses. Y values count down the page, so each
' printed row subtracts from the current position.
Imports System.Text
Imports System.Text.RegularExpressions
Imports UniReport.PDF.Enumerators
Imports System.IO
Imports UniReport.PDF
Imports ABCpdf

''' <summary>
''' Report class that overrides MakePDF from ReportBaseClass and draws everything through the
''' pdfDocument and pdfPage types imported above.
''' </summary>
Public Class HUBERHOLDING40ReportClass

    Inherits Global.ReportLibrary.ReportBaseClass

    ''' <summary>
    ''' Delivery week table read by GetTabLiefertermine and GetTabLieferSaison; both filter it on a
    ''' LieferKW column and read the first matching row.
    ''' </summary>
    Public TABLieferTermine As DataTable

    'Signature
    Private sigGraphics As Graphics
    Private sigBitmap As Bitmap
    'Fields to store the drawing state
    Private hasCapture As Boolean
    Private oldX, oldY As Int32
    ''' <summary>
    ''' Hex text of the signature strokes, copied from the order's Signatur column in CreateFooter
    ''' before it is decoded.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Int16
    Private SigArrayX(500) As Int16
    Private SigArrayY(500) As Int16
    ''' <summary>
    ''' Graphics over the footer bitmap; CreateFooter creates it, draws text and signature strokes
    ''' on it and disposes it in its Finally block.
    ''' </summary>
    Private gphDraw As Graphics
    Private strAuftragID As String

    Private m_Kunde As String
    Private m_Bestaetigung As String

    ''' <summary>
    ''' Pen of width 4 used for every signature stroke in CreateFooter.
    ''' </summary>
    Private szinToll As New Pen(Color.DarkBlue, 4) ' darkBlue
    Private szinPecset As New Pen(Color.DimGray, 2) ' dimGray
    ''' <summary>
    ''' Language code for the customer texts; GetKundenText maps DE to GE before filtering, and any
    ''' other code is used as it stands.
    ''' </summary>
    Private Lang As String = "DE"
    Private CurrentBestaetigung As String = ""

    Private TheImageName As String = ""

    Private AuftragsEinheit As String = "pcs"
    '*** DECLARATIONS

    Private PDF_Text_Oben As Integer = 560
    ''' <summary>
    ''' Page size in points, with width 842 and height 595; MakePDF passes them to addPage as
    ''' PdfSize1 = height and PdfSize2 = width.
    ''' </summary>
    Private PDF_A4_Breite As Integer = 842
    Private PDF_A4_Hoehe As Integer = 595
    ''' <summary>
    ''' Y limit for the position rows: once the running Y falls under 95, a new page is added. The
    ''' totals box needs more room, so PDF_SeitenumbruchSumme (119) is the limit checked before it.
    ''' </summary>
    Private PDF_Seitenumbruch As Integer = 95
    Private PDF_SeitenumbruchSumme As Integer = 119
    ''' <summary>
    ''' Tax percentage for the totals box: its label and the amount (sumRG * mwst) / 100 print only
    ''' while it is above 0.
    ''' </summary>
    Private mwst As Integer = 20

    Private PDF_Text_Links_Text As Integer = 25
    ''' <summary>
    ''' Right page margin; CreateHeader copies it into tblSPend.
    ''' </summary>
    Private PDF_Text_Rechts As Integer = 817

    ''' <summary>
    ''' Each tblSPn is the left X of a table column and tblSPnbr its width.
    ''' CreateTableHeaderOhneGrRaster draws the header boxes from these pairs, and MakePDF prints
    ''' position values at the same X values. Moving a column therefore means changing both the
    ''' start and the width here.
    ''' </summary>
    Private tblSP1 As Integer = 25
    Private tblSP1br As Integer = 20
    Private tblSP2 As Integer = 45
    Private tblSP2br As Integer = 50
    Private tblSP3 As Integer = 95
    Private tblSP3br As Integer = 35
    Private tblSP4 As Integer = 130
    Private tblSP4br As Integer = 140
    Private tblSP5 As Integer = 270
    Private tblSP5br As Integer = 100
    Private tblSP6 As Integer = 370
    Private tblSP6br As Integer = 300
    Private tblSP7 As Integer = 670
    Private tblSP7br As Integer = 30
    Private tblSP8 As Integer = 700
    Private tblSP8br As Integer = 50
    Private tblSP9 As Integer = 750
    Private tblSP9br As Integer = 35
    ''' <summary>
    ''' Right edge of the table, 785 from the last column at first. CreateHeader overwrites it with
    ''' PDF_Text_Rechts (817), and every table border, row line and header box drawn afterwards uses
    ''' the wider value, so CreateHeader must run before the table is drawn.
    ''' </summary>
    Private tblSPend As Integer = tblSP9 + tblSP9br

    ''' <summary>
    ''' Short names for the font, alignment, colour and line style values used in the many addText
    ''' and addParagraph calls.
    ''' </summary>
    Private FONTbold As predefinedFont = Enumerators.predefinedFont.HELVETICABOLD
    Private FONT As predefinedFont = predefinedFont.HELVETICA
    Private csRIGHT As predefinedAlignment = Enumerators.predefinedAlignment.RIGHT_ALIGN
    Private csCENTER As predefinedAlignment = Enumerators.predefinedAlignment.CENTER_ALIGN
    Private csLEFT As predefinedAlignment = Enumerators.predefinedAlignment.LEFT_ALIGN
    Private BLACK As predefinedColor = Enumerators.predefinedColor.BLACK
    Private BLUE As predefinedColor = Enumerators.predefinedColor.BLUE
    Private DARKBLUE As predefinedColor = Enumerators.predefinedColor.DARKBLUE
    Private WHITE As predefinedColor = Enumerators.predefinedColor.WHITE
    Private LINIE As predefinedLineStyle = predefinedLineStyle.SOLID
#Region "PDF Creation"

    '####################################################
    '### Write PDF Document
    '    ### the collected data from Order Dataset is used
    '    ### to print the Belege
    '### 2008/03/26
    '#####################################################

    Dim dtKundenTexte As DataTable
    ''' <summary>
    ''' Customer texts indexed by their Row number, indices 0 to 50. GetKundenText fills the array,
    ''' CreatePageHeader prints entries 1 to 8 and CreateFooter prints entries 9 and 10. An entry
    ''' that was never filled stays Nothing, and the ToString or Trim call on it throws.
    ''' </summary>
    Dim kundenTexteArr(50) As String

    ''' <summary>
    ''' Logo file name looked up in ImageFolder; MakePDF replaces it for the known customer keys
    ''' before CreatePageHeader loads it.
    ''' </summary>
    Private PDF_Logo As String = "SOLROLIO240.jpg"

    ''' <summary>
    ''' Draws the whole order PDF and writes it to GeneratedPDFFile. The order is always row 0 of
    ''' Auftraege, and its positions come from Auftragspositionen in row order; page breaks, totals
    ''' and summaries are all derived from these two tables plus the lookup tables of the base
    ''' class. Any exception is rethrown by the Catch below, and createPDF is then not reached, so
    ''' no file is written.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        ' One document per call; every page added below belongs to it, and createPDF writes it at
        ' the very end.
        Dim MyPdfDoc As New pdfDocument("VELNEFEN International", "SOLROLIO systems")
        Dim MyPdfPage As pdfPage

        Dim KundenID As Integer = CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))
        Dim companyNo As String = ""

        ' KundenID values below -1 are used without their sign, so -1234 gives "1234"; -1 and
        ' non-negative IDs keep their own text. The result selects the customer texts.
        If KundenID < -1 Then companyNo = KundenID * -1 Else companyNo = KundenID.ToString

        ' Must run before CreatePageHeader and CreateFooter, which read kundenTexteArr.
        GetKundenText(companyNo)

        Dim strFirstFilename As String = ""
        Dim strREA As String = "0"
        ' Reads the DruckArt extension of this order: the view is filtered to the order's
        ' AuftragsID, and the value of the last DruckArt row wins. Without such a row, strREA
        ' stays "0".
        Dim dv As DataView = New DataView(dtAuftragserweiterungen)
        dv.RowFilter = "AuftragsID = '" & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString.Trim() & "'"
        For i As Integer = 0 To dv.ToTable().Rows.Count - 1
            If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString.Trim().Equals(dv.Item(i).Item("AuftragsID").ToString.Trim) Then
                If ("DruckArt").Equals(dv.Item(i).Item("ErweiterungsName").ToString) Then
                    strREA = dv.Item(i).Item("ErweiterungsWert").ToString
                End If
            End If
        Next
        Dim chckPrintReduced40 As Boolean = False
        Dim chckNoPrice40 As Boolean = False
        Dim paymentText As Boolean = False

        ' DruckArt picks the print mode: "1" sets chckNoPrice40, "2" sets both flags, "3" sets
        ' only chckPrintReduced40, and "0" or any other value leaves both False. With
        ' chckNoPrice40 set, article group, description, colour and size grid are left out of the
        ' first row, and a per-size block with customer article numbers follows the second row
        ' instead.
        Select Case strREA.ToString
            Case "0"
                chckPrintReduced40 = False
                chckNoPrice40 = False
            Case "1"
                chckPrintReduced40 = False
                chckNoPrice40 = True
            Case "2"
                chckPrintReduced40 = True
                chckNoPrice40 = True
            Case "3"
                chckPrintReduced40 = True
                chckNoPrice40 = False
        End Select

        ' Customer keys choose the logo file and whether the file name gets a time stamp
        ' (paymentText). A key that is not listed keeps the default logo and paymentText False;
        ' CreatePageHeader uses the same keys to choose where the logo goes.
        Select Case Customer.ToUpper.ToString()
            Case "HUBERTEST"
                PDF_Logo = "beltevan.jpg"
            Case "HUBERTEST30"
                PDF_Logo = "beltevan.jpg"
                paymentText = True ' payment Condition 3
            Case "HUBERHOLDING30"
                PDF_Logo = "beltevan.jpg"
                paymentText = True ' payment Condition 3
            Case "HUBERTEST40"
                PDF_Logo = "elbenor.jpg"
                paymentText = False ' payment Condition 1
            Case "HUBERHOLDING40"
                PDF_Logo = "elbenor.jpg"
                paymentText = False ' payment Condition 1
            Case "HUBERTEST50"
                PDF_Logo = "syralin.jpg"
                paymentText = True ' payment Condition 3
            Case "HUBERHOLDING50"
                PDF_Logo = "syralin.jpg"
                paymentText = True ' payment Condition 3
        End Select


        Try

            '*** Create new Page

            Dim PdfSize1 As Integer = PDF_A4_Hoehe
            Dim PdfSize2 As Integer = PDF_A4_Breite

            ' The field's start value of 20 is overwritten here on every call, before any totals
            ' are drawn.
            mwst = 0

            ' The first page gets the page header, the address block and the table header; later
            ' pages get only the table header.
            MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
            CreatePageHeader(MyDS, MyPdfPage, 170, 700)
            CreateHeader(MyDS, MyPdfPage)
            CreateTableHeaderOhneGrRaster(MyDS, MyPdfPage, True)

            Dim p As Integer
            Dim PosY As Integer
            Dim PosYend As Integer = 280
            ' Top Y of the left and right table borders on the current page; the borders are drawn
            ' when the page is left, from here down to the last row.
            Dim PosYbR As Integer = 330
            ' Bottom Y of those border lines, set just before they are drawn.
            Dim PosYNext As Integer = 0

            Dim Waehrung As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString.Trim

            ' An empty currency means EUR. EUR and USD become the symbols € and $, and any other
            ' code is shown in upper case, so " chf" prints as "CHF".
            If Waehrung = "" Then Waehrung = "EUR"
            Waehrung = UCase(Waehrung.Trim)
            If Waehrung = "EUR" Then Waehrung = "€"
            If Waehrung = "USD" Then Waehrung = "$"

            ' The first row of the first page starts at Y 315, below the table header at 343.
            PosY = 315

            ' summe_menge counts pieces, summe_preis sums the purchase value (EKPreis × quantity)
            ' and summe_gesamt sums the sales value (VKPreis × quantity) over all positions.
            Dim summe_menge As Integer = 0
            Dim summe_preis As Decimal = 0.0
            Dim summe_gesamt As Decimal = 0.0
            Dim summe_waehrung As String = ""

            ' p is still 0 here, so this reads the first position. An order without positions
            ' throws at this line, and the Catch further down passes the error on.
            Dim MyPreis As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(p).Item("VKPreis"))
            Dim CurrKundeZahlungsbedingung As String = ""

            MyPreis = 0.0
            Dim auftragsart As String = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID").ToString
            ' Each position takes at least two rows. The first holds number, date, article data,
            ' size grid and purchase values; the second holds position text, quantity and sales
            ' values. An optional per-size block and a remark line may follow, then a separator
            ' line.
            For p = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                ' Abfrage der Rabatte
                Dim r1 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt1Value"))
                Dim r2 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt2Value"))
                Dim r3 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt3Value"))
                Dim r4 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt4Value"))
                Dim r5 As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt5Value"))

                Dim SumRab As Decimal = r1 + r2 + r3 + r4 + r5

                Dim Sortiment As String = CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item("Sortiment"))
                Dim AnzSortimente As Integer = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(p).Item("AnzahlSortimente")))

                ' The position number is 1-based, so row 0 prints 1.
                MyPdfPage.addText(CStr((p + 1)), tblSP1, PosY, FONTbold, 8)

                Dim GRDATUM As DateTime = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(p).Item("LfzAb"))
                Dim sTitel As String
                ' For order type 2 the delivery date is always printed. For other types, a date
                ' that is now or earlier is replaced by a language text, and only later dates
                ' print as dd.mm.yy.
                Select Case auftragsart
                    Case "2"
                        sTitel = GetGermanDateDDMMYY(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(p).Item("LfzAb")))
                    Case Else
                        If (GRDATUM <= (Date.Now)) Then
                            sTitel = LangArr.Item(743)
                        Else
                            sTitel = GetGermanDateDDMMYY(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(p).Item("LfzAb")))

                        End If
                End Select
                MyPdfPage.addText(sTitel, tblSP2, PosY, FONT, 8)

                '** PDF
                Dim NewPosX As Integer = tblSP6
                Dim NewPosCalc As Integer = 30
                ' These columns are drawn only when chckNoPrice40 is False; the price columns
                ' below are drawn in both modes.
                If Not chckNoPrice40 Then
                    MyPdfPage.addText(MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelgruppe").ToString(), tblSP3, PosY, FONT, 8)

                    Dim BezeichnungX As String = MyDS.Tables("Auftragspositionen").Rows(p).Item("Bezeichnung1").ToString()

                    ' Longer descriptions are cut to 27 characters plus "...", so the text is at
                    ' most 30 characters wide in the column.
                    If BezeichnungX.Length > 30 Then BezeichnungX = Microsoft.VisualBasic.Left(BezeichnungX, 27) & "..."
                    MyPdfPage.addText(BezeichnungX, tblSP4, PosY, FONT, 8)
                    Dim strFarbe As String = MyDS.Tables("Auftragspositionen").Rows(p).Item("Farbe").ToString.Trim ' Sortiment nach Farbe 7 Stellig
                    ' Colours over 19 characters become 16 characters plus "...", and the code
                    ' "0000" is blanked.
                    If strFarbe.Length > 19 Then strFarbe = Microsoft.VisualBasic.Left(strFarbe, 16) & "..."
                    If "0000".Equals(strFarbe) Then strFarbe = ""

                    Dim CupCode As String = ""

                    CupCode = MyDS.Tables("Auftragspositionen").Rows(p).Item("Bezeichnung4").ToString.Trim
                    If CupCode.Length > 0 Then
                        ' A CUP code is printed only when Bezeichnung4 holds letters A to Z alone.
                        ' It then gets the suffix " - CUP", and the colour loses its last two
                        ' characters, so colour 1234567 prints as 12345. Digits or other signs
                        ' blank the code.
                        If Regex.IsMatch(CupCode, "^[a-zA-Z]+$") Then
                            CupCode &= " - CUP"
                            If (strFarbe.Length > 2) Then strFarbe = strFarbe.Substring(0, strFarbe.Length - 2)
                        Else
                            CupCode = ""
                        End If
                    End If

                    MyPdfPage.addText(strFarbe, tblSP5, PosY, FONT, 8)
                    ' The CUP code goes 12 points below the colour, on the level of the second
                    ' line.
                    MyPdfPage.addText(CupCode, tblSP5, PosY - 12, FONT, 8)

                    Dim grName As String = ""
                    Dim grNameValue As String = ""

                    Dim grMeName As String = ""
                    Dim grMeValue As String = ""
                    Dim grMeValue_pdf As String = ""

                    Dim gesamtanzahl As Decimal = 0.0
                    Dim gesamtpreis As Decimal = 0.0
                    ' Sizes 1 to 19 map to columns GR01 to GR19 and ME01 to ME19; the zero padding
                    ' makes 9 read GR09 and 10 read GR10.
                    For i As Integer = 1 To 19
                        If i < 10 Then
                            grName = "GR" & "0" & CStr(i)
                            grMeName = "ME" & "0" & CStr(i)
                        Else
                            grName = "GR" & CStr(i)
                            grMeName = "ME" & CStr(i)
                        End If
                        grNameValue = CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item(grName))
                        grMeValue = CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item(grMeName))

                        ' A size without a name prints nothing, but NewPosX still moves on below,
                        ' so every size keeps its own fixed column.
                        If Not grNameValue = "" Then
                            MyPdfPage.addText(grNameValue, NewPosX, PosY, Enumerators.predefinedFont.HELVETICABOLD, 8)
                            ' The quantity is printed 12 points below the size name; a quantity of
                            ' 0 formatted with "#" prints as an empty string.
                            MyPdfPage.addText(Format(Val(grMeValue), "#"), NewPosX, PosY - 12, Enumerators.predefinedFont.HELVETICA, 8)
                            If (grMeValue > 0) Then
                            End If
                        End If

                        ' Fixed 30-point step per size, so size 3 lands at 370 + 2 × 30 = 430.
                        NewPosX = NewPosX + NewPosCalc
                    Next
                End If

                ' EKPreis is the purchase price shown on the first line. A price of zero prints as
                ' blank, but its line total still prints 0.00.
                Dim Preis As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis"))
                Dim preisStr As String = Preis.ToString("#,##0.00")

                If Preis = 0 Then preisStr = ""

                ' Price paragraphs are right-aligned in boxes 80 wide that start 45 points left of
                ' the price column; totals use boxes 95 wide that start 35 points left of the
                ' total column.
                MyPdfPage.addParagraph(preisStr, tblSP8 - 45, PosY, FONT, 8, 80, 0, csRIGHT, BLACK)

                Dim gesMenge As Integer = 0
                ' Only quantities ME01 to ME10 go into gesMenge, so both line totals and the order
                ' totals cover these ten sizes. Example: EKPreis 12.50 with quantities 2 and 3
                ' gives gesMenge 5 and a purchase total of 62.50.
                Dim Menge As Integer = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "01"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "02"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "03"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "04"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "05"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "06"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "07"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "08"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "09"))
                gesMenge += Menge

                Menge = CInt(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & "10"))
                gesMenge += Menge
                Dim gpos As Decimal = 0.0
                gpos = (Preis * gesMenge)
                MyPdfPage.addParagraph(gpos.ToString("#,##0.00"), tblSP9 - 35, PosY, FONT, 8, 95, 0, csRIGHT, BLACK)
                ' The second line of the position sits 12 points lower.
                PosY = PosY - 12

                If Not chckNoPrice40 Then
                    Dim AuftragspositionText05 As String = MyDS.Tables("Auftragspositionen").Rows(p).Item("AuftragspositionText05").ToString()

                    If AuftragspositionText05.Length > 30 Then AuftragspositionText05 = Microsoft.VisualBasic.Left(AuftragspositionText05, 27) & "..."
                    MyPdfPage.addText(AuftragspositionText05, tblSP4, PosY, FONT, 8)
                End If

                ' Total pieces of the position go in the quantity column on the second line.
                MyPdfPage.addText(gesMenge, tblSP7, PosY, Enumerators.predefinedFont.HELVETICA, 8)
                ' VKPreis is the sales price; its line total gesemtPos feeds summe_gesamt, which
                ' appears in parentheses under the totals.
                Dim MerkePreis As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(p).Item("VKPreis"))
                MyPdfPage.addParagraph(MerkePreis.ToString("#,##0.00"), tblSP8 - 45, PosY, FONT, 8, 80, 0, csRIGHT, BLACK)
                Dim gesemtPos As Decimal = 0.0
                gesemtPos = MerkePreis * gesMenge
                MyPdfPage.addParagraph(gesemtPos.ToString("#,##0.00"), tblSP9 - 35, PosY, FONT, 8, 95, 0, csRIGHT, BLACK)

                summe_menge += gesMenge
                summe_preis += gpos
                summe_gesamt += gesemtPos

                ' Per-size block for chckNoPrice40. Customer article numbers for this article are
                ' looked up with KundeZahlungsbedingung3 as the customer key. Every size with a
                ' quantity above 0 gets its own 24-point row with description, colour, customer
                ' article number, size name and quantity.
                If chckNoPrice40 = True Then
                    Dim browse As Boolean = True
                    If browse Then
                        PosY = PosY - 12
                        Dim CustomerPayCondition As String = CStr(MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung3"))
                        Dim articleNo As String = MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikel").ToString().Trim
                        Dim colourNo As String = MyDS.Tables("Auftragspositionen").Rows(p).Item("Farbnummer").ToString().Trim
                        Dim grXX As Object = "-"
                        NewPosX = tblSP6
                        Dim StrWhere As String = "(KundenID = '" & CustomerPayCondition.ToString & "') AND (Artikel = '" & articleNo & "') "

                        ' Every matching row adds 19 entries in size order, one per KDArtikelNRGr
                        ' column. With no match the list is empty and the block prints nothing.
                        Dim RowsKundenArtikelnummer() As DataRow = dtKundenArtikelnummer.Select(StrWhere)
                        Dim listValues As New ArrayList

                        For a As Integer = 0 To RowsKundenArtikelnummer.GetUpperBound(0)
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr01")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr02")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr03")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr04")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr05")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr06")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr07")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr08")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr09")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr10")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr11")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr12")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr13")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr14")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr15")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr16")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr17")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr18")).Trim())
                            listValues.Add(Convert.ToString(RowsKundenArtikelnummer(a).Item("KDArtikelNRGr19")).Trim())
                        Next
                        ' Main loop
                        Dim c As Integer = 1

                        Dim bSizeRun As Boolean = False
                        For Each i As String In listValues

                            ' Sizes with no quantity get no row, but NewPosX and c still move on,
                            ' so later sizes keep their fixed columns.
                            If (Convert.ToInt16(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & c.ToString("00"))) > 0) Then

                                Dim BezeichnungX As String = MyDS.Tables("Auftragspositionen").Rows(p).Item("Bezeichnung1").ToString()
                                If BezeichnungX.Length > 30 Then BezeichnungX = Microsoft.VisualBasic.Left(BezeichnungX, 27) & "..."
                                MyPdfPage.addText(BezeichnungX, tblSP4, PosY, FONT, 8)

                                Dim strFarbe As String = MyDS.Tables("Auftragspositionen").Rows(p).Item("Farbe").ToString.Trim ' Sortiment nach Farbe 7 Stellig
                                If strFarbe.Length > 19 Then strFarbe = Microsoft.VisualBasic.Left(strFarbe, 16) & "..."
                                If "0000".Equals(strFarbe) Then strFarbe = ""
                                MyPdfPage.addText(strFarbe, tblSP5, PosY, FONT, 8)
                                If (bSizeRun = False) Then
                                    ' Customer article number in the article column, then the size
                                    ' name and its quantity at the size's own X, with the quantity
                                    ' 12 points lower.
                                    MyPdfPage.addText(i, tblSP3, PosY, FONT, 8)
                                    MyPdfPage.addText(MyDS.Tables("Auftragspositionen").Rows(p).Item("GR" & c.ToString("00")).ToString().Trim(), NewPosX, PosY, FONTbold, 8)
                                    MyPdfPage.addText(MyDS.Tables("Auftragspositionen").Rows(p).Item("ME" & c.ToString("00")).ToString().Trim(), NewPosX, PosY - 12, FONT, 8)
                                End If
                                ' Each printed size uses two text lines (name and quantity), hence
                                ' 24 points.
                                PosY = PosY - 24
                            End If
                            NewPosX += NewPosCalc
                            c += 1
                        Next


                    End If

                End If

                ' A red remark line is added when the position has a customer article, an article
                ' remark or a position remark. The first two get a language label and three
                ' trailing spaces as separator, and the position remark is appended as it stands.
                If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item("Positionsbemerkung")))) > 0 Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item("Kundenartikel")))) > 0 Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelbemerkung")))) > 0 Then
                    PosY = PosY - 12
                    Dim strPosBem As String = String.Empty
                    If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item("Kundenartikel")))) > 0 Then
                        strPosBem += LangArr.Item(150) & ": " & Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item("Kundenartikel"))) & "   "
                    End If
                    If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelbemerkung")))) > 0 Then
                        strPosBem += LangArr.Item(148) & ": " & Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelbemerkung"))) & "   "
                    End If
                    strPosBem += MyDS.Tables("Auftragspositionen").Rows(p).Item("Positionsbemerkung")
                    MyPdfPage.addText(strPosBem, tblSP2, PosY, Enumerators.predefinedFont.HELVETICABOLD, 8, Enumerators.predefinedColor.RED)
                End If

                PosY = PosY - 6
                ' Separator line under each position, from just left of the first column to
                ' tblSPend.
                MyPdfPage.drawLine(tblSP1 - 2, PosY, tblSPend, PosY)
                PosY = PosY - 14
                ' When the next position would start below 95, the left and right borders are
                ' closed at the last row. A fresh page then gets only the table header (at 543),
                ' and rows resume at 515 with the border top at 545. Example: PosY 90 closes the
                ' borders at 104.
                If PosY < PDF_Seitenumbruch Then
                    PosYNext = PosY + 14
                    MyPdfPage.drawLine(tblSP1 - 3, PosYbR, tblSP1 - 3, PosYNext)
                    MyPdfPage.drawLine(tblSPend, PosYbR, tblSPend, PosYNext)

                    MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                    CreateTableHeaderOhneGrRaster(MyDS, MyPdfPage, False)
                    PosY = 515
                    PosYbR = PosY + 30
                End If

            Next
            ' Closes the table frame of the last page 15 points below the last row.
            PosYNext = PosY - 15
            MyPdfPage.drawLine(tblSP1 - 3, PosYbR, tblSP1 - 3, PosYNext)
            MyPdfPage.drawLine(tblSPend, PosYbR, tblSPend, PosYNext)
            MyPdfPage.drawLine(tblSP1 - 3, PosYNext, tblSPend, PosYNext)

            ' Under 119 the totals box would overlap the last rows, so it moves to a new page that
            ' gets a table header and an empty frame down to Y 140.
            If PosY < PDF_SeitenumbruchSumme Then
                MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                CreateTableHeaderOhneGrRaster(MyDS, MyPdfPage, False)
                PosY = 500
                PosYbR = PosY + 30
                PosYNext = PosY - 500 + 140
                MyPdfPage.drawLine(tblSP1 - 3, PosYbR, tblSP1 - 3, PosYNext)
                MyPdfPage.drawLine(tblSPend, PosYbR, tblSPend, PosYNext)
                MyPdfPage.drawLine(tblSP1 - 3, PosYNext, tblSPend, PosYNext)

            End If

            ' Totals box at a fixed height on the current page, framed from Y 125 down to 85
            ' across the table width.
            PosY = 115
            Dim PY1 As Integer = PosY + 10
            Dim PY2 As Integer = PosY - 30

            ' Totals columns are shifted 240 points right, giving X 270, 420, 500, 585, 630 and
            ' 665 for label, pieces, purchase value, discount, tax and total.
            Dim iShift As Integer = 420 - 180
            Dim sum1 As Integer = 30 + iShift
            Dim sum2 As Integer = 180 + iShift
            Dim sum3 As Integer = 260 + iShift
            Dim sum4 As Integer = 345 + iShift
            Dim sum5 As Integer = 390 + iShift
            Dim sum6 As Integer = 425 + iShift

            Dim SumCalc2 As Boolean = False
            ' Order discount in percent from Rabatt; the discount column shows only when it is
            ' above 0.
            Dim sumRdisc As Decimal = Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt"))
            Dim sumRG As Decimal = 0.0
            Dim summeBR As Decimal = 0.0
            Dim salesTax As Decimal = 0.0


            If sumRdisc > 0 Then SumCalc2 = True


            MyPdfPage.drawRectangle(tblSP1 - 3, PY1, tblSPend, PY2, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
            MyPdfPage.addText(" ", sum1, PosY, FONTbold, 9)
            MyPdfPage.addParagraph(LangArr.Item(745), sum2, PosY, FONTbold, 9, 80, 0, csRIGHT, BLACK)
            MyPdfPage.addParagraph(LangArr.Item(465), sum3, PosY, FONTbold, 9, 110, 0, csRIGHT, BLACK)
            'EINKAUFSWERT

            If SumCalc2 Then
                MyPdfPage.addParagraph(LangArr.Item(473), sum4, PosY, FONTbold, 9, 110, 0, csRIGHT, BLACK)

            End If

            If mwst > 0 Then
                MyPdfPage.addParagraph(LangArr.Item(460), sum5, PosY, FONTbold, 9, 110, 0, csRIGHT, BLACK)
            End If

            MyPdfPage.addParagraph(LangArr.Item(461).ToString.Trim, sum6, PosY, FONTbold, 9, 145, 0, csRIGHT, BLACK)
            PosY = PosY - 14
            MyPdfPage.addText(LangArr.Item(422), sum1, PosY, FONTbold, 9)
            MyPdfPage.addParagraph(summe_menge.ToString, sum2, PosY, FONT, 9, 80, 0, csRIGHT, BLACK)

            MyPdfPage.addParagraph(summe_preis.ToString("#,##0.00") & " " & Waehrung, sum3, PosY, FONT, 9, 110, 0, csRIGHT, BLACK)

            If SumCalc2 Then
                ' Example: a purchase value of 1,000.00 and Rabatt 5 give a discount of 50.00 and
                ' sumRG 950.00. Without a discount, summeBR stays 0 and sumRG equals the purchase
                ' value.
                summeBR = (summe_preis * (sumRdisc / 100))
                MyPdfPage.addParagraph(summeBR.ToString("#,##0.00") & " " & Waehrung, sum4, PosY, FONT, 9, 110, 0, csRIGHT, BLACK)
            End If
            sumRG = summe_preis - summeBR
            If mwst > 0 Then
                MyPdfPage.addParagraph(((sumRG * mwst) / 100).ToString("#,##0.00") & " " & Waehrung, sum5, PosY, FONT, 9, 110, 0, csRIGHT, BLACK)
            End If
            ' The sales value appears in parentheses 12 points under the total.
            MyPdfPage.addParagraph("(" & summe_gesamt.ToString("#,##0.00") & " " & Waehrung & ")", sum6, PosY - 12, FONT, 9, 145, 0, csRIGHT, BLACK)
            ' salesTax stays 0, so the printed total is the purchase value after discount.
            Dim salesGesTotal As Decimal = sumRG + salesTax
            MyPdfPage.addParagraph(salesGesTotal.ToString("#,##0.00") & " " & Waehrung, sum6, PosY, FONT, 9, 145, 0, csRIGHT, BLACK)

            ' The footer goes on the page that holds the totals box, with the total pieces and the
            ' final total.
            CreateFooter(MyDS, MyPdfPage, summe_menge, salesGesTotal)

' ++++++++++++++++++++++++++++++++++++++++++++++
' ++++ start Page Summary ++++++++++++++++++++++
' ++++++++++++++++++++++++++++++++++++++++++++++

            Dim PosYSummary As Integer = 490
            Dim PosPageSize As Integer = 14
            ' Always True, so all three summary sections are drawn on every call.
            Dim NewPage As Boolean = True

            If NewPage = True Then ' start Page Uebersicht / Summary

                Dim summe_gesamt_line_sumx As Decimal = summe_preis

                ' First summary section: positions grouped by delivery day, then by
                ' AuftragspositionText01, AuftragspositionText03 and AuftragspositionText05, with
                ' totals per Text03 group and per day.
                MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)

                MyPdfPage.drawRectangle(tblSP1 - 3, 550, tblSPend, 520, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
                MyPdfPage.addParagraph(LangArr.Item(1563).ToString, 0, 530, Enumerators.predefinedFont.HELVETICABOLD, 10, 841, 0, predefinedAlignment.CENTER_ALIGN)

                Dim TopSize As Object = 10
                Dim CellXSL1 As Integer = PDF_Text_Links_Text
                Dim CellXSL2 As Integer = 650
                Dim CellXSL3 As Integer = 750

                Dim cupY As Integer = 1
                Dim article As String = "-"
                Dim grName As String = "-"
                Dim grNameValue As String = "-"
                Dim grMeValue As String = "-"
                Dim ProduktdatenTitel As String = "Artikel"
                Dim zeileSum As String
                Dim NewTableSum As Boolean = True
                Dim ListNewTableSum As Boolean = False
                Dim ListNewYSum As Boolean = True
                Dim tableNewTbl_2 As DataTable

                ' Works on a copy of the positions, so the date change below leaves the data set
                ' as it was.
                tableNewTbl_2 = MyDS.Tables("Auftragspositionen").Clone()

                For Each item As DataRow In MyDS.Tables("Auftragspositionen").Rows
                    tableNewTbl_2.ImportRow(item)
                Next

                Dim strDate As Date
                For r As Integer = 0 To tableNewTbl_2.Rows.Count - 1
                    strDate = CDate(tableNewTbl_2.Rows(r).Item("LfzAb"))
                    ' Delivery dates are reset to midnight so that positions on the same day fall
                    ' into one group in the distinct list below.
                    tableNewTbl_2.Rows(r).Item("LfzAb") = strDate.Date
                Next

                Dim dv_tbl_2_release As DataView = tableNewTbl_2.DefaultView
                Dim uniqueSizes_tbl_2_r As DataTable = dv_tbl_2_release.ToTable(True, "LfzAb")

                Dim uniqueTerm As String = "LfzAb"
                Dim uniquePosText1 As String = "AuftragspositionText01"
                Dim uniquePosText3 As String = "AuftragspositionText03"
                Dim uniquePosText5 As String = "AuftragspositionText05"

                Dim dv_tbl_2_l1 As DataView = tableNewTbl_2.DefaultView
                ' One row per distinct day, in the order the view lists them.
                Dim uniqueSizes_tbl_2_l1 As DataTable = dv_tbl_2_l1.ToTable(True, uniqueTerm)

                Dim i1 As Integer = 1
                For Each drTbl_2_sorted As DataRow In uniqueSizes_tbl_2_l1.Rows

                    ' A day's heading does not start below 95; in that case it moves to a new page
                    ' at 490. These summary pages get no table header.
                    If PosYSummary < PDF_Seitenumbruch Then
                        MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                        PosYSummary = 490
                    End If

                    Dim mnge_tab2_l1 As Integer = 0
                    Dim prijs_tab2_l1 As Decimal = 0.0
                    ' Fresh table with the columns of the positions, filled below with the rows of
                    ' this day only.
                    Dim tblNewTbl_2_l0 As DataTable = MyDS.Tables("Auftragspositionen").Clone()

                    ' Heading: running day number, a language text and the day in parentheses. The
                    ' quantity and value headings are right-aligned in paragraphs of widths
                    ' CellXSL2 and CellXSL3 starting at CellXSL1.
                    zeileSum = i1.ToString & ". " & LangArr.Item(449) & " ( " & drTbl_2_sorted(uniqueTerm) & " )"
                    MyPdfPage.addText(zeileSum, CellXSL1, PosYSummary, FONTbold, TopSize)

                    zeileSum = LangArr.Item(1564).ToString  ' menge
                    MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL2, 0, csRIGHT)

                    zeileSum = LangArr.Item(1565).ToString & " (" & Waehrung & ") " 'Preis 
                    MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL3, 0, csRIGHT)
                    ' Rule 9 points under the heading, then 24 points down to the first group row.
                    PosYSummary = PosYSummary - (PosPageSize - 5)
                    MyPdfPage.drawLine(CellXSL1, PosYSummary, tblSPend, PosYSummary)

                    PosYSummary = PosYSummary - (PosPageSize + 10)
                    i1 += 1

                    ' Group values are put into the filter in single quotes. An apostrophe in a
                    ' position text is doubled so that Select reads it as part of the value.
                    Dim z_tbl_2_l1 As DataRow() = tableNewTbl_2.Select(uniqueTerm & " = '" & drTbl_2_sorted.Item(uniqueTerm) & "' ")
                    For Each row As DataRow In z_tbl_2_l1
                        tblNewTbl_2_l0.ImportRow(row)
                    Next

                    Dim dv_tbl_2_l2 As DataView = tblNewTbl_2_l0.DefaultView
                    ' Distinct Text01 values of the day. The nested loops narrow the rows by
                    ' Text01, then Text03, then Text05, each time copying the matches into a new
                    ' clone.
                    Dim uniqueSizes_tbl_2_l2 As DataTable = dv_tbl_2_l2.ToTable(True, uniquePosText1)
                    ' Durchlauf Saison, Auftragserweiterung

                    For Each drTbl_2_l1_sorted As DataRow In uniqueSizes_tbl_2_l2.Rows
                        Dim tblNewTbl_2_l1 As DataTable = MyDS.Tables("Auftragspositionen").Clone()
                        'Durchlauf der Lieferadressen Nummer
                        Dim z_tbl_2_l2 As DataRow() = tblNewTbl_2_l0.Select(uniquePosText1 & " = '" & drTbl_2_l1_sorted.Item(uniquePosText1).ToString.Replace("'", "''") & "' ")
                        For Each row As DataRow In z_tbl_2_l2
                            tblNewTbl_2_l1.ImportRow(row)
                        Next

                        Dim dv_tbl_2_l3 As DataView = tblNewTbl_2_l1.DefaultView
                        Dim uniqueSizes_tbl_2_l3 As DataTable = dv_tbl_2_l3.ToTable(True, uniquePosText3)

                        For Each drTbl_2_l2_sorted As DataRow In uniqueSizes_tbl_2_l3.Rows

                            Dim tblNewTbl_2_l2 As DataTable = MyDS.Tables("Auftragspositionen").Clone()

                            Dim mnge_tab2_l3 As Integer = 0
                            Dim prijs_tab2_l3 As Decimal = 0.0

                            Dim z_tbl_2_l3 As DataRow() = tblNewTbl_2_l1.Select(uniquePosText3 & " = '" & drTbl_2_l2_sorted.Item(uniquePosText3).ToString.Replace("'", "''") & "' ")
                            For Each row As DataRow In z_tbl_2_l3
                                tblNewTbl_2_l2.ImportRow(row)
                            Next

                            ' Page break check before each Text03 group.
                            If PosYSummary < PDF_Seitenumbruch Then
                                MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                                PosYSummary = 490
                            End If

                            Dim dv_tbl_2_l4 As DataView = tblNewTbl_2_l2.DefaultView
                            Dim uniqueSizes_tbl_2_l5 As DataTable = dv_tbl_2_l4.ToTable(True, uniquePosText5)

                            ' One printed row per distinct Text05 within the Text03 group.
                            For Each drTbl_2_l99_sorted As DataRow In uniqueSizes_tbl_2_l5.Rows


                                Dim tblNewTbl_2_l5 As DataTable = MyDS.Tables("Auftragspositionen").Clone()

                                zeileSum = drTbl_2_l1_sorted.Item("AuftragspositionText01") & " | " & drTbl_2_l1_sorted.Item("AuftragspositionText01") & " | " & drTbl_2_l99_sorted("AuftragspositionText05")

                                Dim mnge_tab2_l5 As Integer = 0
                                Dim prijs_tab2_l5 As Decimal = 0.0

                                Dim arritem100 As DataRow()
                                arritem100 = tblNewTbl_2_l2.Select(uniquePosText5 & " = '" & drTbl_2_l99_sorted.Item(uniquePosText5).ToString.Replace("'", "''") & "' ")
                                ' Quantity and value come from the TotalCount and TotalEKWert
                                ' columns, not from the ME columns used in the position table.
                                For Each row9 As DataRow In arritem100
                                    tblNewTbl_2_l5.ImportRow(row9)
                                    mnge_tab2_l5 += row9("TotalCount")
                                    prijs_tab2_l5 += row9("TotalEKWert")
                                Next

                                ' This inner break uses 100 instead of 95. After it, CellXSL1
                                ' becomes 50, so the row text, the amount paragraphs and the
                                ' subtotal rules move 25 points right for the rest of this
                                ' section.
                                If PosYSummary < 100 Then
                                    MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                                    PosYSummary = 490
                                    CellXSL1 = 50
                                End If

                                Dim tablecupc As Integer = 0

                                ' Row text is Text01 | Text03 | Text05 of the group, such as A | B
                                ' | C, followed by its quantity and value.
                                zeileSum = drTbl_2_l1_sorted.Item("AuftragspositionText01") & " | " & drTbl_2_l2_sorted.Item("AuftragspositionText03") & " | " & drTbl_2_l99_sorted("AuftragspositionText05")
                                MyPdfPage.addText(zeileSum, CellXSL1, PosYSummary, FONT, TopSize)
                                'menge
                                zeileSum = mnge_tab2_l5
                                MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL2, 0, csRIGHT)
                                'preis
                                zeileSum = prijs_tab2_l5.ToString("#,##0.00")
                                MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL3, 0, csRIGHT)

                                ' Group sums roll up: Text05 rows into the Text03 subtotal, and
                                ' Text03 subtotals into the day total.
                                mnge_tab2_l3 += mnge_tab2_l5
                                prijs_tab2_l3 += prijs_tab2_l5
                                PosYSummary = PosYSummary - PosPageSize

                            Next
                            ' Moves back up 7 points so the subtotal rule sits between the last
                            ' row and the subtotal. The rule runs from CellXSL1 + 625 (650 at
                            ' first) to tblSPend.
                            PosYSummary = PosYSummary + 7

                            MyPdfPage.drawLine(CellXSL1 + 625, PosYSummary, tblSPend, PosYSummary)
                            PosYSummary = PosYSummary - PosPageSize
                            zeileSum = mnge_tab2_l3 'menge
                            MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL2, 0, csRIGHT)

                            zeileSum = prijs_tab2_l3.ToString("#,##0.00") 'total value
                            MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL3, 0, csRIGHT)

                            mnge_tab2_l1 += mnge_tab2_l3
                            prijs_tab2_l1 += prijs_tab2_l3

                            PosYSummary = PosYSummary - PosPageSize
                            ' Two empty row heights after each Text03 subtotal.
                            PosYSummary = PosYSummary - PosPageSize

                        Next

                    Next

                    ' Day total: one more empty row, a rule, bold quantity and value, then two
                    ' empty rows.
                    PosYSummary = PosYSummary - PosPageSize
                    PosYSummary = PosYSummary + 7
                    MyPdfPage.drawLine(CellXSL1 + 625, PosYSummary, tblSPend, PosYSummary)
                    PosYSummary = PosYSummary - PosPageSize
                    zeileSum = mnge_tab2_l1
                    MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL2, 0, csRIGHT)
                    zeileSum = prijs_tab2_l1.ToString("#,##0.00")
                    MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL3, 0, csRIGHT)
                    PosYSummary = PosYSummary - PosPageSize
                    PosYSummary = PosYSummary - PosPageSize

                Next
                PosYSummary = PosYSummary - PosPageSize

                PosYNext = 90

            End If ' end Page Uebersicht / Summary

            ' Second summary section: the same grouping by Text01, Text03 and Text05, but over all
            ' positions regardless of day and with Text03 subtotals only; it starts on its own
            ' page.
            If NewPage = True Then ' Page Uebersicht nach Positionstexten

                Dim summe_gesamt_line_sumx As Decimal = summe_preis

                MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                PosYSummary = 490

                MyPdfPage.drawRectangle(tblSP1 - 3, 550, tblSPend, 520, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
                MyPdfPage.addParagraph(LangArr.Item(1563).ToString, 0, 530, Enumerators.predefinedFont.HELVETICABOLD, 10, 841, 0, predefinedAlignment.CENTER_ALIGN)

                Dim TopSize As Object = 10
                Dim CellXSL1 As Integer = PDF_Text_Links_Text
                Dim CellXSL2 As Integer = 650
                Dim CellXSL3 As Integer = 750

                Dim cupY As Integer = 1
                Dim article As String = "-"
                Dim grName As String = "-"
                Dim grNameValue As String = "-"
                Dim grMeValue As String = "-"
                Dim ProduktdatenTitel As String = "Artikel"
                Dim zeileSum As String
                Dim NewTableSum As Boolean = True
                Dim ListNewTableSum As Boolean = False
                Dim ListNewYSum As Boolean = True
                Dim tableNewTbl_2 As DataTable

                tableNewTbl_2 = MyDS.Tables("Auftragspositionen").Clone()

                For Each item As DataRow In MyDS.Tables("Auftragspositionen").Rows
                    tableNewTbl_2.ImportRow(item)
                Next

                Dim strDate As Date
                For r As Integer = 0 To tableNewTbl_2.Rows.Count - 1
                    strDate = CDate(tableNewTbl_2.Rows(r).Item("LfzAb"))
                    tableNewTbl_2.Rows(r).Item("LfzAb") = strDate.Date
                Next

                Dim dv_tbl_2_release As DataView = tableNewTbl_2.DefaultView
                Dim uniqueSizes_tbl_2_r As DataTable = dv_tbl_2_release.ToTable(True, "LfzAb")

                Dim uniqueTerm As String = "LfzAb"
                Dim uniquePosText1 As String = "AuftragspositionText01"
                Dim uniquePosText3 As String = "AuftragspositionText03"
                Dim uniquePosText5 As String = "AuftragspositionText05"

                Dim dv_tbl_2_l1 As DataView = tableNewTbl_2.DefaultView
                Dim uniqueSizes_tbl_2_l1 As DataTable = dv_tbl_2_l1.ToTable(True, uniqueTerm)

                Dim i1 As Integer = 1

                ' ToTable with a single string is the overload that takes a table name, so
                ' tblNewTbl_2_l0 starts as a copy of every position under that table name.
                Dim tblNewTbl_2_l0 As DataTable = tableNewTbl_2.DefaultView.ToTable(uniquePosText1)
                Dim z_tbl_2_l1 As DataRow() = tableNewTbl_2.Select(uniquePosText1 & " = '" & uniquePosText1 & "' ")
                For Each row As DataRow In z_tbl_2_l1
                    tblNewTbl_2_l0.ImportRow(row)
                Next

                Dim dv_tbl_2_l2 As DataView = tblNewTbl_2_l0.DefaultView
                Dim uniqueSizes_tbl_2_l2 As DataTable = dv_tbl_2_l2.ToTable(True, uniquePosText1)

                For Each drTbl_2_l1_sorted As DataRow In uniqueSizes_tbl_2_l2.Rows
                    Dim tblNewTbl_2_l1 As DataTable = MyDS.Tables("Auftragspositionen").Clone()
                    Dim z_tbl_2_l2 As DataRow() = tblNewTbl_2_l0.Select(uniquePosText1 & " = '" & drTbl_2_l1_sorted.Item(uniquePosText1).ToString.Replace("'", "''") & "' ")
                    For Each row As DataRow In z_tbl_2_l2
                        tblNewTbl_2_l1.ImportRow(row)
                    Next

                    Dim dv_tbl_2_l3 As DataView = tblNewTbl_2_l1.DefaultView
                    Dim uniqueSizes_tbl_2_l3 As DataTable = dv_tbl_2_l3.ToTable(True, uniquePosText3)

                    For Each drTbl_2_l2_sorted As DataRow In uniqueSizes_tbl_2_l3.Rows

                        Dim tblNewTbl_2_l2 As DataTable = MyDS.Tables("Auftragspositionen").Clone()

                        Dim mnge_tab2_l3 As Integer = 0
                        Dim prijs_tab2_l3 As Decimal = 0.0

                        Dim z_tbl_2_l3 As DataRow() = tblNewTbl_2_l1.Select(uniquePosText3 & " = '" & drTbl_2_l2_sorted.Item(uniquePosText3).ToString.Replace("'", "''") & "' ")
                        For Each row As DataRow In z_tbl_2_l3
                            tblNewTbl_2_l2.ImportRow(row)
                        Next

                        If PosYSummary < PDF_Seitenumbruch Then
                            MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                            PosYSummary = 490
                        End If

                        Dim dv_tbl_2_l4 As DataView = tblNewTbl_2_l2.DefaultView
                        Dim uniqueSizes_tbl_2_l5 As DataTable = dv_tbl_2_l4.ToTable(True, uniquePosText5)

                        For Each drTbl_2_l99_sorted As DataRow In uniqueSizes_tbl_2_l5.Rows

                            Dim tblNewTbl_2_l5 As DataTable = MyDS.Tables("Auftragspositionen").Clone()

                            zeileSum = drTbl_2_l1_sorted.Item("AuftragspositionText01") & " | " & drTbl_2_l1_sorted.Item("AuftragspositionText01") & " | " & drTbl_2_l99_sorted("AuftragspositionText05")

                            Dim mnge_tab2_l5 As Integer = 0
                            Dim prijs_tab2_l5 As Decimal = 0.0

                            Dim arritem100 As DataRow()
                            arritem100 = tblNewTbl_2_l2.Select(uniquePosText5 & " = '" & drTbl_2_l99_sorted.Item(uniquePosText5).ToString.Replace("'", "''") & "' ")
                            For Each row9 As DataRow In arritem100
                                tblNewTbl_2_l5.ImportRow(row9)
                                mnge_tab2_l5 += row9("TotalCount")
                                prijs_tab2_l5 += row9("TotalEKWert")
                            Next

                            If PosYSummary < 100 Then
                                MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                                PosYSummary = 490
                                CellXSL1 = 50
                            End If

                            Dim tablecupc As Integer = 0

                            zeileSum = drTbl_2_l1_sorted.Item("AuftragspositionText01") & " | " & drTbl_2_l2_sorted.Item("AuftragspositionText03") & " | " & drTbl_2_l99_sorted("AuftragspositionText05")
                            MyPdfPage.addText(zeileSum, CellXSL1, PosYSummary, FONT, TopSize)
                            'menge
                            zeileSum = mnge_tab2_l5
                            MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL2, 0, csRIGHT)
                            'preis
                            zeileSum = prijs_tab2_l5.ToString("#,##0.00")
                            MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL3, 0, csRIGHT)

                            mnge_tab2_l3 += mnge_tab2_l5
                            prijs_tab2_l3 += prijs_tab2_l5
                            PosYSummary = PosYSummary - PosPageSize

                        Next
                        PosYSummary = PosYSummary + 7

                        MyPdfPage.drawLine(CellXSL1 + 625, PosYSummary, tblSPend, PosYSummary)
                        PosYSummary = PosYSummary - PosPageSize
                        zeileSum = mnge_tab2_l3 'menge
                        MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL2, 0, csRIGHT)

                        zeileSum = prijs_tab2_l3.ToString("#,##0.00") 'total value
                        MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL3, 0, csRIGHT)

                        PosYSummary = PosYSummary - PosPageSize
                        PosYSummary = PosYSummary - PosPageSize

                    Next

                Next
                PosYSummary = PosYSummary - PosPageSize

                PosYNext = 90

            End If

            ' Third section: shares of the purchase total per AuftragspositionText01 and
            ' AuftragspositionText03, printed with quantity, value and percent in paragraphs of
            ' widths 350, 450 and 550. It continues on the current page.
            If NewPage = True Then ' Anteile je Positionstext

                Dim summe_gesamt_line_sumx As Decimal = summe_preis

                Dim TopSize As Object = 10
                Dim CellXSL1 As Integer = PDF_Text_Links_Text
                Dim CellXSL2 As Integer = 350
                Dim CellXSL3 As Integer = 450
                Dim CellXSL4 As Integer = 550

                Dim cupY As Integer = 1
                Dim article As String = "-"
                Dim grName As String = "-"
                Dim grNameValue As String = "-"
                Dim grMeValue As String = "-"
                Dim ProduktdatenTitel As String = "Artikel"
                Dim NewTableSum As Boolean = True
                Dim ListNewTableSum As Boolean = False
                Dim ListNewYSum As Boolean = True

                ' Starts a new page only when the previous section ended below 95.
                If PosYSummary < PDF_Seitenumbruch Then
                    MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                    PosYSummary = 490
                End If

                Dim tableNewTbl_3 As DataTable = MyDS.Tables("Auftragspositionen").Clone()

                For Each item As DataRow In MyDS.Tables("Auftragspositionen").Rows
                    tableNewTbl_3.ImportRow(item)
                Next

                Dim dvSorted As New DataView(tableNewTbl_3)
                dvSorted.Sort = "AuftragspositionText01 ASC, AuftragspositionText03 ASC, AuftragspositionText05 ASC"
                Dim tblSorted As DataTable = dvSorted.ToTable()

                Dim dvText01 As DataView = tableNewTbl_3.DefaultView
                Dim uniqueText01 As DataTable = dvText01.ToTable(True, "AuftragspositionText01")

                Dim zeileSum As String = " "
                Dim MengeGesamt As Integer = 0
                Dim PreisGesamt As Decimal = 0.0
                Dim ProzentGesamt As Decimal = 0.0
                Dim currRow As DataRow

                ' Double rule that separates this section from the one above.
                PosYSummary = PosYSummary - 5
                MyPdfPage.drawLine(CellXSL1, PosYSummary, tblSPend, PosYSummary)
                PosYSummary = PosYSummary - 5
                MyPdfPage.drawLine(CellXSL1, PosYSummary, tblSPend, PosYSummary)
                PosYSummary = PosYSummary - 15

                ' One pass per distinct Text01. Its rows are copied and sorted by Text01, Text03
                ' and Text05, so equal Text03 values follow each other.
                For Each drText01 As DataRow In uniqueText01.Rows

                    zeileSum = CStr(drText01("AuftragspositionText01"))
                    Dim rowsText01 As DataRow() = tableNewTbl_3.Select("AuftragspositionText01 = '" & drText01("AuftragspositionText01").ToString.Replace("'", "''") & "' ")
                    Dim tblText01 As DataTable = MyDS.Tables("Auftragspositionen").Clone()
                    For Each row As DataRow In rowsText01
                        tblText01.ImportRow(row)
                    Next

                    Dim dvGruppe As New DataView(tblText01)
                    dvGruppe.Sort = "AuftragspositionText01 ASC, AuftragspositionText03 ASC, AuftragspositionText05 ASC"
                    Dim tblGruppe As DataTable = dvGruppe.ToTable()

                    Dim lastText03 As String = "-"
                    Dim anzText03 As Integer = 0
                    Dim mengeText03 As Integer = 0
                    Dim preisText03 As Decimal = 0.0
                    Dim prozentText03 As Decimal = 0.0
                    Dim rowIdx As Integer = 0

                    ' Control-break walk over the sorted rows: rows with the current Text03 are
                    ' added up. On a new Text03, the finished group (if any) is printed and reset,
                    ' and lastText03 takes the new value. The start value "-" makes row 0 go
                    ' through the Else branch first.
                    For rowIdx = 0 To tblGruppe.Rows.Count - 1
                        currRow = tblGruppe.Rows(rowIdx)
                        If lastText03.Equals(currRow("AuftragspositionText03")) Then
                            ' Quantity is ME01 to ME10, the same ten sizes as gesMenge; the value
                            ' is TotalEKWert.
                            mengeText03 += currRow("ME01")
                            mengeText03 += currRow("ME02")
                            mengeText03 += currRow("ME03")
                            mengeText03 += currRow("ME04")
                            mengeText03 += currRow("ME05")
                            mengeText03 += currRow("ME06")
                            mengeText03 += currRow("ME07")
                            mengeText03 += currRow("ME08")
                            mengeText03 += currRow("ME09")
                            mengeText03 += currRow("ME10")
                            preisText03 += currRow("TotalEKWert")
                            anzText03 += 1
                        Else
                            If rowIdx > 0 Then
                                ' line of the previous group
                                zeileSum = currRow("AuftragspositionText01") & " " & lastText03
                                MyPdfPage.addText(zeileSum, CellXSL1, PosYSummary, FONT, TopSize)
                                zeileSum = mengeText03
                                MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL2, 0, csRIGHT)
                                zeileSum = preisText03.ToString("#,##0.00") & " " & Waehrung
                                MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL3, 0, csRIGHT)
                                ' The share is taken against the purchase total of all positions.
                                ' Example: a group worth 250.00 out of 1,000.00 shows 25.00 %. A
                                ' purchase total of zero leaves the share at 0.
                                If summe_gesamt_line_sumx <> 0 Then prozentText03 = (preisText03 / summe_gesamt_line_sumx) * 100
                                zeileSum = prozentText03.ToString("#,##0.00") & " %"
                                MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL4, 0, csRIGHT)
                                anzText03 = 0
                                MengeGesamt += mengeText03
                                PreisGesamt += preisText03
                                ProzentGesamt += prozentText03
                                mengeText03 = 0
                                preisText03 = 0.0
                                prozentText03 = 0.0
                                ' Page break check after each printed group.
                                If PosYSummary < PDF_Seitenumbruch Then
                                    MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                                    PosYSummary = 490
                                End If
                                PosYSummary = PosYSummary - PosPageSize
                            End If
                            lastText03 = CStr(currRow("AuftragspositionText03"))
                            ' Balances the loop's own increment so the next iteration reads this
                            ' row again; without it, the first row of each new group would not be
                            ' counted.
                            rowIdx -= 1
                        End If
                    Next

                    If PosYSummary < PDF_Seitenumbruch Then
                        MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                        PosYSummary = 490
                    End If
                    ' Prints the last group of this Text01, which the loop leaves open; currRow is
                    ' the last row read.
                    zeileSum = currRow("AuftragspositionText01") & " " & currRow("AuftragspositionText03")
                    MyPdfPage.addText(zeileSum, CellXSL1, PosYSummary, FONT, TopSize)
                    zeileSum = mengeText03
                    MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL2, 0, csRIGHT)
                    zeileSum = preisText03.ToString("#,##0.00") & " " & Waehrung
                    MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL3, 0, csRIGHT)
                    If summe_gesamt_line_sumx <> 0 Then prozentText03 = (preisText03 / summe_gesamt_line_sumx) * 100
                    zeileSum = prozentText03.ToString("#,##0.00") & " %"
                    MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONT, 10, CellXSL4, 0, csRIGHT)
                    PosYSummary = PosYSummary - PosPageSize
                    anzText03 = 0
                    MengeGesamt += mengeText03
                    PreisGesamt += preisText03
                    ProzentGesamt += prozentText03
                    mengeText03 = 0
                    preisText03 = 0.0
                    prozentText03 = 0.0

                Next

                If PosYSummary < PDF_Seitenumbruch Then
                    MyPdfPage = MyPdfDoc.addPage(PdfSize1, PdfSize2)
                    PosYSummary = 490
                End If

                ' Rule over the quantity-to-percent columns, then the section totals. The
                ' percentages add up to 100 only when the TotalEKWert values of all positions sum
                ' to summe_preis, the divisor. Example: groups of 250.00 and 750.00 out of
                ' 1,000.00 give 25.00 % and 75.00 %, total 100.00 %.
                MyPdfPage.drawLine(CellXSL1 + 320, PosYSummary, tblSPend - 245, PosYSummary)
                PosYSummary = PosYSummary - (PosPageSize - 5)
                zeileSum = MengeGesamt
                MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL2, 0, csRIGHT)
                zeileSum = PreisGesamt.ToString("#,##0.00") & " " & Waehrung
                MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL3, 0, csRIGHT)
                zeileSum = ProzentGesamt.ToString("#,##0.00") & " %"
                MyPdfPage.addParagraph(zeileSum, CellXSL1, PosYSummary, FONTbold, 10, CellXSL4, 0, csRIGHT)
                PosYSummary = PosYSummary - PosPageSize
                PosYSummary = PosYSummary - PosPageSize

                PosYNext = 90

            End If

' ++++++++++++++++++++++++++++++++++++++++++++++++++++
' ++++ F I N – Page Summary ++++++++++++++++++++++
' ++++++++++++++++++++++++++++++++++++++++++++++++++++

            For i As Integer = 1 To MyPdfDoc.pdfPages.Count()

                ' pdfPages is zero-based, while i is the page number that gets printed.
                MyPdfPage = MyPdfDoc.pdfPages.Item(i - 1)

                ' Every page gets a centred line at Y 25 with two language texts around the page
                ' number and the page count, such as 2 and 5.
                MyPdfPage.addParagraph(LangArr.Item(438) & " " & i & " " & LangArr.Item(439) & " " & MyPdfDoc.pdfPages.Count().ToString, 0, 25, Enumerators.predefinedFont.HELVETICABOLD, 8, 841, 0, predefinedAlignment.CENTER_ALIGN)
                ' Pages after the first get a running header at Y 560 with strFirstFilename, order
                ' ID and customer name, since only page 1 has the page header.
                If i > 1 Then
                    Dim currKundenID As Integer = CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))
                    Dim KundenIDString As String = ""

                    ' For these two keys, strFirstFilename becomes KundeZahlungsbedingung3; for
                    ' other keys it keeps the value it had, which is empty at this point.
                    If "HUBERHOLDING40".Equals(Customer.ToUpper) Or "HUBERTEST40".Equals(Customer.ToUpper) Then
                        strFirstFilename = MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung3")
                    Else


                        If currKundenID = -1 Then
                            KundenIDString = LangArr.Item(444)
                        ElseIf currKundenID < -1 Then
                            KundenIDString = CStr(currKundenID * -1)
                        Else
                            KundenIDString = currKundenID.ToString
                        End If
                    End If

                    MyPdfPage.addParagraph(strFirstFilename & " / " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID") & " / " & MyDS.Tables("Auftraege").Rows(0).Item("KundeName1"), 0, 560, Enumerators.predefinedFont.HELVETICABOLD, 8, 842, 0, predefinedAlignment.CENTER_ALIGN)
                End If

            Next

        Catch ex As Exception
            Throw
        End Try

        ' With paymentText, the name also gets a time stamp from GetDateAsFilenameYYYYMMDDHHMMSS,
        ' so repeated runs give different names. Without it, every run for the same order gives
        ' the same name.
        If paymentText Then
            strFirstFilename = MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung3") & "_" & MyDS.Tables("Auftraege").Rows(0).Item("KundeName1") & "_" & GetDateAsFilenameYYYYMMDDHHMMSS(Now)
        Else
            strFirstFilename = MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung3") & "_" & MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString
        End If
        strFirstFilename = GetSafeFileNamePart(strFirstFilename)

        ' The file name is Auftrag_, then the customer, then KundeZahlungsbedingung3 and
        ' KundeName1 joined with "_". Characters in the name that Windows forbids in file names
        ' are replaced with "_".
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & Customer & "_" & strFirstFilename & ".pdf"
        MyPdfDoc.createPDF(GeneratedPDFFile)

    End Sub

    ''' <summary>
    ''' Draws the top of page 1. Customer texts 1 to 4 go at X 25 and texts 5 to 8 at X 190, each
    ''' column running from Y 560 down in 10-point steps. Then come the logo and a bold title 18
    ''' points under the text block (Y 502), made of a language text and AuftragsartText.
    ''' </summary>
    Public Sub CreatePageHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, Optional ByVal logoX As Double = 460, Optional ByVal logoY As Integer = 780)
        '*** PageHeader PDF

        Dim PDF_Text_XX_1 As Integer = PDF_Text_Links_Text
        Dim PDF_Text_XX_2 As Integer = 190
        Dim PDF_Text_XX_3 As Integer = 360
        Dim PDF_Text_Y As Integer = PDF_Text_Oben

        Dim myPosY As Integer = 0

        myPosY = PDF_Text_Y

        uniRepDOCPage.addText(kundenTexteArr(1).ToString(), PDF_Text_XX_1, myPosY, Enumerators.predefinedFont.HELVETICABOLD, 8)
        myPosY -= 10
        uniRepDOCPage.addText(kundenTexteArr(2).ToString(), PDF_Text_XX_1, myPosY, Enumerators.predefinedFont.HELVETICA, 8)
        myPosY -= 10
        uniRepDOCPage.addText(kundenTexteArr(3).ToString(), PDF_Text_XX_1, myPosY, Enumerators.predefinedFont.HELVETICA, 8)
        myPosY -= 10
        uniRepDOCPage.addText(kundenTexteArr(4).ToString(), PDF_Text_XX_1, myPosY, Enumerators.predefinedFont.HELVETICA, 8)
        myPosY -= 10

        myPosY = PDF_Text_Y

        uniRepDOCPage.addText(kundenTexteArr(5).ToString(), PDF_Text_XX_2, myPosY, Enumerators.predefinedFont.HELVETICA, 8)
        myPosY -= 10
        uniRepDOCPage.addText(kundenTexteArr(6).ToString(), PDF_Text_XX_2, myPosY, Enumerators.predefinedFont.HELVETICA, 8)
        myPosY -= 10
        uniRepDOCPage.addText(kundenTexteArr(7).ToString(), PDF_Text_XX_2, myPosY, Enumerators.predefinedFont.HELVETICA, 8)
        myPosY -= 10
        uniRepDOCPage.addText(kundenTexteArr(8).ToString(), PDF_Text_XX_2, myPosY, Enumerators.predefinedFont.HELVETICA, 8)
        myPosY -= 10

        Dim path As String
        path = ImageFolder & "\\" & PDF_Logo
        ' Falls back to a default logo file in ImageFolder when the chosen file is missing.
        If File.Exists(path) = False Then path = ImageFolder & "\solrolio.jpg"

        Try
            If File.Exists(path) Then
                ' Position and size of the logo depend on the customer key; a key that matches
                ' none of the three tests loads the image and draws nothing. The image is disposed
                ' after the addImage calls.
                Dim i As Image = Image.FromFile(path)
                If "HUBERTEST50".Equals(Customer.ToUpper) Or "HUBERHOLDING50".Equals(Customer.ToUpper) Then uniRepDOCPage.addImage(i, 646, 497, 48, 171)
                If "HUBERTEST40".Equals(Customer.ToUpper) Or "HUBERHOLDING40".Equals(Customer.ToUpper) Then uniRepDOCPage.addImage(i, 741, 497, 86, 75)
                If "HUBERTEST".Equals(Customer.ToUpper) Or "HUBERTEST30".Equals(Customer.ToUpper) Or "HUBERHOLDING30".Equals(Customer.ToUpper) Then uniRepDOCPage.addImage(i, 392, 765, 61, 185)

                i.Dispose()
            Else
                ' Reached only when neither file exists. The path overload is tried, and any
                ' exception falls into the empty Catch, so a missing logo does not stop the
                ' document.
                uniRepDOCPage.addImage(path, 70, 750, 72, 236)

            End If
        Catch ex As Exception

        End Try
        '*** header Y Size 40
        myPosY -= 18
        uniRepDOCPage.addText(LangArr.Item(740) & " - " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartText").ToString(), PDF_Text_XX_1, myPosY, _
                    Enumerators.predefinedFont.HELVETICABOLD, 12)

    End Sub


    ''' <summary>
    ''' Draws the address block of page 1 in three framed boxes 100 points under the top line:
    ''' customer address, delivery address, and a label column with its values. It also sets
    ''' tblSPend to the right margin, which the table drawn afterwards depends on.
    ''' </summary>
    Public Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)
        '******************************************
        '*** 1 Tabelle - 2 Zeile 9 Spalten
        '******************************************

        Dim currVertreter As DataRow = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")))

        Dim PDF_Text_XX_1 As Integer = PDF_Text_Links_Text
        Dim PDF_Text_XX_2 As Integer = 290
        Dim PDF_Text_XX_3 As Integer = 565
        Dim PDF_Text_XX_4 As Integer = 665
        Dim PDF_Text_Y As Integer = PDF_Text_Oben

        tblSPend = PDF_Text_Rechts

        ' The block starts at Y 460, and the boxes run from 475 down to 382.
        PDF_Text_Y -= 100

        ' ++++++ Block One Main Title Kunden Adresse ++++++++++++++

        'Main frame key col 1
        uniRepDOCPage.drawRectangle(PDF_Text_XX_1 - 5, PDF_Text_Y + 15, PDF_Text_XX_2 - 5, PDF_Text_Y - 78, BLACK, WHITE, 1, predefinedLineStyle.SOLID)
        'Main frame key col 2
        uniRepDOCPage.drawRectangle(PDF_Text_XX_2 - 5, PDF_Text_Y + 15, PDF_Text_XX_3 - 5, PDF_Text_Y - 78, BLACK, WHITE, 1, predefinedLineStyle.SOLID)

        'Main frame key col 3
        uniRepDOCPage.drawRectangle(PDF_Text_XX_3 - 5, PDF_Text_Y + 15, tblSPend, PDF_Text_Y - 78, BLACK, WHITE, 1, predefinedLineStyle.SOLID)

        Dim myStr As String = "-"
        Dim ColSize As Short = 8

        Dim Zeilenabstand As Integer = 0


        '*** First COL
        '*** Top line 15 Font
        Zeilenabstand = PDF_Text_Y
        uniRepDOCPage.addText(LangArr.Item(196).ToUpper, _
                             PDF_Text_XX_1, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICABOLD, 9)

        '*** Customer Adress Information
        Zeilenabstand -= 12
        myStr = MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString()
        ColSize = 8
        ' Long lines shrink the font: over 49 characters gives 7 pt, over 54 gives 6 pt and over
        ' 60 gives 5 pt, so a 57-character name prints at 6 pt. The same steps repeat for each
        ' address line below.
        If myStr.Length > 49 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5
        uniRepDOCPage.addText(myStr, PDF_Text_XX_1, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, ColSize)

        Zeilenabstand -= 12
        myStr = MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString()
        ColSize = 8
        If myStr.Length > 49 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5
        uniRepDOCPage.addText(myStr, PDF_Text_XX_1, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, ColSize)


        Zeilenabstand -= 12
        myStr = MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString()
        ColSize = 8
        If myStr.Length > 49 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5
        uniRepDOCPage.addText(myStr, PDF_Text_XX_1, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, ColSize)

        Zeilenabstand -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString() & " " & _
                              MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString(), _
                              PDF_Text_XX_1, Zeilenabstand, Enumerators.predefinedFont.HELVETICA, 8)

        Zeilenabstand -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString(), _
                              PDF_Text_XX_1, Zeilenabstand, Enumerators.predefinedFont.HELVETICA, 8)

        '*** Second COL
        Zeilenabstand = PDF_Text_Y
        ' The delivery address column starts at X 290, with the same layout as the customer
        ' column.
        uniRepDOCPage.addText(LangArr.Item(471).ToUpper, _
                              PDF_Text_XX_2, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICABOLD, 9)

        Zeilenabstand -= 12
        myStr = MyDS.Tables("Auftraege").Rows(0).Item("LieferName1").ToString()
        ColSize = 8
        If myStr.Length > 49 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5
        uniRepDOCPage.addText(myStr, PDF_Text_XX_2, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, ColSize)
        Zeilenabstand -= 12
        myStr = MyDS.Tables("Auftraege").Rows(0).Item("LieferName2").ToString()
        ColSize = 8
        If myStr.Length > 49 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5
        uniRepDOCPage.addText(myStr, PDF_Text_XX_2, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, ColSize)

        Zeilenabstand -= 12
        ColSize = 8
        myStr = MyDS.Tables("Auftraege").Rows(0).Item("Lieferstrasse").ToString()
        ColSize = 8
        If myStr.Length > 49 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5
        uniRepDOCPage.addText(myStr, PDF_Text_XX_2, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, ColSize)
        Zeilenabstand -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ").ToString() & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt").ToString(), _
                              PDF_Text_XX_2, Zeilenabstand, Enumerators.predefinedFont.HELVETICA, 8)
        Zeilenabstand -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Lieferland").ToString(), _
                              PDF_Text_XX_2, Zeilenabstand, Enumerators.predefinedFont.HELVETICA, 8)


        '*** Third COL
        Zeilenabstand = PDF_Text_Y
        uniRepDOCPage.addText(LangArr.Item(741), _
                              PDF_Text_XX_3, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICABOLD, 9)
        Zeilenabstand -= 12
        uniRepDOCPage.addText(LangArr.Item(372), _
                              PDF_Text_XX_3, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, 8)
        Zeilenabstand -= 10
        uniRepDOCPage.addText(LangArr.Item(160), _
                       PDF_Text_XX_3, Zeilenabstand, _
                       Enumerators.predefinedFont.HELVETICA, 8)
        Zeilenabstand -= 10
        uniRepDOCPage.addText(LangArr.Item(742), _
                        PDF_Text_XX_3, Zeilenabstand, _
                        Enumerators.predefinedFont.HELVETICA, 8)
        Zeilenabstand -= 10
        uniRepDOCPage.addText(LangArr.Item(215), _
                        PDF_Text_XX_3, Zeilenabstand, _
                        Enumerators.predefinedFont.HELVETICA, 8)
        Zeilenabstand -= 10
        uniRepDOCPage.addText(LangArr.Item(172), _
                        PDF_Text_XX_3, Zeilenabstand, _
                        Enumerators.predefinedFont.HELVETICA, 8)
        Zeilenabstand -= 10
        uniRepDOCPage.addText(LangArr.Item(173), _
                        PDF_Text_XX_3, Zeilenabstand, _
                        Enumerators.predefinedFont.HELVETICA, 8)
        Zeilenabstand -= 10
        uniRepDOCPage.addText(LangArr.Item(309), _
                        PDF_Text_XX_3, Zeilenabstand, _
                        Enumerators.predefinedFont.HELVETICA, 8)

        '*** 4 COL
        Zeilenabstand = PDF_Text_Y
        ' Values line up with the labels: order ID, order date, customer number, customer order,
        ' sales rep, phone, e-mail and tax ID.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString(), _
                            PDF_Text_XX_4, Zeilenabstand, Enumerators.predefinedFont.HELVETICABOLD, 9)


        Zeilenabstand -= 12
        Dim DateTimePicker1 As Date = Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
        ' The date has no zero padding, so day 5 of month 3 prints 5.3. followed by the four-digit
        ' year.
        uniRepDOCPage.addText(CStr(DateTimePicker1.Day) + "." + CStr(DateTimePicker1.Month) + "." + _
               CStr(DateTimePicker1.Year), PDF_Text_XX_4, Zeilenabstand, Enumerators.predefinedFont.HELVETICA, 8)

        Zeilenabstand -= 10
        Dim currCompanyNo As Integer = CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID"))
        Dim KundenID As String = ""
        ' -1 shows a language text; any other ID shows the order's KundeZahlungsbedingung1 instead
        ' of the ID.
        If currCompanyNo = -1 Then
            KundenID = LangArr.Item(444)
        ElseIf currCompanyNo < -1 Then
            KundenID = MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung1")
        Else
            KundenID = MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung1")
        End If

        uniRepDOCPage.addText(KundenID, _
                              PDF_Text_XX_4, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, 8)


        Zeilenabstand -= 10
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString(), _
                              PDF_Text_XX_4, Zeilenabstand, Enumerators.predefinedFont.HELVETICA, 8)


        Zeilenabstand -= 10
        ColSize = 8
        myStr = "(" & MyDS.Tables("Auftraege").Rows(0).Item("VertreterID").ToString() & ") " & MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString()
        ColSize = 8
        If myStr.Length > 49 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5

        uniRepDOCPage.addText(myStr, PDF_Text_XX_4, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, ColSize)

        Zeilenabstand -= 10

        ColSize = 8
        myStr = currVertreter("Telefon").ToString().Trim
        ColSize = 8
        If myStr.Length > 49 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5

        uniRepDOCPage.addText(myStr, PDF_Text_XX_4, Zeilenabstand, _
                              Enumerators.predefinedFont.HELVETICA, ColSize)


        Zeilenabstand -= 10
        ColSize = 8
        myStr = currVertreter("Email").ToString().Trim
        ColSize = 8
        ' The e-mail line starts shrinking at 40 characters instead of 50.
        If myStr.Length > 39 Then ColSize = 7
        If myStr.Length > 54 Then ColSize = 6
        If myStr.Length > 60 Then ColSize = 5

        uniRepDOCPage.addText(myStr, _
                              PDF_Text_XX_4, Zeilenabstand, Enumerators.predefinedFont.HELVETICA, ColSize)


        Zeilenabstand -= 10
        myStr = MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").ToString()
        ' Reuses the font size left over from the e-mail line.
        uniRepDOCPage.addText(myStr, PDF_Text_XX_4, Zeilenabstand, Enumerators.predefinedFont.HELVETICA, ColSize)

        'PDF_Positionsbemerkung

        Dim Bemerkung As String = MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString()
        ' Order remark in dark red, 32 points under the last value line at Y 356, just above the
        ' table header box that starts at 353.
        If Bemerkung.Length > 0 Then
            Zeilenabstand -= 32
            uniRepDOCPage.addText(Bemerkung, PDF_Text_XX_1, Zeilenabstand, FONT, 9, predefinedColor.DARKRED)
        End If


    End Sub

    ''' <summary>
    ''' Draws the column header row: nine framed boxes 25 points high around Y, with column titles
    ''' on the first line and a CUP label, a purchase label and the currency in parentheses on the
    ''' second. mitHeader picks Y 343 for page 1, under the address block, or 543 for continuation
    ''' pages.
    ''' </summary>
    Public Sub CreateTableHeaderOhneGrRaster(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal mitHeader As Boolean)
        '**********************************
        ' ** Create table header
        '**********************************

        Dim PDF_Text_Y As Integer

        PDF_Text_Y = PDF_Text_Oben
        If mitHeader Then
            PDF_Text_Y = 343
        Else
            PDF_Text_Y = 543
        End If

        ' Same currency mapping as in MakePDF, so the header symbol matches the amounts.
        Dim CurrencyWrite As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString.Trim

        If CurrencyWrite = "" Then CurrencyWrite = "EUR"
        CurrencyWrite = UCase(CurrencyWrite.Trim)
        If CurrencyWrite = "EUR" Then CurrencyWrite = "€"
        If CurrencyWrite = "USD" Then CurrencyWrite = "$"

        Dim Schriftgroesse As Integer = 0
        Dim y_line_top As Integer = PDF_Text_Y + 10
        Dim y_line_butt As Integer = PDF_Text_Y - 15
        Dim iCellwidthSize As Integer = 10

        ' Boxes reach from 3 or 5 points left of each column start to start + width. The last box
        ' ends at tblSPend, so it follows the value set by CreateHeader.
        uniRepDOCPage.drawRectangle(tblSP1 - 3, y_line_top, tblSP1 + tblSP1br, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
        uniRepDOCPage.drawRectangle(tblSP2 - 3, y_line_top, tblSP2 + tblSP2br, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)

        uniRepDOCPage.drawRectangle(tblSP3 - 3, y_line_top, tblSP3 + tblSP3br, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
        uniRepDOCPage.drawRectangle(tblSP4 - 3, y_line_top, tblSP4 + tblSP4br, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
        uniRepDOCPage.drawRectangle(tblSP5 - 5, y_line_top, tblSP5 + tblSP5br, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
        uniRepDOCPage.drawRectangle(tblSP6 - 3, y_line_top, tblSP6 + tblSP6br, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
        uniRepDOCPage.drawRectangle(tblSP7 - 5, y_line_top, tblSP7 + tblSP7br, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
        uniRepDOCPage.drawRectangle(tblSP8 - 5, y_line_top, tblSP8 + tblSP8br, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)
        uniRepDOCPage.drawRectangle(tblSP9 - 3, y_line_top, tblSPend, y_line_butt, predefinedColor.BLACK, predefinedColor.WHITE, 1, predefinedLineStyle.SOLID)


        '*** header Y Size 40
        uniRepDOCPage.addText(LangArr.Item(445), tblSP1, PDF_Text_Y, FONTbold, 8) ' GroesseIntern
        uniRepDOCPage.addText(LangArr.Item(2500), tblSP2, PDF_Text_Y, FONTbold, 8) ' GroesseIntern
        uniRepDOCPage.addText(LangArr.Item(346), tblSP3, PDF_Text_Y, FONTbold, 8) 'Artikel
        uniRepDOCPage.addText(LangArr.Item(105), tblSP4, PDF_Text_Y, FONTbold, 8) 'Bezeichnung
        uniRepDOCPage.addText(LangArr.Item(446), tblSP5, PDF_Text_Y, FONTbold, 8) 'Farbe
        uniRepDOCPage.addText(LangArr.Item(2501), tblSP6, PDF_Text_Y, FONTbold, 8) 'Grössen
        uniRepDOCPage.addText(LangArr.Item(744), tblSP7, PDF_Text_Y, FONTbold, 8) 'Menge
        uniRepDOCPage.addParagraph(LangArr.Item(149), tblSP8 - 55, PDF_Text_Y, FONTbold, 8, 100, 0, csRIGHT, BLACK) 'Preis
        uniRepDOCPage.addParagraph(LangArr.Item(422), tblSP9 - 35, PDF_Text_Y, FONTbold, 8, 100, 0, csRIGHT, BLACK) 'Gesamt

        PDF_Text_Y -= iCellwidthSize
        uniRepDOCPage.addText(" ", tblSP1, PDF_Text_Y, Enumerators.predefinedFont.HELVETICABOLD, 8)
        uniRepDOCPage.addText(" ", tblSP2, PDF_Text_Y, Enumerators.predefinedFont.HELVETICABOLD, 8)
        uniRepDOCPage.addText(" ", tblSP3, PDF_Text_Y, Enumerators.predefinedFont.HELVETICABOLD, 8)
        uniRepDOCPage.addText(LangArr.Item(1500), tblSP4, PDF_Text_Y, FONTbold, 8) 'CUP
        uniRepDOCPage.addText(" ", tblSP5, PDF_Text_Y, Enumerators.predefinedFont.HELVETICABOLD, 8)
        uniRepDOCPage.addText(" ", tblSP6, PDF_Text_Y, Enumerators.predefinedFont.HELVETICABOLD, 8)
        uniRepDOCPage.addText(" ", tblSP6, PDF_Text_Y, Enumerators.predefinedFont.HELVETICABOLD, 8)

        uniRepDOCPage.addParagraph(LangArr.Item(421), tblSP8 - 55, PDF_Text_Y, FONTbold, 8, 100, 0, csRIGHT, BLACK) 'Einkauf
        uniRepDOCPage.addParagraph("(" & CurrencyWrite & ")", tblSP9 - 40, PDF_Text_Y, FONTbold, 8, 100, 0, csRIGHT, BLACK)

    End Sub

    Public Sub CreateTableHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal mitHeader As Boolean)
        '**********************************
        ' ** Create table header
        '**********************************

    End Sub

    ''' <summary>
    ''' Draws the footer of the totals page: customer texts 9 and 10 centred at Y 70 and 15, a
    ''' bitmap with a summary line, the order date and the decoded signature, and a signature rule
    ''' with a label on the right. anzahl and preis are the piece count and final total from
    ''' MakePDF.
    ''' </summary>
    Public Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal anzahl As Integer, ByVal preis As Decimal)
        '*****************************************************
        ' ** Fußzeile - Bemerkung, Firmenadresse, Bankverbindung

        Dim Zeilenabstand As Integer = 70

        uniRepDOCPage.addParagraph(kundenTexteArr(9).Trim, 1, Zeilenabstand, Enumerators.predefinedFont.HELVETICABOLD, 9, 841, 0, predefinedAlignment.CENTER_ALIGN, predefinedColor.BLACK) 'statischer Text unter Anmerkungen
        uniRepDOCPage.addParagraph(kundenTexteArr(10).Trim, 1, 15, Enumerators.predefinedFont.HELVETICA, 8, 841, 0, predefinedAlignment.CENTER_ALIGN, predefinedColor.BLACK)
        '*** header Y Size 40
        Zeilenabstand -= 25

        ' Customer ID without its sign, then pieces and total, as in "1234 5 pcs 950.00 eur". The
        ' suffix is always eur whatever the order currency, and 0 pieces print as an empty number.
        Dim strCompany As String = Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString
        strCompany += " " & Format(anzahl, "#") & " pcs"
        strCompany += " " & preis.ToString("#,##0.00") & " eur"

        Dim strDatum As String = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString()
        Dim footerBitmap As Bitmap

        ' An 800 × 368 pixel canvas, cleared to white before drawing. The bitmap and gphDraw are
        ' disposed in the Finally block even when decoding throws.
        footerBitmap = New Bitmap(800, 368)
        gphDraw = Graphics.FromImage(footerBitmap)
        Try
        Dim strSig As String
        Try
            ' A missing Signatur column, or a DBNull value that fails the string conversion,
            ' throws here, and the inner Catch turns it into an empty signature.
            strSig = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            strSig = ""
        End Try


        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        parseString(gphDraw, 0, -32, strCompany)
        parseString(gphDraw, 0, 32, strDatum)

        ' Signature format: four hex digits per point, two for X and two for Y. A Y above 127
        ' starts a new stroke at (X, Y - 128) without drawing; otherwise a line is drawn from the
        ' previous point, with both points scaled by 4. Example: 0A14 then 1E14 draws from (40,
        ' 80) to (120, 80), and a following 0A94 moves to (40, 80). The text length must be a
        ' multiple of four, or the last Substring throws.
        If Not strSig = "" Then
            SigData = strSig
            If SigData.Length > 0 Then

                Dim iPos, omx, omy, mx, moveY As Short
                iPos = 0
                mx = 0 : omx = 0 : moveY = 0 : omy = 0
                ' The start point is the first pair, so a first point with Y up to 127 draws a
                ' line of zero length.
                omx = Short.Parse(SigData.Substring(iPos, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                omy = Short.Parse(SigData.Substring(iPos + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                Do While iPos < strSig.Length


                    Dim x1 As String = SigData.Substring(iPos, 2)
                    Dim y1 As String = SigData.Substring(iPos + 2, 2)

                    mx = Short.Parse(x1, System.Globalization.NumberStyles.AllowHexSpecifier)
                    moveY = Short.Parse(y1, System.Globalization.NumberStyles.AllowHexSpecifier)

                    If moveY > 127 Then
                        omx = mx
                        omy = moveY - 128
                    Else
                        gphDraw.DrawLine(szinToll, omx * 4, omy * 4, mx * 4, moveY * 4)
                        omx = mx
                        omy = moveY

                    End If
                    iPos += 4
                Loop

                ' Lowers the bitmap's resolution by the same factor 4 used for the strokes; a zero
                ' horizontal resolution skips the change.
                If footerBitmap.HorizontalResolution > 0 Then footerBitmap.SetResolution(CSng(footerBitmap.HorizontalResolution / 4), CSng(footerBitmap.VerticalResolution / 4))

                ' The bitmap is added only when a signature is present, so without one the summary
                ' text and date drawn on it do not reach the page.
                uniRepDOCPage.addImage(footerBitmap, 400, Zeilenabstand, 46, 100)

            End If
        End If

        Finally
        footerBitmap.Dispose()
        gphDraw.Dispose()
        End Try
        ' Signature rule from X 640 to tblSPend at Y 33, with a language label below it at Y 18.
        Zeilenabstand -= 12
        uniRepDOCPage.drawLine(640, Zeilenabstand, tblSPend, Zeilenabstand, predefinedColor.BLACK, 1)

        Zeilenabstand -= 10
        uniRepDOCPage.addText(LangArr.Item(417), 640, (Zeilenabstand - 5), predefinedFont.HELVETICA, 10)


    End Sub

#Region "Read Database for needed Information - Access Database"

    ''' <summary>
    ''' Reads KundenText01 for one customer with a parameterised query. With several rows the last
    ''' one wins, and no row or any error returns the text read so far, normally empty.
    ''' CloseConnection closes the connection together with the reader, and the Finally closes it
    ''' when the reader was never opened.
    ''' </summary>
    Public Function GetKundenText01(ByVal KundenID As String) As String
        Dim KundenText As String = ""
        Dim conn As New SqlClient.SqlConnection(ServerConnectionString("CSHUBERHOLDING30"))
        Dim cmd As New SqlClient.SqlCommand("SELECT KundenText01 FROM Kunden WHERE KundenID = @KundenID", conn)
        cmd.Parameters.AddWithValue("@KundenID", KundenID.Trim)


        cmd.CommandType = CommandType.Text
        Dim myreader As SqlClient.SqlDataReader
        Try
            conn.Open()
            ' READ CONSTRAINT INFO
            myreader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While myreader.Read()
                KundenText = myreader.Item("KundenText01")
            End While
            myreader.Close()
        Catch ex As Exception

        Finally
            conn.Close()
        End Try

        Return KundenText

    End Function

    Public Function GetKundenArtikelnummer(ByVal KundenID As String, ByVal Artikel As String, ByVal grXX As String) As ArrayList
        Dim al As New ArrayList

        Return al
    End Function

    ''' <summary>
    ''' Loads all columns of Auftraege_Zusatzinfos for one order. An ID of Nothing is sent as an
    ''' empty string, and any failure returns Nothing instead of a table, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Function GetAuftragsZusatzInfos(ByVal aid As String) As DataTable
        Dim dtOP_Infos As New DataTable
        Dim conn As New SqlClient.SqlConnection(ServerConnectionString("CSHUBERHOLDING30"))
        Dim cmd As New SqlClient.SqlCommand("SELECT * " & _
            "FROM Auftraege_Zusatzinfos where AuftragsID = @AuftragsID", conn)
        cmd.Parameters.AddWithValue("@AuftragsID", If(aid, String.Empty))

        cmd.CommandType = CommandType.Text
        Try
            conn.Open()
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtOP_Infos)
        Catch ex As Exception
            dtOP_Infos = Nothing
        Finally
            conn.Close()
        End Try

        Return dtOP_Infos
    End Function


    ''' <summary>
    ''' Opens the database file named after Customer, under the user's application data folder, with
    ''' the Jet OLE DB provider and fills a table named kunden from Kunden. Errors are shown in a
    ''' message box, and the connection is closed in every case.
    ''' </summary>
    Public Function GetAuftragspositionenZusatzInfos(ByVal apid As String) As DataTable
        Dim sSql As String = "SELECT * FROM Auftragspositionen_Zusatzinfos where AuftragspositionID = '" & apid & "'"

        Dim ds As New DataSet
        Dim _connectto As String = ""

        sSql = "SELECT * FROM Kunden"

        _connectto = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), Customer & ".mdb")

        Dim oledbconnection As New OleDb.OleDbConnection
        oledbconnection = New OleDb.OleDbConnection(_connectto)


        Dim datasetcommand As New OleDb.OleDbDataAdapter(sSql, oledbconnection)
        Try

            oledbconnection.Open()
            datasetcommand.Fill(ds, "kunden")
            datasetcommand.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            oledbconnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' The year comes from characters 3 and 4 of its text, so a four-digit year is assumed; day 5
    ''' of month 3 gives 05.03. followed by those two digits.
    ''' </summary>
    Private Function GetGermanDateDDMMYY(ByVal myDate As DateTime) As String
        'This function gives German date (dd.mm.jj) by receiving DateTime object 
        Return System.String.Concat(myDate.Day.ToString.PadLeft(2, "0"c),
                                    ".",
                                    myDate.Month.ToString.PadLeft(2, "0"c),
                                    ".",
                                    myDate.Year.ToString.Substring(2, 2))
    End Function
    ''' <summary>
    ''' Same padding as GetGermanDateDDMMYY, but with the full year text.
    ''' </summary>
    Private Function GetGermanDateDDMMYYYY(ByVal myDate As DateTime) As String
        'This function gives German date (dd.mm.jjjj) by receiving DateTime object 
        Return System.String.Concat(myDate.Day.ToString.PadLeft(2, "0"c),
                                    ".",
                                    myDate.Month.ToString.PadLeft(2, "0"c),
                                    ".",
                                    myDate.Year.ToString)
    End Function


    ''' <summary>
    ''' Looks up the delivery week in TABLieferTermine and returns its LfzAb and LfzBis through the
    ''' ByRef arguments. Only the first matching row is read, and a week without a row makes Rows(0)
    ''' throw. Each ToTable call builds a new table from the filtered view.
    ''' </summary>
    Public Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As DateTime, ByRef lfzbis As DateTime)
        Dim filterexpr As String = ""
        Dim dv As New DataView(TABLieferTermine)
        Dim str As String

        str = lieferkw.Trim

        dv.RowFilter = "LieferKW = '" + str + "'"

        lfzab = System.Convert.ToDateTime(dv.ToTable.Rows(0).Item("LfzAb"))
        lfzbis = System.Convert.ToDateTime(dv.ToTable.Rows(0).Item("LfzBis"))


    End Sub

    ''' <summary>
    ''' Returns Saisonname of the first row for the week; as above, a week without a row throws
    ''' instead of returning.
    ''' </summary>
    Public Function GetTabLieferSaison(ByVal lieferkw As String) As String

        Dim filterexpr As String = ""
        Dim dv As New DataView(TABLieferTermine)
        Dim str As String
        Dim liefersaison As String = ""
        str = lieferkw.Trim

        dv.RowFilter = "LieferKW = '" + str + "'"

        liefersaison = dv.ToTable.Rows(0).Item("Saisonname").ToString

        Return liefersaison

    End Function
    ''' <summary>
    ''' Fills kundenTexteArr from dtKundenTexts for the given customer and language, falling back to
    ''' the rows of customer '0' when the customer has none. The Row column gives the array index
    ''' and Texte the value, and a Row above 50 throws. Entries from an earlier call that the new
    ''' rows do not overwrite stay in place.
    ''' </summary>
    Private Sub GetKundenText(ByVal kundenID As String)
        '** Kunden Default text

        Dim dtTxt As New DataTable
        ' The filter is set on the table's DefaultView, so it stays on that view after the call. A
        ' failing filter is swallowed, and the view keeps whatever filter it had.
        Dim dv As DataView = dtKundenTexts.DefaultView
        Dim myLang As String = Lang ' DE
        If "DE".Equals(Lang.ToUpper) Then myLang = "GE"
        Try
            dv.RowFilter = "LANG = '" & myLang & "' AND KundenID = '" & kundenID & "' "
            If dv.ToTable.Rows.Count < 1 Then dv.RowFilter = "LANG = '" & myLang & "' AND KundenID = '0' "
        Catch ex As Exception

        End Try

        For i As Integer = 0 To dv.ToTable.Rows.Count - 1
            kundenTexteArr(Convert.ToInt32(dv.ToTable.Rows(i).Item("Row"))) = Convert.ToString(dv.ToTable.Rows(i).Item("Texte"))
        Next

    End Sub

#End Region


#End Region

End Class
