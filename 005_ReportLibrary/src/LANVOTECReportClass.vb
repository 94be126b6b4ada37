' Builds a printable order confirmation as a PDF file for one order, from an order header table
' ("Auftraege") and a positions table ("Auftragspositionen"). CreatePDF copies the rows of the
' requested order into a typed DataSetConfirmAuftraege and passes it to MakePDF, which lays out
' the address block, the header fields, grouped position rows with subtotals, the totals row, and
' a stamp-and-signature image. The image is drawn on a bitmap with parseString and Letter, which
' render a small rotated stroke font, and the signature is decoded from a hex string of points.
' Before MakePDF runs, the caller must fill LangArr, PDFFolder, ImageFolder and Customer. MakePDF
' also appends text to the KundeSentBody and m_Subject fields.
Imports UniReport.HtmlRtf
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators
Imports UniReport.PDF.SplitMerge
Imports System.IO
Imports OrderLibrary
Public Class LANVOTECReportClass
    Private PrinterOffset As Integer = 50
    Private m_Graphics As Graphics
    Private m_Bitmap As Bitmap
    Dim hasCapture As Boolean

    Dim oldX, oldY As Integer
    Dim SigData As String
    Dim SigMoves As Short
    Dim SigArrayX(500) As Short
    Dim SigArrayY(500) As Short
    Dim gphDraw As Graphics
    ''' <summary>
    ''' Pen for the decoded signature strokes in MakePDF; szinPecset below is the thinner grey pen
    ''' that Letter uses for the stamp characters.
    ''' </summary>
    Dim szinToll As Pen = New Pen(Color.DarkBlue, 4)
    Dim szinPecset As Pen = New Pen(Color.DimGray, 2)

    ''' <summary>
    ''' Label texts read by numeric index, for example LangArr(372) for the date label and
    ''' LangArr(444) for the customer field when KundenID is -1. Nothing in this class fills the
    ''' array, so the caller must load it before MakePDF. LangArr(459) must parse as a number,
    ''' because MakePDF converts it with CDbl; if it does not, the outer Catch turns the call into a
    ''' False result.
    ''' </summary>
    Public LangArr(1000) As String
    ''' <summary>
    ''' Output folder: MakePDF writes "Auftrag_&lt;id&gt;.pdf" here and, for negative customer IDs,
    ''' reads "PDF\agb.pdf" below it.
    ''' </summary>
    Public PDFFolder As String = String.Empty
    ''' <summary>
    ''' Set by MakePDF to the full path of the written file just before the PDF is created, so it
    ''' holds the path even if a later merge step fails.
    ''' </summary>
    Public GeneratedPDFFile As String = String.Empty
    ''' <summary>
    ''' Customer and ImageFolder together give the logo path ImageFolder\Customer.jpg; if that file
    ''' does not exist, the logo is skipped and nothing fails.
    ''' </summary>
    Public Customer As String = String.Empty
    Public ImageFolder As String = String.Empty
    Dim strAuftragID As String
    Dim strBlankAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    ''' <summary>
    ''' Chooses the wording of the German totals header in MakePDF: "GE" gives LangArr(461) plus "
    ''' Netto", any other value gives LangArr(461) plus LangArr(465).
    ''' </summary>
    Dim Lang As String = "GE"

    Dim currVertreterID As String
    Dim m_Kunde As String
    Dim m_ServerPath As String
    Dim m_Bestaetigung As String
    Dim RowsArr(100) As String
    Private m_ConfirmDS As DataSetConfirmAuftraege

    Dim CurrentBestaetigung As String = ""

    Dim MyAppSettings As New System.Configuration.AppSettingsReader
    Dim IS_DEBUG As Boolean = False
    ''' <summary>
    ''' MakePDF only appends to this text (order remark, position remarks, the "To" line), and
    ''' nothing in this class clears it, so repeated calls on one instance keep adding to it.
    ''' </summary>
    Dim KundeSentBody As String = ""
    ''' <summary>
    ''' Comma-separated list of flags ("Neukunde", "Änderung", "Bemerkung", "Pos.Bemerkung") built
    ''' by MakePDF. Like KundeSentBody, it only grows.
    ''' </summary>
    Dim m_Subject As String = String.Empty
    Dim TheImageName As String = ""
    Dim m_AuftragID As Integer = -1
    ''' <summary>
    ''' Holds the last non-empty "Einheit" value seen in the position loop; it stays "pcs" if every
    ''' position's unit is blank.
    ''' </summary>
    Dim AuftagsEinhet As String = "pcs"

    ''' <summary>This layout reads no database, so the login data is not kept.</summary>
    Public Sub setLoginData(ByVal user As String, ByVal password As String, ByVal server As String, ByVal port As String)
    End Sub
    ''' <summary>
    ''' Narrows the caller's tables to one order and copies the matching rows into a fresh typed
    ''' dataset, so MakePDF always sees only that order's header and positions. It returns MakePDF's
    ''' result: True once the file is written, False on any failure inside MakePDF.
    ''' </summary>
    Public Function CreatePDF(ByVal OrderDS As DataSet, ByVal AuftragsID As Integer) As Boolean
        Dim MyDS As New DataSetConfirmAuftraege
        Dim RowCounter As Integer

        ' The RowFilter is set on the tables' DefaultView, which belongs to the caller's DataSet,
        ' so the filter is still active on those views after this method returns.
        Dim auftraegeDV As DataView = CType(OrderDS.Tables("Auftraege"), DataTable).DefaultView
        Dim auftragspositionenDV As DataView = CType(OrderDS.Tables("Auftragspositionen"), DataTable).DefaultView
        auftraegeDV.RowFilter = "AuftragsID = " & AuftragsID.ToString
        auftragspositionenDV.RowFilter = "AuftragsID = " & AuftragsID.ToString
        ' ImportRow copies each filtered row, values and row state, into the typed table; columns
        ' are matched by name, so the source tables need the column names MakePDF reads.
        For RowCounter = 0 To auftraegeDV.ToTable.Rows.Count - 1
            MyDS.Tables("Auftraege").ImportRow(auftraegeDV.ToTable.Rows(RowCounter))
        Next
        For RowCounter = 0 To auftragspositionenDV.ToTable.Rows.Count - 1
            MyDS.Tables("Auftragspositionen").ImportRow(auftragspositionenDV.ToTable.Rows(RowCounter))
        Next
        Return MakePDF(MyDS, AuftragsID)
    End Function
    ''' <summary>
    ''' Lays out the whole document in one pass. The header data comes from row 0 of "Auftraege", so
    ''' an empty header table throws at once. Any exception anywhere in the layout, file write or
    ''' merge is caught at the end, and the method returns False without passing on the error. Y
    ''' coordinates count downward as the layout moves down a page. A new page starts at 740
    ''' whenever the running LineHeight falls below a threshold (170 inside the position loop, 210
    ''' before the totals and signature blocks).
    ''' </summary>
    Public Function MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer) As Boolean
        Dim Result As Boolean
        Dim ProduktArt As String = String.Empty

        Dim myDocument As New pdfDocument("TEST", "Galvatro")
        Dim myPage As pdfPage
        Try
            ' Every page, including later ones added by the page-break checks, is created with the
            ' same 842/595 size arguments; the footers assume a 595-wide text area centred from x
            ' 0.
            myPage = myDocument.addPage(842, 595)

            'Logo
            TheImageName = MyDS.Tables("Auftraege").Rows(0).Item("ProduktbereichText").ToString().Replace(" ", "")

            ' The logo file name comes from the Customer field, not from the product area text
            ' computed just above.
            Dim ImageFI As FileInfo = New FileInfo((ImageFolder & "\" & Customer & ".jpg"))
            If (ImageFI.Exists) Then
                myPage.addImage(ImageFI.FullName, 70, 750, 59, 115)
            End If

            ' The KundenID item is compared late-bound: exactly -1 adds "Neukunde" to the subject,
            ' and any other negative ID adds "Änderung". IDs of zero or above add nothing.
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
            ' A non-empty order remark goes into both the mail body (with a bold heading) and the
            ' subject flags. It is also printed on the PDF below the totals.
            If MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString().Length > 0 Then
                KundeSentBody += vbCrLf & "<b>Bemerkung</b>" & vbCrLf & MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung").ToString() & vbCrLf
                If m_Subject.Length > 0 Then
                    m_Subject += ", "
                End If
                m_Subject += "Bemerkung"
            End If
            Dim anzKO As Boolean = False
            Dim sKundeBody As String = String.Empty
            Dim bPosBem As Boolean = False

            '--------------------------------------------------------------------
            'Absender
            myPage.addText("Muster Textil GmbH - Postfach 1000 - 12345 Musterstadt", 70, 726, predefinedFont.Arial, 8)
            myPage.drawLine(70, 724, 295, 724)
            myPage.addText("Tel.: (01234) 5678-0 Fax: (01234) 56789", 70, 715, predefinedFont.Arial, 8)

            'Anschrift
            myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1").ToString, 70, 682, predefinedFont.Arial, 9)
            ' The address lines are 12 points apart, starting at y 682. The optional Name2 and
            ' Name3 lines only take space when they are non-empty. With both empty, the street
            ' goes to 670, the postcode/town to 658 and the country to 646.
            Dim abst As Integer = 682
            If MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString <> "" Then
                abst -= 12
                myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2").ToString, 70, abst, predefinedFont.Arial, 9)
            End If
            If MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString <> "" Then
                abst -= 12
                myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3").ToString, 70, abst, predefinedFont.Arial, 9)
            End If
            abst -= 12
            myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse").ToString, 70, abst, predefinedFont.Arial, 9)
            abst -= 12
            myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString, 70, abst, predefinedFont.Arial, 9)
            abst -= 12
            ' Only the upper-cased codes "D", "I" and "F" are turned into country names; any other
            ' value is printed as the upper-cased code itself, and an empty value prints an empty
            ' line.
            Dim TempKunde As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeLand").ToString.ToUpper()
            If TempKunde = "D" Then
                TempKunde = "Deutschland"
            End If
            If TempKunde = "I" Then
                TempKunde = "Italy"
            End If
            If TempKunde = "F" Then
                TempKunde = "France"
            End If
            myPage.addText(TempKunde, 70, abst, predefinedFont.Arial, 9)

            Dim EMailAddresse As String = String.Empty

            abst -= 12
            ' E-mail and fax are joined with " ," when both exist: "mail" and "fax" give "mail
            ' ,fax", and a missing e-mail gives just "fax". The result is only used in the mail
            ' body's "To" section.
            EMailAddresse = MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail").ToString
            If MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString.Length > 0 Then
                If EMailAddresse.Length > 0 Then
                    EMailAddresse += " ,"
                End If
                EMailAddresse += MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax").ToString
            End If

            'Auftragsnummer:
            myPage.addText("Auftragsnummer:", 380, 726, predefinedFont.Arial, 10)
            ' Order number = VertreterID left-padded to three digits followed by AuftragsID:
            ' VertreterID 7 and AuftragsID 1234 print as "0071234". The values are right-aligned
            ' in a 200-wide box starting at x 370, so they end at x 570 on the same row as the
            ' label at x 380.
            myPage.addParagraph(StartWithZero(Convert.ToString(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")), 3) & Convert.ToString(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID")), 370, 726, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)
            myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartText"), 370, 760, predefinedFont.ArialBold, 13, 200, 1, predefinedAlignment.justifyRight)

            'Datum
            Dim DateOrder3 As Date
            Dim DateOrder4 As Date
            ' Auftragsdatum is assigned straight to a Date, so a DBNull order date throws and the
            ' call returns False.
            DateOrder3 = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
            myPage.addText(LangArr(372) & ":", 380, 714, predefinedFont.Arial, 10)
            myPage.addParagraph(DateOrder3.ToShortDateString, 370, 714, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)

            'Kunde
            myPage.addText(LangArr(160) & ":", 380, 700, predefinedFont.Arial, 10)
            ' Here only KundenID -1 prints LangArr(444) instead of the number; the repeated header
            ' on later pages uses LangArr(444) for every negative ID.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") = -1 Then
                myPage.addParagraph(LangArr(444), 370, 700, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)
            Else
                myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString, 370, 700, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)
            End If
            'Kundenauftrag
            myPage.addText(LangArr(324) & ":", 380, 688, predefinedFont.Arial, 10)
            myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag"), 370, 688, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)

            'deutsche UstID:
            Dim i As Integer = 676
            ' The variable i first serves as the y position of the right-hand header rows (676,
            ' then 12 lower per row) and is later reused as the position row index. Because of
            ' that, all header rows must be drawn before the position loop starts.
            myPage.addText(LangArr(218) & "-Ust-ID:", 380, i, predefinedFont.Arial, 10)
            myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").ToString, 370, i, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)
            i -= 12
            myPage.addText(LangArr(26), 380, i, predefinedFont.Arial, 10)
            myPage.addParagraph(StartWithZero(Convert.ToString(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID")), 3), 370, i, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)

            i -= 12
            myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("BenutzerVollName").ToString, 370, i, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)
            i -= 12
            'Telefon
            Dim TopText As String = ""
            myPage.addText("Mobil:", 380, i, predefinedFont.Arial, 10)
            TopText = MyDS.Tables("Auftraege").Rows(0).Item("KundeMobil").ToString.Trim

            myPage.addParagraph(TopText, 370, i, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)

            'Valuta 
            Dim Valuta As Integer
            ' Val reads the leading number of the Valuta value, so blank or non-numeric text gives
            ' 0 and the row is left out. For Valuta 30, the row shows "30 " followed by
            ' LangArr(327), one step below the mobile number.
            Valuta = Val(MyDS.Tables("Auftraege").Rows(0).Item("Valuta"))
            If Valuta > 0 Then
                Dim DateOrderA As Date
                DateOrderA = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
                DateOrderA = DateAdd(DateInterval.Day, Valuta, DateOrderA)

                i -= 12
                myPage.addText(LangArr(322), 380, i, predefinedFont.Arial, 10)
                myPage.addParagraph(Valuta.ToString & " " & LangArr(327), 370, i, predefinedFont.Arial, 10, 200, 1, predefinedAlignment.justifyRight)
            End If


            'Tabellenkopf
            myPage.addText(LangArr(346) & "/" & LangArr(446), 70, 600, predefinedFont.Arial, 10)
            ' The "empf. VK-Preis" column is printed for every VertreterID except 53. The same
            ' test at the price cell in the position loop keeps the header and rows consistent.
            If MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") <> 53 Then
                myPage.addParagraph("empf.", 380, 610, predefinedFont.Arial, 10, 70, , predefinedAlignment.justifyRight)
                myPage.addParagraph("VK-Preis", 380, 600, predefinedFont.Arial, 10, 70, , predefinedAlignment.justifyRight)
            End If

            myPage.addParagraph("Wert", 500, 600, predefinedFont.Arial, 10, 70, , predefinedAlignment.justifyRight)

            myPage.addText("Gesamt-", 480, 610, predefinedFont.Arial, 10)
            myPage.addText("VE", 480, 600, predefinedFont.Arial, 10)
            myPage.drawLine(70, 594, 570, 594)

            ' Running layout and totals state for the position loop: LineHeight is the y of the
            ' current row, TotalAmountEUR and TotalAmountExEUR are per-group value and count, and
            ' TotalAmount, TotalAmountVK, TotalKGCount and TotalPositionCounter span the whole
            ' order.
            Dim LineHeight As Integer = 580
            Dim CurrentPosition As Integer = 1
            Dim TotalKGCount As Integer = 0
            Dim TotalAmount As Decimal = 0
            Dim TotalAmountVK As Decimal = 0
            Dim TotalSumValue As Decimal = 0
            Dim TotalEuroKGValue As Decimal = 0

            Dim TotalAmountExEUR As Decimal
            Dim AnzahlProduktbereich As Decimal

            Dim TheText As String = String.Empty
            Dim Kurs As String
            Dim DateOrder As Date
            Dim DateOrder2 As Date

            Dim AnzahlProSortiment As String
            Dim AnzahlKO As Decimal
            Dim ZusammengesetzterGenre As String

            ' "--" marks "no group open yet", so the first position starts a group without drawing
            ' a subtotal for an empty one.
            ZusammengesetzterGenre = "--"
            Dim LastGenre As String = ""
            Dim AnzahlVorProduktbereich As Integer = 0
            Dim TotalAmountEUR As Decimal = 0
            Dim LastGenre2 As String = "--"
            Dim TotalPreisValue As Decimal = 0
            Dim OldPA As Integer = 0
            Dim ZusammengesetzterText As String = ""
            Dim LfztextSum As String = ""
            Dim ZIZ As String = ""

            Dim Splitter As Boolean = True

            Dim TotalPositionCounter As Integer = 0

            Dim LfzTEXTART As Byte
            Dim GroupLfzTEXTART As Byte
            ' The currency text placed after every amount: blank becomes EUR, then EUR prints as
            ' "€" and USD as "$". Any other code prints as itself, trimmed and upper-cased, so
            ' "chf" shows as "CHF".
            Kurs = MyDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
            If Kurs.Trim = "" Then
                Kurs = "EUR"
            End If
            Kurs = UCase(Kurs.Trim)
            If Kurs = "EUR" Then
                Kurs = "€"
            End If
            If Kurs = "USD" Then
                Kurs = "$"
            End If
            ' One pass per position row in table order. Groups are formed only from consecutive
            ' rows with the same key, so rows with the same product area that are not adjacent
            ' produce separate groups and subtotals.
            For i = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1
                ' Delivery text type 1 uses the free LfzText; it is chosen only when LfzKW is
                ' non-empty and the order's AuftragsartID is 2. Otherwise the row is type 2 and
                ' needs valid LfzAb and LfzBis dates: converting a DBNull date throws and ends the
                ' call with False. ZIZ holds this row's delivery text for the group comparison.
                If (MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzKW").ToString.Trim.Length > 0 And CInt(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartID")) = 2) Then
                    ProduktArt = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzText").ToString.Trim
                    LfzTEXTART = 1
                    ZIZ = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzText").ToString.Trim
                Else
                    DateOrder2 = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzBis")
                    DateOrder = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb")
                    LfzTEXTART = 2
                    ZIZ = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb")).ToShortDateString & " - " & Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzBis")).ToShortDateString
                End If

                ' Splitter is never set to anything but True here, so the grouping, subtotals and
                ' group sums always run.
                If Splitter = True Then
                    ' The group key is the product area text plus the delivery text. When either
                    ' differs from the open group, the open group's subtotal is drawn first, under
                    ' its last row, and then the new group is started.
                    If (ZusammengesetzterGenre <> MyDS.Tables("Auftragspositionen").Rows(i).Item("ProduktbereichText") Or ZusammengesetzterText <> ZIZ) Then
                        If ZusammengesetzterGenre <> "--" Then

                            ' The subtotal needs room, so below 170 it moves to the top of a fresh
                            ' page before being drawn.
                            If LineHeight < 170 Then
                                myPage = myDocument.addPage(842, 595)
                                LineHeight = 740
                            End If

                            Dim CurrentBestaetigung1 As String = TotalAmountEUR.ToString("#,##0.00")
                            ' The group heading uses the previous row's LfzText, because i-1 is
                            ' the last row of the group being closed. i is at least 1 here, since
                            ' the first row always finds the "--" sentinel.
                            If GroupLfzTEXTART = 1 Then
                                myPage.addText(ZusammengesetzterGenre & " - " & MyDS.Tables("Auftragspositionen").Rows(i - 1).Item("LfzText").ToString.Trim, 70 + OldPA, LineHeight - 5, predefinedFont.ArialBold, 10)
                            End If
                            If GroupLfzTEXTART = 2 Then
                                myPage.addText(ZusammengesetzterGenre, 70 + OldPA, LineHeight - 5, predefinedFont.ArialBold, 10)
                            End If

                            ' The count subtotal is the sum of Val(TotalCount) over the group's
                            ' rows, printed with two leading spaces in the count column at x 480.
                            myPage.addText("  " & TotalAmountExEUR, 480, LineHeight - 5, predefinedFont.ArialBold, 9)

                            myPage.addParagraph(TotalAmountEUR.ToString("#,##0.00") & " " & Kurs, 500, LineHeight - 5, predefinedFont.ArialBold, 9, 70, , predefinedAlignment.justifyRight)
                            myPage.drawLine(70, LineHeight - 20, 570, LineHeight - 20)
                            LineHeight = LineHeight - 30
                        End If

                        ' Opens the new group with this row's product area, delivery type and
                        ' delivery text, and resets the group sums to zero so that only this
                        ' group's rows add to them.
                        ZusammengesetzterGenre = MyDS.Tables("Auftragspositionen").Rows(i).Item("ProduktbereichText")
                        GroupLfzTEXTART = LfzTEXTART
                        If LfzTEXTART = 1 Then
                            ZusammengesetzterText = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzText").ToString.Trim
                        Else
                            ZusammengesetzterText = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb")).ToShortDateString & " - " & Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzBis")).ToShortDateString
                        End If


                        TotalAmountEUR = 0
                        TotalAmountExEUR = 0
                    End If

                    ' AnzahlVorProduktbereich counts how many rows directly before this one share
                    ' its group key. Rows A, A, B give 0, 1, 0. A previous row whose LfzAb is
                    ' DBNull compares as an empty delivery text.
                    If i > 0 Then
                        If LfzTEXTART = 1 Then
                            LfztextSum = MyDS.Tables("Auftragspositionen").Rows(i - 1).Item("LfzText").ToString.Trim
                        ElseIf IsDBNull(MyDS.Tables("Auftragspositionen").Rows(i - 1).Item("LfzAb")) Then
                            LfztextSum = ""
                        Else
                            LfztextSum = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i - 1).Item("LfzAb")).ToShortDateString & " - " & Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(i - 1).Item("LfzBis")).ToShortDateString
                        End If


                        LastGenre = MyDS.Tables("Auftragspositionen").Rows(i - 1).Item("ProduktbereichText")
                        If ZusammengesetzterGenre = LastGenre And ZusammengesetzterText = LfztextSum Then
                            AnzahlVorProduktbereich += 1
                        Else

                            AnzahlVorProduktbereich = 0
                        End If
                    End If
                End If

                ' Position remarks go only into the mail body, not the PDF: the "Pos.Bemerkung"
                ' heading is written once, before the first remark, and each remark line starts
                ' with the article group text up to ">".
                If MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung").ToString.Length > 0 Then
                    If Not bPosBem Then
                        KundeSentBody += vbCrLf & "<b>Pos.Bemerkung</b>" & vbCrLf
                        bPosBem = True
                    End If
                    KundeSentBody += GetArticle(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe").ToString) & "  " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelbemerkung").ToString & vbCrLf

                End If

                ' The first row of a group sits at LineHeight; later rows in the same group are
                ' drawn 4 points lower.
                If AnzahlVorProduktbereich = 0 Then
                    myPage.addText(CStr(CurrentPosition), 50, LineHeight, predefinedFont.Arial, 10)
                Else
                    myPage.addText(CStr(CurrentPosition), 50, LineHeight - 4, predefinedFont.Arial, 10)
                End If

                If AnzahlVorProduktbereich = 0 Then
                    myPage.addText(GetArticle(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe").ToString.Trim) & "   " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1").ToString.Trim & "   " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbnummer").ToString.Trim & " " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbe").ToString.Trim, 70, LineHeight, predefinedFont.Arial, 10)
                Else
                    myPage.addText(GetArticle(MyDS.Tables("Auftragspositionen").Rows(i).Item("Artikelgruppe").ToString.Trim) & "   " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1").ToString.Trim & "   " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbnummer").ToString.Trim & " " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Farbe").ToString.Trim, 70, LineHeight - 4, predefinedFont.Arial, 10)
                End If


                TheText = MyDS.Tables("Auftragspositionen").Rows(i).Item("Bezeichnung1")

                Dim pr_EK As Decimal
                Dim pr_VK As Decimal

                pr_EK = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")
                pr_VK = MyDS.Tables("Auftragspositionen").Rows(i).Item("VKPreis")
                If LfzTEXTART = 2 Then
                    DateOrder = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzAb")
                    DateOrder2 = MyDS.Tables("Auftragspositionen").Rows(i).Item("LfzBis")
                End If

                Dim pr_gV As Decimal
                ' TotalEKWert is the row value shown in the "Wert" column and the amount summed
                ' into all the value totals below.
                pr_gV = MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")

                myPage.addParagraph(pr_gV.ToString("#,##0.00") & " " & Kurs, 500, LineHeight - 8, predefinedFont.Arial, 9, 70, , predefinedAlignment.justifyRight)
                ' VKPreis is printed only for agents other than 53, matching the header test at
                ' the table head.
                If MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") <> 53 Then
                    myPage.addParagraph(pr_VK.ToString("#,##0.00") & " " & Kurs, 380, LineHeight - 8, predefinedFont.Arial, 9, 70, , predefinedAlignment.justifyRight)
                End If

                Dim GrText As String
                Dim GrMenge As String
                Dim GrWert As String
                Dim TextPositionX As Short

                Dim GrText2 As String
                Dim GrMenge2 As String
                Dim GrWert2 As Decimal

                Dim TotalME As Decimal

                Dim PosText As String = ""
                Dim PosMenge As String = ""
                TextPositionX = 70
                GrText = ""
                GrText2 = ""
                GrMenge = ""
                GrMenge2 = ""
                GrWert = ""
                GrWert2 = 0
                TotalME = 0
                ' TotalME holds the row's EKPreis, which is the amount printed under each size
                ' that has a positive quantity.
                TotalME = MyDS.Tables("Auftragspositionen").Rows(i).Item("EKPreis")

                ' Reads up to 19 size slots per row from columns GR01..GR19 (size text) and
                ' ME01..ME19 (quantity), and also PR01..PR19. For j below 10 a zero is inserted,
                ' so j = 3 reads GR03, ME03 and PR03, while j = 12 reads GR12.
                For j As Short = 1 To 19
                    If j < 10 Then
                        GrText = "GR0" & j
                        GrMenge = "ME0" & j
                        GrWert = "PR0" & j
                    Else
                        GrText = "GR" & j
                        GrMenge = "ME" & j
                        GrWert = "PR" & j
                    End If


                    GrText2 = MyDS.Tables("Auftragspositionen").Rows(i).Item(GrText)
                    GrMenge2 = MyDS.Tables("Auftragspositionen").Rows(i).Item(GrMenge)
                    GrWert2 = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(i).Item(GrWert))

                    ' Only sizes with text take a column, each 40 points wide from x 70. If GR01
                    ' is "S", GR02 is empty and GR03 is "M", then S is drawn at x 70 and M at x
                    ' 110.
                    If GrText2 <> "" Then
                        myPage.addText(GrText2, TextPositionX, LineHeight - 12, predefinedFont.Arial, 7, predefinedColor.black)
                        myPage.addText(Format(Val(GrMenge2), "#"), TextPositionX, LineHeight - 20, predefinedFont.Arial, 7, predefinedColor.black)

                        ' CDbl needs a numeric quantity text for every size that has a name; an
                        ' empty or non-numeric ME value throws here and the call returns False.
                        If CDbl(GrMenge2) > 0 Then
                            myPage.addText(TotalME.ToString("#,##0.00") & " " & Kurs, TextPositionX, LineHeight - 28, predefinedFont.Arial, 7)
                        End If
                        TextPositionX = TextPositionX + 40
                    End If
                Next

                Dim TotalCount As String

                ' Format with "#" prints no digits for zero, so a row with TotalCount 0 shows no
                ' count.
                TotalCount = Format(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")), "#")
                Dim AnzahlSortimente As Integer = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("AnzahlSortimente")))

                Dim AnzahlTotal As Integer = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount")))

                ' A space is put in front of the unit, and the trimmed value updates AuftagsEinhet
                ' only when it is not empty.
                Dim Szam1 As String = " " & MyDS.Tables("Auftragspositionen").Rows(i).Item("Einheit")
                If Trim(Szam1) <> "" Then
                    AuftagsEinhet = Trim(Szam1)
                End If

                ' With both counts positive, the count gets a breakdown: TotalCount 24 with 4
                ' assortments prints "24 (4x6)". The division gives a Double, so 25 with 4 prints
                ' "25 (4x6.25)", with the decimal sign of the current culture.
                If AnzahlTotal > 0 And AnzahlSortimente > 0 Then
                    If AnzahlSortimente = 1 Or AnzahlSortimente > 1 Then
                        TotalCount += " (" & AnzahlSortimente.ToString & "x" & (AnzahlTotal / AnzahlSortimente).ToString & ")"
                        myPage.addText(TotalCount, 480, LineHeight - 8, predefinedFont.Arial, 8, predefinedColor.black)
                    Else
                        TotalCount = "        " & TotalCount & Szam1
                        myPage.addText(TotalCount, 480, LineHeight - 8, predefinedFont.Arial, 8, predefinedColor.black)
                    End If
                End If

                ' A row with a customer article number or position remark gets an extra dark-blue
                ' line, and the row advances by 48 points instead of 36.
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then
                    Dim Pos_Bem As String = String.Empty

                    If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel"))) > 0 Then
                        Pos_Bem += LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(i).Item("Kundenartikel")) & "   "
                    End If
                    Pos_Bem += MyDS.Tables("Auftragspositionen").Rows(i).Item("Positionsbemerkung")
                    myPage.addText(Pos_Bem, 70, LineHeight - 53 + 12, predefinedFont.ArialBold, 10, predefinedColor.darkBlue)

                    myPage.drawLine(70, LineHeight - 31, 570, LineHeight - 31)
                    LineHeight = LineHeight - 48
                Else
                    ' A row without remarks is closed by a thin grey rule 31 points below its top,
                    ' and the next row starts 36 points lower.
                    myPage.drawLine(70, LineHeight - 31, 570, LineHeight - 31, predefinedColor.grey, 1)
                    LineHeight = LineHeight - 36
                End If


                CurrentPosition = CurrentPosition + 1
                ' Order-wide piece count: each row adds the leading number of its TotalCount, so
                ' blank or non-numeric values add 0.
                TotalKGCount = TotalKGCount + Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))

                ' The per-group sums feed the subtotal drawn when the group closes;
                ' TotalPreisValue and AnzahlProduktbereich add the same row values over the whole
                ' order.
                If Splitter = True Then
                    TotalAmountEUR += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
                    TotalPreisValue += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")
                    TotalAmountExEUR += Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
                    AnzahlProduktbereich += Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
                End If
                TotalAmount += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")

                ' kurs2 is fixed at 1.0, so TotalAmountVK receives the same TotalEKWert amounts as
                ' TotalAmount, through a Double product.
                Dim kurs2 As Double = 1.0

                If kurs2 > 0 Then
                    TotalAmountVK += CDbl(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalEKWert")) * kurs2
                End If

                ' Sums the rows' TotalVKWert separately from the TotalEKWert-based totals.
                TotalEuroKGValue += MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalVKWert")

                ' The page break is checked after the row is drawn, so a row that starts just
                ' above 170 is still finished on the current page; the next row then starts at 740
                ' on a new page.
                If LineHeight < 170 Then
                    myPage = myDocument.addPage(842, 595)
                    LineHeight = 740
                End If
                ' TotalPositionCounter adds the same Val(TotalCount) amounts as TotalKGCount and
                ' is printed in the totals area.
                TotalPositionCounter += Val(MyDS.Tables("Auftragspositionen").Rows(i).Item("TotalCount"))
            Next i

            ' Only the country code "D" or "DE" counts as Germany; an empty code does not.
            Dim KundeLC As String = MyDS.Tables("Auftraege").Rows(0).Item("KundeLaendercode").ToString.Trim
            If Splitter = True Then
                ' The last group is never closed by a key change inside the loop, so its subtotal
                ' is drawn here. In this block the count is printed and extra space is left only
                ' for countries other than "D" and "DE".
                If ZusammengesetzterGenre <> "--" Then

                    If LineHeight < 170 Then
                        LineHeight = 740
                    End If

                    Dim CurrentBestaetigung2 As String = TotalAmountEUR.ToString("#,##0.00")
                    If LfzTEXTART = 1 Then
                        myPage.addText(ZusammengesetzterGenre & " - " & ProduktArt, 70 + OldPA, LineHeight - 5, predefinedFont.ArialBold, 10)
                    End If
                    If LfzTEXTART = 2 Then
                        myPage.addText(ZusammengesetzterGenre, 70 + OldPA, LineHeight - 5, predefinedFont.ArialBold, 10)
                    End If

                    myPage.addText("  " & TotalAmountExEUR, 480, LineHeight - 5, predefinedFont.ArialBold, 9)

                    myPage.addParagraph(TotalAmountEUR.ToString("#,##0.00") & " " & Kurs, 500, LineHeight - 5, predefinedFont.ArialBold, 9, 70, , predefinedAlignment.justifyRight)
                    myPage.drawLine(70, LineHeight - 15, 570, LineHeight - 15)
                    'kicsi hack a sorvég kezelésére 2.13!!!
                    If KundeLC <> "D" AndAlso KundeLC <> "DE" Then
                        myPage.addParagraph(TotalPositionCounter.ToString, 460, LineHeight - 30, predefinedFont.ArialBold, 14, 35, , predefinedAlignment.justifyRight)
                    End If
                    'kicsi hack a sorvég kezelésére 2.12!!!
                    If KundeLC <> "D" AndAlso KundeLC <> "DE" Then
                        LineHeight = LineHeight - 35
                    Else
                        LineHeight = LineHeight - 25
                    End If
                    myPage.drawLine(70, LineHeight, 570, LineHeight)

                    'kicsi hack a sorvég kezelésére 2.11!!!
                    If KundeLC <> "D" AndAlso KundeLC <> "DE" Then
                        LineHeight = LineHeight - 10
                    End If
                End If
                TotalAmountEUR = 0
                TotalAmountExEUR = 0
            End If

            Dim SendKundeBody As String = ""

            ' The totals block needs more room than a position row, hence the higher threshold of
            ' 210 before it.
            If LineHeight < 210 Then
                myPage = myDocument.addPage(842, 595)
                LineHeight = 740
            End If

            myPage.drawLine(70, LineHeight, 570, LineHeight)
            LineHeight = LineHeight - 8

            'Total Sum


            If bPosBem Then
                ' The "Pos.Bemerkung" flag is added to the subject only if at least one position
                ' had an Artikelbemerkung.
                If m_Subject.Length > 0 Then
                    m_Subject += ", "
                End If
                m_Subject += "Pos.Bemerkung"
            End If

            KundeSentBody += sKundeBody

            ' The "To" section lists the e-mail and fax text gathered from the header row.
            KundeSentBody += vbCrLf & "<b>To</b>" & vbCrLf & EMailAddresse & vbCrLf & vbCrLf


            Dim AmountNewPrices As Boolean = False


            If TotalAmountVK <> TotalAmount Then
                AmountNewPrices = True
            End If

            ' CDbl parses LangArr(459) with the current culture; then, if the first position's
            ' LfzAb can be read as a Date from year 2007 on, the value is replaced by 19. A failed
            ' read is ignored inside its own Try, and the parsed value is kept.
            Dim TotalSkontoValue As Decimal = CDec(CDbl(LangArr(459)))


            DateOrder4 = Today
            Try
                DateOrder4 = MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzAb")
                If Year(DateOrder4) >= 2007 Then
                    TotalSkontoValue = 19
                End If
            Catch ex As Exception
            End Try

            ' For countries other than "D" and "DE" (including an empty code), the totals header
            ' has three right-aligned columns at x 242, 339 and 505. The German layout uses two
            ' differently placed headers instead.
            If KundeLC <> "D" AndAlso KundeLC <> "DE" Then
                myPage.addParagraph(LangArr(465), 242, LineHeight - 3, predefinedFont.ArialBold, 10, 110, , predefinedAlignment.justifyRight)
                myPage.addParagraph(LangArr(460), 339, LineHeight - 3, predefinedFont.ArialBold, 10, 110, , predefinedAlignment.justifyRight)
            End If


            Dim sRePrice As String = ""

            If KundeLC <> "D" AndAlso KundeLC <> "DE" Then
                myPage.addParagraph(LangArr(461), 505, LineHeight - 3, predefinedFont.ArialBold, 10, 70, , predefinedAlignment.justifyRight)
            Else
                If Lang <> "GE" Then
                    sRePrice = LangArr(461) & " " & LangArr(465)
                Else
                    sRePrice = LangArr(461) & " Netto"
                End If
                myPage.addParagraph(sRePrice, 425, LineHeight - 3, predefinedFont.ArialBold, 10, 150, , predefinedAlignment.justifyRight)
                myPage.addParagraph(LangArr(487), 200, LineHeight - 3, predefinedFont.ArialBold, 10, 150, , predefinedAlignment.justifyRight)
            End If


            ' The totals row sits 12 points below the header row, and the order remark is printed
            ' 35 points below that.
            LineHeight = LineHeight - 12

            ' The order remark goes to the PDF without a length check, so an empty remark draws an
            ' empty line.
            myPage.addText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"), 70, LineHeight - 35, predefinedFont.Arial, 10, predefinedColor.darkBlue)



            myPage.addText(LangArr(422) & ":", 70, LineHeight - 3, predefinedFont.ArialBold, 10)


            ' The printed grand total is TotalAmountVK, formatted with thousands separators and
            ' two decimals: 12345.5 shows as "12,345.50" under an invariant-style culture.
            Dim TempTotalAmountExEUR As String = TotalAmountVK.ToString("#,##0.00")

            If KundeLC <> "D" AndAlso KundeLC <> "DE" Then
                myPage.addParagraph(TempTotalAmountExEUR & " " & Kurs, 237, LineHeight - 3, predefinedFont.ArialBold, 10, 110, , predefinedAlignment.justifyRight)
            End If

            ' For countries other than Germany, the middle column always shows 0.00 in the order
            ' currency.
            If KundeLC <> "D" AndAlso KundeLC <> "DE" Then
                Dim RePreis As Decimal = 0.0
                myPage.addParagraph(RePreis.ToString("#,##0.00") & " " & Kurs, 334, LineHeight - 3, predefinedFont.ArialBold, 10, 110, , predefinedAlignment.justifyRight)
            End If
            ' German customers get the total piece count in the totals row instead of the two
            ' extra amount columns.
            If KundeLC = "D" OrElse KundeLC = "DE" Then
                myPage.addParagraph(TotalPositionCounter.ToString, 280, LineHeight - 3, predefinedFont.ArialBold, 10, 70, , predefinedAlignment.justifyRight)
            End If

            myPage.addParagraph(TempTotalAmountExEUR & " " & Kurs, 500, LineHeight - 3, predefinedFont.ArialBold, 10, 70, , predefinedAlignment.justifyRight)


            ' A 2-point grey rule closes the totals row; the customer VAT ID line below it repeats
            ' the value shown in the header.
            myPage.drawLine(70, LineHeight - 10, 570, (LineHeight - 10), predefinedColor.grey, 2)

            'Hersteller UST-ID
            myPage.addText(LangArr(218) & "-Ust-ID:", 70, LineHeight - 47, predefinedFont.ArialBold, 10, predefinedColor.darkBlue)
            myPage.addParagraph(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID").ToString, 150, LineHeight - 47, predefinedFont.ArialBold, 10, 200, 1, predefinedAlignment.justifyLeft, predefinedColor.darkBlue)

            'New page
            If LineHeight < 210 Then
                ' Makes sure the signature area, drawn up to 75 points below LineHeight, fits on
                ' the page.
                myPage = myDocument.addPage(842, 595)
                LineHeight = 740
            End If


            'ALAIRAT
            myPage.addText(LangArr(417), 400, LineHeight - 75, predefinedFont.Arial, 10)

            ' The stamp and signature are drawn on an 800x368 bitmap. parseString and Letter
            ' center their text on these dimensions, and the signature strokes are scaled by 4
            ' into the same space.
            Dim SigBitmap As Bitmap
            SigBitmap = New Bitmap(800, 368)
            gphDraw = Graphics.FromImage(SigBitmap)

            Dim ElsoSzam As Short
            Dim X1 As Short
            Dim Y1 As Short
            Dim X2 As Short
            Dim Y2 As Short
            Dim tpx As String
            Dim tpy As String
            Dim Sign As String
            ' A missing Signatur column or DBNull value is treated as no signature. In that case
            ' the bitmap is drawn but never added to the page, so the stamp text does not appear
            ' either.
            Try
                Sign = CStr(MyDS.Tables("Auftraege").Rows(0).Item("Signatur"))
            Catch ex As Exception
                Sign = ""
            End Try

            Try
            ' The white fill gives the image an opaque background before the stamp and strokes are
            ' drawn.
            gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)
            ' First stamp line, 32 pixels above center: order total, " eur ", piece count, " p ",
            ' and the absolute KundenID. Only characters that Letter knows are drawn; any other
            ' character leaves a blank advance.
            parseString(gphDraw, 0, -32, TotalAmount.ToString() & " eur " & TotalKGCount.ToString() & " p " & Math.Abs(MyDS.Tables("Auftraege").Rows(0).Item("KundenID")).ToString)
            ' Second stamp line, 32 pixels below center: the order date's ToString text, which
            ' depends on the current culture.
            parseString(gphDraw, 0, 32, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsDatum").ToString)
            ' The signature is a hex string of 4-character points, two hex digits each for X and
            ' Y. Its length must be a multiple of 4; otherwise Substring throws, the bitmap and
            ' Graphics are released in the Catch, and MakePDF returns False.
            If Sign <> "" Then
                SigData = Sign
                If SigData.Length > 0 Then
                    ElsoSzam = 0
                    X1 = 0
                    Y1 = 0
                    X2 = 0
                    Y2 = 0
                    ' The first point is read before the loop and then read again in the first
                    ' pass, so the first line drawn has zero length. For "0A0C1014" the points are
                    ' (10,12) and (16,20), drawn as a line from (40,48) to (64,80).
                    X1 = Int16.Parse(SigData.Substring(ElsoSzam, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                    Y1 = Int16.Parse(SigData.Substring(ElsoSzam + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
                    While ElsoSzam < Sign.Length
                        tpx = SigData.Substring(ElsoSzam, 2)
                        tpy = SigData.Substring(ElsoSzam + 2, 2)
                        X2 = Int16.Parse(tpx, System.Globalization.NumberStyles.AllowHexSpecifier)
                        Y2 = Int16.Parse(tpy, System.Globalization.NumberStyles.AllowHexSpecifier)
                        ' A Y value above 127 marks a pen-up: the point moves the cursor without
                        ' drawing, and 128 is taken off Y. "0A8C" moves to (10,12).
                        If Y2 > 127 Then
                            X1 = X2
                            Y1 = Y2 - 128
                        Else
                            ' Each coordinate is multiplied by 4, so two hex digits (0-255) map to
                            ' 0-1020 pixels; parts beyond the 800x368 bitmap are cut off.
                            gphDraw.DrawLine(szinToll, X1 * 4, Y1 * 4, X2 * 4, Y2 * 4)
                            X1 = X2
                            Y1 = Y2
                        End If
                        ElsoSzam += 4
                    End While
                    ' Dividing the resolution by 4 changes only the DPI stored in the bitmap (96
                    ' becomes 24), not its pixels; the size on the page is set by the addImage
                    ' arguments.
                    If SigBitmap.HorizontalResolution > 0 Then SigBitmap.SetResolution((SigBitmap.HorizontalResolution / 4), (SigBitmap.VerticalResolution / 4))
                    ' The image is placed at x 400, just above the grey signature rule drawn at
                    ' LineHeight - 65.
                    myPage.addImage(SigBitmap, 400, LineHeight - 64, 46, 100)
                End If
            End If

            Catch
                ' Releases the bitmap and Graphics on failure before rethrowing, so the outer
                ' Catch still turns the error into a False result. The success path releases them
                ' right after this block.
                SigBitmap.Dispose()
                gphDraw.Dispose()
                Throw
            End Try

            SigBitmap.Dispose()
            gphDraw.Dispose()

            myPage.drawLine(400, LineHeight - 65, 570, LineHeight - 65, predefinedColor.grey, 1)

            Dim bx As Integer

            ' Footers are added after all pages exist, because the page counter needs the final
            ' page count. pdfPages is indexed from zero, so page bx is at bx - 1.
            For bx = 1 To myDocument.pdfPages.Count
                myPage = myDocument.pdfPages(bx - 1)
                myPage.addParagraph("Das Haus Muster Textil bedankt sich für Ihren Auftrag. Die Preise gelten zzgl. der zum Zeitpunkt der Lieferung gültigen gesetzlichen MwST.", 0, 60, predefinedFont.Arial, 6, 595, , predefinedAlignment.justifyCenter)
                myPage.addParagraph("Registergericht Musterstadt · HRB 0000 · ILN 0000000000000 · Geschäftsführer Max Mustermann", 0, 50, predefinedFont.Arial, 6, 595, , predefinedAlignment.justifyCenter)
                myPage.addParagraph("Bank: Musterbank Musterstadt, Kto. Nr. 1234567 (BLZ 000 000 00)", 0, 40, predefinedFont.Arial, 6, 595, , predefinedAlignment.justifyCenter)
                myPage.addParagraph("Es gelten unsere Allgemeinen Geschäftsbedingungen.", 0, 30, predefinedFont.Arial, 6, 595, , predefinedAlignment.justifyCenter)
                ' Page counter line: LangArr(438), page number, LangArr(439), page count. With
                ' three pages, the second page reads "<438> 2 <439> 3".
                myPage.addParagraph(LangArr(438) & " " & bx & " " & LangArr(439) & " " & myDocument.pdfPages.Count.ToString, 0, 75, predefinedFont.ArialBold, 8, 595, , predefinedAlignment.justifyCenter)

            Next

            ' From page 2 on, each page gets a header line at y 800 with the order ID and the
            ' customer number; any negative KundenID is shown as LangArr(444).
            If myDocument.pdfPages.Count > 1 Then
                Dim KDS As String
                If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
                    KDS = LangArr(444)
                Else
                    KDS = MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString
                End If
                For bx = 2 To myDocument.pdfPages.Count
                    myPage = myDocument.pdfPages(bx - 1)
                    myPage.addParagraph("Muster Textil GmbH, " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString & ", " & LangArr(196) & ": " & KDS, 0, 800, predefinedFont.Arial, 10, 595, , predefinedAlignment.justifyCenter)
                Next
            End If
            ' The file name depends only on AuftragsID, so a second run for the same order writes
            ' to the same path.
            GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
            myDocument.createPDF(GeneratedPDFFile)

            ' For negative customer IDs, agb.pdf from the PDF subfolder is appended. The merge
            ' writes a "_tmp" file first; only after that is the single-order file deleted and the
            ' merged file renamed to the final name, so the merged file ends up at
            ' GeneratedPDFFile.
            If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
                Dim MyMerger As New pdfMergerHelper
                Dim TempArray As New ArrayList

                TempArray.Add(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
                TempArray.Add(PDFFolder & "\PDF\" & "agb.pdf")

                MyMerger.MergeFiles(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", TempArray)
                File.Delete(PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
                File.Move(PDFFolder & "\Auftrag_" & AuftragsID.ToString & "_tmp.pdf", PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf")
            End If

            Result = True
        Catch ex As Exception
            ' Any failure, from a missing column to a file error, gives False without passing on
            ' the exception; a PDF may already have been written when a later step fails.
            Result = False
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Draws s as a line of stamp characters along a baseline tilted by 0.157 radians, centered on
    ''' the 800x368 bitmap and shifted by px and py. Each character advances 32*cos(0.157) ≈ 31.6
    ''' pixels in x and 32*sin(0.157) ≈ 5.0 pixels in y.
    ''' </summary>
    Friend Sub parseString(ByVal gr As Graphics, _
       ByVal px As Double, ByVal py As Double, ByVal s As String)
        ' The start point centers the whole string: for 20 characters the run is about 632 by 100
        ' pixels, so x starts at (800 - 632) / 2 ≈ 84 and y at (368 - 100) / 2 ≈ 134, plus the px
        ' and py offsets.
        px += (800 - 32 * Math.Cos(0.157) * s.Length) / 2.0
        py += (368 - 32 * Math.Sin(0.157) * s.Length) / 2.0
        For i As Integer = 0 To s.Length - 1
            Letter(gr, px, py, s.Substring(i, 1))
            px += 32 * Math.Cos(0.157)
            py += 32 * Math.Sin(0.157)
        Next



    End Sub 'parseString 
    ''' <summary>
    ''' Draws one character at (ox, oy) as straight segments between grid points on axes rotated by
    ''' 0.157 radians. One grid unit is sz = 4 pixels, so cx ≈ 3.95 and cy ≈ 0.63.
    ''' </summary>
    Friend Sub Letter(ByVal g As Graphics, ByVal ox As Double, _
       ByVal oy As Double, ByVal c As String)

        Dim tp As Pen = szinPecset

        Dim sz As Double = 4
        Dim cx As Double = Math.Cos(0.157) * sz
        Dim cy As Double = Math.Sin(0.157) * sz

        ' The grid works like a seven-segment cell in bitmap coordinates, where y grows downward:
        ' p0 is top-left, p1 top-right (5 units across, about 20 pixels), m1 and p2 are the middle
        ' left and right (5 units down), and m2 and p3 are the bottom left and right (10 units
        ' down, about 40 pixels).
        Dim p0 As New Point(CType(ox + 0, Integer), _
            CType(oy + 0, Integer))

        ' -

        Dim m1 As New Point(CType(ox + 0 * cx - 5 * cy, Integer), _
            CType(oy + 0 * cy + 5 * cx, Integer))
        Dim m2 As New Point(CType(ox + 0 * cx - 10 * cy, Integer), _
            CType(oy + 0 * cy + 10 * cx, Integer))

        ' |

        Dim p1 As New Point(CType(ox + 5 * cx - 0 * cy, Integer), _
            CType(oy + 5 * cy + 0 * cx, Integer))
        Dim p2 As New Point(CType(ox + 5 * cx - 5 * cy, Integer), _
            CType(oy + 5 * cy + 5 * cx, Integer))
        Dim p3 As New Point(CType(ox + 5 * cx - 10 * cy, Integer), _
            CType(oy + 5 * cy + 10 * cx, Integer))

        ' +

        Dim v1 As New Point(CType(ox + 2 * cx - 8 * cy, Integer), _
            CType(oy + 2 * cy + 8 * cx, Integer))
        Dim v2 As New Point(CType(ox + 2 * cx - 12 * cy, Integer), _
            CType(oy + 2 * cy + 12 * cx, Integer))

        ' -

        Dim k1 As New Point(CType(ox + 2 * cx - 4 * cy, Integer), _
            CType(oy + 2 * cy + 4 * cx, Integer))
        Dim k2 As New Point(CType(ox + 3 * cx - 4 * cy, Integer), _
            CType(oy + 3 * cy + 4 * cx, Integer))

        ' -

        Dim w1 As New Point(CType(ox + 2 * cx - 6 * cy, Integer), _
            CType(oy + 2 * cy + 6 * cx, Integer))
        Dim w2 As New Point(CType(ox + 3 * cx - 6 * cy, Integer), _
            CType(oy + 3 * cy + 6 * cx, Integer))


        ' Only "/", "\", "-", the digits, ".", ",", ":" and the lowercase letters e, u, r, p have
        ' strokes. Any other character, including uppercase letters, draws nothing, but
        ' parseString still advances past it.
        Select Case c

            Case "/"
                g.DrawLine(tp, p1.X, p1.Y, m2.X, m2.Y)

            Case "\"
                g.DrawLine(tp, p0.X, p0.Y, p3.X, p3.Y)

            Case "-"
                g.DrawLine(tp, m1.X, m1.Y, p2.X, p2.Y)

            Case "1"
                g.DrawLine(tp, p1.X, p1.Y, p3.X, p3.Y)

            Case "2"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p1.X, p1.Y, p2.X, p2.Y)
                g.DrawLine(tp, p2.X, p2.Y, m1.X, m1.Y)
                g.DrawLine(tp, m1.X, m1.Y, m2.X, m2.Y)
                g.DrawLine(tp, m2.X, m2.Y, p3.X, p3.Y)

            Case "3"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p1.X, p1.Y, p3.X, p3.Y)
                g.DrawLine(tp, p3.X, p3.Y, m2.X, m2.Y)
                g.DrawLine(tp, p2.X, p2.Y, m1.X, m1.Y)

            Case "4"
                g.DrawLine(tp, p0.X, p0.Y, m1.X, m1.Y)
                g.DrawLine(tp, m1.X, m1.Y, p2.X, p2.Y)
                g.DrawLine(tp, p1.X, p1.Y, p3.X, p3.Y)

            Case "5"
                g.DrawLine(tp, p1.X, p1.Y, p0.X, p0.Y)
                g.DrawLine(tp, p0.X, p0.Y, m1.X, m1.Y)
                g.DrawLine(tp, m1.X, m1.Y, p2.X, p2.Y)
                g.DrawLine(tp, p2.X, p2.Y, p3.X, p3.Y)
                g.DrawLine(tp, p3.X, p3.Y, m2.X, m2.Y)

            Case "6"
                g.DrawLine(tp, p1.X, p1.Y, p0.X, p0.Y)
                g.DrawLine(tp, p0.X, p0.Y, m2.X, m2.Y)
                g.DrawLine(tp, m2.X, m2.Y, p3.X, p3.Y)
                g.DrawLine(tp, p3.X, p3.Y, p2.X, p2.Y)
                g.DrawLine(tp, p2.X, p2.Y, m1.X, m1.Y)

            Case "7"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p1.X, p1.Y, p3.X, p3.Y)

            Case "8"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p1.X, p1.Y, p3.X, p3.Y)
                g.DrawLine(tp, p3.X, p3.Y, m2.X, m2.Y)
                g.DrawLine(tp, m2.X, m2.Y, p0.X, p0.Y)
                g.DrawLine(tp, m1.X, m1.Y, p2.X, p2.Y)

            Case "9"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p1.X, p1.Y, p3.X, p3.Y)
                g.DrawLine(tp, p3.X, p3.Y, m2.X, m2.Y)
                g.DrawLine(tp, m1.X, m1.Y, p0.X, p0.Y)
                g.DrawLine(tp, m1.X, m1.Y, p2.X, p2.Y)

            Case "0"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p1.X, p1.Y, p3.X, p3.Y)
                g.DrawLine(tp, p3.X, p3.Y, m2.X, m2.Y)
                g.DrawLine(tp, m2.X, m2.Y, p0.X, p0.Y)

            Case "."
                g.DrawLine(tp, v1.X, v1.Y, v2.X, v2.Y)

            Case ","
                g.DrawLine(tp, v1.X, v1.Y, v2.X, v2.Y)

            ' Space has no strokes; the gap comes only from the advance in parseString.
            Case " "


            Case "e"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p3.X, p3.Y, m2.X, m2.Y)
                g.DrawLine(tp, m2.X, m2.Y, p0.X, p0.Y)
                g.DrawLine(tp, m1.X, m1.Y, p2.X, p2.Y)

            Case "u"
                g.DrawLine(tp, p1.X, p1.Y, p3.X, p3.Y)
                g.DrawLine(tp, p3.X, p3.Y, m2.X, m2.Y)
                g.DrawLine(tp, m2.X, m2.Y, p0.X, p0.Y)

            Case "r"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p1.X, p1.Y, p2.X, p2.Y)
                g.DrawLine(tp, p2.X, p2.Y, m1.X, m1.Y)
                g.DrawLine(tp, m1.X, m1.Y, p3.X, p3.Y)
                g.DrawLine(tp, m2.X, m2.Y, p0.X, p0.Y)

            Case "p"
                g.DrawLine(tp, p0.X, p0.Y, p1.X, p1.Y)
                g.DrawLine(tp, p1.X, p1.Y, p2.X, p2.Y)
                g.DrawLine(tp, p2.X, p2.Y, m1.X, m1.Y)
                g.DrawLine(tp, p0.X, p0.Y, m2.X, m2.Y)

            Case ":"
                g.DrawLine(tp, k1.X, k1.Y, k2.X, k2.Y)
                g.DrawLine(tp, w1.X, w1.Y, w2.X, w2.Y)

        End Select

    End Sub 'Letter 
    ''' <summary>
    ''' Left-pads Text with zeros until it is Length characters long: ("7", 3) gives "007", and text
    ''' that is already long enough, such as "1234", is returned unchanged.
    ''' </summary>
    Private Function StartWithZero(ByVal Text As String, ByVal Length As Integer) As String
        Dim Result As String
        Result = Text
        While Len(Result) < Length
            Result = "0" & Result
        End While
        Return Result
    End Function

    ''' <summary>
    ''' Returns the part of Text before the first "&gt;": "AB12&gt;shirt" gives "AB12". Text without
    ''' "&gt;" makes IndexOf return -1, so Substring throws; in MakePDF that ends in the outer Catch
    ''' with a False result.
    ''' </summary>
    Private Function GetArticle(ByVal Text As String) As String
        Dim Resul As String

        Resul = Text.Substring(0, Text.IndexOf(">"))
        Return Resul
    End Function

End Class
