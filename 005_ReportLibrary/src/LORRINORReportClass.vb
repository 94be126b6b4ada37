' Builds an order PDF for one order from a DataSetConfirmAuftraege and writes it to PDFFolder,
' overriding MakePDF from ReportBaseClass. MakePDF copies the order, its positions sorted by
' LfzKW, and its extra-info rows into a private data set. It then draws the header, the customer
' block and the Vertreter block, one block per position grouped by product area and delivery term
' with subtotals, a grand total, an optional drawn signature and footers on every page. Helper
' functions fetch VK prices and delivery dates from SQL Server, read the Vertreter address from a
' local Access file, and pad or trim strings. Besides the PDF, MakePDF appends remarks, discounts
' and customer contact to KundeSentBody, adds keywords to m_Subject, and sets GeneratedPDFFile to
' the written path.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports OrderLibrary
Imports UniReport
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators

''' <summary>
''' Holds per-instance state that MakePDF reads and appends to. KundeSentBody, m_Subject and
''' AuftagsEinhet keep their values between calls on the same instance.
''' </summary>
Public Class LORRINORReportClass
    Inherits ReportBaseClass

    ''' <summary>
    ''' GetTabLieferSaison filters this table on LieferKW and reads the first matching row, so it
    ''' must be filled, and hold the requested week, before that function is called.
    ''' </summary>
    Public TABLieferTermine As DataTable

    Dim graphics As System.Drawing.Graphics
    Dim bitmap As System.Drawing.Bitmap
    Dim hasCapture As Boolean

    Dim oldX, oldY As Integer

    ''' <summary>
    ''' Holds the hex signature string while MakePDF draws it.
    ''' </summary>
    Dim SigData As String
    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short
    ''' <summary>
    ''' Graphics for the signature bitmap; it is created and disposed within each MakePDF call that
    ''' has a signature.
    ''' </summary>
    Dim gphDraw As Graphics
    Dim strAuftragID As String
    Dim m_Kunde As String
    Dim m_Bestaetigung As String

    ''' <summary>
    ''' Dark blue pen, 4 wide, used for every signature stroke drawn onto the bitmap.
    ''' </summary>
    Dim szinToll As New Pen(Color.DarkBlue, 4)
    Dim szinPecset As New Pen(Color.DimGray, 2)
    ''' <summary>
    ''' Compared with "GE" when the net-total label is built. With this default value, the label
    ''' uses LangArr(465) rather than the word Netto.
    ''' </summary>
    Dim Lang As String = "DE"

    Private CurrentBestaetigung As String = ""
    Private TheImageName As String = ""
    Private AuftragsEinheit As String = "pcs"

    ''' <summary>
    ''' Body text with &lt;b&gt; headings and CrLf breaks. MakePDF adds position remarks, discount
    ''' sections and the customer's mail and fax to it and never clears it, so a second call on the
    ''' same instance appends to the first result.
    ''' </summary>
    Private KundeSentBody As String = ""

    ''' <summary>
    ''' Comma-separated keywords (Pos.Bemerkung, Rabatt, Pos.Rabatt) added by MakePDF when those
    ''' sections occur. Each keyword gets a ", " prefix only when the text is already non-empty.
    ''' </summary>
    Dim m_Subject As String = String.Empty
    Private m_AuftragID As Integer = -1

    ''' <summary>
    ''' Set to the last non-blank Einheit seen among the positions.
    ''' </summary>
    Private AuftagsEinhet As String = "pcs"
    Private Vertreter As String = ""

    ' Auftrag als PDF erzeugen
    Protected Overrides Sub MakePDF(ByVal MyDSi As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)

        ' MakePDF works on a private copy, so the LfzText defaults written below leave the
        ' caller's data set untouched.
        Dim MyDS As New DataSetConfirmAuftraege
        Dim IDX As Integer
        Dim MyDV As DataView = MyDSi.Tables("Auftraege").DefaultView
        Dim MyDVPos As DataView = MyDSi.Tables("Auftragspositionen").DefaultView
        Dim MyDVAZI As DataView
        Dim I As Integer
        Dim strBezeichnung As String
        Dim mengensumme As Decimal
        Dim IdentCountExt As Decimal
        Dim strKundenMaterialnummer As String
        Dim LfzAb As Date
        Dim LfzBis As Date

        Dim FontName As predefinedFont
        Dim lastitem As Integer
        Dim AnzahlSortimente As Integer
        Dim BenCount As Integer
        Dim gesamtMengeSumme As Decimal

        Dim TmpCount As Integer
        Dim gesamtEK As Decimal
        Dim gesamtPreisWert As Decimal
        Dim VK_Netto_Gesamtpreis As Decimal
        Dim TotalVK As Decimal
        Dim AuftragArtID As Byte
        Dim GroupAuftragArtID As Byte

        Dim BenennungColor As String
        Dim SubAufTable As String

        MyDVAZI = MyDSi.Tables("AuftragZusatzInfo").DefaultView
        ' Sorting by delivery week before the rows are copied keeps positions with the same LfzKW
        ' next to each other. The grouping loop compares each position only with the one before
        ' it, so it relies on this order.
        MyDVPos.Sort = "LfzKW ASC"

        ' Daten in eigenes DataSet uebernehmen
        For I = 0 To MyDV.ToTable.Rows.Count - 1
            MyDS.Tables("Auftraege").ImportRow(MyDV.ToTable.Rows(I))
        Next
        For I = 0 To MyDVPos.ToTable.Rows.Count - 1
            MyDS.Tables("Auftragspositionen").ImportRow(MyDVPos.ToTable.Rows(I))
        Next
        For I = 0 To MyDVAZI.ToTable.Rows.Count - 1
            MyDS.Tables("AuftragZusatzInfo").ImportRow(MyDVAZI.ToTable.Rows(I))
        Next

        Dim LfzText As String = ""
        Dim LogoKunde As String = "LORRINOR"
        Dim ProduktBereichText As String = ""

        ' Create PDF Document Object
        Dim uniRepDOC As New pdfDocument("Lorrinor AB", "SOLROLIO systems")

        FontName = predefinedFont.Arial

        ' Create the initial page
        Dim uniRepDOCPage As pdfPage
        ' Every later page uses the same size arguments. Y coordinates in this file decrease as
        ' content moves down the page.
        uniRepDOCPage = uniRepDOC.addPage(PageSize.A4.Height, PageSize.A4.Width)

        Vertreter = MyDS.Tables("Auftraege").Rows(0).Item("VertreterID").ToString.Replace(" ", "")

        Dim logoPath As String

        ''' Check DR Type
        Dim drtype1 As String = "0"

        Dim bDrtypePacset As Boolean = False
        ' Looks up the DruckArt extension for this order. The value "1" turns on per-position
        ' pictures; "0", any other value, no match or an exception leaves them off.
        Try

            Dim dv As DataView = New DataView(dtAuftragserweiterungen)
            ' The ID is compared as a quoted string in the filter, and the loop checks equality
            ' again after trimming both sides. When several DruckArt rows match, the last one
            ' wins.
            dv.RowFilter = "AuftragsID = '" & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString.Trim() & "'"
            For I = 0 To dv.ToTable.Rows.Count - 1

                If (MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString.Trim.Equals(dv(I).Item("AuftragsID").ToString.Trim)) Then
                    If "DruckArt".Equals(dv(I).Item("ErweiterungsName").ToString) Then
                        drtype1 = dv(I).Item("ErweiterungsWert").ToString
                    End If
                End If

            Next I

        Catch exp As Exception

        End Try


        Select Case drtype1.ToString

            Case "0"
                bDrtypePacset = False

            Case "1"
                bDrtypePacset = True
        End Select

        ' Logo hinzufuegen
        ' '''''''''''''''''''''''''''
        logoPath = ImageFolder & "\" & LogoKunde & ".jpg"
        ' The logo is optional; without the file the area stays empty.
        If System.IO.File.Exists(logoPath) Then
            uniRepDOCPage.addImage(logoPath, 254, 775, 118)
        End If

        Dim HasbesondereRabatte As Boolean = False
        Dim Rabatte As String = String.Empty
        Dim HasSectionHeader As Boolean = False

        ' Two GetCurrentText lines, with a rule under the first.
        uniRepDOCPage.addText(GetCurrentText(1), 70, 721, predefinedFont.Arial, 8)
        uniRepDOCPage.drawLine(70, 719, 325, 719)
        uniRepDOCPage.addText(GetCurrentText(2), 70, 710, predefinedFont.Arial, 8)

        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 70, 680, predefinedFont.Arial, 9)
        Dim laenderkz As String

        ' The left address block starts at y 680 and moves down 12 per line. KundeName2 takes a
        ' line only when it is non-empty, so all following lines sit 12 higher when it is blank.
        Dim idx3 As Integer = 680
        If Not (MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString = "") Then
            idx3 -= 12
            uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 70, idx3, predefinedFont.Arial, 9)
        End If

        Dim Strasse As String
        Dim Stadt As String
        Dim kundenmail As String

        idx3 -= 12
        Strasse = MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString
        Stadt = MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString

        uniRepDOCPage.addText(Strasse, 70, idx3, predefinedFont.Arial, 9)
        idx3 -= 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & Stadt, 70, idx3, predefinedFont.Arial, 9)
        idx3 -= 12

        laenderkz = MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString.ToUpper
        If laenderkz.Trim = "D" Then
            laenderkz = "Deutschland"

        End If
        If laenderkz.Trim = "I" Then
            laenderkz = "Italy"

        End If
        If laenderkz.Trim = "F" Then
            laenderkz = "France"
        End If
        uniRepDOCPage.addText(laenderkz, 70, idx3, predefinedFont.Arial, 9)
        kundenmail = String.Empty
        idx3 -= 12

        ' The fax is appended after " ," when both values exist, e.g. mail M and fax F give "M
        ' ,F". This text appears only in KundeSentBody, not on the page.
        kundenmail = MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail").ToString
        If MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString.Length > 0 Then
            If kundenmail.Length > 0 Then
                kundenmail &= " ,"
            End If
            kundenmail &= MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString

        End If


        ' Kopfbereich rechts mit Vertreteradresse
        ' '''''''''''''''''''''''''''
        Dim idxR As Integer
        Dim idxG As Integer
        Dim idxD As Integer

        ' Right-hand column: it starts at y 760 with the product area title. Each label/value pair
        ' then sits 12 points lower, with values right-aligned in a 200-wide box from x 370.
        idxR = 760
        Dim LogoText As String
        Dim strKundenzeichen As String
        Dim strKundenauftrag As String
        Dim Datumx As Date

        LogoText = MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText")
        uniRepDOCPage.addParagraph(LogoText, 370, idxR, predefinedFont.ArialBold, 13, 200, 1, predefinedAlignment.Right)
        idxR -= 34

        ' Erfassungsnummer aus Vertreternummer und Auftragsnummer
        Dim Erfassungsnummer As String
        ' VertreterID left-padded with zeros to three digits, followed by AuftragsID; e.g. 7 and
        ' 1234 give 0071234. The same number is reused in the header line of pages 2 and up.
        Erfassungsnummer = StartWithZero(Convert.ToString(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")), 3) & Convert.ToString(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID"))
        uniRepDOCPage.addText("Erfassungsnummer:", 380, idxR, predefinedFont.ArialBold, 10)
        uniRepDOCPage.addParagraph(Erfassungsnummer, 370, idxR, predefinedFont.ArialBold, 10, 200, 1, predefinedAlignment.Right)


        idxR -= 12
        Datumx = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
        uniRepDOCPage.addText(LangArr(372) & ":", 380, idxR, predefinedFont.Arial, 10)
        uniRepDOCPage.addParagraph(Datumx.ToShortDateString(), 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)

        idxR -= 12
        uniRepDOCPage.addText(LangArr(160) & ":", 380, idxR, predefinedFont.Arial, 10)
        ' KundenID -1 prints LangArr(444) instead of a number. The later-page header uses the same
        ' text for any negative ID.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            uniRepDOCPage.addParagraph(LangArr(444), 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)
        Else
            uniRepDOCPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString, 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)
        End If

        idxR -= 12
        uniRepDOCPage.addText(LangArr(324) & ":", 380, idxR, predefinedFont.Arial, 10)
        uniRepDOCPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag"), 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)

        idxR -= 12
        uniRepDOCPage.addText(LangArr(218) & "-Ust-ID:", 380, idxR, predefinedFont.Arial, 10)
        uniRepDOCPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").ToString, 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)


        ' tabVertreter comes from the Access file through SelectedVertreterID of the first
        ' AuftragZusatzInfo row and supplies the address block and the file name. It must contain
        ' a row, since Rows(0) is read directly below.
        Dim tabVertreter As DataTable = Me.GetVertreterTables(CInt(MyDS.Tables("AuftragZusatzInfo").Rows(0).Item("SelectedVertreterID").ToString.Trim))   ' AuftragzusatzInfo Tabelle

        Dim dr As DataRow = GetCurrentVertreter(Convert.ToInt32(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")))        ' Auftraege Tabelle

        idxR -= 12
        uniRepDOCPage.addText(LangArr(26), 380, idxR, predefinedFont.Arial, 10)  ' Prov Nr.

        uniRepDOCPage.addParagraph(StartWithZero(MyDS.Tables("AuftragZusatzInfo").Rows(0).Item("SelectedVertreterID").ToString.Trim, 3), 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)

        idxR -= 12
        LogoText = tabVertreter.Rows(0).Item("Name1").ToString.Trim
        uniRepDOCPage.addParagraph(LogoText, 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)
        idxR -= 12
        LogoText = tabVertreter.Rows(0).Item("Strasse").ToString.Trim
        uniRepDOCPage.addParagraph(LogoText, 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)

        idxR -= 12
        ' PLZ and Ort are joined without a separator.
        LogoText = tabVertreter.Rows(0).Item("PLZ").ToString.Trim & tabVertreter.Rows(0).Item("Ort").ToString.Trim
        uniRepDOCPage.addParagraph(LogoText, 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)

        idxR -= 12
        LogoText = tabVertreter.Rows(0).Item("Telefon").ToString.Trim
        uniRepDOCPage.addParagraph(LogoText, 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)

        idxR -= 12
        LogoText = tabVertreter.Rows(0).Item("Telefax").ToString.Trim
        uniRepDOCPage.addParagraph(LogoText, 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)

        idxR -= 12
        LogoText = tabVertreter.Rows(0).Item("Email").ToString.Trim
        uniRepDOCPage.addParagraph(LogoText, 370, idxR, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.Right)

        '' Artikel Header
        ''''''''''''''''''''
        idxG = idxR - 34

        LogoText = "Artikel / Bezeichnung / Farbe"
        uniRepDOCPage.addText(LogoText, 70, idxG, predefinedFont.ArialBold, 10)

        ' The EK heading sits 10 points above the VK heading in the same right-aligned column at x
        ' 500. This matches the EK and VK values printed under each position.
        uniRepDOCPage.addParagraph("Wert EK", 500, idxG + 10, predefinedFont.ArialBold, 10, 70, 0, predefinedAlignment.Right)
        uniRepDOCPage.addParagraph("Wert VK", 500, idxG, predefinedFont.ArialBold, 10, 70, 0, predefinedAlignment.Right)

        uniRepDOCPage.addText("Menge", 480, idxG, predefinedFont.ArialBold, 10)

        uniRepDOCPage.drawLine(25, idxG - 5, 570, idxG - 5)


        ''''''''''''''''''''''''''''''''''''

        idxD = 540
        ' Order-wide running totals. idxD starts at 540 for the first position.
        BenCount = 1
        TmpCount = 0
        gesamtEK = 0
        VK_Netto_Gesamtpreis = 0
        gesamtMengeSumme = 0
        TotalVK = 0

        ' Currency: a blank code becomes EUR, and EUR and USD are replaced by their symbols. Any
        ' other code is printed trimmed and uppercased, e.g. chf prints CHF.
        Dim WaehrungBIS As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        If WaehrungBIS.Trim = "" Then
            WaehrungBIS = "EUR"     ' Standard Waehrung
        End If
        WaehrungBIS = UCase(WaehrungBIS.Trim)
        Select Case WaehrungBIS
            Case "EUR"
                WaehrungBIS = "€"

            Case "USD"
                WaehrungBIS = "$"

        End Select

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim ProduktbereichExt As String = "--"
        ' Grouping state. ProduktbereichExt holds the current group's product area ("--" before
        ' the first group) and LftString its delivery term. EKValue, IdentCountExt and TotalVKWert
        ' are per group; mengensumme, gesamtMengenWERT and TotalVkGesmt are per product area.
        Dim ProduktbereichExt2 As String = ""
        Dim IdentCount As Integer = 0
        Dim EKValue As Decimal = 0
        Dim IdentString As String = "--"
        Dim gesamtMengenWERT As Decimal = 0
        Dim IdentString3 As Integer = 0
        Dim LftString As String = ""
        Dim LftString2 As String = ""
        Dim LfzAuftrag As String = ""
        ' UseLfzAb is always True here, so grouping and subtotals always run.
        Dim UseLfzAb As Boolean = True
        Dim TotalCount As Integer = 0
        Dim GesamtVKWert As Decimal = 0
        Dim PositionVKWert As Decimal = 0
        Dim TotalVkGesmt As Decimal = 0
        Dim TotalVKWert As Decimal = 0
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim BildFile As String = ""

        ' Positionen
        For IDX = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

            ' Positions without LfzText get LangArr(750), so the string comparisons that build
            ' group keys never meet DBNull.
            If IsDBNull(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzText")) Then
                MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzText") = LangArr(750)
            End If
        Next

        For IDX = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

            ' When the order's AuftragsartID is 2 and the position has an LfzKW, the local
            ' AuftragArtID becomes 1 and the term is the LfzText. Otherwise it becomes 2 and the
            ' term is the LfzAb and LfzBis short dates joined by " - ".
            If MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzKW").ToString.Trim.Length > 0 And CInt(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID")) = 2 Then
                LfzText = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzText").ToString.Trim
                AuftragArtID = 1
                LfzAuftrag = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzText").ToString.Trim
            Else
                LfzBis = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzBis")
                LfzAb = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzAb")
                AuftragArtID = 2
                LfzAuftrag = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzAb")).ToShortDateString.Trim & " - " & Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzBis")).ToShortDateString.Trim
            End If

            If UseLfzAb = True Then
                ProduktBereichText = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("ProduktbereichText").ToString.Trim
                ' A new group starts when the product area or the delivery term differs from the
                ' current group. Before switching, the previous group's subtotal is written,
                ' unless this is the first position.
                If ProduktbereichExt <> MyDS.Tables("Auftragspositionen").Rows(IDX).Item("ProduktbereichText").ToString.Trim Or LftString <> LfzAuftrag Then  ' unterscheiden
                    ' Summen ausgeben
                    If ProduktbereichExt <> "--" Then

                        ' The previous row's product area, used as the name in the area subtotal.
                        ProduktbereichExt2 = MyDS.Tables("Auftragspositionen").Rows(IDX - 1).Item("ProduktbereichText")
                        ' Starts a new page at y 740 when fewer than 180 points remain.
                        If idxD < 180 Then
                            uniRepDOCPage = uniRepDOC.addPage(PageSize.A4.Height, PageSize.A4.Width)
                            idxD = 740
                        End If
                        ' Group subtotal: the label follows the ended group's AuftragArtID. The
                        ' quantity IdentCountExt goes at x 480 and the EK sum right-aligned at x
                        ' 500, with the VK sum below only when positive. A rule follows 20 points
                        ' down.
                        Dim erga As String = EKValue.ToString("#,##0.00")

                        ' The label form follows the AuftragArtID of the group that just ended.
                        If GroupAuftragArtID = 1 Then
                            uniRepDOCPage.addText(ProduktbereichExt & " - " & MyDS.Tables("Auftragspositionen").Rows(IDX - 1).Item("LfzText").ToString.Trim, 70 + IdentString3, idxD - 5, predefinedFont.ArialBold, 10)
                        End If
                        If GroupAuftragArtID = 2 Then
                            uniRepDOCPage.addText(ProduktbereichExt, 70 + IdentString3, idxD - 5, predefinedFont.ArialBold, 10)
                        End If

                        ''''''''''''''''''''''''''''''
                        uniRepDOCPage.addText("  " & IdentCountExt, 480, idxD - 5, predefinedFont.ArialBold, 9)
                        uniRepDOCPage.addParagraph(EKValue.ToString("#,##0.00") & " " & WaehrungBIS, 500, idxD - 5, predefinedFont.ArialBold, 9, 70, 0, predefinedAlignment.Right)

                        If TotalVKWert > 0 Then uniRepDOCPage.addParagraph("(VK: " & TotalVKWert.ToString("#,##0.00") & " " & WaehrungBIS & ")", 500, idxD - 14, predefinedFont.Arial, 9, 70, 0, predefinedAlignment.Right)
                        uniRepDOCPage.drawLine(25, idxD - 20, 570, idxD - 20)

                        idxD = idxD - 22

                        ' The group's VK is added to the product-area VK before it is cleared.
                        TotalVkGesmt += TotalVKWert
                        TotalVKWert = 0

                        Try
                            'Sonstige Positon Summe
                            idxD = idxD - 1
                            ' The area subtotal appears only when the product area itself changes;
                            ' a change of delivery term alone closes only the group. It shows
                            ' LangArr(422), the area name, its quantity and EK sum, with the VK
                            ' sum beneath, then the area counters restart at zero. An exception
                            ' while drawing it is ignored.
                            If ProduktbereichExt <> MyDS.Tables("Auftragspositionen").Rows(IDX).Item("ProduktbereichText") And Not ProduktbereichExt = "--" Then


                                uniRepDOCPage.drawLine(299, idxD, 570, idxD)
                                idxD = idxD - 12
                                uniRepDOCPage.addParagraph(LangArr(422) & "     " & ProduktbereichExt2.ToString & ":      " & mengensumme.ToString & "           " & gesamtMengenWERT.ToString("#,##0.00") & " " & WaehrungBIS, 299, idxD, predefinedFont.ArialBold, 10, 271, 0, predefinedAlignment.Right)
                                uniRepDOCPage.addParagraph("(" & LangArr(422) & " VK : " & TotalVkGesmt.ToString("#,##0.00") & " " & WaehrungBIS & ")", 299, idxD - 12, predefinedFont.Arial, 10, 271, 0, predefinedAlignment.Right)
                                idxD = idxD - 15
                                uniRepDOCPage.drawLine(299, idxD, 570, idxD)
                                TotalVkGesmt = 0
                                gesamtMengenWERT = 0
                                mengensumme = 0

                            End If

                        Catch exp As Exception

                        End Try

                        EKValue = 0
                        TotalVKWert = 0
                        ' 30 points separate the closed group from the next one.
                        idxD = idxD - 30

                    End If

                    ProduktbereichExt = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("ProduktbereichText")
                    ' The term type is remembered so this group's subtotal label follows it even
                    ' if the next position uses the other type.
                    GroupAuftragArtID = AuftragArtID

                    ' LftString is rebuilt from the current row in the same form as LfzAuftrag, so
                    ' the next group check compares like with like.
                    If AuftragArtID = 1 Then
                        LftString = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzText").ToString.Trim
                    Else
                        LftString = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzAb")).ToShortDateString.Trim & " - " & Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzBis")).ToShortDateString.Trim
                    End If

                    EKValue = 0
                    IdentCountExt = 0
                    TotalVKWert = 0
                End If

                ' IdentCount becomes 1, 2, and so on for each position that shares area and term
                ' with the one before it, and resets to 0 on a change. A non-zero value moves the
                ' position number and text 4 points lower.
                If IDX > 0 Then
                    If AuftragArtID = 1 Then
                        LftString2 = MyDS.Tables("Auftragspositionen").Rows(IDX - 1).Item("LfzText").ToString.Trim
                    ElseIf IsDBNull(MyDS.Tables("Auftragspositionen").Rows(IDX - 1).Item("LfzAb")) Then
                        LftString2 = ""
                    Else
                        LftString2 = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(IDX - 1).Item("LfzAb")).ToShortDateString & " - " & Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(IDX - 1).Item("LfzBis")).ToShortDateString
                    End If

                    ProduktbereichExt2 = MyDS.Tables("Auftragspositionen").Rows(IDX - 1).Item("ProduktbereichText")

                    If ProduktbereichExt = ProduktbereichExt2 And LftString = LftString2 Then
                        IdentCount = IdentCount + 1
                    Else
                        IdentCount = 0
                    End If

                End If
            End If

            ' Positions with an Artikelbemerkung are listed under a single Pos.Bemerkung heading
            ' in KundeSentBody. Each gets one line, with the article group cut at '>' by
            ' GetArticle.
            If MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Artikelbemerkung").ToString.Length > 0 Then
                If Not HasSectionHeader Then
                    KundeSentBody &= ControlChars.CrLf & "<b>Pos.Bemerkung</b>" & ControlChars.CrLf
                    HasSectionHeader = True

                End If

                KundeSentBody &= GetArticle(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Artikelgruppe").ToString) & "  " & MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Artikelbemerkung").ToString & ControlChars.CrLf

            End If
            ' With DruckArt 1, the jpg named by the Bild column in ImageFolder is drawn at x 30.
            ' It is scaled to 45 high with a proportional width; e.g. a 120 by 90 source gives
            ' width 60.
            If bDrtypePacset = True Then
                BildFile = ImageFolder & "\" & MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Bild").ToString.Trim & ".jpg"

                ' if image exist import into pdf_doc
                If System.IO.File.Exists(BildFile) Then
                    ' create a standard .NET bitmap from file
                    Dim SrcImage As System.Drawing.Image = System.Drawing.Image.FromFile(BildFile)
                    ' The file is copied into a new Bitmap and the source image disposed, which
                    ' releases the file before the PDF call.
                    Dim NetBitmap As New System.Drawing.Bitmap(SrcImage)
                    SrcImage.Dispose()
                    Dim fewidth As Integer = NetBitmap.Width
                    Dim feheight As Integer = NetBitmap.Height

                    Dim Resizer As Decimal = 45 / feheight

                    Dim MyWidth As Integer = Resizer * fewidth
                    Dim bmp As New Bitmap(MyWidth, 45)
                    Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                        g.DrawImage(NetBitmap, New Rectangle(0, 0, MyWidth, 45))
                    End Using
                    ' add .NET bitmap to pdf_doc
                    uniRepDOCPage.addImage(NetBitmap, 30, idxD - 37, 45, MyWidth)
                    NetBitmap.Dispose()
                    bmp.Dispose()
                End If

            End If


            ' Positionsanzeige
            If IdentCount = 0 Then
                ' BenCount numbers positions 1, 2, 3 across the whole order, independent of
                ' grouping.
                uniRepDOCPage.addText(CStr(BenCount), 25, idxD, predefinedFont.Arial, 10)
            Else
                uniRepDOCPage.addText(CStr(BenCount), 25, idxD - 4, predefinedFont.Arial, 10)
            End If

            ' Everything from "(FREI" on is cut from the colour text, ignoring case. E.g. "Blau
            ' (frei 2)" becomes "Blau ", since InStr returns the 1-based position 6 and Substring
            ' keeps the first 5 characters.
            BenennungColor = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Farbe").ToString.Trim
            Dim FreiText As String = "(FREI"
            Dim FreiPos As Integer = InStr(1, BenennungColor, FreiText, CompareMethod.Text)
            If FreiPos > 0 Then
                BenennungColor = BenennungColor.Substring(0, FreiPos - 1)
            End If
            If IdentCount = 0 Then
                uniRepDOCPage.addText(GetArticle(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Artikelgruppe").ToString.Trim) & "   " & MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Bezeichnung1").ToString.Trim & "   " & BenennungColor, 70, idxD, predefinedFont.Arial, 10)
            Else
                uniRepDOCPage.addText(GetArticle(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Artikelgruppe").ToString.Trim) & "   " & MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Bezeichnung1").ToString.Trim & "   " & BenennungColor, 70, idxD - 4, predefinedFont.Arial, 10)

            End If
            strBezeichnung = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Bezeichnung1")

            If AuftragArtID = 2 Then
                LfzAb = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzAb")
                LfzBis = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzBis")
            End If


            ' With an LfzKw, GetTabLiefertermine overwrites LfzAb and LfzBis with the
            ' TAB_Liefertermine dates for that week. Without a matching row they keep their
            ' previous values.
            If MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzKw").ToString.Length > 0 Then
                Call GetTabLiefertermine(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("LfzKw").ToString, LfzAb, LfzBis)
            End If


            ' The position's EK value is printed right-aligned at x 500, 8 points below the text
            ' line.
            gesamtPreisWert = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalEKWert")
            uniRepDOCPage.addParagraph(gesamtPreisWert.ToString("#,##0.00") & " " & WaehrungBIS, 500, idxD - 8, predefinedFont.Arial, 9, 70, 0, predefinedAlignment.Right)

            Dim Dosenname As String = ""
            Dim cnt As Int16
            Dim hhdosenname As Int16 = 70
            Dim cellvalue As String = ""
            Dim AblenSize As String = ""
            Dim cupSum As String = ""
            Dim PriceColumn As String = ""
            Dim EKDoses As Decimal = 0
            Dim EKPreis As Decimal = 0
            Dim vkpreisintern As Decimal = 0

            EKPreis = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("EKPreis")
            Dim Sortiment As String = MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Sortiment")
            Dim vkpreisliste() As Double
            ' The lookup key is Artikel followed directly by KundePreisliste. The returned array
            ' is indexed 1 to 19, in step with the column suffixes below.
            vkpreisliste = GetVKPrices(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Artikel").ToString & MyDS.Tables("Auftraege").Rows(0).Item("KundePreisliste").ToString)

            ' Column names use two digits: cnt 5 reads GR05, ME05 and PR05, and cnt 12 reads GR12,
            ' ME12 and PR12.
            For cnt = 1 To 19
                If cnt < 10 Then
                    Dosenname = "GR0" & cnt
                    AblenSize = "ME0" & cnt
                    PriceColumn = "PR0" & cnt
                Else
                    Dosenname = "GR" & cnt
                    AblenSize = "ME" & cnt
                    PriceColumn = "PR" & cnt
                End If

                vkpreisintern = CDec(vkpreisliste(cnt))

                cellvalue = MyDS.Tables("Auftragspositionen").Rows(IDX).Item(Dosenname)
                cupSum = MyDS.Tables("Auftragspositionen").Rows(IDX).Item(AblenSize)


                EKDoses = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(IDX).Item(PriceColumn))


                ' Only non-empty GR cells are printed, each 30 points right of the last printed
                ' one starting at x 70, so empty cells leave no gap. Below each name come the
                ' quantity, the EK price when the quantity is positive, and the VK price when that
                ' is also positive.
                If Not cellvalue = "" Then
                    uniRepDOCPage.addText(cellvalue, hhdosenname, idxD - 12, predefinedFont.Arial, 7, predefinedColor.Gray)
                    uniRepDOCPage.addText(Format(Val(cupSum), "#"), hhdosenname, idxD - 20, predefinedFont.Arial, 7, predefinedColor.Gray)

                    If CDbl(cupSum) > 0 Then

                        uniRepDOCPage.addText(EKDoses.ToString("#,##0.00") & " " & WaehrungBIS, hhdosenname, idxD - 28, predefinedFont.Arial, 7)

                        If (vkpreisintern > 0) Then
                            uniRepDOCPage.addText(vkpreisintern.ToString("#,##0.00") & " " & WaehrungBIS, hhdosenname, idxD - 36, predefinedFont.Arial, 7)
                        End If

                        ' VK value is price times quantity; e.g. 12 pieces at 2.50 add 30.00 to
                        ' both the position and the order VK totals.
                        GesamtVKWert += vkpreisintern * cupSum
                        PositionVKWert += vkpreisintern * cupSum

                    End If
                    hhdosenname = hhdosenname + 30
                End If

            Next

            ' The position VK sum is printed only when positive, then carried into the group VK
            ' and reset for the next position.
            If PositionVKWert > 0 Then uniRepDOCPage.addParagraph(PositionVKWert.ToString("#,##0.00") & " " & WaehrungBIS, 500, idxD - 20, predefinedFont.Arial, 9, 70, 0, predefinedAlignment.Right)

            TotalVKWert += PositionVKWert

            PositionVKWert = 0
            '
            IdentString = Format(Val(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalCount")), "#")

            ' Quantity display is drawn only when TotalCount and AnzahlSortimente are both
            ' positive. With a Sortiment it shows the total and the split, e.g. 24 and 4 give "24
            ' (4x6)". With an empty Sortiment it shows the padded total followed by the Einheit.
            AnzahlSortimente = Val(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("AnzahlSortimente"))

            lastitem = Val(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalCount"))
            SubAufTable = " " & MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Einheit")

            ' SubAufTable keeps its leading space so it reads as a suffix after the count;
            ' AuftagsEinhet takes its trimmed value when non-blank.
            If Not Trim(SubAufTable) = "" Then
                AuftagsEinhet = Trim(SubAufTable)
            End If

            If lastitem > 0 And AnzahlSortimente > 0 Then
                If AnzahlSortimente > 0 And Not Sortiment.Equals("") Then
                    IdentString = IdentString & " (" & AnzahlSortimente.ToString & "x" & ((lastitem) / AnzahlSortimente).ToString & ")"

                    uniRepDOCPage.addText(IdentString, 480, idxD - 8, predefinedFont.Arial, 8, predefinedColor.Gray)
                Else

                    IdentString = "        " & IdentString & SubAufTable
                    uniRepDOCPage.addText(IdentString, 480, idxD - 8, predefinedFont.Arial, 8, predefinedColor.Gray)

                End If
            End If

            ' RabattText collects each of the five position discounts whose value is numeric and
            ' positive, as its text plus the value with two decimals and a percent sign. The
            ' Artikelgruppe and these texts go into Rabatte under a single Pos.Rabatt heading.
            Dim des_Rabatt As Double = 0.0
            Dim RabattText As String = ""
            '   Alle Auftragspositionsrabatte zusammenfügen
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt1Value")) Then

                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt1Value")) > 0 Then

                    RabattText &= MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt1Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt1Value")).ToString("#,##0.00") & "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt2Value")) Then

                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt2Value")) > 0 Then

                    RabattText &= MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt2Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt2Value")).ToString("#,##0.00") & "%   "
                End If
            End If

            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt3Value")) Then

                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt3Value")) > 0 Then

                    RabattText &= MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt3Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt3Value")).ToString("#,##0.00") & "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt4Value")) Then

                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt4Value")) > 0 Then

                    RabattText &= MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt4Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt4Value")).ToString("#,##0.00") & "%   "
                End If
            End If

            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt5Value")) Then

                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt5Value")) > 0 Then

                    RabattText &= MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt5Text").ToString & " " & Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt5Value")).ToString("#,##0.00") & "%   "
                End If
            End If

            If RabattText.Length > 0 Then
                If HasbesondereRabatte = False Then
                    Rabatte &= ControlChars.CrLf & "<b>Pos.Rabatt</b>" & ControlChars.CrLf
                    HasbesondereRabatte = True
                End If
                Rabatte &= MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Artikelgruppe").ToString & " " & RabattText & ControlChars.CrLf
                des_Rabatt = CDbl(8)
            End If

            'Positionsbemerkung Check
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Kundenartikel"))) > 0 Then

                ' With a Kundenartikel or a Positionsbemerkung, a blue bold line is written 49
                ' points below the text, with a rule at 53, and the block takes 62 points.
                ' Otherwise the block takes 50 points with a rule at 39.
                Dim bildtextpos As String

                bildtextpos = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Kundenartikel"))) > 0 Then
                    bildtextpos = bildtextpos & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Kundenartikel")) & "   "
                End If
                bildtextpos = bildtextpos + MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Positionsbemerkung")
                uniRepDOCPage.addText(bildtextpos, 25, idxD - 53 + 12 - 8, predefinedFont.ArialBold, 10, predefinedColor.Blue)
                uniRepDOCPage.drawLine(25, idxD - 53, 570, idxD - 53)
                idxD = idxD - 62
            Else
                uniRepDOCPage.drawLine(25, idxD - 39, 570, idxD - 39, predefinedColor.Black, 1)
                idxD = idxD - 50
            End If


            ' TmpCount and TotalCount both sum TotalCount over all positions. Group and area sums
            ' are added after the subtotal check, so each position counts toward the group it
            ' opened or joined.
            BenCount = BenCount + 1
            TmpCount = TmpCount + Val(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalCount"))
            If UseLfzAb = True Then
                EKValue = EKValue + MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalEKWert")
                gesamtMengenWERT = gesamtMengenWERT + MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalEKWert")
                IdentCountExt = IdentCountExt + Val(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalCount"))
                mengensumme = mengensumme + Val(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalCount"))
            End If


            gesamtEK = gesamtEK + MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalEKWert")

            ''''
            ' Rabatte auf Positionsebene
            Dim RabattValue As Double = 1
            ' Discounts compound from a factor of 1. E.g. 10 and 5 percent give 0.9 × 0.95 =
            ' 0.855, so a TotalEKWert of 200 adds 171 to VK_Netto_Gesamtpreis, the net total
            ' printed at the end.
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt1Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt1Value")) > 0 Then
                    RabattValue = Math.Abs(RabattValue) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt1Value")) / 100.0)


                End If


            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt2Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt2Value")) > 0 Then
                    RabattValue = Math.Abs(RabattValue) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt2Value")) / 100.0)


                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt3Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt3Value")) > 0 Then
                    RabattValue = Math.Abs(RabattValue) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt3Value")) / 100.0)


                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt4Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt4Value")) > 0 Then
                    RabattValue = Math.Abs(RabattValue) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt4Value")) / 100.0)


                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt5Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt5Value")) > 0 Then
                    RabattValue = Math.Abs(RabattValue) * (1 - Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("Rabatt5Value")) / 100.0)


                End If
            End If

            ' A factor of zero or below, e.g. from a 100 percent discount, leaves the position out
            ' of the net total.
            If RabattValue > 0 Then
                VK_Netto_Gesamtpreis += CDbl(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalEKWert")) * RabattValue

            End If

            ' TotalVK sums TotalVKWert over all positions.
            TotalVK += MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalVKWert")


            ' Page break after each position when fewer than 180 points remain.
            If idxD < 180 Then
                uniRepDOCPage = uniRepDOC.addPage(PageSize.A4.Height, PageSize.A4.Width)
                idxD = 740
            End If

            TotalCount = TotalCount + Val(MyDS.Tables("Auftragspositionen").Rows(IDX).Item("TotalCount"))

        Next

        ' Only the country code "D" or "DE" counts as Germany; an empty code does not.
        Dim KundeLC As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeLaendercode").ToString.Trim
        ' Closes the last group after the loop. Its label uses AuftragArtID and LfzText of the
        ' last position, and its quantity sits at x 450.
        If UseLfzAb = True Then

            If Not ProduktbereichExt = "--" Then
                If idxD < 180 Then
                    idxD = 740
                End If
                Dim erga As String = EKValue.ToString("#,##0.00")
                If AuftragArtID = 1 Then
                    uniRepDOCPage.addText(ProduktbereichExt & " - " & LfzText, 70 + IdentString3, idxD - 5, predefinedFont.ArialBold, 10)
                End If
                If AuftragArtID = 2 Then
                    uniRepDOCPage.addText(ProduktbereichExt, 70 + IdentString3, idxD - 5, predefinedFont.ArialBold, 10)
                End If

                uniRepDOCPage.addText("  " & IdentCountExt, 450, idxD - 5, predefinedFont.ArialBold, 9)
                uniRepDOCPage.addParagraph(EKValue.ToString("#,##0.00") & " " & WaehrungBIS, 500, idxD - 5, predefinedFont.ArialBold, 9, 70, 0, predefinedAlignment.Right)
                If TotalVKWert > 0 Then uniRepDOCPage.addParagraph("(VK: " & TotalVKWert.ToString("#,##0.00") & " " & WaehrungBIS & ") ", 500, idxD - 14, predefinedFont.Arial, 9, 70, 0, predefinedAlignment.Right)
                uniRepDOCPage.drawLine(25, idxD - 16, 570, idxD - 16)
                TotalVkGesmt += TotalVKWert

                ' The final area total always follows the last group, whereas inside the loop it
                ' needs a change of product area.
                Try
                    ''''''''''''''''''' Summe uber alle sonstigen Positionen '''''''''''''''''''''''''
                    idxD = idxD - 18
                    uniRepDOCPage.drawLine(299, idxD, 570, idxD)
                    idxD = idxD - 12
                    uniRepDOCPage.addParagraph(LangArr(422) & "     " & ProduktbereichExt & ":      " & mengensumme.ToString & "           " & gesamtMengenWERT.ToString("#,##0.00") & " " & WaehrungBIS, 299, idxD, predefinedFont.ArialBold, 10, 271, 0, predefinedAlignment.Right)
                    uniRepDOCPage.addParagraph("(" & LangArr(422) & " VK : " & TotalVkGesmt.ToString("#,##0.00") & " " & WaehrungBIS & ")", 299, idxD - 12, predefinedFont.Arial, 10, 271, 0, predefinedAlignment.Right)
                    idxD = idxD - 15
                    uniRepDOCPage.drawLine(299, idxD, 570, idxD)
                    TotalVkGesmt = 0
                Catch exp As Exception

                End Try

                ' The summary layout depends on KundeLC. "D" or "DE" gets the total quantity and
                ' the net label, any other code gets three value columns.
                If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
                    uniRepDOCPage.addParagraph(TotalCount.ToString, 460, idxD - 30, predefinedFont.ArialBold, 10, 35, 0, predefinedAlignment.Right)
                End If


                ' For codes other than D or DE the layout moves down 35 points, plus 10 more after
                ' the rule; for D and DE it moves down 25.
                If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
                    idxD = idxD - 35
                Else
                    idxD = idxD - 25
                End If
                uniRepDOCPage.drawLine(25, idxD, 570, idxD)
                If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
                    idxD = idxD - 10
                End If
            End If
            EKValue = 0
            IdentCountExt = 0
        End If

        ' The summary needs 210 points; otherwise it starts on a new page.
        If idxD < 210 Then
            uniRepDOCPage = uniRepDOC.addPage(PageSize.A4.Height, PageSize.A4.Width)
            idxD = 740
        End If
        Dim AuftragsRabatt As String = ""
        ' When the order Rabatt is numeric, a rule is drawn. AuftragsRabatt text is built only
        ' when the value is positive.
        If IsNumeric(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) Then

            If Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then

                AuftragsRabatt = "Auftragsrabatt " & Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")).ToString("#,##0.00") & "%   "
            End If

            uniRepDOCPage.drawLine(25, idxD, 570, idxD)
            idxD = idxD - 8

        End If

        ' Keywords are added in the order Pos.Bemerkung, Rabatt, Pos.Rabatt; e.g. remarks plus an
        ' order discount give "Pos.Bemerkung, Rabatt".
        If HasSectionHeader Then
            If m_Subject.Length > 0 Then
                m_Subject &= ", "
            End If
            m_Subject &= "Pos.Bemerkung"
        End If

        If Val(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            If m_Subject.Length > 0 Then
                m_Subject &= ", "
            End If
            m_Subject &= "Rabatt"
            KundeSentBody &= ControlChars.CrLf & "<b>Rabatt</b>" & ControlChars.CrLf & MyDS.Tables("Auftraege").Rows(0).Item("Rabatt").ToString & "%" & ControlChars.CrLf

        End If

        If HasbesondereRabatte Then
            If m_Subject.Length > 0 Then
                m_Subject &= ", "
            End If
            m_Subject &= "Pos.Rabatt"

        End If
        KundeSentBody &= Rabatte

        ' The customer's mail and fax text closes the body under a To heading.
        KundeSentBody &= ControlChars.CrLf & "<b>To</b>" & ControlChars.CrLf & kundenmail & ControlChars.CrLf & ControlChars.CrLf
        Dim ShowRabattColumn As Boolean = False

        ' ShowRabattColumn becomes True when discounts made the net total differ from the EK sum,
        ' or when the order carries a Rabatt.
        If VK_Netto_Gesamtpreis <> gesamtEK Then
            ShowRabattColumn = True
        End If
        If Val(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            ShowRabattColumn = True
        End If

        ' Mehrwertsteuer 19 %, wenn das erste Lieferdatum ab 2007 liegt
        Dim des_Wertsteuer As Decimal = CDbl(LangArr(459))

        Dim prevLFZAb As Date = Today()
        Try
            ' Reads the first position's LfzAb. DBNull or an absent row throws, and the catch
            ' keeps the LangArr(459) rate.
            prevLFZAb = MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzAb")
            If Year(prevLFZAb) >= 2007 Then
                des_Wertsteuer = CDec(19)
            End If
        Catch exp As Exception

        End Try


        ' ''Summen
        ' ' ''''''''''''''''''''''''''''''''''''''

        If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
            ' For codes other than D or DE, column headings sit at x 242, 339 and 505. For D and
            ' DE, the net label is at x 425 and Gesamt Menge at x 200.
            uniRepDOCPage.addParagraph(LangArr(465), 242, idxD - 3, predefinedFont.ArialBold, 10, 110, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph(LangArr(460), 339, idxD - 3, predefinedFont.ArialBold, 10, 110, 0, predefinedAlignment.Right)
        End If

        ' Gesamtpreis
        ' ''''''''''''''

        Dim A4VK_Netto_Gesamtpreis As String = ""
        If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
            uniRepDOCPage.addParagraph(LangArr(461), 505, idxD - 3, predefinedFont.ArialBold, 10, 70, 0, predefinedAlignment.Right)
        Else

            ' Verkaufspreis Netto
            ' '''''''''''''''''''''
            If Lang <> "GE" Then
                A4VK_Netto_Gesamtpreis = LangArr(461) & " " & LangArr(465)
            Else
                A4VK_Netto_Gesamtpreis = LangArr(461) & " Netto"
            End If
            uniRepDOCPage.addParagraph(A4VK_Netto_Gesamtpreis, 425, idxD - 3, predefinedFont.ArialBold, 10, 150, 0, predefinedAlignment.Right)
            uniRepDOCPage.addParagraph("Gesamt Menge", 200, idxD - 3, predefinedFont.ArialBold, 10, 150, 0, predefinedAlignment.Right)

        End If
        idxD = idxD - 12

        ' The order's Bemerkung is written in blue, 32 points under the totals line.
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 70, idxD - 32, predefinedFont.Arial, 10, predefinedColor.Blue)


        If GesamtVKWert > 0 Then uniRepDOCPage.addParagraph("(Gesamt VK: " & GesamtVKWert.ToString("#,##0.00") & " " & WaehrungBIS & ")", 370, idxD - 15, predefinedFont.Arial, 10, 200, 0, predefinedAlignment.Right)

        uniRepDOCPage.addText(LangArr(422) & ":", 70, idxD - 3, predefinedFont.ArialBold, 10)
        ' strKundenzeichen holds the formatted net total. It is printed at x 500 for every code,
        ' and also at x 237 for codes other than D or DE, where the middle column at x 334 shows
        ' 0.00.
        strKundenzeichen = VK_Netto_Gesamtpreis.ToString("#,##0.00")

        If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
            uniRepDOCPage.addParagraph(strKundenzeichen & " " & WaehrungBIS, 237, idxD - 3, predefinedFont.ArialBold, 10, 110, 0, predefinedAlignment.Right)
        End If

        If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
            Dim OtherPrice As Decimal = 0.0

            uniRepDOCPage.addParagraph(OtherPrice.ToString("#,##0.00") & " " & WaehrungBIS, 334, idxD - 3, predefinedFont.ArialBold, 10, 110, 0, predefinedAlignment.Right)
        End If

        ' D and DE show the total quantity at x 280 instead of the value columns.
        If KundeLC = "D" OrElse KundeLC = "DE" Then
            uniRepDOCPage.addParagraph(TotalCount.ToString, 280, idxD - 3, predefinedFont.ArialBold, 10, 70, 0, predefinedAlignment.Right)
        End If

        uniRepDOCPage.addParagraph(strKundenzeichen & " " & WaehrungBIS, 500, idxD - 3, predefinedFont.ArialBold, 10, 70, 0, predefinedAlignment.Right)
        ' A 2-point rule closes the summary.
        uniRepDOCPage.drawLine(25, idxD - 20, 570, idxD - 20, predefinedColor.Black, 2)

        ' Signature Area
        '''''''''''''''''''''''
        If idxD < 210 Then
            uniRepDOCPage = uniRepDOC.addPage(PageSize.A4.Height, PageSize.A4.Width)
            idxD = 740
        End If

        ' An absent Signatur column or a DBNull value leaves strKundenauftrag empty and skips the
        ' signature block.
        Try
            strKundenauftrag = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
        Catch exp As Exception
            strKundenauftrag = ""
        End Try

        If Not strKundenauftrag = "" Then
            ' Label
            uniRepDOCPage.addText(LangArr(417), 400, idxD - 75, predefinedFont.Arial, 10)

            ' The signature is drawn on an 800 by 368 white bitmap. Before the strokes, two text
            ' lines go to parseString: the EK total, item count and absolute KundenID, then the
            ' order date.
            Dim bmpPR2 As New System.Drawing.Bitmap(800, 368)
            gphDraw = System.Drawing.Graphics.FromImage(bmpPR2)
            Try
            gphDraw.FillRectangle(System.Drawing.Brushes.White, 0, 0, 800, 368)

            Call parseString(gphDraw, 0, -32, gesamtEK.ToString & " eur " & TmpCount.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString)
            Call parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

            If Not strKundenauftrag = "" Then
                ' Signatur is a hex string of 4-character points: two digits for X, two for Y. Its
                ' length must be a multiple of 4. Coordinates are scaled by 4. A Y above 127
                ' starts a new stroke at (X, Y−128) without drawing; otherwise a line runs from
                ' the previous point. E.g. "0A8A" then "0C0B" moves to (10,10) and draws from
                ' (40,40) to (48,44).
                SigData = strKundenauftrag  ' Array aufbauen

                If SigData.Length > 0 Then
                    Dim SigInt As Short = 0

                    Dim aPointX As Short = 0
                    Dim aPointY As Short = 0
                    Dim oPointX As Short = 0
                    Dim oPointY As Short = 0

                    ' Erster Punkt
                    oPointX = Short.Parse(SigData.Substring(SigInt, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                    oPointY = Short.Parse(SigData.Substring(SigInt + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

                    Do Until SigInt >= strKundenauftrag.Length
                        Dim rHexPoint As String = SigData.Substring(SigInt, 2)
                        Dim rHexPoint2 As String = SigData.Substring(SigInt + 2, 2)

                        aPointX = Short.Parse(rHexPoint, System.Globalization.NumberStyles.AllowHexSpecifier)     ' umwandeln in Dezimal
                        aPointY = Short.Parse(rHexPoint2, System.Globalization.NumberStyles.AllowHexSpecifier)     ' umwandeln in Dezimal
                        If aPointY > 127 Then   ' neue Zeile
                            oPointX = aPointX
                            oPointY = aPointY - 128
                        Else
                            gphDraw.DrawLine(szinToll, oPointX * 4, oPointY * 4, aPointX * 4, aPointY * 4)  '  Linie zeichnen
                            oPointX = aPointX
                            oPointY = aPointY
                        End If

                        SigInt += 4
                    Loop

                    ' The bitmap's resolution is cut to a quarter, matching the factor 4 used for
                    ' coordinates, before it is placed at x 400 above the signature rule.
                    If bmpPR2.HorizontalResolution > 0 Then bmpPR2.SetResolution(bmpPR2.HorizontalResolution / 4, bmpPR2.VerticalResolution / 4)
                    uniRepDOCPage.addImage(bmpPR2, 400, idxD - 64, 46, 100)

                End If
            End If

            Finally
            ' Finally disposes the bitmap and graphics even when parsing throws; the exception
            ' itself still propagates.
            bmpPR2.Dispose()
            gphDraw.Dispose()
            End Try

            uniRepDOCPage.drawLine(400, idxD - 65, 570, idxD - 65, predefinedColor.Black, 1)

        End If

        '''
        ' now for each page add the footer
        Dim pagecountx As Integer

        ' Pages are read from pdfPages by zero-based index. Each page gets four centered
        ' GetCurrentText lines and a "page n of total" line at y 75, so this loop must run after
        ' the last addPage.
        For pagecountx = 1 To uniRepDOC.pdfPages.Count

            uniRepDOCPage = uniRepDOC.pdfPages.Item(pagecountx - 1)
            ' align center:
            uniRepDOCPage.addParagraph(GetCurrentText(6), 0, 60, predefinedFont.Arial, 6, PageSize.A4.Width, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(GetCurrentText(7), 0, 50, predefinedFont.Arial, 6, PageSize.A4.Width, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(GetCurrentText(8), 0, 40, predefinedFont.Arial, 6, PageSize.A4.Width, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(GetCurrentText(9), 0, 30, predefinedFont.ArialBold, 6, PageSize.A4.Width, 0, predefinedAlignment.Center)
            uniRepDOCPage.addParagraph(LangArr(438) & " " & pagecountx & " " & LangArr(439) & " " & uniRepDOC.pdfPages.Count.ToString, 0, 75, predefinedFont.ArialBold, 8, PageSize.A4.Width, 0, predefinedAlignment.Center)
        Next

        ' Kundennr eintragen falls mehr als eine Seite
        Dim kundennr As String

        ' Pages 2 and up get a centered line at y 800 with a fixed company name, the
        ' Erfassungsnummer and the customer number.
        If uniRepDOC.pdfPages.Count > 1 Then

            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
                kundennr = LangArr(444)
            Else
                kundennr = MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString
            End If

            For pagecountx = 2 To uniRepDOC.pdfPages.Count
                uniRepDOCPage = uniRepDOC.pdfPages.Item(pagecountx - 1)
                uniRepDOCPage.addParagraph("Lorrinor Muenchen GmbH & Co. KG" & ", " & LangArr(437) & " " & Erfassungsnummer & ", " & LangArr(196) & ": " & kundennr, 0, 800, predefinedFont.Arial, 10, PageSize.A4.Width, 0, predefinedAlignment.Center)
            Next

        End If

        ' File name: VertreterID, Name1, customer number and a timestamp, joined by underscores.
        ' Punctuation and spaces are then removed, umlauts and ß spelled out, and the result
        ' uppercased; e.g. Name1 "Bär Süd (Nord)" becomes BAERSUEDNORD.
        strKundenMaterialnummer = tabVertreter.Rows(0).Item("VertreterID").ToString.Trim & "_" & tabVertreter.Rows(0).Item("Name1").ToString.Trim & "_" & kundennr & "_" & GetDateAsFilenameYYYYMMDDHHMMSS(Now)
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("/", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("\", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("*", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("""", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("'", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("<", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace(">", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace(":", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace(")", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("(", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace(".", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace(" ", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("-", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("&", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("+", "")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("Ü", "UE")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("Ä", "AE")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("Ö", "OE")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("ü", "ue")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("ä", "ae")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("ö", "oe")
        strKundenMaterialnummer = strKundenMaterialnummer.Replace("ß", "ss")
        strKundenMaterialnummer = strKundenMaterialnummer.ToUpper

        ' create PDF
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & strKundenMaterialnummer & ".pdf"
        ' The written path is left in GeneratedPDFFile.
        uniRepDOC.createPDF(GeneratedPDFFile)


    End Sub
    ''' <summary>
    ''' Writes ten GetCurrentText lines in two columns of five, at x 50 and x 230, from y 80 down to
    ''' 40 in steps of 10. MyDS is not read.
    ''' </summary>
    Public Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As pdfPage)

        uniRepDOCPage.addText(GetCurrentText(1), 50, 80, predefinedFont.Arial, 6)
        uniRepDOCPage.addText(GetCurrentText(2), 50, 70, predefinedFont.Arial, 6)
        uniRepDOCPage.addText(GetCurrentText(3), 50, 60, predefinedFont.Arial, 6)
        uniRepDOCPage.addText(GetCurrentText(4), 50, 50, predefinedFont.Arial, 6)
        uniRepDOCPage.addText(GetCurrentText(5), 50, 40, predefinedFont.Arial, 6)

        uniRepDOCPage.addText(GetCurrentText(6), 230, 80, predefinedFont.Arial, 6)
        uniRepDOCPage.addText(GetCurrentText(7), 230, 70, predefinedFont.Arial, 6)
        uniRepDOCPage.addText(GetCurrentText(8), 230, 60, predefinedFont.Arial, 6)
        uniRepDOCPage.addText(GetCurrentText(9), 230, 50, predefinedFont.Arial, 6)
        uniRepDOCPage.addText(GetCurrentText(10), 230, 40, predefinedFont.Arial, 6)

    End Sub
    ''' <summary>
    ''' Prepends zeros until the text reaches Length; e.g. ("7", 3) gives "007". Text already that
    ''' long or longer is returned unchanged.
    ''' </summary>
    Private Function StartWithZero(ByVal Text As String, ByVal Length As Integer) As String

        Dim ret As String = Text
        Do Until (ret.Length >= Length)
            ret = "0" & ret
        Loop
        StartWithZero = ret

    End Function

    ''' <summary>
    ''' Returns the text before the first '&gt;', e.g. "AB12&gt;rot" gives "AB12". Text without
    ''' '&gt;' is returned whole, and a leading '&gt;' gives an empty string.
    ''' </summary>
    Private Function GetArticle(ByVal Text As String) As String
        Dim ReText As String

        If Not (Text.IndexOf(">") = -1) Then
            ReText = Text.Substring(0, Text.IndexOf(">"))
        Else
            ReText = Text
        End If

        GetArticle = ReText

    End Function
    ''' <summary>
    ''' Returns a 20-element array whose indices 1 to 19 hold VK01 to VK19 of the
    ''' ArtikelPreislistenVK row for the given key; index 0 is not set. With no row, or any error in
    ''' the connection, query or conversion, all 19 are zero. When several rows match, the last one
    ''' read wins.
    ''' </summary>
    Public Function GetVKPrices(ByVal Preisliste As String) As Double()

        ' Declare local variables.

        Dim VKPrice As Double()
        ReDim VKPrice(19)

        Dim cmd As SqlCommand
        cmd = New SqlCommand
        Dim conn As New SqlConnection(ServerConnectionString("CSMAERZ30"))

        ' Configure the SqlCommand.

        cmd.Connection = conn
        cmd.CommandType = System.Data.CommandType.Text
        cmd.CommandText = "SELECT * FROM ArtikelPreislistenVK WHERE Preisliste = @Preisliste"
        ' A Nothing key is sent as an empty string.
        cmd.Parameters.AddWithValue("@Preisliste", If(Preisliste, String.Empty))

        If cmd.CommandText = "" Then
            For I As Integer = 1 To 19
                VKPrice(I) = 0.0
            Next

            Return VKPrice

        End If

        ' If the connection fails or SELECT statement fails,
        ' trap the error.

        Dim myReader As SqlClient.SqlDataReader
        Try
            conn.Open()

            ' CloseConnection ties the connection to the reader, and the Finally still closes it
            ' when ExecuteReader or Read throws.
            myReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If Not myReader.HasRows Then
                For I As Integer = 1 To 19
                    VKPrice(I) = 0.0
                Next
            Else
                Do While myReader.Read()
                    For I As Integer = 1 To 19

                        VKPrice(I) = Convert.ToDouble(myReader("VK" & I.ToString("00")))
                    Next

                Loop
            End If


            myReader.Close()
        Catch ex As Exception
            For I As Integer = 1 To 19
                VKPrice(I) = 0.0
            Next
        Finally
            conn.Close()
        End Try
        Return VKPrice

    End Function
    ''' <summary>
    ''' Reads all Vertreter rows with the given ID from the Customer's .mdb file under the user's
    ''' application-data folder through OLE DB. On failure a message box shows the error, and the
    ''' returned table is empty or partly filled.
    ''' </summary>
    Public Function GetVertreterTables(ByVal VertID As Integer) As DataTable


        ' Declare local variables.

        Dim TabVertreter As DataTable


        Dim sSQL As String
        Dim ReTable As New DataTable
        sSQL = " "

        sSQL = "SELECT * FROM  Vertreter WHERE (Vertreterid = " & VertID & " )"


        ' Create Instance of Connection and Command Object
        Dim strConnect As String
        strConnect = ""
        '''''
        strConnect = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), Customer & ".mdb")

        Dim conn As OleDbConnection
        conn = New OleDbConnection
        conn = New OleDbConnection(strConnect)
        Dim da As OleDbDataAdapter = New OleDbDataAdapter(sSQL, conn)
        Dim cmd As OleDbCommand = New OleDbCommand(sSQL, conn)
        da.SelectCommand = cmd

        Try
            conn.Open()
            da.Fill(ReTable)
            da.Dispose()
        Catch e As Exception
            MsgBox(e.Message)
        Finally
            conn.Close()
        End Try
        Return ReTable
    End Function
    ''' <summary>
    ''' Returns KundenText01 of the matching Kunden row, the last one if several match. With no
    ''' match, a DBNull value or any other error, the result stays an empty string.
    ''' </summary>
    Public Function GetKundenText01(ByVal KundenID As String) As String
        ' Declare local variables.

        Dim myReader As SqlClient.SqlDataReader
        Dim RetStr As String = ""
        Dim conn As New SqlConnection(ServerConnectionString("CSMAERZ30"))
        Dim cmd As SqlCommand
        Dim sSQL As String
        sSQL = "SELECT KundenText01 FROM Kunden WHERE KundenID = @KundenID"
        cmd = New SqlCommand(sSQL, conn)
        cmd.Parameters.AddWithValue("@KundenID", KundenID.Trim)
        cmd.CommandType = CommandType.Text

        ' Try to open database and read information.
        Try
            conn.Open()
            myReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While myReader.Read()
                RetStr = myReader("KundenText01")

            Loop
            myReader.Close()
        Catch e As Exception
        Finally
            conn.Close()
        End Try

        GetKundenText01 = RetStr

    End Function
    ''' <summary>
    ''' Overwrites lfzab and lfzbis with the TAB_Liefertermine dates for the trimmed week, the last
    ''' row winning if several match. With no row, the caller's values are unchanged; errors are
    ''' swallowed.
    ''' </summary>
    Public Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As Date, ByRef lfzbis As Date)
        ' Declare local variables.

        Dim cmd As SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim conn As New SqlConnection(ServerConnectionString("CSMAERZ30"))

        cmd = New SqlCommand("SELECT LfzAb, LfzBis FROM TAB_Liefertermine WHERE LieferKW = @LieferKW", conn)
        cmd.Parameters.AddWithValue("@LieferKW", lieferkw.Trim)
        cmd.CommandType = CommandType.Text

        Try
            conn.Open()

            myReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While myReader.Read()
                lfzab = Convert.ToDateTime(myReader("LfzAb"))
                lfzbis = Convert.ToDateTime(myReader("LfzBis"))

            Loop
            myReader.Close()
        Catch e As Exception
        Finally
            conn.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Filters TABLieferTermine by the trimmed week in a quoted RowFilter and returns the
    ''' Saisonname of the first match. The table must be set and contain that week, since Rows(0) is
    ''' read without a check.
    ''' </summary>
    Public Function GetTabLieferSaison(ByVal lieferkw As String) As String
        ' Declare local variables.

        Dim LieferTermin As DataTable
        Dim myView As DataView
        Dim RetStr As String = ""
        myView = New DataView(TABLieferTermine)
        myView.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"
        LieferTermin = myView.ToTable
        '
        RetStr = LieferTermin.Rows(0).Item("Saisonname").ToString

        GetTabLieferSaison = RetStr

    End Function
End Class
