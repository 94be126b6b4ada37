' Renders one order confirmation as a PDF from a DataSetConfirmAuftraege, reading the order header
' from the first row of Auftraege and its positions from Auftragspositionen. MakePDF re-sorts the
' positions and draws the sender, address and order fields. It then walks the rows once, printing
' each position with its size grid and closing a subtotal whenever the product area or the
' delivery label changes. After the totals it adds a stamped signature image and per-page footers,
' then saves the file. Along the way it fills m_Subject and KundeSentBody with tags and text for
' an accompanying message; GetTabLiefertermine supplies dates by calendar week, and parseString
' and Letter draw the stamp glyphs.
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.Data.SqlClient.SqlCommand
Imports OrderLibrary.Structs
Imports OrderLibrary.Enumerators
Imports UniReport.PDF.SplitMerge
Imports System.IO

''' <summary>
''' Order-confirmation report that overrides MakePDF; the written file path ends up in
''' GeneratedPDFFile, and the subject and body strings stay on the instance after the call.
''' </summary>
Public Class LANVOTEC2ReportClass
    Inherits ReportBaseClass

#Region " Local "
    Dim PrinterOffset As Integer = 50
    Dim m_Graphics As System.Drawing.Graphics
    Dim m_Bitmap As System.Drawing.Bitmap
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer
    ''' <summary>
    ''' Holds the hex stroke string of the signature while MakePDF decodes it; its length must be a
    ''' multiple of four, because it is read in groups of four characters.
    ''' </summary>
    Dim SigData As String
    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short

    Dim gphDraw As Graphics

    Dim strAuftragID As String
    Dim strBlankAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    Dim currVertreterID As String
    Dim m_Kunde As String ' Reale Kunde
    Dim m_ServerPath As String

    Dim m_Bestaetigung As String
    ''' <summary>
    ''' Pens are created once per instance: szinToll draws the decoded signature strokes, szinPecset
    ''' the thinner gray stamp glyphs in Letter.
    ''' </summary>
    Dim szinToll As New Pen(Color.DarkBlue, 4)
    Dim szinPecset As New Pen(Color.DimGray, 2)

    ''' <summary>
    ''' Only compared in the German-customer totals label: any value other than "GE" puts
    ''' LangArr(465) after LangArr(461) instead of the literal " Netto".
    ''' </summary>
    Dim Lang As String = "GE"

    Dim m_ConfirmDS As DataSetConfirmAuftraege
    Dim CurrentBestaetigung As String = ""

    Dim MyAppSettings As New System.Configuration.AppSettingsReader

    Dim IS_DEBUG As Boolean = False

    ''' <summary>
    ''' Message body built as text with &lt;b&gt; headings and CrLf breaks; MakePDF only appends to
    ''' it, so a second call on the same instance adds to the text of the first call.
    ''' </summary>
    Dim KundeSentBody As String = ""
    ''' <summary>
    ''' Comma-separated tags such as "Neukunde", "Bemerkung" or "Pos.Rabatt"; each addition puts ",
    ''' " first unless the string is still empty.
    ''' </summary>
    Private m_Subject As String = String.Empty

    ''' <summary>
    ''' ProduktbereichText of the order row with every space removed, e.g. "Damen Mode" becomes
    ''' "DamenMode".
    ''' </summary>
    Dim TheImageName As String = ""
    Private m_AuftragID As Integer = -1

    ''' <summary>
    ''' Default unit, replaced by each position's non-empty Einheit, so after MakePDF it holds the
    ''' last non-empty unit seen.
    ''' </summary>
    Dim AuftagsEinhet As String = "pcs"
