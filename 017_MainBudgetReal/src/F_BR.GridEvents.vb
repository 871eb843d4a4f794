' Handles events for the budget tree grid, which is the first control in SplitContName.Panel2;
' nearly every handler checks that this panel holds a control before casting it to TreeGridView.
' When a view option changes, the handler stores the choice with SetXml_KeyValue, sets
' BRSetting.bNeedUpdateModBRGrid (and sometimes bNeedRebuildGrid), then calls Update_BR_Grid.
' Handlers that save settings do nothing while bGlobalInProgress is set.
' Fct_BR_TimeFrame_GetDateRange turns the view mode and year into a date range for the other-list
' plugin. The cell mouse handlers make nonzero amount cells act as links that open the account
' book for the row's BudgetTag and year.
#Region "IMPORT"
Imports System
Imports System.Data.SQLite
Imports System.Linq
Imports System.Math

Imports System.Windows
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Color

Imports ZedGraph

Imports AdvancedDataGridView

Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor

Imports GesFineClass.GFC
Imports GesFineClass.GFCFct
Imports GesFineClass.GFCSQL
Imports GesFineClass.GFCCollection
Imports GesFineClass.GFCButton
Imports GesFineClass.GFC_DGV
Imports GesFineClass.GFC_TGV
Imports GesFineClass.GFC_TGRD

Imports MainBudgetReal.BPCommonFct
Imports MainBudgetReal.BPVariable
Imports MainBudgetReal.BPSetting
Imports MainBudgetReal.BPTexte
Imports MainBudgetReal.BRVariable
Imports MainBudgetReal.BRFct

Imports PluginUIInterface
#End Region

