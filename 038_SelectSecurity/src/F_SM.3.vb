Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

    Private ToolTip_S_Multiaxis As New System.Windows.Forms.ToolTip

    Public Sub Handler_F_SM()
        Try
            ' Handlers are wired only while the form is not yet created, so calls made after
            ' creation add nothing. Two calls before creation would attach every handler twice.
            If Not Created Then
                AddHandler L_S.Click, AddressOf Button_UnSelectSecurity_Click
                AddHandler L_Check.Click, AddressOf Button_SizeUp_Click
                AddHandler Split_S.Panel1.Click, AddressOf Button_SizeDown_Click
                AddHandler TV_S.AfterCheck, AddressOf TVSecurity_AfterCheck
                AddHandler TV_S.AfterSelect, AddressOf TV_S_AfterSelect
                AddHandler TV_S.NodeMouseDoubleClick, AddressOf TV_S_NodeMouseDoubleClick
                AddHandler TV_S.NodeMouseClick, AddressOf TVSecurity_MouseClick
                AddHandler TV_S.MouseMove, AddressOf TVSecurity_MouseMove
                AddHandler TSTB_S_Search.KeyPress, AddressOf TSTB_S_Search_KeyPress
                AddHandler Btn_S_Erase.Click, AddressOf mnContext_TvNew_Click
                AddHandler Btn_S_Refresh.Click, AddressOf VSToolStripdt_bt_Refresh_Click
                AddHandler Btn_S_Add.Click, AddressOf Btn_S_Add_Click
                AddHandler Btn_S_SubAdd.Click, AddressOf Btn_S_SubAdd_Click
                AddHandler Btn_S_Modify.Click, AddressOf Btn_S_Modify_Click
                AddHandler Btn_S_ModifyBoard.Click, AddressOf Btn_S_ModifyBoard_Click
                AddHandler Btn_S_AllCheck.Click, AddressOf mnContext_TvSelect_Click
                AddHandler Btn_S_NoCheck.Click, AddressOf mnContext_TvUnSelect_Click
                AddHandler Btn_S_Collapse.Click, AddressOf mnContext_TvUndo_Click
                AddHandler Btn_S_Expand.Click, AddressOf mnContext_TvRedo_Click
                AddHandler Tool_S_Search.Resize, AddressOf Tool_S_Search_Resize
                AddHandler PB_S_Multiaxis.MouseHover, AddressOf PB_S_Multiaxis_MouseHover
                AddHandler TSMI_S_Modify.Click, AddressOf TSMI_S_Modify_Click
                AddHandler TSMI_S_ModifyBoard.Click, AddressOf Btn_S_Modify_Board_Click
                AddHandler TSMI_S_AllCheck.Click, AddressOf mnContext_TvSelect_Click
                AddHandler TSMI_S_NoCheck.Click, AddressOf mnContext_TvUnSelect_Click
                AddHandler TSMI_S_Collapse.Click, AddressOf mnContext_TvUndo_Click
                AddHandler TSMI_S_Expand.Click, AddressOf mnContext_TvRedo_Click
                AddHandler TSMI_S_Add.Click, AddressOf TV_S_AddNode_Click
                AddHandler TSMI_S_SubAdd.Click, AddressOf TV_S_AddSubNode_Click
                AddHandler TSMI_S_Copy.Click, AddressOf TV_S_btnCopy_Click
                AddHandler TSMI_S_Associate.Click, AddressOf VSToolStripdt_bt_IdList_Click
                AddHandler TSMI_S_Delete.Click, AddressOf TV_S_DeleteNode_Click
                AddHandler TSMI_S_DeleteWithoutList.Click, AddressOf mnContext_TvRemove_Click
                AddHandler ContextMenu_S.Opening, AddressOf TVSecurityAfterSelect
                AddHandler ContextMenu_S.Closed, AddressOf SecurityContext_Opening
            End If
        Catch oEx As Exception
            ' Handlers attached before the failure stay attached. The error is shown with its
            ' stack trace under the plugin title instead of being rethrown.
            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace, stSelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Function Translate_F_SM(ByVal oF_SM As F_SM) As Boolean
        Try
            ' The tooltip joins two resource strings, the hint text followed by its newline hint.
            oF_SM.TSTB_S_Search.ToolTipText = oRM.GetString("AdvancedTextToolTip") & oRM.GetString("NewLineHint")
            oF_SM.L_S.Text = oRM.GetString("str_Security")
            oF_SM.Btn_S_Refresh.Text = oRM.GetString("TV_Command_Refresh")
            oF_SM.Btn_S_Erase.Text = oRM.GetString("TV_Command_Erase")
            oF_SM.Btn_S_Add.Text = oRM.GetString("TV_Command_Add")
            oF_SM.Btn_S_SubAdd.Text = oRM.GetString("TV_Command_SubAdd")
            oF_SM.Btn_S_Modify.Text = oRM.GetString("TV_Command_Modify")
            oF_SM.Btn_S_ModifyBoard.Text = oRM.GetString("AddValueToolTip")
            oF_SM.Btn_S_AllCheck.Text = oRM.GetString("SelectAll")
            oF_SM.Btn_S_NoCheck.Text = oRM.GetString("UnselectAll")
            oF_SM.Btn_S_Expand.Text = oRM.GetString("TV_Command_Expand")
            oF_SM.Btn_S_Collapse.Text = oRM.GetString("Btn_SearchAll_Collapse")
            oF_SM.TSMI_S_Modify.Text = oRM.GetString("TV_Command_Modify")
            oF_SM.TSMI_S_ModifyBoard.Text = oRM.GetString("AddValueToolTip")
            oF_SM.TSMI_S_Copy.Text = oRM.GetString("TV_Command_CopySelected")
            oF_SM.TSMI_S_AllCheck.Text = oRM.GetString("SelectAll")
            oF_SM.TSMI_S_NoCheck.Text = oRM.GetString("UnselectAll")
            oF_SM.TSMI_S_Expand.Text = oRM.GetString("TV_Command_Expand")
            oF_SM.TSMI_S_Collapse.Text = oRM.GetString("Btn_SearchAll_Collapse")
            oF_SM.TSMI_S_Add.Text = oRM.GetString("TV_Command_Add")
            oF_SM.TSMI_S_SubAdd.Text = oRM.GetString("TV_Command_SubAdd")
            oF_SM.TSMI_S_Associate.Text = oRM.GetString("TV_Command_Associate")
            oF_SM.TSMI_S_Delete.Text = oRM.GetString("TV_Command_DeleteSelected")
            ' The resource text is a format string, and the localized board word fills its first
            ' placeholder.
            oF_SM.TSMI_S_DeleteWithoutList.Text = String.Format(oRM.GetString("TV_Command_DeleteWithoutList"), oRM.GetString("str_Board"))

            ' The plugin tables are refreshed only once the window handle exists. Before that,
            ' only the texts change.
            If oF_SM.IsHandleCreated Then Call Update_PluginTables(stSelectSecurity, False, MultiOrSingleMode.Multi)

            Return True
        Catch oEx As Exception
            ' Any failure returns False, and texts set before it keep their new values.
            Return False
        End Try
    End Function

    Public Function Presentation_F_SM(ByVal oF_SM As F_SM) As Boolean
        Try
            oF_SM.Font = oFontMain
            ' The scaling reaches through ParentForm.Parent. If the panel has no parent form, this
            ' throws, the function returns False, and no font, icon or colour below is applied.
            Call Set_ScalePanel(oF_SM, oF_SM.Controls, oF_SM.ParentForm.Parent)
            ' The tree and the check label use the main font's face and size with Bold added to
            ' its style.
            oF_SM.TV_S.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_SM.L_Check.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' Delays are in milliseconds. The tooltip appears after 1.2 seconds of hovering and
            ' stays up for 10 seconds.
            ToolTip_S_Multiaxis.InitialDelay = 1200
            ToolTip_S_Multiaxis.AutoPopDelay = 10000

            oF_SM.TV_S.ImageList = oIcon.ImageList_s
            ' The state image list supplies the images shown for each node's check state.
            oF_SM.TV_S.StateImageList = oIcon.ImageList_status

            ' Toolbar buttons and context menu items take the same keys from the shared generic
            ' list, so each command looks alike in both places.
            oF_SM.Btn_S_Refresh.Image = oIcon.ImageList_generic.Images.Item(IMG_REFRESH)
            oF_SM.Btn_S_Erase.Image = oIcon.ImageList_generic.Images.Item(IMG_ERASE)
            oF_SM.Btn_S_Add.Image = oIcon.ImageList_generic.Images.Item(IMG_ADD)
            oF_SM.Btn_S_SubAdd.Image = oIcon.ImageList_generic.Images.Item(IMG_SUBADD)
            oF_SM.Btn_S_Modify.Image = oIcon.ImageList_generic.Images.Item(IMG_LINK)
            oF_SM.Btn_S_ModifyBoard.Image = oIcon.ImageList_generic.Images.Item(IMG_EDIT)
            oF_SM.Btn_S_Expand.Image = oIcon.ImageList_generic.Images.Item(IMG_EXPAND)
            oF_SM.Btn_S_Collapse.Image = oIcon.ImageList_generic.Images.Item(IMG_COLLAPSE)
            ' Check all uses the unlock image and uncheck all uses the lock image. Keep the button
            ' and the menu item on the same pair.
            oF_SM.Btn_S_AllCheck.Image = oIcon.ImageList_generic.Images.Item(IMG_UNLOCK)
            oF_SM.Btn_S_NoCheck.Image = oIcon.ImageList_generic.Images.Item(IMG_LOCK)
            oF_SM.TSMI_S_Add.Image = oIcon.ImageList_generic.Images.Item(IMG_ADD)
            oF_SM.TSMI_S_SubAdd.Image = oIcon.ImageList_generic.Images.Item(IMG_SUBADD)
            oF_SM.TSMI_S_Delete.Image = oIcon.ImageList_generic.Images.Item(IMG_DELETE)
            oF_SM.TSMI_S_Modify.Image = oIcon.ImageList_generic.Images.Item(IMG_LINK)
            oF_SM.TSMI_S_ModifyBoard.Image = oIcon.ImageList_generic.Images.Item(IMG_EDIT)
            oF_SM.TSMI_S_Expand.Image = oIcon.ImageList_generic.Images.Item(IMG_EXPAND)
            oF_SM.TSMI_S_Collapse.Image = oIcon.ImageList_generic.Images.Item(IMG_COLLAPSE)
            oF_SM.TSMI_S_AllCheck.Image = oIcon.ImageList_generic.Images.Item(IMG_UNLOCK)
            oF_SM.TSMI_S_NoCheck.Image = oIcon.ImageList_generic.Images.Item(IMG_LOCK)

            ' The split container gets the security background, while the tree keeps the general
            ' background set below.
            Call Color_PluginSelect(oF_SM.Split_S, [GesFineColor].ColorBackSecurity)
            oF_SM.TV_S.BackColor = [GesFineColor].ColorBack
            oF_SM.L_S.ForeColor = [GesFineColor].ColorTextTitle
            oF_SM.TV_S.ForeColor = [GesFineColor].ColorText
            oF_SM.L_Check.ForeColor = [GesFineColor].ColorTextTitleSelect

            Return True
        Catch oEx As Exception
            ' Any failure returns False, leaving whatever was applied before it in place.
            Return False
        End Try
    End Function

End Class
