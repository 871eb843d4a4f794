' Handles the account-book form's menu, splitter and resize events: it switches or restores the
' split between the title-compare grid and the main grid, keeps the two horizontal scroll bars
' consistent with what each grid can display, toggles multi-account mode and ticks earlier years'
' entries. A splitter drag is detected by SplitterMoving setting a flag that SplitterMoved reads
' and clears, while bGlobalInProgress makes the layout handlers skip their work during code-driven
' changes. After each layout change the two display-without flags and the splitter distance are
' written back to the XML settings, and RefreshPictureGrid runs last. Database edits run SQL built
' from constants, then call RefreshAccountBook and Update_PluginDone.
Imports System.Data.SQLite
Imports PluginUIInterface
Imports GesFineBdd.BddMod
Imports GesFineMsg
Imports GesFineClass

Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Set by SplitterMoving during a user drag and read then cleared by SplitterMoved, so only a
    ''' drag takes the branch that saves the layout; the catch block also clears it so a failed move
    ''' does not leave it raised.
    ''' </summary>
    Dim bDGVCellOrSplitterMoveResizedInProgress As Boolean

#End Region

#Region "Our Proper Private Events Functions"

    ''' <summary>
    ''' Reads the stored splitter distance and passes it, with the two display-without flags, to
    ''' Btn_Zone2_Click on SC_Zone12; afterwards the same three values are written back to the
    ''' settings so they follow the layout that call applied.
    ''' </summary>
    Private Sub ToolStripMenuItem_RestoreScreen_Click(sender As System.Object, e As System.EventArgs)

        DGV_TC_DisplayHorizontalScrollBar()

        Dim iSplitterDistance As Integer = GetXml_KeyInteger(XmlDocReference, CST_XML_KEY_SPLITTER_DISTANCE, CST_GESFINE_PRG_NAME)

        Btn_Zone2_Click(SC_Zone12, bDisplayWithoutTCFutur, bDisplayWithoutTCOld, iSplitterDistance, True, bGlobalInProgress)

        SetXml_KeyValue(CST_XML_KEY_DISPLAY_WITHOUT_TC_OLD, bDisplayWithoutTCOld, CST_GESFINE_PRG_NAME)
        SetXml_KeyValue(CST_XML_KEY_DISPLAY_WITHOUT_TC_FUTUR, bDisplayWithoutTCFutur, CST_GESFINE_PRG_NAME)
        SetXml_KeyValue(CST_XML_KEY_SPLITTER_DISTANCE, iSplitterDistance, CST_GESFINE_PRG_NAME)

        ' Runs after the layout change because scroll-bar visibility depends on how many rows and
        ' columns each grid can show once the zones are resized.
        RefreshPictureGrid()

    End Sub

    ''' <summary>
    ''' Follows ToolStripMenuItem_RestoreScreen_Click step for step, except that the layout goes
    ''' through Btn_Zone1_Click.
    ''' </summary>
    Public Sub L_TC_Futur_Click(sender As System.Object, e As System.EventArgs)

        DGV_TC_DisplayHorizontalScrollBar()

        Dim iSplitterDistance As Integer = GetXml_KeyInteger(XmlDocReference, CST_XML_KEY_SPLITTER_DISTANCE, CST_GESFINE_PRG_NAME)

        Btn_Zone1_Click(SC_Zone12, bDisplayWithoutTCFutur, bDisplayWithoutTCOld, iSplitterDistance, True, bGlobalInProgress)

        SetXml_KeyValue(CST_XML_KEY_DISPLAY_WITHOUT_TC_OLD, bDisplayWithoutTCOld, CST_GESFINE_PRG_NAME)
        SetXml_KeyValue(CST_XML_KEY_DISPLAY_WITHOUT_TC_FUTUR, bDisplayWithoutTCFutur, CST_GESFINE_PRG_NAME)
        SetXml_KeyValue(CST_XML_KEY_SPLITTER_DISTANCE, iSplitterDistance, CST_GESFINE_PRG_NAME)

        RefreshPictureGrid()

    End Sub

    ''' <summary>
    ''' Raised after every splitter move, whether the user dragged it or code moved it; when
    ''' bGlobalInProgress is True the layout branches are skipped but the row scroll at the end
    ''' still runs.
    ''' </summary>
    Private Sub SplitContainer_SplitterMoved(sender As System.Object, e As System.Windows.Forms.SplitterEventArgs)

        Dim iSplitterDistance As Integer

        Try

            If bGlobalInProgress = False Then

                If bDGVCellOrSplitterMoveResizedInProgress = True Then

                    ' User-drag branch: the library routine receives the current flags and the
                    ' stored distance, and the three values are then saved so the next session
                    ' restores this split.
                    iSplitterDistance = GetXml_KeyInteger(XmlDocReference, CST_XML_KEY_SPLITTER_DISTANCE, CST_GESFINE_PRG_NAME)

                    GesFineBdd.BddMod.SplitContainer_SplitterMoved(SC_Zone12, bDisplayWithoutTCFutur, bDisplayWithoutTCOld, iSplitterDistance, True, bDGVCellOrSplitterMoveResizedInProgress, bGlobalInProgress, True)

                    SetXml_KeyValue(CST_XML_KEY_DISPLAY_WITHOUT_TC_OLD, bDisplayWithoutTCOld, CST_GESFINE_PRG_NAME)
                    SetXml_KeyValue(CST_XML_KEY_DISPLAY_WITHOUT_TC_FUTUR, bDisplayWithoutTCFutur, CST_GESFINE_PRG_NAME)
                    SetXml_KeyValue(CST_XML_KEY_SPLITTER_DISTANCE, iSplitterDistance, CST_GESFINE_PRG_NAME)

                    If bDGVCellOrSplitterMoveResizedInProgress = True Then

                        ' Refresh the horizontal ScrollBar of DGV_TC to resize it correctly
                        RefreshPictureGrid()

                    End If

                    ' Clearing here ends the drag, so a later code-driven move falls into the Else
                    ' branch instead of saving the layout again.
                    bDGVCellOrSplitterMoveResizedInProgress = False

                Else

                    ' Move not caused by a drag: when either zone is marked as hidden,
                    ' Display_Zone12 is called with distance 0 and False; with both flags False
                    ' nothing is redrawn.
                    If bDisplayWithoutTCOld = True OrElse bDisplayWithoutTCFutur = True Then

                        Display_Zone12(SC_Zone12, bDisplayWithoutTCFutur, bDisplayWithoutTCOld, 0, False, bGlobalInProgress)

                    End If

                End If

            End If

            ' Only when the temporary planning table has rows and DGV_TC has height left below its
            ' header; the grid is scrolled so the table's last row is the first displayed, e.g. 12
            ' rows gives FirstDisplayedScrollingRowIndex = 11.
            If oDataSetMain.Tables(CST_DB_SAVINGS_CONDITIONS_PLANNING_TCTMP) IsNot Nothing AndAlso oDataSetMain.Tables(CST_DB_SAVINGS_CONDITIONS_PLANNING_TCTMP).Rows.Count() > 0 AndAlso DGV_TC.Height - DGV_TC.ColumnHeadersHeight > 0 Then

                ' Row Display Optimisation
                DGV_TC.FirstDisplayedScrollingRowIndex = oDataSetMain.Tables(CST_DB_SAVINGS_CONDITIONS_PLANNING_TCTMP).Rows.Count() - 1

            End If

        Catch ex As Exception

            bDGVCellOrSplitterMoveResizedInProgress = False

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Raised repeatedly while the splitter is dragged and before SplitterMoved; it only raises the
    ''' flag so the next SplitterMoved knows the user caused it.
    ''' </summary>
    Private Sub SplitContainer_SplitterMoving(ByVal sender As Object, ByVal e As SplitterCancelEventArgs)

        bDGVCellOrSplitterMoveResizedInProgress = True

    End Sub

    ''' <summary>
    ''' Skipped during global operations; otherwise the scroll bars are recomputed, and when one
    ''' zone is hidden the first panel of the visible zone's sub-splitter is widened to the width of
    ''' SC_Zone12. If both flags are set, the Futur case wins.
    ''' </summary>
    Private Sub Form_Resize(sender As System.Object, e As System.EventArgs)

        If bGlobalInProgress = False Then

            RefreshPictureGrid()

            If bDisplayWithoutTCFutur = True Then

                ' Only the width follows SC_Zone12; the panel keeps its current height.
                SC_Sub_Zone1.Panel1.Size = New Drawing.Size(SC_Zone12.Width, SC_Sub_Zone1.Panel1.Height)

            ElseIf bDisplayWithoutTCOld = True Then

                SC_Sub_Zone2.Panel1.Size = New Drawing.Size(SC_Zone12.Width, SC_Sub_Zone2.Panel1.Height)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Decides which of HSC_DGV_TC and HSC_DGV_D is visible, at most one at a time, by comparing
    ''' total rows with fully displayed rows (DisplayedRowCount(False) leaves out partial rows) and
    ''' fully displayed columns with a visible-column count.
    ''' </summary>
    Private Sub RefreshPictureGrid()

        Dim iC As Integer
        Dim iCV As Integer
        Dim iCV_D As Integer
        Dim iNBCV_TC As Integer
        Dim iNBCV_D As Integer
        Dim iNBL_TC As Integer
        Dim iNBL_D As Integer

        Try

            ' define the number of rows of the DGV_TC and DGV_D
            iNBL_TC = DGV_TC.Rows.Count
            iNBL_D = DGV_D.Rows.Count

            ' defines the number of rows displayed in the DGV_TC and DGV_D
            iNBCV_TC = DGV_TC.DisplayedRowCount(False)
            iNBCV_D = DGV_D.DisplayedRowCount(False)

            ' defines the number of columns displayed in the DGV_TC and DGV_D
            iCV = DGV_TC.DisplayedColumnCount(False)
            iCV_D = DGV_D.DisplayedColumnCount(False)

            ' iC counts the visible columns of DGV_D and serves as the reference count for both
            ' grids in the tests below.
            iC = 0

            ' count the number of columns visible of DGV_D
            For Each col As DataGridViewColumn In DGV_D.Columns

                If col.Visible = True Then

                    iC = iC + 1

                End If

            Next

            ' we check the status before handle so as not to handle tables with an ugly look
            If HSC_DGV_TC.Visible = True Then

                ' When the DGV_TC bar is already shown, the reference drops by one, e.g. 8 visible
                ' DGV_D columns give iC = 7.
                iC = iC - 1

            End If

            ' DGV_D gets the bar when it has rows out of view, DGV_TC shows all its rows and DGV_D
            ' shows fewer full columns than iC; e.g. DGV_D with 50 rows of which 20 are shown,
            ' DGV_TC with 5 of 5 shown, and 6 of 8 columns shown. The next case is the mirror
            ' image for DGV_TC, using iCV.
            If iNBCV_D < iNBL_D AndAlso iNBCV_TC = iNBL_TC AndAlso iCV_D < iC Then

                ' We display the scroll bar for the DGV_D
                HSC_DGV_TC.Visible = False
                HSC_DGV_D.Visible = True

            ElseIf iNBCV_D = iNBL_D AndAlso iNBCV_TC < iNBL_TC AndAlso iCV < iC Then

                ' We display the scroll bar for the DGV_TC
                HSC_DGV_TC.Visible = True
                HSC_DGV_D.Visible = False

            Else

                ' Every other combination, such as both grids having rows out of view or both
                ' showing all rows, hides both bars.
                HSC_DGV_TC.Visible = False
                HSC_DGV_D.Visible = False

            End If

        Catch ex As Exception

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the retrospective view through the shared BtnZone routine.
    ''' </summary>
    Public Sub ToolStripMenuItem_Retrospective_Click(sender As System.Object, e As System.EventArgs)

        BtnZone(FormType.Retrospective)

    End Sub

    ''' <summary>
    ''' Only flips the menu item's check mark; nothing else in this handler reacts to the new state.
    ''' </summary>
    Public Sub ToolStripMenuItem_ShowTC_Click(sender As System.Object, e As System.EventArgs)

        Try

            ' Set the value of the option
            If TSMI_View_DisplayTC.Checked = True Then

                TSMI_View_DisplayTC.Checked = False

            Else

                TSMI_View_DisplayTC.Checked = True

            End If

        Catch ex As Exception

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Public Sub ToolStripMenuItem_Resume_Click(sender As System.Object, e As System.EventArgs)

        Try

            ' AccountBookSynthesis runs first, then the checkbox copies the visibility of
            ' DSC_Synthesis as it is after that call, so the checkbox and the panel agree.
            AccountBookSynthesis()

            If DSC_Synthesis.Visible = True Then

                CB_Zone9PrivateSynthesis.CheckState = CheckState.Checked

            Else

                CB_Zone9PrivateSynthesis.CheckState = CheckState.Unchecked

            End If

        Catch ex As Exception

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Public Sub ToolStripMenuItem_PanelSearch_Click(sender As System.Object, e As System.EventArgs)

        Try

            ' Same pattern: after AccountBookSearch(True), the checkbox is unchecked when the
            ' search panel (Panel1 of SC_Zone11) is collapsed and checked when it is shown.
            AccountBookSearch(True)

            If SC_Zone11.Panel1Collapsed = True Then

                CB_Zone9View_DisplaySearchPanel.CheckState = CheckState.Unchecked

            Else

                CB_Zone9View_DisplaySearchPanel.CheckState = CheckState.Checked

            End If

        Catch ex As Exception

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' MultiAccountConfig switches the mode and rewrites this program's row in the plugin table
    ''' before the plugin tables are refreshed in Multi mode and all plugin data is reloaded.
    ''' </summary>
    Private Sub ToolStripMenuItem_Refresh_Click(sender As System.Object, e As System.EventArgs)

        MultiAccountConfig()

        Update_PluginTables(CST_GESFINE_PRG_NAME, False, MultiOrSingleMode.Multi)
        Update_PluginData(RefreshType.All, String.Empty)

    End Sub

    ''' <summary>
    ''' Toggles EnableMultiAccount. Turning it off tells the account-holder plugin to ban ticking,
    ''' re-enables the per-account combos and hides the multi-mode button and panel. Turning it on
    ''' first opens and closes the account-holder plugin form, clears the account selection, then
    ''' allows ticking and reverses those control states.
    ''' </summary>
    Private Sub MultiAccountConfig()

        Dim oPluginForm As Object

        Dim oPluginFormModal As Object

        Dim row As Data.DataRow

        Try

            If EnableMultiAccount = True Then

                EnableMultiAccount = False

                DirectCast(Get_Plugin(CST_PLUGIN_IDENT_ACCOUNT_HOLDER, True), IPlugin).ApplyMultiModeTicking(eTicking.BanTicking, Nothing)

                CB_Zone5SearchByAccountHolder.Enabled = True
                CB_Zone32SelectedAccount.Enabled = True

                B_OpenMultiModeAccount.Visible = False
                PN_OpenMultiModeAccount.Visible = False

            Else

                'Open the account holder plugin as modal dialog to close it at the end of the code
                oPluginForm = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, CST_PLUGIN_DIR_NAME_ACCOUNT_HOLDER), CST_PLUGIN_FILE_NAME_PLUGIN_ACCOUNT_HOLDER, CST_PLUGIN_PUBLIC_METHOD_GETFORM, {CST_PLUGIN_PARENT})
                ' A null or zero handle from the plugin converts to IntPtr.Zero, so the modal step
                ' runs only when GetForm returned a real handle.
                If CType(oPluginForm, IntPtr) <> Nothing Then
                    ' The handle is passed to the plugin's modal-open method, and any form it
                    ' returns is closed straight away.
                    oPluginFormModal = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, CST_PLUGIN_DIR_NAME_ACCOUNT_HOLDER), CST_PLUGIN_FILE_NAME_PLUGIN_ACCOUNT_HOLDER, CST_PLUGIN_PUBLIC_METHOD_OPENFORMASMODAL, {CType(oPluginForm, IntPtr)})
                    If Not oPluginFormModal Is Nothing Then
                        DirectCast(oPluginFormModal, Form).Close()
                    End If
                End If

                ' to update the object TitleCompare for the account holder, to cancel its presence in the panel titleCompare
                bGlobalInProgress = True

                ' With the following order the user settings are correctly initialized
                CB_Zone32SelectedAccount.SelectedIndex = -1

                ' Lowered right after the selection is cleared, so only the change raised by that
                ' assignment runs with the flag set.
                bGlobalInProgress = False

                EnableMultiAccount = True

                DirectCast(Get_Plugin(CST_PLUGIN_IDENT_ACCOUNT_HOLDER, True), IPlugin).ApplyMultiModeTicking(eTicking.CanTicking, Nothing)

                CB_Zone5SearchByAccountHolder.Enabled = False
                CB_Zone32SelectedAccount.Enabled = False

                B_OpenMultiModeAccount.Visible = True
                PN_OpenMultiModeAccount.Visible = True

            End If

            ' update the data row of the table Plugin
            SyncLock oLock_T_Plugin

                ' The plugin table is shared, so the edit happens under oLock_T_Plugin; Find looks
                ' the row up by its primary key, and a missing row makes the next line throw into
                ' the catch. AcceptChanges leaves the row marked Unchanged, so the new identifier
                ' is not treated as a pending edit.
                row = oDataSetMain.Tables(CST_DB_PLUGIN).Rows.Find(CST_GESFINE_PRG_NAME)
                row(CST_DB_PLUGIN_COL_IDENTIFIER) = DirectCast(Get_Plugin(CST_GESFINE_PRG_NAME, True), IPlugin).ReturnPluginSelectToShow()
                row.AcceptChanges()

            End SyncLock

        Catch ex As Exception

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub Option_NoTC_In_Zone_1_Click(sender As System.Object, e As System.EventArgs)

        ' True selects zone 1; the zone 2 handler below passes False.
        SetOption_NoTC_In_Zone(True)

    End Sub

    Private Sub Option_NoTC_In_Zone_2_Click(sender As System.Object, e As System.EventArgs)

        SetOption_NoTC_In_Zone(False)

    End Sub

    Private Sub ToolStripMenuItemChooseDirectory_Click(sender As System.Object, e As System.EventArgs)

        ' Each of the following handlers forwards the click to one routine with no extra logic.
        BackupChooseDirectory()

    End Sub

    Private Sub ToolStripMenuItem_Update_Click(sender As System.Object, e As System.EventArgs)

        BtnZone(FormType.Forecast)

    End Sub

    Private Sub ToolStripMenuItemDBRestoration_Click(sender As System.Object, e As System.EventArgs)

        BackupDatabaseRestoration()

    End Sub

    Private Sub MenuItemAction1_Click(sender As System.Object, e As System.EventArgs)

        MenuAction1()

    End Sub

    Private Sub MenuItemAction2_Click(sender As System.Object, e As System.EventArgs)

        MenuAction2()

    End Sub

    Private Sub MenuItemAction3_Click(sender As System.Object, e As System.EventArgs)

        MenuAction3()

    End Sub

    Private Sub MenuItemAction4_Click(sender As System.Object, e As System.EventArgs)

        MenuAction4()

    End Sub

    ''' <summary>
    ''' The TCCompare object is stored in the Tag of CB_Zone5SearchByAccountHolder. An account
    ''' holder is passed only when exactly one is checked in the plugin; zero or several checked
    ''' pass Nothing. The search is then erased so the view matches the refreshed comparison.
    ''' </summary>
    Private Sub B_RefreshTitleCompare_Click(sender As System.Object, e As System.EventArgs)

        Dim oAccountHolders() As AccountHolder
        Dim oAccountHolder As AccountHolder
        Dim oTCCompare As TCCompare

        Try

            oTCCompare = DirectCast(CB_Zone5SearchByAccountHolder.Tag, TCCompare)

            oAccountHolder = Nothing

            oAccountHolders = DirectCast(DirectCast(Get_Plugin(CST_PLUGIN_IDENT_ACCOUNT_HOLDER, True), IPlugin).ReturnCheckedItem(Nothing), AccountHolder())

            If oAccountHolders IsNot Nothing AndAlso oAccountHolders.Length = 1 Then

                oAccountHolder = oAccountHolders(0)

            End If

            Update_TitleCompare(oAccountHolder, oTCCompare)

            AccountBookSearchErase(True, False)

        Catch ex As Exception

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub B_ValidateTitleCompare_Click(sender As System.Object, e As System.EventArgs)

        Dim oTCCompare As TCCompare
        Dim stSQL As String

        Try

            ' Validation is only offered in single-account mode.
            If EnableMultiAccount = False Then

                oTCCompare = DirectCast(CB_Zone5SearchByAccountHolder.Tag, TCCompare)

                ' AndAlso stops at the first condition, so the question is only asked when the gap
                ' is exactly zero, and No is the default button.
                If oTCCompare.dcGap = 0 AndAlso oMsg.ShowDialog(oRM.GetString(CST_RM_KEY_VALIDATE_TC_QUESTION), oRM.GetString(CST_RM_KEY_MSGBOX_TITLE), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    stSQL = Get_SQLValidateTitleCompare(oTCCompare)

                    ' An empty SQL string means there is nothing to validate, so no statement runs
                    ' and no refresh happens.
                    If stSQL <> String.Empty Then

                        ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)

                        RefreshAccountBook(RefreshType.All)

                        Update_PluginDone(CST_GESFINE_PRG_NAME)

                    End If

                End If

            End If

        Catch ex As Exception

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub MenuItemAction5_Click(sender As System.Object, e As System.EventArgs)

        MenuAction5()

    End Sub

    Private Sub MenuItemAction6_Click(sender As System.Object, e As System.EventArgs)

        MenuAction6()

    End Sub

    ''' <summary>
    ''' Ticks every unticked entry dated before 1 January of the current year for the single
    ''' selected account, after up to two confirmations. In multi-account mode nothing happens.
    ''' </summary>
    Private Sub TSMI_TickPreviousYears_Click(sender As System.Object, e As System.EventArgs)

        Dim iPluginResult As Integer
        Dim oAccountHolders() As AccountHolder
        Dim oAccountHolder As AccountHolder
        Dim iCount As Integer
        Dim oResult As Object
        Dim stSQL As String
        Dim bUpdate As Boolean

        Try

            If EnableMultiAccount = False Then

                ' The check plugin's result must be positive; otherwise the no-account message is
                ' shown.
                iPluginResult = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, CST_PLUGIN_DIR_NAME_MAIN), CST_PLUGIN_DIR_NAME_CHECK), CST_PLUGIN_FILE_NAME_CHECK, CST_PLUGIN_PUBLIC_METHOD_CHECK, Nothing))

                If iPluginResult > 0 Then

                    oAccountHolder = Nothing

                    oAccountHolders = DirectCast(DirectCast(Get_Plugin(CST_PLUGIN_IDENT_ACCOUNT_HOLDER, True), IPlugin).ReturnCheckedItem(Nothing), AccountHolder())

                    If oAccountHolders IsNot Nothing AndAlso oAccountHolders.Length = 1 Then

                        oAccountHolder = oAccountHolders(0)

                    End If

                    ' A positive account id is required; otherwise the user is asked to select one
                    ' account.
                    If oAccountHolder.iIdAccount > 0 Then

                        ' The cutoff is 1 January of today's year, so when today falls in year Y
                        ' only entries dated before year Y are counted and later updated.
                        stSQL = CST_SQL_COUNT_UNTICKED_BEGIN & Get_BoolToSQL(False) & CST_SQL_AND_ID_ACCOUNT & CStr(oAccountHolder.iIdAccount) & CST_SQL_AND_DATE_BEFORE & FormatDate_DateToBdd(New DateTime(DateTime.Today.Year, 1, 1)) & CST_SQL_END

                        oResult = Nothing

                        ExecuteSQLScalar(stSQL, oConnection, oResult, True, Nothing, String.Empty)

                        iCount = CInt(oResult)

                        ' With no unticked earlier entries, an information message is shown and
                        ' nothing is changed.
                        If iCount > 0 Then

                            If oMsg.ShowDialog(String.Format(oRM.GetString(CST_RM_KEY_TICK_PREVIOUS_YEARS_QUESTION), oAccountHolder.stNameDecrypted.ToUpper()) & Environment.NewLine & Environment.NewLine & oRM.GetString(CST_RM_KEY_TICK_PREVIOUS_YEARS_CONFIRM), oRM.GetString(CST_RM_KEY_MSGBOX_TITLE), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                                ' Processes pending window messages so the form repaints after the
                                ' dialog closes and before the next query runs.
                                Application.DoEvents()

                                ' A second count with another query; a positive result adds a
                                ' warning that must also be confirmed, while a zero result goes
                                ' straight to the update.
                                stSQL = CST_SQL_COUNT_UNTICKED_OTHER_BEGIN & Get_BoolToSQL(False) & CST_SQL_AND_ID_ACCOUNT & CStr(oAccountHolder.iIdAccount) & CST_SQL_AND_DATE_BEFORE & FormatDate_DateToBdd(New DateTime(DateTime.Today.Year, 1, 1)) & CST_SQL_END

                                ExecuteSQLScalar(stSQL, oConnection, oResult, True, Nothing, String.Empty)

                                iCount = CInt(oResult)

                                bUpdate = False

                                If iCount > 0 Then

                                    If oMsg.ShowDialog(oRM.GetString(CST_RM_KEY_TICK_PREVIOUS_YEARS_WARNING) & SpaceEx(1) & Environment.NewLine & Environment.NewLine & oRM.GetString(CST_RM_KEY_TICK_PREVIOUS_YEARS_CONTINUE), oRM.GetString(CST_RM_KEY_MSGBOX_TITLE), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                                        Application.DoEvents()

                                        bUpdate = True

                                    End If

                                Else

                                    bUpdate = True

                                End If

                                If bUpdate = True Then

                                    ' Sets the ticked column to True for this account before the
                                    ' cutoff, then reloads the account book and tells the plugins
                                    ' this program's data changed.
                                    stSQL = CST_SQL_UPDATE_TICKED_BEGIN & Get_BoolToSQL(True) & CST_SQL_UPDATE_WHERE_ID_ACCOUNT & CStr(oAccountHolder.iIdAccount) & CST_SQL_AND_DATE_BEFORE & FormatDate_DateToBdd(New DateTime(DateTime.Today.Year, 1, 1)) & CST_SQL_END

                                    ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)

                                    RefreshAccountBook(RefreshType.All)

                                    Update_PluginDone(CST_GESFINE_PRG_NAME)

                                End If

                            End If

                        Else

                            oMsg.ShowDialog(oRM.GetString(CST_RM_KEY_TICK_PREVIOUS_YEARS_NOTHING), oRM.GetString(CST_RM_KEY_MSGBOX_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                        End If

                    Else

                        oMsg.ShowDialog(oRM.GetString(CST_RM_KEY_SELECT_ONE_ACCOUNT), oRM.GetString(CST_RM_KEY_MSGBOX_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                    End If

                Else

                    oMsg.ShowDialog(oRM.GetString(CST_RM_KEY_NO_ACCOUNT), oRM.GetString(CST_RM_KEY_MSGBOX_TITLE), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                End If

            End If

        Catch ex As Exception

            ' Message Box
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_GESFINE_PRG_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