#End Region

    ''' <summary>
    ''' Builds the whole document in one pass and writes it to
    ''' PDFFolder\Auftrag_&lt;AuftragsID&gt;.pdf. The order data is always Rows(0) of Auftraege, so
    ''' that table must hold at least one row. Vertical positions start high and decrease as content
    ''' is added, and a new page restarts the cursor at 740 whenever it drops below a threshold (170
    ''' in the position loop, 210 before the totals).
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        'Output the data
        Dim pdf As New UniReport.PDF.pdfDocument("TEST", "Galvatro")
        Dim myPage As UniReport.PDF.pdfPage = pdf.addPage(842, 595)

        'sort data view
        Dim myDV As DataView = MyDS.Tables("Auftragspositionen").DefaultView
        ' Sorting on product area, delivery text, calendar week, article group and color puts the
        ' rows of one subtotal group next to each other; the grouping loop below only compares
        ' each row with its predecessor, so this order is what makes the subtotals correct.
        myDV.Sort = "ProduktbereichText, LfzText, LfzKW, ArtikelGruppe, Farbnummer ASC"
        Dim myDT As DataTable = myDV.ToTable
        ' The sorted copy is written back into the same table instead of iterating the view,
        ' because the loop indexes Rows(LfzRow) and Rows(LfzRow - 1) directly and must see the
        ' sorted order there.
        MyDS.Tables("Auftragspositionen").Clear()
        For Each MyDR As DataRow In myDT.Rows
            MyDS.Tables("Auftragspositionen").ImportRow(MyDR)
        Next

        TheImageName = MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText").ToString().Replace(" ", "")

        'Logo
        Dim mypic As New FileInfo(ImageFolder + "\" + Customer + ".jpg")
        If mypic.Exists = True Then
            myPage.addImage(mypic.FullName, 70, 750, 59, 115)
        End If

        ' KundenID -1 marks a new customer and any other negative value a change; zero and
        ' positive IDs add no tag. For a new customer with a remark the subject becomes "Neukunde,
        ' Bemerkung".
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            If m_Subject.Length > 0 Then
                m_Subject += ", "
            End If
            m_Subject += "Neukunde"
        ElseIf MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
            If m_Subject.Length > 0 Then
                m_Subject += ", "
            End If
            m_Subject += "Änderung"
        End If

        ' A non-empty order remark goes into the message body under its own heading and adds the
        ' "Bemerkung" tag.
        If MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString().Length > 0 Then
            KundeSentBody += "" + vbCrLf + _
            "<b>Bemerkung</b>" + vbCrLf + _
            MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString() + vbCrLf
            If m_Subject.Length > 0 Then
                m_Subject += ", "
            End If
            m_Subject += "Bemerkung"
        End If

        Dim PosBemerkungPrinted As Boolean = False

        Dim PosRabatteArray As String = String.Empty
        Dim PosRabattePrinted As Boolean = False

        ' Representative row looked up by VertreterID; only its Mobil column is printed further
        ' down.
        Dim currentVertreter As DataRow = GetCurrentVertreter(CType(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID"), Integer))

        ' For VertreterID 700 the two sender lines are printed as single blanks, while the rule
        ' between them is still drawn.
        If MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") = 700 Then
            myPage.addText(" ", 70, 726, predefinedFont.neueHelvetica, 8)
            myPage.drawLine(70, 724, 295, 724)
            myPage.addText(" ", 70, 715, predefinedFont.neueHelvetica, 8)
        Else
            myPage.addText("Musterfirma GmbH - Postfach 1000 - 12345 Musterstadt", 70, 726, predefinedFont.neueHelvetica, 8)
            myPage.drawLine(70, 724, 295, 724)
            myPage.addText("Tel.: (01234)5678-0 Fax: (01234)56790", 70, 715, predefinedFont.neueHelvetica, 8)
        End If

        ' Address block: each line sits 12 points below the previous one, and Name2 and Name3 only
        ' take a line when non-empty, so street, town and country move up when they are missing.
        myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 70, 682, predefinedFont.neueHelvetica, 9)
        Dim TextHeigth As Integer = 682

        If Not MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString = "" Then
            TextHeigth -= 12
            myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 70, TextHeigth, predefinedFont.neueHelvetica, 9)
        End If

        If Not MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString = "" Then
            TextHeigth -= 12
            myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString, 70, TextHeigth, predefinedFont.neueHelvetica, 9)
        End If

        TextHeigth -= 12
        Dim Einheit As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString
        Dim Ort As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString
        myPage.addText(Einheit, 70, TextHeigth, predefinedFont.neueHelvetica, 9)
        TextHeigth -= 12
        myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & Ort, 70, TextHeigth, predefinedFont.neueHelvetica, 9)
        TextHeigth -= 12
        Dim Land As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString.ToUpper
        If Land = "D" Then
            Land = "Deutschland"
        End If
        If Land = "I" Then
            Land = "Italy"
        End If
        If Land = "F" Then
            Land = "France"
        End If
        myPage.addText(Land, 70, TextHeigth, predefinedFont.neueHelvetica, 9)

        ' Recipients for the message body: e-mail and fax joined with " ," when both exist, either
        ' one alone otherwise, empty when neither; nothing of it is printed on the page.
        Dim KundeTo As String = String.Empty
        TextHeigth -= 12
        KundeTo = MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail").ToString
        If MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString.Length > 0 Then
            If KundeTo.Length > 0 Then
                KundeTo += " ,"
            End If
            KundeTo += MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString
        End If

        myPage.addText("Auftragsnummer:", 380, 726, predefinedFont.neueHelvetica, 10)
        ' Order number is VertreterID left-padded to three digits followed by AuftragsID, e.g.
        ' VertreterID 7 and AuftragsID 1234 give "0071234".
        myPage.addParagraph(StartWithZero(Convert.ToString(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")), 3) & Convert.ToString(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID")), 370, 726, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)

        ' AuftragsartID 1 and 2 select different headline texts; any other value leaves the
        ' headline empty.
        Select Case MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID")
            Case 1
                myPage.addParagraph(LangArr(329), 370, 760, predefinedFont.neueHelveticaBold, 13, 200, 1, predefinedAlignment.Right)
            Case 2
                myPage.addParagraph(LangArr(330), 370, 760, predefinedFont.neueHelveticaBold, 13, 200, 1, predefinedAlignment.Right)
        End Select


        ' Printed as a short date in the current culture's format.
        Dim Auftragsdatum As Date = CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
        myPage.addText(LangArr(372) & ":", 380, 714, predefinedFont.neueHelvetica, 10)
        myPage.addParagraph(Auftragsdatum.ToShortDateString, 370, 714, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)

        myPage.addText(LangArr(160) & ":", 380, 700, predefinedFont.neueHelvetica, 10)
        ' A new customer (KundenID -1) gets the LangArr(444) text instead of a number; other
        ' negative IDs are printed as the number itself.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
            myPage.addParagraph(LangArr(444), 370, 700, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)
        Else
            myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString, 370, 700, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)
        End If

        myPage.addText(LangArr(324) & ":", 380, 688, predefinedFont.neueHelvetica, 10)
        myPage.addParagraph(CStr(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag")), 370, 688, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)

        ' Right-hand block continues in 12-point steps: VAT ID, representative number padded to
        ' three digits, user name and mobile number.
        Dim TheUPosY As Integer = 676
        myPage.addText(LangArr(218) & "-Ust-ID:", 380, TheUPosY, predefinedFont.neueHelvetica, 10)
        myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").ToString, 370, TheUPosY, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)

        TheUPosY -= 12
        myPage.addText(LangArr(26), 380, TheUPosY, predefinedFont.neueHelvetica, 10)
        myPage.addParagraph(StartWithZero(Convert.ToString(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")), 3), 370, TheUPosY, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)

        TheUPosY -= 12
        myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("BenutzerVollName").ToString(), 370, TheUPosY, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)

        TheUPosY -= 12
        Dim BenutzerMobil As String = ""
        myPage.addText("Mobil:", 380, TheUPosY, predefinedFont.neueHelvetica, 10)
        If MyDS.Tables("Auftraege").Columns.Contains("Mobil") Then BenutzerMobil = MyDS.Tables("Auftraege").Rows(0).Item("Mobil").ToString.Trim()
        ' The printed mobile number comes from the representative row; CStr throws if that column
        ' holds DBNull.
        myPage.addParagraph(CStr(currentVertreter("Mobil")), 370, TheUPosY, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)

        ' Val yields 0 for empty or non-numeric Valuta, so the payment-term line appears only for
        ' a positive number of days.
        Dim Valuta As Integer = Val(MyDS.Tables("Auftraege").Rows(0).Item("Valuta"))
        If Valuta > 0 Then
            Dim AuftragsDatumValuta As Date = CDate(MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum"))
            AuftragsDatumValuta = DateAdd(DateInterval.Day, Valuta, AuftragsDatumValuta)

            myPage.addText(LangArr(322), 380, 606, predefinedFont.neueHelvetica, 10)
            myPage.addParagraph(Valuta.ToString + " " + LangArr(327), 370, 606, predefinedFont.neueHelvetica, 10, 200, 1, predefinedAlignment.Right)
        End If

        myPage.addText(LangArr(346) & "/" & LangArr(446), 70, 600, predefinedFont.neueHelvetica, 10)
        ' VertreterID 53 suppresses the price column, both this header and each row's VKPreis
        ' further down; the value column is always shown.
        If MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") <> 53 Then
            myPage.addParagraph("empf.", 380, 610, predefinedFont.neueHelvetica, 10, 70, 0, predefinedAlignment.Right)
            myPage.addParagraph("VK-Preis", 380, 600, predefinedFont.neueHelvetica, 10, 70, 0, predefinedAlignment.Right)
        End If
        myPage.addParagraph("Wert", 500, 600, predefinedFont.neueHelvetica, 10, 70, 0, predefinedAlignment.Right)
        myPage.addText("Gesamt-", 480, 610, predefinedFont.neueHelvetica, 10)
        myPage.addText("VE", 480, 600, predefinedFont.neueHelvetica, 10)


        myPage.drawLine(70, 594, 570, 594)

        ' Running state for the positions: iY is the vertical cursor, iPos the printed position
        ' number, iPosAnz the sum of TotalCount, OrderWertOhneRabatt the plain sum of TotalEKWert,
        ' GesWertOhneRabatt the sum after position discounts (the figure printed as total), and
        ' OrderEKWertGes the sum of TotalVKWert.
        Dim iY As Integer = 580
        Dim iPos As Integer = 1
        Dim iPosAnz As Integer = 0
        Dim OrderWertOhneRabatt As Decimal = 0
        Dim GesWertOhneRabatt As Decimal = 0
        Dim TotalEKWertNormal As Decimal = 0
        Dim OrderEKWertGes As Decimal = 0


        ' Empty currency defaults to EUR; EUR and USD become symbols after trimming and
        ' upper-casing, and any other code is printed as it stands, e.g. " chf " becomes "CHF".
        Dim Waehrung As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
        If Waehrung.Trim() = "" Then
            Waehrung = "EUR"
        End If
        Waehrung = UCase(Waehrung.Trim())
        If Waehrung = "EUR" Then
            Waehrung = "€"
        End If
        If Waehrung = "USD" Then
            Waehrung = "$"
        End If


        ' Group state: zsGruppe is the current product area, with "--" meaning no group yet;
        ' LfzBezAb is the current delivery label; RepWertGes and CPSKT are the group's value and
        ' piece count; OrderWertGes and RepPosCountGes are the same figures for the whole product
        ' area across its delivery groups. xFactor stays 0 and only shifts the subtotal label.
        Dim zsGruppe As String = "--"
        Dim zsGruppeOld As String = ""
        Dim RepPosCount As Integer = 0
        Dim RepWertGes As Decimal = 0
        Dim RepPType As String = "--"
        Dim OrderWertGes As Decimal = 0
        Dim xFactor As Integer = 0
        Dim LfzBezAb As String = ""
        Dim LfzBezAbOld As String = ""
        Dim LfzBezBis As String = ""
        Dim PrintZwischenSumme As Boolean = True
        Dim SumBemerkung As Integer = 0
        Dim zsGruppeAkt As String = ""
        Dim CPSKT As Decimal
        Dim RepPosCountGes As Decimal
        Dim dtLfzAb As Date
        Dim dtLfzBis As Date
        Dim LfzRow As Integer
        Dim LfzVar As Byte
        Dim GroupLfzVar As Byte
        Dim MyLfz As String = ""

        ' Null delivery texts are replaced before any comparison, because later code reads LfzText
        ' with CStr and ToString on this row and on the previous one, and CStr of DBNull throws.
        For LfzRow = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            If IsDBNull(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzText")) Then
                MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzText") = LangArr(750)
            End If
        Next
        For LfzRow = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
            ' LfzVar 1 (label from LfzText) needs both a calendar week on the row and
            ' AuftragsartID 2; every other row is LfzVar 2, labelled "LfzAb - LfzBis" as short
            ' dates, so its LfzAb and LfzBis must convert to dates.
            If MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzKW").ToString().Trim().Length > 0 And CInt(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID")) = 2 Then
                MyLfz = MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzText").ToString().Trim()
                LfzVar = 1
                LfzBezBis = MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzText").ToString().Trim()
            Else
                dtLfzBis = CDate(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzBis"))
                dtLfzAb = CDate(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzAb"))
                LfzVar = 2
                LfzBezBis = System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzAb")).ToShortDateString() & " - " & System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzBis")).ToShortDateString()
            End If
            If PrintZwischenSumme = True Then
                zsGruppeAkt = CStr(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("ProduktbereichText"))
                ' A group ends when the product area or the delivery label changes. On the first
                ' row zsGruppe is still "--", so nothing is printed and the group is just opened;
                ' otherwise the subtotal of the closing group is printed before the current row.
                If zsGruppe <> MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("ProduktbereichText") Or LfzBezAb <> LfzBezBis Then
                    If zsGruppe <> "--" Then
                        ' The subtotal block needs room, so it starts on a fresh page below 170.
                        If iY < 170 Then
                            myPage = pdf.addPage(842, 595)
                            iY = 740
                        End If
                        Dim strPrintZsGruppeWert As String = RepWertGes.ToString("#,##0.00")

                        ' GroupLfzVar is the kind of the group being closed, so its label text is
                        ' read from the previous row, which is the last member of that group.
                        If GroupLfzVar = 1 Then
                            myPage.addText(zsGruppe + " - " + MyDS.Tables("Auftragspositionen").Rows(LfzRow - 1).Item("LfzText").ToString().Trim(), 70 + xFactor, iY - 5, predefinedFont.neueHelveticaBold, 10)
                        End If

                        If GroupLfzVar = 2 Then
                            myPage.addText(zsGruppe, 70 + xFactor, iY - 5, predefinedFont.neueHelveticaBold, 10)
                        End If


                        ' Piece count of the closing group at x 480, its value right-aligned in a
                        ' 70-wide box starting at x 500.
                        myPage.addText("  " & CStr(CPSKT), 480, iY - 5, predefinedFont.neueHelveticaBold, 9)

                        myPage.addParagraph(RepWertGes.ToString("#,##0.00") & " " & Waehrung, 500, iY - 5, predefinedFont.neueHelveticaBold, 9, 70, 0, predefinedAlignment.Right)

                        ' Rule 20 points under the subtotal text, then the cursor moves 22 points,
                        ' plus one more point before a possible area total.
                        myPage.drawLine(70, iY - 20, 570, iY - 20)
                        iY -= 22
                        Try
                            iY -= 1
                            ' The product-area total is printed only when the area itself changes,
                            ' not when only the delivery label does. With rows A/week1, A/week2,
                            ' B/week1, reaching the second row prints the A/week1 subtotal only;
                            ' reaching the third prints the A/week2 subtotal and then the total
                            ' for A covering both.
                            If zsGruppe <> MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("ProduktbereichText") And zsGruppe <> "--" Then
                                myPage.drawLine(299, iY, 570, iY)
                                iY -= 12
                                myPage.addParagraph(LangArr(422) + "     " + zsGruppe.ToString + ":      " + RepPosCountGes.ToString + "           " + OrderWertGes.ToString("#,##0.00") & " " & Waehrung, 299, iY, predefinedFont.neueHelveticaBold, 10, 271, 0, predefinedAlignment.Right)
                                iY -= 10
                                myPage.drawLine(299, iY, 570, iY)
                                OrderWertGes = 0 ' decimal.Zero
                                RepPosCountGes = 0
                            End If
                        Catch ex As Exception

                        End Try
                        RepWertGes = 0 ' decimal.Zero
                        ' 30 points of space after the subtotal block, then another page check so
                        ' the next row does not start below the threshold.
                        iY -= 30
                        If iY < 170 Then
                            myPage = pdf.addPage(842, 595)
                            iY = 740
                        End If
                    End If
                    ' Opening the new group: its product area, label kind and label are taken from
                    ' the current row, and the group sums restart at zero.
                    zsGruppe = CStr(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("ProduktbereichText"))
                    GroupLfzVar = LfzVar
                    If LfzVar = 1 Then
                        LfzBezAb = MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzText").ToString().Trim()
                    Else
                        LfzBezAb = System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzAb")).ToShortDateString() & " - " & System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzBis")).ToShortDateString()
                    End If

                    RepWertGes = 0 'decimal.Zero
                    CPSKT = 0 'decimal.Zero
                End If
                ' RepPosCount is 0 on the first row of a group and counts up for following rows of
                ' the same group; the previous row is compared against the group just set above,
                ' so a predecessor with a different area or label resets it.
                If LfzRow > 0 Then
                    If LfzVar = 1 Then
                        LfzBezAbOld = CStr(MyDS.Tables("Auftragspositionen").Rows((LfzRow - 1)).Item("LfzText")).Trim()
                    ElseIf IsDBNull(MyDS.Tables("Auftragspositionen").Rows((LfzRow - 1)).Item("LfzAb")) Then
                        LfzBezAbOld = ""
                    Else
                        LfzBezAbOld = System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows((LfzRow - 1)).Item("LfzAb")).ToShortDateString() & " - " & System.Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows((LfzRow - 1)).Item("LfzBis")).ToShortDateString()
                    End If
                    zsGruppeOld = CStr(MyDS.Tables("Auftragspositionen").Rows(LfzRow - 1).Item("ProduktbereichText"))
                    If zsGruppe = zsGruppeOld And LfzBezAb = LfzBezAbOld Then
                        RepPosCount += 1
                    Else
                        RepPosCount = 0
                    End If
                End If
            End If

            ' Each position remark goes into the message body, prefixed by the article code from
            ' GetArticle; the heading is added only once.
            If MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Artikelbemerkung").ToString.Length > 0 Then
                If PosBemerkungPrinted = False Then
                    KundeSentBody += "" + vbCrLf + _
                    "<b>Pos.Bemerkung</b>" + vbCrLf
                    PosBemerkungPrinted = True
                End If
                KundeSentBody += GetArticle(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Artikelgruppe").ToString) + "  " + MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Artikelbemerkung").ToString + vbCrLf
            End If

            ' Follow-on rows of a group are drawn 4 points lower than the first row of the group.
            If RepPosCount = 0 Then
                myPage.addText(iPos, 50, iY, predefinedFont.neueHelvetica, 10)
            Else
                myPage.addText(iPos, 50, iY - 4, predefinedFont.neueHelvetica, 10)
            End If
            If RepPosCount = 0 Then
                myPage.addText(GetArticle(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Artikelgruppe").ToString.Trim) + "   " + MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Bezeichnung1").ToString.Trim + "   " + MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Farbnummer").ToString.Trim + " " + MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Farbe").ToString.Trim, 70, iY, predefinedFont.neueHelvetica, 10)
            Else
                myPage.addText(GetArticle(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Artikelgruppe").ToString.Trim) + "   " + MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Bezeichnung1").ToString.Trim + "   " + MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Farbnummer").ToString.Trim + " " + MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Farbe").ToString.Trim, 70, iY - 4, predefinedFont.neueHelvetica, 10)
            End If

            Dim strPosBez1 As String = CStr(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Bezeichnung1"))
            Dim dcEKPreis As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("EKPreis"))
            Dim dcVKPreis As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("VKPreis"))
            If LfzVar = 2 Then
                dtLfzAb = CDate(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzAb"))
                dtLfzBis = CDate(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzBis"))
            End If

            ' When a calendar week is set, the dates are replaced from TAB_Liefertermine. If
            ' no row matches, the position's own dates stay (read only for LfzVar 2 rows).
            If MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzKw").ToString.Length > 0 Then
                GetTabLiefertermine(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("LfzKw").ToString, dtLfzAb, dtLfzBis)
            End If

            ' Row value (TotalEKWert) in the value column and, unless VertreterID is 53, the unit
            ' VKPreis in the price column, both 8 points below the row's text line.
            Dim dcTotalEKWert As Decimal = CDec(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalEKWert"))
            myPage.addParagraph(dcTotalEKWert.ToString("#,##0.00") & " " & Waehrung, 500, iY - 8, predefinedFont.neueHelvetica, 9, 70, 0, predefinedAlignment.Right)

            If MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") <> 53 Then
                myPage.addParagraph(dcVKPreis.ToString("#,##0.00") & " " & Waehrung, 380, iY - 8, predefinedFont.neueHelvetica, 9, 70, 0, predefinedAlignment.Right)
            End If

            Dim strEKPreis As String = ""
            Dim strVKPreis As String = ""

            Dim iStartLangererText As Short = 70
            Dim strGroesse As String = ""
            Dim strCarePriceValue As String = ""
            Dim strMenge As String = ""
            Dim strMengeValue As String = ""
            Dim strCarePriceName As String = ""
            Dim CarePreis As Decimal = 0
            Dim dcPreis As Decimal = 0
            dcPreis = CDec(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("EKPreis"))
            Dim iCounter As Short = 1

            ' Size grid over columns GR01 to GR19, ME01 to ME19 and PR01 to PR19, with names
            ' zero-padded below 10. Every non-empty size gets a 40-point column starting at x 70:
            ' size at iY-12, quantity at iY-20 and, if the quantity is positive, the position's
            ' EKPreis at iY-28. With five sizes filled the columns sit at 70, 110, 150, 190 and
            ' 230. All 57 columns must exist, and CStr and ToDecimal need non-null values.
            For iCounter = 1 To 19
                If iCounter < 10 Then
                    strGroesse = "GR0" + iCounter.ToString
                    strMenge = "ME0" + iCounter.ToString
                    strCarePriceName = "PR0" + iCounter.ToString
                Else
                    strGroesse = "GR" + iCounter.ToString
                    strMenge = "ME" + iCounter.ToString
                    strCarePriceName = "PR" + iCounter.ToString
                End If
                strCarePriceValue = CStr(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item(strGroesse))
                strMengeValue = CStr(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item(strMenge))
                CarePreis = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item(strCarePriceName))

                If Not strCarePriceValue = "" Then
                    myPage.addText(strCarePriceValue, iStartLangererText, iY - 12, predefinedFont.neueHelvetica, 7, predefinedColor.Gray)
                    ' Formatting with "#" prints nothing for a quantity of 0, so the cell stays
                    ' empty rather than showing "0".
                    myPage.addText(Format(Val(strMengeValue), "#"), iStartLangererText, iY - 20, predefinedFont.neueHelvetica, 7, predefinedColor.Gray)
                    ' CDbl needs a numeric quantity whenever the size label is filled; an empty ME
                    ' value there throws.
                    If CDbl(strMengeValue) > 0 Then
                        myPage.addText(dcPreis.ToString("#,##0.00") & " " & Waehrung, iStartLangererText, iY - 28, predefinedFont.neueHelvetica, 7) 'Preis
                    End If
                    iStartLangererText += 40
                End If
            Next

            ' Pflichtfeld GesamtAnzahl
            Dim currRepPosCount As String = Format(Val(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalCount")), "#")

            ' AnzahlSorimente
            Dim currAnzahlSortimente As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("AnzahlSortimente"))
            Dim currTotalCount As Integer = Val(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalCount"))

            Dim AuftragsEinheit As String = " " & MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Einheit")
            ' The unit of the last position with a non-empty Einheit is kept in the field.
            If Not Trim(AuftragsEinheit) = "" Then
                AuftagsEinhet = Trim(AuftragsEinheit)
            End If

            ' Count column: with TotalCount 24 and AnzahlSortimente 4 the text is "24 (4x6)". The
            ' division is floating point, so 25 pieces in 4 assortments gives 6.25 in the current
            ' culture's format. If either value is 0, nothing is printed here.
            If currTotalCount > 0 And currAnzahlSortimente > 0 Then
                If (currAnzahlSortimente = 1 Or currAnzahlSortimente > 1) Then
                    currRepPosCount += " (" & currAnzahlSortimente.ToString() & "x" & (currTotalCount / currAnzahlSortimente).ToString() & ")"
                    myPage.addText(currRepPosCount, 480, iY - 8, predefinedFont.neueHelvetica, 8, predefinedColor.Gray)
                Else
                    currRepPosCount = "        " + currRepPosCount + AuftragsEinheit
                    myPage.addText(currRepPosCount, 480, iY - 8, predefinedFont.neueHelvetica, 8, predefinedColor.Gray)
                End If
            End If

            Dim doRabattSumm As Double = 0.0
            Dim strRabattSumm As String = ""

            ' Position discounts 1 to 5: each numeric, positive value appends its text, the value
            ' with two decimals, "%" and three spaces to the line.
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt1Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt1Value")) > 0 Then
                    strRabattSumm += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt1Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt1Value")).ToString("#,##0.00") + "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt2Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt2Value")) > 0 Then
                    strRabattSumm += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt2Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt2Value")).ToString("#,##0.00") + "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt3Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt3Value")) > 0 Then
                    strRabattSumm += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt3Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt3Value")).ToString("#,##0.00") + "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt4Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt4Value")) > 0 Then
                    strRabattSumm += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt4Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt4Value")).ToString("#,##0.00") + "%   "
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt5Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt5Value")) > 0 Then
                    strRabattSumm += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt5Text").ToString + " " + Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt5Value")).ToString("#,##0.00") + "%   "
                End If
            End If

            ' Rows with any discount are listed in PosRabatteArray under the full Artikelgruppe,
            ' with the heading added once; the list joins the message body after the order
            ' discount.
            If strRabattSumm.Length > 0 Then
                If PosRabattePrinted = False Then
                    PosRabatteArray += "" + vbCrLf + _
                    "<b>Pos.Rabatt</b>" + vbCrLf
                    PosRabattePrinted = True
                End If
                PosRabatteArray += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Artikelgruppe").ToString + " " + strRabattSumm + vbCrLf
                doRabattSumm = 8.0
            End If
            ' Rows with a customer article number or a position remark are 48 points tall and
            ' print the combined message in blue 41 points below the row's top; other rows are 36
            ' points tall. Both draw the separator 31 points down.
            If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Kundenartikel"))) > 0 Then
                Dim strPosMessage As String = String.Empty
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Kundenartikel"))) > 0 Then
                    strPosMessage += LangArr(150) + ": " + Trim(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Kundenartikel")) + "   "
                End If
                strPosMessage += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Positionsbemerkung")

                myPage.addText(strPosMessage, 70, iY - 53 + 12, predefinedFont.neueHelveticaBold, 10, predefinedColor.Blue)
                myPage.drawLine(70, iY - 31, 570, iY - 31)


                iY -= 48
            Else
                myPage.drawLine(70, iY - 31, 570, iY - 31, predefinedColor.Black, 1)
                iY -= 36
            End If

            ' Position number and total pieces grow for every row; the group and area sums grow
            ' only while subtotals are enabled.
            iPos += 1
            iPosAnz += Val(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalCount"))

            If PrintZwischenSumme = True Then
                RepWertGes += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalEKWert")
                OrderWertGes += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalEKWert")
                CPSKT += Val(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalCount"))
                RepPosCountGes += Val(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalCount"))
            End If

            OrderWertOhneRabatt += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalEKWert")

            ' Discounts compound: 10% and 5% give 1 × 0.90 × 0.95 = 0.855, so a TotalEKWert of 200
            ' adds 171 to GesWertOhneRabatt. A factor of 0 (a 100% discount) adds nothing.
            Dim dcBerechneWert As Double = 1
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt1Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt1Value")) > 0 Then
                    dcBerechneWert = Math.Abs(dcBerechneWert) * (1 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt1Value")) / 100))
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt2Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt2Value")) > 0 Then
                    dcBerechneWert = Math.Abs(dcBerechneWert) * (1 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt2Value")) / 100))
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt3Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt3Value")) > 0 Then
                    dcBerechneWert = Math.Abs(dcBerechneWert) * (1 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt3Value")) / 100))
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt4Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt4Value")) > 0 Then
                    dcBerechneWert = Math.Abs(dcBerechneWert) * (1 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt4Value")) / 100))
                End If
            End If
            If IsNumeric(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt5Value")) Then
                If Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt5Value")) > 0 Then
                    dcBerechneWert = Math.Abs(dcBerechneWert) * (1 - (Convert.ToDouble(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("Rabatt5Value")) / 100))
                End If
            End If
            If dcBerechneWert > 0 Then
                GesWertOhneRabatt += CDbl(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalEKWert")) * dcBerechneWert
            End If
            OrderEKWertGes += MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalVKWert")

            ' Page check after each row, so the next row or the closing subtotal starts on a fresh
            ' page when fewer than 170 points remain.
            If iY < 170 Then
                myPage = pdf.addPage(842, 595)
                iY = 740
            End If
            ' SumBemerkung sums TotalCount just like iPosAnz and is the piece total printed in the
            ' totals area.
            SumBemerkung += Val(MyDS.Tables("Auftragspositionen").Rows(LfzRow).Item("TotalCount"))
        Next

        ' Only the country code "D" or "DE" counts as Germany; an empty code does not.
        Dim KundeLC As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeLaendercode").ToString.Trim
        ' The last group never meets a following row that differs, so its subtotal and its
        ' product-area total are printed here after the loop. Its label kind comes from the last
        ' row's LfzVar, and for kind 1 MyLfz holds the LfzText of the last row that had kind 1.
        If PrintZwischenSumme = True Then
            If Not zsGruppe = "--" Then
                If iY < 170 Then
                    iY = 740
                End If
                Dim ZsText As String = RepWertGes.ToString("#,##0.00")
                'Warengr & Liefertermin
                If LfzVar = 1 Then
                    myPage.addText(zsGruppe + " - " + MyLfz, 70 + xFactor, iY - 5, predefinedFont.neueHelveticaBold, 10)
                End If

                If LfzVar = 2 Then
                    myPage.addText(zsGruppe, 70 + xFactor, iY - 5, predefinedFont.neueHelveticaBold, 10)
                End If

                myPage.addText("  " & CStr(CPSKT), 480, iY - 5, predefinedFont.neueHelveticaBold, 9)
                myPage.addParagraph(RepWertGes.ToString("#,##0.00") & " " & Waehrung, 500, iY - 5, predefinedFont.neueHelveticaBold, 9, 70, 0, predefinedAlignment.Right)
                myPage.drawLine(70, iY - 15, 570, iY - 15)
                Try
                    iY -= 18
                    myPage.drawLine(299, iY, 570, iY)
                    iY -= 12
                    myPage.addParagraph(LangArr(422) & "     " & zsGruppe & ":      " & RepPosCountGes.ToString & "           " & OrderWertGes.ToString("#,##0.00") & " " & Waehrung, 299, iY, predefinedFont.neueHelveticaBold, 10, 271, 0, predefinedAlignment.Right)
                    iY -= 10
                    myPage.drawLine(299, iY, 570, iY)
                Catch ex As Exception

                End Try

                ' Whether KundeLC is "D" or "DE" selects one of the two totals layouts used
                ' below.
                If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
                    ' Non-German customers get the piece total here, above the totals line; German
                    ' customers get it in the totals row instead.
                    myPage.addParagraph(SumBemerkung.ToString, 460, iY - 30, predefinedFont.neueHelveticaBold, 10, 35, 0, predefinedAlignment.Right)
                End If

                ' Spacing differs by layout: 35 plus 10 points below the piece total for
                ' non-German customers, 25 points for German ones.
                If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
                    iY -= 35
                Else
                    iY -= 25
                End If
                myPage.drawLine(70, iY, 570, iY)
                If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
                    iY -= 10
                End If
            End If
            RepWertGes = 0 'decimal.Zero
            CPSKT = 0
        End If
        ' The totals, remark, VAT ID and signature need about 210 points, so a new page starts
        ' below that.
        If iY < 210 Then
            myPage = pdf.addPage(842, 595)
            iY = 740
        End If
        Dim strAuftragsRabatt As String = ""
        ' A rule is drawn whenever Rabatt is numeric, including 0; only a positive value builds
        ' the discount text.
        If IsNumeric(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) Then
            If Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
                strAuftragsRabatt = "Auftragsrabatt " + Convert.ToDouble(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")).ToString("#,##0.00") + "%   "
            End If
            myPage.drawLine(70, iY, 570, iY)
            iY -= 8
        End If

        ' Subject tags added after the positions come in a fixed order (Pos.Bemerkung, Rabatt,
        ' Pos.Rabatt), after any Neukunde/Änderung and Bemerkung tags added earlier.
        If CBool(PosBemerkungPrinted) = True Then
            If m_Subject.Length > 0 Then
                m_Subject += ", "
            End If
            m_Subject += "Pos.Bemerkung"
        End If

        ' The order-level discount is reported only in the subject and message body; the totals
        ' printed below are not reduced by it.
        If Val(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            If m_Subject.Length > 0 Then
                m_Subject += ", "
            End If
            m_Subject += "Rabatt"

            KundeSentBody += "" + vbCrLf + _
            "<b>Rabatt</b>" + vbCrLf + _
            MyDS.Tables("Auftraege").Rows(0).Item("Rabatt").ToString() + "%" + vbCrLf
        End If

        If CBool(PosRabattePrinted) = True Then
            If m_Subject.Length > 0 Then
                m_Subject += ", "
            End If
            m_Subject += "Pos.Rabatt"
        End If

        KundeSentBody += PosRabatteArray

        ' The recipient list closes the message body, after remarks, order discount and position
        ' discounts.
        KundeSentBody += "" + vbCrLf + _
        "<b>To</b>" + vbCrLf + _
        KundeTo + vbCrLf + _
        vbCrLf

        Dim DataPrinted As Boolean = False
        If Not GesWertOhneRabatt = OrderWertOhneRabatt Then
            DataPrinted = True
        End If

        If Val(MyDS.Tables("Auftraege").Rows(0).Item("Rabatt")) > 0 Then
            DataPrinted = True
        End If

        Dim MW As Decimal = CDbl(LangArr(459))

        Dim currVGDate As Date = Today
        Try
            currVGDate = CDate(MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzAb"))
            If Year(currVGDate) >= 2007 Then
                MW = 19
            End If
        Catch ex As Exception

        End Try


        ' Non-German layout: three labelled columns at x 242, 339 and 505 for net value, VAT and
        ' total; the VAT value is printed as 0.00.
        If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
            myPage.addParagraph(LangArr(465), 242, iY - 3, predefinedFont.neueHelveticaBold, 10, 110, 0, predefinedAlignment.Right)
            myPage.addParagraph(LangArr(460), 339, iY - 3, predefinedFont.neueHelveticaBold, 10, 110, 0, predefinedAlignment.Right)
        End If
        Dim UstText As String = ""
        ' German layout: a single label before the total (the literal " Netto" when Lang is "GE")
        ' plus the LangArr(487) label next to the piece count at x 280.
        If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
            myPage.addParagraph(LangArr(461), 505, iY - 3, predefinedFont.neueHelveticaBold, 10, 70, 0, predefinedAlignment.Right)
        Else
            If Not Lang = "GE" Then
                UstText = LangArr(461) + " " + LangArr(465)
            Else
                UstText = LangArr(461) + " Netto"
            End If
            myPage.addParagraph(UstText, 425, iY - 3, predefinedFont.neueHelveticaBold, 10, 150, 0, predefinedAlignment.Right)
            myPage.addParagraph(LangArr(487), 200, iY - 3, predefinedFont.neueHelveticaBold, 10, 150, 0, predefinedAlignment.Right)
        End If
        iY -= 12

        ' The order remark appears in blue 35 points below the totals row.
        myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 70, iY - 35, predefinedFont.neueHelvetica, 10, predefinedColor.Blue)
        myPage.addText(LangArr(422) & ":", 70, iY - 3, predefinedFont.neueHelveticaBold, 10)

        Dim strWertGes As String
        ' The printed total is the value after position discounts, in both layouts.
        strWertGes = GesWertOhneRabatt.ToString("#,##0.00")
        If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
            myPage.addParagraph(strWertGes & " " & Waehrung, 237, iY - 3, predefinedFont.neueHelveticaBold, 10, 110, 0, predefinedAlignment.Right)
        End If


        If Not (KundeLC = "D" OrElse KundeLC = "DE") Then
            Dim MWST As Decimal = 0
            myPage.addParagraph(MWST.ToString("#,##0.00") & " " & Waehrung, 334, iY - 3, predefinedFont.neueHelveticaBold, 10, 110, 0, predefinedAlignment.Right)
        End If

        If KundeLC = "D" OrElse KundeLC = "DE" Then
            myPage.addParagraph(SumBemerkung.ToString, 280, iY - 3, predefinedFont.neueHelveticaBold, 10, 70, 0, predefinedAlignment.Right)
        End If
        myPage.addParagraph(strWertGes & " " & Waehrung, 500, iY - 3, predefinedFont.neueHelveticaBold, 10, 70, 0, predefinedAlignment.Right)
        myPage.drawLine(70, iY - 10, 570, iY - 10, predefinedColor.Black, 2)

        ' The customer's VAT ID is repeated in blue below the totals.
        myPage.addText(LangArr(218) & "-Ust-ID:", 70, iY - 47, predefinedFont.neueHelveticaBold, 10, predefinedColor.Blue)
        myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").ToString, 150, iY - 47, predefinedFont.neueHelveticaBold, 10, 200, 1, predefinedAlignment.Left, predefinedColor.Blue)
        If iY < 210 Then
            myPage = pdf.addPage(842, 595)
            iY = 740
        End If
        ' Text at x 400, just below the signature rule drawn 65 points under iY.
        myPage.addText(LangArr(417), 400, iY - 75, predefinedFont.neueHelvetica, 10)

        ' The signature canvas is 800 × 368 pixels; the stamp text and the pen strokes share it,
        ' and it is disposed in the Finally block once the image has been placed.
        Dim SigBitmap As New Bitmap(800, 368)
        gphDraw = Graphics.FromImage(SigBitmap)
        Try

        Dim strSignatur As String
        Try
            strSignatur = CStr(MyDS.Tables("Auftraege").Rows(0).Item("Signatur"))
        Catch ex As Exception
            strSignatur = ""
        End Try

        ' White fill first, so the stamp and strokes are drawn on an opaque background.
        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        parseString(gphDraw, 0.0, -32, OrderWertOhneRabatt.ToString & " eur " & iPosAnz.ToString & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
        parseString(gphDraw, 0.0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)

        Dim strSPosX As Short
        Dim strSPosY As Short

        Dim strEPosX As Short
        Dim strEPosY As Short

        Dim strPX As String
        Dim strPY As String

        ' Signature format: groups of four hex digits, two for X and two for Y. A Y above 127
        ' means move without drawing to (X, Y-128); otherwise a line is drawn from the previous
        ' point, with all coordinates scaled by 4. Example "0A141E14": start (10,20), line to
        ' (30,20), drawn from (40,80) to (120,80). The length must be a multiple of four, or
        ' Substring throws.
        If Not strSignatur = "" Then
            SigData = strSignatur

            If SigData.Length > 0 Then

                Dim I As Short = 0
                strEPosX = 0
                strSPosX = 0
                strEPosY = 0
                strSPosY = 0

                ' The start point is seeded from the first group, so if that group has a Y up to
                ' 127, its line has zero length.
                strSPosX = Short.Parse(SigData.Substring(I, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                strSPosY = Short.Parse(SigData.Substring(I + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)


                Do While I < strSignatur.Length
                    strPX = SigData.Substring(I, 2)
                    strPY = SigData.Substring(I + 2, 2)

                    strEPosX = Short.Parse(strPX, System.Globalization.NumberStyles.AllowHexSpecifier)
                    strEPosY = Short.Parse(strPY, System.Globalization.NumberStyles.AllowHexSpecifier)

                    If strEPosY > 127 Then
                        strSPosX = strEPosX
                        strSPosY = strEPosY - 128
                    Else
                        gphDraw.DrawLine(szinToll, strSPosX * 4, strSPosY * 4, strEPosX * 4, strEPosY * 4)
                        strSPosX = strEPosX
                        strSPosY = strEPosY
                    End If

                    I = I + 4
                Loop

                ' The bitmap's DPI is divided by 4 before placement, and only when a horizontal
                ' resolution is reported; the image then sits at x 400 just above the signature
                ' rule.
                If SigBitmap.HorizontalResolution > 0 Then SigBitmap.SetResolution(SigBitmap.HorizontalResolution / 4, SigBitmap.VerticalResolution / 4)
                myPage.addImage(SigBitmap, 400, iY - 64, 46, 100)
            End If
        End If
        Finally
        SigBitmap.Dispose()
        gphDraw.Dispose()
        End Try

        myPage.drawLine(400, iY - 65, 570, iY - 65, predefinedColor.Black, 1)

        Dim iPage As Integer
        ' Footer and "page i of n" go on every page only after all pages exist, so n is the final
        ' page count.
        For iPage = 1 To pdf.pdfPages.Count
            myPage = CType(pdf.pdfPages(iPage - 1), UniReport.PDF.pdfPage)
            myPage.addParagraph("Das Haus Musterfirma bedankt sich für Ihren Auftrag. Die Preise gelten zzgl. der zum Zeitpunkt der Lieferung gültigen gesetzlichen MwST.", 0, 60, predefinedFont.neueHelvetica, 6, 595, 0, predefinedAlignment.Center)
            myPage.addParagraph("Registergericht Musterstadt · HRB 0000 · ILN 0000000000000 · Geschäftsführender Gesellschafter Max Mustermann · Geschäftsführer Erika Musterfrau, Paul Beispiel", 0, 50, predefinedFont.neueHelvetica, 6, 595, 0, predefinedAlignment.Center)
            myPage.addParagraph("Bank: HypoVereinsbank Musterstadt, Kto. Nr. 0000000 (BLZ 000 000 00) · Commerzbank Musterstadt, Kto. Nr. 0000000 (BLZ 000 000 00) · Postbank Musterstadt , Kto. Nr. 00000-000 (BLZ 000 000 00)", 0, 40, predefinedFont.neueHelvetica, 6, 595, 0, predefinedAlignment.Center)
            myPage.addParagraph("Es gelten unsere Allgemeinen Geschäftsbedingungen.", 0, 30, predefinedFont.neueHelvetica, 6, 595, 0, predefinedAlignment.Center)
            myPage.addParagraph(LangArr(438) & " " & iPage & " " & LangArr(439) & " " & pdf.pdfPages.Count.ToString, 0, 75, predefinedFont.neueHelveticaBold, 8, 595, 0, predefinedAlignment.Center)

        Next

        ' Follow-up pages get a header at y 800 with the order ID and customer; here every
        ' negative KundenID shows LangArr(444), whereas the first page does so only for -1.
        If pdf.pdfPages.Count > 1 Then
            Dim strKunde As String
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
                strKunde = LangArr(444)
            Else
                strKunde = MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString
            End If

            For iPage = 2 To pdf.pdfPages.Count
                myPage = CType(pdf.pdfPages(iPage - 1), UniReport.PDF.pdfPage)
                myPage.addParagraph("Musterfirma GmbH, " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & strKunde, 0, 800, predefinedFont.neueHelvetica, 10, 595, 0, predefinedAlignment.Center)
            Next

        End If

        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        pdf.createPDF(GeneratedPDFFile)
        ' For negative KundenIDs the terms file PDFFolder\PDF\agb.pdf is appended: both files are
        ' merged into a _tmp file, the original is deleted and the _tmp file renamed, because
        ' File.Move does not overwrite an existing target.
        If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
            Dim merger As New pdfMergerHelper
            Dim itemList As New ArrayList()
            itemList.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            itemList.Add(PDFFolder & "\PDF\agb.pdf")
            merger.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", itemList)

            File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
        End If
    End Sub

    ''' <summary>
    ''' Strips path, quote, bracket and punctuation characters plus spaces, then spells out German
    ''' umlauts and ß; "Müller &amp; Co." becomes "MuellerCo".
    ''' </summary>
    Private Function ReplaceCharsInString(ByVal source As String) As String
        Dim result As String = source
        result = result.Replace("/", "")
        result = result.Replace("\", "")
        result = result.Replace("*", "")
        result = result.Replace("""", "")
        result = result.Replace("'", "")
        result = result.Replace("<", "")
        result = result.Replace(">", "")
        result = result.Replace(":", "")
        result = result.Replace(")", "")
        result = result.Replace("(", "")
        result = result.Replace(".", "")
        result = result.Replace(" ", "")
        result = result.Replace("-", "")
        result = result.Replace("&", "")
        result = result.Replace("+", "")

        result = result.Replace("Ü", "UE")
        result = result.Replace("Ä", "AE")
        result = result.Replace("Ö", "OE")
        result = result.Replace("ü", "ue")
        result = result.Replace("ä", "ae")
        result = result.Replace("ö", "oe")
        result = result.Replace("ß", "ss")

        Return result
    End Function

    ''' <summary>
    ''' Runs a parameterized query on TAB_Liefertermine for the trimmed week. Every matching row
    ''' overwrites both ByRef dates, so with several matches the last row read wins; any exception
    ''' is caught and the dates keep what they held.
    ''' </summary>
    Public Sub GetTabLiefertermine(ByVal lieferkw As String, ByRef lfzab As Date, ByRef lfzbis As Date)
        Dim myConnectionString As New SqlClient.SqlConnection(ServerConnectionString("CSHAJO"))
        Dim cmdSelect As New SqlClient.SqlCommand("SELECT LfzAb, LfzBis FROM TAB_Liefertermine WHERE LieferKW = @LieferKW", myConnectionString)
        cmdSelect.CommandType = CommandType.Text
        cmdSelect.Parameters.AddWithValue("@LieferKW", lieferkw.Trim())
        Try
            myConnectionString.Open()
            ' CloseConnection ties the connection to the reader, and the Finally block closes it
            ' as well, so the connection ends closed on both paths.
            Dim myDReader As SqlClient.SqlDataReader = cmdSelect.ExecuteReader(CommandBehavior.CloseConnection)
            While myDReader.Read()
                lfzab = Convert.ToDateTime(myDReader("LfzAb"))
                lfzbis = Convert.ToDateTime(myDReader("LfzBis"))
            End While
            myDReader.Close()
        Catch ex As Exception

        Finally
            myConnectionString.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Draws a string as slanted glyphs: each character advances 32 pixels along a direction
    ''' rotated 0.157 radians, and the start is offset so the run is centred on the 800 × 368
    ''' canvas. For 10 characters the run is about 316 wide and 50 tall, so px starts near 242 and
    ''' py near 159, each plus the caller's offset.
    ''' </summary>
    Private Sub parseString(ByVal gr As System.Drawing.Graphics, ByVal px As Double, ByVal py As Double, ByVal s As String)

        'attempt to center block
        px += ((800 - (32 * Math.Cos(0.157) * s.Length)) / 2)
        py += ((368 - (32 * Math.Sin(0.157) * s.Length)) / 2)

        For i As Integer = 0 To s.Length - 1
            Letter(gr, px, py, s.Substring(i, 1))
            px += (32 * Math.Cos(0.157))
            py += (32 * Math.Sin(0.157))
        Next
    End Sub

    ''' <summary>
    ''' Draws one glyph on a grid 5 units wide and 10 units tall. The OH points have v 0, the OL
    ''' points v 5 and the OF points v 10, and the trailing digit is u. A grid point (u, v) maps to
    ''' (ox + u·a − v·b, oy + u·b + v·a), which is rotated by 0.157 radians and scaled to 4 pixels
    ''' per unit; Point receives the coordinates converted to integers. Characters without a case
    ''' draw nothing.
    ''' </summary>
    Private Sub Letter(ByVal g As System.Drawing.Graphics, ByVal ox As Double, ByVal oy As Double, ByVal c As String)
        Dim sz As Pen = szinPecset
        Dim a As Double = Math.Cos(0.157) * 4
        Dim b As Double = Math.Sin(0.157) * 4

        Dim OH0 As Point = New Point(ox + 0 * a - 0 * b, oy + 0 * b + 0 * a)
        Dim OL0 As Point = New Point(ox + 0 * a - 5 * b, oy + 0 * b + 5 * a)
        Dim OF0 As Point = New Point(ox + 0 * a - 10 * b, oy + 0 * b + 10 * a)

        Dim OH5 As Point = New Point(ox + 5 * a - 0 * b, oy + 5 * b + 0 * a)
        Dim OL5 As Point = New Point(ox + 5 * a - 5 * b, oy + 5 * b + 5 * a)
        Dim OF5 As Point = New Point(ox + 5 * a - 10 * b, oy + 5 * b + 10 * a)

        ' Helper points for ".", "," and ":" sit at u 2 and 3 with intermediate v values.
        Dim OH2 As Point = New Point(ox + 2 * a - 8 * b, oy + 2 * b + 8 * a)
        Dim OH2t As Point = New Point(ox + 2 * a - 12 * b, oy + 2 * b + 12 * a)
        Dim OH2p As Point = New Point(ox + 2 * a - 4 * b, oy + 2 * b + 4 * a)

        Dim OH3 As Point = New Point(ox + 3 * a - 4 * b, oy + 3 * b + 4 * a)
        Dim OH2n As Point = New Point(ox + 2 * a - 6 * b, oy + 2 * b + 6 * a)
        Dim OH3n As Point = New Point(ox + 3 * a - 6 * b, oy + 3 * b + 6 * a)

        Select Case c
            Case "/"
                g.DrawLine(sz, OH5.X, OH5.Y, OF0.X, OF0.Y)
            Case "\"
                g.DrawLine(sz, OH0.X, OH0.Y, OF5.X, OF5.Y)
            Case "-"
                g.DrawLine(sz, OL0.X, OL0.Y, OL5.X, OL5.Y)
            Case "1"
                g.DrawLine(sz, OH5.X, OH5.Y, OF5.X, OF5.Y)
            Case "2"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OL5.X, OL5.Y)
                g.DrawLine(sz, OL5.X, OL5.Y, OL0.X, OL0.Y)
                g.DrawLine(sz, OL0.X, OL0.Y, OF0.X, OF0.Y)
                g.DrawLine(sz, OF0.X, OF0.Y, OF5.X, OF5.Y)
            Case "3"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OF5.X, OF5.Y)
                g.DrawLine(sz, OF5.X, OF5.Y, OF0.X, OF0.Y)
                g.DrawLine(sz, OL5.X, OL5.Y, OL0.X, OL0.Y)
            Case "4"
                g.DrawLine(sz, OH0.X, OH0.Y, OL0.X, OL0.Y)
                g.DrawLine(sz, OL0.X, OL0.Y, OL5.X, OL5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OF5.X, OF5.Y)
            Case "5"
                g.DrawLine(sz, OH5.X, OH5.Y, OH0.X, OH0.Y)
                g.DrawLine(sz, OH0.X, OH0.Y, OL0.X, OL0.Y)
                g.DrawLine(sz, OL0.X, OL0.Y, OL5.X, OL5.Y)
                g.DrawLine(sz, OL5.X, OL5.Y, OF5.X, OF5.Y)
                g.DrawLine(sz, OF5.X, OF5.Y, OF0.X, OF0.Y)
            Case "6"
                g.DrawLine(sz, OH5.X, OH5.Y, OH0.X, OH0.Y)
                g.DrawLine(sz, OH0.X, OH0.Y, OF0.X, OF0.Y)
                g.DrawLine(sz, OF0.X, OF0.Y, OF5.X, OF5.Y)
                g.DrawLine(sz, OF5.X, OF5.Y, OL5.X, OL5.Y)
                g.DrawLine(sz, OL5.X, OL5.Y, OL0.X, OL0.Y)
            Case "7"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OF5.X, OF5.Y)
            Case "8"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OF5.X, OF5.Y)
                g.DrawLine(sz, OF5.X, OF5.Y, OF0.X, OF0.Y)
                g.DrawLine(sz, OF0.X, OF0.Y, OH0.X, OH0.Y)
                g.DrawLine(sz, OL0.X, OL0.Y, OL5.X, OL5.Y)
            Case "9"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OF5.X, OF5.Y)
                g.DrawLine(sz, OF5.X, OF5.Y, OF0.X, OF0.Y)
                g.DrawLine(sz, OL0.X, OL0.Y, OH0.X, OH0.Y)
                g.DrawLine(sz, OL0.X, OL0.Y, OL5.X, OL5.Y)
            Case "0"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OF5.X, OF5.Y)
                g.DrawLine(sz, OF5.X, OF5.Y, OF0.X, OF0.Y)
                g.DrawLine(sz, OF0.X, OF0.Y, OH0.X, OH0.Y)
            ' Period and comma share the same short vertical stroke.
            Case "."
                g.DrawLine(sz, OH2.X, OH2.Y, OH2t.X, OH2t.Y)
            Case ","
                g.DrawLine(sz, OH2.X, OH2.Y, OH2t.X, OH2t.Y)
            Case " "
                Exit Sub
            Case "e"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OF5.X, OF5.Y, OF0.X, OF0.Y)
                g.DrawLine(sz, OF0.X, OF0.Y, OH0.X, OH0.Y)
                g.DrawLine(sz, OL0.X, OL0.Y, OL5.X, OL5.Y)
            Case "u"
                g.DrawLine(sz, OH5.X, OH5.Y, OF5.X, OF5.Y)
                g.DrawLine(sz, OF5.X, OF5.Y, OF0.X, OF0.Y)
                g.DrawLine(sz, OF0.X, OF0.Y, OH0.X, OH0.Y)
            Case "r"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OL5.X, OL5.Y)
                g.DrawLine(sz, OL5.X, OL5.Y, OL0.X, OL0.Y)
                g.DrawLine(sz, OL0.X, OL0.Y, OF5.X, OF5.Y)
                g.DrawLine(sz, OF0.X, OF0.Y, OH0.X, OH0.Y)
            Case "p"
                g.DrawLine(sz, OH0.X, OH0.Y, OH5.X, OH5.Y)
                g.DrawLine(sz, OH5.X, OH5.Y, OL5.X, OL5.Y)
                g.DrawLine(sz, OL5.X, OL5.Y, OL0.X, OL0.Y)
                g.DrawLine(sz, OH0.X, OH0.Y, OF0.X, OF0.Y)
            Case ":"
                g.DrawLine(sz, OH2p.X, OH2p.Y, OH3.X, OH3.Y)
                g.DrawLine(sz, OH2n.X, OH2n.Y, OH3n.X, OH3n.Y)
        End Select
    End Sub

    ''' <summary>
    ''' Left-pads with zeros up to Length; longer text is returned unchanged, e.g. ("7", 3) gives
    ''' "007" and ("1234", 3) gives "1234".
    ''' </summary>
    Private Function StartWithZero(ByVal Text As String, ByVal Length As Integer) As String
        Dim StrReturn As String
        StrReturn = Text

        Do While Len(StrReturn) < Length
            StrReturn = "0" + StrReturn
        Loop

        Return StrReturn
    End Function


#Region " GetArticle "
    ''' <summary>
    ''' Returns the part before the first "&gt;", e.g. "AB12&gt;Shirt" gives "AB12"; without a
    ''' "&gt;", IndexOf returns -1 and Substring throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Function GetArticle(ByVal Text As String) As String
        Dim StrReturn As String
        StrReturn = Text.Substring(0, Text.IndexOf(">"))
        Return StrReturn
    End Function
#End Region

End Class
