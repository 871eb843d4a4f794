' Drives the securities tree view: top-level nodes are lists, their children are securities, and
' each list's checked securities are kept in a SecurityList held in a node Tag. The AfterCheck
' event handler runs the shared check logic only while bGlobalInProgress and bThreadLiveInProgress
' are both False, so code that sets Checked in bulk raises bGlobalInProgress to keep its own
' changes from re-entering it. The check logic keeps one list checked at a time, saves the chosen
' list id to the XML settings, records per-list choices through TVSecuritySetCheckedDefault, then
' refreshes plugin tables and data. TVSecurity_Update goes the other way and reapplies saved check
' marks to the tree. Mouse, key, draw and resize handlers manage selection, tooltips,
' selected-image keys and button width.
Imports System.IO
Imports System.Text
Imports GesFineBdd
Imports GesFineClass
Imports PluginUIInterface

Partial Public Class F_SM
    Inherits Form

#Region "Constructs"
#End Region ' Constructs

#Region "Overrides"
#End Region ' Overrides

#Region "Interface Implementations"
#End Region ' Interface Implementations

#Region "Methods"

    ''' <summary>
    ''' Finds the list node keyed by strSecurityList.iIdList in oTVRef and updates the SecurityList
    ''' in its Tag; only iIdList is read from strSecurityList. Single mode stores -1 on reset,
    ''' otherwise the given id (0 when omitted). Multi mode on reset marks every child id True;
    ''' otherwise it starts from the saved table and overwrites each child's entry with its current
    ''' Checked state, so ids no longer in the tree keep their old value. Example: saved {5:True,
    ''' 9:False}, children 5 unchecked and 7 checked gives {5:False, 9:False, 7:True}.
    ''' </summary>
    Public Sub TVSecuritySetCheckedDefault(ByRef oTVRef As BufferedTreeView, strSecurityList As SecurityList, bResetDefault As Boolean, bUpdateMultiMode As Boolean, bUpdateSingleMode As Boolean, Optional ByVal iIdSecurityCheckedSingleMode As Integer = 0)

        Dim stSecurityList As New SecurityList
        Dim oTreeNodeList As TreeNode = Nothing
        Try

            'Recupere l'element TV associé
            stSecurityList = Nothing
            ' Lists are keyed by their id as text, so list 12 is found under the key "12".
            If oTVRef.Nodes.Item(strSecurityList.iIdList.ToString) IsNot Nothing Then
                oTreeNodeList = oTVRef.Nodes.Item(strSecurityList.iIdList.ToString)
                stSecurityList = oTreeNodeList.Tag
            End If

            ' With no matching node, stSecurityList stays Nothing and nothing is written.
            If oTreeNodeList IsNot Nothing Then

                If bUpdateSingleMode = True Then
                    If bResetDefault = True Then
                        ' -1 stands for no security chosen, the same value TVSecurity_AfterCheck
                        ' passes when a security is unchecked.
                        stSecurityList.iIdSecurityCheckedSingleMode = -1
                    Else
                        stSecurityList.iIdSecurityCheckedSingleMode = iIdSecurityCheckedSingleMode
                    End If
                End If

                If bUpdateMultiMode = True Then
                    Dim htIdSecurityChecked As New Hashtable
                    'Reset ?
                    If bResetDefault = True Then
                        For Each oTreeNode As TreeNode In oTreeNodeList.Nodes
                            ' Child node names must parse as integers; a non-numeric or repeated
                            ' name throws here and the Catch shows it.
                            htIdSecurityChecked.Add(CInt(oTreeNode.Name), True)
                        Next
                    Else
                        If stSecurityList.htIdSecurityCheckedMultiMode IsNot Nothing Then
                            ' Hashtable is a reference type, so the saved table itself is updated
                            ' in place rather than a copy.
                            htIdSecurityChecked = stSecurityList.htIdSecurityCheckedMultiMode
                        End If
                        ' Check states are read from Me.TreeViewSecurity, whatever oTVRef is. A list
                        ' missing from it throws, and the Catch shows it.
                        For Each oTreeNode As TreeNode In Me.TreeViewSecurity.Nodes.Item(strSecurityList.iIdList.ToString).Nodes
                            'L'element est déjà present ?, On le modifie
                            If htIdSecurityChecked.ContainsKey(CInt(oTreeNode.Name)) Then
                                ' Removing then adding replaces the stored value for an id already
                                ' in the table.
                                htIdSecurityChecked.Remove(CInt(oTreeNode.Name))
                                htIdSecurityChecked.Add(CInt(oTreeNode.Name), oTreeNode.Checked)
                            Else
                                htIdSecurityChecked.Add(CInt(oTreeNode.Name), oTreeNode.Checked)
                            End If
                        Next
                    End If
                    stSecurityList.htIdSecurityCheckedMultiMode = htIdSecurityChecked
                End If
                ' The updated list is written back into the Tag of the same node, found again by
                ' its name, so later reads such as TVSecurity_Update see the new state.
                oTVRef.Nodes.Item(oTreeNodeList.Name).Tag = stSecurityList
            End If
        Catch ex As Exception
            ' Any failure is shown as a dialog with message and stack trace, and the Tag is then
            ' left as it was.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the saved check state of every list to its child nodes in TreeViewSecurity. Single
    ''' or multi mode is chosen from SecuritySetting.oMultiOrSingleMode. Lists -1 and -2 are handled
    ''' only when bUniqueCheckBox is True, and bExceptNoCheckBox set to True stops checked lists
    ''' from being scrolled to and selected.
    ''' </summary>
    Private Sub TVSecurity_Update(ByVal oMultiOrSingleMode As MultiOrSingleMode, ByVal bUniqueCheckBox As Boolean, ByVal bExceptNoCheckBox As Boolean)

        Dim htIdSecurityChecked As Hashtable
        Dim iIdSecurityCheckedSingleMode As Integer
        Dim oTVRef As TreeView
        Dim stSecurityList As New SecurityList
        Try
            ' The Tag of TreeViewSecurity holds a second TreeView. It keeps the saved state of each list
            ' by list id. Lists -1 and -2 keep their state in their own node Tag instead.
            oTVRef = Me.TreeViewSecurity.Tag
            'Recupere l'element TV associé
            iIdSecurityCheckedSingleMode = -1
            htIdSecurityChecked = Nothing
            ' Keeps TVSecurity_AfterCheck from reacting to every Checked change made below; it is
            ' cleared at the end and in the Catch.
            SecurityVariable.bGlobalInProgress = True
            For Each oTreeNodeList As TreeNode In Me.TreeViewSecurity.Nodes
                If (oTreeNodeList.Checked) AndAlso (bExceptNoCheckBox = False) Then
                    oTreeNodeList.EnsureVisible()
                    Me.TreeViewSecurity.SelectedNode = oTreeNodeList
                End If
                ' Ordinary lists always pass; lists -1 and -2 pass only when bUniqueCheckBox is
                ' True.
                If ((CInt(oTreeNodeList.Name) <> -1) AndAlso (CInt(oTreeNodeList.Name) <> -2)) OrElse (bUniqueCheckBox = True) Then
                    If (CInt(oTreeNodeList.Name) <> -1) AndAlso (CInt(oTreeNodeList.Name) <> -2) Then
                        ' When the reference tree has no node for this list, the values read for
                        ' the previous list in the loop stay in use; they start as -1 and Nothing.
                        If oTVRef.Nodes.ContainsKey(oTreeNodeList.Name) Then
                            stSecurityList = oTVRef.Nodes.Item(oTreeNodeList.Name).Tag
                            iIdSecurityCheckedSingleMode = stSecurityList.iIdSecurityCheckedSingleMode
                            stSecurityList = oTVRef.Nodes.Item(oTreeNodeList.Name).Tag
                            htIdSecurityChecked = stSecurityList.htIdSecurityCheckedMultiMode
                        End If
                    Else
                        stSecurityList = oTreeNodeList.Tag
                        iIdSecurityCheckedSingleMode = stSecurityList.iIdSecurityCheckedSingleMode
                        stSecurityList = oTreeNodeList.Tag
                        htIdSecurityChecked = stSecurityList.htIdSecurityCheckedMultiMode
                    End If

                    ' Only the child whose id equals the saved id is checked and the rest are
                    ' unchecked, so a saved -1 leaves the list with nothing checked. Example:
                    ' saved 7 checks child "7" and, if its list is checked, selects it.
                    If (SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.eSingleMode) Then
                        For Each oTreeNodeElt As TreeNode In oTreeNodeList.Nodes
                            If CInt(oTreeNodeElt.Name) = iIdSecurityCheckedSingleMode Then
                                oTreeNodeElt.Checked = True
                                If oTreeNodeList.Checked AndAlso (bExceptNoCheckBox = False) Then
                                    oTreeNodeElt.EnsureVisible()
                                    Me.TreeViewSecurity.SelectedNode = oTreeNodeElt
                                End If
                            Else
                                oTreeNodeElt.Checked = False
                            End If

                        Next
                    Else
                        ' Children absent from the saved table, or all of them when there is no
                        ' table, default to checked. Example: table {3:False} with children 3 and
                        ' 4 leaves 3 unchecked and 4 checked.
                        For Each oTreeNodeElt As TreeNode In oTreeNodeList.Nodes
                            'L'element est deja present ?, On le modifie
                            If htIdSecurityChecked IsNot Nothing AndAlso htIdSecurityChecked.ContainsKey(CInt(oTreeNodeElt.Name)) Then
                                oTreeNodeElt.Checked = CBool(htIdSecurityChecked.Item(CInt(oTreeNodeElt.Name)))
                            Else
                                oTreeNodeElt.Checked = True
                            End If
                        Next
                    End If
                End If
            Next
            SecurityVariable.bGlobalInProgress = False

        Catch ex As Exception
            ' Clearing the flag here too keeps a failure from leaving AfterCheck blocked for good.
            SecurityVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Event entry point for check changes. After the shared logic, a change not started by
    ''' TVSecurity_MouseClick (which sets eInCheckNodeMouse) sets eInCheckOuterControl and hands
    ''' that state to SelectStartTempoThread.
    ''' </summary>
    Private Sub TVSecurity_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs)

        Try
            If (SecurityVariable.bGlobalInProgress = False) AndAlso (SecurityVariable.bThreadLiveInProgress = False) Then

                TVSecurity_AfterCheck(e)
                If SecuritySetting.eInCheck <> CheckStatus.eInCheckNodeMouse Then
                    SecuritySetting.eInCheck = CheckStatus.eInCheckOuterControl
                    SelectStartTempoThread(SecuritySetting.eInCheck)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For list nodes the selected image key is the status name plus "Select", such as eFailled
    ''' giving "eFailledSelect"; eNotSharling leaves the key unchanged. Security nodes get their key
    ''' from Get_SecurityIcon. Level 0 Tags must be SecurityList and level 1 Tags SecurityStock, or
    ''' the cast throws and the dialog is shown.
    ''' </summary>
    Private Sub TVSecurity_Draw(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Try
            If e.Node.Level = 0 Then
                Select Case CType(e.Node.Tag, SecurityList).eSList
                    Case SecurityListStatus.eSInit
                        e.Node.SelectedImageKey = SecurityListStatus.eSInit.ToString + "Select"
                    Case SecurityListStatus.eISharing_InProgress
                        e.Node.SelectedImageKey = SecurityListStatus.eISharing_InProgress.ToString + "Select"
                    Case SecurityListStatus.eFailled
                        e.Node.SelectedImageKey = SecurityListStatus.eFailled.ToString + "Select"
                    Case SecurityListStatus.eIntegrityProblem
                        e.Node.SelectedImageKey = SecurityListStatus.eIntegrityProblem.ToString + "Select"
                    Case SecurityListStatus.eNotSharling
                    Case SecurityListStatus.eISharing_Success
                        e.Node.SelectedImageKey = SecurityListStatus.eISharing_Success.ToString + "Select"

                End Select

            End If

            If e.Node.Level = 1 Then
                Dim stSecurityStock As SecurityStock = e.Node.Tag
                Dim stImageKey As String = String.Empty
                Get_SecurityIcon(oIcon.ImageList_s, stSecurityStock, stImageKey)
                e.Node.SelectedImageKey = stImageKey
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only when the tree's selected node, not necessarily the clicked one, is a security. The
    ''' toggle is done while eInCheck is eInCheckNodeMouse so AfterCheck skips the tempo thread;
    ''' being set by code it arrives with action Unknown, so the shared logic skips its own data
    ''' refresh and this method refreshes once itself.
    ''' </summary>
    Private Sub TVSecurity_MouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Try
            If e.Node.TreeView.SelectedNode.Level = 1 Then
                If SecuritySetting.eInCheck = CheckStatus.eIdle Then
                    SecuritySetting.eInCheck = CheckStatus.eInCheckNodeMouse
                    If e.Node.Checked = True Then
                        e.Node.Checked = False
                    Else
                        e.Node.Checked = True
                    End If
                    Update_PluginData(RefreshType.eAll_Process, String.Empty)
                End If
                ' eInCheck returns to eIdle here even when it was not idle on entry.
                SecuritySetting.eInCheck = CheckStatus.eIdle
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A right click makes the node under the pointer the selected node, as a left click does.
    ''' </summary>
    Private Sub TVSecurity_MouseDown(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.TreeViewSecurity.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tooltip only when the pointer moves onto a security whose index differs from
    ''' the last one; leaving securities resets m_LastIndex to -1 so coming back rebuilds it.
    ''' </summary>
    Private Sub TVSecurity_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim oTreeNode As TreeNode
        Dim iItem As Integer
        Dim ex As Exception
        Try

            'Mise a jour du tooltip
            oTreeNode = Me.TreeViewSecurity.GetNodeAt(e.X, e.Y)
            If oTreeNode IsNot Nothing Then

                If oTreeNode.Level = 1 Then
                    iItem = oTreeNode.Index
                    If iItem <> m_LastIndex Then
                        m_LastIndex = iItem
                        If m_ToolTip.Active = True Then
                            m_ToolTip.Active = False
                        End If
                        m_ToolTip.SetToolTip(Me.TreeViewSecurity, Infos_TVSecurity(CType(oTreeNode.Tag, SecurityStock)))
                        m_ToolTip.Active = True
                    End If
                Else
                    m_LastIndex = -1
                    m_ToolTip.Active = False
                End If
            Else
                m_LastIndex = -1
                m_ToolTip.Active = False
            End If

        Catch ex1 As Exception
            ex = ex1
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Builds tooltip text: name, then currency and ISIN lines, then an optional price-source block
    ''' and an optional notes block, each block after a blank line. A source id of 0 means none:
    ''' both ids above 0 give two source lines, only one above 0 gives its own line, and any
    ''' negative id, such as closing -1 with live 3, gives no block. Any error returns an empty
    ''' string.
    ''' </summary>
    Private Function Infos_TVSecurity(ByVal stSecurityStock As SecurityStock) As String

        Dim strReturn As String
        Dim strFormat As String
        Dim strPriceClose As String
        Dim strNotes As String
        Dim ex As Exception
        Try

            ' Each line is built as resource label, strFormat, value.
            strFormat = SpaceEx(1) & C_Barvertical & SpaceEx(1)
            'Source par default
            strPriceClose = String.Empty
            If (stSecurityStock.iSourcePriceClosing > 0) AndAlso (stSecurityStock.iSourcePriceLive > 0) Then
                strPriceClose = System.Environment.NewLine & System.Environment.NewLine & oRM.GetString("NC_BDD0003") & strFormat & Get_SourceFromId(stSecurityStock.iSourcePriceClosing, oConnection, oDataSetMain).stName & System.Environment.NewLine & oRM.GetString("NC_BDD0004") & strFormat & Get_SourceFromId(stSecurityStock.iSourcePriceLive, oConnection, oDataSetMain).stName

            ElseIf (stSecurityStock.iSourcePriceClosing > 0) AndAlso (stSecurityStock.iSourcePriceLive = 0) Then
                strPriceClose = System.Environment.NewLine & System.Environment.NewLine & oRM.GetString("NC_BDD0003") & strFormat & Get_SourceFromId(stSecurityStock.iSourcePriceClosing, oConnection, oDataSetMain).stName

            ElseIf (stSecurityStock.iSourcePriceClosing = 0) AndAlso (stSecurityStock.iSourcePriceLive > 0) Then
                strPriceClose = System.Environment.NewLine & System.Environment.NewLine & oRM.GetString("NC_BDD0004") & strFormat & Get_SourceFromId(stSecurityStock.iSourcePriceLive, oConnection, oDataSetMain).stName

            End If

            strNotes = String.Empty
            ' In VB string comparison Nothing equals String.Empty, so a null note also adds no
            ' block.
            If stSecurityStock.stNotes <> String.Empty Then
                strNotes = System.Environment.NewLine & System.Environment.NewLine & oRM.GetString("NC_BDD0005") & strFormat & System.Environment.NewLine & stSecurityStock.stNotes
            End If


            strReturn = stSecurityStock.stName & System.Environment.NewLine & oRM.GetString("NC_BDD0001") & strFormat & stSecurityStock.stCurrency & System.Environment.NewLine & oRM.GetString("NC_BDD0002") & strFormat & stSecurityStock.stISIN & strPriceClose & strNotes

        Catch ex1 As Exception
            ex = ex1
            strReturn = String.Empty
        End Try

        Return strReturn

    End Function

    ''' <summary>
    ''' On Return the key is consumed, a plugin routine is run with a resource message and True, the
    ''' selection is reloaded from the selected node, plugin tables are updated in multi mode and
    ''' all plugin data is refreshed.
    ''' </summary>
    Private Sub TVSecurity_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim ex As Exception
        Try

            If e.KeyChar = Convert.ToChar(Keys.Return) Then
                e.Handled = True
                Dim arBuffer() As Object = New Object() {oRM.GetString("NC_BDD0006"), True}
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), f.ao(-1176782710), f.ao(-1176782662), arBuffer)
                LoadSelectSecurity(False, False, Me.TreeViewSecurity.SelectedNode, False)
                Update_PluginTables(stSelectSecurity, False, MultiOrSingleMode.eMultiMode)
                Update_PluginData(RefreshType.eAll_Process, String.Empty)
            End If

        Catch ex1 As Exception
            ex = ex1
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The three button handlers here all make the same Expand_PluginSelect call.
    ''' </summary>
    Private Sub Button_UnSelectSecurity_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(stCatRoot_SecuritySetting, True)
    End Sub


    Private Sub Button_SizeUp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(stCatRoot_SecuritySetting, True)
    End Sub


    Private Sub Button_SizeDown_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(stCatRoot_SecuritySetting, True)
    End Sub

    ''' <summary>
    ''' Resizes only when the form sits inside another top-level control, found by its top-level
    ''' handle differing from its own. Example: panel 300, size buttons 30 each, gives 300 - 30 - 30
    ''' - 20 = 220 for the unselect button.
    ''' </summary>
    Private Sub TLPSinglePluginBottom_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Me.TopLevelControl IsNot Nothing AndAlso Me.TopLevelControl.Handle <> Me.Handle Then
                Me.Button_UnSelectSecurity.Width = Me.TLPSinglePluginBottom.Width - Me.Button_SizeDown.Width - Me.Button_SizeUp.Width - 20
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared check logic. Action Unknown means the change came from code, and then the plugin
    ''' routine and the data refresh are skipped. Checking a list unchecks and collapses all others
    ''' and saves its id; unchecking saves 0. Changing a security records the list state and makes
    ''' sure its parent list is checked.
    ''' </summary>
    Private Sub TVSecurity_AfterCheck(ByVal e As TreeViewEventArgs)

        Dim ex As Exception
        Try

            Dim arBuffer() As Object
            If e.Action <> TreeViewAction.Unknown Then
                arBuffer = New Object() {oRM.GetString("NC_BDD0006"), True}
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), f.ao(-1176782710), f.ao(-1176782662), arBuffer)
            End If

            ' Layout is suspended until the end and is resumed in the Catch too.
            Me.TreeViewSecurity.SuspendLayout()

            Dim oTreeNodeModified As TreeNode = e.Node

            Dim stSecurityList As New SecurityList
            If oTreeNodeModified.Level = 0 Then
                If oTreeNodeModified.Checked Then
                    ' Unchecking the other lists would otherwise re-enter AfterCheck once per
                    ' list.
                    SecurityVariable.bGlobalInProgress = True
                    For Each oTreeNode As TreeNode In Me.TreeViewSecurity.Nodes
                        If oTreeNode Is oTreeNodeModified Then
                            oTreeNode.ForeColor = GesFineColor.ColorTextSelect
                            If SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.eSingleMode Then
                                oTreeNode.Expand()
                            End If
                        Else
                            oTreeNode.Checked = False
                            oTreeNode.ForeColor = GesFineColor.ColorText
                            oTreeNode.Collapse()
                        End If
                    Next
                    SecurityVariable.bGlobalInProgress = False

                    If SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.eSingleMode Then
                        ' stMultiOrSingleTicking keeps the single mode list and
                        ' stMultiOrSingleSelect the multi mode list; 0 means no list.
                        SetXml_KeyValue(stMultiOrSingleTicking, CInt(oTreeNodeModified.Name), stCatRoot_SecuritySetting)
                    Else
                        SetXml_KeyValue(stMultiOrSingleSelect, CInt(oTreeNodeModified.Name), stCatRoot_SecuritySetting)
                    End If

                Else
                    oTreeNodeModified.Collapse()
                    oTreeNodeModified.ForeColor = GesFineColor.ColorText
                    If SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.eSingleMode Then
                        SetXml_KeyValue(stMultiOrSingleTicking, 0, stCatRoot_SecuritySetting)
                    Else
                        SetXml_KeyValue(stMultiOrSingleSelect, 0, stCatRoot_SecuritySetting)
                    End If
                End If

                Update_PluginTables(stSelectSecurity, True, SecuritySetting.oMultiOrSingleMode)
                If e.Action <> TreeViewAction.Unknown Then
                    Update_PluginData(RefreshType.eAll_Process, String.Empty)
                End If

                ' If the node has left the tree after the table update, the node with the same
                ' name in TreeViewSecurity is selected instead.
                If oTreeNodeModified.TreeView Is Nothing Then oTreeNodeModified = Me.TreeViewSecurity.Nodes.Item(oTreeNodeModified.Name)
                If Not oTreeNodeModified Is Nothing Then
                    oTreeNodeModified.TreeView.SelectedNode = oTreeNodeModified
                End If
            Else
                ' The parent's SecurityList supplies the list id used to find the list node.
                stSecurityList = CType(oTreeNodeModified.Parent.Tag, SecurityList)

                If SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.eSingleMode Then
                    Dim iIdSelected As Integer
                    If (oTreeNodeModified.Checked) Then
                        SecurityVariable.bGlobalInProgress = True
                        ' In single mode checking one security unchecks its siblings and colours
                        ' it; iIdSelected is its id, or -1 when it was unchecked.
                        Treeview_NoCheckExceptOne(oTreeNodeModified.Parent.Nodes, oTreeNodeModified, False, GesFineColor.ColorTextSelect, 1, SecurityVariable.bGlobalInProgress)
                        SecurityVariable.bGlobalInProgress = False
                        iIdSelected = CInt(oTreeNodeModified.Name)
                    Else
                        iIdSelected = -1
                    End If
                    TVSecuritySetCheckedDefault(Me.TreeViewSecurity, stSecurityList, False, False, True, iIdSelected)
                Else
                    ' Multi mode saves the checked state of every child of the list.
                    TVSecuritySetCheckedDefault(Me.TreeViewSecurity, stSecurityList, False, True, False, 0)
                End If

                If (oTreeNodeModified.Parent.Checked = False) Then
                    ' Checking the parent raises AfterCheck again, so the list branch also runs
                    ' and unchecks the other lists.
                    oTreeNodeModified.Parent.Checked = True
                End If

                Update_PluginTables(stSelectSecurity, True, SecuritySetting.oMultiOrSingleMode)
                If e.Action <> TreeViewAction.Unknown Then
                    ' A user change clears oMyNodeClick; a change made by code keeps the node so
                    ' the selection goes back to it below.
                    oMyNodeClick = Nothing
                    Update_PluginData(RefreshType.eAll_Process, String.Empty)
                Else
                    oMyNodeClick = oTreeNodeModified
                End If

                ' A detached node is found again under its list id and its own name.
                If oTreeNodeModified.TreeView Is Nothing Then oTreeNodeModified = Me.TreeViewSecurity.Nodes.Item(stSecurityList.iIdList.ToString).Nodes.Item(oTreeNodeModified.Name)
                If Not oTreeNodeModified Is Nothing Then
                    If oMyNodeClick IsNot Nothing Then
                        oTreeNodeModified.TreeView.SelectedNode = oMyNodeClick
                    Else
                        oTreeNodeModified.TreeView.SelectedNode = oTreeNodeModified
                    End If
                    oTreeNodeModified.TreeView.SelectedNode.EnsureVisible()
                End If
            End If

            Me.TreeViewSecurity.ResumeLayout()
            ' The display is refreshed only after layout has resumed.
            Refresh_Display()

        Catch ex1 As Exception
            ex = ex1
            SecurityVariable.bGlobalInProgress = False
            Me.TreeViewSecurity.ResumeLayout()
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, Nothing)
        End Try

    End Sub

#End Region ' Methods

#Region "Properties"

#End Region ' Properties

#Region "Attributes & Shared Attributes"

    ''' <summary>
    ''' Security node last changed by code rather than the user; it decides which node ends up
    ''' selected after a check change.
    ''' </summary>
    Private oMyNodeClick As TreeNode
    Private oToolTip As ToolTip
    Private iIndexItemToolTip As Integer

#End Region ' Attributes & Shared Attributes

End Class
