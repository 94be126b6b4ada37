' Builds an order-confirmation PDF from one order's header row ("Auftraege") and its position rows
' ("Auftragspositionen"), and writes it to PDFFolder. MakePDF fills the pages from top to bottom.
' It draws the brand logo, the address and header block, one block per position with a subtotal
' whenever the product area changes, then the grand totals, the drawn signature, and finally a
' footer and page count on every page. The header row's ProduktbereichText selects the logo, the
' sender lines, the contact defaults and the footer. Delivery dates and the season come from
' lookups in TABLieferTermine, so that table must be filled before MakePDF runs whenever a
' position has a LfzKw value.
Imports UniReport.PDF.Enumerators
Imports UniReport.PDF.Enumerators.predefinedFont
Imports System.IO
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports OrderLibrary.DataSetOrderTableAdapters
Imports System.Globalization

''' <summary>
''' Report layout that overrides MakePDF of ReportBaseClass. Everything it draws comes from the
''' passed dataset, the LangArr texts, the image folder and TABLieferTermine.
''' </summary>
Public Class SYNOZAReportClass
    Inherits ReportBaseClass

    ''' <summary>
    ''' Delivery-week table that the caller fills. GetTabLiefertermine and GetTabLieferSaison filter
    ''' it by its LieferKW column and read LfzAb, LfzBis and Saisonname from the first matching row.
    ''' </summary>
    Public TABLieferTermine As DataTable

    Private graphics As Graphics
    Private bitmap As Bitmap

    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer

    ''' <summary>
    ''' Holds the signature text of the current order. MakePDF copies it here and then parses it in
    ''' 4-character steps.
    ''' </summary>
    Dim SigData As String
    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short

    Dim gphDraw As Graphics
    Dim strAuftragID As String
    Dim m_Kunde As String
    Dim m_Bestaetigung As String

    Private szinToll As New Pen(Color.DarkBlue, 4)
    Private szinPecset As New Pen(Color.DimGray, 2)

    ''' <summary>
    ''' Language code tested when the column heading is built; only "EN" changes the heading, to
    ''' "DD" in place of "LT".
    ''' </summary>
    Dim Lang As String = "NL"
    Dim CurrentBestaetigung As String = ""
    Dim TheImageName As String = ""

    ''' <summary>
    ''' Set to the unit of the last position whose Einheit column is not blank.
    ''' </summary>
    Dim AuftragsEinheit As String = "pcs"

    ''' <summary>
    ''' Lays out the whole order with a cursor vpos that starts high and is reduced after each
    ''' printed row. A new page is added whenever vpos falls below a threshold. Only row 0 of
    ''' "Auftraege" is read. Header blocks read row 0 of "Auftragspositionen", so an order needs at
    ''' least one position. Footers are drawn last, after all pages exist, so that the "page X of N"
    ''' line knows N.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, AuftragsID As Integer)

        Dim doc As UniReport.PDF.pdfDocument = New UniReport.PDF.pdfDocument("SYNOZA pdf layout", "Muster Lederwaren AG")
        Dim strText As String
        Dim icount As Integer
        Dim invoicenumbers As Integer
        Dim counter As Integer
        Dim Synch As Boolean = False
        Dim Leistungs As String

        ' Width 842 and Height 595 are passed to addPage in that order. hpos 70 is the left text
        ' margin and vpos 690 is the first header baseline; each header line sits a fixed number
        ' of points below it.
        Dim Height As Integer = 595
        Dim Width As Integer = 842
        Dim hpos As Integer = 70
        Dim vpos As Integer = 690

        Dim EndPreis As Decimal
        Dim EKGesamt As Decimal
        Dim VKGesamt As Decimal

        Dim pdfpage As UniReport.PDF.pdfPage = doc.addPage(Width, Height)

        Dim ImagePathName As String
        Dim startpos As Short
        Dim GRName As String
        Dim GRAnz As String
        Dim GRAnzFeld As String
        Dim GRFaktor As String
        Dim PRName As String
        Dim kw As Short
        Dim SKPosition As String
        Dim PRWert As Decimal
        Dim PR01, PR02, PR03, PR04, PR05, PR06, PR07, PR08, PR09, PR10, PR11, PR12, PR13, PR14, PR15, PR16, PR17, PR18, PR19 As Decimal

        Dim EKWert As Decimal
        Dim VKWert As Decimal
        Dim EKPos As Decimal
        Dim VKPos As Decimal

        Dim LieferSaison As String
        Dim Valuta As Integer

        Dim VerPos As Decimal

        Dim AuftragsDatum As Date
        Dim Sig1, Sig2 As String
        Dim pd2 As String
        Dim pd3 As String

        Dim ImageName As String

        ' The brand key is the first order row's product area with all spaces removed, for example
        ' "Foo Bar" becomes "FooBar". It names the logo file and is compared against the literal
        ' keys in the Select blocks below.
        TheImageName = MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText").ToString.Replace(" ", "")

        ImagePathName = ImageFolder & "\" & TheImageName & ".jpg"

        Dim iwidth As Integer = 171
        Dim iheight As Integer = 728
        Dim iypos As Integer = 230
        Dim ixpos As Integer = 75

        ' This one brand key uses a differently named logo file and its own size and position
        ' instead of the default 171 x 728 at (75, 230).
        If TheImageName = "Jagger&Evans" Then
            ImagePathName = ImageFolder & "\JE.jpg"
            iwidth = 225
            iheight = 690
            iypos = 150
            ixpos = 150
        End If

        ' If no brand logo exists, SYNOZA.jpg is used. If that is missing too, the page has no
        ' logo.
        If Not File.Exists(ImagePathName) Then
            ImagePathName = ImageFolder & "\SYNOZA.jpg"
        End If

        If System.IO.File.Exists(ImagePathName) Then
            pdfpage.addImage(ImagePathName, iwidth, iheight, ixpos, iypos)
        End If

        Dim VertRow As DataRow

        ' Looks up the representative row from the order's VertreterID. Its Email, Mobil and
        ' Telefax columns override the brand defaults in the contact block further down.
        VertRow = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")))

        ' The sender line above the address depends on the brand key. Unknown keys fall to Case
        ' Else, which prints the same text as the first case.
        Select Case TheImageName
            Case "Playboy"
                pdfpage.addText("Muster Lederwaren AG", hpos, vpos, helvetica, 8)
            Case "HCW"
                pdfpage.addText("Beispiel Agentur AG", hpos, vpos, helvetica, 8)
            Case "LAB"
                pdfpage.addText("Beispiel Agentur AG", hpos, vpos, helvetica, 8)
            Case "Maze"
                pdfpage.addText("Beispiel Agentur AG", hpos, vpos, helvetica, 8)
            Case "TomTailor"
                pdfpage.addText("Beispiel Handel AG", hpos, vpos, helvetica, 8)
            Case "Jagger&Evans"
                pdfpage.addText("Beispiel Agentur AG", hpos, vpos, helvetica, 8)
            Case Else
                pdfpage.addText("Muster Lederwaren AG", hpos, vpos, helvetica, 8)
        End Select

        pdfpage.addText("Musterweg 1 D-12345 Musterstadt (Germany)", hpos, vpos - 10, helvetica, 8)

        pdfpage.drawLine(hpos, vpos - 15, 295, vpos - 15)

        pdfpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, hpos, vpos - 25, helvetica, 9)
        pdfpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, hpos, vpos - 33, helvetica, 9)
        pdfpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString, hpos, vpos - 45, helvetica, 9)
        pdfpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, hpos, vpos - 57, helvetica, 9)
        pdfpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, hpos, vpos - 69, helvetica, 9)

        Dim lando As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString.ToUpper
        If lando = "D" Then
            lando = "Deutschland"
        End If
        If lando = "I" Then
            lando = "Italy"
        End If
        If lando = "F" Then
            lando = "France"
        End If


        pdfpage.addText(lando, hpos, vpos - 80, helvetica, 9)

        Dim txt As String = String.Empty

        ' Joins e-mail and fax with " ,". If only one is filled, it appears alone; if both are
        ' empty, an empty line is drawn.
        txt = MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail").ToString

        If MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString.Length > 0 Then
            If txt.Length > 0 Then
                txt = txt & " ,"
            End If
            txt = txt & MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString

        End If

        pdfpage.addText(txt, hpos, vpos - 92, helvetica, 9)

        ' Title line at 14 pt: the LangArr(325) text followed by the numeric order id passed to
        ' MakePDF.
        pdfpage.addText(LangArr(325) & " " & AuftragsID.ToString, hpos, vpos - 120, helvetica_bold, 14)

        'Auftragskopf:

        'Auftragsart
        pdfpage.addText(LangArr(450), 380, vpos, helvetica_bold, 10)
        ' The header block pairs a left label at x 380 with a value right-aligned in a 200-point
        ' box starting at x 370, so each value ends at x 570, the same right edge as the rules.
        pdfpage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartText"), 370, vpos, helvetica_bold, 10, 200, 1, predefinedAlignment.RightAligned)

        'Auftragsdatum:
        AuftragsDatum = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
        pdfpage.addText(LangArr(372) & ":", 380, vpos - 12, helvetica, 10)
        pdfpage.addParagraph(GetGermanDate(AuftragsDatum), 370, vpos - 12, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)

        'Kunden-Nr
        pdfpage.addText(LangArr(160) & ":", 380, vpos - 24, helvetica, 10)
        ' A KundenID of -1 marks an order without a customer number; LangArr(444) is printed in
        ' its place.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            pdfpage.addParagraph(LangArr(444), 370, vpos - 24, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)
        Else
            pdfpage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString, 370, vpos - 24, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)
        End If

        'Kundenauftrag:
        pdfpage.addText(LangArr(324), 380, vpos - 36, helvetica, 10)
        pdfpage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString, 370, vpos - 36, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)


        Dim versandartString As String

        'Versandart
        pdfpage.addText(LangArr(314), 380, vpos - 48, helvetica, 10)
        versandartString = MyDS.Tables("Auftraege").Rows(0).Item("VersandartText")
        ' Long shipping texts are cut to 30 characters: a 35-character value keeps its first 27
        ' characters plus "...".
        If versandartString.Length > 30 Then versandartString = Left(versandartString, 27) & "..."
        pdfpage.addParagraph(versandartString, 370, vpos - 48, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)

        'Bearbeiter:
        pdfpage.addText(LangArr(26), 380, vpos - 60, helvetica, 10)
        pdfpage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("BenutzerVollName").ToString, 370, vpos - 60, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)

        ' Fallback e-mail, phone and fax per brand key, used only when the representative's own
        ' value is blank after trimming.
        Select Case TheImageName
            Case "HCW"
                ImageName = "info@vendor.example"
                pd2 = "+49(0)1234/5678-60"
                pd3 = "+49(0)1234/5678-95"
            Case "LAB"
                ImageName = "info@vendor.example"
                pd2 = "+49(0)1234/5678-60"
                pd3 = "+49(0)1234/5678-95"
            Case "Maze"
                ImageName = "info@vendor.example"
                pd2 = "+49(0)1234/5678-60"
                pd3 = "+49(0)1234/5678-95"
            Case "Jagger&Evans"
                ImageName = "info@vendor.example"
                pd2 = "+49(0)1234/5678-60"
                pd3 = "+49(0)1234/5678-95"
            Case "Playboy"
                ImageName = "info@vendor.example"
                pd2 = "+49(0)1234/5678-0"
                pd3 = "+49(0)1234/5678-10"
            Case "TomTailor"
                ImageName = "tom-tailor@vendor.example"
                pd2 = "+49(0)1234/5678-0"
                pd3 = "+49(0)1234/5678-10"
            Case Else
                ImageName = "info@vendor.example"
                pd2 = "+49(0)1234/5678-0"
                pd3 = "+49(0)1234/5678-10"
        End Select

        pdfpage.addText("Email:", 380, vpos - 72, helvetica, 10)
        ' Each contact field takes the trimmed representative value first and falls back to the
        ' brand default chosen above when that value is empty.
        Dim pdg As String = VertRow.Item("Email").ToString.Trim
        If pdg.Length = 0 Then pdg = ImageName
        pdfpage.addParagraph(pdg, 370, vpos - 72, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)

        pdfpage.addText("Telefon:", 380, vpos - 84, helvetica, 10)
        pdg = VertRow.Item("Mobil").ToString.Trim
        If pdg.Length = 0 Then pdg = pd2
        pdfpage.addParagraph(pdg, 370, vpos - 84, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)

        pdfpage.addText("Telefax:", 380, vpos - 96, helvetica, 10)
        pdg = VertRow.Item("Telefax").ToString.Trim
        If pdg.Length = 0 Then pdg = pd3
        pdfpage.addParagraph(pdg, 370, vpos - 96, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)

        ' The season is taken only from the first position's LfzKw. If no TABLieferTermine row
        ' matches that week, GetTabLieferSaison raises an exception here.
        If MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzKw").ToString.Length > 0 Then
            LieferSaison = GetTabLieferSaison(MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzKw").ToString)
            pdfpage.addText("Saison:", 380, vpos - 108, helvetica, 10)
            pdfpage.addParagraph(LieferSaison, 370, vpos - 108, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)
        End If

        ' Valuta is a day count. Val turns non-numeric or empty text into 0, which skips this
        ' line; for example 30 prints "30" followed by the LangArr(327) unit text.
        Valuta = Val(MyDS.Tables("Auftraege").Rows(0).Item("Valuta"))

        If Valuta > 0 Then
            Dim AuftragsdatumTemp As Date
            AuftragsdatumTemp = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
            AuftragsdatumTemp = DateAdd(DateInterval.Day, Valuta, AuftragsdatumTemp)

            pdfpage.addText(LangArr(322) & ":", 380, vpos - 120, helvetica, 10)
            pdfpage.addParagraph(Valuta.ToString & " " & LangArr(327), 370, vpos - 120, helvetica, 10, 200, 1, predefinedAlignment.RightAligned)
        End If


        'Begleittext:
        strText = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").ToString
        ' The free order text is right-aligned in a 290-wide box from x 280, with a line height of
        ' 12, so several lines can run down beside the header.
        pdfpage.addParagraph(strText, 280, vpos - 123, helvetica_bold, 10, 290, 12, predefinedAlignment.RightAligned)

        'Überschrift:
        pdfpage.addText(LangArr(346) & "/" & LangArr(349), hpos, vpos - 150, helvetica, 10)
        ' Heading for the date column. GE and any language other than EN print "LT"; with Lang
        ' fixed at "NL" that is the Else branch.
        If Lang = "GE" Then
            pdfpage.addParagraph(LangArr(113) & "/LT/" & LangArr(136), 480, vpos - 150, helvetica, 10, 70, 0, predefinedAlignment.RightAligned)
        ElseIf Lang = "EN" Then
            pdfpage.addParagraph(LangArr(113) & "/DD/" & LangArr(136), 480, vpos - 150, helvetica, 10, 70, 0, predefinedAlignment.RightAligned)
        Else
            pdfpage.addParagraph(LangArr(113) & "/LT/" & LangArr(136), 480, vpos - 150, helvetica, 10, 70, 0, predefinedAlignment.RightAligned)
        End If

        pdfpage.drawLine(hpos, vpos - 155, 570, vpos - 155)

        ' Position rows start at 520, below the header area, whatever the header printed.
        vpos = 520

        'Beginn des Auftrags:
        InvoiceNumbers = 1
        icount = 0
        EKGesamt = 0
        VKGesamt = 0
        EkWert = 0
        VKWert = 0

        ' An empty currency defaults to EUR. Codes are trimmed and upper-cased, then EUR and USD
        ' become symbols; any other code, for example "chf", prints as "CHF".
        Dim Kundenwährung As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        If Kundenwährung.Trim = "" Then Kundenwährung = "EUR"
        Kundenwährung = UCase(Kundenwährung.Trim)
        If Kundenwährung = "EUR" Then Kundenwährung = "€"
        If Kundenwährung = "USD" Then Kundenwährung = "$"

        'GZ-Comparer:
        Dim GZCOMP As String = "--"
        Dim GZNAME As String = ""
        Dim GZANZAHL As Integer = 0
        Dim GzSumPrice As Decimal = 0
        Dim GzSumCount As Decimal = 0

        Dim Kat As String = "--"
        Dim KatSumme As Decimal = 0
        Dim gzoffs As Integer = 0
        Dim ugzoffs As Integer = 0
        Dim EinheitNeu As Boolean = True

        ' One pass per position, in table order. Subtotals rely on rows of the same
        ' ProduktbereichText being adjacent; a group that reappears later gets a second subtotal.
        For counter = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            'Bestimmen der Gruppen:

            If EinheitNeu = True Then

                If (GZCOMP <> MyDS.Tables("Auftragspositionen").Rows(counter).Item("ProduktbereichText")) Then
                    ' The product area changed and a previous group exists, so its subtotal is
                    ' printed before the new group starts. The page break here uses 160 rather
                    ' than 140, to leave room for the subtotal and the following position.
                    If Not GZCOMP = "--" Then
                        'Einheit hat gewechselt, d.H eine neue Einheit wurde hinzugefügt
                        If vpos < 160 Then
                            pdfpage = doc.addPage(Width, Height)
                            vpos = 760
                        End If

                        Dim fspValue As String = GzSumPrice.ToString("#,##0.00")


                        ' Subtotal row: group name plus the LangArr(422) label, the summed piece
                        ' count at x 480, and the summed TotalEKWert right-aligned to x 570, with
                        ' a rule below. It uses 18 points of height.
                        pdfpage.addText(GZCOMP & " " & LangArr(422), hpos + gzoffs, vpos - 5, helvetica_bold, 10)
                        pdfpage.addText("  " & GzSumCount, 480, vpos - 5, helvetica_bold, 9)
                        pdfpage.addParagraph(GzSumPrice.ToString("#,##0.00") & " " & Kundenwährung, 500, vpos - 5, helvetica_bold, 9, 70, 0, predefinedAlignment.RightAligned)
                        pdfpage.drawLine(hpos, vpos - 9, 570, vpos - 9)

                        vpos = vpos - 18
                    End If


                    GZCOMP = MyDS.Tables("Auftragspositionen").Rows(counter).Item("ProduktbereichText")
                    GzSumPrice = 0
                    GzSumCount = 0
                End If


                ' GZANZAHL counts how many rows in a row share the previous row's group. For
                ' groups A, A, B it is 0, 1, 0, because the first row of a new group differs from
                ' its predecessor.
                If counter > 0 Then
                    GZNAME = MyDS.Tables("Auftragspositionen").Rows(counter - 1).Item("ProduktbereichText")

                    If GZCOMP = GZNAME Then

                        GZANZAHL = GZANZAHL + 1
                    Else

                        GZANZAHL = 0
                    End If
                End If

            End If

            ' Each position needs up to 56 points below vpos, so a block that would start below
            ' 140 moves to a new page at 760.
            If vpos < 140 Then
                pdfpage = doc.addPage(Width, Height)
                vpos = 760
            End If

            'Entscheidung, ob die Zeile InvoiceNumbers oder GZ anzahl in der spalte1 steht.

            If GZANZAHL = 0 Then
                ' Follow-on rows of a group have their number and description drawn 4 points lower
                ' than the first row of the group.
                pdfpage.addText(InvoiceNumbers, 50, vpos, helvetica, 10)
            Else
                pdfpage.addText(InvoiceNumbers, 50, vpos - 4, helvetica, 10)
            End If


            If GZANZAHL = 0 Then
                pdfpage.addText(MyDS.Tables("Auftragspositionen").Rows(counter).Item("Bezeichnung1") & " " & MyDS.Tables("Auftragspositionen").Rows(counter).Item("Farbnummer") & " " & MyDS.Tables("Auftragspositionen").Rows(counter).Item("Farbe"), 70, vpos, helvetica, 10)
            Else

                pdfpage.addText(MyDS.Tables("Auftragspositionen").Rows(counter).Item("Bezeichnung1") & " " & MyDS.Tables("Auftragspositionen").Rows(counter).Item("Farbnummer") & " " & MyDS.Tables("Auftragspositionen").Rows(counter).Item("Farbe"), 70, vpos - 4, helvetica, 10)
            End If

            Dim Bezeichnung1 As String
            Bezeichnung1 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("Bezeichnung1")
            If Bezeichnung1.Length > 30 Then Bezeichnung1 = Left(Bezeichnung1, 30) & "..."

            'EK-Preis:
            EkPos = MyDS.Tables("Auftragspositionen").Rows(counter).Item("EKPreis")
            ' Unit purchase and sales prices are stacked 12 and 22 points below the row baseline
            ' at x 370, each with the currency text.
            pdfpage.addText(EkPos.ToString("#,##0.00") & " " & Kundenwährung, 370, vpos - 12, helvetica, 10)

            'VK-Preis:
            VKPos = MyDS.Tables("Auftragspositionen").Rows(counter).Item("VKPreis")
            pdfpage.addText(VKPos.ToString("#,##0.00") & " " & Kundenwährung, 370, vpos - 22, helvetica, 10)

            'Lieferzeitraum:
            Dim RestLieferAufAb As Date
            Dim RestLieferAufBis As Date
            RestLieferAufAb = MyDS.Tables("Auftragspositionen").Rows(counter).Item("LfzAb")
            RestLieferAufBis = MyDS.Tables("Auftragspositionen").Rows(counter).Item("LfzBis")

            ' The position's own LfzAb and LfzBis are replaced by the TABLieferTermine dates for
            ' its LfzKw when that column is filled; the ByRef arguments carry the new dates back.
            If MyDS.Tables("Auftragspositionen").Rows(counter).Item("LfzKw").ToString.Length > 0 Then
                GetTabLiefertermine(MyDS.Tables("Auftragspositionen").Rows(counter).Item("LfzKw").ToString, RestLieferAufAb, RestLieferAufBis)
            End If

            pdfpage.addText("ab " & GetGermanDate(RestLieferAufAb), 490, vpos, helvetica, 8)
            pdfpage.addText("bis " & GetGermanDate(RestLieferAufBis), 490, vpos - 9, helvetica, 8)

            'Gesamt:
            EKWert = MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalEKWert")
            ' The line total is this position's TotalEKWert, right-aligned to x 570.
            pdfpage.addParagraph(EkWert.ToString("#,##0.00") & " " & Kundenwährung, 500, vpos - 22, helvetica, 9, 70, 0, predefinedAlignment.RightAligned)


            Leistungs = ""
            startpos = 70

            GRName = ""
            GRAnz = ""
            GRAnzfeld = ""
            GRFaktor = ""
            PRName = ""
            PRWert = 0
            EKPos = 0

            EKPos = MyDS.Tables("Auftragspositionen").Rows(counter).Item("EKPreis")

            '###############################################
            ' Anzahl ,Grössen, Preise und Pflichtabnahme:

            For kw = 1 To 19
                ' Walks the 19 size slots. Slots 1 to 9 use zero-padded column names such as
                ' "GR03", "ME03" and "PR03"; slots 10 to 19 use "GR10" and so on. Every column
                ' read must exist in the table.
                If kw < 10 Then
                    GRName = "GR0" & CStr(kw)
                    GRAnzFeld = "ME0" & CStr(kw)
                    PRName = "PR0" & kw
                Else
                    GRName = "GR" & kw
                    GRAnzFeld = "ME" & CStr(kw)
                    PRName = "PR" & kw
                End If

                GRAnz = MyDS.Tables("Auftragspositionen").Rows(counter).Item(GRName)
                GRFaktor = MyDS.Tables("Auftragspositionen").Rows(counter).Item(GRAnzFeld)
                PrWert = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(counter).Item(PrName))

                If Not GRAnz = "" Then

                    ' Only slots with a non-empty size name are drawn. Each occupies a 40-point
                    ' column from x 70, so the 19th slot would start at 70 + 18 * 40 = 790.
                    pdfpage.addText(GRAnz, startpos, vpos - 12, helvetica, 7, predefinedColor.darkblue)
                    pdfpage.addText(Format(Val(GrFaktor), "#"), startpos, vpos - 20, helvetica, 7, predefinedColor.darkblue)
                    ' GRFaktor is a string compared with 0 under late binding; the unit price is
                    ' shown only for sizes with a positive quantity. Format with "#" prints a zero
                    ' quantity as empty text.
                    If GRFaktor > 0 Then
                        pdfpage.addText(EKPos.ToString("#,##0.00") & " " & Kundenwährung, startpos, vpos - 28, helvetica, 7)
                    End If

                    startpos = startpos + 40
                End If
            Next

            ' SKPosition begins as the total count without decimals, for example "24". Below it is
            ' either kept alone or expanded into the assortment formula.
            SKPosition = Format(Val(MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalCount")), "#")

            Dim anzsortiment As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(counter).Item("AnzahlSortimente"))
            Dim tt As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalCount"))

            ' The unit text carries a leading space so that it can be appended directly after a
            ' number.
            Dim CurrentLeistungsname As String = " " & MyDS.Tables("Auftragspositionen").Rows(counter).Item("Einheit")
            If Not Trim(CurrentLeistungsname) = "" Then
                AuftragsEinheit = Trim(CurrentLeistungsname)
            End If

            ' With more than one assortment the count is split: TotalCount 24 and 4 assortments
            ' with unit "pcs" give "6 pcs x 4 = 24 pcs". The division is not integer division, so
            ' 25 over 4 shows 6.25. With a count or assortment number of 0, nothing is printed.
            If tt > 0 And anzsortiment > 0 Then
                If anzsortiment > 1 Then
                    SKPosition = (tt / anzsortiment).ToString + CurrentLeistungsname + " x " + _
                    anzsortiment.ToString + " = " + SKPosition + CurrentLeistungsname
                    pdfpage.addText(SKPosition, 467, vpos - 22, helvetica, 8, predefinedColor.darkblue)
                Else
                    SKPosition = "        " + SKPosition + CurrentLeistungsname
                    pdfpage.addText(SKPosition, 467, vpos - 22, helvetica, 8, predefinedColor.darkblue)
                End If
            End If

            PR01 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR01")
            PR02 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR02")
            PR03 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR03")
            PR04 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR04")
            PR05 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR05")
            PR06 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR06")
            PR07 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR07")
            PR08 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR08")
            PR09 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR09")
            PR10 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR10")
            PR11 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR11")
            PR12 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR12")
            PR13 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR13")
            PR14 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR14")
            PR15 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR15")
            PR16 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR16")
            PR17 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR17")
            PR18 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR18")
            PR19 = MyDS.Tables("Auftragspositionen").Rows(counter).Item("PR19")

            ' The thumbnail file is named after the trimmed Bild column with a "TN_" prefix.
            ' Copying it into a new Bitmap inside Using blocks releases both the file and the copy
            ' once addImage returns.
            ImagePathName = ImageFolder & "\TN_" & MyDS.Tables("Auftragspositionen").Rows(counter).Item("Bild").ToString.Trim & ".jpg"

            If System.IO.File.Exists(ImagePathName) Then
                Using srcpic As Image = Image.FromFile(ImagePathName)
                    Using smallpic As Bitmap = New Bitmap(srcpic)
                        pdfpage.addImage(smallpic, 400, vpos - 20)
                    End Using
                End Using
            End If
            '############################################################
            'Positionsbemerkungen
            If (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(counter).Item("Positionsbemerkung"))) > 0) Or (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(counter).Item("Kundenartikel"))) > 0) Then
                Dim Bemerkungstext As String
                Bemerkungstext = String.Empty
                ' When a customer article number exists, it leads the remark, followed by three
                ' spaces and the position remark.
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(counter).Item("Kundenartikel"))) > 0 Then
                    Bemerkungstext = Bemerkungstext & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(counter).Item("Kundenartikel")) & "   "
                End If

                Bemerkungstext = Bemerkungstext + MyDS.Tables("Auftragspositionen").Rows(counter).Item("Positionsbemerkung")
                ' With a remark the block closes with a dark rule at 41 points and uses 56 points.
                ' Without one it closes with a thin silver rule at 31 points and uses 46 points.
                pdfpage.addText(Bemerkungstext, 70, vpos - 41 + 12, helvetica_bold, 10, predefinedColor.beccerot)
                pdfpage.drawLine(70, vpos - 41, 570, vpos - 41)
                vpos = vpos - 56
            Else
                pdfpage.drawLine(70, vpos - 31, 570, vpos - 31, predefinedColor.silver, 1)
                vpos = vpos - 46
            End If

            InvoiceNumbers = InvoiceNumbers + 1

            ' icount is the order's total piece count over all positions. It is used only in the
            ' text passed with the signature image.
            icount = icount + Val(MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalCount"))
            'GZ-Summe ausrechen

            If EinheitNeu = True Then
                ' EinheitNeu is set True and never changed, so group and category sums are always
                ' accumulated.
                KatSumme = KatSumme + MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalEKWert")
                GzSumPrice = GzSumPrice + MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalEKWert")
                GzSumCount = GzSumCount + Val(MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalCount"))
                VerPos = VerPos + Val(MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalCount"))
            End If

            ' The grand total adds up each position's TotalEKWert, the same column shown as the
            ' line total.
            VkGesamt = VKGesamt + MyDS.Tables("Auftragspositionen").Rows(counter).Item("TotalEKWert")

            If vpos < 140 Then
                pdfpage = doc.addPage(Width, Height)
                vpos = 760
            End If
        Next

        ' After the loop, the last open group has had no group change to trigger its subtotal, so
        ' it is printed here with the same layout.
        If EinheitNeu = True Then
            If Not GZCOMP = "--" Then

                If vpos < 140 Then
                    pdfpage = doc.addPage(Width, Height)
                    vpos = 760
                End If

                Dim fspValue As String = GzSumPrice.ToString("#,##0.00")


                pdfpage.addText(GZCOMP & " " & LangArr(422), hpos + gzoffs, vpos - 5, helvetica_bold, 10)
                pdfpage.addText("  " & GzSumCount, 480, vpos - 5, helvetica_bold, 10)
                pdfpage.addParagraph(GzSumPrice.ToString("#,##0.00") & " " & Kundenwährung, 500, vpos - 5, helvetica_bold, 9, 70, 0, predefinedAlignment.RightAligned)
                pdfpage.drawLine(hpos, vpos - 9, 570, vpos - 9)

                vpos = vpos - 18
            End If

            GzSumPrice = 0
            GzSumCount = 0
        End If

        'Rabatt:
        Dim RabattText As String
        RabattText = ""
        Dim Rabattdiff As Boolean = False

        If Not EKGesamt = VKGesamt Then
            Rabattdiff = True
        End If

        If Val(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            Rabattdiff = True
        End If

        EndPreis = CDbl(LangArr(459))
        Dim datetemp As Date = Today()

        Try
            datetemp = MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzAb")
            If Year(datetemp) >= 2007 Then EndPreis = 19
        Catch ex As Exception

        End Try

        ' The order remark is drawn 35 points below the totals row, under the summary line.
        pdfpage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 70, vpos - 35, helvetica, 10, predefinedColor.beccerot)


        pdfpage.addText(LangArr(422) & ":", 70, vpos - 3, helvetica_bold, 10)
        ' Summary row: the net sum is right-aligned in a 110-point box from x 242, so it ends at x
        ' 352, under its LangArr(465) label.
        Dim SumLeft As String = VKGesamt.ToString("#,##0.00")

        'Summe:
        pdfpage.addText(LangArr(465), 270, vpos, helvetica_bold, 8)
        pdfpage.addParagraph(SumLeft & " " & Kundenwährung, 242, vpos - 10, helvetica_bold, 10, 110, 0, predefinedAlignment.RightAligned)

        'DE:
        Dim IsDeMwST As Decimal = 0

        ' Only the country code "D" or "DE" gets 19 % VAT.
        Dim KundeLC As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeLaendercode").ToString.Trim
        If KundeLC = "D" OrElse KundeLC = "DE" Then

            IsDemwst = 19

            pdfpage.addText(LangArr(460) & " " & IsDemwst.ToString & "%", 370, vpos, helvetica_bold, 8)

            ' The VAT amount is the net sum times rate over 100: a net 1,000.00 at 19 gives
            ' 190.00.
            Dim VStr As String = ((VKgesamt * 0.01) * IsDeMwSt).ToString("#,##0.00")

            pdfpage.addParagraph(VStr & " " & Kundenwährung, 334, vpos - 10, helvetica_bold, 10, 110, 0, predefinedAlignment.RightAligned)

        Else
            IsDeMwST = 0
        End If

        'Endpreis:
        pdfpage.addText(LangArr(461), 470, vpos, helvetica_bold, 8)

        ' The final amount is the net plus VAT: 1,000.00 becomes 1,190.00 for a German code and
        ' stays 1,000.00 otherwise.
        Dim Enderlös As String = (VKGesamt + (VKGesamt * 0.01) * IsDeMwST).ToString("#,##0.00")

        pdfpage.addParagraph(Enderlös & " " & Kundenwährung, 500, vpos - 10, helvetica_bold, 10, 70, 0, predefinedAlignment.RightAligned)


        pdfpage.drawLine(hpos, vpos - 15, 570, vpos - 15, predefinedColor.silver, 2)

        ' The signature area needs about 75 points below vpos plus the footer zone, so below 210
        ' it moves to a new page starting at 740.
        If vpos < 210 Then
            pdfpage = doc.addPage(Width, Height)
            vpos = 740
        End If

        pdfpage.addText(LangArr(417), 400, vpos - 75, helvetica, 10)

        'Paint Signatur
        Dim ActBmp As New Bitmap(800, 368)
        ' The signature is drawn off-screen on an 800 x 368 bitmap that is later scaled into the
        ' PDF. The Finally block releases both the bitmap and the Graphics object.
        gphDraw = Graphics.FromImage(ActBmp)
        Try
        Dim SigText As String

        Try
            ' Reading the Signatur column is wrapped so that a failing read, for example a missing
            ' column, leaves the signature empty instead of stopping the PDF.
            SigText = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch ex As Exception
            SigText = ""
        End Try


        'Cleanup:
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        ' After the white fill, two texts are handed to parseString on the same Graphics: total,
        ' piece count and absolute customer id, then the order date.
        parseString(gphDraw, 0, -32, VKgesamt.ToString & " eur " & icount.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        If Not SigText = "" Then

            SigData = SigText

            Dim SigPos As Short
            Dim firstx As Short
            Dim firstPoint As Short
            Dim FirstY As Short
            Dim secondY As Short

            If SigData.Length > 0 Then

                SigPos = 0
                firstx = 0
                firstPoint = 0
                FirstY = 0
                secondY = 0

                ' Seeds the start point from the first 4 characters. The loop then reads those
                ' characters again, so a first pair marked as a move only repositions the pen.
                firstPoint = Short.Parse(SigData.Substring(SigPos, 2), NumberStyles.AllowHexSpecifier)
                FirstY = Short.Parse(SigData.Substring(SigPos + 2, 2), NumberStyles.AllowHexSpecifier)


                ' The signature is a run of 4-character groups: two hex digits for x, then two for
                ' y.
                Do While (SigPos < SigText.Length)

                    Sig1 = (SigData.Substring(SigPos, 2))
                    Sig2 = (SigData.Substring(SigPos + 2, 2))


                    firstx = Short.Parse(Sig1, NumberStyles.AllowHexSpecifier)
                    secondY = Short.Parse(Sig2, NumberStyles.AllowHexSpecifier)

                    ' A y byte above 127 is a pen-up move: the point becomes the new start and 128
                    ' is subtracted, so y 0x85 (133) moves to y 5 without drawing.
                    If (secondY > 127) Then

                        firstPoint = firstx
                        FirstY = secondY - 128

                    Else

                        ' Any other pair draws a line from the previous point, with both
                        ' coordinates scaled by 4. From (10,5) to (26,5) this draws on the bitmap
                        ' from (40,20) to (104,20).
                        gphDraw.DrawLine(szinToll, firstPoint * 4, FirstY * 4, firstx * 4, secondY * 4)
                        firstPoint = firstx
                        FirstY = secondY

                    End If
                    SigPos = CType((SigPos + 4), Short)

                Loop

                ' Dividing the DPI by 4 gives the bitmap a quarter of its resolution before it is
                ' placed at x 400, just above the LangArr(417) caption.
                If ActBmp.HorizontalResolution > 0 Then ActBmp.SetResolution(ActBmp.HorizontalResolution / 4, ActBmp.VerticalResolution / 4)
                pdfpage.addImage(ActBmp, 400, vpos - 64, 46, 100)
            End If
        End If

        Finally
        ' Runs even when parsing or drawing throws, releasing the bitmap and the Graphics before
        ' the exception moves on.
        ActBmp.Dispose()
        gphDraw.Dispose()
        End Try
        Dim pagiocount As Integer
        ' Runs over every page once all content exists. The brand key picks five centered silver
        ' footer lines at y 60 down to 20, with unknown keys taking the Else set.
        For pagiocount = 1 To doc.pdfPages.Count
            pdfpage = doc.pdfPages(pagiocount - 1)
            Dim FooterColor As New UniReport.PDF.pdfColor(predefinedColor.silver)

            If TheImageName = "HCW" Then
                pdfpage.addParagraph("Beispiel Agentur AG", 100, 60, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Musterweg 1 D-12345 Musterstadt (Germany)", 100, 50, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Tel.: +49(0)1234/5678-60 Fax: 5678-95  USt. - Ident. - Nr.: DE 000 000 001", 100, 40, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Registergericht Musterstadt, HRB 000000", 100, 30, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Geschäftsführer: Max und Erika Mustermann", 100, 20, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
            ElseIf TheImageName = "LAB" Then
                pdfpage.addParagraph("Beispiel Agentur AG", 100, 60, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Musterweg 1 D-12345 Musterstadt (Germany)", 100, 50, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Tel.: +49(0)1234/5678-60 Fax: 5678-95", 100, 40, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Muster - USt. - Ident. - Nr.: DE 000 000 001", 100, 30, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("", 100, 20, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
            ElseIf TheImageName = "Maze" Then
                pdfpage.addParagraph("Beispiel Agentur AG", 100, 60, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Musterweg 1 D-12345 Musterstadt (Germany)", 100, 50, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Tel.: +49(0)1234/5678-60 Fax: 5678-95  USt. - Ident. - Nr.: DE 000 000 001", 100, 40, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Registergericht Musterstadt, HRB 000000", 100, 30, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Geschäftsführer: Max und Erika Mustermann", 100, 20, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
            ElseIf TheImageName = "Playboy" Then
                pdfpage.addParagraph("Muster Lederwaren AG", 100, 60, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Musterweg 1 D-12345 Musterstadt (Germany)", 100, 50, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Tel.: +49(0)1234/5678-0 Fax: 5678-10", 100, 40, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("e-Mail: info@vendor.example Internet: http://www.vendor.example", 100, 30, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Muster - USt. - Ident. - Nr.: DE 000 000 002", 100, 20, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
            ElseIf TheImageName = "TomTailor" Then
                pdfpage.addParagraph("Beispiel Handel AG", 100, 60, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Musterweg 1 D-12345 Musterstadt (Germany)", 100, 50, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Tel.: +49(0)1234/56789-0 Fax: 5678-10", 100, 40, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("e-Mail: tom-tailor@vendor.example Internet: http://www.vendor.example", 100, 30, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Beispiel - USt. - Ident. - Nr.: DE 000 000 001", 100, 20, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
            ElseIf TheImageName = "Jagger&Evans" Then
                pdfpage.addParagraph("Beispiel Agentur AG", 100, 60, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Musterweg 1 D-12345 Musterstadt (Germany)", 100, 50, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Tel.: +49(0)1234/5678-60 Fax: 5678-95  USt. - Ident. - Nr.: DE 000 000 001", 100, 40, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Registergericht Musterstadt, HRB 000000", 100, 30, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Geschäftsführer: Max und Erika Mustermann", 100, 20, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
            Else
                pdfpage.addParagraph("Muster Lederwaren AG", 100, 60, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Musterweg 1 D-12345 Musterstadt (Germany)", 100, 50, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Tel.: +49(0)1234/5678-0 Fax: 5678-10", 100, 40, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("e-Mail: info@vendor.example Internet: http://www.vendor.example", 100, 30, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
                pdfpage.addParagraph("Muster - USt. - Ident. - Nr.: DE 000 000 002", 100, 20, helvetica, 8, 400, 8, predefinedAlignment.CenterAligned, FooterColor)
            End If

            ' The page line "X of N" uses the 1-based loop counter and the final page count,
            ' centered across 595 points at y 75.
            pdfpage.addParagraph(LangArr(438) & " " & pagiocount & " " & LangArr(439) & " " & doc.pdfPages.Count.ToString, 0, 75, helvetica_bold, 8, 595, 0, predefinedAlignment.CenterAligned)

        Next

        ' The file path is kept in GeneratedPDFFile and is named by order id, so a second run for
        ' the same order writes to the same path.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        doc.createPDF(GeneratedPDFFile)


    End Sub

    ''' <summary>
    ''' Returns the delivery window for one delivery week through the ByRef arguments. The first row
    ''' whose LieferKW equals the trimmed week text supplies LfzAb and LfzBis; if no row matches,
    ''' Rows(0) raises an exception.
    ''' </summary>
    Public Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As DateTime, ByRef lfzbis As DateTime)

        Dim quizform As String = ""

        Dim TAB_LiefThis As New DataView(TABLieferTermine)

        ' Single quotes are doubled because the value sits inside a quoted RowFilter string
        ' literal; a week of "12'a" becomes '12''a'.
        TAB_LiefThis.RowFilter = "LieferKW = '" & lieferkw.Trim.Replace("'", "''") & "'"

        lfzab = Convert.ToDateTime(TAB_LiefThis.ToTable.Rows(0).Item("LfzAb"))
        lfzbis = Convert.ToDateTime(TAB_LiefThis.ToTable.Rows(0).Item("LfzBis"))

    End Sub

    ''' <summary>
    ''' Same lookup as GetTabLiefertermine, but returns the matching row's Saisonname as text. If
    ''' nothing matches, it raises an exception as well.
    ''' </summary>
    Public Function GetTabLieferSaison(ByVal lieferkw As String) As String

        Dim res As String = ""
        Dim TAB_LiefThis As New DataView(TABLieferTermine)

        TAB_LiefThis.RowFilter = "LieferKW = '" & lieferkw.Trim.Replace("'", "''") & "'"

        res = TAB_LiefThis.ToTable.Rows(0).Item("Saisonname").ToString

        Return res

    End Function

End Class
