' Handles mouse interaction and drawing aids on ZedGraph price charts: Graph_MouseDownEvent starts
' an action, Graph_MouseMove updates it and Graph_MouseUpEvent finishes it. The active tool is
' read from the tag of oF_ToolGraph.Tool_Graph. Drawing tools make Graph_AddObject create lines,
' arrows, boxes, ellipses, regression channels or captions in axis coordinates, while the move,
' restyle and delete tools act on the nearest user-drawn object. State shared by the three events
' lives on oF_ToolGraph: the objects being built, the anchor point, the clicked pane, the object
' being moved and the reticule flag. Mouse moves also redraw a crosshair reticule through
' Graph_AddReticule and update a status label and tooltips, while resize and zoom clear overlays
' and reformat the axes.
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports PluginUIInterface
Imports System.Drawing.Drawing2D

Public Class ToolGraphEx

    ''' <summary>
    ''' Last mouse position, in control pixels, at which the popup tooltip was updated in
    ''' Graph_MouseMove; a new update needs both the X and the Y of the pointer to differ from it.
    ''' </summary>
    Private o_CoordinateDisplay As Point

    Public Sub New()

        'Cet appel est requis par le concepteur.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()

    End Sub

#Region " Control Graph Mouse Move "
    '*******************************
    '*                             *
    '*    Control Graph Mouse Move *
    '*                             *
    '*******************************
    Public Sub Graph_MouseMove(ByVal oGraph As ZedGraph.ZedGraphControl, _
                                ByVal oToolStripStatuslabel As ToolStripStatusLabel, _
                                ByVal e As MouseEventArgs, _
                                ByVal bShowReticule As Boolean, _
                                ByVal bReticuleLengthConstant As Boolean, _
                                ByVal bInPercent As Boolean, _
                                ByVal bSecurityFollowedShowPoint As Boolean)

        ' Every error raised while handling the move is shown in a dialog with its stack trace and
        ' then swallowed rather than rethrown, so the method always returns normally.
        Try
            ' Without event arguments there is no pointer position, so nothing is updated.
            If e Is Nothing Then Exit Sub

            Dim oPointPane As PointF
            ' The integer pixel position widens to a PointF because FindPane and ReverseTransform
            ' work with floating-point screen coordinates.
            oPointPane = New Point(e.X, e.Y)

            Dim oGraphPane As ZedGraph.GraphPane
            ' FindPane gives the pane under the pointer, or Nothing when the pointer is outside
            ' every pane; in that case the whole method is skipped and the cursor, label and
            ' reticule keep their last state.
            oGraphPane = oGraph.MasterPane.FindPane(oPointPane)

            If Not oGraphPane Is Nothing Then

                Dim dXValue, dYValue As Double
                ' ReverseTransform converts the pixel position into this pane's X and Y axis
                ' values; every later comparison and every object coordinate in this method uses
                ' these axis units, not pixels.
                oGraphPane.ReverseTransform(oPointPane, dXValue, dYValue)

                ' Both tools are read from the same ToolStrip tag, so at most one of them differs
                ' from NoObject at a time: a drawing tool sets the left value, while a move,
                ' restyle or delete tool sets the right value.
                Dim oGraphObjectL, oGraphObjectR As GraphObject

                'Get Tool LeftClick
                oGraphObjectL = Get_ToolLeftClick(oF_ToolGraph.Tool_Graph)

                'Get Tool RightClick
                oGraphObjectR = Get_ToolRightClick(oF_ToolGraph.Tool_Graph)


                'Change Cursor for moving
                Dim oGraphObj As Object
                oGraphObj = Nothing
                ' The cursor shape follows the object nearest the pointer; when
                ' Graph_FindNearestObject reports none the crosshair cursor is restored, otherwise
                ' the cursor changes only under the conditions below and is left as it was in
                ' every other case.
                If Graph_FindNearestObject(oGraph, oGraphPane, oPointPane, oGraphObj) = True Then

                    ' While the left button is held the cursor is not touched, so the shape chosen
                    ' at mouse down stays for the whole drag.
                    If e.Button <> MouseButtons.Left Then

                        ' Only graph objects that carry a tag take part; anything else found near
                        ' the pointer leaves the cursor unchanged.
                        If TypeOf (oGraphObj) Is ZedGraph.GraphObj AndAlso Not CType(oGraphObj, ZedGraph.GraphObj).Tag Is Nothing Then

                            Dim oGraphObjTag As GraphObjTag
                            ' The tag is a GraphObjTag value copied out of the object's Tag, so
                            ' reading its flags here does not affect the object.
                            oGraphObjTag = CType(oGraphObj, ZedGraph.GraphObj).Tag

                            ' Reticule parts are created with bShowCursorSelection False in
                            ' Graph_AddReticule, so hovering the crosshair itself never changes
                            ' the cursor.
                            If oGraphObjTag.bShowCursorSelection = True Then

                                If oGraphObjTag.bCreatedByUser = True Then

                                    ' Two cases show a selection cursor: objects created from
                                    ' parameters only when no tool at all is active, and objects
                                    ' drawn by the user only when a move, restyle or delete tool
                                    ' is active. With a drawing tool selected, hovering an
                                    ' existing object keeps the previous cursor.
                                    If (oGraphObjTag.bCreatedByParameters = True AndAlso oGraphObjectL = GraphObject.NoObject AndAlso oGraphObjectR = GraphObject.NoObject) OrElse _
                                        (oGraphObjTag.bCreatedByParameters = False AndAlso oGraphObjectR <> GraphObject.NoObject) Then

                                        ' With the move tool the cursor becomes NoMove2D, the same
                                        ' shape Graph_MouseDownEvent sets when a move starts; the
                                        ' restyle and delete tools get the hand cursor.
                                        If oGraphObjTag.bCreatedByParameters = False AndAlso oGraphObjectR = GraphObject.CursorMove Then
                                            oGraph.Cursor = Cursors.NoMove2D
                                        Else
                                            oGraph.Cursor = Cursors.Hand
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    oGraph.Cursor = Cursors.Cross
                End If

                Dim oGraphTag As GraphTag
                ' The control's Tag holds the GraphTag with the graph type and the dictionaries
                ' dicListTS, dicListAlert and dicListCrossing that the tooltips below are looked
                ' up in.
                oGraphTag = oGraph.Tag

                'Show Popup
                If oGraphTag.oGraphType = GraphType.PopupWithPrice OrElse _
                    oGraphTag.oGraphType = GraphType.PopupWithoutPrice Then

                    ' Tooltips are updated only when showing points is enabled, nothing is being
                    ' built or moved, no button is pressed, the pointer is over the pane tagged
                    ' PGraphPrice.ClosePrice, and both pixel coordinates differ from the last
                    ' update; a purely horizontal or vertical move keeps the current tooltip.
                    If bSecurityFollowedShowPoint = True AndAlso
                        oF_ToolGraph.oGraphObjectInBuild Is Nothing AndAlso oF_ToolGraph.oGraphObjectInMove Is Nothing AndAlso
                        e.Button = MouseButtons.None AndAlso CInt(oGraphPane.Tag) = PGraphPrice.ClosePrice AndAlso
                        o_CoordinateDisplay.X <> e.X AndAlso o_CoordinateDisplay.Y <> e.Y Then

                        ' Remembering this position makes the next event at the same spot skip the
                        ' tooltip lookup.
                        o_CoordinateDisplay.X = e.X
                        o_CoordinateDisplay.Y = e.Y

                        ' When nothing is near the pointer all tooltips are removed; when an
                        ' object is found but is not created from parameters, the current tooltip
                        ' is left as it was.
                        If Not oGraphObj Is Nothing Then

                            If TypeOf (oGraphObj) Is ZedGraph.GraphObj AndAlso Not CType(oGraphObj, ZedGraph.GraphObj).Tag Is Nothing Then

                                Dim oGraphObjTag As GraphObjTag
                                oGraphObjTag = CType(oGraphObj, ZedGraph.GraphObj).Tag

                                If oGraphObjTag.bCreatedByParameters = True Then

                                    ' The object's name is a prefix followed by a number: the
                                    ' prefix chooses which dictionary of the graph tag to search
                                    ' and the number is the key. For example,
                                    ' stGraphTSHorizontalPrefix followed by 7 looks up key 7 in
                                    ' dicListTS. Prefixes are tested in this order, so a name that
                                    ' starts with more than one prefix takes the first match.
                                    If oGraphObjTag.stName.StartsWith(stGraphTSHorizontalPrefix) Then

                                        Dim iIndexTS As Integer
                                        ' CInt throws when the text left after removing the prefix
                                        ' is not numeric, and the error then ends in the catch
                                        ' block's dialog.
                                        iIndexTS = CInt(oGraphObjTag.stName.Replace(stGraphTSHorizontalPrefix, String.Empty))

                                        Dim oGraphTS As GraphTS
                                        oGraphTS = oGraphTag.dicListTS.Item(iIndexTS)

                                        oF_ToolGraph.TooltipOnGraph.SetToolTip(oGraph, oGraphTS.stTooltip)

                                    ElseIf oGraphObjTag.stName.StartsWith(stGraphSupportActionPrefix) Then

                                        Dim iIndexSupportAction As Integer
                                        iIndexSupportAction = CInt(oGraphObjTag.stName.Replace(stGraphSupportActionPrefix, String.Empty))

                                        Dim oSupportAction As SupportAction
                                        oSupportAction = oGraphTag.dicListTS.Item(iIndexSupportAction)

                                        oF_ToolGraph.TooltipOnGraph.SetToolTip(oGraph, oSupportAction.stTooltip)

                                    ElseIf oGraphObjTag.stName.StartsWith(stGraphAlertPrefix) Then

                                        Dim iIDPointReference As Integer
                                        iIDPointReference = CInt(oGraphObjTag.stName.Replace(stGraphAlertPrefix, String.Empty))

                                        Dim oPointReference As PointReference
                                        oPointReference = oGraphTag.dicListAlert.Item(iIDPointReference)

                                        oF_ToolGraph.TooltipOnGraph.SetToolTip(oGraph, oPointReference.stTooltipReference)

                                    ElseIf oGraphObjTag.stName.StartsWith(stGraphDetectionPrefix) Then

                                        ' Detection objects use the same dicListAlert entries as
                                        ' alert objects but show the PointReference's
                                        ' stTooltipDetection text instead of stTooltipReference.
                                        Dim iIDPointReference As Integer
                                        iIDPointReference = CInt(oGraphObjTag.stName.Replace(stGraphDetectionPrefix, String.Empty))

                                        Dim oPointReference As PointReference
                                        oPointReference = oGraphTag.dicListAlert.Item(iIDPointReference)

                                        oF_ToolGraph.TooltipOnGraph.SetToolTip(oGraph, oPointReference.stTooltipDetection)

                                    ElseIf oGraphObjTag.stName.StartsWith(stGraphCrossingPrefix) Then

                                        Dim iIDPointCrossing As Integer
                                        iIDPointCrossing = CInt(oGraphObjTag.stName.Replace(stGraphCrossingPrefix, String.Empty))

                                        Dim oPointCrossing As PointCrossing
                                        oPointCrossing = oGraphTag.dicListCrossing.Item(iIDPointCrossing)
                                        oF_ToolGraph.TooltipOnGraph.SetToolTip(oGraph, oPointCrossing.stTooltip)

                                    End If
                                End If
                            End If
                        Else
                            oF_ToolGraph.TooltipOnGraph.RemoveAll()
                        End If
                    End If
                End If

                ' iIndex is the zero-based index of the close-curve point at or before the
                ' pointer. It stays -1 when the X axis is neither Date nor DateAsOrdinal or no
                ' close curve exists, and that later blanks the status label and skips the
                ' reticule.
                Dim iIndex As Integer
                iIndex = -1

                Dim dDate As DateTime

                ' dYValue is converted to Decimal for the label below, and outside the Decimal
                ' range that conversion would overflow, so such positions only clear the label.
                If dYValue <= Decimal.MaxValue AndAlso dYValue >= Decimal.MinValue Then

                    Dim oCurve As ZedGraph.CurveItem
                    oCurve = Nothing
                    ' The close curve is looked up first by its label stSecurityClose and, failing
                    ' that, by a Tag whose text equals stSecurityClose; the first match in list
                    ' order wins.
                    If Not oGraphPane.CurveList.Item(stSecurityClose) Is Nothing Then
                        oCurve = oGraphPane.CurveList.Item(stSecurityClose)
                    Else
                        Dim i As Integer
                        For i = 0 To oGraphPane.CurveList.Count - 1
                            If Not oGraphPane.CurveList.Item(i).Tag Is Nothing AndAlso _
                                oGraphPane.CurveList.Item(i).Tag.ToString = stSecurityClose Then

                                oCurve = oGraphPane.CurveList.Item(i)
                                Exit For
                            End If
                        Next
                    End If

                    Select Case oGraphPane.XAxis.Type
                        Case ZedGraph.AxisType.DateAsOrdinal
                            If Not oCurve Is Nothing Then
                                ' On an ordinal date axis point n (zero-based) is drawn at X = n +
                                ' 1, so floor(X) - 1 gives the point under the pointer. Example: X
                                ' = 5.7 gives floor 5 and index 4; X = 0.4 gives -1, which is
                                ' raised to 0; an X past the last point is lowered to Count - 1.
                                iIndex = CInt(Math.Floor(dXValue)) - 1
                                Dim iPointCount1 As Integer
                                iPointCount1 = oCurve.Points.Count - 1
                                Select Case iIndex
                                    Case Is < 0
                                        iIndex = 0
                                    Case Is > iPointCount1
                                        iIndex = iPointCount1
                                End Select
                                ' The date shown is the stored X of that point, an OLE Automation
                                ' date, with the time of day dropped.
                                dDate = Date.FromOADate(oCurve.Points.Item(iIndex).X).Date
                            End If

                        ' On a true date axis the pointer's X is itself an OLE Automation date, so
                        ' the label shows the pointer's own date even between points, while iIndex
                        ' still picks a curve point for the reticule.
                        Case ZedGraph.AxisType.Date
                            dDate = Date.FromOADate(dXValue).Date
                            If Not oCurve Is Nothing Then
                                Dim j As Integer
                                ' Finds the first point whose X lies after the pointer, assuming
                                ' points are sorted by ascending X; the point before it is the
                                ' last one at or before the pointer. If the loop ends without Exit
                                ' For, j equals Count and iIndex becomes Count - 1; if the first
                                ' point is already after the pointer, j is 0 and the -1 is raised
                                ' to 0. Example: X values 10, 11, 14 with the pointer at 12.5 stop
                                ' at j = 2, giving index 1.
                                For j = 0 To oCurve.Points.Count - 1
                                    If oCurve.Points.Item(j).X > dXValue Then Exit For
                                Next
                                iIndex = j - 1
                                Dim iPointCount2 As Integer
                                iPointCount2 = oCurve.Points.Count - 1
                                Select Case iIndex
                                    Case Is < 0
                                        iIndex = 0
                                    Case Is > iPointCount2
                                        iIndex = iPointCount2
                                End Select
                            End If

                    End Select

                    If Not oToolStripStatuslabel Is Nothing Then

                        Dim decYValueTruncate As Decimal
                        decYValueTruncate = dYValue

                        ' When the Y axis format starts with stGraphYAxisFormatPourcent
                        ' (case-insensitive), the label shows the value times 100: a Y of 0.0345
                        ' appears as 3.45.
                        If oGraphPane.YAxis.Scale.Format.StartsWith(stGraphYAxisFormatPourcent, System.StringComparison.OrdinalIgnoreCase) = True Then
                            decYValueTruncate = decYValueTruncate * CDec(100)
                        End If

                        ' The label is filled only when a point index exists and the pointer lies
                        ' inside both axis ranges of the hovered pane; otherwise it is emptied, so
                        ' leaving the plotted area clears it.
                        If iIndex > -1 AndAlso dXValue >= oGraphPane.XAxis.Scale.Min AndAlso dXValue <= oGraphPane.XAxis.Scale.Max AndAlso _
                            dYValue >= oGraphPane.YAxis.Scale.Min AndAlso dYValue <= oGraphPane.YAxis.Scale.Max Then


                            Dim stYValue, stDate As String

                            ' The value is formatted by FormatNumber_DigitDisplay with the decimal
                            ' count NbDecimalDigitSignificant returns for it with 5 as argument,
                            ' then joined to the short date with stOn and two spaces on each side.
                            stYValue = FormatNumber_DigitDisplay(decYValueTruncate, NbDecimalDigitSignificant(decYValueTruncate, 5))
                            stDate = dDate.ToShortDateString()

                            oToolStripStatuslabel.Text = stYValue & _
                                                        SpaceEx(2) & _
                                                        stOn & _
                                                        SpaceEx(2) & _
                                                        stDate
                        Else
                            oToolStripStatuslabel.Text = String.Empty
                        End If
                    End If

                Else
                    If Not oToolStripStatuslabel Is Nothing Then
                        oToolStripStatuslabel.Text = String.Empty
                    End If
                End If

                ' The reticule is rebuilt from scratch on every move: in each pane the earlier
                ' reticule objects are removed and new ones are added at the new position.
                Dim iIndexPane As Integer
                Dim oGraphPaneReticule As ZedGraph.GraphPane
                ' Whether to draw is decided by Get_BooleanOrFalse from the caller's bShowReticule
                ' and oF_ToolGraph.bDisplayGraphReticule, the flag that mouse down clears and
                ' mouse up sets again.
                If Get_BooleanOrFalse(bShowReticule, oF_ToolGraph.bDisplayGraphReticule) = True Then
                    For iIndexPane = 0 To oGraph.MasterPane.PaneList.Count - 1
                        oGraphPaneReticule = oGraph.MasterPane.PaneList.Item(iIndexPane)

                        Dim stLengthUnit As String
                        stLengthUnit = String.Empty
                        Dim iGraphObj As Integer
                        Dim oGraphObjTag As GraphObjTag
                        ' A VB For loop fixes its upper bound once, so after removals the guard
                        ' below skips indexes beyond the shrunken list, and stepping iGraphObj
                        ' back after a removal revisits the index that now holds the next object.
                        ' Example: with five objects, removing index 1 leaves four, so index 1 is
                        ' checked again and the guard skips the last pass at index 4.
                        For iGraphObj = 0 To oGraphPaneReticule.GraphObjList.Count - 1
                            If iGraphObj < oGraphPaneReticule.GraphObjList.Count Then

                                oGraphObjTag = oGraphPaneReticule.GraphObjList.Item(iGraphObj).Tag

                                ' Every object in the pane with bCreatedByUser False is treated as
                                ' reticule and removed, not only the parts added by
                                ' Graph_AddReticule.
                                If oGraphObjTag.bCreatedByUser = False Then

                                    ' With bReticuleLengthConstant, the text of the old caption
                                    ' before its first '|' is kept in stLengthUnit, and
                                    ' Graph_AddReticule pads the new value with zeros to that
                                    ' length so the value keeps the previous number of characters.
                                    If bReticuleLengthConstant = True AndAlso oGraphObjTag.oGraphObject = GraphObject.GraphReticuleXYCaption Then

                                        Dim cstMsgLength() As Char = {"|"c}
                                        Dim stMsgLength() As String
                                        stMsgLength = CType(oGraphPaneReticule.GraphObjList.Item(iGraphObj), ZedGraph.TextObj).Text.Split(cstMsgLength)
                                        stLengthUnit = stMsgLength(0).Trim
                                    End If

                                    oGraphPaneReticule.GraphObjList.Remove(oGraphPaneReticule.GraphObjList.Item(iGraphObj))
                                    iGraphObj -= 1
                                End If
                            End If
                        Next

                        ' The pointer is checked against the hovered pane's axis ranges, not each
                        ' pane's own, so the reticule appears in all panes only while the pointer
                        ' is inside the plotted area of the pane it is over.
                        If dXValue >= oGraphPane.XAxis.Scale.Min AndAlso dXValue <= oGraphPane.XAxis.Scale.Max AndAlso _
                            dYValue >= oGraphPane.YAxis.Scale.Min AndAlso dYValue <= oGraphPane.YAxis.Scale.Max Then

                            Dim oCurve As ZedGraph.CurveItem
                            oCurve = Nothing

                            If Not oGraphPaneReticule.CurveList.Item(stSecurityClose) Is Nothing Then
                                oCurve = oGraphPaneReticule.CurveList.Item(stSecurityClose)
                            Else
                                Dim i As Integer
                                For i = 0 To oGraphPaneReticule.CurveList.Count - 1
                                    If Not oGraphPaneReticule.CurveList.Item(i).Tag Is Nothing AndAlso _
                                        oGraphPaneReticule.CurveList.Item(i).Tag.ToString = stSecurityClose Then

                                        oCurve = oGraphPaneReticule.CurveList.Item(i)
                                        Exit For
                                    End If
                                Next
                            End If

                            ' iIndex comes from the hovered pane's close curve and is reused here,
                            ' so each pane's close curve is expected to have at least iIndex + 1
                            ' points.
                            If Not oCurve Is Nothing AndAlso iIndex >= 0 Then

                                Dim dCurveYValue As Double
                                dCurveYValue = oCurve.Points.Item(iIndex).Y

                                ' When a stAllTSIn curve is present, its Y at the same index is
                                ' added, so the horizontal line and the caption show the sum of
                                ' both curves rather than the close value alone.
                                If Not oGraphPaneReticule.CurveList.Item(stAllTSIn) Is Nothing Then
                                    dCurveYValue += oGraphPaneReticule.CurveList.Item(stAllTSIn).Points.Item(iIndex).Y
                                End If

                                Dim pgReticuleXY As PGraphReticule
                                ' The first pane in PaneList is treated as the close pane and gets
                                ' the date caption. Every other pane gets a value-only caption,
                                ' with its value rounded first to the decimals
                                ' NbDecimalDigitSignificant returns with 3 as argument and then to
                                ' at most two decimals.
                                If iIndexPane = 0 Then
                                    pgReticuleXY = PGraphReticule.Close
                                Else
                                    pgReticuleXY = PGraphReticule.Volume
                                    dCurveYValue = Math.Round(Math.Round(dCurveYValue, NbDecimalDigitSignificant(CDec(dCurveYValue), 3)), 2)
                                End If

                                ' Graph_AddReticule receives the pointer's own X for the vertical
                                ' line but the curve's Y instead of the pointer's Y, so the
                                ' horizontal line snaps to the curve value at that point.
                                Graph_AddReticule(oGraphPaneReticule, dXValue, dDate, dCurveYValue, stLengthUnit, pgReticuleXY, oF_ToolGraph.bGraphReticuleV, oF_ToolGraph.bGraphReticuleH, bInPercent)
                            End If
                        End If
                    Next
                    oGraph.Invalidate()
                End If

                ' While a drawing tool is active and mouse down has created objects, each move
                ' stretches them from the anchor oF_ToolGraph.oGraphAddObjetPoint1 to the pointer.
                If Not oF_ToolGraph.oGraphObjectInBuild Is Nothing AndAlso _
                    oGraphObjectL <> GraphObject.NoObject Then

                    Dim MaxPointcoordx1, MaxPointcoordy1, MaxPointcoordx2, MaxPointcoordy2 As Double
                    Dim Mincoordy1, Mincoordy2, MidCoordy1, MidCoordy2 As Double

                    Dim oCurve As ZedGraph.CurveItem
                    oCurve = Nothing
                    If Not oGraphPane.CurveList.Item(stSecurityClose) Is Nothing Then
                        oCurve = oGraphPane.CurveList.Item(stSecurityClose)
                    Else
                        Dim i As Integer
                        For i = 0 To oGraphPane.CurveList.Count - 1
                            If Not oGraphPane.CurveList.Item(i).Tag Is Nothing AndAlso _
                                oGraphPane.CurveList.Item(i).Tag.ToString = stSecurityClose Then

                                oCurve = oGraphPane.CurveList.Item(i)
                                Exit For
                            End If
                        Next
                    End If

                    If Not oCurve Is Nothing Then

                        ' A regression channel is fitted to the close points whose X lies between
                        ' the anchor X and the pointer X; if the pointer is left of the anchor, no
                        ' point is selected.
                        If oGraphObjectL = GraphObject.RegChannelIn OrElse oGraphObjectL = GraphObject.RegChannelOut Then

                            Dim oPointPairList As ZedGraph.PointPairList
                            oPointPairList = New ZedGraph.PointPairList

                            Dim oPointPair As ZedGraph.PointPair
                            Dim i As Integer
                            ' Walking from the last point to the first and inserting each match at
                            ' position 0 keeps the list in ascending X order. Example on an
                            ' ordinal axis: anchor X 3 and pointer X 6.4 keep ordinal positions 3
                            ' to 6, which are indexes 2 to 5.
                            For i = oCurve.NPts - 1 To 0 Step -1

                                oPointPair = New ZedGraph.PointPair

                                Select Case oGraphPane.XAxis.Type
                                    ' On an ordinal axis the point index plus one stands for X. On a
                                    ' date axis the stored date value is used.
                                    Case Is = ZedGraph.AxisType.DateAsOrdinal
                                        If i + 1 >= oF_ToolGraph.oGraphAddObjetPoint1.X AndAlso _
                                            i + 1 <= dXValue Then

                                            oPointPair.X = i + 1
                                            oPointPair.Y = oCurve.Points.Item(i).Y
                                            oPointPairList.Insert(0, oPointPair)

                                        End If

                                    ' Date points keep their stored X, so on this axis the fit
                                    ' runs in OLE date units and its slope is a change per day.
                                    Case Is = ZedGraph.AxisType.Date

                                        oPointPair.X = oCurve.Points.Item(i).X

                                        If oPointPair.X >= oF_ToolGraph.oGraphAddObjetPoint1.X AndAlso _
                                            oPointPair.X <= dXValue Then

                                            oPointPair.Y = oCurve.Points.Item(i).Y
                                            oPointPairList.Insert(0, oPointPair)

                                        End If

                                End Select

                            Next

                            ' LinearRegression fills slope and constant from the selected points,
                            ' and the lines below use them as Y = slope * X + constant.
                            Dim slope As Double, constant As Double
                            LinearRegression(slope, constant, oPointPairList)

                            Select Case oGraphObjectL

                                Case GraphObject.RegChannelIn
                                    Dim dblMaxY, dblDistance As Double

                                    'Find the initial maximum distance between the line and the data points
                                    For i = 0 To oPointPairList.Count - 1
                                        ' The inner channel's half-width is the largest absolute
                                        ' vertical distance of any selected point from the fitted
                                        ' line, so every selected point lies between the upper and
                                        ' lower lines.
                                        dblDistance = Math.Abs(oPointPairList.Item(i).Y - (slope * oPointPairList.Item(i).X + constant))

                                        If dblDistance > dblMaxY Then
                                            dblMaxY = dblDistance
                                        End If
                                    Next 'i

                                    ' All three lines start at the anchor X and end at the pointer
                                    ' X, and each line's height, the Y change to its second end,
                                    ' is slope times the X span, so all three stay parallel to the
                                    ' fit. Example: slope 2, constant 10, anchor X 3, pointer X 6
                                    ' and largest distance 1.5 give starts of 17.5, 14.5 and 16
                                    ' with a common height of 6.
                                    MaxPointcoordx1 = oF_ToolGraph.oGraphAddObjetPoint1.X
                                    MaxPointcoordx2 = dXValue
                                    MaxPointcoordy1 = slope * MaxPointcoordx1 + constant + dblMaxY
                                    MaxPointcoordy2 = slope * MaxPointcoordx2 - slope * MaxPointcoordx1
                                    Mincoordy1 = slope * MaxPointcoordx1 + constant - dblMaxY
                                    Mincoordy2 = MaxPointcoordy2
                                    MidCoordy1 = slope * MaxPointcoordx1 + constant
                                    MidCoordy2 = MaxPointcoordy2

                                ' The outer channel fits its own upper and lower lines: points are
                                ' split by index at two fifths and three fifths of the range, the
                                ' largest distances above and below the fit are taken in the first
                                ' and the last part, and the extremes of the middle part are
                                ' discarded.
                                Case GraphObject.RegChannelOut
                                    Dim bMaxFound1, bMaxFound2 As Boolean
                                    Dim dblMaxY1, dblMaxY2 As Double

                                    'Find the initial maximum distance between the line and the data points for 1st and 2nd half of the data
                                    Dim oPointPairSu, oPointPairIn As ZedGraph.PointPairList
                                    oPointPairSu = New ZedGraph.PointPairList
                                    oPointPairIn = New ZedGraph.PointPairList

                                    Dim pointpairSu, pointpairIn As ZedGraph.PointPair
                                    pointpairSu = New ZedGraph.PointPair
                                    pointpairIn = New ZedGraph.PointPair
                                    For i = 0 To oPointPairList.Count - 1
                                        Dim dblDistance As Double
                                        ' Signed distance is positive above the fitted line and
                                        ' negative below; a point exactly on the line counts as
                                        ' above.
                                        dblDistance = oPointPairList.Item(i).Y - (slope * oPointPairList.Item(i).X + constant)
                                        If dblDistance >= 0 Then
                                            If dblDistance > dblMaxY1 Then 'find max of 1st half above the line
                                                dblMaxY1 = Math.Abs(dblDistance)
                                                pointpairSu.X = oPointPairList.Item(i).X
                                                pointpairSu.Y = oPointPairList.Item(i).Y
                                            End If
                                        Else 'find max of 1st half below the line
                                            If Math.Abs(dblDistance) > dblMaxY2 Then
                                                dblMaxY2 = Math.Abs(dblDistance)
                                                pointpairIn.X = oPointPairList.Item(i).X
                                                pointpairIn.Y = oPointPairList.Item(i).Y
                                            End If
                                        End If
                                        ' The thresholds divide the last index with floating
                                        ' division. With 11 points the first part is indexes 0 to
                                        ' 5 and is stored when i first exceeds 4; the middle part,
                                        ' 6 and 7, is reset without being stored when i first
                                        ' exceeds 6; indexes 8 to 10 form the last part. A point
                                        ' is measured before the test, so the point that crosses a
                                        ' threshold still belongs to the earlier part.
                                        If i > ((oPointPairList.Count - 1) * 2) / 5 And bMaxFound1 = False Then
                                            oPointPairSu.Insert(oPointPairSu.Count, pointpairSu)
                                            oPointPairIn.Insert(oPointPairIn.Count, pointpairIn)
                                            bMaxFound1 = True
                                            dblMaxY1 = 0.0
                                            dblMaxY2 = 0.0
                                            pointpairSu = New ZedGraph.PointPair
                                            pointpairIn = New ZedGraph.PointPair
                                        ElseIf i > ((oPointPairList.Count - 1) * 3) / 5 And bMaxFound2 = False Then
                                            bMaxFound2 = True
                                            dblMaxY1 = 0.0
                                            dblMaxY2 = 0.0
                                            pointpairSu = New ZedGraph.PointPair
                                            pointpairIn = New ZedGraph.PointPair
                                        End If
                                    Next 'i
                                    ' After the loop the extremes of the last part are stored, so
                                    ' each list holds two points, one from each outer part, and
                                    ' each regression below passes through its two points. A part
                                    ' with no point on one side contributes a fresh PointPair
                                    ' there.
                                    oPointPairSu.Insert(oPointPairSu.Count, pointpairSu)
                                    oPointPairIn.Insert(oPointPairIn.Count, pointpairIn)

                                    ' The upper and lower lines start at the anchor X with heights
                                    ' equal to their own slope times the X span, so unlike the
                                    ' inner channel they need not be parallel.
                                    MaxPointcoordx1 = oF_ToolGraph.oGraphAddObjetPoint1.X
                                    MaxPointcoordx2 = dXValue
                                    LinearRegression(slope, constant, oPointPairSu)
                                    MaxPointcoordy1 = slope * MaxPointcoordx1 + constant
                                    MaxPointcoordy2 = slope * MaxPointcoordx2 - slope * MaxPointcoordx1
                                    LinearRegression(slope, constant, oPointPairIn)
                                    Mincoordy1 = slope * MaxPointcoordx1 + constant
                                    Mincoordy2 = slope * MaxPointcoordx2 - slope * MaxPointcoordx1
                            End Select

                        End If

                    End If
                    ' Only objects still in the hovered pane's list are updated, so once the
                    ' pointer moves into another pane the objects being built stop following it.
                    Dim k As Integer
                    For k = 0 To oF_ToolGraph.oGraphObjectInBuild.Length - 1

                        If oGraphPane.GraphObjList.Contains(oF_ToolGraph.oGraphObjectInBuild(k)) Then

                            Select Case oGraphObjectL

                                Case GraphObject.LineV
                                    Dim oLineV As ZedGraph.LineObj
                                    oLineV = oF_ToolGraph.oGraphObjectInBuild(k)
                                    ' For a line, the rectangle's width and height are the offsets
                                    ' from the first end to the second, so a zero width keeps the
                                    ' vertical line at the anchor X while its length follows the
                                    ' pointer's Y.
                                    oLineV.Location.Rect = New RectangleF(oLineV.Location.X1, oLineV.Location.Y1, 0, dYValue - oLineV.Location.Y1)

                                Case GraphObject.LineH
                                    Dim oLineH As ZedGraph.LineObj
                                    oLineH = oF_ToolGraph.oGraphObjectInBuild(k)
                                    ' A zero height keeps the horizontal line at the anchor Y;
                                    ' only its length follows the pointer's X.
                                    oLineH.Location.Rect = New RectangleF(oLineH.Location.X1, oLineH.Location.Y1, dXValue - oLineH.Location.X1, 0)


                                Case GraphObject.LineVH
                                    Dim oLineVH As ZedGraph.LineObj
                                    oLineVH = oF_ToolGraph.oGraphObjectInBuild(k)
                                    ' Both offsets follow the pointer, giving a free line from the
                                    ' anchor to the pointer.
                                    oLineVH.Location.Rect = New RectangleF(oLineVH.Location.X1, oLineVH.Location.Y1, dXValue - oLineVH.Location.X1, dYValue - oLineVH.Location.Y1)

                                ' The position in the built array decides the role: index 0 gets
                                ' the upper coordinates, index 1 the lower ones and index 2 the
                                ' fitted line; the outer channel's array has two lines, so for it
                                ' the third case never occurs.
                                Case GraphObject.RegChannelIn, GraphObject.RegChannelOut
                                    Select Case k
                                        Case 0 'Max
                                            Dim oL0 As ZedGraph.LineObj
                                            oL0 = oF_ToolGraph.oGraphObjectInBuild(k)
                                            oL0.Location.Rect = New RectangleF(MaxPointcoordx1, MaxPointcoordy1, MaxPointcoordx2 - MaxPointcoordx1, MaxPointcoordy2)
                                        Case 1 'Min
                                            Dim oL1 As ZedGraph.LineObj
                                            oL1 = oF_ToolGraph.oGraphObjectInBuild(k)
                                            oL1.Location.Rect = New RectangleF(MaxPointcoordx1, Mincoordy1, MaxPointcoordx2 - MaxPointcoordx1, Mincoordy2)
                                        Case 2 'Mid
                                            Dim oL2 As ZedGraph.LineObj
                                            oL2 = oF_ToolGraph.oGraphObjectInBuild(k)
                                            oL2.Location.Rect = New RectangleF(MaxPointcoordx1, MidCoordy1, MaxPointcoordx2 - MaxPointcoordx1, MidCoordy2)
                                    End Select

                                Case GraphObject.Arrow
                                    Dim oArrow As ZedGraph.ArrowObj
                                    oArrow = oF_ToolGraph.oGraphObjectInBuild(k)
                                    oArrow.Location.Rect = New RectangleF(oArrow.Location.X1, oArrow.Location.Y1, dXValue - oArrow.Location.X1, dYValue - oArrow.Location.Y1)

                                ' A box is placed by its top-left corner in axis units, where top
                                ' means the larger Y, so the corner takes the smaller X and the
                                ' larger Y of anchor and pointer, and width and height are
                                ' absolute differences. Example: anchor (2, 50) and pointer (5,
                                ' 40) give corner (2, 50), width 3 and height 10, the same result
                                ' as dragging the other way.
                                Case GraphObject.Rectangle
                                    Dim oRectangle As ZedGraph.BoxObj
                                    oRectangle = oF_ToolGraph.oGraphObjectInBuild(k)

                                    If oF_ToolGraph.oGraphAddObjetPoint1.X < dXValue Then
                                        MaxPointcoordx1 = oF_ToolGraph.oGraphAddObjetPoint1.X
                                    Else
                                        MaxPointcoordx1 = dXValue
                                    End If

                                    If oF_ToolGraph.oGraphAddObjetPoint1.Y < dYValue Then
                                        MaxPointcoordy1 = dYValue
                                    Else
                                        MaxPointcoordy1 = oF_ToolGraph.oGraphAddObjetPoint1.Y
                                    End If

                                    oRectangle.Location.Rect = New RectangleF(MaxPointcoordx1, MaxPointcoordy1, Math.Abs(dXValue - oF_ToolGraph.oGraphAddObjetPoint1.X), Math.Abs(dYValue - oF_ToolGraph.oGraphAddObjetPoint1.Y))

                                ' The ellipse uses the same corner and size rules as the
                                ' rectangle, applied to its bounding box.
                                Case GraphObject.Ellipse
                                    Dim oEllipse As ZedGraph.EllipseObj
                                    oEllipse = oF_ToolGraph.oGraphObjectInBuild(k)

                                    If oF_ToolGraph.oGraphAddObjetPoint1.X < dXValue Then
                                        MaxPointcoordx1 = oF_ToolGraph.oGraphAddObjetPoint1.X
                                    Else
                                        MaxPointcoordx1 = dXValue
                                    End If

                                    If oF_ToolGraph.oGraphAddObjetPoint1.Y < dYValue Then
                                        MaxPointcoordy1 = dYValue
                                    Else
                                        MaxPointcoordy1 = oF_ToolGraph.oGraphAddObjetPoint1.Y
                                    End If

                                    oEllipse.Location.Rect = New RectangleF(MaxPointcoordx1, MaxPointcoordy1, Math.Abs(dXValue - oF_ToolGraph.oGraphAddObjetPoint1.X), Math.Abs(dYValue - oF_ToolGraph.oGraphAddObjetPoint1.Y))
                            End Select
                        End If
                    Next
                    oGraph.Invalidate()
                End If

                'On souhaite déplacer
                If Not oF_ToolGraph.oGraphObjectInMove Is Nothing AndAlso oGraphObjectR = GraphObject.CursorMove Then

                    ' The move keeps the offset recorded at mouse down between the pointer and the
                    ' object's location, so the object does not jump to the pointer. Example: an
                    ' object grabbed 2 units to the right of its location, with the pointer now at
                    ' X 30, gets its location at 28.
                    Dim oGraphObjTag As GraphObjTag
                    oGraphObjTag = oF_ToolGraph.oGraphObjectInMove.Tag

                    oF_ToolGraph.oGraphObjectInMove.Location.X = dXValue - oGraphObjTag.oPointGapMouse.X
                    oF_ToolGraph.oGraphObjectInMove.Location.Y = dYValue - oGraphObjTag.oPointGapMouse.Y

                    oGraph.Invalidate()

                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try

    End Sub
