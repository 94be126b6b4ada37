' Builds a landscape PDF order confirmation with ABCpdf from order data. CreatePDF copies one
' order and its positions into a typed DataSetConfirmAuftraege and passes it to MakePDF. MakePDF
' draws the header, the customer block and one multi-line row per position, with subtotals
' whenever the product area or Bild02 changes. It then adds a grand total with an optional
' customer discount, a signature decoded from hex text and, for negative customer IDs, contact and
' address columns. Afterwards it reads a Settings table from an Access file and lets
' WriteOrderTotals append totals pages through GetSettingValue and WriteTotalValue. Finally it
' stamps page numbers and saves to PDFFolder; LangArr, PDFFolder, ImageFolder and Customer must be
' set before calling.
Imports System.Math
Imports System.IO
Imports System.Drawing
Imports UniReport
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.Win32

Public Class ZALSAVOReportClass

	''' <summary>
	''' Bit 7 of a decoded Y value marks a move-to point in the signature stream, and subtracting
	''' 128 recovers the real Y. For example, a Y value of 197 moves the pen to Y 69 without drawing
	''' a line.
	''' </summary>
	Private Const SIGMASK As Short = 128

	'*drawing Objekts für Unterschrift
	Private graphics As Graphics
	Private bitmap As Bitmap

	'*Variables for capture state
	Private hasCapture As Boolean
	Private oldX As Integer, oldY As Integer

	'*Signaturdaten
	Private SigData As String
	Private SigMoves As Short
	Private SigArrayX(500) As Short
	Private SigArrayY(500) As Short
	''' <summary>
	''' Graphics object for the 200 x 92 signature canvas. MakePDF creates it and disposes it right
	''' after use, and its Finally block also calls Dispose on it.
	''' </summary>
	Private gphDraw As System.Drawing.Graphics

	Private strAuftragID As String
	Private strAuftragIDKunde As String
	Private m_Kunde, m_ServerPath, m_Bestaetigung As String

	'Für die Sprachen
	Public LangArr(1000) As String
	Private Lang As String = "GE"

	''' <summary>
	''' Output folder for the report. With PDFFolder C:\out and order 42, the saved file is
	''' C:\out\Auftrag_42.pdf.
	''' </summary>
	Public PDFFolder As String = String.Empty
	''' <summary>
	''' Assigned just before the Doc is saved, so after a successful MakePDF it holds the full path
	''' of the written file.
	''' </summary>
	Public GeneratedPDFFile As String = String.Empty
	''' <summary>
	''' Also names the Access file read for settings: Customer &amp; ".mdb" inside a fixed subfolder
	''' of the application-data folder.
	''' </summary>
	Public Customer As String = String.Empty					'Name of customer

	'Image folder
	Public ImageFolder As String = String.Empty

	'Report DataSet
	Private myDS As DataSetConfirmAuftraege
	Private actualRow As String
	Private allRows As String
	Private ReorderFileSaveFullPath As String
	Private CurrentBestaetigung As String = ""

	Dim MyAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader()

	'============================================================================================================================================
	Public Function CreatePDF(ByVal OrderDS As System.Data.DataSet, ByVal AuftragsID As Integer) As Boolean
		' A fresh typed DataSet holds only the rows of this one order, so MakePDF can treat
		' Rows(0) of Auftraege as the order. This local shadows the class field of the same name.
		Dim myDS As New DataSetConfirmAuftraege
		Dim RecNo As Integer

		' RowFilter is set on the DefaultView of the caller's own tables, so the filter is still
		' in place on those tables after this call returns.
		Dim nOrdersDV As DataView = OrderDS.Tables("Auftraege").DefaultView
		Dim nPositionenDV As DataView = OrderDS.Tables("Auftragspositionen").DefaultView

		' AuftragsID is an Integer, so the filter is a plain numeric comparison, for example
		' "AuftragsID = 42".
		nOrdersDV.RowFilter = "AuftragsID = " & AuftragsID.ToString
		nPositionenDV.RowFilter = "AuftragsID = " & AuftragsID.ToString

		' ImportRow copies each row's values and row state into the typed table, matching columns
		' by name.
		For RecNo = 0 To nOrdersDV.ToTable.Rows.Count - 1
			myDS.Tables("Auftraege").ImportRow(nOrdersDV.ToTable.Rows(RecNo))
		Next

		For RecNo = 0 To nPositionenDV.ToTable.Rows.Count - 1
			myDS.Tables("Auftragspositionen").ImportRow(nPositionenDV.ToTable.Rows(RecNo))
		Next

		' An ID with no Auftraege row makes MakePDF fail on Rows(0); its Catch shows the message
		' and the call returns False.
		Return MakePDF(myDS, AuftragsID)
	End Function

	''' <summary>
	''' Draws everything into one Doc and saves it. Auftraege must hold the order in Rows(0).
	''' Positions should arrive grouped by ProduktbereichText and Bild02, because a subtotal is
	''' written each time either value changes from one row to the next.
	''' </summary>
	Public Function MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer) As Boolean

		'Hier wird nun das Dokument erzeugt
		Dim theDoc As WebSupergoo.ABCpdf5.Doc = Nothing
		' This local shadows the bitmap field; the Finally block disposes this local.
		Dim bitmap As Bitmap = Nothing

		Try
			'Variablen deklarieren
			Dim SigComp As String
			Dim strMoveX As String
			Dim strMoveY As String
			Dim intStart As Short
			Dim shtLastX As Short
			Dim shtLastY As Short
			Dim shtMoveX As Short
			Dim shtMoveY As Short

			' Page size is A4 landscape in points, 842 x 595. Rect is the current drawing box and
			' is reset to the full page after each narrow text box.
			theDoc = New WebSupergoo.ABCpdf5.Doc
			theDoc.MediaBox.Width = 842
			theDoc.MediaBox.Height = 595
			theDoc.Rect.Width = 842
			theDoc.Rect.Height = 595
			theDoc.Rect.Position(0, 0)

			theDoc.Font = theDoc.AddFont("Helvetica")
			theDoc.FontSize = 10
			theDoc.HPos = 0.5
			' Rect.String gives left, bottom, right and top. Each sender line gets its own
			' 12-point-high box, stacked downward from 454 to 394 and centred by HPos 0.5.
			theDoc.Rect.String = "30 442 300 454"
			theDoc.AddText("SAMPLE INTERNATIONAL  Sarl  Musterweg 1  CH 0000 Musterstadt")
			theDoc.Rect.String = "30 430 300 442"
			theDoc.AddText("Ihr Kontakt : Sample Distribution")
			theDoc.Rect.String = "30 418 300 430"
			theDoc.AddText("Musterstr. 1   00000 Musterstadt")
			theDoc.Rect.String = "30 406 300 418"
			theDoc.AddText("Tel.: 0000 00000000   Fax: 0000 00000001")
			theDoc.Rect.String = "30 394 300 406"
			theDoc.AddText("Email: info@sample.example")

			theDoc.MediaBox.Width = 842
			theDoc.MediaBox.Height = 595
			' HPos goes back to 0 so that the following text is left-aligned.
			theDoc.HPos = 0
			theDoc.Rect.Width = 842
			theDoc.Rect.Height = 595
			theDoc.Rect.Position(0, 0)

			Dim myImageFile As FileInfo = Nothing
			' Logo box from x 30 to 300 and y 455 to 550. The image is added only when the file
			' exists, so a missing logo leaves the area blank.
			theDoc.Rect.String = "30 455 300 550"

			If System.IO.File.Exists(Me.ImageFolder & "\ZALSAVO.jpg") Then
				myImageFile = New FileInfo(Me.ImageFolder & "\ZALSAVO.jpg")
				theDoc.AddImage(myImageFile.FullName)
			End If

			theDoc.Rect.Width = 842
			theDoc.Rect.Height = 595
			theDoc.Rect.Position(0, 0)

			'Logo und Titel
			theDoc.Font = theDoc.AddFont("Helvetica-Bold")
			theDoc.FontSize = 20
			' Pos is the text start point. Y is measured from the bottom of the page, so 550 lies
			' near the top.
			theDoc.Pos.X = 330
			theDoc.Pos.Y = 550
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsartText"))
			theDoc.Font = theDoc.AddFont("Helvetica-Bold")

			theDoc.FontSize = 10
			theDoc.Pos.X = 330
			theDoc.Pos.Y = 514
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName1"))

			theDoc.Pos.X = 330
			theDoc.Pos.Y = 502
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName2"))

			theDoc.Pos.X = 330
			theDoc.Pos.Y = 490
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeName3"))

			theDoc.Font = theDoc.AddFont("Helvetica")
			theDoc.Pos.X = 330
			theDoc.Pos.Y = 478
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeStrasse"))

			theDoc.Pos.X = 330
			theDoc.Pos.Y = 466
			' PLZ and Ort are each turned into text with ToString, so a null part prints as empty
			' instead of breaking the concatenation.
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundePLZ").ToString & " " & MyDS.Tables("Auftraege").Rows(0).Item("KundeOrt").ToString)

			theDoc.Pos.X = 330
			theDoc.Pos.Y = 454
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeLand"))

			'*Positionen bzw,. Überschriften 
			theDoc.Pos.X = 600
			theDoc.Pos.Y = 550
			' The right-hand column pairs a label at x 600 with its value at x 700, stepping down
			' 12 points per line.
			theDoc.AddText(LangArr(437))

			theDoc.Pos.X = 700
			theDoc.Pos.Y = 550
			theDoc.AddText(strAuftragID)

			theDoc.FontSize = 10
			' The order date is converted implicitly from the column value. A null date raises
			' here, and the outer Catch makes MakePDF return False.
			Dim OrderDate As Date = MyDS.Tables("Auftraege").Rows(0).Item("Auftragsdatum")
			theDoc.Pos.X = 600
			theDoc.Pos.Y = 538
			theDoc.AddText(LangArr(372) & ":")
			theDoc.Pos.X = 700
			theDoc.Pos.Y = 538
			theDoc.AddText(OrderDate.ToShortDateString)

			Dim Artikelkuerzel As String
			Dim firstBrand As String

			theDoc.Pos.X = 600
			theDoc.Pos.Y = 526
			theDoc.Pos.X = 700
			theDoc.Pos.Y = 526
			' These values are read only when at least one position exists, because Rows(0) of an
			' empty table would throw. With no positions, Artikelkuerzel becomes empty.
			If MyDS.Tables("Auftragspositionen").Rows.Count > 0 Then
				firstBrand = Left(MyDS.Tables("Auftragspositionen").Rows(0).Item("Artikel"), 3)
				Artikelkuerzel = MyDS.Tables("Auftragspositionen").Rows(0).Item("Bild02")
			Else
				Artikelkuerzel = String.Empty
			End If
			theDoc.Pos.X = 600
			theDoc.Pos.Y = 514
			theDoc.AddText(LangArr(160) & ":")		'Kunden-Nr:
			theDoc.Pos.X = 700
			theDoc.Pos.Y = 514
			' A negative KundenID prints label 444 in red in place of a number. The same test
			' later adds the contact and address columns below the totals.
			If MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0 Then
				theDoc.Color.String = "255 0 0"
				theDoc.AddText(LangArr(444))				'Neukunde!
				theDoc.Color.String = "0 0 0"
			Else
				theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundenID").ToString)
			End If

			theDoc.Pos.X = 600
			theDoc.Pos.Y = 502
			theDoc.AddText(LangArr(324) & ":")		'Ihre Bestellung
			theDoc.Pos.X = 700
			theDoc.Pos.Y = 502
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("Kundenauftrag"))

			theDoc.Pos.X = 600
			theDoc.Pos.Y = 490
			theDoc.AddText(LangArr(323) & ":")		'Liefervorschrift
			theDoc.Pos.X = 700
			theDoc.Pos.Y = 490
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("VersandartText"))

			theDoc.Pos.X = 600
			theDoc.Pos.Y = 478
			theDoc.AddText(LangArr(26))			'Vertreter
			theDoc.Pos.X = 700
			theDoc.Pos.Y = 478
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("VertreterID") & " " & MyDS.Tables("Auftraege").Rows(0).Item("VertreterVollname"))

			theDoc.Pos.X = 600
			theDoc.Pos.Y = 466
			theDoc.AddText(LangArr(469) & ":")		'Bestellart
			theDoc.Pos.X = 700
			theDoc.Pos.Y = 466
			' The order type comes from the first position only and is left out when the order has
			' no positions.
			If MyDS.Tables("Auftragspositionen").Rows.Count > 0 Then
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(0).Item("LfzText"))
			End If

			theDoc.Font = theDoc.AddFont("Helvetica-Bold")
			theDoc.Pos.X = 600
			theDoc.Pos.Y = 430
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("AuftragsText01"))

			theDoc.Pos.X = 330
			theDoc.Pos.Y = 418
			' The remark is drawn in red; the colour is reset to black right after, so the
			' following text is not red.
			theDoc.Color.String = "255 0 0"
			theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("Bemerkung"))
			theDoc.Color.String = "0 0 0"

			'Überschriften der Artikelliste
			theDoc.FontSize = 8
			' Two header rows at Y 385 and 373. Their X positions match the columns used by every
			' position row below.
			theDoc.Pos.Y = 385
			theDoc.Pos.X = 40
			theDoc.AddText(LangArr(445))	'Pos.
			theDoc.Pos.X = 60
			theDoc.AddText(LangArr(418))	'Artikelnummer
			theDoc.Pos.X = 298
			theDoc.AddText(LangArr(149))	'Preis
			theDoc.Pos.X = 340
			theDoc.AddText(LangArr(354))	'Grössen (Farbe)
			theDoc.Pos.X = 750
			theDoc.AddText(LangArr(422))	'Menge
			theDoc.Pos.Y = 373
			theDoc.Pos.X = 60
			theDoc.AddText(LangArr(446))	'Artikelbezeichnung
			theDoc.Pos.X = 210
			theDoc.AddText(LangArr(447))	'Produktbereich
			theDoc.Pos.X = 298
			theDoc.AddText(LangArr(421))	'Einzelmenge
			theDoc.Font = theDoc.AddFont("Helvetica")

			theDoc.Width = 2
			' A heavy rule at Y 360 closes the header; position rows start 7 points lower, at 353.
			theDoc.AddLine(30, 360, 812, 360)


			'**************************** Alle Artikel **************************************************************************************************
			Dim YPos As Integer = 353
			' Bestmenge is the running position number, starting at 1. Bestsumme adds up
			' TotalCount as an Integer for the final piece total.
			Dim Bestmenge As Integer = 1
			Dim Bestsumme As Integer = 0
			Dim RecNo As Integer
			' Warenwert adds up TotalEKWert over all rows for the grand total.
			Dim Warenwert As Decimal = 0
			' Despite its name, this adds up TotalCount (pieces) per product area; it is printed
			' in the area subtotal.
			Dim TotalVKWert As Decimal = 0
			' Pieces per Bild02 group, printed in the article subtotal.
			Dim ArtikelMenge As Decimal = 0
			' "--" is a sentinel meaning no product area has been seen yet, so no subtotal is
			' written before the first row.
			Dim BrandNodeText As String = "--"
			' TotalEKWert sum for the current product area.
			Dim PB_TotalBrand As Decimal = 0
			Dim ArtName As String = "--"
			' TotalEKWert sum for the current Bild02 group.
			Dim PB_TotalArtikel As Decimal = 0
			' Adds up the TotalVKWert column, which is a value, unlike the TotalVKWert variable
			' above, which counts pieces.
			Dim Gesamtsumme As Decimal = 0
			Dim Farbnummer As Integer

			' Each position becomes a row of two or three lines. Before a row is drawn, subtotal
			' lines close the previous group if its product area or Bild02 has changed.
			For RecNo = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

				' Enters when either grouping key changes. For rows (area A, article X) then (area
				' A, article Y), the second row enters here because Bild02 changes.
				If (BrandNodeText <> MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ProduktbereichText") Or ArtName <> MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Bild02")) Then

					' Skips the area subtotal on the first row, and also when Bild02 changes and
					' the area total equals the article total. In that case the area held only
					' this article, so the article subtotal alone is enough. Example: area A holds
					' 100 from article X only; on switching to Y, both totals are 100 and only the
					' article subtotal prints.
					If BrandNodeText <> "--" And (Not (PB_TotalBrand = PB_TotalArtikel And ArtName <> MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Bild02"))) Then
						' Page rule used before every block: below Y 90 a new page is added and
						' drawing restarts at Y 550.
						If (YPos < 90) Then
							YPos = 550
							theDoc.Page = theDoc.AddPage
						End If

						theDoc.Font = theDoc.AddFont("Helvetica-Bold")
						theDoc.FontSize = 8

						theDoc.Pos.Y = YPos
						theDoc.Pos.X = 290
						Dim TotalBrand As String = PB_TotalBrand.ToString("#,##0.00")
						' Right-aligned box from x 312 to 362 with its top at YPos. The area
						' subtotal ends 10 points left of the article subtotal box, which starts
						' at 322.
						theDoc.Rect.Position(300 + 12, YPos - 10)
						theDoc.Rect.Width = 50
						theDoc.Rect.Height = 10
						theDoc.HPos = 1
						theDoc.AddText(TotalBrand & " €")		'Total EK - Preis
						theDoc.HPos = 0
						' Restores the full-page Rect that the following Pos-based text relies on.
						theDoc.Rect.Width = 842 : theDoc.Rect.Height = 595 : theDoc.Rect.Position(0, 0)

						theDoc.Pos.Y = YPos
						theDoc.Pos.X = 60
						' ArtName still holds the previous group's Bild02 here, because it is
						' reassigned only further down.
						theDoc.AddText(ArtName & " " & BrandNodeText & " " & LangArr(422))		' Artikelnummer, Produktbereich, Menge

						theDoc.Pos.Y = YPos
						theDoc.Pos.X = 710
						theDoc.AddText(TotalVKWert)			' Gesamtanzahl Stück Artikel

						theDoc.Width = 1
						theDoc.AddLine(30, YPos - 15, 812, YPos - 15)

						' An area subtotal takes 18 points of height.
						YPos = YPos - 18
					End If

					' The area sums restart after every key change, whether or not a subtotal was
					' printed.
					BrandNodeText = MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ProduktbereichText")
					PB_TotalBrand = 0
					TotalVKWert = 0

				End If

				' An article subtotal prints the EK total and the piece count, then draws a thick
				' rule 33 points lower; it uses 36 points in all.
				If ArtName <> MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Bild02") Then

					If ArtName <> "--" Then
						If (YPos < 90) Then
							YPos = 550
							theDoc.Page = theDoc.AddPage
						End If

						theDoc.Font = theDoc.AddFont("Helvetica-Bold")
						theDoc.FontSize = 8

						theDoc.Pos.Y = YPos
						theDoc.Pos.X = 290
						Dim ArticleTotal As String = PB_TotalArtikel.ToString("#,##0.00")
						theDoc.Rect.Position(300 + 22, YPos - 10)
						theDoc.Rect.Width = 50
						theDoc.Rect.Height = 10
						theDoc.HPos = 1
						theDoc.AddText(ArticleTotal & " €")		'Total EK - Preis
						theDoc.HPos = 0
						theDoc.Rect.Width = 842 : theDoc.Rect.Height = 595 : theDoc.Rect.Position(0, 0)

						theDoc.Pos.Y = YPos
						theDoc.Pos.X = 60
						theDoc.AddText(ArtName & " " & LangArr(422))		' Artikelnummer, Menge

						theDoc.Pos.Y = YPos
						theDoc.Pos.X = 750
						theDoc.AddText(ArtikelMenge)			' Gesamtanzahl Stück Artikel

						theDoc.Width = 2
						theDoc.AddLine(30, YPos - 33, 812, YPos - 33)

						YPos = YPos - 36

						theDoc.Width = 1
					End If

					' The new Bild02 becomes the current article, and its sums restart at zero.
					ArtName = MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Bild02")
					PB_TotalArtikel = 0 : ArtikelMenge = 0
				End If

				' One more page check right before the row, which needs up to 36 points.
				If (YPos < 90) Then
					YPos = 550
					theDoc.Page = theDoc.AddPage
				End If

				theDoc.Font = theDoc.AddFont("Helvetica-Bold")
				theDoc.Pos.Y = YPos
				theDoc.Pos.X = 40
				theDoc.AddText(Bestmenge)				'Pos-Nummer fortlaufend
				theDoc.Pos.X = 60
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Artikelgruppe") & "  " & MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Bezeichnung1") & "  " & MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Bezeichnung2"))				'Artikelnummer, Artikelbezeichnung1, Artikelbezeichnung2
				theDoc.Font = theDoc.AddFont("Helvetica")

				theDoc.Pos.X = 290
				' Unit price PR01, right-aligned in a box from x 322 to 362 on the first line of
				' the row.
				theDoc.Rect.Position(300 + 22, YPos - 10)
				theDoc.Rect.Width = 40
				theDoc.Rect.Height = 10
				theDoc.HPos = 1
				Dim PR01 As Decimal = MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("PR01")
				theDoc.AddText(PR01.ToString("#,##0.00") & " €")		' Einzelpreis
				theDoc.HPos = 0
				theDoc.Rect.Width = 842 : theDoc.Rect.Height = 595 : theDoc.Rect.Position(0, 0)

				theDoc.Pos.Y = YPos
				theDoc.Pos.X = 380
				' Eighteen size columns, GR01 to GR18, sit 20 points apart from x 380 to 720. The
				' quantities below reuse the same X values, so each quantity stands under its
				' size.
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR01"))			' Grösse 1
				theDoc.Pos.X = 400
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR02"))			' Grösse 2
				theDoc.Pos.X = 420
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR03"))			' Grösse 3
				theDoc.Pos.X = 440
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR04"))			' Grösse 4
				theDoc.Pos.X = 460
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR05"))			' Grösse 5
				theDoc.Pos.X = 480
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR06"))			' Grösse 6
				theDoc.Pos.X = 500
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR07"))			' Grösse 7
				theDoc.Pos.X = 520
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR08"))			' Grösse 8
				theDoc.Pos.X = 540
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR09"))			' Grösse 9
				theDoc.Pos.X = 560
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR10"))			' Grösse 10
				theDoc.Pos.X = 580
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR11"))			' Grösse 11
				theDoc.Pos.X = 600
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR12"))			' Grösse 12
				theDoc.Pos.X = 620
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR13"))			' Grösse 13
				theDoc.Pos.X = 640
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR14"))			' Grösse 14
				theDoc.Pos.X = 660
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR15"))			' Grösse 15
				theDoc.Pos.X = 680
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR16"))			' Grösse 16
				theDoc.Pos.X = 700
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR17"))			' Grösse 17
				theDoc.Pos.X = 720
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("GR18"))			' Grösse 18

				theDoc.Pos.X = 790
				' The second line of the row sits 11 points lower and holds colour, product area,
				' sale price and the quantity for each size.
				theDoc.Pos.Y = YPos - 11

				theDoc.Pos.X = 60				'Farbe
				Farbnummer = MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Farbnummer")
				theDoc.Font = theDoc.AddFont("Helvetica-Bold")
				' The colour number is padded to four digits, so 7 prints as 0007.
				theDoc.AddText(Farbnummer.ToString("0000") & "  " & MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Farbe"))				'Farbe
				theDoc.Pos.X = 210
				theDoc.AddText(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ProduktbereichText"))				' Produktbereich
				theDoc.Font = theDoc.AddFont("Helvetica")

				theDoc.Pos.X = 290
				' The sale-price box lies 11 points below the unit-price box, with the same X
				' span.
				theDoc.Rect.Position(300 + 22, YPos - 21)
				theDoc.Rect.Width = 40
				theDoc.Rect.Height = 10
				theDoc.HPos = 1
				Dim VKPreis As Decimal = MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("VKPreis")
				' A VKPreis of zero leaves the cell blank.
				If VKPreis <> 0 Then
					theDoc.AddText(VKPreis.ToString("#,##0.00") & " €")		'VK-Preis
				End If
				theDoc.HPos = 0
				theDoc.Rect.Width = 842 : theDoc.Rect.Height = 595 : theDoc.Rect.Position(0, 0)

				theDoc.Pos.Y = YPos - 11
				theDoc.Font = theDoc.AddFont("Helvetica-Bold")

				theDoc.Pos.X = 380
				' Val turns the field into a number, and the format "#" prints nothing for zero.
				' So 12 prints as 12, while 0 or empty text leaves the cell blank.
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME01")), "#"))					' Staffelmenge1
				theDoc.Pos.X = 400
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME02")), "#"))					' Staffelmenge2
				theDoc.Pos.X = 420
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME03")), "#"))					' Staffelmenge3
				theDoc.Pos.X = 440
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME04")), "#"))					' Staffelmenge4
				theDoc.Pos.X = 460
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME05")), "#"))					' Staffelmenge5
				theDoc.Pos.X = 480
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME06")), "#"))					' Staffelmenge6
				theDoc.Pos.X = 500
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME07")), "#"))					' Staffelmenge7
				theDoc.Pos.X = 520
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME08")), "#"))					' Staffelmenge8
				theDoc.Pos.X = 540
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME09")), "#"))					' Staffelmenge9
				theDoc.Pos.X = 560
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME10")), "#"))					' Staffelmenge10
				theDoc.Pos.X = 580
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME11")), "#"))					' Staffelmenge11
				theDoc.Pos.X = 600
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME12")), "#"))					' Staffelmenge12
				theDoc.Pos.X = 620
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME13")), "#"))					' Staffelmenge13
				theDoc.Pos.X = 640
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME14")), "#"))					' Staffelmenge14
				theDoc.Pos.X = 660
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME15")), "#"))					' Staffelmenge15
				theDoc.Pos.X = 680
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME16")), "#"))					' Staffelmenge16
				theDoc.Pos.X = 700
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME17")), "#"))					' Staffelmenge17
				theDoc.Pos.X = 720
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("ME18")), "#"))					' Staffelmenge18
				theDoc.Pos.X = 750
				theDoc.AddText(Format(Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("TotalCount")), "#"))						' Menge

				theDoc.Font = theDoc.AddFont("Helvetica")
				theDoc.Pos.X = 750
				' IncrementDY stays 0, so the offsets below reduce to fixed steps of 22, 33, 25
				' and 36.
				Dim IncrementDY As Double = 0		'if seriennummer
				Dim SerienNummer As String = ""		'if seriennummer
				' A third line is added when either Positionsbemerkung or Kundenartikel has
				' non-blank text. The row then takes 36 points instead of 25.
				If (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Kundenartikel"))) > 0) Then
					theDoc.Pos.Y = YPos - 22 - IncrementDY
					theDoc.Pos.X = 60
					Dim Bemerkung As String = String.Empty

					If (Len(Trim(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Kundenartikel"))) > 0) Then
						' The customer article number comes first, after label 150 and followed by
						' three spaces, then the position remark is appended.
						Bemerkung += LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Kundenartikel")) & "   "
					End If
					Bemerkung += MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("Positionsbemerkung")

					theDoc.AddText(Bemerkung)
					theDoc.Width = 1
					theDoc.AddLine(30, YPos - 33 - IncrementDY, 812, YPos - 33 - IncrementDY)
					YPos = YPos - 36
				Else
					theDoc.Width = 1
					theDoc.AddLine(30, YPos - 22 - IncrementDY, 812, YPos - 22 - IncrementDY)
					YPos = YPos - 25 - IncrementDY
				End If

				' Sums are updated only after any subtotal for the previous group has been drawn,
				' so each subtotal covers earlier rows only and the current row starts the new
				' group.
				Bestmenge = Bestmenge + 1
				' Val returns a Double, which is converted to Integer when it is added to
				' Bestsumme.
				Bestsumme = Bestsumme + Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("TotalCount"))
				Warenwert = Warenwert + MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("TotalEKWert")				'Warenwert
				PB_TotalArtikel = PB_TotalArtikel + MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("TotalEKWert")	'Totals Artikel
				PB_TotalBrand = PB_TotalBrand + MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("TotalEKWert")		'Totals Produktbereich
				TotalVKWert = TotalVKWert + Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("TotalCount"))		'Gesamtanzahl Stück Artikel
				ArtikelMenge = ArtikelMenge + Val(MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("TotalCount"))		'Gesamtanzahl Stück Artikel
				Gesamtsumme = Gesamtsumme + MyDS.Tables("Auftragspositionen").Rows(RecNo).Item("TotalVKWert")

				' The check after the row makes the next row or subtotal start on a fresh page
				' once less than 90 points remain.
				If (YPos < 90) Then
					YPos = 550
					theDoc.Page = theDoc.AddPage
				End If
			Next

			' Closes the last groups after the loop. The area subtotal prints only when its total
			' differs from the last article total. Area 150 made of articles 100 and 50 prints
			' both subtotals; area 50 made only of the last article prints just the article
			' subtotal.
			If (BrandNodeText <> "--") And (Not (PB_TotalBrand = PB_TotalArtikel)) Then
				If (YPos < 90) Then
					YPos = 550
					theDoc.Page = theDoc.AddPage
				End If

				theDoc.Font = theDoc.AddFont("Helvetica-Bold")
				theDoc.FontSize = 8

				theDoc.Pos.Y = YPos
				theDoc.Pos.X = 290
				Dim TotalBrand As String = PB_TotalBrand.ToString("#,##0.00")
				theDoc.Rect.Position(300 + 12, YPos - 10)
				theDoc.Rect.Width = 50
				theDoc.Rect.Height = 10
				theDoc.HPos = 1
				theDoc.AddText(TotalBrand & " €")		'Total EK - Preis
				theDoc.HPos = 0
				theDoc.Rect.Width = 842 : theDoc.Rect.Height = 595 : theDoc.Rect.Position(0, 0)

				theDoc.Pos.Y = YPos
				theDoc.Pos.X = 60
				theDoc.AddText(ArtName & " " & BrandNodeText & " " & LangArr(422))		' Artikelnummer, Produktbereich, Menge

				theDoc.Pos.Y = YPos
				theDoc.Pos.X = 710
				theDoc.AddText(TotalVKWert)			' Gesamtanzahl Stück Artikel

				theDoc.Width = 1
				theDoc.AddLine(30, YPos - 15, 812, YPos - 15)
				YPos = YPos - 18
			End If

			' The last article subtotal is skipped only when there were no positions.
			If ArtName <> "--" Then
				If (YPos < 90) Then
					YPos = 550
					theDoc.Page = theDoc.AddPage
				End If

				theDoc.Font = theDoc.AddFont("Helvetica-Bold")
				theDoc.FontSize = 8

				theDoc.Pos.Y = YPos
				theDoc.Pos.X = 290
				Dim ArticleTotal As String = PB_TotalArtikel.ToString("#,##0.00")
				theDoc.Rect.Position(300 + 22, YPos - 10)
				theDoc.Rect.Width = 50
				theDoc.Rect.Height = 10
				theDoc.HPos = 1
				theDoc.AddText(ArticleTotal & " €")		'Total EK - Preis
				theDoc.HPos = 0
				theDoc.Rect.Width = 842 : theDoc.Rect.Height = 595 : theDoc.Rect.Position(0, 0)

				theDoc.Pos.Y = YPos
				theDoc.Pos.X = 60
				theDoc.AddText(ArtName & " " & LangArr(422))		' Artikelnummer, Menge

				theDoc.Pos.Y = YPos
				theDoc.Pos.X = 750
				theDoc.AddText(ArtikelMenge)			' Gesamtanzahl Stück Artikel

				theDoc.Width = 2
				theDoc.AddLine(30, YPos - 33, 812, YPos - 33)
				YPos = YPos - 36
				theDoc.Width = 1
			End If

			theDoc.Font = theDoc.AddFont("Helvetica-Bold")
			theDoc.FontSize = 8

			'*Bestsumme
			theDoc.Font = theDoc.AddFont("Helvetica-Bold")
			theDoc.FontSize = 8
			theDoc.Pos.Y = YPos
			theDoc.Pos.X = 290
			' The EK grand total is right-aligned in the box from x 312 to 362, on the same line
			' as the overall piece count.
			Dim WarenwertDoc As String = Warenwert.ToString("#,##0.00")
			theDoc.Rect.Position(300 + 12, YPos - 10)
			theDoc.Rect.Width = 50
			theDoc.Rect.Height = 10
			theDoc.HPos = 1
			theDoc.AddText(WarenwertDoc & " €")	 'Total EK - Preis
			theDoc.HPos = 0
			theDoc.Rect.Width = 842 : theDoc.Rect.Height = 595 : theDoc.Rect.Position(0, 0)

			theDoc.Pos.Y = YPos
			theDoc.Pos.X = 60
			theDoc.AddText(LangArr(424))		' Total Menge
			theDoc.Pos.Y = YPos
			theDoc.Pos.X = 750
			' The overall piece count is Bestsumme followed by label 423.
			theDoc.AddText(Bestsumme & " " & LangArr(423))		' Gesamtanzahl Stück Artikel

			' Example: with KundeRabatt 10 and Warenwert 500, the discount is 50 and the net value
			' 450. The net value is printed right-aligned in a box from x 280 to 330, one line
			' lower.
			If MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt") > 0 Then
				Dim KundeRabatt As Decimal
				Dim NettoWarenwert As Decimal
				WarenwertDoc = Warenwert.ToString("#,##0.00")

				KundeRabatt = Warenwert * MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt") / 100
				NettoWarenwert = Warenwert - KundeRabatt

				theDoc.Pos.Y = YPos - 10 : theDoc.Pos.X = 120
				theDoc.AddText("abzüglich Kundenrabatt: ")
				theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeRabatt").ToString & "% = " & KundeRabatt.ToString("#,##0.00") & " €")
				theDoc.Rect.Position(280, YPos - 20)
				theDoc.Rect.Width = 50
				theDoc.Rect.Height = 10
				theDoc.HPos = 1
				' Here the euro sign is part of the format string, while the other totals append
				' it as text.
				theDoc.AddText(NettoWarenwert.ToString("#,##0.00 €"))	 'Total EK - Preis
				theDoc.HPos = 0
				theDoc.Rect.Width = 842: theDoc.Rect.Height = 595: theDoc.Rect.Position(0, 0)
				theDoc.Pos.Y = YPos - 10 : theDoc.Pos.X = 60
				theDoc.AddText(LangArr(424))		' Total Menge

			End If

			theDoc.FontSize = 8
			theDoc.Pos.Y = YPos - 12
			theDoc.Pos.X = 40

			' The signature block extends about 60 points below YPos, so a new page starts when
			' YPos is under 120.
			If YPos < 120 Then
				YPos = 550
				theDoc.Page = theDoc.AddPage
			End If

			'*Unterschriftsfeld
			theDoc.Pos.X = 630
			theDoc.Pos.Y = YPos - 62
			theDoc.AddText(LangArr(417))	'unterschrift Vertreter

			' The 200 x 92 canvas is filled white and later placed into a 100 x 46 Rect, which is
			' half size on the page.
			bitmap = New System.Drawing.Bitmap(200, 92)
			gphDraw = Graphics.FromImage(bitmap)

			' A missing Signatur column or a value that cannot become a String leaves the
			' signature empty.
			Try
				SigComp = MyDS.Tables("Auftraege").Rows(0).Item("Signatur")
			Catch
				SigComp = ""
			End Try

			gphDraw.FillRectangle(Brushes.White, 0, 0, 200, 92)

			' The signature text is a series of four-hex-character groups, two characters for X
			' and two for Y; for example "0A14" is the point (10, 20). The first group sets the
			' start point.
			If SigComp <> "" Then
				SigData = SigComp

				If (SigData.Length > 0) Then
					intStart = 0
					shtLastX = 0
					shtLastY = 0
					shtMoveX = 0
					shtMoveY = 0

					shtLastX = Short.Parse(SigData.Substring(intStart, 2), System.Globalization.NumberStyles.AllowHexSpecifier)
					shtLastY = Short.Parse(SigData.Substring(intStart + 2, 2), System.Globalization.NumberStyles.AllowHexSpecifier)

					' Steps 4 characters at a time. If the length is not a multiple of 4, the last
					' Substring throws, and the outer Catch makes MakePDF return False.
					While (intStart < SigComp.Length)
						'Extract values from Array
						strMoveX = SigData.Substring(intStart, 2)
						strMoveY = SigData.Substring(intStart + 2, 2)
						shtMoveX = Short.Parse(strMoveX, System.Globalization.NumberStyles.AllowHexSpecifier)
						shtMoveY = Short.Parse(strMoveY, System.Globalization.NumberStyles.AllowHexSpecifier)

						'Draw line if o.k., else reset last point to movepoint
						If (shtMoveY > 127) Then
							shtLastX = shtMoveX
							shtLastY = shtMoveY - SIGMASK
						Else
							Using sigPen As New System.Drawing.Pen(Color.DarkBlue)
								gphDraw.DrawLine(sigPen, CType(shtLastX, Integer), CType(shtLastY, Integer), CType(shtMoveX, Integer), CType(shtMoveY, Integer))
							End Using
							shtLastX = shtMoveX
							shtLastY = shtMoveY
						End If
						intStart = intStart + 4
					End While

					theDoc.Rect.Width = 100
					theDoc.Rect.Height = 46
					theDoc.Rect.Position(630, YPos - 60)
					' The bitmap is placed in a box from x 630 with its bottom at YPos - 60, just
					' above the signature rule at YPos - 57.
					theDoc.AddImage(bitmap)
				End If
			End If
			' Disposed right after AddImage; the Finally block calls Dispose on the same objects
			' again.
			bitmap.Dispose()
			gphDraw.Dispose()

			theDoc.Width = 2
			' Signature rule from x 620 to 810.
			theDoc.AddLine(620, YPos - 57, 810, YPos - 57)

			' For a new customer, up to three columns follow at x 40, 200 and 360: contact data,
			' delivery address and invoice address. Their lines run 8 points apart from YPos - 30
			' down to YPos - 82.
			If (MyDS.Tables("Auftraege").Rows(0).Item("KundenID") < 0) Then
				theDoc.FontSize = 8
				theDoc.Rect.Width = 190
				theDoc.Rect.Height = 90
				theDoc.Rect.Position(30, YPos - 70 - 60)
				theDoc.Font = theDoc.AddFont("Helvetica-Bold")
				theDoc.Pos.X = 40
				theDoc.Pos.Y = YPos - 30
				theDoc.TextStyle.Underline = True
				theDoc.Color.String = "255 0 0"
				theDoc.AddText(LangArr(456))		'Lieferanschrift
				theDoc.Color.String = "0 0 0"
				theDoc.TextStyle.Underline = False
				theDoc.Font = theDoc.AddFont("Helvetica")
				theDoc.Pos.X = 40
				theDoc.Pos.Y = YPos - 42
				theDoc.AddText(LangArr(313)) 		'Telefon:
				theDoc.Pos.X = 80
				theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefon"))

				theDoc.Pos.X = 40
				theDoc.Pos.Y = YPos - 50
				theDoc.AddText(LangArr(311)) 			'Natel:
				theDoc.Pos.X = 80
				theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeMobil"))

				theDoc.Pos.X = 40
				theDoc.Pos.Y = YPos - 58
				theDoc.AddText(LangArr(312)) 			'Fax:
				theDoc.Pos.X = 80
				theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeTelefax"))

				theDoc.Pos.X = 40
				theDoc.Pos.Y = YPos - 66
				theDoc.AddText(LangArr(310)) 			'Email:
				theDoc.Pos.X = 80
				theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeEmail"))

				theDoc.Pos.X = 40
				theDoc.Pos.Y = YPos - 74
				theDoc.AddText(LangArr(309))			'UST.Nr.
				theDoc.Pos.X = 80
				theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeUstID"))

				theDoc.Pos.X = 40
				theDoc.Pos.Y = YPos - 82
				theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("KundeBemerkung"))

				' The delivery-address column is drawn only when LieferName1 has non-blank text.
				If Len(Trim(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1"))) > 0 Then
					theDoc.Rect.Width = 160
					theDoc.Rect.Height = 90
					theDoc.Rect.Position(220, YPos - 70 - 60)
					theDoc.Font = theDoc.AddFont("Helvetica-Bold")
					theDoc.Pos.X = 200
					theDoc.Pos.Y = YPos - 30
					theDoc.TextStyle.Underline = True
					theDoc.Color.String = "255 0 0"
					theDoc.AddText(LangArr(307)) 			'Anderer Lieferanschrift
					theDoc.Color.String = "0 0 0"
					theDoc.TextStyle.Underline = False
					theDoc.Font = theDoc.AddFont("Helvetica")
					theDoc.Pos.X = 200
					theDoc.Pos.Y = YPos - 42
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName1"))
					theDoc.Pos.X = 200
					theDoc.Pos.Y = YPos - 50
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferName2"))
					theDoc.Pos.X = 200
					theDoc.Pos.Y = YPos - 58
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferStrasse"))
					theDoc.Pos.X = 200
					theDoc.Pos.Y = YPos - 66
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferPLZ") + " " + MyDS.Tables("Auftraege").Rows(0).Item("LieferOrt"))
					theDoc.Pos.X = 200
					theDoc.Pos.Y = YPos - 74
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferLand"))
					theDoc.Pos.X = 200
					theDoc.Pos.Y = YPos - 82
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("LieferBemerkung"))
				End If

				' The invoice-address column is drawn only when RechnungName1 has non-blank text.
				If Len(Trim(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName1"))) > 0 Then
					theDoc.Rect.Width = 160
					theDoc.Rect.Height = 90
					theDoc.Rect.Position(380, YPos - 70 - 60)
					theDoc.Font = theDoc.AddFont("Helvetica-Bold")
					theDoc.Pos.X = 360
					theDoc.Pos.Y = YPos - 30
					theDoc.TextStyle.Underline = True
					theDoc.Color.String = "255 0 0"
					theDoc.AddText(LangArr(308)) 			'Rechnungsanschrift
					theDoc.Color.String = "0 0 0"
					theDoc.TextStyle.Underline = False
					theDoc.Font = theDoc.AddFont("Helvetica")

					'Rechnungsadresse
					theDoc.Pos.X = 360
					theDoc.Pos.Y = YPos - 42
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName1"))

					theDoc.Pos.X = 360
					theDoc.Pos.Y = YPos - 50
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungName2"))

					theDoc.Pos.X = 360
					theDoc.Pos.Y = YPos - 58
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungStrasse"))

					theDoc.Pos.X = 360
					theDoc.Pos.Y = YPos - 66
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungPLZ") + " " + MyDS.Tables("Auftraege").Rows(0).Item("RechnungOrt"))

					theDoc.Pos.X = 360
					theDoc.Pos.Y = YPos - 74
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungLand"))

					theDoc.Pos.X = 360
					theDoc.Pos.Y = YPos - 82
					theDoc.AddText(MyDS.Tables("Auftraege").Rows(0).Item("RechnungBemerkung"))
				End If

			End If

			'write order totals
			Dim aSettingsDS As New System.Data.DataSet
			Dim adapter As New System.Data.OleDb.OleDbDataAdapter
			Dim objConn As New System.Data.OleDb.OleDbConnection
			Dim objConnStringBuilder As New System.Data.OleDb.OleDbConnectionStringBuilder

			'first collect the setting values 

			objConnStringBuilder.Provider = "Microsoft.Jet.OLEDB.4.0"
			' Jet 4.0 reads an Access .mdb named after Customer, inside a fixed subfolder of the
			' user's application-data folder.
			objConnStringBuilder.DataSource = System.IO.Path.Combine(System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "zenteDor\\zenteDor"), Customer & ".mdb")

			objConn.ConnectionString = objConnStringBuilder.ConnectionString

			Try
				adapter.SelectCommand = New System.Data.OleDb.OleDbCommand
				adapter.SelectCommand.Connection = objConn
				adapter.SelectCommand.CommandText = "Select SettingName, SettingValue, SettingHeader from Settings"
				' Fill opens and closes the connection itself. If it fails, the error is passed
				' on, and the outer Catch shows its message and makes MakePDF return False.
				adapter.Fill(aSettingsDS, "Settings")
			Catch icE As Exception
				Throw
			End Try

			' The totals pages are appended after all position pages. The order ID comes from the
			' order row, not from the AuftragsID parameter.
			WriteOrderTotals(aSettingsDS, MyDS, MyDS.Tables("Auftraege").Rows(0).Item("AuftragsID").ToString, theDoc)

			Dim intPageNum As Integer

			' Runs after every page exists, so the page count printed on each page includes the
			' totals pages. Setting PageNumber selects the page to draw on.
			For intPageNum = 1 To (theDoc.PageCount)

				theDoc.Font = theDoc.AddFont("Helvetica")
				theDoc.HPos = 0.5
				theDoc.HPos = 0

				theDoc.Font = theDoc.AddFont("Helvetica-Bold")
				theDoc.FontSize = 8
				theDoc.PageNumber = intPageNum
				theDoc.Pos.X = 400
				theDoc.Pos.Y = 10
				theDoc.AddText(LangArr(438) & " " & theDoc.PageNumber & " " & LangArr(439) & " " & theDoc.PageCount.ToString)

			Next intPageNum

			'END PDF - CONSTRUCTION: SAVE AND CLOSE THE DOCUMENT
			GeneratedPDFFile = PDFFolder & "\Auftrag_" & AuftragsID.ToString & ".pdf"
			' The saved file is the last step. After it, True is returned and the Finally block
			' still clears the Doc.
			theDoc.Save(GeneratedPDFFile)
			Return True
		Catch ex As Exception
			' Assigning to the function name sets the return value, so the method returns False
			' after the message box.
			MakePDF = False
			MsgBox(ex.Message)
		Finally
			If bitmap IsNot Nothing Then bitmap.Dispose()
			If gphDraw IsNot Nothing Then gphDraw.Dispose()
			' Clear releases the document's content on both success and failure.
			If theDoc IsNot Nothing Then theDoc.Clear()
		End Try
	End Function

	''' <summary>
	''' Linear scan of the Settings rows. When names repeat, the last match wins; an unknown name
	''' gives an empty string.
	''' </summary>
	Private Function GetSettingValue(ByVal SettingsDS As System.Data.DataSet, ByVal SettingName As String) As String
		Dim RecNo As Integer
		GetSettingValue = ""
		For RecNo = 0 To SettingsDS.Tables("Settings").Rows.Count - 1
			If SettingsDS.Tables("Settings").Rows(RecNo).Item("SettingName") = SettingName Then
				GetSettingValue = SettingsDS.Tables("Settings").Rows(RecNo).Item("SettingValue").ToString
			End If
		Next
	End Function

	''' <summary>
	''' Reads three filter column names from the settings and passes them with the order to
	''' OrderLibrary.Utils.CalculateOrderTotals. That call returns a table of NodeText, TotalPieces,
	''' TotalValue and LevelID rows. The rows are then written on a new page below a header line
	''' showing TotalPieces and TotalValues as they are after that call.
	''' </summary>
	Private Sub WriteOrderTotals(ByVal SettingDS As System.Data.DataSet, ByVal OrderDS As System.Data.DataSet, ByVal OrderID As String, ByVal theDoc As WebSupergoo.ABCpdf5.Doc)
		Dim retNode As Integer = 0
		Dim totalsDT As DataTable
		Dim TotalPieces As Integer = 0
		Dim TotalValues As Double = 0
		' Rows start at Y 500, and the header rule sits 25 points above, at 525.
		Dim YPos As Integer = 500
		Dim Pieces As String = String.Empty
		Dim Values As String = String.Empty
		Dim FilterColumn1Name As String = GetSettingValue(SettingDS, "FilterColumn1Name")		' Preisgruppe / Lieferfahrzeug
		Dim FilterColumn2Name As String = GetSettingValue(SettingDS, "FilterColumn2Name")		' Grösse vs. analog zur recordID
		Dim FilterColumn3Name As String = GetSettingValue(SettingDS, "FilterColumn3Name")		' auch Grösse (eher in Hinblick auf andere Systeme)

		totalsDT = OrderLibrary.Utils.CalculateOrderTotals(OrderDS, OrderID, FilterColumn1Name, FilterColumn2Name, FilterColumn3Name, TotalPieces, TotalValues)

		'create new page and write totals

		theDoc.Page = theDoc.AddPage

		theDoc.Rect.Width = 842
		theDoc.Rect.Height = 595
		theDoc.Rect.Position(0, 0)

		'Logo und Titel
		theDoc.Font = theDoc.AddFont("Helvetica-Bold")
		theDoc.FontSize = 20
		theDoc.Pos.X = 30
		theDoc.Pos.Y = 550
		theDoc.AddText(LangArr(804))

		theDoc.FontSize = 14
		theDoc.Pos.X = 530
		theDoc.Pos.Y = 544

		' In VB, comparing a String with Nothing is also true for an empty string, so an empty
		' label 610 falls back to " pcs" as well.
		If LangArr(610) = Nothing Then
			' The format "#" prints nothing for zero, so 0 pieces shows as " pcs".
			Pieces = Format(TotalPieces, "#") & " pcs"
		Else
			Pieces = Format(TotalPieces, "#") & " " & LangArr(610)
		End If

		theDoc.AddText(Pieces)
		theDoc.Pos.X = 700
		theDoc.Pos.Y = 544

		
		' The currency text comes from KundeWaehrung, not from the euro sign used on the position
		' pages.
		Values = TotalValues.ToString("#,##0.00") & " " & OrderDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString
		theDoc.AddText(Values)
		theDoc.AddLine(30, YPos + 25, 812, YPos + 25)

		For retNode = 0 To totalsDT.Rows.Count - 1
			' One line per totals row, 16 points apart. LevelID 0 to 2 selects indent and colour
			' in WriteTotalValue, and a null LevelID makes Convert.ToInt32 throw.
			WriteTotalValue(theDoc, totalsDT.Rows(retNode).Item("NodeText").ToString, totalsDT.Rows(retNode).Item("TotalPieces").ToString, Format(totalsDT.Rows(retNode).Item("TotalValue"), "#,##0.00"), Convert.ToInt32(totalsDT.Rows(retNode).Item("LevelID")), YPos, OrderDS.Tables("Auftraege").Rows(0).Item("KundeWaehrung").ToString)
			YPos = YPos - 16

			'A simple fix to minimize the spillover in extra generated pages for the total sums when there are too many notes
			If YPos < 90 Then
				YPos = 550
				theDoc.Page = theDoc.AddPage
			End If

		Next

		' reset the doc size
		theDoc.Rect.Width = 842
		theDoc.Rect.Height = 595
		theDoc.Rect.Position(0, 0)

	End Sub

	''' <summary>
	''' Level 0 is indented to x 30 in red, level 1 to x 50 in blue and level 2 to x 70 in black.
	''' Any other level keeps the X, size and colour left from the previous call. Pieces are
	''' right-aligned in the box from x 470 to 570 and the value in the box from x 670 to 770.
	''' </summary>
	Private Sub WriteTotalValue(ByVal theDoc As WebSupergoo.ABCpdf5.Doc, ByVal Text As String, ByVal Piece As String, ByVal Values As String, ByVal Level As Int32, ByVal YPos As Integer, ByVal Curr As String)
		'*Write Level0 TOTALS
		theDoc.Rect.Width = 842
		theDoc.Rect.Height = 595
		theDoc.Rect.Position(0, 0)
		theDoc.HPos = 0
		Select Case Level
			Case 0
				theDoc.Pos.X = 30
				theDoc.FontSize = 8
				theDoc.Color.String = "255 0 0"
			Case 1
				theDoc.Pos.X = 50
				theDoc.FontSize = 8
				theDoc.Color.String = "0 0 255"
			Case 2
				theDoc.Pos.X = 70
				theDoc.FontSize = 8
				theDoc.Color.String = "0 0 0"
		End Select

		theDoc.Pos.Y = YPos
		' The node text is drawn against the full-page Rect at Pos, before the narrow boxes are
		' set.
		theDoc.AddText(Text)

		' Same fallback as in WriteOrderTotals: an empty or missing label 610 gives " pcs".
		If LangArr(610) = Nothing Then
			Piece = Piece & " pcs"
		Else
			Piece = Piece & " " & LangArr(610)
		End If

		theDoc.Rect.Height = 10
		theDoc.Rect.Width = 100
		' 405 + 65 gives a left edge of 470 with its top at YPos, so the piece count shares the
		' line of the node text.
		theDoc.Rect.Position(405 + 65, YPos - 10)
		theDoc.HPos = 1
		theDoc.AddText(Piece)

		Values = Values & " " & Curr
		theDoc.Rect.Height = 10
		theDoc.Rect.Width = 100
		' The value box starts 200 points right of the piece box, at x 670, on the same line.
		theDoc.Rect.Position(605 + 65, YPos - 10)
		theDoc.HPos = 1
		theDoc.AddText(Values)
	End Sub

End Class
