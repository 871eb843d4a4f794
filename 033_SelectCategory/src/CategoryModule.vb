Imports GesFineBdd
Imports GesFineBdd.BddMod

''' <summary>
''' The actions of the category panel's buttons and menu on its tree: the add and rename dialog
''' (CategorySelectForm), deleting and merging sub-categories and categories, moving a node among its
''' siblings.
''' </summary>
Public Module CategoryModule

    ''' <summary>The window that the dialogs of the panel open above.</summary>
    Private Function Get_HandleParent(ByVal oTreeView As TreeView) As IntPtr
        If oTreeView.TopLevelControl IsNot Nothing Then Return oTreeView.TopLevelControl.Handle
        Return IntPtr.Zero
    End Function

    ''' <summary>Opens the category dialog in the mode eCategoryType on the node selected in oTreeView (the panel's tree).</summary>
    Private Sub Open_CategoryForm(ByVal oTreeView As TreeView, ByVal eCategoryType As CategoryType)
        Dim oFormCategory As New CategorySelectForm
        oFormCategory.eCategoryType = eCategoryType
        oFormCategory.oHandleParent = Get_HandleParent(oTreeView)
        Select Case eCategoryType
            Case CategoryType.cPlanCategory, CategoryType.cSubCategoryRawMaterial
                oFormCategory.Add(CType(oTreeView.FindForm(), SelectCategoryForm), oTreeView)
            Case Else
                oFormCategory.Modify(CType(oTreeView.FindForm(), SelectCategoryForm), oTreeView)
        End Select
    End Sub

    Public Sub TVCategoryAdd(ByVal oTreeView As TreeView)
        Open_CategoryForm(oTreeView, CategoryType.cPlanCategory)
    End Sub

    Public Sub TVCategorySubAdd(ByVal oTreeView As TreeView)
        Open_CategoryForm(oTreeView, CategoryType.cSubCategoryRawMaterial)
    End Sub

    ''' <summary>Renames the selected category, or renames and moves the selected sub-category; a root has nothing to rename.</summary>
    Public Sub TVCategoryModify(ByVal oTreeView As TreeView)
        If oTreeView.SelectedNode Is Nothing Then Exit Sub
        Select Case oTreeView.SelectedNode.Level
            Case 1
                Open_CategoryForm(oTreeView, CategoryType.cSubCategory)
            Case 2
                Open_CategoryForm(oTreeView, CategoryType.cProjectSubCategory)
        End Select
    End Sub

    ''' <summary>A selected node keeps its own image; the modify button works on categories and sub-categories only.</summary>
    Public Sub TVCategoryAfterSelect(ByVal e As TreeViewEventArgs)
        If e.Node Is Nothing Then Exit Sub
        e.Node.SelectedImageKey = e.Node.ImageKey
        Dim oForm As SelectCategoryForm = TryCast(e.Node.TreeView.FindForm(), SelectCategoryForm)
        If oForm IsNot Nothing Then oForm.Btn_Cat_Modify.Enabled = e.Node.Level > 0
    End Sub

    ''' <summary>
    ''' True when the category of the node may be changed by the user; a built-in one (iGesFine from 1 to 99)
    ''' gets the message of the dialog instead.
    ''' </summary>
    Private Function Ctrl_CategoryOfUser(ByVal oCategory As Category) As Boolean
        If oCategory.iGesFine >= 100 OrElse oCategory.iGesFine = 0 Then Return True
        oMsg.ShowDialog(String.Format(oRM.GetString(If(oCategory.iLevel = 1, "msgGesFine00009", "msgGesFine00011")), Translate_Category(oCategory.iGesFine, oCategory.iLevel = 2).ToUpper) _
                        & Environment.NewLine & Environment.NewLine & oRM.GetString("msgGesFine00010"),
                        oRM.GetString("hdGesFine00043"), MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Return False
    End Function

    ''' <summary>
    ''' Deletes the selected category (with its sub-categories) or sub-category, once the user agrees; the
    ''' transactions that used them keep no category.
    ''' </summary>
    Public Sub TVCategoryDelete(ByVal oTreeView As TreeView, ByRef bGlobalInProgress As Boolean)
        Dim oNode As TreeNode = oTreeView.SelectedNode
        If oNode Is Nothing OrElse oNode.Level = 0 Then Exit Sub
        Dim oCategory As Category = CType(oNode.Tag, Category)
        If Not Ctrl_CategoryOfUser(oCategory) Then Exit Sub
        If oMsg.ShowDialog(String.Format(oRM.GetString(If(oNode.Level = 1, "Msg_DeleteCategory", "Msg_DeleteSubCategory")), oNode.Text.ToUpper),
                           oRM.GetString("hdGesFine00043"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If

        Dim oParameters As New ParametersSQL
        Dim stSQL As String
        If oNode.Level = 1 Then
            oParameters.Add("@Id", oCategory.iCategory, DbType.Int32)
            stSQL = "DELETE FROM SubCategory WHERE iCategory = @Id; DELETE FROM Category WHERE iCategory = @Id;"
        Else
            oParameters.Add("@Id", oCategory.iSubCategory, DbType.Int32)
            stSQL = "DELETE FROM SubCategory WHERE iSubCategory = @Id;"
        End If
        If ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, oParameters) Then
            Dim oParent As TreeNode = oNode.Parent
            bGlobalInProgress = True
            oNode.Remove()
            bGlobalInProgress = False
            Set_CategoryOrder(oParent)
            oTreeView.SelectedNode = oParent
            Update_PluginData(RefreshType.All, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Merges the selected sub-category into another one that the user picks (CategorySelectForm2): the
    ''' selected one is deleted and the other one stays.
    ''' </summary>
    Public Sub TVCategoryMerge(ByVal oTreeView As TreeView, ByRef bGlobalInProgress As Boolean)
        Dim oNode As TreeNode = oTreeView.SelectedNode
        If oNode Is Nothing OrElse oNode.Level <> 2 Then Exit Sub
        Dim oCategory As Category = CType(oNode.Tag, Category)
        If Not Ctrl_CategoryOfUser(oCategory) Then Exit Sub

        Dim iIdTarget As Integer = 0
        Dim oFormCategoryS As New CategorySelectForm2
        oFormCategoryS.oHandleParent = Get_HandleParent(oTreeView)
        oFormCategoryS.Open(oCategory, iIdTarget)
        If iIdTarget <= 0 OrElse iIdTarget = oCategory.iSubCategory Then Exit Sub

        Dim oParameters As New ParametersSQL
        oParameters.Add("@Id", oCategory.iSubCategory, DbType.Int32)
        If ExecuteSQLNonQuery("DELETE FROM SubCategory WHERE iSubCategory = @Id;", oConnection, True, True, True, oParameters) Then
            Dim oParent As TreeNode = oNode.Parent
            bGlobalInProgress = True
            oNode.Remove()
            bGlobalInProgress = False
            Set_CategoryOrder(oParent)
            For Each oNodeTarget As TreeNode In oTreeView.Nodes.Find(iIdTarget.ToString, True)
                If oNodeTarget.Level = 2 Then
                    oTreeView.SelectedNode = oNodeTarget
                    Exit For
                End If
            Next
            Update_PluginData(RefreshType.All, String.Empty)
        End If
    End Sub

    Public Sub TVCategoryFirst(ByVal oTreeView As TreeView)
        Move_CategoryNode(oTreeView, 0)
    End Sub

    Public Sub TVCategoryUp(ByVal oTreeView As TreeView)
        If oTreeView.SelectedNode IsNot Nothing Then Move_CategoryNode(oTreeView, Math.Max(0, oTreeView.SelectedNode.Index - 1))
    End Sub

    Public Sub TVCategoryDown(ByVal oTreeView As TreeView)
        If oTreeView.SelectedNode IsNot Nothing Then Move_CategoryNode(oTreeView, oTreeView.SelectedNode.Index + 1)
    End Sub

    Public Sub TVCategoryLast(ByVal oTreeView As TreeView)
        Move_CategoryNode(oTreeView, Integer.MaxValue)
    End Sub

    ''' <summary>Moves the selected category or sub-category to the place iIndex among its siblings and saves their order.</summary>
    Private Sub Move_CategoryNode(ByVal oTreeView As TreeView, ByVal iIndex As Integer)
        Dim oNode As TreeNode = oTreeView.SelectedNode
        If oNode Is Nothing OrElse oNode.Level = 0 Then Exit Sub
        Dim oParent As TreeNode = oNode.Parent
        iIndex = Math.Min(iIndex, oParent.Nodes.Count - 1)
        If iIndex = oNode.Index Then Exit Sub
        oTreeView.BeginUpdate()
        oNode.Remove()
        oParent.Nodes.Insert(iIndex, oNode)
        oTreeView.EndUpdate()
        oTreeView.SelectedNode = oNode
        Set_CategoryOrder(oParent)
    End Sub

    ''' <summary>Saves the order of the children of oParent (column iOrder of Category or SubCategory) as the tree shows it.</summary>
    Private Sub Set_CategoryOrder(ByVal oParent As TreeNode)
        If oParent Is Nothing OrElse oParent.Nodes.Count = 0 Then Exit Sub
        Dim oSQL As New System.Text.StringBuilder
        Dim oParameters As New ParametersSQL
        For Each oChild As TreeNode In oParent.Nodes
            Dim oCategory As Category = CType(oChild.Tag, Category)
            If oChild.Level = 1 Then
                oSQL.Append("UPDATE Category SET iOrder = @Order" & oChild.Index & " WHERE iCategory = @Id" & oChild.Index & ";")
                oParameters.Add("@Id" & oChild.Index, oCategory.iCategory, DbType.Int32)
            Else
                oSQL.Append("UPDATE SubCategory SET iOrder = @Order" & oChild.Index & " WHERE iSubCategory = @Id" & oChild.Index & ";")
                oParameters.Add("@Id" & oChild.Index, oCategory.iSubCategory, DbType.Int32)
            End If
            oParameters.Add("@Order" & oChild.Index, oChild.Index + 1, DbType.Int32)
        Next
        ExecuteSQLNonQuery(oSQL.ToString, oConnection, True, True, True, oParameters)
    End Sub

End Module
