' Renders an order confirmation as an A4 PDF from a DataSetConfirmAuftraege. It reads the order
' header from the first row of the "Auftraege" table and draws one block for each row of
' "Auftragspositionen". MakePDF first copies a per-customer layout profile into the instance
' fields, then draws the full first-page header through CreateHeader. It then lays out each
' position with its sizes, price groups and subtotals, followed by order totals, an optional
' signature image and optional picture pages. Only when all pages exist does it stamp the page
' numbers, call CreateFooter on each page and write the file. CreateHeader and CreateFooter read
' the profile fields, so they give the profile's layout only after MakePDF's customer switch has
' run.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.IO
Imports System.Globalization

Imports UniReport.PDF.Enumerators

Imports UniLib
Imports OrderLibrary
Imports CustomerLibrary


''' <summary>
''' Order confirmation report whose per-customer differences all come from the fields below, which
''' the customer switch in MakePDF overwrites on each call.
''' </summary>
Public Class TORRIMEXMULTIReportClass
	Inherits ReportBaseClass

	Private PrinterOffset As Int32 = 50
	Private myGraphics As System.Drawing.Graphics
	Private myBitmap As System.Drawing.Bitmap
	Private hasCapture As Boolean
	Private oldX As Int32
	Private oldY As Int32
	Private SigData As String
	Private SigMoves As Int16
	Private SigArrayX(500) As Int16
	Private SigArrayY(500) As Int16

	''' <summary>
	''' Drawing surface for the signature bitmap. MakePDF creates it from that bitmap and disposes
	''' it in the Finally block, so it is valid only inside that block.
	''' </summary>
	Private gphDraw As System.Drawing.Graphics
	Private strAuftragID As String
	Private strBlankAuftragID As String
	Private strAuftragIDKunde As String
	Private strPrintName As String
	Private currVertreterID As String
	''' <summary>
	''' Dark blue pen, 4 pixels wide, used for the signature strokes drawn into the 800 by 368
	''' bitmap in MakePDF.
	''' </summary>
	Private szinToll As New System.Drawing.Pen(System.Drawing.Color.DarkBlue, 4)
	Private Lang As String
	Private iPageCounter As Integer = 1
	Private KundeSentBody As String = ""

	''' <summary>
	''' A4 page size in PDF points, 595 wide by 842 high; CreateHeader also uses the width to center
	''' the logo.
	''' </summary>
	Private PDF_A4_Breite As Int32 = 595
	Private PDF_A4_Hoehe As Int32 = 842

	Private PDF_Text_Links As Int32 = 30
	Private PDF_Text_Rechts As Int32 = 580

	Private PDF_Text_Oben As Int32 = 740
	''' <summary>
	''' Y at which position rows start under a page header; MakePDF resets its row cursor to this
	''' value after the page break at the top of its row loop.
	''' </summary>
	Private PDF_Text_Oben_MitHeader As Int32 = 485
	Private PDF_Text_Unten As Int32 = 30

	''' <summary>
	''' A row whose top Y has fallen below this value starts a new page before it is drawn.
	''' </summary>
	Private PDF_Seitenumbruch As Int32 = 170
	''' <summary>
	''' Vertical gap that CreateHeader leaves between the LangArr(1005) line of the order block and
	''' the table column headings.
	''' </summary>
	Private PDF_Abstand_Kopf_Tabelle As Int32 = 30

	''' <summary>
	''' Fallback logo path that CreateHeader uses when the profile's logo is not found in
	''' ImageFolder.
	''' </summary>
	Private PDF_Logo_default As String = "E:\KUNDEN\LOGOS\SOLROLIO240.jpg"
	''' <summary>
	''' Bounding box for the scaled logo: CreateHeader clamps the height to 140 first, then the
	''' width to 450, each time keeping the aspect ratio.
	''' </summary>
	Private PDF_MaxLogoLen As Decimal = 450
	Private PDF_MaxLogoHigh As Decimal = 140

	''' <summary>
	''' Sender country code. CreateHeader prints the customer's country only when the customer's
	''' code differs from it, and MakePDF formats the delivery date only for "DE" and "NL".
	''' </summary>
	Private Land As String = "DE"
	''' <summary>
	''' Address placement: the _Oben flags are printed by CreateHeader on the first page, and
	''' LieferAdresse_Unten is printed by MakePDF under the totals.
	''' </summary>
	Private LieferAdresse_Oben As Boolean = True
	Private LieferAdresse_Unten As Boolean = False
	Private KundenAdresse_Oben As Boolean = False
	Private KundenAdresse_Unten As Boolean = False
	''' <summary>
	''' Logo file name that CreateHeader looks up inside ImageFolder.
	''' </summary>
	Private PDF_Logo As String = "CONVERSELOGO.JPG"
	''' <summary>
	''' Sender line printed above the customer address when ShowAbsenderAdresse is set.
	''' </summary>
	Private PDF_Absender_Adresse As String = "Sample Brands GmbH, Musterstraße 1, 10115 Musterstadt"
	''' <summary>
	''' Prefix of the one-line header that CreateHeader draws on every page after the first.
	''' </summary>
	Private PDF_HeaderTextAbSeite2 As String = "SAMPLEBRANDS"
	''' <summary>
	''' Switch the left footer column (customer texts 1 to 5) and the right column (texts 6 to 10)
	''' in CreateFooter.
	''' </summary>
	Private Footer_Kundentexte1_5 As Boolean = True
	Private Footer_Kundentexte6_10 As Boolean = True
	''' <summary>
	''' posBildOben draws each article picture above its position row, and posBildUnten puts all
	''' pictures on extra pages after the totals; both also need AuftragsText01 to be "Ja".
	''' </summary>
	Private posBildOben As Boolean = True
	Private posBildUnten As Boolean = False

	''' <summary>
	''' ShowVKpreise adds the VK heading and values. ShowUnterschrift adds the signature block.
	''' ShowKundenID blanks the customer number on the first page only. ShowAuftragstext01 prints
	''' AuftragsText01 in the header.
	''' </summary>
	Private ShowVKpreise As Boolean = True
	Private ShowUnterschrift As Boolean = True
	Private ShowAbsenderAdresse As Boolean = True
	Private ShowKundenID As Boolean = True
	Private ShowAuftragstext01 As Boolean = True


	''' <summary>
	''' Builds the PDF and writes it as Auftrag_&lt;AuftragsID&gt;.pdf under PDFFolder. Needs one
	''' "Auftraege" row and at least one "Auftragspositionen" row, because row 0 is read before the
	''' loop. Coordinates follow PDF convention with Y counting up from the bottom, so every step
	''' down the page subtracts from Y.
	''' </summary>
	Protected Overrides Sub MakePDF(ByVal MyDS As DataSetConfirmAuftraege, ByVal AuftragsID As Integer)
		Dim myPDFDocument As UniReport.PDF.pdfDocument = New UniReport.PDF.pdfDocument("TORRIMEX", "SOLROLIO systems")
		Dim myPDFPage As UniReport.PDF.pdfPage

		Dim Warenwert As String
		Dim sWarenwert As String

		' ******** Je nach Kunde die Darstellung und die Inhalte wählen ***************************************************************
		Dim CUSTOMERName As String = Customer.ToUpper()

		' The upper-cased Customer value picks a profile. Every case sets Land, the address flags,
		' logo, sender, header text, footer flags and the Show flags, but only the last five cases
		' also set the picture position flags. A name not listed leaves all fields unchanged. Each
		' name ending in TEST that has a counterpart without the suffix repeats that counterpart's
		' settings.
		Select Case CUSTOMERName

			Case "VELVAVIK40"
				Me.Land = "DE"
				Me.LieferAdresse_Oben = True
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = True
				Me.PDF_Logo = "CONVERSELOGO.JPG"
				Me.PDF_Absender_Adresse = "Sample Brands GmbH, Musterstraße 1, 10115 Musterstadt"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLEBRANDS"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				' drucke VK - Preise NEIN/JA True/False
				Me.ShowVKpreise = True
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "VELVAVIK40TEST"
				Me.Land = "DE"
				Me.LieferAdresse_Oben = True
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = True
				Me.PDF_Logo = "CONVERSELOGO.JPG"
				Me.PDF_Absender_Adresse = "Sample Brands GmbH, Musterstraße 1, 10115 Musterstadt"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLEBRANDS"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				' drucke VK - Preise NEIN/JA True/False
				Me.ShowVKpreise = True
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "PELBETIX40"
				Me.Land = "DE"
				Me.LieferAdresse_Oben = True
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = True
				Me.PDF_Logo = "solrolio.JPG"
				Me.PDF_Absender_Adresse = "Sample Trading GmbH, Musterstraße 1, 10115 Musterstadt"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLETRADING"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True


			Case "PELBETIX40TEST"
				Me.Land = "DE"
				Me.LieferAdresse_Oben = True
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = True
				Me.PDF_Logo = "solrolio.JPG"
				Me.PDF_Absender_Adresse = "Sample Trading GmbH, Musterstraße 1, 10115 Musterstadt"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLETRADING"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True


			Case "BO40"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "BOLOGO.JPG"
				Me.PDF_Absender_Adresse = "Example Sports BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXSPORTS"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "BO40TEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "BOLOGO.JPG"
				Me.PDF_Absender_Adresse = "Example Sports BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXSPORTS"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True


			Case "OBDATIA40"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "OBDATIALogo.JPG"
				Me.PDF_Absender_Adresse = "Example Fashion Shoes BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXFASHIONSHOES"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "OBDATIA40TEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "OBDATIALogo.JPG"
				Me.PDF_Absender_Adresse = "Example Fashion Shoes BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXFASHIONSHOES"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "SYVANOR40"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "Syvanor Logo.JPG"
				Me.PDF_Absender_Adresse = "Example Sport BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXSPORT"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "SYVANOR40TEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "Syvanor Logo.JPG"
				Me.PDF_Absender_Adresse = "Example Sport BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXSPORT"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "JALROZO40"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "jalrozo logo.jpg"
				Me.PDF_Absender_Adresse = "Example Fashion BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXFASHION"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				' drucke Absender - Unterschriftsfeld
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True


			Case "JALROZO40TEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "jalrozo logo.jpg"
				Me.PDF_Absender_Adresse = "Example Fashion BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXFASHION"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				' drucke Absender - Unterschriftsfeld
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True


			Case "BRISATRA40"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "gant logo.jpg"
				Me.PDF_Absender_Adresse = "Example Shoes BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXSHOES"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				' drucke Absender - Unterschriftsfeld
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "BRISATRA40TEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "gant logo.jpg"
				Me.PDF_Absender_Adresse = "Example Shoes BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXSHOES"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = True			' drucke VK - Preise NEIN/JA True/False
				' drucke Absender - Unterschriftsfeld
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = True
				Me.ShowAuftragstext01 = True

			Case "SYVEZABV03"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "bv03.jpg"
				Me.PDF_Absender_Adresse = "SAMPLE SHOES BV"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLESHOES"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = False			' drucke VK - Preise NEIN/JA True/False
				' drucke Absender - Unterschriftsfeld
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = False
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = True

			Case "SYVEZABV03TEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "bv03.jpg"
				Me.PDF_Absender_Adresse = "SAMPLE SHOES BV"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLESHOES"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = False			' drucke VK - Preise NEIN/JA True/False
				' drucke Absender - Unterschriftsfeld
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = False
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = True


			Case "SYVEZABV04"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "bv04.jpg"
				Me.PDF_Absender_Adresse = "SAMPLE KIDS SHOES BV"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLEKIDS"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = False			' drucke VK - Preise NEIN/JA True/False
				' drucke Absender - Unterschriftsfeld
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = False
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = True

			Case "SYVEZABV04TEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "bv04.jpg"
				Me.PDF_Absender_Adresse = "SAMPLE KIDS SHOES BV"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLEKIDS"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				Me.ShowVKpreise = False			' drucke VK - Preise NEIN/JA True/False
				' drucke Absender - Unterschriftsfeld
				Me.ShowUnterschrift = True
				Me.ShowAbsenderAdresse = False
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = True


			Case "JOKER"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = True
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = True
				Me.PDF_Logo = "jokerdefault.jpg"
				Me.PDF_Absender_Adresse = "SAMPLE IMPORT BV"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLE IMPORT BV"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = False
				Me.posBildOben = True
				Me.posBildUnten = False
				Me.ShowVKpreise = False
				Me.ShowUnterschrift = False

			Case "JOKERTEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = True
				Me.LieferAdresse_Unten = False
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = True
				Me.PDF_Logo = "jokerdefault.jpg"
				Me.PDF_Absender_Adresse = "SAMPLE IMPORT BV"
				Me.PDF_HeaderTextAbSeite2 = "SAMPLE IMPORT BV"
				Me.Footer_Kundentexte1_5 = True
				Me.Footer_Kundentexte6_10 = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = False
				Me.posBildOben = True
				Me.posBildUnten = False
				Me.ShowVKpreise = False
				Me.ShowUnterschrift = False

			Case "IXRENO"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "ixreno.jpg"
				Me.PDF_Absender_Adresse = "Example Footwear BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXFOOTWEAR"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = False
				Me.posBildOben = True
				Me.posBildUnten = False
				Me.ShowVKpreise = False
				Me.ShowUnterschrift = False

			Case "SHOE52TEST"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "ixreno.jpg"
				Me.PDF_Absender_Adresse = "Example Footwear TEST BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXFOOTWEAR TEST"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = False
				Me.posBildOben = True
				Me.posBildUnten = False
				Me.ShowVKpreise = False
				Me.ShowUnterschrift = False

			Case "KEDS"
				Me.Land = "NL"
				Me.LieferAdresse_Oben = False
				Me.LieferAdresse_Unten = True
				Me.KundenAdresse_Oben = False
				Me.KundenAdresse_Unten = False
				Me.PDF_Logo = "keds.jpg"
				Me.PDF_Absender_Adresse = "Example Sneakers BV., Voorbeeldlaan 1, 1000 AA Voorbeeldstad"
				Me.PDF_HeaderTextAbSeite2 = "EXSNEAKERS"
				Me.Footer_Kundentexte1_5 = False
				Me.Footer_Kundentexte6_10 = True
				Me.ShowAbsenderAdresse = True
				Me.ShowKundenID = False
				Me.ShowAuftragstext01 = False
				Me.posBildOben = True
				Me.posBildUnten = False
				Me.ShowVKpreise = False
				Me.ShowUnterschrift = False

		End Select
		' ******** Je nach Kunde die Darstellung und die Inhalte wählen ***************************************************************

		Dim PDF_Text_Unten As Int32 = PDF_A4_Hoehe
		' The local PDF_Text_Unten above shadows the field of that name and holds the height 842,
		' while this one holds the width 595; every addPage call in this method passes height
		' first, then width.
		Dim PDF_A4_MaxY As Int32 = PDF_A4_Breite
		Dim PDF_X_Pos_1 As Int32 = PDF_Text_Links
		Dim PDF_X_Pos_2 As Int32 = 100
		Dim PDF_X_Pos_3 As Int32 = 250
		Dim PDF_X_Pos_4 As Int32 = 350
		Dim PDF_X_Pos_5 As Int32 = 380
		Dim PDF_X_Pos_6 As Int32 = 430
		Dim PDF_X_Pos_7 As Int32 = 470
		Dim PDF_X_Pos_8 As Int32 = 510
		Dim Width_1 As Int32 = 70
		Dim Width_Rechts As Int32 = PDF_Text_Rechts

		Dim fontBold As UniReport.PDF.Enumerators.predefinedFont = predefinedFont.basefontHelveticaBold
		Dim fontNormal As UniReport.PDF.Enumerators.predefinedFont = predefinedFont.basefontHelvetica
		Dim HalignRight As UniReport.PDF.Enumerators.predefinedAlignment = predefinedAlignment.alignRight
		Dim HalignCenter As UniReport.PDF.Enumerators.predefinedAlignment = predefinedAlignment.alignCenter
		Dim HalignLeft As UniReport.PDF.Enumerators.predefinedAlignment = predefinedAlignment.alignLeft
		Dim ColorBlack As UniReport.PDF.Enumerators.predefinedColor = predefinedColor.Black
		Dim ColorBlue As UniReport.PDF.Enumerators.predefinedColor = predefinedColor.Turquoise

		Dim LinieObenZeichnen As Integer
		Dim LinieObenY As Integer

		Dim linestyle As UniReport.PDF.Enumerators.predefinedLineStyle = predefinedLineStyle.diamond

		' First page. CreateHeader with True draws the full header down to the table headings. Its
		' logoY of 700 replaces the default 710, and CreateHeader recomputes logoX to center the
		' logo.
		myPDFPage = myPDFDocument.addPage(PDF_Text_Unten, PDF_A4_MaxY)

		CreateHeader(MyDS, myPDFPage, True, 170, 700)

		' The blank check runs after Trim, so a currency of spaces only ends up as EUR.
		Warenwert = UCase(MyDS.Tables("Auftraege").Rows(0)("KundeWaehrung").ToString().Trim())
		If Warenwert = "" Then Warenwert = "EUR"

		' sWarenwert keeps the ISO code for the grand-total line, while Warenwert may become a
		' symbol for the amounts; for example "usd " becomes "USD" above and "$" below.
		sWarenwert = Warenwert

		' ggf. EUR als Sysmbol darstellen:
		If (Warenwert = "EUR") Then Warenwert = "€"
		' Only EUR and USD become symbols; any other code, such as "CHF", is printed as it is.
		If (Warenwert = "USD") Then Warenwert = "$"

		' Row cursor in points from the bottom; 485 equals PDF_Text_Oben_MitHeader, so the first
		' row sits under the column headings.
		Dim Y_Auftrag_Pos As Int32 = 485
		' iCount counts pieces over the whole order, multiplied by AnzahlSortimente for assortment
		' rows. dAuftragswertCount sums the position subtotals and becomes the grand total.
		Dim iCount As Int32 = 0
		Dim AnzahlPaare As Decimal = 0
		Dim dAuftragswert As Decimal = 0
		Dim dAuftragswertCount As Decimal = 0

		Dim sEKPrice As String = ""
		Dim strAuftragsdatum As String = ""

		Dim BEZ As String

		Dim iLauf As Integer
		Dim VKBE00 As Decimal
		' VKBE00 holds the VK value shown in the last column; because it is zeroed here, nothing
		' is shown until a size column has set it.
		VKBE00 = MyDS.Tables("Auftragspositionen").Rows(iLauf)("VK01")
		VKBE00 = 0

		Dim Bild_Datei As String

		' *** DRUCK DER POSITIONEN *************************************************
		Dim PageCount As Int32
		' One block per position row. The size grid, subtotals, discount and remarks are drawn
		' relative to Y_Auftrag_Pos and Y_Auftrag_SizeText, and the block's bottom edge sets the
		' next row's Y.
		For iLauf = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

			' New page with only the short header when the row would start below 170; rows on it
			' restart at 485.
			If (Y_Auftrag_Pos < PDF_Seitenumbruch) Then
				myPDFPage = myPDFDocument.addPage(PDF_Text_Unten, PDF_A4_MaxY)
				CreateHeader(MyDS, myPDFPage, False)
				Y_Auftrag_Pos = PDF_Text_Oben_MitHeader
				PageCount += 1
			End If

			' *** PRICEGROUP ***************************************************
			Dim sGroesse As String = String.Empty			'PK_Name
			Dim sAnzahl As String = String.Empty			'ME
			Dim sPreis As String = String.Empty				'PR
			Dim PREIS As String = String.Empty
			Dim EINHEIT As String = String.Empty
			Dim ZWS As Decimal = 0
			Dim VK02 As String = String.Empty			'Brutto Preis
			Dim dPreisGroup As Decimal = 0
			Dim dVK02 As Decimal = 0
			Dim EK_Preis As Decimal = 0
			Dim dAuftragswertSpeicher As Decimal = 0
			Dim VKPreis As Decimal = 0
			Dim Y_Size_Qty As Integer = 40
			Dim iSize As Integer = 0							' Anzahl Größen
			Dim dVK01 As Decimal = 0
			Dim dtotGesamtAuftragswert As Decimal = 0
			Dim GesamtPaarePosition As Integer = 0
			Dim dAuftragswertBrutto As Decimal = 0
			Dim dAuftragswertPos As Decimal = 0
			Dim bFurtherSize As Boolean = False
			Dim i As Integer
			Dim Rabatt1 As Decimal
			Dim Rabatt2 As Decimal
			Dim Rabatt3 As Decimal
			Dim Rabatt4 As Decimal
			Dim Rabatt5 As Decimal
			Dim gesamteRabatte As Decimal
			Dim Sortiment As String
			Dim AnzahlSortimente As Int32

			' The five position discounts are percentages that are added, not compounded: 10 and 5
			' give 15, so 100.00 becomes 85.00 rather than 85.50.
			Rabatt1 = MyDS.Tables("Auftragspositionen").Rows(iLauf)("Rabatt1Value")
			Rabatt2 = MyDS.Tables("Auftragspositionen").Rows(iLauf)("Rabatt2Value")
			Rabatt3 = MyDS.Tables("Auftragspositionen").Rows(iLauf)("Rabatt3Value")
			Rabatt4 = MyDS.Tables("Auftragspositionen").Rows(iLauf)("Rabatt4Value")
			Rabatt5 = MyDS.Tables("Auftragspositionen").Rows(iLauf)("Rabatt5Value")

			gesamteRabatte = Rabatt1 + Rabatt2 + Rabatt3 + Rabatt4 + Rabatt5

			' A non-empty Sortiment marks an assortment row, whose values and piece counts are
			' multiplied by AnzahlSortimente. Val yields 0 for non-numeric text, which gives such
			' a row zero totals.
			Sortiment = MyDS.Tables("Auftragspositionen").Rows(iLauf)("Sortiment")
			AnzahlSortimente = Val(MyDS.Tables("Auftragspositionen").Rows(iLauf)("AnzahlSortimente"))

			' Picture above the row only when the order-level AuftragsText01 is exactly "Ja". The
			' file is the trimmed Bild value plus ".jpg" inside ImageFolder; a missing file
			' changes nothing.
			If posBildOben Then
				If (MyDS.Tables("Auftraege").Rows(0)("AuftragsText01").Equals("Ja")) Then
					' *** Bild vorhanden
					Bild_Datei = Me.ImageFolder + "\" + MyDS.Tables("Auftragspositionen").Rows(iLauf)("Bild").ToString().Trim() & ".jpg"
					If File.Exists(Bild_Datei) Then
						' Image Height & Width 50/70
						Y_Auftrag_Pos -= 50
						' The image is copied into a Bitmap and the original is disposed at once,
						' which releases the file lock held by Image.FromFile. The row text then
						' starts 65 points lower than before.
						Dim imgArtikel As System.Drawing.Image = System.Drawing.Image.FromFile(Bild_Datei)
						Dim bmpArtikel As Bitmap = New Bitmap(imgArtikel)
						imgArtikel.Dispose()
						myPDFPage.addImage(bmpArtikel, 50, Y_Auftrag_Pos, 50, 70)
						bmpArtikel.Dispose()
						Y_Auftrag_Pos -= 15
					Else
						' Kein Kopfbild vorhanden
					End If
				End If
			End If

			' Fixed text columns: group at 30, description at 100, colour at 250 and delivery date
			' at 350. CreateHeader prints the column headings at the same X values, so change both
			' together.
			myPDFPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Artikelgruppe").ToString(), PDF_X_Pos_1, Y_Auftrag_Pos, fontNormal, 8)

			BEZ = MyDS.Tables("Auftragspositionen").Rows(iLauf)("Bezeichnung1").ToString()
			' A 35-character description prints its first 30 characters followed by "...".
			If (BEZ.Length > 30) Then BEZ = Left(BEZ, 30) & "..."
			myPDFPage.addText(BEZ, PDF_X_Pos_2, Y_Auftrag_Pos, fontNormal, 8)

			myPDFPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Farbe"), PDF_X_Pos_3, Y_Auftrag_Pos, fontNormal, 8)

			' *** L/FZ *************************************************************
			If (Land.ToUpper.Equals("DE")) Then

				' Die Formatierung des L/FZ Datums für Lieferungen der aktuellen Saison (Auftragstyp 0 oder 1, >0) soll der
				' alten Formatierung folgen.
				' (WIRD IGNORIERT, DA AB FEBRUAR 2011 NUR NOCH ABLIEFERUNGEN DER NAECHSTEN SAISON ANGENOMMEN WERDEN
				If MyDS.Tables("Auftraege").Rows(0)("AuftragsartID") = 2 Then

					' Reached only for AuftragsartID 2; other order types print LfzAb through
					' GetGermanDate below.
					Dim LfzAbDatum As DateTime
					Dim iTag As Integer
					Dim iMonat As Integer
					LfzAbDatum = MyDS.Tables("Auftragspositionen").Rows(iLauf)("LfzAb")
					iTag = LfzAbDatum.Day

					' Maximal +-14 Tage:
					Dim LfzAbDatumPlus14 As DateTime = LfzAbDatum.AddDays(14)
					' The range ends 14 days after the delivery date, so a delivery day of 10
					' gives a range ending on day 24 of the same month.
					Dim sLfzAbDatum As String = " "
					Dim sLfzAbDatumPlus14 As String = " "

					' Days 1 to 14 print as a month range taken from LangArr(1062) to
					' LangArr(1073), one entry per month with month 1 at 1062; later days fall
					' back to GetGermanDate. Because day plus 14 is at most 28 and no month is
					' shorter, both halves of the range name the same month and year.
					If (LfzAbDatum.Day <= 14) Then
						Select Case LfzAbDatum.Month - 1
							Case 0
								sLfzAbDatum = LangArr(1062)
							Case 1
								sLfzAbDatum = LangArr(1063)
							Case 2
								sLfzAbDatum = LangArr(1064)
							Case 3
								sLfzAbDatum = LangArr(1065)
							Case 4
								sLfzAbDatum = LangArr(1066)
							Case 5
								sLfzAbDatum = LangArr(1067)
							Case 6
								sLfzAbDatum = LangArr(1068)
							Case 7
								sLfzAbDatum = LangArr(1069)
							Case 8
								sLfzAbDatum = LangArr(1070)
							Case 9
								sLfzAbDatum = LangArr(1071)
							Case 10
								sLfzAbDatum = LangArr(1072)
							Case 11
								sLfzAbDatum = LangArr(1073)
						End Select

						' Same month-to-entry mapping as above, applied to the date 14 days later.
						Select Case LfzAbDatumPlus14.Month - 1
							Case 0
								sLfzAbDatumPlus14 = LangArr(1062)
							Case 1
								sLfzAbDatumPlus14 = LangArr(1063)
							Case 2
								sLfzAbDatumPlus14 = LangArr(1064)
							Case 3
								sLfzAbDatumPlus14 = LangArr(1065)
							Case 4
								sLfzAbDatumPlus14 = LangArr(1066)
							Case 5
								sLfzAbDatumPlus14 = LangArr(1067)
							Case 6
								sLfzAbDatumPlus14 = LangArr(1068)
							Case 7
								sLfzAbDatumPlus14 = LangArr(1069)
							Case 8
								sLfzAbDatumPlus14 = LangArr(1070)
							Case 9
								sLfzAbDatumPlus14 = LangArr(1071)
							Case 10
								sLfzAbDatumPlus14 = LangArr(1072)
							Case 11
								sLfzAbDatumPlus14 = LangArr(1073)
						End Select

						' Printed as "<month> <year> - <month> <year>" in the delivery-date column
						' at X 350.
						myPDFPage.addText(sLfzAbDatum & " " & LfzAbDatum.Year & " - " & sLfzAbDatumPlus14 & " " & LfzAbDatumPlus14.Year, PDF_X_Pos_4, Y_Auftrag_Pos, fontNormal, 8)
					Else
						myPDFPage.addText(GetGermanDate(MyDS.Tables("Auftragspositionen").Rows(iLauf)("LfzAb")), PDF_X_Pos_4, Y_Auftrag_Pos, fontNormal, 8)
					End If
				Else
					myPDFPage.addText(GetGermanDate(MyDS.Tables("Auftragspositionen").Rows(iLauf)("LfzAb")), PDF_X_Pos_4, Y_Auftrag_Pos, fontNormal, 8)
				End If

			End If

			' The Dutch layout uses a second month table, LangArr(1050) to LangArr(1061), and
			' prints only month and year whatever the day. A Land other than "DE" or "NL" prints
			' no delivery date at all.
			If (Land.ToUpper.Equals("NL")) Then

				' Die Formatierung des L/FZ Datums für Lieferungen der aktuellen Saison (Auftragstyp 0 oder 1, >0) soll der
				' alten Formatierung folgen.
				' (WIRD IGNORIERT, DA AB FEBRUAR 2011 NUR NOCH ABLIEFERUNGEN DER NAECHSTEN SAISON ANGENOMMEN WERDEN
				If MyDS.Tables("Auftraege").Rows(0)("AuftragsartID") = 2 Then

					' Der Monat des Liefertermins muss in niederländischen Namen umgewandelt werden.
					Dim LfzAbDatum As DateTime
					Dim iMonat As Integer
					Dim iJahr As String
					Dim sMonat As String = " "
					' A LfzAb in month 3 selects LangArr(1052), followed by the year, which iJahr
					' holds as text through implicit conversion.
					LfzAbDatum = MyDS.Tables("Auftragspositionen").Rows(iLauf)("LfzAb")
					iMonat = LfzAbDatum.Month
					iJahr = LfzAbDatum.Year

					Select Case iMonat - 1
						Case 0
							sMonat = LangArr(1050)
						Case 1
							sMonat = LangArr(1051)
						Case 2
							sMonat = LangArr(1052)
						Case 3
							sMonat = LangArr(1053)
						Case 4
							sMonat = LangArr(1054)
						Case 5
							sMonat = LangArr(1055)
						Case 6
							sMonat = LangArr(1056)
						Case 7
							sMonat = LangArr(1057)
						Case 8
							sMonat = LangArr(1058)
						Case 9
							sMonat = LangArr(1059)
						Case 10
							sMonat = LangArr(1060)
						Case 11
							sMonat = LangArr(1061)
					End Select

					myPDFPage.addText(sMonat & " " & iJahr, PDF_X_Pos_4, Y_Auftrag_Pos, fontNormal, 8)
				Else
					myPDFPage.addText(GetGermanDate(MyDS.Tables("Auftragspositionen").Rows(iLauf)("LfzAb")), PDF_X_Pos_4, Y_Auftrag_Pos, fontNormal, 8)
				End If

			End If

			' Assortment label just right of the 430 column. Rows with an empty Sortiment get no
			' label here and instead get a position subtotal line further down.
			If (MyDS.Tables("Auftragspositionen").Rows(iLauf)("Sortiment") <> "") Then
				myPDFPage.addText(LangArr(354) & ": " & MyDS.Tables("Auftragspositionen").Rows(iLauf)("Sortiment"), PDF_X_Pos_6 + 6, Y_Auftrag_Pos, fontNormal, 8)
			End If


			' Line for quantities and group values, 20 points below the row text. It moves 12 down
			' for each new price group and further for the subtotal, discount and remark lines.
			Dim Y_Auftrag_SizeText As Int32 = Y_Auftrag_Pos - 20

			' Finds the starting price group by scanning ME01 to ME19 and taking the PR value of
			' the first column with a non-zero quantity, since Format(0, "#") yields an empty
			' string. Example: ME01 = 0 and ME02 = 3 with PR02 = 49.90 sets dPreisGroup to 49.90.
			' If every quantity is zero, dPreisGroup stays 0.
			For i = 1 To 19

				'*********************************************************'
				' Preisgruppe finden
				' Es wird kein "Wert" gestestet, sondern nur ob der String PriceGroupName befüllt ist, die dazugehörgige 'Menge
				' nur anhand der Menge !
				' *********************************************************

				If (i < 10) Then
					' Column names carry two digits, so i = 7 gives "PR07" and i = 12 gives
					' "PR12".
					sPreis = "PR0" & i
					sAnzahl = "ME0" & i
				Else
					sPreis = "PR" & i
					sAnzahl = "ME" & i
				End If
				EINHEIT = MyDS.Tables("Auftragspositionen").Rows(iLauf)(sAnzahl)

				If Not Format(Val(EINHEIT), "#") = "" Then
					' Gefunden
					dPreisGroup = MyDS.Tables("Auftragspositionen").Rows(iLauf)(sPreis)
					' Spalte ist gefunden, Schleife abbrechen
					Exit For
				End If
			Next

			' Walks the 19 size columns again: GRnn is the size label, MEnn the quantity, PRnn the
			' unit price and VKnn the VK value. Sizes sharing the open group's price stay in that
			' group. A size with a different price and a non-zero quantity closes the group and
			' opens a new one on the next sub-line.
			For i = 1 To 19

				'*********************************************************'
				' Größe durchzählen
				' Es wird kein "Wert" gestestet, sondern nur ob der String befüllt ist !
				' *********************************************************

				If (i < 10) Then
					sGroesse = "GR0" & i
					sAnzahl = "ME0" & i
					sPreis = "PR0" & i
					VK02 = "VK0" & i
				Else
					sGroesse = "GR" & i
					sAnzahl = "ME" & i
					sPreis = "PR" & i
					VK02 = "VK" & i
				End If

				' PREIS holds the size label from GRnn, not a price. An empty label skips the
				' whole column, including its quantity, and does not advance the X position.
				PREIS = MyDS.Tables("Auftragspositionen").Rows(iLauf)(sGroesse).ToString().Trim()
				EINHEIT = MyDS.Tables("Auftragspositionen").Rows(iLauf)(sAnzahl)
				ZWS = MyDS.Tables("Auftragspositionen").Rows(iLauf)(sPreis)

				If Not PREIS = "" Then

					' Y_Size_Qty serves as the X coordinate: the first size label sits at 40 and
					' each printed size moves 20 points right, so a 19th size lands at X 400.
					myPDFPage.addText(PREIS, Y_Size_Qty, Y_Auftrag_Pos - 12, fontNormal, 6, ColorBlue)

					VKPreis = MyDS.Tables("Auftragspositionen").Rows(iLauf)(VK02)

					' The quantity is printed here only while the column still belongs to the open
					' group; a column that opens a new group prints its quantity after the old
					' group is closed. A zero quantity prints as empty text because of the "#"
					' format.
					If (dPreisGroup = ZWS) Then
						myPDFPage.addText(Format(Val(EINHEIT), "#"), Y_Size_Qty, Y_Auftrag_SizeText, fontNormal, 6, ColorBlue)
					End If

					' Zero quantities never change groups or totals, even when their price differs
					' from the open group's price.
					If (EINHEIT > 0) Then

						' Example with 10 % discount and no assortment: sizes 40, 41 and 42 have
						' quantities 2, 3 and 1 at prices 50, 50 and 60. Sizes 40 and 41 build
						' dVK01 = 250 and iSize = 5. Size 42 closes that group here, printing 5,
						' 50.00 and 225.00. It then starts group 60 with dVK01 = 60, which the
						' block after the loop closes as 54.00, giving a position subtotal of
						' 279.00.
						If Not (dPreisGroup = ZWS) Then
							' Zwischensumme Auftragspreisgruppe drucken
							If Not (Sortiment.Equals("")) Then
								dtotGesamtAuftragswert = (dVK01 - ((dVK01 * gesamteRabatte) / 100)) * AnzahlSortimente
							Else
								dtotGesamtAuftragswert = (dVK01 - ((dVK01 * gesamteRabatte) / 100))
							End If

							' dAuftragswertPos collects this position's discounted group totals;
							' after the loop it is printed as the position subtotal and added to
							' the order total.
							dAuftragswertPos += dtotGesamtAuftragswert
							' Columns for a closed group: piece count at 370, group unit price at
							' 420 and discounted total with currency at 470, each right-aligned in
							' a 70-point box.
							myPDFPage.addParagraph(Format(iSize, "#"), 370, Y_Auftrag_SizeText, fontNormal, 8, 70, 0, HalignRight, ColorBlue)
							myPDFPage.addParagraph(dPreisGroup.ToString("#,##0.00"), 420, Y_Auftrag_SizeText, fontNormal, 8, 70, 0, HalignRight, ColorBlue)
							myPDFPage.addParagraph(dtotGesamtAuftragswert.ToString("#,##0.00") & " " & Warenwert, 470, Y_Auftrag_SizeText, fontNormal, 8, 70, 0, HalignRight)

							Dim showVK As Boolean
							Try
								showVK = ShowVKpreise
							Catch ex As Exception

							End Try

							' The VK at 510 still holds the value from an earlier size column, so
							' it belongs to the group just closed; afterwards VKBE00 takes this
							' column's VK for the new group.
							If (VKBE00 > 0) And showVK Then
								myPDFPage.addParagraph(VKBE00.ToString("#,##0.00"), 510, Y_Auftrag_SizeText, fontNormal, 8, 70, 0, HalignRight, ColorBlack)
							End If
							VKBE00 = MyDS.Tables("Auftragspositionen").Rows(iLauf)(VK02)
							VKBE00 = VKPreis

							dAuftragswertSpeicher = VKPreis

							' Resetting the accumulators starts the new group. Y moves 12 points
							' down, so the new group's quantities and its later subtotal share one
							' sub-line.
							dPreisGroup = ZWS
							dVK01 = 0
							iSize = 0

							' Position auf die "Unterzeile" der Auftragspositionszeile setzen
							Y_Auftrag_SizeText -= 12
							' This column's quantity is printed on the new sub-line because the
							' check above ran before the group changed.
							myPDFPage.addText(Format(Val(EINHEIT), "#"), Y_Size_Qty, Y_Auftrag_SizeText, fontNormal, 6, ColorBlue)
							' Ab hier werden die Größen der neuen Auftragsgruppe gedruckt
							bFurtherSize = True

						End If

						VKBE00 = MyDS.Tables("Auftragspositionen").Rows(iLauf)(VK02)
						' Running group value at gross unit price; discounts are applied only when
						' a group is closed.
						dVK01 = dVK01 + (ZWS * Val(EINHEIT))
						iSize = iSize + Val(EINHEIT)

						If Not Sortiment.Equals("") Then
							' For assortment rows each size quantity counts AnzahlSortimente
							' times, so 3 pieces in 4 assortments add 12 to iCount.
							iCount = CInt(iCount + (Val(EINHEIT) * AnzahlSortimente))
							dAuftragswert = ((ZWS * Val(EINHEIT)) - ((ZWS * Val(EINHEIT) * gesamteRabatte) / 100)) * AnzahlSortimente
						Else
							iCount = CInt(iCount + Val(EINHEIT))
							dAuftragswert = (ZWS * Val(EINHEIT)) - ((ZWS * Val(EINHEIT) * gesamteRabatte) / 100)
						End If
						' AnzahlPaare sums the discounted value of each size column here; the
						' totals code later replaces it with dAuftragswertCount.
						AnzahlPaare = AnzahlPaare + dAuftragswert
						GesamtPaarePosition = GesamtPaarePosition + Val(EINHEIT)
						dAuftragswertBrutto = dAuftragswertBrutto + (ZWS * Val(EINHEIT))
					End If
					' Moves the next size label 20 points right; only columns with a size label
					' advance it.
					Y_Size_Qty = Y_Size_Qty + 20
				End If

			Next

			' Letzte Preisgruppe der Größe plus Einzelpreisgruppe
			If (bFurtherSize = False) Or (bFurtherSize = True) Then

				' ZWS here holds the PR value of column 19, the last one read, whether or not that
				' column has a size. This block prints the final price group and the position
				' total in every case, since the loop above prints only the groups it closes.
				Dim sFBEZ As String = Format(Val(MyDS.Tables("Auftragspositionen").Rows(iLauf)("TotalCount")), "#")
				' TotalCount, not the summed size quantities, is printed as the position quantity;
				' "#" prints nothing for 0.
				Dim iFBEZ As Int32 = CInt(Val(MyDS.Tables("Auftragspositionen").Rows(iLauf)("TotalCount")))
				Dim EinheitText As String = " " & MyDS.Tables("Auftragspositionen").Rows(iLauf)("Einheit")
				Dim sEinheit As String = "pcs"

				If (Trim(EinheitText) <> "") Then
					sEinheit = Trim(EinheitText)
				End If

				dVK02 = dPreisGroup - ((dPreisGroup * gesamteRabatte) / 100)

				' Anzahl Einheiten drucken
				If (iFBEZ > 0) And (Not Sortiment.Equals("")) Then
					' Assortment rows multiply the last group's discounted value by
					' AnzahlSortimente and show the split, so TotalCount 24 with 2 assortments
					' prints "24 (2x12)".
					dtotGesamtAuftragswert = (dVK01 - ((dVK01 * gesamteRabatte) / 100)) * AnzahlSortimente
					' Only an AnzahlSortimente of 0 or below reaches the Else, which pads the
					' count and appends the Einheit text.
					If (AnzahlSortimente = 1) Or (AnzahlSortimente > 1) Then
						sFBEZ &= " (" & AnzahlSortimente.ToString & "x" & (iFBEZ / AnzahlSortimente).ToString & ")"
						myPDFPage.addParagraph(sFBEZ, 370, Y_Auftrag_SizeText, predefinedFont.basefontHelveticaBold, 8, 70, 0, predefinedAlignment.alignRight, predefinedColor.Turquoise)
					Else
						sFBEZ = "        " & sFBEZ & EinheitText
						myPDFPage.addParagraph(sFBEZ, 370, Y_Auftrag_SizeText, predefinedFont.basefontHelveticaBold, 8, 70, 0, predefinedAlignment.alignRight, predefinedColor.Turquoise)
					End If
				Else
					dtotGesamtAuftragswert = (dVK01 - ((dVK01 * gesamteRabatte) / 100))
					myPDFPage.addParagraph(sFBEZ, 370, Y_Auftrag_SizeText, predefinedFont.basefontHelveticaBold, 8, 70, 0, predefinedAlignment.alignRight, predefinedColor.Turquoise)
				End If

				' The last group is added here because the size loop adds only the groups it
				' closes.
				dAuftragswertPos = dAuftragswertPos + dtotGesamtAuftragswert

				myPDFPage.addParagraph(dPreisGroup.ToString("#,##0.00"), 420, Y_Auftrag_SizeText, fontNormal, 8, 70, 0, HalignRight, ColorBlue)
				myPDFPage.addParagraph(dtotGesamtAuftragswert.ToString("#,##0.00") & " " & Warenwert, 470, Y_Auftrag_SizeText, fontNormal, 8, 70, 0, HalignRight)

				Dim showVKGesamt As Boolean
				Try
					showVKGesamt = ShowVKpreise
				Catch ex As Exception

				End Try
				' Same VK rule as for the closed groups, but here the value is followed by the
				' currency.
				If (VKBE00 > 0) And showVKGesamt Then
					myPDFPage.addParagraph(VKBE00.ToString("#,##0.00") & " " & Warenwert, 510, Y_Auftrag_SizeText, fontNormal, 8, 70, 0, HalignRight, ColorBlack)
				End If

				' Zwischensumme des kompletten Auftrags berrechnen
				dAuftragswertCount = dAuftragswertCount + dAuftragswertPos

				' Only rows without an assortment get a separate position subtotal line, 15 points
				' below the last group line, with TotalCount in bold at 385.
				If (Sortiment.Equals("")) Then
					' Zwischensumme Auftrag drucken
					myPDFPage.drawLine(410, Y_Auftrag_SizeText - 5, 580, Y_Auftrag_SizeText - 5)
					myPDFPage.addParagraph(dAuftragswertPos.ToString("#,##0.00") & " " & Warenwert, 470, Y_Auftrag_SizeText - 15, fontNormal, 8, 70, 0, HalignRight)
					' Auftragsanzahl drucken
					myPDFPage.addParagraph(sFBEZ, 385, Y_Auftrag_SizeText - 15, fontBold, 8, 55, 0, HalignRight, ColorBlue)
					Y_Auftrag_SizeText = Y_Auftrag_SizeText - 15
				End If
				' Cleared so the next position starts from zero; the amount is already in
				' dAuftragswertCount.
				dAuftragswertPos = 0

			End If

			If MyDS.Tables("Auftragspositionen").Rows(iLauf)("VK01") > 0 Or gesamteRabatte <> 0 Then

				' Rabatte drucken
				If gesamteRabatte <> 0 Then

					' Printed at X 50, 15 points below the last line, as the summed percentage
					' followed by LangArr(333), for example "15 % " and that text.
					myPDFPage.addText(CStr(gesamteRabatte) & " % " & LangArr(333), 50, Y_Auftrag_SizeText - 15, fontBold, 8, ColorBlue)
					Y_Auftrag_SizeText = Y_Auftrag_SizeText - 15
				End If

			End If

			' Customer article, article remark and position remark are joined into one gray bold
			' line in that order. The first two are labelled from LangArr and followed by three
			' spaces each. The block ends with a 1-point rule, and the next row starts 47 points
			' lower instead of 40.
			If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Positionsbemerkung"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Kundenartikel"))) > 0 Or Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Artikelbemerkung"))) > 0 Then
				Dim Positionsbemerkung As String = String.Empty

				If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Kundenartikel"))) > 0 Then
					Positionsbemerkung = Positionsbemerkung & LangArr(150) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Kundenartikel")) & "   "
				End If
				If Len(Trim(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Artikelbemerkung"))) > 0 Then
					Positionsbemerkung = Positionsbemerkung & LangArr(148) & ": " & Trim(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Artikelbemerkung")) & "   "
				End If

				Positionsbemerkung = Positionsbemerkung + MyDS.Tables("Auftragspositionen").Rows(iLauf)("Positionsbemerkung")
				myPDFPage.addText(Positionsbemerkung, PDF_X_Pos_1, Y_Auftrag_SizeText - 15, predefinedFont.basefontHelveticaBold, 8, predefinedColor.Gray)
				myPDFPage.drawLine(PDF_X_Pos_1, Y_Auftrag_SizeText - 21, 580, Y_Auftrag_SizeText - 21, predefinedColor.Black, 1)
				Y_Auftrag_Pos = Y_Auftrag_SizeText - 47
			Else
				' Rows without remarks end with a rule 15 points below the last line and leave 40
				' points to the next row.
				myPDFPage.drawLine(PDF_X_Pos_1, Y_Auftrag_SizeText - 15, 580, Y_Auftrag_SizeText - 15)
				Y_Auftrag_Pos = Y_Auftrag_SizeText - 40
			End If


			' Second page-break check after each row: below 210 a new page with the short header
			' starts, and rows continue at 780 rather than the 485 used by the check at the top of
			' the loop.
			If (Y_Auftrag_Pos < 210) Then
				myPDFPage = myPDFDocument.addPage(842, 595)
				CreateHeader(MyDS, myPDFPage, False)
				Y_Auftrag_Pos = 780
				PageCount += 1
			End If
		Next

		' Closing rule 15 points above the totals line.
		myPDFPage.drawLine(PDF_X_Pos_1, Y_Auftrag_Pos + 15, 580, Y_Auftrag_Pos + 15)

		' The grand total is the sum of all position subtotals, before any order-level discount.
		AnzahlPaare = dAuftragswertCount
		' Label LangArr(1004) at X 30 and the ISO code from sWarenwert at X 280, both on the
		' totals line.
		myPDFPage.addText(LangArr(1004), PDF_X_Pos_1, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10)
		myPDFPage.addText(sWarenwert, 280, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10)

		' Piece count and grand total in bold 10-point type, right-aligned in boxes ending at 485
		' and 575.
		myPDFPage.addParagraph(Format(iCount, "#"), 415, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10, 70, 0, predefinedAlignment.alignRight, predefinedColor.Turquoise)
		myPDFPage.addParagraph(AnzahlPaare.ToString("#,##0.00") & " " & Warenwert, 505, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10, 70, 0, predefinedAlignment.alignRight)

		Dim Rabatt As Decimal
		Dim Zwischensumme As Decimal
		Dim ZwischensummeRabatt As Decimal

		' An order-level Rabatt above 0 adds two lines, the discount amount and the net total. A
		' total of 1,000.00 with Rabatt 3 prints 30.00 and then 970.00.
		If CDec(MyDS.Tables("Auftraege").Rows(0)("Rabatt")) > 0 Then

			Y_Auftrag_Pos -= 18

			Rabatt = MyDS.Tables("Auftraege").Rows(0)("Rabatt")
			Zwischensumme = AnzahlPaare * (Rabatt / 100)
			' Assigning the formatted string back to a Decimal rounds the discount to two places,
			' through the current culture's number format, before it is subtracted.
			ZwischensummeRabatt = Zwischensumme.ToString("#,##0.00")

			myPDFPage.addText(LangArr(473) & " " & Rabatt.ToString("#,##0.00") & " %", 50, Y_Auftrag_Pos, predefinedFont.basefontHelvetica, 10)
			myPDFPage.addParagraph(Zwischensumme.ToString("#,##0.00") & " " & Warenwert, 500, Y_Auftrag_Pos, predefinedFont.basefontHelvetica, 10, 70, 0, predefinedAlignment.alignRight)

			Y_Auftrag_Pos -= 18

			Dim Zwischensumme2 As Decimal
			Zwischensumme2 = AnzahlPaare - ZwischensummeRabatt

			' Text for the signature image: the customer id without sign, the piece count and the
			' net total, such as "1234 120 pcs 970.00 eur". Without an order discount this text
			' and strAuftragsdatum stay empty.
			sEKPrice = Math.Abs(MyDS.Tables("Auftraege").Rows(0)("KundenID")).ToString()

			sEKPrice = sEKPrice & " " & Format(iCount, "#") & " pcs"
			sEKPrice = sEKPrice & " " & Zwischensumme2.ToString("#,##0.00") & " eur"

			strAuftragsdatum = MyDS.Tables("Auftraege").Rows(0)("AuftragsDatum").ToString()

			myPDFPage.addText(LangArr(422), 50, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10)
			myPDFPage.addParagraph(Zwischensumme2.ToString("#,##0.00") & " " & Warenwert, 500, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10, 70, 0, predefinedAlignment.alignRight)
		End If

		' Leaves 50 points under the totals. If that falls below 210, the remark, delivery address
		' and signature move to a new page starting at 780.
		Y_Auftrag_Pos = Y_Auftrag_Pos - 50
		If (Y_Auftrag_Pos < 210) Then
			Y_Auftrag_Pos = 780
			myPDFPage = myPDFDocument.addPage(842, 595)
			CreateHeader(MyDS, myPDFPage, False)
			PageCount += 1
		End If


		' Order remark in gray. The delivery address below starts 36 points lower, with one line
		' every 12 points: KundenID, name, street, postcode with city, then country.
		myPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("Bemerkung"), 50, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10, predefinedColor.Gray)

		If (LieferAdresse_Unten = True) Then
			myPDFPage.addText(LangArr(471), PDF_X_Pos_1, Y_Auftrag_Pos - 36, predefinedFont.basefontHelveticaBold, 10)
			myPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundenID"), PDF_X_Pos_1, Y_Auftrag_Pos - 51, predefinedFont.basefontHelvetica, 10)
			myPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("LieferName1"), PDF_X_Pos_1, Y_Auftrag_Pos - 63, predefinedFont.basefontHelvetica, 10)
			myPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("Lieferstrasse"), PDF_X_Pos_1, Y_Auftrag_Pos - 75, predefinedFont.basefontHelvetica, 10)
			myPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0)("LieferOrt"), PDF_X_Pos_1, Y_Auftrag_Pos - 87, predefinedFont.basefontHelvetica, 10)
			myPDFPage.addText(MyDS.Tables("Auftraege").Rows(0)("Lieferland"), PDF_X_Pos_1, Y_Auftrag_Pos - 99, predefinedFont.basefontHelvetica, 10)
		End If

		' drucke Unterschriftsfeld
		Dim myBMP As Bitmap
		Dim strSignature As String
		Dim bShowUnterschrift As Boolean
		Try
			bShowUnterschrift = ShowUnterschrift
		Catch ex As Exception

		End Try
		' Signature block at X 400, with a rule 80 points below the remark line and the
		' LangArr(417) caption under it. The bitmap and its Graphics are disposed in Finally even
		' when decoding throws.
		If (bShowUnterschrift) Then

			' create a 800 x 368 bitmap to draw Signatures.
			myBMP = New Bitmap(800, 368)
			gphDraw = Graphics.FromImage(myBMP)
			Try

			Try
				strSignature = MyDS.Tables("Auftraege").Rows(0)("Signatur")

			Catch
				strSignature = ""
			End Try

			' The whole bitmap is filled white first; the two text lines and then the strokes are
			' drawn over it.
			gphDraw.FillRectangle(Brushes.White, 0, 0, 800, 368)

			' Both texts go to parseString with offsets 0, -32 and 0, 32 before any stroke is
			' drawn.
			parseString(gphDraw, 0, -32, sEKPrice)
			parseString(gphDraw, 0, 32, strAuftragsdatum)

			If (strSignature <> "") Then

				' Unterschrift
				SigData = strSignature

				' Signature format: a hex string read in 4-character steps, two hex digits for X,
				' then two for Y. A Y above 127 is a pen-up move to (X, Y - 128); any other pair
				' draws a line from the previous point, with coordinates scaled by 4. So "0A14"
				' draws to (40, 80), while "0A94" only moves the pen to point (10, 20).
				If SigData.Length > 0 Then
					Dim ix As Int16 = 0
					Dim newX As Int16 = 0
					Dim oldX As Int16 = 0
					Dim newY As Int16 = 0
					Dim oldY As Int16 = 0

					' Starting point. The loop begins at index 0 again, so its first pair draws a
					' zero-length line unless it is a pen-up pair.
					oldX = Int16.Parse(SigData.Substring(ix, 2), NumberStyles.AllowHexSpecifier)
					oldY = Int16.Parse(SigData.Substring(ix + 2, 2), NumberStyles.AllowHexSpecifier)
					Dim sTemp As String
					Dim sTemp2 As String

					' The length must be a multiple of 4 and the text valid hex. Otherwise
					' Substring or Int16.Parse throws, and the method leaves through the Finally
					' block without writing a PDF.
					While ix < strSignature.Length

						sTemp = SigData.Substring(ix, 2)
						sTemp2 = SigData.Substring(ix + 2, 2)
						newX = Int16.Parse(sTemp, NumberStyles.AllowHexSpecifier)
						newY = Int16.Parse(sTemp2, NumberStyles.AllowHexSpecifier)

						If newY > 127 Then
							oldX = newX
							oldY = newY - 128
						Else
							gphDraw.DrawLine(szinToll, oldX * 4, oldY * 4, newX * 4, newY * 4)
							oldX = newX
							oldY = newY
						End If

						ix += 4
					End While
					' Stretch image
					If myBMP.HorizontalResolution > 0 Then myBMP.SetResolution(myBMP.HorizontalResolution / 4, myBMP.VerticalResolution / 4)

					' SetResolution divides the stored DPI by the same factor of 4 used for the
					' strokes. The image is placed at X 400, 65 points below the remark line.
					myPDFPage.addImage(myBMP, 400, Y_Auftrag_Pos - 65, 46, 100)

				Else

					' Keine Unterschrift vorhanden

				End If
			End If

			Finally
			myBMP.Dispose()
			gphDraw.Dispose()
			End Try

			myPDFPage.drawLine(400, Y_Auftrag_Pos - 80, 570, Y_Auftrag_Pos - 80, predefinedColor.Black, 1)
			myPDFPage.addText(LangArr(417), 400, Y_Auftrag_Pos - 95, predefinedFont.basefontHelvetica, 10)

		End If

		' Picture pages for profiles with posBildUnten and AuftragsText01 "Ja". A new page lists
		' each position's Artikelgruppe with its picture, or LangArr(1008) in gray when the file
		' is missing.
		If posBildUnten Then
			If (MyDS.Tables("Auftraege").Rows(0)("AuftragsText01").Equals("Ja")) Then
				' *******************************************************************************************************************************
				' Bilder
				myPDFPage = myPDFDocument.addPage(842, 595)
				CreateHeader(MyDS, myPDFPage, False)
				PageCount += 1

				' Entries start at 750. Each takes 50 points above the group name and 25 after the
				' picture, and a new page starts once Y falls below 200.
				Y_Auftrag_Pos = 750

				For iLauf = 0 To MyDS.Tables("Auftragspositionen").Rows.Count - 1

					If (Y_Auftrag_Pos < 200) Then
						Y_Auftrag_Pos = 750
						myPDFPage = myPDFDocument.addPage(842, 595)
						CreateHeader(MyDS, myPDFPage, False)
						PageCount += 1
					End If

					' Same file naming as the picture above the row: the trimmed Bild value plus
					' ".jpg" inside ImageFolder.
					Bild_Datei = Me.ImageFolder + "\" + MyDS.Tables("Auftragspositionen").Rows(iLauf)("Bild").ToString().Trim() & ".jpg"

					' *******************************************************************************************************************************
					' Überschrift - Text
					Y_Auftrag_Pos -= 50

					myPDFPage.addText(MyDS.Tables("Auftragspositionen").Rows(iLauf)("Artikelgruppe"), 50, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10)
					' *******************************************************************************************************************************

					If File.Exists(Bild_Datei) Then
						Dim imgBild As System.Drawing.Image = System.Drawing.Image.FromFile(Bild_Datei)
						Dim bmpBild As Bitmap = New Bitmap(imgBild)
						imgBild.Dispose()
						myPDFPage.addImage(bmpBild, PDF_X_Pos_3 - 50, Y_Auftrag_Pos, 50, 70)
						bmpBild.Dispose()
					Else
						myPDFPage.addText(LangArr(1008), PDF_X_Pos_3 - 50, Y_Auftrag_Pos, predefinedFont.basefontHelveticaBold, 10, predefinedColor.Gray)
					End If

					Y_Auftrag_Pos -= 25
				Next
			End If
		End If

		Dim iSeite As Integer
		' Page numbers are added only now, when the count is final; on the second of three pages
		' the line reads LangArr(438) 2 LangArr(439) 3. It is centered across the 595-point width
		' at Y 95, just above the footer lines CreateFooter puts between Y 80 and 40.
		For iSeite = 1 To myPDFDocument.pdfPages.Count
			myPDFPage = CType(myPDFDocument.pdfPages(iSeite - 1), UniReport.PDF.pdfPage)
			myPDFPage.addParagraph(LangArr(438) & " " & CStr(iSeite) & " " & LangArr(439) & " " & myPDFDocument.pdfPages.Count.ToString, 0, 95, predefinedFont.basefontHelveticaBold, 8, 595, 0, predefinedAlignment.alignCenter)
			CreateFooter(MyDS, myPDFPage)
		Next

		' The file name depends only on AuftragsID, so another run for the same order uses the
		' same path. The path is kept in GeneratedPDFFile.
		GeneratedPDFFile = PDFFolder + "\" + "Auftrag_" + AuftragsID.ToString() + ".pdf"
		myPDFDocument.createPDF(GeneratedPDFFile)

	End Sub


	''' <summary>
	''' With NeedArtikelHeader True, draws the first-page header: centered logo, optional sender
	''' line, title, customer number and address, optional delivery line and order text, the order
	''' data block on the right, and the table headings with a 2-point rule. With False, draws only
	''' one line at Y 800 naming the header text, order id and customer number.
	''' </summary>
	Public Sub CreateHeader(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage, NeedArtikelHeader As Boolean, Optional ByVal logoX As Double = 170, Optional ByVal logoY As Int32 = 710)
		Dim AuftragsDatum As DateTime
		Dim bVKpreise As Boolean
		Dim bAnzeigen As Boolean

		Dim Column1 As Int32
		Dim Column2 As Int32
		Dim Column3 As Int32
		Dim Column4 As Int32

		Dim Column_neu3 As Int32

		Dim EKPreise_neu As Int32
		Dim EKPreise_neu_Gruppe As Int32

		If NeedArtikelHeader Then

			' Logo from ImageFolder plus PDF_Logo, falling back to PDF_Logo_default when that file
			' does not exist.
			Dim uniImagePath As String = Me.ImageFolder + "\" + Me.PDF_Logo
			If System.IO.File.Exists(uniImagePath) = False Then uniImagePath = PDF_Logo_default

			Try
				' *** Logo einfügen ************************************************************
				Dim MaxLogoLen As Double = PDF_MaxLogoLen
				Dim MaxLogoHigh As Double = PDF_MaxLogoHigh
				Dim imgWidth As Int32
				Dim imgHeight As Int32

				If System.IO.File.Exists(uniImagePath) Then
					Dim img As System.Drawing.Image = System.Drawing.Image.FromFile(uniImagePath)
					Dim imageX As Int32 = PDF_A4_Breite
					imgWidth = img.Size.Width
					imgHeight = img.Size.Height

					' Scaling example: a 600 by 200 logo becomes 420 by 140 under the height rule
					' and then passes the width rule; a 1000 by 100 logo keeps its height and is
					' cut to 450 by 45. Results are stored in Int32, so fractions are rounded.
					If imgHeight > MaxLogoHigh Then
						' wenn höher als maxhöhe , neue dimensionen berechnen
						imgWidth = (imgWidth * (MaxLogoHigh / imgHeight))
						imgHeight = (imgHeight * (MaxLogoHigh / imgHeight))
					End If

					'"image to long / breit"
					If imgWidth > MaxLogoLen Then
						' wenn breiter als maxbreite , neue dimensionen berechnen
						imgHeight = (imgHeight * (MaxLogoLen / imgWidth))
						imgWidth = (imgWidth * (MaxLogoLen / imgWidth))
					End If
					' The formula reduces to half the page width minus half the logo width, which
					' centers the logo; a 420-wide logo gets X = 297.5 - 210 = 87.5.
					logoX = imageX - imgWidth - (((imageX / 2) - (imgWidth / 2)))
					uniRepDOCPage.addImage(img, logoX, logoY, imgHeight, imgWidth)
					img.Dispose()
				Else
					' Reached only when neither logo file exists. Any exception from addImage is
					' swallowed by the Catch below, leaving the header without a logo.
					uniRepDOCPage.addImage(uniImagePath, 170, 700, 90, 250)
				End If
			Catch ex As Exception
				' Kein Bild vorhanden!!!
			End Try
			' *** Logo einfügen End ********************************************************

			Column1 = 30
			Column2 = 330
			Column3 = 430
			Column4 = 690


			' *** drucke Me.ShowAbsenderAdresse *******
			bAnzeigen = True

			bAnzeigen = True
			' Sender line at Y 690, with a rule 3 points below it ending at X 300.
			bAnzeigen = ShowAbsenderAdresse
			If bAnzeigen Then

				Dim strText As String = PDF_Absender_Adresse

				uniRepDOCPage.addText(strText, Column1, Column4, predefinedFont.basefontHelvetica, 8)
				Column4 -= 3
				uniRepDOCPage.drawLine(Column1, Column4, 300, Column4)

			End If


			' The title lands at Y 658 when the sender line was printed and at 661 when it was
			' not.
			Column4 = Column4 - 29
			uniRepDOCPage.addText(LangArr(1000), Column1, Column4, predefinedFont.basefontHelveticaBold, 14)

			Column4 -= 28
			uniRepDOCPage.addText(LangArr(196), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
			Dim tempint As Integer
			Dim showCustomerNumber As String
			' Customer number rule: -1 prints LangArr(444), values below -1 print without the sign
			' (-1234 prints 1234), and other values print as they are. ShowKundenID False blanks
			' it.
			tempint = CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID"))

			showCustomerNumber = ""
			If (tempint = -1) Then
				showCustomerNumber = LangArr(444)
			Else
				If (tempint < -1) Then
					showCustomerNumber = CStr(tempint * -1)
				Else
					showCustomerNumber = tempint.ToString()
				End If
			End If
			bAnzeigen = True
			Try
				bAnzeigen = Me.ShowKundenID

			Catch ex As Exception

			End Try

			If (bAnzeigen <> True) Then
				showCustomerNumber = ""
			End If

			uniRepDOCPage.addText(showCustomerNumber, Column1 + 50, Column4, predefinedFont.basefontHelveticaBold, 10)

			Column4 -= 12
			' Customer address lines are 12 points apart. The country is added only when
			' KundeLaendercode differs from Land, for example an "NL" customer on a "DE" profile.
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
			Column4 += -12
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName2").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
			Column4 += -12
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeStrasse").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
			Column4 += -12
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString() & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
			If Not (MyDS.Tables("Auftraege").Rows(0)("KundeLaendercode").ToString() = Me.Land) Then
				Column4 += -12
				uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeLand").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
			End If

			If (KundenAdresse_Oben = True) Then

				uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName1").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
				Column4 += -12
				uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeName2").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
				Column4 += -12
				uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeStrasse").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
				Column4 += -12
				uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundePLZ").ToString() & " " & MyDS.Tables("Auftraege").Rows(0)("KundeOrt").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)

				If Not (MyDS.Tables("Auftraege").Rows(0)("KundeLaendercode").ToString() = Me.Land) Then
					Column4 += -12
					uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("KundeLand").ToString(), Column1, Column4, predefinedFont.basefontHelveticaBold, 10)
				End If
			End If

			If (LieferAdresse_Oben = True) Then
				Column4 -= 30
				uniRepDOCPage.addText(LangArr(471) & ": " & MyDS.Tables("Auftraege").Rows(0)("LieferName1") & ", " & MyDS.Tables("Auftraege").Rows(0)("LieferName2") & "," & MyDS.Tables("Auftraege").Rows(0)("Lieferstrasse") & ", " & MyDS.Tables("Auftraege").Rows(0)("LieferPLZ") & " " & MyDS.Tables("Auftraege").Rows(0)("LieferOrt") & ", " & MyDS.Tables("Auftraege").Rows(0)("Lieferland"), Column1, Column4, predefinedFont.basefontHelvetica, 10)
				Column4 += -12
				uniRepDOCPage.addText(LangArr(173) & ": " & MyDS.Tables("Auftraege").Rows(0)("KundeEmail").ToString(), Column1, Column4, predefinedFont.basefontHelvetica, 10)

			End If

			bAnzeigen = False
			Try
				bAnzeigen = ShowAuftragstext01
			Catch ex As Exception

			End Try
			' AuftragsText01 is also the value MakePDF compares with "Ja" for pictures; here its
			' raw text is printed 12 points lower.
			If bAnzeigen = True Then
				Dim auftragsText As String
				auftragsText = MyDS.Tables("Auftraege").Rows(0)("AuftragsText01").ToString()
				Column4 += -12
				uniRepDOCPage.addText(auftragsText, Column1, Column4, predefinedFont.basefontHelvetica, 10)
			End If

			Dim aktuellerV As DataRow = GetCurrentVertreter(CInt((MyDS.Tables("Auftraege").Rows(0)("VertreterID"))))

			' Right-hand block from a fixed Y of 630, labels at X 330 and values at X 430: date,
			' Vertreter name, e-mail, order id and customer order number.
			Column4 = 630
			uniRepDOCPage.addText(LangArr(1001), Column2, Column4, predefinedFont.basefontHelveticaBold, 10)
			AuftragsDatum = MyDS.Tables("Auftraege").Rows(0)("Auftragsdatum")
			' Printed without leading zeros, so day 5 of month 3 gives "5.3." followed by the
			' year.
			uniRepDOCPage.addText(AuftragsDatum.Day & "." & AuftragsDatum.Month & "." & AuftragsDatum.Year, Column3, Column4, predefinedFont.basefontHelvetica, 10)


			Column4 += -12
			uniRepDOCPage.addText(LangArr(215), Column2, Column4, predefinedFont.basefontHelveticaBold, 10)
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("VertreterVollname").ToString(), Column3, Column4, predefinedFont.basefontHelvetica, 10)
			Column4 += -12
			uniRepDOCPage.addText(LangArr(173), Column2, Column4, predefinedFont.basefontHelveticaBold, 10)
			' GetBenutzerEmail returns a single space, so this row shows only its label.
			uniRepDOCPage.addText(GetBenutzerEmail(MyDS.Tables("Auftraege").Rows(0)("BenutzerID").ToString()).ToString(), Column3, Column4, predefinedFont.basefontHelvetica, 10)
			Column4 += -12
			uniRepDOCPage.addText(LangArr(1002), Column2, Column4, predefinedFont.basefontHelveticaBold, 10)
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString(), Column3, Column4, predefinedFont.basefontHelvetica, 10)
			Column4 += -12
			uniRepDOCPage.addText(LangArr(324), Column2, Column4, predefinedFont.basefontHelveticaBold, 10)
			uniRepDOCPage.addText(MyDS.Tables("Auftraege").Rows(0)("Kundenauftrag").ToString(), Column3, Column4, predefinedFont.basefontHelvetica, 10)

			Column4 += -42
			uniRepDOCPage.addText(LangArr(1005), Column2, Column4, predefinedFont.basefontHelveticaBold, 10)

			Dim ColumnTab1 As Int32 = 30
			Dim ColumnTab2 As Int32 = 100
			Dim ColumnTab3 As Int32 = 250
			Dim ColumnTab4 As Int32 = 350
			Column_neu3 = 380
			Dim Column_neu31 As Int32 = 70
			EKPreise_neu = 430
			Dim EKPreise_neu1 As Int32 = 70
			EKPreise_neu_Gruppe = 470
			Dim EKPreise_neu_Gruppe1 As Int32 = 70
			Dim EKPreise_neu_Bemerkung As Int32 = 510
			Dim EKPreise_neu_Bemerkung1 As Int32 = 70
			Dim Column_EKPreise_neu4 As Int32 = 580

			' The right block always ends at the same Y, so the headings land at Y 510 and the
			' rule at 505, whatever the left column printed; MakePDF starts its rows at 485 below.
			Column4 += -PDF_Abstand_Kopf_Tabelle
			uniRepDOCPage.addText(LangArr(346), ColumnTab1, Column4, predefinedFont.basefontHelveticaBold, 8)
			uniRepDOCPage.addText(LangArr(105), ColumnTab2, Column4, predefinedFont.basefontHelveticaBold, 8)
			uniRepDOCPage.addText(LangArr(446), ColumnTab3, Column4, predefinedFont.basefontHelveticaBold, 8)
			uniRepDOCPage.addText(LangArr(1003), ColumnTab4, Column4, predefinedFont.basefontHelveticaBold, 8)


			' Right-aligned headings in 70-point boxes at 380, 430, 470 and 510, over the value
			' boxes MakePDF draws at 370, 420, 470 and 510. The VK heading appears only with
			' ShowVKpreise.
			uniRepDOCPage.addParagraph(LangArr(113), Column_neu3, Column4, predefinedFont.basefontHelveticaBold, 8, Column_neu31, 0, predefinedAlignment.alignRight)
			uniRepDOCPage.addParagraph(LangArr(149), EKPreise_neu, Column4, predefinedFont.basefontHelveticaBold, 8, EKPreise_neu1, 0, predefinedAlignment.alignRight)
			uniRepDOCPage.addParagraph(LangArr(422), EKPreise_neu_Gruppe, Column4, predefinedFont.basefontHelveticaBold, 8, EKPreise_neu_Gruppe1, 0, predefinedAlignment.alignRight)
			Try
				bVKpreise = ShowVKpreise
			Catch ex As Exception

			End Try
			If bVKpreise = True Then
				uniRepDOCPage.addParagraph(LangArr(421), EKPreise_neu_Bemerkung, Column4, predefinedFont.basefontHelveticaBold, 8, EKPreise_neu_Bemerkung1, 0, predefinedAlignment.alignRight)
			End If

			Column4 = Column4 - 5
			uniRepDOCPage.drawLine(30, Column4, Column_EKPreise_neu4, Column4, predefinedColor.Black, 2)
		Else
			Dim tempint As Integer
			Dim showCustomerNumber As String
			' Continuation header: -1 still prints LangArr(444), every other value prints through
			' Math.Abs, and ShowKundenID is not consulted.
			If MyDS.Tables("Auftraege").Rows(0)("KundenID") = -1 Then
				showCustomerNumber = LangArr(444)
			Else
				tempint = Math.Abs(CInt(MyDS.Tables("Auftraege").Rows(0)("KundenID")))
				showCustomerNumber = tempint.ToString()
			End If

			' Drawn at X 160, Y 800 as the header text, LangArr(437), the order id, then
			' LangArr(196) and the customer number.
			uniRepDOCPage.addText(Me.PDF_HeaderTextAbSeite2 & " " & LangArr(437) & " " & MyDS.Tables("Auftraege").Rows(0)("AuftragsID").ToString() & ", " & LangArr(196) & ": " & showCustomerNumber, 160, 800, predefinedFont.basefontHelvetica, 10)

		End If
	End Sub

	''' <summary>
	''' Two optional footer columns at X 30 and X 230, in 6-point type with lines every 10 points
	''' from Y 80 down to 40. Texts 1 to 5 fill the left column and 6 to 10 the right. MakePDF calls
	''' this once for every page after numbering.
	''' </summary>
	Public Sub CreateFooter(ByVal MyDS As DataSetConfirmAuftraege, ByVal uniRepDOCPage As UniReport.PDF.pdfPage)

		' drucke Fusszeilen Pos1_5
		If Footer_Kundentexte1_5 Then

			uniRepDOCPage.addText(GetCurrentText(1), 30, 80, predefinedFont.basefontHelvetica, 6)
			uniRepDOCPage.addText(GetCurrentText(2), 30, 70, predefinedFont.basefontHelvetica, 6)
			uniRepDOCPage.addText(GetCurrentText(3), 30, 60, predefinedFont.basefontHelvetica, 6)
			uniRepDOCPage.addText(GetCurrentText(4), 30, 50, predefinedFont.basefontHelvetica, 6)
			uniRepDOCPage.addText(GetCurrentText(5), 30, 40, predefinedFont.basefontHelvetica, 6)

		End If

		' drucke Fusszeilen Pos6_10
		If Footer_Kundentexte6_10 Then

			uniRepDOCPage.addText(GetCurrentText(6), 230, 80, predefinedFont.basefontHelvetica, 6)
			uniRepDOCPage.addText(GetCurrentText(7), 230, 70, predefinedFont.basefontHelvetica, 6)
			uniRepDOCPage.addText(GetCurrentText(8), 230, 60, predefinedFont.basefontHelvetica, 6)
			uniRepDOCPage.addText(GetCurrentText(9), 230, 50, predefinedFont.basefontHelvetica, 6)
			uniRepDOCPage.addText(GetCurrentText(10), 230, 40, predefinedFont.basefontHelvetica, 6)

		End If

	End Sub


	''' <summary>
	''' Returns a single space for every BenutzerID, so the e-mail row in the header shows no
	''' address.
	''' </summary>
	Public Function GetBenutzerEmail(ByVal BenutzerID As String) As String
		Dim BenutzerEmail As String
		BenutzerEmail = " "
		Return BenutzerEmail
	End Function


	' *** CONSTRUCTOR *********************************************************************************************************
	Public Sub New()
	End Sub

End Class
