' Adds the interactive behaviour of the budget provision chart and its display options. The
' chart's context menu gets an extra checkable item, and two menu items toggle flags in the XML
' settings document. Hovering over and clicking on bars lead from a period bar to the account book
' for that date range. The grouping and delta controls save a criteria string and redraw the
' graph. Every handler that writes settings first checks BRVariable.bGlobalInProgress, so changes
' made by code while it is set are not saved.
Imports GesFineBdd.BddMod
Imports GesFineBdd
Imports GesFineMsg
Imports System.Data.SQLite
Imports PluginUIInterface
Imports ZedGraph
Imports System.Drawing.Imaging

Partial Public Class BudgetProvisionForm
    Inherits System.Windows.Forms.Form


#Region "DECLARATION"
    Delegate Sub Translate_F_BPDelegateHandler(ByVal oF_BP As BudgetProvisionForm)
    Delegate Sub Presentation_F_BPDelegateHandler(ByVal oF_BP As BudgetProvisionForm)
    Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)
    Delegate Sub LoadParameterDelegateHandler()
    Delegate Sub Btn_BP_Erase_ClickDelegateHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Builds the chart's context menu each time it opens. It adds an item whose check mark and
    ''' orange square icon come from the sBudget_ShowChart setting, then wires clicks on it to
    ''' ToggleBarLabels and clicks on the ZedGraph_ShowChart item to ToggleMenuOption.
    ''' </summary>
    Private Sub AddGraphContextMenu(sender As ZedGraph.ZedGraphControl, _
                                    menuStrip As System.Windows.Forms.ContextMenuStrip, _
                                    ptLocation As System.Drawing.Point, _
                                    state As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        Try
            Graph_ContextMenu(menuStrip, oIcon.ImageList_graphmenu, "ZedGraph_ShowEmptyValues")

            Dim oItem As ToolStripItem
            Dim ShowEmptyValues_GetSQL As New ToolStripMenuItem
            ShowEmptyValues_GetSQL.Name = "ZedGraph_ShowEmptyValues"
            ShowEmptyValues_GetSQL.Text = oRM.GetString("L_GRAPHCONTEXMENU_SHOWEMPTYVALUES")
            If GetXml_KeyBoolean(XmlDocReference, sBudget_ShowChart, "") = True Then
                ShowEmptyValues_GetSQL.Image = oIcon.ImageList_generic.Images("IMAGE_ORANGESQUARE_16_16")
                ShowEmptyValues_GetSQL.CheckState = CheckState.Checked
            Else
                ShowEmptyValues_GetSQL.Image = Nothing
                ShowEmptyValues_GetSQL.CheckState = CheckState.Unchecked
            End If
            ' Insert needs at least six existing items; with fewer it throws
            ' ArgumentOutOfRangeException, which the Catch shows as a message.
            menuStrip.Items.Insert(6, ShowEmptyValues_GetSQL)

            ' Items(key) returns the first item with that Name. If no item is named
            ' ZedGraph_ShowChart, oItem is Nothing and AddHandler throws, which the Catch reports.
            oItem = menuStrip.Items("ZedGraph_ShowEmptyValues")
            AddHandler oItem.Click, AddressOf ToggleBarLabels

            oItem = menuStrip.Items("ZedGraph_ShowChart")
            AddHandler oItem.Click, AddressOf ToggleMenuOption
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Flips the sBudget_EmptyGraphValues setting between True and False. It does not redraw the
    ''' chart.
    ''' </summary>
    Private Sub ToggleMenuOption(ByVal sender As Object, ByVal e As EventArgs)
        If GetXml_KeyBoolean(XmlDocReference, sBudget_EmptyGraphValues, "") = True Then
            SetXml_KeyValue(sBudget_EmptyGraphValues, False, "")
        Else
            SetXml_KeyValue(sBudget_EmptyGraphValues, True, "")
        End If
    End Sub
    ''' <summary>
    ''' Shows or hides value labels on the bars and flips sBudget_ShowChart to match, so the menu
    ''' check mark built in AddGraphContextMenu follows the labels.
    ''' </summary>
    Private Sub ToggleBarLabels(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Clearing GraphObjList removes any bar labels from an earlier toggle, so switching
            ' off hides them and switching on never stacks a second set. AxisChange recomputes the
            ' scales so the new labels are placed against the current axes.
            ChartControl.GraphPane.GraphObjList.Clear()
            ChartControl.GraphPane.AxisChange()
            If GetXml_KeyBoolean(XmlDocReference, sBudget_ShowChart, "") = True Then
                SetXml_KeyValue(sBudget_ShowChart, False, "")
            Else
                SetXml_KeyValue(sBudget_ShowChart, True, "")
                ' Labels use the main font family at two points below its height, in the
                ' application text colour, not bold, italic or underlined.
                BarItem.CreateBarLabels(ChartControl.GraphPane, False, "%.2f", oFontMain.FontFamily.Name, oFontMain.Height - 2, GesFineColor.ColorText, False, False, False)

            End If
            ' Invalidate forces a repaint so the added or removed labels appear at once.
            ChartControl.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Turns a chart X value, an OLE Automation date, into a period label. It returns an empty
    ''' string when neither grouping radio button is checked.
    ''' </summary>
    Private Function FormatPeriodLabel(ByVal value As Decimal) As String
        Try
            Dim stLabelDate As String = String.Empty

            If RB_BP_ByMonth.Checked = True Then
                stLabelDate = DateTime.FromOADate(value).ToString("MMM. yyyy")
            End If
            If RB_BP_ByQuarter.Checked = True Then
                Dim stQ As String = oRM.GetString("L_QUARTER")
                ' For quarter start months 1, 4, 7 and 10 this gives Floor(2/3)+1=1,
                ' Floor(5/3)+1=2, Floor(8/3)+1=3 and Floor(11/3)+1=4. The Double is converted to
                ' text implicitly.
                Dim stiQ As String = Math.Floor((DateTime.FromOADate(value).Month + 1) / 3) + 1
                Dim sti As String = ". "
                Dim stjQ As Integer = DateTime.FromOADate(value).Year
                ' The label is the localized quarter prefix, the number, ". " and the year.
                stLabelDate = stQ + stiQ + sti + stjQ.ToString
            End If

            Return stLabelDate
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", MessageBoxButtons.OK, MessageBoxIcon.None)
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Fits the first pane to the control, leaving a one-pixel margin. For example, a 400x300
    ''' control gives the rectangle (1,1,398,298). It only acts when the control has a parent form
    ''' three levels up and at least one pane exists.
    ''' </summary>
    Private Sub ResizeGraphPane(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If ChartControl.ParentForm?.ParentForm?.ParentForm IsNot Nothing Then
                If ChartControl.MasterPane.PaneList.Count > 0 Then
                    Dim myPane As GraphPane = ChartControl.MasterPane.PaneList(0)
                    Dim rect As New Rectangle(1, 1, ChartControl.Width - 2, ChartControl.Height - 2)
                    myPane.Rect = rect
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets a hand cursor over bars that HandleGraphClick would open, and a cross elsewhere inside
    ''' a pane. Outside any pane the cursor is left unchanged.
    ''' </summary>
    Private Sub UpdateCursorOnHover(sender As Object, e As MouseEventArgs)
        Try
            If e IsNot Nothing Then
                ' Mouse location in client coordinates
                Dim mousePt As New PointF(e.X, e.Y)
                ' Is the mouse over a pane?
                Dim pane As GraphPane = ChartControl.MasterPane.FindPane(mousePt)
                If pane IsNot Nothing Then
                    Dim nearestObject As Object = Nothing
                    Dim iPt As Integer
                    If Graph_FindNearestObject(ChartControl, pane, mousePt, nearestObject, iPt) Then
                        If TypeOf nearestObject Is BarItem Then
                            ' Bars labelled with either budget nature key are excluded from the
                            ' hand cursor, matching the test in HandleGraphClick.
                            If DirectCast(nearestObject, BarItem).Label.Text <> "L_BUDGETNATURE_EXPENSE" _
                                AndAlso DirectCast(nearestObject, BarItem).Label.Text <> "L_BUDGETNATURE_INCOME" Then
                                ChartControl.Cursor = Cursors.Hand
                            Else
                                ChartControl.Cursor = Cursors.Cross
                            End If
                        Else
                            ChartControl.Cursor = Cursors.Cross
                        End If
                    Else
                        ChartControl.Cursor = Cursors.Cross
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the account book for the period under the clicked bar. It returns False on every path,
    ''' so ZedGraph's own mouse handling still runs.
    ''' </summary>
    Private Function HandleGraphClick(sender As ZedGraph.ZedGraphControl, e As MouseEventArgs) As Boolean
        Try
            If e IsNot Nothing Then
                ' Mouse location in client coordinates
                Dim mousePt As New PointF(e.X, e.Y)
                ' Is the mouse over a pane?
                Dim pane As GraphPane = ChartControl.MasterPane.FindPane(mousePt)
                If pane IsNot Nothing Then
                    Dim nearestObject As Object = Nothing
                    Dim iPt As Integer
                    If Graph_FindNearestObject(ChartControl, pane, mousePt, nearestObject, iPt) Then
                        ' If the nearest object is a Graph Bar 
                        If TypeOf nearestObject Is BarItem Then
                            Dim oBarItemRev As BarItem
                            If DirectCast(nearestObject, BarItem).Label.Text <> "L_BUDGETNATURE_EXPENSE" _
                                AndAlso DirectCast(nearestObject, BarItem).Label.Text <> "L_BUDGETNATURE_INCOME" Then
                                oBarItemRev = DirectCast(nearestObject, BarItem)


                                Dim oBudgetTag As New BudgetTag()
                                ' Zooming is switched off on a bar click so the same press does
                                ' not start a zoom rectangle. Clicks anywhere else set it back to
                                ' the left button.
                                ChartControl.ZoomButtons = MouseButtons.None

                                Dim stListAccount As String
                                ' Because ",00" is appended, the split always has at least two
                                ' parts, so bIsListAccount ends up True.
                                stListAccount = _budgetHolder.stListAccount + ",00"
                                Dim bIsListAccount As Boolean = False
                                Select Case stListAccount.Split(CChar(",")).Length
                                    Case Is > 1
                                        bIsListAccount = True
                                End Select

                                ' The bar point's X is the period start as an OLE date, and iPt is
                                ' the point index returned by Graph_FindNearestObject.
                                Dim oDate As DateTime = DateTime.FromOADate(oBarItemRev.Points(iPt).X)
                                Dim odateMax As DateTime
                                If RB_BP_ByMonth.Checked = True Then
                                    ' The end date is one day before the next period starts. A bar
                                    ' starting on the 1st of month 4 gives the last day of month 4
                                    ' by month, or the last day of month 6 by quarter. If neither
                                    ' radio button is checked, odateMax stays DateTime.MinValue.
                                    odateMax = oDate.AddMonths(1).AddDays(-1)
                                ElseIf RB_BP_ByQuarter.Checked = True Then
                                    odateMax = oDate.AddMonths(3).AddDays(-1)
                                End If

                                oBudgetTag.dDateMin = oDate
                                oBudgetTag.dDateMax = odateMax

                                ' Inside this branch the label is neither nature key, so the Else
                                ' assigns Expense.
                                If DirectCast(nearestObject, BarItem).Label.Text = "L_BUDGETNATURE_INCOME" Then
                                    oBudgetTag.oNature = Nature.Income
                                Else
                                    oBudgetTag.oNature = Nature.Expense
                                End If

                                ' The date range goes with date grouping, the selected
                                ' date-reference index as a string and the account list built
                                ' above.
                                Budget_GoToAccountBook(oBudgetTag, _
                                                       BudgetGroupingBy.GROUPING_DATE, _
                                                       CB_BP_DateReference.SelectedIndex.ToString, _
                                                       False, 0, 0, bIsListAccount, stListAccount, False, Nothing)


                            Else
                                ChartControl.ZoomButtons = MouseButtons.Left
                            End If
                        Else
                            ChartControl.ZoomButtons = MouseButtons.Left
                        End If
                    Else
                        ChartControl.ZoomButtons = MouseButtons.Left
                    End If
                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Builds the criteria string saved under sBudget_GroupingCriteria. With &amp; the enum is
    ''' written as its underlying number, and with neither radio button checked it keeps the enum's
    ''' default value.
    ''' </summary>
    Public Function Get_GraphCriteria() As String
        Try
            Dim oGroupingType As BudgetGroupType
            If RB_BP_ByMonth.Checked = True Then
                oGroupingType = BudgetGroupType.GROUPING_MONTH
            End If

            If RB_BP_ByQuarter.Checked = True Then
                oGroupingType = BudgetGroupType.GROUPING_QUARTER
            End If

            ' The order is grouping|CB_BP_DisplayDelta|CB_BP_DisplayDeltaCumul, and code that reads the
            ' saved criteria must split it in this order.
            Return oGroupingType & "|" & Get_BoolToSQL(CB_BP_DisplayDelta.Checked) & "|" & Get_BoolToSQL(CB_BP_DisplayDeltaCumul.Checked)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", MessageBoxButtons.OK, MessageBoxIcon.None)
            ' After an error it falls back to a fixed month grouping with both deltas off.
            Return "GROUPING_MONTH|0|0"
        End Try
    End Function
    ''' <summary>
    ''' CheckedChanged fires on the button being unchecked as well as on the one being checked, so
    ''' only the newly checked button saves and refreshes, giving one redraw per switch. The handle
    ''' and bGlobalInProgress checks skip changes made while the form is being built or loaded.
    ''' </summary>
    Private Sub OnQuarterChecked(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated = True AndAlso BRVariable.bGlobalInProgress = False Then
            If RB_BP_ByQuarter.Checked = True Then
                SetXml_KeyValue(sBudget_GroupingCriteria, Get_GraphCriteria, "")
                BPSetting.bNeedUpdateModBPGraph = True
                RefreshBudgetGraph(BPSetting.bNeedUpdateModBPGraph)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The month counterpart of OnQuarterChecked, with the same guards and single refresh.
    ''' </summary>
    Private Sub OnMonthChecked(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated = True AndAlso BRVariable.bGlobalInProgress = False Then
            If RB_BP_ByMonth.Checked = True Then
                SetXml_KeyValue(sBudget_GroupingCriteria, Get_GraphCriteria, "")
                BPSetting.bNeedUpdateModBPGraph = True
                RefreshBudgetGraph(BPSetting.bNeedUpdateModBPGraph)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Either state of the delta box changes the criteria, so it saves and redraws on every change.
    ''' </summary>
    Private Sub OnDisplayDeltaChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated = True AndAlso BRVariable.bGlobalInProgress = False Then
            SetXml_KeyValue(sBudget_GroupingCriteria, Get_GraphCriteria, "")
            BPSetting.bNeedUpdateModBPGraph = True
            RefreshBudgetGraph(BPSetting.bNeedUpdateModBPGraph)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as OnDisplayDeltaChanged, for the cumulative delta option.
    ''' </summary>
    Private Sub OnDisplayDeltaCumulChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.IsHandleCreated = True AndAlso BRVariable.bGlobalInProgress = False Then
            SetXml_KeyValue(sBudget_GroupingCriteria, Get_GraphCriteria, "")
            BPSetting.bNeedUpdateModBPGraph = True
            RefreshBudgetGraph(BPSetting.bNeedUpdateModBPGraph)
        End If

    End Sub

    Private Sub OnDisplayDeltaKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub
    Private Sub OnDisplayDeltaCumulKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub ToggleMultiSelect(sender As System.Object, e As System.EventArgs)
        DataGrid.MultiSelect = False
        DataGrid.MultiSelect = True
    End Sub

    ''' <summary>
    ''' Reads the stored width string, updates the entry for the resized column's index and writes
    ''' it back. Resizes that happen while bGlobalInProgress is set are not saved.
    ''' </summary>
    Private Sub SaveColumnWidth2(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs)
        If BRVariable.bGlobalInProgress = False Then
            Dim DGVString As String = GetXml_KeyString(XmlDocReference, sBudget_DGVDisplayColumnWidth, "")
            DGV_Set_DisplayColumnWidth(DGVString, e.Column.Index, e.Column.Width)
            SetXml_KeyValue(sBudget_DGVDisplayColumnWidth, DGVString, "")
        End If
    End Sub


#End Region

End Class
