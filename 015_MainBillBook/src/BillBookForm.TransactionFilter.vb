' Rebuilds the transaction list for one account by turning the category, marker and third-party
' tree views, the date, amount, kind and free-text controls into a DataTable.Select filter string.
' Rows matching that filter are copied, in the chosen sort order, into a separate result table
' that backs the main grid. When a category or payment-number restriction is active, the amount on
' some copied rows is replaced by a sum computed from another table. Positive and negative totals
' are summed for the synthesis grid. Static plugin methods are called before and after the work,
' and any exception ends in a message dialog.
Imports GesFineBdd
Imports PluginUIInterface
Imports System
Imports System.Data
Imports System.IO
Imports System.Windows.Forms

Partial Public Class BillBookForm
    Inherits Form

#Region "Filter"

    ''' <summary>
    ''' oAccount supplies the account id used by the free-text search and the decimal settings used
    ''' to format the totals; the only exit besides the normal end is through the Catch block.
    ''' </summary>
    Private Sub RefreshTransactionGrid(ByVal oAccount As BddMod.AccountHolder)
        Try
            '______________
            Dim oViewPath As String = Path.Combine(AppHost.st().Info.DirectoryPath, StringLookup.ao(-1841034502))
            Dim oViewClass As String = StringLookup.ao(-1841034740)
            Dim oViewMethod As String = StringLookup.ao(-1841034724)
            ' Calls a static method from a plugin file in the application directory, passing a
            ' resource string and True, before any filter is built.
            Call BddMod.Run_SubStaticFromPlugin(oViewPath, oViewClass, oViewMethod, _
                                                New Object() {BddMod.oRM.GetString(StringLookup.ao(-1841034701)), True})
            '______________
            Dim TriDateAsc As Boolean = False
            ' TriDateAsc is True only when this XML key reads False; every date, amount, kind and
            ' free-text criterion further down is applied only when TriDateAsc is True.
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringLookup.ao(-1841029173), StringLookup.ao(-1841029243)) = False Then
                TriDateAsc = True
            End If
            '______________
            Dim oObjPlugin: oObjPlugin = BddMod.Get_Plugin(StringLookup.ao(-1841035173), True)
            Dim oTreeviewCategory As TreeView = Nothing
            Dim bOkCategory As Boolean = True
            ' If the plugin is not found, the tree view stays Nothing and bOkCategory stays True,
            ' so no category clause is built later and Nothing is never dereferenced there.
            If oObjPlugin Is Nothing = False Then
                oTreeviewCategory = DirectCast(DirectCast(oObjPlugin, IPlugin).ReturnControlOfItems, TreeView)
                ' The result of Treeview_CtrlAllCheckUnCheck becomes the flag; a False value is
                ' what later causes a category clause to be built and the filter label to be
                ' shown.
                bOkCategory = BddMod.Treeview_CtrlAllCheckUnCheck(True, oTreeviewCategory.Nodes, 2)
            End If
            oObjPlugin = BddMod.Get_Plugin(StringLookup.ao(-1841035154), True)
            Dim oTreeviewMarker As TreeView = Nothing
            Dim bOkMarker As Boolean = True
            If oObjPlugin Is Nothing = False Then
                oTreeviewMarker = DirectCast(DirectCast(oObjPlugin, IPlugin).ReturnControlOfItems, TreeView)
                ' Same pattern as the category tree, with 0 as the third argument; bOkMarker is
                ' passed on to Get_Marker_StringWhere below.
                bOkMarker = BddMod.Treeview_CtrlAllCheckUnCheck(True, oTreeviewMarker.Nodes, 0)
            End If
            '______________
            oObjPlugin = BddMod.Get_Plugin(StringLookup.ao(-1841035389), True)
            Dim oTreeviewThirdParty As TreeView = Nothing
            Dim bOkThirdParty As Boolean = True
            If oObjPlugin Is Nothing = False Then
                oTreeviewThirdParty = DirectCast(DirectCast(oObjPlugin, IPlugin).ReturnControlOfItems, TreeView)
                ' Same pattern with 1 as the third argument; bOkThirdParty is passed on to
                ' Get_ThirdParty_StringWhere.
                bOkThirdParty = BddMod.Treeview_CtrlAllCheckUnCheck(True, oTreeviewThirdParty.Nodes, 1)
            End If
            '______________
            If bOkCategory = True Then
                If bOkMarker = False Then GoTo gt_ShowResetButton
                If bOkThirdParty = False Then GoTo gt_ShowResetButton
                If TriDateAsc = False Then GoTo gt_HideResetButton
                ' A checked minimum date skips the inner checks and falls through to
                ' gt_ShowResetButton.
                If GetMinDatePicker().Checked = False Then
                    If GetMaxDatePicker().Checked Then GoTo gt_ShowResetButton
                    If GetAmountComboBox().SelectedItem.ToString <> String.Empty Then GoTo gt_ShowResetButton
                    If GetTextBox1().Text <> String.Empty Then GoTo gt_ShowResetButton
                    ' Hide is reached here only when both kind values are 0 or less. A positive
                    ' value in either one leaves the If blocks and falls through to show the
                    ' label.
                    If CInt(GetKindComboBox().SelectedValue) <= 0 AndAlso CInt(GetKindTcComboBox().SelectedValue) <= 0 Then GoTo gt_HideResetButton
                End If
            End If

