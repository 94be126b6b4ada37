''' <summary>
''' Totals of an order's positions for the totals reports (reached as OrderLibrary.Utils). The
''' filter names are position columns (or item properties), level 1 to 3 of the totals tree; the
''' positions come from the Auftragspositionen table of a DataSet or, already of one order, from an
''' ArrayList of rows or items.
''' </summary>
Public Class Utils

    ''' <summary>
    ''' One row per level-1 value, followed by its level-2 values and each of those by its level-3
    ''' values (LevelID 1, 2, 3), in the order they first appear, with pieces (TotalCount) and value
    ''' (TotalEKWert); pieces and value return the order's totals.
    ''' </summary>
    Public Shared Function CalculateOrderTotals(ByVal ds As DataSet, ByVal orderId As String, ByVal filter1 As String, ByVal filter2 As String, ByVal filter3 As String, ByRef pieces As Integer, ByRef value As Double) As DataTable
        Dim result As New DataTable
        result.Columns.Add("NodeText", GetType(String))
        result.Columns.Add("TotalPieces", GetType(Integer))
        result.Columns.Add("TotalValue", GetType(Double))
        result.Columns.Add("LevelID", GetType(Integer))
        result.Columns.Add("NodeKey", GetType(String))
        pieces = 0
        value = 0
        Dim filters() As String = {filter1, filter2, filter3}
        For Each pos As DataRow In ds.Tables("Auftragspositionen").Select("AuftragsID = '" & orderId & "'")
            Dim posPieces As Integer = CInt(Number(pos("TotalCount")))
            Dim posValue As Double = Number(pos("TotalEKWert"))
            pieces += posPieces
            value += posValue
            Dim key As String = ""
            For level As Integer = 1 To 3
                Dim parentKey As String = key
                key &= vbTab & pos(filters(level - 1)).ToString
                Dim found() As DataRow = result.Select("NodeKey = '" & key.Replace("'", "''") & "'")
                Dim node As DataRow
                If found.Length > 0 Then
                    node = found(0)
                Else
                    ' A new node goes after the last row of its parent's branch.
                    node = result.NewRow()
                    node.ItemArray = New Object() {pos(filters(level - 1)).ToString, 0, 0.0, level, key}
                    Dim at As Integer = result.Rows.Count
                    If level > 1 Then
                        Do While at > 0 AndAlso Not (result.Rows(at - 1)("NodeKey").ToString & vbTab).StartsWith(parentKey & vbTab)
                            at -= 1
                        Loop
                    End If
                    result.Rows.InsertAt(node, at)
                End If
                node("TotalPieces") = CInt(node("TotalPieces")) + posPieces
                node("TotalValue") = CDbl(node("TotalValue")) + posValue
            Next
        Next
        result.Columns.Remove("NodeKey")
        Return result
    End Function

    Private Shared Function Number(ByVal v As Object) As Double
        If v Is Nothing OrElse IsDBNull(v) OrElse v.ToString.Trim.Length = 0 Then Return 0
        Return Convert.ToDouble(v)
    End Function

    ''' <summary>Sizes and quantities of the positions under a level-3 node.</summary>
    Public Shared Function CalculateTotalPerSize(ByVal node As System.Windows.Forms.TreeNode, ByVal positions As Object, ByVal orderId As Integer, ByVal filter1 As String, ByVal filter2 As String, ByVal filter3 As String) As DataTable
        Return SizeTable(Lines(positions, orderId, {filter1, filter2, filter3}, {node.Parent.Parent.Tag, node.Parent.Tag, node.Tag}), Nothing)
    End Function

    ''' <summary>Sizes and quantities of the positions under a level-2 node.</summary>
    Public Shared Function CalculateTotalPerArticleGroup(ByVal node As System.Windows.Forms.TreeNode, ByVal positions As Object, ByVal orderId As Integer, ByVal filter1 As String, ByVal filter2 As String) As DataTable
        Return SizeTable(Lines(positions, orderId, {filter1, filter2}, {node.Parent.Tag, node.Tag}), Nothing)
    End Function

    ''' <summary>Sizes and quantities of the positions under a level-1 node, in the columns of GetProductGroupSizeRange.</summary>
    Public Shared Function CalculateTotalPerProductGroup(ByVal node As System.Windows.Forms.TreeNode, ByVal positions As Object, ByVal orderId As Integer, ByVal filter1 As String) As DataTable
        Return SizeTable(Lines(positions, orderId, {filter1}, {node.Tag}), Nothing)
    End Function

    ''' <summary>
    ''' Quantities per size of one colour (level 3) in one product group (level 1); the columns are
    ''' the given sizes, or when Nothing, the sizes the positions have.
    ''' </summary>
    Public Shared Function CalculateTotalPerSizeForProductGroup(ByVal group As String, ByVal color As String, ByVal sizes As ArrayList, ByVal positions As Object, ByVal orderId As Integer, ByVal filter1 As String, ByVal filter3 As String) As DataTable
        Return SizeTable(Lines(positions, orderId, {filter1, filter3}, {group, color}), sizes)
    End Function

    ''' <summary>The colours (level-3 tags) under the level-1 node of the group, as keys.</summary>
    Public Shared Function GetProductGroupColors(ByVal tree As System.Windows.Forms.TreeView, ByVal group As String) As Hashtable
        Dim colors As New Hashtable
        For Each top As System.Windows.Forms.TreeNode In tree.Nodes
            If top.Tag.ToString = group Then
                For Each child As System.Windows.Forms.TreeNode In top.Nodes
                    For Each grandChild As System.Windows.Forms.TreeNode In child.Nodes
                        colors(grandChild.Tag.ToString) = grandChild.Tag.ToString
                    Next
                Next
            End If
        Next
        Return colors
    End Function

    ''' <summary>The sizes of the positions under a level-1 node, in the order they first appear.</summary>
    Public Shared Function GetProductGroupSizeRange(ByVal node As System.Windows.Forms.TreeNode, ByVal positions As Object, ByVal orderId As Integer, ByVal filter1 As String) As ArrayList
        Return Sizes(Lines(positions, orderId, {filter1}, {node.Tag}))
    End Function

    ''' <summary>The positions of the order whose filter columns hold the given values.</summary>
    Private Shared Function Lines(ByVal positions As Object, ByVal orderId As Integer, ByVal filters() As String, ByVal values() As Object) As ArrayList
        Dim all As IEnumerable
        If TypeOf positions Is DataSet Then all = CType(positions, DataSet).Tables("Auftragspositionen").Select("AuftragsID = '" & orderId & "'") Else all = positions
        Dim result As New ArrayList
        For Each pos As Object In all
            Dim match As Boolean = True
            For i As Integer = 0 To filters.Length - 1
                If Field(pos, filters(i)).ToString <> values(i).ToString Then match = False
            Next
            If match Then result.Add(pos)
        Next
        Return result
    End Function

    Private Shared Function Field(ByVal pos As Object, ByVal name As String) As Object
        If TypeOf pos Is DataRow OrElse TypeOf pos Is DataRowView Then Return pos(name)
        Return CallByName(pos, name, CallType.Get)
    End Function

    Private Shared Function Sizes(ByVal lines As ArrayList) As ArrayList
        Dim result As New ArrayList
        For Each pos As Object In lines
            For i As Integer = 1 To 19
                Dim size As String = Field(pos, "GR" & i.ToString("00")).ToString.Trim
                If size.Length > 0 AndAlso Not result.Contains(size) Then result.Add(size)
            Next
        Next
        Return result
    End Function

    ''' <summary>Row 0 holds the sizes, row 1 the summed quantities (MEnn) of each size.</summary>
    Private Shared Function SizeTable(ByVal lines As ArrayList, ByVal sizeRange As ArrayList) As DataTable
        If sizeRange Is Nothing Then sizeRange = Sizes(lines)
        Dim result As New DataTable
        For i As Integer = 0 To sizeRange.Count - 1
            result.Columns.Add("GR" & (i + 1).ToString("00"), GetType(String))
        Next
        Dim labels As DataRow = result.NewRow()
        Dim totals As DataRow = result.NewRow()
        For i As Integer = 0 To sizeRange.Count - 1
            labels(i) = sizeRange(i).ToString
            totals(i) = 0
        Next
        For Each pos As Object In lines
            For n As Integer = 1 To 19
                Dim col As Integer = sizeRange.IndexOf(Field(pos, "GR" & n.ToString("00")).ToString.Trim)
                If col >= 0 Then totals(col) = CInt(totals(col)) + CInt(Number(Field(pos, "ME" & n.ToString("00"))))
            Next
        Next
        result.Rows.Add(labels)
        result.Rows.Add(totals)
        Return result
    End Function

End Class
