' Renders one order as a multi-page PDF and offers lookups for sales price lists and delivery
' periods. MakePDF reads the order header from the first row of the Auftraege table and then walks
' the Auftragspositionen rows. For each row it lays out a grid of sizes, quantities and prices,
' moves a shared vertical cursor down, and opens a new page when the cursor gets too low. After
' the totals it draws the stored signature strokes into a bitmap and places it on the page. It
' then goes back over every page to add footer text and "Seite X von N", and writes the file into
' PDFFolder. GetVKPrices reads up to 19 prices from SQL Server. GetTabLiefertermine and
' GetTabLieferSaison filter the public TABLieferTermine table, so the caller must fill that table
' before calling either of them.
Option Explicit On
Imports System.Drawing
Imports UniReport.PDF
''' <summary>
''' ImageFolder, PDFFolder, GeneratedPDFFile, GetCurrentVertreter, GetGermanDate and
''' ServerConnectionString are not declared in this class. MakePDF overrides the base hook and
''' records the path of the file it wrote in GeneratedPDFFile.
''' </summary>
Public Class CYDENIAReportClass
    Inherits ReportBaseClass
    ''' <summary>
    ''' This is the source table for GetTabLiefertermine and GetTabLieferSaison. Both filter it on
    ''' LieferKW and read the first matching row, so it must be filled before either one is called.
    ''' </summary>
    Public TABLieferTermine As DataTable
    Private sigGraphics As Graphics
    Private sigBitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer
    ''' <summary>
    ''' Holds the signature stroke text while MakePDF decodes it. Every four hex characters form one
    ''' point record.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Int16
    Private SigArrayX(500) As Int16
    Private SigArrayY(500) As Int16
    ''' <summary>
    ''' Drawing surface on the signature bitmap. MakePDF creates it fresh on each run and disposes
    ''' it in the Finally block.
    ''' </summary>
    Private gphDraw As Graphics
    Private strAuftragID As String
    Private m_Kunde As String
    Private m_Bestaetigung As String
    ''' <summary>
    ''' Pen for signature strokes: dark blue, four pixels wide. The same pen object is reused on
    ''' every run.
    ''' </summary>
    Private szinToll As New Pen(Color.DarkBlue, 4)
    Private szinPecset As New Pen(Color.DimGray, 2)
    Private CurrentBestaetigung As String = ""
    Private TheImageName As String = ""
    Private AuftragsEinheit As String = "pcs"
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String
    Private m_ServerPath As String
    Private m_myDS As DataSetConfirmAuftraege
    Private LangArr(1000) As String
    Private Lang As String = "GE"
    Private ISDEBUG As Boolean = False

    ''' <summary>
    ''' AuftragsID is used only to build the output file name. All header data comes from row 0 of
    ''' Auftraege, so that table must hold at least one row or the first Rows(0) access throws.
    ''' Positions are drawn in the order they appear in Auftragspositionen.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim strLine As String
        Dim bmpSig As Bitmap
        Dim TotalEKWert As Decimal
        Dim TotalVKWert As Decimal
        Dim PosEKWert As Decimal
        Dim p1 As Integer
        Dim TotalCount As Integer
        Dim InfoX As Integer
        Dim HalbeBreite As Integer
        Dim Count As Integer
        Dim x As Integer
        Dim tempY As Integer
        Dim MediumMengeX As Integer
        Dim Placement As Integer
        Dim lievermin As String
        Dim lfzab As Date
        Dim lfzbis As Date
        Dim strPosBemerkung As String
        Dim NeuDokument As Boolean
        Dim PosY As Integer
        Dim VertreterDR As DataRow
        Dim Versandart As String
        Dim myAuftragsdatum As Date
        Dim Seite As Integer
        Dim SigBildCompleteData As String
        '***************************************************************
        Dim MyPDF As New UniReport.PDF.pdfDocument("CYDENIA", "SOLROLIO systems")
        Dim MyPDFPage As UniReport.PDF.pdfPage
        ' 842 by 595 points is an A4 portrait page. PDF y runs upward from the bottom edge, so the
        ' layout starts near 800 and subtracts to move down the page.
        Dim PageHeight As Integer = 842
        Dim PageWidth As Integer = 595
        Dim Platz1X As Integer = 50
        Dim Platz1Zeile2X = 100
        Dim Platz1Zeile3X = 250
        Dim Platz2Zeile2X = 350
        Dim Platz3Zeile2X = 380
        Dim Platz4Zeile2X = 430
        Dim Platz5Zeile2X = 470
        Dim Platz6Zeile2X = 510
        Dim Platz1Zeile1Y = 70
        Dim Platz1Zeile2Y = 570

        Dim AuftragFont As Enumerators.predefinedFont
        Dim InfoFont As Enumerators.predefinedFont
        Dim AuftragFontAlignment As Enumerators.predefinedAlignment
        Dim InfoFontNormalAlignment As Enumerators.predefinedAlignment
        Dim InfoFontRightAlignment As Enumerators.predefinedAlignment
        Dim MengenFarbe As Enumerators.predefinedColor
        Dim SummenFarbe As Enumerators.predefinedColor
        Dim BemerkungsFarbe As Enumerators.predefinedColor
        Dim WerteFarbe As Enumerators.predefinedColor
        Dim LinienArt As Enumerators.predefinedLineStyle


        ' Times Roman is used for headings. Courier, a fixed-width font, is used for all data
        ' text, which keeps the 30-point size columns readable.
        AuftragFont = Enumerators.predefinedFont.Times_Roman
        InfoFont = Enumerators.predefinedFont.Courier

        AuftragFontAlignment = Enumerators.predefinedAlignment.CENTER
        InfoFontNormalAlignment = Enumerators.predefinedAlignment.LEFT
        InfoFontRightAlignment = Enumerators.predefinedAlignment.RIGHT

        ' Colour roles: blue for the rule under the totals, black for quantities and prices, green
        ' for remarks and footers, dark gray for values.
        SummenFarbe = Enumerators.predefinedColor.blue
        MengenFarbe = Enumerators.predefinedColor.black
        BemerkungsFarbe = Enumerators.predefinedColor.green
        WerteFarbe = Enumerators.predefinedColor.dark_gray

        LinienArt = Enumerators.predefinedLineStyle.solid


        ' The first page is created here. MyPDFPage always points at the page currently being
        ' filled, and later addPage calls reassign it.
        MyPDFPage = MyPDF.addPage(PageHeight, PageWidth)

        ' Looks for a logo named after the order's product area. If that file is missing, a fixed
        ' default file is used. If neither exists, no image is placed.
        strLine = ImageFolder & "\" & MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText") & ".jpg"
        If (Not System.IO.File.Exists(strLine)) Then
            strLine = ImageFolder & "\" & "IXTALIN.jpg"
        End If
        If (System.IO.File.Exists(strLine)) Then
            ' The four numbers give the image box at the top of the page, from x 148 to 449 and y
            ' 730 to 822.
            MyPDFPage.addImage(strLine, 148, 730, 449, 822)
        End If
        '***************************************************************
        ' Addressfeld
        InfoX = 8
        Platz1X = 70
        tempY = 709
        MyPDFPage.addText("IXTALIN Bodywear GmbH, Musterstr. 1, 12345 Musterstadt", Platz1X, tempY, InfoFont, InfoX)
        MyPDFPage.drawLine(70, 706, 300, 706)
        InfoX = 10
        Platz1X = 70
        tempY = 692
        ' Customer lines start at y 692 and step down 12 points each: 692, 680, 668, 656, 644 and
        ' 632 for name 1 to 3, street, postcode/city and country.
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1"), Platz1X, tempY, InfoFont, InfoX)
        tempY -= 12
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2"), Platz1X, tempY, InfoFont, InfoX)
        tempY -= 12
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3"), Platz1X, tempY, InfoFont, InfoX)
        tempY -= 12
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse"), Platz1X, tempY, InfoFont, InfoX)
        tempY -= 12
        ' PLZ and Ort are converted with ToString before joining, so a null part adds nothing
        ' instead of failing the concatenation.
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, Platz1X, tempY, InfoFont, InfoX)
        tempY -= 12
        MyPDFPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand"), Platz1X, tempY, InfoFont, InfoX)

        ' The sales rep row supplies Email, Mobil, Telefon and Telefax for the right-hand info block below.
        VertreterDR = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")))
        '***************************************************************
        ' Auftragsnummer
        InfoX = 14
        Platz1X = 70
        tempY = 585
        ' The 14-point order number heading sits at y 585, below the address block. The number
        ' comes from the strBlankAuftragID field, not from AuftragsID.
        MyPDFPage.addText("Auftrag Nr. " & strBlankAuftragID, Platz1X, tempY, AuftragFont, InfoX)
        '***************************************************************
        ' Datum, Kunden Nr, Auftragsart, Vertreter, Email, Mobil, Telefon. Kunde
        InfoX = 10
        Platz3Zeile2X = 380
        tempY = 709
        ' The right-hand info block uses two columns: labels at x 380 and values at x 465. It
        ' starts at y 709 and moves down 12 points per line.
        MyPDFPage.addText("Auftrag", Platz3Zeile2X, tempY, AuftragFont, InfoX)
        Platz4Zeile2X = 465
        ' Seite briefly holds the order type ID here and is reused as the page counter in the
        ' footer loop at the end.
        Seite = CType(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID"), Integer)
        ' Order types 4, 5, 6 and 7 print "Sofortauftrag". Every other type prints
        ' "Terminauftrag". GetVKPrices uses the same 4 to 7 grouping to pick its table.
        If Seite = 4 Or Seite = 5 Or Seite = 6 Or Seite = 7 Then
            Versandart = "Sofortauftrag"
        Else
            Versandart = "Terminauftrag"
        End If
        ' Versandart is a scratch string. It holds whatever text the next addText call prints, not
        ' only the shipping method.
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)
        tempY -= 12
        ' The date field is assigned straight to a Date, so a null Auftragsdatum throws here.
        myAuftragsdatum = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
        Platz3Zeile2X = 380
        MyPDFPage.addText("Datum", Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        MyPDFPage.addText(GetGermanDate(myAuftragsdatum), Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        tempY -= 12
        MyPDFPage.addText("Kundennummer", Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        ' KundenID -1 prints "Neukunde". Values below -1 print their absolute value, so -4711
        ' shows as 4711. Zero and positive IDs print as they are.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            Versandart = "Neukunde"
        ElseIf MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < -1 Then
            Versandart = (MyDS.Tables("Auftraege").Rows(0).Item("KundenID") * -1).ToString
        Else
            Versandart = MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString
        End If
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        tempY -= 12
        Versandart = "Kundenauftrag"
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        ' Kundenauftrag and VersandartText go through ToString, so null values print as empty
        ' text.
        Versandart = MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        tempY -= 12
        Versandart = "Versandart"
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        Versandart = MyDS.Tables("Auftraege").Rows(0).Item("VersandartText").ToString
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        tempY -= 12
        Versandart = "Vertreter"
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        Versandart = MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        tempY -= 12
        Versandart = "Email"
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        ' The rep's contact fields come from the row GetCurrentVertreter returned. They are
        ' trimmed so trailing padding does not shift the printed text.
        Versandart = VertreterDR("Email").ToString.Trim
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        tempY -= 12
        Versandart = "Mobil"
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        Versandart = VertreterDR("Mobil").ToString.Trim
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        tempY -= 12
        Versandart = "Telefon"
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        Versandart = VertreterDR("Telefon").ToString.Trim
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        tempY -= 12
        Versandart = "Telefax"
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, InfoFont, InfoX)
        Platz4Zeile2X = 465
        Versandart = VertreterDR("Telefax").ToString.Trim
        MyPDFPage.addText(Versandart, Platz4Zeile2X, tempY, InfoFont, InfoX)

        Platz3Zeile2X = 380
        ' An 18-point gap instead of 12 separates the free order text. It is printed in the
        ' heading font, and no overlap check is made against the columns below.
        tempY -= 18
        Versandart = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").ToString
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, AuftragFont, InfoX)


        '****************************************
        ' header fields
        InfoX = 10
        tempY = 555
        Platz1X = 70
        ' The column header row sits at y 555. "Termin" sits 10 points above "Teile" in the same x
        ' 480 column, "Wert" is at x 525, and a rule at y 553 underlines the row.
        Versandart = "Modell, Farbe, Bezeichnung, EK-Preis, VK-Preis"
        MyPDFPage.addText(Versandart, Platz1X, tempY, InfoFont, InfoX)

        tempY = 555
        Platz5Zeile2X = 480
        Versandart = "Teile"
        MyPDFPage.addText(Versandart, Platz5Zeile2X, tempY, InfoFont, InfoX)

        tempY = 565
        Platz5Zeile2X = 480
        Versandart = "Termin"
        MyPDFPage.addText(Versandart, Platz5Zeile2X, tempY, InfoFont, InfoX)

        tempY = 555
        Platz6Zeile2X = 525
        Versandart = "Wert"
        MyPDFPage.addText(Versandart, Platz6Zeile2X, tempY, InfoFont, InfoX)

        tempY = 565
        Platz6Zeile2X = 525

        MyPDFPage.drawLine(70, 553, 570, 553)
        '****************************************
        ''' auftrag
        PosY = 540
        p1 = 1
        TotalCount = 0 'Summe Teile
        TotalEKWert = 0
        TotalVKWert = 0

        ' Each pass lays out one position block and leaves PosY at the top of the next block,
        ' adding a page first when PosY falls below 150.
        For x = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            tempY = PosY
            Platz1X = 50
            MyPDFPage.addText(CStr(p1), Platz1X, tempY, InfoFont, InfoX)

            Platz1X = 70
            ' CInt requires Farbnummer to be numeric. A null or text value throws.
            Count = CInt(MyDS.Tables("Auftragspositionen").Rows(x).Item("Farbnummer"))
            strPosBemerkung = MyDS.Tables("Auftragspositionen").Rows(x).Item("Bezeichnung1")
            ' Prefixing a space and comparing against a single space is true only when the field
            ' is neither empty nor null. VB concatenation turns a DBNull into empty text, so this
            ' test is null-safe.
            If (" " & MyDS.Tables("Auftragspositionen").Rows(x).Item("Bezeichnung4")) <> " " Then
                If strPosBemerkung <> "" Then strPosBemerkung &= ",   "
                strPosBemerkung &= MyDS.Tables("Auftragspositionen").Rows(x).Item("Bezeichnung4")
            End If
            If (" " & MyDS.Tables("Auftragspositionen").Rows(x).Item("LFZText")) <> " " Then
                If strPosBemerkung <> "" Then strPosBemerkung &= ",   "
                strPosBemerkung &= MyDS.Tables("Auftragspositionen").Rows(x).Item("LFZText")
            End If
            ' The first line reads group, colour number and colour, then the joined remarks. For
            ' example, group 1020, colour number 5 and colour Schwarz with Bezeichnung1 "Basic"
            ' give "1020, 5 Schwarz, Basic".
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("Artikelgruppe").ToString + ", " + Count.ToString + " " + MyDS.Tables("Auftragspositionen").Rows(x).Item("Farbe") + ", " + strPosBemerkung
            MyPDFPage.addText(Versandart, Platz1X, tempY, InfoFont, InfoX)


            Platz5Zeile2X = 460
            ' Both delivery dates are assigned straight to Date variables, so null values throw.
            ' They are printed as a "from - to" range at x 460 on the first line's baseline.
            lfzab = MyDS.Tables("Auftragspositionen").Rows(x).Item("LfzAb")
            lfzbis = MyDS.Tables("Auftragspositionen").Rows(x).Item("LfzBis")
            Versandart = GetGermanDate(lfzab) & " - " & GetGermanDate(lfzbis)
            MyPDFPage.addText(Versandart, Platz5Zeile2X, tempY, InfoFont, InfoX)

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '       GR 1 - 18
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            tempY = PosY - 15
            InfoX = 7
            MediumMengeX = 30
            HalbeBreite = 70
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR01")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR02")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR03")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR04")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR05")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR06")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR07")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR08")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR09")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR10")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR11")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR12")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR13")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            ' Sizes GR14 to GR18 go on a second row 35 points lower, restarting at x 70. They end
            ' at x 190.
            tempY -= 35
            HalbeBreite = 70
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR14")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR15")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR16")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR17")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = MyDS.Tables("Auftragspositionen").Rows(x).Item("GR18")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            ' Adding 35 back restores tempY after the second row.
            tempY += 35

            InfoX = 10
            tempY = PosY - 12
            tempY = PosY - 20

            Placement = 60
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '       ME 1 - 18
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Placement = 290
            ' Quantities use the same columns, 23 points below PosY, with their second row 35
            ' points lower again.
            tempY = PosY - 23
            InfoX = 7

            HalbeBreite = 70
            Placement = HalbeBreite
            ' Gewicht joins the formatted quantities and the size labels of columns 14 to 18. A
            ' non-empty result means the second row carries data, which draws the divider below
            ' and reserves 35 extra points of height.
            Dim Gewicht As String = ""
            Gewicht = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME14")), "#") & _
                Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME15")), "#") & _
                Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME16")), "#") & _
                Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME17")), "#") & _
                Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME18")), "#")
            Gewicht = Gewicht & (MyDS.Tables("Auftragspositionen").Rows(x).Item("GR14") & _
                MyDS.Tables("Auftragspositionen").Rows(x).Item("GR15") & _
                MyDS.Tables("Auftragspositionen").Rows(x).Item("GR16") & _
                MyDS.Tables("Auftragspositionen").Rows(x).Item("GR17") & _
                MyDS.Tables("Auftragspositionen").Rows(x).Item("GR18"))
            Gewicht = Gewicht.Trim
            If Gewicht.Length > 0 Then
                ' This divider at PosY - 38 separates the first grid row from the second. It is
                ' drawn only when columns 14 to 18 are used.
                MyPDFPage.drawLine(70, PosY - 38, 400, PosY - 38)
            End If

            ' Val turns null or text into 0. Format with "#" prints nothing for zero, so unordered
            ' sizes stay blank instead of showing 0.
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME01")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME02")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME03")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME04")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME05")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME06")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME07")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME08")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME09")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME10")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME11")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME12")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME13")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            ' The second-row quantities for columns 14 to 18 sit 35 points below the first row,
            ' matching the size labels above them.
            tempY -= 35
            HalbeBreite = 70
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME14")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME15")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME16")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME17")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME18")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            tempY += 35
            InfoX = 10
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '       PR 1 - 18
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim PR01 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR01"))
            Dim PR02 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR02"))
            Dim PR03 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR03"))
            Dim PR04 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR04"))
            Dim PR05 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR05"))
            Dim PR06 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR06"))
            Dim PR07 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR07"))
            Dim PR08 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR08"))
            Dim PR09 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR09"))
            Dim PR10 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR10"))
            Dim PR11 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR11"))
            Dim PR12 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR12"))
            Dim PR13 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR13"))
            Dim PR14 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR14"))
            Dim PR15 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR15"))
            Dim PR16 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR16"))
            Dim PR17 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR17"))
            Dim PR18 As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR18"))
            Dim VK As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("PR19"))

            ' Prices sit 31 points below PosY. A price is printed only when its column's quantity
            ' is positive. The "#,##0.00" pattern uses the current culture's separators, so 1234.5
            ' prints as "1,234.50" or "1.234,50".
            tempY = PosY - 31
            InfoX = 7
            HalbeBreite = 70
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME01") > 0) Then
                MyPDFPage.addText(CDec(PR01).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME02") > 0) Then
                MyPDFPage.addText(CDec(PR02).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME03") > 0) Then
                MyPDFPage.addText(CDec(PR03).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME04") > 0) Then
                MyPDFPage.addText(CDec(PR04).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME05") > 0) Then
                MyPDFPage.addText(CDec(PR05).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME06") > 0) Then
                MyPDFPage.addText(CDec(PR06).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME07") > 0) Then
                MyPDFPage.addText(CDec(PR07).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME08") > 0) Then
                MyPDFPage.addText(CDec(PR08).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME09") > 0) Then
                MyPDFPage.addText(CDec(PR09).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME10") > 0) Then
                MyPDFPage.addText(CDec(PR10).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME11") > 0) Then
                MyPDFPage.addText(CDec(PR11).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME12") > 0) Then
                MyPDFPage.addText(CDec(PR12).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME13") > 0) Then
                MyPDFPage.addText(CDec(PR13).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If


            ' The prices for columns 14 to 18 go on the second row, 35 points lower. tempY is
            ' restored afterwards.
            tempY -= 35
            HalbeBreite = 70
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME14") > 0) Then
                MyPDFPage.addText(CDec(PR14).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME15") > 0) Then
                MyPDFPage.addText(CDec(PR15).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME16") > 0) Then
                MyPDFPage.addText(CDec(PR16).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME17") > 0) Then
                MyPDFPage.addText(CDec(PR17).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME18") > 0) Then
                MyPDFPage.addText(CDec(PR18).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If
            tempY += 35
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '       PRS 1 - 18
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            PR01 = 0
            PR02 = 0
            PR03 = 0
            PR04 = 0
            PR05 = 0
            PR06 = 0
            PR07 = 0
            PR08 = 0
            PR09 = 0
            PR10 = 0
            PR11 = 0
            PR12 = 0
            PR13 = 0
            PR14 = 0
            PR15 = 0
            PR16 = 0
            PR17 = 0
            PR18 = 0


            tempY = PosY - 39
            InfoX = 7
            HalbeBreite = 70
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME01") > 0)) And CDec(PR01) > 0 Then
                MyPDFPage.addText(CDec(PR01).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME02") > 0)) And CDec(PR02) > 0 Then
                MyPDFPage.addText(CDec(PR02).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME03") > 0)) And CDec(PR03) > 0 Then
                MyPDFPage.addText(CDec(PR03).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME04") > 0)) And CDec(PR04) > 0 Then
                MyPDFPage.addText(CDec(PR04).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME05") > 0)) And CDec(PR05) > 0 Then
                MyPDFPage.addText(CDec(PR05).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME06") > 0)) And CDec(PR06) > 0 Then
                MyPDFPage.addText(CDec(PR06).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME07") > 0)) And CDec(PR07) > 0 Then
                MyPDFPage.addText(CDec(PR07).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME08") > 0)) And CDec(PR08) > 0 Then
                MyPDFPage.addText(CDec(PR08).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME09") > 0)) And CDec(PR09) > 0 Then
                MyPDFPage.addText(CDec(PR09).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME10") > 0)) And CDec(PR10) > 0 Then
                MyPDFPage.addText(CDec(PR10).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME11") > 0)) And CDec(PR11) > 0 Then
                MyPDFPage.addText(CDec(PR11).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME12") > 0)) And CDec(PR12) > 0 Then
                MyPDFPage.addText(CDec(PR12).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME13") > 0)) And CDec(PR13) > 0 Then
                MyPDFPage.addText(CDec(PR13).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If


            tempY -= 35
            HalbeBreite = 70
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME14") > 0)) And CDec(PR14) > 0 Then
                MyPDFPage.addText(CDec(PR14).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME15") > 0)) And CDec(PR15) > 0 Then
                MyPDFPage.addText(CDec(PR15).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME16") > 0)) And CDec(PR16) > 0 Then
                MyPDFPage.addText(CDec(PR16).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME17") > 0)) And CDec(PR17) > 0 Then
                MyPDFPage.addText(CDec(PR17).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            HalbeBreite += MediumMengeX
            Placement = HalbeBreite
            If CLng(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("ME18") > 0)) And CDec(PR18) > 0 Then
                MyPDFPage.addText(CDec(PR18).ToString("#,##0.00"), Placement, tempY, InfoFont, InfoX, BemerkungsFarbe)
            End If
            tempY += 35

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            InfoX = 10
            ' Block height is built up in steps. PosY first drops 8 points. It drops another 35
            ' when the second grid row is in use, so the per-position totals land below the grid.
            PosY = PosY - 8
            If Gewicht.Length > 0 Then
                PosY = PosY - 35
            End If
            tempY = PosY - 22



            ' The per-position piece count goes at x 480, 8 points lower than the value line.
            ' tempY is restored right after.
            Placement = 480
            tempY -= 8
            Versandart = Format(Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("TotalCount")), "#")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            tempY += 8

            'VK
            VK = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("VKPreis"))
            If VK > 0 Then
                Placement = 510
                Versandart = (CDec(VK).ToString("#,##0.00") & " €")
                MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)
            End If

            Placement = 510
            ' The position's purchase total is always printed at x 510 and comes from TotalEKWert,
            ' not from the prices above.
            PosEKWert = CDec(MyDS.Tables("Auftragspositionen").Rows(x).Item("TotalEKWert"))
            Versandart = (CDec(PosEKWert).ToString("#,##0.00") & " €")
            MyPDFPage.addText(Versandart, Placement, tempY, InfoFont, InfoX, MengenFarbe)

            tempY = PosY - 22

            Platz4Zeile2X = 750
            NeuDokument = False
            ' A remark line at PosY - 41 appears when either Positionsbemerkung or Kundenartikel
            ' is non-blank after trimming. Kundenartikel, when present, is printed before the
            ' remark.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(x).Item("Positionsbemerkung"))) > 0 _
                Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(x).Item("Kundenartikel"))) > 0 Then
                tempY = PosY - 41
                Platz1Zeile2X = 70
                Versandart = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(x).Item("Kundenartikel"))) > 0 Then
                    Versandart = Versandart & "Kundenartikel: " & Trim(MyDS.Tables("Auftragspositionen").Rows(x).Item("Kundenartikel")) & "   "
                End If

                Versandart = Versandart + MyDS.Tables("Auftragspositionen").Rows(x).Item("Positionsbemerkung")
                MyPDFPage.addText(Versandart, Platz1Zeile2X, tempY, InfoFont, InfoX, BemerkungsFarbe)
                ' With a remark line the block takes 48 more points, without one 38. This leaves
                ' room below the lowest row drawn.
                PosY = PosY - 48
                NeuDokument = True
            Else
                PosY = PosY - 38
            End If

            ' Example trace for a position with neither a second row nor a remark: 540 → 532 → 494
            ' → 482. The rule is drawn at 480 and the next block starts at 468, so each simple
            ' position uses 72 points.
            PosY = PosY - 12
            tempY = PosY
            tempY = tempY - 2

            MyPDFPage.drawLine(70, tempY, 570, tempY)
            PosY = tempY - 12

            p1 += 1
            ' TotalCount uses Val, so a non-numeric count adds 0. The two money totals add the
            ' column values directly, so those columns must be numeric.
            TotalCount += Val(MyDS.Tables("Auftragspositionen").Rows(x).Item("TotalCount"))
            TotalEKWert += MyDS.Tables("Auftragspositionen").Rows(x).Item("TotalEKWert")
            TotalVKWert += MyDS.Tables("Auftragspositionen").Rows(x).Item("TotalVKWert")
            ' Once the cursor passes below 150, the next position starts at y 800 on a fresh page.
            ' The footer at y 82 and the page number at 105 therefore never collide with
            ' positions.
            If PosY < 150 Then
                PosY = 800
                MyPDFPage = MyPDF.addPage(PageHeight, PageWidth)
            End If
        Next x

        InfoX = 10
        tempY = PosY - 30
        Platz1X = 70
        Versandart = MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung")
        ' The order remark sits at PosY - 30, below the totals line. The totals line itself is
        ' drawn at PosY - 3, closer to the last rule.
        MyPDFPage.addText(Versandart, Platz1X, tempY, InfoFont, InfoX, BemerkungsFarbe)

        'Total lines
        tempY = PosY - 3
        Platz1X = 70
        Versandart = "Total:"
        MyPDFPage.addText(Versandart, Platz1X, tempY, InfoFont, InfoX, Enumerators.predefinedColor.green)

        tempY = PosY - 3
        Platz5Zeile2X = 480
        Versandart = CStr(TotalCount)
        MyPDFPage.addText(Versandart, Platz5Zeile2X, tempY, InfoFont, InfoX, Enumerators.predefinedColor.green)

        lievermin = CDec(TotalEKWert).ToString("#,##0.00")
        tempY = PosY - 3
        Platz6Zeile2X = 500
        Versandart = (lievermin & " €")
        MyPDFPage.addText(Versandart, Platz6Zeile2X, tempY, InfoFont, InfoX, Enumerators.predefinedColor.green)

        tempY = PosY - 3
        Platz3Zeile2X = 335

        ' A blue rule, two units thick, at PosY - 16 closes the totals.
        MyPDFPage.drawLine(70, PosY - 16, 570, PosY - 16, SummenFarbe, 2)

        ' The signature block needs about 80 points below PosY plus the footer area. Below 230, it
        ' moves to a new page whose cursor starts at 830.
        If PosY < 230 Then
            PosY = 830
            MyPDFPage = MyPDF.addPage(PageHeight, PageWidth)
        End If

        Platz3Zeile2X = 400
        ' The signature label is placed 80 points below the cursor, under the line drawn at PosY -
        ' 70.
        tempY = PosY - 80
        Versandart = "Unterschrift des Kunden"
        MyPDFPage.addText(Versandart, Platz3Zeile2X, tempY, InfoFont, InfoX, Enumerators.predefinedColor.green)
        ' The signature canvas is 800 by 368 pixels. Stroke coordinates are multiplied by four
        ' before drawing.
        bmpSig = New Bitmap(800, 368)
        gphDraw = Graphics.FromImage(bmpSig)
        Try
        ' If the Signatur column is missing or its value cannot become a string, the inner Catch
        ' sets an empty string and the document is produced without a signature image.
        Try

            SigBildCompleteData = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch ex As Exception
            SigBildCompleteData = ""
        End Try
        ' The white fill gives the bitmap an opaque background before any text or strokes are
        ' drawn on it.
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
        ' parseString gets the canvas, an offset and a text. The first call's text joins the EK
        ' total, the piece total and the absolute customer number. The second call gets the order
        ' date.
        parseString(gphDraw, 0, -32, TotalEKWert.ToString() & " eur " & TotalCount.ToString() & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString())
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString())
        ' Each four hex characters form one point: the first pair gives x, the second gives y. For
        ' example "0A14" gives x 10, y 20 and draws a line to (40, 80) from the previous point.
        If SigBildCompleteData <> "" Then

            SigData = SigBildCompleteData
            If SigData.Length > 0 Then
                Dim SigIndex As Int16 = 0
                Dim Ax1 As Int16 = 0
                Dim Ay1 As Int16 = 0
                Dim Ax2 As Int16 = 0
                Dim Ay2 As Int16 = 0
                Dim strHex1 As String
                Dim strHex2 As String
                ' The pen starts at the first record, so the first pass draws a zero-length line
                ' unless that record is a pen-up.
                Ay1 = Int16.Parse(SigData.Substring(SigIndex, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                Ay2 = Int16.Parse(SigData.Substring(SigIndex + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                While SigIndex < SigData.Length
                    strHex1 = SigData.Substring(SigIndex, 2)
                    strHex2 = SigData.Substring(SigIndex + 2, 2)
                    Ax1 = Int16.Parse(strHex1, System.Globalization.NumberStyles.AllowHexSpecifier)
                    Ax2 = Int16.Parse(strHex2, System.Globalization.NumberStyles.AllowHexSpecifier)

                    ' A y byte above 127 marks a pen-up. The point becomes the new start without
                    ' drawing, and 128 is removed from y. "0A94" moves the pen to (10, 20).
                    If Ax2 > 127 Then
                        Ay1 = Ax1
                        Ay2 = Ax2 - 128
                    Else
                        gphDraw.DrawLine(szinToll, Ay1 * 4, Ay2 * 4, Ax1 * 4, Ax2 * 4)
                        Ay1 = Ax1
                        Ay2 = Ax2
                    End If
                    ' The index advances four characters per record. A length that is not a
                    ' multiple of four makes Substring throw; the Finally block still disposes the
                    ' drawing objects, and the exception leaves MakePDF.
                    SigIndex = SigIndex + 4
                End While
                ' The bitmap's reported resolution is divided by four, matching the four-times
                ' scaling of the stroke coordinates. The check skips images that report no
                ' resolution.
                If bmpSig.HorizontalResolution > 0 Then bmpSig.SetResolution(bmpSig.HorizontalResolution / 4, bmpSig.VerticalResolution / 4)

                ' The image is placed at x 400 with its base at the signature line, PosY - 70.
                ' This happens only when stroke data existed.
                MyPDFPage.addImage(bmpSig, 400, PosY - 70, 46, 100)

            End If
        End If
        Finally
        ' The bitmap and its Graphics are released whether or not decoding succeeded. gphDraw is
        ' also a field, so it must not be used after this point.
        bmpSig.Dispose()
        gphDraw.Dispose()
        End Try
        ' The signature line from x 400 to 570 is drawn even when no signature was stored.
        MyPDFPage.drawLine(400, PosY - 70, 570, PosY - 70)

        ' Footers are added only after all content, because the total page count for "Seite X von
        ' N" is known only now. Pages are numbered from 1 while the list index starts at 0.
        For Seite = 1 To MyPDF.pdfPages.Count
            MyPDFPage = MyPDF.pdfPages.Item(Seite - 1)
            InfoX = 8
            Platz1X = 55
            ' Seven footer lines of legal and company text start at y 82 and step down 10 points
            ' each, in 8-point green type.
            Platz1Zeile1Y = 82
            Versandart = "Wir nehmen den Auftrag unter dem Vorbehalt an, daß wir von unserer Factoringgesellschaft ein ausreichendes Limit erhalten."
            MyPDFPage.addText(Versandart, Platz1X, Platz1Zeile1Y, InfoFont, InfoX, BemerkungsFarbe)

            Platz1Zeile1Y -= 10
            Versandart = "Sollte dies nicht der Fall sein, behalten wir uns den Versand per Vorkasse vor. Ergänzung: Erweiterter Eigentumsvorbehalt."
            MyPDFPage.addText(Versandart, Platz1X, Platz1Zeile1Y, InfoFont, InfoX, BemerkungsFarbe)

            Platz1Zeile1Y -= 10
            Versandart = "Sollte der Auftrag nicht seitens der Fa. IXTALIN abgeändert werden, so gilt er als bestätigt. Lieferungs- und Zahlungsbedingungen"
            MyPDFPage.addText(Versandart, Platz1X, Platz1Zeile1Y, InfoFont, InfoX, BemerkungsFarbe)

            Platz1Zeile1Y -= 10
            Versandart = "der Deutschen Wirker- und Strickerkonvention. Gerichtsstand und Erfüllungsort für alle Verpflichteten aus diesem Vertrag"
            MyPDFPage.addText(Versandart, Platz1X, Platz1Zeile1Y, InfoFont, InfoX, BemerkungsFarbe)

            Platz1Zeile1Y -= 10
            Versandart = "ist Musterstadt oder Stuttgart. Die Preise erhöhen sich um die zum Auslieferungszeitpunkt geltende Mehrwertsteuer."
            MyPDFPage.addText(Versandart, Platz1X, Platz1Zeile1Y, InfoFont, InfoX, BemerkungsFarbe)

            Platz1Zeile1Y -= 10
            Versandart = "IXTALIN Bodywear GmbH  12345 Musterstadt  Registergericht: Musterstadt HRB 0000 Geschäftsführer: Max Mustermann"
            MyPDFPage.addText(Versandart, Platz1X, Platz1Zeile1Y, InfoFont, InfoX, BemerkungsFarbe)

            Platz1Zeile1Y -= 10
            Versandart = "Tel. 01234-5678-0  Fax 01234-5678-80  e-mail: auftragsannahme@firma.example  Internet: www.firma.example"
            MyPDFPage.addText(Versandart, Platz1X, Platz1Zeile1Y, InfoFont, InfoX, BemerkungsFarbe)

            InfoX = 9
            Platz5Zeile2X = 280
            Platz1Zeile1Y = 105
            ' The page number is a right-aligned paragraph across the full 595-point width at y
            ' 105. On the second of three pages it reads "Seite 2 von 3".
            MyPDFPage.addParagraph("Seite " & CType(Seite, String) & " von " & MyPDF.pdfPages.Count.ToString, 0, Platz1Zeile1Y, AuftragFont, InfoX, 595, 0, Enumerators.predefinedAlignment.RIGHT)

        Next

        ' The output name is Auftrag_ followed by the ID plus .pdf. Running MakePDF twice for the
        ' same order writes to the same path.
        GeneratedPDFFile = PDFFolder & "\" & "Auftrag_" & AuftragsID.ToString & ".pdf"

        MyPDF.createPDF(GeneratedPDFFile)

    End Sub

    ''' <summary>
    ''' Returns an array whose slots 1 to 19 hold VK01 to VK19 from the price list chosen by order
    ''' type. Slot 0 is never filled. Preisliste2 is tried when Preisliste has no rows. All zeros
    ''' means no matching type or no rows; all -1 means a failure.
    ''' </summary>
    Public Function GetVKPrices(ByVal AuftragsartID As Integer, ByVal Preisliste As String, ByVal Preisliste2 As String) As Double()
        Dim CountX As Integer
        Dim cmd As SqlClient.SqlCommand
        Dim sqlConn As SqlClient.SqlConnection
        Dim DR1 As SqlClient.SqlDataReader
        ' Declaring the array with bound 19 gives 20 slots, 0 to 19. Only 1 to 19 are ever
        ' written, so slot 0 stays 0.
        Dim retArray(19) As Double


        cmd = New SqlClient.SqlCommand
        ' The connection string is resolved by name through ServerConnectionString, and the
        ' connection is opened only inside the Try.
        sqlConn = New SqlClient.SqlConnection(ServerConnectionString("CSCYDENIA30"))

        cmd.Connection = sqlConn
        cmd.CommandType = Data.CommandType.Text
        ' Order types 4 to 7 read LagerPreislistenVK, and 1 to 3 read ArtikelPreislistenVK. This
        ' is the same 4 to 7 grouping MakePDF uses for its order-type label.
        If AuftragsartID = 4 Or AuftragsartID = 5 Or AuftragsartID = 6 Or AuftragsartID = 7 Then
            cmd.CommandText = "SELECT * FROM LagerPreislistenVK WHERE Preisliste = @Preisliste"
        End If
        If AuftragsartID = 1 Or AuftragsartID = 2 Or AuftragsartID = 3 Then
            cmd.CommandText = "SELECT * FROM ArtikelPreislistenVK WHERE Preisliste = @Preisliste"
        End If
        ' A new SqlCommand starts with empty command text, so any other order type returns zeros
        ' without touching the database.
        If cmd.CommandText = "" Then
            For CountX = 1 To 19
                retArray(CountX) = 0
            Next CountX
            Return retArray
        End If
        ' A Nothing list name is replaced by an empty string, so the parameter always carries a
        ' value.
        cmd.Parameters.AddWithValue("@Preisliste", If(Preisliste, ""))

        Try
            sqlConn.Open()
            ' CloseConnection makes closing the reader close the connection too. That is why the
            ' fallback below must open the connection again.
            DR1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If DR1.HasRows = False Then
                DR1.Close()
                ' The connection was closed along with the first reader, so it has to be reopened
                ' before the second query can run.
                sqlConn.Open()
                If AuftragsartID = 4 Or AuftragsartID = 5 Or AuftragsartID = 6 Or AuftragsartID = 7 Then
                    cmd.CommandText = "SELECT * FROM LagerPreislistenVK WHERE Preisliste = @Preisliste"
                End If
                If AuftragsartID = 1 Or AuftragsartID = 2 Or AuftragsartID = 3 Then
                    cmd.CommandText = "SELECT * FROM ArtikelPreislistenVK WHERE Preisliste = @Preisliste"
                End If
                ' Only the parameter value changes for the fallback query. The command text is set
                ' to the same table as the first query.
                cmd.Parameters("@Preisliste").Value = If(Preisliste2, "")
                DR1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            End If
            ' If neither list has rows, slots 1 to 19 are set to zero.
            If DR1.HasRows = False Then
                For CountX = 1 To 19
                    retArray(CountX) = 0
                Next CountX
            Else
                While DR1.Read = True
                    For CountX = 1 To 19
                        retArray(CountX) = Convert.ToDouble(DR1.Item("VK" & CountX.ToString("00")))
                    Next CountX
                End While
            End If
            DR1.Close()
        Catch ex As Exception
            ' Any exception, including a failed connection or a missing column, sets slots 1 to 19
            ' to -1. Callers can tell a failure from an empty price list this way.
            For CountX = 1 To 19
                retArray(CountX) = -1
            Next CountX
        Finally
            ' The connection is closed on every path, including the early-success path and the
            ' exception path.
            sqlConn.Close()
        End Try
        Return retArray
    End Function
    ''' <summary>
    ''' Returns the delivery window for one delivery week through the two ByRef dates. The value is
    ''' trimmed before filtering, so " 12 " and "12" match the same row.
    ''' </summary>
    Public Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As Date, ByRef lfzbis As Date)
        Dim DV As New DataView(TABLieferTermine)
        Dim ret As String = ""
        DV.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"
        ' Only the first matching row is used. If no row matches, Rows(0) throws and the ByRef
        ' dates stay unchanged.
        lfzab = Convert.ToDateTime(DV.ToTable.Rows(0).Item("LfzAb"))
        lfzbis = Convert.ToDateTime(DV.ToTable.Rows(0).Item("LfzBis"))
    End Sub
    ''' <summary>
    ''' Uses the same filter as GetTabLiefertermine but returns the season name. ToString turns a
    ''' null Saisonname into empty text, while a missing week throws.
    ''' </summary>
    Public Function GetTabLieferSaison(ByVal lieferkw As String) As String
        Dim DV As New DataView(TABLieferTermine)
        Dim ret As String = ""
        DV.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"
        ret = DV.ToTable.Rows(0).Item("Saisonname").ToString
        Return ret
    End Function
End Class
