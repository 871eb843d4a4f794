' Event handlers for a form that lists computers in two grids (DGV_Computer and
' DGV_ComputerSynthesis) and filters them by dates, numeric thresholds, a text box and several
' combo boxes. Nearly every filter handler checks the shared SecurityTSVariable.bGlobalInProgress
' flag and then calls BTN_Run(Nothing) to refresh. Code that changes controls itself sets that
' flag first, so its own changes do not persist settings or start a refresh again. Export,
' bookmark loading and printing read a resource name from a plugin assembly and call routines in
' it by name. Print output goes through oPrintGrid. Most handlers catch every exception and show
' its message and stack trace through oMsg.
Imports System.IO
Imports System.Threading
Imports GesFineBdd
Imports GesFineClass
Imports GesFineIcon
Imports GesFineMsg
Imports PluginUIInterface

Partial Public Class F_TSOM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set when a date picker is entered, or when its value changes outside a global operation.
    ''' DTP_Check_ValueChanged and DTP_Check2_ValueChanged act only while it is True, and clear it
    ''' after refreshing.
    ''' </summary>
    Private OR_FocusDate1 As Boolean
    ''' <summary>
    ''' Background worker driven by BTN_SearchNUCAll_Click. Its DoWork handler sends delayed
    ''' keystrokes while the UI thread runs SearchNUC.
    ''' </summary>
    Private w_Worker As System.ComponentModel.BackgroundWorker

#Region "Évènements"

    ''' <summary>
    ''' Builds a SortedList with two column descriptors, key 0 for the computer grid and key 1 for
    ''' the synthesis grid. Each descriptor carries the grid's columns, its settings key and the
    ''' column layout stored in the XML settings. The list goes to the plugin's ExportDStoXLS
    ''' routine.
    ''' </summary>
    Private Sub BTN_ExportHCC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim oDSExport As SortedList = New SortedList
            Dim oColumnsExcel As ListColumns
            oColumnsExcel.stPluginName = OD_Computer
            oColumnsExcel.stBoardName = oRM.GetString("TXT_Computer")
            Dim aDataGridViewColumnCollection(0) As DataGridViewColumnCollection
            aDataGridViewColumnCollection(0) = DGV_Computer.Columns
            oColumnsExcel.oColumns = aDataGridViewColumnCollection
            oColumnsExcel.stKeyRegistry = KeySettingColumn_Computer
            oColumnsExcel.stColumnSetting = GetXml_KeyString(XmlDocReference, KeySettingColumn_Computer, OD_Computer)
            ' Only the computer grid gives a real index here, the index of Col_Computer. The
            ' synthesis entry below passes -1 instead.
            oColumnsExcel.iColumnBeginIndexAlwaysInvisible = Col_Computer.Index
            oDSExport.Add(0, oColumnsExcel)
            '
            oColumnsExcel.stBoardName = oRM.GetString("TXT_Synthesis")
            Dim aDataGridViewColumnCollection1(0) As DataGridViewColumnCollection
            aDataGridViewColumnCollection1(0) = DGV_ComputerSynthesis.Columns
            oColumnsExcel.oColumns = aDataGridViewColumnCollection1
            oColumnsExcel.stKeyRegistry = KeySettingColumn_ComputerSynthesis
            oColumnsExcel.stColumnSetting = GetXml_KeyString(XmlDocReference, KeySettingColumn_ComputerSynthesis, OD_Computer)
            oColumnsExcel.iColumnBeginIndexAlwaysInvisible = -1
            oDSExport.Add(1, oColumnsExcel)

            ' The plugin assembly path is the current plugin's directory joined with
            ' PathPluginBddAccess. Arguments are the form handle, the descriptor list and 0.
            Run_SubStaticFromPlugin(Path.Combine(CurrentPlugin.Info.DirectoryPath, PathPluginBddAccess), "ExportDSToExcel", "ExportDStoXLS", New Object() {Me.Handle, oDSExport, 0})
            ' Runs after the export, so CONFIG_TSO is hidden again whenever multi-security is
            ' disabled.
            If Not SecurityTSSetting.EnableMultiSecurity Then
                CONFIG_TSO.Visible = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the default column layouts for both grids into the XML settings, then applies them to
    ''' the grid columns. After that it refreshes with bOnlySortData set to True, so BTN_Run sees
    ''' that flag on this call.
    ''' </summary>
    Private Sub BTN_ExportGC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            SetXml_KeyValue(KeySettingColumn_Computer, ColumnDefault.TSO, OD_Computer)
            DGV_Apply_DisplayColumn(DGV_Computer.Columns, ColumnDefault.TSO, SecurityTSVariable.bGlobalInProgress)
            '
            SetXml_KeyValue(KeySettingColumn_ComputerSynthesis, ColumnDefault.TSOSynthesis, OD_Computer)
            DGV_Apply_DisplayColumn(DGV_ComputerSynthesis.Columns, ColumnDefault.TSOSynthesis, SecurityTSVariable.bGlobalInProgress)

            If Not SecurityTSSetting.EnableMultiSecurity Then
                CONFIG_TSO.Visible = False
            End If
            ' Must be set before BTN_Run, because BTN_Run is the call that follows and reads the
            ' shared settings.
            SecurityTSSetting.bOnlySortData = True
            BTN_Run(Nothing)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. After 1.5 s it sends a Down key and then a Left key to whatever
    ''' window is active at that moment. Every exception is swallowed, so a failed send is silent.
    ''' </summary>
    Private Sub w_Worker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Thread.Sleep(1500)
            System.Windows.Forms.SendKeys.SendWait("{DOWN}")
            System.Windows.Forms.SendKeys.SendWait("{LEFT}")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Goes through every row of DGV_Computer in order. For each row it selects the row, makes sure
    ''' the worker is idle, starts the worker and runs SearchNUC. A single information message is
    ''' shown only after all rows are done. An exception stops the loop at the current row.
    ''' </summary>
    Private Sub BTN_SearchNUCAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dgv_row As DataGridViewRow
        Try
            w_Worker.WorkerSupportsCancellation = True
            For Each dgv_row In DGV_Computer.Rows
                dgv_row.Selected = True
                ' Launch process
                w_Worker.CancelAsync()
                ' RunWorkerAsync throws while the worker is busy. This loop waits, pumping
                ' messages every 200 ms, until the previous row's DoWork has ended. Each row can
                ' therefore cost up to about 1.5 s of waiting.
                While w_Worker.IsBusy
                    System.Windows.Forms.Application.DoEvents()
                    Thread.Sleep(200)
                End While
                w_Worker.RunWorkerAsync()
                SearchNUC()
                ' MultiSelect
                DGV_Computer.MultiSelect = False
                DGV_Computer.MultiSelect = True
            Next
            ' Display Message of the end
            oMsg.ShowDialog(oRM.GetString("TXT_NUCSearchingEnd"), oRM.GetString("TXT_Computer"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


#Region "CB_Bookmark"

    ''' <summary>
    ''' Restores the selected bookmark name if the combo text no longer begins with it. For example,
    ''' with the name "Audit", the text "Aud" becomes "Audit", while "Audit 2" is kept. It then
    ''' reloads the printing profile items for the current resource.
    ''' </summary>
    Private Sub CB_Bookmark_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If stNameOfSelectedBookmark <> String.Empty Then
                If Not CB_Bookmark.Text.StartsWith(stNameOfSelectedBookmark) Then
                    CB_Bookmark.Text = stNameOfSelectedBookmark
                End If
            End If
            '
            Dim stComputerRessource As String = Run_FunctionStaticFromPlugin(Path.Combine(CurrentPlugin.Info.DirectoryPath, PathPluginBddAccess), "Get_ComputerRessource", "ComputerRessource_Read", Nothing).ToString
            PrintingProfiles_LoadItem(TSDDB_PrintingProfiles, stComputerRessource)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the resource name and derives its display name. It passes both, with the form handle,
    ''' the computer grid's columns and the checked printing profile, to the plugin's
    ''' ComputerRessource_Load routine.
    ''' </summary>
    Private Sub CB_Bookmark_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim stComputerRessource, stPluginName As String
        Try
            stComputerRessource = Run_FunctionStaticFromPlugin(Path.Combine(CurrentPlugin.Info.DirectoryPath, PathPluginBddAccess), "Get_ComputerRessource", "ComputerRessource_Read", Nothing).ToString
            stPluginName = Get_PluginNameDisplay(stComputerRessource)
            Run_SubStaticFromPlugin(Path.Combine(CurrentPlugin.Info.DirectoryPath, PathPluginBddAccess), "ExportDSToExcel", "ComputerRessource_Load", New Object() {Me.Handle, stComputerRessource, stPluginName, Me.DGV_Computer.Columns, PrintingProfiles_GetItemChecked(TSDDB_PrintingProfiles)})
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Print"

    Private Sub BTN_PageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            oPrintGrid.PageSetup()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The preview title is the trimmed bookmark text when the combo is not empty; otherwise it is
    ''' the display name of the resource. Text made only of spaces passes the check and gives an
    ''' empty title.
    ''' </summary>
    Private Sub BTN_PrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim stComputerRessource, stPluginName As String, oAllColumnSortedList As SortedList
        Try
            stComputerRessource = Run_FunctionStaticFromPlugin(Path.Combine(CurrentPlugin.Info.DirectoryPath, PathPluginBddAccess), "Get_ComputerRessource", "ComputerRessource_Read", Nothing).ToString
            stPluginName = Get_PluginNameDisplay(stComputerRessource)
            If CB_Bookmark.Text <> String.Empty Then
                stPluginName = CB_Bookmark.Text.Trim
            End If
            ' Initialisation of the columns sortedlist
            oAllColumnSortedList = New SortedList
            oAllColumnSortedList.Add(Col_Computer_VisibleColumn.Index, True) ' Col_Computer_VisibleColumn
            oAllColumnSortedList.Add(Col_Computer_AlwaysInvisible.Index, False) ' Col_Computer_AlwaysInvisible
            oPrintGrid.PrintPreview(stPluginName, New DataGridView() {DGV_Computer}, DGVType.DataGridView, PrintingProfiles_GetItemChecked(TSDDB_PrintingProfiles), Nothing, oAllColumnSortedList)
            oAllColumnSortedList = Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Same title and column rules as BTN_PrintPreview_Click, but prints directly through PrintRun
    ''' instead of previewing.
    ''' </summary>
    Private Sub BTN_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim stComputerRessource, stPluginName As String, oAllColumnSortedList As SortedList
        Try
            stComputerRessource = Run_FunctionStaticFromPlugin(Path.Combine(CurrentPlugin.Info.DirectoryPath, PathPluginBddAccess), "Get_ComputerRessource", "ComputerRessource_Read", Nothing).ToString
            stPluginName = Get_PluginNameDisplay(stComputerRessource)
            If CB_Bookmark.Text <> String.Empty Then
                stPluginName = CB_Bookmark.Text.Trim
            End If
            ' Initialisation of the columns sortedlist
            oAllColumnSortedList = New SortedList
            oAllColumnSortedList.Add(Col_Computer_VisibleColumn.Index, True) ' Col_Computer_VisibleColumn
            oAllColumnSortedList.Add(Col_Computer_AlwaysInvisible.Index, False) ' Col_Computer_AlwaysInvisible
            oPrintGrid.PrintRun(stPluginName, New DataGridView() {DGV_Computer}, DGVType.DataGridView, PrintingProfiles_GetItemChecked(TSDDB_PrintingProfiles), Nothing, oAllColumnSortedList)
            oAllColumnSortedList = Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


