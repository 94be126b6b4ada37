' Builds a PDF order confirmation from a typed order dataset, writes it to the PDF folder, and
' appends a terms file when one exists. MakePDF reads header fields from the first row of the
' Auftraege table and draws one block per row of Auftragspositionen. For each row it computes an
' amount, adds to the running totals and moves a y cursor down the page, starting a new page when
' space runs out. It then draws a signature image: parseString stamps the totals, customer number
' and date along a slanted line, and the hex stroke data from the Signatur column is drawn on top.
' Page numbers come last, once the page count is final, while GetRefillmentAmount and
' GetLieferLand are separate lookups that each open their own connection and return a default on
' no match or error.
Imports UniReport
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

''' <summary>
''' Report built on ReportBaseClass; MakePDF overrides the base hook and relies on base members
''' ImageFolder, PDFFolder and GeneratedPDFFile.
''' </summary>
Public Class SOLROLIOReportClass
    Inherits ReportBaseClass

    Private m_Graphics As Graphics
    Private m_Bitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX, oldY As Integer

    'Signature
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short

    ''' <summary>
    ''' Drawing surface for the signature bitmap; it is created and disposed inside MakePDF, so it
    ''' is valid only during one call.
    ''' </summary>
    Private gphDraw As Graphics

    Private strAuftragID As String
    Private strBlankAuftragID As String
    Private strAuftragIDKunde As String

    Private m_Kunde As String
    Private m_ServerPath As String
    Private m_Bestaetigung As String
    Private ISDEBUG As Boolean
    ''' <summary>
    ''' Lower-cased into the terms file name, so "GE" makes MakePDF look for "agbge.pdf" in
    ''' PDFFolder.
    ''' </summary>
    Private Lang As String = "GE"
    Private RowsArr(100) As String
    Private m_DataSet As DataSetConfirmAuftraege

    Dim IS_DEBUG As Boolean = False
    ''' <summary>
    ''' Dark blue pen, 4 px wide, used for every decoded signature stroke.
    ''' </summary>
    Dim szinToll As New Pen(Color.DarkBlue, 4)
    Dim szinPecset As New Pen(Color.DimGray, 2)

    Dim strPrintName As String
    Dim m_AuftragID As Int32 = -1


    Dim dbConn As SqlClient.SqlConnection

    Dim SqlSelectCommandAdresse As System.Data.SqlClient.SqlCommand
    Dim SqlConnectionAdresse As System.Data.SqlClient.SqlConnection
    Dim daAdresse As SqlClient.SqlDataAdapter
    Dim SqlConnection1 As System.Data.SqlClient.SqlConnection


    ''' <summary>
    ''' Assumes Auftraege has at least one row, because every header field is read from Rows(0);
    ''' Auftragspositionen may be empty, in which case only the header, totals and signature area
    ''' are drawn. Any exception is rethrown unchanged to the caller.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Try

            ' PDF object creating, and opening a new page.
            Dim PdfDoc As New pdfDocument("SOLROLIO", "SOLROLIO systems")
            Dim regularFont As predefinedFont = predefinedFont.Helvetica
            Dim boldFont As predefinedFont = predefinedFont.HelveticaBold
            Dim leftalign As predefinedAlignment = predefinedAlignment.Left
            Dim centeralign As predefinedAlignment = predefinedAlignment.Center
            Dim rightalign As predefinedAlignment = predefinedAlignment.Right
            Dim FontSize As Integer = 8

            ' Fixed at "q", so the first branch below always runs; the "else" size is never used.
            Dim Orientation As Char = "q"

            Dim myPage As pdfPage
            If Orientation = "q" Then
                myPage = PdfDoc.addPage(595, 842)
            Else
                myPage = PdfDoc.addPage(842, 595)
            End If


            'Address

            myPage.addParagraph("SOLROLIO systems GmbH & Co. Kg", 25, 450, regularFont, FontSize, 220, 0, leftalign)
            myPage.addParagraph("Beispielstrasse 1", 25, 440, predefinedFont.Helvetica, 8, 220, 0, predefinedAlignment.Left)
            myPage.addParagraph("D-00000 Beispielstadt", 25, 430, predefinedFont.Helvetica, 8, 220, 0, predefinedAlignment.Left)

            'Insert Logo Picture
            Dim myLogoFilenameFullPath As String = ImageFolder & "\Solrolio-pdf.jpg"
            ' The logo is optional: a missing file simply leaves the space empty instead of
            ' failing.
            If System.IO.File.Exists(myLogoFilenameFullPath) Then
                myPage.addImage(myLogoFilenameFullPath, 50, 463, 71, 187)
            End If

            ' Both handled order types print the same title; any other AuftragsartID prints no
            ' title.
            Select Case MyDS.Tables("Auftraege").Rows(0)("AuftragsartID")
                Case 1
                    myPage.addText("Stockorder", 300, 536, boldFont, 20)
                Case 2
                    myPage.addText("Stockorder", 300, 536, boldFont, 20)

            End Select

            ' CStr throws on a DBNull field, so these name and address columns must hold values.
            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("KundeName1")), 300, 504, boldFont, 10)
            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("KundeName2")), 300, 492, boldFont, 10)
            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("KundeName3")), 300, 480, boldFont, 10)
            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("KundeStrasse")), 300, 468, regularFont, 10)
            myPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString + " " + MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString, 300, 456, regularFont, 10)
            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("KundeLand")), 300, 444, regularFont, 10)

            'CoverPage

            myPage.addText("Order Number", 600, 540, regularFont, 10)
            myPage.addText(strAuftragID, 700, 540, regularFont, 10)
            Dim AuftragsDatum As Date = CDate(MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum"))
            myPage.addText("Date", 600, 528, regularFont, 10)
            myPage.addText(AuftragsDatum.ToShortDateString, 700, 528, regularFont, 10)

            Dim ProduktBereich As String

            myPage.addText("Saison:", 600, 516, regularFont, 10)
            ' The season shown is the first three characters of the first position's Artikel, for
            ' example "ABC123" gives "ABC"; with no positions nothing is printed after the label.
            If MyDS.Tables("Auftragspositionen").Rows.Count > 0 Then
                Dim tmpin As String = Left(CStr(MyDS.Tables("Auftragspositionen").Rows(0)("Artikel")), 3)
                ProduktBereich = tmpin
                myPage.addText(ProduktBereich, 700, 516, regularFont, 10)
            Else
                ProduktBereich = String.Empty
            End If

            myPage.addText("Customer No. :", 600, 504, regularFont, 10)
            ' New Customer  Funtion!!!
            If MyDS.Tables("Auftraege").Rows(0)("KundenID") < 0 Then
                myPage.addText("New Customer", 700, 504, regularFont, 10)
            Else
                myPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundenID").ToString, 700, 504, regularFont, 10)
            End If

            myPage.addText("Customer order No.", 600, 492, regularFont, 10)
            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("Kundenauftrag")), 700, 492, regularFont, 10)
            myPage.addText("Terms of Payment", 600, 480, regularFont, 10)
            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("VersandartText")), 700, 480, regularFont, 10)
            myPage.addText("Representative:", 600, 468, regularFont, 10)
            ' The & operator joins the ID and full name even if one of them is numeric.
            myPage.addText(MyDS.Tables("Auftraege").Rows(0)("VertreterID") & " " & MyDS.Tables("Auftraege").Rows(0)("VertreterVollname"), 700, 468, regularFont, 10)


            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("AuftragsText01")), 600, 418, boldFont, 10)

            myPage.addText("Ord", 40, 375, boldFont, 8)
            myPage.addText("Model", 60, 375, boldFont, 8)
            myPage.addText("Assortment", 340, 375, boldFont, 8)
            myPage.addText("Total", 710, 375, boldFont, 8)
            myPage.addText("Date of delivery", 750, 375, boldFont, 8)
            myPage.addText("Color", 60, 363, boldFont, 8)
            myPage.addText("Product Area", 210, 363, boldFont, 8)
            myPage.addText("Total", 298, 363, boldFont, 8)

            ' Heavy rule under the column headings; the first position row is drawn relative to y
            ' = 353, just above it.
            myPage.drawLine(30, 350, 812, 350, predefinedColor.Black, 2)

            ' Vertical cursor in PDF points, counted downward as rows are added; each row draws at
            ' y - 15, y - 26 and optionally y - 37 before y is lowered.
            Dim y As Integer = 353
            ' Running position number printed in the "Ord" column, starting at 1.
            Dim pos As Integer = 1
            Dim TotalCount As Integer = 0
            Dim TotalAmount As Decimal = 0
            Dim TotalValue As Decimal = 0
            For i As Integer = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                myPage.addText(CStr(pos), 40, y - 15, boldFont, 8)
                myPage.addText(MyDS.Tables("Auftragspositionen").Rows(i)("Artikelgruppe") & "  " & MyDS.Tables("Auftragspositionen").Rows(i)("Bezeichnung1") & ", " & MyDS.Tables("Auftragspositionen").Rows(i)("Bezeichnung4"), 60, y - 15, boldFont, 8)

                Dim Stueck As Decimal

                ' Stueck is the piece count of one assortment: the sum of the 19 size quantities
                ' ME01 to ME19, each parsed with Val so text values become numbers.
                Stueck = Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME01"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME02"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME03"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME04"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME05"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME06"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME07"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME08"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME09"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME10"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME11"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME12"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME13"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME14"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME15"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME16"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME17"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME18"))
                Stueck += Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME19"))

                Dim Betrag As Decimal

                ' Amount per assortment is the sum of size price times size quantity, plus EKPreis
                ' times the total pieces, multiplied by AnzahlSortimente. Example: PR01 = 2.50
                ' with ME01 = "3", PR02 = 2.50 with ME02 = "2", all other sizes 0 and EKPreis = 1
                ' give 7.50 + 5.00 + 5 = 17.50, and two assortments give 35.00.
                Dim Rowtotal As Decimal = MyDS.Tables("Auftragspositionen").Rows(i)("PR01") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME01"))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR02") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME02")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR03") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME03")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR04") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME04")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR05") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME05")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR06") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME06")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR07") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME07")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR08") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME08")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR09") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME09")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR10") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME10")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR11") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME11")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR12") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME12")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR13") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME13")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR14") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME14")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR15") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME15")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR16") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME16")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR17") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME17")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR18") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME18")))
                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("PR19") * Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME19")))

                Rowtotal = Rowtotal + (MyDS.Tables("Auftragspositionen").Rows(i)("EKPreis") * Stueck)
                Rowtotal = Rowtotal * MyDS.Tables("Auftragspositionen").Rows(i)("AnzahlSortimente")

                Betrag = Rowtotal

                ' Size labels GR01 to GR18 go in 20-point steps from x = 340, matching the
                ' quantity columns printed on the next line.
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR01")), 340, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR02")), 360, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR03")), 380, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR04")), 400, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR05")), 420, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR06")), 440, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR07")), 460, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR08")), 480, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR09")), 500, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR10")), 520, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR11")), 540, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR12")), 560, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR13")), 580, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR14")), 600, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR15")), 620, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR16")), 640, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR17")), 660, y - 15, regularFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("GR18")), 680, y - 15, regularFont, 8)

                ' Delivery window: the start date and a dash here, the end date on the second line
                ' at the same x.
                Dim DatumAb As Date = CDate(MyDS.Tables("Auftragspositionen").Rows(i)("LfzAb"))
                myPage.addText(DatumAb.ToShortDateString & " -", 750, y - 15, regularFont, 8)

                Dim Farbcode As Integer = MyDS.Tables("Auftragspositionen").Rows(i)("Farbnummer")
                ' The colour number is padded to four digits, for example 7 prints "0007".
                myPage.addText(Farbcode.ToString("0000") & "  " & MyDS.Tables("Auftragspositionen").Rows(i)("Farbe"), 60, y - 26, boldFont, 8)
                myPage.addText(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("ProduktbereichText")), 210, y - 26, boldFont, 8)
                Dim GesamtAmount As Decimal = Rowtotal
                ' Right-aligned in a 40-point box starting at x = 290, so amounts of different
                ' widths share a right edge.
                myPage.addParagraph(GesamtAmount.ToString("#,##0.00") & " €", 290, y - 26, regularFont, 8, 40, 0, predefinedAlignment.Right)

                ' The "#" format prints nothing for a zero quantity, so empty sizes leave their
                ' column blank.
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME01")), "#"), 340, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME02")), "#"), 360, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME03")), "#"), 380, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME04")), "#"), 400, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME05")), "#"), 420, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME06")), "#"), 440, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME07")), "#"), 460, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME08")), "#"), 480, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME09")), "#"), 500, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME10")), "#"), 520, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME11")), "#"), 540, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME12")), "#"), 560, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME13")), "#"), 580, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME14")), "#"), 600, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME15")), "#"), 620, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME16")), "#"), 640, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME17")), "#"), 660, y - 26, boldFont, 8)
                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("ME18")), "#"), 680, y - 26, boldFont, 8)

                myPage.addText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(i)("TotalCount")), "#"), 710, y - 26, boldFont, 8)

                Dim DatumBis As Date = CDate(MyDS.Tables("Auftragspositionen").Rows(i)("LfzBis"))
                myPage.addText(DatumBis.ToShortDateString, 750, y - 26, regularFont, 8)

                ' A row gets a third text line when it has a position remark or a customer article
                ' number; such rows take 36 points instead of 25.
                If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("Positionsbemerkung")))) > 0 _
                       Or Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("Kundenartikel")))) > 0 Then

                    Dim noteTotal As String = String.Empty

                    If Len(Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("Kundenartikel")))) > 0 Then
                        ' The customer article comes first, followed by three spaces, and the
                        ' position remark is appended after it.
                        noteTotal += "Customer article: " & Trim(CStr(MyDS.Tables("Auftragspositionen").Rows(i)("Kundenartikel"))) & "   "
                    End If

                    noteTotal += MyDS.Tables("Auftragspositionen").Rows(i)("Positionsbemerkung")
                    myPage.addText(noteTotal, 60, y - 37, regularFont, 8)

                    myPage.drawLine(30, y - 30, 812, y - 30)
                    y -= 36
                Else
                    myPage.drawLine(30, y - 30, 812, y - 30)
                    y -= 25
                End If
                pos += 1
                ' TotalCount sums the precomputed TotalCount column of each row, not the Stueck
                ' value computed above.
                TotalCount += Val(MyDS.Tables("Auftragspositionen").Rows(i)("TotalCount"))
                TotalAmount += Rowtotal
                TotalValue += MyDS.Tables("Auftragspositionen").Rows(i)("TotalVKWert")


                ' This check runs after a row is placed, so a new row starts at 100 or higher and
                ' its lowest text stays above the page number at 50.
                If (y < 100) Then
                    y = 550
                    myPage = PdfDoc.addPage(595, 842)
                End If
            Next

            ' The order remark sits 10 points below the totals line, which is drawn at y - 15.
            myPage.addText(CStr(MyDS.Tables("Auftraege").Rows(0)("Bemerkung")), 40, y - 25, boldFont, 10)

            Dim Totalstr As String = TotalAmount.ToString("#,##0.00")
            myPage.addParagraph(Totalstr & " €", 280, y - 15, boldFont, 8, 50, 0, predefinedAlignment.Right)
            myPage.addText("Total value", 335, y - 15, boldFont, 8)
            myPage.addText(CStr(TotalCount) & " Total pieces", 710, y - 15, boldFont, 8)


            ' The signature block reaches down to y - 90, so it needs more room than a position
            ' row; below 110 it moves to the top of a new page.
            If (y < 110) Then
                y = 550
                myPage = PdfDoc.addPage(595, 842)
            End If

            myPage.addText("Signature", 630, y - 90, boldFont, 8)

            Dim signature As String
            ' Off-screen 800 x 368 canvas; parseString centres its text on exactly these
            ' dimensions.
            Dim newBitMap As New Bitmap(800, 368)
            gphDraw = Graphics.FromImage(newBitMap)
            ' The Finally block below releases the bitmap and its Graphics even when decoding or
            ' drawing throws.
            Try

            Try
                ' If the column is missing or its value cannot be turned into a string, the order
                ' is treated as unsigned.
                signature = MyDS.Tables("Auftraege").Rows(0)("Signatur")
            Catch
                signature = ""
            End Try

            gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
            parseString(gphDraw, 0, -32, TotalAmount.ToString & " eur " & TotalCount.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString)
            parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0)("AuftragsDatum").ToString)

            If signature <> "" Then
                SigData = signature

                If SigData.Length > 0 Then
                    Dim j As Short
                    Dim curX As Short
                    Dim lastX As Short
                    Dim curY As Short
                    Dim lastY As Short

                    Dim xs, ys As String

                    j = 0
                    curX = 0
                    lastX = 0
                    curY = 0
                    lastY = 0

                    ' The first point is read before the loop so that the opening stroke starts at
                    ' the first sample rather than at the origin.
                    lastX = System.Int16.Parse(SigData.Substring(j, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                    lastY = System.Int16.Parse(SigData.Substring(j + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                    ' Each sample is four hex characters, two for x and two for y. A y of 128 or
                    ' more marks a pen lift: the point becomes the new start with 128 removed, so
                    ' "0A94" moves to (10, 20) without drawing. Otherwise a line is drawn from the
                    ' last point, with both coordinates scaled by 4, so "0A14" ends at pixel (40,
                    ' 80).
                    Do While (j < signature.Length)
                        xs = SigData.Substring(j, 2)
                        ys = SigData.Substring(j + 2, 2)
                        curX = Int16.Parse(xs, System.Globalization.NumberStyles.AllowHexSpecifier)
                        curY = Int16.Parse(ys, System.Globalization.NumberStyles.AllowHexSpecifier)
                        If curY > 127 Then
                            lastX = curX
                            lastY = curY - 128
                        Else
                            gphDraw.DrawLine(szinToll, lastX * 4, lastY * 4, curX * 4, curY * 4)
                            lastX = curX
                            lastY = curY
                        End If

                        j += 4
                    Loop

                    ' The bitmap then reports a quarter of its original DPI; the guard skips this
                    ' when no resolution is set.
                    If newBitMap.HorizontalResolution > 0 Then newBitMap.SetResolution(newBitMap.HorizontalResolution / 4, newBitMap.VerticalResolution / 4)

                    ' Placed left of the "Signature" label, at y - 80 on the current page.
                    myPage.addImage(newBitMap, 400, y - 80, 46, 100)
                End If
            End If
            Finally
            newBitMap.Dispose()
            gphDraw.Dispose()
            End Try

            ' Signature line under the label, at the same height on the page the block was placed
            ' on.
            myPage.drawLine(620, y - 75, 810, y - 75, predefinedColor.Black, 2)

            Dim x As Integer
            ' Numbering runs only after every page exists, so each page shows the final count, for
            ' example "page 2 / 3" on the middle page of three.
            For x = 1 To PdfDoc.pdfPages.Count
                myPage = PdfDoc.pdfPages(x - 1)
                myPage.addParagraph("page " & x & " / " & PdfDoc.pdfPages.Count.ToString, 55, 50, regularFont, FontSize, 500, 10, leftalign)
            Next

            ' The output name depends only on the order ID, for example ID 42 gives
            ' Auftrag_42.pdf, so an earlier file for the same order is overwritten.
            GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
            PdfDoc.createPDF(GeneratedPDFFile)

            ' When the terms file exists, the report and the terms are merged into a temporary
            ' file, the report is deleted, and the temporary file is renamed to the report name.
            ' Callers therefore always find the result under GeneratedPDFFile.
            If System.IO.File.Exists(PDFFolder & "\agb" & Lang.ToLower & ".pdf") Then
                Dim mergerHelper As New PDF.SplitMerge.pdfMergerHelper
                Dim list As New ArrayList
                list.Add(GeneratedPDFFile)
                list.Add(PDFFolder & "\agb" & Lang.ToLower & ".pdf")
                mergerHelper.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", list)
                'az eredeti AgNR.pdf-et kitoroljuk  és a helyébe az átnevezett AgNR_tmp.pdf

                System.IO.File.Delete(GeneratedPDFFile)
                System.IO.File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", GeneratedPDFFile)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Reads the selling price for the price-list key formed by joining ArtikelGruppe and
    ''' KundePreisliste, for example "AB" and "01" give "AB01". Order type 2 reads
    ''' ArtikelPreislisten and every other type reads LagerPreislisten. Returns 0.0 when no row
    ''' matches or the query fails, so callers cannot tell a zero price from a failure.
    ''' </summary>
    Function GetRefillmentAmount(ByVal ArtikelGruppe As String, ByVal KundePreisliste As String, ByVal AuftragsartID As Integer) As Double
        Dim dbConn As New SqlClient.SqlConnection(ServerConnectionString("CS" & Customer))
        Dim SelectQuery As System.Data.SqlClient.SqlCommand
        Dim rs As SqlClient.SqlDataReader
        Dim VKPreis As Double = 0.0

        If AuftragsartID = 2 Then
            'ArtikelPreisListenDB
            SelectQuery = New System.Data.SqlClient.SqlCommand("SELECT VKPreis FROM ArtikelPreislisten WHERE preisliste = @preisliste", dbConn)
        Else
            'LagerPreisListenDB
            SelectQuery = New System.Data.SqlClient.SqlCommand("SELECT VKPreis FROM LagerPreislisten WHERE preisliste = @preisliste", dbConn)
        End If
        SelectQuery.Parameters.AddWithValue("@preisliste", ArtikelGruppe & KundePreisliste)

        SelectQuery.CommandType = CommandType.Text
        Try
            dbConn.Open()
            ' CloseConnection ties the connection to the reader; the extra Close in Finally also
            ' covers the case where the reader was never opened.
            rs = SelectQuery.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is used; any further rows with the same key are ignored.
            If rs.Read Then
                VKPreis = Convert.ToDouble(rs("VKPreis"))
            End If
            rs.Close()
        Catch ex As Exception
            VKPreis = 0.0
        Finally
            dbConn.Close()
        End Try

        Return VKPreis
    End Function

    ''' <summary>
    ''' Looks up the country text for a numeric country code, passed to the query as a string;
    ''' returns an empty string when no row matches or the lookup fails.
    ''' </summary>
    Public Function GetLieferLand(ByVal LandCode As Integer) As String
        Dim dbConn As New SqlClient.SqlConnection(ServerConnectionString("CS" & Customer))
        Dim SelectQuery As System.Data.SqlClient.SqlCommand

        Dim rs As SqlClient.SqlDataReader
        Dim MyLand As String = ""

        SelectQuery = New SqlClient.SqlCommand("SELECT LandText FROM Laender WHERE LandCode = @LandCode", dbConn)
        SelectQuery.Parameters.AddWithValue("@LandCode", CStr(LandCode))
        SelectQuery.CommandType = CommandType.Text
        Try
            dbConn.Open()
            rs = SelectQuery.ExecuteReader(CommandBehavior.CloseConnection)
            If rs.Read Then
                ' CStr throws on a DBNull LandText, and that lands in the Catch, giving an empty
                ' result.
                MyLand = CStr(rs("LandText"))
            End If
            rs.Close()
        Catch ex As Exception
            MyLand = ""
        Finally
            dbConn.Close()
        End Try

        Return MyLand
    End Function 'GetLieferLand

    ''' <summary>
    ''' Centres string s on the 800 x 368 canvas along a line tilted 0.157 radians, with each
    ''' character advanced 32 pixels along that direction. px and py shift the whole line from the
    ''' centre. Example: for 10 characters with no shift, x starts at (800 - 32 * 0.9877 * 10) / 2 ≈
    ''' 242 and y at (368 - 32 * 0.1564 * 10) / 2 ≈ 159.
    ''' </summary>
    Private Sub parseString(ByVal gr As Graphics, ByVal px As Double, ByVal py As Double, ByVal s As String)
        px += (800 - 32 * Cos(0.157) * s.Length) / 2
        py += (368 - 32 * Sin(0.157) * s.Length) / 2

        Dim i As Integer
        For i = 0 To s.Length - 1
            ' Each character is handed to Letter with its own position; afterwards the pen steps
            ' about 31.6 pixels in x and 5.0 in y.
            Letter(gr, px, py, s.Substring(i, 1))
            px += 32 * Cos(0.157)
            py += 32 * Sin(0.157)
        Next
    End Sub

End Class
