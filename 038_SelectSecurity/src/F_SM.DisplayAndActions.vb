' Manages the security-selection form's tree of lists and securities. It switches between
' single-list and multi-list display, and it adds, modifies, copies, opens a board for or deletes
' the selected node. Root nodes carry a SecurityList in their Tag and child nodes carry a
' SecurityStock, so each action on a selected node checks the node's level before casting the Tag.
' Edits open F_LS or F_S dialogs with this form as owner. Deletes run SQL through oConnection,
' prune the model TreeView held in TreeViewSecurity.Tag, then refresh plugin data. Every exception
' is shown with its stack trace through oMsg.
Imports System.Data.SQLite
Imports GesFineBdd
Imports GesFineBdd.BddMod
Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

#Region "CONTROLS ROUTINES"

#Region "DisplayMode"
    ''' <summary>
    ''' Acts only when the requested mode differs from SecuritySetting.oMultiOrSingleMode, so asking
    ''' for the current mode does nothing. bInternalUsage True keeps the current node checks and
    ''' skips saving; only the menus and the item-check pass are updated.
    ''' </summary>
    Private Sub SetDisplay(ByVal eDisplayMode As BddMod.MultiOrSingleMode, ByVal bInternalUsage As Boolean)
        Dim oNode As System.Windows.Forms.TreeNode
        Dim oNode2 As System.Windows.Forms.TreeNode
        Dim oEx As Exception

        Try
            ' Single mode disables the four display menu items and Multi mode enables them again,
            ' so their Enabled state tracks the stored mode.
            Select Case eDisplayMode
                Case BddMod.MultiOrSingleMode.Single
                    If SecuritySetting.oMultiOrSingleMode = BddMod.MultiOrSingleMode.Multi Then
                        SecuritySetting.oMultiOrSingleMode = BddMod.MultiOrSingleMode.Single

                        GUI_ISINToolStripMenuItem.Enabled = False
                        DisplayLocal_SubMenuNameToolStripMenuItem.Enabled = False
                        DisplayOnGestockToolStripMenuItem.Enabled = False
                        DisplayLocal_SubListToolStripMenuItem.Enabled = False

                        Me.TreeViewSecurity.SuspendLayout()

                        If bInternalUsage = False Then
                            ' Raised around the programmatic check changes and lowered afterwards.
                            ' The catch also lowers it, so an exception inside the loop does not
                            ' leave it set.
                            SecurityVariable.bGlobalInProgress = True

                            ' Only root nodes are visited. Root names must parse as integers, or
                            ' CInt throws and the catch reports it. For example, with a stored
                            ' SSelectLastList of 7 and roots named 3, 7 and 12, only root 7 ends
                            ' up checked, highlighted and expanded.
                            For Each oNode In TreeViewSecurity.Nodes
                                ' The XML key is read again for each root, not once before the
                                ' loop.
                                If CInt(oNode.Name) = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "SSelectLastList", cG_MsgBox_Caption) Then
                                    oNode.Checked = True
                                    oNode.ForeColor = GesFineColor.ColorTextSelect
                                    oNode.Expand()
                                Else
                                    oNode.Checked = False
                                    oNode.ForeColor = GesFineColor.ColorText
                                    oNode.Collapse()
                                End If
                            Next


                            SecurityVariable.bGlobalInProgress = False
                        End If


                        ' Called after the root checks are set, so the item pass sees the new mode
                        ' and the final root states.
                        Call SetDisplay_ItemChecked(SecuritySetting.oMultiOrSingleMode, True, bInternalUsage)

                        Me.TreeViewSecurity.ResumeLayout()

                        If bInternalUsage = False Then
                            ' Saving happens only after ResumeLayout, and only for user-driven
                            ' switches.
                            Call Save_SelectSecurityModel_List()
                        End If
                    End If
                Case BddMod.MultiOrSingleMode.Multi
                    If SecuritySetting.oMultiOrSingleMode = BddMod.MultiOrSingleMode.Single Then
                        SecuritySetting.oMultiOrSingleMode = BddMod.MultiOrSingleMode.Multi

                        GUI_ISINToolStripMenuItem.Enabled = True
                        DisplayLocal_SubMenuNameToolStripMenuItem.Enabled = True
                        DisplayOnGestockToolStripMenuItem.Enabled = True
                        DisplayLocal_SubListToolStripMenuItem.Enabled = True

                        Me.TreeViewSecurity.SuspendLayout()

                        If bInternalUsage = False Then
                            SecurityVariable.bGlobalInProgress = True

                            For Each oNode In TreeViewSecurity.Nodes
                                ' Multi mode restores the root named by SSelectMultiList instead
                                ' of SSelectLastList. That root is checked and coloured but,
                                ' unlike in single mode, collapsed like all the others.
                                If CInt(oNode.Name) = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "SSelectMultiList", cG_MsgBox_Caption) Then
                                    oNode.Checked = True
                                    oNode.ForeColor = GesFineColor.ColorTextSelect
                                    oNode.Collapse()
                                Else
                                    oNode.Checked = False
                                    oNode.ForeColor = GesFineColor.ColorText
                                    oNode.Collapse()
                                End If
                            Next

                            SecurityVariable.bGlobalInProgress = False
                        End If

                        Call SetDisplay_ItemChecked(SecuritySetting.oMultiOrSingleMode, True, bInternalUsage)

                        Me.TreeViewSecurity.ResumeLayout()

                        If bInternalUsage = False Then
                            Call Save_SelectSecurityModel_List()
                        End If
                    End If
            End Select
        Catch ex As Exception
            SecurityVariable.bGlobalInProgress = False

            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, cG_MsgBox_Caption)
        End Try
    End Sub
#End Region

#Region "Actions"
    ''' <summary>
    ''' Opens F_LS in RequestAdd mode with this form's handle as parent. It needs no selection,
    ''' unlike the other actions.
    ''' </summary>
    Private Sub Add_SecurityList()
        Try
            Dim oF_LS As New F_LS
            oF_LS.eFormType = BddMod.FormType.RequestAdd
            oF_LS.oHandleParent = Me.Handle
            oF_LS.Add(Me)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, cG_MsgBox_Caption)
        End Try
    End Sub

    ''' <summary>
    ''' The F_S dialog steps compile only when F_S_IN_BUILD is defined. Otherwise the method
    ''' contains just the Try block.
    ''' </summary>
    Private Sub Add_Security()
        Try
#If F_S_IN_BUILD Then ' F_S and F_SBoard are left out of the build (README, "Parts and files not in the build")
            Dim oF_S As New F_S
            oF_S.eFormType = BddMod.FormType.Add
            oF_S.oHandleParent = Me.Handle
            oF_S.Add(Me)
#End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, cG_MsgBox_Caption)
        End Try
    End Sub

    ''' <summary>
    ''' Root nodes are renamed through F_LS, but only when their list type is User. Indice and other
    ''' list types only get a refusal message. Child nodes are edited through F_S, passing their
    ''' SecurityStock with SItem.None and 0.
    ''' </summary>
    Private Sub Modify_SelectedItem()
        Try
            If TreeViewSecurity.SelectedNode IsNot Nothing Then
                ' With HideSelection off, the selected node stays highlighted while the dialog has
                ' focus. It is switched back on after the dialog and in the catch.
                TreeViewSecurity.HideSelection = False

                If TreeViewSecurity.SelectedNode.Level = 0 Then
                    Dim oList As BddMod.SecurityList
                    oList = CType(TreeViewSecurity.SelectedNode.Tag, BddMod.SecurityList)

                    Select Case oList.eSList
                        Case BddMod.SList.User
                            Dim oF_LS As F_LS
                            oF_LS = New F_LS
                            oF_LS.eFormType = BddMod.FormType.ModifyName
                            oF_LS.oHandleParent = Me.Handle
                            oF_LS.Modify(Me)
                        Case BddMod.SList.Indice
                            oMsg.ShowDialog(String.Format(oRM.GetString(""), TreeViewSecurity.SelectedNode.Text.ToUpper()) & System.Environment.NewLine & System.Environment.NewLine & oRM.GetString(""), oRM.GetString(""), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Case Else
                            oMsg.ShowDialog(String.Format(oRM.GetString(""), TreeViewSecurity.SelectedNode.Text.ToUpper()) & System.Environment.NewLine & System.Environment.NewLine & oRM.GetString(""), oRM.GetString(""), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End Select
                Else
                    Dim oStock As BddMod.SecurityStock
#If F_S_IN_BUILD Then ' F_S and F_SBoard are left out of the build (README, "Parts and files not in the build")
                    Dim oF_S As F_S
                    oStock = CType(TreeViewSecurity.SelectedNode.Tag, BddMod.SecurityStock)
                    oF_S = New F_S
                    oF_S.eFormType = BddMod.FormType.Modify
                    oF_S.oHandleParent = Me.Handle
                    oF_S.ModifyCopy(Me, oStock, BddMod.SItem.None, 0)
#End If
                End If

                TreeViewSecurity.HideSelection = True
                ' Focus goes back to the containing form once the dialog call returns.
                Me.ParentForm.Select()
                Me.ParentForm.Focus()
            End If
        Catch ex As Exception
            TreeViewSecurity.HideSelection = True
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, cG_MsgBox_Caption)
        End Try
    End Sub

    ''' <summary>
    ''' Works for either level. A child node resolves to its parent root, so the board always
    ''' receives the SecurityList of the list that contains the selection.
    ''' </summary>
    Private Sub Open_SecurityBoard()
#If F_S_IN_BUILD Then ' F_S and F_SBoard are left out of the build (README, "Parts and files not in the build")
        Dim oF_SBoard As F_SBoard
#End If
        Dim oNode As System.Windows.Forms.TreeNode
        Dim oList As BddMod.SecurityList
        Dim oEx As Exception

        Try
            If TreeViewSecurity.SelectedNode IsNot Nothing Then
                TreeViewSecurity.HideSelection = False

                If TreeViewSecurity.SelectedNode.Level = 0 Then
                    oNode = TreeViewSecurity.SelectedNode
                Else
                    ' The tree has only two levels, so a child's Parent is always the root that
                    ' carries the SecurityList.
                    oNode = TreeViewSecurity.SelectedNode.Parent
                End If

                oList = CType(oNode.Tag, BddMod.SecurityList)

#If F_S_IN_BUILD Then ' F_S and F_SBoard are left out of the build (README, "Parts and files not in the build")
                oF_SBoard = New F_SBoard
                oF_SBoard.oHandleParent = Me.Handle
                oF_SBoard.Open(Me, oList)
#End If

                TreeViewSecurity.HideSelection = True
            End If
        Catch oEx
            TreeViewSecurity.HideSelection = True
            oMsg.ShowDialog(oEx.Message & System.Environment.NewLine & oEx.StackTrace, cG_MsgBox_Caption)
        End Try
    End Sub

    ''' <summary>
    ''' Only a selected child node (level 1) does anything; a selected root is ignored.
    ''' </summary>
    Private Sub Copy_Security()
#If F_S_IN_BUILD Then ' F_S and F_SBoard are left out of the build (README, "Parts and files not in the build")
        Dim oF_S As F_S
#End If
        Dim oStock As BddMod.SecurityStock
        Dim oEx As Exception

        Try
            If TreeViewSecurity.SelectedNode IsNot Nothing Then
                TreeViewSecurity.HideSelection = False

                If TreeViewSecurity.SelectedNode.Level = 1 Then
                    oStock = CType(TreeViewSecurity.SelectedNode.Tag, BddMod.SecurityStock)

                    ' The list index, the three price and indice source codes, the ISIN and the
                    ' name are cleared. The copy dialog therefore starts with the other settings
                    ' but without identity or source codes.
                    oStock.iIndiceListe = 0
                    oStock.stCodeSourcePriceClosing = String.Empty
                    oStock.stCodeSourcePriceLive = String.Empty
                    oStock.stCodeSourceIndiceLive = String.Empty
                    oStock.stISIN = String.Empty
                    oStock.stName = String.Empty

#If F_S_IN_BUILD Then ' F_S and F_SBoard are left out of the build (README, "Parts and files not in the build")
                    oF_S = New F_S
                    oF_S.eFormType = BddMod.FormType.Copy
                    oF_S.oHandleParent = Me.Handle
                    oF_S.ModifyCopy(Me, oStock, BddMod.SItem.None, 0)
#End If
                End If

                TreeViewSecurity.HideSelection = True
            End If
        Catch oEx
            TreeViewSecurity.HideSelection = True
            oMsg.ShowDialog(oEx.Message & System.Environment.NewLine & oEx.StackTrace, cG_MsgBox_Caption)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses to delete while any of the three import flags from Get_StatusImport is set, and
    ''' shows an information message instead. Otherwise it branches on node level and on the list
    ''' type of the root involved.
    ''' </summary>
    Private Sub Delete_SelectedItem()
        Dim oStatutImport As BddMod.StatutImport
        Dim oList As BddMod.SecurityList
        Dim bChecked As Boolean
        Dim oTreeView As System.Windows.Forms.TreeView
        Dim stSQL As String
        Dim oStock As BddMod.SecurityStock
        Dim oParentList As BddMod.SecurityList
        Dim stSQLSecurity As String
        Dim bRefresh As Boolean
        Dim oTreeViewModel As System.Windows.Forms.TreeView
        Dim iInIndice As Integer, iInTSO As Integer
        Dim bRefreshAll As Boolean
        Dim oRow As DataRow
        Dim oEx As Exception

        Try
            oStatutImport = BddMod.Get_StatusImport(oConnection, oDataSetMain)

            If Not oStatutImport.bImportData AndAlso Not oStatutImport.bImportPrice AndAlso Not oStatutImport.bImportIndice Then
                If TreeViewSecurity.SelectedNode IsNot Nothing Then
                    TreeViewSecurity.HideSelection = False

                    ' A root node can be deleted only when it is a User list. Deletion needs
                    ' confirmation, and the dialog defaults to No through Button2. Indice and
                    ' other list types only show a refusal message.
                    If TreeViewSecurity.SelectedNode.Level = 0 Then
                        oList = CType(TreeViewSecurity.SelectedNode.Tag, BddMod.SecurityList)

                        Select Case oList.eSList
                            Case BddMod.SList.User
                                If oMsg.ShowDialog(String.Format(oRM.GetString(""), TreeViewSecurity.SelectedNode.Text.ToUpper()), oRM.GetString(""), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                    BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, ""), "", "", New Object() {oRM.GetString(""), True})

                                    ' The statement is built by concatenating the list id, then
                                    ' executed against oConnection.
                                    stSQL = "" & CStr(oList.iIdList) & ""
                                    BddMod.ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)

                                    ' Read before the node is removed from the model, because it
                                    ' decides which refresh follows.
                                    bChecked = TreeViewSecurity.SelectedNode.Checked

                                    ' The model tree is the TreeView kept in
                                    ' TreeViewSecurity.Tag. Its root nodes are keyed by the
                                    ' list id as a string. If no node has that key, Remove fails
                                    ' and the catch handles it.
                                    oTreeView = CType(TreeViewSecurity.Tag, System.Windows.Forms.TreeView)
                                    oTreeView.Nodes(oList.iIdList.ToString()).Remove()
                                    ' The model tree is refreshed after the node is removed from
                                    ' it.
                                    Call Refresh_TreeViewModel(oTreeView)

                                    ' A checked list was feeding the plugin data, so all of it is
                                    ' reloaded. An unchecked list only needs the plugin routine
                                    ' called with True.
                                    If bChecked Then
                                        BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)
                                    Else
                                        BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, ""), "", "", New Object() {True})
                                    End If
                                End If
                            Case BddMod.SList.Indice
                                oMsg.ShowDialog(String.Format(oRM.GetString(""), TreeViewSecurity.SelectedNode.Text.ToUpper()) & System.Environment.NewLine & System.Environment.NewLine & String.Format(oRM.GetString(""), TreeViewSecurity.SelectedNode.Text.ToUpper()), oRM.GetString(""), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            Case Else
                                oMsg.ShowDialog(String.Format(oRM.GetString(""), TreeViewSecurity.SelectedNode.Text.ToUpper()) & System.Environment.NewLine & System.Environment.NewLine & oRM.GetString(""), oRM.GetString(""), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        End Select
                    Else
                        ' For a child node, the action depends on the parent root's list type. A
                        ' User list only loses the membership, an Indice list refuses, and any
                        ' other type tries to delete the security itself.
                        oStock = CType(TreeViewSecurity.SelectedNode.Tag, BddMod.SecurityStock)
                        oParentList = CType(TreeViewSecurity.SelectedNode.Parent.Tag, BddMod.SecurityList)

                        Select Case oParentList.eSList
                            Case BddMod.SList.User
                                If oMsg.ShowDialog(String.Format(oRM.GetString(""), oStock.stName.ToUpper(), oParentList.stList.ToUpper()), oRM.GetString(""), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                    BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, ""), "", "", New Object() {oRM.GetString(""), True})

                                    ' Combines the parent list id and the security id, so only
                                    ' this list's link to the security is targeted.
                                    stSQLSecurity = "" & CStr(oParentList.iIdList) & "" & CStr(oStock.iIdSecurity) & ""
                                    BddMod.ExecuteSQLNonQuery(stSQLSecurity, oConnection, True, True, True, Nothing, String.Empty)

                                    bRefresh = False
                                    ' A full plugin refresh is needed only when both the list and
                                    ' the security were checked. For example, a checked list with
                                    ' an unchecked security takes the lighter plugin call.
                                    If TreeViewSecurity.SelectedNode.Parent.Checked AndAlso TreeViewSecurity.SelectedNode.Checked Then
                                        bRefresh = True
                                    End If

                                    oTreeViewModel = CType(TreeViewSecurity.Tag, System.Windows.Forms.TreeView)
                                    ' Both keys must exist in the model tree, under the list id
                                    ' and then the security id as strings. Otherwise Nodes(...)
                                    ' returns Nothing and the Remove call throws into the catch.
                                    oTreeViewModel.Nodes(oParentList.iIdList.ToString()).Nodes(oStock.iIdSecurity.ToString()).Remove()
                                    Call Refresh_TreeViewModel(oTreeViewModel)

                                    If bRefresh Then
                                        BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)
                                    Else
                                        BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, ""), "", "", New Object() {True})
                                    End If
                                End If
                            Case BddMod.SList.Indice
                                oMsg.ShowDialog(oRM.GetString("") & System.Environment.NewLine & System.Environment.NewLine & String.Format(oRM.GetString(""), oStock.stName.ToUpper()), oRM.GetString(""), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            Case Else
                                ' The security is deleted only when it is neither in a TSO nor in
                                ' an indice. Both counters start at 0 so that the branch with list
                                ' type None, which sets only iInTSO, still has a defined
                                ' iInIndice.
                                If oMsg.ShowDialog(String.Format(oRM.GetString(""), oStock.stName.ToUpper()), oRM.GetString(""), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                    iInTSO = 0
                                    iInIndice = 0

                                    If oParentList.eSList = BddMod.SList.None Then
                                        ' Setting iInTSO to 1 for a list of type None forces the
                                        ' TSO refusal message, so a security under such a list can
                                        ' never be deleted here.
                                        iInTSO = 1
                                    Else
                                        iInTSO = BddMod.Ctrl_IfExistTSO(oStock.iIdSecurity)
                                        iInIndice = BddMod.Ctrl_IfSecurityIsInIndice(oStock.iIdSecurity)
                                    End If

                                    ' Proceeds only when the sum is 0. For example, iInTSO 0 and
                                    ' iInIndice 2 give 2, so the indice message is shown. Any
                                    ' positive iInTSO shows the TSO message first.
                                    If iInTSO + iInIndice = 0 Then
                                        BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, ""), "", "", New Object() {oRM.GetString(""), True})

                                        stSQLSecurity = "" & CStr(oStock.iIdSecurity) & ""
                                        BddMod.ExecuteSQLNonQuery(stSQLSecurity, oConnection, True, True, True, Nothing, String.Empty)

                                        ' Rows.Find searches by the table's primary key. The row
                                        ' is removed from the live data only if both the table and
                                        ' the row exist, so a security with no live row is
                                        ' skipped.
                                        If oDataSetLive.Tables("") IsNot Nothing Then
                                            oRow = oDataSetLive.Tables("").Rows.Find(oStock.iIdSecurity)
                                            If oRow IsNot Nothing Then
                                                oRow.Delete()
                                            End If
                                        End If

                                        bRefreshAll = False
                                        ' Checked state is read before LoadSelectSecurity rebuilds
                                        ' the tree, so the decision uses the nodes the user
                                        ' confirmed on.
                                        If TreeViewSecurity.SelectedNode.Parent.Checked AndAlso TreeViewSecurity.SelectedNode.Checked Then
                                            bRefreshAll = True
                                        End If

                                        ' A security deleted outright can sit under several lists,
                                        ' so the whole selection is reloaded instead of pruning a
                                        ' single model node.
                                        Call LoadSelectSecurity(False, False, Nothing, False)

                                        If bRefreshAll Then
                                            BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)
                                        Else
                                            BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, ""), "", "", New Object() {True})
                                        End If
                                    ElseIf iInTSO > 0 Then
                                        oMsg.ShowDialog(oRM.GetString("") & System.Environment.NewLine & System.Environment.NewLine & String.Format(oRM.GetString(""), oStock.stName.ToUpper()), oRM.GetString(""), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                    Else
                                        oMsg.ShowDialog(oRM.GetString("") & System.Environment.NewLine & System.Environment.NewLine & String.Format(oRM.GetString(""), oStock.stName.ToUpper()), oRM.GetString(""), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                    End If
                                End If
                        End Select
                    End If

                    TreeViewSecurity.HideSelection = True
                End If
            Else
                ' Reached when an import is running; nothing is changed.
                oMsg.ShowDialog(oRM.GetString(""), oRM.GetString(""), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Catch oEx
            ' Restores the highlight behaviour on any failure, including failed node lookups in
            ' the model tree.
            TreeViewSecurity.HideSelection = True
            oMsg.ShowDialog(oEx.Message & System.Environment.NewLine & oEx.StackTrace, cG_MsgBox_Caption)
        End Try
    End Sub
#End Region

#End Region
End Class