' Both labels are reached either by GoTo or by falling through, and the show branch jumps past the
' hide branch to gt_ResetButtonDone.
gt_ShowResetButton:
            GetFilterLabel().Visible = True
            GoTo gt_ResetButtonDone

gt_HideResetButton:
            GetFilterLabel().Visible = False
gt_ResetButtonDone:
            '_____________

            If GetArchivedDisplayCheckBox().Checked = False Then
                ' The check column is visible only while the archived-display checkbox is checked.
                GetCheckColumn().Visible = False
            Else
                GetCheckColumn().Visible = True
            End If
            '_____________
            Dim sInclusionPlus As String = String.Empty

            Dim sIdCategory As String = String.Empty
            ' This runs only when the category plugin exists, because a missing plugin leaves
            ' bOkCategory True. sIdCategory keeps its value for the row loop, where a non-empty
            ' value turns on amount recomputation.
            If bOkCategory = False Then
                sIdCategory = BddMod.Get_IdCategoryEnabled(oTreeviewCategory, Nothing, True)
                If sIdCategory <> String.Empty Then
                    Dim sWhereCategoryChildren As String = String.Empty
                    ' _currentFilter is only tested for emptiness. When it is non-empty, the
                    ' clause also takes in the ids that Get_SQLWhereFromDataRow collects from rows
                    ' of another table matching the category ids.
                    If _currentFilter <> String.Empty Then
                        Dim bdrarr1 As DataRow() = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841035329)).Select(StringLookup.ao(-1841035312) & sIdCategory & StringLookup.ao(-1841035294))
                        Dim DisplayFilterByName As String = BddMod.Get_SQLWhereFromDataRow(StringLookup.ao(-1841035051), bdrarr1, False)
                        If DisplayFilterByName <> String.Empty Then
                            sInclusionPlus = StringLookup.ao(-1841035286) & sIdCategory & StringLookup.ao(-1841035518) & DisplayFilterByName & StringLookup.ao(-1841035294) & sWhereCategoryChildren & StringLookup.ao(-1841035294)
                        Else
                            sInclusionPlus = StringLookup.ao(-1841035286) & sIdCategory & StringLookup.ao(-1841035294) & sWhereCategoryChildren & StringLookup.ao(-1841035294)
                        End If
                    Else
                        sInclusionPlus = StringLookup.ao(-1841035286) & sIdCategory & StringLookup.ao(-1841035294) & sWhereCategoryChildren & StringLookup.ao(-1841035294)
                    End If
                Else
                    ' The tree restricts but no enabled category id came back, so a fixed clause
                    ' is used in place of an id list.
                    sInclusionPlus = StringLookup.ao(-1841035493)
                End If
            End If
            '______________
            Dim sFilterQuery As String = sInclusionPlus
            sFilterQuery = sFilterQuery & BddMod.Get_Marker_StringWhere(oTreeviewMarker, BddMod.TCorTCPorTSO.TSO, bOkMarker, StringLookup.ao(-1841035457))
            sFilterQuery = sFilterQuery & BddMod.Get_ThirdParty_StringWhere(oTreeviewThirdParty, bOkThirdParty)

            Dim sPaymentNumber As String = String.Empty

            If TriDateAsc = True Then
                ' Each checked date bound is formatted with FormatDate_DateToBdd and placed
                ' between fixed lookup strings.
                If GetMinDatePicker().Checked = True Then sFilterQuery = sFilterQuery & StringLookup.ao(-1841035440) & BddMod.FormatDate_DateToBdd(GetMinDatePicker().Value) & StringLookup.ao(-1841035417)
                If GetMaxDatePicker().Checked = True Then sFilterQuery = sFilterQuery & StringLookup.ao(-1841035393) & BddMod.FormatDate_DateToBdd(GetMaxDatePicker().Value) & StringLookup.ao(-1841035629)
                '______________
                If GetAmountComboBox().SelectedItem.ToString <> String.Empty Then
                    ' Get_OperatorCondition builds one condition from two operator and value
                    ' pairs. That condition is first run against another table. If rows match,
                    ' their ids go into the clause and their payment numbers seed sPaymentNumber.
                    ' If none match, the raw condition alone is appended.
                    Dim sWhereSpecificAmount As String = BddMod.Get_OperatorCondition(GetAmountComboBox().SelectedItem.ToString, GetAmountUpDown().Value, GetAmountTwoComboBox().SelectedItem.ToString, GetAmountTwoUpDown().Value, StringLookup.ao(-1841035621), True)
                    Dim bdr As DataRow() = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841035329)).Select(sWhereSpecificAmount)
                    Dim DisplayFilterByName As String = BddMod.Get_SQLWhereFromDataRow(StringLookup.ao(-1841035051), bdr, False)
                    If DisplayFilterByName <> String.Empty Then
                        sFilterQuery = sFilterQuery & StringLookup.ao(-1841035611) & sWhereSpecificAmount & StringLookup.ao(-1841035600) & DisplayFilterByName & StringLookup.ao(-1841035578)
                        sPaymentNumber = BddMod.Get_SQLWhereFromDataRow(StringLookup.ao(-1841035567), bdr, False)
                    Else
                        sFilterQuery = sFilterQuery & StringLookup.ao(-1841035556) & sWhereSpecificAmount
                    End If
                End If
                '______________
                If GetKindComboBox().SelectedIndex > 0 Then
                    ' SelectedIndex 0 is treated as no selection, so only index 1 and above add a
                    ' kind condition.
                    sFilterQuery = sFilterQuery & StringLookup.ao(-1841035544) & CInt(GetKindComboBox().SelectedValue)
                End If
                '______________
                If GetKindTcComboBox().SelectedIndex > 0 Then
                    sFilterQuery = sFilterQuery & StringLookup.ao(-1841035526) & CInt(GetKindTcComboBox().SelectedValue)
                End If
                '______________
                Dim IdentifierFilterByName As String = GetTextBox1().Text
                ' The typed text is searched in three tables. Only the first two searches are
                ' limited to oAccount.iIdAccount. The text goes through SQLLikeSecure and then
                ' SQLQuoteSecure before it is placed in each expression.
                If IdentifierFilterByName <> String.Empty Then
                    '_____________
                    Dim DisplayFilterByNameAcct As String = String.Empty
                    Dim DisplayFilterByNameCate As String = String.Empty
                    Dim DisplayFilterByNameTier As String = String.Empty

                    Dim bdr1 As DataRow() = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841035762)).Select(StringLookup.ao(-1841035749) & oAccount.iIdAccount & StringLookup.ao(-1841035735) & BddMod.SQLQuoteSecure(BddMod.SQLLikeSecure(IdentifierFilterByName)) & StringLookup.ao(-1841035714))
                    DisplayFilterByNameAcct = BddMod.Get_SQLWhereFromDataRow(StringLookup.ao(-1841035703), bdr1, False)
                    Dim bdrCategory As DataRow() = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841035691)).Select(StringLookup.ao(-1841035749) & oAccount.iIdAccount & StringLookup.ao(-1841035676) & BddMod.SQLQuoteSecure(BddMod.SQLLikeSecure(IdentifierFilterByName)) & StringLookup.ao(-1841035714))
                    DisplayFilterByNameCate = BddMod.Get_SQLWhereFromDataRow(StringLookup.ao(-1841035051), bdrCategory, False)

                    Dim bdr3 As DataRow() = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841035329)).Select(StringLookup.ao(-1841035651) & BddMod.SQLQuoteSecure(BddMod.SQLLikeSecure(IdentifierFilterByName)) & StringLookup.ao(-1841035714))
                    DisplayFilterByNameTier = BddMod.Get_SQLWhereFromDataRow(StringLookup.ao(-1841035051), bdr3, False)

                    ' Matches from the third search are merged into the category list with a fixed
                    ' separator, and their payment numbers are OR-merged into any numbers already
                    ' set by the amount filter.
                    If DisplayFilterByNameTier <> String.Empty Then
                        If DisplayFilterByNameCate <> String.Empty Then
                            DisplayFilterByNameCate = DisplayFilterByNameCate & StringLookup.ao(-1841029581) & DisplayFilterByNameTier
                        Else
                            DisplayFilterByNameCate = DisplayFilterByNameTier
                        End If
                        If sPaymentNumber <> String.Empty Then
                            sPaymentNumber = BddMod.Get_ListFilter(BddMod.Get_SQLWhereFromDataRow(StringLookup.ao(-1841035567), bdr3, False), sPaymentNumber, BddMod.FilterType.OR_FILTER)
                        Else
                            sPaymentNumber = BddMod.Get_SQLWhereFromDataRow(StringLookup.ao(-1841035567), bdr3, False)
                        End If
                    End If

                    ' The four tests below cover every combination of empty and non-empty account
                    ' and category lists, so exactly one of them applies.
                    If DisplayFilterByNameAcct <> String.Empty AndAlso DisplayFilterByNameCate <> String.Empty Then
                        sFilterQuery = sFilterQuery & StringLookup.ao(-1841035889) & DisplayFilterByNameAcct & StringLookup.ao(-1841035518) & DisplayFilterByNameCate & StringLookup.ao(-1841035578)
                    End If
                    If DisplayFilterByNameAcct <> String.Empty AndAlso DisplayFilterByNameCate = String.Empty Then
                        sFilterQuery = sFilterQuery & StringLookup.ao(-1841035868) & DisplayFilterByNameAcct & StringLookup.ao(-1841035294)
                    End If
                    If DisplayFilterByNameAcct = String.Empty AndAlso DisplayFilterByNameCate <> String.Empty Then
                        sFilterQuery = sFilterQuery & StringLookup.ao(-1841035846) & DisplayFilterByNameCate & StringLookup.ao(-1841035294)
                    End If
                    If DisplayFilterByNameAcct = String.Empty AndAlso DisplayFilterByNameCate = String.Empty Then
                        ' With no match in any list, the whole filter is replaced rather than
                        ' extended, so every clause built above, including tree and date clauses,
                        ' is discarded.
                        sFilterQuery = StringLookup.ao(-1841035821)
                    End If
                End If
            End If

            ' The sort expression follows the column that shows a sort glyph. The check,
            ' periodicity and date columns each have an ascending and a descending expression. Any
            ' other column, or no glyph at all, uses the same default.
            Dim oDataGridViewColumn As DataGridViewColumn = BddMod.DGV_Get_ColumnWithGlyph(GetMainGrid())
            Dim TriAscendingDate As String
            If oDataGridViewColumn Is Nothing = False Then
                Select Case oDataGridViewColumn.Name
                    Case GetCheckColumn().Name
                        If GetCheckColumn().HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                            TriAscendingDate = StringLookup.ao(-1841035806)
                        Else
                            TriAscendingDate = StringLookup.ao(-1841036029)
                        End If
                    Case GetPeriodicityColumn().Name
                        If GetPeriodicityColumn().HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                            TriAscendingDate = StringLookup.ao(-1841035997)
                        Else
                            TriAscendingDate = StringLookup.ao(-1841035968)
                        End If
                    Case GetDateDispoColumn().Name
                        If GetDateDispoColumn().HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                            TriAscendingDate = StringLookup.ao(-1841035936)
                        Else
                            TriAscendingDate = StringLookup.ao(-1841036159)
                        End If
                    Case Else
                        TriAscendingDate = StringLookup.ao(-1841036127)
                End Select
            Else
                TriAscendingDate = StringLookup.ao(-1841036127)
            End If

            ' The result table is created once, by cloning the source table's schema, and is only
            ' cleared on later calls, so the grid keeps reading from the same table object.
            If BddMod.oDataSetMain.Tables(StringLookup.ao(-1841029708)) Is Nothing Then
                Dim oDataTableNew As DataTable = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841029692)).Clone
                oDataTableNew.TableName = StringLookup.ao(-1841029708)
                BddMod.oDataSetMain.Tables.Add(oDataTableNew)
            Else
                BddMod.oDataSetMain.Tables(StringLookup.ao(-1841029708)).Clear()
            End If

            '______________
            Dim bdrarr As DataRow() = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841029692)).Select(StringLookup.ao(-1841036108) & sFilterQuery, TriAscendingDate)

            Dim bdrt2 As DataRow
            Dim bFieldArray2 As Object()
            Dim bdr2 As DataRow
            Dim dbValueInitial As Decimal

            Dim dbGlobalValuePositive As Decimal = 0D
            Dim dbGlobalValueNegative As Decimal = 0D
            ' Each source row is copied by value through ItemArray into a new result row, so
            ' changes to the amount below do not touch the source table.
            For Each bdrt2 In bdrarr
                bFieldArray2 = bdrt2.ItemArray
                bdr2 = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841029708)).NewRow
                bdr2.ItemArray = bFieldArray2
                If sIdCategory <> String.Empty OrElse sPaymentNumber <> String.Empty Then
                    ' This applies only when the first field is non-zero and the second field is
                    ' 0. The amount then becomes the Compute result over another table, limited to
                    ' this row's id and the active category or payment lists. Example: a row
                    ' holding 100 whose matching rows there sum to 40 shows 40.
                    If CDec(bdr2(StringLookup.ao(-1841036089))) <> 0D AndAlso CInt(bdr2(StringLookup.ao(-1841036077))) = 0 Then
                        Dim ListFilter As String = StringLookup.ao(-1841036066) & CInt(bdr2(StringLookup.ao(-1841035051)))
                        If sIdCategory <> String.Empty Then
                            ListFilter = ListFilter & StringLookup.ao(-1841036050) & sIdCategory & StringLookup.ao(-1841035294)
                        End If
                        If sPaymentNumber <> String.Empty Then
                            ListFilter = ListFilter & StringLookup.ao(-1841036281) & sPaymentNumber & StringLookup.ao(-1841035294)
                        End If
                        Dim ObjRes As Object = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841035329)).Compute(StringLookup.ao(-1841036260), ListFilter)

                        ' Compute returns DBNull when no row matches, and that case becomes an
                        ' amount of 0.
                        If ObjRes IsNot DBNull.Value Then
                            dbValueInitial = CDec(ObjRes)
                        Else
                            dbValueInitial = 0D
                        End If
                        bdr2(StringLookup.ao(-1841035621)) = (dbValueInitial)
                    Else
                        dbValueInitial = CDec(bdr2(StringLookup.ao(-1841035621)))
                    End If
                Else
                    dbValueInitial = CDec(bdr2(StringLookup.ao(-1841035621)))
                End If
                bdr2(StringLookup.ao(-1841035621)) = (dbValueInitial)
                ' Zero counts toward the positive total. Example: amounts 50, -20 and 0 give
                ' positive 50, negative -20 and net 30.
                If dbValueInitial < 0D Then
                    dbGlobalValueNegative = dbGlobalValueNegative + dbValueInitial
                Else
                    dbGlobalValuePositive = dbGlobalValuePositive + dbValueInitial
                End If
                BddMod.oDataSetMain.Tables(StringLookup.ao(-1841029708)).Rows.Add(bdr2)
            Next

            ' AcceptChanges marks the added rows as unchanged.
            BddMod.oDataSetMain.Tables(StringLookup.ao(-1841029708)).AcceptChanges()

            ' When bOnlySortData is set, the grid is only repainted, and its row count and the
            ' totals keep their previous values. The flag is cleared just after this block, so the
            ' next call does a full refresh.
            If BillBookSetting.bOnlySortData = False Then
                ' Setting RowCount to 0 before the real count drops the grid's existing rows
                ' before the new count is applied.
                GetMainGrid().RowCount = 0
                GetMainGrid().RowCount = BddMod.oDataSetMain.Tables(StringLookup.ao(-1841029708)).Rows.Count
                If GetMainGrid().FirstDisplayedCell Is Nothing = False Then
                    GetMainGrid().FirstDisplayedCell.Selected = False
                End If
                '_________
                BddMod.DGV_CellForecolor(GetSynthesisGrid(), 1, 1, dbGlobalValuePositive, oAccount.iNbDecimalMax)
                GetSynthesisGrid().Rows(1).Cells(1).Value = BddMod.FormatNumber_Transaction(dbGlobalValuePositive, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)

                BddMod.DGV_CellForecolor(GetSynthesisGrid(), 1, 2, dbGlobalValueNegative, oAccount.iNbDecimalMax)
                GetSynthesisGrid().Rows(1).Cells(2).Value = BddMod.FormatNumber_Transaction(dbGlobalValueNegative, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)

                BddMod.DGV_CellForecolor(GetSynthesisGrid(), 1, 3, dbGlobalValuePositive + dbGlobalValueNegative, oAccount.iNbDecimalMax)
                GetSynthesisGrid().Rows(1).Cells(3).Value = BddMod.FormatNumber_Transaction(dbGlobalValuePositive + dbGlobalValueNegative, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
            Else
                GetMainGrid().Invalidate()
            End If
            BillBookSetting.bOnlySortData = False
            '________ 
            Dim Message As String = BddMod.SpaceEx(1) & String.Format(BddMod.oRM.GetString(StringLookup.ao(-1841036243)), GetMainGrid().RowCount)
            Dim bExpand As String = String.Empty

            '______________
            Call BddMod.Run_SubStaticFromPlugin(Path.Combine(AppHost.st().Info.DirectoryPath, StringLookup.ao(-1841034502)), StringLookup.ao(-1841034740), StringLookup.ao(-1841036210), New Object() {StringLookup.ao(-1841029243), Message, bExpand})
            '______________
            Call BddMod.Run_SubStaticFromPlugin(Path.Combine(AppHost.st().Info.DirectoryPath, StringLookup.ao(-1841034502)), StringLookup.ao(-1841034740), StringLookup.ao(-1841036182), New Object() {True})
        Catch ex As Exception
            ' On any exception the global in-progress flag is cleared and the message and stack
            ' trace are shown in a dialog.
            BillBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
