' Handles the trend chart's interaction events for this form: it builds the graph context menu
' with a weekend-exclusion toggle, formats point tooltips, and forwards mouse, zoom and resize
' events to the shared oToolGraph helper. The menu, tooltip and resize handlers catch exceptions
' and show them in a message dialog instead of letting them propagate. The toggle only flips a
' persisted XML flag, and nothing in these handlers redraws the chart after it changes.
Imports System.IO
Imports System.Data.SQLite
Imports System.Drawing.Drawing2D

Imports ZedGraph

Imports GesFineClass.GeneralClass.Utility
Imports GesFineBdd.BddMod
Imports GesFineClass.PluginInterface

Imports ToolGraph
Imports ToolGraph.ToolGraphEx

Partial Public Class F_STrend
    Inherits Form

#Region " Delegate "
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)
    Public Delegate Sub LoadParameterDelegateHandler()

    Public Delegate Sub Presentation_F_STrendDelegateHandler(ByVal oF_STrend As F_STrend)
    Public Delegate Sub Translate_F_STrendDelegateHandler(ByVal oF_STrend As F_STrend)

    Public Delegate Sub Btn_S_Trend_Erase_ClickDelegateHandler(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region " Variable "
#End Region

#Region " Sub & Function "

    Private Sub NudSelectClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NUD_Select(RateSpin, FormType.Computation)
    End Sub

    ''' <summary>
    ''' The weekend item is found by the same language string that was used to create it, so that
    ''' lookup and Graph_ContextMenu must use the same key or the indexer finds no item.
    ''' </summary>
    Private Sub BuildGraphContextMenu(ByVal Sender As ZedGraphControl, ByVal cms As ContextMenuStrip, ByVal pCurrentPostion As System.Drawing.Point, ByVal [Object] As ZedGraphControl.ContextMenuObjectState)
        Try
            Graph_ContextMenu(cms, oIcon.ImageList_graphmenu, STLanguage.GraphMenu_OptionExcludedWeekEnd)
            Dim _tsitem As ToolStripItem = cms.Items(STLanguage.GraphMenu_OptionExcludedWeekEnd)
            AddHandler _tsitem.Click, AddressOf ToggleXmlFlag
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STLanguage.Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored flag and writes back its opposite, so each click alternates the setting
    ''' between True and False.
    ''' </summary>
    Private Sub ToggleXmlFlag(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If GetXml_KeyBoolean(XmlDocReference, STXML.K_LOCAL_ZedGraph_STrend_ExcludedWeekEnd, STLanguage.Error) Then
            SetXml_KeyValue(STXML.K_LOCAL_ZedGraph_STrend_ExcludedWeekEnd, False, STLanguage.Error)
        Else
            SetXml_KeyValue(STXML.K_LOCAL_ZedGraph_STrend_ExcludedWeekEnd, True, STLanguage.Error)
        End If
    End Sub

    Private Function BuildTooltipText(ByVal Sender As ZedGraphControl, ByVal sGraphPane As GraphPane, ByVal sCurve As CurveItem, ByVal iPoint As Integer) As String
        Try
            Dim iPointPair As PointPair = sCurve(iPoint)
            ' Y is stored as a fraction and shown as a percentage, so Y = 0.0523 is displayed as
            ' 5.23 followed by the percent text. X is an OLE Automation date that is turned back
            ' into a short date string.
            Return sCurve.Label.Text + SpaceEx(2) + "S_Trend" + SpaceEx(2) + FormatNumber_Transaction(CDec(iPointPair.Y) * 100, 2, 2, True, False) + STLanguage.Percent + SpaceEx(2) + STLanguage.GraphMenu_Date + SpaceEx(2) + Date.FromOADate(iPointPair.X).ToShortDateString
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STLanguage.Error, MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On failure an empty string is returned, so the point gets no tooltip text.
            Return String.Empty
        End Try
    End Function

    Private Sub UpdateMouseStatus(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' The status label is resolved through the plugin in the application directory on every
        ' mouse move, not cached.
        Dim oToolStripStatusLabel As ToolStripStatusLabel = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, GesFineBdd.STXML.FINEBDD), STXML.CN_GESFINEBDD, STLanguage.GetStatusLabelCanvasofTheGraph, Nothing)
        oToolGraph.Graph_MouseMove(TrendChart, oToolStripStatusLabel, e, False, False, False, False)
    End Sub

    Private Function HandleGraphMouseDown(ByVal sender As ZedGraphControl, ByVal e As MouseEventArgs) As Boolean
        ' Returning False tells ZedGraph that the event was not fully handled, so its default
        ' mouse-down processing still runs after the helper.
        oToolGraph.Graph_MouseDownEvent(sender, e, False)
        Return False
    End Function

    Private Function HandleGraphMouseUp(ByVal sender As ZedGraphControl, ByVal e As MouseEventArgs) As Boolean
        ' As with mouse-down, False keeps ZedGraph's own mouse-up handling active.
        oToolGraph.Graph_MouseUpEvent(sender, e)
        Return False
    End Function

    Private Sub ResizeGraphPane(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The resize runs only when the chart sits three form levels deep; otherwise the event
            ' is ignored.
            If TrendChart.ParentForm IsNot Nothing AndAlso TrendChart.ParentForm.ParentForm IsNot Nothing AndAlso TrendChart.ParentForm.ParentForm.ParentForm IsNot Nothing Then
                If Me.TrendChart.MasterPane.PaneList.Count > 0 Then
                    Dim myPane As GraphPane = Me.TrendChart.MasterPane.PaneList(0)
                    ' Leaves a one-pixel margin on every side, so a 500-pixel-wide chart gets a
                    ' pane 498 pixels wide starting at x = 1.
                    Dim oRectangle As New System.Drawing.Rectangle(1, 1, Me.TrendChart.Width - 2, Me.TrendChart.Height - 2)
                    myPane.Rect = oRectangle
                End If
                oToolGraph.Graph_Resize(TrendChart)         '---- Slider Resize
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, STLanguage.Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub HandleGraphZoom(ByVal sender As ZedGraphControl, ByVal oldState As ZoomState, ByVal newState As ZoomState)
        ' Every zoom change is forwarded in the same way, whatever the old and new zoom states
        ' are.
        oToolGraph.Graph_ZoomEvent(sender, True)
    End Sub
#End Region

End Class