#End Region

#Region " Control Graph Mouse Down "
    '*********************************
    '*                               *
    '*    Control Graph Mouse Down   *
    '*                               *
    '*********************************
    Public Function Graph_MouseDownEvent(ByVal oGraph As ZedGraph.ZedGraphControl, _
                                            ByVal e As MouseEventArgs, _
                                            ByVal bShowReticule As Boolean) As Boolean

        ' The result defaults to True, and only the catch block returns False, so a False result
        ' means an error occurred.
        Graph_MouseDownEvent = True

        Try
            ' Only the left button draws, moves, restyles, deletes or opens a form; other buttons
            ' return True at once and leave the zoom settings alone.
            If e.Button <> MouseButtons.Left Then Exit Function

            Dim oPointPane As PointF
            oPointPane = New Point(e.X, e.Y)

            Dim dolgpMouseDown As ZedGraph.GraphPane
            dolgpMouseDown = oGraph.MasterPane.FindPane(oPointPane)

            If Not dolgpMouseDown Is Nothing Then

                ' The clicked pane is stored on oF_ToolGraph because Graph_MouseUpEvent measures,
                ' and if needed removes, the objects being built in this pane even when the button
                ' is released over another one.
                oF_ToolGraph.oGraphPaneMouseDown = dolgpMouseDown

                ' Panes without curves are ignored entirely, including the zoom handling below.
                If dolgpMouseDown.CurveList.Count > 0 Then

                    Dim dXValue As Double, dYValue As Double

                    dolgpMouseDown.ReverseTransform(oPointPane, dXValue, dYValue)

                    ' With the reticule on, its flag is cleared and this pane is emptied through
                    ' Graph_Clear and repainted before any tool runs; Graph_MouseUpEvent sets the
                    ' flag again.
                    If bShowReticule = True Then
                        oF_ToolGraph.bDisplayGraphReticule = False
                        Graph_Clear(dolgpMouseDown)
                        oGraph.Invalidate()  'Render graph
                    End If

                    Dim oGraphObjectL, oGraphObjectR As GraphObject

                    'Get Tool LeftClick
                    oGraphObjectL = Get_ToolLeftClick(oF_ToolGraph.Tool_Graph)

                    'Get Tool RightClick
                    oGraphObjectR = Get_ToolRightClick(oF_ToolGraph.Tool_Graph)

                    If oGraphObjectL <> GraphObject.NoObject OrElse _
                        oGraphObjectR <> GraphObject.NoObject Then

                        ' While any tool is selected, ZedGraph's drag zoom is detached from every
                        ' mouse button, so the drag drives the tool instead of zooming.
                        oGraph.ZoomButtons = MouseButtons.None

                        Select Case oGraphObjectL
                            Case Is = GraphObject.LineH, _
                                       GraphObject.LineV, _
                                       GraphObject.LineVH, _
                                       GraphObject.RegChannelIn, _
                                       GraphObject.RegChannelOut, _
                                       GraphObject.Arrow, _
                                       GraphObject.Rectangle, _
                                       GraphObject.Ellipse, _
                                       GraphObject.GraphTextCaption

                                oGraph.Cursor = Cursors.Hand
                                ' The click position in axis units becomes the anchor that each
                                ' later mouse move stretches the new objects from.
                                oF_ToolGraph.oGraphAddObjetPoint1.X = dXValue
                                oF_ToolGraph.oGraphAddObjetPoint1.Y = dYValue

                                Dim oGraphTools As GraphTools
                                oGraphTools = oF_ToolGraph.Tool_Graph.Tag

                                ' Graph_AddObject returns the new objects (three lines for the
                                ' inner channel, two for the outer, one otherwise) or Nothing, for
                                ' instance when the caption prompt is left empty; only a
                                ' non-Nothing array is added to the pane.
                                oF_ToolGraph.oGraphObjectInBuild = Graph_AddObject(oGraph, _
                                                                                  oGraphObjectL, _
                                                                                  oGraphTools.iLineWidth, _
                                                                                  oGraphTools.oLineType, _
                                                                                  oGraphTools.oColor, _
                                                                                  oGraphTools.oFont, _
                                                                                  e, _
                                                                                  oF_ToolGraph.oGraphAddObjetPoint1)

                                Dim iIndexArray As Integer
                                Dim iGraphObjectInBuildLength As Integer
                                If Not oF_ToolGraph.oGraphObjectInBuild Is Nothing Then
                                    iGraphObjectInBuildLength = oF_ToolGraph.oGraphObjectInBuild.Length - 1
                                    For iIndexArray = 0 To iGraphObjectInBuildLength
                                        dolgpMouseDown.GraphObjList.Add(oF_ToolGraph.oGraphObjectInBuild(iIndexArray))
                                    Next
                                End If

                                ' A caption is complete as soon as it is placed, so its build
                                ' state is cleared at once and nothing follows the pointer; the
                                ' reticule flag is restored here because mouse up will find no
                                ' object in build.
                                If oGraphObjectL = GraphObject.GraphTextCaption Then
                                    oF_ToolGraph.oGraphObjectInBuild = Nothing
                                    oF_ToolGraph.bDisplayGraphReticule = True
                                    oGraph.Invalidate()
                                End If

                            Case Else
                        End Select

                        Select Case oGraphObjectR
                            Case Is = GraphObject.CursorMove
                                oGraph.Cursor = Cursors.NoMove2D
                                ' If a move is already in progress the click does nothing more;
                                ' otherwise the nearest object becomes the one to move.
                                If Not oF_ToolGraph.oGraphObjectInMove Is Nothing Then

                                Else
                                    Dim oGraphObj As Object
                                    oGraphObj = Nothing
                                    If Graph_FindNearestObject(oGraph, dolgpMouseDown, oPointPane, oGraphObj) = True Then

                                        Dim bCloseInside As Boolean
                                        bCloseInside = False

                                        If TypeOf (oGraphObj) Is ZedGraph.GraphObj AndAlso Not CType(oGraphObj, ZedGraph.GraphObj).Tag Is Nothing Then

                                            Dim oGraphObjTag As GraphObjTag
                                            oGraphObjTag = CType(oGraphObj, ZedGraph.GraphObj).Tag

                                            ' Only objects drawn by the user can be moved,
                                            ' restyled or deleted; objects created from parameters
                                            ' and reticule parts are left alone.
                                            If oGraphObjTag.bCreatedByUser = True AndAlso oGraphObjTag.bCreatedByParameters = False Then
                                                oF_ToolGraph.oGraphObjectInMove = oGraphObj
                                                ' The gap between the click and the object's
                                                ' location is stored in its tag, so Graph_MouseMove
                                                ' can keep it constant while dragging.
                                                oGraphObjTag.oPointGapMouse.X = dXValue - oF_ToolGraph.oGraphObjectInMove.Location.X
                                                oGraphObjTag.oPointGapMouse.Y = dYValue - oF_ToolGraph.oGraphObjectInMove.Location.Y
                                                ' GraphObjTag is a structure, as Graph_AddObject
                                                ' fills one without New, so the changed copy must be
                                                ' written back to Tag or the gap would be lost.
                                                oF_ToolGraph.oGraphObjectInMove.Tag = oGraphObjTag
                                                bCloseInside = True
                                            End If
                                        End If

                                        ' When no movable object was hit nothing is being dragged,
                                        ' so the reticule is turned back on at once instead of
                                        ' waiting for mouse up.
                                        If bCloseInside = False Then
                                            oF_ToolGraph.bDisplayGraphReticule = True
                                        End If
                                    Else
                                        oF_ToolGraph.bDisplayGraphReticule = True
                                    End If
                                End If

                            Case Is = GraphObject.MouseObject
                                Dim oGraphObj As Object
                                oGraphObj = Nothing
                                If Graph_FindNearestObject(oGraph, dolgpMouseDown, oPointPane, oGraphObj) = True Then
                                    If TypeOf (oGraphObj) Is ZedGraph.GraphObj AndAlso Not CType(oGraphObj, ZedGraph.GraphObj).Tag Is Nothing Then

                                        Dim oGraphObjSelected As ZedGraph.GraphObj
                                        oGraphObjSelected = oGraphObj

                                        Dim oGraphObjTag As GraphObjTag
                                        oGraphObjTag = CType(oGraphObjSelected, ZedGraph.GraphObj).Tag

                                        ' Restyling applies the toolbar's current colour, width,
                                        ' dash style or font from the GraphTools tag to the
                                        ' clicked object: boxes and ellipses get only the fill
                                        ' colour, captions only font and colour, and for a
                                        ' regression channel only the clicked line changes.
                                        If oGraphObjTag.bCreatedByUser = True AndAlso oGraphObjTag.bCreatedByParameters = False Then

                                            Dim oGraphTools As GraphTools
                                            oGraphTools = oF_ToolGraph.Tool_Graph.Tag

                                            Select Case oGraphObjTag.oGraphObject
                                                Case GraphObject.LineH, GraphObject.LineV, GraphObject.LineVH, GraphObject.RegChannelIn, GraphObject.RegChannelOut
                                                    Dim oLine As ZedGraph.LineObj
                                                    oLine = oGraphObjSelected
                                                    oLine.Line.Color = oGraphTools.oColor
                                                    oLine.Line.Width = oGraphTools.iLineWidth
                                                    oLine.Line.Style = oGraphTools.oLineType
                                                Case GraphObject.Arrow
                                                    Dim oArrow As ZedGraph.ArrowObj
                                                    oArrow = oGraphObjSelected
                                                    oArrow.Line.Color = oGraphTools.oColor
                                                    oArrow.Line.Width = oGraphTools.iLineWidth
                                                    oArrow.Line.Style = oGraphTools.oLineType
                                                Case GraphObject.Rectangle
                                                    Dim oRec As ZedGraph.BoxObj
                                                    oRec = oGraphObjSelected
                                                    oRec.Fill.Color = oGraphTools.oColor
                                                Case GraphObject.Ellipse
                                                    Dim oEllipse As ZedGraph.EllipseObj
                                                    oEllipse = oGraphObjSelected
                                                    oEllipse.Fill.Color = oGraphTools.oColor
                                                Case GraphObject.GraphTextCaption
                                                    Dim oText As ZedGraph.TextObj
                                                    oText = oGraphObjSelected
                                                    oText.FontSpec.Family = oGraphTools.oFont.Name
                                                    ' The full font height is used here, while
                                                    ' Graph_AddObject sizes new captions at the height
                                                    ' minus 2.
                                                    oText.FontSpec.Size = oGraphTools.oFont.Height
                                                    oText.FontSpec.IsBold = oGraphTools.oFont.Bold
                                                    oText.FontSpec.IsItalic = oGraphTools.oFont.Italic
                                                    oText.FontSpec.IsUnderline = oGraphTools.oFont.Underline
                                                    oText.FontSpec.FontColor = oGraphTools.oColor
                                            End Select
                                            oGraph.Invalidate()
                                        End If
                                    End If
                                End If
                                ' Restyle and delete finish on mouse down, so the reticule flag is
                                ' restored here whether or not an object was hit.
                                oF_ToolGraph.bDisplayGraphReticule = True

                            Case Is = GraphObject.DeleteObject
                                Dim oGraphObj As Object
                                oGraphObj = Nothing
                                If Graph_FindNearestObject(oGraph, dolgpMouseDown, oPointPane, oGraphObj) = True Then
                                    If TypeOf (oGraphObj) Is ZedGraph.GraphObj AndAlso Not CType(oGraphObj, ZedGraph.GraphObj).Tag Is Nothing Then

                                        Dim oGraphObjSelected As ZedGraph.GraphObj
                                        oGraphObjSelected = oGraphObj

                                        Dim oGraphObjTag As GraphObjTag
                                        oGraphObjTag = oGraphObjSelected.Tag

                                        If oGraphObjTag.bCreatedByUser = True AndAlso oGraphObjTag.bCreatedByParameters = False Then

                                            ' Only objects of one of the drawing kinds are
                                            ' deleted; other user objects are kept.
                                            If oGraphObjTag.oGraphObject = GraphObject.Arrow OrElse _
                                                oGraphObjTag.oGraphObject = GraphObject.Rectangle OrElse _
                                                oGraphObjTag.oGraphObject = GraphObject.RegChannelIn OrElse _
                                                oGraphObjTag.oGraphObject = GraphObject.RegChannelOut OrElse _
                                                oGraphObjTag.oGraphObject = GraphObject.Ellipse OrElse _
                                                oGraphObjTag.oGraphObject = GraphObject.LineH OrElse _
                                                oGraphObjTag.oGraphObject = GraphObject.LineVH OrElse _
                                                oGraphObjTag.oGraphObject = GraphObject.LineV OrElse _
                                                oGraphObjTag.oGraphObject = GraphObject.GraphTextCaption Then

                                                Select Case oGraphObjTag.oGraphObject
                                                    ' A regression channel is made of separate lines, so
                                                    ' every user-drawn line object of the same channel
                                                    ' kind starting at the same X as the clicked one is
                                                    ' removed, and one click deletes the whole channel;
                                                    ' two channels of the same kind starting at the same
                                                    ' X are removed together.
                                                    Case GraphObject.RegChannelIn, GraphObject.RegChannelOut
                                                        Dim oLine As ZedGraph.LineObj
                                                        oLine = oGraphObj

                                                        Dim iGraphObj As Integer
                                                        ' Same removal pattern as the reticule cleanup: the
                                                        ' bound is fixed at loop start, the guard skips
                                                        ' indexes beyond the shrunken list, and stepping
                                                        ' back revisits the object that moved into the
                                                        ' removed slot.
                                                        For iGraphObj = 0 To dolgpMouseDown.GraphObjList.Count - 1
                                                            If iGraphObj < dolgpMouseDown.GraphObjList.Count Then

                                                                Dim oGraphObjItem As ZedGraph.GraphObj
                                                                oGraphObjItem = dolgpMouseDown.GraphObjList.Item(iGraphObj)

                                                                Dim oGraphObjItemTag As GraphObjTag
                                                                oGraphObjItemTag = oGraphObjItem.Tag

                                                                If oGraphObjItemTag.bCreatedByUser = True AndAlso _
                                                                    oGraphObjItemTag.bCreatedByParameters = False AndAlso _
                                                                    TypeOf oGraphObjItem Is ZedGraph.LineObj AndAlso _
                                                                    oGraphObjItemTag.oGraphObject = oGraphObjTag.oGraphObject AndAlso _
                                                                    oGraphObjItem.Location.X = oGraphObjSelected.Location.X Then

                                                                    dolgpMouseDown.GraphObjList.Remove(oGraphObjItem)
                                                                    iGraphObj -= 1
                                                                End If
                                                            End If
                                                        Next

                                                    Case Else
                                                        dolgpMouseDown.GraphObjList.Remove(oGraphObjSelected)
                                                End Select
                                                oGraph.Invalidate()
                                            End If
                                        End If
                                    End If
                                End If
                                oF_ToolGraph.bDisplayGraphReticule = True

                            Case Else
                        End Select

                    Else ' Si aucun objet d'actif est sélectionné

                        ' With no tool selected, a click on a popup graph with prices may open a
                        ' trading system form; in every other case left-button zoom is restored
                        ' below.
                        Dim bEventAllow As Boolean
                        bEventAllow = True

                        Dim oGraphTag As GraphTag
                        oGraphTag = oGraph.Tag

                        If oGraphTag.oGraphType = GraphType.PopupWithPrice Then

                            Dim oGraphObj As Object
                            oGraphObj = Nothing
                            If Graph_FindNearestObject(oGraph, dolgpMouseDown, oPointPane, oGraphObj) = True Then

                                oGraph.ZoomButtons = MouseButtons.None

                                If TypeOf (oGraphObj) Is ZedGraph.GraphObj AndAlso Not CType(oGraphObj, ZedGraph.GraphObj).Tag Is Nothing Then

                                    Dim oGraphObjSelected As ZedGraph.GraphObj
                                    oGraphObjSelected = oGraphObj

                                    Dim oGraphObjTag As GraphObjTag
                                    oGraphObjTag = CType(oGraphObjSelected, ZedGraph.GraphObj).Tag

                                    ' Zoom is detached as soon as any object is hit, but
                                    ' bEventAllow stays True unless the form opens, so zoom is
                                    ' restored below in every other case.
                                    If oGraphObjTag.bCreatedByUser = True AndAlso _
                                        oGraphObjTag.bCreatedByParameters = True Then

                                        If oGraphObjTag.stName.StartsWith(stGraphTSSupportActionGroupOpen) Then

                                            Dim ofTS As TreeView
                                            ofTS = CType(Get_Plugin(stPluginTradingSystem, True), IPlugin).ReturnControlOfItems
                                            Dim oSecurityStock As SecurityStock
                                            ' The security stock is taken from the trading system
                                            ' plugin's tree: the node keyed "-3", then its child
                                            ' keyed by the graph's iID; the number after
                                            ' stGraphTSSupportActionGroupOpen in the object's name
                                            ' is passed to the form.
                                            oSecurityStock = ofTS.Nodes.Item((-3).ToString()).Nodes.Item(oGraphTag.iID.ToString()).Tag

                                            'Form TradingSystem Load
                                            CType(Get_Plugin(stPluginTradingSystem, True), IPlugin).OpenForm1(FormType.TradingSystem, _
                                                                                   oGraph.ParentForm.Handle, _
                                                                                    New Object() {oSecurityStock, _
                                                                                    SItem.TradingSystem, _
                                                                                   CInt(oGraphObjTag.stName.Replace(stGraphTSSupportActionGroupOpen, String.Empty))})

                                            ' Leaving bEventAllow False keeps zoom detached, so
                                            ' the click that opened the form does not also start a
                                            ' zoom.
                                            bEventAllow = False

                                            oF_ToolGraph.bDisplayGraphReticule = True

                                        End If
                                    End If
                                End If
                            End If
                        End If

                        If bEventAllow = True Then
                            oGraph.ZoomButtons = MouseButtons.Left
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                                            System.Environment.NewLine & _
                                            ex.StackTrace, _
                                            stError, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.None)
            Return False
        End Try

    End Function
