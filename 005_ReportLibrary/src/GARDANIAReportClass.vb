' Builds a landscape order-confirmation PDF from one order row in "Auftraege" and its position
' rows in "Auftragspositionen", using the UniReport.PDF page API and System.Drawing for the
' signature. MakePDF runs top to bottom: a header with customer and order data, one block per
' position with a running baseline z that starts a new page when it gets too low, a totals line
' with discount and VAT, closing texts, and a signature bitmap decoded from hex pairs. It then
' writes the same footer onto every page, a short header onto pages after the first, saves the
' file, and appends a terms PDF chosen by the language in LangArr(0) when one exists.
Imports UniReport.PDF
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Font
Imports System.Drawing.Image
Imports Fonts = UniReport.PDF.Enumerators.predefinedFont
Imports Colors = UniReport.PDF.Enumerators.predefinedColor

''' <summary>
''' Report variant that overrides only MakePDF; ImageFolder, PDFFolder, LangArr, GetCurrentText,
''' parseString and GeneratedPDFFile come from ReportBaseClass.
''' </summary>
Public Class GARDANIAReportClass
    Inherits ReportBaseClass

    Private PrinterOffset As Integer = 50

    ' Signature variables
    Private graphics As Graphics
    Private bitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer

    ''' <summary>
    ''' Holds the hex signature text while it is decoded into line strokes.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short

    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short

    Private gphDraw As Graphics

    Dim strAuftragID As String
    Dim strBlankAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    Dim currVertreterID As String

    ''' <summary>
    ''' Dark blue pen, 4 units wide, used for every signature stroke drawn onto the bitmap.
    ''' </summary>
    Dim szinToll As New Pen(Color.DarkBlue, 4)
    Dim Lang As String

    ''' <summary>
    ''' Starts at 1 for the first page and goes up by one each time MakePDF adds a page; the footer
    ''' uses it as the total in the "page x of y" label.
    ''' </summary>
    Dim iPageCounter As Integer = 1

    '''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''
    ' PDF Creation
    '''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        ' Objekte richtig deklarieren
        Dim MyPDFPage As UniReport.PDF.pdfPage
        ' The document starts with one 842 by 595 page; the same size is passed for each page
        ' added later, so all pages share one layout.
        Dim MyPdfDoc As New UniReport.PDF.pdfDocument("GardaNia .pdf Layout", "SOLROLIO GmbH.")
        MyPDFPage = MyPdfDoc.addPage(842, 595)

        Dim strTemp As String
        Dim strTemp2 As String
        Dim strTemp3 As String
        Dim strBildPfad As String
        Dim dblTemp As Decimal
        Dim dblTemp2 As Decimal
        Dim dblRabattSumme As Decimal
        Dim iSumNetto As Decimal
        Dim iBruttoTotalSumme As Decimal
        Dim dblPosRabatt As Decimal
        Dim dblSumPosRabatt As Decimal
        Dim dblTotalSumme As Decimal
        Dim dblMWSt As Decimal
        Dim dblMwSt1 As Decimal
        Dim anzGesamt As Integer
        Dim AnzPage As Integer
        Dim pgnCounter As Integer
        Dim dblP1 As Decimal
        Dim dblP2 As Decimal
        Dim dblP3 As Decimal
        Dim dblP4 As Decimal
        Dim dblP5 As Decimal
        Dim dblP6 As Decimal
        Dim dblP7 As Decimal
        Dim dblP8 As Decimal
        Dim dblP9 As Decimal
        Dim dblP10 As Decimal
        Dim dblP11 As Decimal
        Dim dblP12 As Decimal
        Dim dblP13 As Decimal
        Dim dblP14 As Decimal
        Dim dblP15 As Decimal
        Dim dblP16 As Decimal
        Dim dblP17 As Decimal
        Dim dblP18 As Decimal
        Dim dblP19 As Decimal
        Dim dblP20 As Decimal

        Dim strCurrency As String
        Dim dblRabatt1 As Decimal
        Dim dblRabatt2 As Decimal
        Dim dblRabatt3 As Decimal
        Dim dblRabatt4 As Decimal
        Dim dblRabatt5 As Decimal
        Dim dblPVKWert As Decimal
        Dim dblRabattSatz As Decimal
        Dim t As Integer
        Dim q As Integer
        Dim strTextTemp As String

        Dim bitpan As Bitmap

        Dim dblAnzahl As Decimal

        Dim z As Integer

        Dim myInteger As Integer
        Dim myString As String

        Dim dt1thfromds As DateTime
        Dim dt1ttto As DateTime

        Dim strCustomerLand As String

        Dim MIB As DateTime
        Dim mib1 As DateTime

        Dim filepath As String

        strBildPfad = ImageFolder & "\GARDANIA.jpg"
        Try
            ' A missing or unreadable header image is ignored so the rest of the report still
            ' renders.
            MyPDFPage.addImage(strBildPfad, 70, 730, 140, 550)
        Catch ex As Exception
        End Try

        ' Fixed sender lines and a rule sit above the customer address block on the left.
        MyPDFPage.addText("Northwind Fashion Co.", 70, 716, Fonts.HelveticaBold, 9)
        MyPDFPage.addText("EXAMPLE HOUSE, SAMPLE GREEN NORTH, SAMPLETOWN, EX1 2AB", 70, 706, Fonts.HelveticaBold, 7)
        MyPDFPage.drawLine(70, 703, 355, 703, Colors.Black, 1)
        ' Customer address block, one line every 12 units down from 680; only the first order row
        ' is read, so the dataset must hold at least one row in "Auftraege".
        MyPDFPage.addText(LangArr(600) & ":", 70, 692, Fonts.HelveticaBold, 10)
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString(), 70, 680, Fonts.Helvetica, 10)
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString(), 70, 668, Fonts.Helvetica, 10)
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString(), 70, 656, Fonts.Helvetica, 10)
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString() & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString(), 70, 644, Fonts.Helvetica, 10)

        strCustomerLand = MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString().ToUpper

        If strCustomerLand = "D" Then strCustomerLand = "Deutschland"
        If strCustomerLand = "I" Then strCustomerLand = "Italy"
        If strCustomerLand = "F" Then strCustomerLand = "France"

        MyPDFPage.addText(strCustomerLand, 70, 632, Fonts.Helvetica, 10)


        strTemp2 = String.Empty
        ' Email and fax share one line; with both present the result is "email ,fax", and with
        ' only one present it is printed alone.
        strTemp2 = MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail").ToString()

        If MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString().Length > 0 Then
            If strTemp2.Length > 0 Then strTemp2 += " ,"
            strTemp2 += MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString
        End If

        MyPDFPage.addText(strTemp2, 70, 620, Fonts.Helvetica, 10)

        ' The delivery address block is printed only when LieferName1 holds non-blank text; its
        ' second line starts with KundeZahlungsbedingung2.
        If MyDS.Tables("Auftraege").Rows(0).Item("LieferName1").ToString().Trim.Length > 0 Then
            MyPDFPage.addText(LangArr(601) & ": ", 70, 605, Fonts.HelveticaBold, 8)
            MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1").ToString() & ", " & MyDS.Tables("Auftraege").Rows(0).Item("LieferStrasse").ToString() & ", ", 70, 595, Fonts.Helvetica, 8)
            MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung2") & ", " & MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ").ToString() & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt").ToString() & ", " & MyDS.Tables("Auftraege").Rows(0).Item("LieferLand").ToString(), 70, 585, Fonts.Helvetica, 8)
        End If

        MyPDFPage.addText(LangArr(802) & ":", 380, 716, Fonts.HelveticaBold, 10)

        ' Order type label by AuftragsartID: 1, 2 and 3 each get a fixed English text, and any
        ' other value leaves the space after the label empty.
        Select Case MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID")

            Case 1
                MyPDFPage.addText("Forward Order", 465, 716, Fonts.HelveticaBold, 10)

            Case 2
                MyPDFPage.addText("Future Order", 465, 716, Fonts.HelveticaBold, 10)

            Case 3
                MyPDFPage.addText("Stock Order", 465, 716, Fonts.HelveticaBold, 10)

        End Select

        ' Order date in the current culture's short date format, in the right-hand column at x
        ' 465.
        dt1thfromds = CType(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"), Date)
        MyPDFPage.addText(LangArr(372) & ":", 380, 704, Fonts.Helvetica, 10)
        MyPDFPage.addText(dt1thfromds.ToShortDateString, 465, 704, Fonts.Helvetica, 10)

        MyPDFPage.addText(LangArr(160) & ":", 380, 692, Fonts.Helvetica, 10)
        ' A KundenID of exactly -1 prints the text LangArr(444) in place of
        ' KundeZahlungsbedingung3.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            MyPDFPage.addText(LangArr(444), 465, 692, Fonts.Helvetica, 10)
        Else
            MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung3"), 465, 692, Fonts.Helvetica, 10)
        End If

        MyPDFPage.addText(LangArr(324) & ":", 380, 680, Fonts.Helvetica, 10)
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag"), 465, 680, Fonts.Helvetica, 10)

        MyPDFPage.addText(LangArr(26), 380, 656, Fonts.Helvetica, 10)
        Dim Benutzer As String
        Benutzer = MyDS.Tables("Auftraege").Rows(0).Item("BenutzerVollName").ToString

        ' Names longer than 20 characters are cut to 20 and get "..." appended, so a 25-character
        ' name prints as 23 characters.
        If Benutzer.Length > 20 Then
            Benutzer = Benutzer.Substring(0, 20) & "..."
        End If
        MyPDFPage.addText(Benutzer, 465, 656, Fonts.Helvetica, 10)

        ' Valuta
        AnzPage = CInt(Val(MyDS.Tables("Auftraege").Rows(0).Item("Valuta")))
        ' Valuta is read as a number of days through Val; a blank or non-numeric value gives 0 and
        ' the valuta line is left out, while 30 prints "30" followed by LangArr(327).
        If AnzPage > 0 Then
            dt1ttto = CType(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"), Date)
            dt1ttto = DateAdd(DateInterval.Day, AnzPage, dt1ttto)
            MyPDFPage.addText(LangArr(322) & ":", 380, 596, Fonts.Helvetica, 10)
            MyPDFPage.addText(AnzPage.ToString & " " & LangArr(327), 465, 596, Fonts.Helvetica, 10)
        End If


        ' Column headings for the position list, with a rule just below at y 557.
        MyPDFPage.addText(LangArr(346) & "/" & LangArr(446), 70, 560, Fonts.Helvetica, 10)
        MyPDFPage.addText(LangArr(803) & "/" & LangArr(804) & "/" & LangArr(473) & "/" & LangArr(805), 370, 560, Fonts.Helvetica, 10)
        MyPDFPage.drawLine(70, 557, 570, 557, Colors.Black, 1)

        ' z is the baseline of the current position block; it starts at 540 on the first page and
        ' falls as blocks are added.
        z = 540
        pgnCounter = 1
        anzGesamt = 0
        iSumNetto = 0
        iBruttoTotalSumme = 0
        dblRabattSumme = 0
        dblPVKWert = 0
        dblSumPosRabatt = 0


        strCurrency = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString()
        ' A blank currency becomes EUR; after trimming and upper-casing, EUR prints as "€", USD as
        ' "$", and any other code, such as "CHF", prints as the code itself.
        If strCurrency.Trim() = "" Then strCurrency = "EUR"

        strCurrency = UCase(strCurrency.Trim)

        If strCurrency = "EUR" Then strCurrency = "€"
        If strCurrency = "USD" Then strCurrency = "$"

        ' One block per position; each block covers z down to z - 28, or z - 38 when a remark line
        ' is added.
        For t = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1


            ' The five discount values of the position are read as percentages; Convert.ToDecimal
            ' throws if one is DBNull.
            dblRabatt1 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(t).Item("Rabatt1Value"))
            dblRabatt2 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(t).Item("Rabatt2Value"))
            dblRabatt3 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(t).Item("Rabatt3Value"))
            dblRabatt4 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(t).Item("Rabatt4Value"))
            dblRabatt5 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(t).Item("Rabatt5Value"))

            ' Discounts are added together, not chained: 10 and 5 give 15 percent, not 14.5.
            dblPosRabatt = dblRabatt1 + dblRabatt2 + dblRabatt3 + dblRabatt4 + dblRabatt5

            dblSumPosRabatt += dblPosRabatt


            ' pgnCounter is the running position number shown in the margin at x 50; it starts at
            ' 1 and goes up once per row.
            MyPDFPage.addText(pgnCounter, 50, z, Fonts.Helvetica, 10)
            strTemp = MyDS.Tables("Auftragspositionen").Rows(t).Item("Bezeichnung1") & " - " & MyDS.Tables("Auftragspositionen").Rows(t).Item("Farbe")

            ' Description and colour joined as "description - colour"; text over 45 characters is
            ' cut to 45 and gets "...".
            If strTemp.Length > 45 Then
                strTemp = strTemp.Substring(0, 45) & "..."
            End If

            MyPDFPage.addText(strTemp, 70, z, Fonts.Helvetica, 10)
            ' Unit price, formatted with group separators and two decimals, then the currency
            ' sign.
            dblTemp = MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis")
            MyPDFPage.addText(dblTemp.ToString("#,##0.00") & " " & strCurrency, 370, z, Fonts.Helvetica, 10)
            dblTemp2 = 0

            ' Line value after discount: a TotalEKWert of 200 with 15 percent gives 200 - 30 =
            ' 170; with no discount the stored value is printed unchanged and no percentage
            ' appears.
            If dblPosRabatt > 0 Then
                dblTemp2 = MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalEKWert") - (MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalEKWert") * dblPosRabatt / 100)
                MyPDFPage.addText(dblPosRabatt.ToString & " %", 450, z, Fonts.Helvetica, 10)
            Else
                dblTemp2 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalEKWert"))
            End If
            ' The line value sits at z - 28, on the same baseline as the delivery-window text and
            ' the quantity breakdown.
            MyPDFPage.addText(dblTemp2.ToString("#,##0.00") & " " & strCurrency, 510, z - 28, Fonts.Helvetica, 10)

            ' Eighteen size labels GR01 to GR18 in grey, 20 units apart from x 70, 12 units below
            ' the description.
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR01")), 70, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR02")), 90, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR03")), 110, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR04")), 130, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR05")), 150, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR06")), 170, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR07")), 190, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR08")), 210, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR09")), 230, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR10")), 250, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR11")), 270, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR12")), 290, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR13")), 310, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR14")), 330, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR15")), 350, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR16")), 370, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR17")), 390, z - 12, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(t).Item("GR18")), 410, z - 12, Fonts.Helvetica, 7, Colors.Gray)

            ' Quantities ME01 to ME18 sit under their size labels; with the "#" format a zero
            ' quantity prints as an empty string, so only sizes that were ordered show a number.
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME01")), "#"), 70, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME02")), "#"), 90, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME03")), "#"), 110, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME04")), "#"), 130, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME05")), "#"), 150, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME06")), "#"), 170, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME07")), "#"), 190, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME08")), "#"), 210, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME09")), "#"), 230, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME10")), "#"), 250, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME11")), "#"), 270, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME12")), "#"), 290, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME13")), "#"), 310, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME14")), "#"), 330, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME15")), "#"), 350, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME16")), "#"), 370, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME17")), "#"), 390, z - 20, Fonts.Helvetica, 7, Colors.Gray)
            MyPDFPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("ME18")), "#"), 410, z - 20, Fonts.Helvetica, 7, Colors.Gray)

            Dim totAnzahl As String
            Dim AnzahlSortimente As Integer
            Dim dblTemp1 As Integer
            Dim strEinheitLabel As String
            ' totAnzahl is the formatted total count; dblTemp1 and AnzahlSortimente are the same
            ' counts as integers, used to build the breakdown text.
            totAnzahl = Format(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalCount")), "#")

            AnzahlSortimente = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("AnzahlSortimente")))
            dblTemp1 = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalCount")))

            strEinheitLabel = " " & MyDS.Tables("Auftragspositionen").Rows(t).Item("Einheit")
            ' The breakdown prints only when both counts are positive; with 12 pieces in 3
            ' assortments it reads "4 unit x 3 = 12 unit", and the division does not round, so 10
            ' over 3 prints a long fraction; a single assortment prints just the total.
            If dblTemp1 > 0 And AnzahlSortimente > 0 Then
                If AnzahlSortimente > 1 Then
                    MyPDFPage.addText((dblTemp1 / AnzahlSortimente).ToString & strEinheitLabel & " x " & AnzahlSortimente.ToString & " = " & totAnzahl & strEinheitLabel, 430, z - 28, Fonts.Helvetica, 7, Colors.Gray)
                Else
                    MyPDFPage.addText(totAnzahl & strEinheitLabel, 450, z - 28, Fonts.Helvetica, 7, Colors.Gray)
                End If
            End If
            ' Delivery window from LfzAb to LfzBis, each in short date format, with labels from
            ' LangArr(95) and LangArr(94).
            MIB = CType(MyDS.Tables("Auftragspositionen").Rows(t).Item("LfzAb"), Date)
            mib1 = CType(MyDS.Tables("Auftragspositionen").Rows(t).Item("LfzBis"), Date)

            MyPDFPage.addText(LangArr(95) & " " & MIB.ToShortDateString & " - " & LangArr(94) & " " & mib1.ToShortDateString, 70, z - 28, Fonts.Helvetica, 7)

            dblP1 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP2 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP3 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP4 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP5 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP6 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP7 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP8 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP9 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP10 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP11 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP12 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP13 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP14 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP15 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP16 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP17 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP18 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP19 = CDec(MyDS.Tables("Auftragspositionen").Rows(t).Item("EKPreis"))
            dblP20 = -1


            ' When the position has a remark or a customer article number, a red bold line is
            ' added at z - 38 with the article number first; the block then uses 58 units, against
            ' 45 without the line.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(t).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(t).Item("Kundenartikel"))) > 0 Then

                strTextTemp = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(t).Item("Kundenartikel"))) > 0 Then
                    strTextTemp = strTextTemp & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(t).Item("Kundenartikel")) & "   "
                End If

                strTextTemp = strTextTemp + MyDS.Tables("Auftragspositionen").Rows(t).Item("Positionsbemerkung")

                MyPDFPage.addText(strTextTemp, 70, z - 38, Fonts.HelveticaBold, 8, Colors.Red)
                MyPDFPage.drawLine(70, z - 41, 570, z - 41, Colors.Black, 1)
                z = z - 58
            Else

                MyPDFPage.drawLine(70, z - 31, 570, z - 31, Colors.Black, 1)
                z = z - 45
            End If


            pgnCounter = pgnCounter + 1
            ' anzGesamt adds up TotalCount across positions for the piece count in the summary
            ' line below the last position.
            anzGesamt = anzGesamt + Val(MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalCount"))
            ' After the last position, a grey summary line shows the order-level discount if it is
            ' above zero, plus the total piece count, followed by a rule; z drops 5 more units.
            If t = MyDS.Tables("Auftragspositionen").Rows.Count - 1 Then


                If Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
                    MyPDFPage.addText(LangArr(806) & ": " & Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")).ToString & " %", 70, z + 1, Fonts.Helvetica, 7, Colors.Gray)
                End If
                MyPDFPage.addText(LangArr(462) & " " & anzGesamt.ToString & " " & LangArr(463), 450, z + 1, Fonts.Helvetica, 7, Colors.Gray)
                MyPDFPage.drawLine(70, z - 3, 570, z - 3, Colors.Black, 1)
                z -= 5
            End If
            ' Running totals: net after line discounts, gross before discounts, the sum of
            ' discount amounts, and the TotalVKWert sum; the 200 at 15 percent example adds 170,
            ' 200 and 30.
            iSumNetto = iSumNetto + (MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalEKWert") - (MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalEKWert") * dblPosRabatt / 100))
            iBruttoTotalSumme = iBruttoTotalSumme + MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalEKWert")
            dblRabattSumme = dblRabattSumme + (MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalEKWert") * dblPosRabatt / 100)
            dblPVKWert = dblPVKWert + MyDS.Tables("Auftragspositionen").Rows(t).Item("TotalVKWert")


            ' Page break check runs after each block: with z at 180, a 45-unit block leaves 135,
            ' which is below 140, so the next block starts at 760 on a new page.
            If z < 140 Then
                z = 760
                MyPDFPage = MyPdfDoc.addPage(842, 595)
                iPageCounter = iPageCounter + 1
            End If

        Next t


        ' MWST

        dblMWSt = CDbl(LangArr(459))

        ' The VAT rate comes from LangArr(459) through CDbl and is set to 0 for customer country
        ' codes AT, BE, LU and NL; a zero rate hides the VAT heading and amount, so the total
        ' equals the net sum.
        If MyDS.Tables("Auftraege").Rows(0)("KundeLaendercode").Equals("AT") Or
           MyDS.Tables("Auftraege").Rows(0)("KundeLaendercode").Equals("BE") Or
           MyDS.Tables("Auftraege").Rows(0)("KundeLaendercode").Equals("LU") Or
           MyDS.Tables("Auftraege").Rows(0)("KundeLaendercode").Equals("NL") Then
            dblMWSt = 0
        End If

        ' Headings of the totals line: net at x 267, VAT at 374 and gross at 500; the figures go
        ' 13 units below them.
        MyPDFPage.addText(LangArr(465), 267, z - 10, Fonts.HelveticaBold, 10)
        If dblMWSt <> 0 Then
            MyPDFPage.addText(LangArr(460) & " " & dblMWSt.ToString("#,##0.00") & " %", 374, z - 10, Fonts.HelveticaBold, 10)
        End If
        MyPDFPage.addText(LangArr(461), 500, z - 10, Fonts.HelveticaBold, 10)

        z -= 12
        ' The order remark is printed in red, 35 units below the totals figures.
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 70, z - 35, Fonts.Helvetica, 10, Colors.Red)

        dblAnzahl = dblSumPosRabatt

        ' The order-level discount is applied to the net sum after the line discounts: 170 with 2
        ' percent gives 166.60; a value that is not numeric is skipped.
        If IsNumeric(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) Then
            If Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
                iSumNetto = iSumNetto - (iSumNetto * Convert.ToDecimal(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) / 100)
            End If
        End If

        dblTotalSumme = CDec(iSumNetto)

        ' The discount shown is gross minus final net, so it covers both line and order discounts:
        ' 200 - 166.60 = 33.40; it is printed only when some line discount was above zero.
        dblRabattSatz = iBruttoTotalSumme - iSumNetto
        If (dblRabattSumme > 0) Then
            MyPDFPage.addText(LangArr(900), 70, z + 2, Fonts.HelveticaBold, 10)
            MyPDFPage.addText((dblRabattSatz).ToString("#,##0.00") & " " & strCurrency, 70, z - 13, Fonts.HelveticaBold, 10)
        End If

        MyPDFPage.addText((dblTotalSumme).ToString("#,##0.00") & " " & strCurrency, 267, z - 13, Fonts.HelveticaBold, 10)

        ' VAT is worked out on the discounted net: 166.60 at a rate of 20 gives 33.32, so the
        ' gross total is 199.92.
        If Not dblMWSt = 0 Then
            dblMwSt1 = (dblTotalSumme * dblMWSt) / 100
            MyPDFPage.addText((dblMwSt1).ToString("#,##0.00") & " " & strCurrency, 374, z - 13, Fonts.HelveticaBold, 10)
        End If
        dblTotalSumme = dblTotalSumme + dblMwSt1

        MyPDFPage.addText((dblTotalSumme).ToString("#,##0.00") & " " & strCurrency, 500, z - 13, Fonts.HelveticaBold, 10)
        ' A thicker rule, 2 units wide, closes the totals line.
        MyPDFPage.drawLine(70, z - 16, 570, z - 16, Colors.Black, 2)

        ' The closing texts and signature need about 140 units below z, so a new page starts when
        ' z is under 210.
        If z < 210 Then
            z = 760
            MyPDFPage = MyPdfDoc.addPage(842, 595)
            iPageCounter = iPageCounter + 1
        End If

        ' GetCurrentText(1) to (5) give five lines of closing text, 10 units apart from z - 50.
        MyPDFPage.addText(GetCurrentText(1), 70, z - 50, Fonts.Helvetica, 8)
        MyPDFPage.addText(GetCurrentText(2), 70, z - 60, Fonts.Helvetica, 8)
        MyPDFPage.addText(GetCurrentText(3), 70, z - 70, Fonts.Helvetica, 8)
        MyPDFPage.addText(GetCurrentText(4), 70, z - 80, Fonts.Helvetica, 8)
        MyPDFPage.addText(GetCurrentText(5), 70, z - 90, Fonts.Helvetica, 8)

        ' Signature label at x 400; the signature image and its rule go below it at z - 135 and z
        ' - 137.
        MyPDFPage.addText(LangArr(417), 400, z - 150, Fonts.Helvetica, 10)
        ' Signature canvas is 800 by 368 pixels; the decoded points are multiplied by 4, so each
        ' hex byte value up to 255 maps to at most 1020 pixels.
        bitpan = New Bitmap(800I, 368I)
        gphDraw = System.Drawing.Graphics.FromImage(bitpan)
        Try
        Try
            ' A failure reading the signature column, such as a null value that cannot convert to
            ' String, leaves the signature empty, so no strokes are drawn.
            strTemp3 = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            strTemp3 = ""
        End Try
        ' The canvas is filled white first; otherwise the strokes would be drawn on a transparent
        ' background.
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800I, 368I)

        ' parseString receives the net sum, piece count and absolute customer id as one string,
        ' then the order date at a second offset, on the same canvas as the signature.
        parseString(gphDraw, 0, -32, iSumNetto.ToString & " eur " & anzGesamt.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)

        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)
        ' Without signature data only the white canvas with the parseString text is drawn, and it
        ' is never added to the page.
        If Not strTemp3 = "" Then
            SigData = strTemp3
            If SigData.Length > 0 Then
                Dim mypointer As Short = 0
                Dim outleft As Short = 0
                Dim outright As Short = 0
                Dim outleft16 As Short = 0
                Dim outright16 As Short = 0
                Dim outleft16tmp As String
                Dim outright16tmp As String
                ' Decoding reads groups of four hex digits: the first two are x and the second two
                ' are y, so the text length must be a multiple of 4.
                outright = Short.Parse(SigData.Substring(mypointer, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                outright16 = Short.Parse(SigData.Substring(mypointer + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                ' The start point is set from the first group before the loop, and the loop reads
                ' that group again, so a first point with y up to 127 draws a zero-length line.
                Do While mypointer < strTemp3.Length
                    outleft16tmp = SigData.Substring(mypointer, 2)
                    outright16tmp = SigData.Substring(mypointer + 2, 2)
                    outleft = Short.Parse(outleft16tmp, System.Globalization.NumberStyles.AllowHexSpecifier)
                    outleft16 = Short.Parse(outright16tmp, System.Globalization.NumberStyles.AllowHexSpecifier)
                    ' A y value above 127 marks a pen lift: the point becomes the new start, with
                    ' 128 taken off y, and nothing is drawn; "0A8C" moves to x 10, y 12.
                    If outleft16 > 127 Then
                        outright = outleft
                        outright16 = outleft16 - 128
                    Else
                        ' Otherwise a line runs from the previous point to this one, both scaled
                        ' by 4: after "0A8C", "0B0D" draws from (40, 48) to (44, 52).
                        gphDraw.DrawLine(szinToll, outright * 4, outright16 * 4, outleft * 4, outleft16 * 4)
                        outright = outleft
                        outright16 = outleft16
                    End If
                    mypointer += 4
                Loop
                ' The bitmap resolution is divided by 4 to offset the scaling by 4 before the
                ' image is placed on the page.
                If bitpan.HorizontalResolution > 0 Then bitpan.SetResolution(bitpan.HorizontalResolution / 4, bitpan.VerticalResolution / 4)
                MyPDFPage.addImage(bitpan, 400, z - 135, 46, 100)
            End If
        End If
        Finally
        ' The bitmap and its Graphics are disposed in the Finally block, whether or not decoding
        ' and adding the image succeeded.
        bitpan.Dispose()
        gphDraw.Dispose()
        End Try
        MyPDFPage.drawLine(400, z - 137, 570, z - 137, Colors.Black, 1)


        ' Footer pass over all pages: five fixed text lines from GetCurrentText(6) to (10) near
        ' the bottom edge, and the page number label.
        For q = 1 To MyPdfDoc.pdfPages.Count
            MyPDFPage = MyPdfDoc.pdfPages.Item(q - 1)

            MyPDFPage.addText(GetCurrentText(6), 160, 60, Fonts.Helvetica, 8)
            MyPDFPage.addText(GetCurrentText(7), 230, 48, Fonts.Helvetica, 8)
            MyPDFPage.addText(GetCurrentText(8), 180, 36, Fonts.Helvetica, 8)
            MyPDFPage.addText(GetCurrentText(9), 130, 24, Fonts.Helvetica, 8)
            MyPDFPage.addText(GetCurrentText(10), 180, 12, Fonts.Helvetica, 8)

            ' Page label made of LangArr(438), the page number, LangArr(439) and iPageCounter, as
            ' in "page 2 of 3".
            MyPDFPage.addText(LangArr(438) & " " & q.ToString & " " & LangArr(439) & " " & iPageCounter.ToString, 280, 85, Fonts.Helvetica, 8)

        Next q


        ' Pages after the first get a top header with the order id and the customer id; any
        ' negative KundenID is shown as LangArr(444).
        If iPageCounter > 1 Then


            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then

                myString = LangArr(444)

            Else
                myInteger = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")))

                myString = myInteger.ToString

            End If

            For q = 2 To MyPdfDoc.pdfPages.Count
                MyPDFPage = MyPdfDoc.pdfPages.Item(q - 1)
                MyPDFPage.addText("Northwind Wholesale, " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & myString, 160, 800, Fonts.Helvetica, 10)
            Next q


        End If

        ' The output path is PDFFolder with "Auftrag_" and the order id, and it is kept in
        ' GeneratedPDFFile for the caller.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString() & ".pdf"

        MyPdfDoc.createPDF(GeneratedPDFFile)

        Lang = LangArr(0)
        ' The language name in LangArr(0) becomes a two-letter suffix for the terms file; a name
        ' not in the list is used as the suffix unchanged.
        Select Case LangArr(0)
            Case "English"
                Lang = "EN"
            Case "Nederlands"
                Lang = "NL"
            Case "Francais"
                Lang = "FR"
            Case "Deutsch"
                Lang = "GE"
            Case "Italiano"
                Lang = "IT"
            Case "Espanol"
                Lang = "ES"
        End Select

        ' Two places are checked for the terms PDF: ImageFolder and its IMAGES subfolder.
        filepath = ImageFolder & "\AGB_" & Lang.ToString & ".pdf"
        Dim filepath1 As String = ImageFolder & "\IMAGES\AGB_" & Lang.ToString & ".pdf"

        Dim newimg1 As String = ImageFolder & "\AGB_" & Lang.ToString & ".pdf.jpg"
        Dim newimg2 As String = ImageFolder & "\IMAGES\AGB_" & Lang.ToString & ".pdf.jpg"

        ' When a terms PDF is missing but a file with the same name plus ".jpg" exists, that file
        ' is copied to the .pdf name, and the check below then uses it.
        If File.Exists(filepath) = False Then

            If File.Exists(newimg1) Then
                File.Copy(newimg1, filepath)
            End If

        End If

        If File.Exists(filepath1) = False Then
            If File.Exists(newimg2) Then
                File.Copy(newimg2, filepath1)
            End If
        End If

        ' The terms file in ImageFolder wins over the one in IMAGES; when neither exists the order
        ' PDF is left as generated.
        If File.Exists(filepath) Then

            Dim pdfmerge2 As New SplitMerge.pdfMergerHelper()
            Dim filelist2 As New System.Collections.ArrayList()
            filelist2.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString() & ".pdf")

            filelist2.Add(filepath)

            ' The order pages and the terms pages are merged into a "_tmp" file; the original is
            ' then deleted and the temporary file renamed, so the final path holds the order
            ' followed by the terms.
            pdfmerge2.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString() & "_tmp.pdf", filelist2)

            IO.File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString() & ".pdf")
            IO.File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString() & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString() & ".pdf")


        Else

            ' Fallback with the copy in IMAGES, using the same merge, delete and rename steps.
            If File.Exists(filepath1) Then

                Dim pdfmerge2 As New UniReport.PDF.SplitMerge.pdfMergerHelper()
                Dim filelist2 As New System.Collections.ArrayList()

                filelist2.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString() & ".pdf")

                filelist2.Add(filepath1)

                pdfmerge2.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString() & "_tmp.pdf", filelist2)

                IO.File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString() & ".pdf")
                IO.File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString() & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString() & ".pdf")

            End If

        End If


    End Sub
End Class
