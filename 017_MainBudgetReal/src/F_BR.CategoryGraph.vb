' Builds the category bar charts of the real-budget form with ZedGraph. DrawRefresh reads the
' check state of the income, marker and expense plugin tree views. When a refresh is requested and
' drawing is enabled, it composes one SQL request, loads the result into a temporary table of the
' main dataset and lays out one or two GraphPanes. Render_Graph turns the temporary-table rows
' into bars plus a series of per-column totals, returning a signed total by reference;
' Routine_SubRender_Graph then either styles the axes or purges the pane. The totals fill rows 1
' to 3 of the synthesis grid, the temporary table is then removed, and plugin routines run before
' and after to purge and refresh the other graphs.
Imports ZedGraph
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_BR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gate read by DrawRefresh: when False, a refresh draws only one empty pane and blanks the
    ''' grid rows. It is not assigned in this file.
    ''' </summary>
    Dim b_GraphInProgress As Boolean
    ''' <summary>
    ''' Random source for new bar colours when Render_Graph is called with Boolean.TrueString. It is
    ''' not created in this file, so it must be assigned before the first such call.
    ''' </summary>
    Dim oRandomColorSubCat As Random

    ''' <summary>
    ''' Process the graph of budget real
    ''' </summary>
    ''' <param name="b_RefreshGrid">Force refresh grid</param>
    Private Sub DrawRefresh(ByVal b_RefreshGrid As Boolean)

        ' Any exception in the refresh, including plugin calls and the SQL load, is caught below
        ' and shown in a dialog, so the panes may be left partly built.
        Try

            'Get plugins view MultiSelect TreeView
            Dim oPlugin As Object

            '______________________________CHECK ALL___________________

            'Get Enabled All for Income
            oPlugin = GesFineBdd.BddMod.Get_Plugin(TypeTransactionKind.Receive, True)
            ' When the plugin is missing, the tree view stays Nothing and the matching all-enabled
            ' flag stays True, so that kind is treated as unfiltered.
            Dim oTreeViewI As TreeView = Nothing
            Dim b_IncomeEnabledAll As Boolean = True
            If oPlugin IsNot Nothing Then
                oTreeViewI = CType(DirectCast(oPlugin, PluginUIInterface.IPlugin).ReturnControlOfItems, TreeView)
                ' The third argument differs per tree view (2 here, 0 for markers, 1 for
                ' expenses). The returned flag decides below whether a filter clause is built for
                ' this kind.
                b_IncomeEnabledAll = GesFineBdd.BddMod.Treeview_CtrlAllCheckUnCheck(True, oTreeViewI.Nodes, 2)
            End If

            'Get Enabled All for Marker
            oPlugin = GesFineBdd.BddMod.Get_Plugin(TypeTransactionKind.Marker, True)
            Dim oTreeViewM As TreeView = Nothing
            Dim b_MarkerEnabledAll As Boolean = True
            If oPlugin IsNot Nothing Then
                oTreeViewM = CType(DirectCast(oPlugin, PluginUIInterface.IPlugin).ReturnControlOfItems, TreeView)
                b_MarkerEnabledAll = GesFineBdd.BddMod.Treeview_CtrlAllCheckUnCheck(True, oTreeViewM.Nodes, 0)
            End If

            'Get Enabled All for Expense
            oPlugin = GesFineBdd.BddMod.Get_Plugin(TypeTransactionKind.Expense, True)
            Dim oTreeViewE As TreeView = Nothing
            Dim b_ExpenseEnabledAll As Boolean = True
            If oPlugin IsNot Nothing Then
                oTreeViewE = CType(DirectCast(oPlugin, PluginUIInterface.IPlugin).ReturnControlOfItems, TreeView)
                b_ExpenseEnabledAll = GesFineBdd.BddMod.Treeview_CtrlAllCheckUnCheck(True, oTreeViewE.Nodes, 1)
            End If

            'Configure last enabled button
            _CtrlCriteriaApplyAvailableFilter(b_IncomeEnabledAll, b_MarkerEnabledAll, b_ExpenseEnabledAll)

            '_____________________________________________________________

            'Need to refresh ?
            If b_RefreshGrid = True Then

                'Purge All GraphPane
                Dim sFilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, s_111_Str)
                ' Runs a static plugin routine, then empties this control's own pane list, so the
                ' panes added below start from nothing.
                BddMod.Run_SubStaticFromPlugin(sFilePath, s_041_Action, s_138_Str, _
                                               BddMod.oRM.GetString(s_099_Str), True)
                Graph_BR.MasterPane.PaneList.Clear()

                ' When this is False, the Else branch shows a single empty pane instead of
                ' querying data.
                If b_GraphInProgress = True Then

                    Dim buffGP As GraphPane
                    Dim BuffGPSubCat As GraphPane
                    Dim sWhere As String

                    'Get where request for ThirdParty
                    sWhere = _TransactionsWhere(Nothing)
                    ' The expense filter is appended only when some items are unchecked. Its text
                    ' goes through a Replace before it joins the shared where clause used by both
                    ' halves of the request.
                    If b_ExpenseEnabledAll = False Then
                        'Get Filter where request for Third Party, If not use filter style 
                        sWhere &= GesFineBdd.BddMod.Get_ThirdParty_StringWhere(oTreeViewE, b_ExpenseEnabledAll).Replace(s_133_Str, s_113_Str)
                    End If

                    Dim sIncomeWhere As String
                    Dim sExpenseWhere As String
                    sIncomeWhere = String.Empty
                    sExpenseWhere = String.Empty
                    ' One key list produces two clauses, one for each half of the request. When
                    ' every income item is checked, both stay empty and no category restriction is
                    ' added.
                    If b_IncomeEnabledAll = False Then
                        Dim sKeyList As String

                        'Get IDs Category/Subcat
                        sKeyList = GesFineBdd.BddMod.Get_IdCategoryEnabled(oTreeViewI, Nothing, True)

                        'Config Income
                        sIncomeWhere = s_103_Str & sKeyList & s_Sql_End
                        sExpenseWhere = s_121_Str & sKeyList & s_Sql_End
                    End If

                    ' Only the date part of the pickers is kept, so a time of day cannot shift the
                    ' period bounds.
                    Dim dTStartDateRef As Date = CDate(Dt_Debut.Value).Date
                    Dim dTEndDateRef As Date = CDate(Dt_Fin.Value).Date

                    'Get Start month
                    Dim c_StartMonth As Integer = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, s_139_Str), s_131_Str), s_140_Str, s_141_Str, Nothing)

                    'Get Filter ByAmount for the start month
                    Dim dFilterByAmount As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, s_085_Str, String.Empty)

                    Dim sPeriod As String
                    ' Index 0 of the date filter combo picks one period string and any other index
                    ' picks the other. The same string goes to the marker filter and appears twice
                    ' in each half of the request.
                    If ComboBoxDateFilter.SelectedIndex = 0 Then
                        sPeriod = s_142_Str
                    Else
                        sPeriod = s_109_Str
                    End If

                    'Get Filter where request for Marker, there are listed in TableTemp
                    Dim sMarkerWhere As String = BddMod.Get_Marker_StringWhereDateFilter(oTreeViewM, c_StartMonth, dFilterByAmount, _
                                                                                              dTStartDateRef, dTEndDateRef, sPeriod, b_MarkerEnabledAll)

                    Dim sTempRequest As String
                    ' The request is two halves joined by s_Fct_Full_Jointure. The first half
                    ' carries sIncomeWhere and the second sExpenseWhere. Both share the filter
                    ' amount, start month, date bounds, sWhere and sMarkerWhere, so a parameter
                    ' changed in one half usually needs the same change in the other.
                    sTempRequest = s_150_Str & CStr(dFilterByAmount) & s_123_Str & CStr(c_StartMonth) & s_143_Str & BddMod.Get_BoolToSQL(True) & _
                                    s_7_Str & sPeriod & s_122_Str & BddMod.FormatDate_DateToBdd(dTStartDateRef) & s_144_Str & sPeriod & s_108_Str & BddMod.FormatDate_DateToBdd(dTEndDateRef) & _
                                    s_057_Str & sIncomeWhere & sWhere & sMarkerWhere & _
                                    s_Fct_Full_Jointure & _
                                    s_101_Str & CStr(dFilterByAmount) & s_123_Str & CStr(c_StartMonth) & s_143_Str & BddMod.Get_BoolToSQL(True) & _
                                    s_7_Str & sPeriod & s_122_Str & BddMod.FormatDate_DateToBdd(dTStartDateRef) & s_144_Str & sPeriod & s_108_Str & BddMod.FormatDate_DateToBdd(dTEndDateRef) & _
                                    s_087_Str & sExpenseWhere & sWhere & sMarkerWhere & _
                                    s_Fct_Full_JointureEnd

                    'Load temp table
                    BddMod.LoadTableBddInTableDts(s_Tmp_Budget_1Transaction, sTempRequest, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                    'Define primary key
                    BddMod.oDataSetMain.Tables.Item(s_Tmp_Budget_1Transaction).PrimaryKey = New DataColumn() {BddMod.oDataSetMain.Tables.Item(s_Tmp_Budget_1Transaction).Columns.Item(s_054_Str)}

                    'Get list of category 
                    Dim dbSubCat As Double() = Nothing
                    Dim dbReccatName As String() = Nothing

                    ' Called twice on the same temporary table, with False then True, to fill two
                    ' pairs of id and label arrays. Either pair may come back Nothing, and that
                    ' selects one of the four layout cases below.
                    Get_IdAndTextCategoryEnable(oTreeViewI, dbSubCat, dbReccatName, False, s_Tmp_Budget_1Transaction)
                    Dim dbIdcat As Double() = Nothing
                    Dim dbIdcatName As String() = Nothing

                    Get_IdAndTextCategoryEnable(oTreeViewI, dbIdcat, dbIdcatName, True, s_Tmp_Budget_1Transaction)

                    ' Render_Graph fills these totals by reference. They stay 0 for a list that is
                    ' Nothing.
                    Dim dBarAmountRecSubCat As Decimal = 0
                    Dim dBarAmountRecCat As Decimal = 0
                    ' Both lists present: two panes are stacked, each about half the control
                    ' height.
                    If Not (dbSubCat Is Nothing OrElse dbIdcat Is Nothing) Then

                        'Graph Cat
                        buffGP = New GraphPane
                        buffGP.Title.Text = s_132_Str

                        'add the new item to the masterpane
                        Graph_BR.MasterPane.PaneList.Add(buffGP)

                        'Graph SubCat
                        BuffGPSubCat = New GraphPane
                        ' set the title
                        BuffGPSubCat.Title.Text = s_089_Str

                        ' add the new item to the masterpane
                        Graph_BR.MasterPane.PaneList.Add(BuffGPSubCat)

                        ' A stored setting chooses which pane goes on top. For example, with
                        ' Graph_BR 400 high, the top pane gets y=1 and height 199, and the bottom
                        ' pane gets y=200 and height 198.
                        If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, s_083_Str, TypeTransactionKind.Receive) = True Then
                            'graph x2
                            buffGP.Rect = New System.Drawing.Rectangle(1, 1, Me.Graph_BR.Width - 2, CInt(Me.Graph_BR.Height / 2) - 1)
                            BuffGPSubCat.Rect = New System.Drawing.Rectangle(1, CInt(Me.Graph_BR.Height / 2), Me.Graph_BR.Width - 2, CInt(Me.Graph_BR.Height / 2) - 2)
                        Else
                            'graph x2
                            BuffGPSubCat.Rect = New System.Drawing.Rectangle(1, 1, Me.Graph_BR.Width - 2, CInt(Me.Graph_BR.Height / 2) - 1)
                            buffGP.Rect = New System.Drawing.Rectangle(1, CInt(Me.Graph_BR.Height / 2), Me.Graph_BR.Width - 2, CInt(Me.Graph_BR.Height / 2) - 2)
                        End If

                        'Added barre , line, and text item of Cat
                        Render_Graph(oTreeViewI, buffGP, dbSubCat, Boolean.FalseString, dBarAmountRecSubCat)

                        'Added barre , line, and text item of SubCat
                        Render_Graph(oTreeViewI, BuffGPSubCat, dbIdcat, Boolean.TrueString, dBarAmountRecCat)

                        'Redefine label by displaying or not the value
                        If dBarAmountRecSubCat = 0 Then
                            ' A zero total drops the label array, which makes
                            ' Routine_SubRender_Graph purge this pane instead of styling it.
                            dbReccatName = Nothing
                        End If

                        ' True reverses both Y axes of this pane. The other pane is drawn with
                        ' normal axes.
                        Routine_SubRender_Graph(buffGP, dbReccatName, True)

                        'idem 'Redefine label by displaying or not the value
                        If dBarAmountRecCat = 0 Then
                            dbIdcatName = Nothing
                        End If

                        Routine_SubRender_Graph(BuffGPSubCat, dbIdcatName, False)

                        ' When both label arrays survive, the MinClusterGap of one pane is scaled
                        ' by (2 × larger count − smaller count) / smaller count. Which pane is
                        ' scaled depends on which label array is longer. For example, 6 and 3
                        ' labels give a factor of (12 − 3) / 3 = 3, and equal counts give a factor
                        ' of 1.
                        If dbReccatName IsNot Nothing AndAlso dbIdcatName IsNot Nothing Then
                            If dbReccatName.Length >= dbIdcatName.Length Then
                                BuffGPSubCat.BarSettings.MinClusterGap = BuffGPSubCat.BarSettings.MinClusterGap * (2 * dbReccatName.Length - dbIdcatName.Length) / dbIdcatName.Length
                            Else
                                buffGP.BarSettings.MinClusterGap = buffGP.BarSettings.MinClusterGap * (2 * dbIdcatName.Length - dbReccatName.Length) / dbReccatName.Length
                            End If
                        End If
                    End If

                    ' Only the True list exists: one full-height pane, drawn with normal axes.
                    If dbSubCat Is Nothing AndAlso dbIdcat IsNot Nothing Then
                        buffGP = New GraphPane
                        buffGP.Title.Text = s_089_Str
                        Graph_BR.MasterPane.PaneList.Add(buffGP)
                        buffGP.Rect = New System.Drawing.Rectangle(1, 1, Me.Graph_BR.Width - 2, Me.Graph_BR.Height - 2)

                        Render_Graph(oTreeViewI, buffGP, dbIdcat, Boolean.TrueString, dBarAmountRecCat)

                        'idem 'Redefine label by displaying or not the value
                        If dBarAmountRecCat = 0 Then
                            dbIdcatName = Nothing
                        End If

                        Routine_SubRender_Graph(buffGP, dbIdcatName, False)
                    End If

                    ' Only the False list exists: one full-height pane with reversed Y axes.
                    If dbSubCat IsNot Nothing AndAlso dbIdcat Is Nothing Then
                        'Graph SubCat
                        BuffGPSubCat = New GraphPane
                        ' set the title
                        BuffGPSubCat.Title.Text = s_132_Str

                        ' add the new item to the masterpane
                        Graph_BR.MasterPane.PaneList.Add(BuffGPSubCat)
                        BuffGPSubCat.Rect = New System.Drawing.Rectangle(1, 1, Me.Graph_BR.Width - 2, Me.Graph_BR.Height - 2)

                        Render_Graph(oTreeViewI, BuffGPSubCat, dbSubCat, Boolean.FalseString, dBarAmountRecSubCat)

                        'idem 'Redefine label by displaying or not the value
                        If dBarAmountRecSubCat = 0 Then
                            dbReccatName = Nothing
                        End If

                        Routine_SubRender_Graph(BuffGPSubCat, dbReccatName, True)
                    End If

                    ' Neither list exists: the empty pane gets Nothing, so it is purged and the
                    ' grid rows are blanked.
                    If dbSubCat Is Nothing AndAlso dbIdcat Is Nothing Then
                        'Add empty graph
                        buffGP = New GraphPane
                        Graph_BR.MasterPane.PaneList.Add(buffGP)
                        buffGP.Rect = New System.Drawing.Rectangle(1, 1, Me.Graph_BR.Width - 2, Me.Graph_BR.Height - 2)
                        Routine_SubRender_Graph(buffGP, Nothing, False)
                    Else
                        'Link current datagrid to graph
                        BddMod.DGV_Apply_DisplayColumn(Me.DGV_BR_Synthesis.Columns, BddMod.GetXml_KeyString(BddMod.XmlDocReference, s_076_Str, s_137_Str), BPVariable.bGlobalInProgress)

                        'Hide Column GraphId
                        Me.DGV_BR_Synthesis.Columns(GraphId.Name).Visible = False

                        ' Row 1 gets the first total, row 2 the second, and row 3 their sum, each
                        ' in column 2 with a sign-dependent forecolor. Render_Graph negates the
                        ' False total, so column sums of 150 and 400 show -150, 400 and 250.
                        BddMod.DGV_CellForecolor(Me.DGV_BR_Synthesis, 1, 2, dBarAmountRecSubCat, BRSetting.A_NbDecimalMax)
                        Me.DGV_BR_Synthesis.Rows(1).Cells(2).Value = BddMod.FormatNumber_Transaction(dBarAmountRecSubCat, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                        BddMod.DGV_CellForecolor(Me.DGV_BR_Synthesis, 2, 2, dBarAmountRecCat, BRSetting.A_NbDecimalMax)
                        Me.DGV_BR_Synthesis.Rows(2).Cells(2).Value = BddMod.FormatNumber_Transaction(dBarAmountRecCat, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                        BddMod.DGV_CellForecolor(Me.DGV_BR_Synthesis, 3, 2, dBarAmountRecSubCat + dBarAmountRecCat, BRSetting.A_NbDecimalMax)
                        Me.DGV_BR_Synthesis.Rows(3).Cells(2).Value = BddMod.FormatNumber_Transaction(dBarAmountRecSubCat + dBarAmountRecCat, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
                    End If

                    'Delete table
                    BddMod.oDataSetMain.Tables.Remove(s_Tmp_Budget_1Transaction)

                    'Affect parameter
                    Me.Graph_BR.IsShowPointValues = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, s_073_Str, s_137_Str)
                    ' AxisChange recomputes the scales of every pane after the bars are added, and
                    ' Invalidate then repaints the control.
                    Me.Graph_BR.MasterPane.AxisChange()
                    Me.Graph_BR.Invalidate()
                Else
                    'Empty graph
                    ' Add a graph to the masterpane
                    Dim BuffGPSubCat As GraphPane = New GraphPane
                    Graph_BR.MasterPane.PaneList.Add(BuffGPSubCat)
                    ' Unlike the data panes, this pane fills the control with no 1-pixel inset.
                    BuffGPSubCat.Rect = New System.Drawing.Rectangle(0, 0, Me.Graph_BR.Width, Me.Graph_BR.Height)
                    BddMod.Graph_PurgeGraph(BuffGPSubCat)
                    Me.Graph_BR.Invalidate()

                    'Clear line datagrid view
                    For Each olig As DataGridViewRow In Me.DGV_BR_Synthesis.Rows
                        ' Row 0 is kept. Columns 1 and 2 of every later row are blanked.
                        If olig.Index > 0 Then
                            olig.Cells(1).Value = String.Empty
                            olig.Cells(2).Value = String.Empty
                        End If
                    Next
                End If

                'Refresh all graph
                Dim sInType As String = String.Empty
                Dim sOutType As String = String.Empty
                sFilePath = IO.Path.Combine(My.Application.Info.DirectoryPath, s_111_Str)
                ' Two plugin routines run in this order after every refresh, whichever branch drew
                ' the panes. The type strings are passed in empty.
                BddMod.Run_SubStaticFromPlugin(sFilePath, s_041_Action, s_110_Str, _
                                               s_064_Str, sInType, sOutType)

                'Refresh all graph
                BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, s_111_Str), s_041_Action, _
                                          s_136_Str, _
                                          True)

                ' The shared update flag is cleared only on the refresh path; the no-refresh path
                ' below leaves it set.
                BRSetting.bNeedUpdateModBRGraphCat = False
            Else
                ' Without a refresh, only the filter button state has been updated above and one
                ' plugin routine runs; the existing panes stay as they were.
                BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, s_111_Str), s_041_Action, _
                                                           s_080_Str, _
                                                           s_064_Str)
            End If

        Catch ex As Exception
            ' The message and stack trace are shown together, and the method then returns
            ' normally.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, s_137_Str, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' For each id in dbIdList, this selects the matching rows of the temporary table. Each row
    ''' becomes its own BarItem, and a point series of per-id totals is added on top. The sum of
    ''' those totals is returned in dBarAmountRec, negated when bIsExpense is Boolean.FalseString.
    ''' The string flag also keys the top node of the tree view used for bar labels, so a missing
    ''' node throws and is caught below.
    ''' </summary>
    Private Sub Render_Graph(ByVal oTV As TreeView, ByVal GP As GraphPane, ByVal dbIdList As Double(), ByVal bIsExpense As String, ByRef dBarAmountRec As Decimal)
        Try

            If dbIdList IsNot Nothing Then
                ' Holds one running total per id, at the same index as in dbIdList.
                Dim dbList(dbIdList.Length - 1) As Double
                ' Resets the ByRef total so a value left by the caller is not added in.
                dBarAmountRec = 0

                Dim sSqlWhere As String
                Dim Rows() As DataRow
                Dim oRow As DataRow
                Dim A As Integer
                Dim r As Integer
                Dim G As Integer
                Dim myColor As Color
                Dim oCat As Category = Nothing

                ' The flag chooses the sort expression passed to DataTable.Select and the Kind
                ' stored in every bar's Tag.
                If bIsExpense = Boolean.TrueString Then
                    sSqlWhere = s_102_Str
                    oCat.Kind = True
                Else
                    sSqlWhere = s_145_Str
                    oCat.Kind = False
                End If

                For j As Integer = 0 To dbIdList.Length - 1

                    'Get subcategories
                    Rows = oDataSetMain.Tables.Item(s_Tmp_Budget_1Transaction).Select(s_130_Str & dbIdList(j), sSqlWhere)


                    For Each oRow In Rows

                        ' A fresh array per row holds the row amount at index j and zeros
                        ' elsewhere. For example, with ids {3, 7}, j = 1 and amount 40, it is {0,
                        ' 40}, so each bar stands in only one column.
                        Dim dblistValue(dbIdList.Length - 1) As Double
                        dblistValue(j) = CDec(oRow.Item(s_014_Str))
                        dbList(j) += dblistValue(j)

                        ' Colours are cached by the row key in slColorSubCat, so a key keeps its
                        ' colour for as long as that list keeps it. A new key gets random channels
                        ' from 0 to 199, drawn from the generator that matches the flag.
                        If slColorSubCat.ContainsKey(oRow.Item(s_054_Str).ToString) Then
                            myColor = CType(slColorSubCat.Item(oRow.Item(s_054_Str).ToString), Drawing.Color)
                        Else
                            If bIsExpense = Boolean.FalseString Then
                                A = oRandomColorCat.Next(200)
                                r = oRandomColorCat.Next(200)
                                G = oRandomColorCat.Next(200)
                            Else
                                A = oRandomColorSubCat.Next(200)
                                r = oRandomColorSubCat.Next(200)
                                G = oRandomColorSubCat.Next(200)
                            End If
                            ' The three-argument FromArgb takes red, green and blue, so A is the
                            ' red channel and the colour is opaque.
                            myColor = Color.FromArgb(A, r, G)
                            slColorSubCat.Add(oRow.Item(s_054_Str).ToString, myColor)
                        End If

                        'Add Bar item
                        Dim myBar As BarItem = GP.AddBar(oTV.Nodes(bIsExpense).Nodes(CInt(dbIdList(j)).ToString()).Nodes(CInt(oRow.Item(s_054_Str)).ToString()).Text, dbIdList, dblistValue, myColor)

                        'Store Icategory
                        oCat.iSubCategory = CInt(oRow.Item(s_054_Str))
                        ' The Tag carries the kind and the row key as sub-category, for code that
                        ' reads the bar later.
                        myBar.Tag = oCat

                        'Graph clorimetry
                        myBar.Bar.Fill = New Fill(Color.FromArgb(If(myColor.R < 200, myColor.R + 50, 255), If(myColor.G < 200, myColor.G + 50, 255), If(myColor.B < 200, myColor.B + 50, 255)), myColor)

                    Next

                    ' The column total is added only after all of its rows are summed.
                    dBarAmountRec = dBarAmountRec + CDec(dbList(j))
                Next

                ' The False list is reported with the opposite sign, so the grid total in row 3 is
                ' a net of the two lists.
                If bIsExpense = Boolean.FalseString Then dBarAmountRec = -dBarAmountRec


                Dim curve2 As LineItem

                ' The per-id totals are drawn as size-6 square markers with no connecting line,
                ' marking each column's sum above its overlaid bars.
                curve2 = GP.AddCurve(s_146_Str, dbIdList, dbList, GesFineColor.ColorGraphLineSelect, SymbolType.Square)
                curve2.Symbol.Size = 6
                curve2.Symbol.Fill = New Fill(GesFineColor.ColorGraphIndicatorMain)

                curve2.Label.Text = BddMod.oRM.GetString(s_550_Str)

                curve2.Line.IsVisible = False

            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, s_137_Str, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' With labels, styles the pane's bars and axes; with Nothing, purges the pane and blanks
    ''' columns 1 and 2 of grid rows after row 0. DrawRefresh later rewrites column 2 of rows 1 to 3
    ''' whenever any list exists.
    ''' </summary>
    Private Sub Routine_SubRender_Graph(ByVal GP As GraphPane, ByVal sArray() As String, ByVal bIsReverse As Boolean)

        Try

            If sArray IsNot Nothing Then
                With GP
                    ' SortedOverlay draws the bars of one column over each other, ordered by
                    ' value, which suits the one-value-per-row bars from Render_Graph.
                    .BarSettings.Type = BarType.SortedOverlay

                    .Legend.IsVisible = False
                    .Title.IsVisible = False

                    'Set border of pane like chart
                    .Border.IsVisible = False
                    .Chart.Border.IsVisible = True

                    .IsFontsScaled = False

                    With .XAxis
                        ' On a text axis the ticks take their labels from sArray, so the array
                        ' order must match the column order of the bars.
                        .Type = AxisType.Text
                        .MinorTic.IsOpposite = False
                        .MinorTic.IsInside = False
                        .MinorTic.IsOutside = False
                        .Scale.TextLabels = sArray

                        'Adjust label category
                        If CheckBoxSubBDCat.CheckState = CheckState.Checked Then
                            ' Tick marks go between labels in this mode. Labels are tilted 45
                            ' degrees only when the master pane holds a single pane.
                            .MajorTic.IsBetweenLabels = True

                            'optimize reading scale
                            If Graph_BR.MasterPane.PaneList.Count = 1 Then
                                .Scale.FontSpec.Angle = 45
                                .Scale.IsPreventLabelOverlap = False
                            Else
                                .Scale.FontSpec.Angle = 0
                                .Scale.IsPreventLabelOverlap = True
                            End If
                        End If

                        ' Applied after the previous block, so when both boxes are checked, these
                        ' settings win.
                        If CheckBoxSubCat.CheckState = CheckState.Checked Then
                            .MajorTic.IsBetweenLabels = False
                            .Scale.FontSpec.IsBold = False
                            .Scale.FontSpec.Angle = 0
                            .Scale.IsPreventLabelOverlap = True
                        End If

                        'Scale
                        .Scale.MaxAuto = True
                        .Scale.MinAuto = True
                        ' A major step of 1 gives every column its own tick and label.
                        .Scale.MajorStep = 1
                    End With

                    With .YAxis
                        .MinorTic.IsOpposite = True
                        .MajorTic.IsOpposite = True
                        .Scale.FontSpec.IsBold = False
                        ' Both Y axes share the format string. Setting Mag to 0 shows values
                        ' without a power-of-ten factor.
                        .Scale.Format = s_147_Str
                        .MajorGrid.IsVisible = True
                        .MajorGrid.DashOn = 1
                        .MajorGrid.DashOff = 1

                        'Invert if revenue margin is negative or variable
                        .Scale.IsReverse = bIsReverse
                        .Scale.MaxAuto = True
                        .Scale.MinAuto = True
                        .Scale.Mag = 0
                    End With
                    With .Y2Axis
                        ' The right Y axis mirrors every setting of the left one, including
                        ' reversal, so both read the same.
                        .IsVisible = True
                        .MinorTic.IsOpposite = True
                        .MajorTic.IsOpposite = True
                        .Scale.FontSpec.IsBold = False
                        .Scale.Format = s_147_Str
                        .MajorGrid.IsVisible = True
                        .MajorGrid.DashOn = 1
                        .MajorGrid.DashOff = 1

                        'Invert if revenue margin is negative or variable
                        .Scale.IsReverse = bIsReverse
                        .Scale.MaxAuto = True
                        .Scale.MinAuto = True
                        .Scale.Mag = 0
                    End With
                End With

                ' Runs after every setting above, so whatever it sets overrides this routine's
                ' styling.
                RoutineSubRenderGraph_ForSubCat(GP)

            Else
                'Purge graph
                BddMod.Graph_PurgeGraph(GP)

                'Clear line datagrid view
                For Each olig As DataGridViewRow In Me.DGV_BR_Synthesis.Rows
                    If olig.Index > 0 Then
                        olig.Cells(1).Value = String.Empty
                        olig.Cells(2).Value = String.Empty
                    End If
                Next
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, s_137_Str, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