#End Region

#Region " Control Graph Mouse Up "
    '*******************************
    '*                             *
    '*      Control Graph Mouse Up *
    '*                             *
    '*******************************
    Public Function Graph_MouseUpEvent(ByVal oGraph As ZedGraph.ZedGraphControl, _
                                       ByVal e As MouseEventArgs) As Boolean

        ' Same convention as mouse down: True unless an exception was caught.
        Graph_MouseUpEvent = True

        Try
            ' Releasing any button restores the crosshair cursor.
            oGraph.Cursor = Cursors.Cross

            Dim oGraphObjectL, oGraphObjectR As GraphObject

            'Get Tool LeftClick
            oGraphObjectL = Get_ToolLeftClick(oF_ToolGraph.Tool_Graph)

            'Get Tool RightClick
            oGraphObjectR = Get_ToolRightClick(oF_ToolGraph.Tool_Graph)

            ' With no tool selected only the reticule flag is set; otherwise a pending build or
            ' move is finished.
            If oGraphObjectL <> GraphObject.NoObject OrElse _
                oGraphObjectR <> GraphObject.NoObject Then

                If Not oF_ToolGraph.oGraphObjectInBuild Is Nothing Then

                    Dim bObjectInBuildDisplayed As Boolean
                    bObjectInBuildDisplayed = False

                    Dim dblWidthMin, dblHeightMin As Double
                    ' The first built object's extent is expressed as a share of the clicked
                    ' pane's axis span times 500, so a value below 1 means less than one
                    ' five-hundredth of the span. Example: an X span of 100 and a width of 0.1
                    ' give 0.5, so a horizontal line that short is treated as a plain click and
                    ' removed.
                    dblWidthMin = Math.Abs((oF_ToolGraph.oGraphObjectInBuild(0).Location.X2 - oF_ToolGraph.oGraphObjectInBuild(0).Location.X1) / (oF_ToolGraph.oGraphPaneMouseDown.XAxis.Scale.Max - oF_ToolGraph.oGraphPaneMouseDown.XAxis.Scale.Min)) * 500
                    dblHeightMin = Math.Abs((oF_ToolGraph.oGraphObjectInBuild(0).Location.Y2 - oF_ToolGraph.oGraphObjectInBuild(0).Location.Y1) / (oF_ToolGraph.oGraphPaneMouseDown.YAxis.Scale.Max - oF_ToolGraph.oGraphPaneMouseDown.YAxis.Scale.Min)) * 500

                    ' Which extent counts depends on the shape: vertical lines need height,
                    ' horizontal lines need width, free lines and arrows need at least one of the
                    ' two, and boxes and ellipses need both; objects below these sizes are
                    ' removed.
                    Select Case oGraphObjectL

                        Case Is = GraphObject.LineV
                            If dblHeightMin < 1 Then bObjectInBuildDisplayed = True

                        Case Is = GraphObject.LineH
                            If dblWidthMin < 1 Then bObjectInBuildDisplayed = True

                        Case Is = GraphObject.LineVH, _
                                  GraphObject.Arrow
                            If dblWidthMin < 1 AndAlso dblHeightMin < 1 Then bObjectInBuildDisplayed = True

                        Case Is = GraphObject.Rectangle, _
                                    GraphObject.Ellipse
                            If dblWidthMin < 1 OrElse dblHeightMin < 1 Then bObjectInBuildDisplayed = True

                        Case Is = GraphObject.RegChannelIn, _
                                    GraphObject.RegChannelOut
                            ' A regression channel is kept whatever its size and removed only when
                            ' the computed height is NaN.
                            If Double.IsNaN(dblHeightMin) = True Then bObjectInBuildDisplayed = True

                    End Select

                    ' Every object of the build is removed from the pane it was added to at mouse
                    ' down, including the extra lines of a channel.
                    If bObjectInBuildDisplayed = True Then

                        Dim oPointPane As PointF
                        oPointPane = New Point(e.X, e.Y)

                        Dim iIndex As Integer
                        For iIndex = 0 To oF_ToolGraph.oGraphObjectInBuild.Length - 1
                            oF_ToolGraph.oGraphPaneMouseDown.GraphObjList.Remove(oF_ToolGraph.oGraphObjectInBuild(iIndex))
                        Next

                    End If

                    ' The build always ends here, kept or removed, and the reticule is shown
                    ' again.
                    oF_ToolGraph.oGraphObjectInBuild = Nothing
                    oF_ToolGraph.bDisplayGraphReticule = True
                End If

                ' Ending a move only forgets the object; its position is already the last one set
                ' by Graph_MouseMove.
                If Not oF_ToolGraph.oGraphObjectInMove Is Nothing Then
                    oF_ToolGraph.oGraphObjectInMove = Nothing
                    oF_ToolGraph.bDisplayGraphReticule = True
                End If

            Else

                oF_ToolGraph.bDisplayGraphReticule = True

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
            Return False
        End Try

    End Function
