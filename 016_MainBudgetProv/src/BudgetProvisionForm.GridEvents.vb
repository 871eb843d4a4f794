' Keeps a budget provision tree grid and its stored records in step with what the user edits, and
' handles the grid's other interactions. An amount or note edit runs one path: the typed value is
' normalised, the record is deleted, updated or inserted, the cached DataSet table is patched to
' match, and then the row's derived columns and the group totals are recomputed. Two shared flags,
' BRVariable.bTGVBuildInProgress and BRVariable.bGlobalInProgress, stop the handlers from reacting
' to the grid's own writes. The grid is always taken as MainPanel.Controls(0). The remaining
' handlers add a calculator shortcut, save column layout to XML settings, make column 4 behave as
' a link to the account book, and open the add and modify provision forms.
Imports System.Globalization
Imports System.IO
Imports AdvancedDataGridView
Imports GesFineBdd
Imports GesFineClass

Partial Public Class BudgetProvisionForm
    Inherits Form

#Region "PROPERTIES"
#End Region

#Region "EVENTS"
    ''' <summary>
    ''' Acts only on data rows and only on column 1 (amount) or column 9 (note). It saves the change
    ''' to the database and the cached table; only amount edits then refresh the row's figures and
    ''' the group sums.
    ''' </summary>
    Private Sub HandleAmountCellChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            ' A RowIndex of -1 is the column header row, which has no budget data.
            If e.RowIndex > -1 Then
                If e.ColumnIndex = 1 OrElse e.ColumnIndex = 9 Then
                    ' This handler writes back into grid cells itself, which raises this event
                    ' again. Both flags must be clear, so those nested raises and any grid rebuild
                    ' fall through without touching the database.
                    If Not BRVariable.bTGVBuildInProgress AndAlso Not BRVariable.bGlobalInProgress Then
                        '------------------------------------------------
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, cDIR_PLUGIN_BUDGETPROV), cDLL_MAINPLUGIN, c_MainPlugin_LockStateButInPluginMode, {oRM.GetString(c_GesFine_Lng_LangCode_13), True})
                        '------------------------------------------------
                        Dim oTGV As AdvancedDataGridView.TreeGridView = CType(MainPanel.Controls(0), AdvancedDataGridView.TreeGridView)
                        ' The Tag on column 1 holds the row's identifiers (month, category,
                        ' subcategory, record id, nature). After a delete or insert it is written
                        ' back so the next edit of the row sees the current record id.
                        Dim _Tag As BddMod.BudgetTag = CType(oTGV(1, e.RowIndex).Tag, BddMod.BudgetTag)
                        Dim _Amount_New As Decimal
                        Dim eBP As BddMod.BudgetTag
                        eBP = _Tag
                        '----
                        _Amount_New = 0
                        If e.ColumnIndex = 1 AndAlso oTGV(1, e.RowIndex).Value IsNot Nothing Then
                            ' Raised while the amount cell is rewritten below, so the change event
                            ' from that assignment is ignored.
                            BRVariable.bGlobalInProgress = True
                            ' Non-numeric text is cleared rather than rejected. With an empty
                            ' note, the cleared cell then takes the delete branch below.
                            If Not BddMod.IsNumericEx(oTGV(1, e.RowIndex).Value.ToString) Then
                                oTGV(1, e.RowIndex).Value = Nothing
                            Else
                                ' Credit rows keep the sign as typed. Other rows keep it only when
                                ' the text starts with cSIGN_CREDIT and are otherwise forced
                                ' negative. Example: on a debit row with A_NbDecimalMax 2, typing
                                ' 12.345 rounds to 12.34 (to-even rounding), then becomes -12.34.
                                If eBP.oNature = BddMod.Nature.Credit Then
                                    _Amount_New = Math.Round(CDec(oTGV(1, e.RowIndex).Value), BPSetting.A_NbDecimalMax)
                                ElseIf oTGV(1, e.RowIndex).Value.ToString.StartsWith(cSIGN_CREDIT) Then
                                    _Amount_New = Math.Round(CDec(oTGV(1, e.RowIndex).Value), BPSetting.A_NbDecimalMax)
                                Else
                                    _Amount_New = -Math.Abs(Math.Round(CDec(oTGV(1, e.RowIndex).Value), BPSetting.A_NbDecimalMax))
                                End If
                                ' From here on the cell holds the formatted text, so the CDbl
                                ' below and the copy into column 3 both read the formatted value.
                                oTGV(1, e.RowIndex).Value = BddMod.FormatNumber_Transaction(_Amount_New, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)
                            End If
                            BRVariable.bGlobalInProgress = False
                        End If
                        '----
                        Dim _Id As Integer
                        Dim b_IsSubCat As Boolean
                        ' A subcategory id of 0 means the row is a category itself. The key used
                        ' for the lookup and the insert is then the category id, and b_IsSubCat
                        ' records which one was used.
                        If eBP.iIdSubCategory = 0 Then
                            _Id = eBP.iIdCategory : b_IsSubCat = False
                        Else
                            _Id = eBP.iIdSubCategory : b_IsSubCat = True
                        End If
                        '----
                        Dim oDR As DataRow = oDataSetMain.Tables(cMOD_DTS_BPSPACT).Rows.Find({eBP.iMonth, _Id})
                        Dim st_Query As String
                        ' A record is deleted only when the amount is empty or zero and the note
                        ' is empty too. A zero amount with a note keeps the record and goes on to
                        ' update or insert.
                        If oTGV(1, e.RowIndex).Value Is Nothing OrElse CDbl(oTGV(1, e.RowIndex).Value) = 0 Then
                            If oTGV(9, e.RowIndex).Value Is Nothing OrElse CStr(oTGV(9, e.RowIndex).Value).Trim = String.Empty Then
                                '------------------------------------------------
                                'DELETE
                                '------------------------------------------------
                                st_Query = cQUERY_DEL_BP & eBP.iIdBP & cQUERY_END_NOPARAM
                                ' The record is deleted by its id. Calling Delete then
                                ' AcceptChanges on the cached row removes it outright, so it does
                                ' not linger as a pending deletion.
                                ExecuteSQLNonQuery(st_Query, oConnection, True, True, True, Nothing, String.Empty)
                                If oDR IsNot Nothing Then
                                    oDR.Delete() : oDR.AcceptChanges()
                                End If
                                '----
                                eBP.iIdBP = 0
                                oTGV(1, e.RowIndex).Tag = eBP
                                '----
                                GoTo lbl_PluginDone
                                '------------------------------------------------
                            End If
                        End If
                        '------------------------------------------------
                        'UPDATE
                        '------------------------------------------------
                        Dim oEncrypt As New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), BddMod.Get_StringId(Me._budgetHolder.iIdHolder, Integer.MaxValue))
                        '----
                        Dim st_DataClause_Note As String
                        Dim obj_Value_Note As Object
                        Dim st_Note_Decrypted As String
                        ' An empty note is stored as NULL, both in the SQL clause and in the
                        ' cached row value.
                        If oTGV(9, e.RowIndex).Value Is Nothing OrElse CStr(oTGV(9, e.RowIndex).Value).Trim = String.Empty Then
                            st_DataClause_Note = c_DB_Note_FieldName_Case & cDB_Clause_Value_Null
                            st_Note_Decrypted = String.Empty : obj_Value_Note = DBNull.Value
                        Else
                            ' The ciphertext is placed into the SQL text between two
                            ' c_DB_Note_FieldName markers. st_Note_Decrypted keeps the plain
                            ' trimmed text, which only the insert path uses.
                            obj_Value_Note = oEncrypt.EncryptData(oTGV(9, e.RowIndex).Value.ToString.Trim)
                            st_DataClause_Note = c_DB_Note_FieldName & CStr(obj_Value_Note) & c_DB_Note_FieldName
                            ' The cached row gets the same encrypted note that goes into the
                            ' query, not the plain note.
                            st_Note_Decrypted = oTGV(9, e.RowIndex).Value.ToString.Trim
                        End If
                        ' A nonzero id means a record exists, so only the field that was edited is
                        ' updated, first in the database and then in the cached row.
                        If eBP.iIdBP <> 0 Then
                            If e.ColumnIndex = 1 Then
                                ' The amount is written with the invariant culture, so the SQL
                                ' always gets a dot separator. For example, -12.34 stays -12.34
                                ' even under a comma-decimal user culture.
                                st_Query = cQUERY_UPDATE_BP_BUDGET & _Amount_New.ToString(CultureInfo.InvariantCulture) & cQUERY_MID_WHEREBP & eBP.iIdBP & cQUERY_END_NOPARAM
                                ExecuteSQLNonQuery(st_Query, oConnection, True, True, True, Nothing, String.Empty)
                                '--
                                oDR.BeginEdit()
                                oDR(BddMod.c_DB_BP_Amount) = _Amount_New
                                oDR.EndEdit()
                                oDR.AcceptChanges()
                            End If
                            '----
                            If e.ColumnIndex = 9 Then
                                st_Query = cQUERY_UPDATE_BP_NOTE & st_DataClause_Note & cQUERY_MID_WHEREBP & eBP.iIdBP & cQUERY_END_NOPARAM
                                ExecuteSQLNonQuery(st_Query, oConnection, True, True, True, Nothing, String.Empty)
                                '--
                                oDR.BeginEdit()
                                oDR(BddMod.c_DB_BP_Note) = obj_Value_Note
                                oDR.EndEdit()
                                oDR.AcceptChanges()
                            End If
                        Else
                            '------------------------------------------------
                            'INSERT FOR THE FIRST TIME
                            '------------------------------------------------
                            Dim oPT_New As BddMod.BPTransaction
                            ' With no record yet, one transaction is built carrying both the
                            ' amount and the note. The first insert therefore stores both,
                            ' whichever column was edited.
                            With oPT_New
                                .iIdBudget = Me._budgetHolder.iIdBudget : .iIdHolder = Me._budgetHolder.iIdHolder
                                .iMonth = eBP.iMonth
                                .iIdCat = _Id : .bSubCat = b_IsSubCat
                                .dcAmount = _Amount_New : .stNoteDecrypted = st_Note_Decrypted
                            End With
                            ' An empty return is treated as nothing inserted, and the cached
                            ' table, the Tag and the plugin tables are then left untouched.
                            st_Query = BddMod.Add_TransactionBudgetProv(oPT_New, True)
                            If st_Query <> String.Empty Then
                                '----------------------------------------------------------------------------
                                st_Query = cQUERY_INSERT_Budget_Proj & oPT_New.iIdBudget & cQUERY_MID_TableProj_IdCat & oPT_New.iMonth & cQUERY_MID_TableProj_Id & _Id & cQUERY_MID_WHEREBP_ISSUBCAT & BddMod.Get_BoolToSQL(b_IsSubCat) & cQUERY_END_NOPARAM
                                LoadTableBddInTableDts(cMOD_DTS_BP_TEMP, st_Query, oConnection, oDataSetMain, Nothing)
                                Dim i_Id As Integer = CInt(oDataSetMain.Tables(cMOD_DTS_BP_TEMP).Rows(0)(cDTC_Id))
                                oDataSetMain.Tables.Remove(cMOD_DTS_BP_TEMP)
                                '--
                                oDataSetMain.Tables(cMOD_DTS_BPSPACT).Rows.Add(i_Id, oPT_New.iIdBudget, oPT_New.iMonth, _Id, b_IsSubCat, _Amount_New, obj_Value_Note)
                                oDataSetMain.Tables(cMOD_DTS_BPSPACT).AcceptChanges()
                                '----------------------------------------------------------------------------
                                eBP.iIdBP = i_Id
                                oTGV(1, e.RowIndex).Tag = eBP
                                '----------------------------------------------------------------------------
                                Update_PluginTables(cMODULE_NAME, False, BddMod.MultiOrSingleMode.Multi)
                            End If
                        End If
' Reached by every path: after an update, after an insert (successful or not), and by the jump
' from the delete branch.
lbl_PluginDone:         Update_PluginDone(cPLUGIN_NAME)
                        ' Only amount edits change figures, so note edits skip the row refresh and
                        ' the group totals.
                        If e.ColumnIndex = 1 Then
                            ' Set so the cell writes in this block do not re-enter the handler.
                            BRVariable.bTGVBuildInProgress = True
                            '------------------------------------------------
                            'DEBUT XXX YYY Refresh Line
                            Dim oDT As New DateTime(Me._budgetHolder.iYear, eBP.iMonth, 1)
                            If oDT <= New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1) Then
                                Dim _Amount_Old As Decimal
                                ' The comparison amount comes from column 4, and an empty cell
                                ' counts as 0.
                                If oTGV(4, e.RowIndex).Value IsNot Nothing Then
                                    _Amount_Old = CDec(oTGV(4, e.RowIndex).Value)
                                Else
                                    _Amount_Old = 0
                                End If
                                If _Amount_New <> 0 OrElse _Amount_Old <> 0 Then
                                    ' The delta is old minus new. Example: old -80 and new -100
                                    ' give 20, which is positive and so shows in the credit
                                    ' colour. Both amounts zero clears the delta cell instead.
                                    oTGV(6, e.RowIndex).Value = BddMod.FormatNumber_Transaction(_Amount_Old - _Amount_New, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)
                                    Dim _Delta_Total As Decimal = _Amount_Old - _Amount_New
                                    If _Delta_Total > 0 Then
                                        oTGV(6, e.RowIndex).Style.ForeColor = GesFineColor.ColorTextCredit
                                    ElseIf _Delta_Total = 0 Then
                                        oTGV(6, e.RowIndex).Style.ForeColor = GesFineColor.ColorTextZero
                                    ElseIf _Delta_Total < 0 Then
                                        oTGV(6, e.RowIndex).Style.ForeColor = GesFineColor.ColorTextDebit
                                    End If
                                Else
                                    oTGV(6, e.RowIndex).Value = Nothing
                                End If
                                '----
                                If _Amount_New <> 0 Then
                                    oTGV(3, e.RowIndex).Value = oTGV(1, e.RowIndex).Value
                                    oTGV(7, e.RowIndex).Value = (Math.Abs((_Amount_Old - _Amount_New) / _Amount_New)).ToString(c_DB_numberformat_Ratio)
                                    oTGV(7, e.RowIndex).Style.ForeColor = oTGV(6, e.RowIndex).Style.ForeColor
                                Else
                                    oTGV(1, e.RowIndex).Value = Nothing
                                    oTGV(2, e.RowIndex).Value = Nothing
                                    oTGV(3, e.RowIndex).Value = Nothing
                                    oTGV(7, e.RowIndex).Value = Nothing
                                End If
                            Else
                                ' For a future month only a zero amount changes the display, by
                                ' clearing columns 1 and 2.
                                If _Amount_New = 0 Then
                                    oTGV(1, e.RowIndex).Value = Nothing
                                    oTGV(2, e.RowIndex).Value = Nothing
                                End If
                            End If
                            'FIN XXX YYY Refresh Line
                            '------------------------------------------------
                            'DEBUT XXX YYY Refresh Sum Cat and Sum Sub Cat
                            Dim _GroupMin As Integer
                            ' Group sums are refreshed level by level from the deepest affected
                            ' level up to level 1: from 3 for a category row and from 4 for a
                            ' subcategory row.
                            If Not b_IsSubCat Then
                                _GroupMin = 3
                            Else
                                _GroupMin = 4
                            End If
                            For i As Integer = _GroupMin To 1 Step -1
                                ApplyGroupTraversal(oTGV, oTGV.Nodes, CType(Me.CB_BP_GroupingBy.SelectedIndex, BddMod.BudgetGroupingBy), i, Me._budgetHolder.iYear)
                            Next
                            'FIN XXX YYY Refresh Sum Cat and Sum Sub Cat
                            '------------------------------------------------
                            BRVariable.bTGVBuildInProgress = False
                        End If
                        '------------------------------------------------
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, cDIR_PLUGIN_BUDGETPROV), cDLL_MAINPLUGIN, c_MainPlugin_InitMgrAfterDB, {True})
                        '------------------------------------------------
                    End If
                End If
            End If
        Catch ex As Exception
            ' Clearing the build flag here keeps one failed refresh from making the grid ignore
            ' every later edit.
            BRVariable.bTGVBuildInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cPLUGIN_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The editing control can be reused from cell to cell. The handler is therefore removed first,
    ''' which does nothing if it was not attached, so it never stacks, and it is re-added only when
    ''' editing column 1.
    ''' </summary>
    Private Sub AttachAmountKeyPress(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        Try
            Dim oTGV As AdvancedDataGridView.TreeGridView = CType(sender, AdvancedDataGridView.TreeGridView)
            '----
            RemoveHandler e.Control.KeyPress, AddressOf HandleAmountKeyPress
            If oTGV.CurrentCell.ColumnIndex = 1 Then AddHandler e.Control.KeyPress, AddressOf HandleAmountKeyPress
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cPLUGIN_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing "c" in the column found by cLBDC_COL_Real_HeaderText_LngCode opens a calculator
    ''' popup and writes its result into the cell. Every key, including "c", is then passed on
    ''' together with the text being edited.
    ''' </summary>
    Private Sub HandleAmountKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If MainPanel.Controls.Count > 0 Then
            Dim oTGV As AdvancedDataGridView.TreeGridView = CType(MainPanel.Controls(0), AdvancedDataGridView.TreeGridView)
            If e.KeyChar = "c"c AndAlso oTGV.CurrentCell.ColumnIndex = oTGV.Columns(cLBDC_COL_Real_HeaderText_LngCode).Index Then
                Dim a_Val As Decimal
                Dim o_FCALC As New F_CalcEx
                o_FCALC.oHandleParent = Me.Handle
                With o_FCALC
                    ' The cell rectangle and the grid's screen origin place the popup with its
                    ' right edge on the column's right edge and its bottom on the cell's top.
                    Dim a_Rect_Cell As Rectangle = oTGV.GetCellDisplayRectangle(oTGV.Columns(cLBDC_COL_Real_HeaderText_LngCode).Index, oTGV.CurrentCell.RowIndex, True)
                    Dim p_Form As Point = oTGV.RectangleToScreen(New Rectangle(0, 0, 0, 0)).Location
                    '--
                    .Location = New Point(p_Form.X + a_Rect_Cell.Left + oTGV.Columns(cLBDC_COL_Real_HeaderText_LngCode).Width - o_FCALC.Width, p_Form.Y + a_Rect_Cell.Top - .Height)
                End With
                ' a_Val starts at 0 and is passed as both the starting value and the result.
                o_FCALC.Open(a_Val, Nothing, a_Val)
                '--
                oTGV.CurrentCell.Value = a_Val.ToString
                ' RefreshEdit pushes the new cell value into the active editing control so the
                ' user sees it.
                oTGV.RefreshEdit()
            End If
            TB_Num_KeyEnterToTab(e, oTGV.CurrentCell.GetEditedFormattedValue(oTGV.CurrentCell.RowIndex, DataGridViewDataErrorContexts.CurrentCellChange).ToString)
        End If
    End Sub

    ''' <summary>
    ''' Writes the resized column's width into the stored width string in the XML settings. This is
    ''' skipped while bGlobalInProgress is set, so layout changes made by code are not saved.
    ''' </summary>
    Private Sub SaveColumnWidth(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        If Not BRVariable.bGlobalInProgress Then
            Dim _DefColWidth As String = GetXml_KeyString(XmlDocReference, c_RegBP_DefColWidth, cPLUGIN_NAME)
            DGV_Set_DisplayColumnWidth(_DefColWidth, e.Column.Index, e.Column.Width)
            SetXml_KeyValue(c_RegBP_DefColWidth, _DefColWidth, cPLUGIN_NAME)
        End If
    End Sub

    ''' <summary>
    ''' Applies the stored string to the grid's display order and then stores the string back. It is
    ''' skipped during global work or when no grid is present.
    ''' </summary>
    Private Sub RestoreColumnOrder(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        If Not BRVariable.bGlobalInProgress AndAlso Me.MainPanel.Controls.Count > 0 Then
            Dim _DefColIndex As String = GetXml_KeyString(XmlDocReference, c_RegBP_DefColWidth, cPLUGIN_NAME)
            DGV_Set_DisplayColumnIndex(CType(Me.MainPanel.Controls(0), AdvancedDataGridView.TreeGridView).Columns, _DefColIndex)
            SetXml_KeyValue(c_RegBP_DefColWidth, _DefColIndex, cPLUGIN_NAME)
        End If
    End Sub

    ''' <summary>
    ''' MultiSelect is switched off and back on, so multi-selection ends up enabled.
    ''' </summary>
    Private Sub ResetMultiSelect(ByVal sender As Object, ByVal e As EventArgs)
        If Me.MainPanel.Controls.Count > 0 Then
            Dim oTGV As AdvancedDataGridView.TreeGridView = CType(MainPanel.Controls(0), AdvancedDataGridView.TreeGridView)
            oTGV.MultiSelect = False : oTGV.MultiSelect = True
        End If
    End Sub

    ''' <summary>
    ''' Column 4 cells with a value act as links. A click restores the regular font and opens the
    ''' account book for the row. Empty or "0" text means there is nothing to open.
    ''' </summary>
    Private Sub OpenAccountBookOnClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex = -1 OrElse e.ColumnIndex <> 4 OrElse MainPanel.Controls.Count = 0 Then Exit Sub
            Dim oTGV As AdvancedDataGridView.TreeGridView = CType(MainPanel.Controls(0), AdvancedDataGridView.TreeGridView)
            If oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then Exit Sub
            If oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = (0).ToString Then Exit Sub
            oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
            Dim _Tag As BddMod.BudgetTag
            ' The Tag used here is the tree node's Tag, not the cell Tag that the edit handler
            ' uses.
            _Tag = CType(oTGV.GetNodeForRow(e.RowIndex).Tag, BddMod.BudgetTag)
            '----
            Dim st_NumAccount As String = Me._budgetHolder.stListAccount & sCOMMA_SPACE & cLAP_XMLValue_NumAccount_All
            Dim b_IsMultiAcc As Boolean = False
            If st_NumAccount.Split(","c).Length > 1 Then b_IsMultiAcc = True
            ' The start and end year are both the year of the Tag's dDateMin, so the account book
            ' covers that single year.
            Budget_GoToAccountBook(_Tag, CType(Me.CB_BP_GroupingBy.SelectedIndex, BddMod.BudgetGroupingBy), Me.CB_BP_DateReference.SelectedIndex.ToString, True, _Tag.dDateMin.Year, _Tag.dDateMin.Year, b_IsMultiAcc, st_NumAccount, False, Nothing)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cPLUGIN_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Gives link feedback on hover (hand cursor, underline, link colour), with the same skip rules
    ''' as a click, so empty and "0" cells stay plain.
    ''' </summary>
    Private Sub ShowLinkHover(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex = -1 OrElse e.ColumnIndex <> 4 Then Exit Sub
            If Me.MainPanel.Controls.Count = 0 Then Exit Sub
            '----
            Dim oTGV As AdvancedDataGridView.TreeGridView = CType(Me.MainPanel.Controls(0), AdvancedDataGridView.TreeGridView)
            '----
            If oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then Exit Sub
            If oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = (0).ToString Then Exit Sub
            '----
            oTGV.Cursor = Cursors.Hand
            oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
            oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorLink
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cPLUGIN_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the font, colour and cursor on leaving. There is no value check, so any column 4 cell
    ''' is reset whether or not it was highlighted.
    ''' </summary>
    Private Sub ClearLinkHover(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex = -1 OrElse e.ColumnIndex <> 4 Then Exit Sub
            If Me.MainPanel.Controls.Count = 0 Then Exit Sub
            '----
            Dim oTGV As AdvancedDataGridView.TreeGridView = CType(Me.MainPanel.Controls(0), AdvancedDataGridView.TreeGridView)
            oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
            oTGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorText
            oTGV.Cursor = Cursors.Default
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cPLUGIN_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '------------------------------------------------
    'GESTION ACTIONS TOOLSTRIP XXX YYY
    Private Sub AddProvision()
        Try
            ' The budget plugin is asked how many holders use budget provision. The plan form
            ' opens in Add mode only when that count is positive. The editor opens only if the
            ' form left a positive budget id in the holder it was given.
            Dim obj_Result As Object = Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, cDIR_PLUGIN_BUDGET), cDLL_MAIN), cCLASS_MAIN, c_Budget_GetNumberOfHolderUsingBudgetProv, Nothing)
            '----
            If CInt(obj_Result) > 0 Then
                Dim oF_BPA As New BudgetPlanForm
                oF_BPA.eFormType = BddMod.FormType.Add
                oF_BPA.oHandleParent = Me.Handle
                Dim oBPH As New BddMod.BPHolder
                oF_BPA.Add(oBPH)
                If oBPH.iIdBudget > 0 Then OpenBudgetEditor()
            Else
                oMsg.ShowDialog(oRM.GetString(c_GesFine_Lng_LangCode_56), oRM.GetString(c_GesFine_Lng_MainMenuName_12), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cPLUGIN_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ModifyProvision()
        Try
            ' Modifying needs a loaded budget, meaning a positive id. Otherwise an information
            ' message is shown and no form opens.
            If Me._budgetHolder.iIdBudget > 0 Then
                Dim oF_BPA As New BudgetPlanForm
                oF_BPA.eFormType = BddMod.FormType.Modify
                oF_BPA.oHandleParent = Me.Handle
                oF_BPA.Modify(Me._budgetHolder)
            Else
                oMsg.ShowDialog(oRM.GetString(c_GesFine_Lng_LangCode_77), oRM.GetString(c_GesFine_Lng_MainMenuName_12), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cPLUGIN_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    'GESTION ACTIONS TOOLSTRIP XXX YYY
    '------------------------------------------------
#End Region

End Class
