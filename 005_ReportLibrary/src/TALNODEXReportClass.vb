' Builds a PDF order confirmation from a DataSetConfirmAuftraege using the UniReport pdf classes,
' saves it in the PDF folder and, when a terms file exists there, appends it. MakePDF drives
' everything: it calls CreateHeader for each page and lays out one block per order position with
' up to twelve size columns. It then adds totals, optional VAT, payment and shipping text and an
' optional signature image, and calls CreateFooter before each new page and at the end. Header and
' totals read row 0 of the Auftraege table, while positions come from every row of
' Auftragspositionen. Each page break follows one pattern: footer, new page, header, then CurrentY
' reset to the first-row start. Page numbers are written last, once the page count is final.
Imports System
Imports System.Data.SqlClient
Imports UniReport
Imports System.IO
Imports System.IO.Path
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Imports ABCpdf
Imports UniReport.PDF
Imports OrderLibrary

''' <summary>
''' Overrides MakePDF to render an order confirmation; the fields below hold drawing state for the
''' signature image and a page count.
''' </summary>
Public Class TALNODEXReportClass
    Inherits ReportBaseClass

    Private PrinterOffset As Integer = 50
    Private drawingGraphics As Graphics
    Private drawingBitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX, oldY As Integer

    Private SigData As String 'global adat tároló
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short
    ''' <summary>
    ''' Graphics of the signature bitmap; it is created in MakePDF and disposed there after drawing.
    ''' </summary>
    Private gphDraw As System.Drawing.Graphics
    Private strAuftragID As String
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private strPrintName As String
    Private m_Kunde As String
    Private m_Bestaetigung As String

    ''' <summary>
    ''' Dark-blue pen, 4 wide, used for every signature stroke.
    ''' </summary>
    Private szinToll As New Pen(Color.DarkBlue, 4)
    Private Lang As String = "GE"
    ''' <summary>
    ''' Starts at 1 and is raised on each added page; the printed page numbers are taken from the
    ''' document's page collection instead.
    ''' </summary>
    Private iPageCounter As Integer = 1

    ''' <summary>
    ''' Draws the fixed header of one page and returns True when a delivery address block was
    ''' printed; MakePDF uses that to start position rows at 485 with the block and at 515 without.
    ''' With NeedArtikelHeader the column titles are added between two lines, placed 30 points lower
    ''' when the block is present. All customer values come from row 0 of Auftraege, so that table
    ''' must hold at least one row.
    ''' </summary>
    Public Function CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage, ByVal NeedArtikelHeader As Boolean) As Boolean
        Dim xPos As Integer
        Dim yPos As Integer
        Dim LogoText As String
        Dim KundenText As String
        Dim bLieferadresse As Boolean = False


        LogoText = ImageFolder & "\TALNODEX.jpg"

        KundenText = ImageFolder & "\Gipsy.jpg"


        ' START HEADER right side 
        If System.IO.File.Exists(LogoText) Then
            ' Each image is drawn only if its file exists in ImageFolder, so a missing file leaves
            ' the space empty instead of stopping the report.
            uniRepDOCPage.addImage(LogoText, 70, 750, 80, 200) ' logo
        End If

        If System.IO.File.Exists(KundenText) Then
            uniRepDOCPage.addImage(KundenText, 445, 750, 80, 100) ' logo
        End If

        ' Positions count upward from the page bottom, so each following line subtracts 12; xPos
        ' serves as the vertical start of the address block and the contact column, and yPos, 60
        ' lower, as the start of the order data column.
        xPos = 726
        yPos = 666


        uniRepDOCPage.addText(GetCurrentText(11), 70, xPos, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText("Tel. Verkauf", 350, xPos, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(GetCurrentText(15), 470, xPos, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText("Fax Verkauf", 350, xPos - 12, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(GetCurrentText(16), 470, xPos - 12, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText("E-Mail Verkauf", 350, xPos - 24, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(GetCurrentText(17), 470, xPos - 24, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText("Tel. Zentrale", 350, xPos - 36, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(GetCurrentText(18), 470, xPos - 36, Enumerators.predefinedFont.Helvetica, 8)

        ' KUNDENDATEN
        uniRepDOCPage.addText("Kunde:", 70, xPos - 24, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 70, xPos - 36, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 70, xPos - 48, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 70, xPos - 60, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").ToString, 70, xPos - 72, Enumerators.predefinedFont.Helvetica_Bold, 10)

        ' The delivery block appears when any of the two name fields or the street is non-empty;
        ' postcode, town or country alone do not trigger it.
        If MyDS.Tables("Auftraege").Rows(0).Item("LieferName1").ToString.Length <> 0 Or MyDS.Tables("Auftraege").Rows(0).Item("LieferName2").ToString.Length <> 0 Or MyDS.Tables("Auftraege").Rows(0).Item("LieferStrasse").ToString.Length <> 0 Then
            uniRepDOCPage.addText("Lieferung an:", 70, xPos - 96, Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1").ToString, 70, xPos - 108, Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName2").ToString, 70, xPos - 120, Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferStrasse").ToString, 70, xPos - 132, Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt").ToString, 70, xPos - 144, Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("LieferLand").ToString, 70, xPos - 156, Enumerators.predefinedFont.Helvetica_Bold, 10)
            bLieferadresse = True
        End If

        ' GetCurrentText(1) moves 20 points further down, to y 556 instead of 576, when the
        ' delivery block takes the extra rows.
        If bLieferadresse Then
            uniRepDOCPage.addText(GetCurrentText(1), 230, xPos - 170, Enumerators.predefinedFont.Helvetica_Bold, 10)
        Else
            uniRepDOCPage.addText(GetCurrentText(1), 230, xPos - 150, Enumerators.predefinedFont.Helvetica_Bold, 10)
        End If

        uniRepDOCPage.addText("Kd.-Nr.", 350, yPos, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString, 470, yPos, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText("Kd.-Auftr.-Nr.", 350, yPos - 12, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundenAuftrag").ToString, 470, yPos - 12, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText("vom", 350, yPos - 24, Enumerators.predefinedFont.Helvetica, 8)
        ' Auftragsdatum must convert with Convert.ToDateTime before GetGermanDate receives it.
        uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))), 470, yPos - 24, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText("Vorl. Auftrags-N", 350, yPos - 36, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, 470, yPos - 36, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText("Vertreter", 350, yPos - 48, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollName").ToString, 470, yPos - 48, Enumerators.predefinedFont.Helvetica, 8)

        If NeedArtikelHeader Then
            Dim yLineStart As Integer
            ' 535 with the delivery block, 565 without; the closing line at yLineStart - 37 (498
            ' or 528) sits 13 points above where MakePDF places the first row.
            yLineStart = 535
            If Not bLieferadresse Then
                yLineStart = 565
            End If
            uniRepDOCPage.drawLine(70, yLineStart, 570, yLineStart)
            uniRepDOCPage.addText("Pos.", 70, yLineStart - 10, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addParagraph("Lief.-Art. Nr.", 50, yLineStart - 10, Enumerators.predefinedFont.Helvetica, 8, 100, 0, Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.addParagraph("Unsere Art. Nr.", 50, yLineStart - 22, Enumerators.predefinedFont.Helvetica, 8, 100, 0, Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.addParagraph("Bemerkung", 50, yLineStart - 34, Enumerators.predefinedFont.Helvetica, 8, 100, 0, Enumerators.predefinedAlignment.Center)


            uniRepDOCPage.addText("Bezeichnung", 160, yLineStart - 10, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText("Farbe", 160, yLineStart - 22, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText("Größe", 160, yLineStart - 34, Enumerators.predefinedFont.Helvetica, 8)

            uniRepDOCPage.addText("HEK", 250, yLineStart - 22, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText("empf. VK", 250, yLineStart - 34, Enumerators.predefinedFont.Helvetica, 8)

            uniRepDOCPage.addParagraph("Lieferdatum", 450, yLineStart - 10, Enumerators.predefinedFont.Helvetica, 8, 70, 0, Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.addParagraph("Menge", 450, yLineStart - 22, Enumerators.predefinedFont.Helvetica, 8, 70, 0, Enumerators.predefinedAlignment.Center)

            uniRepDOCPage.addParagraph("Betrag", 500, yLineStart - 10, Enumerators.predefinedFont.Helvetica, 8, 70, 0, Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.drawLine(70, yLineStart - 37, 570, yLineStart - 37)

        End If

        Return bLieferadresse

        ' ENDE HEADER right side 

    End Function

    ''' <summary>
    ''' Writes eight footer lines, GetCurrentText(22) to (29), in two columns between y 100 and 52.
    ''' MakePDF calls it before adding each new page and once for the last page, so every page gets
    ''' exactly one footer.
    ''' </summary>
    Public Sub CreateFooter(ByVal uniRepDOCPage As pdfPage)
        uniRepDOCPage.addText(GetCurrentText(22), 70, 100, Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(23), 70, 88, Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(24), 70, 76, Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(25), 70, 64, Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(26), 70, 52, Enumerators.predefinedFont.Helvetica, 6)

        uniRepDOCPage.addText(GetCurrentText(27), 250, 100, Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(28), 250, 88, Enumerators.predefinedFont.Helvetica, 6)
        uniRepDOCPage.addText(GetCurrentText(29), 250, 76, Enumerators.predefinedFont.Helvetica, 6)
    End Sub


    ''' <summary>
    ''' Lays out the whole document in one pass, moving CurrentY down the page and starting a new
    ''' page whenever the next block would fall below y 180. Totals are accumulated while positions
    ''' are drawn, so they are only known after the loop.
    ''' </summary>
    Protected Overloads Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim i As Integer
        Dim bLieferadresse As Boolean = False
        Dim uniRepDOC As New pdfDocument("Talnodex .pdf Layout", "SOLROLIO GmbH.")
        ' Every page is created with the same 842 by 595 size; the page numbers later use 595 as
        ' the paragraph width.
        Dim uniRepDOCPage As pdfPage = uniRepDOC.addPage(842, 595)

        Dim GesamtMenge As Integer
        Dim GesamtWarenwert As Decimal
        Dim iAuftragsArt As Integer
        Dim strSig As String
        Dim bmpSig As Bitmap
        Dim strZahlungsbedingung As String

        Dim pointsStartX As Short
        Dim pointsStartY As Short
        Dim pointsFromX As Short
        Dim pointsFromY As Short
        Dim pointsCounter As Short
        Dim sigX As String
        Dim sigY As String

        ' START HEADER right side 
        bLieferadresse = CreateHeader(MyDS, uniRepDOCPage, True)

        Dim Sapce As Integer = 485

        ' Later pages reuse this start, since CreateHeader gets the same row 0 there and lays out
        ' the same way.
        If Not bLieferadresse Then Sapce = 515 ' Move table a bit up

        Dim Waehrung As String
        Waehrung = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString()

        ' The currency code is trimmed and upper-cased, and a blank one defaults to EUR. Only EUR
        ' and USD are swapped for symbols; e.g. 'usd ' becomes '$', while any other code is
        ' printed as it is.
        If Waehrung.Trim() = "" Then Waehrung = "EUR"
        Waehrung = UCase(Waehrung.Trim())

        If Waehrung = "EUR" Then Waehrung = "€"
        If Waehrung = "USD" Then Waehrung = "$"

        ' START NORMAL TEXT
        Dim CurrentY As Integer

        CurrentY = Sapce

        GesamtMenge = 0 ' durch die For Schleife wird die gemeinsame Menge geholt

        ' Endwert ist die Qantal von Artikeln/Poszitionen
        ' jetzt wird die Artikelpoozitionen erfast und gelistet

        GesamtWarenwert = 0

        Dim z As Integer

        ' The break check runs before each row is drawn, and the new page repeats the column
        ' titles. Without a remark each row takes 56 points. From 485 the rows start at 485, 429,
        ' 373, 317, 261 and 205, and the next would start at 149, under 180, so six rows fit on a
        ' page. From 515 it is also six, since the seventh would start at 179.
        For z = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            If CurrentY < 180 Then
                CreateFooter(uniRepDOCPage)
                uniRepDOCPage = uniRepDOC.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, True)
                CurrentY = Sapce
                iPageCounter += 1
            End If

            Dim sArtiKelID As String = String.Empty
            Dim sMengenPos As String = String.Empty
            Dim sVKPreis As String = String.Empty
            Dim Menge As String = String.Empty
            Dim ArtiKel As String = String.Empty
            Dim Groesse As String = String.Empty
            Dim ArtiPreis As Decimal = 0
            Dim Gesamtpreis As Decimal = 0
            Dim PositionsPreis As Decimal = 0
            Dim X As Integer = 180
            Dim GesamtMengePos As Integer = 0
            Dim GesamtArtikelPreis As Decimal = 0


            ' The position number is the 1-based row index.
            uniRepDOCPage.addText(z + 1, 70, CurrentY, Enumerators.predefinedFont.Helvetica, 8)


            uniRepDOCPage.addParagraph("", 50, CurrentY, Enumerators.predefinedFont.Helvetica, 8, 100, 0, Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(MyDS.Tables("Auftragspositionen").Rows(z).Item("Artikelgruppe").ToString, 50, CurrentY - 12, Enumerators.predefinedFont.Helvetica, 8, 100, 0, Enumerators.predefinedAlignment.Center)

            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(z).Item("Bezeichnung1").ToString, 160, CurrentY, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText(MyDS.Tables("Auftragspositionen").Rows(z).Item("Farbe").ToString, 160, CurrentY - 12, Enumerators.predefinedFont.Helvetica, 8)
            Gesamtpreis = MyDS.Tables("Auftragspositionen").Rows(z).Item("EKPreis")

            ' Scans the twelve size slots, whose column names take a two-digit suffix: GR01 to
            ' GR12 for the size label, with ME, PR and VK for the matching values. Only slots with
            ' a non-empty label get a 30-point column starting at x 180, so empty slots leave no
            ' gap; twelve filled slots reach x 510.
            For trying As Integer = 1 To 12
                If trying < 10 Then
                    Groesse = "GR0" & trying
                    Menge = "ME0" & trying
                    ArtiKel = "PR0" & trying
                    sVKPreis = "VK0" & trying
                Else
                    Groesse = "GR" & trying
                    Menge = "ME" & trying
                    ArtiKel = "PR" & trying
                    sVKPreis = "VK" & trying
                End If

                sArtiKelID = CStr(MyDS.Tables("Auftragspositionen").Rows(z).Item(Groesse))

                sMengenPos = CStr(MyDS.Tables("Auftragspositionen").Rows(z).Item(Menge))

                ArtiPreis = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(z).Item(ArtiKel))

                ' A null VK value is shown as 0.00 instead of being converted.
                If Not MyDS.Tables("Auftragspositionen").Rows(z).Item(sVKPreis) Is System.DBNull.Value Then
                    PositionsPreis = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(z).Item(sVKPreis))
                Else
                    PositionsPreis = 0
                End If


                If (sArtiKelID <> "") Then
                    uniRepDOCPage.addText(sArtiKelID, X, CurrentY - 22, Enumerators.predefinedFont.Helvetica, 6, Enumerators.predefinedColor.Grey)
                    ' Formatting with '#' prints nothing for a zero quantity, so a size with
                    ' quantity 0 shows only its label.
                    uniRepDOCPage.addText(Format(Val(sMengenPos), "#"), X, CurrentY - 28, Enumerators.predefinedFont.Helvetica, 6, Enumerators.predefinedColor.Grey)
                    ' Prices are printed and counted toward the line value only for quantities
                    ' above zero; each price is centred in a 70-point box that starts 60 left of
                    ' the column.
                    If (sMengenPos > 0) Then

                        uniRepDOCPage.addParagraph(ArtiPreis.ToString("#,##0.00") & " " & Waehrung, X - 60, CurrentY - 34, Enumerators.predefinedFont.Helvetica, 6, 70, 0, Enumerators.predefinedAlignment.Center)
                        uniRepDOCPage.addParagraph(PositionsPreis.ToString("#,##0.00") & " " & Waehrung, X - 60, CurrentY - 42, Enumerators.predefinedFont.Helvetica, 6, 70, 0, Enumerators.predefinedAlignment.Center)

                        ' The line value is price times quantity summed over the sizes; e.g. 10.00
                        ' × 3 and 12.50 × 2 give 55.00.
                        GesamtArtikelPreis = GesamtArtikelPreis + (ArtiPreis * Val(sMengenPos))
                    End If
                    ' Quantity is added for every labelled size, zero ones included, and feeds
                    ' both the row's Menge and the grand total.
                    GesamtMengePos = GesamtMengePos + Val(sMengenPos)

                    X = X + 30
                End If
            Next


            GesamtMenge = GesamtMenge + GesamtMengePos
            GesamtWarenwert = GesamtWarenwert + GesamtArtikelPreis

            ' LfzAb must hold a date. For order type 2 only the month and year are shown: the
            ' culture's 'y' pattern is split on its comma, or on spaces if it has none, and the
            ' first two parts are rejoined with a space. Other order types show the full date.
            Dim sDatum As DateTime = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(z).Item("LfzAb"))
            Dim sLfzAb As String = sDatum.ToString("y")

            Dim sSplitLfzAb() As String = Nothing

            If MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID") = 2 Then

                If sLfzAb.Contains(",") Then
                    sSplitLfzAb = sLfzAb.Split(",")
                Else
                    sSplitLfzAb = sLfzAb.Split(" ")
                End If

                uniRepDOCPage.addParagraph(sSplitLfzAb(0) & " " & sSplitLfzAb(1), 450, CurrentY, Enumerators.predefinedFont.Helvetica, 8, 70, 0, Enumerators.predefinedAlignment.Center)
            Else
                uniRepDOCPage.addText(GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(z).Item("LfzAb"))), 450, CurrentY, Enumerators.predefinedFont.Helvetica, 8)
            End If

            uniRepDOCPage.addParagraph(Format(GesamtMengePos, "#"), 450, CurrentY - 12, Enumerators.predefinedFont.Helvetica, 8, 70, 0, Enumerators.predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(GesamtArtikelPreis.ToString("#,##0.00") & " " & Waehrung, 500, CurrentY, Enumerators.predefinedFont.Helvetica, 8, 70, 0, Enumerators.predefinedAlignment.Center)


            Dim Bemerkung As String
            ' The three remark fields are joined without a separator. Any text at all adds one
            ' 6-point line and makes the row 62 points tall instead of 56.
            Bemerkung = MyDS.Tables("Auftragspositionen").Rows(z).Item("Positionsbemerkung").ToString & MyDS.Tables("Auftragspositionen").Rows(z).Item("artikelbemerkung").ToString & MyDS.Tables("Auftragspositionen").Rows(z).Item("Kundenartikel").ToString

            If Bemerkung.Length > 0 Then
                uniRepDOCPage.addText(Bemerkung, 100, CurrentY - 47, Enumerators.predefinedFont.Helvetica, 6)
                uniRepDOCPage.drawLine(70, CurrentY - 52, 570, CurrentY - 52)
                CurrentY = CurrentY - 62
            Else
                uniRepDOCPage.drawLine(70, CurrentY - 46, 570, CurrentY - 46)
                CurrentY = CurrentY - 56
            End If


        Next


        ' A 30-point gap separates the totals from the last row. If that lands below 180, the
        ' totals move to a new page whose header has no column titles.
        CurrentY = (CurrentY) - 30

        If CurrentY < 180 Then
            CreateFooter(uniRepDOCPage)
            uniRepDOCPage = uniRepDOC.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, False)
            CurrentY = Sapce
            iPageCounter += 1
        End If

        uniRepDOCPage.addText("Gesamt Menge:", 350, CurrentY, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addParagraph(Format(GesamtMenge, "#"), 500, CurrentY, Enumerators.predefinedFont.Helvetica_Bold, 10, 70, 0, Enumerators.predefinedAlignment.Center)
        uniRepDOCPage.addText("Gesamt Warenwert:", 350, CurrentY - 12, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText(Waehrung, 450, CurrentY - 12, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addParagraph(GesamtWarenwert.ToString("#,##0.00"), 500, CurrentY - 12, Enumerators.predefinedFont.Helvetica_Bold, 10, 70, 0, Enumerators.predefinedAlignment.Center)


        ' Total sits 30 below the goods value and repeats GesamtWarenwert, since no VAT is added
        ' to it.
        CurrentY = CurrentY - 30


        uniRepDOCPage.addText("Total", 350, CurrentY, Enumerators.predefinedFont.Helvetica_Bold, 10)
        uniRepDOCPage.addText(Waehrung, 450, CurrentY, Enumerators.predefinedFont.Helvetica_Bold, 10)

        uniRepDOCPage.addParagraph(GesamtWarenwert.ToString("#,##0.00"), 500, CurrentY, Enumerators.predefinedFont.Helvetica_Bold, 10, 70, 0, Enumerators.predefinedAlignment.Center)

        ' VAT lines appear only when CheckLandCode accepts the customer's country code as 'D' or
        ' 'DE'. GetCurrentText(19) is read with Val as a percentage; e.g. 55.00 at 20 gives 11.00
        ' VAT and 66.00 in total. If that text is empty, MWStTotal stays 0 and the gross total
        ' equals the net value.
        If CheckLandCode(MyDS.Tables("Auftraege").Rows(0).Item("KundeLaendercode").ToString, "D") Or CheckLandCode(MyDS.Tables("Auftraege").Rows(0).Item("KundeLaendercode").ToString, "DE") Then
            Dim MWSt As Decimal = 0
            Dim MWStTotal As Decimal = 0
            If Not GetCurrentText(19).Equals(String.Empty) Then
                MWSt = Val(GetCurrentText(19))
                MWStTotal = (GesamtWarenwert * MWSt) / 100
                uniRepDOCPage.addText(MWSt.ToString & "% MWSt", 350, CurrentY - 12, Enumerators.predefinedFont.Helvetica, 10)
                uniRepDOCPage.addText(Waehrung, 450, CurrentY - 12, Enumerators.predefinedFont.Helvetica, 10)
                uniRepDOCPage.addParagraph(MWStTotal.ToString("#,##0.00"), 500, CurrentY - 12, Enumerators.predefinedFont.Helvetica, 10, 70, 0, Enumerators.predefinedAlignment.Center)
            End If
            Dim GesamtWarenwertMWStTotal As Decimal
            GesamtWarenwertMWStTotal = GesamtWarenwert + MWStTotal

            uniRepDOCPage.addText("Total inkl. MWSt", 350, CurrentY - 24, Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addText(Waehrung, 450, CurrentY - 24, Enumerators.predefinedFont.Helvetica_Bold, 10)
            uniRepDOCPage.addParagraph(GesamtWarenwertMWStTotal.ToString("#,##0.00"), 500, CurrentY - 24, Enumerators.predefinedFont.Helvetica_Bold, 10, 70, 0, Enumerators.predefinedAlignment.Center)
        End If

        ' An empty payment condition falls back to the fixed text below. These three left-hand
        ' lines share rows with the totals and VAT lines at x 350.
        strZahlungsbedingung = MyDS.Tables("Auftraege").Rows(0).Item("KundeZahlungsbedingung1").ToString()

        If strZahlungsbedingung.Length = 0 Then
            strZahlungsbedingung = "EH Textil = 60 Tg netto - 30 Tg. 2,25 % Sk. - 10 Tg. 4% Sk."
        End If
        uniRepDOCPage.addText(strZahlungsbedingung, 70, CurrentY - 12, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("VersandartText").ToString, 70, CurrentY - 24, Enumerators.predefinedFont.Helvetica, 8)
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString(), 70, CurrentY - 36, Enumerators.predefinedFont.Helvetica, 8)

        ' Starts a new page when CurrentY - 50 falls below 180, that is when CurrentY is under
        ' 230; the order-type text that follows is drawn from 70 to 106 points below CurrentY.
        If (CurrentY - 50) < 180 Then
            CreateFooter(uniRepDOCPage)

            uniRepDOCPage = uniRepDOC.addPage(842, 595)
            CreateHeader(MyDS, uniRepDOCPage, False)
            CurrentY = Sapce
            iPageCounter += 1
        End If

        ' AuftragsartID 1 selects texts 30 to 33, and any other value selects 34 to 37; the four
        ' lines are 12 points apart.
        iAuftragsArt = Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID").ToString())
        If iAuftragsArt = 1 Then
            uniRepDOCPage.addText(GetCurrentText(30), 110, CurrentY - 70, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText(GetCurrentText(31), 110, CurrentY - 82, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText(GetCurrentText(32), 110, CurrentY - 94, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText(GetCurrentText(33), 110, CurrentY - 106, Enumerators.predefinedFont.Helvetica, 8)
        Else
            uniRepDOCPage.addText(GetCurrentText(34), 110, CurrentY - 70, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText(GetCurrentText(35), 110, CurrentY - 82, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText(GetCurrentText(36), 110, CurrentY - 94, Enumerators.predefinedFont.Helvetica, 8)
            uniRepDOCPage.addText(GetCurrentText(37), 110, CurrentY - 106, Enumerators.predefinedFont.Helvetica, 8)
        End If

        CurrentY = CurrentY - 120

        Try
            ' If the column is absent or its value cannot become a string, such as DBNull, strSig
            ' stays empty and no signature is drawn.
            strSig = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch
            strSig = ""
        End Try

        If strSig <> "" Then
            ' The signature label and image reach 90 below CurrentY. At 190 or below, they would run
            ' into the footer area at y 100 and below, so a new page is started.
            If (CurrentY - 90) <= 100 Then
                CreateFooter(uniRepDOCPage)
                uniRepDOCPage = uniRepDOC.addPage(842, 595)
                CreateHeader(MyDS, uniRepDOCPage, False)
                CurrentY = Sapce
                iPageCounter += 1
            End If

            uniRepDOCPage.addText(LangArr.Item(417), 400, CurrentY - 90, Enumerators.predefinedFont.Helvetica, 10)

            ' The signature is rendered onto an 800 × 368 bitmap filled white and then passed to
            ' addImage at x 400, the label's column, with sizes 46 and 100. The Finally block
            ' disposes the bitmap and its Graphics whether or not drawing succeeds.
            bmpSig = New Bitmap(800, 368)
            gphDraw = Graphics.FromImage(bmpSig)
            Try
            Using brushWeiss As New System.Drawing.SolidBrush(System.Drawing.Color.White)
                gphDraw.FillRectangle(brushWeiss, 0, 0, 800, 368)
            End Using
            ' parseString gets the bitmap's Graphics with vertical offsets -32 and 32, first with
            ' a text built from the goods value, the total quantity and the absolute customer
            ' number, then with the order date.
            Me.parseString(gphDraw, 0, -32, GesamtWarenwert.ToString & " eur " & GesamtMenge.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
            parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

            SigData = strSig

            If SigData.Length > 0 Then
                pointsCounter = 0
                pointsStartX = 0
                pointsStartY = 0
                pointsFromX = 0
                pointsFromY = 0

                ' SigData is a run of points with four hex digits each, two for X and two for Y;
                ' the first point is read before the loop so the pen has a start position.
                pointsFromX = Int16.Parse(SigData.Substring(pointsCounter, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                pointsFromY = Int16.Parse(SigData.Substring(pointsCounter + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                While (pointsCounter < strSig.Length)
                    sigX = SigData.Substring(pointsCounter, 2)
                    sigY = SigData.Substring(pointsCounter + 2, 2)
                    pointsStartX = Int16.Parse(sigX, System.Globalization.NumberStyles.AllowHexSpecifier)
                    pointsStartY = Int16.Parse(sigY, System.Globalization.NumberStyles.AllowHexSpecifier)
                    ' A Y above 127 starts a new stroke: the point only moves the pen, with 128
                    ' taken off Y. Otherwise a line is drawn from the previous point, with all
                    ' coordinates scaled by 4. E.g. '0A8C' moves to (10, 12), and a following
                    ' '0F14' draws from (40, 48) to (60, 80).
                    If (pointsStartY > 127) Then
                        pointsFromX = pointsStartX
                        pointsFromY = pointsStartY - 128
                    Else
                        gphDraw.DrawLine(szinToll, pointsFromX * 4, pointsFromY * 4, pointsStartX * 4, pointsStartY * 4)
                        pointsFromX = pointsStartX
                        pointsFromY = pointsStartY
                    End If
                    pointsCounter = pointsCounter + 4
                End While
                ' Lowers the stated DPI to a quarter while the pixel size stays the same; this is
                ' skipped when the bitmap reports no resolution.
                If bmpSig.HorizontalResolution > 0 Then bmpSig.SetResolution(bmpSig.HorizontalResolution / 4, bmpSig.VerticalResolution / 4)
                uniRepDOCPage.addImage(bmpSig, 400, CurrentY - 80, 46, 100)
            End If
            Finally
            bmpSig.Dispose()
            gphDraw.Dispose()
            End Try

            CurrentY = CurrentY - 90
        End If

        ' This is the last page's footer; every earlier page got its footer before the next page
        ' was added.
        CreateFooter(uniRepDOCPage)

        ' Runs after all pages exist, so 'page i of n' uses the final count. pdfPages is
        ' zero-based, hence i - 1, and the text is right-aligned across the full 595 width at y
        ' 40, below the footer.
        For i = 1 To uniRepDOC.pdfPages.Count
            uniRepDOCPage = CType(uniRepDOC.pdfPages(i - 1), pdfPage)
            uniRepDOCPage.addParagraph(LangArr.Item(438) & " " & i & " " & LangArr.Item(439) & " " & uniRepDOC.pdfPages.Count.ToString, 0, 40, Enumerators.predefinedFont.Helvetica_Bold, 8, 595, 0, Enumerators.predefinedAlignment.Right)

        Next i

        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        uniRepDOC.createPDF(GeneratedPDFFile)

        ' When AGBs.pdf exists, the order file and that file are merged, in that order, into a
        ' _tmp file. The original is deleted before the move because File.Move fails when the
        ' target exists, so the final file keeps its name with the terms pages appended.
        If (System.IO.File.Exists(PDFFolder & "\AGBs.pdf")) Then
            Dim OrderPDF As PDF.SplitMerge.pdfMergerHelper = New PDF.SplitMerge.pdfMergerHelper()
            Dim pdfFiles As System.Collections.ArrayList = New System.Collections.ArrayList()

            pdfFiles.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            pdfFiles.Add(PDFFolder & "\AGBs.pdf")

            OrderPDF.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", pdfFiles)

            System.IO.File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            System.IO.File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
        End If

    End Sub


End Class ' Class
