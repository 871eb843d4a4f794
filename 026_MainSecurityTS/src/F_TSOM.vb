' Holds one part of the F_TSOM form: the toolbar and print menu items, the grid columns, a
' background worker, and a routine that connects the controls' events to their handler methods.
' Handler_F_TSOM must run before the form is created, because its guard attaches nothing
' afterwards. Once it runs, grid events, context-menu clicks, print commands and filter-control
' changes all go to named handler methods. The worker's DoWork handler is connected in the same
' routine. Any exception during the wiring goes to the shared message dialog, with its stack
' trace, instead of reaching the caller.
Imports System.Data.SQLite 'importation de la bibliothéque dans l'espace de noms
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports GesFineBdd.BddMod
Imports GesFineIcon.IconMod
Imports GesFineMsg.MsgMod
Imports GesFineClass.ClassMod
Imports PluginUIInterface

Partial Public Class F_TSOM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print menu items; they only raise Click or DropDownOpening events once Handler_F_TSOM has
    ''' attached handlers to them with AddHandler.
    ''' </summary>
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSDDB_Special As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_OpenAndValidate As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Grid columns of DGV_TSO: a tick box, then three image columns, then text columns; the id
    ''' columns hold record keys alongside the visible fields.
    ''' </summary>
    Friend WithEvents DGV_TSO_tick As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_TSO_n As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TSO_ds As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TSO_i As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TSO_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_a As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_k As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_nb As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_nbs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_vp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_vpa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_va As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_id_cn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_c As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_o As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_f_ai As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_id_tso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_id_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_id_a As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Declared without WithEvents, so its DoWork handler exists only through the AddHandler call
    ''' in Handler_F_TSOM.
    ''' </summary>
    Private BgW_TSO As System.ComponentModel.BackgroundWorker

#Region "Déclaration des Variables"

#End Region

