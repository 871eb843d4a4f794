' Loads a provisional budget and the currency settings of its accounts, switches the form between
' a grid view and a graph view, and rebuilds the grid from historic step data when asked.
' LoadBudgetData fills _budgetHolder, the BPSetting decimal counts, _isLoading and the chart's
' GraphTag. LoadMain and the two Btn_BP_*_Check methods read _isLoading and the BPSetting update
' flags to decide which selectors to show and whether to refresh. RefreshGridData queries into
' oDataSetMain, builds the grid for the budget's year, runs the plugin color routines and then
' clears the grid update flag. BRVariable.bGlobalInProgress is held True during a view switch so
' the click handlers ignore clicks until the switch ends.
Imports System.IO
Imports PluginUIInterface
Imports ZedGraph
Imports GesFineBdd.BddMod

Partial Public Class BudgetProvisionForm
    Inherits Form

#Region "Load Data"

    ''' <summary>
    ''' Reads the budget row for BPSetting.iBP and then the currencies of its accounts, and reduces
    ''' them to one shared currency id. The id is empty when no budget is selected or when the
    ''' currencies differ. Each temporary table is removed from oDataSetMain once read, so only the
    ''' derived values remain afterwards.
    ''' </summary>
    Private Sub LoadBudgetData()
        Try
            'Init
            Dim stCurrencyEuro As String = String.Empty
            Dim sSQL As String

            ' An iBP of zero or less means no budget is selected, and the Else branch falls back
            ' to two decimals and an empty currency.
            If (BPSetting.iBP > 0) Then
                'BP
                sSQL = "select * from " & Tags.TAG_BUDGET_PROV & " where " & Tags.TAG_REF_BUDGET_PROV & " = " & BPSetting.iBP & ";"
                LoadTableBddInTableDts(Tags.TAG_BUDGET_PROV, sSQL, oConnection, oDataSetMain, Nothing)
                ' Exactly one row is expected for the key; zero or several rows leave
                ' _budgetHolder as Nothing.
                If (oDataSetMain.Tables(Tags.TAG_BUDGET_PROV).Rows.Count = 1) Then
                    _budgetHolder = Get_BudgetProvisionalStructureFromDataRow(oDataSetMain.Tables(Tags.TAG_BUDGET_PROV).Rows(0))
                Else
                    _budgetHolder = Nothing
                End If
                oDataSetMain.Tables.Remove(Tags.TAG_BUDGET_PROV)

                'Currency
                sSQL = "select c." & Tags.TAG_ID_CURRENCY & ", c." & Tags.TAG_NB_DECIMAL_MAX & ", c." & Tags.TAG_NB_DECIMAL_DISPLAY & " from " & Tags.TAG_ACCOUNT & " a INNER JOIN " & Tags.TAG_CURRENCY & " c ON a." & Tags.TAG_ID_CURRENCY & " = c." & Tags.TAG_ID_CURRENCY & " where a." & Tags.TAG_REF_ACCOUNT & " in (" & _budgetHolder.stListAccount & ");"
                ' The join gives one row per matching account, carrying that account's currency id
                ' and its two decimal counts.
                LoadTableBddInTableDts(Tags.TAG_CURRENCY, sSQL, oConnection, oDataSetMain, Nothing)

                'check currency to load

                BPSetting.A_NbDecimalMax = 0
                ' Both counts are reset to zero and then raised to the largest value found across
                ' the rows; with no rows they stay zero.
                BPSetting.A_NbDecimalDisplay = 0

                Dim oRow As DataRow
                ' Latches once two different currency ids have been seen. For rows A, A, B, A: A
                ' is taken while empty, the second A matches, B clears the id and sets the latch,
                ' and the last A cannot restore it.
                Dim bCurrencyMismatch As Boolean = False
                For Each oRow In oDataSetMain.Tables(Tags.TAG_CURRENCY).Rows
                    If CInt(oRow(Tags.TAG_NB_DECIMAL_MAX)) > BPSetting.A_NbDecimalMax Then
                        BPSetting.A_NbDecimalMax = CInt(oRow(Tags.TAG_NB_DECIMAL_MAX))
                    End If

                    If CInt(oRow(Tags.TAG_NB_DECIMAL_DISPLAY)) > BPSetting.A_NbDecimalDisplay Then
                        BPSetting.A_NbDecimalDisplay = CInt(oRow(Tags.TAG_NB_DECIMAL_DISPLAY))
                    End If

                    'check currency must be same
                    If Not bCurrencyMismatch AndAlso (String.Compare(stCurrencyEuro, oRow(Tags.TAG_ID_CURRENCY).ToString, True) = 0 OrElse stCurrencyEuro = String.Empty) Then
                        ' String.Compare is called with ignoreCase True, so ids that differ only
                        ' in case count as the same currency.
                        stCurrencyEuro = oRow(Tags.TAG_ID_CURRENCY).ToString
                    Else
                        'no same currency
                        stCurrencyEuro = String.Empty
                        bCurrencyMismatch = True
                    End If

                Next

                ' The data is usable when every account shares one currency, or when no account
                ' row came back at all. _isLoading records this for RefreshGridData and the
                ' view-switch methods.
                If (stCurrencyEuro <> String.Empty OrElse oDataSetMain.Tables(Tags.TAG_CURRENCY).Rows.Count = 0) Then
                    _isLoading = True

                    L_BP_CurrencyAlert.Text = String.Empty

                    ' Grouping is offered only while the grid button is checked; the date
                    ' reference selector is shown in both views.
                    If (Btn_BP_Grid.CheckState = CheckState.Checked) Then
                        L_BP_GroupingBy.Visible = True
                        CB_BP_GroupingBy.Visible = True
                    End If
                    L_BP_DateReference.Visible = True
                    CB_BP_DateReference.Visible = True
                Else
                    _isLoading = False
                    ' On a mismatch the alert text comes from the resource manager and the
                    ' selectors are hidden. Because _isLoading is False, the view-switch methods
                    ' will not show them again and RefreshGridData skips the history queries.
                    L_BP_CurrencyAlert.Text = oRM.GetString(Tags.TAG_CURRENCY_NOT_SAME)

                    L_BP_GroupingBy.Visible = False
                    CB_BP_GroupingBy.Visible = False
                    L_BP_DateReference.Visible = False
                    CB_BP_DateReference.Visible = False
                End If
                oDataSetMain.Tables.Remove(Tags.TAG_CURRENCY)
            Else
                _budgetHolder = Nothing
                ' With no budget selected, both decimal settings fall back to two.
                BPSetting.A_NbDecimalMax = 2
                BPSetting.A_NbDecimalDisplay = 2

                'do not save
                stCurrencyEuro = String.Empty
            End If

            ' The chart's Tag carries a GraphTag of type TotalNetWorth and the currency id found
            ' above. That id is empty when there is no budget or the currencies differ.
            Dim oGraphTag As New GraphTag()
            oGraphTag.oGraphType = GraphType.TotalNetWorth
            oGraphTag.stCurrency = stCurrencyEuro

            ChartControl.Tag = oGraphTag

        Catch ex As Exception
            ' Any failure is shown with its stack trace; values assigned before the failure are
            ' kept.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TagMessageBox.TAG_ERREUR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Load From Others Module"

    ''' <summary>
    ''' Refreshes only the view whose toolbar button is checked, passing that view's pending-update
    ''' flag, so a full rebuild happens only when the flag is set.
    ''' </summary>
    Public Sub LoadMain(ByVal oRefreshType As RefreshType)
        Try
            ' Skips all work while the form is being disposed or before its handle exists, because
            ' the refresh touches controls.
            If Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Me.Created Then
                If (Btn_BP_Grid.CheckState = CheckState.Checked) Then
                    RefreshGridData(BPSetting.bNeedUpdateModBPGrid)
                End If

                If (Btn_BP_Graph.CheckState = CheckState.Checked) Then
                    RefreshBudgetGraph(BPSetting.bNeedUpdateModBPGraph)
                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TagMessageBox.TAG_ERREUR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Button Choice"

    ''' <summary>
    ''' Processes pending window messages when a toolstrip drop-down closes, so queued painting and
    ''' input run before the next step.
    ''' </summary>
    Private Sub ProcessPendingEvents(ByVal e As Object, ByVal s As ToolStripDropDownClosedEventArgs)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Resets the holder plugin's data if it is loaded, then marks both views as needing an update.
    ''' LoadMain rebuilds only the checked view now; the other view keeps its flag set until it is
    ''' next shown with bUpdateHistory True.
    ''' </summary>
    Private Sub RefreshPluginData(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'init plugin
            Dim oPlugin As Object = Get_Plugin(Tags.TAG_BP_HOLDER_MOD, False)
            If (Not oPlugin Is Nothing) Then
                DirectCast(oPlugin, IPlugin).ResetData()
            End If

            BPSetting.bNeedUpdateModBPGrid = True
            BPSetting.bNeedUpdateModBPGraph = True
            LoadMain(RefreshType.All)
            Update_PluginDone(TagMessageBox.TAG_ERREUR)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TagMessageBox.TAG_ERREUR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Ignored while a view switch is running. The same plugin routine is called with (Nothing,
    ''' True) before the switch and again with other arguments inside Btn_BP_Graph_Check.
    ''' </summary>
    Private Sub OnGraphButtonClick(ByVal e As Object, ByVal s As System.EventArgs)
        If (BRVariable.bGlobalInProgress = False) Then
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, Tags.TAG_BUDGET_PROV_DLL), Tags.TAG_BP_CLASS, Tags.TAG_BP_HISTORIQUE_BP, New Object() {Nothing, True})
            Btn_BP_Graph_Check(True)
        End If
    End Sub

    ''' <summary>
    ''' Makes the grid the active view: it unchecks the graph button and shows the grid-only toolbar
    ''' items. The selectors appear only if _isLoading is True. It sets IndexOfSubPlugin to 1 and
    ''' swaps MainPanel in for OptionsGroupBox. If the grid button is not checked, the button is
    ''' forced back to checked and nothing else changes.
    ''' </summary>
    Public Sub Btn_BP_Grid_Check(ByVal bUpdateHistory As Boolean)
        Try

            ' Held True for the whole switch and cleared both at the end and in the Catch, so a
            ' failure does not leave the click handlers blocked.
            BRVariable.bGlobalInProgress = True
            If (Btn_BP_Grid.CheckState = CheckState.Checked) Then
                Btn_BP_Graph.CheckState = CheckState.Unchecked

                Btn_BP_Print.Visible = True
                ToolbarSeparatorTwo.Visible = True
                Btn_BP_Collapse.Visible = True
                Btn_BP_Expand.Visible = True

                If (_isLoading = True) Then

                    L_BP_GroupingBy.Visible = True
                    CB_BP_GroupingBy.Visible = True
                    L_BP_DateReference.Visible = True
                    CB_BP_DateReference.Visible = True

                End If
                MainToolStrip.Invalidate()

                ' The grid view uses index 1 and the graph view uses index 2.
                BPSetting.IndexOfSubPlugin = 1

                If (bUpdateHistory) Then
                    ' The grid is refreshed before the plugin history routine runs, and only when
                    ' the caller asks for history.
                    RefreshGridData(BPSetting.bNeedUpdateModBPGrid)
                    Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, Tags.TAG_BUDGET_PROV_DLL), Tags.TAG_BP_CLASS, Tags.TAG_BP_HISTORIQUE_BP, New Object() {TagMessageBox.TAG_ERREUR, False})
                End If

                MainPanel.Visible = True
                OptionsGroupBox.Visible = False
            Else
                Btn_BP_Grid.CheckState = CheckState.Checked
            End If
            BRVariable.bGlobalInProgress = False
        Catch ex As Exception
            BRVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TagMessageBox.TAG_ERREUR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors OnGraphButtonClick for the grid view, with the same in-progress guard and the same
    ''' plugin call before the switch.
    ''' </summary>
    Private Sub OnGridButtonClick(ByVal e As Object, ByVal s As System.EventArgs)
        If (BRVariable.bGlobalInProgress = False) Then
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, Tags.TAG_BUDGET_PROV_DLL), Tags.TAG_BP_CLASS, Tags.TAG_BP_HISTORIQUE_BP, New Object() {Nothing, True})
            Btn_BP_Grid_Check(True)
        End If
    End Sub

    ''' <summary>
    ''' Makes the graph the active view, mirroring Btn_BP_Grid_Check. It hides the print, collapse
    ''' and expand items, sets IndexOfSubPlugin to 2, and swaps OptionsGroupBox in for MainPanel.
    ''' </summary>
    Public Sub Btn_BP_Graph_Check(ByVal bUpdateHistory As Boolean)
        Try
            BRVariable.bGlobalInProgress = True
            If (Btn_BP_Graph.CheckState = CheckState.Checked) Then
                Btn_BP_Grid.CheckState = CheckState.Unchecked

                Btn_BP_Print.Visible = False
                ToolbarSeparatorTwo.Visible = False
                Btn_BP_Collapse.Visible = False
                Btn_BP_Expand.Visible = False

                ' Grouping is hidden whatever _isLoading is, so the date reference is the only
                ' selector the graph view can show.
                L_BP_GroupingBy.Visible = False
                CB_BP_GroupingBy.Visible = False

                If (_isLoading = True) Then

                    L_BP_DateReference.Visible = True
                    CB_BP_DateReference.Visible = True

                End If
                MainToolStrip.Invalidate()

                BPSetting.IndexOfSubPlugin = 2

                If (bUpdateHistory) Then
                    RefreshBudgetGraph(BPSetting.bNeedUpdateModBPGraph)
                    Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, Tags.TAG_BUDGET_PROV_DLL), Tags.TAG_BP_CLASS, Tags.TAG_BP_HISTORIQUE_BP, New Object() {TagMessageBox.TAG_ERREUR, False})
                End If

                OptionsGroupBox.Visible = True
                MainPanel.Visible = False
            Else
                Btn_BP_Graph.CheckState = CheckState.Checked
            End If
            BRVariable.bGlobalInProgress = False
        Catch ex As Exception
            BRVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TagMessageBox.TAG_ERREUR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Update Grid"

    ''' <summary>
    ''' Rebuilds the budget grid when bUpdateHistory is True and otherwise only reapplies grid
    ''' colors. The rebuild loads historic step rows and monthly sums into oDataSetMain, builds the
    ''' grid for the budget's year, runs the plugin color routines and clears bNeedUpdateModBPGrid.
    ''' </summary>
    Private Sub RefreshGridData(ByVal bUpdateHistory As Boolean)
        Try
            'GET IDHOLDER CHECKED LIST
            Dim oPlugin As Object = Get_Plugin(Tags.TAG_BP_HOLDER_MOD, True)
            Dim oHolderTree As TreeView = Nothing
            ' bAll stays True when the holder plugin is not loaded, so then neither the filter
            ' label nor the category join is used.
            Dim bAll As Boolean = True
            If (oPlugin IsNot Nothing) Then
                oHolderTree = CType(DirectCast(oPlugin, IPlugin).ReturnControlOfItems(), TreeView)
                ' The value returned for the holder tree drives the filtering below. False shows
                ' L_BP_Filter and adds a category join to the monthly query.
                bAll = Treeview_CtrlAllCheckUnCheck(True, oHolderTree.Nodes, 2)
            End If


            'FILTER
            If (bAll = False) Then
                L_BP_Filter.Visible = True
            Else
                L_BP_Filter.Visible = False
            End If

            'HISTORY
            If (bUpdateHistory) Then

                ' The plugin's history update runs before any history query, whether or not
                ' history is loaded afterwards.
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, Tags.TAG_BUDGET_PROV_DLL), Tags.TAG_BP_CLASS, Tags.TAG_BP_UPDATE_HISTORY, New Object() {oRM.GetString("Update"), True})

                'IF HISTORIC IS LOADED, LOAD IT
                If (_isLoading AndAlso _budgetHolder.iIdBudget > 0) Then

                    ' The history id comes from XmlDocReference, with an empty string passed as
                    ' the default.
                    Dim iIndexHistorique As Integer = GetXml_KeyInteger(XmlDocReference, Tags.TAG_XML_ID_HOLDER_STEP_HISTORIQUE, String.Empty)

                    'DATE (START)
                    Dim oStartDate As Date = New Date(_budgetHolder.iYear, 1, 1)

                    'DATE (END)
                    Dim oEndDate As Date = GetPeriodEndDate(_budgetHolder.iYear)

                    ' Selects the step-holder history rows that match that id, this holder and
                    ' this budget.
                    Dim sSQL As String = "Select *" _
                                       & " From " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE _
                                       & " Where " & Tags.TAG_BUDGET_ACC_HOLDER_ID_HISTORIQUE & " = " & iIndexHistorique _
                                       & " And " & Tags.TAG_REF_BUDGET_HOLDER & " = " & _budgetHolder.iIdHolder _
                                       & " And " & Tags.TAG_REF_BUDGET_PROV_AMOUNT & " = " & _budgetHolder.iIdBudget _
                                       & ";"
                    ' After loading, a primary key on the step-holder and amount-date columns lets
                    ' rows be found by that pair; setting it throws if the loaded rows repeat a
                    ' pair.
                    LoadTableBddInTableDts(Tags.TAG_BP_STEP_HOLDER_HISTORIQUE, sSQL, oConnection, oDataSetMain, Nothing)

                    'primary key
                    oDataSetMain.Tables(Tags.TAG_BP_STEP_HOLDER_HISTORIQUE).PrimaryKey = {oDataSetMain.Tables(Tags.TAG_BP_STEP_HOLDER_HISTORIQUE).Columns(Tags.TAG_REF_STEP_HOLDER), oDataSetMain.Tables(Tags.TAG_BP_STEP_HOLDER_HISTORIQUE).Columns(Tags.TAG_REF_BUDGET_PROV_AMOUNT_DATE)}

                    'CHECK DATA
                    If oDataSetMain.Tables(Tags.TAG_BP_STEP_HOLDER_HISTORIQUE).Rows.Count > 0 Then

                        ' Only the first history row's flag decides which query variant is used
                        ' for the whole load.
                        Dim bHaveSpecifiDateTirer As Boolean
                        If CBool(oDataSetMain.Tables(Tags.TAG_BP_STEP_HOLDER_HISTORIQUE).Rows(0)(Tags.TAG_IS_DATE_TIRER)) Then
                            bHaveSpecifiDateTirer = True
                        Else
                            bHaveSpecifiDateTirer = False
                        End If

                        'CATEGORY SUBREQUEST
                        Dim stCatSubRequest As String = String.Empty
                        Dim stCatSubRequestHistoric As String = String.Empty

                        ' The category join is built only when the holder tree does not report all
                        ' items checked. Its list from Get_IdCategoryEnabled is placed inside an
                        ' IN clause.
                        If bAll = False Then
                            Dim stListHolderCat As String = Get_IdCategoryEnabled(oHolderTree, Nothing, True)
                            stCatSubRequest = " INNER JOIN " & Tags.TAG_CATEGORY_HOLDER & " FilteredCat on FilteredCat." & Tags.TAG_REF_BUDGET_HOLDER & " = s." & Tags.TAG_REF_BUDGET_HOLDER & " And FilteredCat." & Tags.TAG_REF_CATEGORY_HOLDER & " in ( " & stListHolderCat & " )"
                            stCatSubRequestHistoric = " INNER JOIN " & Tags.TAG_CATEGORY_HOLDER & " FilteredCat on FilteredCat." & Tags.TAG_REF_BUDGET_HOLDER & " = sh." & Tags.TAG_REF_BUDGET_HOLDER & " And FilteredCat." & Tags.TAG_REF_CATEGORY_HOLDER & " in ( " & stListHolderCat & " )"
                        End If

                        Dim stDateKind As String
                        ' Index 0 selects the transaction-date column; any other index, including
                        ' -1 with nothing selected, selects the value-date column.
                        If (CB_BP_DateReference.SelectedIndex = 0) Then
                            stDateKind = "DateTransaction"
                        Else
                            stDateKind = "DateValeur"
                        End If

                        ' This variant joins the link table, so only step rows with a matching
                        ' link row are summed. In both variants, step rows for the listed accounts
                        ' dated on or after the start date are paired with the derived per-month
                        ' rows whose date is not earlier. Debit plus credit is then summed per
                        ' year and month.
                        If (bHaveSpecifiDateTirer) Then

                            'DATE CHOOSE BY THE USER
                            sSQL = " Select " & " Year(sh." & stDateKind & ") as Year" _
                                 & ", month(sh." & stDateKind & ") as Month" _
                                 & ", sum(" & Tags.TAG_DEBIT & " + " & Tags.TAG_CREDIT & ") as SommeAccount" _
                                 & " From " & Tags.TAG_STEP_HOLDER_BP_REF_STEP_HOLDER_TABLE & " sh" _
                                 & " Inner join " & Tags.TAG_STEP_HOLDER_BP_REF_REL_HISTORIC_HOLDER & " hrh on sh." & Tags.TAG_REF_STEP_HOLDER & " = hrh." & Tags.TAG_REF_BUDGET_HOLDER_LINK _
                                 & " INNER JOIN " & Tags.TAG_ACCOUNT & " a ON sh." & Tags.TAG_REF_ACCOUNT & " = a." & Tags.TAG_REF_ACCOUNT _
                                 & " INNER JOIN " & Tags.TAG_CURRENCY & " c ON a." & Tags.TAG_ID_CURRENCY & " = c." & Tags.TAG_ID_CURRENCY _
                                 & " INNER JOIN (Select Year(" & stDateKind & ") as " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Year _
                                 & ", Month(" & stDateKind & ") as " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Month _
                                 & ", " & stDateKind _
                                 & " From " & Tags.TAG_STEP_HOLDER_BP_REF_STEP_HOLDER_TABLE _
                                 & " Where " & stDateKind & ">= '" & FormatDate_DateToBdd(oStartDate) & "'" _
                                 & " And " & stDateKind & " <= '" & FormatDate_DateToBdd(oEndDate) & "'" _
                                 & " GROUP BY Year, month" _
                                 & ") dates on year(dates." & stDateKind & ") = dates." & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Year _
                                 & " and month(dates." & stDateKind & ") = dates." & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Month _
                                 & stCatSubRequestHistoric _
                                 & " Where sh." & stDateKind & " <= dates." & stDateKind _
                                 & " And sh." & stDateKind & " >= '" & FormatDate_DateToBdd(oStartDate) & "'" _
                                 & " And " & Tags.TAG_REF_ACCOUNT & " in (" & _budgetHolder.stListAccount & ")" _
                                 & " GROUP BY " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Year _
                                 & ", " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Month _
                                 & ";"

                        Else
                            ' Same query without the link-table join, so every step row for the
                            ' listed accounts counts.
                            sSQL = " Select " & " Year(sh." & stDateKind & ") as Year" _
                                 & ", month(sh." & stDateKind & ") as Month" _
                                 & ", sum(" & Tags.TAG_DEBIT & " + " & Tags.TAG_CREDIT & ") as SommeAccount" _
                                 & " From " & Tags.TAG_STEP_HOLDER_BP_REF_STEP_HOLDER_TABLE & " sh" _
                                 & " INNER JOIN " & Tags.TAG_ACCOUNT & " a ON sh." & Tags.TAG_REF_ACCOUNT & " = a." & Tags.TAG_REF_ACCOUNT _
                                 & " INNER JOIN " & Tags.TAG_CURRENCY & " c ON a." & Tags.TAG_ID_CURRENCY & " = c." & Tags.TAG_ID_CURRENCY _
                                 & " INNER JOIN (Select Year(" & stDateKind & ") as " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Year _
                                 & ", Month(" & stDateKind & ") as " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Month _
                                 & ", " & stDateKind _
                                 & " From " & Tags.TAG_STEP_HOLDER_BP_REF_STEP_HOLDER_TABLE _
                                 & " Where " & stDateKind & ">= '" & FormatDate_DateToBdd(oStartDate) & "'" _
                                 & " And " & stDateKind & " <= '" & FormatDate_DateToBdd(oEndDate) & "'" _
                                 & " GROUP BY Year, month" _
                                 & ") dates on year(dates." & stDateKind & ") = dates." & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Year _
                                 & " and month(dates." & stDateKind & ") = dates." & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Month _
                                 & stCatSubRequestHistoric _
                                 & " Where sh." & stDateKind & " <= dates." & stDateKind _
                                 & " And sh." & stDateKind & " >= '" & FormatDate_DateToBdd(oStartDate) & "'" _
                                 & " And " & Tags.TAG_REF_ACCOUNT & " in (" & _budgetHolder.stListAccount & ")" _
                                 & " GROUP BY " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Year _
                                 & ", " & Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Month _
                                 & ";"
                        End If

                        ' The monthly sums are keyed on their year and month columns, giving at
                        ' most one row per month.
                        LoadTableBddInTableDts(Tags.TAG_BP_HOLDER_HISTORIQUE, sSQL, oConnection, oDataSetMain, Nothing)

                        oDataSetMain.Tables(Tags.TAG_BP_HOLDER_HISTORIQUE).PrimaryKey = {oDataSetMain.Tables(Tags.TAG_BP_HOLDER_HISTORIQUE).Columns(Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Year), oDataSetMain.Tables(Tags.TAG_BP_HOLDER_HISTORIQUE).Columns(Tags.TAG_BP_STEP_HOLDER_HISTORIQUE_Month)}

                    End If
                    'CHECK DATA

                End If
                'IF HISTORIC IS LOADED, LOAD IT

                'DRAW GRID
                BuildBudgetGrid(oHolderTree, _budgetHolder.iYear)
                'DRAW GRID

                Dim sWhoCalling As String = String.Empty
                Dim sWhoList As String = String.Empty
                ' These run after BuildBudgetGrid, so both color routines act on the newly built
                ' grid. Empty strings are passed for the two caller arguments.
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, Tags.TAG_BUDGET_PROV_DLL), Tags.TAG_BP_CLASS, Tags.TAG_BP_SET_LINE_COLOR_WITH_TOTAL, New Object() {Tags.TAG_WHO_CALLING, sWhoCalling, sWhoList})
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, Tags.TAG_BUDGET_PROV_DLL), Tags.TAG_BP_CLASS, Tags.TAG_BP_REFRESH_COLORS_POST_PROCESS, New Object() {True})

                'RESET FILTER
                BPSetting.bNeedUpdateModBPGrid = False
            Else
                ' With no update needed, the data and grid stay as they are and only the plugin's
                ' grid colors are refreshed.
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, Tags.TAG_BUDGET_PROV_DLL), Tags.TAG_BP_CLASS, Tags.TAG_BP_REFRESH_GRID_COLORS, New Object() {Tags.TAG_WHO_CALLING})
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TagMessageBox.TAG_ERREUR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the end of the query range for a budget year. A past year gives 1 January of the
    ''' following year. The current year gives the first day of next month. A future year gives 1
    ''' January of that same year, so the range ends where it starts.
    ''' </summary>
    Private Function GetPeriodEndDate(ByVal iYear As Integer) As Date
        Try
            Dim CurrentDate As Date = Date.Today
            Dim iYearCurrent As Integer = CurrentDate.Year

            Dim dResult As Date

            If (iYearCurrent > iYear) Then
                'total of the year
                Dim iStartYear As New Date(iYear, 1, 1)
                dResult = iStartYear.AddYears(1)

            ElseIf (iYearCurrent = iYear) Then
                'next month
                Dim CurrentDatePlusOneMonth As Date = Date.Today.AddMonths(1)
                ' The year is taken from the shifted date. In December of year Y, AddMonths(1)
                ' falls in January of Y+1, so the result is 1 January of Y+1 rather than a date in
                ' Y.
                Dim iYearCurrentPlusOneMonth As Integer = CurrentDatePlusOneMonth.Year

                dResult = New Date(iYearCurrentPlusOneMonth, Date.Today.AddMonths(1).Month, 1)
            Else
                dResult = New Date(iYear, 1, 1)
            End If

            Return dResult
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TagMessageBox.TAG_ERREUR, MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On any error the start of the year is returned, so the range ends on its first day.
            Return New Date(iYear, 1, 1)
        End Try
    End Function

#End Region

End Class
