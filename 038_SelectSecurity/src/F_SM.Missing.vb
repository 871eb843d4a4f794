Imports GesFineBdd.BddMod

' Members of the security panel F_SM that its other files call and none holds (written from their callers).
Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

    ''' <summary>Reloads the tree resetting (or keeping) the ticks of the portfolio lists.</summary>
    Public Sub LoadSelectPortfolio(ByVal bResetCheckedDefaut As Boolean)
        LoadSelectSecurity(False, bResetCheckedDefaut, TreeViewSecurity.SelectedNode, False)
    End Sub

    ''' <summary>Reloads the tree (alerts shown on the securities), resetting (or keeping) the ticks of the securities.</summary>
    Public Sub LoadSelectSecurityAlert(ByVal bResetCheckedDefaut As Boolean)
        LoadSelectSecurity(bResetCheckedDefaut, False, TreeViewSecurity.SelectedNode, False)
    End Sub

    ''' <summary>Sets the ticking mode (one security or several) and applies the saved ticks of that mode to the tree.</summary>
    Public Sub SelectSecurityModeTicking(ByVal oMultiOrSingleMode As MultiOrSingleMode, ByVal bApplyParametersAfter As Boolean)
        SecuritySetting.oMultiOrSingleMode = oMultiOrSingleMode
        TVSecurity_Update(oMultiOrSingleMode, False, bApplyParametersAfter)
    End Sub

    Private Sub SelectSingleMode()
        SelectSecurityModeTicking(MultiOrSingleMode.Single, False)
    End Sub

    Private Sub SelectMultiMode()
        SelectSecurityModeTicking(MultiOrSingleMode.Multi, False)
    End Sub

    ''' <summary>The tree of the panel.</summary>
    Private Function Get_TreeView() As GesFineClass.BufferedTreeView
        Return TreeViewSecurity
    End Function

    ''' <summary>Resets the saved ticks of the portfolio lists (-1, -2: kept in their own node) to "all ticked".</summary>
    Private Sub SearchAllLockedList(ByVal bResetCheckedPortfolioDefaut As Boolean)
        If Not bResetCheckedPortfolioDefaut Then Return
        For Each oNode As TreeNode In TreeViewSecurity.Nodes
            If CInt(oNode.Name) = SList.AllPortfolio OrElse CInt(oNode.Name) = SList.UnsortedPortfolio Then
                TVSecuritySetCheckedDefault(TreeViewSecurity, DirectCast(oNode.Tag, SecurityList), True, True, True)
            End If
        Next
        TVSecurity_Update(SecuritySetting.oMultiOrSingleMode, True, False)
    End Sub

    ''' <summary>Resets the saved ticks of the other lists (kept in the source tree, TreeViewSecurity.Tag) to "all ticked".</summary>
    Private Sub SearchLockedSecurity(ByVal bResetCheckedDefaut As Boolean)
        If Not bResetCheckedDefaut Then Return
        Dim oTVRef As GesFineClass.BufferedTreeView = TryCast(TreeViewSecurity.Tag, GesFineClass.BufferedTreeView)
        If oTVRef Is Nothing Then Return
        For Each oNode As TreeNode In oTVRef.Nodes
            TVSecuritySetCheckedDefault(oTVRef, DirectCast(oNode.Tag, SecurityList), True, True, True)
        Next
        TVSecurity_Update(SecuritySetting.oMultiOrSingleMode, False, False)
    End Sub

    ''' <summary>Shows the ticked list in bold and the selection text of the panel.</summary>
    Private Sub DisplayActivePortfolio()
        For Each oNode As TreeNode In TreeViewSecurity.Nodes
            If oNode.Checked Then oNode.NodeFont = New Font(TreeViewSecurity.Font, FontStyle.Bold)
        Next
        TVSecurityDispTextSelection()
    End Sub

    ''' <summary>Redraws the tree and the selection text after a tick.</summary>
    Private Sub Refresh_Display()
        TreeViewSecurity.Refresh()
        TVSecurityDispTextSelection()
    End Sub

