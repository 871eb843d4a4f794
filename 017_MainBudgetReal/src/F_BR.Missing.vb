' The members of F_BR that its code calls and no file of the first commit holds. Where the callers, their names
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

    ''' <summary>Not known (the graph by period; its builders F_BR.7/.8/.9 work on controls no file holds): nothing.</summary>
    Private Sub Update_BR_GraphPer(ByVal bNeedUpdate As Boolean)
    End Sub

    ''' <summary>Not known (the graph by category and period): nothing.</summary>
    Private Sub Update_BR_GraphCatPer(ByVal bNeedUpdate As Boolean)
    End Sub

    ''' <summary>Not known (the graph by category): nothing.</summary>
    Private Sub Update_BR_GraphCat(ByVal bNeedUpdate As Boolean)
    End Sub

    ''' <summary>Not known (fills the grid from the table Update_BR_Grid loads; its builder F_BR.5 is left out): nothing.</summary>
    Private Sub Fill_BR_Grid(ByVal trvCategory As TreeView, ByVal bDateInitialized As Boolean, ByVal iYear As Integer, ByVal dDateStart As Date, ByVal dDateEnd As Date)
    End Sub

    ''' <summary>Empties the graph before another view is shown.</summary>
    Private Sub Clear_Controls()
        Graph_BR.GraphPane.CurveList.Clear()
        Graph_BR.Invalidate()
    End Sub

    ''' <summary>Restores the scale of the graph's panes (the graph menu's auto-scale).</summary>
    Private Sub Reset_GraphZoom()
        For Each oPane As ZedGraph.GraphPane In Graph_BR.MasterPane.PaneList
            Graph_BR.RestoreScale(oPane)
        Next
    End Sub

End Class
