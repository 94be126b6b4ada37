' Builds a PDF order confirmation from an order dataset that holds one "Auftraege" header row and
' any number of "Auftragspositionen" rows. MakePDF draws the letterhead, customer block and order
' data, then walks the positions from the top of the page down, tracking a running y coordinate
' (iYPos) and opening a new page when the next block would reach the footer zone. While it loops
' it sums piece counts, undiscounted and discounted line values and collects remark texts, then
' prints net, tax and gross totals. It then decodes a hex-encoded signature into a bitmap,
' revisits every page to add footer texts, page numbers and a continuation line, and writes the
' file whose path it stores in GeneratedPDFFile.
Imports System.Globalization

Public Class TELVAZOReportClass
    Inherits ReportBaseClass
    Dim PrinterOffset As Integer = 50
    Private graphics As Graphics
    Private bitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX, oldY As Integer

#Region " Signatures"

    ''' <summary>
    ''' Holds the signature string while MakePDF decodes it into line strokes.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short

    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short

    ''' <summary>
    ''' Graphics surface over the signature bitmap; MakePDF creates it for each report and disposes
    ''' it in the Finally block.
    ''' </summary>
    Dim gphDraw As System.Drawing.Graphics
    Dim strAuftragID As String
    Dim strBlankAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    Dim currVertreterID As String
    ''' <summary>
    ''' Dark blue pen, 4 units wide, used for every signature stroke drawn onto the bitmap.
    ''' </summary>
    Dim szinToll As New System.Drawing.Pen(System.Drawing.Color.DarkBlue, 4)
    Dim Lang As String
    Dim iPageCounter As Integer = 1
    ''' <summary>
    ''' Collects per-position remarks with a bold HTML heading. Because it is a field and is only
    ''' appended to, text from one MakePDF call is still there for the next call on the same
    ''' instance.
    ''' </summary>
    Dim KundeSentBody As String = ""

