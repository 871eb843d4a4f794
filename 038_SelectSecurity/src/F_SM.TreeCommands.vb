' Handles the commands of the F_SM security tree: merging database rows into the tree, importing
' data, adding a security to a list, checking or unchecking all, and refreshing the selection
' label. Several commands follow the same path: they read the current checks with
' Get_SecurityListCheck, which also returns in stErrorMessage the key of the root node holding the
' selectable children. They then run the plugin routine through Run_SubStaticFromPlugin, change
' the tree or the database, and redisplay through LoadSelectSecurity, followed by
' Update_PluginTables or Update_PluginData. Context-menu and toolbar handlers are thin entry
' points onto these routines, and each routine catches its own exceptions and shows them through
' oMsg.
Imports System.IO
Imports GesFineBdd
Imports GesFineBdd.BddMod
Partial Public Class F_SM
    Inherits Form

    ''' <summary>
    ''' Charger le Treeview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TVSecurityLoad(ByVal oTreeView As TreeView)

        ' Adds every security row that is missing under the node keyed "-4" to oTreeView and to
        ' the displayed TreeViewSecurity, copying each new node from the node with the same key
        ' under "-3". It then keeps oTreeView in TreeViewSecurity.Tag and redisplays. Child keys
        ' are IdSecurity values as text, which is how rows and nodes are matched.
        Dim iCpt As Integer
        Dim oDataRow As DataRow
        Dim oTVNodeNew As TreeNode
        Dim oSecurityList As SecurityList
        Dim stTSOFilter As String
        Dim oTVNode As TreeNode
        Dim stErrorMessage As String

        Try

            '----------------------------------
            '---Enregistre la sélection
            '----------------------------------
            stErrorMessage = String.Empty
            ' The current checks are read first and reapplied through TVSecuritySetCheckedDefault,
            ' so the user's selection is in place before new nodes are inserted.
            oSecurityList = Get_SecurityListCheck(TreeViewSecurity, stErrorMessage)

            ' In single mode only one security may stay checked, so the id of the unique checked
            ' node from Get_SecurityCheckUnique is passed. In multi mode the whole list is
            ' reapplied and the id is 0.
            If SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.SingleMode Then
                TVSecuritySetCheckedDefault(TreeViewSecurity,
                                            oSecurityList,
                                            False,
                                            False,
                                            True,
                                            Get_SecurityCheckUnique(TreeViewSecurity, oSecurityList.iIdList).iIdSecurity)
            Else
                TVSecuritySetCheckedDefault(TreeViewSecurity, oSecurityList, False, True, False, 0)
            End If

            stTSOFilter = k.TSO_TitreRVTous
            ' Fills the table "tmpSecurity" in oDataSetMain with the rows selected by
            ' k.TSO_TitreRVTous. It is removed from the dataset after the loop, so the next call
            ' can create it again under the same name.
            LoadTableBddInTableDts("tmpSecurity", stTSOFilter, oConnection, oDataSetMain)

            ' iCpt is the row position and grows for every row, inserted or not, so a new node
            ' lands at its row's index. For example, if rows 0 and 1 already have nodes and row 2
            ' is new, the clone is inserted at index 2 in both trees.
            iCpt = 0
            For Each oDataRow In oDataSetMain.Tables("tmpSecurity").Rows
                ' Only rows without a child of that IdSecurity under "-4" are added, so calling
                ' this again creates no duplicates.
                If oTreeView.Nodes.Item((-4).ToString()).Nodes.Item(oDataRow("IdSecurity").ToString) Is Nothing Then
                    oTVNodeNew = CType(oTreeView.Nodes.Item((-3).ToString()).Nodes.Item(oDataRow("IdSecurity").ToString).Clone, TreeNode)

                    ' Under Mono the name, colours, font, tooltip, Tag, image key and check state
                    ' of the "-3" node are copied onto the clone one by one, so the new node
                    ' matches its source.
                    If bRunUnderMono Then
                        oTVNode = oTreeView.Nodes.Item((-3).ToString()).Nodes.Item(oDataRow("IdSecurity").ToString)
                        oTVNodeNew.Name = oTVNode.Name
                        oTVNodeNew.BackColor = oTVNode.BackColor
                        oTVNodeNew.ForeColor = oTVNode.ForeColor
                        oTVNodeNew.NodeFont = oTVNode.NodeFont
                        oTVNodeNew.ToolTipText = oTVNode.ToolTipText
                        oTVNodeNew.Tag = oTVNode.Tag
                        oTVNodeNew.ImageKey = oTVNode.ImageKey
                        oTVNodeNew.Checked = oTVNode.Checked
                    End If

                    oTreeView.Nodes.Item((-4).ToString()).Nodes.Insert(iCpt, oTVNodeNew)
                    ' The shown tree gets its own copy, since a TreeNode can belong to only one tree.
                    TreeViewSecurity.Nodes.Item((-4).ToString()).Nodes.Insert(iCpt, CType(oTVNodeNew.Clone, TreeNode))
                End If
                iCpt += 1
            Next
            oDataSetMain.Tables.Remove("tmpSecurity")

            ' The updated oTreeView is stored in the Tag of the shown tree before
            ' LoadSelectSecurity redisplays the selection.
            TreeViewSecurity.Tag = oTreeView
            LoadSelectSecurity(False, False, Nothing, False)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur",
                                MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Importer titre RV
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TVSecurityImportData()
        ' After confirmation, runs the plugin routine for the import. It then deletes from the
        ' database the checked children of node "-4" that Ctrl_IfExistTSO still cannot find, and
        ' redisplays the selection.
        Dim oStatusImport As StatutImport
        Dim bNodeCheck As Boolean
        Dim iIdSecurity As Integer
        Dim stSecurityNotImport As String
        Dim stSQLCmd As String
        Dim oSecurity As SecurityStock

        Try

            ' The import goes ahead only if none of the data, price or indice flags returned by
            ' Get_StatusImport is set. Otherwise the user is told an import is already launched,
            ' and the tree is not touched.
            oStatusImport = Get_StatusImport(oConnection, oDataSetMain)

            If Not oStatusImport.bImportData AndAlso
                Not oStatusImport.bImportPrice AndAlso
                Not oStatusImport.bImportIndice Then

                'sélectionner le premier noeud
                TreeViewSecurity.SelectedNode = TreeViewSecurity.Nodes((-4).ToString)
                ' Selecting, expanding and scrolling to node "-4" with HideSelection off keeps it
                ' highlighted while the confirmation dialog is open.
                TreeViewSecurity.SelectedNode.Expand()
                TreeViewSecurity.SelectedNode.EnsureVisible()
                ' The check state of node "-4" is captured before the import because it later
                ' decides which reload is done.
                bNodeCheck = TreeViewSecurity.SelectedNode.Checked

                'confirmer import
                TreeViewSecurity.HideSelection = False
                ' The second button (No) is the default, so pressing Enter cancels the import.
                If oMsg.ShowDialog(String.Format(oRM.GetString("k_ConfirmImportMode"), oRM.GetString("k_RES_01").ToUpper) &
                                  Environment.NewLine & Environment.NewLine &
                                  oRM.GetString("k_Continue"), oRM.GetString("k_GEST"),
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Warning,
                                  MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    'lancer transfert en tabtemp
                    Run_SubStaticFromPlugin(
                                Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)),
                                              f.ao(-1176782710),
                                              f.ao(-1176782662),
                                              oRM.GetString("k_LoadTsoMoreData"), True)

                    'controler IdSecurity manquant apres import
                    stSecurityNotImport = String.Empty
                    ' Collects the ids of checked children for which Ctrl_IfExistTSO returns 0.
                    ' Unchecked children are skipped even if they do not exist.
                    For Each oTVNode As TreeNode In TreeViewSecurity.Nodes((-4).ToString).Nodes()
                        oSecurity = CType(oTVNode.Tag, SecurityStock)

                        If oTVNode.Checked Then
                            'existence tso
                            iIdSecurity = Ctrl_IfExistTSO(oSecurity.iIdSecurity)

                            If iIdSecurity = 0 Then
                                'n'existe pas
                                If stSecurityNotImport = String.Empty Then
                                    ' The first id starts the list and each later one is prefixed
                                    ' with k.SEPARATOR_SPACE, so ids 12 then 40 give "12", then
                                    ' "12" & separator & "40", with no leading separator.
                                    stSecurityNotImport = oSecurity.iIdSecurity.ToString
                                Else
                                    stSecurityNotImport = stSecurityNotImport & k.SEPARATOR_SPACE & oSecurity.iIdSecurity.ToString
                                End If

                            End If

                        End If

                    Next

                    'delete exlus
                    If stSecurityNotImport <> String.Empty Then
                        ' The id list sits between k.TSO_DeleteTSO and k.SEPARATOR_PARENTHESE2,
                        ' and the command runs only when at least one id was collected.
                        stSQLCmd = k.TSO_DeleteTSO & stSecurityNotImport & k.SEPARATOR_PARENTHESE2
                        ExecuteSQLNonQuery(stSQLCmd, oConnection)
                    End If
                    'recharger tab Temp
                    If bNodeCheck Then
                        ' If node "-4" was checked before the import, the selection is reloaded
                        ' and Update_PluginData is called. Otherwise LoadSelectSecurity gets True
                        ' as its last argument and no plugin data update follows.
                        LoadSelectSecurity(False, False, Nothing, False)
                        Update_PluginData()
                    Else
                        LoadSelectSecurity(False, False, Nothing, True)
                    End If
                End If
                ' HideSelection is set back whatever the answer to the dialog, and again in the
                ' catch, so the highlight ends on every path that turned it off.
                TreeViewSecurity.HideSelection = True
            Else
                oMsg.ShowDialog(oRM.GetString("k_ImportAlreadyLaunch"), oRM.GetString("k_GEST"),
                                  MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        Catch ex As Exception
            TreeViewSecurity.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur",
                               MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Tagguer le titre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TVSecurityAddCheck()
        ' Adds the security of the selected child node to a list chosen in the F_SL window, unless
        ' it is already in that list. Nothing happens when no node or a root node (level 0) is
        ' selected.
        Dim oSecurity As SecurityStock
        Dim iReturn As Integer
        Dim stSQL As String
        Dim oList As ArrayList
        Dim oListUpd As SecurityListUpd
        Dim oErrorList As SecurityList
        Dim stErrorMessage As String
        Dim oReturn As Object

        Try

            If TreeViewSecurity.SelectedNode IsNot Nothing AndAlso
                TreeViewSecurity.SelectedNode.Level = 1 Then

                TreeViewSecurity.HideSelection = False

                'Ouvrir fenêtre de sélection
                Dim oFSL As New F_SL
                ' F_SL.Open fills oErrorList with the chosen list. An iIdList of 0 or less means
                ' no list was chosen, and nothing is written.
                oErrorList = New SecurityList

                ' The form's window handle is passed to F_SL as its parent before the window is
                ' opened.
                oFSL.oHandleParent = Me.Handle
                oFSL.Open(TreeViewSecurity, oErrorList)

                'intégrer liste sélectionnée si valide
                If oErrorList.iIdList > 0 Then

                    ' DoEvents lets pending window messages, such as repainting after the
                    ' selection window closes, run before the plugin routine starts.
                    Application.DoEvents()

                    '--------------------------------------------------
                    '---Lance la sauvegarde en cas de modification BDD
                    '--------------------------------------------------
                    Run_SubStaticFromPlugin(
                               Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)),
                               f.ao(-1176782710),
                               f.ao(-1176782662),
                               oRM.GetString("k_LoadTsoMoreData"), True)

                    ' The SecurityStock kept in the selected node's Tag supplies the id and name
                    ' used below.
                    oSecurity = CType(TreeViewSecurity.SelectedNode.Tag, SecurityStock)

                    '-------------------------------------------
                    '---Rechercher le titre dans la liste
                    '-------------------------------------------
                    stSQL = "SELECT COUNT(*) FROM SecurityListItem WHERE IdList = " &
                                    oErrorList.iIdList & " AND IdSecurity = " & oSecurity.iIdSecurity & ";"

                    ' The count query is built by concatenating the two integer ids. A result of 0
                    ' means this list and security pair is not yet in SecurityListItem.
                    oReturn = Nothing

                    ExecuteSQLScalar(stSQL, oConnection, oReturn)

                    ' If oReturn is still Nothing after the scalar call, CInt turns it into 0,
                    ' which takes the insert path.
                    iReturn = CInt(oReturn)

                    '-------------------------------------------
                    '---Le titre n'éxiste pas dans la liste test
                    '-------------------------------------------
                    If iReturn = 0 Then
                        '------------------------------
                        '---Insérer titre dans la liste
                        '------------------------------
                        'créer collection de requêtes
                        oListUpd.UpdateKind = UpdateType.Insert
                        ' A single insert record holding the list id and the security id as text
                        ' is wrapped in an ArrayList, because Get_SQLUpdateSecurityList takes a
                        ' collection of updates. An empty result means there is no SQL to run.
                        oListUpd.stIdList = oErrorList.iIdList.ToString
                        oListUpd.stIdSecurity = oSecurity.iIdSecurity.ToString

                        oList = New ArrayList
                        oList.Add(oListUpd)

                        stSQL = Get_SQLUpdateSecurityList(oList)

                        If stSQL <> String.Empty Then
                            stErrorMessage = String.Empty
                            ' On failure the text returned in stErrorMessage is shown. The reload
                            ' and the plugin data update below still run.
                            If ExecuteSQLNonQuery(stSQL, oConnection, True, False, True, Nothing, stErrorMessage) = False Then
                                oMsg.ShowDialog(oRM.GetString("k_UpdateSecuError") & Environment.NewLine & Environment.NewLine &
                                                  stErrorMessage,
                                              "Mise à jour",
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If

                        ' Redisplays around the selected node, then updates plugin data, as in the
                        ' erase and reload handlers.
                        LoadSelectSecurity(False, False, TreeViewSecurity.SelectedNode, False)
                        Update_PluginData()
                    Else

                        ' When the pair already exists, the user sees the security and list names
                        ' in upper case. The plugin routine is then run with a different third
                        ' argument and no message text.
                        oMsg.ShowDialog(String.Format(oRM.GetString("k_WarningAddAlreadyExist"),
                                                      oSecurity.stName.ToUpper(), oErrorList.stList.ToUpper()),
                                        oRM.GetString("k_GEST"), MessageBoxButtons.OK, MessageBoxIcon.Information)

                        '--------------------------------------------------
                        '---Lancer la sauvegarde en cas de modification BDD
                        '--------------------------------------------------
                        Run_SubStaticFromPlugin(
                               Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)),
                               f.ao(-1176782710),
                               f.ao(-1176782463),
                               True)

                    End If

                End If

                'Supprimer sélection
                TreeViewSecurity.HideSelection = True
                ' Whether or not a list was chosen, the highlight is removed and focus returns to
                ' the parent form.
                Me.ParentForm.Select()
                Me.ParentForm.Focus()
            End If
        Catch ex As Exception
            TreeViewSecurity.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur",
                               MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Déplie un niveau de tous les noeuds
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TVSecurityExpand1Level()
        Treeview_Expand1Level(TreeViewSecurity)
    End Sub

    ''' <summary>
    ''' Replie tous les noeuds fils
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TVSecurityCollapse1Level()
        Treeview_Collapse1Level(TreeViewSecurity)
    End Sub

    ''' <summary>
    ''' Checks every child of the selection root node whose key Get_SecurityListCheck returns in
    ''' stErrorMessage. An empty key leaves the tree, the label and the plugin tables unchanged.
    ''' </summary>
    Private Sub TVSecurityCheck()
        Dim stErrorMessage As String
        Dim oSecurityList As SecurityList

        Try
            stErrorMessage = String.Empty
            oSecurityList = Get_SecurityListCheck(TreeViewSecurity, stErrorMessage)

            If stErrorMessage <> String.Empty Then
                '---Lance la sauvegarde en cas de modification BDD
                Run_SubStaticFromPlugin(
                              Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)),
                              f.ao(-1176782710),
                              f.ao(-1176782662),
                              oRM.GetString("k_LoadTsoMoreData"), True)

                ' bGlobalInProgress is raised only for the bulk change and is also passed to
                ' Treeview_CheckDown. The catch resets it, so an exception does not leave it
                ' raised.
                bGlobalInProgress = True
                'tout cochée
                Treeview_CheckDown(True, TreeViewSecurity.Nodes.Item(stErrorMessage).Nodes, False, GesFineColor.ColorText, 1, bGlobalInProgress)
                bGlobalInProgress = False

                ' The list read before the bulk change is applied with the same arguments as the
                ' multi-mode branch of TVSecurityLoad. Then the label is rebuilt and the plugin
                ' tables for stSelectSecurity are refreshed.
                TVSecuritySetCheckedDefault(TreeViewSecurity, oSecurityList, False, True, False, 0)
                TVSecurityDispTextSelection()
                Update_PluginTables(stSelectSecurity, True)

            End If

        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Follows the same sequence as TVSecurityCheck, but Treeview_CheckDown gets False, so every
    ''' child of the selection root is unchecked. Unlike the other commands here it is Public, and
    ''' it does not update plugin data itself.
    ''' </summary>
    Public Sub SelectSecurityNoCheck()
        Dim stErrorMessage As String
        Dim oSecurityList As SecurityList

        Try

            stErrorMessage = String.Empty
            oSecurityList = Get_SecurityListCheck(TreeViewSecurity, stErrorMessage)

            If stErrorMessage <> String.Empty Then
                '---Lance la sauvegarde en cas de modification BDD
                Run_SubStaticFromPlugin(
                                Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)),
                                f.ao(-1176782710),
                                f.ao(-1176782662),
                                oRM.GetString("k_LoadTsoMoreData"), True)

                bGlobalInProgress = True
                'aucun coché
                Treeview_CheckDown(False, TreeViewSecurity.Nodes.Item(stErrorMessage).Nodes, False, GesFineColor.ColorText, 1, bGlobalInProgress)
                bGlobalInProgress = False

                TVSecuritySetCheckedDefault(TreeViewSecurity, oSecurityList, False, True, False, 0)
                TVSecurityDispTextSelection()
                Update_PluginTables(stSelectSecurity, True)

            End If

        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Afficher texte sélection
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TVSecurityDispTextSelection()
        ' Builds the text of LblTitreSelect from the check states of the children of the selection
        ' root node, then fits the label to the room left beside LblSecurity in Panel1.
        Dim stErrorMessage As String
        Dim oListSelection As SecurityList
        Dim stList As String
        Dim iCounterCheckChild As Integer
        Dim stNodeNamsge As String
        Dim oNode As TreeNode

        Try

            '---------------------------------------------------------------------
            '----calcule récupérer liste sélection-----------
            '---------------------------------------------------------------------
            stErrorMessage = String.Empty
            oListSelection = Get_SecurityListCheck(TreeViewSecurity, stErrorMessage)

            stList = String.Empty
            If stErrorMessage <> String.Empty Then
                iCounterCheckChild = 0
                stNodeNamsge = String.Empty
                '---------------------------------------------------------------------
                '---décompte noeud coché---
                '---------------------------------------------------------------------

                For Each oNode In TreeViewSecurity.Nodes.Item(stErrorMessage).Nodes
                    ' Counts the checked children and keeps the text of the last one found, which
                    ' is the name shown when exactly one is checked.
                    If oNode.Checked Then
                        iCounterCheckChild += 1
                        stNodeNamsge = oNode.Text
                    End If
                Next

                ' In single mode the label is the name of the checked node, or k_TagText_Null when
                ' none is checked.
                If SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.SingleMode Then
                    If iCounterCheckChild = 0 Then
                        stList = oRM.GetString("k_TagText_Null")
                    Else
                        stList = stNodeNamsge
                    End If
                Else
                    ' In multi mode the label is the root node's text followed by a bracketed
                    ' placeholder. The placeholder is filled with a word chosen from the number of
                    ' unchecked children, or with k_TagText_Null when the root has no children.
                    stList = TreeViewSecurity.Nodes.Item(stErrorMessage).Text & SpaceEx(1) & "({0})"
                    If TreeViewSecurity.Nodes.Item(stErrorMessage).Nodes.Count = 0 Then
                        stList = String.Format(stList, oRM.GetString("k_TagText_Null"))
                    Else

                        ' Cases are tried in order. With 5 children and 2 checked, 3 are
                        ' unchecked, which matches none of 0, 5 or 4, so k_TagText_PartialFilter
                        ' is used. With one child that is checked, 0 matches both the first and
                        ' the last numbered case, and the first one wins.
                        Select Case TreeViewSecurity.Nodes.Item(stErrorMessage).Nodes.Count - iCounterCheckChild
                            Case 0 'tout coché
                                ' A root with a single checked child shows that child's name
                                ' rather than k_TagText_NoFilter.
                                If TreeViewSecurity.Nodes.Item(stErrorMessage).Nodes.Count = 1 Then
                                    stList = stNodeNamsge
                                Else
                                    stList = String.Format(stList, oRM.GetString("k_TagText_NoFilter"))
                                End If
                            Case (TreeViewSecurity.Nodes.Item(stErrorMessage).Nodes.Count) 'tout décoché
                                stList = String.Format(stList, oRM.GetString("k_TagText_Null"))
                            Case (TreeViewSecurity.Nodes.Item(stErrorMessage).Nodes.Count - 1) 'que un
                                stList = stNodeNamsge
                            Case Else 'autre
                                stList = String.Format(stList, oRM.GetString("k_TagText_PartialFilter"))

                        End Select

                    End If
                End If

                '---------------------------------------------------------------------
            Else
                ' Without a selection root key the label shows k_TagText_Null.
                stList = oRM.GetString("k_TagText_Null")
            End If

            '---------------------------------------------------------------------
            '---Libellé sélection
            '---------------------------------------------------------------------
            Set_SizeControlFromText(LblTitreSelect, stList, True, False, (SplitContainer1.Panel1.Width - LblSecurity.Width) - LblSecurity.Location.X)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Enables Associate and Remove only on child nodes and disables them on a root node (level 0).
    ''' With no selected node, they keep the state from the previous opening.
    ''' </summary>
    Private Sub SecurityContext_Opening(ByVal o As Object, ByVal e As ComponentModel.CancelEventArgs)
        Try
            'gérer activation des menus contextuels

            If TreeViewSecurity.SelectedNode IsNot Nothing Then
                If TreeViewSecurity.SelectedNode.Level = 0 Then
                    Me.AssociateToolStripMenuItem.Enabled = False
                    Me.RemoveToolStripMenuItem.Enabled = False
                Else
                    Me.AssociateToolStripMenuItem.Enabled = True
                    Me.RemoveToolStripMenuItem.Enabled = True
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Processes pending window messages once the context menu has closed.
    ''' </summary>
    Private Sub SecurityContext_Closed(ByVal o As Object, _
                                     ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the plugin routine with the k_LoadTsoMoreData message before anything is redisplayed.
    ''' It then reloads around the selected node and updates the plugin tables for stSelectSecurity
    ''' (with False) and the plugin data, in that order.
    ''' </summary>
    Private Sub mnContext_TvErase_Click(ByVal sender As System.Object,
                                     ByVal e As System.EventArgs)

        '---Lance la sauvegarde en cas de modification BDD
        Run_SubStaticFromPlugin(
                             Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)),
                             f.ao(-1176782710),
                             f.ao(-1176782662),
                             oRM.GetString("k_LoadTsoMoreData"), True)

        ' Unlike mnContext_TvReload_Click, this handler clears TextBoxSearch before redisplaying.
        TextBoxSearch.Text = String.Empty
        LoadSelectSecurity(False, False, TreeViewSecurity.SelectedNode, False)
        Update_PluginTables(stSelectSecurity, False)
        Update_PluginData()
    End Sub

    ''' <summary>
    ''' Follows the same steps as the erase handler but keeps the current search text.
    ''' </summary>
    Private Sub mnContext_TvReload_Click(ByVal sender As System.Object,
                                       ByVal e As System.EventArgs)

        '---Lance la sauvegarde en cas de modification BDD
        Run_SubStaticFromPlugin(
                             Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)),
                             f.ao(-1176782710),
                             f.ao(-1176782662),
                             oRM.GetString("k_LoadTsoMoreData"), True)


        LoadSelectSecurity(False, False, TreeViewSecurity.SelectedNode, False)
        Update_PluginTables(stSelectSecurity, False)
        Update_PluginData()

    End Sub

    ''' <summary>
    ''' Shares TVSecurityRemoveCheck with the toolbar Remove button.
    ''' </summary>
    Private Sub mnContext_TvRemove_Click(ByVal sender As System.Object,
                                         ByVal e As System.EventArgs)
        TVSecurityRemoveCheck()
    End Sub

    ''' <summary>
    ''' The three import menu items call the same import routines as the matching toolbar buttons.
    ''' </summary>
    Private Sub mnContext_TvImportRealtime_Click(ByVal sender As System.Object,
                                         ByVal e As System.EventArgs)
        TVSecurityImportRealtime()
    End Sub

    Private Sub mnContext_TvImportPrice_Click(ByVal sender As System.Object,
                                              ByVal e As System.EventArgs)
        TVSecurityImportPrice()
    End Sub

    Private Sub mnContext_TvImportIndice_Click(ByVal sender As System.Object,
                                               ByVal e As System.EventArgs)
        TVSecurityImportIndice()
    End Sub

    ''' <summary>
    ''' Update_PluginData is called here rather than inside SelectSecurityNoCheck. A caller of that
    ''' Public method that wants plugin data updated must do the same.
    ''' </summary>
    Private Sub mnContext_TvUnSelect_Click(ByVal sender As System.Object,
                                         ByVal e As System.EventArgs)
        SelectSecurityNoCheck()
        Update_PluginData()
    End Sub

    ''' <summary>
    ''' Checking all follows the same pattern: TVSecurityCheck changes the tree and the plugin
    ''' tables, and this handler adds the plugin data update.
    ''' </summary>
    Private Sub mnContext_TvSelect_Click(ByVal sender As System.Object,
                                        ByVal e As System.EventArgs)
        TVSecurityCheck()
        Update_PluginData()
    End Sub

    ''' <summary>
    ''' Collapse and expand delegate to the shared one-level treeview helpers and touch neither the
    ''' database nor the plugin.
    ''' </summary>
    Private Sub mnContext_TvCollapse_Click(ByVal sender As System.Object,
                                         ByVal e As System.EventArgs)
        TVSecurityCollapse1Level()
    End Sub

    Private Sub mnContext_TvExpand_Click(ByVal sender As System.Object,
                                     ByVal e As System.EventArgs)
        TVSecurityExpand1Level()
    End Sub

    ''' <summary>
    ''' Passes focus on to TreeViewSecurity whenever this handler is raised.
    ''' </summary>
    Private Sub oTvSecurity_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            TreeViewSecurity.Focus()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar handlers call the same routines as their context-menu counterparts. Only the
    ''' check-all and uncheck-all buttons add Update_PluginData themselves.
    ''' </summary>
    Private Sub VSToolStripdt_bt_Price_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVSecurityImportPrice()
    End Sub

    Private Sub VSToolStripdt_bt_Indice_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVSecurityImportIndice()
    End Sub

    Private Sub VSToolStripdt_btUnCheckAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        SelectSecurityNoCheck()
        Update_PluginData()
    End Sub

    Private Sub VSToolStripdt_btCheckAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVSecurityCheck()
        Update_PluginData()
    End Sub

    Private Sub VSToolStripdt_bt_Collapse_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVSecurityCollapse1Level()
    End Sub

    Private Sub VSToolStripdt_bt_Expand_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVSecurityExpand1Level()
    End Sub

    Private Sub VSToolStripdt_btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVSecurityRemoveCheck()
    End Sub

    Private Sub VSToolStripdt_bt_Realtime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVSecurityImportRealtime()
    End Sub

    ''' <summary>
    ''' Refresh is handled entirely by TVSecurityRefresh, without a plugin routine call at this
    ''' level.
    ''' </summary>
    Private Sub VSToolStripdt_bt_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVSecurityRefresh()
    End Sub

    ''' <summary>
    ''' Starts TVSecurityAddCheck, which acts only when a child node is selected.
    ''' </summary>
    Private Sub VSToolStripdt_bt_IdList_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVSecurityAddCheck()
    End Sub

End Class
