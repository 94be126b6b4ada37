' Turns one order confirmation dataset into a PDF file. MakePDF reads the header from the first
' row of the Auftraege table and prints one position block for each row of Auftragspositionen. A
' single vertical cursor, vPos, moves down the page as blocks are added, and a new page starts
' when it falls too low. Piece and value totals are summed inside the position loop and printed
' after it. The signature is stored as a hex stroke string; it is drawn onto an off-screen bitmap,
' and that bitmap is placed on the last page. Page footers are added only after every page exists,
' so each page can show the final page count, and then the file is written to PDFFolder.
Imports UniReport
Imports System.IO
Imports System.Drawing
Imports System.Globalization
Imports OrderLibrary.DataSetConfirmAuftraege

''' <summary>
''' Builds the BRIMEFEN order confirmation. It prints the address block, the order header and one
''' 55-point block per position with sizes, quantities, prices and value. Then it adds totals, the
''' signature drawn from stored strokes, and the footer.
''' </summary>
Public Class BRIMEFENReportClass
    Inherits ReportBaseClass
    ' Zeichnungs-Variablen
    Dim zeichenGraphics As Graphics
    ' Der Bitmap um die Zeichnung zu sichern
    Dim zeichenBitmap As Bitmap

    ' Wenn man die Maus nach unten klickt
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer

    'Unterschrift
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short

    ''' <summary>
    ''' Graphics for the signature work bitmap; it is created and disposed inside each MakePDF call,
    ''' so it is only valid while the signature is being drawn.
    ''' </summary>
    Private gphDraw As Graphics
    ''' <summary>
    ''' Dark blue pen, 4 pixels wide, used for every signature stroke drawn in MakePDF.
    ''' </summary>
    Private szinToll As New Pen(Color.DarkBlue, 4)

    ' Sprache Deutsch
    Dim Lang As String = "GE"
    ''' <summary>
    ''' Starts at 1 for the first page and goes up by one each time MakePDF adds a page.
    ''' </summary>
    Dim iPageCounter As Integer = 1

    ''' <summary>
    ''' Builds the whole document in one pass: address and header block, position blocks with page
    ''' breaks, totals, signature, then footers on every page, and finally the file. It expects at
    ''' least one row in Auftraege, because every header field is read from Rows(0).
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As OrderLibrary.DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim PDF As New UniReport.PDF.pdfDocument("BRIMEFEN .pdf Layout", "SOLROLIO GmbH.")
        ' Y coordinates shrink as content moves down the page: the header sits near 716, position
        ' rows step down from 540, and the footer lines sit between 25 and 85.
        Dim MyPage As UniReport.PDF.pdfPage = PDF.addPage(842, 595)

        ' Logo
        Dim ImageName As String = ImageFolder & "\BRIMEFEN.jpg"
        ' The logo is optional; if the image file is missing, the page is built without it rather
        ' than failing.
        If File.Exists(ImageName) Then
            MyPage.addImage(ImageName, 184, 750, 50, 230)
        End If

        ' Adresse
        MyPage.addText("BRIMEFEN, Beispielstr. 1, 12345 Musterstadt", 70, 716, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
        ' Underlines the sender line just above the recipient address.
        MyPage.drawLine(70, 713, 320, 713)
        ' Recipient address lines are spaced 12 points apart, from 692 down to 632.
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName1"), 70, 692, , 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName2"), 70, 680, , 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName3"), 70, 668, , 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeStrasse"), 70, 656, , 10)
        ' ToString on the postcode lets it be joined with the city even when the column holds a
        ' number.
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt"), 70, 644, , 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeLand"), 70, 632, , 10)

        ' Auftrag Nr. XXXX
        MyPage.addText("Auftrag Nr. " & AuftragsID.ToString, 70, 590, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 14)

        ' The right-hand label column starts at x 380 and the values at x 465, on the same
        ' 12-point rows as the address.
        MyPage.addText("Auftrag", 380, 716, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsartText"), 465, 716, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
        ' The date prints with ToShortDateString, so its layout follows the current culture.
        Dim Datum As Date = MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum")
        MyPage.addText("Datum", 380, 704)
        MyPage.addText(Datum.ToShortDateString, 465, 704)
        MyPage.addText("Kundennummer", 380, 692)
        ' A negative customer ID marks a new customer; the label is printed instead of the number.
        If MyDS.Tables("Auftraege").Rows(0)("KundenID") < 0 Then
            MyPage.addText("Neukunde", 465, 692)
        Else
            MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundenID").ToString, 465, 692)
        End If
        MyPage.addText("Kundenauftrag", 380, 680)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("Kundenauftrag"), 465, 680)
        MyPage.addText("Versandart", 380, 668)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("VersandartText"), 465, 668)
        MyPage.addText("Vertreter", 380, 656)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("VertreterVollname"), 465, 656)
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsText01"), 380, 576, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)

        ' Auftragspositionen drucken
        ' Artikelgruppe
        MyPage.addText("Modell", 70, 560)
        MyPage.addText("Farbe", 120, 560)

        ' Bezeichnung e.g. :"2013 8W1101Z", "Mod. Miami", "Fz: Lusso-E"
        MyPage.addText("Bezeichnung      Liefertermin", 212, 560)
        ' Bestellte Menge
        MyPage.addText("Teile", 480, 560)
        ' Separates the column headings from the first position block at vPos 540.
        MyPage.drawLine(70, 555, 570, 555)

        ' vPos is the top of the current position block and moves down by 55 for each position.
        Dim vPos As Integer = 540
        ' Running position number printed at x 50, counted from 1 and independent of the row
        ' index.
        Dim iLaufenderIndex As Integer = 1
        ' Totals are summed inside the loop so they can be printed once after the last position.
        Dim TotalStk As Integer = 0
        Dim TotalWertEK As Decimal = 0
        Dim TotalWertVK As Decimal = 0

        ' Each position block is laid out relative to vPos: description at vPos, sizes at vPos-15,
        ' quantities at vPos-23, prices at vPos-31, piece total at vPos-22, value at vPos-40,
        ' separator at vPos-43. For example, with vPos 540 the separator is at 497 and the next
        ' block starts at 485.
        For iIndex As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            MyPage.addText(iLaufenderIndex, 50, vPos)

            'Artikelgruppe e.g. Uperado, Cancun
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("Artikelgruppe"), 70, vPos)

            ' Farbe e.g. 90 watergreen light
            MyPage.addText(CInt(MyDS.Tables("Auftragspositionen").Rows(iIndex)("Farbnummer")).ToString & " " & MyDS.Tables("Auftragspositionen").Rows(iIndex)("Farbe"), 120, vPos)

            ' Bezeichnung e.g. :"2013 8W1101Z", "Mod. Miami", "Fz: Lusso-E"
            Dim Bezeichnung As String = MyDS.Tables("Auftragspositionen").Rows(iIndex)("Bezeichnung1")

            ' A leading space is added before comparing to a single space, so the part is appended
            ' only when the field yields non-empty text.
            If " " & MyDS.Tables("Auftragspositionen").Rows(iIndex)("Bezeichnung4") <> " " Then
                ' The separator goes in only when earlier text exists. For example, an empty
                ' Bezeichnung1 with Bezeichnung4 "A" and LFZText "B" gives "A,   B" with no
                ' leading comma.
                If Bezeichnung <> "" Then Bezeichnung += ",   "
                Bezeichnung &= MyDS.Tables("Auftragspositionen").Rows(iIndex)("Bezeichnung4")
            End If

            If " " & MyDS.Tables("Auftragspositionen").Rows(iIndex)("LFZText") <> " " Then
                If Bezeichnung <> "" Then Bezeichnung += ",   "
                Bezeichnung &= MyDS.Tables("Auftragspositionen").Rows(iIndex)("LFZText")
            End If

            MyPage.addText(Bezeichnung, 212, vPos)

            ' GRÖSSEN
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR01"), 70, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            ' The 18 size labels sit in 20-point columns from x 70 to x 410, in 7-point light grey
            ' text.
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR02"), 90, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR03"), 110, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR04"), 130, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR05"), 150, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR06"), 170, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR07"), 190, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR08"), 210, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR09"), 230, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR10"), 250, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR11"), 270, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR12"), 290, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR13"), 310, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR14"), 330, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR15"), 350, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR16"), 370, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR17"), 390, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(MyDS.Tables("Auftragspositionen").Rows(iIndex)("GR18"), 410, vPos - 15, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)

            ' MENGEN
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME01")), "#"), 70, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            ' Format with "#" prints zero as an empty string, and Val turns non-numeric text into
            ' 0, so unused size slots stay blank.
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME02")), "#"), 90, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME03")), "#"), 110, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME04")), "#"), 130, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME05")), "#"), 150, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME06")), "#"), 170, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME07")), "#"), 190, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME08")), "#"), 210, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME09")), "#"), 230, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME10")), "#"), 250, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME11")), "#"), 270, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME12")), "#"), 290, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME13")), "#"), 310, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME14")), "#"), 330, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME15")), "#"), 350, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME16")), "#"), 370, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME17")), "#"), 390, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME18")), "#"), 410, vPos - 23, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)

            ' Preise
            Dim PR01 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR01")
            Dim PR02 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR02")
            Dim PR03 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR03")
            Dim PR04 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR04")
            Dim PR05 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR05")
            Dim PR06 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR06")
            Dim PR07 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR07")
            Dim PR08 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR08")
            Dim PR09 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR09")
            Dim PR10 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR10")
            Dim PR11 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR11")
            Dim PR12 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR12")
            Dim PR13 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR13")
            Dim PR14 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR14")
            Dim PR15 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR15")
            Dim PR16 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR16")
            Dim PR17 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR17")
            Dim PR18 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR18")
            Dim PR19 As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("PR19")

            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME01") > 0) Then MyPage.addText(PR01.ToString("#,##0.00"), 70, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME02") > 0) Then MyPage.addText(PR02.ToString("#,##0.00"), 90, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME03") > 0) Then MyPage.addText(PR03.ToString("#,##0.00"), 110, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME04") > 0) Then MyPage.addText(PR04.ToString("#,##0.00"), 130, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME05") > 0) Then MyPage.addText(PR05.ToString("#,##0.00"), 150, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME06") > 0) Then MyPage.addText(PR06.ToString("#,##0.00"), 170, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME07") > 0) Then MyPage.addText(PR07.ToString("#,##0.00"), 190, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME08") > 0) Then MyPage.addText(PR08.ToString("#,##0.00"), 210, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME09") > 0) Then MyPage.addText(PR09.ToString("#,##0.00"), 230, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME10") > 0) Then MyPage.addText(PR10.ToString("#,##0.00"), 250, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME11") > 0) Then MyPage.addText(PR11.ToString("#,##0.00"), 270, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME12") > 0) Then MyPage.addText(PR12.ToString("#,##0.00"), 290, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME13") > 0) Then MyPage.addText(PR13.ToString("#,##0.00"), 310, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME14") > 0) Then MyPage.addText(PR14.ToString("#,##0.00"), 330, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME15") > 0) Then MyPage.addText(PR15.ToString("#,##0.00"), 350, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME16") > 0) Then MyPage.addText(PR16.ToString("#,##0.00"), 370, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME17") > 0) Then MyPage.addText(PR17.ToString("#,##0.00"), 390, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)
            If Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("ME18") > 0) Then MyPage.addText(PR18.ToString("#,##0.00"), 410, vPos - 31, , 7, UniReport.PDF.Enumerators.predefinedColor.LightGrey)

            ' TOTAL
            MyPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("TotalCount")), "#"), 480, vPos - 22, , 10)

            ' EK - VK WERT
            Dim WertEK As Decimal = MyDS.Tables("Auftragspositionen").Rows(iIndex)("TotalEKWert")
            ' The position value is printed in the last column with a euro sign, just above the
            ' separator line.
            MyPage.addText(WertEK.ToString("#,##0.00") & " €", 510, vPos - 40, , 10)
            ' Bemerkung  Pos.-Bemerkung +  Kundenartikel
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iIndex)("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iIndex)("Kundenartikel"))) > 0 Then
                Dim tmpBemerkung As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iIndex)("Kundenartikel"))) > 0 Then
                    tmpBemerkung = tmpBemerkung & "Kundenartikel: " & Trim(MyDS.Tables("Auftragspositionen").Rows(iIndex)("Kundenartikel")) & "   "
                End If
                ' The position remark is appended as stored, without trimming.
                tmpBemerkung = tmpBemerkung + MyDS.Tables("Auftragspositionen").Rows(iIndex)("Positionsbemerkung")
                ' The remark sits at vPos-41, just above the separator at vPos-43, so it needs no
                ' extra vertical space.
                MyPage.addText(tmpBemerkung, 70, vPos - 41, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10, UniReport.PDF.Enumerators.predefinedColor.Blue)
                MyPage.drawLine(70, vPos - 43, 570, vPos - 43)
                ' Both branches draw the same separator and advance by the same 55 points, so a
                ' remark never changes the block height.
                vPos -= 55
            Else
                MyPage.drawLine(70, vPos - 43, 570, vPos - 43)
                vPos -= 55
            End If

            iLaufenderIndex += 1

            ' Val turns a non-numeric piece count into 0 for the total, while the value column is
            ' added directly as stored.
            TotalStk += Val(MyDS.Tables("Auftragspositionen").Rows(iIndex)("TotalCount"))
            TotalWertEK += MyDS.Tables("Auftragspositionen").Rows(iIndex)("TotalEKWert")
            TotalWertVK += MyDS.Tables("Auftragspositionen").Rows(iIndex)("TotalVKWert")

            ' Page break check after each block. Starting at 540, the cursor reaches 100 after the
            ' eighth block, so the first page holds 8 positions. Later pages start at 800 and hold
            ' 13, which keeps blocks above the footer lines at 85 and below.
            If vPos < 140 Then
                vPos = 800
                MyPage = PDF.addPage(842, 595)
                iPageCounter += 1
            End If
        Next

        ' The order remark goes 25 points below the cursor, under the totals line drawn at
        ' vPos-13.
        MyPage.addText(MyDS.Tables("Auftraege").Rows(0)("Bemerkung"), 70, vPos - 25, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10, UniReport.PDF.Enumerators.predefinedColor.Blue)

        ' After the loop, vPos already points at the next free block, so the totals row is placed
        ' just beneath the last separator.
        MyPage.addText("Total:", 70, vPos - 3, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
        MyPage.addText(TotalStk, 480, vPos - 3, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
        Dim MyNumber As String = TotalWertEK.ToString("#,##0.00")
        MyPage.addText(MyNumber & " €", 505, vPos - 3, UniReport.PDF.Enumerators.predefinedFont.HelveticaBold, 10)
        ' A 2-point black line closes the totals row.
        MyPage.drawLine(70, vPos - 13, 570, vPos - 13, UniReport.PDF.Enumerators.predefinedColor.Black, 2)

        ' If less than 210 points remain, the signature area moves to a new page starting at 830.
        ' The totals stay on the previous page.
        If vPos < 210 Then
            vPos = 830
            MyPage = PDF.addPage(842, 595)
            iPageCounter += 1
        End If

        ' Unterschrift des Kunden
        MyPage.addText("Unterschrift des Kunden", 400, vPos - 75)

        ' Off-screen canvas for the signature. The Try/Finally below disposes the graphics and the
        ' bitmap even when reading or drawing throws.
        Dim bmpWork As Bitmap = New Bitmap(800, 368)
        gphDraw = Graphics.FromImage(bmpWork)
        Try

        ' Aus der Datenbank abholen
        Dim Unterschrift As String
        ' Any exception while reading the stored signature, for example a missing column or a
        ' value that cannot be converted, leaves an empty string, and no strokes are drawn.
        Try
            Unterschrift = MyDS.Tables("Auftraege").Rows(0)("Signatur")
        Catch
            Unterschrift = ""
        End Try

        ' Empty
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
        ' Text Kunde Nummer
        parseString(gphDraw, 0, -32, TotalWertEK.ToString & " eur " & TotalStk.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString)
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0)("AuftragsDatum").ToString)
        ' Zeichnen
        ' Unterschrift
        If Unterschrift <> "" Then
            ' The signature string is a sequence of 4-character points: two hex digits for x and
            ' two for y.
            SigData = Unterschrift
            If SigData.Length > 0 Then
                Dim pos As Short           ' initial position
                Dim vx1 As Short        ' vector, from x1,y1 to x2,y2
                Dim vy1 As Short
                Dim vx2 As Short
                Dim vy2 As Short

                vx1 = 0
                vy1 = 0
                vx2 = 0
                vy2 = 0
                ' Reading the first point as the start means the first loop pass draws a
                ' zero-length line from that point to itself.
                vx1 = Short.Parse(SigData.Substring(pos, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                vy1 = Short.Parse(SigData.Substring(pos + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                ' now we have the initial position of the line (we hope!), so
                ' if we drag then up comes a line

                While pos < Unterschrift.Length
                    ' get the co-ordinates
                    Dim sx2 As String = SigData.Substring(pos, 2)
                    Dim sy2 As String = SigData.Substring(pos + 2, 2)

                    vx2 = Short.Parse(sx2, System.Globalization.NumberStyles.AllowHexSpecifier)
                    vy2 = Short.Parse(sy2, System.Globalization.NumberStyles.AllowHexSpecifier)

                    ' if the Y2 is >127, then the 128 bit is set for X2 which
                    ' we're not supporting here 

                    If vy2 > 127 Then
                        vx1 = vx2
                        vy1 = vy2 - 128
                    Else
                        ' Stroke coordinates are scaled by 4 onto the 800 by 368 canvas, so the
                        ' point (10, 20) lands at pixel (40, 80).
                        gphDraw.DrawLine(szinToll, vx1 * 4, vy1 * 4, vx2 * 4, vy2 * 4)
                        vx1 = vx2
                        vy1 = vy2
                    End If

                    ' now increment the position counter by 4
                    pos += 4
                End While

                ' So kleiner
                If bmpWork.HorizontalResolution > 0 Then bmpWork.SetResolution(bmpWork.HorizontalResolution / 4, bmpWork.VerticalResolution / 4)
                ' Jetzt in den Report rein
                MyPage.addImage(bmpWork, 400, vPos - 70, 46, 100)
            End If
        End If

        Finally
            gphDraw.Dispose()
            bmpWork.Dispose()
        End Try
        ' The signature line is drawn whether or not a signature image was placed.
        MyPage.drawLine(400, vPos - 65, 570, vPos - 65)


        ' Footer/Subfooter
        For i As Integer = 1 To PDF.pdfPages.Count
            MyPage = PDF.pdfPages(i - 1)
            MyPage.addText("BRIMEFEN GmbH & Co. KG", 55, 55, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            MyPage.addText("Beispielstraße 1 · D-12345 Musterstadt · Germany", 55, 45, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            MyPage.addText("Telefon: +49 (0) 1234-5678-0 · Telefax: +49 (0) 1234-5678-10 · Email: info@firma.example", 55, 35, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            MyPage.addText("www.firma.example", 55, 25, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 8)
            MyPage.addText("Seite " & i & " von " & PDF.pdfPages.Count.ToString, 280, 85, UniReport.PDF.Enumerators.predefinedFont.Helvetica, 9)
        Next


        ' The file name depends only on the order ID, so order 4711 is written as
        ' "Auftrag_4711.pdf" in PDFFolder, and the path is kept in GeneratedPDFFile.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        PDF.createPDF(GeneratedPDFFile)

    End Sub
End Class