Partial Public Class F_BR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing in this file assigns it; its current value is forwarded to
    ''' Fct_OtherList_DateRangeChanged.
    ''' </summary>
    Private bOtherListMode As Boolean

    ''' <summary>
    ''' Fills both dates by reference, based on the view mode in Cbx_Generaliser. Index 0 derives
    ''' the range from BRSetting.iYear, and index 1 copies the two date pickers. Any other index
    ''' leaves the caller's values unchanged. If an exception occurs, it is shown in a dialog and
    ''' the dates may be only partly set.
    ''' </summary>
    Private Sub Fct_BR_TimeFrame_GetDateRange(ByRef dDateMin As Date, ByRef dDateMax As Date)
        Try
            Select Case Cbx_Generaliser.SelectedIndex
                Case 0
                    If BRSetting.iYear > 0 Then
                        ' The range starts on 1 January of iYear, minus the number of extra years
                        ' picked in cb_revision. With 2 picked, it starts on 1 January
                        ' of iYear - 2.
                        dDateMin = New Date(BRSetting.iYear, 1, 1).AddYears(-CInt(cb_revision.SelectedItem))
                        Dim iCurrentYear As Integer = Date.Today.Year
                        ' For a past year, the end is 1 January of iYear plus one year minus one
                        ' day, which is 31 December of iYear.
                        If iCurrentYear > BRSetting.iYear Then
                            dDateMax = New Date(BRSetting.iYear, 1, 1).AddYears(1).AddDays(-1)
                        ElseIf iCurrentYear <= BRSetting.iYear Then
                            ' For the current or a future year, the end is the first day of
                            ' today's month, plus one month, minus one day. This is the last day
                            ' of the current month, so a year still in progress stops there.
                            dDateMax = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(1).AddDays(-1)
                        End If
                    Else
                        ' With no year set (iYear 0 or less), both ends become the last
                        ' representable day, so the start and end are equal.
                        dDateMin = Date.MaxValue.Date
                        dDateMax = Date.MaxValue.Date
                    End If
                Case 1
                    ' The time part of each picker is dropped with .Date, so the range compares
                    ' whole days.
                    dDateMin = CType(Dt_titreDebut, DateTimePicker).Value.Date
                    dDateMax = CType(Dt_titreFin, DateTimePicker).Value.Date
            End Select
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the axis changes. It saves the Cbx_Axe1 index and, if a grid is shown, sends the
    ''' current date range to the other-list plugin. If Get_Plugin returns Nothing,
    ''' list_OtherGridView stays Nothing and is still passed on.
    ''' </summary>
    Private Sub F_BR_TreeGridViewCatTree_Apply(sender As Object, e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                Call SetXml_KeyValue(DGV_BR_CatTree, Cbx_Axe1.SelectedIndex, MsgTitle)
                If SplitContName.Panel2.Controls.Count > 0 Then
                    Dim dDateMin As Date
                    Dim dDateMax As Date
                    Dim list_other As Object = Get_Plugin(XmlFileOption.OtherList, True)
                    Dim list_OtherGridView As TreeView = Nothing
                    If list_other IsNot Nothing Then
                        ' The plugin's item control must be a TreeView. A failed cast is caught
                        ' and shown by the handler's Catch block.
                        list_OtherGridView = CType(CType(list_other, IPlugin).ReturnControlOfItems, TreeView)
                    End If
                    Call Fct_BR_TimeFrame_GetDateRange(dDateMin, dDateMax)
                    Call Fct_OtherList_DateRangeChanged(list_OtherGridView, bOtherListMode, BRSetting.iYear, dDateMin, dDateMax)
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The selected Tnc_ex item becomes BRSetting.iYear, which the date range and the year passed
    ''' on cell clicks both read. The update flag is set before Update_BR_Grid receives it.
    ''' </summary>
    Private Sub F_BR_TimeFrameDateTimePicker_Apply(sender As Object, e As EventArgs)
        Try
            If bGlobalInProgress = False AndAlso SplitContName.Panel2.Controls.Count > 0 Then
                BRSetting.iYear = CInt(Tnc_ex.SelectedItem)
                BRSetting.bNeedUpdateModBRGrid = True
                Call Update_BR_Grid(BRSetting.bNeedUpdateModBRGrid)
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the cb_revision value, which Fct_BR_TimeFrame_GetDateRange subtracts from iYear to
    ''' move the range start back. It then requests both an update and a full rebuild.
    ''' </summary>
    Private Sub F_BR_SummaryYear_Apply(sender As Object, e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                Call SetXml_KeyValue(DGV_BR_Section, CInt(cb_revision.SelectedItem), MsgTitle)
                BRSetting.bNeedUpdateModBRGrid = True
                BRSetting.bNeedRebuildGrid = True
                Call Update_BR_Grid(BRSetting.bNeedUpdateModBRGrid)
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' The collapse and expand helpers both pass 5 to the shared TreeGridView helpers and do
    ''' nothing when no grid is shown.
    ''' </summary>
    Private Sub Fct_BR_TGV_CollapseAll()
        If SplitContName.Panel2.Controls.Count > 0 Then
            Call TreeGridView_Collapse1Level(CType(SplitContName.Panel2.Controls(0), TreeGridView), 5)
        End If
    End Sub

    Private Sub Fct_BR_TGV_ExpandAll()
        If SplitContName.Panel2.Controls.Count > 0 Then
            Call TreeGridView_Expand1Level(CType(SplitContName.Panel2.Controls(0), TreeGridView), 5)
        End If
    End Sub


    ''' <summary>
    ''' All column widths are kept in one stored string. The handler reads it, changes the entry for
    ''' this column index, and writes it back. Resizes made while bGlobalInProgress is set are not
    ''' saved.
    ''' </summary>
    Private Sub TGV_BR_ColumnResize(sender As Object, e As Windows.Forms.DataGridViewColumnEventArgs)
        If bGlobalInProgress = False Then
            Dim ColWidth As String = GetXml_KeyString(XmlDocReference, DGV_TGV_ColumnWidth, MsgTitle)
            Call DGV_Set_DisplayColumnWidth(ColWidth, e.Column.Index, e.Column.Width)
            Call SetXml_KeyValue(DGV_TGV_ColumnWidth, ColWidth, MsgTitle)
        End If
    End Sub

    'Resize of Grid
    Private Sub F_BR_GridBR_Resize(sender As Object, e As EventArgs)
        If SplitContName.Panel2.Controls.Count > 0 Then
            ' Assigning the Control directly to a TreeGridView relies on an implicit narrowing
            ' conversion.
            Dim dgv As TreeGridView = SplitContName.Panel2.Controls(0)
            ' Switching MultiSelect off and then on leaves it True after every resize.
            dgv.MultiSelect = False
            dgv.MultiSelect = True
        End If
    End Sub

    Private Sub F_BR_DGV_CellMouseClick(sender As Object, e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 Then
                ' Link cells are column 1 and every even column from 6 upward. The test is true
                ' when (column - 5) is odd, and negative remainders for columns below 5 never
                ' equal 1. The enter and leave handlers use the same test, so link styling stays
                ' on the same cells.
                If e.ColumnIndex = 1 OrElse (e.ColumnIndex - 5) Mod 2 = 1 Then
                    If SplitContName.Panel2.Controls.Count > 0 Then
                        Dim dgv As TreeGridView = SplitContName.Panel2.Controls(0)
                        ' Empty cells and cells whose text is "0" are not links, so clicking them
                        ' does nothing.
                        If dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing AndAlso dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> CInt(0).ToString Then
                            ' Removes the hover underline before opening the account book.
                            dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

                            Dim oTag As BudgetTag = CType(CType(dgv.GetNodeForRow(e.RowIndex), System.Windows.Forms.DataGridViewBand).Tag, BudgetTag)
                            Dim tpPluginName As String = String.Empty
                            ' tpPluginName is filled by reference by the budget plugin. If
                            ' Get_Plugin returns Nothing, the call throws and the exception is
                            ' shown.
                            CType(Get_Plugin(XmlFileOption.BudgetPrevisionnel, True), IPlugin).ReturnCheckedItem(tpPluginName)
                            Dim UserCheck As Boolean = True
                            ' UserCheck stays True only in view mode 0, the year-based range.
                            If Cbx_Generaliser.SelectedIndex > 0 Then
                                UserCheck = False
                            End If
                            Dim iYear As Integer = oTag.dDateMin.Year
                            ' Column 1 uses the year of the row's dDateMin. Each later link column
                            ' steps one year further back: column 6 gives (6-6)/2+1 = 1 year
                            ' earlier, and column 8 gives 2. Because these columns are even, the
                            ' division is exact and CInt does not round.
                            If e.ColumnIndex > 5 Then
                                iYear = iYear - CInt((e.ColumnIndex - 6) / 2 + 1)
                            End If
                            ' The entity is passed as the selected index converted to a string,
                            ' together with both the selected year and the year derived from the
                            ' column.
                            Call Budget_GoToAccountBook(oTag, Cbx_Axe1.SelectedIndex, Tnc_entite.SelectedIndex.ToString, UserCheck, BRSetting.iYear, iYear, BRSetting.EnableMultiAccount, tpPluginName, True, oTag.stListIdThirdParty)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' While the pointer is over a nonzero link cell, it shows a hand cursor, an underline and the
    ''' link colour. The click and leave handlers undo this styling.
    ''' </summary>
    Private Sub F_BR_DGV_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = 1 OrElse (e.ColumnIndex - 5) Mod 2 = 1 Then
                    If SplitContName.Panel2.Controls.Count > 0 Then
                        Dim dgv As TreeGridView = SplitContName.Panel2.Controls(0)
                        If dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing AndAlso dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString <> CInt(0).ToString Then
                            dgv.Cursor = Cursors.Hand
                            dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                            dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorLink
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the normal font, text colour and cursor without checking the cell value, so zero
    ''' cells are reset too.
    ''' </summary>
    Private Sub F_BR_DGV_CellMouseLeave(sender As Object, e As DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = 1 OrElse (e.ColumnIndex - 5) Mod 2 = 1 Then
                    If SplitContName.Panel2.Controls.Count > 0 Then
                        Dim dgv As TreeGridView = SplitContName.Panel2.Controls(0)
                        dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
                        dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorText
                        dgv.Cursor = Cursors.Default
                    End If
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub F_BR_GridViewCollapseAll(sender As Object, e As EventArgs)
        Call Fct_BR_TGV_CollapseAll()
    End Sub

    Private Sub F_BR_GridViewExpandAll(sender As Object, e As EventArgs)
        Call Fct_BR_TGV_ExpandAll()
    End Sub

    ''' <summary>
    ''' Saves the view mode and calls Fct_BR_GridOption_BudgetView_Changed before setting the flags
    ''' and rebuilding. As a result, Fct_BR_TimeFrame_GetDateRange picks up the new mode on the next
    ''' refresh.
    ''' </summary>
    Private Sub F_BR_GridOption_BudgetView_Changed(sender As Object, e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                Call SetXml_KeyValue(DGV_BR_GridOption, Cbx_Generaliser.SelectedIndex, MsgTitle)
                Call Fct_BR_GridOption_BudgetView_Changed()
                BRSetting.bNeedUpdateModBRGrid = True
                BRSetting.bNeedRebuildGrid = True
                Call Update_BR_Grid(BRSetting.bNeedUpdateModBRGrid)
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles DisplayCatWithoutValue and reapplies it to the existing nodes without calling
    ''' Update_BR_Grid. The toggle happens only when a grid is shown.
    ''' </summary>
    Private Sub F_BR_GridOption_ShowCatWithoutVal(sender As Object, e As EventArgs)
        Try
            If SplitContName.Panel2.Controls.Count > 0 Then
                If BRSetting.DisplayCatWithoutValue Then
                    BRSetting.DisplayCatWithoutValue = False
                Else
                    BRSetting.DisplayCatWithoutValue = True
                End If
                Dim iStartColumn As Integer
                ' The first value column depends on the axis: 2 for axis 0 and 3 for axes 1 and 2.
                ' Any other index leaves iStartColumn at 0.
                Select Case Cbx_Axe1.SelectedIndex
                    Case 0
                        iStartColumn = 2
                    Case 1
                        iStartColumn = 3
                    Case 2
                        iStartColumn = 3
                End Select
                Call TGV_BuildCatWithoutValue(CType(SplitContName.Panel2.Controls(0), TreeGridView).Nodes, Cbx_Axe1.SelectedIndex, iStartColumn, 1, BRSetting.DisplayCatWithoutValue)
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Prepares the form for printing, then refreshes the plugin tables in multi mode and reloads
    ''' plugin data as after a modification.
    ''' </summary>
    Private Sub Print_Plugin_BR(sender As Object, e As EventArgs)
        Call Fct_BR_PrintPrepare()
        Call Update_PluginTables(MsgTitle, False, MultiOrSingleMode.Multi)
        Call Update_PluginData(RefreshType.Refresh_AfterModification, String.Empty)
    End Sub

    ''' <summary>
    ''' The context-menu entries reuse the same helpers as the toolbar collapse and expand handlers.
    ''' </summary>
    Private Sub ClickMenuGridLine_CollapseAll(sender As Object, e As EventArgs)
        Call Fct_BR_TGV_CollapseAll()
    End Sub

    Private Sub ClickMenuGridLine_ExpandAll(sender As Object, e As EventArgs)
        Call Fct_BR_TGV_ExpandAll()
    End Sub

End Class
