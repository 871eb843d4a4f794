Imports GesFineBdd.BddMod

' Members of the security panel F_SM that its other files call and none holds (written from their callers).
Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

    ''' <summary>Reloads the tree resetting (or keeping) the ticks of the portfolio lists.</summary>
    Public Sub LoadSelectPortfolio(ByVal bResetCheckedDefaut As Boolean)
        LoadSelectSecurity(False, bResetCheckedDefaut, TV_S.SelectedNode, False)
    End Sub

    ''' <summary>Reloads the tree (alerts shown on the securities), resetting (or keeping) the ticks of the securities.</summary>
    Public Sub LoadSelectSecurityAlert(ByVal bResetCheckedDefaut As Boolean)
        LoadSelectSecurity(bResetCheckedDefaut, False, TV_S.SelectedNode, False)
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
        Return TV_S
    End Function

    ''' <summary>Resets the saved ticks of the portfolio lists (-1, -2: kept in their own node) to "all ticked".</summary>
    Private Sub SearchAllLockedList(ByVal bResetCheckedPortfolioDefaut As Boolean)
        If Not bResetCheckedPortfolioDefaut Then Return
        For Each oNode As TreeNode In TV_S.Nodes
            If CInt(oNode.Name) = SList.AllPortfolio OrElse CInt(oNode.Name) = SList.UnsortedPortfolio Then
                TVSecuritySetCheckedDefault(TV_S, DirectCast(oNode.Tag, SecurityList), True, True, True)
            End If
        Next
        TVSecurity_Update(SecuritySetting.oMultiOrSingleMode, True, False)
    End Sub

    ''' <summary>Resets the saved ticks of the other lists (kept in the source tree, TV_S.Tag) to "all ticked".</summary>
    Private Sub SearchLockedSecurity(ByVal bResetCheckedDefaut As Boolean)
        If Not bResetCheckedDefaut Then Return
        Dim oTVRef As GesFineClass.BufferedTreeView = TryCast(TV_S.Tag, GesFineClass.BufferedTreeView)
        If oTVRef Is Nothing Then Return
        For Each oNode As TreeNode In oTVRef.Nodes
            TVSecuritySetCheckedDefault(oTVRef, DirectCast(oNode.Tag, SecurityList), True, True, True)
        Next
        TVSecurity_Update(SecuritySetting.oMultiOrSingleMode, False, False)
    End Sub

    ''' <summary>Shows the ticked list in bold and the selection text of the panel.</summary>
    Private Sub DisplayActivePortfolio()
        For Each oNode As TreeNode In TV_S.Nodes
            If oNode.Checked Then oNode.NodeFont = New Font(TV_S.Font, FontStyle.Bold)
        Next
        TVSecurityDispTextSelection()
    End Sub

    ''' <summary>Redraws the tree and the selection text after a tick.</summary>
    Private Sub Refresh_Display()
        TV_S.Refresh()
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
            mnContext_TvNew2_Click(sender, e)
        End If
    End Sub

    ''' <summary>The search box takes the width the search bar's buttons leave.</summary>
    Private Sub Tool_S_Search_Resize(ByVal sender As Object, ByVal e As EventArgs)
        TSTB_S_Search.Width = Math.Max(20, Tool_S_Search.Width - Btn_S_Refresh.Width - Btn_S_Erase.Width - 12)
    End Sub

    ''' <summary>The picture of the ticking mode and its tooltip (one security or several).</summary>
    Friend WithEvents PB_S_Multiaxis As New PictureBox

    Private Sub PB_S_Multiaxis_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        ToolTip_S_Multiaxis.SetToolTip(PB_S_Multiaxis, oRM.GetString(If(SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.Multi, "SecurityMultiMode", "SecuritySingleMode")))
    End Sub

#End Region

    ' Controls of a bottom bar named by the size handlers of F_SM.6; the layout of this form (F_SM.2) does not
    ' create them and nothing attaches those handlers.
    Friend Button_UnSelectSecurity As Button
    Friend Button_SizeUp As Button
    Friend Button_SizeDown As Button
    Friend TLPSinglePluginBottom As TableLayoutPanel

End Class
