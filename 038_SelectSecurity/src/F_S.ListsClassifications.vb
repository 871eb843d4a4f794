' Edits the security lists and classifications of one security, for the partial form class F_S.
' Tree nodes and grid rows change on screen at once, while matching update records are queued in
' in-memory ArrayLists instead of being written straight away. List adds and removals append
' SecurityListUpd records to kz. Classification adds and deletions either queue SecurityClassUpd
' records in la or cancel pending ones, depending on whether the sub classification id already has
' a row in the main data set's classification table. Every record takes its security id from
' ku.iIdSecurity, and lb gates the grid selection reset while a deletion runs.
Imports GesFineBdd.BddMod
Imports GesFineClass.IconMod
Imports GesFineClass.MiscData

Partial Public Class F_S
    Inherits System.Windows.Forms.Form

#Region "Variables"
    Dim ku As SecurityStock
    ''' <summary>
    ''' Receives one SecurityListUpd per list added or removed in TreeView1; entries are only
    ''' appended here, never cancelled.
    ''' </summary>
    Dim kz As ArrayList
    ''' <summary>
    ''' Pending SecurityClassUpd records, added or removed so that each queued change reflects the
    ''' grid's net effect against the stored classification table.
    ''' </summary>
    Dim la As ArrayList
    ''' <summary>
    ''' While False, DGVSecClass_ResetSelection does nothing; DGVSecClassDel clears it for the span
    ''' of its dialog and row removal.
    ''' </summary>
    Dim lb As Boolean
    Dim ld As F_SM
#End Region

