Imports System.IO
Imports UniReport.PDF
Imports UniReport.PDF.Enumerators

''' <summary>
''' The plain order confirmation, A4 portrait: the order header, one line per position with its
''' sizes, quantities and prices below it, and the order total after the discounts. RENVALIA, PROX
''' and OGE print with it too. It needs only LangArr and PDFFolder, and writes PDFFolder\Auftrag_&lt;AuftragsID&gt;.pdf.
''' </summary>
Public Class COMELEOReportClass
    Inherits ReportBaseClass

    ''' <summary>
    ''' Each position takes 26 points of height, and a new page starts before a position once y
    ''' falls below 100. Rows run at 560, 534, and so on down to 118, so 18 positions fit on a page.
    ''' The totals block is drawn relative to the y left after the last position, and the page
    ''' numbers are added only after every page exists.
    ''' </summary>
    Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
        Dim doc As New pdfDocument("Order confirmation", "SOLROLIO systems")
        ' CreatePDF imports only the rows of one AuftragsID, so row 0 is that order. An empty
        ' Auftraege table throws here, and CreatePDF catches that and returns False.
        Dim order As DataRow = MyDS.Tables("Auftraege").Rows(0)
        Dim page As pdfPage = AddPage(doc, order)
        Dim y As Integer = 560
        Dim totalPieces As Integer = 0
        Dim totalValue As Decimal = 0

        For Each pos As DataRow In MyDS.Tables("Auftragspositionen").Rows
            ' The check runs before drawing, so a position's main line (y) and its size line (y -
            ' 10) always land on the same page.
            If y < 100 Then
                page = AddPage(doc, order)
                y = 560
            End If
            page.addText(pos("Artikel"), 50, y, predefinedFont.Helvetica, 8)
            page.addText(pos("Bezeichnung1"), 120, y, predefinedFont.Helvetica, 8)
            page.addText(pos("Farbe"), 270, y, predefinedFont.Helvetica, 8)
            page.addText(GetGermanDate(pos("LfzAb")), 360, y, predefinedFont.Helvetica, 8)
            ' The position's value less its five discounts, as the program's order list takes it.
            Dim discount As Decimal = 0
            ' The five discounts are added together rather than applied one after another. For
            ' example, 10 and 5 give 15, so a TotalEKWert of 200 prints as 170.
            For i As Integer = 1 To 5
                discount += Amount(pos("Rabatt" & i & "Value"))
            Next
            Dim value As Decimal = Amount(pos("TotalEKWert")) * (1 - discount / 100)
            ' The x and width values of these right-aligned cells match the headings in AddPage
            ' (410/40, 450/50, 500/70), so each figure ends under its heading.
            page.addParagraph(Amount(pos("TotalCount")).ToString("0"), 410, y, predefinedFont.Helvetica, 8, 40, 0, predefinedAlignment.Right)
            ' A position with no discount leaves the discount column blank rather than printing
            ' 0,00.
            If discount <> 0 Then page.addParagraph(discount.ToString("#,##0.00") & " %", 450, y, predefinedFont.Helvetica, 8, 50, 0, predefinedAlignment.Right)
            page.addParagraph(value.ToString("#,##0.00"), 500, y, predefinedFont.Helvetica, 8, 70, 0, predefinedAlignment.Right)
            ' Sizes with a quantity and their price, e.g. "38: 2 x 49,90   40: 1 x 52,90".
            Dim sizes As String = String.Empty
            ' Slots 01 to 19 of GR, ME and PR belong together. Only slots with a non-zero quantity
            ' are listed, and an empty ME counts as zero through Amount.
            For i As Integer = 1 To 19
                If Amount(pos("ME" & i.ToString("00"))) <> 0 Then sizes &= pos("GR" & i.ToString("00")).ToString.Trim & ": " & pos("ME" & i.ToString("00")).ToString & " x " & Amount(pos("PR" & i.ToString("00"))).ToString("#,##0.00") & "   "
            Next
            page.addText(sizes, 120, y - 10, predefinedFont.Helvetica, 7)
            ' CInt rounds a fractional TotalCount to an integer for the piece total, while the
            ' printed position quantity uses the "0" format.
            totalPieces += CInt(Amount(pos("TotalCount")))
            totalValue += value
            y -= 26
        Next

        ' After the loop, y sits 26 below the last position. The rule at y + 10 therefore falls
        ' between that position's size line (y + 16) and the totals at y - 2.
        page.drawLine(50, y + 10, 570, y + 10)
        page.addText(LangArr(422), 50, y - 2, predefinedFont.HelveticaBold, 9)
        page.addParagraph(totalPieces.ToString, 410, y - 2, predefinedFont.HelveticaBold, 9, 40, 0, predefinedAlignment.Right)
        ' This cell spans 470 to 570, the same right edge as the value column (500 + 70).
        page.addParagraph(totalValue.ToString("#,##0.00") & " " & order("KundeWaehrung").ToString, 470, y - 2, predefinedFont.HelveticaBold, 9, 100, 0, predefinedAlignment.Right)
        ' The header discount comes off the total of the positions.
        Dim rabatt As Decimal = Amount(order("Rabatt"))
        ' For example, a total of 1.000,00 with a 3 % header discount prints -30,00 and then
        ' 970,00 on the next line.
        If rabatt <> 0 Then
            page.addText(LangArr(473) & " " & rabatt.ToString("#,##0.00") & " %", 50, y - 14, predefinedFont.Helvetica, 9)
            page.addParagraph("-" & (totalValue * rabatt / 100).ToString("#,##0.00") & " " & order("KundeWaehrung").ToString, 470, y - 14, predefinedFont.Helvetica, 9, 100, 0, predefinedAlignment.Right)
            page.addParagraph((totalValue * (1 - rabatt / 100)).ToString("#,##0.00") & " " & order("KundeWaehrung").ToString, 470, y - 26, predefinedFont.HelveticaBold, 9, 100, 0, predefinedAlignment.Right)
        End If

        ' Page numbers are added in this second pass because the page count is known only once all
        ' positions have been laid out.
        For i As Integer = 0 To doc.pdfPages.Count - 1
            doc.pdfPages(i).addParagraph(LangArr(438) & " " & (i + 1).ToString & " " & LangArr(439) & " " & doc.pdfPages.Count.ToString, 0, 40, predefinedFont.Helvetica, 8, 595, 0, predefinedAlignment.Center)
        Next
        ' The path is stored in GeneratedPDFFile before the document is written there.
        GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
        doc.createPDF(GeneratedPDFFile)
    End Sub

    ''' <summary>A new page with the order header and the column headings; rows start at 560.</summary>
    Private Function AddPage(ByVal doc As pdfDocument, ByVal order As DataRow) As pdfPage
        Dim page As pdfPage = doc.addPage(842, 595)
        ' The logo appears only when ImageFolder holds a JPEG named after Customer; otherwise the
        ' header has no image.
        If File.Exists(ImageFolder & "\" & Customer & ".jpg") Then page.addImage(ImageFolder & "\" & Customer & ".jpg", 50, 760, 50, 120)
        page.addText(LangArr(1000), 50, 730, predefinedFont.HelveticaBold, 14)
        page.addText(order("AuftragsartText"), 50, 712, predefinedFont.Helvetica, 10)
        Dim kundenID As Integer = CInt(order("KundenID"))
        page.addText(LangArr(196), 50, 690, predefinedFont.HelveticaBold, 10)
        ' A KundenID of -1 prints the text LangArr(444). Any other ID prints its absolute value,
        ' so -1234 shows as 1234.
        page.addText(If(kundenID = -1, LangArr(444), Math.Abs(kundenID).ToString), 140, 690, predefinedFont.Helvetica, 10)
        page.addText(order("KundeName1"), 50, 676, predefinedFont.Helvetica, 10)
        page.addText(order("KundeStrasse"), 50, 664, predefinedFont.Helvetica, 10)
        page.addText(order("KundePLZ").ToString & " " & order("KundeOrt").ToString, 50, 652, predefinedFont.Helvetica, 10)
        page.addText(order("KundeLand"), 50, 640, predefinedFont.Helvetica, 10)
        page.addText(LangArr(1002), 330, 690, predefinedFont.HelveticaBold, 10)
        page.addText(order("AuftragsID"), 440, 690, predefinedFont.Helvetica, 10)
        page.addText(LangArr(1001), 330, 676, predefinedFont.HelveticaBold, 10)
        page.addText(GetGermanDate(order("Auftragsdatum")), 440, 676, predefinedFont.Helvetica, 10)
        page.addText(LangArr(215), 330, 664, predefinedFont.HelveticaBold, 10)
        page.addText(order("VertreterVollName"), 440, 664, predefinedFont.Helvetica, 10)
        page.addText(LangArr(324), 330, 652, predefinedFont.HelveticaBold, 10)
        page.addText(order("Kundenauftrag"), 440, 652, predefinedFont.Helvetica, 10)
        ' The remark is a 520-wide paragraph starting at 620, above the column headings at 580.
        page.addParagraph(order("Bemerkung"), 50, 620, predefinedFont.Helvetica, 9, 520)

        page.addText(LangArr(346), 50, 580, predefinedFont.HelveticaBold, 8)
        page.addText(LangArr(105), 120, 580, predefinedFont.HelveticaBold, 8)
        page.addText(LangArr(446), 270, 580, predefinedFont.HelveticaBold, 8)
        page.addText(LangArr(1003), 360, 580, predefinedFont.HelveticaBold, 8)
        page.addParagraph(LangArr(113), 410, 580, predefinedFont.HelveticaBold, 8, 40, 0, predefinedAlignment.Right)
        page.addParagraph(LangArr(473), 450, 580, predefinedFont.HelveticaBold, 8, 50, 0, predefinedAlignment.Right)
        page.addParagraph(LangArr(149), 500, 580, predefinedFont.HelveticaBold, 8, 70, 0, predefinedAlignment.Right)
        page.drawLine(50, 575, 570, 575, predefinedColor.Black, 1)
        Return page
    End Function

    ''' <summary>
    ''' DBNull counts as 0, so empty quantity, price and discount columns add nothing. Any other
    ''' value goes through CDec.
    ''' </summary>
    Private Shared Function Amount(ByVal v As Object) As Decimal
        If IsDBNull(v) Then Return 0
        Return CDec(v)
    End Function

End Class
