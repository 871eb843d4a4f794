' Shows the third parties of the accounts linked to plugin "316" in a two-root tree and lets the
' user tick, untick, edit and purge them. The debit root is keyed "False" and the credit root
' "True". Handler_F_TPM wires the events, Translate_F_TPM and Presentation_F_TPM set texts and
' looks, and LoadSelectThirdParty rebuilds the tree from ThirdPartyMoneyTable rows, grouping rows
' that share a decrypted name into one node. Check, edit and purge paths recolor the nodes,
' refresh CheckLabel and push the selection on through Update_PluginTables and Update_PluginData.
' ThirdPartyVariable.bGlobalInProgress silences AfterCheck while code sets Checked,
' ThirdPartySetting.bKeepUnTicked keeps unticked nodes unticked across a rebuild, and
' ThirdPartySetting.eInCheck coordinates double-click toggles with AfterCheck.
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor

Partial Public Class SelectThirdPartyForm

#Region "Declaration"

    ''' <summary>
    ''' Delegate types matching the translate, presentation, reload, check-all and label-refresh
    ''' routines, so these routines, private ones included, can be called from outside the class,
    ''' for example through Control.Invoke.
    ''' </summary>
    Public Delegate Sub Translate_F_TPMDelegateHandler(ByVal oF_TPM As SelectThirdPartyForm)
    Public Delegate Sub Presentation_F_TPMDelegateHandler(ByVal oF_TPM As SelectThirdPartyForm)
    Public Delegate Sub LoadSelectThirdPartyDelegateHandler()
    Public Delegate Sub SelectThirdPartyAllCheckDelegateHandler()
    Public Delegate Sub SelectThirdPartyUpdateLabelDelegateHandler()

    ''' <summary>
    ''' Each field is pre-bound to its routine; the two Boolean functions bind to Sub delegates
    ''' through Visual Basic's relaxed delegate conversion, which drops their return value.
    ''' </summary>
    Public Translate_F_TPMDelegate As Translate_F_TPMDelegateHandler = AddressOf Translate_F_TPM
    Public Presentation_F_TPMDelegate As Presentation_F_TPMDelegateHandler = AddressOf Presentation_F_TPM
    Public LoadSelectThirdPartyDelegate As LoadSelectThirdPartyDelegateHandler = AddressOf LoadSelectThirdParty
    Public SelectThirdPartyAllCheckDelegate As SelectThirdPartyAllCheckDelegateHandler = AddressOf SelectThirdPartyAllCheck
    Public SelectThirdPartyUpdateLabelDelegate As SelectThirdPartyUpdateLabelDelegateHandler = AddressOf SelectThirdPartyUpdateLabel

#End Region

#Region "Event"

    ''' <summary>
    ''' Attaches every control and menu handler, but only while the control has not yet been
    ''' created; a call after creation wires nothing, so it must run before the form is shown.
    ''' </summary>
    Public Sub Handler_F_TPM()

        Try
            If Me.Created = False Then

                ' The header label, the check label and the empty left panel all route to
                ' Expand_PluginSelect, so a click anywhere on the header expands this selection
                ' pane.
                AddHandler ThirdPartyLabel.Click, AddressOf ThirdPartyLabel_Click
                AddHandler CheckLabel.Click, AddressOf CheckLabel_Click
                AddHandler SplitMain.Panel1.Click, AddressOf SplitMainPanel1_Click

                AddHandler ThirdPartyTree.AfterCheck, AddressOf ThirdPartyTree_AfterCheck
                AddHandler ThirdPartyTree.AfterSelect, AddressOf ThirdPartyTree_AfterSelect
                AddHandler ThirdPartyTree.NodeMouseDoubleClick, AddressOf ThirdPartyTree_NodeMouseDoubleClick
                AddHandler ThirdPartyTree.NodeMouseClick, AddressOf ThirdPartyTree_NodeMouseClick

                AddHandler ModifyButton.Click, AddressOf ModifyButton_Click
                AddHandler AllCheckButton.Click, AddressOf AllCheckButton_Click
                AddHandler NoCheckButton.Click, AddressOf NoCheckButton_Click
                AddHandler CollapseButton.Click, AddressOf CollapseButton_Click
                AddHandler ExpandButton.Click, AddressOf ExpandButton_Click
                AddHandler ToolBar.MouseHover, AddressOf ToolBar_MouseHover

                AddHandler ModifyMenuItem.Click, AddressOf ModifyMenuItem_Click
                AddHandler AllCheckMenuItem.Click, AddressOf AllCheckMenuItem_Click
                AddHandler NoCheckMenuItem.Click, AddressOf NoCheckMenuItem_Click
                AddHandler CollapseMenuItem.Click, AddressOf CollapseMenuItem_Click
                AddHandler ExpandMenuItem.Click, AddressOf ExpandMenuItem_Click
                AddHandler PurgeMenuItem.Click, AddressOf PurgeMenuItem_Click

                AddHandler TreeContextMenu.Opening, AddressOf TreeContextMenu_Opening
                AddHandler TreeContextMenu.Closed, AddressOf TreeContextMenu_Closed

            End If
        Catch ex As Exception
            ' Every handler in this class reports an exception the same way, as a dialog with the
            ' message and stack trace, titled with the control name.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Applies localized texts from oRM; the context-menu items reuse the same resource keys as the
    ''' matching toolbar buttons. Any exception makes it return False with no dialog.
    ''' </summary>
    Public Function Translate_F_TPM(ByVal oF_TPM As SelectThirdPartyForm) As Boolean

        Try
            oF_TPM.ThirdPartyLabel.Text = oRM.GetString("L_TP_Text")
            oF_TPM.ExpandButton.Text = oRM.GetString("Btn_TP_Expand_Txt")
            oF_TPM.CollapseButton.Text = oRM.GetString("Btn_TP_Collapse_Txt")
            oF_TPM.AllCheckButton.Text = oRM.GetString("Btn_TP_AllCheck_Text")
            oF_TPM.NoCheckButton.Text = oRM.GetString("Btn_TP_NoCheck_Text")
            oF_TPM.ModifyButton.Text = oRM.GetString("Btn_TP_Modify_Txt")

            oF_TPM.AllCheckMenuItem.Text = oRM.GetString("Btn_TP_AllCheck_Text")
            oF_TPM.NoCheckMenuItem.Text = oRM.GetString("Btn_TP_NoCheck_Text")
            oF_TPM.ExpandMenuItem.Text = oRM.GetString("Btn_TP_Expand_Txt")
            oF_TPM.CollapseMenuItem.Text = oRM.GetString("Btn_TP_Collapse_Txt")
            oF_TPM.PurgeMenuItem.Text = oRM.GetString("TSMI_TP_Purge")

            ' Plugin tables are refreshed only once the window handle exists; a call before that
            ' changes the texts only.
            If oF_TPM.IsHandleCreated = True Then
                Update_PluginTables(Me.Name, False, MultiOrSingleMode.Multi)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sets fonts, scaling, icons and colors, and returns False on any failure. The cast at the
    ''' next line needs the parent form to sit directly in a TableLayoutPanel; any other parent type
    ''' throws and ends here with False.
    ''' </summary>
    Public Function Presentation_F_TPM(ByVal oF_TPM As SelectThirdPartyForm) As Boolean

        Try
            oF_TPM.Font = oFontMain
            Set_ScalePanel(oF_TPM, oF_TPM.Controls, CType(oF_TPM.ParentForm.Parent, TableLayoutPanel))
            ' CheckLabel gets a bold variant of the main font at the same size, so the check
            ' summary stands out from the title label.
            oF_TPM.CheckLabel.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' ImageList_tp must hold the keys "icon_thirdpartylevel0.ico",
            ' "icon_thirdpartylevel1.ico" and "icon_addresslevel1.ico", which LoadSelectThirdParty
            ' and ThirdPartyTree_AfterSelect pass as image keys.
            oF_TPM.ThirdPartyTree.ImageList = oIcon.ImageList_tp
            oF_TPM.ThirdPartyTree.StateImageList = oIcon.ImageList_status

            oF_TPM.ExpandButton.Image = oIcon.ImageList_generic.Images("icon_2zone.ico")
            oF_TPM.AllCheckButton.Image = oIcon.ImageList_generic.Images("icon_casechecked.ico")
            oF_TPM.NoCheckButton.Image = oIcon.ImageList_generic.Images("icon_casenochecked.ico")
            oF_TPM.CollapseButton.Image = oIcon.ImageList_generic.Images("icon_1zone.ico")
            oF_TPM.ModifyButton.Image = oIcon.ImageList_generic.Images("icon_thirdpartymodify.ico")

            oF_TPM.ExpandMenuItem.Image = oIcon.ImageList_generic.Images("icon_2zone.ico")
            oF_TPM.AllCheckMenuItem.Image = oIcon.ImageList_generic.Images("icon_casechecked.ico")
            oF_TPM.NoCheckMenuItem.Image = oIcon.ImageList_generic.Images("icon_casenochecked.ico")
            oF_TPM.CollapseMenuItem.Image = oIcon.ImageList_generic.Images("icon_1zone.ico")
            oF_TPM.ModifyMenuItem.Image = oIcon.ImageList_generic.Images("icon_thirdpartymodify.ico")

            Color_PluginSelect(oF_TPM.SplitMain, ColorBackThirdParty)

            oF_TPM.ThirdPartyTree.BackColor = ColorBack

            oF_TPM.ThirdPartyLabel.ForeColor = ColorTextTitle
            oF_TPM.CheckLabel.ForeColor = ColorTextTitleSelect
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the whole tree. It records the expansion, the selection and, if asked, the unticked
    ''' nodes, clears the tree and adds two roots plus one placeholder child under each. It then
    ''' adds one child per distinct name among the linked accounts' third parties, recolors,
    ''' refreshes the label and restores the view. The tree is frozen with BeginUpdate for the whole
    ''' rebuild.
    ''' </summary>
    Private Sub LoadSelectThirdParty()

        Dim bCredit As Boolean
        Dim bExpand As Boolean
        Dim bExpandActual As Boolean
        Dim oCurrentNode As TreeNode
        Dim oThirdParty As ThirdParty
        Dim iIdPlugin As Integer
        Dim iIdObjectType As Integer
        Dim stFilter As String
        Dim oDR() As DataRow
        Dim stNameDecrypted As String
        Dim stSelected As String
        Dim stRoot As String
        Dim iSelected As Integer
        Dim stKey As String
        Dim stImageKey As String
        Dim iInd As Integer
        Dim iInd2 As Integer
        Dim alCheckThirdParty As ArrayList
        Dim oChild As TreeNode

        Try
            ' Nodes.Clear discards expansion, so each root's IsExpanded is saved first;
            ' CStr(False) and CStr(True) give the keys "False" and "True" used for the debit and
            ' credit roots throughout.
            bExpandActual = False
            bExpand = False
            If ThirdPartyTree.Nodes(CStr(False)) IsNot Nothing Then
                bExpandActual = ThirdPartyTree.Nodes(CStr(False)).IsExpanded
            End If
            If ThirdPartyTree.Nodes(CStr(True)) IsNot Nothing Then
                bExpand = ThirdPartyTree.Nodes(CStr(True)).IsExpanded
            End If

            ' Selection memory: iSelected 0 means a root was selected and 1 a child, and
            ' stSelected then holds the key of that child's root.
            oCurrentNode = Nothing
            iSelected = 0
            stSelected = String.Empty
            If ThirdPartyTree.SelectedNode IsNot Nothing Then
                oCurrentNode = ThirdPartyTree.SelectedNode
                If ThirdPartyTree.SelectedNode.Parent IsNot Nothing Then
                    iSelected = 1
                    If ThirdPartyTree.SelectedNode.Parent.Name = CStr(False) Then
                        stSelected = CStr(False)
                    Else
                        stSelected = CStr(True)
                    End If
                Else
                    iSelected = 0
                End If
            End If

            ' When bKeepUnTicked is True, the keys of every unticked child under both roots are
            ' saved, so rebuilt nodes with the same key stay unticked; otherwise the list stays
            ' empty and every node is ticked.
            alCheckThirdParty = New ArrayList
            If ThirdPartySetting.bKeepUnTicked = True Then
                For iInd2 = 0 To 1
                    If iInd2 = 0 Then
                        stRoot = CStr(False)
                    Else
                        stRoot = CStr(True)
                    End If
                    If ThirdPartyTree.Nodes(stRoot) IsNot Nothing Then
                        For Each oChild In ThirdPartyTree.Nodes(stRoot).Nodes
                            If oChild.Checked = False Then
                                alCheckThirdParty.Add(oChild.Name)
                            End If
                        Next
                    End If
                Next
            End If

            ' The freeze is always undone: by EndUpdate and ResumeLayout on success, and again in
            ' the Catch block.
            ThirdPartyTree.SuspendLayout()
            ThirdPartyTree.BeginUpdate()
            ThirdPartyTree.Nodes.Clear()

            'Root
            With oThirdParty
                ' oThirdParty is never created with New, so ThirdParty works here as a value type:
                ' each Tag assignment stores a separate copy, and the field changes that follow
                ' affect only nodes tagged afterwards.
                .bCredit = False
                .bGesFine = True
                ReDim .iIdThirdParty(0)
                ReDim .iIdAccount(0)
                .iIdAddress = 0
                .iLevel = 0
                ' Roots carry bGesFine True and iLevel 0, and their stNameDecrypted equals their
                ' own key, "False" or "True".
                ThirdPartyTree.Nodes.Add(CStr(False), oRM.GetString("RootDebt_Text"), "icon_thirdpartylevel0.ico")
                ThirdPartyTree.Nodes.Add(CStr(True), oRM.GetString("RootCredit_Text"), "icon_thirdpartylevel0.ico")
                .stNameDecrypted = CStr(False)
                ThirdPartyTree.Nodes(CStr(False)).Tag = oThirdParty
                .bCredit = True
                .stNameDecrypted = CStr(True)
                ThirdPartyTree.Nodes(CStr(True)).Tag = oThirdParty
                ThirdPartyTree.Nodes(CStr(False)).ForeColor = ColorTextDebit
                ThirdPartyTree.Nodes(CStr(False)).NodeFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                ThirdPartyTree.Nodes(CStr(True)).ForeColor = ColorTextCredit
                ThirdPartyTree.Nodes(CStr(True)).NodeFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

                'Node unknown
                .bCredit = False
                ' Placeholder "empty" children: Id -1 under debit (key "-1|0|0") and -2 under
                ' credit (key "-2|0|0"). bGesFine True makes the edit path refuse them, and they
                ' guarantee each root has a FirstNode for the coloring calls below.
                .bGesFine = True
                ReDim .iIdThirdParty(0)
                .iIdThirdParty(0) = -1
                ReDim .iIdAccount(0)
                .iIdAccount(0) = 0
                .iIdAddress = 0
                .iLevel = 1
                .stNameDecrypted = oRM.GetString("Empty_Text")
                ThirdPartyTree.Nodes(CStr(False)).Nodes.Add("-1|0|0", oRM.GetString("Empty_Text"), "icon_thirdpartylevel1.ico")
                ThirdPartyTree.Nodes(CStr(False)).Nodes("-1|0|0").Tag = oThirdParty
                .bCredit = True
                ReDim .iIdThirdParty(0)
                .iIdThirdParty(0) = -2
                ThirdPartyTree.Nodes(CStr(True)).Nodes.Add("-2|0|0", oRM.GetString("Empty_Text"), "icon_thirdpartylevel1.ico")
                ThirdPartyTree.Nodes(CStr(True)).Nodes("-2|0|0").Tag = oThirdParty
                ' A child is ticked unless untick-keeping is on and its key was saved as unticked.
                ' bGlobalInProgress is raised around the assignment so ThirdPartyTree_AfterCheck
                ' ignores this programmatic change.
                If ThirdPartySetting.bKeepUnTicked = False OrElse alCheckThirdParty.Contains("-1|0|0") = False Then
                    ThirdPartyVariable.bGlobalInProgress = True
                    ThirdPartyTree.Nodes(CStr(False)).Nodes("-1|0|0").Checked = True
                    ThirdPartyVariable.bGlobalInProgress = False
                End If
                If ThirdPartySetting.bKeepUnTicked = False OrElse alCheckThirdParty.Contains("-2|0|0") = False Then
                    ThirdPartyVariable.bGlobalInProgress = True
                    ThirdPartyTree.Nodes(CStr(True)).Nodes("-2|0|0").Checked = True
                    ThirdPartyVariable.bGlobalInProgress = False
                End If
            End With

            'Account of GesFine
            iIdObjectType = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineMoney_Files"), "LinkThirdPartyMoneyCount.vb"), "LinkThirdPartyMoneyCount", "Get_AccountCount", Nothing))
            Get_ThirdPartyList(True, iIdObjectType)
            ' The plugin id is read from the reference XML under key "316", the same key passed to
            ' Get_Plugin when an address is edited.
            iIdPlugin = GetXml_KeyInteger(XmlDocReference, "316", String.Empty)
            ' Selects the accounts linked to this plugin and object type with AddLink true, and
            ' loads the result into the dataset's AccountOfTable.
            stFilter = "Select AccountOfTable.Id As IdAccount," & vbCrLf & _
                        "    CurrencyOfTable.Sign," & vbCrLf & _
                        "    LinkAccountPlugin.NumberLink As [Count]" & vbCrLf & _
                        "    From AccountOfTable" & vbCrLf & _
                        "   Inner Join LinkAccountPlugin On AccountOfTable.Id = LinkAccountPlugin.IdAccount" & vbCrLf & _
                        "   Left Join CurrencyOfTable On CurrencyOfTable.Id = AccountOfTable.IdCurrency" & vbCrLf & _
                        "Where LinkAccountPlugin.IdPlugin = " & CStr(iIdPlugin) & _
                        vbCrLf & "    And LinkAccountPlugin.IdObjectType = " & CStr(iIdObjectType) & _
                        vbCrLf & "    And LinkAccountPlugin.AddLink = " & Get_BoolToSQL(True)

            Call LoadTableBddInTableDts("AccountOfTable", stFilter, oConnection, oDataSetMain, Nothing)
            ' The account ids become the list placed inside IN (...). An empty list means no
            ' linked account, and the tree keeps only the roots and placeholders.
            stFilter = Get_SQLWhereFromDataTable("IdAccount", "AccountOfTable", oDataSetMain, True)

            If stFilter <> String.Empty Then
                For iInd = 0 To 1
                    If iInd = 0 Then
                        ' Rows are sorted by NameDecrypted, so rows with the same name are
                        ' adjacent; the grouping loop below depends on this order.
                        oDR = oDataSetMain.Tables("ThirdPartyMoneyTable").Select("IdAccount IN (" & stFilter & ") And Credit = " & CStr(False), "NameDecrypted")
                        bCredit = False
                        stRoot = CStr(False)
                    Else
                        oDR = oDataSetMain.Tables("ThirdPartyMoneyTable").Select("IdAccount IN (" & stFilter & ") And Credit = " & CStr(True), "NameDecrypted")
                        bCredit = True
                        stRoot = CStr(True)
                    End If

                    ' Each group starts with empty id arrays; iIdThirdParty and iIdAccount grow in
                    ' step, so index i of both describes the same row.
                    With oThirdParty
                        .bCredit = bCredit
                        .bGesFine = False
                        ReDim .iIdThirdParty(-1)
                        ReDim .iIdAccount(-1)
                        .iIdAddress = 0
                        .iLevel = 1

                        If oDR.Length > 0 Then
                            stNameDecrypted = String.Empty
                            stNameDecrypted = oDR(0).Item("NameDecrypted").ToString
                            ' The loop runs one step past the last row so the final group is
                            ' flushed. Example: rows A(Id 5, account 1), A(Id 9, account 2), B(Id
                            ' 7). Steps 0 and 1 collect 5/1 and 9/2, step 2 sees B, adds node A
                            ' with ids {5,9} and starts B with 7, and step 3 (= Length) adds node
                            ' B with {7}.
                            For iInd2 = 0 To oDR.Length
                                ' No empty group is flushed at step 0, because stNameDecrypted was
                                ' preset to the first row's name.
                                If iInd2 = oDR.Length OrElse oDR(iInd2).Item("NameDecrypted").ToString <> stNameDecrypted Then
                                    .stNameDecrypted = stNameDecrypted
                                    ' The node key is built from the group's id array, so a later
                                    ' rebuild with the same ids gives the same key, which the
                                    ' untick list and the selection restore rely on.
                                    stKey = Get_SQLWhereFromIntegerArray(.iIdThirdParty)

                                    ' iIdAddress is overwritten for every row in the group, so the
                                    ' icon follows the group's last row.
                                    If .iIdAddress > 0 Then
                                        stImageKey = "icon_addresslevel1.ico"
                                    Else
                                        stImageKey = "icon_thirdpartylevel1.ico"
                                    End If
                                    ThirdPartyTree.Nodes(stRoot).Nodes.Add(stKey, .stNameDecrypted, stImageKey)
                                    ThirdPartyTree.Nodes(stRoot).Nodes(stKey).Tag = oThirdParty

                                    If ThirdPartySetting.bKeepUnTicked = False OrElse alCheckThirdParty.Contains(stKey) = False Then
                                        ThirdPartyVariable.bGlobalInProgress = True
                                        ThirdPartyTree.Nodes(stRoot).Nodes(stKey).Checked = True
                                        ThirdPartyVariable.bGlobalInProgress = False
                                    End If

                                    ' New arrays replace the filled ones instead of clearing them,
                                    ' so the copy just stored in the node's Tag keeps its ids.
                                    ReDim .iIdThirdParty(-1)
                                    ReDim .iIdAccount(-1)
                                End If
                                If iInd2 < oDR.Length Then
                                    ' ReDim Preserve with the current Length as the upper bound
                                    ' adds one slot; from the empty (-1) array this gives one
                                    ' element.
                                    ReDim Preserve .iIdThirdParty(.iIdThirdParty.Length)
                                    ReDim Preserve .iIdAccount(.iIdAccount.Length)
                                    .iIdThirdParty(.iIdThirdParty.Length - 1) = CInt(oDR(iInd2).Item("Id"))
                                    .iIdAccount(.iIdAccount.Length - 1) = CInt(oDR(iInd2).Item("IdAccount"))
                                    ' A null IdAddress becomes 0, which elsewhere means "plain
                                    ' third party, not an address".
                                    If oDR(iInd2).Item("IdAddress") IsNot DBNull.Value Then
                                        .iIdAddress = CInt(oDR(iInd2).Item("IdAddress"))
                                    Else
                                        .iIdAddress = 0
                                    End If
                                    stNameDecrypted = oDR(iInd2).Item("NameDecrypted").ToString
                                End If
                            Next
                        End If
                    End With
                Next
            End If

            ThirdPartyTree.EndUpdate()

            ' Recolors each root's children from its first child; the placeholder added above
            ' makes FirstNode non-null even with no data.
            Treeview_ColorCheckAllNodeslevel01(ThirdPartyTree, ThirdPartyTree.Nodes(CStr(False)).FirstNode, ColorTextSelect, ColorTextDebit, ThirdPartyVariable.bGlobalInProgress)
            Treeview_ColorCheckAllNodeslevel01(ThirdPartyTree, ThirdPartyTree.Nodes(CStr(True)).FirstNode, ColorTextSelect, ColorTextCredit, ThirdPartyVariable.bGlobalInProgress)

            ' The label is refreshed after coloring because SelectThirdPartyUpdateLabel reads the
            ' roots' ForeColor.
            SelectThirdPartyUpdateLabel()
            If bExpandActual = True Then
                ThirdPartyTree.Nodes(CStr(False)).Expand()
            End If
            If bExpand = True Then
                ThirdPartyTree.Nodes(CStr(True)).Expand()
            End If

            ' Restores the selection: a root by its key; a child by name under the same root, or,
            ' if that name is gone (for example its id set changed), by the old node's index when
            ' that position still exists.
            If oCurrentNode IsNot Nothing Then

                If iSelected = 0 Then
                    ThirdPartyTree.SelectedNode = ThirdPartyTree.Nodes(oCurrentNode.Name)
                ElseIf stSelected = CStr(True) Then
                    ThirdPartyTree.SelectedNode = ThirdPartyTree.Nodes(CStr(True)).Nodes(oCurrentNode.Name)
                    If ThirdPartyTree.SelectedNode Is Nothing Then
                        If ThirdPartyTree.Nodes(CStr(True)).Nodes.Count > oCurrentNode.Index Then
                            ThirdPartyTree.SelectedNode = ThirdPartyTree.Nodes(CStr(True)).Nodes(oCurrentNode.Index)
                        End If
                    End If
                Else
                    ThirdPartyTree.SelectedNode = ThirdPartyTree.Nodes(CStr(False)).Nodes(oCurrentNode.Name)
                    If ThirdPartyTree.SelectedNode Is Nothing Then
                        If ThirdPartyTree.Nodes(CStr(False)).Nodes.Count > oCurrentNode.Index Then
                            ThirdPartyTree.SelectedNode = ThirdPartyTree.Nodes(CStr(False)).Nodes(oCurrentNode.Index)
                        End If
                    End If
                End If
            End If

            ' With nothing restored, the first root (debit) is selected; otherwise the restored
            ' node is scrolled into view.
            If ThirdPartyTree.SelectedNode Is Nothing Then
                If ThirdPartyTree.Nodes.Count > 0 Then
                    ThirdPartyTree.SelectedNode = ThirdPartyTree.Nodes(0)
                End If
            Else
                ThirdPartyTree.SelectedNode.EnsureVisible()
            End If

            ThirdPartyTree.ResumeLayout()

        Catch ex As Exception
            ' bGlobalInProgress is cleared so a failure during a programmatic tick cannot leave
            ' AfterCheck muted; EndUpdate and ResumeLayout unfreeze the tree.
            ThirdPartyVariable.bGlobalInProgress = False
            ThirdPartyTree.EndUpdate()
            ThirdPartyTree.ResumeLayout()
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Reacts only to checks not made by this class's own code. After handling, unless a
    ''' double-click toggle is running (eInCheck = Check), the state is set to Wait and
    ''' SelectStartTempoThread is started with it.
    ''' </summary>
    Private Sub ThirdPartyTree_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs)

        Try
            If ThirdPartyVariable.bGlobalInProgress = False Then
                SelectThirdPartyAfterCheck(e)
                If ThirdPartySetting.eInCheck <> CheckStatus.Check Then
                    ThirdPartySetting.eInCheck = CheckStatus.Wait
                    SelectStartTempoThread(ThirdPartySetting.eInCheck)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the selected-image key to the same icon chosen when the node was added (level 0 root,
    ''' address or plain third party), so selecting a node does not change its icon.
    ''' </summary>
    Private Sub ThirdPartyTree_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)

        Try
            With CType(e.Node.Tag, ThirdParty)
                Select Case .iLevel
                    Case 0
                        e.Node.SelectedImageKey = "icon_thirdpartylevel0.ico"
                    Case 1
                        If .iIdAddress > 0 Then
                            e.Node.SelectedImageKey = "icon_addresslevel1.ico"
                        Else
                            e.Node.SelectedImageKey = "icon_thirdpartylevel1.ico"
                        End If
                End Select
            End With
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' A double-click toggles a level-1 node only when eInCheck is Idle. Setting Check first keeps
    ''' AfterCheck from starting the tempo thread, because this handler calls Update_PluginData
    ''' itself; any level-1 double-click leaves eInCheck at Idle.
    ''' </summary>
    Private Sub ThirdPartyTree_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)

        Try
            If e.Node.TreeView.SelectedNode.Level = 1 Then
                If ThirdPartySetting.eInCheck = CheckStatus.Idle Then
                    ThirdPartySetting.eInCheck = CheckStatus.Check
                    If e.Node.Checked = True Then
                        e.Node.Checked = False
                    Else
                        e.Node.Checked = True
                    End If
                    Update_PluginData(RefreshType.PluginInfo, String.Empty)
                End If
                ThirdPartySetting.eInCheck = CheckStatus.Idle
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' A right-click selects the node under the mouse, so the context menu and its Modify item act
    ''' on that node.
    ''' </summary>
    Private Sub ThirdPartyTree_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)

        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ThirdPartyTree.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' The same expand call is shared by all three header click targets wired in Handler_F_TPM.
    ''' </summary>
    Private Sub ThirdPartyLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Expand_PluginSelect(Me.Name, True)

    End Sub

    Private Sub CheckLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Expand_PluginSelect(Me.Name, True)

    End Sub

    Private Sub SplitMainPanel1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Expand_PluginSelect(Me.Name, True)

    End Sub

    ''' <summary>
    ''' Handles a check change: recolors the node and its descendants with the debit or credit
    ''' color, recolors a child's root, refreshes the label and plugin tables, and reselects the
    ''' node.
    ''' </summary>
    Private Sub SelectThirdPartyAfterCheck(ByVal e As TreeViewEventArgs)

        Dim oBackColor As Color
        Dim oCurrentNode As TreeNode

        Try
            ' Checks made by code raise AfterCheck with TreeViewAction.Unknown, so Run_FirstMaj
            ' and Update_PluginData run only for user-made changes.
            If e.Action <> TreeViewAction.Unknown Then
                Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "SystemGesFine_Files\Maj.vb"), "Maj", "Run_FirstMaj", New Object() {oRM.GetString("Maj_MsgBox_Text"), True})
            End If

            oCurrentNode = e.Node

            With CType(oCurrentNode.Tag, ThirdParty)
                If .bCredit = False Then
                    oBackColor = ColorTextDebit
                Else
                    oBackColor = ColorTextCredit
                End If
                Call Treeview_ColorCurrentNodeCheckDown(ThirdPartyTree, oCurrentNode, True, oBackColor, oBackColor, ThirdPartyVariable.bGlobalInProgress)

                ' For a child, the root is recolored as well, so it reflects the mix of ticked and
                ' unticked children.
                If .iLevel = 1 Then
                    Call Treeview_NodeCheckColorCurrent(ThirdPartyTree, oCurrentNode.Parent, ColorTextSelect, oBackColor, ThirdPartyVariable.bGlobalInProgress)
                End If
            End With

            SelectThirdPartyUpdateLabel()
            Update_PluginTables(Me.Name, True, MultiOrSingleMode.Multi)

            If e.Action <> TreeViewAction.Unknown Then
                Call Update_PluginData(RefreshType.PluginInfo, String.Empty)
            End If

            ' A node that no longer belongs to a tree is looked up again by name: a root directly,
            ' a child under the root whose key bCredit.ToString gives ("True" or "False", matching
            ' the CStr keys).
            If oCurrentNode.TreeView Is Nothing Then
                With CType(oCurrentNode.Tag, ThirdParty)
                    Select Case .iLevel
                        Case 0
                            oCurrentNode = ThirdPartyTree.Nodes(oCurrentNode.Name)

                        Case 1
                            oCurrentNode = ThirdPartyTree.Nodes(.bCredit.ToString).Nodes(oCurrentNode.Name)
                    End Select
                End With
            End If
            If oCurrentNode IsNot Nothing Then
                oCurrentNode.TreeView.SelectedNode = oCurrentNode
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Edits the selected node. Address nodes open plugin 316's form. Other third parties open
    ''' ThirdPartyEditForm, then each id/account pair is reconciled with ThirdPartyMoneyTable and
    ''' the tree is rebuilt. Roots and placeholders only get a message.
    ''' </summary>
    Private Sub SelectThirdPartySelected()

        Dim oF_TP As ThirdPartyEditForm
        Dim bCredit As Boolean
        Dim iIdHolder As Integer
        Dim stResult As String
        Dim iIdThirdParty As Integer
        Dim iIdAccount As Integer
        Dim iInd As Integer
        Dim oDR() As DataRow
        Dim oDrModify As DataRow
        Dim oED As GesFineClass.EncryptData
        Dim oThirdParty As ThirdParty

        Try
            If ThirdPartyTree.SelectedNode IsNot Nothing Then
                ' HideSelection is False while the edit runs, so the edited node stays
                ' highlighted, and it is set back on every exit path.
                ThirdPartyTree.HideSelection = False
                oThirdParty = CType(ThirdPartyTree.SelectedNode.Tag, ThirdParty)
                With oThirdParty
                    Select Case .bGesFine
                        Case False
                            Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "SystemGesFine_Files\Maj.vb"), "Maj", "Run_FirstMaj", New Object() {oRM.GetString("Maj_MsgBox_Text"), True})
                            If .iIdAddress > 0 Then
                                Call DirectCast(Get_Plugin("316", True), PluginUIInterface.IPlugin).OpenForm1(FormType.Modify, Me.Handle, New Object() {Get_AddressFromId(.iIdAddress), True})
                            Else
                                oF_TP = New ThirdPartyEditForm
                                oF_TP.oHandleParent = Me.Handle
                                oF_TP.Open(Me, ThirdPartyTree, oThirdParty)
                                Application.DoEvents()
                                ' Pairs are read by index from iIdThirdParty and iIdAccount, which
                                ' LoadSelectThirdParty filled in step.
                                If .iIdThirdParty IsNot Nothing Then
                                    stResult = String.Empty

                                    For iInd = 0 To .iIdThirdParty.Length - 1
                                        iIdThirdParty = .iIdThirdParty(iInd)
                                        iIdAccount = .iIdAccount(iInd)

                                        ' Looks for a row with the same Id, account and side whose
                                        ' NameCrypted column equals the edited name, with the name
                                        ' quoted through SQLQuoteSecure.
                                        oDR = oDataSetMain.Tables("ThirdPartyMoneyTable").Select("Id = " & CStr(iIdThirdParty) & " And IdAccount = " & CStr(iIdAccount) & " And Credit = " & CStr(.bCredit) & " And NameCrypted = '" & SQLQuoteSecure(.stNameDecrypted) & "'")

                                        Select Case oDR.Length
                                            ' No match: the local row's NameDecrypted is set to
                                            ' the edited name and committed with AcceptChanges,
                                            ' and an UPDATE is queued that stores the name
                                            ' encrypted with a cipher built from this pair's
                                            ' account id.
                                            Case 0
                                                oDrModify = oDataSetMain.Tables("ThirdPartyMoneyTable").Rows.Find(iIdThirdParty)
                                                If oDrModify IsNot Nothing Then
                                                    oDrModify.BeginEdit()
                                                    oDrModify.Item("NameDecrypted") = .stNameDecrypted
                                                    oDrModify.EndEdit()
                                                    oDrModify.AcceptChanges()

                                                    oED = New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdAccount, Integer.MaxValue))
                                                    stResult = stResult & Environment.NewLine & "UPDATE [ThirdPartyMoneyTable]" & vbCrLf & "SET NameCrypted = '" & SQLQuoteSecure(oED.EncryptData(.stNameDecrypted)) & "'" & vbCrLf & "WHERE ID = " & CStr(iIdThirdParty) & ";"
                                                End If
                                            ' A match: the local row is removed and committed. The
                                            ' queued DELETE lines begin with "--", so they are SQL
                                            ' comments and never run.
                                            Case Is > 0
                                                oDrModify = oDataSetMain.Tables("ThirdPartyMoneyTable").Rows.Find(iIdThirdParty)
                                                If oDrModify IsNot Nothing Then
                                                    oDrModify.Delete()
                                                    oDrModify.AcceptChanges()

                                                    stResult = stResult & Environment.NewLine & "-- DELETE FROM [ThirdPartyMoneyTable] WHERE ID = " & oDR(0).Item("Id").ToString & " And IdAccount = " & CStr(iIdThirdParty) & ";"
                                                    stResult = stResult & Environment.NewLine & "-- DELETE FROM [LinkThirdPartyCategory] WHERE IdThirdParty = " & oDR(0).Item("Id").ToString & " And IdAccount = " & CStr(iIdThirdParty) & ";"
                                                    stResult = stResult & Environment.NewLine & "-- DELETE FROM [ThirdPartyMoneyTable] WHERE ID = " & CStr(iIdThirdParty) & ";"
                                                End If
                                        End Select
                                    Next

                                    If stResult <> String.Empty Then
                                        ' All queued statements run as one batch, and only if any
                                        ' were queued.
                                        Call ExecuteSQLNonQuery(stResult, oConnection, True, True, True, Nothing, String.Empty)
                                    End If

                                End If
                            End If
                            ' After an edit the data is reloaded: object type id and credit side
                            ' from the GesFineMoney_Files scripts, then Get_ThirdPartyList.
                            ' bKeepUnTicked is set True so the rebuild keeps the user's unticked
                            ' nodes; it stays True afterwards.
                            iIdHolder = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineMoney_Files"), "LinkThirdPartyMoneyCount.vb"), "LinkThirdPartyMoneyCount", "Get_AccountCount", Nothing))
                            bCredit = CBool(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineMoney_Files"), "Money.vb"), "LinkThirdPartyMoneyCount", "Get_SystemCredit", Nothing))
                            Get_ThirdPartyList(bCredit, iIdHolder)
                            ThirdPartySetting.bKeepUnTicked = True
                            LoadSelectThirdParty()
                            Update_PluginData(RefreshType.PluginInfo, String.Empty)
                        Case True
                            Select Case .iLevel
                                Case 0
                                    ' bGesFine nodes cannot be edited: level 0 is a root and level
                                    ' 1 is a placeholder, each with its own message.
                                    oMsg.ShowDialog(oRM.GetString("Msg_SelectThirdPartyRoot_Text"), oRM.GetString("L_TP_Text"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                Case 1
                                    oMsg.ShowDialog(oRM.GetString("Msg_SelectThirdPartyGesFine_Text"), oRM.GetString("L_TP_Text"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            End Select
                    End Select
                End With
                ThirdPartyTree.HideSelection = True
                ' Focus goes back to the parent form once the edit or message is done.
                Me.ParentForm.Select()
                Me.ParentForm.Focus()
            End If
        Catch ex As Exception
            ThirdPartyTree.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Expand and collapse act one level below the roots, level 0 being the roots.
    ''' </summary>
    Private Sub SelectThirdPartyExpand()

        Treeview_Expand1Level(ThirdPartyTree, 0)

    End Sub

    Private Sub SelectThirdPartyCollapse()

        Treeview_Collapse1Level(ThirdPartyTree, 0)

    End Sub

    ''' <summary>
    ''' Purges third parties no longer in use, then reloads the list and rebuilds the tree with
    ''' unticked nodes kept, the same reload sequence as after an edit but without
    ''' Update_PluginData.
    ''' </summary>
    Private Sub SelectThirdPartyPurge()

        Dim bCredit As Boolean
        Dim iIdHolder As Integer

        Try
            Purge_ThirdPartyNotMoreUsed()

            iIdHolder = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineMoney_Files"), "LinkThirdPartyMoneyCount.vb"), "LinkThirdPartyMoneyCount", "Get_AccountCount", Nothing))
            bCredit = CBool(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineMoney_Files"), "Money.vb"), "LinkThirdPartyMoneyCount", "Get_SystemCredit", Nothing))
            Get_ThirdPartyList(bCredit, iIdHolder)

            ThirdPartySetting.bKeepUnTicked = True
            LoadSelectThirdParty()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Ticks every level-1 node after Run_FirstMaj, then recolors both roots, refreshes the label
    ''' and plugin tables. Update_PluginData is left to the calling button and menu handlers.
    ''' </summary>
    Private Sub SelectThirdPartyAllCheck()

        Dim oBackColorNode As Color

        Try
            Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "SystemGesFine_Files\Maj.vb"), "Maj", "Run_FirstMaj", New Object() {oRM.GetString("Maj_MsgBox_Text"), True})
            Call Treeview_CheckUnCheck(True, ThirdPartyTree, False, oBackColorNode, ThirdPartyVariable.bGlobalInProgress, 1)

            Call Treeview_ColorCheckAllNodeslevel01(ThirdPartyTree, ThirdPartyTree.Nodes(CStr(False)).FirstNode, ColorTextSelect, ColorTextDebit, ThirdPartyVariable.bGlobalInProgress)
            Call Treeview_ColorCheckAllNodeslevel01(ThirdPartyTree, ThirdPartyTree.Nodes(CStr(True)).FirstNode, ColorTextSelect, ColorTextCredit, ThirdPartyVariable.bGlobalInProgress)

            SelectThirdPartyUpdateLabel()

            Update_PluginTables(Me.Name, True, MultiOrSingleMode.Multi)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of SelectThirdPartyAllCheck that unticks every level-1 node instead.
    ''' </summary>
    Private Sub SelectThirdPartyNoCheck()

        Dim oBackColorNode As Color

        Try
            Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "SystemGesFine_Files\Maj.vb"), "Maj", "Run_FirstMaj", New Object() {oRM.GetString("Maj_MsgBox_Text"), True})
            Call Treeview_CheckUnCheck(False, ThirdPartyTree, False, oBackColorNode, ThirdPartyVariable.bGlobalInProgress, 1)

            Call Treeview_ColorCheckAllNodeslevel01(ThirdPartyTree, ThirdPartyTree.Nodes(CStr(False)).FirstNode, ColorTextSelect, ColorTextDebit, ThirdPartyVariable.bGlobalInProgress)
            Call Treeview_ColorCheckAllNodeslevel01(ThirdPartyTree, ThirdPartyTree.Nodes(CStr(True)).FirstNode, ColorTextSelect, ColorTextCredit, ThirdPartyVariable.bGlobalInProgress)

            SelectThirdPartyUpdateLabel()

            Update_PluginTables(Me.Name, True, MultiOrSingleMode.Multi)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the CheckLabel text by scanning only the two roots. A root colored ColorTextSelect
    ''' means a mix, which gives the NoCheck text.
    ''' </summary>
    Private Sub SelectThirdPartyUpdateLabel()

        Dim oNode As TreeNode
        Dim iIsCheck As Integer
        Dim bIsInProgress As Boolean
        Dim stTextTitle As String

        Try
            iIsCheck = 0
            bIsInProgress = False
            For Each oNode In ThirdPartyTree.Nodes
                If oNode.ForeColor = ColorTextSelect Then
                    bIsInProgress = True
                    Exit For
                Else
                    If oNode.Checked = True Then
                        iIsCheck = iIsCheck + 1
                    End If
                End If
            Next

            stTextTitle = String.Empty

            ' Worked cases with 2 roots: both ticked gives 2-2 = 0, the AllCheck text; neither
            ' gives 2-0 = 2 = Count, the AllNoCheck text; one gives 1, the NoCheck text. An empty
            ' tree would match Case 0 first.
            If bIsInProgress = True Then
                stTextTitle = oRM.GetString("Btn_TP_NoCheck_Text")
            Else
                Select Case ThirdPartyTree.Nodes.Count - iIsCheck
                    Case 0
                        stTextTitle = oRM.GetString("Btn_TP_AllCheck_Text")
                    Case ThirdPartyTree.Nodes.Count
                        stTextTitle = oRM.GetString("Btn_TP_AllNoCheck_Text")
                    Case Else
                        stTextTitle = oRM.GetString("Btn_TP_NoCheck_Text")
                End Select
            End If

            ' The label is sized to its text but never wider than the panel space right of
            ' ThirdPartyLabel.
            Set_SizeControlFromText(CheckLabel, stTextTitle, True, False, SplitMain.Panel1.Width - ThirdPartyLabel.Width - ThirdPartyLabel.Location.X)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Adjusts the Modify item for the selected node and never cancels opening.
    ''' </summary>
    Private Sub TreeContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Dim bMoneyBack As Boolean = True
        Dim iIdHolder As Integer

        Try
            If ThirdPartyTree.SelectedNode IsNot Nothing Then
                ThirdPartyTree.HideSelection = False
                With CType(ThirdPartyTree.SelectedNode.Tag, ThirdParty)
                    Select Case .bGesFine
                        Case False
                            ' An address node may be edited only when the address's holder equals
                            ' the value the Get_AccountCount script returns now; otherwise the
                            ' item is disabled.
                            If .iIdAddress > 0 Then
                                ModifyMenuItem.Text = oRM.GetString("Btn_TP_ModifyHolder_Txt")
                                iIdHolder = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineMoney_Files"), "LinkThirdPartyMoneyCount.vb"), "LinkThirdPartyMoneyCount", "Get_AccountCount", Nothing))
                                If Get_AddressFromId(.iIdAddress).iIdHolder = iIdHolder Then
                                    ModifyMenuItem.Enabled = True
                                Else
                                    ModifyMenuItem.Enabled = False
                                End If

                            Else
                                ModifyMenuItem.Text = oRM.GetString("Btn_TP_Modify_Txt")
                                ModifyMenuItem.Enabled = True
                            End If

                        ' bMoneyBack is True, so this case is the bGesFine = True branch: roots
                        ' and placeholders get Modify disabled.
                        Case bMoneyBack
                            ModifyMenuItem.Text = oRM.GetString("Btn_TP_Modify_Txt")
                            ModifyMenuItem.Enabled = False

                    End Select
                    ThirdPartyTree.HideSelection = True
                End With
            End If
        Catch ex As Exception
            ThirdPartyTree.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Processes pending window messages once the menu has closed.
    ''' </summary>
    Private Sub TreeContextMenu_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The toolbar button has no per-node enabling like the menu item, so for roots and
    ''' placeholders it relies on the messages in SelectThirdPartySelected.
    ''' </summary>
    Private Sub ModifyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        SelectThirdPartySelected()

    End Sub

    ''' <summary>
    ''' The check and uncheck routines do not call Update_PluginData themselves, so each button and
    ''' menu handler calls it afterwards.
    ''' </summary>
    Private Sub NoCheckButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        SelectThirdPartyNoCheck()
        Call Update_PluginData(RefreshType.PluginInfo, String.Empty)

    End Sub

    Private Sub AllCheckButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        SelectThirdPartyAllCheck()
        Call Update_PluginData(RefreshType.PluginInfo, String.Empty)

    End Sub

    Private Sub ExpandButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        SelectThirdPartyExpand()

    End Sub

    Private Sub CollapseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        SelectThirdPartyCollapse()

    End Sub

    ''' <summary>
    ''' Hovering the toolbar moves focus to the tree, so keyboard input goes to the nodes.
    ''' </summary>
    Private Sub ToolBar_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ThirdPartyTree.Focus()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub ModifyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SelectThirdPartySelected()

    End Sub

    Private Sub AllCheckMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SelectThirdPartyAllCheck()
        Call Update_PluginData(RefreshType.PluginInfo, String.Empty)

    End Sub

    Private Sub NoCheckMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SelectThirdPartyNoCheck()
        Call Update_PluginData(RefreshType.PluginInfo, String.Empty)

    End Sub

    Private Sub ExpandMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SelectThirdPartyExpand()

    End Sub

    Private Sub CollapseMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SelectThirdPartyCollapse()

    End Sub

    ''' <summary>
    ''' Purging is reachable only from the tree's context menu.
    ''' </summary>
    Private Sub PurgeMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SelectThirdPartyPurge()

    End Sub

#End Region

End Class
