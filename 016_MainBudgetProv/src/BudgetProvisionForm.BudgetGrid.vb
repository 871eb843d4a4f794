' Builds and fills the provisional budget tree grid for one year. BuildBudgetGrid creates or
' reuses the TreeGridView held in MainPanel and has TGV_BuildTreeCat lay out the category tree.
' TraverseNodesByLevel and FillNodeValues then fill the leaf rows from the budget plan table and,
' for months up to the current one, from the monthly condensed history table. ApplyGroupTraversal
' calls UpdateGroupTotals one level at a time, deepest first, so each parent sums children whose
' totals are already written. The steps share values only through grid cells: 1 budget, 2 budget
' share, 3 budget to date, 4 history, 5 history share, 6 difference, 7 relative difference, 8
' operation count, 9 comment.
Imports AdvancedDataGridView
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports GesFineClass
Imports GesFineMsg.MsgMod

Partial Public Class BudgetProvisionForm
    Inherits Form

#Region "Fields/Properties"

#End Region

#Region "TreeGridView MyCat"
    ''' <summary>
    ''' Rebuilds the grid content for iYear: either a fresh grid is created and wired, or the
    ''' existing one is emptied and reused, then the tree is filled, totalled and its expansion
    ''' restored.
    ''' </summary>
    Private Sub BuildBudgetGrid(ByVal iTree As TreeView, ByVal iYear As Integer)

        Try
            ' The build flag is set for the whole build and cleared on both the normal and the
            ' exception path, so it cannot stay set after a failed build.
            BRVariable.bTGVBuildInProgress = True
            Dim stNodeExpandText As String = String.Empty

            Dim TGV As AdvancedDataGridView.TreeGridView
            ' A new grid is created when the panel is still empty, and on every call when running
            ' under Mono; otherwise the existing grid is reused.
            If MainPanel.Controls.Count = 0 OrElse bRunUnderMono Then
                ' The expansion state must be read from the old grid before the panel is cleared
                ' below, and only when saved parameters are pending.
                If MainPanel.Controls.Count = 1 AndAlso BPSetting.stParametersSaved1 <> String.Empty Then

                    stNodeExpandText = BddMod.TreeGridView_GetNodeExpand(CType(Me.MainPanel.Controls(0), AdvancedDataGridView.TreeGridView))
                End If
                TGV = TGV_BuildTGVBP()

                TGV.ContextMenuStrip = Me.ContextMenu_BP
                TGV.ShowLines = False

                ' Handlers are attached only to a newly created grid; the reuse path keeps the
                ' handlers it already has, so they are never attached twice.
                AddHandler TGV.ColumnWidthChanged, AddressOf Me.SaveColumnWidth
                AddHandler TGV.ColumnDisplayIndexChanged, AddressOf Me.RestoreColumnOrder

                AddHandler TGV.CellValueChanged, AddressOf Me.HandleAmountCellChanged
                AddHandler TGV.EditingControlShowing, AddressOf Me.AttachAmountKeyPress

                AddHandler TGV.LostFocus, AddressOf Me.ResetMultiSelect

                AddHandler TGV.CellContentClick, AddressOf Me.OpenAccountBookOnClick
                AddHandler TGV.CellMouseEnter, AddressOf Me.ShowLinkHover
                AddHandler TGV.CellMouseLeave, AddressOf Me.ClearLinkHover

                ApplyGridHeaders(Me, TGV)

                Call DGV_Apply_DisplayColumn(TGV.Columns, GetXml_KeyString(XmlDocReference, stScreen_BP, str_Budget_Title), BRVariable.bGlobalInProgress)

                ' The old grid is removed before the new one is parented, so the panel holds at
                ' most one control and Controls(0) stays the grid.
                If MainPanel.Controls.Count > 0 Then
                    MainPanel.Controls.Clear()
                End If
                TGV.Parent = Me.MainPanel
            Else
                ' Reuse path: the panel's single control is assumed to be the TreeGridView.
                TGV = CType(Me.MainPanel.Controls(0), AdvancedDataGridView.TreeGridView)

                If BPSetting.stParametersSaved1 <> String.Empty Then

                    stNodeExpandText = BddMod.TreeGridView_GetNodeExpand(TGV)
                End If

                ' Nodes are cleared but columns are kept; only the first column header follows the
                ' current grouping choice.
                TGV.Nodes.Clear()
                TGV.Columns(0).HeaderText = Me.CB_BP_GroupingBy.SelectedItem.ToString

            End If

            If _isLoading = True Then

                Dim iMonthStartMax As Integer = 0
                'Si Le tableau contient des lignes alors construction des Noeud (sinon on passe)
                If oDataSetMain.Tables(BPHolder.gc_Table) IsNot Nothing AndAlso iYear <> 0 Then
                    If oDataSetMain.Tables(BPHolder.gc_Table).Rows.Count > 0 Then
                        Dim bFlagDevise As Boolean
                        Dim iCatLevel As Integer
                        ' The first row's BDBPSUBCAT value decides the tree depth for the whole
                        ' table: without subcategories leaves are filled below level 2 nodes
                        ' (iCatLevel 3), with them below level 3 nodes (iCatLevel 4).
                        If CBool(oDataSetMain.Tables(BPHolder.gc_Table).Rows(0)(FDBT.cFdbT_Budget_Plan.BDBPSUBCAT.ToString)) = False Then
                            bFlagDevise = False
                            iCatLevel = 3
                        Else
                            bFlagDevise = True
                            iCatLevel = 4
                        End If

                        ' The tree is built for the whole calendar year of the budget holder, 1
                        ' January to 31 December.
                        Call TGV_BuildTreeCat(iTree, TGV.Nodes, CType(CB_BP_GroupingBy.SelectedIndex, BudgetGroupingBy), bFlagDevise, _
                                          BudgetType.Provisionnel, _
                                          New Date(Me._budgetHolder.iYear, 1, 1), New Date(Me._budgetHolder.iYear, 12, 31))

                        ' Leaf values must exist before any totals are computed, because
                        ' UpdateGroupTotals reads them back from the cells.
                        Call TraverseNodesByLevel(TGV.Nodes, iCatLevel, iYear)
                        iMonthStartMax = iCatLevel


                        ' Totals go from the deepest level up to 1, so each parent sums children
                        ' already totalled; with iCatLevel 4 the passes run for levels 4, 3, 2 and
                        ' 1.
                        For i As Integer = iMonthStartMax To 1 Step -1
                            Call ApplyGroupTraversal(TGV, TGV.Nodes, CType(CB_BP_GroupingBy.SelectedIndex, BudgetGroupingBy), i, iYear)
                        Next


                        ' Without a saved expansion state, Type and Category groupings open a
                        ' default expansion; any other grouping stays as built.
                        If BPSetting.stParametersSaved1 = String.Empty OrElse stNodeExpandText = String.Empty Then

                            Select Case CB_BP_GroupingBy.SelectedIndex

                                Case BudgetGroupingBy.Type, BudgetGroupingBy.Category

                                    Call TreeGridView_Expand1Level(TGV, 4)
                            End Select
                        Else
                            Call TreeGridView_SetNodeExpand(TGV, stNodeExpandText)
                        End If
                    End If
                End If
            End If

            ' The saved parameters are used once; later rebuilds no longer capture or restore the
            ' expansion until they are set again.
            BPSetting.stParametersSaved1 = String.Empty

            ' Clears the selection the grid gives its first visible cell.
            If TGV.FirstDisplayedCell IsNot Nothing Then TGV.FirstDisplayedCell.Selected = False
            BRVariable.bTGVBuildInProgress = False
        Catch ex As Exception
            BRVariable.bTGVBuildInProgress = False

            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, str_Budget_Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Recursively visits every node and fills the children of each node sitting one level above
    ''' iMonthStart, which are the leaf rows that carry the month and category tags.
    ''' </summary>
    Private Sub TraverseNodesByLevel(ByVal iNodes As TreeGridNodeCollection, ByVal iMonthStart As Integer, ByVal iYear As Integer)

        Try

            For Each iNode As TreeGridNode In iNodes
                If iNode.Level = iMonthStart - 1 Then
                    Call FillNodeValues(iNode.Nodes, iYear)
                End If
                ' Recursion goes on into every child, whatever its level, so matching nodes are
                ' found in all branches.
                Call TraverseNodesByLevel(iNode.Nodes, iMonthStart, iYear)
            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, str_Budget_Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the leaf rows of one collection: budget, comment and plan id from the plan table,
    ''' then, for months up to the current month, history, difference and relative difference.
    ''' </summary>
    Private Sub FillNodeValues(ByVal iNodes As TreeGridNodeCollection, ByVal iYear As Integer)


        Try


            Dim oAutoClass As BudgetTag
            Dim drTmp As DataRow = Nothing
            Dim drTmp2 As DataRow = Nothing
            Dim stCatId As String
            Dim decPlannedAmount As Decimal = 0

            Dim decBudgetAmount As Decimal = 0

            Dim decRealiseLastYear As Decimal = 0

            Dim decHistoryAmount As Decimal = 0
            Dim decNumberOpeHistoryAmount As Decimal = 0

            Dim decHistoryTotal As Decimal = 0
            Dim decNumberOpeTotal As Decimal = 0

            ' Months are compared by their first day, so the whole current month counts as
            ' elapsed.
            Dim dtCurrentMonth As New Date(Date.Today.Year, Date.Today.Month, 1)

            For Each iNode As TreeGridNode In iNodes

                Dim currentNodeTag As Object = CType(iNode, System.Windows.Forms.DataGridViewBand).Tag
                ' Each node must carry a BudgetTag; a node without one raises an exception that
                ' ends the loop and is shown in the message dialog.
                oAutoClass = If(currentNodeTag Is Nothing, Nothing, CType(currentNodeTag, BudgetTag))

                ' The lookup key uses the subcategory id when set and falls back to the category
                ' id when it is 0.
                If oAutoClass.iIdSubCategory = 0 Then
                    stCatId = oAutoClass.iIdCategory.ToString
                Else
                    stCatId = oAutoClass.iIdSubCategory.ToString
                End If



                ' Look for the category in the corresponding table
                drTmp = oDataSetMain.Tables(BPHolder.gc_Table).Rows.Find(New Object() {oAutoClass.iMonth, stCatId})
                If drTmp IsNot Nothing Then

                    ' A zero budget leaves column 1 empty, which later totals read as "no value".
                    decBudgetAmount = CType(drTmp(FDBT.cFdbT_Budget_Plan.BPAMTBUD.ToString), Decimal)
                    If decBudgetAmount <> 0 Then
                        iNode.Cells(1).Value = FormatNumber_Transaction(decBudgetAmount, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)

                        decPlannedAmount += decBudgetAmount
                        If New Date(iYear, oAutoClass.iMonth, 1) <= dtCurrentMonth Then
                            decRealiseLastYear += decBudgetAmount
                        End If
                    End If

                    ' The stored comment is decrypted with keys derived from 0 and the row's
                    ' instance id before it is shown in column 9.
                    If drTmp.Item(FDBT.cFdbT_Budget_Plan.BPCOMMENT.ToString) IsNot DBNull.Value Then
                        'Decrypt Comment string

                        Dim cypher As EncryptData = New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), BddMod.Get_StringId(CInt(drTmp(FDBT.cFdbT_Budget_Plan.IDINSTANCE.ToString)), Integer.MaxValue))
                        iNode.Cells(9).Value = cypher.DecryptData(drTmp.Item(FDBT.cFdbT_Budget_Plan.BPCOMMENT.ToString).ToString)
                    End If

                    ' The plan id is written into the tag and the tag is put on the budget cell
                    ' for both found and missing rows, so every leaf budget cell carries its month
                    ' and category.
                    oAutoClass.iIdBP = CInt(drTmp(FDBT.cFdbT_Budget_Plan.IDBP.ToString))
                    iNode.Cells(1).Tag = oAutoClass
                Else
                    decBudgetAmount = 0
                    iNode.Cells(1).Tag = oAutoClass
                End If


                ' History is looked up only for months up to the current one; later months keep
                ' columns 3 to 8 empty.
                If New Date(iYear, oAutoClass.iMonth, 1) <= dtCurrentMonth Then
                    ' The history table is keyed by the month's first day in database date format
                    ' together with the category id.
                    drTmp2 = oDataSetMain.Tables(BPHolder.gc_Table_BP_Month_Condensed_Summarized).Rows.Find(New Object() {FormatDate_DateToBdd(New Date(iYear, oAutoClass.iMonth, 1)), stCatId})

                    If drTmp2 IsNot Nothing Then

                        decHistoryAmount = CType(drTmp2(FDBT.cFdbT_BP_Month_Condensed_Summarized.BPMAMTBUDMONTH.ToString), Decimal)
                        decNumberOpeHistoryAmount = CInt(drTmp2(FDBT.cFdbT_BP_Month_Condensed_Summarized.BPMNBTRANMONTH.ToString))

                        iNode.Cells(4).Value = FormatNumber_Transaction(decHistoryAmount, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)
                        iNode.Cells(8).Value = decNumberOpeHistoryAmount

                        decHistoryTotal += decHistoryAmount
                        decNumberOpeTotal += decNumberOpeHistoryAmount
                    Else
                        decHistoryAmount = 0
                    End If

                    ' The difference is history minus budget; budget 200 and history 150 give -50,
                    ' shown in the debit color.
                    If decBudgetAmount <> 0 OrElse decHistoryAmount <> 0 Then
                        iNode.Cells(6).Value = FormatNumber_Transaction(decHistoryAmount - decBudgetAmount, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)

                        Dim decDiff As Decimal = decHistoryAmount - decBudgetAmount
                        If decDiff > 0 Then
                            iNode.Cells(6).Style.ForeColor = ColorTextCredit
                        ElseIf decDiff = 0 Then
                            iNode.Cells(6).Style.ForeColor = ColorTextZero
                        ElseIf decDiff < 0 Then
                            iNode.Cells(6).Style.ForeColor = ColorTextDebit
                        End If

                    End If


                    ' The relative difference divides by the budget, so it is written only when
                    ' the budget is non-zero; budget 200 and history 150 give |-50 / 200| =
                    ' 0.2500, colored like column 6.
                    If decBudgetAmount <> 0 Then

                        ' Column 3 holds the budget only for elapsed months, so totals of column 3
                        ' give the budget to date.
                        iNode.Cells(3).Value = iNode.Cells(1).Value

                        iNode.Cells(7).Value = Math.Abs((decHistoryAmount - decBudgetAmount) / decBudgetAmount).ToString(cFormatSystemString4Decimals)
                        iNode.Cells(7).Style.ForeColor = iNode.Cells(6).Style.ForeColor

                    End If

                End If


            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, str_Budget_Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Recursively finds every collection whose parent sits at level iLevelParentToCalc - 1 and
    ''' totals it into that parent.
    ''' </summary>
    Private Sub ApplyGroupTraversal(ByVal TGV As AdvancedDataGridView.TreeGridView, ByVal iNodes As TreeGridNodeCollection, ByVal iGroupedBy As BudgetGroupingBy, ByVal iLevelParentToCalc As Integer, ByVal iYear As Integer)


        Try

            For Each iNode As TreeGridNode In iNodes

                If iNode.Level = iLevelParentToCalc - 1 Then
                    Call UpdateGroupTotals(iNode.Nodes, iGroupedBy, iLevelParentToCalc, iYear)
                End If

                ' The top-level collection is handled by this separate test, triggered once by the
                ' first level-1 node, and is summed into its own first row.
                If iNode.Level = 1 AndAlso iLevelParentToCalc = 1 AndAlso iNode.Index = 0 Then
                    Call UpdateGroupTotals(TGV.Nodes, iGroupedBy, iLevelParentToCalc, iYear)
                End If

                Call ApplyGroupTraversal(TGV, iNode.Nodes, iGroupedBy, iLevelParentToCalc, iYear)
            Next


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, str_Budget_Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sums one sibling collection into its result row and writes each sibling's share of those
    ''' sums.
    ''' </summary>
    Private Sub UpdateGroupTotals(ByVal iNodes As TreeGridNodeCollection, ByVal iGroupedBy As BudgetGroupingBy, ByVal iLevelCalc As Integer, ByVal iYear As Integer)


        Try

            Dim decPlannedAmount As Decimal = 0
            Dim decBudgetAmount As Decimal = 0

            Dim decHistoryAmount As Decimal = 0
            Dim decNumberOpeHistoryAmount As Decimal = 0

            For Each iNode As TreeGridNode In iNodes

                ' At level 1 the first two top-level rows are left out of the sums, since row 0
                ' receives the totals; at deeper levels every child counts.
                If (iNode.Index > 1) OrElse (iLevelCalc <> 1) Then
                    ' The sums read back the formatted cell texts: column 1 into decPlannedAmount,
                    ' column 4 (history) into decBudgetAmount, column 3 (budget to date) into
                    ' decHistoryAmount.
                    If iNode.Cells(1).Value IsNot Nothing Then decPlannedAmount += CDec(iNode.Cells(1).Value)

                    If iNode.Cells(4).Value IsNot Nothing Then
                        decBudgetAmount += CDec(iNode.Cells(4).Value)
                        decNumberOpeHistoryAmount += CInt(iNode.Cells(8).Value)
                    End If

                    If iNode.Cells(3).Value IsNot Nothing Then decHistoryAmount += CDec(iNode.Cells(3).Value)

                End If

            Next

            Dim dtCurrentMonth As New Date(Date.Today.Year, Date.Today.Month, 1)

            For Each iNode As TreeGridNode In iNodes

                ' The totals are written once, while the loop passes the first sibling; an empty
                ' collection writes nothing.
                If iNode.Index = 0 Then

                    Dim iNodeRes As TreeGridNode
                    ' At level 1 the totals go into the first row itself; deeper down they go into
                    ' the shared parent.
                    If iLevelCalc = 1 Then
                        iNodeRes = iNode
                    Else
                        iNodeRes = iNode.Parent
                    End If
                    iNodeRes.Cells(1).Value = FormatNumber_Transaction(decPlannedAmount, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)
                    iNodeRes.Cells(3).Value = FormatNumber_Transaction(decHistoryAmount, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)

                    ' History amount and count are written only when the children hold at least
                    ' one operation.
                    If decNumberOpeHistoryAmount <> 0 Then
                        iNodeRes.Cells(4).Value = FormatNumber_Transaction(decBudgetAmount, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)
                        iNodeRes.Cells(8).Value = decNumberOpeHistoryAmount
                    End If



                    If decHistoryAmount <> 0 OrElse decBudgetAmount <> 0 Then

                        ' As at leaf level, the difference is history minus budget to date, so its
                        ' sign and colors match the leaf rows.
                        iNodeRes.Cells(6).Value = FormatNumber_Transaction(decBudgetAmount - decHistoryAmount, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)

                        Dim decDiff As Decimal = decBudgetAmount - decHistoryAmount
                        If decDiff > 0 Then
                            iNodeRes.Cells(6).Style.ForeColor = ColorTextCredit
                        ElseIf decDiff = 0 Then
                            iNodeRes.Cells(6).Style.ForeColor = ColorTextZero
                        ElseIf decDiff < 0 Then
                            iNodeRes.Cells(6).Style.ForeColor = ColorTextDebit
                        End If


                        ' The relative difference here divides by the budget to date; budget to
                        ' date 400 and history 300 give |100 / 400| = 0.2500.
                        If decHistoryAmount <> 0 Then
                            iNodeRes.Cells(7).Value = Math.Abs((decHistoryAmount - decBudgetAmount) / decHistoryAmount).ToString(cFormatSystemString4Decimals)
                            iNodeRes.Cells(7).Style.ForeColor = iNodeRes.Cells(6).Style.ForeColor
                        End If
                    End If

                End If


                If (iNode.Index > 1) OrElse (iLevelCalc <> 1) Then

                    Dim currentNodeTag As Object = CType(iNode, System.Windows.Forms.DataGridViewBand).Tag
                    Dim oAutoClass As BudgetTag = If(currentNodeTag Is Nothing, Nothing, CType(currentNodeTag, BudgetTag))

                    ' Shares are written for level-1 rows only under Month grouping and never for
                    ' level-2 rows under Month grouping.
                    If iNode.Level <> 1 OrElse iGroupedBy = BudgetGroupingBy.Month Then
                        If iNode.Level <> 2 OrElse iGroupedBy <> BudgetGroupingBy.Month Then
                            If iNode.Cells(1).Value IsNot Nothing Then
                                If decPlannedAmount <> 0 Then
                                    ' Column 2 is the row's share of the sibling budget total;
                                    ' budgets 300 and 100 give 0.7500 and 0.2500, and a zero total
                                    ' gives 0.
                                    iNode.Cells(2).Value = (CDec(iNode.Cells(1).Value) / decPlannedAmount).ToString(cFormatSystemString4Decimals)
                                Else
                                    iNode.Cells(2).Value = 0.ToString(cFormatSystemString4Decimals)
                                End If
                            End If


                            'Pas de division par 0
                            If decBudgetAmount <> 0 Then
                                If iNode.Cells(4).Value IsNot Nothing Then

                                    ' For rows tagged with a month, the history share is written
                                    ' only up to the current month; untagged rows (month 0) always
                                    ' get it.
                                    If oAutoClass.iMonth > 0 Then

                                        Dim Month_EndD As New Date(iYear, oAutoClass.iMonth, 1)
                                        If Month_EndD <= dtCurrentMonth Then
                                            iNode.Cells(5).Value = (CDec(iNode.Cells(4).Value) / decBudgetAmount).ToString(cFormatSystemString4Decimals)
                                        End If

                                    Else
                                        iNode.Cells(5).Value = (CDec(iNode.Cells(4).Value) / decBudgetAmount).ToString(cFormatSystemString4Decimals)
                                    End If

                                End If
                            End If

                        End If
                    End If


                End If

            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, str_Budget_Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region


End Class
