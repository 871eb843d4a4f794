Imports GesFineBdd.BddMod
Imports Xunit

Public Class ToolGraphTests

    ''' <summary>A form holding a graph (one close-price curve, the values at X = 0..n-1) and the graph toolbar.</summary>
    Private Shared Function New_Graph(ByVal oForm As Form, ByVal adbY As Double(), ByVal eAxis As ZedGraph.AxisType, ByRef oTool As ToolGraph.ToolGraphEx) As ZedGraph.ZedGraphControl
        ' Fixed size so the pane has room to lay out the same way on every run.
        oForm.Size = New Size(700, 450)
        Dim oGraph As New ZedGraph.ZedGraphControl With {.Dock = DockStyle.Fill}
        oTool = New ToolGraph.ToolGraphEx With {.Height = 25, .Dock = DockStyle.Top}
        oForm.Controls.Add(oGraph)
        oForm.Controls.Add(oTool)
        ' Shown before the curve is added so that the controls are created and sized.
        oForm.Show()
        Dim adbX(adbY.Length - 1) As Double
        For i As Integer = 0 To adbY.Length - 1
            ' On the linear axis point i sits at X = i. The date values are used only with
            ' DateAsOrdinal, where points are placed by their order.
            adbX(i) = If(eAxis = ZedGraph.AxisType.Linear, i, New Date(2020, 1, 1).AddDays(i).ToOADate)
        Next
        oGraph.GraphPane.AddCurve(stSecurityClose, adbX, adbY, Color.Blue, ZedGraph.SymbolType.None)
        oGraph.GraphPane.XAxis.Type = eAxis
        ' Recomputes the axis scales from the new curve.
        oGraph.AxisChange()
        ' Renders once so the chart area is laid out before Mouse turns scale values into pixels;
        ' the image itself is dropped.
        oGraph.MasterPane.GetImage().Dispose()
        Return oGraph
    End Function

    Private Shared Function Mouse(ByVal oGraph As ZedGraph.ZedGraphControl, ByVal oButton As MouseButtons, ByVal dbX As Double, ByVal dbY As Double) As MouseEventArgs
        ' Converts axis values to pixels. CInt rounds to whole pixels, so positions read back from
        ' drawings match only to about one decimal.
        Dim oPixel As PointF = oGraph.GraphPane.GeneralTransform(dbX, dbY, ZedGraph.CoordType.AxisXYScale)
        Return New MouseEventArgs(oButton, 1, CInt(oPixel.X), CInt(oPixel.Y), 0)
    End Function

    <Fact>
    Public Sub LineTool_DrawsALineFromWhereTheButtonGoesDownToWhereItComesUp()
        Using oForm As New Form
            Dim oTool As ToolGraph.ToolGraphEx = Nothing
            ' The tool is chosen with its button, then a press, drag and release are fed straight
            ' to the tool's handlers.
            Dim oGraph As ZedGraph.ZedGraphControl = New_Graph(oForm, {10, 12, 11, 14, 13, 15}, ZedGraph.AxisType.Linear, oTool)
            Assert.Empty(RunClosingDialogs(Sub()
                                               oTool.oF_ToolGraph.Tool_Graph.Items("Btn_Graph_LineO").PerformClick()
                                               oTool.Graph_MouseDownEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 1, 11), False)
                                               oTool.Graph_MouseMove(oGraph, Nothing, Mouse(oGraph, MouseButtons.Left, 4, 14), False, True, False, False)
                                               oTool.Graph_MouseUpEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 4, 14))
                                           End Sub))

            Dim oLine As ZedGraph.LineObj = Assert.IsType(Of ZedGraph.LineObj)(Assert.Single(oGraph.GraphPane.GraphObjList))
            ' The precision of 1 allows for the pixel rounding of Mouse.
            Assert.Equal(1, oLine.Location.X1, 1)
            Assert.Equal(11, oLine.Location.Y1, 1)
            Assert.Equal(4, oLine.Location.X2, 1)
            Assert.Equal(14, oLine.Location.Y2, 1)
            Assert.Equal(GraphObject.LineVH, CType(oLine.Tag, GraphObjTag).oGraphObject)
            ' The drawing is now reported as present.
            Assert.True(oTool.Graph_ExistObject(oGraph))
        End Using
    End Sub

    <Fact>
    Public Sub RaffChannel_DrawsTheRegressionLineAndTwoParallelsAtTheLargestDeviation()
        Using oForm As New Form
            Dim oTool As ToolGraph.ToolGraphEx = Nothing
            ' Point i sits at X = i + 1, so points 1 to 5: (1,10) (2,14) (3,12) (4,16) (5,14): regression y = x + 10.2, largest deviation 1.8.
            Dim oGraph As ZedGraph.ZedGraphControl = New_Graph(oForm, {10, 14, 12, 16, 14, 18, 30}, ZedGraph.AxisType.DateAsOrdinal, oTool)
            Assert.Empty(RunClosingDialogs(Sub()
                                               oTool.oF_ToolGraph.Btn_Graph_ChannelRaff.PerformClick()
                                               ' The press at 0.6 and release at 5.4 span the
                                               ' ordinal points X = 1 to 5 used in the comment
                                               ' above.
                                               oTool.Graph_MouseDownEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 0.6, 12), False)
                                               oTool.Graph_MouseMove(oGraph, Nothing, Mouse(oGraph, MouseButtons.Left, 5.4, 16), False, True, False, False)
                                               oTool.Graph_MouseUpEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 5.4, 16))
                                           End Sub))

            ' The lines' Y1 values are taken at the first point's X as stored by the tool, so the
            ' expected values add dbX1 to the regression.
            Dim dbX1 As Double = oTool.oF_ToolGraph.oGraphAddObjetPoint1.X
            ' Sorted, so the order in which the three lines were added does not matter.
            Dim adbY1 As Double() = oGraph.GraphPane.GraphObjList.Select(Function(o) o.Location.Y1).OrderBy(Function(y) y).ToArray()
            Assert.Equal(3, adbY1.Length)
            Assert.Equal(dbX1 + 10.2 - 1.8, adbY1(0), 3)
            Assert.Equal(dbX1 + 10.2, adbY1(1), 3)
            Assert.Equal(dbX1 + 10.2 + 1.8, adbY1(2), 3)
            For Each oLine As ZedGraph.GraphObj In oGraph.GraphPane.GraphObjList
                ' Parallel lines of slope 1 from the first click to the cursor.
                Assert.Equal(oLine.Location.X2 - oLine.Location.X1, oLine.Location.Y2 - oLine.Location.Y1, 3)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Crosshair_FollowsTheMouse_AndAResizeRemovesItButNotTheDrawings()
        Using oForm As New Form
            Dim oTool As ToolGraph.ToolGraphEx = Nothing
            ' DateAsOrdinal puts point i at X = i + 1, which the crosshair check below relies on.
            Dim oGraph As ZedGraph.ZedGraphControl = New_Graph(oForm, {10, 12, 11, 14, 13, 15}, ZedGraph.AxisType.DateAsOrdinal, oTool)
            Dim oStatus As New ToolStripStatusLabel
            Assert.Empty(RunClosingDialogs(Sub()
                                               ' A horizontal line is drawn first so that the
                                               ' resize can be shown to keep real drawings.
                                               oTool.oF_ToolGraph.Tool_Graph.Items("Btn_Graph_LineH").PerformClick()
                                               oTool.Graph_MouseDownEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 1.5, 12), False)
                                               oTool.Graph_MouseMove(oGraph, Nothing, Mouse(oGraph, MouseButtons.Left, 4.5, 12), False, True, False, False)
                                               oTool.Graph_MouseUpEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 4.5, 12))
                                               ' LineH is clicked a second time before the RetV
                                               ' button is pressed.
                                               oTool.oF_ToolGraph.Tool_Graph.Items("Btn_Graph_LineH").PerformClick()
                                               oTool.oF_ToolGraph.Btn_Graph_RetV.PerformClick()
                                               ' The move uses no button and passes the status
                                               ' label, so the crosshair can write the hovered date
                                               ' there.
                                               oTool.Graph_MouseMove(oGraph, oStatus, Mouse(oGraph, MouseButtons.None, 3.5, 13), True, False, False, False)
                                           End Sub))

            ' The cursor is over the third point (3 January 2020): its date in the status line, a vertical line at the cursor.
            Assert.Contains(New Date(2020, 1, 3).ToShortDateString, oStatus.Text)
            Dim oVertical As ZedGraph.GraphObj = oGraph.GraphPane.GraphObjList.Single(Function(o) CType(o.Tag, GraphObjTag).oGraphObject = GraphObject.VR)
            ' The vertical line follows the cursor's X, not the nearest point.
            Assert.Equal(3.5, oVertical.Location.X, 1)
            Assert.Contains(oGraph.GraphPane.GraphObjList, Function(o) CType(o.Tag, GraphObjTag).oGraphObject = GraphObject.GraphReticuleXYCaption)

            ' A resize removes the crosshair line and its caption but keeps the drawn line.
            Assert.Empty(RunClosingDialogs(Sub() oTool.Graph_Resize(oGraph)))

            Dim oLeft As ZedGraph.GraphObj = Assert.Single(oGraph.GraphPane.GraphObjList)
            Assert.Equal(GraphObject.LineH, CType(oLeft.Tag, GraphObjTag).oGraphObject)
        End Using
    End Sub

    ''' <summary>Draws a horizontal line at Y = 12 from X = 1 to X = 4 with the toolbar's line tool.</summary>
    Private Shared Sub Draw_Line(ByVal oGraph As ZedGraph.ZedGraphControl, ByVal oTool As ToolGraph.ToolGraphEx)
        ' Shared by the modify and delete tests; it runs inside their RunClosingDialogs.
        oTool.oF_ToolGraph.Tool_Graph.Items("Btn_Graph_LineH").PerformClick()
        oTool.Graph_MouseDownEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 1, 12), False)
        oTool.Graph_MouseMove(oGraph, Nothing, Mouse(oGraph, MouseButtons.Left, 4, 12), False, True, False, False)
        oTool.Graph_MouseUpEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 4, 12))
    End Sub

    <Fact>
    Public Sub ModifyTool_GivesTheClickedDrawingTheWidthAndStyleChosenOnTheToolbar()
        Using oForm As New Form
            Dim oTool As ToolGraph.ToolGraphEx = Nothing
            Dim oGraph As ZedGraph.ZedGraphControl = New_Graph(oForm, {10, 12, 11, 14, 13, 15}, ZedGraph.AxisType.Linear, oTool)
            Assert.Empty(RunClosingDialogs(Sub()
                                               Draw_Line(oGraph, oTool)
                                               ' Width and style are chosen on the toolbar before
                                               ' Modify is picked; the click then applies them to
                                               ' the drawing under the cursor.
                                               oTool.oF_ToolGraph.TSDDB_Graph_LineWidth.DropDownItems("TSMI_Graph_LineWidth4").PerformClick()
                                               oTool.oF_ToolGraph.TSDDB_Graph_LineType.DropDownItems("TSMI_Graph_LineDash").PerformClick()
                                               oTool.oF_ToolGraph.Tool_Graph.Items("Btn_Graph_Modify").PerformClick()
                                               ' X = 2.5 lies between the line's ends at X = 1 and
                                               ' X = 4, at its height of 12.
                                               oTool.Graph_MouseDownEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 2.5, 12), False)
                                           End Sub))
            Dim oLine As ZedGraph.LineObj = Assert.IsType(Of ZedGraph.LineObj)(Assert.Single(oGraph.GraphPane.GraphObjList))
            Assert.Equal(4.0F, oLine.Line.Width)
            Assert.Equal(Drawing2D.DashStyle.Dash, oLine.Line.Style)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteTool_RemovesTheClickedDrawing()
        Using oForm As New Form
            Dim oTool As ToolGraph.ToolGraphEx = Nothing
            Dim oGraph As ZedGraph.ZedGraphControl = New_Graph(oForm, {10, 12, 11, 14, 13, 15}, ZedGraph.AxisType.Linear, oTool)
            Assert.Empty(RunClosingDialogs(Sub()
                                               Draw_Line(oGraph, oTool)
                                               oTool.oF_ToolGraph.Tool_Graph.Items("Btn_Graph_Delete").PerformClick()
                                               ' The click at X = 2.5 lands on the line drawn from
                                               ' X = 1 to X = 4.
                                               oTool.Graph_MouseDownEvent(oGraph, Mouse(oGraph, MouseButtons.Left, 2.5, 12), False)
                                           End Sub))
            Assert.Empty(oGraph.GraphPane.GraphObjList)
            ' After the removal no drawing is reported.
            Assert.False(oTool.Graph_ExistObject(oGraph))
        End Using
    End Sub

    <Fact>
    Public Sub Reload_AsksBeforeWipingTheDrawings_AndFollowsTheAnswer()
        Using oForm As New Form
            Dim oTool As ToolGraph.ToolGraphEx = Nothing
            Dim oGraph As ZedGraph.ZedGraphControl = New_Graph(oForm, {10, 12, 11, 14, 13, 15}, ZedGraph.AxisType.Linear, oTool)
            Dim bLoad As Boolean = True
            ' With no drawings, no question is asked and the load may go ahead.
            Assert.Empty(RunClosingDialogs(Sub() bLoad = oTool.Ctrl_IfLoadEvenIfExistGraphObject(oGraph)))
            Assert.True(bLoad)

            Assert.Empty(RunClosingDialogs(Sub() Draw_Line(oGraph, oTool)))
            ' The second argument answers the question No.
            Dim astShown As List(Of String) = RunClosingDialogs(Sub() bLoad = oTool.Ctrl_IfLoadEvenIfExistGraphObject(oGraph), DialogResult.No)
            ' Exactly one message is shown, containing the stLoadObjectOverwritten text.
            Assert.Contains(oRM.GetString(stLoadObjectOverwritten), Assert.Single(astShown))
            ' Answering No stops the load, so the drawing is kept.
            Assert.False(bLoad)
        End Using
    End Sub

End Class
