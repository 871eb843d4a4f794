' Feeds and styles a DataGridView that asks for its values cell by cell, and handles its clicks,
' hover styling, sorting, column layout and printing. FormatCellValue reads the row at the same
' position in a table of the shared BddMod.oDataSetMain dataset, and ApplyCellForecolor then
' colours some of those values. ShowLinkCursor and ResetCellStyle make Date and Product cells look
' like links, and HandleCellClick uses the same tests to decide which plugin to open. The sort
' handler, LoadColumnSettings and ApplyDefaultColumns all read or write one stored column-setting
' string under the same key, and both changing paths end with RefreshGrid. The two formatting
' handlers do nothing while SecurityTrendVariable.bGlobalInProgress is True, and every handler
' except ApplyCellForecolor reports exceptions in the oMsg dialog instead of letting them
' propagate.
Imports System.Windows.Forms
Imports System.Drawing    'FOR COLORS
Imports ZedGraph
Imports GesFineClass
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports System.Reflection 'for getattribute
Imports GesFineBdd
Imports PluginUIInterface

Partial Public Class F_STrend
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid row N is read from table row N, so any ordering must already be in the table for cells
    ''' to line up with their rows. A column not listed below, or a call made while an update is in
    ''' progress, leaves e.Value unset.
    ''' </summary>
    Private Sub FormatCellValue(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim rowDatasetTrend As DataRow
        Dim decGrowth As Decimal
        Dim decFormatNumber As Decimal

        Try

            'IF THE CURRENT UPDATING IS TAKING PLACE DO NOTHING
            If SecurityTrendVariable.bGlobalInProgress = False Then
                If GesFineBdd.BddMod.oDataSetMain.Tables(Messages.ap(1433800492)) IsNot Nothing Then
                    ' Guards against the grid asking for a row the table no longer has, for
                    ' example after rows were removed; such cells get no value.
                    If e.RowIndex < GesFineBdd.BddMod.oDataSetMain.Tables(Messages.ap(1433800492)).Rows.Count Then

                        rowDatasetTrend = GesFineBdd.BddMod.oDataSetMain.Tables(Messages.ap(1433800492)).Rows(e.RowIndex)

                        Select Case e.ColumnIndex
                            Case AlertIconColumn.Index
                                ' The alert icon depends only on whether this row's integer id is
                                ' in _pendingItems. The same id is shown in NoteColumn and passed
                                ' to the classification lookup in MaxColumn.
                                If _pendingItems.Contains(CType(rowDatasetTrend(Messages.ap(1433800660)), Integer)) = True Then
                                    e.Value = GesFineBdd.BddMod.oIcon.ImageList_s.Images(Messages.ap(1433800245))
                                Else
                                    e.Value = GesFineBdd.BddMod.oIcon.ImageList_growthalert.Images(Messages.ap(1433800223))
                                End If

                            Case TrendIconColumn.Index
                                ' Growth is the ShareColumn field minus the ValueColumn field when
                                ' both are present, else the AverageColumn field, else 0. For
                                ' example share 12.5 and value 10 give 2.5 and the rising icon;
                                ' value null and average -3 give the falling icon; all null gives
                                ' the flat icon.
                                If rowDatasetTrend(Messages.ap(1433800583)) IsNot DBNull.Value AndAlso rowDatasetTrend(Messages.ap(1433800667)) IsNot DBNull.Value Then
                                    decGrowth = CDec(CType(rowDatasetTrend(Messages.ap(1433800583)), Decimal) - CType(rowDatasetTrend(Messages.ap(1433800667)), Decimal))
                                ElseIf rowDatasetTrend(Messages.ap(1433800625)) IsNot DBNull.Value Then
                                    decGrowth = CType(rowDatasetTrend(Messages.ap(1433800625)), Decimal)
                                Else
                                    decGrowth = 0
                                End If
                                ' Positive, zero and negative cover every decimal, so a trend icon
                                ' is always set here.
                                Select Case decGrowth
                                    Case Is > 0
                                        e.Value = GesFineBdd.BddMod.oIcon.ImageList_growth.Images(Messages.ap(1433801192))
                                    Case 0
                                        e.Value = GesFineBdd.BddMod.oIcon.ImageList_growth.Images(Messages.ap(1433801152))
                                    Case Is < 0
                                        e.Value = GesFineBdd.BddMod.oIcon.ImageList_growth.Images(Messages.ap(1433801180))
                                End Select

                            Case DateColumn.Index
                                ' DBNull.ToString returns an empty string, so Date and Product
                                ' need no null test.
                                e.Value = rowDatasetTrend(Messages.ap(1433801140)).ToString()

                            Case ProductColumn.Index
                                e.Value = rowDatasetTrend(Messages.ap(1433801146)).ToString()

                            Case TrendColumn.Index
                                If rowDatasetTrend(Messages.ap(1433801102)) IsNot DBNull.Value Then
                                    e.Value = rowDatasetTrend(Messages.ap(1433801102)).ToString()
                                Else
                                    e.Value = String.Empty
                                End If

                            Case RegionColumn.Index
                                ' The field goes through CDate and is shown as the current
                                ' culture's short date; null gives a blank cell.
                                If rowDatasetTrend(Messages.ap(1433800604)) IsNot DBNull.Value Then
                                    e.Value = CDate(rowDatasetTrend(Messages.ap(1433800604))).ToShortDateString
                                Else
                                    e.Value = String.Empty
                                End If

                            Case ValueColumn.Index
                                ' Only a strictly positive value is shown, and zero or negative
                                ' shows blank. The two integer arguments come from row fields
                                ' converted with CInt without a null test, so they must be filled
                                ' whenever this value is positive. Otherwise the cast fails and
                                ' the Catch below reports it.
                                If rowDatasetTrend(Messages.ap(1433800667)) IsNot DBNull.Value Then
                                    If CDec(rowDatasetTrend(Messages.ap(1433800667))) > 0 Then
                                        e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(CDec(rowDatasetTrend(Messages.ap(1433800667))), CInt(rowDatasetTrend(Messages.ap(1433800623))), CInt(rowDatasetTrend(Messages.ap(1433801106))), True, False)
                                    Else
                                        e.Value = String.Empty
                                    End If
                                Else
                                    e.Value = String.Empty
                                End If

                            Case ChangeColumn.Index
                                ' The first date field wins, and the second is used only when the
                                ' first is null.
                                If rowDatasetTrend(Messages.ap(1433800689)) IsNot DBNull.Value Then
                                    e.Value = CDate(rowDatasetTrend(Messages.ap(1433800689))).ToShortDateString
                                ElseIf rowDatasetTrend(Messages.ap(1433800587)) IsNot DBNull.Value Then
                                    e.Value = CDate(rowDatasetTrend(Messages.ap(1433800587))).ToShortDateString
                                Else
                                    e.Value = String.Empty
                                End If

                            Case ShareColumn.Index
                                If rowDatasetTrend(Messages.ap(1433800583)) IsNot DBNull.Value Then
                                    ' Same rule as ValueColumn: blank for null, zero or negative,
                                    ' formatted with the same two integer fields.
                                    If CDec(rowDatasetTrend(Messages.ap(1433800583))) > 0 Then
                                        e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(CDec(rowDatasetTrend(Messages.ap(1433800583))), CInt(rowDatasetTrend(Messages.ap(1433800623))), CInt(rowDatasetTrend(Messages.ap(1433801106))), True, False)
                                    Else
                                        e.Value = String.Empty
                                    End If
                                Else
                                    e.Value = String.Empty
                                End If

                            Case AverageColumn.Index
                                If rowDatasetTrend(Messages.ap(1433800625)) IsNot DBNull.Value Then
                                    ' Unlike Value and Share, zero and negative averages are
                                    ' shown, using the same format string and suffix as MinColumn.
                                    e.Value = CDec(rowDatasetTrend(Messages.ap(1433800625))).ToString(Messages.ap(1433801060)) + Messages.ap(1433801087)
                                Else
                                    e.Value = String.Empty
                                End If

                            Case MinColumn.Index
                                If rowDatasetTrend(Messages.ap(1433800544)) IsNot DBNull.Value Then
                                    e.Value = CDec(rowDatasetTrend(Messages.ap(1433800544))).ToString(Messages.ap(1433801060)) + Messages.ap(1433801087)
                                Else
                                    e.Value = String.Empty
                                End If

                            Case RankColumn.Index
                                ' The same share minus value difference as the trend icon, rounded
                                ' to the digit count taken from the first integer field.
                                ' Math.Round on Decimal rounds halves to even, so 2.245 at 2
                                ' digits becomes 2.24. A difference of 0.004 shows 0.00 while the
                                ' icon still shows growth. Zero and negative results are shown,
                                ' and the last argument is True here where the other columns pass
                                ' False.
                                If rowDatasetTrend(Messages.ap(1433800583)) IsNot DBNull.Value AndAlso rowDatasetTrend(Messages.ap(1433800667)) IsNot DBNull.Value Then
                                    decFormatNumber = Math.Round(CType(rowDatasetTrend(Messages.ap(1433800583)), Decimal) - CType(rowDatasetTrend(Messages.ap(1433800667)), Decimal), CInt(rowDatasetTrend(Messages.ap(1433800623))))
                                    e.Value = GesFineBdd.BddMod.FormatNumber_Transaction(decFormatNumber, CInt(rowDatasetTrend(Messages.ap(1433800623))), CInt(rowDatasetTrend(Messages.ap(1433801106))), True, True)
                                Else
                                    e.Value = String.Empty
                                End If

                            Case MaxColumn.Index
                                ' SelectedIndex is -1 when the classification combo has no selection, and
                                ' it is passed on as is.
                                e.Value = GesFineBdd.BddMod.Get_ClassificationListSubClassLabel(_classificationTree, Messages.ap(1433800564), _classNames, CType(rowDatasetTrend(Messages.ap(1433800660)), Integer), ToolbarClassificationCombo.SelectedIndex)

                            Case NoteColumn.Index
                                ' The raw id is put in the cell so HandleCellClick can read it
                                ' back from the grid. LoadColumnSettings also passes this column's
                                ' index as iColumnBeginIndexAlwaysInvisible.
                                e.Value = CInt(rowDatasetTrend(Messages.ap(1433800660)))

                        End Select

                    End If

                End If
            End If
        Catch ex As Exception
            ' The dialog title argument is the same value assigned to stPluginName in
            ' LoadColumnSettings. A failing cell keeps whatever e.Value held before.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Runs without a Try, so any exception here goes to the grid rather than to oMsg. Only the
    ''' Average, Min, Rank and Date columns are touched.
    ''' </summary>
    Private Sub ApplyCellForecolor(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        If SecurityTrendVariable.bGlobalInProgress = False Then
            If e.ColumnIndex = AverageColumn.Index _
            OrElse e.ColumnIndex = MinColumn.Index _
            OrElse e.ColumnIndex = RankColumn.Index _
            OrElse e.ColumnIndex = DateColumn.Index Then
                If e.ColumnIndex = DateColumn.Index Then
                    ' A Date cell is emphasised only when its text equals ReferenceIndexCombo.Text
                    ' exactly. This is the same test HandleCellClick uses to send -3, so the bold
                    ' cell is the one that opens with that id.
                    If e.Value.ToString = ReferenceIndexCombo.Text Then
                        e.CellStyle.ForeColor = GesFineBdd.GesFineColor.ColorTextSelect
                        e.CellStyle.Font = GesFineBdd.BddMod.Get_FontMainStyleAdd(FontStyle.Bold)
                    End If
                Else
                    ' Average, Min and Rank colours are left entirely to
                    ' DGVFormatting_CellForecolor.
                    GesFineBdd.BddMod.DGVFormatting_CellForecolor(e)
                End If
            End If
        End If
    End Sub

    Private Sub SortColumnOnHeaderClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        Try
            ' Columns with other sort modes ignore header clicks here.
            If TrendGrid.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then
                ' The glyph is set first because the next step reads the header's
                ' SortGlyphDirection to decide the new sort direction.
                GesFineBdd.BddMod.DGV_Set_ColumnWithGlyph(TrendGrid, e.ColumnIndex)
                Dim stDatasourceMerge As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Messages.ap(1433801031), Messages.ap(1433797717))
                'definie nouveau tri
                GesFineBdd.BddMod.DGV_Set_DisplayColumnSort(TrendGrid.Columns, stDatasourceMerge, e.ColumnIndex, TrendGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection)
                ' The string passed to DGV_Set_DisplayColumnSort is written back under the key it
                ' was read from. That key is shared with LoadColumnSettings and
                ' ApplyDefaultColumns, so sort and column layout are stored together.
                GesFineBdd.BddMod.SetXml_KeyValue(Messages.ap(1433801031), stDatasourceMerge, Messages.ap(1433797717))
                ' Same RefreshGrid arguments as ApplyDefaultColumns.
                RefreshGrid(True, RefreshType.None, True)
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub HandleCellClick(sender As Object, e As DataGridViewCellEventArgs)
        Dim iOpenAssetPortfolioIdValue As Integer
        Dim svPFilterMain As TreeView
        Dim stCellValue As String
        Dim stReferenceValue As String

        Try
            ' Clicks on the header row (index -1) are ignored.
            If e.RowIndex <> -1 Then
                Select Case e.ColumnIndex
                    Case DateColumn.Index
                        'open search list existing
                        'get current security list check
                        svPFilterMain = CType(CType(GesFineBdd.BddMod.Get_Plugin(Messages.ap(1433799432), True), PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)
                        If TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = ReferenceIndexCombo.Text Then
                            ' A click on the Date cell that matches the reference combo sends -3
                            ' instead of the id of the checked security list.
                            iOpenAssetPortfolioIdValue = -3
                        Else
                            iOpenAssetPortfolioIdValue = GesFineBdd.BddMod.Get_SecurityListCheck(svPFilterMain, String.Empty).iIdList
                        End If
                        'open registration 'mode existing search.
                        GesFineBdd.BddMod.Select_PluginMain(Messages.ap(1433801033), True, Messages.ap(1433800993) & CType(iOpenAssetPortfolioIdValue, String) & Messages.ap(1433801017) & CType(CInt(TrendGrid.Rows(e.RowIndex).Cells(NoteColumn.Index).Value), String) & Messages.ap(1433800972))

                    Case ProductColumn.Index
                        'define open synthesys portfolio
                        stCellValue = TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                        ' The reference string comes from a static function in a plugin assembly
                        ' under the application directory and is fetched again on every click.
                        stReferenceValue = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Messages.ap(1433799527)), Messages.ap(1433800978), Messages.ap(1433800942), CType(Nothing, Object())).ToString
                        ' The comparison ignores case, so "abc" against "ABC" counts as equal and
                        ' nothing opens. ShowLinkCursor applies the same test, so only cells shown
                        ' as links react.
                        If String.Compare(stCellValue, stReferenceValue, True) <> 0 Then
                            GesFineBdd.BddMod.Select_PluginMain(Messages.ap(1433800900), True, Messages.ap(1433800915) & stCellValue & Messages.ap(1433800873) & stReferenceValue)
                        End If
                End Select
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Date cells always get the hand cursor. Product cells get it only when their text differs
    ''' from the plugin's reference string, ignoring case, mirroring what HandleCellClick acts on.
    ''' </summary>
    Private Sub ShowLinkCursor(sender As Object, e As DataGridViewCellEventArgs)
        Dim stCellValue As String
        Dim stReferenceValue As String

        Try
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = DateColumn.Index OrElse e.ColumnIndex = ProductColumn.Index Then
                    Select Case e.ColumnIndex
                        Case DateColumn.Index
                            TrendGrid.Cursor = Cursors.Hand

                        Case ProductColumn.Index
                            stCellValue = TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                            stReferenceValue = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Messages.ap(1433799527)), Messages.ap(1433800978), Messages.ap(1433800942), CType(Nothing, Object())).ToString
                            If String.Compare(stCellValue, stReferenceValue, True) <> 0 Then
                                TrendGrid.Cursor = Cursors.Hand
                            Else
                                TrendGrid.Cursor = Cursors.Default
                            End If

                    End Select

                    ' The test reads the grid-wide cursor just set above, so a Product cell equal
                    ' to the reference (cursor Default) gets no link styling. The underline and
                    ' ColorLink stay on the cell's own Style until ResetCellStyle replaces them.
                    If TrendGrid.Cursor = Cursors.Hand Then
                        'apply style
                        TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Underline))
                        TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineBdd.GesFineColor.ColorLink
                    End If

                End If
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes the link styling for Date and Product cells. It does so even for a Product cell that
    ''' was never styled, which ends in the same base look.
    ''' </summary>
    Private Sub ResetCellStyle(sender As Object, e As DataGridViewCellEventArgs)

        Try
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = DateColumn.Index OrElse e.ColumnIndex = ProductColumn.Index Then
                    ' Built like the font in ShowLinkCursor, with FontStyle.Regular in place of
                    ' Underline.
                    TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Regular))

                    ' ColorText is set for both columns first, and the Select below then gives
                    ' Product cells ColorTextValueDark instead.
                    TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineBdd.GesFineColor.ColorText

                    Select Case e.ColumnIndex
                        Case DateColumn.Index
                            TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineBdd.GesFineColor.ColorText
                        Case ProductColumn.Index
                            TrendGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineBdd.GesFineColor.ColorTextValueDark
                    End Select

                    ' Restores the grid-wide cursor that ShowLinkCursor may have set to Hand.
                    TrendGrid.Cursor = Cursors.Default

                End If
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub LoadColumnSettings(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim slListColumns As SortedList
        Dim lcColumns As GesFineBdd.BddMod.ListColumns

        Try
            ' The plugin receives a SortedList holding a single ListColumns at key 0, together
            ' with the form handle and 0.
            slListColumns = New SortedList
            lcColumns = New GesFineBdd.BddMod.ListColumns
            lcColumns.stPluginName = Messages.ap(1433797717)
            lcColumns.stBoardName = GesFineBdd.BddMod.oRM.GetString(Messages.ap(1433798399))
            ' The array initializer makes a one-element array holding the grid's own column
            ' collection, not a copy of its columns.
            lcColumns.oColumns = New DataGridViewColumnCollection() {TrendGrid.Columns}
            lcColumns.stKeyRegistry = Messages.ap(1433801031)
            ' The current stored setting string is read from the same key later handed over in
            ' stKeyRegistry.
            lcColumns.stColumnSetting = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Messages.ap(1433801031), Messages.ap(1433797717))
            lcColumns.iColumnBeginIndexAlwaysInvisible = NoteColumn.Index
            slListColumns.Add(0, lcColumns)
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Messages.ap(1433799527)), Messages.ap(1433799541), Messages.ap(1433800834), New Object() {Me.Handle, slListColumns, 0})
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ApplyDefaultColumns(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If GrowthButton.CheckState = CheckState.Checked Then
                ' Nothing happens unless GrowthButton is checked. The default layout is saved
                ' before it is applied, so the stored setting and the visible columns agree.
                GesFineBdd.BddMod.SetXml_KeyValue(Messages.ap(1433801031), ColumnDefault.SGrowth, Messages.ap(1433797717))
                ' The in-progress flag is passed along so DGV_Apply_DisplayColumn receives the
                ' form's current update state.
                GesFineBdd.BddMod.DGV_Apply_DisplayColumn(TrendGrid.Columns, ColumnDefault.SGrowth, SecurityTrendVariable.bGlobalInProgress)
                RefreshGrid(True, RefreshType.None, True)
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub


    Private Sub LoadPrintingProfile(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The name box takes the selected bookmark name only when it does not already start
            ' with it. With bookmark "Q1", a box holding "Q1 final" is kept, while "Report" is
            ' replaced by "Q1".
            If GesFineBdd.BddMod.stNameOfSelectedBookmark <> String.Empty AndAlso Not PrintNameBox.Text.StartsWith(GesFineBdd.BddMod.stNameOfSelectedBookmark) Then PrintNameBox.Text = GesFineBdd.BddMod.stNameOfSelectedBookmark
            ' Uses the same plugin function as both print handlers, so the dropdown lists the
            ' profiles those handlers print with.
            Dim stPrintingProfilesName As String = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Messages.ap(1433799527)), Messages.ap(1433800978), Messages.ap(1433800861), CType(Nothing, Object())).ToString
            ' Fills ReportDropDown; both print handlers later read its checked items with
            ' PrintingProfiles_GetItemChecked.
            GesFineBdd.BddMod.PrintingProfiles_LoadItem(ReportDropDown, stPrintingProfilesName)
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub PrintGridWithProfile(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim stPluginName As String
        Dim stPrintingProfilesName As String
        Try
            ' Unlike ShowPrintPreview, PrintNameBox is not consulted: the display name always
            ' comes from the profile name.
            stPrintingProfilesName = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Messages.ap(1433799527)), Messages.ap(1433800978), Messages.ap(1433800861), CType(Nothing, Object())).ToString
            stPluginName = GesFineBdd.BddMod.Get_PluginNameDisplay(stPrintingProfilesName)
            ' Printing is done by a static method in the plugin assembly, which receives the form
            ' handle, both names, the grid's columns and the checked profile items.
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Messages.ap(1433799527)), Messages.ap(1433799541), Messages.ap(1433800830), New Object() {Me.Handle, stPrintingProfilesName, stPluginName, TrendGrid.Columns, GesFineBdd.BddMod.PrintingProfiles_GetItemChecked(ReportDropDown)})

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ShowPageSetup(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Delegates to the shared oPrintGrid object, the same one ShowPrintPreview uses.
            GesFineBdd.BddMod.oPrintGrid.PageSetup()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub


    Private Sub ShowPrintPreview(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim shValueColumnNotResize As SortedList
        Dim stModeSearch As String
        Dim stPluginName As String


        Try
            ' Same profile-name source as LoadPrintingProfile and PrintGridWithProfile.
            stModeSearch = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Messages.ap(1433799527)), Messages.ap(1433800978), Messages.ap(1433800861), CType(Nothing, Object())).ToString
            'get plugin name from mode search or from bookmark done
            stPluginName = GesFineBdd.BddMod.Get_PluginNameDisplay(stModeSearch)
            'check name
            If PrintNameBox.Text <> String.Empty Then stPluginName = PrintNameBox.Text.Trim

            'define not resize column
            shValueColumnNotResize = New SortedList
            ' Average, Min and Rank are passed by column index with the value False.
            ' SortedList.Add throws on a duplicate key, so the three indices must differ.
            shValueColumnNotResize.Add(AverageColumn.Index, False)
            shValueColumnNotResize.Add(MinColumn.Index, False)
            shValueColumnNotResize.Add(RankColumn.Index, False)

            'call print drid for preview
            GesFineBdd.BddMod.oPrintGrid.PrintPreview(stPluginName, New DataGridView() {TrendGrid}, BddMod.DGVType.GesFine, GesFineBdd.BddMod.PrintingProfiles_GetItemChecked(ReportDropDown), CType(Nothing, System.Drawing.Bitmap), shValueColumnNotResize)

            shValueColumnNotResize = Nothing
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, Messages.ap(1433797717), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub


End Class
