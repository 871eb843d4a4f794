' Prepares the F_TC account-book entry form by wiring its event handlers and filling its captions
' from localized resources. InitEvents attaches every control and form handler in one pass,
' guarded so that it only acts before the form's window exists. SetLanguage then writes the title,
' labels, button captions and tooltips onto the form instance passed to it, reading each string
' from oRM by key. The title and the main button captions depend on the form's eFormType and on
' whether a column change is being asked. Both methods catch their own exceptions, so a caller
' sees a message box or a False result rather than an exception.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Data.SQLite
Imports GesFineClass.Tools
Imports GesFineBdd.BddMod

Partial Public Class F_TC
    Inherits System.Windows.Forms.Form

#Region "Property"
    ''' <summary>
    ''' Shared tooltip used by SetLanguage for the tool buttons; it is dereferenced there without
    ''' being created, so it must be assigned before SetLanguage runs or the call ends in the catch
    ''' and returns False.
    ''' </summary>
    Private oToolTip As ToolTip
#End Region

#Region "Constructeur"

#End Region

#Region "Load Event"
    ''' <summary>
    ''' Attaches all handlers in one place instead of through Handles clauses, so the form reacts to
    ''' nothing until this runs, and each handler it names must exist in another part of the class.
    ''' </summary>
    Private Sub InitEvents()
        Try
            ' Created becomes True once the form's window has been created, so a call after the
            ' form is shown adds nothing. Two calls before that point would attach every handler
            ' twice, and each event would then run its handler twice.
            If Me.Created = False Then
                ' Lifecycle handlers go first so Load, Shown, Resize and both closing events are
                ' covered even if a later AddHandler throws.
                AddHandler Load, AddressOf Me.F_TC_Load
                AddHandler Shown, AddressOf Me.F_TC_Shown
                AddHandler Resize, AddressOf Me.F_TC_Resize
                AddHandler FormClosing, AddressOf Me.F_TC_FormClosing
                AddHandler FormClosed, AddressOf Me.F_TC_FormClosed
                AddHandler btn_Validate.Click, AddressOf Me.btn_Validate_Click
                AddHandler btn_Cancel.Click, AddressOf Me.btn_Cancel_Click
                AddHandler rbtn_In.CheckedChanged, AddressOf Me.rbtn_In_CheckedChanged
                AddHandler rbtn_Out.CheckedChanged, AddressOf Me.rbtn_Out_CheckedChanged
                ' Each selection combo gets both SelectedIndexChanged and KeyDown, so a change
                ' made with the mouse and keyboard navigation are handled separately.
                AddHandler c_Acc.SelectedIndexChanged, AddressOf Me.c_Acc_SelectedIndexChanged
                AddHandler chk_Option.CheckedChanged, AddressOf Me.chk_Option_CheckedChanged
                AddHandler c_Acc.KeyDown, AddressOf Me.c_Acc_KeyDown
                AddHandler c_Bnk.SelectedIndexChanged, AddressOf Me.c_Bnk_SelectedIndexChanged
                AddHandler c_Bnk.KeyDown, AddressOf Me.c_Bnk_KeyDown
                AddHandler c_FromTo.SelectedIndexChanged, AddressOf Me.c_FromTo_SelectedIndexChanged
                AddHandler c_FromTo.KeyDown, AddressOf Me.c_FromTo_KeyDown
                AddHandler c_Family.KeyPress, AddressOf Me.c_Family_KeyPress
                AddHandler chk_Saving.CheckedChanged, AddressOf Me.chk_Saving_CheckedChanged
                AddHandler tB_Itm.KeyPress, AddressOf Me.tB_Itm_KeyPress
                AddHandler tB_Sum.KeyPress, AddressOf Me.tB_Sum_KeyPress
                ' n_Euro takes four handlers: value changes, typed characters, raw key presses and
                ' focus entry, so edits to the amount can be tracked on several paths.
                AddHandler n_Euro.ValueChanged, AddressOf Me.n_Euro_ValueChanged
                AddHandler n_Euro.KeyPress, AddressOf Me.n_Euro_KeyPress
                AddHandler n_Euro.KeyDown, AddressOf Me.n_Euro_KeyDown
                AddHandler n_Euro.Enter, AddressOf Me.n_Euro_Enter
                AddHandler chk_Option.KeyDown, AddressOf Me.chk_Option_KeyDown
                AddHandler tB_Com.SelectedValueChanged, AddressOf Me.tB_Com_SelectedValueChanged
                AddHandler tB_Com.KeyDown, AddressOf Me.tB_Com_KeyDown
                AddHandler tB_Com.KeyPress, AddressOf Me.tB_Com_KeyPress
                AddHandler btn_TToolMore.Click, AddressOf Me.btn_TToolMore_Click
                AddHandler btn_TToolEdit.Click, AddressOf Me.btn_TToolEdit_Click
                AddHandler btn_TToolDelete.Click, AddressOf Me.btn_TToolDelete_Click
                AddHandler btn_TToolPrint.Click, AddressOf Me.btn_TToolPrint_Click
                AddHandler btn_TToolExpl.Click, AddressOf Me.btn_TToolExpl_Click
                AddHandler btn_TToolSelectAll.Click, AddressOf Me.btn_TToolSelectAll_Click
                AddHandler btn_TToolUnselectAll.Click, AddressOf Me.btn_TToolUnselectAll_Click
                AddHandler btn_TToolInvertSelect.Click, AddressOf Me.btn_TToolInvertSelect_Click
                AddHandler btn_TToolWithoutDialog.Click, AddressOf Me.btn_TToolWithoutDialog_Click
                AddHandler btn_TToolStats.Click, AddressOf Me.btn_TToolStats_Click
                ' The main tree reacts to selection, double click, node clicks and mouse movement,
                ' so hover and click behaviour on nodes are split across separate handlers.
                AddHandler tV_TV.KeyPress, AddressOf Me.tV_TV_KeyPress
                AddHandler tV_TV.AfterSelect, AddressOf Me.tV_TV_AfterSelect
                AddHandler tV_TV.DoubleClick, AddressOf Me.tV_TV_DoubleClick
                AddHandler tV_TV.NodeMouseClick, AddressOf Me.tV_TV_NodeMouseClick
                AddHandler tV_TV.MouseMove, AddressOf Me.tV_TV_MouseMove
                ' Hover on btn_TTAccountAdd is wired separately from the Click of
                ' btn_TToolAccountAdd, so showing the tool and running it are different handlers.
                AddHandler btn_TTAccountAdd.MouseHover, AddressOf Me.btn_TTAccountAdd_MouseHover
                AddHandler btn_TToolAccountAdd.Click, AddressOf Me.btn_TToolAccountAdd_Click
                AddHandler btn_TToolAccountEdit.Click, AddressOf Me.btn_TToolAccountEdit_Click
                AddHandler btn_TToolAccountDelete.Click, AddressOf Me.btn_TToolAccountDelete_Click
                AddHandler btn_TToolAccountTransfer.Click, AddressOf Me.btn_TToolAccountTransfer_Click
                AddHandler btn_TToolCategoryEdit.Click, AddressOf Me.btn_TToolCategoryEdit_Click
                AddHandler btn_TToolCategoryLink.Click, AddressOf Me.btn_TToolCategoryLink_Click
                AddHandler btn_TToolCategoryUpdate.Click, AddressOf Me.btn_TToolCategoryUpdate_Click
                AddHandler btn_TToolCategoryDelete.Click, AddressOf Me.btn_TToolCategoryDelete_Click
                AddHandler btn_TToolBankLink.Click, AddressOf Me.btn_TToolBankLink_Click
                AddHandler btn_TToolBankUpdate.Click, AddressOf Me.btn_TToolBankUpdate_Click
                AddHandler btn_TToolBankClose.Click, AddressOf Me.btn_TToolBankClose_Click
                AddHandler btn_TToolGroupTransfer.Click, AddressOf Me.btn_TToolGroupTransfer_Click
                AddHandler btn_TToolGroupEdit.Click, AddressOf Me.btn_TToolGroupEdit_Click
                AddHandler btn_TToolGroupDelete.Click, AddressOf Me.btn_TToolGroupDelete_Click
                AddHandler btn_TToolGroupLink.Click, AddressOf Me.btn_TToolGroupLink_Click
                AddHandler btn_TToolFromToAdd.Click, AddressOf Me.btn_TToolFromToAdd_Click
                AddHandler btn_TToolFromToEdit.Click, AddressOf Me.btn_TToolFromToEdit_Click
                AddHandler btn_TToolFromToToAccount.Click, AddressOf Me.btn_TToolFromToToAccount_Click
                AddHandler btn_NewDefine.Click, AddressOf Me.btn_NewDefine_Click
                ' cTV_TV gets AfterCheck as well as AfterSelect, so ticking a node and selecting
                ' it are handled as separate events.
                AddHandler cTV_TV.KeyPress, AddressOf Me.cTV_TV_KeyPress
                AddHandler cTV_TV.AfterCheck, AddressOf Me.cTV_TV_AfterCheck
                AddHandler cTV_TV.AfterSelect, AddressOf Me.cTV_TV_AfterSelect
                AddHandler cTV_TV.NodeMouseDoubleClick, AddressOf Me.cTV_TV_NodeMouseDoubleClick
                AddHandler cTV_TV.NodeMouseClick, AddressOf Me.cTV_TV_NodeMouseClick
                AddHandler btn_TTFamilyAdd.MouseHover, AddressOf Me.btn_TTFamilyAdd_MouseHover
                AddHandler btn_TToolFamilyAdd.Click, AddressOf Me.btn_TToolFamilyAdd_Click
                AddHandler btn_TToolFamilyEdit.Click, AddressOf Me.btn_TToolFamilyEdit_Click
                AddHandler btn_TToolSubFamilyEdit.Click, AddressOf Me.btn_TToolSubFamilyEdit_Click
                AddHandler btn_TToolSubFamilyAdd.Click, AddressOf Me.btn_TToolSubFamilyAdd_Click
                AddHandler btn_TToolFamilyDelete.Click, AddressOf Me.btn_TToolFamilyDelete_Click
                AddHandler btn_TToolFamilyClose.Click, AddressOf Me.btn_TToolFamilyClose_Click
            End If
        Catch ex As Exception
            ' Shows the message and stack trace through oMsg; handlers attached before the failing
            ' line stay attached, so the form can end up partly wired.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ERROR_INCONNU", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Works on the form passed in rather than on Me, yet writes through this instance's oToolTip.
    ''' It returns True only when every caption is set; any exception is swallowed, returns False,
    ''' and leaves the captions written before it in place.
    ''' </summary>
    Private Function SetLanguage(ByVal oForm As F_TC, ByVal bChangeCol As Boolean) As Boolean
        Try
            ' Form types other than the three listed keep whatever title and Validate, Cancel and
            ' Delete captions they already had.
            Select Case oForm.eFormType
                ' Both display modes share one title and one set of button captions; Delete keeps
                ' a visible label here.
                Case GesFineBdd.BddMod.FormType.Display, GesFineBdd.BddMod.FormType.DisplayTransfer
                    oForm.Text = oRM.GetString("QUESTION_DISPLAY")
                    oForm.btn_Validate.Text = oRM.GetString("DISPLAY")
                    oForm.btn_Cancel.Text = oRM.GetString("ANNULER")
                    oForm.btn_Delete.Text = oRM.GetString("SUPPRIMER")
                Case GesFineBdd.BddMod.FormType.Edit
                    ' bChangeCol only matters in Edit mode, where it swaps the editing title for
                    ' the column-change question; display modes ignore it.
                    If bChangeCol = False Then
                        oForm.Text = oRM.GetString("EDITTION")
                    Else
                        oForm.Text = oRM.GetString("QUESTION_CHANGECOL")
                    End If
                    oForm.btn_Validate.Text = oRM.GetString("VALIDATE")
                    oForm.btn_Cancel.Text = oRM.GetString("CANCEL")
                    ' In Edit mode the Delete button's caption is cleared rather than given a
                    ' localized label.
                    oForm.btn_Delete.Text = String.Empty
            End Select
            ' ToUpper uses the current culture, so the casing of these two radio captions follows
            ' the active language settings. If GetString returns Nothing for either key, ToUpper
            ' throws and the method returns False.
            oForm.rbtn_In.Text = oRM.GetString("LBL_VALUEIN").ToUpper
            oForm.rbtn_Out.Text = oRM.GetString("LBL_VALUEOUT").ToUpper
            oForm.lbl_Acc.Text = oRM.GetString("ACCOUNT")
            oForm.lbl_Bnk.Text = oRM.GetString("QUESTION_BANKACCOUNT")
            oForm.lbl_Family.Text = oRM.GetString("FAMILY")
            oForm.lbl_FromTo.Text = oRM.GetString("FROMTO")
            oForm.lbl_Itm.Text = oRM.GetString("CATEGORY")
            oForm.lbl_Com.Text = oRM.GetString("QR_COMMENTARY")
            oForm.chk_Saving.Text = oRM.GetString("INCREASE")
            oForm.lbl_Sum.Text = oRM.GetString("VALUE")
            oForm.chk_Split.Text = oRM.GetString("SPLIT")
            oForm.chk_Debit.Text = oRM.GetString("DEBIT_DIFF")
            oForm.lbl_Date.Text = oRM.GetString("DATE")
            oForm.btn_TTSum.Text = oRM.GetString("SOMMES_UNITE")
            oForm.btn_TTAccount.Text = oRM.GetString("TREEVIEW_LABEL_ACCOUNT")
            oForm.btn_TTBank.Text = oRM.GetString("TREEVIEW_LABEL_BANK")
            oForm.btn_TTGroup.Text = oRM.GetString("TREEVIEW_LABEL_GROUP")
            ' Several tool buttons reuse the same keys (ADD, EDIT, DELETE, UPDATE, LINK_ACCOUNT),
            ' so one resource change renames every button that shares that key.
            oForm.btn_TToolAccountAdd.Text = oRM.GetString("ADD")
            oForm.btn_TToolAccountEdit.Text = oRM.GetString("EDIT")
            oForm.btn_TToolAccountTransfer.Text = oRM.GetString("BTN_TRANSFERTO")
            oForm.btn_TToolCategoryEdit.Text = oRM.GetString("MODIFY")
            oForm.btn_TToolAccountDelete.Text = oRM.GetString("DELETE")
            oForm.btn_TToolCategoryUpdate.Text = oRM.GetString("UPDATE")
            oForm.btn_TToolCategoryLink.Text = oRM.GetString("LINK_ACCOUNT")
            oForm.btn_TToolCategoryDelete.Text = oRM.GetString("DELETE")
            oForm.btn_TToolBankUpdate.Text = oRM.GetString("UPDATE")
            oForm.btn_TToolBankLink.Text = oRM.GetString("LINK_ACCOUNT")
            oForm.btn_TToolBankClose.Text = oRM.GetString("BTN_CLOSE")
            oForm.btn_TToolGroupTransfer.Text = oRM.GetString("BTN_TRANSFERTO")
            oForm.btn_TToolGroupEdit.Text = oRM.GetString("MODIFY")
            oForm.btn_TToolGroupDelete.Text = oRM.GetString("BTN_DELETE")
            oForm.btn_TToolGroupLink.Text = oRM.GetString("BTN_LINK")
            oForm.btn_TToolFromToAdd.Text = oRM.GetString("ADD")
            oForm.btn_TToolFromToEdit.Text = oRM.GetString("EDIT")
            oForm.btn_TToolFromToToAccount.Text = oRM.GetString("IS_TO_ACCOUNT")
            oForm.btn_NewDefine.Text = oRM.GetString("DEFINE_NEW")
            oForm.btn_TTFamily.Text = oRM.GetString("TREEVIEW_LABEL_FAMILY")
            oForm.btn_TToolFamilyAdd.Text = oRM.GetString("BTN_ADD")
            oForm.btn_TToolFamilyEdit.Text = oRM.GetString("BTN_EDIT")
            oForm.btn_TToolSubFamilyEdit.Text = oRM.GetString("BTN_EDIT")
            oForm.btn_TToolSubFamilyAdd.Text = oRM.GetString("BTN_ADD")
            oForm.btn_TToolFamilyDelete.Text = oRM.GetString("BTN_REMOVE")
            oForm.btn_TToolFamilyClose.Text = oRM.GetString("BTN_HIDE")
            ' AutoPopDelay is in milliseconds: 10000 keeps each tooltip visible for 10 seconds
            ' while the pointer stays on the button.
            oToolTip.AutoPopDelay = 10000
            ' Only six tool buttons get tooltips here, each from a numbered key; the others show
            ' only their text.
            oToolTip.SetToolTip(oForm.btn_TToolMore, oRM.GetString("BTN_TOOL_TOOLTIP_Deb_001"))
            oToolTip.SetToolTip(oForm.btn_TToolDelete, oRM.GetString("BTN_TOOL_TOOLTIP_Deb_002"))
            oToolTip.SetToolTip(oForm.btn_TToolStats, oRM.GetString("BTN_TOOL_TOOLTIP_Deb_003"))
            oToolTip.SetToolTip(oForm.btn_TToolWithoutDialog, oRM.GetString("BTN_TOOL_TOOLTIP_Deb_004"))
            oToolTip.SetToolTip(oForm.btn_TToolExpl, oRM.GetString("BTN_TOOL_TOOLTIP_Deb_005"))
            oToolTip.SetToolTip(oForm.btn_TToolInvertSelect, oRM.GetString("BTN_TOOL_TOOLTIP_Deb_006"))
            Return True
        Catch ex As Exception
            ' Any failure, such as a missing control or a null resource string, reports only
            ' False, so the caller has to check the result to know the captions may be incomplete.
            Return False
        End Try
    End Function
#End Region

End Class
