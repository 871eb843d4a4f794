' Draws a period-grouped chart and a summary grid of transaction amounts for one bank and one
' journal on the F_BR form. FormDisplayPer reads the check state of the category, marker and
' third-party tree views that plugins expose, and turns them into SQL fragments. It then runs two
' grouped queries, one for unpointed and one for pointed amounts, each merging Transactions with
' TransactionsSplit. The per-period sums are matched to x-axis keys, turned into debit, credit,
' balance and running-total series, and drawn with ZedGraph. When called without preparing data,
' it only asks a plugin to prepare data for the period choice.
Imports GesFineBdd
Imports PluginUIInterface
Imports System.IO
Imports System.Windows.Forms
Imports ZedGraph


Partial Public Class F_BR ' Budget Forcasting Daily Real
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gates the query-and-draw path. When False, a preparing pass only clears the graph and blanks
    ''' the synthesis values.
    ''' </summary>
    Dim bTabPerTCLoaded As Boolean

  
    ''' <summary>
    ''' With bPrepareData False, only the plugin's prepare step for CHOICE_NAME_BudgetPer runs. With
    ''' True, the graph and grid are rebuilt, the submenus are refreshed, and
    ''' bNeedUpdateModBRGraphPer is cleared.
    ''' </summary>
    Private Sub FormDisplayPer(ByVal bPrepareData As Boolean)
        Try

            'Compute filter for category---------------------------------------------------------------------------------
            Dim oPGeneral As Object = GesFineBdd.BddMod.Get_Plugin(CLASS_Name.CLASS_PLUGIN, True)
            Dim oTreeListCateg As System.Windows.Forms.TreeView = Nothing
            ' Stays True when the category plugin is not found, so a missing plugin means no
            ' category filter is added to the queries.
            Dim bTreeListCategAllChecked As Boolean = True
            If oPGeneral IsNot Nothing Then
                oTreeListCateg = CType(oPGeneral, PluginUIInterface.IPlugin).ReturnControlOfItems
                ' Only root nodes are inspected. The flag is used below as "every root is
                ' checked": when it is False, a category IN list is built from the tree.
                bTreeListCategAllChecked = GesFineBdd.BddMod.Treeview_CtrlAllCheckUnCheck(True, _
                                                              oTreeListCateg.Nodes, _
                                                              SubPluginMode.ROOTCATEGORY_MODE) 'only the parent
            End If
            'Compute filter for marker-----------------------------------------------------------------------------------
            Dim oTreeListMarker As System.Windows.Forms.TreeView = Nothing
            ' Same default as for categories: with no account plugin, the marker clause is built
            ' as if every marker were checked.
            Dim bMarker_AllChecked As Boolean = True
            ' oPGeneral is reused; here it holds the account plugin, whose item tree supplies the
            ' markers.
            oPGeneral = GesFineBdd.BddMod.Get_Plugin(CLASS_Name.CLASS_PLUGIN_ACCOUNT, True)
            If oPGeneral IsNot Nothing Then
                oTreeListMarker = CType(oPGeneral, PluginUIInterface.IPlugin).ReturnControlOfItems
                bMarker_AllChecked = GesFineBdd.BddMod.Treeview_CtrlAllCheckUnCheck(True, _
                                                  oTreeListMarker.Nodes, _
                                                  SubPluginMode.ROOTMARKER_MODE) 'only the parent
            End If
            Dim oTreeListThirdParty As System.Windows.Forms.TreeView = Nothing
            ' True means no third-party clause is appended to the join part below.
            Dim bThirdParty As Boolean = True
            oPGeneral = GesFineBdd.BddMod.Get_Plugin(CLASS_Name.CLASS_PLUGIN_THIRDPARTY, True)
            If oPGeneral IsNot Nothing Then
                oTreeListThirdParty = CType(oPGeneral, PluginUIInterface.IPlugin).ReturnControlOfItems
                ' Uses the same root-only check as the category and marker trees, here in
                ' third-party mode.
                bThirdParty = GesFineBdd.BddMod.Treeview_CtrlAllCheckUnCheck(True, _
                                                  oTreeListThirdParty.Nodes, _
                                                  SubPluginMode.ROOTTHIRDPARTY_MODE) 'only the parent
            End If

            'Check and Update treelist if needed
            _CtrlCriteriaApplyAvailableFilter(bTreeListCategAllChecked, _
                                              bMarker_AllChecked, _
                                              bThirdParty)
            'parameter to forecast----------------------------------------------------------------------------------------
            If bPrepareData = True Then
                ' Before any query, the plugin's XML load sub runs with the BDD configuration
                ' string from the resources and True.
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, CLASS_Name.CLASS_DirApp), _
                            CLASS_Name.CLASS_SubLoadXmlPlugin, _
                            CLASS_Name.CLASS_INFO_Name.TAG_SubLauch_CLASS_SUBLoadplugin, _
                            New Object() {GesFineBdd.BddMod.oRM.GetString("CONFIGPLUGINBDD"), _
                                          True})
                ' Every existing pane is dropped, so each redraw works on exactly one new pane.
                Graph_BR.MasterPane.PaneList.Clear()
                Dim myPane As New GraphPane
                Graph_BR.MasterPane.PaneList.Add(myPane)
                ' The pane is inset by one pixel on each side of the graph control.
                myPane.Rect = New Rectangle(1, 1, _
                                            Graph_BR.Width() - 2, _
                                            Graph_BR.Height - 2)
                ' When the table is not loaded, the Else branch below only purges the pane and
                ' blanks the grid.
                If bTabPerTCLoaded = True Then
                    'Filter if global-----------------------------------------------------------------------------------------
                    Dim sFilterB As String = Nothing
                    ' The returned fragment is appended unchanged to both halves of both queries.
                    ' A non-empty value also disables the starting balance of the running total.
                    Dim sJoinPart As String = _TransactionsWhere(sFilterB)
                    If bThirdParty = False Then
                        ' The third-party clause is appended only when not every third party is
                        ' checked. Its T__ prefixes are rewritten to A__ before the clause is
                        ' used.
                        sJoinPart &= GesFineBdd.BddMod.Get_ThirdParty_StringWhere(oTreeListThirdParty, bThirdParty).Replace("T__", "A__")
                    End If
                    'filter for category-------------------------------------------------------
                    Dim sListCateg As String = String.Empty
                    Dim sListCategSum As String = String.Empty
                    ' Two copies of the same list are needed. Transactions is aliased B in the
                    ' queries, so its condition is B.IdCateg, while TransactionsSplit has no alias
                    ' and takes a bare IdCateg.
                    If bTreeListCategAllChecked = False Then
                        Dim sCategEnabled As String = GesFineBdd.BddMod.Get_IdCategoryEnabled(oTreeListCateg, Nothing, True)
                        sListCateg = " AND B.IdCateg IN " & sCategEnabled & " " 'List of categ for group by
                        sListCategSum = " AND IdCateg IN " & sCategEnabled & " " 'List of categ for sum
                    End If
                    'Definition of period filter
                    Dim dDateStart As Date = CDate(Dt_Debut.Value).Date
                    ' Both dates drop their time part. The queries use >= and <=, so both the
                    ' first and the last day are inclusive.
                    Dim dDateEnd As Date = CDate(Dt_Fin.Value).Date
                    ' The journal id comes from a plugin function and is cast to Int32. A result
                    ' that cannot be cast throws and ends in the Catch below.
                    Dim iIdJournalID As Integer = CType(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin _
                                                                (Path.Combine(Path.Combine(oPlugin.Info.DirectoryPath, CLASS_Name.CLASS_DirApp), CLASS_Name.CLASS_DirAppMod), _
                                                                 CLASS_Name.CLASS_SubGetDefaultJournalFromBdd, _
                                                                 String.Empty, _
                                                                 Nothing), Int32)
                    ' The bank is the default marker stored in the reference XML configuration.
                    Dim iBank As Integer = (GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, _
                                                                                   XmlFilePath_Name.TAG_Config_Marker_Default, _
                                                                                   String.Empty))
                    Dim sDateFilter As String
                    ' Index 0 filters and groups on the transaction date; any other index uses the
                    ' value date. The chosen column is used in the range filters, the grouping
                    ' strings and the marker clause.
                    If ComboBoxDateFilter.SelectedIndex = 0 Then
                        sDateFilter = "DateTransaction"
                    Else
                        sDateFilter = "DateValeur"
                    End If
                    ' The marker clause gets the same journal, bank, date range and date column as
                    ' the queries, so marker filtering agrees with the period being shown.
                    Dim sListMarker As String = _
                        GesFineBdd.BddMod.Get_Marker_StringWhereDateFilter(oTreeListMarker, _
                                                                           iIdJournalID, iBank, dDateStart, dDateEnd, _
                                                                           sDateFilter, bMarker_AllChecked)
                    Dim sGroupBy As String = String.Empty
                    Dim sGroupBySum As String = String.Empty
                    Dim iNbDaysTotal As Integer = 0
                    Dim po As BddMod.BudgetGroupType
                    ' The three radio buttons are tested independently. If none is checked, po
                    ' keeps the enum's default value.
                    If rb_Week.Checked Then
                        po = BddMod.BudgetGroupType.PERIOD_WEEK
                    End If
                    If rb_Month.Checked Then
                        po = BddMod.BudgetGroupType.PERIOD_MONTH
                    End If
                    If rb_Year.Checked Then
                        po = BddMod.BudgetGroupType.PERIOD_YEAR
                    End If
                    Dim dDateTempForGroup As Date
                    ' The code relies on this call to fill sGroupBy (placed after GROUP BY),
                    ' sGroupBySum (selected as Period), iNbDaysTotal (the number of periods) and
                    ' dDateTempForGroup (the first period date for the x axis).
                    BddMod.Budget_ByPeriodGetStringByGroup(dDateStart, dDateEnd, sDateFilter, _
                                                   po, sGroupBy, sGroupBySum, iNbDaysTotal, dDateTempForGroup)

                    ' First query, for unpointed amounts: active rows in the date range with
                    ' Pointed and PointedSplit False. Parent and split rows are combined with
                    ' UNION ALL so equal amounts are both kept, then summed per Period in the
                    ' outer query.
                    Dim sSql As String = _
                        "SELECT " & _
                            sGroupBySum & _
                            " AS Period, SUM(Debit) AS Debit FROM (SELECT " & _
                            sDateFilter & _
                            ", MontantTransaction AS Debit FROM Transactions B WHERE IdBank=" & _
                            iBank & _
                            " AND IdJournal=" & _
                            iIdJournalID & _
                            " AND Active=" & _
                            GesFineBdd.BddMod.Get_BoolToSQL(True) & _
                            " AND " & _
                            sDateFilter & _
                            ">='" & _
                            BddMod.FormatDate_DateToBdd(dDateStart) & _
                            "' AND " & _
                            sDateFilter & _
                            "<='" & _
                            BddMod.FormatDate_DateToBdd(dDateEnd) & _
                            "' AND Pointed=" & _
                            GesFineBdd.BddMod.Get_BoolToSQL(False) & _
                            sListCateg & _
                            sJoinPart & _
                            sListMarker & _
                        " UNION ALL SELECT " & _
                            sDateFilter & _
                            ", MontantSplit AS Debit FROM TransactionsSplit WHERE IdBank=" & _
                            iBank & _
                            " AND IdJournal=" & _
                            iIdJournalID & _
                            " AND Active=" & _
                            GesFineBdd.BddMod.Get_BoolToSQL(True) & _
                            " AND " & _
                            sDateFilter & _
                            ">='" & _
                            BddMod.FormatDate_DateToBdd(dDateStart) & _
                            "' AND " & _
                            sDateFilter & _
                            "<='" & _
                            BddMod.FormatDate_DateToBdd(dDateEnd) & _
                            "' AND PointedSplit=" & _
                            GesFineBdd.BddMod.Get_BoolToSQL(False) & _
                            sListCategSum & _
                            sJoinPart & _
                            sListMarker & _
                        ") A GROUP BY " & _
                            sGroupBy & _
                            " "

                    ' The result is loaded into the main dataset under a fixed name, which is
                    ' removed again after the loop.
                    BddMod.LoadTableBddInTableDts("TableDebitCreditBeforeWhere", _
                                                  sSql, _
                                                  BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                    ' Period becomes the primary key so Rows.Find can look up each x-axis key
                    ' directly.
                    oDataSetMain.Tables("TableDebitCreditBeforeWhere").PrimaryKey = {oDataSetMain.Tables("TableDebitCreditBeforeWhere").Columns("Period")}
                    ' Second query, identical to the first except that Pointed and PointedSplit
                    ' are True, so it returns the pointed amounts per period.
                    sSql = _
                        "SELECT " & _
                            sGroupBySum & _
                            " AS Period, SUM(Debit) AS Debit FROM (SELECT " & _
                            sDateFilter & _
                            ", MontantTransaction AS Debit FROM Transactions B WHERE IdBank=" & _
                            iBank & _
                            " AND IdJournal=" & _
                            iIdJournalID & _
                            " AND Active=" & _
                            GesFineBdd.BddMod.Get_BoolToSQL(True) & _
                            " AND " & _
                            sDateFilter & _
                            ">='" & _
                            BddMod.FormatDate_DateToBdd(dDateStart) & _
                            "' AND " & _
                            sDateFilter & _
                            "<='" & _
                            BddMod.FormatDate_DateToBdd(dDateEnd) & _
                            "' AND Pointed=" & _
                            GesFineBdd.BddMod.Get_BoolToSQL(True) & _
                            sListCateg & _
                            sJoinPart & _
                            sListMarker & _
                        " UNION ALL SELECT " & _
                            sDateFilter & _
                            ", MontantSplit AS Debit FROM TransactionsSplit WHERE IdBank=" & _
                            iBank & _
                            " AND IdJournal=" & _
                            iIdJournalID & _
                            " AND Active=" & _
                            GesFineBdd.BddMod.Get_BoolToSQL(True) & _
                            " AND " & _
                            sDateFilter & _
                            ">='" & _
                            BddMod.FormatDate_DateToBdd(dDateStart) & _
                            "' AND " & _
                            sDateFilter & _
                            "<='" & _
                            BddMod.FormatDate_DateToBdd(dDateEnd) & _
                            "' AND PointedSplit=" & _
                            GesFineBdd.BddMod.Get_BoolToSQL(True) & _
                            sListCategSum & _
                            sJoinPart & _
                            sListMarker & _
                        ") A GROUP BY " & _
                            sGroupBy & _
                            " "


                    BddMod.LoadTableBddInTableDts("TableDebitCreditallWhere", _
                                                  sSql, _
                                                  BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                    ' Keyed on Period like the first table, for the same Rows.Find lookups.
                    oDataSetMain.Tables("TableDebitCreditallWhere").PrimaryKey = {oDataSetMain.Tables("TableDebitCreditallWhere").Columns("Period")}

                    ' Starting value of the running total. It stays 0 unless the cumulative option
                    ' is on and no filter is active.
                    Dim dOperation As Double = 0

                    ' Get_TCBalanceAtDate receives no category, marker or third-party filter. Its
                    ' balance is used as the starting point only when none of those filters
                    ' narrows the data.
                    If Cb_cumul.Checked = True Then
                        If bTreeListCategAllChecked = True Then 'all categ selected
                            If bMarker_AllChecked = True AndAlso sJoinPart = String.Empty Then 'No filter
                                dOperation = CDbl(Get_TCBalanceAtDate(iIdJournalID, iBank, _
                                                                      Nothing, _
                                                                      dDateStart, False))
                            End If
                        End If
                    End If

                    ' All series arrays are sized to the period count. With 0 periods they are
                    ' empty (0 To -1), so the loop below does nothing and the averages are
                    ' skipped.
                    Dim x(0 To (iNbDaysTotal - 1)) As Double
                    Dim xDate(0 To (iNbDaysTotal - 1)) As String
                    Dim xType(0 To (iNbDaysTotal - 1)) As String
                    'prepare tab to display
                    BddMod.Budget_ByPeriodGetXAxis(iNbDaysTotal, po, dDateTempForGroup, x, xDate, xType)
                    Dim dDebit(0 To (iNbDaysTotal - 1)) As Double
                    Dim dCredit(0 To (iNbDaysTotal - 1)) As Double
                    Dim dBalance(0 To (iNbDaysTotal - 1)) As Double
                    Dim dCumul(0 To (iNbDaysTotal - 1)) As Double
                    ' Set when either table has a row for at least one x-axis key; it decides
                    ' between drawing the chart and purging it.
                    Dim bHasData As Boolean = False 'used to know if data is avalaible
                    ' Decimal accumulators start at 0. They hold the totals of all matched periods
                    ' for the unpointed and pointed tables.
                    Dim dCurrentTotDebitAccounting As Decimal
                    Dim dCurrentTotCreditAccounting As Decimal
                    Dim dBudgetDebitMoyenne As Decimal
                    Dim dBudgetCreditMoyenne As Decimal
                    ' For each period, xType(i) is the key that must equal a Period value produced
                    ' by sGroupBySum. A period with no row in a table contributes 0 to that
                    ' table's series.
                    For i As Integer = 0 To iNbDaysTotal - 1 Step 1
                        Dim oDt As DataRow = oDataSetMain.Tables("TableDebitCreditBeforeWhere").Rows.Find(xType(i))
                        If oDt IsNot Nothing Then
                            dCurrentTotDebitAccounting = CDec(dCurrentTotDebitAccounting + CDec(oDt.Item("Debit")))
                            ' The unpointed sum is stored negated in dDebit. For example, a period
                            ' sum of -50 becomes +50 in dDebit, while the total adds -50.
                            dDebit(i) = CDec(-CDec(oDt.Item("Debit")))
                            bHasData = True
                        Else
                            dDebit(i) = 0
                        End If
                        oDt = oDataSetMain.Tables("TableDebitCreditallWhere").Rows.Find(xType(i))
                        If oDt IsNot Nothing Then
                            dCurrentTotCreditAccounting = CDec(dCurrentTotCreditAccounting + CDec(oDt.Item("Debit")))
                            ' The pointed sum is stored with its sign unchanged in dCredit, and
                            ' the same value is added to the pointed total.
                            dCredit(i) = CDec(oDt.Item("Debit"))
                            bHasData = True
                        Else
                            dCredit(i) = 0
                        End If
                        ' Because dDebit is negated, the balance is the pointed sum plus the
                        ' unpointed sum. For example, pointed 200 and unpointed -50 give 200 - 50
                        ' = 150.
                        dBalance(i) = dCredit(i) - dDebit(i)
                        If i > 0 Then
                            ' Each cumulative point adds the period balance to the previous point.
                            ' With balances 150, -20 and 30 and a starting 1000, the points are
                            ' 1150, 1130 and 1160.
                            dCumul(i) = dCumul(i - 1) + dBalance(i)
                        Else
                            ' The first period starts from dOperation, which is the opening
                            ' balance or 0.
                            dCumul(i) = dOperation + dBalance(i)
                        End If
                    Next
                    ' The averages are per period, not per day, despite the variable name. A total
                    ' of -300 over 3 monthly periods gives -100. The check avoids division by zero
                    ' when there are no periods.
                    If iNbDaysTotal <> 0 Then
                        dBudgetDebitMoyenne = CDec(dCurrentTotDebitAccounting / iNbDaysTotal)
                        dBudgetCreditMoyenne = CDec(dCurrentTotCreditAccounting / iNbDaysTotal)
                    End If
                    ' Both temporary tables are removed so the next call can load fresh tables
                    ' under the same names.
                    oDataSetMain.Tables.Remove("TableDebitCreditBeforeWhere")
                    oDataSetMain.Tables.Remove("TableDebitCreditallWhere")

                    'show results----------------------------------------------------------------------------
                    BddMod.DGV_Apply_DisplayColumn(DGV_BR_Synthesis.Columns, _
                                                   GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, _
                                                                                      XmlFilePath_Name.TAG_Config_FormatColForConsult, _
                                                                                      XmlFilePath_Name.TAG_Config_FormatColForConsult_Name), _
                                                                                      bGlobalInProgress)

                    ' In the synthesis grid, row 1 is unpointed, row 2 is pointed and row 3 is
                    ' their sum. Column 1 holds per-period averages and column 2 holds totals.
                    ' Each cell is colored from the same value before the formatted text is
                    ' written.
                    BddMod.DGV_CellForecolor(DGV_BR_Synthesis, 1, 1, dBudgetDebitMoyenne, BRSetting.A_NbDecimalMax)
                    DGV_BR_Synthesis.Rows(1).Cells(1).Value = _
                        GesFineBdd.BddMod.FormatNumber_Transaction(dBudgetDebitMoyenne, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                    BddMod.DGV_CellForecolor(DGV_BR_Synthesis, 2, 1, dBudgetCreditMoyenne, BRSetting.A_NbDecimalMax)
                    DGV_BR_Synthesis.Rows(2).Cells(1).Value = _
                        GesFineBdd.BddMod.FormatNumber_Transaction(dBudgetCreditMoyenne, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                    ' Row 3 of the average column is the sum of the two averages, matching the
                    ' totals row built the same way in column 2.
                    BddMod.DGV_CellForecolor(DGV_BR_Synthesis, 3, 1, dBudgetDebitMoyenne + dBudgetCreditMoyenne, BRSetting.A_NbDecimalMax)
                    DGV_BR_Synthesis.Rows(3).Cells(1).Value = _
                        GesFineBdd.BddMod.FormatNumber_Transaction(dBudgetDebitMoyenne + dBudgetCreditMoyenne, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                    BddMod.DGV_CellForecolor(DGV_BR_Synthesis, 1, 2, dCurrentTotDebitAccounting, BRSetting.A_NbDecimalMax)
                    DGV_BR_Synthesis.Rows(1).Cells(2).Value = _
                        GesFineBdd.BddMod.FormatNumber_Transaction(dCurrentTotDebitAccounting, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                    BddMod.DGV_CellForecolor(DGV_BR_Synthesis, 2, 2, dCurrentTotCreditAccounting, BRSetting.A_NbDecimalMax)
                    DGV_BR_Synthesis.Rows(2).Cells(2).Value = _
                        GesFineBdd.BddMod.FormatNumber_Transaction(dCurrentTotCreditAccounting, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                    BddMod.DGV_CellForecolor(DGV_BR_Synthesis, 3, 2, dCurrentTotDebitAccounting + dCurrentTotCreditAccounting, BRSetting.A_NbDecimalMax)
                    DGV_BR_Synthesis.Rows(3).Cells(2).Value = _
                        GesFineBdd.BddMod.FormatNumber_Transaction(dCurrentTotDebitAccounting + dCurrentTotCreditAccounting, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)


                    '------------------------------

                    If Cb_cumul.Checked = True Then
                        ' The running total is drawn as a line on the secondary Y axis, so its
                        ' scale is independent of the bars.
                        Dim myNewCurve1 As LineItem = myPane.AddCurve(DisplayLanguage.THE_LANG_LOADING, x, dCumul, ColorGraphLineSelect, SymbolType.Square)
                        myNewCurve1.Symbol.Size = 6
                        myNewCurve1.Symbol.Fill = New Fill(ColorGraphLineValue)
                        myNewCurve1.IsY2Axis = True
                        myNewCurve1.Line.Width = 1
                    End If

                    ' The debit bars plot dDebit, the negated unpointed sums, beside the pointed
                    ' sums in credit bars on the same x positions.
                    Dim myCurve2 As BarItem = myPane.AddBar(DisplayLanguage.THE_LANG_Debit3P, x, dDebit, Nothing)
                    myCurve2.Bar.Fill = New Fill(ColorGraphBarDebit2, ColorGraphBarDebit1, ColorGraphBarDebit2)

                    Dim myCurve1 As BarItem = myPane.AddBar(DisplayLanguage.THE_LANG_Credit3P, x, dCredit, Nothing)
                    myCurve1.Bar.Fill = New Fill(ColorGraphBarCredit2, ColorGraphBarCredit1, ColorGraphBarCredit2)

                    Dim myCurve3 As BarItem

                    ' Balance bars appear only when Cb_SousSelect is checked. Otherwise myCurve3
                    ' is never assigned.
                    If Cb_SousSelect.Checked = True Then
                        myCurve3 = myPane.AddBar(DisplayLanguage.THE_LANG_Balance, x, dBalance, Nothing)
                        myCurve3.Bar.Fill = New Fill(ColorGraphBarBalance2, ColorGraphBarBalance1, ColorGraphBarBalance2)
                    End If

                    ' Hover point values are switched on or off from the XML configuration on
                    ' every redraw.
                    Graph_BR.IsShowPointValues = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, _
                                                                                        XmlFilePath_Name.TAG_Config_GraphShowPoint, _
                                                                                        XmlFilePath_Name.TAG_Config_GraphShowPoint_Show)

                    ' With no matching row in either table, the pane is purged and the synthesis
                    ' values are blanked, as in the not-loaded branch below.
                    If bHasData = True Then

                        With myPane
                            'set default bar setting-----------------------------------------
                            .BarSettings.Type = BarType.Cluster
                            'Customize Legend-----------------------------------------------------
                            .Legend.IsVisible = False
                            'Customize Title------------------------------------------------------
                            .Title.IsVisible = False
                            'Customize the border around the PaneRect-----------------------
                            .Border.IsVisible = False
                            'Chart area-----------------------------------------------------------
                            .Chart.Border.IsVisible = True
                            .IsFontsScaled = False
                            With .XAxis
                                ' A text axis places the points at positions from x and labels
                                ' them with xDate. MajorStep 1 asks for one label per period, and
                                ' overlapping labels are suppressed.
                                .Type = AxisType.Text
                                .MinorTic.IsOpposite = False
                                .MinorTic.IsInside = False
                                .MinorTic.IsOutside = False
                                .Scale.TextLabels = xDate
                                .Scale.FontSpec.IsBold = False
                                .Scale.FontSpec.Angle = 0
                                .Scale.IsPreventLabelOverlap = True
                                .Scale.MaxAuto = True
                                .Scale.MinAuto = True
                                .Scale.MajorStep = 1
                            End With
                            With .YAxis
                                ' The left axis puts its ticks on the opposite side only when no
                                ' secondary axis is shown. With the cumulative line, the right
                                ' side belongs to Y2.
                                If Cb_cumul.Checked = True Then
                                    .MinorTic.IsOpposite = False
                                    .MajorTic.IsOpposite = False
                                Else
                                    .MinorTic.IsOpposite = True
                                    .MajorTic.IsOpposite = True
                                End If
                                .Scale.FontSpec.IsBold = False
                                .Scale.Format = TXT_GESFINE_NUMERIC_LEFT
                                .MajorGrid.IsVisible = True
                                .MajorGrid.DashOn = 1
                                .MajorGrid.DashOff = 1
                                .Scale.MaxAuto = True
                                .Scale.MinAuto = True
                                ' Mag 0 keeps the axis labels in plain units, without a
                                ' power-of-ten factor.
                                .Scale.Mag = 0
                            End With
                            With .Y2Axis
                                If Cb_cumul.Checked = True Then
                                    ' The secondary axis is visible only when the cumulative line
                                    ' exists, and it has no grid, so the left axis grid is the
                                    ' only one drawn.
                                    .IsVisible = True
                                    .MinorTic.IsOpposite = False
                                    .MajorTic.IsOpposite = False
                                    .Scale.FontSpec.IsBold = False
                                    .Scale.Format = TXT_GESFINE_NUMERIC_LEFT
                                    .MajorGrid.IsVisible = False
                                    .Scale.Mag = 0
                                    .Scale.MaxAuto = True
                                    .Scale.MinAuto = True
                                Else
                                    .IsVisible = False
                                    .MinorTic.IsOpposite = True
                                    .MajorTic.IsOpposite = True
                                End If
                            End With
                        End With
                        ' The configured pane is passed on for the remaining axis options and
                        ' display settings.
                        Form_AdjustAxisOptionAndDisplay(myPane)
                    Else
                        BddMod.Graph_PurgeGraph(myPane)
                        ' Row 0 of the synthesis grid is left as is. Value cells in rows 1 and up
                        ' are cleared so old figures do not remain.
                        For Each oRow As DataGridViewRow In DGV_BR_Synthesis.Rows
                            If oRow.Index > 0 Then
                                oRow.Cells(1).Value = String.Empty
                                oRow.Cells(2).Value = String.Empty
                            End If
                        Next
                    End If

                    ' Recomputes the scales from the current curves. It runs before
                    ' CreateBarLabels so the labels are placed against the updated scales.
                    myPane.AxisChange()
                    If BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, _
                                                 XmlFilePath_Name.TAG_Config_GraphLabelPoint, _
                                                 XmlFilePath_Name.TAG_Config_GraphLabelPoint_Show) = True Then
                        ' Bar value labels are optional in the configuration. They use the main
                        ' font family at two units below its height.
                        BarItem.CreateBarLabels(myPane, False, TXT_GESFINE_NUMERIC_LEFT, _
                                                BddMod.oFontMain.FontFamily.Name, _
                                                BddMod.oFontMain.Height - 2, _
                                                ColorText, False, False, False)
                    End If
                    ' Forces a repaint so the new pane is shown.
                    Graph_BR.Invalidate()
                Else
                    ' When the table is not loaded, the fresh pane is purged and the grid values
                    ' are blanked without running any query.
                    BddMod.Graph_PurgeGraph(myPane)
                    Graph_BR.Invalidate()
                    For Each oRow As DataGridViewRow In DGV_BR_Synthesis.Rows
                        If oRow.Index > 0 Then
                            oRow.Cells(1).Value = String.Empty
                            oRow.Cells(2).Value = String.Empty
                        End If
                    Next
                End If

                'prepare and submenu needs
                Dim sMySelectedMasterData As String = String.Empty
                Dim sMySelectedThirdParty As String = String.Empty

                ' The budget submenu launcher receives the period choice and two empty selections
                ' for master data and third party.
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, CLASS_Name.CLASS_DirApp), _
                                CLASS_Name.CLASS_SubLoadXmlPlugin, _
                                FORECAST_Name.TAG_SubLauch_CLASS_SubBudgetSubMenuLauncher, New Object() {CHOICE_NAME_BudgetPer, _
                                                                                                    sMySelectedMasterData, _
                                                                                                     sMySelectedThirdParty})

                ' Asks the plugin to update the split-menu check state, passing True.
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, CLASS_Name.CLASS_DirApp), _
                                CLASS_Name.CLASS_SubLoadXmlPlugin, _
                                FORECAST_Name.TAG_SubLauch_CLASS_SubBudgetUpdateSplitMenuCheck, New Object() {True})

                ' Cleared only after a full preparing pass, whether or not data was drawn.
                bNeedUpdateModBRGraphPer = False 'remove update need
            Else
                ' Without bPrepareData, nothing is drawn. The plugin only runs its prepare step
                ' for the period choice.
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, CLASS_Name.CLASS_DirApp), _
                                CLASS_Name.CLASS_SubLoadXmlPlugin, _
                                FORECAST_Name.TAG_SubLauch_CLASS_SubBudgetPrepareData, New Object() {CHOICE_NAME_BudgetPer})
            End If

        Catch ex As Exception
            ' Any failure from the plugins, the queries or the drawing is shown in a dialog with
            ' its message and stack trace, and the method then returns.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