#End Region

#Region " Control Add Object "
    '*********************************
    '*                               *
    '*    Control Add Object         *
    '*                               *
    '*********************************
    Public Function Graph_AddObject(ByVal oGraph As ZedGraph.ZedGraphControl, _
                           ByVal oGraphObject As GraphObject, _
                           ByVal iLineWidth As Integer, _
                           ByVal oLineType As Drawing2D.DashStyle, _
                           ByVal oColor As Color, _
                           ByVal oFont As Font, _
                           ByVal e As MouseEventArgs, _
                          ByVal oGraphAddObjetPoint1 As PointF) As ZedGraph.GraphObj()

        ' Creates the objects for a drawing tool at the anchor point, all in axis coordinates and
        ' with zero extent so Graph_MouseMove can stretch them; returns Nothing for an unknown
        ' kind, an empty caption or an error.
        Try
            Dim oPointPane As PointF
            oPointPane = New Point(e.X, e.Y)

            Dim oGraphPane As ZedGraph.GraphPane
            oGraphPane = oGraph.MasterPane.FindPane(oPointPane)

            ' The tag structure is filled in place, and each returned object gets a boxed copy
            ' marking it as drawn by the user, not created from parameters, and showing a
            ' selection cursor, which is what the move, restyle and delete tools and
            ' Graph_ExistObject test.
            Dim oGraphObjTag As GraphObjTag
            oGraphObjTag.bCreatedByUser = True
            oGraphObjTag.bCreatedByParameters = False
            oGraphObjTag.bShowCursorSelection = True

            Select Case oGraphObject

                Case Is = GraphObject.LineH
                    oGraphObjTag.oGraphObject = GraphObject.LineH

                    Dim linea As ZedGraph.LineObj
                    ' Both ends start at the anchor, so the line is a single point until the first
                    ' mouse move.
                    linea = New ZedGraph.LineObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    linea.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    linea.Location.X = oGraphAddObjetPoint1.X
                    linea.Location.Y = oGraphAddObjetPoint1.Y
                    linea.Line.Width = iLineWidth
                    linea.Line.Style = oLineType
                    linea.Line.Color = oColor
                    linea.Tag = oGraphObjTag
                    linea.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    Return New ZedGraph.GraphObj() {linea}

                Case Is = GraphObject.LineV
                    oGraphObjTag.oGraphObject = GraphObject.LineV

                    Dim linea As ZedGraph.LineObj
                    linea = New ZedGraph.LineObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    linea.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    linea.Location.X = oGraphAddObjetPoint1.X
                    linea.Location.Y = oGraphAddObjetPoint1.Y
                    linea.Line.Width = iLineWidth
                    linea.Line.Style = oLineType
                    linea.Line.Color = oColor
                    linea.Tag = oGraphObjTag
                    linea.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    Return New ZedGraph.GraphObj() {linea}

                Case Is = GraphObject.LineVH
                    oGraphObjTag.oGraphObject = GraphObject.LineVH

                    Dim linea As ZedGraph.LineObj
                    linea = New ZedGraph.LineObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    linea.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    linea.Location.X = oGraphAddObjetPoint1.X
                    linea.Location.Y = oGraphAddObjetPoint1.Y
                    linea.Line.Width = iLineWidth
                    linea.Line.Style = oLineType
                    linea.Line.Color = oColor
                    linea.Tag = oGraphObjTag
                    linea.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    Return New ZedGraph.GraphObj() {linea}

                Case Is = GraphObject.Arrow
                    oGraphObjTag.oGraphObject = GraphObject.Arrow

                    Dim oArrow As ZedGraph.ArrowObj
                    oArrow = New ZedGraph.ArrowObj(oColor, 10, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    oArrow.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    oArrow.Location.X = oGraphAddObjetPoint1.X
                    oArrow.Location.Y = oGraphAddObjetPoint1.Y
                    oArrow.Line.Width = iLineWidth
                    oArrow.Line.Style = oLineType
                    oArrow.Line.Color = oColor
                    oArrow.Tag = oGraphObjTag
                    oArrow.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    Return New ZedGraph.GraphObj() {oArrow}

                ' The inner channel returns three lines in the order upper, lower and fitted line,
                ' matching the indexes Graph_MouseMove uses.
                Case Is = GraphObject.RegChannelIn
                    oGraphObjTag.oGraphObject = GraphObject.RegChannelIn

                    Dim linemax, linemid, linemin As ZedGraph.LineObj
                    linemax = New ZedGraph.LineObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    linemax.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    linemax.Location.X = oGraphAddObjetPoint1.X
                    linemax.Location.Y = oGraphAddObjetPoint1.Y
                    linemax.Line.Width = iLineWidth
                    linemax.Line.Style = oLineType
                    linemax.Line.Color = oColor
                    linemax.Tag = oGraphObjTag
                    linemax.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    linemid = New ZedGraph.LineObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    linemid.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    linemid.Location.X = oGraphAddObjetPoint1.X
                    linemid.Location.Y = oGraphAddObjetPoint1.Y
                    linemid.Line.Width = iLineWidth
                    linemid.Line.Style = oLineType
                    linemid.Line.Color = oColor
                    linemid.Tag = oGraphObjTag
                    linemid.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    linemin = New ZedGraph.LineObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    linemin.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    linemin.Location.X = oGraphAddObjetPoint1.X
                    linemin.Location.Y = oGraphAddObjetPoint1.Y
                    linemin.Line.Width = iLineWidth
                    ' The third line, which Graph_MouseMove places on the fitted line, is always
                    ' DashDotDot whatever dash style is selected.
                    linemin.Line.Style = DashStyle.DashDotDot
                    linemin.Line.Color = oColor
                    linemin.Tag = oGraphObjTag
                    linemin.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    Return New ZedGraph.GraphObj() {linemax, linemid, linemin}

                ' The outer channel returns only two lines; Graph_MouseMove gives index 0 the
                ' upper coordinates and index 1 the lower ones.
                Case Is = GraphObject.RegChannelOut
                    oGraphObjTag.oGraphObject = GraphObject.RegChannelOut

                    Dim linemin As ZedGraph.LineObj
                    linemin = New ZedGraph.LineObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    linemin.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    linemin.Location.X = oGraphAddObjetPoint1.X
                    linemin.Location.Y = oGraphAddObjetPoint1.Y
                    linemin.Line.Width = iLineWidth
                    linemin.Line.Style = oLineType
                    linemin.Line.Color = oColor
                    linemin.Tag = oGraphObjTag
                    linemin.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    Dim linemax As ZedGraph.LineObj
                    linemax = New ZedGraph.LineObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y)
                    linemax.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    linemax.Location.X = oGraphAddObjetPoint1.X
                    linemax.Location.Y = oGraphAddObjetPoint1.Y
                    linemax.Line.Width = iLineWidth
                    linemax.Line.Style = oLineType
                    linemax.Line.Color = oColor
                    linemax.Tag = oGraphObjTag
                    linemax.ZOrder = ZedGraph.ZOrder.B_BehindLegend

                    Return New ZedGraph.GraphObj() {linemin, linemax}

                Case Is = GraphObject.Rectangle
                    oGraphObjTag.oGraphObject = GraphObject.Rectangle

                    Dim oRectangle As ZedGraph.BoxObj
                    ' Boxes and ellipses get a black border and the selected colour as fill, and
                    ' are drawn behind the curves, while lines stay behind the legend and captions
                    ' are drawn in front.
                    oRectangle = New ZedGraph.BoxObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, 0, 0, Color.Black, oColor)
                    oRectangle.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    oRectangle.Location.X = oGraphAddObjetPoint1.X
                    oRectangle.Location.Y = oGraphAddObjetPoint1.Y
                    oRectangle.Tag = oGraphObjTag
                    oRectangle.ZOrder = ZedGraph.ZOrder.E_BehindCurves

                    Return New ZedGraph.GraphObj() {oRectangle}

                Case Is = GraphObject.Ellipse
                    oGraphObjTag.oGraphObject = GraphObject.Ellipse

                    Dim oEllipse As ZedGraph.EllipseObj
                    oEllipse = New ZedGraph.EllipseObj(oGraphAddObjetPoint1.X, oGraphAddObjetPoint1.Y, 0, 0, Color.Black, oColor)
                    oEllipse.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    oEllipse.Location.X = oGraphAddObjetPoint1.X
                    oEllipse.Location.Y = oGraphAddObjetPoint1.Y
                    oEllipse.Tag = oGraphObjTag
                    oEllipse.ZOrder = ZedGraph.ZOrder.E_BehindCurves

                    Return New ZedGraph.GraphObj() {oEllipse}

                ' The caption text is asked through F_Input, parented to the form that hosts the
                ' graph or to that form's parent when it has one.
                Case Is = GraphObject.GraphTextCaption

                    Dim ofInput As F_Input
                    Dim ofMain As Form
                    Dim oHandle As IntPtr
                    Dim stTextCaption As String
                    stTextCaption = String.Empty
                    ofInput = New F_Input
                    ofMain = oGraph.FindForm
                    If Not ofMain.ParentForm Is Nothing Then
                        oHandle = ofMain.ParentForm.Handle
                    Else
                        oHandle = ofMain.Handle
                    End If
                    ofInput.oHandleParent = oHandle
                    ofInput.Open(Nothing, stTextCaption)
                    ' An empty answer cancels the caption and returns Nothing, so mouse down adds
                    ' nothing to the pane.
                    If stTextCaption = String.Empty Then Return Nothing

                    oGraphObjTag.oGraphObject = GraphObject.GraphTextCaption

                    Dim texte As ZedGraph.TextObj
                    texte = New ZedGraph.TextObj(stTextCaption, 0, 0)
                    texte.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                    texte.Location.X = oGraphAddObjetPoint1.X
                    texte.Location.Y = oGraphAddObjetPoint1.Y
                    texte.FontSpec.Family = oFont.Name
                    texte.FontSpec.Size = oFont.Height - 2
                    texte.FontSpec.IsBold = oFont.Bold
                    texte.FontSpec.IsItalic = oFont.Italic
                    texte.FontSpec.IsUnderline = oFont.Underline
                    texte.FontSpec.StringAlignment = StringAlignment.Center
                    texte.FontSpec.Border.IsVisible = False
                    texte.FontSpec.FontColor = oColor
                    texte.Tag = oGraphObjTag
                    texte.ZOrder = ZedGraph.ZOrder.A_InFront

                    Return New ZedGraph.GraphObj() {texte}

                Case Else
                    Return Nothing

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
            Return Nothing
        End Try

    End Function
