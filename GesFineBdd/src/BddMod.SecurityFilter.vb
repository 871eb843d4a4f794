' Security filters shared by the security reports (021, 023, 024, 025, 038): the ids ticked in a security list of
' the watch-list tree, the narrowing by the classification tree, the securities held in a portfolio and the
' sub-classification label of a security. The table that links a security to its sub-classifications is not
' visible in the schema (its name is hidden in the parts), so the classification side holds only what can be known.
Partial Public Module BddMod

    ''' <summary>Set when the securities' data changed, so that the live list (023) rebuilds its rows at its next display.</summary>
    Public bNeedUpdateDataSecurityOfLive As Boolean = False

    ''' <summary>
    ''' The ids (comma list) of the securities (nodes whose Tag is a SecurityStock) of the list iIdList (the level-0
    ''' node keyed iIdList) of oTreeView; with bOnlyChecked only the ticked ones. String.Empty when there is none.
    ''' </summary>
    Public Function Get_SecurityListIdCheckedFromIdList(ByVal oTreeView As TreeView, ByVal iIdList As Integer, ByVal bOnlyChecked As Boolean) As String
        Dim oList As New List(Of String)
        If oTreeView IsNot Nothing AndAlso oTreeView.Nodes(iIdList.ToString) IsNot Nothing Then
            For Each oNode As TreeNode In oTreeView.Nodes(iIdList.ToString).Nodes
                If TypeOf oNode.Tag Is SecurityStock AndAlso (oNode.Checked OrElse Not bOnlyChecked) Then
                    Dim stId As String = CStr(CType(oNode.Tag, SecurityStock).iIdSecurity)
                    If Not oList.Contains(stId) Then oList.Add(stId)
                End If
            Next
        End If
        Return String.Join(C_Comma, oList)
    End Function

    ''' <summary>
    ''' The ids of stIdSecurity that the classification tree keeps, or String.Empty when it does not narrow them
    ''' (no tree, or every classification ticked). The link of a security to its sub-classifications is not
    ''' visible, so a partly ticked tree cannot narrow the list either: String.Empty (the callers then keep their ids).
    ''' </summary>
    Public Function Get_ClassificationListIdSecurity(ByVal oTreeView As TreeView, ByVal stIdSecurity As String) As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' The ids (Integer) of the securities held in a portfolio. The security transactions' table is hidden in
    ''' 026_MainSecurityTS, so the list is empty until that part provides it.
    ''' </summary>
    Public Function Get_SecurityIdInPortFolio() As ArrayList
        Return New ArrayList
    End Function

    ''' <summary>
    ''' Makes the table stTable of oDataSetMain (columns SECU_ID, SUBCLASS_ID) for the securities stIdSecurity,
    ''' emptied. The link table of a security to its sub-classifications is not visible, so no row is read.
    ''' </summary>
    Public Sub Load_SecurityClassSubClass(ByVal stTable As String, ByVal stIdSecurity As String)
        If String.IsNullOrEmpty(stTable) Then Return
        If oDataSetMain.Tables(stTable) Is Nothing Then
            Dim oTable As New DataTable(stTable)
            oTable.Columns.Add("SECU_ID", GetType(Integer))
            oTable.Columns.Add("SUBCLASS_ID", GetType(Integer))
            oDataSetMain.Tables.Add(oTable)
        Else
            oDataSetMain.Tables(stTable).Clear()
        End If
    End Sub

    ''' <summary>
    ''' The names (in the classification tree) of the sub-classifications of the security iIdSecurity that belong
    ''' to the classification iIndex (its sub-classification ids in stColumnSub(iIndex)), read from the table
    ''' stTable that Load_SecurityClassSubClass made; String.Empty when there is none.
    ''' </summary>
    Public Function Get_ClassificationListSubClassLabel(ByVal oTreeView As TreeView, ByVal stTable As String, ByVal stColumnSub As String(), ByVal iIdSecurity As Integer, ByVal iIndex As Integer) As String
        If oTreeView Is Nothing OrElse stColumnSub Is Nothing OrElse iIndex < 0 OrElse iIndex >= stColumnSub.Length OrElse String.IsNullOrEmpty(stColumnSub(iIndex)) Then Return String.Empty
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        If oTable Is Nothing OrElse Not oTable.Columns.Contains("SECU_ID") OrElse Not oTable.Columns.Contains("SUBCLASS_ID") Then Return String.Empty
        Dim oSubClass As New List(Of String)(stColumnSub(iIndex).Split(","c))
        Dim oNames As New List(Of String)
        For Each oRow As DataRow In oTable.Select("SECU_ID = " & iIdSecurity.ToString(Globalization.CultureInfo.InvariantCulture))
            If oRow("SUBCLASS_ID") Is DBNull.Value OrElse Not oSubClass.Contains(CStr(oRow("SUBCLASS_ID"))) Then Continue For
            Dim oNode As TreeNode = Find_SubClassificationNode(oTreeView.Nodes, CInt(oRow("SUBCLASS_ID")))
            If oNode IsNot Nothing AndAlso Not oNames.Contains(oNode.Text) Then oNames.Add(oNode.Text)
        Next
        Return String.Join(", ", oNames)
    End Function

    Private Function Find_SubClassificationNode(ByVal oNodes As TreeNodeCollection, ByVal iSubClassification As Integer) As TreeNode
        For Each oNode As TreeNode In oNodes
            If TypeOf oNode.Tag Is Classification AndAlso CType(oNode.Tag, Classification).iSubClassification = iSubClassification Then Return oNode
            Dim oFound As TreeNode = Find_SubClassificationNode(oNode.Nodes, iSubClassification)
            If oFound IsNot Nothing Then Return oFound
        Next
        Return Nothing
    End Function

End Module
