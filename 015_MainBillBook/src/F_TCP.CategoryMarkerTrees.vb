' Connects the category tree TV_Category and the marker tree TV_Marker of F_TCP to shared BddMod
' routines, which do the loading, adding, moving, merging and deleting. Choosing a level-2
' category stores its id in _periodicTransaction.iIdCategory and clears the per-row category data.
' The plug-in form, merges and deletes can change that data, and RefreshCategoryState or
' ResetCategories then brings the form back in line. Marker check changes are collected in
' _categoryItems as add or delete entries measured against _checkedNodeIds. The shared eInCheck
' flag keeps mouse toggles, the AfterCheck handler and SelectStartTempoThread in step.
Imports GesFineBdd

Partial Public Class F_TCP
    Inherits Form

    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    Private Sub ShowCategoryTransactions(ByVal tmpNode As TreeNode)
        Try
            ' The node's Tag must hold a BddMod.Category. Its iSubCategory becomes the
            ' transaction's single category, so a zero iIdCategory elsewhere in this file means no
            ' single category is set.
            Dim oCategory As BddMod.Category = CType(tmpNode.Tag, BddMod.Category)
            _periodicTransaction.iIdCategory = oCategory.iSubCategory
            ' Both tables and _categories are emptied so that one chosen category replaces any
            ' per-row breakdown held before.
            BddMod.oDataSetMain.Tables(StringTable.GetString(-1841024004)).Rows.Clear()
            BddMod.oDataSetMain.Tables(StringTable.GetString(-1841024244)).Rows.Clear()
            _categories.Clear()
            ' The label reads as parent text, a space, a separator string, a space and the node
            ' text. This needs a node with a parent; on a root node Parent is Nothing, and the
            ' exception is caught and shown below.
            L_SelectedCategory.Text = tmpNode.Parent.Text + GesFineBdd.BddMod.SpaceEx(1) + StringTable.GetString(-1841036892) + GesFineBdd.BddMod.SpaceEx(1) + tmpNode.Text
            _toolTip.SetToolTip(L_SelectedCategory, String.Empty)
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ReloadCategoryTree()
        Try
            ' The current mode is kept in BTN_TV_Category.Tag. The value that Get_BooleanReverse
            ' derives from it chooses the credit or debit label colour, and it is written back to
            ' the Tag before loading.
            Dim bShowRevenue As Boolean = GesFineBdd.BddMod.Get_BooleanReverse(CBool(BTN_TV_Category.Tag))
            If bShowRevenue Then
                L_SelectedCategory.ForeColor = GesFineBdd.GesFineColor.ColorTextCredit
            Else
                L_SelectedCategory.ForeColor = GesFineBdd.GesFineColor.ColorTextDebit
            End If
            ' Storing the new mode in the Tag lets OpenTransactionForm and OpenPluginFormClick
            ' reload the tree in the same mode later.
            BTN_TV_Category.Tag = bShowRevenue
            BddMod.TVCategoryLoad(TV_Category, bShowRevenue)
            BddMod.Treeview_Expand1Level(TV_Category, 1)
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub OpenTransactionForm(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The plug-in gets the tree, the transaction, account and category ids, the detail
            ' checkbox state, the amount and the current _categories list. Its result replaces
            ' _categories and must be an ArrayList, or the cast throws and the catch reports it.
            Dim plPlugIn As PluginUIInterface.IPlugin = BddMod.Get_Plugin(StringTable.GetString(-1841027895), True)
            _categories = CType(plPlugIn.OpenForm2(Nothing, Me.Handle, New Object() {TV_Category, _periodicTransaction.iIdTransaction, _accountHolder.iIdAccount, _periodicTransaction.iIdCategory, CHKB_DetailHideCurrent.Checked, NUD_Amount.Value, _categories}), ArrayList)
            RefreshCategorySelection()
            ' The tree is reloaded in the mode kept in BTN_TV_Category.Tag and its first level is
            ' expanded again, so it matches the data after the plug-in form returns.
            BddMod.TVCategoryLoad(TV_Category, CBool(BTN_TV_Category.Tag))
            BddMod.Treeview_Expand1Level(TV_Category, 1)
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ConfirmReloadCategories(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim bOK As Boolean = False
            ' Confirmation is asked only when no single category is set and the category-rows
            ' table has rows, since only then is there a per-row breakdown to lose. The default
            ' button is No, and in every other case the reset goes ahead at once.
            If _periodicTransaction.iIdCategory = 0 AndAlso GesFineBdd.BddMod.oDataSetMain.Tables(StringTable.GetString(-1841024004)).Rows.Count > 0 Then
                If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(StringTable.GetString(-1841027873)), BddMod.oRM.GetString(StringTable.GetString(-1841027844)), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    bOK = True
                End If
            Else
                bOK = True
            End If
            If bOK Then
                ' ResetCategories runs before ReloadCategoryTree, so the category state is cleared
                ' before the tree switches mode.
                ResetCategories()
                ReloadCategoryTree()
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub OnCategoryAfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        ' Selection handling for TV_Category is left wholly to the shared BddMod routine.
        BddMod.TVCategoryAfterSelect(e)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub RemoveSelectedCategory(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If TV_Category.SelectedNode IsNot Nothing Then
                Dim oCategory As BddMod.Category = CType(TV_Category.SelectedNode.Tag, BddMod.Category)
                ' Only level-2 nodes can be chosen, which guarantees that ShowCategoryTransactions
                ' gets a node with a parent for its label text.
                If oCategory.iLevel = 2 Then
                    Dim bOK As Boolean = False
                    ' The same guard as ConfirmReloadCategories applies: the user confirms only
                    ' when per-row data exists without a single category, and the message is built
                    ' from two resource strings.
                    If _periodicTransaction.iIdCategory = 0 AndAlso GesFineBdd.BddMod.oDataSetMain.Tables(StringTable.GetString(-1841024004)).Rows.Count > 0 Then
                        If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(StringTable.GetString(-1841028076)) + Environment.NewLine + Environment.NewLine + BddMod.oRM.GetString(StringTable.GetString(-1841028043)), BddMod.oRM.GetString(StringTable.GetString(-1841027844)), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            bOK = True
                        End If
                    Else
                        bOK = True
                    End If
                    If bOK Then
                        ShowCategoryTransactions(TV_Category.SelectedNode)
                    End If
                End If
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub FocusCategoryControl(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Try
            ' Any key press that reaches this handler moves focus to the marker tree, whatever the
            ' key.
            TV_Marker.Select()
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub SelectNodeOnRightClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' A TreeView does not select a node on right-click by default. Selecting it here
                ' makes context-menu actions, which work on SelectedNode, act on the node that was
                ' clicked.
                TV_Category.SelectedNode = e.Node
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub KeepTreeFocused(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            ' Focus moves only when CB_ThirdParty has it; otherwise it is left alone.
            If CB_ThirdParty.Focused Then
                TV_Category.Select()
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub FocusFirstCategory(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' When nothing is selected yet, the first root node is selected so that keyboard
            ' navigation has a starting point. An empty tree leaves the selection as Nothing.
            TV_Category.Focus()
            If TV_Category.SelectedNode Is Nothing Then
                If TV_Category.Nodes.Count > 0 Then
                    TV_Category.SelectedNode = TV_Category.Nodes(0)
                End If
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ExpandTree()
        ' Both the toolbar and context-menu expand and collapse handlers go through this method
        ' and CollapseTree, so the level argument is set in one place.
        BddMod.Treeview_Expand1Level(TV_Category, 1)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub CollapseTree()
        BddMod.Treeview_Collapse1Level(TV_Category, 1)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub AddCategoryClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Each toolbar handler below has a matching context-menu handler that makes the same
        ' BddMod call on TV_Category.
        BddMod.TVCategoryAdd(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub AddSubCategoryClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategorySubAdd(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub EditCategoryClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The label and the current category id are passed along so the shared routine can work
        ' with the transaction's chosen category when editing.
        BddMod.TVCategoryModifyEnter(TV_Category, L_SelectedCategory, _periodicTransaction.iIdCategory)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MoveCategoryUpClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryUp(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MoveCategoryDownClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryDown(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub CollapseTreeClick(ByVal sender As Object, ByVal e As EventArgs)
        CollapseTree()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ExpandTreeClick(ByVal sender As Object, ByVal e As EventArgs)
        ExpandTree()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub EditCategoryMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryModifyEnter(TV_Category, L_SelectedCategory, _periodicTransaction.iIdCategory)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub CollapseTreeMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        CollapseTree()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ExpandTreeMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        ExpandTree()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MoveCategoryFirstClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryFirst(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MoveCategoryUpMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryUp(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MoveCategoryDownMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryDown(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MoveCategoryLastClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryLast(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub OpenPluginFormClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim ptrHandle As IntPtr
        ' After the plug-in form returns, the tree is reloaded in the stored mode and its first
        ' level is expanded again.
        BddMod.Get_Plugin(StringTable.GetString(-1841035173), False).OpenForm3(Nothing, ptrHandle, Nothing)
        BddMod.TVCategoryLoad(TV_Category, CBool(BTN_TV_Category.Tag))
        BddMod.Treeview_Expand1Level(TV_Category, 1)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub AddCategoryMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryAdd(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub AddSubCategoryMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategorySubAdd(TV_Category)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub DeleteCategoryClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Deleting or merging can remove the category the transaction points to, so
        ' RefreshCategoryState runs straight after to check.
        BddMod.TVCategoryDelete(TV_Category, BillBookVariable.bGlobalInProgress)
        RefreshCategoryState()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MergeCategoryClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVCategoryMerge(TV_Category, BillBookVariable.bGlobalInProgress)
        RefreshCategoryState()
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub RefreshCategoryState()
        Try
            Dim bResetCat As Boolean = False
            If _periodicTransaction.iIdCategory > 0 Then
                ' A lookup whose iSubCategory is zero is treated as missing from the tree. For
                ' example, a selected category 12 that was just deleted gives zero, and the state
                ' is reset.
                If BddMod.Get_SubCategoryData(TV_Category, _periodicTransaction.iIdCategory).iSubCategory = 0 Then
                    bResetCat = True
                End If
            End If
            ' With no single category, each row of the category-rows table is checked by its
            ' category id column. The loop stops at the first missing category, since one is
            ' enough to reset.
            If _periodicTransaction.iIdCategory = 0 AndAlso GesFineBdd.BddMod.oDataSetMain.Tables(StringTable.GetString(-1841024004)).Rows.Count > 0 Then
                For Each drPeriodic As DataRow In GesFineBdd.BddMod.oDataSetMain.Tables(StringTable.GetString(-1841024004)).Rows
                    If BddMod.Get_SubCategoryData(TV_Category, CInt(drPeriodic(StringTable.GetString(-1841036077)))).iSubCategory = 0 Then
                        bResetCat = True
                        Exit For
                    End If
                Next
            End If
            If bResetCat Then
                ' ResetCategories runs at most once, even when both checks find a missing
                ' category.
                ResetCategories()
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub UpdateMarkerChecks(ByVal tnCur As TreeNode)
        Dim iCpt As Integer
        Try
            ' The node's Tag must hold a BddMod.Marker, and the cast throws for anything else.
            BddMod.TVMarkerSortOnCheck(tnCur)
            Dim oMarker As BddMod.Marker = CType(tnCur.Tag, BddMod.Marker)
            ' Pending entries for this marker are removed first, so at most one entry per marker
            ' stays in _categoryItems. The loop bound is fixed when the loop starts, which is why
            ' the index is checked against the shrinking count. Stepping back after RemoveAt makes
            ' the next pass look at the element that moved into the freed slot.
            For iCpt = 0 To _categoryItems.Count - 1
                If iCpt < _categoryItems.Count Then
                    Dim oCurrentMarker As BddMod.MarkerUpd = CType(_categoryItems(iCpt), BddMod.MarkerUpd)
                    If oCurrentMarker.strMarker.iIdMarker = oMarker.iIdMarker Then
                        _categoryItems.RemoveAt(iCpt)
                        iCpt -= 1
                    End If
                End If
            Next
            ' Only the net change from _checkedNodeIds is queued. For example, if marker 7 starts
            ' checked, unchecking it queues one iDelete entry. Checking it again removes that
            ' entry and adds nothing, so the list is back to where it began.
            Dim oMarkerUpdate As New BddMod.MarkerUpd
            oMarkerUpdate.strMarker = oMarker
            If tnCur.Checked Then
                If Not _checkedNodeIds.Contains(oMarker.iIdMarker) Then
                    oMarkerUpdate.iIdTransaction = _periodicTransaction.iIdTransaction
                    oMarkerUpdate.UpdateKind = BddMod.UpdateType.iAdd
                    _categoryItems.Add(oMarkerUpdate)
                End If
            Else
                If _checkedNodeIds.Contains(oMarker.iIdMarker) Then
                    oMarkerUpdate.iIdTransaction = _periodicTransaction.iIdTransaction
                    oMarkerUpdate.UpdateKind = BddMod.UpdateType.iDelete
                    _categoryItems.Add(oMarkerUpdate)
                End If
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub OnMarkerAfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Try
            ' Check changes made while BillBookVariable.bGlobalInProgress is set are ignored, so
            ' they queue no marker updates.
            If Not BillBookVariable.bGlobalInProgress Then
                UpdateMarkerChecks(e.Node)
                ' When ToggleMarkerCheckOnClick has set runStart, the update is still recorded but
                ' no SelectStartTempoThread call is made. Any other check change sets startWait
                ' and starts it.
                If eInCheck <> BddMod.CheckStatus.runStart Then
                    eInCheck = BddMod.CheckStatus.startWait
                    GesFineBdd.BddMod.SelectStartTempoThread(eInCheck)
                End If
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ShowMarkerColor(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Try
            Dim oMarker As BddMod.Marker = CType(e.Node.Tag, BddMod.Marker)
            ' The ARGB value as a decimal string becomes the selected image key. For example,
            ' opaque red gives 0xFFFF0000, which is the key "-65536", so the selected node shows
            ' the image-list entry with that key.
            e.Node.SelectedImageKey = oMarker.oColor.ToArgb.ToString
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ToggleMarkerCheckOnClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Try
            ' A toggle happens only from normalStop. Setting runStart first matters because
            ' changing Checked raises AfterCheck at once, and OnMarkerAfterCheck then records the
            ' change without starting SelectStartTempoThread.
            If eInCheck = BddMod.CheckStatus.normalStop Then
                eInCheck = BddMod.CheckStatus.runStart
                If e.Node.Checked Then
                    e.Node.Checked = False
                Else
                    e.Node.Checked = True
                End If
            End If
            ' The flag goes back to normalStop even when no toggle took place, so a state left at
            ' startWait is cleared by the next click.
            eInCheck = BddMod.CheckStatus.normalStop
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub SelectMarkerNodeOnRightClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The clicked marker is selected so that the marker context menu acts on it rather
                ' than on the previous selection.
                TV_Marker.SelectedNode = e.Node
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub TabOnEnterKey(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(e)
        BddMod.TB_KeyEnterToTab(e)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub FocusMarkerTree(ByVal sender As Object, ByVal e As EventArgs)
        Try
            TV_Marker.Focus()
            ' If the tree has no selection yet, the first root marker is selected; an empty tree
            ' leaves it as Nothing.
            If TV_Marker.SelectedNode Is Nothing Then
                If TV_Marker.Nodes.Count > 0 Then
                    TV_Marker.SelectedNode = TV_Marker.Nodes(0)
                End If
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Public Shared Property eInCheck() As GesFineBdd.BddMod.CheckStatus
        Get
            ' The property is Shared, so every F_TCP instance and any outside code that uses it
            ' see a single check state held in _checkStateValue.
            Return _checkStateValue
        End Get

        Set(ByVal value As GesFineBdd.BddMod.CheckStatus)
            _checkStateValue = value
        End Set
    End Property
    '-------------------------------------------------------------------------------
    Private Sub AddMarkerClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Add and modify have both a toolbar and a context-menu handler, and each pair makes the
        ' same BddMod call on TV_Marker.
        BddMod.TVMarkerAdd(TV_Marker)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ModifyMarkerClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVMarkerModify(TV_Marker)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub ModifyMarkerMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVMarkerModify(TV_Marker)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub AddMarkerMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        BddMod.TVMarkerAdd(TV_Marker)
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub DeleteMarkerClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If TV_Marker.SelectedNode IsNot Nothing Then
                ' The marker text is shown in upper case, and the default button is No, so
                ' pressing Enter cancels the delete.
                If BddMod.oMsg.ShowDialog(String.Format(BddMod.oRM.GetString(StringTable.GetString(-1841028014)), TV_Marker.SelectedNode.Text.ToUpper), BddMod.oRM.GetString(StringTable.GetString(-1841024935)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ' RemoveSelectedMarkerUpdates runs first, while the marker is still the
                    ' selected node, and only then does TVMarkerDelete remove it.
                    RemoveSelectedMarkerUpdates()
                    BddMod.TVMarkerDelete(TV_Marker, False)
                End If
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub MergeMarkerClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The confirmation uses the selected marker's text, so it needs a selected node. The
            ' message joins two resource strings with a blank line between them, and the default
            ' button is No.
            If BddMod.oMsg.ShowDialog(String.Format(BddMod.oRM.GetString(StringTable.GetString(-1841027994)), TV_Marker.SelectedNode.Text.ToUpper) + Environment.NewLine + Environment.NewLine + BddMod.oRM.GetString(StringTable.GetString(-1841027974)), BddMod.oRM.GetString(StringTable.GetString(-1841024935)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' As with deletion, pending updates for the selected marker are removed before
                ' TVMarkerMerge changes the tree.
                RemoveSelectedMarkerUpdates()
                BddMod.TVMarkerMerge(TV_Marker, False)
            End If
        Catch Exc As Exception
            BddMod.oMsg.ShowDialog(Exc.Message + Environment.NewLine + Exc.StackTrace, StringTable.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