#Region "Sub Condition Fenêtre via handler"
    ''' <summary>
    ''' Subscribes every control event of the form to its handler in one pass, instead of using
    ''' Handles clauses; it must be called before the form is shown.
    ''' </summary>
    Public Sub Handler_F_TSOM()
        Try

            ' Created becomes True once the form has been created, so later calls do nothing. Each
            ' call made before that adds one more subscription, so two early calls would make each
            ' handler run twice per event.
            If Me.Created = False Then

                '##Gestion DGV_TSO
                AddHandler Me.DGV_TSO.CellValueNeeded, AddressOf DGV_TSO_CellValueNeeded
                ' CellValueNeeded and CellValuePushed are raised when the grid runs in virtual
                ' mode. The handlers then supply each cell's value on demand and store edited
                ' values back, in place of data held by the grid itself.
                AddHandler Me.DGV_TSO.CellValuePushed, AddressOf DGV_TSO_CellValuePushed
                AddHandler Me.DGV_TSO.CellDoubleClick, AddressOf DGV_TSO_CellDoubleClick
                AddHandler Me.DGV_TSO.CellMouseUp, AddressOf DGV_TSO_CellMouseUp
                ' Formatting, tooltip and mouse enter/leave handlers change only how a cell is
                ' shown; they do not change the underlying values.
                AddHandler Me.DGV_TSO.CellFormatting, AddressOf DGV_TSO_CellFormatting
                AddHandler Me.DGV_TSO.CellToolTipTextNeeded, AddressOf DGV_TSO_CellToolTipTextNeeded
                AddHandler Me.DGV_TSO.CellContentClick, AddressOf DGV_TSO_CellContentClick
                AddHandler Me.DGV_TSO.CellMouseEnter, AddressOf DGV_TSO_CellMouseEnter
                AddHandler Me.DGV_TSO.CellMouseLeave, AddressOf DGV_TSO_CellMouseLeave
                AddHandler Me.DGV_TSO.LostFocus, AddressOf DGV_TSO_LostFocus
                ' Column width and display-order changes on DGV_TSO have their own handlers, and
                ' so does the width change on P_DGV_TSO_Bottom further down, so the two grids can
                ' be handled together.
                AddHandler Me.DGV_TSO.ColumnWidthChanged, AddressOf DGV_TSO_ColumnWidthChanged
                AddHandler Me.DGV_TSO.ColumnDisplayIndexChanged, AddressOf DGV_TSO_ColumnDisplayIndexChanged
                AddHandler Me.DGV_TSO.ColumnHeaderMouseClick, AddressOf DGV_TSO_ColumnHeaderMouseClick
                AddHandler Me.DGV_TSO.MouseDown, AddressOf DGV_TSO_MouseDown

                ' The bottom grid gets only focus and width handlers, not the cell and mouse
                ' handlers of DGV_TSO.
                AddHandler Me.P_DGV_TSO_Bottom.LostFocus, AddressOf P_DGV_TSO_Bottom_LostFocus
                AddHandler Me.P_DGV_TSO_Bottom.ColumnWidthChanged, AddressOf P_DGV_TSO_Bottom_ColumnWidthChanged

                ' Opening and Closed on the context menu CMS_TSO frame the item clicks wired
                ' below.
                AddHandler Me.CMS_TSO.Opening, AddressOf CMS_TSO_Opening
                AddHandler Me.CMS_TSO.Closed, AddressOf CMS_TSO_Closed

                AddHandler Me.TSMI_ChangeAllStatutLine.Click, AddressOf TSMI_ChangeAllStatutLine_Click

                ' Status menu entries: each validity choice has its own Click handler, next to the
                ' single-line and all-lines status changes.
                AddHandler Me.TSMI_ChangeStatutLine.Click, AddressOf TSMI_ChangeStatutLine_Click
                AddHandler Me.TSMI_Valid_Verrouille.Click, AddressOf TSMI_Valid_Verrouille_Click
                AddHandler Me.TSMI_Valid_AA.Click, AddressOf TSMI_Valid_AA_Click
                AddHandler Me.TSMI_Valid_AV.Click, AddressOf TSMI_Valid_AV_Click
                AddHandler Me.TSMI_Valid_V.Click, AddressOf TSMI_Valid_V_Click
                AddHandler Me.TSMI_Valid_NV.Click, AddressOf TSMI_Valid_NV_Click
                AddHandler Me.TSMI_Valid_VN.Click, AddressOf TSMI_Valid_VN_Click
                AddHandler Me.TSMI_Valid_NVN.Click, AddressOf TSMI_Valid_NVN_Click

                ' The remaining context-menu commands: dependency, inclusion, add/remove of the
                ' VFR and NVFR variants, selection, copy, expand/collapse, refresh, export, colour
                ' tags and open-and-validate.
                AddHandler Me.TSMI_Dependency.Click, AddressOf TSMI_Dependency_Click
                AddHandler Me.TSMI_Include.Click, AddressOf TSMI_Include_Click
                AddHandler Me.TSMI_OutOfService.Click, AddressOf TSMI_OutOfService_Click
                AddHandler Me.TSMI_AddVFRnNVFR.Click, AddressOf TSMI_AddVFRnNVFR_Click
                AddHandler Me.TSMI_AddVFR.Click, AddressOf TSMI_AddVFR_Click
                AddHandler Me.TSMI_AddNVFR.Click, AddressOf TSMI_AddNVFR_Click
                AddHandler Me.TSMI_RemoveVFRnNVFR.Click, AddressOf TSMI_RemoveVFRnNVFR_Click
                AddHandler Me.TSMI_RemoveVFR.Click, AddressOf TSMI_RemoveVFR_Click
                AddHandler Me.TSMI_RemoveNVFR.Click, AddressOf TSMI_RemoveNVFR_Click
                AddHandler Me.TSMI_SelectAll.Click, AddressOf TSMI_SelectAll_Click
                AddHandler Me.TSMI_UnselectAll.Click, AddressOf TSMI_UnselectAll_Click
                AddHandler Me.TSMI_InvertSelection.Click, AddressOf TSMI_InvertSelection_Click
                AddHandler Me.TSMI_CopyLine.Click, AddressOf TSMI_CopyLine_Click
                AddHandler Me.TSMI_ExpandAll.Click, AddressOf TSMI_ExpandAll_Click
                AddHandler Me.TSMI_CollapseAll.Click, AddressOf TSMI_CollapseAll_Click
                AddHandler Me.TSMI_Refresh.Click, AddressOf TSMI_Refresh_Click
                AddHandler Me.TSMI_ExportExcel.Click, AddressOf TSMI_ExportExcel_Click
                AddHandler Me.TSMI_ExportCsv.Click, AddressOf TSMI_ExportCsv_Click
                AddHandler Me.TSMI_ColorTurquoise.Click, AddressOf TSMI_ColorTurquoise_Click
                AddHandler Me.TSMI_ColorPink.Click, AddressOf TSMI_ColorPink_Click
                AddHandler Me.TSMI_ColorStrongPink.Click, AddressOf TSMI_ColorStrongPink_Click
                AddHandler Me.TSMI_ColorNoAttributed.Click, AddressOf TSMI_ColorNoAttributed_Click
                AddHandler Me.TSMI_OpenAndValidate.Click, AddressOf TSMI_OpenAndValidate_Click

                ' DropDownOpening on TSMI_Print runs before its sub-items are shown.
                ' TSMI_PrintProfile is routed to TSMI_Print_Click, the same name as the parent
                ' menu.
                AddHandler Me.TSMI_Print.DropDownOpening, AddressOf TSMI_Print_DropDownOpening
                AddHandler Me.TSMI_PrintProfile.Click, AddressOf TSMI_Print_Click
                AddHandler Me.TSMI_PageSetup.Click, AddressOf TSMI_PageSetup_Click
                AddHandler Me.TSMI_PrintPreview.Click, AddressOf TSMI_PrintPreview_Click
                AddHandler Me.TSMI_PrintRun.Click, AddressOf TSMI_PrintRun_Click

                ' DTP_SL_TSO and DTP_SR_TSO report SelectedIndexChanged, so they act as selection
                ' controls despite their prefix.
                AddHandler Me.DTP_SL_TSO.SelectedIndexChanged, AddressOf DTP_SL_TSO_SelectedIndexChanged
                AddHandler Me.DTP_SR_TSO.SelectedIndexChanged, AddressOf DTP_SR_TSO_SelectedIndexChanged

                'Gestion TAV Validity
                AddHandler Me.TVV_TSO.KeyPress, AddressOf TVV_TSO_KeyPress
                ' TVV_TSO and TVA_TSO get KeyPress and Validated handlers of their own, checking
                ' keys while typing and acting again once focus leaves.
                AddHandler Me.TVA_TSO.KeyPress, AddressOf TVA_TSO_KeyPress
                AddHandler Me.TVV_TSO.Validated, AddressOf TVV_TSO_Validated
                AddHandler Me.TVA_TSO.Validated, AddressOf TVA_TSO_Validated
                ' ValueChanged, DropDown and CloseUp of TVV_TSO go to the DTP_SL handlers, and
                ' those of TVA_TSO go to the DTP_SR handlers. Changing a DTP_SL or DTP_SR handler
                ' therefore also changes how these two controls behave.
                AddHandler Me.TVV_TSO.ValueChanged, AddressOf DTP_SL_TSO_ValueChanged
                AddHandler Me.TVA_TSO.ValueChanged, AddressOf DTP_SR_TSO_ValueChanged
                AddHandler Me.TVV_TSO.DropDown, AddressOf DTP_SL_DropDown
                AddHandler Me.TVA_TSO.DropDown, AddressOf DTP_SR_DropDown
                AddHandler Me.TVV_TSO.CloseUp, AddressOf DTP_SL_TSO_CloseUp
                AddHandler Me.TVA_TSO.CloseUp, AddressOf DTP_SR_TSO_CloseUp

                ' Most filter combo boxes get a KeyDown handler plus SelectedIndexChanged;
                ' CB_AC_TSO gets only SelectedIndexChanged.
                AddHandler Me.CB_AD_TSO.KeyDown, AddressOf CB_AD_TSO_KeyDown
                AddHandler Me.CB_AD_TSO.SelectedIndexChanged, AddressOf CB_AD_TSO_SelectedIndexChanged
                AddHandler Me.CB_SL_TSO.KeyDown, AddressOf CB_SL_TSO_KeyDown
                AddHandler Me.CB_SL_TSO.SelectedIndexChanged, AddressOf CB_SL_TSO_SelectedIndexChanged
                AddHandler Me.CB_SR_TSO.KeyDown, AddressOf CB_SR_TSO_KeyDown
                AddHandler Me.CB_SR_TSO.SelectedIndexChanged, AddressOf CB_SR_TSO_SelectedIndexChanged
                AddHandler Me.CB_LR_TSO.KeyDown, AddressOf CB_LR_TSO_KeyDown
                AddHandler Me.CB_LR_TSO.SelectedIndexChanged, AddressOf CB_LR_TSO_SelectedIndexChanged
                AddHandler Me.CB_AC_TSO.SelectedIndexChanged, AddressOf CB_AC_TSO_SelectedIndexChanged
                AddHandler Me.CB_AI_TSO.KeyDown, AddressOf CB_AI_TSO_KeyDown
                AddHandler Me.CB_AI_TSO.SelectedIndexChanged, AddressOf CB_AI_TSO_SelectedIndexChanged
                ' Both numeric up-downs get ValueChanged, KeyPress, KeyDown and Enter handlers, so
                ' typed keys, arrow keys, value changes and focus entry each reach code.
                AddHandler Me.NUD_CIMax_TSO.ValueChanged, AddressOf NUD_CIMax_TSO_ValueChanged
                AddHandler Me.NUD_CIMax_TSO.KeyPress, AddressOf NUD_CIMax_TSO_KeyPress
                AddHandler Me.NUD_CIMax_TSO.KeyDown, AddressOf NUD_CIMax_TSO_KeyDown
                AddHandler Me.NUD_CIMax_TSO.Enter, AddressOf NUD_CIMax_TSO_Enter
                AddHandler Me.CB_SD_TSO.KeyDown, AddressOf CB_SD_TSO_KeyDown
                AddHandler Me.CB_SD_TSO.SelectedIndexChanged, AddressOf CB_SD_TSO_SelectedIndexChanged
                AddHandler Me.NUD_COMax_TSO.ValueChanged, AddressOf NUD_COMax_TSO_ValueChanged
                AddHandler Me.NUD_COMax_TSO.KeyPress, AddressOf NUD_COMax_TSO_KeyPress
                AddHandler Me.NUD_COMax_TSO.KeyDown, AddressOf NUD_COMax_TSO_KeyDown
                AddHandler Me.NUD_COMax_TSO.Enter, AddressOf NUD_COMax_TSO_Enter
                ' TVO_TSO gets only KeyPress and Validated, without the value and drop-down
                ' handlers of TVV_TSO and TVA_TSO.
                AddHandler Me.TVO_TSO.KeyPress, AddressOf TVO_TSO_KeyPress
                AddHandler Me.TVO_TSO.Validated, AddressOf TVO_TSO_Validated
                ' BgW_TSO is not created in this routine; it must already hold an instance, or
                ' AddHandler throws and the Catch below reports it.
                AddHandler Me.BgW_TSO.DoWork, AddressOf BgW_TSO_DoWork


            End If

        Catch ex As Exception
            ' The exception is shown and then swallowed. Handlers attached before the failing line
            ' stay attached, and those after it are never added. The dialog uses the translated
            ' error title, an OK button and no icon.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Language.GetTrad(GTKey.Erro),
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
#End Region

End Class
