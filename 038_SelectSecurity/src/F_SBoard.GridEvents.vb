' Shows a list of securities in a virtual-mode grid and handles the user's actions on it. Cell
' values and tooltips are built on demand from the ct83 table of GFBdd.oDataSetMain, looking up
' branch, operator, classification and alert rows in other tables; Get_AlertSummary builds the
' alert text that both use. Checkbox edits and select-all write the select flag to both ct83 and
' ct81, matching rows by security id. Opening a security goes through oFormSM's tree to find its
' SecurityStock, hands it to a plugin form together with an action chosen from the clicked column,
' then reloads the list and reselects the row. Column width, order and sort are saved to the ct89
' XML key, and SecurityVariable.bGlobalInProgress set to True silences the value, tooltip and save
' handlers during bulk changes.
Imports GFBdd = GesFineBdd.BddMod
Imports PUInter = PluginUIInterface

Partial Public Class F_SBoard
    Inherits System.Windows.Forms.Form

    '       Variable
    Private bFormActive As Boolean
    ''' <summary>
    ''' The list key passed back to Load_List when the grid is reloaded after the details form
    ''' closes.
    ''' </summary>
    Private sCurrentList As String

    '       Control
    Private oTreeClassification As System.Windows.Forms.TreeView
    ''' <summary>
    ''' One classification root id per top-level node of oTreeClassification, at the same index.
    ''' </summary>
    Private sClassificationIds As String()

    '       Libellé
    Private Sub Open_SecurityDetails()

        Dim oRowSelect As DataRow
        Dim oAction As GFBdd.SItem
        Dim oRefStock As GFBdd.SecurityStock
        Dim iRow As Integer
        Dim iCol As Integer
        Dim iId As Integer

        Try
            ' Starts at enum value 0, so a selection in a column not listed below still opens the
            ' form, with that default action.
            oAction = CType(0, GFBdd.SItem)

            '       Select Action
            If DataGridView1.SelectedCells IsNot Nothing Then
                If DataGridView1.SelectedCells.Count > 0 Then

                    ' Only the first selected cell's column decides the action, even when several
                    ' cells are selected.
                    iCol = DataGridView1.SelectedCells(0).ColumnIndex

                    ' The AlertMessage column maps to rSell and Classification to rBuy. Branch,
                    ' date, operator, currency and BuyCount go to the text details, while the
                    ' other count columns go to the graph details.
                    If iCol = cGrid_Col_AlertMessage.Index Then
                        oAction = GFBdd.SItem.rSell
                    ElseIf iCol = cGrid_Col_Classification.Index Then
                        oAction = GFBdd.SItem.rBuy
                    ElseIf iCol = cGrid_Col_BuyCount.Index OrElse iCol = cGrid_Col_Branch.Index OrElse iCol = cGrid_Col_ReportDate.Index _
                    OrElse iCol = cGrid_Col_OpId.Index OrElse iCol = cGrid_Col_Curren.Index Then
                        oAction = GFBdd.SItem.rDetailsTxt
                    ElseIf iCol = cGrid_Col_SellCount.Index OrElse iCol = cGrid_Col_TradCount.Index OrElse iCol = cGrid_Col_Count.Index Then
                        oAction = GFBdd.SItem.rDetailsGraph
                    End If

                End If
            End If

            '       Get DataRow
            oRowSelect = GFBdd.DGV_Get_DataRowSelected(DataGridView1, ct83, 0)

            ' Nothing happens when no row is selected or the row cannot be matched. The grid is
            ' not reloaded in that case.
            If oRowSelect IsNot Nothing Then
                ' The tree under the current list's id node holds one child per security, keyed by
                ' the security id text, with the SecurityStock stored in its Tag.
                If oFormSM.TreeView1.Nodes(oSecurityList.iIdList.ToString) IsNot Nothing Then

                    With oFormSM.TreeView1.Nodes(oSecurityList.iIdList.ToString).Nodes
                        iId = CInt(oRowSelect(gl_dtcId))

                        If .Item(iId.ToString) IsNot Nothing Then

                            oRefStock = CType(oFormSM.TreeView1.Nodes(oSecurityList.iIdList.ToString).Nodes(CInt(oRowSelect(gl_dtcId)).ToString).Tag, GFBdd.SecurityStock)

                            ' Only a stock with a positive iIdSecurity opens the details form.
                            ' With zero or a negative value the grid is not reloaded.
                            If oRefStock.iIdSecurity > 0 Then

                                ' Cleared so that enabled-state changes made to the grid while the
                                ' details form is shown do not trigger the MultiSelect toggle.
                                bFormActive = False

                                ' The plugin gets this form's handle and an object array of the
                                ' stock, the chosen action and Nothing. The list is reloaded only
                                ' after this call returns.
                                CType(GFBdd.Get_Plugin(ct19, True), PUInter.IPlugin).OpenForm1( _
                                    GFBdd.FormType.rDetailsTxt, _
                                    Me.Handle, _
                                    {oRefStock, _
                                     oAction, _
                                     Nothing})

                                '       Reload data
                                bFormActive = True
                                ' Lets pending window messages run before the reload, so the grid
                                ' repaints after the details form is gone.
                                System.Windows.Forms.Application.DoEvents()
                                ' The top visible row is saved before Load_List rebuilds the data.
                                ' DGV_SelectLineFromId then finds the row whose IdSecurity cell
                                ' matches this security and can restore the scroll position.
                                iRow = DataGridView1.FirstDisplayedScrollingRowIndex
                                Load_List(sCurrentList)
                                GFBdd.DGV_SelectLineFromId(oRefStock.iIdSecurity.ToString, cGrid_Col_IdSecurity.Index, DataGridView1, iRow)
                            End If

                        End If
                    End With
                End If
            End If

        Catch ex As Exception
            ' Restored here too, so a failure while the plugin form is open does not leave the
            ' MultiSelect toggle turned off.
            bFormActive = True
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets every row's select flag to pbState. Only rows that hold the opposite value are edited;
    ''' for example, with pbState True, rows already True are skipped and False rows are flipped in
    ''' ct83 and in ct81.
    ''' </summary>
    Private Sub Set_SelectAll(ByVal pbState As Boolean)

        Dim oRow As DataRow

        Try

            For Each oRow In GFBdd.oDataSetMain.Tables(ct83).Rows
                If CBool(oRow.Item(gl_dtcSelect)) = Not pbState Then
                    oRow.BeginEdit()
                    oRow.Item(gl_dtcSelect) = pbState
                    oRow.EndEdit()

                    ' oRow is reused to hold the matching ct81 row, found through the primary key
                    ' by the same id. For Each gives oRow the next ct83 row on each pass, so the
                    ' loop still moves through ct83.
                    oRow = GFBdd.oDataSetMain.Tables(ct81).Rows.Find(oRow.Item(gl_dtcId))
                    oRow.BeginEdit()
                    oRow.Item(gl_dtcSelect) = pbState
                    oRow.EndEdit()
                End If
            Next

            ' Changes are committed once, after the loop, so no row is left in the Modified state.
            GFBdd.oDataSetMain.Tables(ct83).AcceptChanges()
            GFBdd.oDataSetMain.Tables(ct81).AcceptChanges()

            ' In virtual mode the grid does not see table edits by itself. Invalidating column 0
            ' makes it ask CellValueNeeded again for the checkbox values.
            DataGridView1.InvalidateColumn(0)
            ' Moves the focus to ComboBoxBranch and off the grid.
            ComboBoxBranch.Select()

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct43, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Reset_Criteria()

        '       Reset differents criterias
        Try

            ' While this is True, changing the controls below does not fire this file's grid
            ' value, tooltip or layout-save handlers. Apply_Filter then runs once, after the flag
            ' has been cleared.
            SecurityVariable.bGlobalInProgress = True
            ' A SelectedIndex of -1 clears each combo box's selection and the
            ' product-characteristic text is emptied, so every criterion is left blank.
            cbo_Method.SelectedIndex = -1
            ComboBoxCountry.SelectedIndex = -1
            ComboBoxBranch.SelectedIndex = -1
            txt_ProdCharacter.Text = String.Empty
            ComboBoxAlertSignal.SelectedIndex = -1
            ComboBoxAlertSType.SelectedIndex = -1
            ComboBoxKind.SelectedIndex = -1
            SecurityVariable.bGlobalInProgress = False

            Apply_Filter()

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    '       Delegate
    Private Sub DataGridView1_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        ' Fills each grid cell on request. e.RowIndex is used directly as a row position in ct83,
        ' so grid rows follow the table's row order. Out-of-range rows, a missing table and a set
        ' bGlobalInProgress flag all leave e.Value unset.
        Dim oRowBase As DataRow
        Dim sValue As String
        Dim sValue2 As String
        Dim oRowTmp As DataRow
        Dim oRow As DataRow
        Dim oRowAlert() As DataRow
        Dim sAlert As String

        '       Initialise Value inside cell
        Try

            '       Verify Security
            If SecurityVariable.bGlobalInProgress = False Then

                '       Verify Table
                If GFBdd.oDataSetMain.Tables(ct83) IsNot Nothing Then

                    '       Verify Index
                    If e.RowIndex < GFBdd.oDataSetMain.Tables(ct83).Rows.Count Then
                        oRowBase = GFBdd.oDataSetMain.Tables(ct83).Rows(e.RowIndex)

                        Select Case e.ColumnIndex
                            Case cGrid_Col_Select.Index
                                e.Value = oRowBase.Item(gl_dtcSelect)

                            Case cGrid_Col_Score.Index
                                ' DBNull.ToString gives an empty string, so a null score shows the
                                ' ct84 icon and any non-empty score shows ct85. The Reco column
                                ' applies the same rule to gl_dtcScore2.
                                sValue = oRowBase.Item(gl_dtcScore).ToString
                                If sValue <> String.Empty Then
                                    e.Value = GFBdd.oIcon.ImageList_item.Images.Item(ct85)
                                Else
                                    e.Value = GFBdd.oIcon.ImageList_item.Images.Item(ct84)
                                End If
                            Case cGrid_Col_Reco.Index
                                sValue2 = oRowBase.Item(gl_dtcScore2).ToString
                                If sValue2 <> String.Empty Then
                                    e.Value = GFBdd.oIcon.ImageList_item.Images.Item(ct85)
                                Else
                                    e.Value = GFBdd.oIcon.ImageList_item.Images.Item(ct84)
                                End If
                            Case cGrid_Col_FullName.Index
                                e.Value = oRowBase.Item(gl_dtcDisplay).ToString
                            Case cGrid_Col_Product.Index
                                e.Value = oRowBase.Item(gl_dtcProduct).ToString
                            Case cGrid_Col_ProductCharac.Index
                                If oRowBase.Item(gl_dtcProductCharac) IsNot DBNull.Value Then
                                    e.Value = oRowBase.Item(gl_dtcProductCharac).ToString
                                End If
                            Case cGrid_Col_Risk.Index
                                ' A risk value of exactly 1 gives the ct86 icon and any other
                                ' value gives ct87.
                                If CInt(oRowBase.Item(gl_dtcRisk)) = 1 Then
                                    e.Value = GFBdd.oIcon.ImageList_s.Images.Item(ct86) 'info
                                Else
                                    e.Value = GFBdd.oIcon.ImageList_s.Images.Item(ct87) 'warning
                                End If
                            Case cGrid_Col_Kind.Index
                                ' Only kind 2 shows text (ct88). For every other kind the cell
                                ' stays blank.
                                If CInt(oRowBase.Item(gl_dtcKind)) = 2 Then
                                    e.Value = ct88
                                End If
                            Case cGrid_Col_Branch.Index
                                If oRowBase.Item(gl_dtcBranch) IsNot DBNull.Value Then
                                    ' The branch id is looked up by primary key in ct105 and its
                                    ' display text is shown. A null id or an unknown id leaves the
                                    ' cell blank.
                                    oRowTmp = GFBdd.oDataSetMain.Tables(ct105).Rows.Find(CInt(oRowBase.Item(gl_dtcBranch)))
                                    If oRowTmp IsNot Nothing Then
                                        e.Value = oRowTmp.Item(gl_dtcDisplay).ToString
                                    End If
                                End If
                            Case cGrid_Col_ReportDate.Index
                                ' The report date is shown only when an operator id is also
                                ' present, so a date with no operator stays hidden.
                                If oRowBase.Item(gl_dtcReportDate) IsNot DBNull.Value AndAlso oRowBase.Item(gl_dtcOpId) IsNot DBNull.Value Then
                                    e.Value = oRowBase.Item(gl_dtcReportDate).ToString
                                End If
                            Case cGrid_Col_OpId.Index
                                If oRowBase.Item(gl_dtcOpId) IsNot DBNull.Value Then
                                    ' The operator id is looked up by primary key in ct108 and its
                                    ' display text is shown. When no row matches, the cell stays
                                    ' blank.
                                    oRow = GFBdd.oDataSetMain.Tables(ct108).Rows.Find(CInt(oRowBase.Item(gl_dtcOpId)))
                                    If oRow IsNot Nothing Then
                                        e.Value = oRow.Item(gl_dtcDisplay).ToString
                                    End If
                                End If
                            Case cGrid_Col_Curren.Index
                                If oRowBase.Item(gl_dtcCurren) IsNot DBNull.Value Then
                                    e.Value = oRowBase.Item(gl_dtcCurren).ToString
                                End If
                            Case cGrid_Col_Classification.Index
                                ' The label comes from the classification tree, the ct96 table and
                                ' the root ids for this security id.
                                e.Value = GFBdd.Get_ClassificationListSubClassLabel(oTreeClassification, ct96, sClassificationIds, CInt(oRowBase.Item(gl_dtcId)), 0)
                            Case cGrid_Col_AlertMessage.Index
                                ' The filter expression is built from the security id, for example
                                ' id 42 gives the gl_dtcIdSecurity column name followed by "=42".
                                ' With two or more alerts, the cell shows the ct50 text and a
                                ' space, then the summary of the first alert only; the tooltip
                                ' lists them all.
                                oRowAlert = GFBdd.oDataSetMain.Tables(ct100).Select(gl_dtcIdSecurity & "=" & CInt(oRowBase.Item(gl_dtcId)))
                                If oRowAlert.Length > 0 Then
                                    sAlert = String.Empty
                                    If oRowAlert.Length > 1 Then
                                        sAlert = GFBdd.oRM.GetString(ct50) & GFBdd.SpaceEx(1)
                                    End If
                                    e.Value = sAlert & Get_AlertSummary(GFBdd.Get_SecurityAlertStructureFRomDatarow(oRowAlert(0)), CType(CInt(oRowBase.Item(gl_dtcKind)), GFBdd.SKind), oRowBase.Item(gl_dtcProduct).ToString)
                                End If
                            Case cGrid_Col_BuyCount.Index
                                ' The four count columns are read by the column names ct241 to
                                ' ct244 and converted to Integer.
                                e.Value = CInt(oRowBase.Item(ct241))
                            Case cGrid_Col_SellCount.Index
                                e.Value = CInt(oRowBase.Item(ct242))
                            Case cGrid_Col_TradCount.Index
                                e.Value = CInt(oRowBase.Item(ct243))
                            Case cGrid_Col_Count.Index
                                e.Value = CInt(oRowBase.Item(ct244))
                            Case cGrid_Col_IdSecurity.Index
                                ' The id shown here is what CellValuePushed and
                                ' DGV_SelectLineFromId read back to identify a row.
                                e.Value = CInt(oRowBase.Item(gl_dtcId))
                        End Select
                    End If
                End If
            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub
    Private Sub DataGridView1_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        '       Update Selected security
        Dim bValue As Boolean
        ' Receives the committed checkbox value and writes it into both tables. Only the Select
        ' column is handled, and header rows (index -1) are ignored.
        Dim iIndex As Integer
        Dim oRowsecurity As DataRow

        Try

            If e.RowIndex >= 0 Then

                '       Verify Index
                If e.ColumnIndex = cGrid_Col_Select.Index Then

                    bValue = CBool(e.Value)
                    ' The security id is read back from the grid's IdSecurity cell, which
                    ' CellValueNeeded fills from gl_dtcId.
                    iIndex = CInt(DataGridView1.Rows(e.RowIndex).Cells(cGrid_Col_IdSecurity.Index).Value)

                    '       Update dataSet
                    oRowsecurity = GFBdd.oDataSetMain.Tables(ct81).Rows.Find(iIndex)
                    ' ct81 is updated first, then ct83. When the id is missing from ct81, neither
                    ' table changes. Each row is committed at once with AcceptChanges.
                    If oRowsecurity IsNot Nothing Then

                        oRowsecurity.BeginEdit()
                        oRowsecurity.Item(gl_dtcSelect) = bValue
                        oRowsecurity.EndEdit()
                        oRowsecurity.AcceptChanges()

                        '       Update temporary dataset
                        oRowsecurity = GFBdd.oDataSetMain.Tables(ct83).Rows.Find(iIndex)
                        oRowsecurity.BeginEdit()
                        oRowsecurity.Item(gl_dtcSelect) = bValue
                        oRowsecurity.EndEdit()
                        oRowsecurity.AcceptChanges()


                    End If

                End If

            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub DataGridView1_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)

        Dim oRowBase As DataRow
        Dim sValue As String
        Dim iInd As Integer
        Dim oRow() As DataRow
        Dim sListFilter As String
        Dim sQuery As String
        Dim oRowAlert() As DataRow
        Dim sListFilterAggr As String
        Dim oRowItem As DataRow

        '       Initialise Value inside cell
        Try

            If SecurityVariable.bGlobalInProgress = False Then

                '       Verify Index
                If e.RowIndex >= 0 AndAlso _
                    e.ColumnIndex >= 0 AndAlso _
                    GFBdd.oDataSetMain.Tables(ct83) IsNot Nothing AndAlso _
                    e.RowIndex < GFBdd.oDataSetMain.Tables(ct83).Rows.Count Then

                    ' Uses the same row position in ct83 as CellValueNeeded, so tooltips describe
                    ' the row that is displayed.
                    oRowBase = GFBdd.oDataSetMain.Tables(ct83).Rows(e.RowIndex)
                    If e.ColumnIndex = cGrid_Col_Score.Index Then
                        '       Score
                        If oRowBase.Item(gl_dtcScore) IsNot DBNull.Value Then
                            e.ToolTipText = oRowBase.Item(gl_dtcScore).ToString
                        End If

                    ElseIf e.ColumnIndex = cGrid_Col_Reco.Index Then
                        '       Score
                        If oRowBase.Item(gl_dtcScore2) IsNot DBNull.Value Then
                            e.ToolTipText = oRowBase.Item(gl_dtcScore2).ToString
                        End If

                    ElseIf e.ColumnIndex = cGrid_Col_Risk.Index Then
                        '       Risk Text
                        If CInt(oRowBase.Item(gl_dtcRisk)) = 1 Then
                            ' Risk 1 uses resource "165" and any other risk value uses "166",
                            ' matching the two icons.
                            e.ToolTipText = GFBdd.oRM.GetString("165")
                        Else
                            e.ToolTipText = GFBdd.oRM.GetString("166")
                        End If

                    ElseIf e.ColumnIndex = cGrid_Col_Kind.Index Then
                        If CInt(oRowBase.Item(gl_dtcKind)) = 2 Then
                            e.ToolTipText = GFBdd.oRM.GetString(ct168)
                        End If

                    ElseIf e.ColumnIndex = cGrid_Col_Classification.Index Then
                        '       Classification
                        sValue = String.Empty
                        ' Builds one line per classification root. The security's ct96 rows become
                        ' a where-clause, and Get_ListFilter narrows it to the current root. A
                        ' single id shows that child node's text; an empty result or several
                        ' comma-separated ids show resource "169". Example with two roots:
                        ' "RootA", CEx34, "Child" on the first line, and "RootB", CEx34, the "169"
                        ' text on the second.
                        For iInd = 0 To sClassificationIds.Length - 1
                            oRow = GFBdd.oDataSetMain.Tables(ct96).Select(gl_dtcIdSecurity & "=" & CInt(oRowBase.Item(gl_dtcId)))
                            sQuery = GFBdd.Get_SQLWhereFromDataRow(gl_dtcIdClassification, oRow, False)
                            sListFilter = GFBdd.Get_ListFilter(sQuery, sClassificationIds(iInd), GFBdd.FilterType.rClass)
                            If sListFilter <> String.Empty Then
                                If sListFilter.Split(","c).Length = 1 Then
                                    sValue = sValue & System.Environment.NewLine & oTreeClassification.Nodes(iInd).Text & GFBdd.SpaceEx(1) & CEx34 & GFBdd.SpaceEx(1) & oTreeClassification.Nodes(iInd).Nodes(sListFilter).Text
                                Else
                                    sValue = sValue & System.Environment.NewLine & oTreeClassification.Nodes(iInd).Text & GFBdd.SpaceEx(1) & CEx34 & GFBdd.SpaceEx(1) & GFBdd.oRM.GetString("169")
                                End If
                            Else
                                sValue = sValue & System.Environment.NewLine & oTreeClassification.Nodes(iInd).Text & GFBdd.SpaceEx(1) & CEx34 & GFBdd.SpaceEx(1) & GFBdd.oRM.GetString("169")
                            End If
                        Next
                        If sValue <> String.Empty Then
                            ' Each line was added with a NewLine first. Dropping the first two
                            ' characters removes the leading CR LF, so the tooltip does not start
                            ' with a blank line.
                            sValue = sValue.Substring(2)
                        End If
                        e.ToolTipText = sValue

                    ElseIf e.ColumnIndex = cGrid_Col_AlertMessage.Index Then
                        '       AlertMessage
                        oRowAlert = GFBdd.oDataSetMain.Tables(ct100).Select(gl_dtcIdSecurity & "=" & CInt(oRowBase.Item(gl_dtcId)))
                        ' A tooltip is given only when there are two or more alerts, one summary
                        ' per line. A single alert is already shown in full in the cell.
                        If oRowAlert.Length > 1 Then
                            sListFilterAggr = String.Empty
                            For Each oRowItem In oRowAlert
                                sListFilterAggr = sListFilterAggr & System.Environment.NewLine & Get_AlertSummary(GFBdd.Get_SecurityAlertStructureFRomDatarow(oRowItem), CType(CInt(oRowBase.Item(gl_dtcKind)), GFBdd.SKind), oRowBase.Item(gl_dtcProduct).ToString)
                            Next
                            e.ToolTipText = sListFilterAggr.Substring(2)
                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Works on the grid's current selection, not on the clicked cell passed in e.
        Open_SecurityDetails()
    End Sub
    Private Sub DataGridView1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        If e.RowIndex >= 0 Then
            If e.ColumnIndex = cGrid_Col_Select.Index Then
                ' Ends the edit as soon as the mouse is released on a checkbox, so the new value
                ' is committed and reaches CellValuePushed without the user leaving the cell.
                DataGridView1.EndEdit()
            End If
        End If

    End Sub
    Private Sub DataGridView1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        '       Bug lié au fait que GridView Disabled est translucide de temps en tempts
        If bFormActive = True Then
            ' Switching MultiSelect off and back on makes the grid refresh its drawing. This is
            ' skipped while bFormActive is False.
            DataGridView1.MultiSelect = False
            DataGridView1.MultiSelect = True
        End If

    End Sub
    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)

        '       Sauvegarde l'affichage de l'actif
        Dim sDisplay As String

        Try
            '       Save event
            If SecurityVariable.bGlobalInProgress = False Then
                ' Reads the saved layout string from the ct89 key, updates this column's width in
                ' it and writes it back. Nothing is saved during bulk changes.
                sDisplay = GFBdd.GetXml_KeyString(GFBdd.XmlDocReference, ct89, ct19)
                GFBdd.DGV_Set_DisplayColumnWidth(sDisplay, e.Column.Index, e.Column.Width)
                GFBdd.SetXml_KeyValue(ct89, sDisplay, ct19)
            End If
        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub DataGridView1_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)

        '       Sauvegarde l'affichage de l'actif
        Dim sDisplay As String

        Try
            '       Save event
            If SecurityVariable.bGlobalInProgress = False Then
                sDisplay = GFBdd.GetXml_KeyString(GFBdd.XmlDocReference, ct89, ct19)
                ' Rebuilds the saved order from the display index of every column, not only the
                ' one that moved.
                GFBdd.DGV_Set_DisplayColumnIndex(DataGridView1.Columns, sDisplay)
                GFBdd.SetXml_KeyValue(ct89, sDisplay, ct19)
            End If
        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub DataGridView1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        '       Sauvegarde l'affichage de l'actif
        Dim sDisplay As String

        Try
            ' Only columns with Programmatic sort mode respond. A click on any other header does
            ' nothing here.
            If DataGridView1.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.Programmatic Then

                ' Runs a static routine from the plugin file ct114 in the application directory,
                ' passing the ct116 resource text and True. It runs before the glyph and sort are
                ' applied.
                GFBdd.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ct114), ct113, ct115, {GFBdd.oRM.GetString(ct116), True})
                GFBdd.DGV_Set_ColumnWithGlyph(DataGridView1, e.ColumnIndex)

                '       Save event
                sDisplay = GFBdd.GetXml_KeyString(GFBdd.XmlDocReference, ct89, ct19)
                ' The column index and its new glyph direction are saved, so the sort can be
                ' restored from the ct89 key.
                GFBdd.DGV_Set_DisplayColumnSort(DataGridView1.Columns, sDisplay, e.ColumnIndex, DataGridView1.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection)
                GFBdd.SetXml_KeyValue(ct89, sDisplay, ct19)

                '       Sort
                SecuritySetting.bOnlySortData = True
                Apply_Filter()

            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Right-button row selection is handled entirely by DGV_SelectMouseRight.
        GFBdd.DGV_SelectMouseRight(DataGridView1, e)
    End Sub

    ''' <summary>
    ''' Fills the ct171 format string with three parts: the signal word (ct39 for upper, ct40 for
    ''' lower, blank otherwise), the value text and a date-status text. An absolute value adds the
    ''' product only for strategies. An evolution shows the formatted value, ct49, the lowercased
    ''' ct45 text and the start date. On any error it shows a dialog and returns an empty string.
    ''' </summary>
    Private Function Get_AlertSummary(ByVal pAlert As GFBdd.SecurityAlert, ByVal psKind As GFBdd.SKind, ByVal psProduct As String) As String

        '       Calcul la chaine résumé à afficher pour une alerte
        Dim sSignal As String
        Dim sSignalValue As String
        Dim sSignalDate As String
        Dim sSpace As String
        Dim sResult As String

        Try

            '       Signal
            sSignal = String.Empty
            Select Case pAlert.oSignal
                Case GFBdd.SASignal.rUpper
                    sSignal = GFBdd.oRM.GetString(ct39)
                Case GFBdd.SASignal.rLower
                    sSignal = GFBdd.oRM.GetString(ct40)
            End Select

            '       Signal Value
            sSignalValue = String.Empty
            Select Case pAlert.oTypeValue
                Case GFBdd.SAType.rAbs
                    '       Product for strategy only
                    If psKind = GFBdd.SKind.sStrategy Then
                        sSpace = GFBdd.SpaceEx(1) & psProduct
                    Else
                        sSpace = String.Empty
                    End If
                    sSignalValue = pAlert.dcValue.ToString & sSpace
                Case GFBdd.SAType.rEvol
                    sSignalValue = GFBdd.FormatNumber_Transaction(pAlert.dcValue, 15, 0, True, True) & GFBdd.SpaceEx(1) & ct49 & GFBdd.SpaceEx(1) & GFBdd.oRM.GetString(ct45).ToLower & GFBdd.SpaceEx(1) & pAlert.dDateBegin.ToShortDateString
            End Select

            '       Signal Date
            sSignalDate = String.Empty
            ' An end date that is set and earlier than today selects ct220. Date.MinValue (no end
            ' date) or an end date of today or later selects ct219; for example, yesterday's end
            ' date gives ct220.
            If pAlert.dDateEnd <> Date.MinValue AndAlso pAlert.dDateEnd < Date.Today Then
                sSignalDate = GFBdd.oRM.GetString(ct220)
            Else
                sSignalDate = GFBdd.oRM.GetString(ct219)
            End If

            sResult = [String].Format(GFBdd.oRM.GetString(ct171), sSignal, sSignalValue, sSignalDate)

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ct19, MessageBoxButtons.OK, MessageBoxIcon.None)
            sResult = String.Empty
        End Try

        Return sResult

    End Function

    '       Form fonction
    Private Sub ContextMenuStrip1_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        ' Lets pending messages, such as repainting the area the menu covered, run before the
        ' chosen menu action.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    '       Contextual MEnu
    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same path as a double-click: it opens the details for the current selection.
        Open_SecurityDetails()
    End Sub
    Private Sub ToolStripMenuItemReset_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clears all filter criteria and reapplies the filter once.
        Reset_Criteria()
    End Sub

End Class