#Region "Handlers wired in Handler_F_SM"

    Private Sub Btn_S_Add_Click(ByVal sender As Object, ByVal e As EventArgs)
        Add_SecurityList()
    End Sub

    Private Sub TV_S_AddNode_Click(ByVal sender As Object, ByVal e As EventArgs)
        Add_SecurityList()
    End Sub

    Private Sub Btn_S_SubAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        Add_Security()
    End Sub

    Private Sub TV_S_AddSubNode_Click(ByVal sender As Object, ByVal e As EventArgs)
        Add_Security()
    End Sub

    Private Sub Btn_S_Modify_Click(ByVal sender As Object, ByVal e As EventArgs)
        Modify_SelectedItem()
    End Sub

    Private Sub TSMI_S_Modify_Click(ByVal sender As Object, ByVal e As EventArgs)
        Modify_SelectedItem()
    End Sub

    Private Sub TV_S_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Modify_SelectedItem()
    End Sub

    Private Sub Btn_S_ModifyBoard_Click(ByVal sender As Object, ByVal e As EventArgs)
        Open_SecurityBoard()
    End Sub

    Private Sub Btn_S_Modify_Board_Click(ByVal sender As Object, ByVal e As EventArgs)
        Open_SecurityBoard()
    End Sub

    Private Sub TV_S_btnCopy_Click(ByVal sender As Object, ByVal e As EventArgs)
        Copy_Security()
    End Sub

    Private Sub TV_S_DeleteNode_Click(ByVal sender As Object, ByVal e As EventArgs)
        Delete_SelectedItem()
    End Sub

    Private Sub TV_S_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        TVSecurityDispTextSelection()
    End Sub

    ''' <summary>Enter in the search box reloads the tree with the text as filter.</summary>
    Private Sub TSTB_S_Search_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            mnContext_TvReload_Click(sender, e)
        End If
    End Sub

    ''' <summary>The search box takes the width the search bar's buttons leave.</summary>
    Private Sub Tool_S_Search_Resize(ByVal sender As Object, ByVal e As EventArgs)
        TextBoxSearch.Width = Math.Max(20, SearchToolStrip.Width - TsbRefresh.Width - TsbErase.Width - 12)
    End Sub

    ''' <summary>The picture of the ticking mode and its tooltip (one security or several).</summary>
    Friend WithEvents PB_S_Multiaxis As New PictureBox

    Private Sub PB_S_Multiaxis_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        ToolTip_S_Multiaxis.SetToolTip(PB_S_Multiaxis, oRM.GetString(If(SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.Multi, "SecurityMultiMode", "SecuritySingleMode")))
    End Sub

#End Region

    ' Controls of a bottom bar named by the size handlers of F_SM.TreeEvents; the layout of this form (F_SM.InitializeComponent) does not
    ' create them and nothing attaches those handlers.
    Friend Button_UnSelectSecurity As Button
    Friend Button_SizeUp As Button
    Friend Button_SizeDown As Button
    Friend TLPSinglePluginBottom As TableLayoutPanel

#Region "Written from the callers of F_SM.SecurityNodes, F_SM.DisplayAndActions and F_SM.TreeCommands"

    ''' <summary>The search box of the panel.</summary>
    Private Function Get_SearchTextBox() As ToolStripTextBox
        Return TextBoxSearch
    End Function

    ' Image keys (008 ImageList_s) of a security by its price sources (closing S, live L, both SL, none) and of the lists.
    Private Const stCoolIcon As String = "icon_securitySL.ico"
    Private Const stClockIcon As String = "icon_securityS.ico"
    Private Const stLiveClockIcon As String = "icon_securityL.ico"
    Private Const stLiveEyeIcon As String = "icon_securitynosource.ico"
    Private Const stStockIcon As String = "icon_securitygroupall.ico"
    Private Const stLiveIcon As String = "icon_securitygroupportfolio.ico"

    ' SQL pieces, table and column names of AddSecurityClosing / AddSecurityThreadLive (F_SM.SecurityNodes), whose texts are in
    ' no file: as in the hidden holders' stand-ins, each holds its own name.
    Private Const swr As String = "swr"
    Private Const srd As String = "srd"
    Private Const swrEmpty As String = "swrEmpty"
    Private Const swrEnd As String = "swrEnd"
    Private Const swrAffSecurity As String = "swrAffSecurity"
    Private Const srComma As String = ","
    Private Const sblTextSearch1 As String = "sblTextSearch1"
    Private Const sblTextSearch2 As String = "sblTextSearch2"
    Private Const sblTextSearch3 As String = "sblTextSearch3"
    Private Const sblTextSearch4 As String = "sblTextSearch4"
    Private Const sblTextSearch5 As String = "sblTextSearch5"
    Private Const sblTextSearch6 As String = "sblTextSearch6"
    Private Const sblTextSearch7 As String = "sblTextSearch7"
    Private Const stTableSecuritiesCurrenciesFee As String = "stTableSecuritiesCurrenciesFee"
    Private Const stTableSecurityCheck As String = "stTableSecurityCheck"
    Private Const stTableLivePortfolio As String = "stTableLivePortfolio"
    Private Const stColumn_IdSecurity As String = "stColumn_IdSecurity"
    Private Const stColumn_SecurityName As String = "stColumn_SecurityName"
    Private Const stColumn_SQLReload As String = "stColumn_SQLReload"
    ' The settings keys of the ticked list of each mode (the keys SetDisplay, F_SM.DisplayAndActions, reads).
    Private Const stIdSecurityTracker As String = "SSelectLastList"
    Private Const stIdMultiSelectSecurity As String = "SSelectMultiList"

    ''' <summary>The caption of the panel's messages and the settings section of its keys.</summary>
    Private Const cG_MsgBox_Caption As String = stCatRoot_SecuritySetting

    ' Display items of the multi-list mode named by SetDisplay (F_SM.DisplayAndActions); the layout of this form does not create them.
    Friend GUI_ISINToolStripMenuItem As New ToolStripMenuItem
    Friend DisplayLocal_SubMenuNameToolStripMenuItem As New ToolStripMenuItem
    Friend DisplayOnGestockToolStripMenuItem As New ToolStripMenuItem
    Friend DisplayLocal_SubListToolStripMenuItem As New ToolStripMenuItem

    ''' <summary>Applies the ticks of the mode to the securities of the lists (SetDisplay, F_SM.DisplayAndActions).</summary>
    Private Sub SetDisplay_ItemChecked(ByVal eMode As MultiOrSingleMode, ByVal bUniqueCheckBox As Boolean, ByVal bExceptNoCheckBox As Boolean)
        TVSecurity_Update(eMode, bUniqueCheckBox, bExceptNoCheckBox)
    End Sub

    ''' <summary>Saves the ticked list of the mode (keys SSelectLastList / SSelectMultiList, read back by SetDisplay).</summary>
    Private Sub Save_SelectSecurityModel_List()
        For Each oNode As TreeNode In TreeViewSecurity.Nodes
            If oNode.Checked Then
                SetXml_KeyValue(If(SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.Single, stIdSecurityTracker, stIdMultiSelectSecurity), CInt(oNode.Name), cG_MsgBox_Caption)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Redraws the panel's tree from the source tree oTreeView (kept in TreeViewSecurity.Tag) after a change.</summary>
    Private Sub Refresh_TreeViewModel(ByVal oTreeView As TreeView)
        TreeViewSecurity.Tag = oTreeView
        LoadSelectSecurity_Security(False, False, TreeViewSecurity.SelectedNode, False)
    End Sub

    ''' <summary>Unticks every security of the panel (context menu "remove").</summary>
    Private Sub TVSecurityRemoveCheck()
        SelectSecurityNoCheck()
    End Sub

    ''' <summary>Imports the closing prices of the securities that have a source.</summary>
    Private Sub TVSecurityImportPrice()
        ImportPriceValue(Nothing, Nothing, Nothing, Nothing, Me, 0, False, True, False, oConnection, oDataSetMain, True, True)
    End Sub

    ''' <summary>Imports the live prices of the securities that have a source.</summary>
    Private Sub TVSecurityImportRealtime()
        ImportPriceLive(Nothing, Nothing, Nothing, Nothing, Me, 0, False, True, True, oConnection, oDataSetMain, oDataSetLive, Nothing, False, False, True)
    End Sub

    ''' <summary>Imports the prices of the indices (securities of kind Index have a price source as the others).</summary>
    Private Sub TVSecurityImportIndice()
        TVSecurityImportPrice()
    End Sub

    ''' <summary>Reloads the tree from the database and tells the plug-ins.</summary>
    Private Sub TVSecurityRefresh()
        mnContext_TvReload_Click(Me, EventArgs.Empty)
    End Sub

#End Region

End Class
