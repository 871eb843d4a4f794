' Shows the active holder's accounts as a two-level tree, with holders at the root and accounts
' under them, and keeps each account's check flags, display order and holder links in the
' TA_account table in step with that tree. LoadSelectAccount rebuilds the tree from the database,
' decrypts holder names and keeps only accounts whose stored Auth value decrypts to bAuth; each
' account node then carries its AccountHolder in Tag, and every later handler reads it from there.
' Check changes and toolbar or context-menu commands write SQL first, then update nodes, the
' L_Check summary label and the plugin tables. AccountVariable.bGlobalInProgress is raised around
' check changes made while loading and refreshing, so the AfterCheck handler ignores them, and
' AccountSetting.eInCheck keeps double-click toggles off the deferred check path. Multi mode reads
' the Checked column and Single mode reads SingleChecked.
Imports GesFineBdd
Imports GesFineMsg
Imports GesFineClass
Imports PluginUIInterface
Imports System.IO
''' <summary>
''' Presentation_F_AM casts ParentForm.Parent to TableLayoutPanel for scaling, so this control
''' expects to sit on a form hosted inside a TableLayoutPanel.
''' </summary>
Public Class SelectAccountForm2

#Region "Declaration"

    '#############################################################################################
    ' Déclarations des unités de ce programme
    '#############################################################################################

    Private toltip_a As New ToolTip()
    ''' <summary>
    ''' Index, within its holder, of the account node the tooltip was last built for. The value -1
    ''' means the mouse is not over an account, and since node indexes start at 0 the next account
    ''' hovered rebuilds the text.
    ''' </summary>
    Private iItemAtoolTip As Integer = -1

    ''' <summary>
    ''' Public delegate instances bound to this control's methods, so outside code can run
    ''' translation, presentation, reload and mode switching through a delegate.
    ''' SelectAccountModeTickingDelegate targets SetGenericMenu, not a method with a matching name.
    ''' </summary>
    Public Translate_F_AMDelegate As New Translate_F_AMDelegateHandler(AddressOf Translate_F_AM)
    Public Presentation_F_AMDelegate As New Presentation_F_AMDelegateHandler(AddressOf Presentation_F_AM)
    Public LoadSelectAccountDelegate As New LoadSelectAccountDelegateHandler(AddressOf LoadSelectAccount)
    Public SelectAccountModeTickingDelegate As New SelectAccountModeTickingDelegateHandler(AddressOf SetGenericMenu)

    ''' <summary>
    ''' Translate_F_AM and Presentation_F_AM return Boolean while their handler types are Subs; VB's
    ''' relaxed delegate conversion accepts this and drops the return value.
    ''' </summary>
    Public Delegate Sub LoadSelectAccountDelegateHandler()
    Public Delegate Sub Presentation_F_AMDelegateHandler(ByVal oF_AM As SelectAccountForm2)
    Public Delegate Sub SelectAccountModeTickingDelegateHandler(ByVal oMultiOrSingleMode As MultiOrSingleMode)
    Public Delegate Sub Translate_F_AMDelegateHandler(ByVal oF_AM As SelectAccountForm2)

    '###########################################################################################
    ' Handler / Translate / Presentation Properties
    '###########################################################################################
    Public Sub Handler_F_AM()
        ' Handlers are attached only while Created is False. A call after the control has been
        ' created adds nothing, so this must run before the control is shown, and two calls before
        ' then would subscribe each handler twice.
        Try
            ' Declare Handler
            If Not Me.Created Then
                ' ########################################################################################
                ' Label
                ' ########################################################################################
                AddHandler L_A.Click, AddressOf F_AM_LABELCLICK
                AddHandler L_Check.Click, AddressOf F_AM_LABELCHECKCLICK
                ' The title label, the check-summary label and the split panel all lead to the
                ' same Expand_PluginSelect call.
                AddHandler Split_SelectAccount.Panel1.Click, AddressOf F_AM_PANELCLICK
                ' ########################################################################################
                ' Treeview
                ' ########################################################################################
                AddHandler TV_A.AfterCheck, AddressOf F_AM_TREEVIEW_CHECK
                ' AfterCheck writes check changes to the database, AfterSelect sets the selected
                ' icon, double-click toggles the check, right-click moves the selection and mouse
                ' move drives the account tooltip.
                AddHandler TV_A.AfterSelect, AddressOf F_AM_TREEVIEW_SELECT
                AddHandler TV_A.NodeMouseDoubleClick, AddressOf F_AM_TREEVIEW_DOUBLECLICK
                AddHandler TV_A.NodeMouseClick, AddressOf F_AM_TREEVIEW_NODECLICK
                AddHandler TV_A.MouseMove, AddressOf F_AM_TREEVIEWMOUSEMOVE
                ' ########################################################################################
                ' Toolbar
                ' ########################################################################################
                AddHandler Btn_A_Add.Click, AddressOf Btn_A_Add_Click
                ' Each toolbar button has a context-menu twin wired below to the same worker
                ' method, so a change to one command covers both entry points.
                AddHandler Btn_A_Modify.Click, AddressOf Btn_A_Modify_Click
                AddHandler Btn_A_AllCheck.Click, AddressOf Btn_A_AllCheck_Click
                AddHandler Btn_A_NoCheck.Click, AddressOf Btn_A_NoCheck_Click
                AddHandler Btn_A_Collapse.Click, AddressOf Btn_A_Collapse_Click
                AddHandler Btn_A_Expand.Click, AddressOf Btn_A_Expand_Click
                AddHandler Tool_A.MouseHover, AddressOf Tool_A_MouseHover
                ' ########################################################################################
                ' Context Menu Strip
                ' ########################################################################################
                AddHandler TSMI_A_First.Click, AddressOf TSMI_A_First_Click
                AddHandler TSMI_A_Up.Click, AddressOf TSMI_A_Up_Click
                AddHandler TSMI_A_Down.Click, AddressOf TSMI_A_Down_Click
                AddHandler TSMI_A_Last.Click, AddressOf TSMI_A_Last_Click
                AddHandler TSMI_A_Add.Click, AddressOf TSMI_A_Add_Click
                ' Associate and Delete have no toolbar button and are reachable only from the
                ' context menu.
                AddHandler TSMI_A_Associate.Click, AddressOf TSMI_A_Associate_Click
                AddHandler TSMI_A_Delete.Click, AddressOf TSMI_A_Delete_Click
                AddHandler TSMI_A_Modify.Click, AddressOf TSMI_A_Modify_Click
                AddHandler TSMI_A_ShowArchived.Click, AddressOf TSMI_A_ShowArchived_Click
                AddHandler TSMI_A_AllCheck.Click, AddressOf TSMI_A_AllCheck_Click
                AddHandler TSMI_A_NoCheck.Click, AddressOf TSMI_A_NoCheck_Click
                AddHandler TSMI_A_Collapse.Click, AddressOf TSMI_A_Collapse_Click
                AddHandler TSMI_A_Expand.Click, AddressOf TSMI_A_Expand_Click
                AddHandler ContextMenu_A.Opening, AddressOf ContextMenu_A_Opening
                ' Opening enables the items that suit the current selection; Closed only pumps
                ' pending window messages.
                AddHandler ContextMenu_A.Closed, AddressOf PlaceToInit_account
            End If
        Catch ex As Exception
            ' Errors are reported with message and stack trace under the GetLibelle(142) caption;
            ' many handlers below repeat this pattern.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every caption from an oRM key and returns True, or False at the first exception,
    ''' leaving the captions after it unchanged. A toolbar button and its context-menu twin share
    ''' the same key, so both show the same text.
    ''' </summary>
    Public Function Translate_F_AM(ByVal oF_AM As SelectAccountForm2) As Boolean
        Try
            ' Translate
            '###########################################################################################################
            oF_AM.L_A.Text = oRM.GetString("L_A")
            oF_AM.Btn_A_Add.Text = oRM.GetString("b2")
            oF_AM.Btn_A_Modify.Text = oRM.GetString("b5")
            oF_AM.Btn_A_AllCheck.Text = oRM.GetString("b10")
            oF_AM.Btn_A_NoCheck.Text = oRM.GetString("b11")
            oF_AM.Btn_A_Expand.Text = oRM.GetString("b8")
            oF_AM.Btn_A_Collapse.Text = oRM.GetString("b9")
            ' context menu
            oF_AM.TSMI_A_Modify.Text = oRM.GetString("b5")
            ' Only the context menu has the show-archived, first, up, down, last, associate and
            ' delete items, so their keys appear once.
            oF_AM.TSMI_A_ShowArchived.Text = oRM.GetString("b6")
            oF_AM.TSMI_A_AllCheck.Text = oRM.GetString("b10")
            oF_AM.TSMI_A_NoCheck.Text = oRM.GetString("b11")
            oF_AM.TSMI_A_Expand.Text = oRM.GetString("b8")
            oF_AM.TSMI_A_Collapse.Text = oRM.GetString("b9")
            ' Order loop
            oF_AM.TSMI_A_First.Text = oRM.GetString("b40")
            oF_AM.TSMI_A_Up.Text = oRM.GetString("b41")
            oF_AM.TSMI_A_Down.Text = oRM.GetString("b42")
            oF_AM.TSMI_A_Last.Text = oRM.GetString("b43")
            oF_AM.TSMI_A_Add.Text = oRM.GetString("b2")
            oF_AM.TSMI_A_Associate.Text = oRM.GetString("b15")
            oF_AM.TSMI_A_Delete.Text = oRM.GetString("b38")
            ' update
            If oF_AM.IsHandleCreated Then
                ' SetLabelContent sizes L_Check against the panel width, so it is skipped until
                ' the control has a window handle; LoadSelectAccount calls it again after every
                ' rebuild.
                oF_AM.SetLabelContent()
            End If
            ' True tells the caller every caption was set; no caption is set once an exception has
            ' been raised.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies font, scaling, tooltip timing, image lists, icons and colours, and returns False if
    ''' anything throws. For example, when ParentForm.Parent is a control of another type, the CType
    ''' cast throws and no icon or colour is applied.
    ''' </summary>
    Public Function Presentation_F_AM(ByVal oF_AM As SelectAccountForm2) As Boolean
        Try
            ' Policy
            oF_AM.Font = oFontMain
            ' Scaling runs first, with the main font already set, and covers every child control
            ' of this one.
            Set_ScalePanel(oF_AM, oF_AM.Controls, CType(oF_AM.ParentForm.Parent, TableLayoutPanel))
            ' font
            oF_AM.L_Check.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' tooltip
            toltip_a.InitialDelay = 1200
            ' With InitialDelay at 1200 ms the account tooltip appears after 1.2 seconds of
            ' hovering, and with AutoPopDelay at 10000 ms it stays up to 10 seconds.
            toltip_a.AutoPopDelay = 10000
            ' Image list icon
            oF_AM.TV_A.ImageList = oIcon.ImageList_a
            ' Node image keys used in LoadSelectAccount and F_AM_TREEVIEW_SELECT, such as
            ' Account2.ico for holders and Account3.ico for current accounts, are looked up by
            ' name in ImageList_a.
            oF_AM.TV_A.StateImageList = oIcon.ImageList_status
            ' Toolbar account
            '###########################################################################################################
            oF_AM.Btn_A_Add.Image = oIcon.ImageList_generic.Images("i8")
            ' ImageCollection lookups by key give Nothing for an unknown key, so a missing icon
            ' leaves the button without an image instead of raising an error.
            oF_AM.Btn_A_Modify.Image = oIcon.ImageList_generic.Images("i2")
            oF_AM.Btn_A_Expand.Image = oIcon.ImageList_generic.Images("i3")
            oF_AM.Btn_A_Collapse.Image = oIcon.ImageList_generic.Images("i10")
            oF_AM.Btn_A_AllCheck.Image = oIcon.ImageList_generic.Images("i4")
            oF_AM.Btn_A_NoCheck.Image = oIcon.ImageList_generic.Images("i5")
            ' Context menu
            oF_AM.TSMI_A_Add.Image = oIcon.ImageList_generic.Images("i8")
            oF_AM.TSMI_A_Associate.Image = oIcon.ImageList_generic.Images("holder_option.ico")
            oF_AM.TSMI_A_Delete.Image = oIcon.ImageList_generic.Images("delete_account.ico")
            oF_AM.TSMI_A_Modify.Image = oIcon.ImageList_generic.Images("i2")
            ' Order items take their arrows from the navigation image list, while the other items
            ' use the generic list.
            oF_AM.TSMI_A_First.Image = oIcon.ImageList_nav.Images("i9021")
            oF_AM.TSMI_A_Up.Image = oIcon.ImageList_nav.Images("i9022")
            oF_AM.TSMI_A_Down.Image = oIcon.ImageList_nav.Images("i9020")
            oF_AM.TSMI_A_Last.Image = oIcon.ImageList_nav.Images("i9019")
            oF_AM.TSMI_A_AllCheck.Image = oIcon.ImageList_generic.Images("i4")
            oF_AM.TSMI_A_NoCheck.Image = oIcon.ImageList_generic.Images("i5")
            oF_AM.TSMI_A_Expand.Image = oIcon.ImageList_generic.Images("i3")
            oF_AM.TSMI_A_Collapse.Image = oIcon.ImageList_generic.Images("i10")
            '###########################################################################################################
            ' End Toolbar account
            ' Color
            '#########################################################################################
            Color_PluginSelect(oF_AM.Split_SelectAccount, GesFineColor.ColorBackAccount) ' Background
            oF_AM.TV_A.BackColor = GesFineColor.ColorBack
            oF_AM.L_A.ForeColor = GesFineColor.ColorTextTitle ' Label title
            oF_AM.TV_A.ForeColor = GesFineColor.ColorText
            oF_AM.L_Check.ForeColor = GesFineColor.ColorTextTitleSelect ' Select
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Load"

    ''' <summary>
    ''' Rebuilds the whole tree from the database. It first clears the check column of the unused
    ''' mode, loads and decrypts holders, then loads the active holder's accounts for the current
    ''' layer and adds one bold node per holder that has something to show, with one child per
    ''' authenticated account. Both working tables are removed from oDataSetMain at the end, so each
    ''' call reads the database again. The tree is frozen for the rebuild and released on both the
    ''' normal and the error path.
    ''' </summary>
    Private Sub LoadSelectAccount()
        Try
            ' Runs before the account query, so the rows read below already have the other mode's
            ' check column cleared.
            SelectAccountMode_MultiSingle_Manage_Click()
            ' Refresh
            '############################################################
            Dim strRequest As String = "SELECT * FROM TA_holder"
            ' Holders of every id are read. Their names are stored encrypted, and the decrypted
            ' text replaces them only in this in-memory table, never in the database.
            LoadTableBddInTableDts("TA_holder", strRequest, oConnection, oDataSetMain)
            '################################################
            ' decrypt
            '################################################
            Dim oEncryptData As New EncryptData(Get_StringId(), Get_StringId())
            For Each oDataRow As DataRow In oDataSetMain.Tables("TA_holder").Rows
                If Not oDataRow("holder").ToString = String.Empty Then
                    Try
                        ' Each non-empty name is decrypted with a key built from the row's
                        ' password column. A failed decryption puts the holder_delete_aftercrash
                        ' text in its place, so one bad row does not stop the load; empty names
                        ' stay as they are.
                        oDataRow("holder") = New EncryptData(Get_StringId(), oDataRow("password").ToString).DecryptData(oDataRow("holder").ToString)
                    Catch ex As Exception
                        oDataRow("holder") = oRM.GetString("holder_delete_aftercrash")
                    End Try
                End If
            Next
            '################################################
            oDataSetMain.Tables("TA_holder").Rows.Add(0, oRM.GetString("li1"))
            '################################################
            Dim oDataRowsHolder() As DataRow = oDataSetMain.Tables("TA_holder").Select("id_holder <> 0", "id_holder")
            ' The active holder id comes from GetIdHolderActivate in the SelectAccount plugin.
            ' Only that holder's accounts are loaded, so a holder with a different positive id
            ' matches no rows below and gets no node.
            Dim iPlugActivate As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
            ' Rows come sorted by id_holder and Affichage, and this order sets the order of the
            ' child nodes under each holder.
            strRequest = "SELECT * FROM TA_account WHERE id_layer = '" & GetXml_KeyInteger(XmlDocReference, "Layer", String.Empty) &
                "' AND id_holder = '" & iPlugActivate &
                "' ORDER BY id_holder, Affichage"
            LoadTableBddInTableDts("TA_account_list", strRequest, oConnection, oDataSetMain)
            ' Add Datas
            '################################################
            TV_A.SuspendLayout()
            ' BeginUpdate stops repainting while nodes are rebuilt. It is paired with EndUpdate at
            ' the end of the Try and again in the Catch; without that, the tree would stay frozen
            ' after an error.
            TV_A.BeginUpdate()
            TV_A.Nodes.Clear()
            ' Parameter
            Dim iInc As Integer = 0
            ' iInc counts the holder nodes added so far, so TV_A.Nodes(iInc - 1) is the current
            ' holder's node once it exists. Example: when the second shown holder is added, iInc
            ' becomes 2 and its accounts go under Nodes(1).
            For Each oDataRowHolder As DataRow In oDataRowsHolder
                Dim strIdRequestedFalse As String
                ' A positive holder id keeps only its own rows. Any other id uses the filter
                ' id_holder <> -1, which keeps every loaded row, all of which belong to the active
                ' holder.
                If CInt(oDataRowHolder("id_holder")) > 0 Then
                    strIdRequestedFalse = "id_holder = " & CInt(oDataRowHolder("id_holder"))
                Else
                    strIdRequestedFalse = "id_holder <> -1"
                End If
                Dim strFilterArchive As String = " AND Archiver = " & False
                ' Concatenating False gives the text False, which the DataTable filter reads as a
                ' Boolean. When archived accounts are displayed the filter is dropped and every
                ' matching row is kept.
                If AccountSetting.DisplayArchivedAccount = True Then
                    strFilterArchive = String.Empty
                End If
                ' DataTable.Select with no sort argument keeps the load order, which is id_holder
                ' then Affichage.
                Dim oDataRowsAccount() As DataRow = oDataSetMain.Tables("TA_account_list").Select(strIdRequestedFalse & strFilterArchive)
                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                ' si le holder a des comptes
                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                If oDataRowsAccount.Length > 0 Then
                    ' The node key is the holder id as text; Delete_Account_Selection and
                    ' TSMI_A_ShowArchived_Click use it to find the node again. A holder with no
                    ' matching account gets no node at all.
                    TV_A.Nodes.Add(oDataRowHolder("id_holder").ToString, oDataRowHolder("holder").ToString, "Account2.ico")
                    ' Font bold
                    TV_A.Nodes(iInc).NodeFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                    ' iInc rises only when a node is really added, which keeps Nodes(iInc - 1)
                    ' pointing at this holder.
                    iInc += 1
                    For Each oDataRowAccount As DataRow In oDataRowsAccount
                        ' Get_AccountStructureFromDataRow turns the row into the AccountHolder
                        ' that is stored later in the node Tag. The archive test below repeats the
                        ' row filter, so the two must stay in agreement.
                        Dim oAccount As AccountHolder = Get_AccountStructureFromDataRow(oDataRowAccount)
                        If AccountSetting.DisplayArchivedAccount = True OrElse
                            (AccountSetting.DisplayArchivedAccount = False AndAlso oAccount.bArchived = False) Then
                            ' Is there the password
                            Dim bAuth As Boolean = False
                            ' Auth key format: holder id, the first 9 characters of the encrypted
                            ' holder name, the account id, then the first 9 characters of the
                            ' encrypted account name. Example: holder 3 and account 12 give 3,
                            ' nine characters, 12, nine characters. SelectAccountAssociateCore
                            ' encrypts bAuth with the same format, so the two must change
                            ' together. A name shorter than 9 characters makes Substring throw and
                            ' ends the whole load in the outer Catch.
                            Dim oChiffDechiff As New EncryptData(Get_StringId(), CStr(oAccount.iIdHolder & oAccount.stHolderCrypted.Substring(0, 9) & oAccount.iIdAccount & oAccount.stNameCrypted.Substring(0, 9)))
                            Try
                                ' Only a value that decrypts to bAuth admits the account. A
                                ' decryption error shows pb_auth_msg and the account is skipped;
                                ' the other accounts still load.
                                If oChiffDechiff.DecryptData(oDataRowAccount("Auth").ToString) = "bAuth" Then
                                    bAuth = True
                                End If
                            Catch ex As Exception
                                oMsg.ShowDialog(oRM.GetString("pb_auth_msg"), oRM.GetString("L_A"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            ' And evaluates both sides, so an authenticated account with an empty
                            ' decrypted name gets no node.
                            If bAuth = True And
                                Not oAccount.stNameDecrypted = String.Empty Then
                                If oAccount.bArchived = True Then
                                    Select Case oAccount.Kind
                                        Case AType.Compte_courant, AType.Carte_prepayee_aes
                                            ' The icon depends on archived state and kind.
                                            ' F_AM_TREEVIEW_SELECT repeats the same mapping for
                                            ' the selected image, so a change here needs the same
                                            ' change there.
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted, "account_archive.ico")
                                        Case AType.Carte_credit, AType.Compte_rider_anniversaire
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted, "rider.ico")
                                        Case AType.Carte_paiement
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted, "account_posh_archive.ico")
                                        Case AType.Compte_poche
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted, "rider_poche_archive.ico")
                                        Case Else
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted)
                                    End Select
                                Else
                                    ' Kinds outside the listed cases get a node with no image key.
                                    Select Case oAccount.Kind
                                        Case AType.Compte_courant, AType.Carte_prepayee_aes
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted, "Account3.ico")
                                        Case AType.Carte_credit, AType.Compte_rider_anniversaire
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted, "rider_jaune.ico")
                                        Case AType.Carte_paiement
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted, "account_posh.ico")
                                        Case AType.Compte_poche
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted, "rider_poche.ico")
                                        Case Else
                                            TV_A.Nodes(iInc - 1).Nodes.Add(oAccount.stNameCrypted, oAccount.stNameDecrypted)
                                    End Select
                                End If
                                ' The child key is the encrypted account name. Lookups by this key
                                ' return the first child with that name, so the Tag, the check and
                                ' the colour set here all go to that child.
                                TV_A.Nodes(iInc - 1).Nodes(oAccount.stNameCrypted).Tag = oAccount
                                Dim bCheck As Boolean
                                ' The same column split as SelectAccountMode_RefreshCheck: Multi
                                ' reads Checked and Single reads SingleChecked.
                                If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                                    bCheck = CType(oDataRowAccount("Checked"), Boolean)
                                Else
                                    bCheck = CType(oDataRowAccount("SingleChecked"), Boolean)
                                End If
                                If bCheck = True Then
                                    AccountVariable.bGlobalInProgress = True
                                    ' With bGlobalInProgress raised, F_AM_TREEVIEW_CHECK ignores
                                    ' this check change made by code, so loading writes nothing
                                    ' back to the database.
                                    TV_A.Nodes(iInc - 1).Nodes(oAccount.stNameCrypted).Checked = True
                                    AccountVariable.bGlobalInProgress = False
                                    ' Checked accounts get the selected text colour; unchecked
                                    ' nodes keep the default colour until the holder-level pass
                                    ' below.
                                    TV_A.Nodes(iInc - 1).Nodes(oAccount.stNameCrypted).ForeColor = GesFineColor.ColorTextSelect
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' The working tables are dropped once the tree is built; from here on each node holds
            ' its own AccountHolder value in Tag.
            oDataSetMain.Tables.Remove("TA_account_list")
            oDataSetMain.Tables.Remove("TA_holder")
            ' Color check all node
            If TV_A.Nodes.Count > 0 Then
                ' Sets the colours of holder and account nodes from their checked state, starting
                ' at the first root node.
                Treeview_ColorCheckAllNodeslevel01(TV_A, TV_A.Nodes(0), GesFineColor.ColorTextSelect, GesFineColor.ColorText, AccountVariable.bGlobalInProgress)
            End If
            ' Refresh Operation label
            SetLabelContent()
            ' Set expand level one
            ExpandOneLevel()
            ' Select first node
            If TV_A.SelectedNode Is Nothing Then
                If TV_A.Nodes.Count > 0 Then
                    ' When nothing is selected the first holder becomes the selection; when the
                    ' tree is empty nothing is selected.
                    TV_A.SelectedNode = TV_A.Nodes(0)
                End If
            Else
                ' An existing selection is scrolled into view instead of being replaced.
                TV_A.SelectedNode.EnsureVisible()
            End If
            TV_A.EndUpdate()
            ' ResumeLayout follows EndUpdate, so layout and painting both resume once the nodes
            ' are complete.
            TV_A.ResumeLayout()

            ' Update_PluginTables is given the account key after every successful rebuild.
            Update_PluginTables("account", False, MultiOrSingleMode.Single)
        Catch ex As Exception
            ' Clearing the guard and unfreezing the tree mean a failed load neither leaves later
            ' check events ignored nor leaves the tree unpainted.
            AccountVariable.bGlobalInProgress = False
            TV_A.EndUpdate()
            TV_A.ResumeLayout()
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "TreeView Handler"

    ''' <summary>
    ''' Check changes made by code under bGlobalInProgress are ignored. For any other change,
    ''' TREEVIEW_CHECK writes the new flags at once. Then, unless a double-click toggle is running
    ''' (eInCheck set to UIProgress), the state becomes Treeview and SelectStartTempoThread is
    ''' started with it; the double-click path calls Update_PluginData itself instead.
    ''' </summary>
    Private Sub F_AM_TREEVIEW_CHECK(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Try
            ' The guard must be tested first; without it, every node checked during
            ' LoadSelectAccount or SelectAccountMode_RefreshCheck would issue UPDATE statements.
            If AccountVariable.bGlobalInProgress = False Then
                TREEVIEW_CHECK(e)
                ' UIProgress is set only by F_AM_TREEVIEW_DOUBLECLICK for the time of its own
                ' toggle.
                If AccountSetting.eInCheck <> CheckStatus.UIProgress Then
                    AccountSetting.eInCheck = CheckStatus.Treeview
                    SelectStartTempoThread(AccountSetting.eInCheck)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the selected-state image to the icon the node already shows, so selecting a node does
    ''' not change its icon. Holders use Account2.ico; accounts use the archived or active icon that
    ''' matches their kind.
    ''' </summary>
    Private Sub F_AM_TREEVIEW_SELECT(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Try
            ' Level 0 = holder
            If e.Node.Level = 0 Then
                ' Level 0 nodes are holders and carry no AccountHolder in Tag, so they must be
                ' handled before the cast below.
                e.Node.SelectedImageKey = "Account2.ico"
            Else
                ' Every level 1 node gets an AccountHolder Tag in LoadSelectAccount. A node
                ' without one makes the cast fail, and the error is shown.
                Dim oAccount As AccountHolder = CType(e.Node.Tag, AccountHolder)
                ' Icon
                If oAccount.bArchived = True Then
                    Select Case oAccount.Kind
                        Case AType.Compte_courant, AType.Carte_prepayee_aes
                            e.Node.SelectedImageKey = "account_archive.ico"
                        Case AType.Carte_credit, AType.Compte_rider_anniversaire
                            e.Node.SelectedImageKey = "rider.ico"
                        Case AType.Carte_paiement
                            e.Node.SelectedImageKey = "account_posh_archive.ico"
                        Case AType.Compte_poche
                            e.Node.SelectedImageKey = "rider_poche_archive.ico"
                    End Select
                Else
                    Select Case oAccount.Kind
                        Case AType.Compte_courant, AType.Carte_prepayee_aes
                            e.Node.SelectedImageKey = "Account3.ico"
                        Case AType.Carte_credit, AType.Compte_rider_anniversaire
                            e.Node.SelectedImageKey = "rider_jaune.ico"
                        Case AType.Carte_paiement
                            e.Node.SelectedImageKey = "account_posh.ico"
                        Case AType.Compte_poche
                            e.Node.SelectedImageKey = "rider_poche.ico"
                    End Select
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the check of the clicked node when the selected node is an account. eInCheck goes
    ''' from Null to UIProgress around the toggle, so AfterCheck still writes the change but does
    ''' not start the deferred thread, and Update_PluginData runs here instead. If eInCheck was not
    ''' Null, nothing is toggled, yet eInCheck is still reset to Null afterwards.
    ''' </summary>
    Private Sub F_AM_TREEVIEW_DOUBLECLICK(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Try
            ' level 1 account
            If e.Node.TreeView.SelectedNode.Level = 1 Then
                ' Generic check
                If AccountSetting.eInCheck = CheckStatus.Null Then
                    AccountSetting.eInCheck = CheckStatus.UIProgress
                    ' Event Check
                    If e.Node.Checked = True Then
                        e.Node.Checked = False
                    Else
                        e.Node.Checked = True
                    End If
                    Update_PluginData()
                End If
                AccountSetting.eInCheck = CheckStatus.Null
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' A right-click moves the selection to the node under the mouse, because ContextMenu_A_Opening
    ''' and every menu command read SelectedNode.
    ''' </summary>
    Private Sub F_AM_TREEVIEW_NODECLICK(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Try
            ' Menu click right
            If e.Button = MouseButtons.Right Then
                ' Change selection (focus)
                TV_A.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the account tooltip only over level 1 nodes. The text is rebuilt only when the index
    ''' under the mouse changes, not on every move; moving over a holder or empty space resets
    ''' iItemAtoolTip to -1 and switches the tooltip off.
    ''' </summary>
    Private Sub F_AM_TREEVIEWMOUSEMOVE(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            ' GetNodeAt takes client coordinates, which MouseMove on the tree already gives.
            Dim oNode As TreeNode = TV_A.GetNodeAt(e.X, e.Y)
            ' get current node
            If Not oNode Is Nothing Then
                ' make sure the mouse is over a node, not just in the treeview...
                If (oNode.Level = 1) Then
                    ' get current node index
                    Dim iIdNewItem As Integer = oNode.Index
                    ' check if it has changed since last time...
                    If (iIdNewItem <> iItemAtoolTip) Then
                        ' new item - set new "current item", then update tooltip
                        ' (otherwise when the mouse moves within the same node
                        ' the tooltip would flicker/pop up/close as the popup
                        ' would be moved with the mouse)
                        iItemAtoolTip = iIdNewItem
                        ' if the tooltip is shown, hide it...
                        If toltip_a.Active = True Then toltip_a.Active = False
                        ' Get_AccountToolTip returns an empty string on any error, and the tree
                        ' then shows no tooltip text.
                        toltip_a.SetToolTip(TV_A, Get_AccountToolTip(CType(oNode.Tag, AccountHolder)))
                        toltip_a.Active = True
                    End If
                Else
                    ' mouse is not over any account - reset old item index
                    iItemAtoolTip = -1
                    ' Resetting to -1 makes the next account hovered rebuild its text, even when
                    ' it has the index that was shown before.
                    toltip_a.Active = False
                End If
            Else
                ' mouse is not over any node - reset old item index
                iItemAtoolTip = -1
                toltip_a.Active = False
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the tooltip lines: name, currency, the kind together with the associated account,
    ''' then bank, IBAN, BIC and notes, each added only when its encrypted field is not empty.
    ''' Example: a current account with only a bank set gives the name, a currency line, a kind line
    ''' with li2 and a bank line. Any exception, such as a failed decryption, returns an empty
    ''' string.
    ''' </summary>
    Private Function Get_AccountToolTip(ByVal oAccount As AccountHolder) As String
        Try
            ' Bank, IBAN, BIC and notes are decrypted with a key made of Get_StringId twice, not
            ' with the per-account Auth key.
            Dim oDechiff As New EncryptData(Get_StringId(), Get_StringId())
            ' stSpace separates each caption from its value: one space, a colon, then one space,
            ' all from SpaceEx(1).
            Dim stSpace As String = SpaceEx(1) & ":" & SpaceEx(1)
            Dim stCB_AccountNumber As String = String.Empty
            Dim stCB_KindAccount As String = String.Empty
            Select Case oAccount.Kind
                Case AType.Compte_courant
                    stCB_KindAccount = oRM.GetString("li2")
                Case AType.Carte_credit
                    stCB_KindAccount = oRM.GetString("li3")
                Case AType.Carte_paiement
                    Select Case oAccount.KindPaid
                        Case APaidType.Carte_debit
                            ' Payment cards add their paid type after a dash. A KindPaid other
                            ' than debit or prepaid leaves the kind text empty.
                            stCB_KindAccount = oRM.GetString("TC_CD4") & SpaceEx(1) & "-" & SpaceEx(1) & oRM.GetString("li_debit")
                        Case APaidType.Carte_prepayee
                            stCB_KindAccount = oRM.GetString("TC_CD4") & SpaceEx(1) & "-" & SpaceEx(1) & oRM.GetString("li_prepaid")
                    End Select
                Case AType.Compte_rider_anniversaire
                    stCB_KindAccount = oRM.GetString("TC_CC8")
                Case AType.Compte_poche
                    stCB_KindAccount = oRM.GetString("TC_POCHE")
                Case AType.Carte_prepayee_aes
                    stCB_KindAccount = oRM.GetString("TO_CPAES")
            End Select
            ' A positive iIdCurrentAssociated adds a line naming the associated account, which
            ' Get_AccountAssociate finds through the tree.
            If oAccount.iIdCurrentAssociated > 0 Then
                stCB_AccountNumber = Environment.NewLine & String.Format(oRM.GetString("accw_s5"), Get_AccountAssociate(TV_A, oAccount).stNameDecrypted)
            End If
            Dim stCB_Bank As String = String.Empty
            If Not oAccount.stBankCrypted = String.Empty Then
                ' Each optional line starts with its own NewLine, so absent fields leave no blank
                ' line behind.
                stCB_Bank = Environment.NewLine & oRM.GetString("holder_s15") & stSpace & oDechiff.DecryptData(oAccount.stBankCrypted)
            End If
            Dim stCB_IBAN As String = String.Empty
            If Not oAccount.stIBANCrypted = String.Empty Then
                stCB_IBAN = Environment.NewLine & "IBAN" & stSpace & oDechiff.DecryptData(oAccount.stIBANCrypted)
            End If
            Dim stCB_BIC As String = String.Empty
            If Not oAccount.stBICCrypted = String.Empty Then
                stCB_BIC = Environment.NewLine & "BIC" & stSpace & oDechiff.DecryptData(oAccount.stBICCrypted)
            End If
            Dim stCB_Note As String = String.Empty
            If Not oAccount.stNotesCrypted = String.Empty Then
                ' Notes are set off by a blank line and start on their own line after the caption.
                stCB_Note = Environment.NewLine & Environment.NewLine & oRM.GetString("holder_s17") & stSpace & Environment.NewLine & oDechiff.DecryptData(oAccount.stNotesCrypted)
            End If
            ' The name and the currency line are always present; the kind line may end right after
            ' the separator when no kind matched.
            Dim toolTip As String = oAccount.stNameDecrypted &
                Environment.NewLine & oRM.GetString("tc_holder_s19") & stSpace & oAccount.stCurrency &
                Environment.NewLine & oRM.GetString("TC_CPAES12") & stSpace & stCB_KindAccount & stCB_AccountNumber &
                stCB_Bank &
                stCB_IBAN &
                stCB_BIC &
                stCB_Note
            Return toolTip
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

#Region "Label click"

    ''' <summary>
    ''' Clicking the title, the summary label or the panel calls Expand_PluginSelect with the same
    ''' caption and True.
    ''' </summary>
    Private Sub F_AM_LABELCLICK(ByVal sender As Object, ByVal e As EventArgs)
        Expand_PluginSelect(GetLibelle(142), True)
    End Sub

    Private Sub F_AM_LABELCHECKCLICK(ByVal sender As Object, ByVal e As EventArgs)
        Expand_PluginSelect(GetLibelle(142), True)
    End Sub

    Private Sub F_AM_PANELCLICK(ByVal sender As Object, ByVal e As EventArgs)
        Expand_PluginSelect(GetLibelle(142), True)
    End Sub

#End Region

#End Region

#Region "Select"

    ''' <summary>
    ''' Items that act on one account are enabled only when the selection is a level 1 node. Add,
    ''' show archived, expand and collapse stay as they are, and check all and check none keep the
    ''' state SetGenericMenu gave them. The show-archived item shows DisplayArchivedAccount as a
    ''' check state plus the i12 icon.
    ''' </summary>
    Private Sub ContextMenu_A_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' level 1 account
            If TV_A.SelectedNode IsNot Nothing AndAlso TV_A.SelectedNode.Level = 1 Then
                ' A holder selection disables these items, since each of their commands reads an
                ' AccountHolder from the selected node's Tag.
                TSMI_A_Modify.Enabled = True
                TSMI_A_First.Enabled = True
                TSMI_A_Up.Enabled = True
                TSMI_A_Down.Enabled = True
                TSMI_A_Last.Enabled = True
                TSMI_A_Associate.Enabled = True
                TSMI_A_Delete.Enabled = True
            Else
                TSMI_A_Modify.Enabled = False
                TSMI_A_First.Enabled = False
                TSMI_A_Up.Enabled = False
                TSMI_A_Down.Enabled = False
                TSMI_A_Last.Enabled = False
                TSMI_A_Associate.Enabled = False
                TSMI_A_Delete.Enabled = False
            End If
            ' View archive account ?
            If AccountSetting.DisplayArchivedAccount = True Then
                ' The icon is shown only while archived accounts are displayed and is cleared
                ' otherwise.
                TSMI_A_ShowArchived.Image = oIcon.ImageList_generic.Images("i12")
                TSMI_A_ShowArchived.CheckState = CheckState.Checked
            Else
                TSMI_A_ShowArchived.Image = Nothing
                TSMI_A_ShowArchived.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub PlaceToInit_account(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
        ' Pumps pending window messages as soon as the menu closes.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Writes the new check state of a holder or account node to TA_account for the active holder,
    ''' then updates colours, the summary label and the plugin tables. For a user action (Action not
    ''' Unknown), it also shows the waiting message first and calls Update_PluginData at the end;
    ''' changes made by code skip both. A holder node covers all its child account ids, an account
    ''' node only its own id.
    ''' </summary>
    Private Sub TREEVIEW_CHECK(ByVal e As TreeViewEventArgs)
        Dim iTotalAccount As Integer
        Try
            If (Not e.Action = TreeViewAction.Unknown) Then
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "ShowWaiting", New Object() {oRM.GetString("wait_msg"), True})
            End If
            ' RefreshOperation runs on every call, before the database is changed.
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "RefreshOperation", Nothing)
            Dim oNodeCheck As TreeNode = e.Node
            Dim stIdAccount As String = String.Empty
            Dim oAccount As AccountHolder
            If oNodeCheck.Level = 0 Then
                For Each oNodeAccount As TreeNode In oNodeCheck.Nodes
                    oAccount = CType(oNodeAccount.Tag, AccountHolder)
                    stIdAccount = stIdAccount & "," & oAccount.iIdAccount
                Next
                If Not stIdAccount = String.Empty Then
                    ' Ids are joined with a leading comma, which is then cut off. Example:
                    ' children 4, 7 and 9 give ",4,7,9" and then "4,7,9", which goes into the IN
                    ' list and into id_account_last.
                    stIdAccount = stIdAccount.Substring(1)
                End If
            Else
                oAccount = CType(oNodeCheck.Tag, AccountHolder)
                ' For an account node the list holds one id, so id_account_last names that
                ' account.
                stIdAccount = oAccount.iIdAccount.ToString
            End If
            '#####################################################
            ' get current holder id
            '#####################################################
            iTotalAccount = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
            '#####################################################################################################################################
            TV_A.SuspendLayout()
            ' iTotalAccount holds the active holder id from GetIdHolderActivate, and every UPDATE
            ' below is limited to that holder.
            Dim strRequest As String
            If oNodeCheck.Checked = True Then
                If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                    ' In Multi mode, checking a node first unchecks every other level 1 node in
                    ' the tree and clears both flags for the whole holder in the database, so at
                    ' most one account stays checked.
                    Treeview_NoCheckAllExceptOne(TV_A, oNodeCheck, True, GesFineColor.ColorTextSelect, AccountVariable.bGlobalInProgress, 1)
                    strRequest = "UPDATE TA_account SET Checked = '" & Get_BoolToSQL(False) &
                        "', SingleChecked = '" & Get_BoolToSQL(False) &
                        "' WHERE id_holder = '" & iTotalAccount & "';"
                    ' Only an account node then gets both flags set again. A checked holder node
                    ' is just expanded, and its accounts stay cleared in the database.
                    If oNodeCheck.Level = 1 Then
                        strRequest = strRequest & Environment.NewLine &
                            "UPDATE TA_account SET Checked = '" & Get_BoolToSQL(True) &
                            "', SingleChecked = '" & Get_BoolToSQL(True) &
                            "', id_account_last = '" & stIdAccount &
                            "' WHERE id_holder = '" & iTotalAccount & "' AND id_account IN (" & stIdAccount & ")"
                    Else
                        ' In this case strRequest holds only the clearing statement.
                        oNodeCheck.Expand()
                    End If
                Else
                    ' In Single mode the SQL sets both flags on every listed id, so checking a
                    ' holder marks all its accounts in the database.
                    Treeview_ColorCurrentNodeCheckDown(TV_A, oNodeCheck, True, GesFineColor.ColorTextSelect, GesFineColor.ColorText, AccountVariable.bGlobalInProgress)
                    strRequest = "UPDATE TA_account SET Checked = '" & Get_BoolToSQL(True) &
                        "', SingleChecked = '" & Get_BoolToSQL(True) &
                        "', id_account_last = '" & stIdAccount &
                        "' WHERE id_holder = '" & iTotalAccount & "' AND id_account IN (" & stIdAccount & ")"
                End If
                ' Both statements of the Multi case go in one call, separated by a newline, so the
                ' clearing always runs before the setting.
                ExecuteSQLNonQuery(strRequest, oConnection, True, True, False)
                ' The TA_account plugin table is refreshed right after the write, with the current
                ' mode.
                Update_PluginTables("TA_account", True, AccountSetting.oMultiOrSingleMode)
            Else
                If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                    Treeview_ColorCurrentNodeCheckDown(TV_A, oNodeCheck, True, GesFineColor.ColorTextSelect, GesFineColor.ColorText, AccountVariable.bGlobalInProgress)
                    strRequest = "UPDATE TA_account SET Checked = '" & Get_BoolToSQL(False) &
                        "', SingleChecked = '" & Get_BoolToSQL(False) &
                        "', id_account_last = '" & stIdAccount &
                        "' WHERE id_holder = '" & iTotalAccount & "' AND id_account IN (" & stIdAccount & ")"
                Else
                    ' Unchecking clears both flags for the listed ids in either mode; the Multi
                    ' and Single branches send the same statement.
                    Treeview_ColorCurrentNodeCheckDown(TV_A, oNodeCheck, True, GesFineColor.ColorTextSelect, GesFineColor.ColorText, AccountVariable.bGlobalInProgress)
                    strRequest = "UPDATE TA_account SET Checked = '" & Get_BoolToSQL(False) &
                        "', SingleChecked = '" & Get_BoolToSQL(False) &
                        "', id_account_last = '" & stIdAccount &
                        "' WHERE id_holder = '" & iTotalAccount & "' AND id_account IN (" & stIdAccount & ")"
                End If
                ' Other accounts of the holder keep their flags when a node is unchecked.
                ExecuteSQLNonQuery(strRequest, oConnection, True, True, False)
                Update_PluginTables("TA_account", True, AccountSetting.oMultiOrSingleMode)
            End If
            If oNodeCheck.Level = 1 Then
                ' After an account changes, the parent holder node's state and colour are
                ' recomputed from its children.
                Treeview_NodeCheckColorCurrent(TV_A, oNodeCheck.Parent, GesFineColor.ColorTextSelect, GesFineColor.ColorText, AccountVariable.bGlobalInProgress)
            End If
            '#####################################################################################################################################
            SetLabelContent()
            Update_PluginTables("TW_account", False, MultiOrSingleMode.Single)
            If Not e.Action = TreeViewAction.Unknown Then
                ' Only user actions refresh the plugin data here; changes made by code leave that
                ' to their caller.
                Update_PluginData()
            End If
            ' always
            If oNodeCheck.TreeView Is Nothing Then oNodeCheck = TV_A.Nodes(oNodeCheck.Name)
            ' A node detached by a rebuild in the meantime is looked up again by name among root
            ' nodes only, so a detached account node becomes Nothing and is not reselected.
            If oNodeCheck IsNot Nothing Then oNodeCheck.TreeView.SelectedNode = oNodeCheck
            '#####################################################################################################################################
            TV_A.ResumeLayout()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Switches between Multi and Single only when the requested mode differs from the current one,
    ''' so a repeated request does nothing. The new mode is stored first because
    ''' SelectAccountMode_MultiSingle_Manage_Click and SelectAccountMode_RefreshCheck read it to
    ''' choose their column; the tree checks and the label follow.
    ''' </summary>
    Private Sub SetGenericMenu(ByVal iOption As MultiOrSingleMode)
        Try
            Select Case iOption
                Case MultiOrSingleMode.Multi
                    If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Single Then
                        AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi
                        ' Multi disables check all and check none on both the toolbar and the
                        ' context menu.
                        Btn_A_AllCheck.Enabled = False
                        Btn_A_NoCheck.Enabled = False
                        TSMI_A_NoCheck.Enabled = False
                        TSMI_A_AllCheck.Enabled = False
                        SelectAccountMode_MultiSingle_Manage_Click()
                        SelectAccountMode_RefreshCheck()
                        SetLabelContent()
                    End If
                Case MultiOrSingleMode.Single
                    If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                        AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Single
                        ' Single enables them again.
                        Btn_A_AllCheck.Enabled = True
                        Btn_A_NoCheck.Enabled = True
                        TSMI_A_NoCheck.Enabled = True
                        TSMI_A_AllCheck.Enabled = True
                        SelectAccountMode_MultiSingle_Manage_Click()
                        SelectAccountMode_RefreshCheck()
                        SetLabelContent()
                        ' Only the switch to Single also refreshes the Operation plugin here.
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "RefreshOperation", Nothing)
                    End If
            End Select
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Single multi"

    ''' <summary>
    ''' Clears the check column of the mode not in use, for the active holder: SingleChecked in
    ''' Multi, Checked in Single. Nothing runs when the holder id is 0 or less.
    ''' </summary>
    Private Sub SelectAccountMode_MultiSingle_Manage_Click()
        Try
            Dim iTotalActive As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
            '#######################################################################################################################################################
            If iTotalActive > 0 Then
                Dim strRequest As String
                If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                    strRequest = "UPDATE TA_account SET SingleChecked = '0' WHERE id_holder = '" & iTotalActive & "'"
                Else
                    strRequest = "UPDATE TA_account SET Checked = '0' WHERE id_holder = '" & iTotalActive & "'"
                End If
                ExecuteSQLNonQuery(strRequest, oConnection, True, True, False)
                ' TW_data is refreshed only when a clearing statement was sent.
                Update_PluginTables("TW_data", False, MultiOrSingleMode.Single)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies the current mode's check column to the existing nodes without rebuilding the
    ''' tree. Nodes whose account id is missing from the query keep their state, and each change is
    ''' made under bGlobalInProgress, so nothing is written back.
    ''' </summary>
    Private Sub SelectAccountMode_RefreshCheck()
        Try
            Dim iTotalActive As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
            If iTotalActive > 0 Then
                ' The column of the current mode is read under the alias IsChecked.
                Dim strRequest As String = "SELECT id_account, " & If(AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi, "Checked", "SingleChecked") & " AS IsChecked FROM TA_account WHERE id_layer = '" & GetXml_KeyInteger(XmlDocReference, "Layer", String.Empty) &
                    "' AND id_holder = '" & iTotalActive & "'"
                LoadTableBddInTableDts("TA_account_check", strRequest, oConnection, oDataSetMain)
                ' The primary key on id_account lets Rows.Find look up each node's row by account
                ' id.
                oDataSetMain.Tables("TA_account_check").PrimaryKey = New DataColumn() {oDataSetMain.Tables("TA_account_check").Columns("id_account")}
                TV_A.SuspendLayout()
                For Each oNodeHolder As TreeNode In TV_A.Nodes
                    For Each oNodeAccount As TreeNode In oNodeHolder.Nodes
                        Dim oAccount As AccountHolder = CType(oNodeAccount.Tag, AccountHolder)
                        ' Find returns Nothing for an account that has no row in this layer, and
                        ' that node is skipped.
                        Dim oDataRow As DataRow = oDataSetMain.Tables("TA_account_check").Rows.Find(oAccount.iIdAccount)
                        If oDataRow IsNot Nothing Then
                            ' The alias IsChecked lets one code path read either column.
                            Dim bCheck As Boolean = CBool(oDataRow("IsChecked"))
                            If oNodeAccount.Checked <> bCheck Then
                                AccountVariable.bGlobalInProgress = True
                                ' Only nodes whose state differs are touched, which keeps
                                ' AfterCheck and repainting to the accounts that really change.
                                oNodeAccount.Checked = bCheck
                                AccountVariable.bGlobalInProgress = False
                                If bCheck Then
                                    oNodeAccount.ForeColor = GesFineColor.ColorTextSelect
                                Else
                                    oNodeAccount.ForeColor = GesFineColor.ColorText
                                End If
                            End If
                            ' In Multi, each checked node becomes the selection, so the last
                            ' checked one in tree order ends up selected.
                            If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                                If bCheck Then
                                    TV_A.SelectedNode = oNodeAccount
                                End If
                            End If
                        End If
                    Next
                Next
                ' After the per-node pass, holder nodes are recoloured from their children.
                If TV_A.Nodes.Count > 0 Then
                    Treeview_ColorCheckAllNodeslevel01(TV_A, TV_A.Nodes(0), GesFineColor.ColorTextSelect, GesFineColor.ColorText, AccountVariable.bGlobalInProgress)
                End If
                TV_A.ResumeLayout()
                oDataSetMain.Tables.Remove("TA_account_check")
            End If
        Catch ex As Exception
            AccountVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#End Region

#Region "Set_LabelContent"

    ''' <summary>
    ''' Counts all accounts and the checked ones, and takes the largest decimal settings among the
    ''' checked accounts; an account counts as checked only when its holder node is checked too. The
    ''' maxima go into AccountSetting.A_NbDecimalMax and A_NbDecimalDisplay, and both are 0 when
    ''' nothing is checked.
    ''' </summary>
    Private Sub SetLabelContent()
        Try
            Dim iHolder As Integer = 0
            Dim iAccountCurrent As Integer = 0
            Dim iTotCheckNode As Integer = 0
            Dim iTotNode As Integer = 0
            Dim stCheckNode As String = String.Empty
            For Each nodeHolder As TreeNode In TV_A.Nodes
                For Each nodeAccount As TreeNode In nodeHolder.Nodes
                    If nodeHolder.Checked = True AndAlso nodeAccount.Checked = True Then
                        Dim oAccount As AccountHolder = CType(nodeAccount.Tag, AccountHolder)
                        ' Each maximum is taken separately, so the two values may come from
                        ' different accounts.
                        If oAccount.iNbDecimalMax > iHolder Then iHolder = oAccount.iNbDecimalMax
                        If oAccount.iNbDecimalDisplay > iAccountCurrent Then iAccountCurrent = oAccount.iNbDecimalDisplay
                        iTotCheckNode += 1
                        ' stCheckNode ends as the name of the last checked account in tree order.
                        stCheckNode = oAccount.stNameDecrypted
                    End If
                    iTotNode += 1
                Next
            Next
            ' Stored on every call, so unchecking everything resets both settings to 0.
            AccountSetting.A_NbDecimalMax = iHolder
            AccountSetting.A_NbDecimalDisplay = iAccountCurrent
            ' Set total select account
            Dim stCheck As String = String.Empty
            ' Multi shows the last checked name, or li4 when nothing is checked.
            If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                If iTotCheckNode = 0 Then
                    stCheck = oRM.GetString("li4")
                Else
                    stCheck = stCheckNode
                End If
            Else
                If iTotNode = 0 Then
                    stCheck = oRM.GetString("li4")
                Else
                    ' Single compares the unchecked count with the total. Example with 5 accounts:
                    ' 5 checked leaves 0 unchecked and shows i11; 0 checked leaves 5 and shows
                    ' li4; 1 checked leaves 4 and shows that account's name; 3 checked leaves 2
                    ' and shows tpg12.
                    Select Case iTotNode - iTotCheckNode
                        Case 0
                            If iTotNode = 1 Then
                                stCheck = stCheckNode
                            Else
                                stCheck = oRM.GetString("i11")
                            End If
                        ' The cases are tried in order. With one account and none checked the
                        ' difference is 1, which matches Case iTotNode before Case iTotNode - 1,
                        ' so li4 is shown.
                        Case iTotNode
                            stCheck = oRM.GetString("li4")
                        Case iTotNode - 1
                            stCheck = stCheckNode
                        Case Else
                            stCheck = oRM.GetString("tpg12")
                    End Select
                End If
            End If
            ' The room left for L_Check is the panel width minus the title label's width and left
            ' offset; for example, 300 - 80 - 10 leaves 210 pixels.
            Set_SizeControlFromText(L_Check, stCheck, True, False, Split_SelectAccount.Panel1.Width - L_A.Width - L_A.Location.X)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Add"

    ''' <summary>
    ''' Opens SelectAccountForm in Add mode, with this control's window handle as parent, and passes
    ''' Me to its Add method.
    ''' </summary>
    Private Sub Add_Account_Selection()
        Try
            Dim oF_A As New SelectAccountForm()
            oF_A.eFormType = FormType.Add
            oF_A.oHandleParent = Handle
            oF_A.Add(Me)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Associate"

    Private Sub Associate_Account_Selection()
        Try
            ' Links the selected, non-archived account to another holder chosen in
            ' AccountPickerDialog. id_account_associated is read for that holder and account: 0
            ' leads to SelectAccountAssociateCore and a result message, any other value to the
            ' acm_s6 message.
            If TV_A.SelectedNode IsNot Nothing AndAlso TV_A.SelectedNode.Level = 1 Then
                TV_A.HideSelection = False
                Dim oAccount As AccountHolder = CType(TV_A.SelectedNode.Tag, AccountHolder)
                ' Archived accounts are refused with acm_s3 and no dialog is opened.
                If Not oAccount.bArchived = True Then
                    Dim oAccountHolderObject As Object = Nothing
                    Dim oF_AH As New AccountPickerDialog
                    oF_AH.oHandleParent = Handle
                    ' When oAccountHolderObject is still Nothing after Open, nothing is changed.
                    oF_AH.Open(oAccountHolderObject)
                    If Not oAccountHolderObject Is Nothing Then
                        ' Pending messages are processed before the waiting message and the SQL
                        ' work start.
                        Application.DoEvents()
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "ShowWaiting", New Object() {oRM.GetString("wait_msg"), True})
                        ' The chosen object must be a Holder, or the cast throws and the error is
                        ' shown.
                        Dim oHolder As Holder = CType(oAccountHolderObject, Holder)
                        Dim strRequest As String = "SELECT id_account_associated FROM TA_account WHERE id_holder = '" & oHolder.iIdHolder &
                            "' AND id_account = '" & oAccount.iIdAccount & "'"
                        Dim oresult As Object = Nothing
                        ExecuteSQLScalar(strRequest, oConnection, oresult, True)
                        ' CInt of Nothing is 0 in VB, so a query that returns no value counts as
                        ' not associated.
                        Dim iIdAccountAssociate As Integer = CInt(oresult)
                        If iIdAccountAssociate = 0 Then
                            Dim iResult As Integer = -1
                            SelectAccountAssociateCore(oHolder, oAccount, iResult)
                            ' The result code chooses the message; the account name comes from the
                            ' node text in upper case.
                            MessageDeleteEvents_Selectaccount(iResult, TV_A.SelectedNode.Text.ToUpper(), oHolder.stNameDecrypted)
                        Else
                            ' acm_s6 names both the account and the holder.
                            oMsg.ShowDialog(String.Format(oRM.GetString("acm_s6"), TV_A.SelectedNode.Text.ToUpper(), oHolder.stNameDecrypted.ToUpper), oRM.GetString("L_A"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "RefreshAnniversary", New Object() {True})
                    End If
                Else
                    oMsg.ShowDialog(oRM.GetString("acm_s3"), oRM.GetString("L_A"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                TV_A.HideSelection = True
                ' Focus goes back to the parent form after the dialogs close.
                ParentForm.Select()
                ParentForm.Focus()
            End If
        Catch ex As Exception
            TV_A.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Gives strHolder its own TA_account row for the same account id, copies the account's present
    ''' events to that holder and, for credit cards and AES prepaid cards, also links the associated
    ''' account. iResult is 0 for a plain account, 1 when the associated account was linked too, and
    ''' 2 when the query returned a non-zero id_account_associated or the associated id is 0 or
    ''' less. It keeps its input value when the holder's encrypted name is Nothing, the holder is
    ''' the active one, or the first insert fails.
    ''' </summary>
    Public Sub SelectAccountAssociateCore(ByVal strHolder As Holder,
                                          ByVal strAccount As AccountHolder,
                                          Optional ByRef iResult As Integer = -1)
        Try
            ' A holder whose stNameCrypted is Nothing cannot build the Auth key below, so nothing
            ' is done for it.
            If strHolder.stNameCrypted IsNot Nothing Then
                '#####################################################
                ' Get current holder for this plugin
                '#####################################################
                Dim iPlugActivate As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
                ' Add account
                If Not strHolder.iIdHolder = iPlugActivate Then
                    '##########################################################################
                    ' INSERT account in TA_account
                    '##########################################################################
                    Dim iIdAccount As Integer = strAccount.iIdAccount
                    Dim stAccount As String = strAccount.stNameCrypted
                    ' Same Auth key format that LoadSelectAccount checks: target holder id, the
                    ' first 9 characters of its encrypted name, account id, then the first 9
                    ' characters of the encrypted account name.
                    Dim oEncryptData As New EncryptData(Get_StringId(), CStr(strHolder.iIdHolder & strHolder.stNameCrypted.Substring(0, 9) & iIdAccount & stAccount.Substring(0, 9)))
                    'name
                    Dim stName As String = oEncryptData.EncryptData("bAuth")
                    ' affichage
                    Dim iAffichage As Integer = Get_NbRecordTableNoInDataset(New String() {strHolder.iIdHolder.ToString}, New String() {"id_holder"}, "TA_account", oConnection) + 1
                    ' Affichage is the holder's row count plus one, which puts the account last; a
                    ' holder with 4 accounts gives 5. Both check flags and No_plugin start as
                    ' False, and the archived state is copied from the account.
                    Dim strRequestInsert As String = "INSERT INTO TA_account (id_account, id_holder, Archiver, Affichage, Checked, SingleChecked, No_plugin, Auth) VALUES (" &
                        iIdAccount & "," & strHolder.iIdHolder & "," & Get_BoolToSQL(strAccount.bArchived) & "," & iAffichage & "," & Get_BoolToSQL(False) & "," & Get_BoolToSQL(False) & "," & Get_BoolToSQL(False) & ",'" & stName & "')"
                    Dim stRequestInsertMSGError As String = String.Empty
                    ' On success the account's present events are copied; on failure the insert
                    ' error text is shown and nothing else is done.
                    If ExecuteSQLNonQuery(strRequestInsert, oConnection, True, False, True, Nothing, stRequestInsertMSGError) Then
                        '#####################################################################################################################################
                        Dim strRequest As String = "SELECT * FROM TW_event WHERE presence = '" & 1 &
                           "' AND id_account = '" & iIdAccount & "'"
                        ' Only events with presence 1 for this account are read, whatever holder
                        ' they belong to.
                        LoadTableBddInTableDts("TW_event", strRequest, oConnection, oDataSetMain)
                        Dim lstEvent As New ArrayList
                        For Each oDataRow As DataRow In oDataSetMain.Tables("TW_event").Rows
                            Dim oEventNotificationUpd As EventNotificationUpd = Nothing
                            Dim oEventNotification As EventNotification = Get_EventFromDataRow(oDataRow)
                            ' Each copied event keeps its data, takes the new holder id and
                            ' iIdEvent 0, and is queued as an insert.
                            oEventNotification.iIdHolder = strHolder.iIdHolder
                            oEventNotification.iIdEvent = 0
                            oEventNotificationUpd.strEvent = oEventNotification
                            oEventNotificationUpd.UpdateKind = UpdateType.Insert
                            lstEvent.Add(oEventNotificationUpd)
                        Next
                        ' The working table is removed before the insert, so a later call can load
                        ' it again under the same name.
                        oDataSetMain.Tables.Remove("TW_event")
                        If lstEvent.Count > 0 Then
                            ' All queued events go in one statement built by Get_SQLUpdateEvent;
                            ' without events no SQL is sent.
                            ExecuteSQLNonQuery(Get_SQLUpdateEvent(lstEvent), oConnection, True, True, True)
                        End If
                        ' Only credit cards and AES prepaid cards carry an associated account that
                        ' has to be linked as well.
                        If strAccount.Kind = AType.Carte_credit OrElse strAccount.Kind = AType.Carte_prepayee_aes Then
                            '#####################################################
                            ' get account associate id
                            '#####################################################
                            iIdAccount = strAccount.iIdCurrentAssociated
                            ' The same existence test as in Associate_Account_Selection, here for
                            ' the associated account under the target holder.
                            strRequest = "SELECT id_account_associated FROM TA_account WHERE id_holder = '" & strHolder.iIdHolder &
                                "' AND id_account = '" & iIdAccount & "'"
                            Dim oresult As Object = Nothing
                            ExecuteSQLScalar(strRequest, oConnection, oresult, True)
                            Dim iPlugAccountActivate As Integer = CInt(oresult)
                            ' Add card
                            If iPlugAccountActivate = 0 AndAlso iIdAccount > 0 Then
                                '####################################################
                                ' get account name
                                '####################################################
                                strRequest = "SELECT account FROM TA_account WHERE id_account = '" & iIdAccount & "' LIMIT 1"
                                LoadTableBddInTableDts("TA_account_ANNIV", strRequest, oConnection, oDataSetMain)
                                ' The associated account's encrypted name, needed for its Auth
                                ' key, is read from one TA_account row with that id; without such
                                ' a row Rows(0) throws into the Catch.
                                stAccount = oDataSetMain.Tables("TA_account_ANNIV").Rows(0)("account").ToString
                                oDataSetMain.Tables.Remove("TA_account_ANNIV")
                                ' Same Auth key format, now built with the associated account's id
                                ' and name.
                                oEncryptData = New EncryptData(Get_StringId(), CStr(strHolder.iIdHolder & strHolder.stNameCrypted.Substring(0, 9) & iIdAccount & stAccount.Substring(0, 9)))
                                'name
                                stName = oEncryptData.EncryptData("bAuth")
                                ' Counted again, so the associated account lands right after the
                                ' card: a holder that had 4 accounts before the card gets 6 for
                                ' it.
                                iAffichage = Get_NbRecordTableNoInDataset(New String() {strHolder.iIdHolder.ToString}, New String() {"id_holder"}, "TA_account", oConnection) + 1
                                strRequestInsert = "INSERT INTO TA_account (id_account, id_holder, Archiver, Affichage, Checked, SingleChecked, No_plugin, Auth) VALUES (" &
                                    iIdAccount & "," & strHolder.iIdHolder & "," & Get_BoolToSQL(strAccount.bArchived) & "," & iAffichage & "," & Get_BoolToSQL(False) & "," & Get_BoolToSQL(False) & "," & Get_BoolToSQL(False) & ",'" & stName & "')"
                                stRequestInsertMSGError = String.Empty
                                ' A failed second insert shows its error text, and iResult is
                                ' still set to 1 afterwards.
                                If Not ExecuteSQLNonQuery(strRequestInsert, oConnection, True, False, True, Nothing, stRequestInsertMSGError) Then
                                    oMsg.ShowDialog(oRM.GetString("pb_insert_msg") & Environment.NewLine & Environment.NewLine & stRequestInsertMSGError, GetLibelle(104), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                ' return message value
                                iResult = 1
                            Else
                                ' return message value
                                iResult = 2
                            End If
                        Else
                            ' return message value
                            iResult = 0
                        End If
                    Else
                        oMsg.ShowDialog(oRM.GetString("pb_insert_msg") & Environment.NewLine & Environment.NewLine & stRequestInsertMSGError, GetLibelle(104), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Message following operation associate account"

    ''' <summary>
    ''' Shows the message for iResult 0, 1 or 2; -1 or any other value shows nothing.
    ''' </summary>
    Private Sub MessageDeleteEvents_Selectaccount(ByVal iResult As Integer, ByVal stParent As String, ByVal stName As String)
        Try
            Select Case iResult
                Case 0
                    oMsg.ShowDialog(String.Format(oRM.GetString("ac_ok1"), stParent.ToUpper, stName.ToUpper), oRM.GetString("L_A"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 1
                    oMsg.ShowDialog(String.Format(oRM.GetString("acm_ok1"), stParent.ToUpper, stName.ToUpper), oRM.GetString("L_A"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 2
                    oMsg.ShowDialog(oRM.GetString("acs_mok2") & SpaceEx(1) & stName, oRM.GetString("L_A"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#End Region

#Region "Delete"

    Private Sub Delete_Account_Selection()
        Try
            ' Removes the selected account from the active holder. An account that other accounts
            ' point to through their association is refused with aciam_01. Otherwise the number of
            ' TA_account rows with this id decides: 1 or fewer means the account exists only here
            ' and is deleted entirely, more means only this holder's link is removed.
            If TV_A.SelectedNode IsNot Nothing AndAlso TV_A.SelectedNode.Level = 1 Then
                TV_A.HideSelection = False
                Dim oAccount As AccountHolder = CType(TV_A.SelectedNode.Tag, AccountHolder)
                Dim iPlugActivate As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
                Dim iLayer As Integer = GetXml_KeyInteger(XmlDocReference, "Layer", String.Empty)
                ' pour le rider ou c'est le compte principal ET le compte associe
                Dim oIdAccountAssociate As AccountHolder() = Get_AccountFromAccountAssociated(iPlugActivate, oAccount.iIdAccount)
                If Not oIdAccountAssociate Is Nothing Then
                    oMsg.ShowDialog(String.Format(oRM.GetString("aciam_01"), TV_A.SelectedNode.Text.ToUpper, oIdAccountAssociate(0).stNameDecrypted.ToUpper), oRM.GetString("L_A"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The count runs over all holders, because one account id can have a row per
                    ' holder.
                    Dim strRequest As String = "SELECT COUNT(id_holder) AS count FROM TA_account WHERE id_account = '" & oAccount.iIdAccount & "'"
                    Dim oCount As Object = Nothing
                    ExecuteSQLScalar(strRequest, oConnection, oCount, True)
                    Dim iCountAccountAssociate As Integer = CInt(oCount)
                    Dim bConfirmation As Boolean = False
                    ' le compte principal
                    If iCountAccountAssociate <= 1 Then
                        ' Both confirmations default to the second button, No, and the full
                        ' deletion adds an extra warning line.
                        If oMsg.ShowDialog(oRM.GetString("acs_m02a") & Environment.NewLine & String.Format(oRM.GetString("acs_m02b"), TV_A.SelectedNode.Text.ToUpper) & Environment.NewLine & Environment.NewLine & oRM.GetString("acs_m02c"), oRM.GetString("L_A"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            bConfirmation = True
                        End If
                    Else
                        ' The holder name shown in this message comes from the checked item of the
                        ' Holder plugin.
                        Dim chCheque As Holder = CType(Get_Plugin("Holder", True).ReturnCheckedItem(Nothing), Holder)
                        Dim stHolder As String = chCheque.stNameDecrypted
                        If oMsg.ShowDialog(String.Format(oRM.GetString("acs_m03"), TV_A.SelectedNode.Text.ToUpper, stHolder.ToUpper), oRM.GetString("L_A"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            bConfirmation = True
                        End If
                    End If
                    If bConfirmation Then
                        ' The waiting message appears only after confirmation.
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "ShowWaiting", New Object() {oRM.GetString("wait_msg"), True})
                        Dim bAlsoDeleteAccount As Boolean = False
                        ' The same count that chose the message decides whether
                        ' SelectAccountDeleteCore removes every link or only this holder's.
                        If iCountAccountAssociate <= 1 Then
                            bAlsoDeleteAccount = True
                        End If
                        SelectAccountDeleteCore(iPlugActivate, oAccount.iIdAccount, bAlsoDeleteAccount)
                        '##########################################################################################################################################
                        Dim bIsAccountChecked As Boolean = False
                        ' The check state is read before the node is removed, because afterwards
                        ' the node can no longer be found by its parent key and account key.
                        If TV_A.Nodes(TV_A.SelectedNode.Parent.Name).Nodes(oAccount.stNameCrypted).Checked = True Then
                            bIsAccountChecked = True
                        End If
                        ' remove node account
                        TV_A.Nodes(TV_A.SelectedNode.Parent.Name).Nodes(oAccount.stNameCrypted).Remove()
                        SetLabelContent()
                        '##########################################################################################################################################
                        If bIsAccountChecked = True Then
                            ' When the removed account was checked, the TW_operation tables and
                            ' the plugin data are refreshed; otherwise only RefreshAnniversary
                            ' runs.
                            Update_PluginTables("TW_operation", False, MultiOrSingleMode.Single)
                            Update_PluginData()
                        Else
                            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "RefreshAnniversary", New Object() {True})
                        End If
                    End If
                End If

                TV_A.HideSelection = True
            End If
        Catch ex As Exception
            TV_A.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sends every delete in one batch separated by semicolons: the holder's budget rows for the
    ''' account, the TA_account rows, the holder's present events on the account, and the scenarios
    ''' that use it. The holder's remaining accounts are then read in Affichage order and handed to
    ''' Set_SortDelete.
    ''' </summary>
    Public Sub SelectAccountDeleteCore(ByVal iIdHolder As Integer, ByVal iIdAccount As Integer, ByVal bAlsoDeleteAccount As Boolean)
        Try
            Dim strRequest As String = "DELETE FROM TA_budget WHERE id_account = " & iIdAccount &
              " AND id_holder = '" & iIdHolder & "'"
            ' The account goes with all its links, or only this holder's link while other holders keep it.
            strRequest = strRequest & ";" & Environment.NewLine &
                    "DELETE FROM TA_account WHERE id_account = '" & iIdAccount & "'" & If(bAlsoDeleteAccount, String.Empty, " AND id_holder = '" & iIdHolder & "'")

            ' It removes the holder's present events that use this account.
            strRequest = strRequest & ";" & Environment.NewLine &
                          "DELETE FROM TW_event WHERE id_holder = '" & iIdHolder &
                          "' AND presence = '" & 1 &
                          "' AND (id_account = '" & iIdAccount & "')"

            ' Two scenario deletes: one where the account is id_account, one where it is
            ' id_account_Dest, both limited to rows whose id_account_Orig equals the holder id.
            strRequest = strRequest & ";" & Environment.NewLine &
                          "DELETE FROM TA_scenario WHERE (id_account = '" & iIdAccount &
                          "' AND id_account_Orig = '" & iIdHolder & "')"
            strRequest = strRequest & ";" & Environment.NewLine &
                          "DELETE FROM TA_scenario WHERE (id_account_Dest = '" & iIdAccount &
                          "' AND id_account_Orig = '" & iIdHolder & "')"

            ' The whole batch goes in one ExecuteSQLNonQuery call, so the order of the statements
            ' is the order built above.
            ExecuteSQLNonQuery(strRequest, oConnection, True, True, True)
            ' get all account
            strRequest = "SELECT * FROM TA_account WHERE id_holder = '" & iIdHolder & "' ORDER BY Affichage"
            ' TA_account_delete is the working table name that Set_SortDelete is told to read.
            LoadTableBddInTableDts("TA_account_delete", strRequest, oConnection, oDataSetMain)
            Set_SortDelete("Affichage", iIdHolder, "id_holder", "TA_account", "TA_account_delete", True, True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Modify"

    ''' <summary>
    ''' Opens SelectAccountForm in Modification mode with the selected node's AccountHolder;
    ''' HideSelection is off for the whole Modify call and comes back on afterwards.
    ''' </summary>
    Private Sub Modify_Account_Selection()
        Try
            If TV_A.SelectedNode IsNot Nothing AndAlso TV_A.SelectedNode.Level = 1 Then
                TV_A.HideSelection = False
                Dim oF_A As New SelectAccountForm()
                oF_A.eFormType = FormType.Modification
                oF_A.oHandleParent = Handle
                ' The third argument is False on this path.
                oF_A.Modify(Me, CType(TV_A.SelectedNode.Tag, AccountHolder), False)
                TV_A.HideSelection = True
                ParentForm.Select()
                ParentForm.Focus()
            End If
        Catch ex As Exception
            TV_A.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Order"

    Private Sub Select_Account_First_Selection()
        Try
            If TV_A.SelectedNode IsNot Nothing AndAlso TV_A.SelectedNode.Level = 1 Then
                Dim oAccount As AccountHolder = CType(TV_A.SelectedNode.Tag, AccountHolder)
                Dim strRequest As String = "SELECT * FROM TA_account WHERE id_holder = '" & oAccount.iIdHolder & "' ORDER BY Affichage"
                LoadTableBddInTableDts("TA_account_delete", strRequest, oConnection, oDataSetMain)
                ' Set_SortFirst receives the account and holder ids with their column names, the
                ' Affichage column, the table and the working table loaded just before.
                Set_SortFirst(oAccount.iIdAccount, "id_account", oAccount.iIdHolder, "id_holder", "Affichage", "TA_account", "TA_account_delete", True, True)
                ' TreeviewMoveNode applies the same move to the tree, so no reload is needed.
                TreeviewMoveNode(TV_A, TV_A.SelectedNode, TV_A.SelectedNode.Parent, 0)
                ' Every order command refreshes the plugin data only in Single mode.
                If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Single Then
                    Update_PluginData()
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Select_Account_Up_Selection()
        Try
            If TV_A.SelectedNode IsNot Nothing AndAlso TV_A.SelectedNode.Level = 1 Then
                Dim oAccount As AccountHolder = CType(TV_A.SelectedNode.Tag, AccountHolder)
                Dim iIndex As Integer = TV_A.SelectedNode.Index
                ' The first node, index 0, has nothing above it, and nothing is done.
                If iIndex > 0 Then
                    Dim strRequest As String
                    If Not AccountSetting.DisplayArchivedAccount Then
                        strRequest = "SELECT * FROM TA_account WHERE Archiver = " & Get_BoolToSQL(False) &
                            " AND id_holder = '" & oAccount.iIdHolder & "' ORDER BY Affichage"
                    Else
                        strRequest = "SELECT * FROM TA_account WHERE id_holder = '" & oAccount.iIdHolder & "' ORDER BY Affichage"
                    End If
                    LoadTableBddInTableDts("TA_account_delete", strRequest, oConnection, oDataSetMain)
                    ' The primary key lets Rows.Find fetch the neighbour's row by account id.
                    ' These rows follow the same archive filter as the tree, so hidden archived
                    ' accounts are not counted.
                    oDataSetMain.Tables("TA_account_delete").PrimaryKey = New DataColumn() {oDataSetMain.Tables("TA_account_delete").Columns("id_account")}
                    Dim oAccountPrevious As AccountHolder = CType(TV_A.SelectedNode.Parent.Nodes(iIndex - 1).Tag, AccountHolder)
                    Dim oDataRow As DataRow = oDataSetMain.Tables("TA_account_delete").Rows.Find(oAccountPrevious.iIdAccount)
                    ' The neighbour's id and Affichage go to Set_SortUp. Example: the node at
                    ' index 3 trades places with the one at index 2.
                    Set_SortUp(oAccount.iIdAccount, "id_account", oAccount.iIdHolder, "id_holder", "Affichage", "TA_account", "TA_account_delete", True, True, CInt(oDataRow("id_account")), CInt(oDataRow("Affichage")))
                    ' The node moves up one place among its siblings.
                    TreeviewMoveNode(TV_A, TV_A.SelectedNode, TV_A.SelectedNode.Parent, iIndex - 1)
                    If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Single Then
                        Update_PluginData()
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Select_Account_Down_Selection()
        Try
            If TV_A.SelectedNode IsNot Nothing AndAlso TV_A.SelectedNode.Level = 1 Then
                Dim oAccount As AccountHolder = CType(TV_A.SelectedNode.Tag, AccountHolder)
                Dim iIndex As Integer = TV_A.SelectedNode.Index
                ' The last child has nothing below it, so the move requires an index below Count -
                ' 1.
                If iIndex < TV_A.SelectedNode.Parent.Nodes.Count - 1 Then
                    Dim strRequest As String
                    If Not AccountSetting.DisplayArchivedAccount Then
                        strRequest = "SELECT * FROM TA_account WHERE Archiver = " & Get_BoolToSQL(False) &
                            " AND id_holder = '" & oAccount.iIdHolder & "' ORDER BY Affichage"
                    Else
                        strRequest = "SELECT * FROM TA_account WHERE id_holder = '" & oAccount.iIdHolder & "' ORDER BY Affichage"
                    End If
                    LoadTableBddInTableDts("TA_account_delete", strRequest, oConnection, oDataSetMain)
                    oDataSetMain.Tables("TA_account_delete").PrimaryKey = New DataColumn() {oDataSetMain.Tables("TA_account_delete").Columns("id_account")}
                    ' The neighbour is the next visible node; Rows.Find gives Nothing when its row
                    ' is missing, and the CInt reads below then throw into the Catch.
                    Dim oAccountNext As AccountHolder = CType(TV_A.SelectedNode.Parent.Nodes(iIndex + 1).Tag, AccountHolder)
                    Dim oDataRow As DataRow = oDataSetMain.Tables("TA_account_delete").Rows.Find(oAccountNext.iIdAccount)
                    ' Same arguments as Set_SortUp, taken from the row below.
                    Set_SortDown(oAccount.iIdAccount, "id_account", oAccount.iIdHolder, "id_holder", "Affichage", "TA_account", "TA_account_delete", True, True, CInt(oDataRow("id_account")), CInt(oDataRow("Affichage")))
                    TreeviewMoveNode(TV_A, TV_A.SelectedNode, TV_A.SelectedNode.Parent, iIndex + 1)
                    If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Single Then
                        Update_PluginData()
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Select_Account_Last_Selection()
        Try
            If TV_A.SelectedNode IsNot Nothing AndAlso TV_A.SelectedNode.Level = 1 Then
                Dim oAccount As AccountHolder = CType(TV_A.SelectedNode.Tag, AccountHolder)
                Dim strRequest As String = "SELECT * FROM TA_account WHERE id_holder = '" & oAccount.iIdHolder & "' ORDER BY Affichage"
                LoadTableBddInTableDts("TA_account_delete", strRequest, oConnection, oDataSetMain)
                Set_SortLast(oAccount.iIdAccount, "id_account", oAccount.iIdHolder, "id_holder", "Affichage", "TA_account", "TA_account_delete", True, True)
                ' Count - 1 is the last index; 6 children give index 5.
                TreeviewMoveNode(TV_A, TV_A.SelectedNode, TV_A.SelectedNode.Parent, TV_A.SelectedNode.Parent.Nodes.Count - 1)
                If AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Single Then
                    Update_PluginData()
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "CheckUncheck"

    ''' <summary>
    ''' Sets both check flags on every account of the active holder with an id above 0, skipping
    ''' archived ones unless they are displayed, then checks every level 1 node and refreshes the
    ''' label and the plugins. The waiting message appears before the holder test, so it shows even
    ''' when the holder id is 0 or less.
    ''' </summary>
    Private Sub Select_Account_All_Selection()
        Try
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "ShowWaiting", New Object() {oRM.GetString("wait_msg"), True})
            Dim iTotalAccount As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
            If iTotalAccount > 0 Then
                Dim stFilterArchive As String = String.Empty
                If Not AccountSetting.DisplayArchivedAccount Then
                    stFilterArchive = " AND Archiver = " & Get_BoolToSQL(False)
                End If
                ' Both columns are set together, so either mode finds every account checked.
                Dim strRequest As String = "UPDATE TA_account SET Checked = '" & Get_BoolToSQL(True) &
                    "', SingleChecked = '" & Get_BoolToSQL(True) &
                    "' WHERE id_account > 0" & stFilterArchive &
                    " AND id_holder = '" & iTotalAccount & "'"
                ExecuteSQLNonQuery(strRequest, oConnection, True, True, False)
                ' The database and the TA_account plugin table are updated before the tree is
                ' touched.
                Update_PluginTables("TA_account", True, MultiOrSingleMode.Single)
                Treeview_CheckUnCheck(True, TV_A, True, GesFineColor.ColorTextSelect, AccountVariable.bGlobalInProgress, 1)
                SetLabelContent()
                Update_PluginTables("TW_account", False, MultiOrSingleMode.Single)
                Update_PluginData()
            End If
        Catch ex As Exception
            ' The guard is cleared, so a failure part-way does not leave later check events
            ' ignored.
            AccountVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "No check"

    ''' <summary>
    ''' Clears both flags for the active holder, unchecks the tree, zeroes the decimal settings and
    ''' writes li4 to L_Check directly, which is what SetLabelContent would show with nothing
    ''' checked.
    ''' </summary>
    Public Sub SelectAccountNoCheck()
        Try
            Dim iTotalAccount As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
            If iTotalAccount > 0 Then
                ' Unlike check all, the waiting message appears only when the holder id is
                ' positive.
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "ShowWaiting", New Object() {oRM.GetString("wait_msg"), True})
                '##########################################################################
                ' UPDATE
                '##########################################################################
                Dim strRequest As String = "UPDATE TA_account SET Checked = '" & Get_BoolToSQL(False) &
                   "', SingleChecked = '" & Get_BoolToSQL(False) &
                   "' WHERE id_holder = '" & iTotalAccount & "'"
                ExecuteSQLNonQuery(strRequest, oConnection, True, True, False)
                Update_PluginTables("TA_account", True, MultiOrSingleMode.Single)
                ' Tree nodes are unchecked after the database write, as in check all.
                Treeview_CheckUnCheck(False, TV_A, True, GesFineColor.ColorText, AccountVariable.bGlobalInProgress, 1)
                AccountSetting.A_NbDecimalMax = 0
                AccountSetting.A_NbDecimalDisplay = 0
                ' The label is set here instead of calling SetLabelContent, since nothing can be
                ' checked now.
                Set_SizeControlFromText(L_Check, oRM.GetString("li4"), True, False, Split_SelectAccount.Panel1.Width - L_A.Width - L_A.Location.X)
                ' TW_account and the plugin data are refreshed last, after the label.
                Update_PluginTables("TW_account", False, MultiOrSingleMode.Single)
                Update_PluginData()
            End If
        Catch ex As Exception
            AccountVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Expand/Collapse"

    ''' <summary>
    ''' Expand and collapse both pass level 0 to the shared tree helpers.
    ''' </summary>
    Private Sub ExpandOneLevel()
        Treeview_Expand1Level(TV_A, 0)
    End Sub

    Private Sub CollapseOneLevel()
        Treeview_Collapse1Level(TV_A, 0)
    End Sub

#End Region

#Region "Handler Click"

    ' #############################################################################################
    ' Toolbar
    ' #############################################################################################
    Private Sub Btn_A_Add_Click(ByVal sender As Object, ByVal e As EventArgs)
        Add_Account_Selection()
    End Sub

    Private Sub Btn_A_Modify_Click(ByVal sender As Object, ByVal e As EventArgs)
        Modify_Account_Selection()
    End Sub

    Private Sub Btn_A_AllCheck_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select_Account_All_Selection()
    End Sub

    Private Sub Btn_A_NoCheck_Click(ByVal sender As Object, ByVal e As EventArgs)
        SelectAccountNoCheck()
    End Sub

    Private Sub Btn_A_Expand_Click(ByVal sender As Object, ByVal e As EventArgs)
        ExpandOneLevel()
    End Sub

    Private Sub Btn_A_Collapse_Click(ByVal sender As Object, ByVal e As EventArgs)
        CollapseOneLevel()
    End Sub

    ''' <summary>
    ''' Hovering the toolbar gives the tree the keyboard focus.
    ''' </summary>
    Private Sub Tool_A_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        Try
            TV_A.Focus()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Handler Context Menu"

    Private Sub TSMI_A_First_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select_Account_First_Selection()
    End Sub

    Private Sub TSMI_A_Up_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select_Account_Up_Selection()
    End Sub

    Private Sub TSMI_A_Down_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select_Account_Down_Selection()
    End Sub

    Private Sub TSMI_A_Last_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select_Account_Last_Selection()
    End Sub

    Private Sub TSMI_A_Add_Click(ByVal sender As Object, ByVal e As EventArgs)
        Add_Account_Selection()
    End Sub

    Private Sub TSMI_A_Associate_Click(ByVal sender As Object, ByVal e As EventArgs)
        Associate_Account_Selection()
    End Sub

    Private Sub TSMI_A_Delete_Click(ByVal sender As Object, ByVal e As EventArgs)
        Delete_Account_Selection()
    End Sub

    Private Sub TSMI_A_Modify_Click(ByVal sender As Object, ByVal e As EventArgs)
        Modify_Account_Selection()
    End Sub

    ''' <summary>
    ''' Toggles DisplayArchivedAccount. Turning it on reloads the third-party and note lists with
    ''' archived items included; turning it off clears both check flags for the active holder. The
    ''' tree is then rebuilt and the previous selection restored by node keys.
    ''' </summary>
    Private Sub TSMI_A_ShowArchived_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "Operation.dll"), "Operation.PluginOperation", "ShowWaiting", New Object() {oRM.GetString("wait_msg"), True})
            Dim iIdHolder As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "SelectAccount.dll"), "SelectAccount.PluginSelectAccount", "GetIdHolderActivate", Nothing))
            ' DisplayArchivedAccount is changed before LoadSelectAccount runs, since the rebuild
            ' reads it for its row filter.
            If Not AccountSetting.DisplayArchivedAccount Then
                AccountSetting.DisplayArchivedAccount = True
                ' Each list reload receives the new setting and the active holder id.
                Get_ThirdPartyList(AccountSetting.DisplayArchivedAccount, iIdHolder)
                Get_TC_ChequeNoteList(AccountSetting.DisplayArchivedAccount, iIdHolder)
                Get_TCP_NoteList(AccountSetting.DisplayArchivedAccount, iIdHolder)
                Get_TSO_NoteList(AccountSetting.DisplayArchivedAccount, iIdHolder)
            Else
                AccountSetting.DisplayArchivedAccount = False
                ' Every check of the active holder is cleared, so no account left out of the
                ' rebuilt tree stays checked.
                Dim strRequest As String = "UPDATE TA_account SET Checked = '" & Get_BoolToSQL(False) &
                    "', SingleChecked = '" & Get_BoolToSQL(False) &
                    "' WHERE id_holder = '" & iIdHolder & "'"
                ExecuteSQLNonQuery(strRequest, oConnection, True, True, False)
            End If
            Dim iLevel As Integer = 0
            Dim stParentName As String = String.Empty
            Dim stNodeName As String = String.Empty
            ' The selection is saved by node keys because LoadSelectAccount recreates every node.
            If TV_A.SelectedNode IsNot Nothing Then
                iLevel = TV_A.SelectedNode.Level
                If iLevel = 1 Then
                    stParentName = TV_A.SelectedNode.Parent.Name
                    stNodeName = TV_A.SelectedNode.Name
                Else
                    stParentName = TV_A.SelectedNode.Name
                End If
            End If
            ' The rebuild also applies the new archive filter to the child nodes.
            LoadSelectAccount()
            If Not stParentName = String.Empty AndAlso TV_A.Nodes(stParentName) IsNot Nothing Then
                If iLevel = 1 Then
                    ' If the account is now hidden, this lookup gives Nothing and the selection
                    ' falls back to the first holder below.
                    TV_A.SelectedNode = TV_A.Nodes(stParentName).Nodes(stNodeName)
                Else
                    TV_A.SelectedNode = TV_A.Nodes(stParentName)
                End If
            End If
            ' When the saved parent is gone or nothing was selected, the first holder is chosen;
            ' otherwise the restored node is scrolled into view.
            If TV_A.SelectedNode Is Nothing Then
                If TV_A.Nodes.Count > 0 Then
                    TV_A.SelectedNode = TV_A.Nodes(0)
                End If
            Else
                TV_A.SelectedNode.EnsureVisible()
            End If
            ' The plugin data is refreshed after every toggle, whichever way it went.
            Update_PluginData()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetLibelle(142), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TSMI_A_AllCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select_Account_All_Selection()
    End Sub

    Private Sub TSMI_A_NoCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectAccountNoCheck()
    End Sub

    Private Sub TSMI_A_Expand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ExpandOneLevel()
    End Sub

    Private Sub TSMI_A_Collapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CollapseOneLevel()
    End Sub

#End Region

End Class
