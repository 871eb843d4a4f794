' The category trees of the transaction dialogs (012 F_TC/F_TCT/F_TCV, 015): the categories of one kind (credit or
' debit; tables Category and SubCategory of 033) as in the category panel's tree: under a root node keyed by the kind
' ("True" income, "False" expense; Tag a Category of level 0), the categories keyed by their id (level 1) and under
' them their sub-categories (level 2), each Tag a Category. The category dialog of the category plug-in (033) adds them; the
' order (iOrder) is kept with Set_Sort*.
Partial Public Module BddMod

    ''' <summary>Fills oTreeView with the categories of the kind bKind (True: credit) and their sub-categories.</summary>
    Public Sub TVCategoryLoad(ByVal oTreeView As TreeView, ByVal bKind As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@kind", If(bKind, 1, 0), DbType.Int32)
        LoadTableBddInTableDts("CategoryTree_Category", "SELECT * FROM Category WHERE Type_Credit_Debit = @kind ORDER BY iOrder, iCategory", oConnection, oDataSetMain, oParameters)
        LoadTableBddInTableDts("CategoryTree_SubCategory", "SELECT * FROM SubCategory WHERE Type_Credit_Debit = @kind ORDER BY iOrder, iSubCategory", oConnection, oDataSetMain, oParameters)
        oTreeView.BeginUpdate()
        Try
            oTreeView.Nodes.Clear()
            Dim oRoot As TreeNode = oTreeView.Nodes.Add(bKind.ToString, oRM.GetString(If(bKind, "Txt_Income", "Txt_Expense")), "TreeNode_Error.png")
            oRoot.Tag = New Category With {.iLevel = 0, .Kind = bKind, .stNameCrypted = bKind.ToString}
            For Each oRow As DataRow In oDataSetMain.Tables("CategoryTree_Category").Rows
                Dim oCategory As New Category With {.iLevel = 1, .Kind = bKind, .iCategory = CInt(oRow("iCategory")), .iGesFine = CInt(oRow("iGesFine")), .stNameCrypted = oRow("Category").ToString}
                Dim oNode As TreeNode = oRoot.Nodes.Add(oCategory.iCategory.ToString, Get_CategoryName(oRow), Category_insert_Treenode_Main)
                oNode.Tag = oCategory
                oNode.ForeColor = If(bKind, GesFineColor.ColorTextCredit, GesFineColor.ColorTextDebit)
            Next
            For Each oRow As DataRow In oDataSetMain.Tables("CategoryTree_SubCategory").Rows
                Dim oParent As TreeNode = oRoot.Nodes(oRow("iCategory").ToString)
                If oParent Is Nothing Then Continue For
                Dim oCategory As New Category With {.iLevel = 2, .Kind = bKind, .iCategory = CInt(oRow("iCategory")), .iSubCategory = CInt(oRow("iSubCategory")), .iGesFine = CInt(oRow("iGesFine2")), .stNameCrypted = oRow("SubCategory").ToString}
                Dim oNode As TreeNode = oParent.Nodes.Add(oCategory.iSubCategory.ToString, Get_CategoryName(oRow), Category_insert_Treenode)
                oNode.Tag = oCategory
                oNode.ForeColor = oParent.ForeColor
            Next
        Finally
            oTreeView.EndUpdate()
            oDataSetMain.Tables.Remove("CategoryTree_Category")
            oDataSetMain.Tables.Remove("CategoryTree_SubCategory")
        End Try
        oTreeView.Nodes(0).Expand()
    End Sub

    ''' <summary>The kind of the categories the tree shows (its root's key).</summary>
    Private Function Get_TVCategoryKind(ByVal oTreeView As TreeView) As Boolean
        Return oTreeView.Nodes.Count > 0 AndAlso oTreeView.Nodes(0).Name = Boolean.TrueString
    End Function

    ''' <summary>The categories of the tree (the nodes under its root).</summary>
    Private Function Get_TVCategoryNodes(ByVal oTreeView As TreeView) As TreeNodeCollection
        If oTreeView.Nodes.Count > 0 AndAlso TypeOf oTreeView.Nodes(0).Tag Is Category AndAlso CType(oTreeView.Nodes(0).Tag, Category).iLevel = 0 Then Return oTreeView.Nodes(0).Nodes
        Return oTreeView.Nodes
    End Function

    ''' <summary>The Category of the selected node (an empty one when none is selected).</summary>
    Private Function Get_TVCategorySelected(ByVal oTreeView As TreeView) As Category
        If oTreeView.SelectedNode IsNot Nothing AndAlso TypeOf oTreeView.SelectedNode.Tag Is Category Then Return CType(oTreeView.SelectedNode.Tag, Category)
        Return New Category With {.Kind = Get_TVCategoryKind(oTreeView)}
    End Function

    ''' <summary>Opens the category dialog of the category plug-in (add or rename) on oCategory, then loads the tree again.</summary>
    Private Sub TVCategoryDialog(ByVal oTreeView As TreeView, ByVal eType As CategoryType, ByVal oCategory As Category)
        Dim oPlugin As PluginUIInterface.IPlugin = CType(Get_Plugin("SelectCategory", True), PluginUIInterface.IPlugin)
        If oPlugin Is Nothing Then Return
        oPlugin.OpenForm1(eType, IntPtr.Zero, New Object() {oCategory})
        Dim stKey As String = If(oTreeView.SelectedNode Is Nothing, String.Empty, oTreeView.SelectedNode.Name)
        TVCategoryLoad(oTreeView, oCategory.Kind)
        Dim aoNodes As TreeNode() = oTreeView.Nodes.Find(stKey, True)
        If aoNodes.Length > 0 Then oTreeView.SelectedNode = aoNodes(0)
    End Sub

    Public Sub TVCategoryAdd(ByVal oTreeView As TreeView)
        TVCategoryDialog(oTreeView, CategoryType.cPlanCategory, New Category With {.Kind = Get_TVCategoryKind(oTreeView)})
    End Sub

    Public Sub TVCategorySubAdd(ByVal oTreeView As TreeView)
        Dim oCategory As Category = Get_TVCategorySelected(oTreeView)
        If oCategory.iCategory = 0 Then Return
        TVCategoryDialog(oTreeView, CategoryType.cSubCategoryRawMaterial, New Category With {.Kind = oCategory.Kind, .iCategory = oCategory.iCategory, .iLevel = 1})
    End Sub

    Public Sub TVCategoryModify(ByVal oTreeView As TreeView)
        Dim oCategory As Category = Get_TVCategorySelected(oTreeView)
        If oCategory.iCategory = 0 Then Return
        TVCategoryDialog(oTreeView, If(oCategory.iSubCategory = 0, CategoryType.cSubCategory, CategoryType.cProjectSubCategory), oCategory)
    End Sub

    ''' <summary>Renames the selected category, then shows its full name ("category - sub-category") in oTextBox and its id in iIdCategory.</summary>
    Public Sub TVCategoryModifyEnter(ByVal oTreeView As TreeView, ByVal oTextBox As Control, ByRef iIdCategory As Integer)
        TVCategoryModify(oTreeView)
        Dim oNode As TreeNode = oTreeView.SelectedNode
        If oNode Is Nothing OrElse oNode.Parent Is Nothing Then Return
        iIdCategory = CType(oNode.Tag, Category).iSubCategory
        If oTextBox IsNot Nothing Then oTextBox.Text = oNode.Parent.Text & SpaceEx(1) & "-" & SpaceEx(1) & oNode.Text
    End Sub

    ''' <summary>Moves the selected category (among those of its kind) or sub-category (among those of its category).</summary>
    Private Sub TVCategoryMove(ByVal oTreeView As TreeView, ByVal iWay As Integer)
        Dim oCategory As Category = Get_TVCategorySelected(oTreeView)
        If oCategory.iCategory = 0 Then Return
        If oCategory.iSubCategory = 0 Then
            Dim iKind As Integer = If(oCategory.Kind, 1, 0)
            Select Case iWay
                Case -2 : Set_SortFirst(oCategory.iCategory, "iCategory", iKind, "Type_Credit_Debit", "iOrder", "Category", String.Empty, True, True)
                Case -1 : Set_SortUp(oCategory.iCategory, "iCategory", iKind, "Type_Credit_Debit", "iOrder", "Category", String.Empty, True, True)
                Case 1 : Set_SortDown(oCategory.iCategory, "iCategory", iKind, "Type_Credit_Debit", "iOrder", "Category", String.Empty, True, True)
                Case 2 : Set_SortLast(oCategory.iCategory, "iCategory", iKind, "Type_Credit_Debit", "iOrder", "Category", String.Empty, True, True)
            End Select
        Else
            Select Case iWay
                Case -2 : Set_SortFirst(oCategory.iSubCategory, "iSubCategory", oCategory.iCategory, "iCategory", "iOrder", "SubCategory", String.Empty, True, True)
                Case -1 : Set_SortUp(oCategory.iSubCategory, "iSubCategory", oCategory.iCategory, "iCategory", "iOrder", "SubCategory", String.Empty, True, True)
                Case 1 : Set_SortDown(oCategory.iSubCategory, "iSubCategory", oCategory.iCategory, "iCategory", "iOrder", "SubCategory", String.Empty, True, True)
                Case 2 : Set_SortLast(oCategory.iSubCategory, "iSubCategory", oCategory.iCategory, "iCategory", "iOrder", "SubCategory", String.Empty, True, True)
            End Select
        End If
        TVCategoryLoad(oTreeView, oCategory.Kind)
        oTreeView.SelectedNode = If(oCategory.iSubCategory = 0, Get_CatNodeFromID(oTreeView, False, oCategory.iCategory, 0), Get_CatNodeFromID(oTreeView, True, oCategory.iCategory, oCategory.iSubCategory))
    End Sub

    Public Sub TVCategoryUp(ByVal oTreeView As TreeView)
        TVCategoryMove(oTreeView, -1)
    End Sub

    Public Sub TVCategoryDown(ByVal oTreeView As TreeView)
        TVCategoryMove(oTreeView, 1)
    End Sub

    Public Sub TVCategoryFirst(ByVal oTreeView As TreeView)
        TVCategoryMove(oTreeView, -2)
    End Sub

    Public Sub TVCategoryLast(ByVal oTreeView As TreeView)
        TVCategoryMove(oTreeView, 2)
    End Sub

    ''' <summary>
    ''' Deletes the selected sub-category (or category with its sub-categories) after a question; one that a
    ''' transaction uses is kept (the user is told).
    ''' </summary>
    Public Sub TVCategoryDelete(ByVal oTreeView As TreeView, ByRef bGlobalInProgress As Boolean)
        Dim oCategory As Category = Get_TVCategorySelected(oTreeView)
        If oCategory.iCategory = 0 Then Return
        Dim oParameters As New ParametersSQL
        oParameters.Add("@cat", oCategory.iCategory, DbType.Int32)
        oParameters.Add("@sub", oCategory.iSubCategory, DbType.Int32)
        Dim stUsed As String = If(oCategory.iSubCategory = 0, "SELECT COUNT(*) FROM [transaction] WHERE iIdCategory IN (SELECT iSubCategory FROM SubCategory WHERE iCategory = @cat)", "SELECT COUNT(*) FROM [transaction] WHERE iIdCategory = @sub")
        If CInt(If(Get_Scalar(stUsed, oParameters), 0)) > 0 Then
            oMsg.ShowDialog(oRM.GetString("CategoryTree_DeleteUsed"), oRM.GetString("CategoryTree_Title"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If oMsg.ShowDialog(String.Format(oRM.GetString("CategoryTree_DeleteQuestion"), oTreeView.SelectedNode.Text), oRM.GetString("CategoryTree_Title"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return
        Dim stSQL As String = If(oCategory.iSubCategory = 0, "DELETE FROM SubCategory WHERE iCategory = @cat; DELETE FROM Category WHERE iCategory = @cat;", "DELETE FROM SubCategory WHERE iSubCategory = @sub;")
        If ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, oParameters) Then
            bGlobalInProgress = True
            oTreeView.SelectedNode.Remove()
            bGlobalInProgress = False
        End If
    End Sub

    ''' <summary>
    ''' Merges the selected sub-category into another (picked in the category plug-in's picker): its transactions
    ''' take the other one, and it is deleted.
    ''' </summary>
    Public Sub TVCategoryMerge(ByVal oTreeView As TreeView, ByRef bGlobalInProgress As Boolean)
        Dim oCategory As Category = Get_TVCategorySelected(oTreeView)
        If oCategory.iSubCategory = 0 Then Return
        Dim oPlugin As PluginUIInterface.IPlugin = CType(Get_Plugin("SelectCategory", True), PluginUIInterface.IPlugin)
        If oPlugin Is Nothing Then Return
        Dim iTarget As Integer = CInt(If(oPlugin.OpenForm2(Nothing, IntPtr.Zero, New Object() {oCategory}), 0))
        If iTarget <= 0 OrElse iTarget = oCategory.iSubCategory Then Return
        Dim oParameters As New ParametersSQL
        oParameters.Add("@sub", oCategory.iSubCategory, DbType.Int32)
        oParameters.Add("@target", iTarget, DbType.Int32)
        If ExecuteSQLNonQuery("UPDATE [transaction] SET iIdCategory = @target WHERE iIdCategory = @sub; UPDATE TransactionPeriodic SET iIdCategory = @target WHERE iIdCategory = @sub; DELETE FROM SubCategory WHERE iSubCategory = @sub;", oConnection, True, True, True, oParameters) Then
            bGlobalInProgress = True
            TVCategoryLoad(oTreeView, oCategory.Kind)
            bGlobalInProgress = False
        End If
    End Sub

    ''' <summary>A click on a category node opens it (its sub-categories are the ones chosen).</summary>
    Public Sub TVCategoryAfterSelect(ByVal e As TreeViewEventArgs)
        If e.Node IsNot Nothing AndAlso e.Node.Level <= 1 AndAlso e.Action <> TreeViewAction.Unknown Then e.Node.Expand()
    End Sub

    ''' <summary>The node of the category iIdCategory (bSubCategory False), or of its sub-category iIdSubCategory; an empty node when it is not in the tree.</summary>
    Public Function Get_CatNodeFromID(ByVal oTreeView As TreeView, ByVal bSubCategory As Boolean, ByVal iIdCategory As Object, ByVal iIdSubCategory As Object) As TreeNode
        If oTreeView IsNot Nothing Then
            Dim oCategories As TreeNodeCollection = Get_TVCategoryNodes(oTreeView)
            Dim stCategory As String = CInt(If(iIdCategory, 0)).ToString
            If Not bSubCategory Then
                If oCategories.ContainsKey(stCategory) Then Return oCategories(stCategory)
            Else
                Dim stSub As String = CInt(If(iIdSubCategory, 0)).ToString
                Dim aoNodes As TreeNode() = If(oCategories.ContainsKey(stCategory), oCategories(stCategory).Nodes.Find(stSub, False), oTreeView.Nodes.Find(stSub, True))
                For Each oNode As TreeNode In aoNodes
                    If TypeOf oNode.Tag Is Category AndAlso CType(oNode.Tag, Category).iLevel = 2 Then Return oNode
                Next
            End If
        End If
        Return New TreeNode(String.Empty)
    End Function

    ''' <summary>The sub-category iIdSubCategory of the tree (its Category: iCategory its category); an empty one when it is not a sub-category of the tree.</summary>
    Public Function Get_SubCategoryData(ByVal oTreeView As TreeView, ByVal iIdSubCategory As Integer) As Category
        If oTreeView IsNot Nothing AndAlso iIdSubCategory > 0 Then
            For Each oNode As TreeNode In oTreeView.Nodes.Find(iIdSubCategory.ToString, True)
                If TypeOf oNode.Tag Is Category AndAlso CType(oNode.Tag, Category).iLevel = 2 Then Return CType(oNode.Tag, Category)
            Next
        End If
        Return New Category
    End Function

    ''' <summary>
    ''' The ids of the ticked sub-categories of the tree as a list for SQL "IN (...)" (those of oNode only when it is
    ''' given); String.Empty when none is ticked. What bAll changes is not known.
    ''' </summary>
    Public Function Get_IdCategoryEnabled(ByVal oTreeView As TreeView, ByVal oNode As TreeNode, ByVal bAll As Boolean) As String
        Dim oIds As New List(Of String)
        Dim oNodes As TreeNodeCollection = If(oNode Is Nothing, oTreeView.Nodes, oNode.Nodes)
        Dim oStack As New Stack(Of TreeNode)
        For Each o As TreeNode In oNodes
            oStack.Push(o)
        Next
        While oStack.Count > 0
            Dim o As TreeNode = oStack.Pop()
            If o.Checked AndAlso TypeOf o.Tag Is Category AndAlso CType(o.Tag, Category).iSubCategory > 0 Then oIds.Add(CType(o.Tag, Category).iSubCategory.ToString)
            For Each oChild As TreeNode In o.Nodes
                oStack.Push(oChild)
            Next
        End While
        Return String.Join(",", oIds)
    End Function

    ''' <summary>
    ''' The tooltip of a transaction's category: its split lines ("category - sub-category: amount" a line). The
    ''' split's table is hidden in 012, so only the transaction's own category is known: its name.
    ''' </summary>
    Public Function Get_stCatRepartToolTipFromTC(ByVal oTreeView As TreeView, ByVal iIdTransaction As Integer, ByVal bCredit As Boolean, ByVal eKind As TCorTCPorTSO, ByVal iNbDecimalMax As Integer, ByVal iNbDecimalDisplay As Integer) As String
        Dim iIdCategory As Integer = If(eKind = TCorTCPorTSO.TCP, Get_TCPData(iIdTransaction).iIdCategory, Get_TCData(iIdTransaction).iIdCategory)
        Dim oCategory As Category = Get_SubCategoryData(oTreeView, iIdCategory)
        If oCategory.iSubCategory = 0 Then Return String.Empty
        Return Get_CatNodeFromID(oTreeView, False, oCategory.iCategory, 0).Text & SpaceEx(1) & "-" & SpaceEx(1) & Get_CatNodeFromID(oTreeView, True, oCategory.iCategory, oCategory.iSubCategory).Text
    End Function

    ''' <summary>The tooltip of a split being entered: one line per row (sub-category id in iIdSubCategory, amount in dcAmount when the rows have them).</summary>
    Public Function Get_stCatRepartToolTipFromTCLabel(ByVal oTreeView As TreeView, ByVal aoRows As DataRow(), ByVal iNbDecimalMax As Integer, ByVal iNbDecimalDisplay As Integer) As String
        Dim oText As New Text.StringBuilder
        If aoRows Is Nothing Then Return String.Empty
        For Each oRow As DataRow In aoRows
            Dim stSub As String = If(oRow.Table.Columns.Contains("iIdSubCategory"), "iIdSubCategory", If(oRow.Table.Columns.Contains("ID_Category"), "ID_Category", String.Empty))
            If stSub = String.Empty OrElse IsDBNull(oRow(stSub)) Then Continue For
            Dim oCategory As Category = Get_SubCategoryData(oTreeView, CInt(oRow(stSub)))
            oText.Append(Get_CatNodeFromID(oTreeView, False, oCategory.iCategory, 0).Text & SpaceEx(1) & "-" & SpaceEx(1) & Get_CatNodeFromID(oTreeView, True, oCategory.iCategory, oCategory.iSubCategory).Text)
            If oRow.Table.Columns.Contains("dcAmount") AndAlso Not IsDBNull(oRow("dcAmount")) Then oText.Append(":" & SpaceEx(1) & FormatNumber_Transaction(CDec(oRow("dcAmount")), iNbDecimalMax, iNbDecimalDisplay, True, False))
            oText.AppendLine()
        Next
        Return oText.ToString.TrimEnd
    End Function

    ''' <summary>
    ''' The sub-category of the last transaction of the account iIdAccount with the third party oIdThirdParty (0:
    ''' any) of the kind bCredit: iIdLastThird, iIdLastCat (the sub-category), eLastKind, iIdCat, iIdSubCat.
    ''' </summary>
    Public Sub Get_LastCategoryForThirdParty(ByVal iIdAccount As Integer, ByVal bCredit As Boolean, ByVal oIdThirdParty As Object, ByRef iIdLastThird As Integer, ByRef iIdLastCat As Integer, ByRef eLastKind As Object, ByRef iIdCat As Integer, ByRef iIdSubCat As Integer)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@account", iIdAccount, DbType.Int32)
        oParameters.Add("@third", CInt(If(oIdThirdParty, 0)), DbType.Int32)
        LoadTableBddInTableDts("LastCategory_TC", "SELECT iIdThirdParty, iIdCategory, Kind FROM [transaction] WHERE idAccount = @account AND (@third = 0 OR iIdThirdParty = @third) AND " & If(bCredit, "dcAmount >= 0", "dcAmount < 0") & " ORDER BY dDateReal DESC, idLine DESC LIMIT 1", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("LastCategory_TC")
        If oTable.Rows.Count > 0 Then
            Dim oRow As DataRow = oTable.Rows(0)
            iIdLastThird = CInt(If(Get_RowValue(oRow, "iIdThirdParty"), 0))
            iIdLastCat = CInt(If(Get_RowValue(oRow, "iIdCategory"), 0))
            eLastKind = CType(CInt(If(Get_RowValue(oRow, "Kind"), 0)), TCType)
            iIdSubCat = iIdLastCat
            Dim oSub As New ParametersSQL
            oSub.Add("@sub", iIdLastCat, DbType.Int32)
            iIdCat = CInt(If(Get_Scalar("SELECT iCategory FROM SubCategory WHERE iSubCategory = @sub", oSub), 0))
        End If
        oDataSetMain.Tables.Remove(oTable)
    End Sub

    ''' <summary>
    ''' The category and sub-category named stCategory / stSubCategory of a bank-file line (F_TCI): found in the tree
    ''' by their names, added (Add_Category / Add_SubCategory) when bAdd and they are not there; their ids in iIdCat
    ''' and iIdSubCat. A line with no category takes the transfer's or the deduction's sub-category.
    ''' </summary>
    Public Sub ImportCatAndSubCat(ByVal oOwner As Object, ByVal stTitle As String, ByVal oTreeView As TreeView, ByVal bAdd As Boolean, ByVal bAllSubCat As Boolean, ByVal stCategory As String, ByRef iIdCat As Integer, ByVal stSubCategory As String, ByRef iIdSubCat As Integer, ByVal iIdSubCatTransfer As Integer, ByVal iIdSubCatDeduction As Integer, ByVal iIdCatTransfer As Integer, ByVal iIdCatDeduction As Integer)
        If String.IsNullOrEmpty(stCategory) Then
            iIdCat = If(iIdCatTransfer > 0, iIdCatTransfer, iIdCatDeduction)
            iIdSubCat = If(iIdSubCatTransfer > 0, iIdSubCatTransfer, iIdSubCatDeduction)
            Return
        End If
        Dim oCatNode As TreeNode = Nothing
        For Each oNode As TreeNode In Get_TVCategoryNodes(oTreeView)
            If String.Equals(oNode.Text, stCategory.Trim, StringComparison.CurrentCultureIgnoreCase) Then oCatNode = oNode
        Next
        Dim bKind As Boolean = Get_TVCategoryKind(oTreeView)
        If oCatNode Is Nothing Then
            If Not bAdd Then Return
            Dim stCrypted As String = String.Empty
            ' Add_Category puts its node under the root of its kind, as in the category panel's tree.
            Dim oTreeAdd As New TreeView
            oTreeAdd.Nodes.Add(bKind.ToString, String.Empty)
            iIdCat = Add_Category(oTreeAdd, stCategory.Trim, bKind, stCrypted)
            TVCategoryLoad(oTreeView, bKind)
            oCatNode = Get_CatNodeFromID(oTreeView, False, iIdCat, 0)
        Else
            iIdCat = CType(oCatNode.Tag, Category).iCategory
        End If
        Dim stSub As String = If(String.IsNullOrEmpty(stSubCategory), stCategory, stSubCategory).Trim
        For Each oNode As TreeNode In oCatNode.Nodes
            If String.Equals(oNode.Text, stSub, StringComparison.CurrentCultureIgnoreCase) Then
                iIdSubCat = CType(oNode.Tag, Category).iSubCategory
                Return
            End If
        Next
        If Not bAdd OrElse iIdCat = 0 Then Return
        Dim stSubCrypted As String = String.Empty
        Dim oTreeSub As New TreeView
        oTreeSub.Nodes.Add(bKind.ToString, String.Empty).Nodes.Add(iIdCat.ToString, String.Empty)
        iIdSubCat = Add_SubCategory(oTreeSub, stSub, iIdCat, bKind, False, stSubCrypted)
        TVCategoryLoad(oTreeView, bKind)
    End Sub

End Module