#Region "TVList"
    ''' <summary>
    ''' Lets the user pick a list and adds it to TreeView1, keeping the nodes in ascending text
    ''' order and rejecting a list whose name is already shown.
    ''' </summary>
    Private Sub TVListAdd_Click(sender As Object, e As EventArgs)
        Try
            Dim F As New F_SL
            Dim oList As New SecurityList

            F.oHandleParent = Me.Handle
            F.Open(ld.TVList, oList)
            ' A non-positive iIdList after Open means no list was chosen, so nothing changes.
            If oList.iIdList > 0 Then
                Application.DoEvents()
                Dim bAdd As Boolean = True
                Dim t As TreeNode
                ' Duplicates are detected by displayed name only, not by list id.
                For Each t In TreeView1.Nodes
                    If t.Text = oList.stList Then
                        bAdd = False
                        Exit For
                    End If
                Next
                If bAdd = True Then
                    Dim iNewNodeIndex As Integer = 0
                    ' Finds the first node whose text sorts after the new name, for example nodes
                    ' Alpha and Gamma with new Beta give index 1; if none sorts after it, the
                    ' index ends at Nodes.Count and the node is appended.
                    For Each t In TreeView1.Nodes
                        If t.Text > oList.stList Then
                            Exit For
                        End If
                        iNewNodeIndex += 1
                    Next
                    ' The node key is the list id as a string, which the next lines use to find
                    ' the node again and attach the SecurityList as its Tag.
                    TreeView1.Nodes.Insert(iNewNodeIndex, oList.iIdList.ToString, oList.stList, cst_img_GF_SecurityList)
                    TreeView1.Nodes(oList.iIdList.ToString).Tag = oList
                    TreeView1.SelectedNode = TreeView1.Nodes(oList.iIdList.ToString)
                    TreeView1.SelectedNode.EnsureVisible()

                    Dim oListUpd As SecurityListUpd
                    oListUpd.UpdateKind = UpdateType.Add
                    oListUpd.stIdList = oList.iIdList.ToString
                    oListUpd.stIdSecurity = ku.iIdSecurity.ToString

                    ' The tree change is only recorded here; it takes effect wherever kz is later
                    ' consumed.
                    kz.Add(oListUpd)
                Else
                    Call oMsg.ShowDialog(String.Format(oRM.GetString(cStrF_S_AlreadyAssigned), ku.stName.ToUpper, oList.stList.ToUpper), oRM.GetString(cCapF_S_Warning), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCapF_S_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected list after confirmation and queues a Delete record, but refuses when
    ''' the list's kind is Exclusion.
    ''' </summary>
    Private Sub TVListRemove_Click(sender As Object, e As EventArgs)
        Try
            If TreeView1.SelectedNode IsNot Nothing Then
                Dim SL As SecurityList = CType(TreeView1.SelectedNode.Tag, SecurityList)
                If SL.eSList = SList.Exclusion Then
                    Call oMsg.ShowDialog(
                        String.Format(oRM.GetString(cStrF_S_ErrModifyInclusionList), TreeView1.SelectedNode.Text.ToUpper) & Environment.NewLine &
                        Environment.NewLine &
                        oRM.GetString(cStrF_S_AddOrExclusionList),
                        oRM.GetString(cCapF_S_Warning), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Button2 makes No the default, so pressing Enter does not remove the list.
                    If oMsg.ShowDialog(
                        String.Format(oRM.GetString(cStrF_S_AskForRemoving), TreeView1.SelectedNode.Text.ToUpper),
                        oRM.GetString(cCapF_S_Warning), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        TreeView1.SelectedNode.Remove()

                        Dim oListUpd As SecurityListUpd
                        oListUpd.UpdateKind = UpdateType.Delete
                        oListUpd.stIdList = SL.iIdList.ToString
                        oListUpd.stIdSecurity = ku.iIdSecurity.ToString

                        kz.Add(oListUpd)
                    End If
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCapF_S_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a different selected image for inclusion and exclusion lists; any other kind leaves
    ''' the image key unchanged.
    ''' </summary>
    Private Sub TVList_AfterSelect(sender As Object, e As TreeViewEventArgs)
        Try
            Dim SL As SecurityList = CType(e.Node.Tag, SecurityList)
            Select Case SL.eSList
                Case SList.Inclusion
                    e.Node.SelectedImageKey = cst_img_GF_SecurityList
                Case SList.Exclusion
                    e.Node.SelectedImageKey = cst_img_GF_SecurityListExclusion
            End Select
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCapF_S_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Right-clicking does not move the selection by itself, so this selects the clicked node
    ''' before the context menu's commands read SelectedNode.
    ''' </summary>
    Private Sub TVList_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs)
        Try
            If e.Button = MouseButtons.Right Then
                Me.TreeView1.SelectedNode = e.Node
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCapF_S_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "DGVSecClassification"
    ''' <summary>
    ''' Flipping MultiSelect off and back on resets the grid's current selection, and is skipped
    ''' while lb is False.
    ''' </summary>
    Private Sub DGVSecClass_ResetSelection(sender As Object, e As EventArgs)
        If lb Then
            DataGridView1.MultiSelect = False
            DataGridView1.MultiSelect = True
        End If
    End Sub

    Private Sub TVClassification_AfterSelect(sender As Object, e As TreeViewEventArgs)
        TVClassificationAfterSelect(e)
    End Sub

    Private Sub TVClassificationAddToSec_Click(sender As Object, e As EventArgs)
        DGVSecClassAdd()
    End Sub

    Private Sub TVClassification_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs)
        Try
            If e.Button = MouseButtons.Right Then
                Me.TreeView2.SelectedNode = e.Node
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCapF_S_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns the classification selected in TreeView2 to the security, as a new grid row at its
    ''' sorted position. Nodes whose iSubClassification is zero or less are ignored, since the
    ''' Select Case has no other branch.
    ''' </summary>
    Private Sub DGVSecClassAdd()
        Try
            If TreeView2.SelectedNode IsNot Nothing Then
                Select Case CType(TreeView2.SelectedNode.Tag, Classification).iSubClassification
                    Case Is > 0
                        ' Computed once from the selected node's class id and reused for every
                        ' grid row tested below.
                        Dim listIdSubClass As String = Get_ClassificationListIdSubClassFromClass(TreeView2, CType(TreeView2.SelectedNode.Tag, Classification).iClassification)

                        'First loop if class/type/subclass/subtype exist in the DataGridView and assigned to this security
                        Dim bNodeExist As Boolean = True
                        Dim oClassEx As Classification
                        For Each oRow As DataGridViewRow In DataGridView1.Rows
                            oClassEx = CType(oRow.Tag, Classification)
                            ' The same sub classification is already in the grid, so the flag is
                            ' cleared and nothing is added.
                            If CType(TreeView2.SelectedNode.Tag, Classification).iSubClassification = oClassEx.iSubClassification Then
                                bNodeExist = False
                                Exit For
                            End If

                            Dim stOneIdSubClass As String = oClassEx.iSubClassification.ToString
                            Dim stOtherListIdClass As String = listIdSubClass
                            Dim stList As String = String.Empty
                            ' When this check passes, the existing row is replaced: its assignment
                            ' is undone and the loop stops after removing one row.
                            If Ctrl_IfListsJoined(stOneIdSubClass, stOtherListIdClass, stList) Then

                                'Add to SecurityClass to be deleted
                                Dim oDr As DataRow = oDataSetMain.Tables(cst_Table_Classification).Rows.Find(oClassEx.iSubClassification)
                                ' A row in the stored table means the assignment is persisted, so
                                ' a Delete is queued; otherwise it was only pending and its queued
                                ' records are dropped instead.
                                If oDr IsNot Nothing Then
                                    Dim oSubClass As New SecurityClassUpd

                                    oSubClass.strClassification = oClassEx
                                    oSubClass.iIdSecurity = ku.iIdSecurity
                                    oSubClass.UpdateKind = UpdateType.Delete
                                    la.Add(oSubClass)
                                Else

                                    ' The For bound is fixed on entry, so after RemoveAt the guard
                                    ' stops reads past the end, and i -= 1 re-examines the item
                                    ' that shifted into slot i.
                                    For i As Integer = 0 To la.Count - 1
                                        If i >= la.Count Then
                                            Exit For
                                        End If

                                        Dim SecClass As SecurityClassUpd = CType(la(i), SecurityClassUpd)
                                        If SecClass.strClassification.iSubClassification = oClassEx.iSubClassification Then
                                            la.RemoveAt(i)
                                            i -= 1
                                        End If
                                    Next
                                End If
                                ' Removing a row while enumerating Rows is only possible because
                                ' Exit For ends the enumeration at once.
                                DataGridView1.Rows.Remove(oRow)
                                Exit For
                            End If
                        Next

                        ' The flag is True only when no grid row had the same sub classification
                        ' id.
                        If bNodeExist = True Then
                            Dim oDr As DataRow = oDataSetMain.Tables(cst_Table_Classification).Rows.Find(CType(TreeView2.SelectedNode.Tag, Classification).iSubClassification)

                            'Remove the class/type/subClass/subType from previously added in the array to avoid add were remove
                            If oDr IsNot Nothing Then
                                Dim sCls As SecurityClassUpd

                                For i As Integer = 0 To la.Count - 1
                                    If i >= la.Count Then
                                        Exit For
                                    End If

                                    sCls = CType(la(i), SecurityClassUpd)
                                    If sCls.strClassification.iSubClassification = CType(TreeView2.SelectedNode.Tag, Classification).iSubClassification Then
                                        la.RemoveAt(i)
                                        i -= 1
                                    End If
                                Next
                            Else
                                'Add to SecurityClass to be inserted
                                Dim oSubClass As New SecurityClassUpd

                                oSubClass.strClassification = CType(TreeView2.SelectedNode.Tag, Classification)
                                oSubClass.iIdSecurity = ku.iIdSecurity
                                oSubClass.UpdateKind = UpdateType.Add
                                la.Add(oSubClass)
                            End If

                            'Add new row at the right position
                            Dim oRowAdd As New DataGridViewRow
                            oRowAdd.CreateCells(DataGridView1)
                            ' Row content is filled by lf from the selected Classification before
                            ' the row is placed.
                            lf(oRowAdd, CType(TreeView2.SelectedNode.Tag, Classification))

                            Dim iInsert As Integer = 0
                            Dim bInserted As Boolean = False
                            For Each oRowEx As DataGridViewRow In DataGridView1.Rows
                                ' Compares each row's class cell, lower-cased, with the text of
                                ' the root node keyed by the selected class id. The new row goes
                                ' before the first row that sorts after it, for example rows bonds
                                ' and equity with new class cash give index 1.
                                If oRowEx.Cells(clmCls.Index).Value.ToString.ToLower > TreeView2.Nodes(CType(TreeView2.SelectedNode.Tag, Classification).iClassification.ToString).Text.ToLower Then
                                    bInserted = True
                                End If

                                If bInserted = True Then
                                    DataGridView1.Rows.Insert(iInsert, oRowAdd)
                                    Exit For
                                End If
                                iInsert += 1
                            Next

                            ' No row sorted after the class name, so iInsert equals the row count
                            ' and the row is appended.
                            If Not bInserted Then
                                DataGridView1.Rows.Insert(iInsert, oRowAdd)
                            End If

                            DGVSecClass_ResetSelection(Nothing, Nothing)
                        End If
                End Select
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCapF_S_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected grid row after confirmation, queuing a Delete for a stored
    ''' classification or dropping queued records for one that was only pending.
    ''' </summary>
    Private Sub DGVSecClassDel()
        Try
            Dim clmIdx As Integer
            ' clmIdx, as set through DGV_Get_TagRowSelected, is the row index later passed to
            ' RemoveAt.
            Dim oTag As Object = DGV_Get_TagRowSelected(DataGridView1, clmIdx)
            If oTag IsNot Nothing Then
                lb = False
                Dim oClass As Classification = CType(oTag, Classification)
                If oMsg.ShowDialog(
                    String.Format(oRM.GetString(cStrF_S_AskForDelClassAsc), oClass.stNameDecrypted.ToUpper),
                    oRM.GetString(cCapF_S_Question), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    Dim oDr As DataRow = oDataSetMain.Tables(cst_Table_Classification).Rows.Find(oClass.iSubClassification)

                    If oDr IsNot Nothing Then
                        'Add to SecurityClass to be deleted
                        Dim oSubClass As New SecurityClassUpd

                        oSubClass.strClassification = oClass
                        oSubClass.iIdSecurity = ku.iIdSecurity
                        oSubClass.UpdateKind = UpdateType.Delete
                        la.Add(oSubClass)
                    Else
                        'Remove the class/type/subClass/subType from previously added in the array to avoid add were remove
                        For i As Integer = 0 To la.Count - 1
                            If i >= la.Count Then
                                Exit For
                            End If

                            Dim SecClass As SecurityClassUpd = CType(la(i), SecurityClassUpd)
                            If SecClass.strClassification.iSubClassification = oClass.iSubClassification Then
                                la.RemoveAt(i)
                                i -= 1
                            End If
                        Next
                    End If

                    ' The row is removed only on Yes; lb is restored to True on every path,
                    ' including the exception handler.
                    DataGridView1.Rows.RemoveAt(clmIdx)
                End If
                lb = True
            End If
        Catch ex As Exception
            ' Restores lb so later selection resets still work after a failure.
            lb = True
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCapF_S_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    Private Sub DGVSecClassAdd_Click(sender As Object, e As EventArgs)
        DGVSecClassAdd()
    End Sub

    Private Sub DGVSecClassDel_Click(sender As Object, e As EventArgs)
        DGVSecClassDel()
    End Sub
#End Region

#Region "TreeView2"
    Private Sub TVClassificationExpand()
        Treeview_Expand1Level(TreeView2, 0)
    End Sub

    Private Sub TVClassificationCollapse()
        Treeview_Collapse1Level(TreeView2, 0)
    End Sub

    Private Sub TVClassificationAdd_Click(sender As Object, e As EventArgs)
        TVClassificationAdd(TreeView2)
    End Sub

    Private Sub TVClassificationSubAdd_Click(sender As Object, e As EventArgs)
        TVClassificationSubAdd(TreeView2)
    End Sub

    Private Sub TVClassificationModify_Click(sender As Object, e As EventArgs)
        TVClassificationModify(TreeView2)
    End Sub

    Private Sub TVClassificationExpand_Click(sender As Object, e As EventArgs)
        TVClassificationExpand()
    End Sub

    Private Sub TVClassificationCollapse_Click(sender As Object, e As EventArgs)
        TVClassificationCollapse()
    End Sub

    Private Sub TVClassification_Enter(sender As Object, e As EventArgs)
        Try
            TreeView2.Focus()
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCapF_S_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CtmClassificationModify_Click(sender As Object, e As EventArgs)
        TVClassificationModify(TreeView2)
    End Sub

    Private Sub CtmClassificationExpand_Click(sender As Object, e As EventArgs)
        TVClassificationExpand()
    End Sub

    Private Sub CtmClassificationCollapse_Click(sender As Object, e As EventArgs)
        TVClassificationCollapse()
    End Sub

    Private Sub CtmClassificationAdd_Click(sender As Object, e As EventArgs)
        TVClassificationAdd(TreeView2)
    End Sub

    Private Sub CtmClassificationAddSub_Click(sender As Object, e As EventArgs)
        TVClassificationSubAdd(TreeView2)
    End Sub

    Private Sub CtmClassificationDelete_Click(sender As Object, e As EventArgs)
        ' Delete and merge also pass SecurityVariable.bGlobalInProgress to the shared helpers.
        TVClassificationDelete(TreeView2, SecurityVariable.bGlobalInProgress)
    End Sub

    Private Sub CtmClassificationMerge_Click(sender As Object, e As EventArgs)
        TVClassificationMerge(TreeView2, SecurityVariable.bGlobalInProgress)
    End Sub

    ''' <summary>
    ''' Processes pending window messages once the context menu closes, before the next event is
    ''' handled.
    ''' </summary>
    Private Sub ContextMenu_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Passes the key event to NUD_KeyEnterToTab; the unlock box below does the same.
    ''' </summary>
    Private Sub nudSecIdLock_KeyDown(sender As Object, e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Both context commands call NUD_Select on their own numeric box with FormType.F_S.
    ''' </summary>
    Private Sub ctmSecLocked_Click(sender As Object, e As EventArgs)
        NUD_Select(Me.nudSecIdLock, FormType.F_S)
    End Sub

    Private Sub nudSecIdUnlock_KeyDown(sender As Object, e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub ctmSecUnlocked_Click(sender As Object, e As EventArgs)
        NUD_Select(Me.nudSecIdUnlock, FormType.F_S)
    End Sub
#End Region

End Class
