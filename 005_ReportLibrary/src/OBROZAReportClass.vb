' Builds an order confirmation PDF from a DataSetConfirmAuftraege. MakePDF reads the single header
' row of the "Auftraege" table and every row of "Auftragspositionen", lays them out with
' UniReport.PDF on A4-sized pages, and stores the output path in GeneratedPDFFile. Positions are
' stacked downward by a running RowCounter, and a new page starts whenever that counter falls
' below a threshold, so the local FirstPage variable always points at the page currently being
' written. After the totals, a customer signature held as hex text in the Signatur column is
' redrawn into a bitmap and placed on the last page, and a final pass over all pages adds the
' footer and page numbers. GetVKPrices reads one row of 19 sales prices from one of two price list
' tables, and the two GetTab methods look up delivery dates and season by delivery week in
' TABLieferTermine, which a caller must fill first.
Imports System.Drawing
Imports UniReport.PDF.Enumerators
''' <summary>
''' Specialises ReportBaseClass for one report layout: MakePDF is the overridden entry point, and
''' the three public members are lookup helpers that a caller can use beside it.
''' </summary>
Public Class OBROZAReportClass
    Inherits ReportBaseClass

    ''' <summary>
    ''' Delivery-week table read by GetTabLiefertermine and GetTabLieferSaison. Its rows need the
    ''' LieferKW, LfzAb, LfzBis and Saisonname columns, and it must be assigned before either method
    ''' runs, because both wrap it in a DataView.
    ''' </summary>
    Public TABLieferTermine As DataTable

    ''Signa-Declarations
    '--------------------
    Dim gphDraw As Graphics
    Dim m_Graphics As Graphics
    Dim m_Bitmap As Bitmap

    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer
    ''' <summary>
    ''' Holds the raw hex signature text while MakePDF decodes it, and is overwritten on each call
    ''' that finds a signature.
    ''' </summary>
    Dim SigData As String
    Dim SigMoves As Short
    ''' <summary>
    ''' Visual Basic array bounds are inclusive, so SigArrayX and SigArrayY each hold 501 elements,
    ''' indexes 0 to 500.
    ''' </summary>
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short

    Dim strAuftragID As String
    Dim m_Kunde As String
    Dim m_Bestaetigung As String

    ''' <summary>
    ''' Dark blue pen, 4 units wide, that draws every signature stroke in MakePDF.
    ''' </summary>
    Dim szinToll As Pen = New Pen(Color.DarkBlue, 4)
    Dim szinPecset As Pen = New Pen(Color.DimGray, 2)

    Dim CurrentBestaetigung As String = ""
    Dim TheImageName As String = ""
    Dim AuftragsEinheit As String = "pcs"
    ''' <summary>
    ''' Set by MakePDF to the order number as plain text just before it is printed in the heading.
    ''' </summary>
    Dim strBlankAuftragID As String

    Dim strAuftragIDKunde As String
    Dim m_ServerPath As String
    Dim m_ConfirmDS As DataSetConfirmAuftraege

    ''' <summary>
    ''' An upper bound of 1000 gives 1001 slots, indexes 0 to 1000.
    ''' </summary>
    Dim LangArr(1000) As String
    Dim Lang As String = "GE"
    Dim ISDEBUG As Boolean = False

    ''' <summary>
    ''' Produces the PDF for one order. MyDS must hold at least one row in Auftraege, because row 0
    ''' is read without a check, and AuftragsID feeds only the heading and the file name, not the
    ''' row lookup. The steps run in a fixed order: header, positions with page breaks, totals,
    ''' signature, and finally footers on all pages, because the footer loop needs the final page
    ''' count.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        ''PDF Declarations
        Dim thepdf As New UniReport.PDF.pdfDocument("OBROZA", "SOLROLIO systems")

        ''declare and assign page attribes
        Dim PageWith, PageHeight As Integer
        ' Sizes are PDF points, and 595 by 842 is A4 portrait; addPage below receives the height
        ' first, then the width.
        PageHeight = 842
        PageWith = 595
        ''assign positions
        Dim myIconX As Integer = 50
        Dim myDescX As Integer = 100
        Dim myMasseX As Integer = 250
        Dim myLagerX As Integer = 350
        Dim myMengenX As Integer = 380
        Dim mySpalte7 As Integer = 430
        Dim myPreisX As Integer = 470
        Dim myWertX As Integer = 510
        Dim myTextX As Integer = 70
        Dim myROWX As Integer = 570

        ''define font properties
        Dim mysmallerFont, myFont As predefinedFont
        ' Times_Bold is used for headings and highlighted lines, and Times_Roman for ordinary
        ' text.
        myFont = predefinedFont.Times_Bold
        mysmallerFont = predefinedFont.Times_Roman
        '' define alignment properties and color properties
        Dim myLeftAlign, myRightAlign, myCenterAlign As predefinedAlignment
        myLeftAlign = predefinedAlignment.Left
        myRightAlign = predefinedAlignment.Right
        myCenterAlign = predefinedAlignment.Center

        ' myFieldcolor (dark gray) is used for grid values and prices, and myAlarmcolor (blue) for
        ' remarks, totals and the footer.
        Dim mybordercolor, myFieldcolor, mytextcolor, myAlarmcolor As predefinedColor
        mybordercolor = predefinedColor.Black
        myFieldcolor = predefinedColor.DrkGray
        myAlarmcolor = predefinedColor.Blue
        mytextcolor = predefinedColor.LightGray

        Dim LineStyle As predefinedLineStyle
        LineStyle = predefinedLineStyle.Below

        ' FirstPage is the page currently being written, not necessarily page one, because later
        ' page breaks reassign it.
        Dim FirstPage As UniReport.PDF.pdfPage = thepdf.addPage(PageHeight, PageWith)

        Dim Logo As String = ""
        ' ProduktbereichText is compared exactly, so case matters: OBROZA or Zenrilix select
        ' OBROZA.jpg, MELVENEX or Melvenex select MELVENEX.jpg, and any other spelling leaves Logo
        ' empty until the fallback below.
        If MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText").Equals("OBROZA") OrElse MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText").Equals("Zenrilix") Then
            Logo = ImageFolder & "\OBROZA.jpg"
        End If
        If MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText").Equals("MELVENEX") OrElse MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText").Equals("Melvenex") Then
            Logo = ImageFolder & "\MELVENEX.jpg"
        End If
        ' A missing MELVENEX file, or no match at all, falls back to the OBROZA logo. If that
        ' file is missing too, the page has no logo.
        If Not System.IO.File.Exists(Logo) Then Logo = ImageFolder & "\OBROZA.jpg"

        ' The logo sits at the top of the page. Every later y value is smaller, so content moves
        ' down the page as y decreases.
        If System.IO.File.Exists(Logo) Then FirstPage.addImage(Logo, 149, 730, 449, 822)

        Dim fontsize As Integer

        ''Email and Address on Header with lines 
        fontsize = 10
        Dim myx As Integer = 70
        Dim myy As Integer = 709
        ' Sender line above the address window, underlined from x 70 to 307 at y 706, three points
        ' under the text at 709.
        FirstPage.addText("ZENRILIX Wäsche GmbH  Musterstr. 1  12345 Musterstadt", myx, myy, mysmallerFont, fontsize)
        FirstPage.drawLine(70, 706, 307, 706)


        fontsize = 10
        myx = 70
        myy = 692

        ' Address block of six lines stepping down 12 points each, from y 692 for KundeName1 to y
        ' 632 for KundeLand.
        FirstPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1"), myx, myy, mysmallerFont, fontsize)
        myy = myy - 12
        FirstPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2"), myx, myy, mysmallerFont, fontsize)
        myy = myy - 12
        FirstPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3"), myx, myy, mysmallerFont, fontsize)
        myy = myy - 12
        FirstPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse"), myx, myy, mysmallerFont, fontsize)
        myy = myy - 12
        'Postleitzahl         
        FirstPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString + " " + MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, myx, myy, mysmallerFont, fontsize)
        myy = myy - 12
        FirstPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand"), myx, myy, mysmallerFont, fontsize)
        '' get the current Vertreter
        Dim tmpVertreter As DataRow = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")))

        'Auftrag - Datum - Kundennummer - Kundenauftrag  - Mail - Mobil - Telefon - Ansprechpartner
        fontsize = 14
        myx = 70
        myy = 585
        strBlankAuftragID = AuftragsID.ToString

        ' The order number heading uses the bold font at 14 points at y 585, below the address
        ' block and above the position table.
        FirstPage.addText("Auftrag Nr. " & strBlankAuftragID, myx, myy, myFont, fontsize)
        ''Audftrag DAtum
        fontsize = 10
        ' The right-hand column puts labels at x 380 and values at x 465, stepping 12 points down
        ' from y 709 per field.
        myx = 380
        myy = 709

        FirstPage.addText("Auftrag", myx, myy, myFont, fontsize)
        myx = 465
        Dim tmpText As String
        Dim tmpAuftragsartID As Integer = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID")
        ' AuftragsartID 4 to 7 prints Sofortauftrag and every other value prints Terminauftrag;
        ' the same 4-to-7 group selects the Lager price table in GetVKPrices.
        If tmpAuftragsartID = 4 Or tmpAuftragsartID = 5 Or tmpAuftragsartID = 6 Or tmpAuftragsartID = 7 Then tmpText = "Sofortauftrag" Else tmpText = "Terminauftrag"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)


        myy = myy - 12
        ' CDate throws if Auftragsdatum is null or not a date, which stops the whole report before
        ' any file is written.
        Dim TempAuftragsdatum As Date = CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))

        myx = 380
        FirstPage.addText("Datum", myx, myy, mysmallerFont, fontsize)
        myx = 465
        FirstPage.addText(GetGermanDate(TempAuftragsdatum), myx, myy, mysmallerFont, fontsize)
        ''Kundennummer
        myx = 380
        myy = myy - 12
        FirstPage.addText("Kundennummer", myx, myy, mysmallerFont, fontsize)
        myx = 465
        ''check if Kundennummer is -1(NewKunde), if <-1 then print it without sign
        If (MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1) Then
            ' -1 marks a new customer. Any smaller id is printed with its sign removed, so -1234
            ' shows as 1234, and zero or positive ids print unchanged.
            tmpText = "Neukunde"
        ElseIf (MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < -1) Then
            tmpText = (MyDS.Tables("Auftraege").Rows(0).Item("KundenID") * -1).ToString
        Else
            tmpText = MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString
        End If
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)

        myx = 380
        myy = myy - 12
        tmpText = "Kundenauftrag"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myx = 465
        ' ToString turns a null Kundenauftrag into empty text, so the label still prints with no
        ' value.
        tmpText = MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag").ToString
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)

        myx = 380
        myy = myy - 12
        tmpText = "Versandart"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myx = 465
        tmpText = MyDS.Tables("Auftraege").Rows(0).Item("VersandartText").ToString
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)

        myx = 380
        myy = myy - 12

        tmpText = "Vertreter"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myx = 465
        ' The Vertreter name comes from the order row itself, while the contact lines below come
        ' from the separate tmpVertreter row looked up by VertreterID.
        tmpText = MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname").ToString
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myx = 380
        myy = myy - 12

        tmpText = "Email"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myx = 465
        ' tmpVertreter needs Email, Mobil, Telefon and Telefax columns; ToString turns a null value into
        ' empty text.
        tmpText = tmpVertreter.Item("Email").ToString.Trim
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)

        myx = 380
        myy = myy - 12

        tmpText = "Mobil"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myx = 465
        tmpText = tmpVertreter.Item("Mobil").ToString.Trim
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)

        myx = 380
        myy = myy - 12

        tmpText = "Telefon"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myx = 465
        tmpText = tmpVertreter.Item("Telefon").ToString.Trim
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)


        myx = 380
        myy = myy - 12

        tmpText = "Telefax"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myx = 465
        tmpText = tmpVertreter.Item("Telefax").ToString.Trim
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)

        myx = 380
        ' An extra 6 points separate the contact block from the bold AuftragsText01 line. With
        ' fields starting at 709 and stepping 12, Telefax lands at 601 and this line at 583.
        myy = myy - 18

        tmpText = MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01").ToString
        FirstPage.addText(tmpText, myx, myy, myFont, fontsize)


        'Modell, Farbe, Bezeichnung, Liefertermin / Teile / Termin / Wert
        fontsize = 10
        ' Column heading row at y 555. Only the description heading and Teile are put on the page,
        ' with the heading rule drawn just below at 553.
        myy = 555
        myx = 70
        tmpText = "Modell, Farbe, Bezeichnung, Liefertermin"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myy = 555
        myx = 480
        tmpText = "Teile"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)
        myy = 565
        myx = 480
        tmpText = "Termin"
        myy = 555
        myx = 525
        tmpText = "Wert"
        myy = 565
        myx = 525

        ''Abschlusslinie
        FirstPage.drawLine(70, 553, 570, 553)

        ' RowCounter is the top y of the next position. It starts at 540, just under the heading
        ' rule, and moves down as each position is laid out.
        Dim RowCounter As Integer = 540
        ' j is the 1-based position number printed in the left margin.
        Dim j As Integer = 1
        ' Order totals collected over all positions and printed after the loop.
        Dim intTotalCount As Integer = 0
        Dim dblTotalEKWert As Decimal = 0
        Dim dblTotalVKWert As Decimal = 0

        Dim i As Integer
        For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            ''print first part of position
            myy = RowCounter
            myx = 50
            ' The position number is printed at x 50, left of the 70-point text margin used by
            ' everything else in the row.
            FirstPage.addText(j, myx, myy, mysmallerFont, fontsize)
            myx = 70
            ' Farbnummer is converted to Integer implicitly, so a non-numeric value throws here.
            Dim tmpFarbnr As Integer = MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbnummer")
            ''check Bezeichnung1 PRIMARY
            Dim tmpFarbbezeichnung As String = MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1")
            ' Prepending a space lets an empty Bezeichnung4 compare equal to a single space and be
            ' skipped. The separator ",   " is added only when text is already present, so the
            ' values A and B give "A,   B", while an empty Bezeichnung1 with B gives just "B".
            If (" " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung4")) <> " " Then
                If tmpFarbbezeichnung <> "" Then
                    tmpFarbbezeichnung = tmpFarbbezeichnung & ",   "
                End If
                tmpFarbbezeichnung = tmpFarbbezeichnung & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung4")
            End If

            ' LFZText is appended under the same rule, after Bezeichnung4.
            If (" " & MyDS.Tables("Auftragspositionen").Rows(i).Item("LFZText")) <> " " Then
                If tmpFarbbezeichnung <> "" Then
                    tmpFarbbezeichnung = tmpFarbbezeichnung & ",   "
                End If
                tmpFarbbezeichnung = tmpFarbbezeichnung & MyDS.Tables("Auftragspositionen").Rows(i).Item("LFZText")
            End If

            ' Description line: Artikelgruppe, then Farbnummer and Farbe, then the combined
            ' Bezeichnung text. For example, group 100, number 5 and colour X with text A give
            ' "100, 5 X, A".
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe").ToString + ", " + tmpFarbnr.ToString + " " + MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbe") + ", " + tmpFarbbezeichnung
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)

            myx = 460
            Dim LfzAb, LfzBis As Date
            ' Both delivery dates must convert to Date; CType throws when either is null.
            LfzAb = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb"), Date)
            LfzBis = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzBis"), Date)


            ' The delivery window prints at x 460 as two dates joined by " - ".
            tmpText = GetGermanDate(LfzAb) & " - " & GetGermanDate(LfzBis)
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize)

            ' Size grid: labels GR01 to GR13 sit 15 points below the row top in 7-point gray, 30
            ' points apart from x 70, so GR13 lands at x 430.
            myy = RowCounter - 15
            fontsize = 7
            ' FieldWidth is the running x of the current grid slot, and OneFieldWidth is the slot
            ' width, giving x 70, 100, 130 and so on.
            Dim FieldWidth As Double = 70
            Dim OneFieldWidth As Double = 30
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR01")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR02")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR03")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR04")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR05")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR06")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR07")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR08")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR09")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR10")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR11")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR12")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR13")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            ' Sizes GR14 to GR18 form a second grid row 35 points lower, again starting at x 70.
            myy = myy - 35
            FieldWidth = 70
            ''GR-Row2 - First Column posX
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR14")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR15")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR16")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR17")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = MyDS.Tables("Auftragspositionen").Rows(i).Item("GR18")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            myy = myy + 35
            fontsize = 10
            myy = RowCounter - 12
            myy = RowCounter - 20

            ''add number width 
            myx = 60
            ''check if GRName <> "" if true then add linecounter
            myx = 290
            ' Quantities ME01 to ME13 go 23 points below the row top, directly under their size
            ' labels.
            myy = RowCounter - 23
            fontsize = 7
            FieldWidth = 70
            myx = CInt(FieldWidth)

            Dim tmpRow2Text As String
            ' tmpRow2Text joins the second-row quantities and size labels. Format with "#" turns a
            ' zero into empty text, so the result stays empty when ME14 to ME18 are all zero and
            ' GR14 to GR18 are blank.
            tmpRow2Text = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME14")), "#") + Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME15")), "#") + Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME16")), "#") + Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME17")), "#") + Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME18")), "#")
            tmpRow2Text = tmpRow2Text & (MyDS.Tables("Auftragspositionen").Rows(i).Item("GR14") & MyDS.Tables("Auftragspositionen").Rows(i).Item("GR15") & MyDS.Tables("Auftragspositionen").Rows(i).Item("GR16") & MyDS.Tables("Auftragspositionen").Rows(i).Item("GR17") & MyDS.Tables("Auftragspositionen").Rows(i).Item("GR18"))
            tmpRow2Text = tmpRow2Text.Trim()
            If tmpRow2Text.Length > 0 Then
                FirstPage.drawLine(70, RowCounter - 38, 400, RowCounter - 38)
            End If

            ' Format(Val(...), "#") prints a whole number without grouping and prints nothing for
            ' zero, which keeps unused sizes blank in the grid.
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME01")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME02")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME03")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME04")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME05")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME06")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME07")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME08")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME09")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME10")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME11")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME12")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME13")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            ' Second-row quantities ME14 to ME18 drop 35 points, like their labels.
            myy = myy - 35
            FieldWidth = 70
            ''row2 - First Column posX
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME14")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME15")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME16")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME17")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME18")), "#")
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            myy = myy + 35
            fontsize = 10

            ' Prices PR01 to PR19 are read per size, and CType to Decimal throws on a null price.
            Dim dblVKPreis01 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR01"), Decimal)
            Dim dblVKPreis02 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR02"), Decimal)
            Dim dblVKPreis03 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR03"), Decimal)
            Dim dblVKPreis04 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR04"), Decimal)
            Dim dblVKPreis05 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR05"), Decimal)
            Dim dblVKPreis06 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR06"), Decimal)
            Dim dblVKPreis07 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR07"), Decimal)
            Dim dblVKPreis08 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR08"), Decimal)
            Dim dblVKPreis09 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR09"), Decimal)
            Dim dblVKPreis10 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR10"), Decimal)
            Dim dblVKPreis11 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR11"), Decimal)
            Dim dblVKPreis12 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR12"), Decimal)
            Dim dblVKPreis13 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR13"), Decimal)
            Dim dblVKPreis14 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR14"), Decimal)
            Dim dblVKPreis15 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR15"), Decimal)
            Dim dblVKPreis16 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR16"), Decimal)
            Dim dblVKPreis17 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR17"), Decimal)
            Dim dblVKPreis18 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR18"), Decimal)
            Dim dblVKPreis19 As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("PR19"), Decimal)

            ' Prices print 31 points below the row top, one grid slot per size, using "#,##0.00";
            ' 1234.5 becomes 1,234.50 under an English culture, and group and decimal signs follow
            ' the current culture.
            myy = RowCounter - 31

            fontsize = 7
            FieldWidth = 70
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME01") > 0) <> 0 Then FirstPage.addText(dblVKPreis01.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME02") > 0) <> 0 Then FirstPage.addText(dblVKPreis02.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME03") > 0) <> 0 Then FirstPage.addText(dblVKPreis03.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME04") > 0) <> 0 Then FirstPage.addText(dblVKPreis04.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME05") > 0) <> 0 Then FirstPage.addText(dblVKPreis05.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME06") > 0) <> 0 Then FirstPage.addText(dblVKPreis06.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME07") > 0) <> 0 Then FirstPage.addText(dblVKPreis07.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME08") > 0) <> 0 Then FirstPage.addText(dblVKPreis08.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME09") > 0) <> 0 Then FirstPage.addText(dblVKPreis09.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME10") > 0) <> 0 Then FirstPage.addText(dblVKPreis10.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME11") > 0) <> 0 Then FirstPage.addText(dblVKPreis11.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME12") > 0) <> 0 Then FirstPage.addText(dblVKPreis12.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME13") > 0) <> 0 Then FirstPage.addText(dblVKPreis13.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            ' Prices for sizes 14 to 18 follow the same 35-point drop as their quantities and
            ' labels.
            myy = myy - 35
            FieldWidth = 70
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME14") > 0) <> 0 Then FirstPage.addText(dblVKPreis14.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME15") > 0) <> 0 Then FirstPage.addText(dblVKPreis15.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME16") > 0) <> 0 Then FirstPage.addText(dblVKPreis16.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME17") > 0) <> 0 Then FirstPage.addText(dblVKPreis17.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME18") > 0) <> 0 Then FirstPage.addText(dblVKPreis18.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, myFieldcolor)

            myy = myy + 35
            fontsize = 10
            dblVKPreis01 = 0
            dblVKPreis02 = 0
            dblVKPreis03 = 0
            dblVKPreis04 = 0
            dblVKPreis05 = 0
            dblVKPreis06 = 0
            dblVKPreis07 = 0
            dblVKPreis08 = 0
            dblVKPreis09 = 0
            dblVKPreis10 = 0
            dblVKPreis11 = 0
            dblVKPreis12 = 0
            dblVKPreis13 = 0
            dblVKPreis14 = 0
            dblVKPreis15 = 0
            dblVKPreis16 = 0
            dblVKPreis17 = 0
            dblVKPreis18 = 0

            myy = RowCounter - 39
            fontsize = 7
            FieldWidth = 70
            myx = CInt(FieldWidth)

            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME01") > 0) And dblVKPreis01 > 0 Then FirstPage.addText(dblVKPreis01.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME02") > 0) And dblVKPreis02 > 0 Then FirstPage.addText(dblVKPreis02.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME03") > 0) And dblVKPreis03 > 0 Then FirstPage.addText(dblVKPreis03.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME04") > 0) And dblVKPreis04 > 0 Then FirstPage.addText(dblVKPreis04.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)
            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME05") > 0) And dblVKPreis05 > 0 Then FirstPage.addText(dblVKPreis05.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME06") > 0) And dblVKPreis06 > 0 Then FirstPage.addText(dblVKPreis06.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME07") > 0) And dblVKPreis07 > 0 Then FirstPage.addText(dblVKPreis07.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME08") > 0) And dblVKPreis08 > 0 Then FirstPage.addText(dblVKPreis08.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME09") > 0) And dblVKPreis09 > 0 Then FirstPage.addText(dblVKPreis09.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME10") > 0) And dblVKPreis10 > 0 Then FirstPage.addText(dblVKPreis10.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME11") > 0) And dblVKPreis11 > 0 Then FirstPage.addText(dblVKPreis11.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME12") > 0) And dblVKPreis12 > 0 Then FirstPage.addText(dblVKPreis12.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME13") > 0) And dblVKPreis13 > 0 Then FirstPage.addText(dblVKPreis13.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            myy = myy - 35
            FieldWidth = 70
            myx = CInt(FieldWidth)

            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME14") > 0) And dblVKPreis14 > 0 Then FirstPage.addText(dblVKPreis14.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME15") > 0) And dblVKPreis15 > 0 Then FirstPage.addText(dblVKPreis15.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME16") > 0) And dblVKPreis16 > 0 Then FirstPage.addText(dblVKPreis16.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME17") > 0) And dblVKPreis17 > 0 Then FirstPage.addText(dblVKPreis17.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            FieldWidth = FieldWidth + OneFieldWidth
            myx = CInt(FieldWidth)
            If Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("ME18") > 0) And dblVKPreis18 > 0 Then FirstPage.addText(dblVKPreis18.ToString("#,##0.00"), myx, myy, mysmallerFont, fontsize, predefinedColor.Blue)

            myy = myy + 35


            ''print second part of position
            fontsize = 10
            ''check if GRName <> "" if true then add linecounter

            RowCounter = RowCounter - 8

            ' Height bookkeeping: 8 points are taken first, then 35 more when the second grid row
            ' is in use.
            If tmpRow2Text.Length > 0 Then
                RowCounter = RowCounter - 35
            End If
            ''set myy
            myy = RowCounter - 22
            ''SETTING POSITION TOTAL MENGE
            myx = 480
            ' The position's TotalCount prints in the Teile column at x 480, 30 points below the
            ' adjusted row top, blank when zero.
            myy = myy - 8
            tmpText = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")), "#")

            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)


            ' Prices go back up 8 points to 22 below the adjusted row top.
            myy = myy + 8
            Dim VKPreis As Decimal = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("VKPreis"), Decimal)
            ' The unit price VKPreis is shown only when positive, followed by a euro sign.
            If VKPreis > 0 Then
                myx = 510

                tmpText = VKPreis.ToString("#,##0.00") & " €"
                FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)
            End If
            myx = 510
            Dim TotalEKWert As Decimal

            ' TotalEKWert is printed for every position and is also added to the order total
            ' below.
            TotalEKWert = CType(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert"), Decimal)
            tmpText = TotalEKWert.ToString("#,##0.00") & " €"
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myFieldcolor)

            ''print Bemerkung if DataRow(Bemerkung) <> ""
            myy = RowCounter - 22
            myx = 750
            Dim LineBreak As Boolean = False
            ' Remark line in blue, 41 points below the adjusted row top: an optional
            ' "Kundenartikel: ..." prefix followed by Positionsbemerkung. A remark makes the
            ' position 48 points tall here instead of 38.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then
                myy = RowCounter - 41
                myx = 70
                Dim tmpBemerkung As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then
                    tmpBemerkung = tmpBemerkung & "Kundenartikel: " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel")) & "   "
                End If
                tmpBemerkung = tmpBemerkung + MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung")
                tmpText = tmpBemerkung
                FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)
                RowCounter = RowCounter - 48
                LineBreak = True
            Else
                RowCounter = RowCounter - 38
            End If
            ' Worked heights: from RowCounter 540 with no second row and no remark, 540-8-38-12
            ' gives 482, the closing line is drawn at 480 and the next position starts at 468, 72
            ' points lower. With both a second row and a remark, the step is 117 points.
            RowCounter = RowCounter - 12
            ''print abschlusslinie

            myy = RowCounter
            myy = myy - 2
            ' A thin rule from x 70 to 570 closes each position.
            FirstPage.drawLine(70, myy, 570, myy)

            RowCounter = myy - 12


            j = j + 1
            ' Running totals: the piece count goes through Val, and the two values are added as
            ' stored in the row.
            intTotalCount = intTotalCount + Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
            dblTotalEKWert = dblTotalEKWert + MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
            dblTotalVKWert = dblTotalVKWert + MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalVKWert")

            ' Once RowCounter falls below 150, a new page is started with RowCounter at 800 and
            ' FirstPage switches to it. The check runs after the whole position is written, so a
            ' position is never split across pages.
            If (RowCounter < 150) Then

                RowCounter = 800
                FirstPage = thepdf.addPage(PageHeight, PageWith)
            End If

        Next


        'Totale Einträge
        fontsize = 10
        ' The order-level Bemerkung is printed 30 points below RowCounter, under the heavy totals
        ' rule at RowCounter-16.
        myy = RowCounter - 30
        myx = 70
        tmpText = MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung")
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)

        ' Totals row 3 points below RowCounter: the "Total:" label at x 70, the piece count at
        ' 480, and the EK sum with a euro sign at 500.
        myy = RowCounter - 3
        myx = 70
        tmpText = "Total:"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)
        myy = RowCounter - 3

        myx = 480
        tmpText = CStr(intTotalCount)
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)
        Dim tmpString As String = dblTotalEKWert.ToString("#,##0.00")

        myy = RowCounter - 3

        myx = 500
        tmpText = tmpString & " €"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)

        myy = RowCounter - 3

        ''print abschlusslinie
        myx = 335
        ' A heavier 2-point black rule closes the totals block.
        FirstPage.drawLine(70, RowCounter - 16, 570, RowCounter - 16, mybordercolor, 2)

        '' check if RowCounter reached limit -> start new page
        If (RowCounter < 230) Then
            RowCounter = 830
            FirstPage = thepdf.addPage(PageHeight, PageWith)
        End If


        myx = 400
        myy = RowCounter - 80
        tmpText = "Unterschrift des Kunden"
        FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)


        ''Signa-Code
        Dim myImage As New Bitmap(800, 368)
        ' The signature is drawn into an 800 by 368 pixel bitmap through gphDraw; the Finally
        ' block disposes both, however the drawing ends.
        gphDraw = System.Drawing.Graphics.FromImage(myImage)
        Try

        Dim tmpSignatur As String
        ' A missing Signatur column or a null value makes the string read throw; either case
        ' becomes an empty signature, so the report still builds with just the totals text on the
        ' bitmap.
        Try
            tmpSignatur = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch ex As Exception
            tmpSignatur = ""
        End Try

        ' A white fill gives the bitmap an opaque background before anything is drawn on it.
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        ''show Total - Preis - Einheiten
        parseString(gphDraw, 0, -32, dblTotalEKWert.ToString & " eur " & intTotalCount.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        ' parseString is called twice on the bitmap: first with the EK total, piece count and
        ' absolute KundenID at offset -32, then with the order date at offset 32.
        parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        ' Signature format: groups of four hex digits, two for x and two for y. A y byte above 127
        ' starts a new stroke at (x, y-128) without drawing; otherwise, a line is drawn from the
        ' previous point to (x, y). Coordinates are multiplied by 4, so the group 0A14 draws to
        ' pixel (40, 80).
        If tmpSignatur <> "" Then
            SigData = tmpSignatur
            If SigData.Length > 0 Then
                Dim SigPos As Short = 0
                Dim x As Short = 0
                Dim y As Short = 0
                Dim c As Short = 0
                Dim d As Short = 0
                ' The first group seeds the previous point. The loop then reads that same group
                ' again, so drawing starts from that point.
                y = Short.Parse(SigData.Substring(SigPos, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                d = Short.Parse(SigData.Substring(SigPos + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                ' Each pass consumes four characters. A length under four, or one that is not a
                ' multiple of four, makes Substring throw, and the exception passes out of MakePDF
                ' after the Finally block has run.
                While SigPos < tmpSignatur.Length
                    Dim xs As String = SigData.Substring(SigPos, 2)
                    Dim ys As String = SigData.Substring(SigPos + 2, 2)
                    x = Short.Parse(xs, System.Globalization.NumberStyles.AllowHexSpecifier)
                    c = Short.Parse(ys, System.Globalization.NumberStyles.AllowHexSpecifier)

                    If c > 127 Then
                        y = x
                        d = CShort(c - 128)
                    Else
                        gphDraw.DrawLine(szinToll, y * 4, d * 4, x * 4, c * 4)
                        y = x
                        d = c
                    End If

                    SigPos = CShort(SigPos + 4)
                End While

                ' Sets the bitmap resolution to a quarter of its current value, the same factor of
                ' 4 applied to the coordinates; the guard skips this when the resolution reads as
                ' zero.
                If myImage.HorizontalResolution > 0 Then myImage.SetResolution(myImage.HorizontalResolution / 4, myImage.VerticalResolution / 4)
                ' The image is placed at x 400, 70 points below RowCounter, on the signature line
                ' drawn at the same height after the Try.
                FirstPage.addImage(myImage, 400, RowCounter - 70, 46, 100)
            End If
        End If
        Finally
            'Set the data for cleanup
            myImage.Dispose()
            gphDraw.Dispose()
        End Try
        ' The signature line runs from x 400 to 570, with the "Unterschrift des Kunden" label 10
        ' points below it.
        FirstPage.drawLine(400, RowCounter - 70, 570, RowCounter - 70)

        Dim p As Integer

        ' Footer pass after all pages exist, because each page shows "Seite p von N" with the
        ' final count. pdfPages is zero-based, hence p - 1.
        For p = 1 To thepdf.pdfPages.Count


            ' FirstPage is reused as the loop variable, so after this loop it refers to the last
            ' page.
            FirstPage = thepdf.pdfPages(p - 1)


            ' Seven 8-point blue footer lines run from y 82 down to 22 in 10-point steps, the same
            ' on every page.
            fontsize = 8
            myx = 55
            myy = 82

            tmpText = "Wir nehmen den Auftrag unter dem Vorbehalt an, daß wir von unserer Factoringgesellschaft ein ausreichendes Limit erhalten."
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)



            myy = myy - 10
            tmpText = "Sollte dies nicht der Fall sein, behalten wir uns den Versand per Vorkasse vor. Ergänzung: Erweiterter Eigentumsvorbehalt."
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)


            myy = myy - 10
            tmpText = "Sollte der Auftrag nicht seitens der Zenrilix Wäsche GmbH abgeändert werden, so gilt er als bestätigt. Lieferungs- und"
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)
            myy = myy - 10
            tmpText = "Zahlungsbedingungen der Deutschen Wirker- und Strickerkonvention. Gerichtsstand und Erfüllungsort für alle Verpflichteten"
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)

            myy = myy - 10

            tmpText = " aus diesem Vertrag ist Musterstadt oder Stuttgart. Die Preise erhöhen sich um die zum Auslieferungszeitpunkt geltende"
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)

            myy = myy - 10

            tmpText = "Mehrwertsteuer. ZENRILIX Wäsche GmbH 12345 Musterstadt   Registergericht: Musterstadt HRB 0000 Geschäftsführer: Max Mustermann"
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)

            myy = myy - 10

            tmpText = "Tel. 0 00 00-0 00 00-0    Fax 0 00 00 – 0 00 00 00   e-mail: info@firma.example   Internet: www.firma.example"
            FirstPage.addText(tmpText, myx, myy, mysmallerFont, fontsize, myAlarmcolor)

            ''print page numbers
            fontsize = 9
            myx = 280
            myy = 105
            ' The page number is centred across the full 595-point width at y 105, above the
            ' footer text.
            FirstPage.addParagraph("Seite " & p & " von " & thepdf.pdfPages.Count.ToString, 0, myy, myFont, fontsize, 595, 0, predefinedAlignment.Center)
        Next


        ' The output path is stored in GeneratedPDFFile before createPDF writes the file; order
        ' 1234 gives PDFFolder\Auftrag_1234.pdf.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        thepdf.createPDF(GeneratedPDFFile)

    End Sub


    ''' <summary>
    ''' Returns sales prices for sizes 1 to 19 from one price list row: AuftragsartID 4 to 7 reads
    ''' LagerPreislistenVK, and 1 to 3 reads ArtikelPreislistenVK. When Preisliste finds no row,
    ''' Preisliste2 is tried with the same table. Index 0 of the result is never written and stays
    ''' 0.
    ''' </summary>
    Public Function GetVKPrices(ByVal AuftragsartID As Integer, ByVal Preisliste As String, ByVal Preisliste2 As String) As Double()

        Dim i As Integer
        ' Bounds 0 to 19 give 20 slots, so prices can be indexed directly by size number 1 to 19.
        Dim dblVK_Liste(0 To 19) As Double
        Dim myCMD As New SqlClient.SqlCommand
        Dim myConn As New SqlClient.SqlConnection(ServerConnectionString("CSOBROZA30"))
        myCMD.Connection = myConn
        myCMD.CommandType = CommandType.Text
        ' If turns a Nothing list name into empty text before it is bound as the @Preisliste
        ' parameter.
        myCMD.Parameters.AddWithValue("@Preisliste", If(Preisliste, ""))
        If AuftragsartID = 4 Or AuftragsartID = 5 Or AuftragsartID = 6 Or AuftragsartID = 7 Then myCMD.CommandText = "SELECT * FROM LagerPreislistenVK WHERE Preisliste = @Preisliste"
        If AuftragsartID = 1 Or AuftragsartID = 2 Or AuftragsartID = 3 Then myCMD.CommandText = "SELECT * FROM ArtikelPreislistenVK WHERE Preisliste = @Preisliste"
        ' CommandText stays empty for any other AuftragsartID, and the method returns all zeros
        ' without opening the connection.
        If myCMD.CommandText = "" Then
            For i = 1 To 19
                dblVK_Liste(i) = 0
            Next
            Return dblVK_Liste
        End If

        Dim myReader As SqlClient.SqlDataReader

        Try
            myConn.Open()
            ' CloseConnection makes closing the reader close the connection too, which is why the
            ' fallback query must open it again.
            myReader = myCMD.ExecuteReader(CommandBehavior.CloseConnection)
            If Not myReader.HasRows Then
                myReader.Close()
                myConn.Open()
                ' Only the parameter value changes for the retry; the table chosen by
                ' AuftragsartID is the same as in the first query.
                myCMD.Parameters("@Preisliste").Value = If(Preisliste2, "")
                If AuftragsartID = 4 Or AuftragsartID = 5 Or AuftragsartID = 6 Or AuftragsartID = 7 Then myCMD.CommandText = "SELECT * FROM LagerPreislistenVK WHERE Preisliste = @Preisliste"
                If AuftragsartID = 1 Or AuftragsartID = 2 Or AuftragsartID = 3 Then myCMD.CommandText = "SELECT * FROM ArtikelPreislistenVK WHERE Preisliste = @Preisliste"
                myReader = myCMD.ExecuteReader(CommandBehavior.CloseConnection)
            End If
            ' When neither list has a row, every size gets 0.
            If Not myReader.HasRows Then
                For i = 1 To 19
                    dblVK_Liste(i) = 0
                Next
            Else
                While myReader.Read
                    For i = 1 To 19
                        dblVK_Liste(i) = Convert.ToDouble(myReader("VK" & i.ToString("00")))
                    Next
                End While
            End If
            myReader.Close()
        Catch ex As Exception
            ' Any failure, including connection or conversion errors, returns -1 for every size,
            ' which differs from the 0 returned for a missing list.
            For i = 1 To 19
                dblVK_Liste(i) = -1
            Next
        Finally
            ' Runs on every path, whether the reader already closed the connection or an exception
            ' left it open.
            myConn.Close()
        End Try

        Return dblVK_Liste

    End Function

    ''' <summary>
    ''' Finds the row for a delivery week in TABLieferTermine and returns its LfzAb and LfzBis
    ''' through the ByRef parameters. The week is trimmed and matched exactly. With several matches
    ''' the first is used, and with none Rows(0) throws before either output is assigned.
    ''' </summary>
    Public Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As Date, ByRef lfzbis As Date)

        Dim LieferSaison As String = ""
        Dim dview As New DataView(TABLieferTermine)

        ' The week is placed in single quotes inside a DataView filter expression, so " 23 "
        ' becomes LieferKW = '23'.
        dview.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"

        lfzab = Convert.ToDateTime(dview.ToTable.Rows(0).Item("LfzAb"))
        lfzbis = Convert.ToDateTime(dview.ToTable.Rows(0).Item("LfzBis"))

    End Sub

    ''' <summary>
    ''' Same lookup as GetTabLiefertermine, but returns Saisonname as text. A null name gives empty
    ''' text through ToString, and a week with no match throws at Rows(0).
    ''' </summary>
    Public Function GetTabLieferSaison(ByVal lieferkw As String) As String

        Dim LieferSaison As String = ""
        Dim dview As New DataView(TABLieferTermine)

        dview.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"
        LieferSaison = dview.ToTable.Rows(0).Item("Saisonname").ToString

        Return LieferSaison
    End Function
End Class