#End Region

#Region " Control Add Reticule "
    '*********************************
    '*                               *
    '*    Control Add Reticule       *
    '*                               *
    '*********************************
    Public Sub Graph_AddReticule(ByVal oGraphPane As ZedGraph.GraphPane, _
                                 ByVal X As Double, _
                                 ByVal dXValue As DateTime, _
                                 ByVal dbYValue As Double, _
                                 ByVal stYPrevious As String, _
                                 ByVal oPGraphReticule As PGraphReticule, _
                                 ByVal bGraphReticuleV As Boolean, _
                                 ByVal bGraphReticuleH As Boolean, _
                                 ByVal bInPercent As Boolean)

        ' Adds the crosshair for one pane: optional vertical and horizontal lines and, when the
        ' chart is wide enough, a small dot and a value caption; every part is tagged as not
        ' user-created, so Graph_MouseMove removes them all on the next move.
        Try
            ' A value outside the Y range adds nothing at all, not even the vertical line.
            If dbYValue < oGraphPane.YAxis.Scale.Min OrElse _
                dbYValue > oGraphPane.YAxis.Scale.Max Then
                Exit Sub
            End If

            ' One structure is reused for every part; each Tag assignment boxes a copy, so
            ' changing oGraphObject between parts gives each part its own kind.
            Dim oGraphObjTag As GraphObjTag
            oGraphObjTag = New GraphObjTag
            oGraphObjTag.bCreatedByUser = False
            oGraphObjTag.bCreatedByParameters = False
            oGraphObjTag.bShowCursorSelection = False

            '            *********************************
            '
            '            *     Si on veut la reticule   *
            '

            If bGraphReticuleV = True Then

                Dim lineVR As ZedGraph.LineObj
                ' The vertical line spans the full Y range at the pointer X; the constructor's X
                ' of 0 is replaced through Location.X.
                lineVR = New ZedGraph.LineObj(0, oGraphPane.YAxis.Scale.Min, 0, oGraphPane.YAxis.Scale.Max)
                lineVR.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                lineVR.Location.X = X
                lineVR.Location.Y = oGraphPane.YAxis.Scale.Min
                lineVR.Line.Color = ColorGraphReticule
                oGraphObjTag.oGraphObject = GraphObject.VR
                lineVR.Tag = oGraphObjTag
                lineVR.ZOrder = ZedGraph.ZOrder.B_BehindLegend
                oGraphPane.GraphObjList.Add(lineVR)
            End If

            If bGraphReticuleH = True Then

                Dim lineHR As ZedGraph.LineObj
                ' The horizontal line spans the full X range at the curve value.
                lineHR = New ZedGraph.LineObj(oGraphPane.XAxis.Scale.Min, 0, oGraphPane.XAxis.Scale.Max, 0)
                lineHR.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                lineHR.Location.X = oGraphPane.XAxis.Scale.Min
                lineHR.Location.Y = dbYValue
                lineHR.Line.Color = ColorGraphReticule
                oGraphObjTag.oGraphObject = GraphObject.HR
                lineHR.Tag = oGraphObjTag
                lineHR.ZOrder = ZedGraph.ZOrder.B_BehindLegend
                oGraphPane.GraphObjList.Add(lineHR)
            End If

            Dim recChart As RectangleF
            recChart = oGraphPane.Chart.Rect

            Dim ratioPanX As Double
            ' The dot and caption are drawn only when the chart area is more than half the pane's
            ' width, so a narrow pane shows only the lines.
            ratioPanX = oGraphPane.Chart.Rect.Width / oGraphPane.Rect.Width

            If ratioPanX > 0.5 Then

                Dim RatioHeight, RatioWidth, CircleYValue, CircleXValue As Double
                ' A size of 6 pixels is converted into axis units from the chart's pixel size.
                ' Example: a chart 600 pixels wide spanning 120 X units gives a dot 1.2 units
                ' wide.
                RatioWidth = 6 / recChart.Width
                RatioHeight = 6 / recChart.Height
                CircleXValue = RatioWidth * (oGraphPane.XAxis.Scale.Max - oGraphPane.XAxis.Scale.Min)
                CircleYValue = RatioHeight * (oGraphPane.YAxis.Scale.Max - oGraphPane.YAxis.Scale.Min)

                Dim lineplagepour As ZedGraph.EllipseObj
                lineplagepour = New ZedGraph.EllipseObj(0, 0, CircleXValue, CircleYValue, ColorGraphReticule, ColorGraphReticule)
                lineplagepour.Location.CoordinateFrame = ZedGraph.CoordType.AxisXYScale
                ' The ellipse is placed by its top-left corner, so going half a width left and
                ' half a height up centres the dot on the crosshair point.
                lineplagepour.Location.X = X - (CircleXValue / 2)
                lineplagepour.Location.Y = dbYValue + (CircleYValue / 2)
                oGraphObjTag.oGraphObject = GraphObject.PEN
                lineplagepour.Tag = oGraphObjTag
                oGraphPane.GraphObjList.Add(lineplagepour)

                '*******************************************
                '
                '           CrossHair caption creation

                Dim stYSee As String
                ' In percent mode the value uses stGraphYAxisInPercentFormat; otherwise it is
                ' padded to the length of the previous caption text, after stOn has been removed
                ' from that text.
                If bInPercent Then
                    stYSee = dbYValue.ToString(stGraphYAxisInPercentFormat)
                Else
                    'Ajoute les '0' pour avoir la meme longueur que le stPrevious
                    '****
                    stYPrevious = stYPrevious.Replace(stOn, String.Empty)
                    If stYPrevious.Length > Math.Abs(dbYValue).ToString.Length Then
                        ' Padding example with a previous text of 12.50 (5 characters): a whole
                        ' value 13 becomes 13, the culture's decimal separator and two zeros; a
                        ' fractional 12.5 gets one zero and becomes 12.50. A whole zero, or a
                        ' whole value only one character short, is left unpadded. Lengths are
                        ' measured on the absolute value, so a minus sign does not count.
                        If Math.Truncate(dbYValue) = dbYValue Then
                            Dim decSeparator As Char
                            If stYPrevious.Length - Math.Abs(dbYValue).ToString.Length - 1 > 0 AndAlso _
                                dbYValue <> 0 Then
                                decSeparator = CChar(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                                stYSee = dbYValue.ToString & decSeparator & New String("0"c, stYPrevious.Length - Math.Abs(dbYValue).ToString.Length - 1)
                            Else
                                stYSee = dbYValue.ToString
                            End If
                        Else
                            stYSee = dbYValue.ToString & New String("0"c, stYPrevious.Length - Math.Abs(dbYValue).ToString.Length)
                        End If
                    Else
                        stYSee = dbYValue.ToString
                    End If
                End If
                ' Positive values get one leading space, the same extra character that a minus
                ' sign gives negative ones.
                If dbYValue > 0 Then stYSee = SpaceEx(1) & stYSee

                Dim txtplagepour As ZedGraph.TextObj
                If oPGraphReticule = PGraphReticule.Close Then

                    Dim stDateSee As String
                    Dim cstDateSeperator() As String
                    Dim i As Integer
                    ' Each date part shorter than two characters gets a leading zero, then the
                    ' parts are joined again with the culture's date separator and the trailing
                    ' separator is cut off, so day and month always take two digits; the split
                    ' uses only the first character of the separator.
                    stDateSee = dXValue.ToShortDateString
                    cstDateSeperator = stDateSee.Split(CChar(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator))
                    For i = 0 To cstDateSeperator.Length - 1
                        If cstDateSeperator(i).Length < 2 Then
                            cstDateSeperator(i) = "0" & cstDateSeperator(i)
                        End If
                    Next
                    stDateSee = String.Empty
                    For i = 0 To cstDateSeperator.Length - 1
                        stDateSee = stDateSee & cstDateSeperator(i) & System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator
                    Next
                    stDateSee = stDateSee.Substring(0, stDateSee.Length - 1)

                    txtplagepour = New ZedGraph.TextObj(stYSee & SpaceEx(2) & stOnDate & SpaceEx(2) & stDateSee, 0, 0)
                    ' The close caption sits at the top centre of the chart (chart fractions 0.5
                    ' and 0); the volume caption sits at the left edge, halfway down (0 and 0.5).
                    txtplagepour.Location.X = 0.5
                    txtplagepour.Location.Y = 0
                Else
                    txtplagepour = New ZedGraph.TextObj(SpaceEx(1) & stYSee, 0, 0)
                    txtplagepour.Location.X = 0
                    txtplagepour.Location.Y = 0.5
                End If
                txtplagepour.Location.CoordinateFrame = ZedGraph.CoordType.ChartFraction
                txtplagepour.FontSpec.Size = oFontMain.Height - 2
                txtplagepour.FontSpec.FontColor = ColorGraphTextReticule
                txtplagepour.FontSpec.Fill.Color = ColorGraphReticule
                txtplagepour.FontSpec.Border.Color = ColorGraphReticule
                oGraphObjTag.oGraphObject = GraphObject.GraphReticuleXYCaption
                txtplagepour.Tag = oGraphObjTag
                txtplagepour.ZOrder = ZedGraph.ZOrder.A_InFront
                oGraphPane.GraphObjList.Add(txtplagepour)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region " OnResize "
    '*******************************
    '*                             *
    '*    Control Graph Resize     *
    '*                             *
    '*******************************
    Public Sub Graph_Resize(ByVal oGraph As ZedGraph.ZedGraphControl)

        ' Resizing clears every pane through Graph_Clear and repaints once at the end.
        Try
            Dim oGraphPane As ZedGraph.GraphPane
            For Each oGraphPane In oGraph.MasterPane.PaneList

                Graph_Clear(oGraphPane)

            Next

            oGraph.Invalidate()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try

    End Sub
#End Region

#Region " Control Zoom "
    '*******************************
    '*                             *
    '*    Control Zoom             *
    '*                             *
    '*******************************
    Public Sub Graph_ZoomEvent(ByVal oGraph As ZedGraph.ZedGraphControl, _
                               ByVal bYAxisInPourcent As Boolean)

        ' After a zoom each pane is cleared and its axes recalculated, date labels are reformatted
        ' for the new step, popup pane widths are aligned and the Y format is switched between
        ' percent and number.
        Try
            Dim oRectOldBound As RectangleF

            Dim oGraphPane As ZedGraph.GraphPane
            For Each oGraphPane In oGraph.MasterPane.PaneList

                Graph_Clear(oGraphPane)

                oGraphPane.AxisChange()

                '
                '          Pour modifer le pas de l'objet majeur en abscisse (Date)
                '          ********************************************
                If oGraphPane.XAxis.Scale.Type = ZedGraph.AxisType.Date OrElse oGraphPane.XAxis.Scale.Type = ZedGraph.AxisType.DateAsOrdinal Then
                    ' Label format by major step: in days, a step up to 31 uses stDDMMMM, up to
                    ' 365 stMMMMyyyy and beyond that styyyy; in months the limits are 1 and 12.
                    ' Example: a 7-day step uses stDDMMMM and a 3-month step stMMMMyyyy.
                    Dim dblStepValue As Double
                    dblStepValue = oGraphPane.XAxis.Scale.MajorStep
                    Select Case oGraphPane.XAxis.Scale.MajorUnit
                        Case Is = ZedGraph.DateUnit.Day
                            oGraphPane.XAxis.Scale.MajorStepAuto = True
                            Select Case dblStepValue
                                Case Is <= 31
                                    'Après un mois
                                    oGraphPane.XAxis.Scale.Format = stDDMMMM
                                Case Is <= 365
                                    'Après un an
                                    oGraphPane.XAxis.Scale.Format = stMMMMyyyy
                                Case Else
                                    'Après plusieurs années
                                    oGraphPane.XAxis.Scale.Format = styyyy
                            End Select

                        Case Is = ZedGraph.DateUnit.Month
                            oGraphPane.XAxis.Scale.MajorStepAuto = True
                            Select Case dblStepValue
                                Case Is <= 1
                                    'Après un mois
                                    oGraphPane.XAxis.Scale.Format = stDDMMMM
                                Case Is <= 12
                                    'Après un an
                                    oGraphPane.XAxis.Scale.Format = stMMMMyyyy
                                Case Else
                                    'Après plusieurs années
                                    oGraphPane.XAxis.Scale.Format = styyyy
                            End Select

                        Case Is = ZedGraph.DateUnit.Year
                            oGraphPane.XAxis.Scale.MajorStepAuto = True
                            oGraphPane.XAxis.Scale.Format = styyyy

                        ' Any other unit, such as hours, is forced to a one-day major step with
                        ' the day-month format.
                        Case Else
                            oGraphPane.XAxis.Scale.MajorUnit = ZedGraph.DateUnit.Day
                            oGraphPane.XAxis.Scale.MajorStep = 1
                            oGraphPane.XAxis.Scale.Format = stDDMMMM
                    End Select
                End If

                Dim oGraphTag As GraphTag
                oGraphTag = oGraph.Tag

                If oGraphTag.oGraphType = GraphType.PopupWithPrice Then

                    ' In popup graphs with prices, the pane tagged 1 supplies the chart rectangle,
                    ' and panes tagged 4, 5 or 6 take its X position and width with their own top
                    ' and their pane height less 10, so their plots line up vertically. The pane
                    ' tagged 1 must come earlier in PaneList; otherwise oRectOldBound is still an
                    ' all-zero rectangle.
                    If CInt(oGraphPane.Tag) = 1 Then
                        oGraphPane.AxisChange()
                        oRectOldBound = oGraphPane.Chart.Rect
                    End If
                    If CInt(oGraphPane.Tag) = 4 _
                        OrElse CInt(oGraphPane.Tag) = 5 _
                        OrElse CInt(oGraphPane.Tag) = 6 Then

                        oGraphPane.Chart.Rect = New RectangleF(oRectOldBound.X, oGraphPane.Rect.Y, oRectOldBound.Width, oGraphPane.Rect.Height - 10.0F)
                    End If

                End If

                ' In percent mode, a major step of at least 0.01 (1%) uses stGraphYAxisPercent;
                ' smaller steps use stGraphYAxisFormatPourcent followed by the digit count
                ' NbDecimalAfterComma returns for the step times 100 with 15 as argument. The Y2
                ' axis always gets the same format as the Y axis.
                If bYAxisInPourcent = True Then
                    Dim dYAxisInterval As Double
                    dYAxisInterval = (oGraphPane.YAxis.Scale.Max) - (oGraphPane.YAxis.Scale.Min)
                    If oGraphPane.YAxis.Scale.MajorStep * 100.0 >= 1 Then
                        oGraphPane.YAxis.Scale.Format = stGraphYAxisPercent
                        oGraphPane.Y2Axis.Scale.Format = stGraphYAxisPercent
                    Else
                        oGraphPane.YAxis.Scale.Format = stGraphYAxisFormatPourcent & NbDecimalAfterComma(CDec(oGraphPane.YAxis.Scale.MajorStep * 100.0), 15)
                        oGraphPane.Y2Axis.Scale.Format = oGraphPane.YAxis.Scale.Format
                    End If
                Else
                    oGraphPane.YAxis.Scale.Format = stGraphYAxisFormatNombre
                    oGraphPane.Y2Axis.Scale.Format = stGraphYAxisFormatNombre
                End If

            Next

            oGraph.Invalidate()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try

    End Sub
#End Region

#Region " Graph_ExistObject "
    '*******************************
    '*                             *
    '*    Graph_ExistObject        *
    '*                             *
    '*******************************
    Public Function Graph_ExistObject(ByVal oGraph As ZedGraph.ZedGraphControl, _
                                      Optional ByVal oPGraphPrice As PGraphPrice = PGraphPrice.NoObject) As Boolean

        Try
            Dim oGraphPane As ZedGraph.GraphPane
            For Each oGraphPane In oGraph.MasterPane.PaneList

                Dim bGraphPriceToPerform As Boolean
                bGraphPriceToPerform = True

                ' A pane without a tag is always searched; when a PGraphPrice is given, a tagged
                ' pane is searched only if its tag matches it.
                If Not oGraphPane.Tag Is Nothing AndAlso _
                    oPGraphPrice <> PGraphPrice.NoObject AndAlso _
                    CInt(oGraphPane.Tag) <> oPGraphPrice Then bGraphPriceToPerform = False

                If bGraphPriceToPerform = True Then

                    Dim oGraphObject As ZedGraph.GraphObj
                    Dim oGraphObjTag As GraphObjTag
                    ' Returns at the first object drawn by the user; objects created from
                    ' parameters and reticule parts do not count.
                    For Each oGraphObject In oGraphPane.GraphObjList
                        oGraphObjTag = oGraphObject.Tag

                        If oGraphObjTag.bCreatedByUser = True AndAlso oGraphObjTag.bCreatedByParameters = False Then
                            Return True
                        End If

                    Next
                End If
            Next

            Return False

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
            Return False
        End Try

    End Function
#End Region

#Region " Fonction en graph objet "
    '**************************************************
    'Fonction retournant l'obtet graphique sélectionné
    '**************************************************
    Private Function Get_ToolLeftClick(ByVal e As ToolStrip) As GraphObject
        ' Returns the toolbar's selected object when it is one of the drawing kinds and NoObject
        ' otherwise; the ToolStrip's Tag is expected to hold a GraphTools value.
        Try

            Dim oGraphTools As GraphTools
            oGraphTools = e.Tag

            Select Case oGraphTools.oGraphObj
                Case Is = GraphObject.LineH
                    Return GraphObject.LineH

                Case Is = GraphObject.LineV
                    Return GraphObject.LineV

                Case Is = GraphObject.LineVH
                    Return GraphObject.LineVH

                Case Is = GraphObject.Arrow
                    Return GraphObject.Arrow

                Case Is = GraphObject.RegChannelIn
                    Return GraphObject.RegChannelIn

                Case Is = GraphObject.RegChannelOut
                    Return GraphObject.RegChannelOut

                Case Is = GraphObject.GraphTextCaption
                    Return GraphObject.GraphTextCaption

                Case Is = GraphObject.Rectangle
                    Return GraphObject.Rectangle

                Case Is = GraphObject.Ellipse
                    Return GraphObject.Ellipse

                Case Else
                    Return GraphObject.NoObject

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
            Return GraphObject.NoObject
        End Try

    End Function

    ''' <summary>
    ''' Returns the selected object only for the move, restyle and delete tools, and NoObject
    ''' otherwise, so it never overlaps with Get_ToolLeftClick.
    ''' </summary>
    Private Function Get_ToolRightClick(ByVal e As ToolStrip) As GraphObject
        Try

            Dim oGraphTools As GraphTools
            oGraphTools = e.Tag

            Select Case oGraphTools.oGraphObj
                Case Is = GraphObject.CursorMove
                    Return GraphObject.CursorMove

                Case Is = GraphObject.MouseObject
                    Return GraphObject.MouseObject

                Case Is = GraphObject.DeleteObject
                    Return GraphObject.DeleteObject

                Case Else
                    Return GraphObject.NoObject

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
            Return GraphObject.NoObject
        End Try
    End Function

#End Region

#Region " Control Load Event "
    '************************************************************
    '*                                                          *
    '*    Control Load Event Function                           *
    '*                                                          *
    '************************************************************
    Private bIsGraphLoadBoxDisplayed As Boolean = False


    ''' <summary>
    ''' Asks before a load when user-drawn objects exist and returns True if none exist or the user
    ''' answers Yes, with No as the default button. While the question is open,
    ''' bIsGraphLoadBoxDisplayed makes a second call return False at once, and the catch block
    ''' resets the flag so a failure does not block later questions.
    ''' </summary>
    Public Function Ctrl_IfLoadEvenIfExistGraphObject(ByVal oGraph As ZedGraph.ZedGraphControl) As Boolean

        Dim bLoadEvenIfObjectExist As Boolean
        bLoadEvenIfObjectExist = False

        Try
            If Graph_ExistObject(oGraph) = True Then
                If bIsGraphLoadBoxDisplayed = False Then
                    bIsGraphLoadBoxDisplayed = True

                    oGraph.ParentForm.Focus()
                    If oMsg.ShowDialog(oRM.GetString(stLoadObjectOverwritten) & _
                                        System.Environment.NewLine & _
                                        System.Environment.NewLine & _
                                        oRM.GetString(stContinue),
                                        stLoadTitle, _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                        bLoadEvenIfObjectExist = True

                    End If
                    bIsGraphLoadBoxDisplayed = False
                End If
            Else
                bLoadEvenIfObjectExist = True
            End If

            Return bLoadEvenIfObjectExist

        Catch ex As Exception
            bIsGraphLoadBoxDisplayed = False
            oMsg.ShowDialog(ex.Message & _
                            System.Environment.NewLine & _
                            ex.StackTrace, _
                            stError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
            Return bLoadEvenIfObjectExist
        End Try

    End Function
#End Region

End Class
