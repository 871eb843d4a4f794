Imports ZedGraph

' Members of F_SGraph that its files call and no file holds, written from their callers.
Partial Public Class F_SGraph

    ''' <summary>Settings keys of the chart options (hidden names: each holds its own name).</summary>
    Public Const bXml_SecurityFollowedShowAlert As String = "bXml_SecurityFollowedShowAlert"
    Public Const bXml_SecurityFollowedShowOperation As String = "bXml_SecurityFollowedShowOperation"
    Public Const bXml_SecurityFollowedShowStartPoint As String = "bXml_SecurityFollowedShowStartPoint"
    Public Const bXml_SecurityFollowedShowStep As String = "bXml_SecurityFollowedShowStep"
    Public Const bXml_SecurityFollowedShowTips As String = "bXml_SecurityFollowedShowTips"
    Public Const bXml_SelectedIndex As String = "bXml_SelectedIndex"

    ''' <summary>The chart menu's items that the zoom handler updates (the context menu builder makes its own).</summary>
    Private mnuAutoScale, mnuTips, mnuDisplayStep, mnuDisplayTransac, mnuAlert, mnuPaneTransacInterval, mnuDisplayMAmm As New ToolStripMenuItem

    ''' <summary>The delegate's target and the constructor's call: shows the day-event lists of oF_SGraph (this form by default).</summary>
    Public Sub SecurityFollowed_DisplayCombo(Optional ByVal oF_SGraph As F_SGraph = Nothing, Optional ByVal oPGraphPrice As BddMod.PGraphPrice = BddMod.PGraphPrice.None)
        Dim oForm As F_SGraph = If(oF_SGraph, Me)
        oForm.DisplayCombo(oPGraphPrice, False)
    End Sub

    ''' <summary>Loads the five day-event lists (gratia, interest, dividend, pump, convert) of oF_SGraph's security into oDataSetMain.</summary>
    Private Sub SecurityFollowed_DisplayCombo(ByVal oF_SGraph As F_SGraph, ByVal stGratia As String, ByVal stInte As String, ByVal stDi As String, ByVal stPump As String, ByVal stConvert As String, ByVal oRefreshType As RefreshType, ByVal oPGraphPrice As BddMod.PGraphPrice, ByVal bDaily As Boolean, ByVal bTips As Boolean, ByVal bOperation As Boolean, ByVal bAlert As Boolean, ByVal bStep As Boolean)
        Dim astSQL As String() = {stGratia, stInte, stDi, stPump, stConvert}
        Dim aoKind As BddMod.PGraphPrice() = {BddMod.PGraphPrice.Gratia, BddMod.PGraphPrice.Interet, BddMod.PGraphPrice.Div, BddMod.PGraphPrice.Pump, BddMod.PGraphPrice.Convert}
        For i As Integer = 0 To 4
            If oPGraphPrice = BddMod.PGraphPrice.None OrElse oPGraphPrice = aoKind(i) Then LoadTableBddInTableDts("DayEvent_" & aoKind(i).ToString() & "_" & oF_SGraph.strSecurity.iIdSecurity, astSQL(i), oConnection, oDataSetMain)
        Next
    End Sub


    ''' <summary>The step display of the chart menu, for a graph and pane layout.</summary>
    Private Sub DisplayStep_Click(ByVal oGraph As ZedGraphControl, ByVal oType As BddMod.PGraphType, ByVal bShowStep As Boolean)
        bSecurityFollowedShowStep = bShowStep
        oGraph.Invalidate()
    End Sub

    ''' <summary>Redraws this form's chart after a change of dates or price format.</summary>
    Private Sub GraphRefresh(ByVal oPGraphPrice As BddMod.PGraphPrice, ByVal bZoomOut As Boolean)
        If bZoomOut Then graphique.ZoomOutAll(graphique.GraphPane)
        graphique.AxisChange()
        graphique.Invalidate()
    End Sub

    ''' <summary>Checks the display after the day-event lists are loaded: the chart is shown unless the setting hides it.</summary>
    Private Sub ValidateDisplay()
        SplitContainerOption.Panel1Collapsed = SecurityManageSetting.bDisplayWithoutGraph
    End Sub

    ''' <summary>Headers of the price grid for a price kind.</summary>
    Private Sub Translate_F_grid_PriceGraph(ByVal oF_SGraph As F_SGraph, ByVal oPGraphPrice As BddMod.PGraphPrice)
        For Each oColumn As DataGridViewColumn In oF_SGraph.dgv_Donnees.Columns
            oColumn.HeaderText = oRM.GetString(oColumn.Name)
        Next
    End Sub

    ''' <summary>Asks the host to reload the plug-ins that show this data.</summary>
    Private Sub MainPluginRefresh()
        Update_PluginData(RefreshType.AllData, String.Empty)
    End Sub

    ''' <summary>Shows the total of the rows selected in the price grid in its title label.</summary>
    Private Sub SecurityFollowedShowMultiSelectionValue()
        Label14.Text = CStr(dgv_Donnees.SelectedRows.Count)
    End Sub

    ''' <summary>Reloads the followed security after a price change, as SecurityFollowedLoadBuild.</summary>
    Private Sub SecurityFollowedReload(ByVal oF_SGraph As F_SGraph, ByVal oTreeView As TreeView, ByVal stTable As String, ByVal stTable2 As String, ByVal stTable3 As String, ByVal stTable4 As String, ByVal stTable5 As String, ByVal oRefreshType As RefreshType, ByVal bTips As Boolean, ByVal bOperation As Boolean, ByVal bAlert As Boolean, ByVal bStep As Boolean)
        SecurityFollowedLoadBuild(oF_SGraph, oTreeView, stTable, stTable2, stTable3, stTable4, stTable5, oRefreshType, bTips, bOperation, bAlert, bStep)
    End Sub

    ''' <summary>Reloads the price chart with another price format, as SecurityFollowedLoadBuild.</summary>
    Private Sub GraphPriceLoad(ByVal oF_SGraph As F_SGraph, ByVal stTable As String, ByVal stTable2 As String, ByVal stTable3 As String, ByVal stTable4 As String, ByVal stTable5 As String, ByVal oRefreshType As RefreshType, ByVal oPGraphPrice As BddMod.PGraphPrice, ByVal bTips As Boolean, ByVal bOperation As Boolean, ByVal bAlert As Boolean, ByVal bStep As Boolean)
        SecurityFollowedLoadBuild(oF_SGraph, Nothing, stTable, stTable2, stTable3, stTable4, stTable5, oRefreshType, bTips, bOperation, bAlert, bStep)
    End Sub

    ''' <summary>Shows or hides the chart's objects tagged sTag (alerts, transactions).</summary>
    Private Shared Sub Graph_ShowTagged(ByVal oGraph As ZedGraphControl, ByVal sTag As String, ByVal bShow As Boolean)
        For Each oPane As GraphPane In oGraph.MasterPane.PaneList
            For Each oObj As GraphObj In oPane.GraphObjList
                If sTag.Equals(oObj.Tag) Then oObj.IsVisible = bShow
            Next
        Next
        oGraph.Invalidate()
    End Sub
    Private Sub Graph_ShowAlert(ByVal oGraph As ZedGraphControl, ByVal bShow As Boolean)
        Graph_ShowTagged(oGraph, "Alert", bShow)
    End Sub
    Private Sub Graph_ShowOperation(ByVal oGraph As ZedGraphControl, ByVal bShow As Boolean)
        Graph_ShowTagged(oGraph, "Operation", bShow)
    End Sub

    ''' <summary>Shows only the curve chosen in oCombo (all when its index is 0), with the transactions when bOperation.</summary>
    Private Sub Graph_SelectCurve(ByVal oGraph As ZedGraphControl, ByVal oCombo As ComboBox, ByVal bOperation As Boolean)
        For Each oPane As GraphPane In oGraph.MasterPane.PaneList
            For i As Integer = 0 To oPane.CurveList.Count - 1
                oPane.CurveList(i).IsVisible = oCombo.SelectedIndex <= 0 OrElse i = oCombo.SelectedIndex - 1
            Next
        Next
        Graph_ShowOperation(oGraph, bOperation)
    End Sub

    ''' <summary>Restores the full scale of the chart and its tips setting.</summary>
    Private Sub RestaureGraph(ByVal oGraph As ZedGraphControl, ByVal bTips As Boolean, ByVal bZoomFocus As Boolean)
        oGraph.IsShowPointValues = bTips
        oGraph.ZoomOutAll(oGraph.GraphPane)
        oGraph.Invalidate()
    End Sub

    ''' <summary>Switches the point-value tips of the chart.</summary>
    Private Sub ShowHideTips(ByVal oGraph As ZedGraphControl, ByVal bZoomFocus As Boolean, ByVal bTips As Boolean)
        oGraph.IsShowPointValues = Not bTips
        bSecurityFollowedShowTips = oGraph.IsShowPointValues
    End Sub

    ''' <summary>After a zoom, the auto-scale item is checked only when the chart is at full scale.</summary>
    Private Sub Graph_onZoomEvt(ByVal oGraph As Object, ByVal oAutoScale As ToolStripMenuItem, ByVal bTransact As Boolean)
        oAutoScale.Checked = CType(oGraph, ZedGraphControl).GraphPane.ZoomStack.IsEmpty
    End Sub
    Private Sub Graph_onZoomEvt(ByVal oGraph As Object, ByVal oAutoScale As ToolStripMenuItem, ByVal oTips As ToolStripMenuItem, ByVal oStep As ToolStripMenuItem, ByVal oTransac As ToolStripMenuItem, ByVal oAlert As ToolStripMenuItem, ByVal oInterval As ToolStripMenuItem, ByVal oMAmm As ToolStripMenuItem, ByVal bTransact As Boolean)
        Graph_onZoomEvt(oGraph, oAutoScale, bTransact)
    End Sub

    ''' <summary>The tip of a chart point: the curve's label, the date and the value in the security's number format.</summary>
    Private Function Graph_BuildTooltip(ByVal oSecurity As SecurityStock, ByVal stFormat As String, ByVal oGraph As ZedGraphControl, ByVal oPane As GraphPane, ByVal oCurve As CurveItem, ByVal iPt As Integer) As String
        Dim oPt As PointPair = oCurve.Points(iPt)
        Return oCurve.Label.Text & " " & XDate.ToString(oPt.X, "d") & " " & oPt.Y.ToString("N" & oSecurity.iDecimalDisplayPrice)
    End Function

    ''' <summary>The two threshold lines of an oscillator pane (RSI 30/70, stochastic 20/80, SMA -10/10).</summary>
    Private Sub DrawThresholdLines(ByVal oPane As GraphPane, ByVal iLow As Integer, ByVal iHigh As Integer)
        For Each iY As Integer In {iLow, iHigh}
            Dim oLine As New LineObj(GesFineColor.ColorGraphGrid, 0, iY, 1, iY)
            oLine.Location.CoordinateFrame = CoordType.XChartFractionYScale
            oPane.GraphObjList.Add(oLine)
        Next
    End Sub

    ''' <summary>Rescales the chart once its panes are set.</summary>
    Private Sub RescaleGraph(ByVal oGraph As ZedGraphControl, ByVal oCombo As ComboBox, ByVal bOption As Boolean)
        oGraph.AxisChange()
        oGraph.Invalidate()
    End Sub


    ''' <summary>Set while SecurityFollowedLoadBuild re-checks the graph's security in the tree (F_SGraph.CommonLayout).</summary>
    Private bGoBackInProgress As Boolean

    ''' <summary>Rescales and redraws the chart once its price pane is built (F_SGraph.PriceGraph).</summary>
    Private Sub RefreshGraph(ByVal oGraph As ZedGraphControl, ByVal oPane As GraphPane)
        oGraph.AxisChange()
        oGraph.Invalidate()
    End Sub

    ''' <summary>Lays the chart's panes out one under the other (bMultiLine) or side by side.</summary>
    Private Sub RefreshMultiLine(ByVal oGraph As ZedGraphControl, ByVal bMultiLine As Boolean)
        Using g As Graphics = oGraph.CreateGraphics()
            oGraph.MasterPane.SetLayout(g, If(bMultiLine, PaneLayout.SingleColumn, PaneLayout.SingleRow))
        End Using
    End Sub

    ''' <summary>Moving averages of aValue over nPeriod values (exponential when bExp), kept for the dates dFrom..dTo into aDateOut/aValueOut, drawn on oPane when bDraw.</summary>
    Private Function IndicatorMM(ByVal bExp As Boolean, ByVal nPeriod As Decimal, ByVal dFrom As Date, ByVal dTo As Date, ByVal aDate As Date(), ByVal aValue As Double(), ByRef aDateOut As Date(), ByRef aValueOut As Double(), ByVal bDraw As Boolean, ByVal oPane As GraphPane, ByVal oColor As Color) As LineItem
        Dim iPeriod As Integer = CInt(nPeriod)
        Dim lDate As New List(Of Date), lValue As New List(Of Double)
        If aDate IsNot Nothing AndAlso aValue IsNot Nothing AndAlso iPeriod > 0 Then
            Dim dbAvg As Double = 0
            For i As Integer = 0 To Math.Min(aDate.Length, aValue.Length) - 1
                If Not bExp OrElse i < iPeriod Then
                    dbAvg = 0
                    For j As Integer = Math.Max(0, i - iPeriod + 1) To i : dbAvg += aValue(j) : Next
                    dbAvg /= Math.Min(i + 1, iPeriod)
                Else
                    dbAvg += (aValue(i) - dbAvg) * 2 / (iPeriod + 1)
                End If
                If i >= iPeriod - 1 AndAlso aDate(i).Date >= dFrom.Date AndAlso aDate(i).Date <= dTo.Date Then lDate.Add(aDate(i)) : lValue.Add(dbAvg)
            Next
        End If
        aDateOut = lDate.ToArray() : aValueOut = lValue.ToArray()
        If Not bDraw OrElse oPane Is Nothing Then Return Nothing
        Return oPane.AddCurve((If(bExp, "MME ", "MMA ")) & iPeriod, lDate.Select(Function(d) d.ToOADate()).ToArray(), aValueOut, oColor, SymbolType.None)
    End Function
    Private Function IndicatorMMA(ByVal nPeriod As Decimal, ByVal dFrom As Date, ByVal dTo As Date, ByVal aDate As Date(), ByVal aValue As Double(), ByRef aDateOut As Date(), ByRef aValueOut As Double(), ByVal bDraw As Boolean, ByVal oPane As GraphPane, ByVal oColor As Color) As LineItem
        Return IndicatorMM(False, nPeriod, dFrom, dTo, aDate, aValue, aDateOut, aValueOut, bDraw, oPane, oColor)
    End Function
    Private Function IndicatorMME(ByVal nPeriod As Decimal, ByVal dFrom As Date, ByVal dTo As Date, ByVal aDate As Date(), ByVal aValue As Double(), ByRef aDateOut As Date(), ByRef aValueOut As Double(), ByVal bDraw As Boolean, ByVal oPane As GraphPane, ByVal oColor As Color) As LineItem
        Return IndicatorMM(True, nPeriod, dFrom, dTo, aDate, aValue, aDateOut, aValueOut, bDraw, oPane, oColor)
    End Function

    ''' <summary>The zero line of an oscillator pane.</summary>
    Private Sub GraphiqueLigneZero(ByVal oPane As GraphPane)
        Dim oLine As New LineObj(GesFineColor.ColorGraphAxis, 0, 0, 1, 0)
        oLine.Location.CoordinateFrame = CoordType.XChartFractionYScale
        oPane.GraphObjList.Add(oLine)
    End Sub

    ''' <summary>Shows the dates on the X axis of an indicator pane.</summary>
    Private Sub SecAff_GraphDatesLeft(ByVal oPane As GraphPane)
        oPane.XAxis.Type = AxisType.Date
        oPane.XAxis.Scale.Format = "d"
    End Sub

    ''' <summary>On-balance volume: it needs the daily volumes, which the price table read by the chart does not hold, so the pane is left empty.</summary>
    Private Sub SecAff_GraphOSC_OBV(ByVal sTable As String, ByVal oDateFrom As Date, ByVal oDateTo As Date, ByVal oPane As GraphPane, ByVal nP1 As Decimal, ByVal nP2 As Decimal, ByVal nP3 As Decimal)
        BddMod.Graph_PurgeGraph(oPane)
    End Sub


    ''' <summary>The label of the price curve of the price pane (F_SGraph.PriceGraph names it so).</summary>
    Friend Shared ReadOnly Property aszgVariableLabel As String
        Get
            Return BddMod.oRM.GetString("psmoney1")
        End Get
    End Property

End Class
