' Rebuilds the budget-versus-actual view of this form. When asked to load, it reads four
' period-grouped result sets into the shared dataset: forecasted debit, forecasted credit,
' realized debit and realized credit. It turns them into per-period and running arrays, writes
' totals to DataGrid, and draws clustered bars and optional difference curves on one ZedGraph
' pane. The category tree from an optional plugin decides whether a category filter is added to
' the queries. The x-axis labels from Budget_ByPeriodGetXAxis are the keys that join each result
' table to an array slot, and plugin static subs reset the dependent views before and after.
Imports GesFineIcon.GesFineIcon
Imports GesFineMsg.GesFineMsg
Imports GesFineBdd.BddMod.DtsMain
Imports GesFineClass.GesFineClass
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports PluginUIInterface
Imports ZedGraph

Imports System.IO

Partial Public Class BudgetProvisionForm
    Inherits Form

#Region "Routine Events"

    ' function called to load budget data into the grid and the graph
    Private Sub RefreshBudgetGraph(ByVal e As Boolean)

        ' Everything below runs inside this Try, so a failure at any step ends the refresh with
        ' the dialog in the Catch block. Controls already changed at that point, such as the
        ' cleared pane list, stay as they are.
        Try

            ' we check now if plugin of categories is present
            Dim oPluginAnalysisGroupCat As Object = Get_Plugin(StringLookup.ap(-1076510796), True)

            ' Stays Nothing when the category plugin is not found. In that case bLoadCategorieTree
            ' keeps True and no category filter fragment is built.
            Dim tvCat As TreeView = Nothing

            ' Tree of categories with tick attrib
            Dim bLoadCategorieTree As Boolean = True


            ' Only when the plugin is present is its items control cast to a TreeView and checked
            ' node by node. A control of another type would make the CType throw, and the Catch
            ' block would report it.
            If Not oPluginAnalysisGroupCat Is Nothing Then
                tvCat = CType(CType(oPluginAnalysisGroupCat, IPlugin).ReturnControlOfItems, TreeView)

                ' run function which check if category treeview has all category checked
                bLoadCategorieTree = Treeview_CtrlAllCheckUnCheck(True, tvCat.Nodes, 2)

            End If

            ' use to show or hide the category filter
            If Not bLoadCategorieTree Then
                ' The filter label is shown exactly when the all-checked test returns False. This
                ' is the same condition that adds the category fragments to the realized queries
                ' further down.
                L_BP_Filter.Visible = True
            Else
                ' The label is also hidden when the plugin is missing, because bLoadCategorieTree
                ' then keeps its initial True.
                L_BP_Filter.Visible = False
            End If


            ' Load all data to controls
            If e Then

                ' purge sub doc
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ap(-1076510911)), StringLookup.ap(-1076510893), StringLookup.ap(-1076510970), New Object() {oRM.GetString(StringLookup.ap(-1076510957)), True})

                ' Empty zedgraph
                ChartControl.MasterPane.PaneList.Clear()

                ' Empty graph
                Dim oGraph As GraphPane = New GraphPane
                ' The pane is inset by one pixel on each side of the control. For a 400 by 300
                ' control the rectangle is (1, 1, 398, 298).
                ChartControl.MasterPane.PaneList.Add(oGraph)

                ' set aera
                oGraph.Rect = New Rectangle(1, 1, ChartControl.Width - 2, ChartControl.Height - 2)

                ' Load all categories values in zgf if specified
                Dim asXAxisText As String() = Nothing

                ' Defaults to False in Visual Basic. It becomes True only when at least one period
                ' row is found in any of the four result tables. If it stays False, the graph and
                ' the grid values are purged instead of styled.
                Dim bFillSeries As Boolean

                ' Data is computed only while _isLoading is set and a budget id is known.
                ' Otherwise bFillSeries stays False and the purge path below empties the graph and
                ' the grid.
                If _isLoading AndAlso _budgetHolder.iIdBudget > 0 Then

                    ' to loop in each date
                    Dim oDateDebut, oDateFin, oDateFinMax, oDateFirst As Date

                    ' variable returned with each ratio + for first column 
                    Dim sGetID, sGetAccount As String

                    ' way the cat can be group
                    Dim oBudgetGroupType As BudgetGroupType

                    ' counter
                    Dim iLoop, iXmlValue, iPluginValue, iNbDays As Integer

                    ' Array for x axis
                    Dim adRes As Double()

                    ' Array for x axis texts
                    Dim asXAxisTextMin As String()

                    ' Array for graph values
                    '  forecasted 
                    Dim adDebitFor, adCreditFor, adBalFor, adTotalBalFor As Double()
                    ' Decimal totals start at zero. Realized totals add every period, while
                    ' forecasted totals add only periods already passed (bIsOut).
                    Dim decTotalDebitFor, decTotalCreditFor As Decimal

                    '  realized
                    Dim adDebitRea, adCreditRea, adBalRea, adTotalBalRea As Double()
                    Dim decTotalDebitRea, decTotalCreditRea As Decimal

                    '  differences between realized and forecasted
                    Dim adDiffBal, adTotalDiffBal As Double()

                    ' The same variable is reused for all four Rows.Find lookups in each period.
                    ' Each result is tested for Nothing before use.
                    Dim oDataRowRes As DataRow

                    ' filters on categories
                    Dim sSQLQueryFor, sSQLQueryRea, sRequest, sSqlGroupBudCatChild As String

                    ' We need to address 2 SQL query (active / active disabled)
                    Dim sCategoryQueryEnabled, sCategoryQuery As String

                    ' Empty fragments mean the realized queries get no extra category restriction.
                    ' This is the case when every category is checked or the plugin is absent.
                    sSQLQueryFor = String.Empty
                    sSQLQueryRea = String.Empty

                    ' we get checked list of categories enabled with all the depth
                    sCategoryQueryEnabled = Get_IdCategoryEnabled(tvCat, Nothing, True)
                    If Not bLoadCategorieTree Then
                        ' The forecasted and realized fragments wrap the same list of enabled
                        ' category ids in different surrounding text. They are inserted into the
                        ' two halves of each realized query.
                        sSQLQueryFor = StringLookup.ap(-1076511260) & sCategoryQueryEnabled & StringLookup.ap(-1076511350)
                        sSQLQueryRea = StringLookup.ap(-1076511358) & sCategoryQueryEnabled & StringLookup.ap(-1076511350)
                    End If

                    ' enabled and disabled categories
                    sCategoryQuery = StringLookup.ap(-1076513898) & sCategoryQueryEnabled & StringLookup.ap(-1076513866) & Get_BoolToSQL(True) & _
                        StringLookup.ap(-1076513959) & Get_IdCategoryEnabled(tvCat, Nothing, False) & StringLookup.ap(-1076513866) & Get_BoolToSQL(False) & _
                        StringLookup.ap(-1076513928)

                    ' Date begin listed
                    oDateDebut = New Date(_budgetHolder.iYear, 1, 1)

                    ' January 1 of the next year. The AddDays(-1) passed to
                    ' Budget_ByPeriodGetStringByGroup turns it into December 31 of the budget
                    ' year, so 2024 gives a range up to 2024-12-31.
                    oDateFin = New Date(_budgetHolder.iYear, 1, 1).AddYears(1)
                    ' The realized queries filter on oDateDebut through this value rather than
                    ' through oDateFin.
                    oDateFinMax = GetPeriodEndDate(_budgetHolder.iYear)

                    ' Both strings start empty. If neither period radio button is checked, the
                    ' Select Case matches no case and the forecasted queries are built with these
                    ' empty strings.
                    sGetID = String.Empty
                    sGetAccount = String.Empty

                    ' define the number of budget forecasted
                    iNbDays = 0

                    ' Before to begin the conversion, we need to determine in fonction of the period choice 
                    ' which period we need to add to oDate
                    If RB_BP_ByMonth.Checked Then
                        ' oBudgetGroupType is not initialised, so with neither button checked it
                        ' keeps the enum's default value. If both tests were true, Quarterly would
                        ' win because it is tested second.
                        oBudgetGroupType = BudgetGroupType.Monthly
                    End If

                    If RB_BP_ByQuarter.Checked Then
                        oBudgetGroupType = BudgetGroupType.Quarterly
                    End If

                    ' These values feed only the two forecasted queries, which are built before
                    ' Budget_ByPeriodGetStringByGroup runs.
                    Select Case oBudgetGroupType
                        Case BudgetGroupType.Monthly
                            sGetAccount = StringLookup.ap(-1076513935)
                            sGetID = StringLookup.ap(-1076511286)
                        Case BudgetGroupType.Quarterly
                            sGetAccount = StringLookup.ap(-1076514048)
                            sGetID = StringLookup.ap(-1076514001)
                    End Select

                    ' CInt converts the plugin's returned Object. A result that cannot be
                    ' converted throws and is reported by the Catch block.
                    iPluginValue = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ap(-1076511008)), StringLookup.ap(-1076511090)), StringLookup.ap(-1076511083), StringLookup.ap(-1076511071), Nothing))
                    ' Both this settings value and iPluginValue are concatenated into every one of
                    ' the four queries at the same positions.
                    iXmlValue = GetXml_KeyInteger(XmlDocReference, StringLookup.ap(-1076510913), String.Empty)

                    ' forecasted debit values
                    sRequest = StringLookup.ap(-1076513991) & sGetAccount & StringLookup.ap(-1076514594) & iXmlValue & StringLookup.ap(-1076511732) & iPluginValue & _
                        StringLookup.ap(-1076511723) & _budgetHolder.iIdBudget & StringLookup.ap(-1076514748) & sCategoryQuery & _
                        StringLookup.ap(-1076514706) & sGetID & StringLookup.ap(-1076511224)

                    ' Get result gets
                    LoadTableBddInTableDts(StringLookup.ap(-1076514689), sRequest, oConnection, oDataSetMain, Nothing)
                    ' A primary key on the looked-up column is required for Rows.Find in the
                    ' forecast loop. Without one, DataRowCollection.Find throws. The same column
                    ' name is the key of all four tables.
                    oDataSetMain.Tables(StringLookup.ap(-1076514689)).PrimaryKey = New DataColumn() {oDataSetMain.Tables(StringLookup.ap(-1076514689)).Columns(StringLookup.ap(-1076514814))}

                    ' forecasted credit values
                    sRequest = StringLookup.ap(-1076513991) & sGetAccount & StringLookup.ap(-1076514594) & iXmlValue & StringLookup.ap(-1076511732) & iPluginValue & _
                        StringLookup.ap(-1076511723) & _budgetHolder.iIdBudget & StringLookup.ap(-1076514790) & sCategoryQuery & _
                        StringLookup.ap(-1076514706) & sGetID & StringLookup.ap(-1076511224)

                    ' Get result gets
                    LoadTableBddInTableDts(StringLookup.ap(-1076514756), sRequest, oConnection, oDataSetMain, Nothing)
                    ' The credit query differs from the debit query only in the fragment after the
                    ' budget id. Both tables are keyed the same way.
                    oDataSetMain.Tables(StringLookup.ap(-1076514756)).PrimaryKey = New DataColumn() {oDataSetMain.Tables(StringLookup.ap(-1076514756)).Columns(StringLookup.ap(-1076514814))}

                    ' The combo selection picks the grouping text used by
                    ' Budget_ByPeriodGetStringByGroup and repeated throughout both realized
                    ' queries. Index 0 gives one choice, and any other index gives the other.
                    If CB_BP_DateReference.SelectedIndex = 0 Then
                        sSqlGroupBudCatChild = StringLookup.ap(-1076511327)
                    Else
                        sSqlGroupBudCatChild = StringLookup.ap(-1076511301)
                    End If

                    ' Function to define 
                    ' according to the choice of rb buttons of period, 
                    '   - sGetID : fields name in table to get (generaly concat from year and month or quarter)
                    '   - sGetAccount : value of group by period for the budget account 
                    '   - iNbDays : the number of budget forecasted
                    Budget_ByPeriodGetStringByGroup(oDateDebut, oDateFin.AddDays(-1), sSqlGroupBudCatChild, oBudgetGroupType, sGetID, sGetAccount, iNbDays, oDateFirst)

                    ' realized debit values
                    sRequest = StringLookup.ap(-1076513991) & sGetAccount & StringLookup.ap(-1076514361) & sSqlGroupBudCatChild & StringLookup.ap(-1076514327) & iXmlValue & _
                        StringLookup.ap(-1076511732) & iPluginValue & StringLookup.ap(-1076512147) & _budgetHolder.stListAccount & StringLookup.ap(-1076514546) & _
                        sSqlGroupBudCatChild & StringLookup.ap(-1076512249) & FormatDate_DateToBdd(oDateDebut) & StringLookup.ap(-1076514534) & sSqlGroupBudCatChild & _
                        StringLookup.ap(-1076512216) & FormatDate_DateToBdd(oDateFinMax) & StringLookup.ap(-1076514522) & Get_BoolToSQL(False) & sSQLQueryFor & _
                        StringLookup.ap(-1076523293) & sSqlGroupBudCatChild & StringLookup.ap(-1076523376) & iXmlValue & StringLookup.ap(-1076511732) & iPluginValue & _
                        StringLookup.ap(-1076512147) & _budgetHolder.stListAccount & StringLookup.ap(-1076514546) & sSqlGroupBudCatChild & StringLookup.ap(-1076512249) & _
                        FormatDate_DateToBdd(oDateDebut) & StringLookup.ap(-1076514534) & sSqlGroupBudCatChild & StringLookup.ap(-1076512216) & FormatDate_DateToBdd(oDateFinMax) & _
                        StringLookup.ap(-1076523066) & Get_BoolToSQL(False) & sSQLQueryRea & StringLookup.ap(-1076523133) & sGetID & StringLookup.ap(-1076511224)

                    ' Get result gets
                    LoadTableBddInTableDts(StringLookup.ap(-1076523096), sRequest, oConnection, oDataSetMain, Nothing)
                    ' The realized debit and realized credit queries differ only in
                    ' Get_BoolToSQL(False) versus Get_BoolToSQL(True), repeated in both halves of
                    ' the statement.
                    oDataSetMain.Tables(StringLookup.ap(-1076523096)).PrimaryKey = New DataColumn() {oDataSetMain.Tables(StringLookup.ap(-1076523096)).Columns(StringLookup.ap(-1076514814))}

                    ' realized credit values
                    sRequest = StringLookup.ap(-1076513991) & sGetAccount & StringLookup.ap(-1076514361) & sSqlGroupBudCatChild & StringLookup.ap(-1076514327) & iXmlValue & _
                        StringLookup.ap(-1076511732) & iPluginValue & StringLookup.ap(-1076512147) & _budgetHolder.stListAccount & StringLookup.ap(-1076514546) & _
                        sSqlGroupBudCatChild & StringLookup.ap(-1076512249) & FormatDate_DateToBdd(oDateDebut) & StringLookup.ap(-1076514534) & sSqlGroupBudCatChild & _
                        StringLookup.ap(-1076512216) & FormatDate_DateToBdd(oDateFinMax) & StringLookup.ap(-1076514522) & Get_BoolToSQL(True) & sSQLQueryFor & _
                        StringLookup.ap(-1076523293) & sSqlGroupBudCatChild & StringLookup.ap(-1076523376) & iXmlValue & StringLookup.ap(-1076511732) & iPluginValue & _
                        StringLookup.ap(-1076512147) & _budgetHolder.stListAccount & StringLookup.ap(-1076514546) & sSqlGroupBudCatChild & StringLookup.ap(-1076512249) & _
                        FormatDate_DateToBdd(oDateDebut) & StringLookup.ap(-1076514534) & sSqlGroupBudCatChild & StringLookup.ap(-1076512216) & FormatDate_DateToBdd(oDateFinMax) & _
                        StringLookup.ap(-1076523066) & Get_BoolToSQL(True) & sSQLQueryRea & StringLookup.ap(-1076523133) & sGetID & StringLookup.ap(-1076511224)

                    ' Get result gets
                    LoadTableBddInTableDts(StringLookup.ap(-1076523081), sRequest, oConnection, oDataSetMain, Nothing)
                    oDataSetMain.Tables(StringLookup.ap(-1076523081)).PrimaryKey = New DataColumn() {oDataSetMain.Tables(StringLookup.ap(-1076523081)).Columns(StringLookup.ap(-1076514814))}

                    ' Resize x axis arrays from iNbdays int 
                    ReDim adRes(iNbDays - 1)

                    ' resize Label.Text for first column
                    ReDim asXAxisText(iNbDays - 1)
                    ' asXAxisTextMin holds the join keys. The realized tables are searched by the
                    ' whole string, and the forecasted tables by an integer parsed from it.
                    ReDim asXAxisTextMin(iNbDays - 1)

                    ' We get now dataset to fill x axis array
                    Budget_ByPeriodGetXAxis(iNbDays, oBudgetGroupType, oDateFirst, adRes, asXAxisText, asXAxisTextMin)

                    ' The realized arrays are filled first because the forecast loop reads
                    ' adBalRea and adTotalBalRea to compute the differences.
                    ReDim adDebitRea(iNbDays - 1)
                    ReDim adCreditRea(iNbDays - 1)
                    ReDim adBalRea(iNbDays - 1)
                    ReDim adTotalBalRea(iNbDays - 1)

                    ' fill realized arrays
                    For iLoop = 0 To iNbDays - 1

                        ' index data on first col in realized datatable on field data index Group by
                        oDataRowRes = oDataSetMain.Tables(StringLookup.ap(-1076523096)).Rows.Find(asXAxisTextMin(iLoop))

                        If Not oDataRowRes Is Nothing Then

                            ' Total realized debit
                            decTotalDebitRea = decTotalDebitRea + CDec(oDataRowRes(StringLookup.ap(-1076523170)))
                            ' array index via loopcount
                            adDebitRea(iLoop) = CDbl(-Math.Round(CDec(oDataRowRes(StringLookup.ap(-1076523170))), 0))

                            ' Any found row in any table is enough to switch the graph to the
                            ' styled path.
                            bFillSeries = True
                        Else
                            adDebitRea(iLoop) = 0
                        End If


                        ' realized credit
                        oDataRowRes = oDataSetMain.Tables(StringLookup.ap(-1076523081)).Rows.Find(asXAxisTextMin(iLoop))

                        ' Credit values are rounded but not negated. As a result, credit bars and
                        ' debit bars sit on opposite sides of zero for like-signed amounts.
                        If Not oDataRowRes Is Nothing Then

                            ' Total realized credit
                            decTotalCreditRea = decTotalCreditRea + CDec(oDataRowRes(StringLookup.ap(-1076523170)))
                            ' array index via loopcount
                            adCreditRea(iLoop) = CDbl(Math.Round(CDec(oDataRowRes(StringLookup.ap(-1076523170))), 0))

                            bFillSeries = True
                        Else
                            adCreditRea(iLoop) = 0
                        End If


                        ' calculate current bal via amount cred/deb
                        adBalRea(iLoop) = adCreditRea(iLoop) - adDebitRea(iLoop)
                        ' Running total of the period balances. Balances 10, -5 and 20 give 10, 5
                        ' and 25.
                        If iLoop > 0 Then
                            adTotalBalRea(iLoop) = adTotalBalRea(iLoop - 1) + adBalRea(iLoop)
                        Else
                            adTotalBalRea(iLoop) = adBalRea(iLoop)
                        End If

                    Next

                    ' In periods that are not yet passed, adBalFor, adTotalBalFor and adDiffBal
                    ' are left at their ReDim value of 0.
                    ReDim adDebitFor(iNbDays - 1)
                    ReDim adCreditFor(iNbDays - 1)
                    ReDim adBalFor(iNbDays - 1)
                    ReDim adTotalBalFor(iNbDays - 1)
                    ReDim adDiffBal(iNbDays - 1)
                    ReDim adTotalDiffBal(iNbDays - 1)

                    ' Each period index iLoop is treated as a month number (iLoop + 1) when
                    ' deciding whether the period is already passed.
                    For iLoop = 0 To iNbDays - 1

                        ' bool to return whether current period is already passed
                        Dim bIsOut As Boolean = False

                        ' depending of current period, we define if or not a budget is out
                        Select Case oBudgetGroupType

                            ' If today falls in March of the budget year, indices 0 to 2 count as
                            ' passed, the current month included. A budget year earlier than
                            ' today's year counts every index as passed, and a later year counts
                            ' none.
                            Case BudgetGroupType.Monthly

                                ' threshold : first day of current month
                                If New Date(_budgetHolder.iYear, iLoop + 1, 1) <= New Date(Date.Today.Year, Date.Today.Month, 1) Then
                                    bIsOut = True
                                End If

                            ' The threshold uses today's quarter number as a month. In May, (5 -
                            ' 1) \ 3 + 1 = 2, so within the current year indices 0 and 1 count as
                            ' passed.
                            Case BudgetGroupType.Quarterly

                                ' threshold : current quarter
                                If New Date(_budgetHolder.iYear, iLoop + 1, 1) <= New Date(Date.Today.Year, (Date.Today.Month - 1) \ 3 + 1, 1) Then
                                    bIsOut = True
                                End If

                        End Select

                        ' forecasted debit
                        oDataRowRes = oDataSetMain.Tables(StringLookup.ap(-1076514689)).Rows.Find(CInt(asXAxisTextMin(iLoop).Substring(5, asXAxisTextMin(iLoop).Length - 5)))

                        ' The debit array is filled for every period, passed or not, so the
                        ' forecast bars cover the whole year. Only the total is limited to passed
                        ' periods.
                        If Not oDataRowRes Is Nothing Then

                            ' calculate total forecasted debit only for previous period
                            If bIsOut Then
                                ' Only passed periods feed the forecasted totals in the grid. The
                                ' difference column therefore compares realized amounts against
                                ' forecasts due so far.
                                decTotalDebitFor = decTotalDebitFor + CDec(oDataRowRes(StringLookup.ap(-1076523170)))
                            End If

                            ' fill array
                            adDebitFor(iLoop) = CDbl(-Math.Round(CDec(oDataRowRes(StringLookup.ap(-1076523170))), 0))

                            bFillSeries = True
                        Else
                            adDebitFor(iLoop) = 0
                        End If


                        ' forecasted credit
                        oDataRowRes = oDataSetMain.Tables(StringLookup.ap(-1076514756)).Rows.Find(CInt(asXAxisTextMin(iLoop).Substring(5, asXAxisTextMin(iLoop).Length - 5)))

                        ' Same key as the forecasted debit lookup, read from the credit table.
                        If Not oDataRowRes Is Nothing Then

                            ' calculate total forecasted credit only for previous period
                            If bIsOut Then
                                decTotalCreditFor = decTotalCreditFor + CDec(oDataRowRes(StringLookup.ap(-1076523170)))
                            End If

                            ' fill array
                            adCreditFor(iLoop) = CDbl(Math.Round(CDec(oDataRowRes(StringLookup.ap(-1076523170))), 0))

                            bFillSeries = True
                        Else
                            adCreditFor(iLoop) = 0
                        End If


                        ' field reserved only for previous period
                        If bIsOut Then
                            ' cred - deb
                            adBalFor(iLoop) = adCreditFor(iLoop) - adDebitFor(iLoop)

                            ' difference of the period
                            adDiffBal(iLoop) = adBalRea(iLoop) - adBalFor(iLoop)

                            ' cum forecasted bal
                            If iLoop > 0 Then
                                ' The cumulative forecast sums only passed periods, because this
                                ' branch runs only when bIsOut is set.
                                adTotalBalFor(iLoop) = adTotalBalFor(iLoop - 1) + adBalFor(iLoop)
                            Else
                                adTotalBalFor(iLoop) = adBalFor(iLoop)
                            End If

                            ' cumulated difference
                            adTotalDiffBal(iLoop) = adTotalBalRea(iLoop) - adTotalBalFor(iLoop)

                        ElseIf iLoop > 0 Then
                            ' cumulated difference kept from previous period
                            adTotalDiffBal(iLoop) = adTotalDiffBal(iLoop - 1)
                        End If

                    Next

                    ' remove tables will not be re-use
                    oDataSetMain.Tables.Remove(StringLookup.ap(-1076514689))
                    oDataSetMain.Tables.Remove(StringLookup.ap(-1076514756))
                    oDataSetMain.Tables.Remove(StringLookup.ap(-1076523096))
                    oDataSetMain.Tables.Remove(StringLookup.ap(-1076523081))

                    ' Update datagridview displayed
                    ' column 1 for forecasted
                    ' column 2 for realized
                    ' column 3 for diff
                    ' on line index 1 debit, 2 credit, 3 balance
                    DGV_CellForecolor(DataGrid, 1, 1, decTotalDebitFor, BPSetting.A_NbDecimalMax)
                    ' Grid rows 1 to 3 are debit, credit and balance, and columns 1 to 3 are
                    ' forecasted, realized and difference. Row 0 is never written.
                    ' DGV_CellForecolor is called with the same value that is then formatted into
                    ' the cell.
                    DataGrid.Rows(1).Cells(1).Value = FormatNumber_Transaction(decTotalDebitFor, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)
                    DGV_CellForecolor(DataGrid, 2, 1, decTotalCreditFor, BPSetting.A_NbDecimalMax)
                    DataGrid.Rows(2).Cells(1).Value = FormatNumber_Transaction(decTotalCreditFor, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)
                    ' The balance row adds the raw decimal debit and credit totals, not the
                    ' rounded chart arrays.
                    DGV_CellForecolor(DataGrid, 3, 1, decTotalDebitFor + decTotalCreditFor, BPSetting.A_NbDecimalMax)
                    DataGrid.Rows(3).Cells(1).Value = FormatNumber_Transaction(decTotalDebitFor + decTotalCreditFor, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)

                    DGV_CellForecolor(DataGrid, 1, 2, decTotalDebitRea, BPSetting.A_NbDecimalMax)
                    DataGrid.Rows(1).Cells(2).Value = FormatNumber_Transaction(decTotalDebitRea, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)
                    DGV_CellForecolor(DataGrid, 2, 2, decTotalCreditRea, BPSetting.A_NbDecimalMax)
                    DataGrid.Rows(2).Cells(2).Value = FormatNumber_Transaction(decTotalCreditRea, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)
                    DGV_CellForecolor(DataGrid, 3, 2, decTotalDebitRea + decTotalCreditRea, BPSetting.A_NbDecimalMax)
                    DataGrid.Rows(3).Cells(2).Value = FormatNumber_Transaction(decTotalDebitRea + decTotalCreditRea, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)

                    ' The difference is realized minus forecasted. A realized debit total of 120
                    ' against a forecast of 100 shows 20.
                    DGV_CellForecolor(DataGrid, 1, 3, decTotalDebitRea - decTotalDebitFor, BPSetting.A_NbDecimalMax)
                    DataGrid.Rows(1).Cells(3).Value = FormatNumber_Transaction(decTotalDebitRea - decTotalDebitFor, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)
                    DGV_CellForecolor(DataGrid, 2, 3, decTotalCreditRea - decTotalCreditFor, BPSetting.A_NbDecimalMax)
                    DataGrid.Rows(2).Cells(3).Value = FormatNumber_Transaction(decTotalCreditRea - decTotalCreditFor, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)
                    ' Equal to the realized balance cell minus the forecasted balance cell.
                    DGV_CellForecolor(DataGrid, 3, 3, decTotalDebitRea + decTotalCreditRea - decTotalDebitFor - decTotalCreditFor, BPSetting.A_NbDecimalMax)
                    DataGrid.Rows(3).Cells(3).Value = FormatNumber_Transaction(decTotalDebitRea + decTotalCreditRea - decTotalDebitFor - decTotalCreditFor, BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, False, False)


                    ' now if charts is requiered start to fill series , axis, ..
                    If CB_BP_DisplayDelta.Checked Then

                        ' solid line
                        Dim myCurve7 As LineItem = oGraph.AddCurve(StringLookup.ap(-1076523178), adRes, adDiffBal, ColorGraphLineSelect, SymbolType.Square)
                        ' Both difference curves go on Y2, which is made visible further down only
                        ' when one of these checkboxes is ticked.
                        myCurve7.Symbol.Size = 6.0F
                        ' set fill with selected color
                        myCurve7.Symbol.Fill = New Fill(ColorGraphLineValue)
                        myCurve7.Line.Width = 1
                        myCurve7.IsY2Axis = True

                    End If
                    If CB_BP_DisplayDeltaCumul.Checked Then

                        ' cumulated line
                        Dim oLI As LineItem = oGraph.AddCurve(StringLookup.ap(-1076523158), adRes, adTotalDiffBal, ColorGraphLineValue, SymbolType.Square)
                        oLI.Symbol.Size = 6.0F
                        ' set fill with selected color
                        oLI.Symbol.Fill = New Fill(ColorGraphLineSelect)
                        oLI.Line.Width = 1

                        oLI.IsY2Axis = True

                    End If

                    ' realized debit
                    Dim barItemDebRea As BarItem = oGraph.AddBar(StringLookup.ap(-1076518618), adRes, adDebitRea, Nothing)
                    barItemDebRea.Bar.Fill = New Fill(ColorGraphBarDebit2, ColorGraphBarDebit1, ColorGraphBarDebit2)

                    ' forecasted debit
                    Dim barItemDebFor As BarItem = oGraph.AddBar(StringLookup.ap(-1076518602), adRes, adDebitFor, Nothing)
                    barItemDebFor.Bar.Fill = New Fill(ColorGraphBarDebit2, ColorGraphBarDebit2, ColorGraphBarDebit2)

                    ' forecasted credit
                    Dim barItemCreFor As BarItem = oGraph.AddBar(StringLookup.ap(-1076511017), adRes, adCreditFor, Nothing)
                    barItemCreFor.Bar.Fill = New Fill(ColorGraphBarCredit2, ColorGraphBarCredit2, ColorGraphBarCredit2)

                    ' realized credit
                    Dim barItemCreRea As BarItem = oGraph.AddBar(StringLookup.ap(-1076511034), adRes, adCreditRea, Nothing)
                    barItemCreRea.Bar.Fill = New Fill(ColorGraphBarCredit2, ColorGraphBarCredit1, ColorGraphBarCredit2)

                End If


                ' init graph
                ChartControl.IsShowPointValues = GetXml_KeyBoolean(XmlDocReference, StringLookup.ap(-1076515293), StringLookup.ap(-1076515236))
                ' Styling and axes are applied only when some data was found. Otherwise the pane
                ' is purged and the grid values are blanked.
                If bFillSeries Then

                    ' Graph specific settings
                    Dim oXAxis As XAxis
                    Dim oYAxis As YAxis
                    Dim oY2Axis As Y2Axis
                    With oGraph
                        .BarSettings.Type = BarType.Cluster
                        .Legend.IsVisible = False
                        .Title.IsVisible = False
                        .Border.IsVisible = False
                        .Chart.Border.IsVisible = True
                        .IsFontsScaled = False


                        ' XAxis
                        oXAxis = .XAxis
                        With oXAxis
                            ' A Text axis places each x value at its label position from
                            ' asXAxisText. A MajorStep of 1 shows every period label, with
                            ' overlapping labels suppressed.
                            .Type = AxisType.Text
                            .MinorTic.IsOpposite = False
                            .MinorTic.IsInside = False
                            .MinorTic.IsOutside = False

                            ' set labels
                            .Scale.TextLabels = asXAxisText
                            .Scale.FontSpec.IsBold = False
                            .Scale.FontSpec.Angle = 0
                            .Scale.IsPreventLabelOverlap = True
                            .Scale.MaxAuto = True
                            .Scale.MinAuto = True
                            .Scale.MajorStep = 1     ' force steps in x axis
                        End With
                        oXAxis = Nothing

                        ' YAxis
                        oYAxis = .YAxis
                        With oYAxis
                            ' When a difference curve uses Y2, the left axis keeps its ticks on
                            ' its own side. When no curve uses Y2, Y2 is hidden and the Y axis
                            ' ticks are mirrored on the opposite edge instead.
                            If CB_BP_DisplayDelta.Checked OrElse CB_BP_DisplayDeltaCumul.Checked Then
                                .MinorTic.IsOpposite = False
                                .MajorTic.IsOpposite = False
                            Else
                                .MinorTic.IsOpposite = True
                                .MajorTic.IsOpposite = True
                            End If
                            .Scale.FontSpec.IsBold = False
                            ' The Y and Y2 axes and the bar labels share the same looked-up number
                            ' format. Mag 0 stops ZedGraph from scaling the labels by a power of
                            ' ten.
                            .Scale.Format = StringLookup.ap(-1076523141)
                            .MajorGrid.IsVisible = True
                            .MajorGrid.DashOn = 1.0F
                            .MajorGrid.DashOff = 1.0F
                            .Scale.MaxAuto = True
                            .Scale.MinAuto = True
                            .Scale.Mag = 0

                        End With

                        oYAxis = Nothing

                        ' Y2Axis
                        oY2Axis = .Y2Axis
                        ' Y2 is shown only with a difference curve, matching the IsY2Axis settings
                        ' made when those curves were added.
                        If CB_BP_DisplayDelta.Checked OrElse CB_BP_DisplayDeltaCumul.Checked Then
                            With oY2Axis
                                ' active hidden axis
                                .IsVisible = True
                                .MinorTic.IsOpposite = False
                                .MajorTic.IsOpposite = False
                                .Scale.FontSpec.IsBold = False
                                .Scale.Format = StringLookup.ap(-1076523141)
                                .MajorGrid.IsVisible = False
                                .Scale.Mag = 0

                                ' force min and max scale value
                                .Scale.MaxAuto = True
                                .Scale.MinAuto = True
                            End With
                        Else
                            With oY2Axis
                                ' deactive hidden axis
                                .IsVisible = False
                                .MinorTic.IsOpposite = True
                                .MajorTic.IsOpposite = True
                            End With
                        End If

                        oY2Axis = Nothing

                    End With


                    ' style and resize
                    StyleGraphPane(oGraph)

                Else ' purge y axis
                    ' Reached when nothing was loaded or every lookup missed. Grid rows after the
                    ' first have columns 1 to 3 emptied, so stale totals from an earlier refresh
                    ' are not left on screen.
                    Graph_PurgeGraph(oGraph)

                    ' clear data grid view 
                    For Each oRow As DataGridViewRow In DataGrid.Rows
                        If oRow.Index > 0 Then
                            oRow.Cells(1).Value = String.Empty
                            oRow.Cells(2).Value = String.Empty
                            oRow.Cells(3).Value = String.Empty
                        End If
                    Next
                End If


                ' Recomputes the axis ranges from the curves now in the pane. It runs on both
                ' paths, before any bar labels are added and before the redraw.
                oGraph.AxisChange()

                ' define if we add value on bar
                If GetXml_KeyBoolean(XmlDocReference, StringLookup.ap(-1076515278), StringLookup.ap(-1076515236)) Then
                    ' Bar value labels depend on a settings flag. They use the main font at two
                    ' units below its height and the same number format as the axes.
                    BarItem.CreateBarLabels(oGraph, False, StringLookup.ap(-1076523141), oFontMain.FontFamily.Name, oFontMain.Height - 2, ColorText, False, False, False)
                End If

                ' redraw
                ChartControl.Invalidate()

                ' default controls focus
                ChartControl.Select()

                ' Clears the selection of the grid's first displayed cell after focus moves to the
                ' chart. The Nothing test covers a grid with no visible cell.
                If Not DataGrid.FirstDisplayedCell Is Nothing Then
                    DataGrid.FirstDisplayedCell.Selected = False
                End If

                Dim sDateMin, sDateMax As String
                sDateMin = String.Empty
                sDateMax = String.Empty


                ' purge transactions displayed
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ap(-1076510911)), StringLookup.ap(-1076510893), StringLookup.ap(-1076513072), New Object() {StringLookup.ap(-1076523257), sDateMin, sDateMax})

                ' Empty details graph
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ap(-1076510911)), StringLookup.ap(-1076510893), StringLookup.ap(-1076513149), New Object() {True})

                ' After request result on bar click
                BPSetting.bNeedUpdateModBPGraph = False

            Else

                ' purge sub doc
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ap(-1076510911)), StringLookup.ap(-1076510893), StringLookup.ap(-1076513112), New Object() {StringLookup.ap(-1076523257)})

            End If


        Catch ex As Exception
            ' The dialog shows the message followed by the stack trace. The exception is not
            ' rethrown, so callers continue as if the refresh had finished.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ap(-1076515236), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

#End Region

End Class
