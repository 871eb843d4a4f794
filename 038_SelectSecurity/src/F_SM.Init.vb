' Sets up the form's behaviour and look in three separate steps. Handler_F_SM attaches the event
' handlers for the tree, toolbar, search box and context menu. Translate_F_SM fills in control
' texts from resource strings. Presentation_F_SM applies fonts, tooltip timing, images and
' colours. The two functions act on the form passed to them and report success as a Boolean,
' turning any exception into False, while the handler routine shows its exceptions in a dialog.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared tooltip for the multiaxis picture box; Presentation_F_SM sets its delays on this
    ''' instance, not on the form passed in.
    ''' </summary>
    Private ToolTip_S_Multiaxis As New System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Handlers are attached only while the form is not yet created, so a call made after creation
    ''' adds nothing and cannot subscribe a handler twice.
    ''' </summary>
    Public Sub Handler_F_SM()
        Try
            If Not Created Then
                ' Clicking the security label clears the selection, and clicking the title label
                ' or the left panel resizes the view up or down.
                AddHandler LblSecurity.Click, AddressOf Button_UnSelectSecurity_Click
                AddHandler LblTitreSelect.Click, AddressOf Button_SizeUp_Click
                AddHandler SplitContainer1.Panel1.Click, AddressOf Button_SizeDown_Click
                AddHandler TreeViewSecurity.AfterCheck, AddressOf TVSecurity_AfterCheck
                AddHandler TreeViewSecurity.AfterSelect, AddressOf TV_S_AfterSelect
                AddHandler TreeViewSecurity.NodeMouseDoubleClick, AddressOf TV_S_NodeMouseDoubleClick
                AddHandler TreeViewSecurity.NodeMouseClick, AddressOf TVSecurity_MouseClick
                AddHandler TreeViewSecurity.MouseMove, AddressOf TVSecurity_MouseMove
                AddHandler TextBoxSearch.KeyPress, AddressOf TSTB_S_Search_KeyPress
                AddHandler TsbErase.Click, AddressOf mnContext_TvErase_Click
                AddHandler TsbRefresh.Click, AddressOf VSToolStripdt_bt_Refresh_Click
                AddHandler tlbAdd.Click, AddressOf Btn_S_Add_Click
                AddHandler tlbSubAdd.Click, AddressOf Btn_S_SubAdd_Click
                AddHandler tlbEditerSelect.Click, AddressOf Btn_S_Modify_Click
                AddHandler tlbModifyBoard.Click, AddressOf Btn_S_ModifyBoard_Click
                ' Toolbar buttons and context-menu items for select all, unselect all, collapse
                ' and expand go to the same handlers, so their behaviour stays identical whichever
                ' is used.
                AddHandler tlbSelectionnerTous.Click, AddressOf mnContext_TvSelect_Click
                AddHandler tlbDeselectionnerTous.Click, AddressOf mnContext_TvUnSelect_Click
                AddHandler tlbCollapse.Click, AddressOf mnContext_TvCollapse_Click
                AddHandler tlbExpand.Click, AddressOf mnContext_TvExpand_Click
                AddHandler SearchToolStrip.Resize, AddressOf Tool_S_Search_Resize
                AddHandler PB_S_Multiaxis.MouseHover, AddressOf PB_S_Multiaxis_MouseHover
                AddHandler mnuModify.Click, AddressOf TSMI_S_Modify_Click
                AddHandler mnuModifyBoard.Click, AddressOf Btn_S_Modify_Board_Click
                AddHandler mnuSelectionnerTous.Click, AddressOf mnContext_TvSelect_Click
                AddHandler mnuDeselectionnerTous.Click, AddressOf mnContext_TvUnSelect_Click
                AddHandler mnuCollapse.Click, AddressOf mnContext_TvCollapse_Click
                AddHandler mnuExpand.Click, AddressOf mnContext_TvExpand_Click
                AddHandler AddToolStripMenuItem.Click, AddressOf TV_S_AddNode_Click
                AddHandler SubAddToolStripMenuItem.Click, AddressOf TV_S_AddSubNode_Click
                AddHandler CopyToolStripMenuItem.Click, AddressOf TV_S_btnCopy_Click
                AddHandler AssociateToolStripMenuItem.Click, AddressOf VSToolStripdt_bt_IdList_Click
                AddHandler DeleteToolStripMenuItem.Click, AddressOf TV_S_DeleteNode_Click
                AddHandler RemoveToolStripMenuItem.Click, AddressOf mnContext_TvRemove_Click
                AddHandler ContextMenuStrip1.Opening, AddressOf SecurityContext_Opening
                AddHandler ContextMenuStrip1.Closed, AddressOf SecurityContext_Closed
            End If
        Catch oEx As Exception
            ' Any failure while wiring is shown to the user with its stack trace, titled with
            ' stSelectSecurity, instead of being passed on.
            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace, stSelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Every text comes from oRM by key. An exception from any lookup leaves the rest of the
    ''' controls untranslated and returns False.
    ''' </summary>
    Public Function Translate_F_SM(ByVal oF_SM As F_SM) As Boolean
        Try
            ' The tooltip is two resource strings joined end to end with no separator added.
            oF_SM.TextBoxSearch.ToolTipText = oRM.GetString("AdvancedTextToolTip") & oRM.GetString("NewLineHint")
            oF_SM.LblSecurity.Text = oRM.GetString("str_Security")
            oF_SM.TsbRefresh.Text = oRM.GetString("TV_Command_Refresh")
            oF_SM.TsbErase.Text = oRM.GetString("TV_Command_Erase")
            oF_SM.tlbAdd.Text = oRM.GetString("TV_Command_Add")
            oF_SM.tlbSubAdd.Text = oRM.GetString("TV_Command_SubAdd")
            oF_SM.tlbEditerSelect.Text = oRM.GetString("TV_Command_Modify")
            ' The board toolbar button and the board menu item both use the AddValueToolTip key,
            ' so they show the same text.
            oF_SM.tlbModifyBoard.Text = oRM.GetString("AddValueToolTip")
            oF_SM.tlbSelectionnerTous.Text = oRM.GetString("SelectAll")
            oF_SM.tlbDeselectionnerTous.Text = oRM.GetString("UnselectAll")
            oF_SM.tlbExpand.Text = oRM.GetString("TV_Command_Expand")
            oF_SM.tlbCollapse.Text = oRM.GetString("Btn_SearchAll_Collapse")
            oF_SM.mnuModify.Text = oRM.GetString("TV_Command_Modify")
            oF_SM.mnuModifyBoard.Text = oRM.GetString("AddValueToolTip")
            oF_SM.CopyToolStripMenuItem.Text = oRM.GetString("TV_Command_CopySelected")
            oF_SM.mnuSelectionnerTous.Text = oRM.GetString("SelectAll")
            oF_SM.mnuDeselectionnerTous.Text = oRM.GetString("UnselectAll")
            oF_SM.mnuExpand.Text = oRM.GetString("TV_Command_Expand")
            oF_SM.mnuCollapse.Text = oRM.GetString("Btn_SearchAll_Collapse")
            oF_SM.AddToolStripMenuItem.Text = oRM.GetString("TV_Command_Add")
            oF_SM.SubAddToolStripMenuItem.Text = oRM.GetString("TV_Command_SubAdd")
            oF_SM.AssociateToolStripMenuItem.Text = oRM.GetString("TV_Command_Associate")
            oF_SM.DeleteToolStripMenuItem.Text = oRM.GetString("TV_Command_DeleteSelected")
            ' The board word is inserted into the placeholder of the delete-without-list pattern,
            ' so that resource string must contain a {0} slot.
            oF_SM.RemoveToolStripMenuItem.Text = String.Format(oRM.GetString("TV_Command_DeleteWithoutList"), oRM.GetString("str_Board"))

            ' Plugin tables are refreshed in multi mode only once the window handle exists, so
            ' translating before the form is shown changes texts alone.
            If oF_SM.IsHandleCreated Then Call Update_PluginTables(stSelectSecurity, False, MultiOrSingleMode.Multi)

            Return True
        Catch oEx As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' All steps sit in one Try, so a failure partway, such as a form with no ParentForm at the
    ''' scaling call, skips the later steps and returns False.
    ''' </summary>
    Public Function Presentation_F_SM(ByVal oF_SM As F_SM) As Boolean
        Try
            oF_SM.Font = oFontMain
            Call Set_ScalePanel(oF_SM, oF_SM.Controls, oF_SM.ParentForm.Parent)
            ' The tree and the title label each get their own bold Font built from the main font's
            ' name, size and style.
            oF_SM.TreeViewSecurity.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_SM.LblTitreSelect.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' The tooltip waits 1200 ms before appearing and stays visible for 10000 ms.
            ToolTip_S_Multiaxis.InitialDelay = 1200
            ToolTip_S_Multiaxis.AutoPopDelay = 10000

            oF_SM.TreeViewSecurity.ImageList = oIcon.ImageList_s
            ' StateImageList supplies the per-node state icons, while ImageList supplies the
            ' normal node icons.
            oF_SM.TreeViewSecurity.StateImageList = oIcon.ImageList_status

            ' Toolbar buttons and their matching context-menu items below take the same image
            ' keys, so each action looks the same in both places.
            oF_SM.TsbRefresh.Image = oIcon.ImageList_generic.Images.Item(IMG_REFRESH)
            oF_SM.TsbErase.Image = oIcon.ImageList_generic.Images.Item(IMG_ERASE)
            oF_SM.tlbAdd.Image = oIcon.ImageList_generic.Images.Item(IMG_ADD)
            oF_SM.tlbSubAdd.Image = oIcon.ImageList_generic.Images.Item(IMG_SUBADD)
            oF_SM.tlbEditerSelect.Image = oIcon.ImageList_generic.Images.Item(IMG_LINK)
            oF_SM.tlbModifyBoard.Image = oIcon.ImageList_generic.Images.Item(IMG_EDIT)
            oF_SM.tlbExpand.Image = oIcon.ImageList_generic.Images.Item(IMG_EXPAND)
            oF_SM.tlbCollapse.Image = oIcon.ImageList_generic.Images.Item(IMG_COLLAPSE)
            oF_SM.tlbSelectionnerTous.Image = oIcon.ImageList_generic.Images.Item(IMG_UNLOCK)
            oF_SM.tlbDeselectionnerTous.Image = oIcon.ImageList_generic.Images.Item(IMG_LOCK)
            oF_SM.AddToolStripMenuItem.Image = oIcon.ImageList_generic.Images.Item(IMG_ADD)
            oF_SM.SubAddToolStripMenuItem.Image = oIcon.ImageList_generic.Images.Item(IMG_SUBADD)
            oF_SM.DeleteToolStripMenuItem.Image = oIcon.ImageList_generic.Images.Item(IMG_DELETE)
            oF_SM.mnuModify.Image = oIcon.ImageList_generic.Images.Item(IMG_LINK)
            oF_SM.mnuModifyBoard.Image = oIcon.ImageList_generic.Images.Item(IMG_EDIT)
            oF_SM.mnuExpand.Image = oIcon.ImageList_generic.Images.Item(IMG_EXPAND)
            oF_SM.mnuCollapse.Image = oIcon.ImageList_generic.Images.Item(IMG_COLLAPSE)
            oF_SM.mnuSelectionnerTous.Image = oIcon.ImageList_generic.Images.Item(IMG_UNLOCK)
            oF_SM.mnuDeselectionnerTous.Image = oIcon.ImageList_generic.Images.Item(IMG_LOCK)

            ' Panel colouring goes through Color_PluginSelect, while the tree and the labels get
            ' their colours set directly here.
            Call Color_PluginSelect(oF_SM.SplitContainer1, [GesFineColor].ColorBackSecurity)
            oF_SM.TreeViewSecurity.BackColor = [GesFineColor].ColorBack
            oF_SM.LblSecurity.ForeColor = [GesFineColor].ColorTextTitle
            oF_SM.TreeViewSecurity.ForeColor = [GesFineColor].ColorText
            oF_SM.LblTitreSelect.ForeColor = [GesFineColor].ColorTextTitleSelect

            Return True
        Catch oEx As Exception
            Return False
        End Try
    End Function

End Class