#End Region

#End Region

#Region "Check"

    ''' <summary>
    ''' Skipped while a global operation runs. This is how DTP_Check_ValueChanged can set
    ''' CB_DateMin.SelectedIndex without saving a setting or refreshing from here. Otherwise it
    ''' stores the selected value, recomputes DTP_Min from it and refreshes.
    ''' </summary>
    Private Sub CB_DateMin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityTSVariable.bGlobalInProgress Then
                SetXml_KeyValue(KeySetting_DateMin, CInt(CB_DateMin.SelectedValue), OD_Computer)
                Get_DateMinDTP(DTP_Min, CInt(CB_DateMin.SelectedValue), DTP_Max, SecurityTSVariable.bGlobalInProgress, False)
                BTN_Run(Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_DateMax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityTSVariable.bGlobalInProgress Then
                SetXml_KeyValue(KeySetting_DateMax, CInt(CB_DateMax.SelectedValue), OD_Computer)
                ' Both combo values are passed, so the maximum picker is computed against the
                ' current minimum choice.
                Get_DateMaxDTP(DTP_Min, CInt(CB_DateMin.SelectedValue), DTP_Max, CInt(CB_DateMax.SelectedValue), SecurityTSVariable.bGlobalInProgress, False)
                BTN_Run(Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on a change that follows a user focus on the minimum picker. Setting
    ''' bGlobalInProgress before changing CB_DateMin keeps CB_DateMin_SelectedIndexChanged from
    ''' saving and refreshing. An unchecked picker stores 0 as the minimum setting.
    ''' </summary>
    Private Sub DTP_Check_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityTSVariable.bGlobalInProgress AndAlso OR_FocusDate1 Then
                SecurityTSVariable.bGlobalInProgress = True
                CB_DateMin.SelectedIndex = 0
                CB_DateMin.Invalidate()

                If Not DTP_Min.Checked Then
                    SetXml_KeyValue(KeySetting_DateMin, 0, OD_Computer)
                End If
                ' Cleared before BTN_Run so the refresh runs as a normal, non-global operation.
                SecurityTSVariable.bGlobalInProgress = False
                BTN_Run(Nothing)
                OR_FocusDate1 = False
            End If
        Catch ex As Exception
            ' Resets the flag on failure. A flag left True would block every guarded handler on
            ' the form.
            SecurityTSVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as DTP_Check_ValueChanged for the maximum picker. After the flag is cleared, it
    ''' also recomputes DTP_Min, because the minimum depends on the maximum picker.
    ''' </summary>
    Private Sub DTP_Check2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityTSVariable.bGlobalInProgress AndAlso OR_FocusDate1 Then
                SecurityTSVariable.bGlobalInProgress = True
                CB_DateMax.SelectedIndex = 0
                CB_DateMax.Invalidate()

                If Not DTP_Max.Checked Then
                    SetXml_KeyValue(KeySetting_DateMax, 0, OD_Computer)
                End If
                SecurityTSVariable.bGlobalInProgress = False

                Get_DateMinDTP(DTP_Min, CInt(CB_DateMin.SelectedValue), DTP_Max, SecurityTSVariable.bGlobalInProgress, False)
                BTN_Run(Nothing)
                OR_FocusDate1 = False
            End If
        Catch ex As Exception
            SecurityTSVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, OD_Computer, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Re-arms OR_FocusDate1 while this handler is attached to DTP_Min.ValueChanged, that is,
    ''' between Enter and Leave.
    ''' </summary>
    Private Sub DTP_Min_Focus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            OR_FocusDate1 = True
        End If
    End Sub

    Private Sub DTP_Max_Focus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            OR_FocusDate1 = True
        End If
    End Sub

    ''' <summary>
    ''' Attaches the focus handler for the time the picker has focus and arms the flag. It then runs
    ''' the check at once, so simply entering the picker resets CB_DateMin to its first entry and
    ''' refreshes.
    ''' </summary>
    Private Sub DPT_Min_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler DTP_Min.ValueChanged, AddressOf DTP_Min_Focus
        OR_FocusDate1 = True
        DTP_Check_ValueChanged(Nothing, Nothing)
    End Sub

    Private Sub DPT_Max_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same as DPT_Min_Enter for the maximum picker.
        AddHandler DTP_Max.ValueChanged, AddressOf DTP_Max_Focus
        OR_FocusDate1 = True
        DTP_Check2_ValueChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Must pair with the AddHandler in DPT_Min_Enter. AddHandler attaches again on every Enter, so
    ''' without this removal the handler would pile up.
    ''' </summary>
    Private Sub DPT_Min_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler DTP_Min.ValueChanged, AddressOf DTP_Min_Focus
    End Sub

    Private Sub DPT_Max_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler DTP_Max.ValueChanged, AddressOf DTP_Max_Focus
    End Sub

#End Region

#Region "RO"

#Region "KeyPress"

    ''' <summary>
    ''' These key handlers only forward the event arguments to shared helpers: TB_KeyEnterToTab for
    ''' KeyPress events and CB_KeyEnterToTab for KeyDown-style events.
    ''' </summary>
    Private Sub TB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_KeyPress2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_KeyPress2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_KeyPress3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_KeyPress4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

#End Region

#Region "Index Changed"

    ''' <summary>
    ''' RO_IndexChanged through RO_IndexChanged5 are identical. Each refreshes only when no global
    ''' operation is running.
    ''' </summary>
    Private Sub RO_IndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            BTN_Run(Nothing)
        End If
    End Sub

    Private Sub RO_IndexChanged2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            BTN_Run(Nothing)
        End If
    End Sub

    Private Sub RO_IndexChanged3(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            BTN_Run(Nothing)
        End If
    End Sub

#Region "TSO DiskUsage"

    Private Sub RO_IndexChanged4(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            BTN_Run(Nothing)
        End If
    End Sub

    Private Sub RO_IndexChanged5(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            BTN_Run(Nothing)
        End If
    End Sub

#End Region

#End Region

#End Region

    Private Sub CB_KeyPress5(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub


#Region "TSO NUC"

    ''' <summary>
    ''' Updates how the numeric control and its operator control are shown for the checkbox state.
    ''' It then reuses NUD_ValueChanged to refresh, which checks the same flag again.
    ''' </summary>
    Private Sub CHKB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            Set_OperatorNUDDisplay(CHKB_TSONumberNUC, NUD_TSONumberNUC, RONUD_TSONumberNUC)
            NUD_ValueChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub NUD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            BTN_Run(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Enter-key helpers, NUD_KeyDecimalSeparator also receives the sender, which is the
    ''' control that raised the key press.
    ''' </summary>
    Private Sub NUD_KeyPressDPDigit(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Passes the operator control for the NUC threshold, not the numeric control itself, together
    ''' with FormType.Plugin.
    ''' </summary>
    Private Sub NUD_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(RONUD_TSONumberNUC, FormType.Plugin)
    End Sub

    Private Sub CB_KeyPress6(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

#End Region

#Region "TSO Disk Percent Free"

    ''' <summary>
    ''' Same flow as CHKB_CheckedChanged, applied to the percent-free-disk checkbox, its numeric
    ''' control and its operator control.
    ''' </summary>
    Private Sub CHKB2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            Set_OperatorNUDDisplay(CHKB_TSOPercentDiskFree, NUD_TSOPercentDiskFree, RONUD_TSOPercentDiskFree)
            NUD_ValueChanged2(Nothing, Nothing)
        End If
    End Sub

    Private Sub NUD_ValueChanged2(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            BTN_Run(Nothing)
        End If
    End Sub

    Private Sub NUD_KeyPressDPDigit2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_KeyPress2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Passes the operator control for the percent-free threshold to NUD_Select.
    ''' </summary>
    Private Sub NUD_Enter2(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(RONUD_TSOPercentDiskFree, FormType.Plugin)
    End Sub

#End Region

#Region "Machine Name"

    Private Sub TB_KeyPress3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Text edits refresh only once the computer table exists in oDataSetMain. Looking up a missing
    ''' table name returns Nothing, so typing before the first load does nothing.
    ''' </summary>
    Private Sub TB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress AndAlso oDataSetMain.Tables(TableName_Computer) IsNot Nothing Then
            BTN_Run(Nothing)
        End If
    End Sub

#End Region


End Class
