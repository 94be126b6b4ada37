' Renders one order as a PDF form: a branded address header, one block per order position with its
' quantity and price per size, totals with German VAT when it applies, fixed order texts, an
' optional handwritten signature and a page number on each page. MakePDF drives the whole run. It
' calls GetMarke once to choose a brand key, then passes that key to CreateHeader and
' CreateFooter. Two documents, doc and doc2, are built in lockstep, and every new page is added to
' both, so the page-number loop can pair them by index. The only shared mutable state is the page
' counter and the signature graphics fields, which MakePDF sets while drawing.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports ABCpdf
Imports OrderLibrary
Imports System.Globalization
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports System.Data.SqlClient
Public Class CALVANIXReportClass
    Inherits ReportBaseClass
    Private PrinterOffset As Integer = 50
    Private graphics As System.Drawing.Graphics
    Private bitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX, oldY As Integer
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short
    Private gphDraw As Graphics
    Private strAuftragID As String
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private strPrintName As String
    Private currVertreterID As String
    ''' <summary>
    ''' Dark blue pen, 4 units wide, used by MakePDF for every signature stroke.
    ''' </summary>
    Private szinToll As New Pen(Color.DarkBlue, 4)
    Private Lang As String = "GE"
    ''' <summary>
    ''' Starts at 1 and goes up by one each time MakePDF adds a page pair; the printed page numbers
    ''' come from doc.pdfPages.Count instead.
    ''' </summary>
    Private iPageCounter As Integer = 1
    'TEXTETABLE
    ' 1-10 Header
    ' 10-20 Footer
    ' 20-30 Footer
    ' 30-40 Footer
    ' 41-50 Bemerkungen-Footer
    ' 51-60 Kopfdaten neu

    '412,413,414 Footer Angebot
    '380,381 footer rechnung
    '419-424  Footer order
    '425-430  Footer Kontrolldruck
    ' 5000 fax test
    Private Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal marka As String, ByVal NeedArtikelHeader As Boolean)
        ' The agent's ID, email and mobile come from this lookup row, but the agent's full name is
        ' read from the order row itself.
        Dim MyrowVertreter As DataRow = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0)("VertreterID")))
        Dim Y As Integer = 680
        Dim x As Integer = 350
        Dim logoPic As String = ""
        Select Case marka
            Case "nike"
                logoPic = ImageFolder & "\NIKE_LOGO.JPG"
                If System.IO.File.Exists(logoPic) Then uniRepDOCPage.addImage(logoPic, x + 70, 710, 88, 135)
                uniRepDOCPage.addText(GetCurrentText(51), x, Y, predefinedFont.PDF_HELVETICA_BOLD)
                uniRepDOCPage.addText(GetCurrentText(52), x, Y - 12)
                uniRepDOCPage.addText(GetCurrentText(53), x, Y - 24)
                uniRepDOCPage.addText(GetCurrentText(54), x, Y - 36)
                uniRepDOCPage.addText(GetCurrentText(55), x, Y - 48, , 8)


            Case "umbro"
                logoPic = ImageFolder & "\CALVANIX.JPG"
                If System.IO.File.Exists(logoPic) Then uniRepDOCPage.addImage(logoPic, x + 70, 710, 88, 135)
                uniRepDOCPage.addText(GetCurrentText(11), x, Y, predefinedFont.PDF_HELVETICA_BOLD, 10)
                uniRepDOCPage.addText(GetCurrentText(12), x, Y - 12)
                uniRepDOCPage.addText(GetCurrentText(13), x, Y - 24)
                uniRepDOCPage.addText(GetCurrentText(14), x, Y - 36)
                uniRepDOCPage.addText(GetCurrentText(15), x, Y - 48, , 8)


            ' This case draws two images: a small fixed logo to the left of x, plus a larger image
            ' chosen by the order's product area.
            Case "xxx"
                Dim logoPic2 As String = ImageFolder & "\NIKE_LOGO.JPG"
                Dim fileLogo As String = ""
                ' Spaces are removed to form the file name, so "Team Sport" looks for
                ' TeamSport.jpg. If that file is missing, CALVANIX.jpg is used.
                fileLogo = MyDS.Tables("Auftraege").Rows(0)("ProduktbereichText").ToString().Replace(" ", "")
                Dim picName As String = ImageFolder & "\" & fileLogo & ".jpg"
                If Not System.IO.File.Exists(picName) Then
                    picName = ImageFolder & "\CALVANIX.jpg"
                End If
                If System.IO.File.Exists(logoPic2) Then uniRepDOCPage.addImage(logoPic2, x - 40, 740, 34, 105)
                If System.IO.File.Exists(picName) Then uniRepDOCPage.addImage(picName, x + 70, 710, 88, 135)
        End Select

        Dim pretext As String = GetCurrentText(1)
        uniRepDOCPage.addText(pretext, 270, Y - 50, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString, 70, Y - 72, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeStrasse").ToString, 70, Y - 84, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString, 70, Y - 96, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeUstID").ToString, 70, Y - 108, predefinedFont.PDF_HELVETICA_BOLD)


        ' Length is used as a Boolean here, so any non-empty LieferName1 prints the three
        ' delivery-address lines below the customer address.
        If MyDS.Tables("Auftraege").Rows(0)("LieferName1").ToString.Length Then
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("LieferName1").ToString, 70, Y - 120, predefinedFont.PDF_HELVETICA_BOLD)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("LieferStrasse").ToString, 70, Y - 132, predefinedFont.PDF_HELVETICA_BOLD)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("LieferPLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("LieferOrt").ToString, 70, Y - 144, predefinedFont.PDF_HELVETICA_BOLD)
        End If


        uniRepDOCPage.addText("Kd.-Nr.", 350, Y - 72, , 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundenID").ToString, 420, Y - 72, , 8)

        uniRepDOCPage.addText("Kd.-Auftr.-Nr.", 350, Y - 84, , 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundenAuftrag").ToString, 420, Y - 84, , 8)

        uniRepDOCPage.addText("vom", 350, Y - 96, , 8)
        ' Convert.ToDateTime throws if Auftragsdatum is DBNull or cannot be parsed as a date.
        uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum"))), 420, Y - 96, , 8)

        uniRepDOCPage.addText("Vorl. Auftrags-N", 350, Y - 108, , 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString, 420, Y - 108, , 8)

        uniRepDOCPage.addText("Vertreter", 350, Y - 120, , 8)
        uniRepDOCPage.addText(MyrowVertreter("VertreterID").ToString, 420, Y - 120, , 8)

        uniRepDOCPage.addText("Vertr. Name", 350, Y - 132, , 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("VertreterVollName").ToString, 420, Y - 132, , 8)

        uniRepDOCPage.addText("Vertr. Email", 350, Y - 144, , 8)
        uniRepDOCPage.addText(MyrowVertreter("Email").ToString, 420, Y - 144, , 8)

        uniRepDOCPage.addText("Vertr. Mobil", 350, Y - 156, , 8)
        uniRepDOCPage.addText(MyrowVertreter("Mobil").ToString, 420, Y - 156, , 8)

        If NeedArtikelHeader Then
            uniRepDOCPage.drawLine(70, Y - 175, 570, Y - 175)

            uniRepDOCPage.addText("Pos.", 70, Y - 185, , 8)
            uniRepDOCPage.addParagraph("Lief.-Art. Nr.", 50, Y - 185, , 8, 100, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepDOCPage.addParagraph("Unsere Art. Nr.", 50, Y - 197, , 8, 100, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepDOCPage.addText("Bezeichnung", 160, Y - 185, , 8)
            uniRepDOCPage.addText("Farbe", 160, Y - 197, , 8)
            uniRepDOCPage.addText("Größe", 160, Y - 209, , 8)
            uniRepDOCPage.addParagraph("Lieferdatum", 450, Y - 185, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepDOCPage.addParagraph("Menge", 450, Y - 197, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepDOCPage.addParagraph("Betrag", 500, Y - 185, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepDOCPage.drawLine(70, Y - 212, 570, Y - 212)
        End If
    End Sub
    ''' <summary>
    ''' Writes the brand's fixed footer texts as small type in two columns (x 70 and x 250, from y
    ''' 100 downward). MakePDF calls it only for the last page. The "xxx" key and any unmatched key
    ''' get no footer text.
    ''' </summary>
    Private Sub CreateFooter(ByVal uniRepDOCPage As pdfPage, ByVal marka As String)
        Select Case marka
            Case "nike"
                uniRepDOCPage.addText(GetCurrentText(62), 70, 100, , 6)
                uniRepDOCPage.addText(GetCurrentText(63), 70, 88, , 6)
                uniRepDOCPage.addText(GetCurrentText(64), 70, 76, , 6)
                uniRepDOCPage.addText(GetCurrentText(65), 70, 64, , 6)
                uniRepDOCPage.addText(GetCurrentText(66), 70, 52, , 6)

                uniRepDOCPage.addText(GetCurrentText(67), 250, 100, , 6)
                uniRepDOCPage.addText(GetCurrentText(68), 250, 88, , 6)
                uniRepDOCPage.addText(GetCurrentText(69), 250, 76, , 6)

            Case "umbro"
                uniRepDOCPage.addText(GetCurrentText(22), 70, 100, , 6)
                uniRepDOCPage.addText(GetCurrentText(23), 70, 88, , 6)
                uniRepDOCPage.addText(GetCurrentText(24), 70, 76, , 6)
                uniRepDOCPage.addText(GetCurrentText(25), 70, 64, , 6)
                uniRepDOCPage.addText(GetCurrentText(26), 70, 52, , 6)

                uniRepDOCPage.addText(GetCurrentText(27), 250, 100, , 6)
                uniRepDOCPage.addText(GetCurrentText(28), 250, 88, , 6)
                uniRepDOCPage.addText(GetCurrentText(29), 250, 76, , 6)
            Case "xxx"
        End Select
    End Sub
    ''' <summary>
    ''' Fills doc and doc2 page by page from the order header (Auftraege, row 0) and its positions
    ''' (Auftragspositionen), keeping a running y position that moves down the page. Whenever the
    ''' space left falls below a threshold, a fresh page is added to both documents. It ends by
    ''' numbering every page and writing doc to GeneratedPDFFile.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim bitmap As Bitmap
        Dim OrgPageHeight As Integer = 740
        Dim yPos, Menge As Integer
        Dim gesMenge As Integer = 0
        Dim Preis, gesPreis As Decimal
        gesPreis = 0
        Dim KundenID, marke As String
        marke = "-"
        Dim i, ArtikelGruppe As Integer
        Dim ArtikelgruppeZeile As Integer = 0
        ' Every AddPage below is paired, so both documents always have the same page count. doc
        ' also receives the position remarks and AuftragsText02, which doc2 does not.
        Dim doc As New pdfDocument("Calvanix .pdf Layout", "SOLROLIO GmbH.")
        Dim doc2 As New pdfDocument("Calvanix .pdf Layout", "SOLROLIO GmbH.")
        ' Only the first position's Artikelgruppe decides the brand for the whole order, so
        ' Auftragspositionen must contain at least one row.
        ArtikelgruppeZeile = GetMarke(MyDS.Tables("Auftragspositionen").Rows(0)("Artikelgruppe").ToString)

        ' 0               Nike Schuhe
        ' 1               Umbro Schuhe
        ' 2               Adidas Schuhe
        ' 3               ContestDA    
        ' 4               ContestEKN
        ' 5               De Go    


        If ArtikelgruppeZeile = 0 Then marke = "xxx"
        ' Mapping from the product-area ID: 0 gives "xxx", while 1, 2 and 5 give the key that uses
        ' texts 11–15 and 22–29. 3 and 4 give the key that uses texts 51–55 and 62–69. Any other
        ' value leaves marke as "-".
        If ArtikelgruppeZeile = 1 Or ArtikelgruppeZeile = 2 Or ArtikelgruppeZeile = 5 Then marke = "umbro"
        If ArtikelgruppeZeile = 3 Or ArtikelgruppeZeile = 4 Then marke = "nike"
        Dim uniRepDOCPage As pdfPage = doc.AddPage(842, 595)
        Dim uniRepPDFPage As pdfPage = doc2.AddPage(842, 595)

        CreateHeader(MyDS, uniRepDOCPage, marke, True)
        CreateHeader(MyDS, uniRepPDFPage, marke, True)

        ' Currency label for the item lines. If it is blank, it becomes "Sfr" only for customer ID
        ' -1 in country CH, and "EUR" otherwise. EUR and USD are then swapped for their symbols.
        ' The totals further down print the raw KundeWaehrung column instead.
        Dim KWaehrung As String = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString
        If KWaehrung.Trim = "" Then
            If MyDS.Tables("Auftraege").Rows(0)("KundenID").ToString = "-1" And MyDS.Tables("Auftraege").Rows(0)("KundeLaendercode").ToString = "CH" Then
                KWaehrung = "Sfr"
            Else
                KWaehrung = "EUR"
            End If
        End If
        KWaehrung = UCase(KWaehrung.Trim)
        If KWaehrung = "EUR" Then KWaehrung = "€"
        If KWaehrung = "USD" Then KWaehrung = "$"
        '------------------------
        yPos = 460

        ' LOOP THROUGH THE ITEMS
        For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            ' new page in case of less vertical space left


            If yPos < 130 Then
                ' Each position takes 69 units, and a new page starts below 130. Starting at 460,
                ' the first page holds 5 positions (460, 391, 322, 253, 184); after that, starting
                ' from 740, each page holds 9 (740 down to 188).
                uniRepDOCPage = doc.AddPage(842, 595)
                uniRepPDFPage = doc2.AddPage(842, 595)
                yPos = OrgPageHeight
                iPageCounter += 1
            End If


            ' position 1
            Dim GroessenFeld As String = String.Empty
            Dim MengenFeld As String = String.Empty
            Dim PreisFeld As String = String.Empty
            Dim itemGroesse As String = String.Empty
            Dim itemMenge As String = String.Empty
            Dim itemPreis As Decimal = 0
            Dim itemEKPreis As Decimal = 0

            ' Z is the x position of the next size column. It starts at 100 and moves right by 26
            ' only for sizes that are filled in, so empty size slots leave no gaps.
            Dim Z As Integer = 100
            Dim jx As Integer = 0
            Dim Gesitem As Decimal = 0
            uniRepDOCPage.addText(i + 1, 70, yPos, , 8)
            uniRepPDFPage.addText(i + 1, 70, yPos, , 8)
            uniRepDOCPage.addParagraph("", 50, yPos, , 8, 100, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepDOCPage.addParagraph(MyDS.Tables("Auftragspositionen").Rows(i)("Artikel").ToString, 50, yPos - 12, , 8, 100, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepPDFPage.addParagraph("", 50, yPos, , 8, 100, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepPDFPage.addParagraph(MyDS.Tables("Auftragspositionen").Rows(i)("Artikel").ToString, 50, yPos - 12, , 8, 100, 0, predefinedAlignment.PDF_ALIGN_CENTER)

            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("Bezeichnung1").ToString, 160, yPos, , 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("Farbe").ToString, 160, yPos - 12, , 8)


            uniRepPDFPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("Bezeichnung1").ToString, 160, yPos, , 8)
            uniRepPDFPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("Farbe").ToString, 160, yPos - 12, , 8)


            itemEKPreis = MyDS.Tables("Auftragspositionen").Rows(i)("EKPreis")

            ' Each position has 19 numbered slots named GR01..GR19 (size), ME01..ME19 (quantity)
            ' and PR01..PR19 (unit price). The two branches only add the leading zero for slots 1
            ' to 9.
            For ArtikelGruppe = 1 To 19
                If ArtikelGruppe < 10 Then
                    GroessenFeld = "GR0" & ArtikelGruppe
                    MengenFeld = "ME0" & ArtikelGruppe
                    PreisFeld = "PR0" & ArtikelGruppe
                Else
                    GroessenFeld = "GR" & ArtikelGruppe
                    MengenFeld = "ME" & ArtikelGruppe
                    PreisFeld = "PR" & ArtikelGruppe
                End If
                itemGroesse = MyDS.Tables("Auftragspositionen").Rows(i)(GroessenFeld)
                itemMenge = MyDS.Tables("Auftragspositionen").Rows(i)(MengenFeld)
                itemPreis = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i)(PreisFeld))


                If itemGroesse <> "" Then
                    uniRepDOCPage.addText(itemGroesse, Z, (yPos - 22), , 6, predefinedColor.PDF_DARKGRAY)
                    ' A quantity of 0 prints as nothing, because the "#" format shows no digits
                    ' for zero.
                    uniRepDOCPage.addText(Format(Val(itemMenge), "#"), Z, (yPos - 28), , 6, predefinedColor.PDF_DARKGRAY)

                    uniRepPDFPage.addText(itemGroesse, Z, (yPos - 22), , 6, predefinedColor.PDF_DARKGRAY)
                    uniRepPDFPage.addText(Format(Val(itemMenge), "#"), Z, (yPos - 28), , 6, predefinedColor.PDF_DARKGRAY)
                    ' Only sizes with a positive quantity print a unit price and add to the line
                    ' total. Example: 3 at 10.00 plus 2 at 12.50 gives a Gesitem of 55.00.
                    If itemMenge > 0 Then
                        uniRepDOCPage.addText(itemPreis.ToString("#,##0.00") & " " & KWaehrung, Z, (yPos - 34), , 5)
                        uniRepPDFPage.addText(itemPreis.ToString("#,##0.00") & " " & KWaehrung, Z, (yPos - 34), , 5)
                        Gesitem = Gesitem + (itemPreis * Val(itemMenge))
                    End If

                    ' jx sums every filled-in size's quantity, including zeros, and becomes the
                    ' position's total quantity; gesMenge and gesPreis collect the order totals.
                    jx = jx + Val(itemMenge)
                    Z = Z + 26

                End If
            Next ArtikelGruppe
            gesMenge = gesMenge + jx
            gesPreis = gesPreis + Gesitem
            uniRepDOCPage.addParagraph(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i)("LfzAb"))), 450, yPos, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepDOCPage.addParagraph(Format(jx, "#"), 450, yPos - 12, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)

            uniRepPDFPage.addParagraph(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i)("LfzAb"))), 450, yPos, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepPDFPage.addParagraph(Format(jx, "#"), 450, yPos - 12, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)

            uniRepDOCPage.addParagraph(Gesitem.ToString("#,##0.00") & " " & KWaehrung, 500, yPos, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
            uniRepPDFPage.addParagraph(Gesitem.ToString("#,##0.00") & " " & KWaehrung, 500, yPos, , 8, 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)

            ' Below the size grid, the customer's article text goes at yPos-44 and the remark at
            ' yPos-56. The separator rule at yPos-58 sits 11 units above the next position's top
            ' line.
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("KundenArtikel").ToString.Trim, 70, yPos - 44, , 8, predefinedColor.PDF_BLUE)

            uniRepPDFPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("KundenArtikel").ToString.Trim, 70, yPos - 44, , 8, predefinedColor.PDF_BLUE)

            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("Artikelbemerkung").ToString.Trim, 70, yPos - 56, , 8, predefinedColor.PDF_BLUE)
            uniRepDOCPage.drawLine(70, yPos - 58, 570, yPos - 58)


            uniRepPDFPage.drawLine(70, yPos - 58, 570, yPos - 58)

            yPos = yPos - 69
        Next
        '------------------------
        yPos = yPos - 30
        If yPos < 130 Then
            uniRepDOCPage = doc.AddPage(842, 595)
            uniRepPDFPage = doc2.AddPage(842, 595)
            yPos = OrgPageHeight
            iPageCounter += 1
        End If

        ' GENERAL TOTAL AMOUNT
        uniRepDOCPage.addText("Gesamt Menge:", 350, yPos, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepDOCPage.addParagraph(Format(gesMenge, "#"), 500, yPos, predefinedFont.PDF_HELVETICA_BOLD, , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
        uniRepDOCPage.addText("Gesamt Warenwert:", 350, yPos - 12, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString, 450, yPos - 12, predefinedFont.PDF_HELVETICA_BOLD)

        uniRepDOCPage.addParagraph(gesPreis.ToString("#,##0.00"), 500, yPos - 12, predefinedFont.PDF_HELVETICA_BOLD, , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)


        'page 2
        uniRepPDFPage.addText("Gesamt Menge:", 350, yPos, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepPDFPage.addParagraph(Format(gesMenge, "#"), 500, yPos, predefinedFont.PDF_HELVETICA_BOLD, , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
        uniRepPDFPage.addText("Gesamt Warenwert:", 350, yPos - 12, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString, 450, yPos - 12, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepPDFPage.addParagraph(gesPreis.ToString("#,##0.00"), 500, yPos - 12, predefinedFont.PDF_HELVETICA_BOLD, , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)

        yPos = yPos - 30
        ' NET AMOUNT
        uniRepDOCPage.addText("Total:", 350, yPos, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString, 450, yPos, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepDOCPage.addParagraph(gesPreis.ToString("#,##0.00"), 500, yPos, predefinedFont.PDF_HELVETICA_BOLD, , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)


        'page 2
        uniRepPDFPage.addText("Total:", 350, yPos, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString, 450, yPos, predefinedFont.PDF_HELVETICA_BOLD)
        uniRepPDFPage.addParagraph(gesPreis.ToString("#,##0.00"), 500, yPos, predefinedFont.PDF_HELVETICA_BOLD, , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)

        ' -------------VAT  AMOUNT--------------
        Dim VAT As Decimal = 0
        ' Example: text 19 is "19" and gesPreis is 1000.00, so VAT is 19 and VATAmount is 190.00.
        ' The gross line below then shows 1190.00.
        Dim VATAmount As Decimal = 0
        ' And evaluates both sides, so KundeLand is always read here. An empty KundeLand skips
        ' VAT. VAT applies only when text 19 is set and the country starts with
        ' "D".
        If Not GetCurrentText(19).Equals(String.Empty) And MyDS.Tables("Auftraege").Rows(0)("KundeLand").ToString.StartsWith("D", StringComparison.Ordinal) Then
            VAT = Val(GetCurrentText(19))
            VATAmount = (gesPreis * VAT) / 100

            uniRepDOCPage.addText(VAT.ToString & "% MWSt", 350, yPos - 12)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString, 450, yPos - 12)
            uniRepDOCPage.addParagraph(VATAmount.ToString("#,##0.00"), 500, yPos - 12, , , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)

            uniRepPDFPage.addText(VAT.ToString & "% MWSt", 350, yPos - 12)
            uniRepPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString, 450, yPos - 12)
            uniRepPDFPage.addParagraph(VATAmount.ToString("#,##0.00"), 500, yPos - 12, , , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)

        End If
        ' -------------GROSS  AMOUNT--------------
        If MyDS.Tables("Auftraege").Rows(0)("KundeLand").ToString.StartsWith("D", StringComparison.Ordinal) Then
            Dim GrossAmount As Decimal = 0
            GrossAmount = gesPreis + VATAmount
            uniRepDOCPage.addText("Total inkl. MWSt", 350, yPos - 24, predefinedFont.PDF_HELVETICA_BOLD)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString, 450, yPos - 24, predefinedFont.PDF_HELVETICA_BOLD)
            uniRepDOCPage.addParagraph(GrossAmount.ToString("#,##0.00"), 500, yPos - 24, predefinedFont.PDF_HELVETICA_BOLD, , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)

            uniRepPDFPage.addText("Total inkl. MWSt", 350, yPos - 24, predefinedFont.PDF_HELVETICA_BOLD)
            uniRepPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString, 450, yPos - 24, predefinedFont.PDF_HELVETICA_BOLD)
            uniRepPDFPage.addParagraph(GrossAmount.ToString("#,##0.00"), 500, yPos - 24, predefinedFont.PDF_HELVETICA_BOLD, , 70, 0, predefinedAlignment.PDF_ALIGN_CENTER)
        End If

        ' Remark, AuftragsText02 and texts 20–21 go at x 70 on the left, at the same heights as
        ' the totals block at x 350.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Bemerkung").ToString, 70, yPos - 12, , 8)
        uniRepPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("Bemerkung").ToString, 70, yPos - 12, , 8)

        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsText02").ToString, 70, yPos - 48, , 8)

        'order data 1
        uniRepDOCPage.addText(GetCurrentText(20), 70, yPos - 24, , 8)
        uniRepDOCPage.addText(GetCurrentText(21), 70, yPos - 36, , 8)

        'order data 2
        uniRepPDFPage.addText(GetCurrentText(20), 70, yPos - 24, , 8)
        uniRepPDFPage.addText(GetCurrentText(21), 70, yPos - 36, , 8)

        ' -------------los/lfz--------------
        If yPos < 130 Then
            uniRepDOCPage = doc.AddPage(842, 595)
            uniRepPDFPage = doc2.AddPage(842, 595)
            yPos = OrgPageHeight
            iPageCounter += 1
        End If

        Dim art As Integer
        art = Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0)("AuftragsartID").ToString)

        If art = 1 Then
            uniRepDOCPage.addText(GetCurrentText(30), 110, yPos - 70, , 8) 'los
            uniRepDOCPage.addText(GetCurrentText(31), 110, yPos - 82, , 8) 'abt
            uniRepDOCPage.addText(GetCurrentText(32), 110, yPos - 94, , 8) 'auftragsnr

            uniRepDOCPage.addText(GetCurrentText(33), 110, yPos - 106, , 8) 'Lehrstellennummer

            uniRepPDFPage.addText(GetCurrentText(30), 110, yPos - 70, , 8) 'los
            uniRepPDFPage.addText(GetCurrentText(31), 110, yPos - 82, , 8) 'abt
            uniRepPDFPage.addText(GetCurrentText(32), 110, yPos - 94, , 8) 'auftragsnr
            uniRepPDFPage.addText(GetCurrentText(33), 110, yPos - 106, , 8) 'Lehrstellennummer
        Else
            uniRepDOCPage.addText(GetCurrentText(30), 110, yPos - 70, , 8) 'los
            uniRepDOCPage.addText(GetCurrentText(31), 110, yPos - 82, , 8) 'abt
            uniRepDOCPage.addText(GetCurrentText(32), 110, yPos - 94, , 8) 'auftragsnr
            uniRepDOCPage.addText(GetCurrentText(33), 110, yPos - 106, , 8) 'Lehrstellennummer


            uniRepPDFPage.addText(GetCurrentText(30), 110, yPos - 70, , 8) 'los
            uniRepPDFPage.addText(GetCurrentText(31), 110, yPos - 82, , 8) 'abt
            uniRepPDFPage.addText(GetCurrentText(32), 110, yPos - 94, , 8) 'auftragsnr
            uniRepPDFPage.addText(GetCurrentText(33), 110, yPos - 106, , 8) 'Lehrstellennummer
        End If

        ' -------------signature--------------
        yPos = yPos - 120
        Dim Sig As String
        Try
            Sig = CType(MyDS.Tables("Auftraege").Rows(0)("Signatur"), String)
        Catch
            Sig = ""
        End Try
        If Sig <> "" Then
            ' The signature needs less room than a position, so a new page is taken only below 90.
            If yPos < 90 Then
                uniRepDOCPage = doc.AddPage(842, 595)
                uniRepPDFPage = doc2.AddPage(842, 595)
                yPos = OrgPageHeight
                iPageCounter += 1
            End If
            uniRepDOCPage.addText(LangArr(417), 400, yPos - 90)
            uniRepPDFPage.addText(LangArr(417), 400, yPos - 90)

            ' The signature is drawn onto an 800 × 368 white bitmap. parseString gets the totals
            ' line (price, quantity and the absolute customer ID, so -1 appears as 1) and the
            ' order date, with vertical offsets of -32 and 32.
            bitmap = New Bitmap(800, 368)
            gphDraw = Graphics.FromImage(bitmap)
            Try
            gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

            parseString(gphDraw, 0, -32, gesPreis.ToString & " eur " & gesMenge.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString)
            parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0)("AuftragsDatum").ToString)
            SigData = Sig
            If SigData.Length > 0 Then
                Dim SigCount As Short = 0
                Dim oldX As Short = 0
                Dim oldY As Short = 0
                Dim newX As Short = 0
                Dim newY As Short = 0

                ' SigData is a hex string read in 4-character points: two hex digits for x, then
                ' two for y. Because the loop starts again at offset 0, the first point either
                ' moves the pen or draws a zero-length line to itself.
                oldX = Short.Parse(SigData.Substring(SigCount, 2), Globalization.NumberStyles.AllowHexSpecifier)
                oldY = Short.Parse(SigData.Substring(SigCount + 2, 2), Globalization.NumberStyles.AllowHexSpecifier)
                While SigCount < Sig.Length
                    Dim s As String = SigData.Substring(SigCount, 2)
                    Dim t As String = SigData.Substring(SigCount + 2, 2)
                    newX = Short.Parse(s, NumberStyles.AllowHexSpecifier)
                    newY = Short.Parse(t, NumberStyles.AllowHexSpecifier)

                    ' A y value above 127 marks the start of a new stroke: the pen moves to (x,
                    ' y-128) without drawing. Example: "0A8A" moves the pen to (10, 10), then
                    ' "0F0C" draws from (40, 40) to (60, 48) after the ×4 scaling.
                    If (newY > 127) Then  ' uj feldarab jon
                        oldX = newX
                        oldY = CType(newY - 128, Short)

                    Else
                        gphDraw.DrawLine(szinToll, oldX * 4, oldY * 4, newX * 4, newY * 4)
                        oldX = newX
                        oldY = newY
                    End If
                    SigCount = CType(SigCount + 4, Short)
                End While
                ' Divides the bitmap's stated resolution by 4, for example 96 dpi becomes 24 dpi;
                ' the pixels themselves are unchanged.
                If bitmap.HorizontalResolution > 0 Then bitmap.SetResolution(bitmap.HorizontalResolution / 4, bitmap.VerticalResolution / 4)
                uniRepDOCPage.addImage(bitmap, 400, yPos - 80, 46, 100)
                uniRepPDFPage.addImage(bitmap, 400, yPos - 80, 46, 100)
            End If

            Finally
            ' The Finally block disposes the bitmap and its Graphics even if parsing or drawing
            ' throws, after the image has already been handed to both pages.
            bitmap.Dispose()
            gphDraw.Dispose()
            End Try
            yPos = yPos - 90

        End If

        ' -------------footer--------------
        If (yPos < 130) Then
            uniRepDOCPage = doc.AddPage(842, 595)
            uniRepPDFPage = doc2.AddPage(842, 595)
            yPos = OrgPageHeight
            iPageCounter += 1

        End If

        ' The brand footer goes only on the current page, which is the last one.
        CreateFooter(uniRepDOCPage, marke)
        CreateFooter(uniRepPDFPage, marke)

        ' Final loop to do FOOTER stuff for each page
        Dim pageNumber As Integer
        ' This loop runs after every page exists, so each page gets its number together with the
        ' final total, e.g. "1 / 3" framed by LangArr(438) and LangArr(439). The text is
        ' right-aligned in a 595-wide box at y 40.
        For pageNumber = 1 To doc.pdfPages.Count
            uniRepDOCPage = CType(doc.pdfPages(pageNumber - 1), pdfPage)
            uniRepPDFPage = CType(doc2.pdfPages(pageNumber - 1), pdfPage)

            'page/right
            uniRepDOCPage.addParagraph(LangArr(438) & " " & pageNumber & " " & LangArr(439) & " " & doc.pdfPages.Count.ToString, 0, 40, predefinedFont.PDF_HELVETICA_BOLD, 8, 595, 0, predefinedAlignment.PDF_ALIGN_RIGHT)
            uniRepPDFPage.addParagraph(LangArr(438) & " " & pageNumber & " " & LangArr(439) & " " & doc2.pdfPages.Count.ToString, 0, 40, predefinedFont.PDF_HELVETICA_BOLD, 8, 595, 0, predefinedAlignment.PDF_ALIGN_RIGHT)
        Next pageNumber

        ' For AuftragsID 42 the file is PDFFolder\Auftrag_42.pdf.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        doc.createPDF(GeneratedPDFFile)
    End Sub

    ''' <summary>
    ''' Looks up the product area for an article group using a LIKE pattern with % on both sides, so
    ''' any group containing the text matches. Only the first row returned is used, and its
    ''' ProduktbereichID is passed back as a string before the final conversion. The reader closes
    ''' the connection when it is closed, and the Finally block closes it again whatever happens;
    ''' Throw passes any database error to the caller unchanged.
    ''' </summary>
    Private Function GetMarke(ByVal Artikelgroep As String) As Integer

        Dim ProduktbereichID As String = ""

        Dim MyConnection As SqlConnection
        Dim MyCommand As SqlCommand

        MyConnection = New SqlConnection(ServerConnectionString("CSKIEFER30"))
        MyCommand = New SqlCommand("SELECT ProduktbereichID, ProduktbereichText FROM Artikel_0 WHERE (Artikelgruppe like @Artikelgruppe)", MyConnection)
        MyCommand.CommandType = CommandType.Text
        MyCommand.Parameters.AddWithValue("@Artikelgruppe", "%" & Artikelgroep & "%")

        Try
            MyConnection.Open()
            Dim r As SqlDataReader = MyCommand.ExecuteReader(CommandBehavior.CloseConnection)
            If (r.Read()) Then
                ProduktbereichID = CType(Convert.ToInt32(r("ProduktbereichID")), String)
            End If

            r.Close()
        Catch ex As Exception
            Throw
        Finally
            MyConnection.Close()
        End Try

        ' If no row matched, the empty string reaches this conversion,
        ' which throws.
        Return CType(ProduktbereichID, Integer)
    End Function

End Class