#End Region


    ''' <summary>
    ''' Lays out the whole report in one pass. The order row is always read as Rows(0), so the
    ''' dataset needs at least one "Auftraege" row. Y values shrink as drawing moves down the page,
    ''' and every page break resets iYPos. Footers are added only after all pages exist, because the
    ''' "page x of n" text needs the final page count.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As OrderLibrary.DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        'Erstellt ein PDF Datei
        Dim uniRepDOC As New UniReport.PDF.pdfDocument("Telvazo", "SOLROLIO GmbH.")
        Dim uniRepDOCPage As UniReport.PDF.pdfPage

        Dim uniRepFontARIAL As UniReport.PDF.Enumerators.predefinedFont = UniReport.PDF.Enumerators.predefinedFont.Helvetica
        Dim uniRepFontARIALBOLD As UniReport.PDF.Enumerators.predefinedFont = UniReport.PDF.Enumerators.predefinedFont.Helvetica_BOLD
        Dim uniRepALIGHNMENTCENTER As UniReport.PDF.Enumerators.predefinedAlignment = UniReport.PDF.Enumerators.predefinedAlignment.alignCenter
        Dim uniRepALIGHNMENTLEFT As UniReport.PDF.Enumerators.predefinedAlignment = UniReport.PDF.Enumerators.predefinedAlignment.alignLeft
        Dim uniRepALIGHNMENTRIGHT As UniReport.PDF.Enumerators.predefinedAlignment = UniReport.PDF.Enumerators.predefinedAlignment.alignRight

        ' The five header lines are the customer texts 1 to 5; the footer prints 6 to 10.
        Dim KopfZeilen() As String = {"", GetCurrentText(1), GetCurrentText(2), GetCurrentText(3), GetCurrentText(4), GetCurrentText(5)}
        Dim AktuelleSeite As Integer
        Dim iYPos As Integer
        Dim iXPosTitel As Integer
        Dim iXPosLeft As Integer
        Dim iXPosRight As Integer
        Dim fontSize As Integer = 8

        Dim pos As Integer        ' Pos
        Dim gesamtAnzahl As Integer
        Dim total As Decimal
        Dim totalGröße As Decimal
        Dim totalEKWert As Decimal
        Dim totalVKWert As Decimal

        Dim bz As String
        Dim Valuta As Integer
        Dim valutaDate As Date
        Dim rabattText As String
        Dim rabattbetrag As Double
        Dim ArtikelBildFile As String
        Dim strT As String
        Dim BigPicture As Bitmap

        Dim posbem As String
        Dim KundeSentPosBem As String

        Dim CountField As Object
        Dim p As Integer
        Dim p2 As Short
        Dim CurrCount As Integer
        Dim iXKoord As Integer
        Dim textline As String

        Dim CurrencyStr As String

        Dim PEKPreis As Decimal
        Dim VKPreis As Decimal

        Dim PEKPreis01, PEKPreis02, PEKPreis03, PEKPreis04, PEKPreis05, PEKPreis06 As Decimal
        Dim PEKPreis07, PEKPreis08, PEKPreis09, PEKPreis10, PEKPreis11, PEKPreis12 As Decimal
        Dim PEKPreis13, PEKPreis14, PEKPreis15, PEKPreis16, PEKPreis17, PEKPreis18 As Decimal
        Dim PEKPreis19 As Decimal
        Dim LastEKPreis As Decimal

        Dim Einheit As String

        Dim Signatur As String
        Dim ANZSortierung As Integer
        Dim i As Short

        Dim Stueck1 As Short
        Dim XKoord, YKoord, XKoordNew, YKoordNew As Short

        Dim bmp As System.Drawing.Bitmap

        Dim PageCheckEKVerkaufsWert As Boolean
        Dim tmpGesVal As Double

        Dim NeuWert As Decimal
        Dim LastYPos As Integer
        Dim totalstr2 As String
        Dim mywert As Double

        'PDF Document 
        uniRepDOCPage = uniRepDOC.addPage(842, 595)

        '=======================================================
        'PDF Document Daten
        '=======================================================
        'Logo
        Dim fn As String = ImageFolder + "\TELVAZO.jpg"
        ' Uses the first logo file that exists. If neither file exists, no logo is drawn and the
        ' layout does not change.
        If Not IO.File.Exists(fn) Then
            fn = ImageFolder + "\SOLROLIO.jpg"
        End If
        If IO.File.Exists(fn) Then
            uniRepDOCPage.addImage(fn, 344, 730, 230)
        End If

        '=======================================================
        ' Store Location
        '=======================================================
        iXPosLeft = 70
        iXPosRight = 380
        iXPosTitel = 465

        ' The five header texts start at y 800 and step down 12 points each, so the last one lands
        ' at 752.
        iYPos = 800
        fontSize = 10

        uniRepDOCPage.addText(KopfZeilen(1), iXPosLeft, iYPos, uniRepFontARIAL, fontSize)
        iYPos -= 12
        uniRepDOCPage.addText(KopfZeilen(2), iXPosLeft, iYPos, uniRepFontARIAL, fontSize)
        iYPos -= 12
        uniRepDOCPage.addText(KopfZeilen(3), iXPosLeft, iYPos, uniRepFontARIAL, fontSize)
        iYPos -= 12
        uniRepDOCPage.addText(KopfZeilen(4), iXPosLeft, iYPos, uniRepFontARIAL, fontSize)
        iYPos -= 12
        uniRepDOCPage.addText(KopfZeilen(5), iXPosLeft, iYPos, uniRepFontARIAL, fontSize)

        Dim PosRabattBemErr As Boolean = False
        Dim RabattBemerkung As String = String.Empty
        Dim PosBemErr As Boolean = False

        fontSize = 10
        ' Restarts at 716 (800 - 84), which leaves a gap below the header lines. The right column
        ' at 217 restarts at the same y so both columns line up.
        iYPos = 800 - 84
        uniRepDOCPage.addText("TELVAZO Footwear B.V.", iXPosLeft, iYPos, uniRepFontARIAL, fontSize)
        iYPos -= 9
        fontSize = 7
        uniRepDOCPage.addText("Voorbeeldstraat 1, 1000 AA Voorbeeldstad, Nederland", iXPosLeft, iYPos, uniRepFontARIAL, fontSize)
        iYPos -= 2
        ' Draws a thin rule under the sender address, from x 70 to 355, 2 points below the address
        ' baseline.
        uniRepDOCPage.drawLine(iXPosLeft, iYPos, 355, iYPos)

        '=======================================================
        ' Customer Data
        ' KundeName1
        ' KundeName2
        ' KundeName3
        ' KundeStrasse
        ' KundePLZ
        ' KundeOrt
        ' KundeLand

        fontSize = 10
        iYPos -= 12
        ' Every customer line moves down 12 points, even when the field is empty. Empty name
        ' fields therefore leave blank rows rather than closing up.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, iXPosLeft, iYPos, uniRepFontARIAL, fontSize)

        iYPos -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, iXPosLeft, iYPos, uniRepFontARIAL, fontSize)

        iYPos -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString, iXPosLeft, iYPos, uniRepFontARIAL, fontSize)

        iYPos -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, iXPosLeft, iYPos, uniRepFontARIAL, fontSize)

        iYPos -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString + " " + MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, iXPosLeft, iYPos, uniRepFontARIAL, fontSize)

        iYPos -= 12
        strT = MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString.ToUpper
        If strT = "D" Then
            strT = "Deutschland"
        End If
        If strT = "I" Then
            strT = "Italy"
        End If
        If strT = "F" Then
            strT = "France"
        End If
        uniRepDOCPage.addText(strT, iXPosLeft, iYPos, uniRepFontARIAL, fontSize)
        strT = String.Empty
        ' Joins email and fax with " ,". With only a fax the fax stands alone. With neither the
        ' line is empty but still takes its 12 points.
        strT = MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail").ToString
        If MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString.Length > 0 Then
            If strT.Length > 0 Then
                strT = strT & " ,"
            End If
            strT = strT & MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString
        End If
        iYPos -= 12
        uniRepDOCPage.addText(strT, iXPosLeft, iYPos, uniRepFontARIAL, fontSize)

        '=======================================================
        ' Order form data head
        ' Auftragsdatum
        ' Kundenauftrag
        ' Benutzername

        fontSize = 14
        ' Order title in 14 pt, 17 points below the contact line: a language text followed by
        ' strBlankAuftragID.
        iYPos -= 17
        uniRepDOCPage.addText(LangArr(325) & " " & strBlankAuftragID, iXPosLeft, iYPos, uniRepFontARIAL, fontSize)
        fontSize = 10
        iYPos = 800 - 84
        uniRepDOCPage.addText(LangArr(450), iXPosRight, iYPos, uniRepFontARIALBOLD, fontSize)

        ' Only type 1 or 2 adds a label next to the heading. Any other value leaves that spot
        ' empty.
        Select Case MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID")
            Case 1
                uniRepDOCPage.addText(LangArr(329), iXPosTitel, iYPos, uniRepFontARIALBOLD, fontSize)  ' Auftrag
            Case 2
                uniRepDOCPage.addText(LangArr(330), iXPosTitel, iYPos, uniRepFontARIALBOLD, fontSize)  ' Kontrakt
        End Select

        'Order date
        iYPos -= 12
        ' Assigning the cell straight to a Date means the order date must be filled. A DBNull
        ' value raises an InvalidCastException here.
        Dim AuftragsDatum As Date = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
        uniRepDOCPage.addText(LangArr(372) & ":", iXPosRight, iYPos, uniRepFontARIAL, fontSize)
        uniRepDOCPage.addText(AuftragsDatum.ToShortDateString, iXPosTitel, iYPos, uniRepFontARIAL, fontSize)

        'Order Customer number
        iYPos -= 12
        uniRepDOCPage.addText(LangArr(324) & ":", iXPosRight, iYPos, uniRepFontARIAL, fontSize)  ' Ihr Auftrag
        ' The cell is passed without ToString, unlike the fields around it.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag"), iXPosTitel, iYPos, uniRepFontARIAL, fontSize)

        'User name, Ansprechpartner
        iYPos -= 12
        uniRepDOCPage.addText(LangArr(26) & ":", iXPosRight, iYPos, uniRepFontARIAL, fontSize)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("BenutzerVollName").ToString, iXPosTitel, iYPos, uniRepFontARIAL, fontSize)

        iYPos -= 12
        uniRepDOCPage.addText(LangArr(173) & ":", iXPosRight, iYPos, uniRepFontARIAL, fontSize)
        uniRepDOCPage.addText(LangArr(804), iXPosTitel, iYPos, uniRepFontARIAL, fontSize)

        iYPos -= 12
        uniRepDOCPage.addText(LangArr(172) & ":", iXPosRight, iYPos, uniRepFontARIAL, fontSize)
        uniRepDOCPage.addText(LangArr(805), iXPosTitel, iYPos, uniRepFontARIAL, fontSize)

        iYPos -= 12
        uniRepDOCPage.addText(LangArr(173) & ":", iXPosRight, iYPos, uniRepFontARIAL, fontSize)
        uniRepDOCPage.addText(LangArr(806), iXPosTitel, iYPos, uniRepFontARIAL, fontSize)

        ' The y step happens before the check. A zero or negative Valuta therefore leaves an empty
        ' row, and the order text below always sits at the same height.
        iYPos -= 12
        'Valuta as days
        Valuta = Val(MyDS.Tables("Auftraege").Rows(0).Item("Valuta"))
        If Valuta > 0 Then
            valutaDate = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
            valutaDate = DateAdd(DateInterval.Day, Valuta, valutaDate)
            uniRepDOCPage.addText(LangArr(322) & ":", iXPosRight, iYPos, uniRepFontARIAL, fontSize)
            uniRepDOCPage.addText(Valuta.ToString + " " + LangArr(327), iXPosTitel, iYPos, uniRepFontARIAL, fontSize)
        End If

        'Auftragstext01
        strT = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").ToString
        iYPos -= 12
        uniRepDOCPage.addText(strT, iXPosRight, iYPos, uniRepFontARIAL, fontSize)

        ' Spalten Pos. D/GR  GR/ME GR/Me/Se/St.St.B.  Mix (0..2)
        Dim PosX, PosY, DX, GRX, MEX, SEX, STSTKBX, MIX As Integer
        PosX = 50               ' Pos
        PosY = 70               ' Artikelnummer
        DX = 260                ' D/GR
        GRX = 270               ' GR/ME
        MEX = 280               ' GR/ME/se
        SEX = 370               ' GR/ME/se
        STSTKBX = 480           ' St.St.B.
        MIX = 570               ' Mix (0..2)
        iYPos = 800 - 240
        fontSize = 10
        ' Header for the last column, built from three language texts joined by spaces.
        strT = LangArr(113)
        strT = strT & " " & LangArr(767) & " "
        strT = strT & LangArr(136)      ' Mix (0..2)
        uniRepDOCPage.addText("", PosX, iYPos, uniRepFontARIALBOLD, fontSize)              ' Pos.
        uniRepDOCPage.addText(LangArr(346) & "/" & LangArr(446), PosY, iYPos, uniRepFontARIALBOLD, fontSize) ' Artikelnummer
        uniRepDOCPage.addText("", DX, iYPos, uniRepFontARIALBOLD, fontSize)    ' D/GR
        uniRepDOCPage.addText("", GRX, iYPos, uniRepFontARIALBOLD, fontSize)   ' GR/Me
        uniRepDOCPage.addText("", MEX, iYPos, uniRepFontARIALBOLD, fontSize)   ' GR/Me/se
        uniRepDOCPage.addText("", SEX, iYPos, uniRepFontARIALBOLD, fontSize)   ' GR/Me/se
        ' Right-aligned header paragraphs. Their x positions are shifted left of SEX and STSTKBX
        ' (by 15 and 30) to sit over the value columns.
        uniRepDOCPage.addParagraph(LangArr(768), SEX - 15, iYPos, uniRepFontARIALBOLD, fontSize, 90, 0, uniRepALIGHNMENTRIGHT)
        uniRepDOCPage.addParagraph(strT, STSTKBX - 30, iYPos, uniRepFontARIALBOLD, fontSize, 125, 0, uniRepALIGHNMENTRIGHT)

        iYPos -= 5
        ' Underlines the table header from x 70 to 570, 5 points below its baseline.
        uniRepDOCPage.drawLine(PosY, iYPos, 570, iYPos)

        '=======================================================
        'Position auflisten

        LastYPos = 540
        pos = 1
        gesamtAnzahl = 0
        total = 0D
        totalGröße = 0D
        totalEKWert = 0D
        totalVKWert = 0D

        ' A blank currency falls back to EUR. EUR and USD become the symbols € and $, and any
        ' other code prints trimmed and upper-cased, for example " chf" prints as "CHF".
        CurrencyStr = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        If CurrencyStr.Trim = "" Then
            CurrencyStr = "EUR"
        End If

        CurrencyStr = UCase(CurrencyStr.Trim)

        If CurrencyStr = "EUR" Then
            CurrencyStr = "€"
        End If
        If CurrencyStr = "USD" Then
            CurrencyStr = "$"
        End If

        ' One block per position row. A block takes up to about 123 points: description line, size
        ' row, quantity row, discount line, optional picture, remark, and a separator.
        For p = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            ' Positionsbemerkung auslesen
            If MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelbemerkung").ToString.Length > 0 Then
                If PosBemErr = False Then
                    KundeSentBody = KundeSentBody & Chr(13) & Chr(10) & "<b>Pos.Bemerkung</b>" & Chr(13) & Chr(10)
                    PosBemErr = True
                End If
                KundeSentBody = KundeSentBody & MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelgruppe").ToString & "  " & MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelbemerkung").ToString & Chr(13) & Chr(10)
            End If

            ' Neue Seite ausgeben, wenn der ganze Positionsblock (bis 123 Punkte hoch) nicht mehr über 160 passt
            If iYPos - 123 < 160 Then
                uniRepDOCPage = uniRepDOC.addPage(842, 595)
                iYPos = 780
            End If

            iYPos -= 12

            '=======================================================
            ' Bezeichnung
            ' Bezeichnung1
            ' Bezeichnung2
            ' Farbe

            bz = MyDS.Tables("Auftragspositionen").Rows(p).Item("Bezeichnung1") & " " & MyDS.Tables("Auftragspositionen").Rows(p).Item("Bezeichnung2") & " " & System.Convert.ToString(MyDS.Tables("Auftragspositionen").Rows(p).Item("Farbe"))

            If bz.Length > 30 Then
                bz = Left(bz, 30) & "..."
            End If
            uniRepDOCPage.addText(bz, PosY, iYPos, uniRepFontARIAL, fontSize) ' Artikelnummer
            '---------------------------------------------------------------------------------

            '=======================================================
            ' EKPreise VKPreis LfzAb

            PEKPreis = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            VKPreis = MyDS.Tables("Auftragspositionen").Rows(p).Item("VKPreis")
            valutaDate = MyDS.Tables("Auftragspositionen").Rows(p).Item("LfzAb")

            uniRepDOCPage.addParagraph(PEKPreis.ToString("#,##0.00") + " " + CurrencyStr, SEX, iYPos, uniRepFontARIAL, fontSize, 70, 0, uniRepALIGHNMENTRIGHT)

            fontSize = 10
            uniRepDOCPage.addParagraph(valutaDate.ToShortDateString, STSTKBX, iYPos, uniRepFontARIAL, fontSize, 95, 0, uniRepALIGHNMENTRIGHT)

            iYPos -= 12

            '=======================================================
            ' Gr 01 bis 18

            iXKoord = 70
            fontSize = 7
            CountField = "GR"
            For p2 = 1 To 18    ' GR01 bis Gr18
                CountField = "GR" + p2.ToString("00")
                uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(p).Item(CountField), iXKoord, iYPos, uniRepFontARIAL, fontSize)
                iXKoord += 20
            Next

            '=======================================================
            ' Me 01 bis 18
            fontSize = 10
            ' The sales price shares the size row's line, in the SEX column.
            uniRepDOCPage.addParagraph(VKPreis.ToString("#,##0.00") + " " + CurrencyStr, SEX, iYPos, uniRepFontARIAL, fontSize, 70, 0, uniRepALIGHNMENTRIGHT)

            iYPos -= 12
            iXKoord = 70
            fontSize = 7
            CountField = "GR"
            For p2 = 1 To 18
                CountField = "ME" + p2.ToString("00")
                ' Format with "#" prints zero as an empty string, so sizes with no quantity stay
                ' blank under their size label.
                uniRepDOCPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(p).Item(CountField)), "#"), iXKoord, iYPos, uniRepFontARIAL, fontSize)
                iXKoord += 20
            Next

            '=======================================================
            ' Anzahl /Verpackung   Anzahl x AnzahlZuMischenden = TotalCount  Einheit
            ' AnzahlSortimente     AnzahlSortimente                           Einheit

            textline = Format(Val(MyDS.Tables("Auftragspositionen").Rows(p).Item("TotalCount")), "#")
            ANZSortierung = Val(MyDS.Tables("Auftragspositionen").Rows(p)("AnzahlSortimente"))
            CurrCount = Val(MyDS.Tables("Auftragspositionen").Rows(p).Item("TotalCount"))
            Einheit = " " & MyDS.Tables("Auftragspositionen").Rows(p).Item("Einheit")
            ' The unit is read and then replaced with an empty string, so no unit appears in the
            ' quantity text.
            Einheit = ""

            If CurrCount > 0 And ANZSortierung > 0 Then
                If ANZSortierung > 1 Then
                    textline = (CurrCount / ANZSortierung).ToString & Einheit & " x " & ANZSortierung.ToString & " = " & textline & Einheit
                Else
                    textline = "        " & textline & Einheit
                End If
            End If

            uniRepDOCPage.addParagraph(textline, SEX, iYPos, uniRepFontARIAL, fontSize, 70, 0, uniRepALIGHNMENTRIGHT)

            '=======================================================
            ' Total EK Wert
            ' TotalEKWert
            ' Berechnen und anzeigen

            fontSize = 10
            PEKPreis01 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis02 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis03 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis04 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis05 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis06 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis07 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis08 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis09 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis10 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis11 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis12 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis13 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis14 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis15 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis16 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis17 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis18 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            PEKPreis19 = MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            LastEKPreis = -1

            ' Uses the stored line value when it is non-zero. Otherwise it recomputes the value as
            ' the sum of ME01..ME18 × AnzahlSortimente × EKPreis, for example 6 pieces × 4
            ' assortments × 25.00 = 600.00.
            totalEKWert = MyDS.Tables("Auftragspositionen").Rows(p).Item("TotalEKWert")

            If totalEKWert = 0 Then
                CountField = "GR"
                For p2 = 1 To 18
                    CountField = "ME" + p2.ToString("00")
                    totalEKWert = totalEKWert + MyDS.Tables("Auftragspositionen").Rows(p).Item(CountField)
                Next
                totalEKWert = totalEKWert * MyDS.Tables("Auftragspositionen").Rows(p).Item("AnzahlSortimente") * MyDS.Tables("Auftragspositionen").Rows(p).Item("EKPreis")
            End If

            '=======================================================
            ' Positionsrabatte

            rabattbetrag = 0.0
            rabattText = ""
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt1Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt1Value")) > 0 Then
                    rabattText = rabattText + MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt1Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt1Value")).ToString("#,##0.00") + "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt2Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt2Value")) > 0 Then
                    rabattText = rabattText + MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt2Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt2Value")).ToString("#,##0.00") + "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt3Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt3Value")) > 0 Then
                    rabattText = rabattText + MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt3Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt3Value")).ToString("#,##0.00") + "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt4Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt4Value")) > 0 Then
                    rabattText = rabattText + MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt4Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt4Value")).ToString("#,##0.00") + "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt5Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt5Value")) > 0 Then
                    rabattText = rabattText + MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt5Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt5Value")).ToString("#,##0.00") + "%   "
                End If
            End If

            ' Prints the line value in the STSTKBX column on the quantity line, then moves down
            ' for the discount line.
            uniRepDOCPage.addParagraph(totalEKWert.ToString("#,##0.00") + " " + CurrencyStr, STSTKBX, iYPos, uniRepFontARIAL, fontSize, 70, 0, uniRepALIGHNMENTRIGHT)
            iYPos -= 12

            'Posrabattbemerkung ausgeben
            If rabattText.Length > 0 Then
                If PosRabattBemErr = False Then
                    RabattBemerkung = RabattBemerkung & Chr(13) & Chr(10) & "<b>Pos.Rabatt</b>" & Chr(13) & Chr(10)
                    PosRabattBemErr = True
                End If
                RabattBemerkung = RabattBemerkung & MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelgruppe").ToString & " " & rabattText & Chr(13) & Chr(10)
                uniRepDOCPage.addText(rabattText, PosY, iYPos, uniRepFontARIALBOLD, fontSize)
                rabattbetrag = 8
            End If

            iYPos -= rabattbetrag

            '=======================================================
            'Bild vorhanden

            ArtikelBildFile = ImageFolder + "\IMAGES\" + MyDS.Tables("Auftragspositionen").Rows(p).Item("Bild").ToString.Trim + ".jpg"
            If Not IO.File.Exists(ArtikelBildFile) Then
                ArtikelBildFile = ImageFolder + MyDS.Tables("Auftragspositionen").Rows(p).Item("Bild").ToString.Trim + ".jpg"
            End If

            If IO.File.Exists(ArtikelBildFile) Then
                ' Reserves 50 points for the picture, which is drawn at the STSTKBX column with
                ' the 50 and 70 size arguments.
                iYPos -= 50
                If IO.File.Exists(ArtikelBildFile) Then
                    ' Image.FromFile keeps the file open until it is disposed. The copy into a new
                    ' Bitmap lets the Using block close the file before the picture is added. The
                    ' copy is disposed right after addImage, so addImage must not rely on it
                    ' later.
                    Using ArtikelBild As Image = Image.FromFile(ArtikelBildFile)
                        BigPicture = New Bitmap(ArtikelBild)
                    End Using
                    uniRepDOCPage.addImage(BigPicture, STSTKBX, iYPos, 50, 70)
                    BigPicture.Dispose()
                End If
            End If

            ' Positionsbemerkung
            ' KundenArtikelNummer auslesen
            If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p)("Positionsbemerkung")))) > 0 Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p)("Kundenartikel")))) > 0 Then
                posbem = String.Empty
                If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p)("Kundenartikel")))) > 0 Then
                    posbem += LangArr(150) & ": " & Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p)("Kundenartikel"))) & "   "
                End If
                posbem += MyDS.Tables("Auftragspositionen").Rows(p).Item("Positionsbemerkung")
                uniRepDOCPage.addText(posbem, PosY, iYPos, uniRepFontARIALBOLD, fontSize, UniReport.PDF.Enumerators.predefinedColor.Gray)
            End If
            ' Separator line under each block, from x 70 to MIX (570).
            iYPos -= 5
            uniRepDOCPage.drawLine(PosY, iYPos, MIX, iYPos)
            iYPos -= 12

            pos += 1

            'Gesamt Anzahl Stück zum Verkauf anzeigen
            gesamtAnzahl = gesamtAnzahl + Val(MyDS.Tables("Auftragspositionen").Rows(p).Item("TotalCount"))

            ' After the last position only: total pieces in the SEX column, and the order discount
            ' at x 70 if it is numeric and above zero.
            If p = MyDS.Tables("Auftragspositionen").Rows.Count - 1 Then
                fontSize = 8
                uniRepDOCPage.addParagraph(LangArr(462) & "   " & gesamtAnzahl.ToString & " " & LangArr(463), SEX, iYPos, uniRepFontARIALBOLD, fontSize, 95, 0, uniRepALIGHNMENTRIGHT)
                If IsNumeric(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) Then
                    If Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
                        rabattText = "Auftragsrabatt " + Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")).ToString("#,##0.00") + "%   "
                        uniRepDOCPage.addText(rabattText, 70, iYPos, uniRepFontARIALBOLD, fontSize)
                    End If
                End If
                iYPos -= 10
                uniRepDOCPage.drawLine(PosY, iYPos, MIX, iYPos)
            End If

            iYPos -= 12

            ' On the last position with an order discount, rabattText now holds the
            ' "Auftragsrabatt" text, so that text is what gets appended to RabattBemerkung here.
            If rabattText.Length > 0 Then
                If PosRabattBemErr = False Then
                    RabattBemerkung = RabattBemerkung & Chr(13) & Chr(10) & "<b>Pos.Rabatt</b>" & Chr(13) & Chr(10)
                    PosRabattBemErr = True
                End If
                RabattBemerkung = RabattBemerkung & MyDS.Tables("Auftragspositionen").Rows(p).Item("Artikelgruppe").ToString & " " & rabattText & Chr(13) & Chr(10)
                rabattbetrag = 8
            End If

            LastYPos -= rabattbetrag

            ' Builds the same article-number-plus-remark text as the printed line at 521, into
            ' KundeSentPosBem.
            If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p)("Positionsbemerkung")))) > 0 Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p)("Kundenartikel")))) > 0 Then
                KundeSentPosBem = String.Empty
                If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p)("Kundenartikel")))) > 0 Then
                    KundeSentPosBem += LangArr(150) & ": " & Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(p)("Kundenartikel"))) & "   "
                End If
                KundeSentPosBem += MyDS.Tables("Auftragspositionen").Rows(p).Item("Positionsbemerkung")
            End If

            pos += 1

            If p = MyDS.Tables("Auftragspositionen").Rows.Count - 1 Then
                If IsNumeric(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) Then
                    If Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
                        rabattText = "Auftragsrabatt " + Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")).ToString("#,##0.00") + "%   "
                    End If
                End If
            End If

            ' total is the sum of undiscounted line values, including values recomputed at 442.
            total += totalEKWert

            'Price for summating of the Kunde
            tmpGesVal = 1.0
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt1Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt1Value")) > 0 Then
                    tmpGesVal = Math.Abs(tmpGesVal) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt1Value")) / 100)
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt2Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt2Value")) > 0 Then
                    tmpGesVal = Math.Abs(tmpGesVal) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt2Value")) / 100)
                End If
            End If

            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt3Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt3Value")) > 0 Then
                    tmpGesVal = Math.Abs(tmpGesVal) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt3Value")) / 100)
                End If
            End If

            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt4Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt4Value")) > 0 Then
                    tmpGesVal = Math.Abs(tmpGesVal) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt4Value")) / 100)
                End If
            End If

            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt5Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt5Value")) > 0 Then
                    tmpGesVal = Math.Abs(tmpGesVal) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(p).Item("Rabatt5Value")) / 100)
                End If
            End If

            ' Adds the stored TotalEKWert column times the factor, for example 600 × 0.855 = 513.
            ' A factor of 0 or below adds nothing. A recomputed value from 442 does not enter this
            ' sum.
            If tmpGesVal > 0 Then
                totalGröße = totalGröße + CDbl(MyDS.Tables("Auftragspositionen").Rows(p).Item("TotalEKWert")) * tmpGesVal
            End If
            totalVKWert = totalVKWert + MyDS.Tables("Auftragspositionen").Rows(p).Item("TotalVKWert")

            ' Neue Seite ausgeben
            If iYPos < 160 Then
                uniRepDOCPage = uniRepDOC.addPage(842, 595)
                iYPos = 780
            End If
        Next

        ' EK-Gesamt verrechnen
        ' Gesamterlös-Gesamtabzug

        PageCheckEKVerkaufsWert = False
        If Not totalGröße = total Then
            PageCheckEKVerkaufsWert = True
        End If

        If Val(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            PageCheckEKVerkaufsWert = True
        End If

        ' Default tax rate from language text 459. CDbl parses it with the current culture, so the
        ' text must be a number there.
        NeuWert = CDbl(LangArr(459))

        ' If the first position's delivery date is in or after the year the code tests, the rate
        ' becomes 19. An exception, such as no positions or a null date, is swallowed and the
        ' language value is kept.
        Dim ValutaNeu As Date = Today
        Try
            ValutaNeu = MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzAb")
            If Year(ValutaNeu) >= 2007 Then
                NeuWert = 19
            End If
        Catch ex As Exception
        End Try


        ' Totals header with three columns: net, the tax label with its rate (for example
        ' "19.00%"), and gross.
        uniRepDOCPage.addParagraph(LangArr(465), MEX, iYPos, uniRepFontARIALBOLD, fontSize, 95, 0, uniRepALIGHNMENTRIGHT)
        uniRepDOCPage.addParagraph(LangArr(460) & " " & (NeuWert).ToString("#,##0.00") & "%", SEX, iYPos, uniRepFontARIALBOLD, fontSize, 95, 0, uniRepALIGHNMENTRIGHT)
        uniRepDOCPage.addParagraph(LangArr(461), STSTKBX, iYPos, uniRepFontARIALBOLD, fontSize, 95, 0, uniRepALIGHNMENTRIGHT)
        LastYPos -= 12
        iYPos -= 12 ' NEXTLINe


        ' Auftragsrabatt berücksichtigen
        If IsNumeric(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) Then
            totalGröße = totalGröße * (1 - Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) / 100)
        End If

        'Total sum of all the Positions
        totalstr2 = totalGröße.ToString("#,##0.00")
        uniRepDOCPage.addParagraph(totalstr2, MEX, iYPos, uniRepFontARIALBOLD, fontSize, 95, 0, uniRepALIGHNMENTRIGHT)

        ' MwSt. berechnen
        mywert = totalGröße * 0.01 * CDbl(NeuWert)
        totalstr2 = mywert.ToString("#,##0.00")
        uniRepDOCPage.addParagraph(totalstr2, SEX, iYPos, uniRepFontARIALBOLD, fontSize, 95, 0, uniRepALIGHNMENTRIGHT)

        'Taking the total value for Summating
        mywert = totalGröße * 0.01 * CDbl(100 + NeuWert)
        totalstr2 = mywert.ToString("#,##0.00")
        uniRepDOCPage.addParagraph(totalstr2, STSTKBX, iYPos, uniRepFontARIALBOLD, fontSize, 95, 0, uniRepALIGHNMENTRIGHT)

        iYPos -= 8
        ' Red rule, 2 units wide, under the totals.
        uniRepDOCPage.drawLine(PosY, iYPos, MIX, iYPos, UniReport.PDF.Enumerators.predefinedColor.Red, 2)

        ' Needs at least 210 points for the remark, the signature area and its label. Otherwise
        ' everything after the totals moves to a new page starting at 760.
        If iYPos < 210 Then
            uniRepDOCPage = uniRepDOC.addPage(842, 595)
            iYPos = 760
        End If

        iYPos -= 15
        ' The order remark is passed straight from the cell to addText.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), PosY, iYPos, uniRepFontARIAL, fontSize)

        '=======================================================
        ' Zeichenfläche, BEGIN

        iYPos -= 75
        uniRepDOCPage.drawLine(SEX, iYPos, MIX, iYPos)

        '=======================================================
        ' Unterschrift Code
        bmp = New Bitmap(800, 368)
        gphDraw = System.Drawing.Graphics.FromImage(bmp)
        Try
        ' A missing column or a DBNull signature makes the String assignment throw. It is caught
        ' and treated as no signature.
        Try
            Signatur = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            Signatur = ""
        End Try
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        ' The text passed to parseString is the undiscounted total, "eur", the piece count, "p"
        ' and the absolute customer ID, for example "1234.50 eur 36 p 4711".
        parseString(gphDraw, 0, -32, total.ToString + " eur " + gesamtAnzahl.ToString + " p " + Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        If Signatur = "" Then
        Else
            ' Each point is 4 hex characters: 2 for X and 2 for Y. A Y above 127 marks a pen-up
            ' move to (X, Y - 128). Otherwise a line is drawn from the previous point, with both
            ' points scaled by 4. Example: "0A8B" then "1412" moves to (10,11) and draws
            ' (40,44)-(80,72). The length must be a multiple of 4, or Substring throws.
            SigData = Signatur
            If SigData.Length > 0 Then
                Stueck1 = 0
                XKoord = 0
                XKoordNew = 0
                YKoord = 0
                YKoordNew = 0
                XKoordNew = Short.Parse(SigData.Substring(Stueck1, 2), NumberStyles.AllowHexSpecifier)
                YKoordNew = Short.Parse(SigData.Substring(Stueck1 + 2, 2), NumberStyles.AllowHexSpecifier)
                While Stueck1 < Signatur.Length
                    Dim value1 As String = SigData.Substring(Stueck1, 2)
                    Dim value2 As String = SigData.Substring(Stueck1 + 2, 2)
                    XKoord = Short.Parse(value1, NumberStyles.AllowHexSpecifier)
                    YKoord = Short.Parse(value2, NumberStyles.AllowHexSpecifier)
                    If YKoord > 127 Then
                        XKoordNew = XKoord
                        YKoordNew = YKoord - 128
                    Else
                        gphDraw.DrawLine(szinToll, XKoordNew * 4, YKoordNew * 4, XKoord * 4, YKoord * 4)
                        XKoordNew = XKoord
                        YKoordNew = YKoord
                    End If
                    Stueck1 += 4
                End While
                ' Divides the resolution by 4 to undo the ×4 drawing scale. The bitmap is added
                ' only when a signature was decoded, so an empty signature leaves the area blank.
                If bmp.HorizontalResolution > 0 Then bmp.SetResolution(bmp.HorizontalResolution / 4, bmp.VerticalResolution / 4)
                uniRepDOCPage.addImage(bmp, 400, iYPos - 70, 46, 100)
            End If
        End If
        Finally
        bmp.Dispose()
        gphDraw.Dispose()
        End Try

        ' Zeichenfläche, END
        '=======================================================

        iYPos -= 10
        uniRepDOCPage.addText(LangArr(417), SEX, iYPos, uniRepFontARIAL, fontSize)       ' Unterschrift des Kunden

        ' AGB auf allen Seiten
        For AktuelleSeite = 1 To uniRepDOC.pdfPages.Count
            uniRepDOCPage = DirectCast(uniRepDOC.pdfPages(AktuelleSeite - 1), UniReport.PDF.pdfPage)

            fontSize = 7
            iYPos = 60
            uniRepDOCPage.addParagraph(GetCurrentText(6), PosY, iYPos, uniRepFontARIAL, fontSize, 500, 0, uniRepALIGHNMENTCENTER)

            ' Agb 1.Zeile
            iYPos -= 10
            uniRepDOCPage.addParagraph(GetCurrentText(7), PosY, iYPos, uniRepFontARIAL, fontSize, 500, 0, uniRepALIGHNMENTCENTER)

            'Agb 2. Zeile
            iYPos -= 10
            uniRepDOCPage.addParagraph(GetCurrentText(8), PosY, iYPos, uniRepFontARIAL, fontSize, 500, 0, uniRepALIGHNMENTCENTER)
            iYPos -= 10
            uniRepDOCPage.addParagraph(GetCurrentText(9), PosY, iYPos, uniRepFontARIAL, fontSize, 500, 0, uniRepALIGHNMENTCENTER)
            iYPos -= 10
            uniRepDOCPage.addParagraph(GetCurrentText(10), PosY, iYPos, uniRepFontARIAL, fontSize, 500, 0, uniRepALIGHNMENTCENTER)

            iYPos = 85

            ' Seite auflisten
            uniRepDOCPage.addParagraph(LangArr(438) & " " & AktuelleSeite & " " & LangArr(439) & " " & uniRepDOC.pdfPages.Count.ToString, PosY, iYPos, uniRepFontARIAL, fontSize, 500, 0, uniRepALIGHNMENTCENTER)

            If uniRepDOC.pdfPages.Count > 1 Then
                ' A negative customer ID is shown as language text 444 instead of the number.
                If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
                    strT = LangArr(444)
                Else
                    strT = MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString
                End If

                ' Puts the continuation line (sender, order ID and customer) at y 800 on pages 2
                ' to n.
                For i = 2 To uniRepDOC.pdfPages.Count
                    uniRepDOCPage = DirectCast(uniRepDOC.pdfPages(i - 1), UniReport.PDF.pdfPage)
                    uniRepDOCPage.addParagraph("TELVAZO Footwear B.V., " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & strT, PosY, 800, uniRepFontARIAL, fontSize, 500, 0, uniRepALIGHNMENTCENTER)
                Next
            End If
        Next
        ' This loop indexes pdfPages with AktuelleSeite directly. With n pages it therefore
        ' reaches zero-based entries 2 to n-1, which are pages three to n.
        If uniRepDOC.pdfPages.Count > 1 Then
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
                strT = LangArr(444)
            Else
                strT = MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString
            End If

            For AktuelleSeite = 2 To uniRepDOC.pdfPages.Count - 1
                uniRepDOCPage = DirectCast(uniRepDOC.pdfPages(AktuelleSeite), UniReport.PDF.pdfPage)
                fontSize = 7
                uniRepDOCPage.addParagraph("TELVAZO Footwear B.V., " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & strT, PosY, 800, uniRepFontARIAL, fontSize, 500, 0, uniRepALIGHNMENTCENTER)
            Next
        End If

        ' The file name comes from the order ID argument, for example 123 gives "Auftrag_123.pdf"
        ' in PDFFolder. The path is stored in GeneratedPDFFile before createPDF writes the
        ' document there.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        uniRepDOC.createPDF(GeneratedPDFFile)

    End Sub

    Public Sub CreateHeader(ByVal MyDS As OrderLibrary.DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage, ByVal NeedArtikelHeader As Boolean)
        'Generierung des leeren Wiederholungsheader

    End Sub

    Public Sub CreateFooter(ByVal MyDS As OrderLibrary.DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage)
        'Generierung einer leeren Wiederholungsfuß

    End Sub
End Class
