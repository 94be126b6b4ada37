' Builds landscape A4 PDF reports of order totals from a TreeView and writes one file per call
' into PDFFolder, named after the order's customer. Each public Create method walks the tree, asks
' Utils for small DataTables of totals for each node, and prints their first two rows as
' right-aligned gray columns. A vertical cursor starts at 610 and falls with each block; once it
' drops below 170 a new page is opened and CreateTotalHeader writes the header again. Totals come
' from the order DataSet when Positions is Nothing and from the Positions list otherwise. When the
' body is finished, every page gets a numbered footer built from LangArr, the file is written, and
' GeneratedPDFFile holds its path; any exception makes the method return False.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports UniReport.PDF
Imports System.Configuration
Imports System.Windows.Forms
Imports OrderLibrary

''' <summary>
''' Each Create call builds its own pdfDocument, so the only state that carries between calls is the
''' public settings: LangArr, PDFFolder and GeneratedPDFFile.
''' </summary>
Public Class SYVEZATotalPrintPDFReportClass

    ''' <summary>
    ''' The folder is joined to the file name with a single backslash, so a trailing backslash here
    ''' gives a doubled separator. When it is empty, the path begins with a backslash and points at
    ''' the root of the current drive.
    ''' </summary>
    Public PDFFolder As String = String.Empty
    ''' <summary>
    ''' a pdf dokumentum neve (abszolút értékkel - teljes útvonallal)
    ''' </summary>
    Public GeneratedPDFFile As String = String.Empty

    Public Customer As String = String.Empty

    Public ImageFolder As String = String.Empty

    ''' <summary>
    ''' ez a tábla tartalmazza a szöveges kimenetek fordításait 
    ''' </summary>
    Public dtKundenTexts As DataTable

    Dim m_Graphics As Drawing.Graphics
    Dim m_Bitmap As Drawing.Bitmap
    Dim hasCapture As Boolean
    Dim oldX As Integer
    Dim oldY As Integer
    Dim SigData As String
    Private SigMoves As Int16 'number of x,y pairs
    Private SigArrayX(500), SigArrayY(500) As Int16
    Dim gphDraw As Graphics
    Dim strAuftragID As String
    Dim strBlankAuftragID As String
    Dim strAuftragIDKunde As String
    Dim strPrintName As String
    Dim m_Kunde As String
    Dim m_ServerPath As String
    Dim m_Bestaetigung As String
    Dim m_AuftragID As Integer = -1
    Dim szinToll As New Pen(Color.DarkBlue, 4)
    Dim szinPecset As New Pen(Color.DimGray, 2)
    ''' <summary>
    ''' The report methods read fixed indices from this array (for example 438 and 439 for the
    ''' footer, 5013 for total rows, 444 in the header), so it must be filled before any of them
    ''' runs.
    ''' </summary>
    Public LangArr(10000) As String 'Ez a tömb tartalmazza a fordítandó szövegeket
    Dim Lang As String = "NL" 'ennek érteke a beállított nyelvből származik
    Dim RowsArr(100) As String 'Ez a tömb tartalmazza a header-ben a kiirt sorok darabját
    Dim CurrentBestaetigung As String = ""

    Dim myDS As DataSetConfirmAuftraege

    Dim MyAppSettings As New System.Configuration.AppSettingsReader
    Dim TooBigSize As Boolean = False

    Dim DebugMode As Boolean = False

    Dim IS_DEBUG As Boolean = False

    'ennek segítségével tesztelhető hogy nem tartalmaz e olyan méretet ami nincs a méret katalógúsban
    '.. emiatt nem lehet társítani ehz a megr meg árat...
    Dim m_Subject As String = String.Empty

    ''' <summary>
    ''' Mennyi az áfa a vevonél (Nemzetköziség miatt..)
    ''' </summary>

    Dim TheVAT As Decimal = Decimal.MinusOne

    Dim KundeSentBody As String = ""
    Dim TheImageName As String = ""


    ''' <summary>This report reads no database, so the login data is not kept.</summary>
    Public Sub setLoginData(ByVal user As String, ByVal password As String, ByVal server As String, ByVal port As String)
    End Sub

    ''' <summary>
    ''' Prints a three-level tree: top nodes and their categories as titles, one column block per
    ''' group node under each category, then a total block per category. Returns True only when the
    ''' file was written. GeneratedPDFFile is assigned just before writing, so callers should check
    ''' the result before using it.
    ''' </summary>
    Public Function CreateTotalPDF(ByVal TotalTree As TreeView, ByVal AuftragsDataSet As DataSet, ByVal Positions As ArrayList, ByVal AuftragsID As Integer, ByVal level1filter As String, ByVal level2filter As String, ByVal level3filter As String) As Boolean
        Dim originaDoc As New pdfDocument("van CALVAFEN pdf layout", "SOLROLIO GmbH.")
        Dim acPage As pdfPage
        Dim FileNameFromKunde As String


        Dim rowpos As Int32
        Dim PosCounter As Int32 = 0
        Dim CategoryCounter As Int32 = 0


        Try
            ' This first page must exist before the header is written; every later page is added
            ' only by the rowpos checks below.
            acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)

            ' The key on AuftragsID lets Rows.Find locate the order row, both in CreateTotalHeader
            ' and when the file is named. It has to be set before the first header call.
            Dim pk(1) As DataColumn 'Declare an array of columns.
            pk(0) = AuftragsDataSet.Tables("Auftraege").Columns("AuftragsID") ' Populate the array.
            AuftragsDataSet.Tables("Auftraege").PrimaryKey = pk 'Set the primary key.

            ' Header kiírása
            CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

            ' Body rows start just below the customer line at 638. The cursor only falls, and text
            ' is drawn at offsets below it (-20, -35).
            rowpos = 610
            Dim RowCnt As Integer = 0
            Dim PosHeaderStartPos As Integer = 0


            ' Positionen


            For Each gKategorie As TreeNode In TotalTree.Nodes
                ' Both titles are printed once per category at the current cursor, before its
                ' group rows. They are repeated at 610 only when a page break happens inside the
                ' group loop.
                For Each Kategorie As TreeNode In gKategorie.Nodes

                    acPage.addText(gKategorie.Tag.ToString.Trim, 70, rowpos, pdfPage.A4Fontface.normal, 10)
                    acPage.addText(Kategorie.Tag.ToString.Trim, 230, rowpos, pdfPage.A4Fontface.bold, 10)

                    For Each Groupkategorie As TreeNode In Kategorie.Nodes

                        ' Columns start at x 170 and step 20, each in a 70-wide right-aligned box;
                        ' for example, column 2 spans x 210 to 280.
                        PosHeaderStartPos = 170
                        acPage.addText(LangArr(803), 70, rowpos - 20, pdfPage.A4Fontface.normal, 10)

                        acPage.addText(Groupkategorie.Tag.ToString.Trim, 200, rowpos - 20, pdfPage.A4Fontface.normal, 10)

                        Dim TmpDTResult As DataTable = Nothing

                        ' Both overloads of the Utils call receive the same filters. Which one is
                        ' used depends only on whether a Positions list was passed.
                        If Positions Is Nothing Then
                            TmpDTResult = Utils.CalculateTotalPerSize(Groupkategorie, AuftragsDataSet, AuftragsID, level1filter, level2filter, level3filter)
                        Else
                            TmpDTResult = Utils.CalculateTotalPerSize(Groupkategorie, Positions, AuftragsID, level1filter, level2filter, level3filter)
                        End If


                        ' There is one column per DataTable column. The table needs at least two
                        ' rows, or Rows(1) throws and the method returns False.
                        For PosCounter = 0 To TmpDTResult.Columns.Count - 1

                            acPage.addParagraph(TmpDTResult.Rows(0).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 20, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                            ' Row 0 is always printed, and row 1 only where its integer value is
                            ' above zero, so zero cells stay blank. A DBNull here makes
                            ' Convert.ToInt32 throw, which ends in the Catch.
                            If Convert.ToInt32(TmpDTResult.Rows(1).Item(PosCounter)) > 0 Then
                                acPage.addParagraph(TmpDTResult.Rows(1).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 35, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                            End If
                            PosHeaderStartPos += 20 '- elem
                        Next

                        ' Each group row takes 30 points. From 610, the 14th row leaves rowpos at
                        ' 190, and the 15th drops it to 160 and opens a new page.
                        rowpos -= 30
                        RowCnt += 1


                        ' After a break, the cursor goes back to 610 and both titles are redrawn
                        ' there, so the next group row is drawn 20 points lower, at 590.
                        If rowpos < 170 Then
                            acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
                            ' Header kiírása
                            CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

                            acPage.addText(gKategorie.Tag.ToString.Trim, 70, 610, pdfPage.A4Fontface.normal, 10)
                            acPage.addText(Kategorie.Tag.ToString.Trim, 230, 610, pdfPage.A4Fontface.bold, 10)

                            rowpos = 610
                        End If
                    Next

                    ' The category total covers only the first two filter levels, while the group
                    ' rows above also use level3filter.
                    Dim dtResultPerArticle As DataTable = Nothing

                    If Positions Is Nothing Then
                        dtResultPerArticle = Utils.CalculateTotalPerArticleGroup(Kategorie, AuftragsDataSet, AuftragsID, level1filter, level2filter)
                    Else
                        dtResultPerArticle = Utils.CalculateTotalPerArticleGroup(Kategorie, Positions, AuftragsID, level1filter, level2filter)
                    End If

                    ' The total row uses the same x start of 170 and step of 20 as the group rows,
                    ' so its columns line up under theirs.
                    acPage.addText(LangArr(5013), 70, rowpos - 20, pdfPage.A4Fontface.normal, 10)
                    PosHeaderStartPos = 170
                    For PosCounter = 0 To dtResultPerArticle.Columns.Count - 1

                        acPage.addParagraph(dtResultPerArticle.Rows(0).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 20, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                        If Convert.ToInt32(dtResultPerArticle.Rows(1).Item(PosCounter)) > 0 Then
                            acPage.addParagraph(dtResultPerArticle.Rows(1).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 35, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                        End If
                        PosHeaderStartPos += 20 '- elem
                    Next

                    ' The total block takes 80 points: 30 for its own two text lines, with the
                    ' rest as a gap before the next category.
                    rowpos -= 80
                    CategoryCounter += 1

                    ' No new page is started after the last category of the last top node, even
                    ' if rowpos is below 170.
                    If rowpos < 170 And (Kategorie.Index < gKategorie.Nodes.Count - 1 Or gKategorie.Index < TotalTree.Nodes.Count - 1) Then
                        acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
                        ' Header kiírása
                        CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

                        acPage.addText(gKategorie.Tag.ToString.Trim, 70, 610, pdfPage.A4Fontface.normal, 10)
                        acPage.addText(Kategorie.Tag.ToString.Trim, 230, 610, pdfPage.A4Fontface.bold, 10)

                        rowpos = 610
                    End If

                Next


            Next


            ' The footer runs only after the body is done, because the total page count is known
            ' only then. Pages are 1-based in the text but 0-based in pdfPages.
            For I1 = 1 To originaDoc.pdfPages.Count
                acPage = originaDoc.pdfPages.Item(I1 - 1)

                ' The footer is centered at y 40, in a box that begins at x 0 and is
                ' A4Portrait.Width wide.
                acPage.addParagraph(LangArr(438) & " " & I1 & " " & LangArr(439) & " " & originaDoc.pdfPages.Count.ToString, 0, 40, pdfPage.A4Fontface.italic, 8, pdfDocument.A4Portrait.Width, 0, enumerators.predefinedAlignment.center) 'Page 1 of 3
            Next


            Dim TmpRow As DataRow = AuftragsDataSet.Tables("Auftraege").Rows.Find(AuftragsID)
            ' Spaces and characters not allowed in a file name become "_". With KundeName1
            ' "Van Dam" and AuftragsID 1234 the name is "Van_Dam_1234.pdf".
            FileNameFromKunde = String.Join("_", TmpRow("KundeName1").ToString.Replace(" ", "_").Split(System.IO.Path.GetInvalidFileNameChars())) & "_" & AuftragsID.ToString & ".pdf"
            ' An earlier file with the same customer and order gets the same name.
            Me.GeneratedPDFFile = Me.PDFFolder & "\" & FileNameFromKunde
            ' A failure while writing is caught below, but by then GeneratedPDFFile already holds
            ' the new path.
            originaDoc.createPDF(Me.GeneratedPDFFile)

        Catch ex As Exception
            ' Every failure ends here without detail: a missing table or column, a Find that
            ' returns Nothing, a non-numeric cell, or an I/O error.
            Return False
        End Try

        Return True


    End Function

    'Per TerméKcsoport - Totál
    Public Function CreateTotalPDFPerProductGroup(ByVal TotalTree As TreeView, ByVal AuftragsDataSet As DataSet, ByVal Positions As ArrayList, ByVal AuftragsID As Integer, ByVal level1filter As String) As Boolean
        ' Prints one block per top-level node, with no lower levels. Paging and file naming follow
        ' CreateTotalPDF.
        Dim originaDoc As New pdfDocument("van CALVAFEN pdf layout", "SOLROLIO GmbH.")
        Dim acPage As pdfPage
        Dim FileNameFromKunde As String

        Dim rowpos As Int32
        Dim PosCounter As Int32 = 0
        Dim Groupcounter As Int32 = 0
        Dim CategoryCounter As Int32 = 0


        Try
            acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
            Dim pk(1) As DataColumn 'Declare an array of columns.
            pk(0) = AuftragsDataSet.Tables("Auftraege").Columns("AuftragsID") ' Populate the array.
            AuftragsDataSet.Tables("Auftraege").PrimaryKey = pk 'Set the primary key.

            ' Header kiírása
            CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

            rowpos = 610

            ' Positionen

            Dim PosHeaderStartPos As Int32 = 0

            ' Each top node gives a name line at the cursor, followed by its totals two rows
            ' below.
            For Each MainCategory As TreeNode In TotalTree.Nodes


                acPage.addText(MainCategory.Tag.ToString.Trim, 70, rowpos, pdfPage.A4Fontface.normal, 10)


                ' Columns here start at x 10 instead of 170, because there is no group label to
                ' the left of them.
                PosHeaderStartPos = 10

                Dim TmpDTResult As DataTable = Nothing

                If Positions Is Nothing Then
                    TmpDTResult = Utils.CalculateTotalPerProductGroup(MainCategory, AuftragsDataSet, AuftragsID, level1filter)
                Else
                    TmpDTResult = Utils.CalculateTotalPerProductGroup(MainCategory, Positions, AuftragsID, level1filter)
                End If


                For PosCounter = 0 To TmpDTResult.Columns.Count - 1

                    acPage.addParagraph(TmpDTResult.Rows(0).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 20, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                    If Convert.ToInt32(TmpDTResult.Rows(1).Item(PosCounter)) > 0 Then
                        acPage.addParagraph(TmpDTResult.Rows(1).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 35, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                    End If
                    PosHeaderStartPos += 20 '- elem
                Next

                ' From 610, the sixth block leaves rowpos at 130, so six blocks fit on a page
                ' (drawn at 610, 530, 450, 370, 290 and 210).
                rowpos -= 80
                CategoryCounter += 1

                ' This check has no last-node condition. When the final block ends below 170, one
                ' more page is started that holds only the header and that node's name.
                If rowpos < 170 Then
                    acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
                    ' Header kiírása
                    CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

                    acPage.addText(MainCategory.Tag.ToString.Trim, 70, 610, pdfPage.A4Fontface.normal, 10)
                    rowpos = 610
                End If

            Next

            For I1 = 1 To originaDoc.pdfPages.Count
                acPage = originaDoc.pdfPages.Item(I1 - 1)

                acPage.addParagraph(LangArr(438) & " " & I1 & " " & LangArr(439) & " " & originaDoc.pdfPages.Count.ToString, 0, 40, pdfPage.A4Fontface.italic, 8, pdfDocument.A4Portrait.Width, 0, enumerators.predefinedAlignment.center) 'Page 1 of 3
            Next


            Dim TmpRow As DataRow = AuftragsDataSet.Tables("Auftraege").Rows.Find(AuftragsID)
            ' The name is built as in CreateTotalPDF: spaces and characters not allowed in file
            ' names become "_", then "_", the order ID and ".pdf" are added.
            FileNameFromKunde = String.Join("_", TmpRow("KundeName1").ToString.Replace(" ", "_").Split(System.IO.Path.GetInvalidFileNameChars())) & "_" & AuftragsID.ToString & ".pdf"
            Me.GeneratedPDFFile = Me.PDFFolder & "\" & FileNameFromKunde
            originaDoc.createPDF(Me.GeneratedPDFFile)

        Catch ex As Exception
            Return False
        End Try

        Return True


    End Function

    'Per Méret, Terméscoport
    Public Function CreateTotalPDFPerSizeInProductGroup(ByVal TotalTree As TreeView, ByVal AuftragsDataSet As DataSet, ByVal Positions As ArrayList, ByVal AuftragsID As Integer, ByVal level1filter As String, ByVal level2filter As String, ByVal level3filter As String) As Boolean
        ' For each top node, prints one block per key returned by Utils.GetProductGroupColors, and
        ' then a total block for that node. level2filter is accepted but not passed on.
        Dim originaDoc As New pdfDocument("van CALVAFEN pdf layout", "SOLROLIO GmbH.")
        Dim acPage As pdfPage
        Dim FileNameFromKunde As String

        Dim rowpos As Int32
        Dim PosCounter As Int32 = 0
        Dim Groupcounter As Int32 = 0
        Dim CategoryCounter As Int32 = 0


        Try
            acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
            Dim pk(1) As DataColumn 'Declare an array of columns.
            pk(0) = AuftragsDataSet.Tables("Auftraege").Columns("AuftragsID") ' Populate the array.
            AuftragsDataSet.Tables("Auftraege").PrimaryKey = pk 'Set the primary key.

            ' Header kiírása
            CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

            rowpos = 610

            ' Positionen

            Dim PosHeaderStartPos As Int32 = 0

            For Each MainCategory As TreeNode In TotalTree.Nodes


                acPage.addText(MainCategory.Tag.ToString.Trim, 70, rowpos, pdfPage.A4Fontface.normal, 10)

                ' Keys are read from a Hashtable, so the order of the blocks is not defined and
                ' may differ from the order of the tree.
                Dim AvailableSizes As Hashtable = Utils.GetProductGroupColors(TotalTree, MainCategory.Tag.ToString)

                Dim AvailableColor As String = String.Empty

                For Each AvailableColor In AvailableSizes.Keys

                    ' Columns start at x 15 and step 20. Here the values sit 35 and 50 points
                    ' below the cursor, so that the label line at -20 stays clear.
                    PosHeaderStartPos = 15

                    acPage.addText(LangArr(446), 70, rowpos - 20, pdfPage.A4Fontface.normal, 10)
                    acPage.addText(AvailableColor.ToString.Trim, 150, rowpos - 20, pdfPage.A4Fontface.normal, 10)

                    Dim TmpDTResult As DataTable = Nothing

                    If Positions Is Nothing Then
                        ' Nothing is passed as the size range, so Utils chooses the columns; the
                        ' Tabled variant passes an explicit range instead.
                        TmpDTResult = Utils.CalculateTotalPerSizeForProductGroup(MainCategory.Tag.ToString, AvailableColor, Nothing, AuftragsDataSet, AuftragsID, level1filter, level3filter)
                    Else
                        TmpDTResult = Utils.CalculateTotalPerSizeForProductGroup(MainCategory.Tag.ToString, AvailableColor, Nothing, Positions, AuftragsID, level1filter, level3filter)
                    End If

                    For PosCounter = 0 To TmpDTResult.Columns.Count - 1

                        acPage.addParagraph(TmpDTResult.Rows(0).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 35, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                        If Convert.ToInt32(TmpDTResult.Rows(1).Item(PosCounter)) > 0 Then
                            acPage.addParagraph(TmpDTResult.Rows(1).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 50, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                        End If
                        PosHeaderStartPos += 20 '- elem
                    Next

                    ' Each key block takes 55 points. With three keys, the cursor goes 610, 555,
                    ' 500, 445 before the node total.
                    rowpos -= 55
                    Groupcounter += 1

                    ' After a break inside the key loop, only the header and node name are
                    ' repeated; the next key's label prints 20 points under 610.
                    If rowpos < 170 Then
                        acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
                        ' Header kiírása
                        CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

                        acPage.addText(MainCategory.Tag.ToString.Trim, 70, 610, pdfPage.A4Fontface.normal, 10)
                        rowpos = 610
                    End If

                Next

                'Összesen rész
                PosHeaderStartPos = 15

                Dim dtResultPerArticle As DataTable = Nothing

                If Positions Is Nothing Then
                    dtResultPerArticle = Utils.CalculateTotalPerProductGroup(MainCategory, AuftragsDataSet, AuftragsID, level1filter)
                Else
                    dtResultPerArticle = Utils.CalculateTotalPerProductGroup(MainCategory, Positions, AuftragsID, level1filter)
                End If

                ' The total label uses the -20 line, like the key labels, and its values use the
                ' -35 and -50 lines below it.
                acPage.addText(LangArr(5013), 70, rowpos - 20, pdfPage.A4Fontface.normal, 10)


                For PosCounter = 0 To dtResultPerArticle.Columns.Count - 1

                    acPage.addParagraph(dtResultPerArticle.Rows(0).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 35, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                    If Convert.ToInt32(dtResultPerArticle.Rows(1).Item(PosCounter)) > 0 Then
                        acPage.addParagraph(dtResultPerArticle.Rows(1).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 50, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                    End If
                    PosHeaderStartPos += 20 '- elem
                Next

                ' The total block takes 95 points, which leaves a gap before the next node's name.
                rowpos -= 95
                CategoryCounter += 1

                ' CategoryCounter counts the top nodes already finished, so no page is added after
                ' the last one, even when the cursor ended below 170.
                If rowpos < 170 And CategoryCounter < TotalTree.Nodes.Count Then
                    acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
                    ' Header kiírása
                    CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

                    acPage.addText(MainCategory.Tag.ToString.Trim, 70, 610, pdfPage.A4Fontface.normal, 10)
                    rowpos = 610
                End If

            Next

            For I1 = 1 To originaDoc.pdfPages.Count
                acPage = originaDoc.pdfPages.Item(I1 - 1)

                acPage.addParagraph(LangArr(438) & " " & I1 & " " & LangArr(439) & " " & originaDoc.pdfPages.Count.ToString, 0, 40, pdfPage.A4Fontface.italic, 8, pdfDocument.A4Portrait.Width, 0, enumerators.predefinedAlignment.center) 'Page 1 of 3
            Next


            Dim TmpRow As DataRow = AuftragsDataSet.Tables("Auftraege").Rows.Find(AuftragsID)
            ' The name is built the same way as in CreateTotalPDF.
            FileNameFromKunde = String.Join("_", TmpRow("KundeName1").ToString.Replace(" ", "_").Split(System.IO.Path.GetInvalidFileNameChars())) & "_" & AuftragsID.ToString & ".pdf"
            Me.GeneratedPDFFile = Me.PDFFolder & "\" & FileNameFromKunde
            originaDoc.createPDF(Me.GeneratedPDFFile)

        Catch ex As Exception
            Return False
        End Try

        Return True


    End Function

    ''' <summary>
    ''' Prints a compact grid for each top node: one row of size labels, one line per key with its
    ''' counts under those labels, and a total line. Values that are DBNull or zero are left blank
    ''' rather than causing an error.
    ''' </summary>
    Public Function CreateTotalPDFPerSizeInProductGroupTabled(ByVal TotalTree As TreeView, ByVal AuftragsDataSet As DataSet, ByVal Positions As ArrayList, ByVal AuftragsID As Integer, ByVal level1filter As String, ByVal level2filter As String, ByVal level3filter As String) As Boolean
        Dim originaDoc As New pdfDocument("van CALVAFEN pdf layout", "SOLROLIO GmbH.")
        Dim acPage As pdfPage
        Dim FileNameFromKunde As String

        Dim rowpos As Int32
        Dim PosCounter As Int32 = 0
        Dim Groupcounter As Int32 = 0
        Dim CategoryCounter As Int32 = 0


        Try
            acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
            Dim pk(1) As DataColumn 'Declare an array of columns.
            pk(0) = AuftragsDataSet.Tables("Auftraege").Columns("AuftragsID") ' Populate the array.
            AuftragsDataSet.Tables("Auftraege").PrimaryKey = pk 'Set the primary key.

            ' Header kiírása
            CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

            rowpos = 610

            ' Positionen

            Dim PosHeaderStartPos As Int32 = 0

            For Each MainCategory As TreeNode In TotalTree.Nodes


                acPage.addText(MainCategory.Tag.ToString.Trim, 70, rowpos, pdfPage.A4Fontface.normal, 10)
                ' This label shares the -20 line with the size labels, which start at x 100 to its
                ' right.
                acPage.addText(LangArr(446), 70, rowpos - 20, pdfPage.A4Fontface.normal, 8)

                'Az adott termékcsoportban elérhető méretek megállapítása
                Dim TmpSizeRangeAL As New ArrayList
                ' The range is fetched once per node and then passed to every key lookup. That
                ' keeps the count tables and the label row keyed to the same sizes.
                If Positions Is Nothing Then
                    TmpSizeRangeAL = Utils.GetProductGroupSizeRange(MainCategory, AuftragsDataSet, AuftragsID, level1filter)
                Else
                    TmpSizeRangeAL = Utils.GetProductGroupSizeRange(MainCategory, Positions, AuftragsID, level1filter)
                End If

                PosHeaderStartPos = 100
                For I = 0 To TmpSizeRangeAL.Count - 1
                    acPage.addParagraph(TmpSizeRangeAL.Item(I).ToString, PosHeaderStartPos, rowpos - 20, pdfPage.A4Fontface.normal, 8, 70, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                    PosHeaderStartPos += 15
                Next

                'Szinek feltöltése a táblázatban az összesítöhöz
                Dim AvailableSizes As Hashtable = Utils.GetProductGroupColors(TotalTree, MainCategory.Tag.ToString)

                Dim AvailableColor As String = String.Empty

                For Each AvailableColor In AvailableSizes.Keys

                    PosHeaderStartPos = 100

                    ' Key rows are drawn at cursor-35, so with the cursor at 610 the first key
                    ' line is at 575 and each later one is 20 points lower.
                    acPage.addText(AvailableColor.ToString.Trim, 70, rowpos - 35, pdfPage.A4Fontface.normal, 8)

                    Dim TmpDTResult As DataTable = Nothing

                    If Positions Is Nothing Then
                        TmpDTResult = Utils.CalculateTotalPerSizeForProductGroup(MainCategory.Tag.ToString, AvailableColor, TmpSizeRangeAL, AuftragsDataSet, AuftragsID, level1filter, level3filter)
                    Else
                        TmpDTResult = Utils.CalculateTotalPerSizeForProductGroup(MainCategory.Tag.ToString, AvailableColor, TmpSizeRangeAL, Positions, AuftragsID, level1filter, level3filter)
                    End If

                    For PosCounter = 0 To TmpDTResult.Columns.Count - 1
                        ' DBNull is checked first, so missing cells are skipped instead of
                        ' throwing. The x position still advances, which keeps later columns under
                        ' their labels.
                        If TmpDTResult.Rows(1).Item(PosCounter) Is System.DBNull.Value = False Then
                            If Convert.ToInt32(TmpDTResult.Rows(1).Item(PosCounter)) > 0 Then
                                acPage.addParagraph(TmpDTResult.Rows(1).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 35, pdfPage.A4Fontface.normal, 8, 60, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                            End If
                        End If
                        PosHeaderStartPos += 15
                    Next

                    ' One line per key. From 610, the 23rd key drops the cursor to 150 and opens a
                    ' new page; that page repeats the node name but not the size label row.
                    rowpos -= 20
                    Groupcounter += 1

                    If rowpos < 170 Then
                        acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
                        ' Header kiírása
                        CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

                        acPage.addText(MainCategory.Tag.ToString.Trim, 70, 610, pdfPage.A4Fontface.normal, 10)
                        rowpos = 610
                    End If

                Next

                'Összesen rész
                PosHeaderStartPos = 100

                Dim dtResultPerArticle As DataTable = Nothing

                If Positions Is Nothing Then
                    dtResultPerArticle = Utils.CalculateTotalPerProductGroup(MainCategory, AuftragsDataSet, AuftragsID, level1filter)
                Else
                    dtResultPerArticle = Utils.CalculateTotalPerProductGroup(MainCategory, Positions, AuftragsID, level1filter)
                End If

                ' The total line sits directly under the last key line, at the same -35 offset
                ' that the key rows use.
                acPage.addText(LangArr(5013), 70, rowpos - 35, pdfPage.A4Fontface.normal, 8)


                For PosCounter = 0 To dtResultPerArticle.Columns.Count - 1

                    ' Only row 1 of the total table is printed. Its columns line up with the size
                    ' labels only when Utils returns them in the same order as TmpSizeRangeAL.
                    If dtResultPerArticle.Rows(1).Item(PosCounter) Is System.DBNull.Value = False Then
                        If Convert.ToInt32(dtResultPerArticle.Rows(1).Item(PosCounter)) > 0 Then
                            acPage.addParagraph(dtResultPerArticle.Rows(1).Item(PosCounter).ToString, PosHeaderStartPos, rowpos - 35, pdfPage.A4Fontface.normal, 8, 60, 0, enumerators.predefinedAlignment.right, enumerators.predefinedColor.gray)
                        End If
                    End If
                    PosHeaderStartPos += 15
                Next

                ' Sixty points take the cursor past the total line and leave a gap before the next
                ' node's name and label row.
                rowpos -= 60
                CategoryCounter += 1

                ' As in the per-size variant, no page is added after the last top node.
                If rowpos < 170 And CategoryCounter < TotalTree.Nodes.Count Then
                    acPage = originaDoc.addPage(pdfDocument.A4LandScape.Width, pdfDocument.A4LandScape.Height)
                    ' Header kiírása
                    CreateTotalHeader(AuftragsID, acPage, AuftragsDataSet)

                    acPage.addText(MainCategory.Tag.ToString.Trim, 70, 610, pdfPage.A4Fontface.normal, 10)
                    rowpos = 610
                End If

            Next

            For I1 = 1 To originaDoc.pdfPages.Count
                acPage = originaDoc.pdfPages.Item(I1 - 1)

                acPage.addParagraph(LangArr(438) & " " & I1 & " " & LangArr(439) & " " & originaDoc.pdfPages.Count.ToString, 0, 40, pdfPage.A4Fontface.italic, 8, pdfDocument.A4Portrait.Width, 0, enumerators.predefinedAlignment.center) 'Page 1 of 3
            Next



            Dim TmpRow As DataRow = AuftragsDataSet.Tables("Auftraege").Rows.Find(AuftragsID)
            ' The name is built the same way as in CreateTotalPDF.
            FileNameFromKunde = String.Join("_", TmpRow("KundeName1").ToString.Replace(" ", "_").Split(System.IO.Path.GetInvalidFileNameChars())) & "_" & AuftragsID.ToString & ".pdf"
            Me.GeneratedPDFFile = Me.PDFFolder & "\" & FileNameFromKunde
            originaDoc.createPDF(Me.GeneratedPDFFile)

        Catch ex As Exception
            Return False
        End Try

        Return True


    End Function


    ''' <summary>
    ''' Writes the fixed title and one customer line at the top of the given page. It throws if the
    ''' order row is missing or KundenID is not numeric; since every caller runs it inside its Try,
    ''' that failure becomes a False result.
    ''' </summary>
    Public Sub CreateTotalHeader(ByVal AuftragsID As Integer, ByVal uniRepDOCPage As pdfPage, ByVal AuftragsDataSet As DataSet)
        Dim KundenID As Integer
        ' The title is a literal and is not taken from LangArr. It and the customer line at 638
        ' sit above the body start of 610.
        uniRepDOCPage.addText("Order details", 70, 668, pdfPage.A4Fontface.italic, 12)

        ' This relies on the primary key that the calling method set on Auftraege.
        Dim TmpRow As DataRow = AuftragsDataSet.Tables("Auftraege").Rows.Find(AuftragsID)
        KundenID = CInt(TmpRow("KundenID"))

        ' ügyfél adatok
        Dim CustID As String = String.Empty

        ' -1 shows the text at LangArr(444) in place of a number. Values below -1 are printed
        ' negated, so -57 becomes "57"; zero and positive IDs are printed as they are.
        If KundenID = -1 Then
            CustID = LangArr(444)
        ElseIf KundenID < -1 Then
            Dim tmpCustID As Integer
            tmpCustID = KundenID * -1
            CustID = tmpCustID.ToString
        Else
            CustID = CStr(KundenID)
        End If


        ' With KundenID -57 and KundeName1 "Van Dam", the line reads "57 Van Dam".
        CustID &= " " & TmpRow("KundeName1").ToString

        uniRepDOCPage.addText(CustID, 70, 638, pdfPage.A4Fontface.italic, 10)

    End Sub


End Class
