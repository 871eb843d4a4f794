' Builds the category-by-period bar chart of the F_BR form and fills its summary grid. fq first
' reads the check state of the category, marker and third-party tree views that plugins supply,
' and applies the available filters. When e and fj are both True, it builds SQL from the date
' range, the period grouping and the tree filters, and loads two tables into oDataSetMain. It then
' draws one bar series per category or subcategory, plus square markers for the per-period totals.
' Each group's color is cached in fl or slColorSubCat, so a group keeps its color across redraws;
' averages and totals then go into DGV_BR_Synthesis, and graph plugin calls finish the display.
#Region "Imports"
Option Strict On
Option Explicit On

Imports System
Imports GesFineBdd.BddMod
#End Region

Partial Public Class F_BR
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Color cache for the per-category view: the key is the LEAF_GROUP value as a string and the
  ''' value is a Color. Because it is a field, a category keeps the same bar color on every later
  ''' call of fq.
  ''' </summary>
  Private fl As SortedList

  ''' <summary>
  ''' The filter evaluation below runs whatever e is. With e True the graph and grid are rebuilt and
  ''' BRSetting.bNeedUpdateModBRGraphCatPer is cleared. With e False only the plugin SetColumnName
  ''' call runs, with a one-element argument array.
  ''' </summary>
  Private Sub fq(ByVal e As Boolean)
    Try
      Dim bTreeviewCategoryInCtrlAllCheckUnCheck As Boolean
      Dim bTreeviewRubriqueMarkerCtrlAllCheckUnCheck As Boolean
      Dim bTreeviewThirdPartyInCtrlAllCheckUnCheck As Boolean

      Dim Plugin_Category As Object = Get_Plugin(BPC_Category, True)
      Dim tv_Category As TreeView = Nothing
      ' Each flag starts True, so a missing plugin counts the same as a tree that needs no filter;
      ' a True flag keeps that filter out of the query below.
      bTreeviewCategoryInCtrlAllCheckUnCheck = True
      If Plugin_Category IsNot Nothing Then
        tv_Category = CType(CType(Plugin_Category, PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)
        bTreeviewCategoryInCtrlAllCheckUnCheck = Treeview_CtrlAllCheckUnCheck(True, tv_Category.Nodes, 2)
      End If
      Dim Plugin_Marker As Object = Get_Plugin(BPC_Marker, True)
      Dim tv_Marker As TreeView = Nothing
      bTreeviewRubriqueMarkerCtrlAllCheckUnCheck = True
      If Plugin_Marker IsNot Nothing Then
        tv_Marker = CType(CType(Plugin_Marker, PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)
        bTreeviewRubriqueMarkerCtrlAllCheckUnCheck = Treeview_CtrlAllCheckUnCheck(True, tv_Marker.Nodes, 0)
      End If
      Dim Plugin_ThirdParty As Object = Get_Plugin(BPC_TIERS, True)
      Dim tv_ThirdParty As TreeView = Nothing
      bTreeviewThirdPartyInCtrlAllCheckUnCheck = True
      If Plugin_ThirdParty IsNot Nothing Then
        tv_ThirdParty = CType(CType(Plugin_ThirdParty, PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)
        bTreeviewThirdPartyInCtrlAllCheckUnCheck = Treeview_CtrlAllCheckUnCheck(True, tv_ThirdParty.Nodes, 1)
      End If
      ' All three flags go to _CtrlCriteriaApplyAvailableFilter before any drawing, so the filter
      ' controls are updated even when e is False.
      _CtrlCriteriaApplyAvailableFilter(bTreeviewCategoryInCtrlAllCheckUnCheck, bTreeviewRubriqueMarkerCtrlAllCheckUnCheck, bTreeviewThirdPartyInCtrlAllCheckUnCheck)

      If e Then
        ' The graph plugin's prepare-clear routine runs before the pane is rebuilt. It receives
        ' the localized "InterfaceMenu_Rubrique" text and True.
        Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, BPC_PluginMainDossier), _
                                BPC_PluginMainClassGraph, _
                                BPC_Plugin_Graph_RubriqueMarker_PrepareClear, _
                                New Object() {oRM.GetString("InterfaceMenu_Rubrique"), True})


        ' Removing every pane leaves curve2 as the only pane, so bars from an earlier call do not
        ' build up.
        Me.Graph_BR.MasterPane.PaneList.Clear()
        Dim curve2 As New ZedGraph.GraphPane
        Me.Graph_BR.MasterPane.PaneList.Add(curve2)
        ' The pane is inset by one pixel on each side. A 600 x 400 control, for example, gives a
        ' rectangle at (1,1) of size 598 x 398.
        curve2.Rect = New Rectangle(1, 1, Me.Graph_BR.Width - 2, Me.Graph_BR.Height - 2)

        If fj Then
          Dim sWhere_ThirdPartyFilter As String = _TransactionsWhere(Nothing)

          ' The third-party clause is appended only when the tree reports a partial selection
          ' (flag False); otherwise sWhere_ThirdPartyFilter keeps only what _TransactionsWhere
          ' returned.
          If bTreeviewThirdPartyInCtrlAllCheckUnCheck = False Then
            sWhere_ThirdPartyFilter &= Get_ThirdParty_StringWhere(tv_ThirdParty, bTreeviewThirdPartyInCtrlAllCheckUnCheck).Replace(" AND (", " AND MoneyTransferTrs.MTRS_CUR_ID ") 'bug ExpandableGridView
          End If

          Dim sWhere_Category As String = String.Empty
          Dim sWhere_Category_with_ColumnCurrency As String = String.Empty

          Dim sIdCategory As String = Get_IdCategoryEnabled(tv_Category, Nothing, True) 'With SubCategory
          If bTreeviewCategoryInCtrlAllCheckUnCheck = False Then
            sWhere_Category = " AND (Expand_View.cat_id IN (" & sIdCategory & ")) "
            sWhere_Category_with_ColumnCurrency = " AND (Expand_View.cat_id IN (" & sIdCategory & ")) "
          End If

          Dim declareBdd As Date = Me.Dt_Debut.Value.Date
          Dim firstBdd As Date = Me.Dt_Fin.Value.Date

          Dim currencyID As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, BPC_PluginMainDossier), BPC_PluginSub02Dossier), _
                                                                         BPC_PluginLocalCurrencyClass, _
                                                                         BPC_Plugin_GetSettingsLocalCurrencyId, _
                                                                         Nothing))

          ' The minor-unit setting is read from the reference XML under the key "CMIN_Minor" and
          ' goes into both halves of the SQL below.
          Dim currencyMINOR As Integer = GetXml_KeyInteger(XmlDocReference, "CMIN_Minor", String.Empty)

          Dim sDateType As String
          ' Only the first entry of ComboBoxDateFilter sets sDateType to "0". The same sDateType
          ' goes to the marker filter, the period grouping and every date condition of the query.
          If Me.ComboBoxDateFilter.SelectedIndex = 0 Then
            sDateType = "0"
          Else
            sDateType = ""
          End If

          Dim l_sMarkerWhere As String = Get_Marker_StringWhereDateFilter(tv_Marker, currencyID, currencyMINOR, declareBdd, firstBdd, sDateType, bTreeviewRubriqueMarkerCtrlAllCheckUnCheck)

          Dim sBgt_StringCommun_pr_Month As String = String.Empty

          Dim sBgt_StringCommun_pr_Periode As String = String.Empty

          Dim iNbPeriodDisplayed As Integer = 0

          ' If none of the three radio buttons is checked, eBudgetGroup keeps its default zero
          ' value.
          Dim eBudgetGroup As BudgetGroupType
          If Me.RB_Month.Checked = True Then eBudgetGroup = BudgetGroupType.BGT_MONTH
          If Me.RB_Quarter.Checked = True Then eBudgetGroup = BudgetGroupType.BGT_QUARTER
          If Me.RB_Year.Checked = True Then eBudgetGroup = BudgetGroupType.BGT_YEAR

          Dim dPeriodStart As Date
          ' The code below relies on this call to set iNbPeriodDisplayed, dPeriodStart and the two
          ' SQL fragments sBgt_StringCommun_pr_Month and sBgt_StringCommun_pr_Periode. The period
          ' count sizes every array, and the start date drives the x-axis.
          Budget_ByPeriodGetStringByGroup(declareBdd, firstBdd, sDateType, eBudgetGroup, sBgt_StringCommun_pr_Month, sBgt_StringCommun_pr_Periode, iNbPeriodDisplayed, dPeriodStart)

          Dim sSELECT As String
          ' Each branch repeats one parameter sequence twice: date type, minor unit, currency id,
          ' a SQL True, then the start and end dates each preceded by the date type. The category,
          ' third-party and marker filters follow each of the two date ranges.
          If Me.RB_BR_ByPeriod_PerCat.Checked = True Then
            sSELECT = "" & sBgt_StringCommun_pr_Periode & _
                      "" & sDateType & _
                      "" & currencyMINOR & _
                      "" & currencyID & _
                      "" & Get_BoolToSQL(True) & _
                      "" & sDateType & _
                      "" & FormatDate_DateToBdd(declareBdd) & _
                      "" & sDateType & _
                      "" & FormatDate_DateToBdd(firstBdd) & _
                      "" & sWhere_Category & sWhere_ThirdPartyFilter & l_sMarkerWhere & _
                      "" & sDateType & _
                      "" & currencyMINOR & _
                      "" & currencyID & _
                      "" & Get_BoolToSQL(True) & _
                      "" & sDateType & _
                      "" & FormatDate_DateToBdd(declareBdd) & _
                      "" & sDateType & _
                      "" & FormatDate_DateToBdd(firstBdd) & _
                      "" & sWhere_Category_with_ColumnCurrency & sWhere_ThirdPartyFilter & l_sMarkerWhere & _
                      "" & sBgt_StringCommun_pr_Month & _
                      ""
          Else
            sSELECT = "" & sBgt_StringCommun_pr_Periode & _
                      "" & sDateType & _
                      "" & currencyMINOR & _
                      "" & currencyID & _
                      "" & Get_BoolToSQL(True) & _
                      "" & sDateType & _
                      "" & FormatDate_DateToBdd(declareBdd) & _
                      "" & sDateType & _
                      "" & FormatDate_DateToBdd(firstBdd) & _
                      "" & sWhere_Category & sWhere_ThirdPartyFilter & l_sMarkerWhere & _
                      "" & sDateType & _
                      "" & currencyMINOR & _
                      "" & currencyID & _
                      "" & Get_BoolToSQL(True) & _
                      "" & sDateType & _
                      "" & FormatDate_DateToBdd(declareBdd) & _
                      "" & sDateType & _
                      "" & FormatDate_DateToBdd(firstBdd) & _
                      "" & sWhere_Category_with_ColumnCurrency & sWhere_ThirdPartyFilter & l_sMarkerWhere & _
                      "" & sBgt_StringCommun_pr_Month & _
                      ""
          End If
          ' After the query runs, the period sums are read from this table row by row.
          LoadTableBddInTableDts(BPC_GroupByMonth, sSELECT, oConnection, oDataSetMain, Nothing)
          oDataSetMain.Tables(BPC_GroupByMonth).PrimaryKey = New DataColumn() {oDataSetMain.Tables(BPC_GroupByMonth).Columns(""), oDataSetMain.Tables(BPC_GroupByMonth).Columns("LEAF_GROUP")}

          ' When iNbPeriodDisplayed is 0, these declarations give empty arrays. The period loop
          ' then does nothing and the averages stay at zero.
          Dim l_dXAxisOfG(iNbPeriodDisplayed - 1) As Double
          Dim l_sXAxisOfG(iNbPeriodDisplayed - 1) As String 'x axis text
          Dim l_sColName_Of_dt0(iNbPeriodDisplayed - 1) As String 'Column name (no sort)
          ' l_sColName_Of_dt0 holds the period names used as the first key value in Find.
          ' l_dXAxisOfG and l_sXAxisOfG give each bar its x position and label.
          Budget_ByPeriodGetXAxis(iNbPeriodDisplayed, eBudgetGroup, dPeriodStart, l_dXAxisOfG, l_sXAxisOfG, l_sColName_Of_dt0)

          Dim sJoin_PR As String
          If Me.RB_BR_ByPeriod_PerCat.Checked = True Then
            sJoin_PR = "" & sIdCategory & ""
          Else
            sJoin_PR = "" & sIdCategory & ""
          End If
          ' The loop below reads one row per group from this table: its LEAF_GROUP, CAT_TYPE and
          ' ROOT_GROUP_CATEGORY.
          LoadTableBddInTableDts(BPC_GroupByMonth_JoinPR, sJoin_PR, oConnection, oDataSetMain, Nothing)

          Dim l_dGroupComputation_DataGridView(iNbPeriodDisplayed - 1) As Double
          Dim dTotalDepense(iNbPeriodDisplayed - 1) As Double
          Dim dTotalPrime(iNbPeriodDisplayed - 1) As Double

          Dim sCategoryKind As String = Boolean.FalseString
          Dim l_bAtLeastOneRowFromEveryGroupComputationForPrimeExist As Boolean = False
          Dim l_bAtLeastOneRowFromEveryGroupComputationForExpenseExist As Boolean = False

          Dim drRow_BudgetPR As DataRow
          ' These Decimals start at zero and are never reset inside the loops. l_dPeriodSumDepense
          ' and l_dPeriodSumPrime therefore end as grand totals over every group and period.
          Dim l_dPeriodSum As Decimal
          Dim l_dPeriodSumDepense As Decimal
          Dim l_dPeriodSumPrime As Decimal

          Dim sTextSeries As String
          Dim l_oColor As Color
          Dim randomColorR As Integer
          Dim randomColorB As Integer
          Dim randomColorV As Integer

          Dim l_oCategory As Category

          Dim curveBar As ZedGraph.BarItem

          ' Each group row gives at most one bar. For example, with three periods where Find
          ' returns 10, nothing and 5, the bar values are [10, 0, 5], and 15 is added to the prime
          ' or depense total.
          For Each drRow As DataRow In oDataSetMain.Tables(BPC_GroupByMonth_JoinPR).Rows
            Dim bAtLeastOneRow As Boolean = False

            For iIndex As Integer = 0 To iNbPeriodDisplayed - 1

              drRow_BudgetPR = oDataSetMain.Tables(BPC_GroupByMonth).Rows.Find(New Object() {l_sColName_Of_dt0(iIndex), drRow.Item("LEAF_GROUP")})
              If drRow_BudgetPR IsNot Nothing Then
                l_dPeriodSum = CDec(drRow_BudgetPR(""))
                ' CAT_TYPE decides the side: True adds to the prime sums and marks that prime data
                ' exists; False does the same for depense.
                If CBool(drRow.Item("CAT_TYPE")) Then
                  l_dPeriodSumPrime = l_dPeriodSumPrime + l_dPeriodSum
                  dTotalPrime(iIndex) = dTotalPrime(iIndex) + Convert.ToDouble(l_dPeriodSum)
                  l_bAtLeastOneRowFromEveryGroupComputationForPrimeExist = True
                Else
                  l_dPeriodSumDepense = l_dPeriodSumDepense + l_dPeriodSum
                  dTotalDepense(iIndex) = dTotalDepense(iIndex) + Convert.ToDouble(l_dPeriodSum)
                  l_bAtLeastOneRowFromEveryGroupComputationForExpenseExist = True
                End If
                ' The array is refilled for every group, and a missing period is written as 0 so
                ' no value is left from the previous group.
                l_dGroupComputation_DataGridView(iIndex) = Convert.ToDouble(l_dPeriodSum)
                bAtLeastOneRow = True
              Else
                l_dGroupComputation_DataGridView(iIndex) = 0
              End If

            Next iIndex

            'add curve bar only if one row
            If bAtLeastOneRow = True Then

              l_oCategory = New Category

              ' sCategoryKind becomes "True" or "False", the key of the top-level node in the
              ' category tree used for the series text below.
              If CType(drRow.Item("CAT_TYPE"), Boolean) = True Then
                sCategoryKind = Boolean.TrueString
                l_oCategory.Kind = True
              Else
                sCategoryKind = Boolean.FalseString
                l_oCategory.Kind = False
              End If

              If Me.RB_BR_ByPeriod_PerCat.Checked = True Then

                ' Subcategory colors are cached in slColorSubCat under the LEAF_GROUP string, so a
                ' subcategory keeps its color between redraws.
                If slColorSubCat.ContainsKey(drRow.Item("LEAF_GROUP").ToString) Then
                  l_oColor = CType(slColorSubCat.Item(drRow.Item("LEAF_GROUP").ToString), Color)
                Else
                  randomColorR = oRandomColorCat.Next(200)
                  randomColorB = oRandomColorCat.Next(200)
                  randomColorV = oRandomColorCat.Next(200)
                  l_oColor = System.Drawing.Color.FromArgb(randomColorR, randomColorB, randomColorV)

                  slColorSubCat.Add(drRow.Item("LEAF_GROUP").ToString, l_oColor)
                End If

                l_oCategory.iSubCategory = CType(drRow.Item("LEAF_GROUP"), Integer)

                ' The label is the root category's node text and the subcategory's node text
                ' joined by a separator. It walks kind node, then ROOT_GROUP_CATEGORY node, then
                ' LEAF_GROUP node.
                sTextSeries = tv_Category.Nodes(sCategoryKind).Nodes(drRow.Item("ROOT_GROUP_CATEGORY").ToString).Text & _
                              SpaceEx(1) & "" & SpaceEx(1) & _
                              tv_Category.Nodes(sCategoryKind).Nodes(drRow.Item("ROOT_GROUP_CATEGORY").ToString).Nodes(drRow.Item("LEAF_GROUP").ToString).Text
              Else
                If fl.ContainsKey(CType(drRow.Item("LEAF_GROUP").ToString, Object)) Then
                  l_oColor = CType(fl.Item(CType(drRow.Item("LEAF_GROUP").ToString, Object)), Color)
                Else
                  randomColorR = oRandomColorCat.Next(200)
                  randomColorB = oRandomColorCat.Next(200)
                  randomColorV = oRandomColorCat.Next(200)
                  l_oColor = System.Drawing.Color.FromArgb(randomColorR, randomColorB, randomColorV)

                  fl.Add(CType(drRow.Item("LEAF_GROUP").ToString, Object), l_oColor)
                End If

                l_oCategory.iCategory = CType(drRow.Item("LEAF_GROUP"), Integer)

                sTextSeries = tv_Category.Nodes(sCategoryKind).Nodes(drRow.Item("LEAF_GROUP").ToString).Text

              End If

              'Add Curve Items and set symbol properties
              curveBar = curve2.AddBar(sTextSeries, l_dXAxisOfG, l_dGroupComputation_DataGridView, l_oColor)
              ' The Category object in Tag keeps the bar's kind and its id (iSubCategory or
              ' iCategory, depending on the view) with the bar.
              curveBar.Tag = l_oCategory

              ' The gradient goes from a lighter tint to the base color. Each channel under 200
              ' gains 50 and any other becomes 255, so (120, 30, 199) gives a start color of (170,
              ' 80, 249).
              curveBar.Bar.Fill = New ZedGraph.Fill(System.Drawing.Color.FromArgb(If(l_oColor.R < 200, l_oColor.R + 50, 255), If(l_oColor.G < 200, l_oColor.G + 50, 255), If(l_oColor.B < 200, l_oColor.B + 50, 255)), l_oColor)

            End If

          Next drRow '1 row by group_by

          'Remove tables
          oDataSetMain.Tables.Remove(BPC_GroupByMonth)
          ' Both working tables are dropped, so they do not stay in oDataSetMain after this call.
          oDataSetMain.Tables.Remove(BPC_GroupByMonth_JoinPR)

          If l_bAtLeastOneRowFromEveryGroupComputationForPrimeExist = True Then
            ' The per-period prime totals are drawn as 6-point square markers with the line
            ' hidden, placed on the same x positions as the bars.
            Dim prime As ZedGraph.LineItem = curve2.AddCurve("", l_dXAxisOfG, dTotalPrime, GesFineBdd.GesFineColor.ColorGraphLineSelect, ZedGraph.SymbolType.Square)
            prime.Symbol.Size = 6.0F
            prime.Symbol.Fill = New ZedGraph.Fill(GesFineBdd.GesFineColor.ColorGraphIndicatorMain)
            prime.Line.IsVisible = False
          End If
          If l_bAtLeastOneRowFromEveryGroupComputationForExpenseExist = True Then
            Dim depense As ZedGraph.LineItem = curve2.AddCurve("", l_dXAxisOfG, dTotalDepense, GesFineBdd.GesFineColor.ColorGraphLineSelect, ZedGraph.SymbolType.Square)
            depense.Symbol.Size = 6.0F
            depense.Symbol.Fill = New ZedGraph.Fill(GesFineBdd.GesFineColor.ColorGraphIndicatorMain)
            depense.Line.IsVisible = False
          End If

          'Check each value and forecolor decimal<0
          Dim l_dMntByMonthVenue As Decimal
          Dim l_dMntByMonthDepense As Decimal

          ' The guard avoids dividing by zero. A depense total of -1200 over 12 periods, for
          ' example, gives -100 per period.
          If iNbPeriodDisplayed <> 0 Then
            l_dMntByMonthDepense = l_dPeriodSumDepense / iNbPeriodDisplayed
            l_dMntByMonthVenue = l_dPeriodSumPrime / iNbPeriodDisplayed
          End If

          DGV_Apply_DisplayColumn(DGV_BR_Synthesis.Columns, GetXml_KeyString(XmlDocReference, BPC_Config_File_Graph_Column, BPC_Config_File_Column_Name), BPVariable.bGlobalInProgress)

          ' Rows 1 to 3 of the grid hold depense, prime and their sum. Column 1 holds the
          ' per-period average and column 2 the total. Each value is colored by DGV_CellForecolor
          ' before it is formatted.
          DGV_CellForecolor(DGV_BR_Synthesis, 1, 1, l_dMntByMonthDepense, BRSetting.A_NbDecimalMax)
          DGV_BR_Synthesis.Rows(1).Cells(1).Value = FormatNumber_Transaction(l_dMntByMonthDepense, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
          DGV_CellForecolor(DGV_BR_Synthesis, 2, 1, l_dMntByMonthVenue, BRSetting.A_NbDecimalMax)
          DGV_BR_Synthesis.Rows(2).Cells(1).Value = FormatNumber_Transaction(l_dMntByMonthVenue, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
          DGV_CellForecolor(DGV_BR_Synthesis, 3, 1, l_dMntByMonthDepense + l_dMntByMonthVenue, BRSetting.A_NbDecimalMax)
          DGV_BR_Synthesis.Rows(3).Cells(1).Value = FormatNumber_Transaction(l_dMntByMonthDepense + l_dMntByMonthVenue, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

          DGV_CellForecolor(DGV_BR_Synthesis, 1, 2, l_dPeriodSumDepense, BRSetting.A_NbDecimalMax)
          DGV_BR_Synthesis.Rows(1).Cells(2).Value = FormatNumber_Transaction(l_dPeriodSumDepense, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
          DGV_CellForecolor(DGV_BR_Synthesis, 2, 2, l_dPeriodSumPrime, BRSetting.A_NbDecimalMax)
          DGV_BR_Synthesis.Rows(2).Cells(2).Value = FormatNumber_Transaction(l_dPeriodSumPrime, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
          DGV_CellForecolor(DGV_BR_Synthesis, 3, 2, l_dPeriodSumDepense + l_dPeriodSumPrime, BRSetting.A_NbDecimalMax)
          DGV_BR_Synthesis.Rows(3).Cells(2).Value = FormatNumber_Transaction(l_dPeriodSumDepense + l_dPeriodSumPrime, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

          ' When neither kind has data, the axis labels are passed as Nothing instead of the
          ' period texts.
          If l_bAtLeastOneRowFromEveryGroupComputationForExpenseExist = False AndAlso l_bAtLeastOneRowFromEveryGroupComputationForPrimeExist = False Then
            l_sXAxisOfG = Nothing
          End If

          Form_AdjustAxisOptionAndDisplay(curve2, l_sXAxisOfG, False)

          Me.Graph_BR.IsShowPointValues = GetXml_KeyBoolean(XmlDocReference, BPC_Config_File_Graph_ShowPointValues, BPC_Config_File_Column_Name)
          ' AxisChange recomputes the axis scales from the curves just added, and Invalidate
          ' repaints the control with the new pane.
          curve2.AxisChange()
          Me.Graph_BR.Invalidate()


        Else


          ' When fj is False, the pane is purged and rows from index 1 on are blanked in both
          ' value columns. Row 0 is left as it is.
          Graph_PurgeGraph(curve2)

          Me.Graph_BR.Invalidate()
          For Each dgvRowItem As DataGridViewRow In Me.DGV_BR_Synthesis.Rows
            If dgvRowItem.Index > 0 Then
              dgvRowItem.Cells(1).Value = String.Empty
              dgvRowItem.Cells(2).Value = String.Empty
            End If
          Next dgvRowItem

        End If

        Dim moduleName As String = String.Empty
        Dim classeName As String = String.Empty

        ' The two plugin calls run after either branch: SetColumnName with the category identifier
        ' and two strings, then Fill with True.
        Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, BPC_PluginMainDossier), BPC_PluginMainClassGraph, BPC_Plugin_Graph_SetColumnName, New Object() {BPC_Plugin_Graph_RubriqueMarker_Category, moduleName, classeName})
        Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, BPC_PluginMainDossier), BPC_PluginMainClassGraph, BPC_Plugin_Graph_Fill, New Object() {True})

        ' The update flag is cleared only on this path. An exception before it leaves the flag
        ' set.
        BRSetting.bNeedUpdateModBRGraphCatPer = False

      Else
        Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, BPC_PluginMainDossier), BPC_PluginMainClassGraph, BPC_Plugin_Graph_SetColumnName, New Object() {BPC_Plugin_Graph_RubriqueMarker_Category})
      End If

    Catch ex As Exception
      ' Any exception in fq ends up here. Its message and stack trace are shown in a dialog and
      ' are not rethrown, so the rest of the method is skipped.
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, BPC_Info_m_TITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

End Class
