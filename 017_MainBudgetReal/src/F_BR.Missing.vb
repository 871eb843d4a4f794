' The members of F_BR that its code calls and no other file holds. Where the callers, their names
' and the code beside them tell what a member does, it does that; the others are marked "not known": they keep
' the form of their calls and do nothing (reported in the README).
Partial Public Class F_BR
    Inherits Form

    ''' <summary>Loads the view of the selected sub-plug-in (LoadMainDelegate, Btn_BR_Erase_ClickDelegate, Sub New).</summary>
    Private Sub LoadMain(Optional ByVal oRefreshType As GesFineBdd.BddMod.RefreshType = GesFineBdd.BddMod.RefreshType.All)
        If IsHandleCreated Then Update_BR(oRefreshType)
    End Sub

    Private Sub LoadMain(ByVal sender As Object, ByVal e As EventArgs)
        LoadMain()
    End Sub

    ''' <summary>Not known (LoadParameterDelegate: the saved parameters; PluginClass.ApplyParameters applies them): nothing.</summary>
    Private Sub F_BR_LoadParameter()
    End Sub

    ''' <summary>Refreshes the view of the sub-plug-in shown (1 grid, 2 by period, 3 by category and period, 4 by category).</summary>
    Private Sub Update_BR(ByVal eType As GesFineBdd.BddMod.RefreshType)
        Select Case BRSetting.IndexOfSubPlugin
            Case 1 : Update_BR_Grid(BRSetting.bNeedUpdateModBRGrid)
            Case 2 : Update_BR_GraphPer(BRSetting.bNeedUpdateModBRGraphPer)
            Case 3 : Update_BR_GraphCatPer(BRSetting.bNeedUpdateModBRGraphCatPer)
            Case 4 : Update_BR_GraphCat(BRSetting.bNeedUpdateModBRGraphCat)
        End Select
    End Sub

    ''' <summary>The graph by period and its synthesis grid (F_BR.PeriodGraph).</summary>
    Private Sub Update_BR_GraphPer(ByVal bNeedUpdate As Boolean)
        FormDisplayPer(bNeedUpdate)
    End Sub

    ''' <summary>The graph by category and period and its synthesis grid (F_BR.CategoryPeriodGraph).</summary>
    Private Sub Update_BR_GraphCatPer(ByVal bNeedUpdate As Boolean)
        fq(bNeedUpdate)
    End Sub

    ''' <summary>The graph by category and its synthesis grid (F_BR.CategoryGraph).</summary>
    Private Sub Update_BR_GraphCat(ByVal bNeedUpdate As Boolean)
        DrawRefresh(bNeedUpdate)
    End Sub

    ''' <summary>Not known (the calendar columns of the grid, f_BR_BuildGridMain): nothing.</summary>
    Private Sub f_BR_BuildCalendarBR(ByVal oForm As Form, ByVal oTGV As AdvancedDataGridView.TreeGridView)
    End Sub

    ''' <summary>Not known (the grid's lost focus, f_BR_BuildGridMain): nothing.</summary>
    Private Sub BR_TreeGridView_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>Not known (the other list's date range, F_BR.GridEvents): nothing.</summary>
    Private Sub Fct_OtherList_DateRangeChanged(ByVal oList As TreeView, ByVal bOtherListMode As Boolean, ByVal iYear As Integer, ByVal dDateMin As Date, ByVal dDateMax As Date)
    End Sub

    ''' <summary>Not known (what the grid's print prepares, F_BR.GridEvents): nothing.</summary>
    Private Sub Fct_BR_PrintPrepare()
    End Sub

    ''' <summary>Not known (the grid's budget view changed, F_BR.GridEvents): nothing.</summary>
    Private Sub Fct_BR_GridOption_BudgetView_Changed()
    End Sub

    ''' <summary>Empties the graph's panes (none left when a view stopped after clearing them) before another view is shown.</summary>
    Private Sub Clear_Controls()
        For Each oPane As ZedGraph.GraphPane In Graph_BR.MasterPane.PaneList
            oPane.CurveList.Clear()
        Next
        Graph_BR.Invalidate()
    End Sub

    ''' <summary>Restores the scale of the graph's panes (the graph menu's auto-scale).</summary>
    Private Sub Reset_GraphZoom()
        For Each oPane As ZedGraph.GraphPane In Graph_BR.MasterPane.PaneList
            Graph_BR.RestoreScale(oPane)
        Next
    End Sub

    ''' <summary>Shows the reset button while a category, marker or third-party filter is on (as Update_BR_Grid does).</summary>
    Private Sub _CtrlCriteriaApplyAvailableFilter(ByVal bAllCategory As Boolean, ByVal bAllMarker As Boolean, ByVal bAllThirdParty As Boolean)
        ToolStripButton1.Visible = Not (bAllCategory AndAlso bAllMarker AndAlso bAllThirdParty)
    End Sub

    ''' <summary>Not known (the extra filter of the graph by period's query, F_BR.PeriodGraph): none.</summary>
    Private Function _TransactionsWhere(ByRef sFilter As String) As String
        Return String.Empty
    End Function

    ''' <summary>Not known (the axis options of the graph by period, F_BR.PeriodGraph): nothing.</summary>
    Private Sub Form_AdjustAxisOptionAndDisplay(ByVal oPane As ZedGraph.GraphPane, Optional ByVal asXAxis As String() = Nothing, Optional ByVal bOption As Boolean = False)
    End Sub

    ''' <summary>Not known (the ids and names of the enabled categories, F_BR.CategoryGraph): none.</summary>
    Private Sub Get_IdAndTextCategoryEnable(ByVal oTreeView As TreeView, ByRef adId As Double(), ByRef asName As String(), ByVal bCategory As Boolean, ByVal stTable As String)
    End Sub

    ''' <summary>Not known (the sub-category pane of the graph by category, F_BR.CategoryGraph): nothing.</summary>
    Private Sub RoutineSubRenderGraph_ForSubCat(ByVal oPane As ZedGraph.GraphPane)
    End Sub

End Class
