' Builds an order confirmation PDF for one order from a DataSetConfirmAuftraege. MakePDF copies
' the order and position rows into a cloned dataset and reads the VAT rate for the customer's
' country from a Jet database file named after Customer. It then draws the address header, one
' block per position with its size grid, a totals block with a signature footer, and a summary
' section that groups positions by LfzText. The class fields kundenTexteArr and mwst are shared
' state: GetKundenText must fill kundenTexteArr before CreateFooter reads it, and the VAT lookup
' must set mwst before the totals use it. Page numbers and the repeated customer line are stamped
' only after every page exists, and createPDF writes the file last.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Globalization
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators

''' <summary>
''' Page y values shrink toward the bottom of the page: the header starts near 750, the repeated
''' customer line sits at 820 and page numbers at 44, so each layout step subtracts from its y
''' counter.
''' </summary>
Public Class ALDEFEN30ReportClass
    Inherits ReportBaseClass

    ''' <summary>
    ''' Renders the whole report for one order. AuftragsID is used only in the output file name, and
    ''' all content comes from MyDSi. At least one Auftraege row is required because row 0 is read
    ''' throughout. Every position needs LfzAb, TotalEKWert and the GR, PR and ME columns 01 to 19
    ''' to convert, or the layout throws.
    ''' </summary>
    Protected Overrides Sub MakePDF(MyDSi As DataSetConfirmAuftraege, AuftragsID As Integer)
        ' Clone copies only the schema, so MyDS starts empty and is filled from the source views
        ' below. Everything after this point reads MyDS, not MyDSi.
        Dim MyDS As DataSetConfirmAuftraege = DirectCast(MyDSi.Clone, DataSetConfirmAuftraege)
        Dim dv, dvappts As DataView

        ' Neues pdfDoc-Objekt erzeugen und ersten Bericht ausgeben
        Dim pdfDoc As New pdfDocument("Zallanex Sports", "SOLROLIO systems")

        ' DefaultView applies any sort or RowFilter already set on the source tables, so only the
        ' rows visible through it reach the report, in that order.
        dv = MyDSi.Tables("Auftraege").DefaultView
        dvappts = MyDSi.Tables("Auftragspositionen").DefaultView
        Dim k As Integer = 0
        ' ToTable builds a fresh table for the loop bound and again for every Rows(k) access.
        ' ImportRow copies each row's values and row state into MyDS.
        For k = 0 To dv.ToTable.Rows.Count - 1
            MyDS.Tables("Auftraege").ImportRow(dv.ToTable.Rows(k))
        Next
        For k = 0 To dvappts.ToTable.Rows.Count - 1
            MyDS.Tables("Auftragspositionen").ImportRow(dvappts.ToTable.Rows(k))
        Next

        Dim dr As OleDbDataReader

        ' KundenID values below -1 lose their sign, so -1234 becomes "1234". A value of -1 and all
        ' non-negative IDs are used as their plain string when looking up customer texts.
        Dim myKundenID As Integer = CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID"))
        Dim strKunde As String = ""
        If myKundenID < -1 Then
            strKunde = CStr((myKundenID * -1))
        Else
            strKunde = myKundenID.ToString
        End If

        ' Fills kundenTexteArr for this customer and the current language. CreateFooter reads
        ' those entries later, so this call has to come first.
        GetKundenText(strKunde)

        ' hier kommt die MWST für den Kunden
        Dim strLandCode As String = MyDS.Tables("Auftraege").Rows(0)("KundeLaenderCode").ToString.Trim
        ' The ? is a positional OleDb parameter and is bound by order from the single AddWithValue
        ' below, so the name given there does not matter.
        Dim strsql As String = "SELECT MWST FROM LaenderMWST WHERE LandCode = ?"
        Dim strConn As String = ""
        ' The file is <Customer>.mdb under ApplicationData in winCOMELEO\\winCOMELEO. Visual Basic
        ' strings have no escape sequences, so both backslashes are part of the path.
        strConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.IO.Path.Combine(System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), Me.Customer + ".mdb")

        Dim myConnection As New OleDbConnection(strConn)
        Dim cmd As New OleDbCommand(strsql, myConnection)

        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("?", strLandCode)
        ' Any error while opening or reading is swallowed, so a missing file or unknown country
        ' leaves mwst at its previous value, which is 19 from the field initializer on a fresh
        ' instance.
        Try
            myConnection.Open()

            If myConnection.State = ConnectionState.Open Then
                dr = cmd.ExecuteReader
            End If
            ' When several rows match the country code, the rate read last is the one that is
            ' kept.
            While dr.Read
                ' A fractional rate such as 7.7 reaches the totals as it is stored.
                mwst = CDec(dr(0).ToString)
            End While

        Catch ex As Exception
        Finally
            ' The reader is closed before the connection in every case.
            If dr IsNot Nothing Then dr.Close()
            myConnection.Close()
        End Try

        ' Any exception from here on stops the rest of the layout. This Catch passes it on,
        ' so createPDF below is not reached.
        Try
            ' Neues Seitenobjekt erzeugen und Kopfdaten ausgeben
            Dim pgWidth As Integer = 595
            ' A4 portrait in points is 595 wide and 842 high. addPage receives the height first,
            ' then the width, here and in every later addPage call.
            Dim pgHeigth As Integer = 842

            Dim pdfPge As pdfPage = pdfDoc.addPage(pgHeigth, pgWidth)
            ' CreatePageHeader overwrites the 170/700 arguments with its own fixed logo position.
            CreatePageHeader(MyDS, pdfPge, 170, 700)
            CreateHeader(MyDS, pdfPge)
            ' True puts the column headings at y 650, below the address block. Continuation pages
            ' pass False and get y 770.
            CreateTableHeader(MyDS, pdfPge, True)

            Dim artnrY As Integer = 580
            Dim artgr As Integer = 560
            Dim ix As Integer = 0

            Dim MyWaehrung As String
            ' A blank currency becomes EUR. EUR and USD are shown as € and $, and any other code
            ' is shown trimmed and upper-cased, so " chf" prints as "CHF".
            MyWaehrung = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString
            If MyWaehrung.Trim = "" Then MyWaehrung = "EUR"
            MyWaehrung = UCase(MyWaehrung.Trim)
            If MyWaehrung = "EUR" Then
                MyWaehrung = "€"
            End If
            If MyWaehrung = "USD" Then
                MyWaehrung = "$"
            End If

            ' Running y of the current line in the positions table. It starts just below the
            ' headings at 650 and drops for every line drawn.
            Dim iAbs As Integer = 635

            Dim ME_Gesamt As Integer = 0
            Dim EKW_Gesamt As Decimal = 0D
            Dim EKPreis_aktuel As Decimal = 0D
            Dim strFarb As String = ""
            Dim strGroe As String = ""
            Dim PreisEKdesArtikels As Decimal
            Dim Saison As String
            Dim ap As Integer

            If MyDS.Tables("Auftragspositionen").Rows.Count > 0 AndAlso Not IsDBNull(MyDS.Tables("Auftragspositionen").Rows(ap)("VKPreis")) Then
                PreisEKdesArtikels = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ap)("VKPreis"))
            End If
            PreisEKdesArtikels = 0D

            ' Only the order type value "2" changes how delivery dates are worded in the loop
            ' below.
            Saison = MyDS.Tables("Auftraege").Rows(0)("AuftragsartID").ToString

            ' Schleife über alle Auftragspositionen
            For ap = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

                Dim strPreis As Decimal = 0D
                Dim EKWert1, EKWert2, EKWert3, EKWert4, EKWert5, EKWert As Decimal : EKWert1 = 0D : EKWert2 = 0D : EKWert3 = 0D : EKWert4 = 0D : EKWert5 = 0D

                EKWert = EKWert1 + EKWert2 + EKWert3 + EKWert4 + EKWert5

                Dim X_Achse As String = CStr(MyDS.Tables("Auftragspositionen").Rows(ap)("Sortiment"))

                Dim AnzahlSortimente As Integer : AnzahlSortimente = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(ap)("AnzahlSortimente")))

                Dim myText As String
                ' Positionsnummer ausgeben
                myText = CStr(ap + 1)
                ' The first column prints a running position number starting at 1, not a stored
                ' value.
                pdfPge.addText(myText, tblSP1, iAbs, FONTbold, 8)

                ' Artikelgruppe
                myText = MyDS.Tables("Auftragspositionen").Rows(ap)("Artikelgruppe").ToString()

                ' Column 2 joins Artikelgruppe and the trimmed Bezeichnung1 with a space. Column 3
                ' below joins Farbnummer and Farbe the same way.
                myText = myText & " " & MyDS.Tables("Auftragspositionen").Rows(ap)("Bezeichnung1").ToString.Trim
                pdfPge.addText(myText, tblSP2, iAbs, FONT, 8)

                myText = MyDS.Tables("Auftragspositionen").Rows(ap)("Farbnummer").ToString.Trim

                myText = myText & " " & MyDS.Tables("Auftragspositionen").Rows(ap)("Farbe").ToString.Trim

                pdfPge.addText(myText, tblSP3, iAbs, FONT, 8)

                Dim strSaison As String : Dim TmpDate As Date

                ' LfzAb has to convert to a date; DBNull or an unparsable value throws and ends
                ' the layout.
                TmpDate = Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(ap)("LfzAb"))

                ' For order type "2" the delivery date is printed as it is. For other types a date
                ' that is not in the future is replaced by language text 743.
                Select Case Saison

                    Case "2"
                        strSaison = GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(ap)("LfzAb")))

                    Case Else

                        If TmpDate.ToString.Length > 2 Then
                            ' The comparison includes the time of day. A LfzAb of yesterday prints
                            ' text 743, while one next month prints the formatted date.
                            If TmpDate <= Date.Now Then
                                strSaison = LangArr(743)
                            Else
                                strSaison = GetGermanDate(Convert.ToDateTime(MyDS.Tables("Auftragspositionen").Rows(ap)("LfzAb")))
                            End If
                        Else
                            strSaison = LangArr(1566)
                        End If
                End Select

                ' A LfzText longer than five characters replaces whichever date text was chosen
                ' above, for every order type. Shorter texts are ignored.
                If MyDS.Tables("Auftragspositionen").Rows(ap)("LfzText").ToString.Length > 5 Then
                    strSaison = MyDS.Tables("Auftragspositionen").Rows(ap)("LfzText").ToString
                End If

                pdfPge.addText(strSaison, tblSP4, iAbs, FONT, 8)

                ' The size grid starts 10 points under the position line and uses three rows: size
                ' labels, quantities 10 lower, and prices 20 lower.
                iAbs = iAbs - 10

                ' Schleife über 19 Größen
                Dim tmpMenge As Integer
                Dim tmpPreis As Decimal
                Dim SumMenge As Integer = 0

                ' Holds the previous size's price as text, so a price is printed only where it
                ' differs from its left neighbour. Starting at "-" lets the first positive price
                ' print. With PR01=10, PR02=10 and PR03=12, prices appear only under sizes 1 and
                ' 3.
                Dim strCheckPreis As String = "-"
                Dim strGR As String = MyDS.Tables("Auftragspositionen").Rows(ap)("GR01").ToString.Trim
                Dim breiteTabArtikelGr As Integer = 20
                Dim iAbsGr As Integer = tblSP2
                Dim FontSizeSort As Integer = 7
                ' Nineteen size columns 20 points apart start at tblSP2 (75), so the last label
                ' sits at 75 + 18 × 20 = 435.
                For n As Integer = 1 To 19
                    strGR = MyDS.Tables("Auftragspositionen").Rows(ap)("GR" & n.ToString("00")).ToString.Trim
                    tmpPreis = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ap)("PR" & n.ToString("00")).ToString)
                    tmpMenge = CInt(MyDS.Tables("Auftragspositionen").Rows(ap)("ME" & n.ToString("00")))
                    ' SumMenge adds the nineteen per-size quantities and later feeds the grand
                    ' total quantity. The figure printed beside the grid is the stored TotalCount.
                    SumMenge = SumMenge + tmpMenge

                    pdfPge.addText(strGR, iAbsGr, iAbs, FONT, FontSizeSort)
                    ' A zero quantity leaves its cell blank, but the size label is printed even
                    ' for empty sizes.
                    If tmpMenge > 0 Then
                        pdfPge.addText(CStr(tmpMenge), iAbsGr, iAbs - 10, FONT, FontSizeSort)
                    End If
                    If strCheckPreis.Equals(tmpPreis.ToString) = False And tmpPreis > 0D Then
                        pdfPge.addText(tmpPreis.ToString("#,##0.00"), iAbsGr, iAbs - 20, FONT, FontSizeSort)
                    End If
                    strCheckPreis = tmpPreis.ToString
                    iAbsGr = iAbsGr + breiteTabArtikelGr
                Next
                myText = MyDS.Tables("Auftragspositionen").Rows(ap)("TotalCount").ToString
                ' addParagraph right-aligns text in a box of the given width starting at tblSP5
                ' (415). Width 30 puts the count's right edge at 445, and width 145 below puts the
                ' value's right edge at 560.
                pdfPge.addParagraph(myText, tblSP5, iAbs - 10, FONTbold, 8, 30, 0, csRIGHT, BLACK)

                ' TotalEKWert is converted through its string form, so an empty or non-numeric
                ' value makes CDec throw.
                strPreis = CDec(MyDS.Tables("Auftragspositionen").Rows(ap)("TotalEKWert").ToString)
                pdfPge.addParagraph(strPreis.ToString("#,##0.00"), tblSP5, iAbs - 10, FONTbold, 8, 145, 0, csRIGHT, BLACK)

                iAbs = iAbs - 20

                ' Insgesamte Anz und Wert
                Dim EKWertGR As Decimal = Convert.ToDecimal(MyDS.Tables("Auftragspositionen").Rows(ap)("TotalEKWert").ToString)

                ' Grand totals run over all positions: quantity from the size cells and value from
                ' TotalEKWert.
                ME_Gesamt = ME_Gesamt + SumMenge : EKW_Gesamt = EKW_Gesamt + EKWertGR

                ' mind. 1 Unterposition vorhanden?
                If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ap)("Positionsbemerkung"))) > 0 _
                    Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ap)("Kundenartikel"))) > 0 _
                    Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ap)("Artikelbemerkung"))) > 0 Then

                    iAbs = iAbs - 12

                    Dim strTXT As String = String.Empty
                    If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ap)("Kundenartikel"))) > 0 Then
                        ' Labelled parts end in three spaces, and the position remark is appended
                        ' unlabelled at the end, giving a line such as "<text150>: K-12
                        ' <text148>: note   remark".
                        strTXT = strTXT & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(ap)("Kundenartikel")) & "   "
                    End If

                    If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(ap)("Artikelbemerkung"))) > 0 Then
                        strTXT = strTXT & LangArr(148) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(ap)("Artikelbemerkung")) & "   "
                    End If

                    strTXT = strTXT + MyDS.Tables("Auftragspositionen").Rows(ap)("Positionsbemerkung")
                    pdfPge.addText(strTXT, tblSP2, iAbs, predefinedFont.csHelveticaBold, 8, predefinedColor.csRED)
                End If

                ' Each position closes 12 points lower. Once iAbs drops below 90, a new page
                ' starts with the short table header, and lines resume at 755, just under the
                ' headings at 770.
                iAbs = iAbs - 12
                If iAbs < 90 Then
                    pdfPge = pdfDoc.addPage(pgHeigth, pgWidth)
                    CreateTableHeader(MyDS, pdfPge, False)
                    iAbs = 755
                End If
            Next

            ' The totals block is drawn at y 105 on the last item page, or on a new page when
            ' the items ended too low for it.
            If iAbs < PDF_SeitenumbruchSumme Then
                ' The break check in the loop leaves iAbs at 90 or more, or at 635 when there are
                ' no positions. Against the threshold of 119, a separate page is therefore used
                ' only when the last position ended between 90 and 118.
                pdfPge = pdfDoc.addPage(pgHeigth, pgWidth)
            End If
            ' foot1 to foot6 are the x starts of the totals columns, each right-aligned in its
            ' box: label, quantity, value, discount, VAT and gross.
            iAbs = 105 : Dim foot1 As Integer = 50 : Dim foot2 As Integer = 200

            Dim foot3 As Integer = 260
            Dim foot4 As Integer = 310
            Dim foot5 As Integer = 370
            Dim foot6 As Integer = 400

            Dim showRabattInfo As Boolean = False
            Dim REatt As Decimal = 0D
            Dim reabttmpPreis As Decimal = 0D
            Dim EKWSumme As Decimal = 0D
            Dim EKpreisBrutto As Decimal = 0D

            If REatt > 0D Then
                showRabattInfo = True
            End If
            pdfPge.drawLine(tblSP1, iAbs + 10, tblSPend, iAbs + 10)

            pdfPge.addText(" ", foot1, iAbs, FONTbold, 9)
            pdfPge.addParagraph(LangArr(745), foot2, iAbs, FONTbold, 9, 80, 0, csRIGHT, BLACK)

            pdfPge.addParagraph(LangArr(465), foot3, iAbs, FONTbold, 9, 110, 0, csRIGHT, BLACK)
            If showRabattInfo Then pdfPge.addParagraph(LangArr(473), foot4, iAbs, FONTbold, 9, 110, 0, csRIGHT, BLACK)
            ' The VAT heading and amount appear only for a positive rate. With a rate of 0, gross
            ' equals net.
            If mwst > 0 Then
                pdfPge.addParagraph(LangArr(460), foot5, iAbs, FONTbold, 9, 110, 0, csRIGHT, BLACK)
            End If

            pdfPge.addParagraph(LangArr(461).ToString().Trim(), foot6, iAbs, FONTbold, 9, 145, 0, csRIGHT, BLACK)

            iAbs = iAbs - 14

            pdfPge.addText(LangArr(422), foot1, iAbs, FONTbold, 9)
            pdfPge.addParagraph(ME_Gesamt.ToString, foot2, iAbs, FONT, 9, 80, 0, csRIGHT, BLACK)
            ' The "#,##0.00" format follows the current culture, so the grand total may appear as
            ' 1,234.50 or 1.234,50 depending on the machine's locale.
            pdfPge.addParagraph(EKW_Gesamt.ToString("#,##0.00") & " " & MyWaehrung, foot3, iAbs, FONT, 9, 110, 0, csRIGHT, BLACK)
            If showRabattInfo Then
                EKpreisBrutto = EKW_Gesamt * (REatt / 100D)
                pdfPge.addParagraph(EKpreisBrutto.ToString("#,##0.00") & " " & MyWaehrung, foot4, iAbs, FONT, 9, 110, 0, csRIGHT, BLACK)
            End If
            EKWSumme = EKW_Gesamt - EKpreisBrutto ' nettopreis
            If mwst > 0 Then
                pdfPge.addParagraph(CDec(EKWSumme * mwst / 100D).ToString("#,##0.00") & " " & MyWaehrung, foot5, iAbs, FONT, 9, 110, 0, csRIGHT, BLACK)
            End If

            ' Gross is net plus VAT. A net of 1,000.00 at mwst 19 shows 190.00 VAT and 1,190.00
            ' gross, and that gross figure is also passed to CreateFooter.
            Dim summeBrutto As Decimal = EKWSumme + (EKWSumme * mwst / 100D)
            pdfPge.addParagraph(summeBrutto.ToString("#,##0.00") & " " & MyWaehrung, foot6, iAbs, FONT, 9, 145, 0, csRIGHT, BLACK)

            iAbs = iAbs - 3
            pdfPge.drawLine(tblSP1, iAbs, tblSPend, iAbs)

            iAbs = iAbs - 12
            ' The signature footer starts 15 points below the totals row: 3 points down to the
            ' closing rule, then 12 more.
            Me.CreateFooter(MyDS, pdfPge, ME_Gesamt, summeBrutto, iAbs)

            ' Zusammenfassung nach Liefertext
            Dim FontSize As Integer = 14
            Dim artikelIndex As Integer = 1
            Dim index As Integer = 1 ' Gruppen-Index
            Dim FontSizeZeile As Integer = 10
            Dim tablezeile As String = ""
            Dim foot1_x As Integer = tblSP1 : Dim foot1_y As Integer = iAbs
            Dim foot3_x As Integer = 250 : Dim foot4_x As Integer = 350
            Dim PreisEKArtikels As String = "" : Dim saisonWare As String = ""
            Dim CheckCurrentLfzText As String = "" : Dim strLfzext As String = ""
            Dim i As Integer = 0
            Dim einzelpreis As Decimal = 0D
            Dim SaisonVonArtikel As String = "-"
            Dim showKopf As Boolean = True
            Dim addGesamtPreise As Boolean = False
            Dim meGRgesamt As Integer : Dim EKWGr As Decimal
            Dim MengeRRows As Integer : Dim gesamtPreis As Decimal
            Dim Rcouner As Integer

            ' The delivery summary starts on a new page unconditionally, even for an order without
            ' positions.
            pdfPge = pdfDoc.addPage(842, 595)

            foot1_y = 785
            pdfPge.drawRectangle(foot1_x - 3, foot1_y + 15, tblSPend, foot1_y - 10, BLACK, WHITE, 1, LINIE)
            ' Spalten header
            pdfPge.addParagraph(LangArr(1563).ToString(), 0, foot1_y, FONTbold, 8, 595, 0, csCENTER)
            ' The first group heading lands 40 + 14 points below the title at 785, which is y 731.
            foot1_y = foot1_y - 40 ' abstand zur ersten Gruppe
            foot1_y = foot1_y - FontSize ' aus der Grösse der Schrift zu Breite der Zeilen
            Dim s_w As New DataView(MyDS.Tables("Auftragspositionen"))
            ' ToTable(True, ...) keeps the first occurrence of each value in view order. Sorting
            ' by LfzKW therefore orders the LfzText groups by the delivery week of the first row
            ' carrying each text.
            s_w.Sort = "LfzKW ASC"
            Dim tmpStamm_zulaufAppts As DataTable

            ' An unsorted copy of all positions that serves as the source for each group's Select.
            tmpStamm_zulaufAppts = MyDS.Tables("Auftragspositionen").Clone
            For Each r As DataRow In MyDS.Tables("Auftragspositionen").Rows
                tmpStamm_zulaufAppts.ImportRow(r)
            Next
            Dim DVLfzText As DataTable = s_w.ToTable(True, "LfzText")

            ' All four grouping keys name the LfzText column, so each inner level finds a single
            ' distinct value within its group and prints one sum line per group.
            Dim S_Zu_fur As String = "LfzText"
            Dim ElbenorLfzExtText As String = "LfzText"
            Dim StammFarbNr As String = "LfzText"
            Dim StammGroeNr As String = "LfzText"
            Dim DVGruppen As DataTable = s_w.ToTable(True, S_Zu_fur)

            Dim drAuftraegeGrRaster() As DataRow

            For Each rAuftr As DataRow In DVGruppen.Rows
                ' A new group needs at least 200 points left on the page; a continuation page
                ' starts its content at y 490.
                If foot1_y < 200 Then
                    pdfPge = pdfDoc.addPage(pgHeigth, pgWidth)
                    foot1_y = 490
                End If
                meGRgesamt = 0
                EKWGr = 0D
                Dim DV1 As DataTable = MyDS.Tables("Auftragspositionen").Clone

                ' Headline
                tablezeile = CStr(index) & ". " & LangArr(449) & " ( " & rAuftr(S_Zu_fur) & " )"

                ' The group heading is the running group number, language text 449 and the group's
                ' LfzText in parentheses.
                pdfPge.addText(tablezeile, foot1_x, foot1_y, FONTbold, FontSizeZeile)

                ' Kopfzeile der Gruppe
                tablezeile = LangArr(1564).ToString
                ' The quantity and value headings share the group heading's y. They are
                ' right-aligned in boxes 250 and 350 wide from x 50, so their right edges are at
                ' 300 and 400.
                pdfPge.addParagraph(tablezeile, foot1_x, foot1_y, FONTbold, 10, foot3_x, 0, csRIGHT)

                tablezeile = LangArr(1565).ToString & " (" & MyWaehrung & ") "
                pdfPge.addParagraph(tablezeile, foot1_x, foot1_y, FONTbold, 10, foot4_x, 0, csRIGHT)

                foot1_y = foot1_y - (FontSize - 5)
                pdfPge.drawLine(foot1_x, foot1_y, tblSPend, foot1_y)
                foot1_y = foot1_y - (FontSize + 10)
                index = index + 1

                ' Positionen dieser Gruppe auswählen
                drAuftraegeGrRaster = tmpStamm_zulaufAppts.Select(GetSelectFilter(S_Zu_fur, rAuftr(S_Zu_fur)))
                ' GetSelectFilter yields an equality filter, or IS NULL for a missing value, so
                ' positions without LfzText form a group of their own.
                For Each rS_Stamm As DataRow In drAuftraegeGrRaster
                    DV1.ImportRow(rS_Stamm)
                Next

                Dim DVStufe2 As DataTable = DV1.DefaultView.ToTable(True, ElbenorLfzExtText)
                For Each rGrRaster As DataRow In DVStufe2.Rows
                    Dim DV2 As DataTable = MyDS.Tables("Auftragspositionen").Clone
                    drAuftraegeGrRaster = DV1.Select(GetSelectFilter(ElbenorLfzExtText, rGrRaster(ElbenorLfzExtText)))
                    For Each ro As DataRow In drAuftraegeGrRaster
                        DV2.ImportRow(ro)
                    Next

                    Dim DVHeadlines As DataTable = DV2.DefaultView.ToTable(True, StammFarbNr)
                    For Each rowHead As DataRow In DVHeadlines.Rows
                        Dim DV3 As DataTable = MyDS.Tables("Auftragspositionen").Clone
                        MengeRRows = 0
                        gesamtPreis = 0D
                        drAuftraegeGrRaster = DV2.Select(GetSelectFilter(StammFarbNr, rowHead(StammFarbNr)))
                        For Each ro As DataRow In drAuftraegeGrRaster
                            DV3.ImportRow(ro)
                        Next

                        ' Each block needs 190 points left, or it moves to a new page at y 490.
                        If foot1_y < 190 Then
                            pdfPge = pdfDoc.addPage(pgHeigth, pgWidth)
                            foot1_y = 490
                        End If

                        Dim DvSortAppts As DataTable = DV3.DefaultView.ToTable(True, StammGroeNr)
                        For Each rowSub As DataRow In DvSortAppts.Rows
                            Dim DV4 As DataTable = MyDS.Tables("Auftragspositionen").Clone
                            tablezeile = ""
                            Dim FarbSum As Integer = 0
                            Dim PreisFarbSum As Decimal = 0D
                            drAuftraegeGrRaster = DV3.Select(GetSelectFilter(StammGroeNr, rowSub(StammGroeNr)))
                            For Each Rfarb As DataRow In drAuftraegeGrRaster
                                DV4.ImportRow(Rfarb)
                                ' Adds the stored TotalCount and TotalEKWert of every row in this
                                ' innermost group. The summary uses these stored totals, not the
                                ' size cells.
                                FarbSum = CInt(FarbSum + Rfarb("TotalCount"))
                                PreisFarbSum = CDec(PreisFarbSum + Rfarb("TotalEKWert"))
                            Next

                            ' foot1_x is reset to 50, the same value as tblSP1, so the sum line
                            ' keeps its column on the new page.
                            If foot1_y < 50 Then
                                pdfPge = pdfDoc.addPage(pgHeigth, pgWidth)
                                foot1_y = 490
                                foot1_x = 50
                            End If
                            Rcouner = 0
                            tablezeile = ""
                            pdfPge.addText(tablezeile, foot1_x, foot1_y, FONT, FontSizeZeile)

                            tablezeile = CStr(FarbSum)

                            pdfPge.addParagraph(tablezeile, foot1_x, foot1_y, FONT, 10, foot3_x, 0, csRIGHT)
                            tablezeile = PreisFarbSum.ToString("#,##0.00")

                            pdfPge.addParagraph(tablezeile, foot1_x, foot1_y, FONT, 10, foot4_x, 0, csRIGHT)
                            MengeRRows = MengeRRows + FarbSum
                            gesamtPreis = gesamtPreis + PreisFarbSum

                            ' Each sum line takes 14 points. The two inner levels add 28 points
                            ' after their block, and the group loop adds 28 more before the next
                            ' heading.
                            foot1_y = foot1_y - FontSize
                        Next
                        foot1_y = foot1_y - FontSize
                        foot1_y = foot1_y - FontSize
                    Next
                Next
                foot1_y = foot1_y - FontSize
                foot1_y = foot1_y - FontSize
            Next

            ' Seite - Footer eintragen
            Dim footY As Integer = 44
            ' Runs only after every page exists, so each page can show its number and the final
            ' page count between language texts 438 and 439. pdfPages is indexed from zero, hence
            ' j - 1.
            For j As Integer = 1 To pdfDoc.pdfPages.Count
                pdfPge = DirectCast(pdfDoc.pdfPages(j - 1), pdfPage)
                pdfPge.addParagraph(LangArr(438) & " " & CStr(j) & " " & LangArr(439) & " " & _
                    pdfDoc.pdfPages.Count.ToString, 0, footY, FONTbold, 8, 595, 0, csCENTER)
                ' Pages after the first repeat a customer number / order ID / name line at y 820
                ' to identify the order.
                If j > 1 Then
                    Dim kdid As Integer = CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID"))
                    Dim strKdNr As String = ""
                    ' For the two m_Kunde values named here, compared upper-cased, the number
                    ' shown is KundeZahlungsbedingung3 instead of the one derived from KundenID.
                    If m_Kunde IsNot Nothing AndAlso ("HUBERHOLDING40".Equals(m_Kunde.ToUpper) Or "HUBERTEST40".Equals(m_Kunde.ToUpper)) Then
                        strKdNr = CStr(MyDS.Tables("Auftraege").Rows(0)("KundeZahlungsbedingung3"))
                    ElseIf kdid = -1 Then
                        strKdNr = LangArr(444)
                    ElseIf kdid < -1 Then
                        ' Here both negative and positive IDs lose their last digit: -12345 and
                        ' 12345 both give "1234". A single-digit or zero ID gives an empty string.
                        ' The first-page header keeps every digit of IDs below -1.
                        strKdNr = CStr(kdid * -1)
                        strKdNr = strKdNr.Substring(0, strKdNr.Length - 1)
                    Else
                        strKdNr = kdid.ToString
                        strKdNr = strKdNr.Substring(0, strKdNr.Length - 1)
                    End If

                    pdfPge.addParagraph(strKdNr & " / " & MyDS.Tables("Auftraege").Rows(0)("AuftragsID") & " / " & MyDS.Tables("Auftraege").Rows(0)("KundeName1"), 0, 820, FONTbold, 8, 595, 0, csCENTER)

                End If
            Next

        Catch exc As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace.
            Throw
        End Try

        ' Ausgabedatei schliessen und fertigstellen
        GeneratedPDFFile = Me.PDFFolder & "\Auftrag_" & Me.Customer & "_" & GetSafeFileNamePart(MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString) & "_" & AuftragsID & ".pdf"
        ' Runs only after the layout has finished.
        pdfDoc.createPDF(GeneratedPDFFile)
    End Sub

    ''' <summary>
    ''' Draws ImageFolder\logo.jpg at x 399, y 780, whatever position is passed in. When the file is
    ''' absent, or any drawing error occurs, the page simply has no logo.
    ''' </summary>
    Public Sub CreatePageHeader(MyDS As DataSetConfirmAuftraege, uniRepDOCPage As pdfPage, _
        Optional logoX As Double = 460, Optional logoY As Integer = 780)

        Dim logoFilename As String = ImageFolder & "\logo.jpg"

        If Not IO.File.Exists(logoFilename) Then Exit Sub
        ' Logo einfügen
        Try
            Dim sebfn As Double = 155D
            Dim seblen As Double = 200D
            logoX = 399D + 0D
            logoY = 780
            If System.IO.File.Exists(logoFilename) Then
                Dim _Logo As Image = Image.FromFile(logoFilename)
                Dim _yPosition As Integer = 595

                Dim picWidth As Integer = _Logo.Size.Width
                Dim picHeigth As Integer = _Logo.Size.Height
                ' Scaling keeps the aspect ratio in two passes: first to at most 200 high, then to
                ' at most 155 wide. A 600×400 image becomes 300×200 after the first pass and
                ' 155×103 after the second.
                If picHeigth > seblen Then
                    picWidth = CInt(picWidth * (seblen / picHeigth))
                    picHeigth = CInt(picHeigth * (seblen / picHeigth))
                End If
                If picWidth > sebfn Then
                    picHeigth = CInt(picHeigth * (sebfn / picWidth))
                    picWidth = CInt(picWidth * (sebfn / picWidth))
                End If
                uniRepDOCPage.addImage(_Logo, CInt(logoX), logoY, picHeigth, picWidth)
                ' Disposing releases the lock that Image.FromFile keeps on the file.
                _Logo.Dispose()
            Else
                uniRepDOCPage.addImage(logoFilename, 70, 750, 72, 236)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Draws four header columns from y 750: billing address at x 50, delivery address at 220,
    ''' order labels at 415 and their values at 515. An orange order remark is added below when one
    ''' exists.
    ''' </summary>
    Public Sub CreateHeader(MyDS As DataSetConfirmAuftraege, uniRepDOCPage As pdfPage)
        Dim tab01 As Integer = 50 ' Kopfdaten
        Dim tab02 As Integer = 220 ' Lieferanschrift
        Dim tab03 As Integer = 415
        Dim tab04 As Integer = 515 ' Auftragsnr etc..
        Dim startY As Integer = 750
        Dim myKundennummer As Integer
        Dim myText As String
        Dim Y As Integer = 0
        Dim tmpText As String = "-"
        Dim fontsize As Short
        Dim kundenDateTime As DateTime

        fontsize = 8
        Y = startY
        ' Rechtsanschrift

        myText = LangArr(196).ToUpper
        uniRepDOCPage.addText(myText, tab01, Y, FONTbold, 9)
        Y = Y - 12

        tmpText = MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString

        fontsize = 8
        ' Long lines shrink in steps: up to 29 characters use size 8, 30–34 use size 7, 35–40 use
        ' size 6, and longer lines use size 5. The same rule is repeated for each address line.
        If tmpText.Length > 29 Then fontsize = 7
        If tmpText.Length > 34 Then fontsize = 6
        If tmpText.Length > 40 Then fontsize = 5
        uniRepDOCPage.addText(tmpText, tab01, Y, FONT, fontsize)
        Y = Y - 12

        tmpText = MyDS.Tables("Auftraege").Rows(0)("KundeName2").ToString

        fontsize = 8
        If tmpText.Length > 29 Then fontsize = 7
        If tmpText.Length > 34 Then fontsize = 6
        If tmpText.Length > 40 Then fontsize = 5
        uniRepDOCPage.addText(tmpText, tab01, Y, FONT, fontsize)

        Y = Y - 12

        tmpText = MyDS.Tables("Auftraege").Rows(0)("KundeStrasse").ToString

        fontsize = 8
        If tmpText.Length > 29 Then fontsize = 7
        If tmpText.Length > 34 Then fontsize = 6
        If tmpText.Length > 40 Then fontsize = 5
        uniRepDOCPage.addText(tmpText, tab01, Y, FONT, fontsize)
        Y = Y - 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString, tab01, Y, FONT, 8)
        Y = Y - 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeLand").ToString, tab01, Y, FONT, 8)

        Y = startY
        ' Lieferanschrift
        uniRepDOCPage.addText(LangArr(471).ToUpper, tab02, Y, FONTbold, 9)
        Y = Y - 12
        fontsize = 8
        tmpText = MyDS.Tables("Auftraege").Rows(0)("LieferName1").ToString
        If tmpText.Length > 29 Then fontsize = 7
        If tmpText.Length > 34 Then fontsize = 6
        If tmpText.Length > 40 Then fontsize = 5
        uniRepDOCPage.addText(tmpText, tab02, Y, FONT, fontsize)

        Y = Y - 12
        fontsize = 8
        tmpText = MyDS.Tables("Auftraege").Rows(0)("LieferName2").ToString
        If tmpText.Length > 29 Then fontsize = 7
        If tmpText.Length > 34 Then fontsize = 6
        If tmpText.Length > 40 Then fontsize = 5
        uniRepDOCPage.addText(tmpText, tab02, Y, FONT, fontsize)
        Y = Y - 12
        fontsize = 8
        tmpText = MyDS.Tables("Auftraege").Rows(0)("Lieferstrasse").ToString
        If tmpText.Length > 29 Then fontsize = 7
        If tmpText.Length > 34 Then fontsize = 6
        If tmpText.Length > 40 Then fontsize = 5

        uniRepDOCPage.addText(tmpText, tab02, Y, FONT, fontsize)
        Y = Y - 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("LieferPLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0)("LieferOrt").ToString, tab02, Y, FONT, 8)
        Y = Y - 12
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Lieferland").ToString, tab02, Y, FONT, 8)

        Y = startY
        ' Auftragsart, -datum, -nr
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsartText").ToString.ToUpper, tab03, Y, FONTbold, 9)
        Y = Y - 12
        uniRepDOCPage.addText(LangArr(160), tab03, Y, FONT, 8)
        Y = Y - 10
        uniRepDOCPage.addText(LangArr(372), tab03, Y, FONT, 8)
        Y = Y - 10
        uniRepDOCPage.addText(LangArr(742), tab03, Y, FONT, 8)
        Y = Y - 10
        uniRepDOCPage.addText(LangArr(215), tab03, Y, FONT, 8)

        Y = startY
        uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString, tab04, Y, FONTbold, 9)
        Y = Y - 12
        myKundennummer = CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID"))

        ' Kundennummer 
        myText = ""
        ' A customer number of -1 prints language text 444. Numbers below -1 print their positive
        ' value in full (-1234 → "1234"), and zero or above drops the last digit (12345 → "1234").
        If myKundennummer = -1 Then
            myText = LangArr(444)
        ElseIf myKundennummer < -1 Then
            myText = CStr(myKundennummer * -1)
        Else
            myText = myKundennummer.ToString
            myText = myText.ToString.Substring(0, myText.ToString.Length - 1)
        End If
        uniRepDOCPage.addText(myText, tab04, Y, FONT, 8)
        Y = Y - 10

        Try
            ' The order date prints as day.month.year without leading zeros, so the fifth of March
            ' prints as "5.3." followed by the four-digit year. An empty or unconvertible value
            ' prints nothing.
            kundenDateTime = Convert.ToDateTime(MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum"))
            myText = CStr(kundenDateTime.Day) & "." & CStr(kundenDateTime.Month) & "." & CStr(kundenDateTime.Year)
        Catch exc As Exception
            myText = ""
        End Try

        uniRepDOCPage.addText(myText, tab04, Y, FONT, 8)
        Y = Y - 10
        myText = MyDS.Tables("Auftraege").Rows(0)("Kundenauftrag").ToString
        uniRepDOCPage.addText(myText, tab04, Y, FONT, 8)

        Y = Y - 10

        fontsize = 8
        tmpText = MyDS.Tables("Auftraege").Rows(0)("VertreterVollname").ToString
        If tmpText.Length > 29 Then fontsize = 7
        If tmpText.Length > 34 Then fontsize = 6
        If tmpText.Length > 40 Then fontsize = 5
        uniRepDOCPage.addText(tmpText, tab04, Y, Me.FONT, fontsize)

        myText = MyDS.Tables("Auftraege").Rows(0)("Bemerkung").ToString
        ' The remark block is added only when Bemerkung is non-empty, 31 points below the
        ' representative's line.
        If myText.Length > 0 Then
            Y = Y - 31

            uniRepDOCPage.addText(LangArr(148) & ":", tab01, Y, FONTbold, 9, predefinedColor.csORANGE)
            Y = Y - 14
            uniRepDOCPage.addText(myText, tab01, Y, Me.FONT, 9, predefinedColor.csORANGE)
        End If

    End Sub

    Public Sub CreateTableHeaderOhneGrRaster(MyDS As DataSetConfirmAuftraege, uniRepDOCPage As pdfPage, mitHeader As Boolean)

    End Sub

    ''' <summary>
    ''' Writes the six column headings with a rule 5 points below them. mitHeader picks y 650 for
    ''' the first page and 770 for continuation pages, and the currency label follows the same rules
    ''' as MakePDF.
    ''' </summary>
    Public Sub CreateTableHeader(MyDS As DataSetConfirmAuftraege, uniRepDOCPage As pdfPage, mitHeader As Boolean)
        ' Überschriften-Kopf für Tabelle generieren
        Dim j_Pos As Integer
        Dim Y As Integer

        If mitHeader Then
            Y = 650
        Else
            Y = 770
        End If

        Dim i_Pos_gr As Integer
        Dim MyWaehrung As String
        MyWaehrung = MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString.Trim
        If MyWaehrung = "" Then MyWaehrung = "EUR"
        MyWaehrung = UCase(MyWaehrung.Trim)
        If MyWaehrung = "EUR" Then
            MyWaehrung = "€"
        End If
        If MyWaehrung = "USD" Then
            MyWaehrung = "$"
        End If

        Dim Spalte As Integer = 0
        j_Pos = 1
        i_Pos_gr = 10

        Dim myText As String
        Dim pdfPge As pdfPage

        pdfPge = uniRepDOCPage
        myText = LangArr(445)
        pdfPge.addText(myText, tblSP1, Y, FONTbold, 8)

        myText = LangArr(346)
        pdfPge.addText(myText, tblSP2, Y, FONTbold, 8)

        myText = LangArr(446)
        pdfPge.addText(myText, tblSP3, Y, FONTbold, 8)

        myText = LangArr(480)
        pdfPge.addText(myText, tblSP4, Y, FONTbold, 8)

        myText = "Menge"
        pdfPge.addText(myText, tblSP5, Y, FONTbold, 8)

        myText = LangArr(422) & " (" & MyWaehrung & ")"
        pdfPge.addText(myText, tblSP6, Y, FONTbold, 8)

        uniRepDOCPage.drawLine(tblSP1, Y - 5, tblSPend, Y - 5)
    End Sub

    ''' <summary>
    ''' Draws, moving footerY down as it goes: the closing text, a bitmap with a caption and
    ''' signature, a signing line with its caption, and the address lines from kundenTexteArr, which
    ''' must already be filled.
    ''' </summary>
    Public Sub CreateFooter(MyDS As DataSetConfirmAuftraege, uniRepDOCPage As pdfPage, anzahl As Integer, preis As Decimal, footerY As Integer)

        Dim MyImage As Bitmap
        Dim myX As Integer = 50

        ' footer
        uniRepDOCPage.addParagraph(kundenTexteArr(9).Trim(), 1, footerY, FONTbold, 9, 594, 0, csCENTER)

        footerY = footerY - 10
        ' datum und signatur ausgeben
        Dim StrFooter As String : Dim datum As String
        ' The caption joins the unsigned KundenID, the quantity with "pcs" and the gross total
        ' with "eur". Format with "#" prints nothing for a quantity of 0.
        StrFooter = Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString
        StrFooter = StrFooter & " " & Format(anzahl, "#") & " pcs"
        StrFooter = StrFooter & " " & preis.ToString("#,##0.00") & " eur"
        datum = MyDS.Tables("Auftraege").Rows(0)("AuftragsDatum").ToString

        ' An 800×368 white canvas carries the caption, drawn 32 above centre, the order date 32
        ' below, and the signature strokes. The Finally block disposes it together with gphDraw.
        MyImage = New Bitmap(800, 368)
        gphDraw = Graphics.FromImage(MyImage)
        Try

        Dim sig As String
        ' A missing Signatur column or a value CStr cannot convert is treated as no signature.
        Try
            sig = CStr(MyDS.Tables("Auftraege").Rows(0)("Signatur"))
        Catch exc As Exception
            sig = ""
        End Try

        gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

        ' Text ausgeben
        parseString(gphDraw, 0, -32, StrFooter)
        parseString(gphDraw, 0, 32, datum)

        ' Signatur ausgeben
        If Not sig = "" Then

            Me.SigData = sig

            If SigData.Length > 0 Then

                Dim k As Short = 0
                Dim old_x As Short = 0
                Dim old_y As Short = 0
                Dim x As Short = 0
                Dim y As Short = 0

                ' SigData is read as 4-character hex records: two digits for x, then two for y. A
                ' y above 127 is a pen-up move to y - 128; otherwise a line runs from the previous
                ' point. For example, "0A14" followed by "0F94" draws a dot at (10,20), then moves
                ' to (15,20) without drawing. Points are scaled by 4 on the bitmap.
                old_x = Int16.Parse(SigData.Substring(k, 2), NumberStyles.AllowHexSpecifier)
                old_y = Int16.Parse(SigData.Substring(k + 2, 2), NumberStyles.AllowHexSpecifier)

                ' The record reads assume the length is a multiple of four, since a trailing
                ' partial record makes Substring throw.
                Do While k < sig.Length

                    Dim txt_x As String = SigData.Substring(k, 2)
                    Dim txt_y As String = SigData.Substring(k + 2, 2)

                    x = Int16.Parse(txt_x, NumberStyles.AllowHexSpecifier)
                    y = Int16.Parse(txt_y, NumberStyles.AllowHexSpecifier)

                    If y > 127 Then
                        old_x = x
                        old_y = CShort(y - 128)
                    Else
                        gphDraw.DrawLine(szinToll, old_x * 4, old_y * 4, x * 4, y * 4)
                        old_x = x
                        old_y = y
                    End If
                    k = CShort(k + 4)

                Loop
                Dim bm As Bitmap = MyImage
                If bm.HorizontalResolution > 0 Then bm.SetResolution(MyImage.HorizontalResolution / 4, MyImage.VerticalResolution / 4)

                uniRepDOCPage.addImage(bm, 400, footerY, 46, 100)

            End If
        End If

        Finally
        MyImage.Dispose()
        gphDraw.Dispose()
        End Try

        footerY = footerY - 6
        ' The signing line runs from x 400 to the table's right edge at 565, with language text
        ' 417 under it.
        uniRepDOCPage.drawLine(400, footerY, tblSPend, footerY, predefinedColor.csBLACK, 1)
        footerY = footerY - 10
        uniRepDOCPage.addText(LangArr(417), 400, footerY, FONT, 8)
        footerY = footerY - 15
        Dim cmpAdresse As String

        ' Entries 1–6 of kundenTexteArr are joined with " - " into two lines at font size 6. Entry
        ' 7 goes below at x 50, and entry 8 sits beside it at x 400.
        cmpAdresse = kundenTexteArr(1).ToString.Trim & " - " & kundenTexteArr(2).ToString.Trim & " - " & kundenTexteArr(3).ToString.Trim
        uniRepDOCPage.addText(cmpAdresse, myX, footerY, FONT, 6)
        footerY = footerY - 9

        cmpAdresse = kundenTexteArr(4).ToString.Trim & " - " & kundenTexteArr(5).ToString.Trim & " - " & kundenTexteArr(6).ToString.Trim
        uniRepDOCPage.addText(cmpAdresse, myX, footerY, FONT, 6)
        footerY = footerY - 9
        cmpAdresse = kundenTexteArr(7).ToString.Trim
        uniRepDOCPage.addText(cmpAdresse, myX, footerY, FONT, 6)

        cmpAdresse = kundenTexteArr(8).ToString.Trim
        uniRepDOCPage.addText(cmpAdresse, 400, footerY, FONT, 6)

    End Sub

    ''' <summary>
    ''' Returns KundenText01 for the trimmed customer ID from the server database. If no row matches
    ''' or any error occurs, it returns an empty string; if several rows match, the last one read
    ''' wins. CloseConnection closes the connection together with the reader.
    ''' </summary>
    Public Function GetKundenText01(KundenID As String) As String

        Dim myCommand As SqlClient.SqlCommand
        Dim mySqlConnection As SqlClient.SqlConnection
        Dim myReader As SqlClient.SqlDataReader
        Dim KundenText As String = ""

        mySqlConnection = New SqlClient.SqlConnection(ServerConnectionString("CSHUBERHOLDING30"))

        myCommand = New SqlClient.SqlCommand("SELECT KundenText01 FROM Kunden WHERE KundenID = @KundenID", mySqlConnection)
        myCommand.Parameters.AddWithValue("@KundenID", KundenID.Trim)
        myCommand.CommandType = CommandType.Text
        Try
            mySqlConnection.Open()

            myReader = myCommand.ExecuteReader(CommandBehavior.CloseConnection)
            While myReader.Read()
                KundenText = CStr(myReader("KundenText01"))
            End While
            myReader.Close()

        Catch ex As Exception
        Finally
            mySqlConnection.Close()
        End Try

        Return KundenText
    End Function

    Public Function GetKundenArtikelnummer(KundenID As String, Artikel As String, grXX As String) As ArrayList
        Dim arrLi As New ArrayList()

        Return arrLi
    End Function

    ''' <summary>
    ''' Returns every column of Auftraege_Zusatzinfos for the order ID, with Nothing replaced by an
    ''' empty string. Any failure returns Nothing instead of a table, so callers must check for it.
    ''' </summary>
    Public Function GetAuftragsZusatzInfos(aid As String) As DataTable

        Dim myDT As New DataTable
        Dim myCommand As SqlClient.SqlCommand
        Dim mySqlConnection As SqlClient.SqlConnection
        Dim myAdapter As SqlClient.SqlDataAdapter

        mySqlConnection = New SqlClient.SqlConnection(ServerConnectionString("CSHUBERHOLDING30"))

        myCommand = New SqlClient.SqlCommand("SELECT * FROM Auftraege_Zusatzinfos where AuftragsID = @AuftragsID", mySqlConnection)
        myCommand.Parameters.AddWithValue("@AuftragsID", If(aid, String.Empty))
        myCommand.CommandType = CommandType.Text
        Try
            mySqlConnection.Open()

            myAdapter = New SqlClient.SqlDataAdapter(myCommand)
            myAdapter.Fill(myDT)

        Catch ex As Exception
            myDT = Nothing
        Finally
            mySqlConnection.Close()
        End Try

        Return myDT

    End Function

    Public Function GetAuftragspositionenZusatzInfos(apid As String) As DataTable

        ' um rueber zu wechseln, gegen ACCESS
        Dim strSQL As String = "SELECT * FROM Auftragspositionen_Zusatzinfos where AuftragspositionID = '" & apid & "'"
        strSQL = "SELECT * FROM Kunden"
        Dim da As OleDbDataAdapter

        Dim ds As New DataSet
        Dim strCon As String = ""
        strCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.IO.Path.Combine(System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "winCOMELEO\\winCOMELEO"), Me.Customer + ".mdb")

        Dim cn As New OleDbConnection
        cn = New OleDbConnection(strCon)
        da = New OleDbDataAdapter(strSQL, cn)

        Try
            cn.Open()
            da.Fill(ds, "kunden")
            da.Dispose()
        Catch exc As Exception
            MsgBox(exc.Message)
        Finally
            cn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Formats as dd.MM.yy with zero padding, so day 5 of month 3 gives "05.03." plus the last two
    ''' year digits. Years below 1000 have fewer digits, and Substring throws.
    ''' </summary>
    Private Function GetGermanDateDDMMYY(myDate As Date) As String

        Dim str As String
        str = myDate.Day.ToString.PadLeft(2, "0"c) & "." & myDate.Month.ToString.PadLeft(2, "0"c) & "." & myDate.Year.ToString.Substring(2, 2)

        Return str

    End Function

    Private Function GetGermanDateDDMMYYYY(myDate As Date) As String

        Dim str As String
        str = myDate.Day.ToString.PadLeft(2, "0"c) & "." & myDate.Month.ToString.PadLeft(2, "0"c) & "." & myDate.Year.ToString

        Return str

    End Function

    ''' <summary>
    ''' Builds a DataTable.Select expression. Nothing or DBNull gives "column IS NULL"; any other
    ''' value becomes a quoted literal with single quotes doubled, so a'b gives "LfzText = 'a''b' ".
    ''' </summary>
    Private Function GetSelectFilter(column As String, value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return column & " IS NULL"
        Return column & " = '" & value.ToString.Replace("'", "''") & "' "
    End Function

    ''' <summary>
    ''' Public delivery-week table that is not assigned in this class. The two methods below filter
    ''' it by LieferKW and read the first match, and they throw when nothing matches.
    ''' </summary>
    Public TABLieferTermine As DataTable

    ''' <summary>
    ''' Passes LfzAb and LfzBis of the first row whose LieferKW equals the trimmed week back through
    ''' the ByRef arguments.
    ''' </summary>
    Public Sub GetTabLiefertermine(lieferkw As String, ByRef lfzab As DateTime, ByRef lfzbis As DateTime)
        Dim mySql As String = ""
        Dim mydv As DataView

        mydv = New DataView(TABLieferTermine)
        mydv.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"

        lfzab = Convert.ToDateTime(mydv.ToTable.Rows(0)("LfzAb"))
        lfzbis = Convert.ToDateTime(mydv.ToTable.Rows(0)("LfzBis"))
    End Sub

    Public Function GetTabLieferSaison(lieferkw As String) As String
        Dim strSQL As String = ""
        Dim mydv As DataView

        mydv = New DataView(TABLieferTermine)
        mydv.RowFilter = "LieferKW = '" & lieferkw.Trim & "'"

        Return mydv.ToTable.Rows(0)("Saisonname").ToString
    End Function

    ''' <summary>
    ''' Maps language DE to GE, then selects this customer's texts, falling back to customer '0'
    ''' when there are none. Each Texte value is stored at the index in its Row column, which must
    ''' lie within 0–150. Entries not covered keep their previous values.
    ''' </summary>
    Private Sub GetKundenText(kundenID As String)
        Dim dvTexte As DataView
        Dim i As Integer
        Dim dtTmp As New DataTable

        dvTexte = dtKundenTexts.DefaultView
        Dim strLang As String = Lang
        If "DE".Equals(Lang.ToUpper) Then
            strLang = "GE"
        End If

        Try
            dvTexte.RowFilter = "LANG = '" & strLang & "' AND KundenID = '" & kundenID & "' "
            If dvTexte.ToTable.Rows.Count < 1 Then
                dvTexte.RowFilter = "LANG = '" & strLang & "' AND KundenID = '0' "
            End If
        Catch ex As Exception
        End Try

        For i = 0 To dvTexte.ToTable.Rows.Count - 1
            kundenTexteArr(Convert.ToInt32(dvTexte.ToTable.Rows(i)("Row"))) = Convert.ToString(dvTexte.ToTable.Rows(i)("Texte"))
        Next
    End Sub

    Private graphics As Graphics
    Private bitmap As Bitmap
    Private hasCapture As Boolean
    Private oldX As Integer
    Private oldY As Integer

    ''' <summary>
    ''' Holds the hex signature string that CreateFooter copies from the Signatur column before
    ''' parsing it.
    ''' </summary>
    Private SigData As String
    Private SigMoves As Short
    Private SigArrayX(500) As Short
    Private SigArrayY(500) As Short
    ''' <summary>
    ''' Graphics for the footer bitmap, created and disposed within each CreateFooter call.
    ''' </summary>
    Private gphDraw As Graphics
    Private strAuftragID As String
    ''' <summary>
    ''' MakePDF's page loop compares this value upper-cased to decide which customer number to show;
    ''' Nothing skips the comparison.
    ''' </summary>
    Private m_Kunde As String
    Private m_Bestaetigung As String
    ''' <summary>
    ''' Dark blue 4-pixel pen used to draw each signature stroke.
    ''' </summary>
    Dim szinToll As New Pen(Color.DarkBlue, 4)
    Dim szinPecset As New Pen(Color.DimGray, 2)

    ''' <summary>
    ''' Language code for GetKundenText, where DE is looked up as GE.
    ''' </summary>
    Private Lang As String = "DE"
    Private CurrentBestaetigung As String = ""
    Private TheImageName As String = ""
    Private AuftragsEinheit As String = "pcs"

    Private PDF_Text_Oben As Integer = 560
    Private PDF_A4_Breite As Integer = 842
    Private PDF_A4_Hoehe As Integer = 595
    Private PDF_Seitenumbruch As Integer = 95
    ''' <summary>
    ''' Lowest y at which the totals block may directly follow the positions on the same page.
    ''' </summary>
    Private PDF_SeitenumbruchSumme As Integer = 119
    ''' <summary>
    ''' VAT percentage. It stays 19 until MakePDF's lookup replaces it and is kept between calls on
    ''' the same instance.
    ''' </summary>
    Private mwst As Decimal = 19
    Private PDF_Text_Links_Text As Integer = 25
    Private PDF_Text_Rechts As Integer = 817

    ' Tabellenpositionen
    Private tblSP1 As Integer = 50
    ''' <summary>
    ''' Field initializers run in declaration order, so each column chains from the previous one:
    ''' the columns start at 50, 75, 225, 350, 415 and 515, and the table ends at 565.
    ''' </summary>
    Private tblSP1br As Integer = tblSP1 + 25
    Private tblSP2 As Integer = tblSP1br
    Private tblSP2br As Integer = tblSP1br + 150
    Private tblSP3 As Integer = tblSP2br
    Private tblSP3br As Integer = tblSP3 + 125
    Private tblSP4 As Integer = tblSP3br
    Private tblSP4br As Integer = tblSP4 + 65
    Private tblSP5 As Integer = tblSP4br
    Private tblSP5br As Integer = tblSP5 + 100
    Private tblSP6 As Integer = tblSP5br
    Private tblSP6br As Integer = tblSP6 + 50
    Private tblSPend As Integer = tblSP6br

    ' Fonts
    Private FONTbold As predefinedFont = predefinedFont.csHelveticaBold
    Private FONT As predefinedFont = predefinedFont.csHelvetica

    ' Textausrichtung
    Private csRIGHT As predefinedAlignment = predefinedAlignment.csRIGHT
    Private csCENTER As predefinedAlignment = predefinedAlignment.csCENTER
    Private csLEFT As predefinedAlignment = predefinedAlignment.csLEFT

    ' Farben
    Private BLACK As predefinedColor = predefinedColor.csBLACK
    Private BLUE As predefinedColor = predefinedColor.csBLUE
    Private DARKBLUE As predefinedColor = predefinedColor.csDARKBLUE
    Private WHITE As predefinedColor = predefinedColor.csWHITE

    ' Linien
    Private LINIE As predefinedLineStyle = predefinedLineStyle.csSolid
    Private dtKundenTexte As DataTable
    ''' <summary>
    ''' Holds indices 0–150. GetKundenText fills it by each text's Row value, and CreateFooter reads
    ''' entries 1 to 9.
    ''' </summary>
    Private kundenTexteArr(150) As String

    Private PDF_Logo As String = "SOLROLIO240.jpg"
End Class
