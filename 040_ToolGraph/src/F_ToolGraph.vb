' Runs the drawing toolbar of a chart form built with ZedGraph: it picks the active drawing or
' editing tool, the line width, the dash style, the font and the colour, and shows two crosshair
' toggles. The current choices live in one GraphTools object kept in Tool_Graph.Tag; every handler
' reads it from the Tag, changes one member and writes it back. Presentation_ToolGraph must run
' before any toolbar handler, because it creates that Tag object. Handler_ToolGraph wires the
' click events, Translate_ToolGraph sets the captions, and the two delegates let callers run the
' setup routines through a delegate call.
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor

Partial Public Class F_ToolGraph

    ''' <summary>
    ''' Takes the form as a parameter, so the target routine works on the instance it is given
    ''' rather than on Me.
    ''' </summary>
    Public Delegate Sub Translate_ToolGraphDelegateHandler(ByVal oF_ToolGraph As F_ToolGraph)
    ''' <summary>
    ''' Translate_ToolGraph is a Function, but VB's relaxed delegate conversion binds it to this Sub
    ''' delegate, so its Boolean result is dropped when it is called through the delegate.
    ''' </summary>
    Public Translate_ToolGraphDelegate As New Translate_ToolGraphDelegateHandler(AddressOf Translate_ToolGraph)
    Public Delegate Sub Presentation_ToolGraphDelegateHandler(ByVal oF_ToolGraph As F_ToolGraph)
    ''' <summary>
    ''' Same binding as the translate delegate; a failed presentation goes unreported through this
    ''' path.
    ''' </summary>
    Public Presentation_ToolGraphDelegate As New Presentation_ToolGraphDelegateHandler(AddressOf Presentation_ToolGraph)

    '----------------------------------------------
    ' Déclaration de données 
    '----------------------------------------------
    Public bDisplayGraphReticule As Boolean = True
    ''' <summary>
    ''' Set back to Nothing by Btn_Graph_Click whenever the active tool is unchecked, so no move
    ''' carries over once the tool is deselected.
    ''' </summary>
    Public oGraphObjectInMove As ZedGraph.GraphObj = Nothing
    ''' <summary>
    ''' Cleared together with oGraphObjectInMove when the tool is deselected, which drops any object
    ''' left half-built.
    ''' </summary>
    Public oGraphObjectInBuild() As ZedGraph.GraphObj = Nothing
    Public oGraphAddObjetPoint1 As PointF
    ''' <summary>
    ''' Mirrors the checked state of Btn_Graph_RetV; Btn_Graph_RetV_Click updates it on each click.
    ''' </summary>
    Public bGraphReticuleV As Boolean = False
    ''' <summary>
    ''' Mirrors the checked state of Btn_Graph_RetH; Btn_Graph_RetH_Click updates it in the same
    ''' way.
    ''' </summary>
    Public bGraphReticuleH As Boolean = False
    Public oGraphPaneMouseDown As ZedGraph.GraphPane = Nothing

    ''' <summary>
    ''' Presentation_ToolGraph sets its AutoPopDelay to 10000 ms, so a tip stays on screen for ten
    ''' seconds.
    ''' </summary>
    Public TooltipOnGraph As New ToolTip

    Public Sub New()
        ' Creates the toolbar items that every other method looks up by field; event wiring is
        ' left to Handler_ToolGraph.
        Call Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Attaches the click handlers, but only while the form has not been created yet; after
    ''' creation the call does nothing. Two calls before creation would attach each handler twice,
    ''' so every click would run twice.
    ''' </summary>
    Public Sub Handler_ToolGraph()
        Try
            If Not (Me.Created) Then
                AddHandler Btn_Graph_RetV.Click, AddressOf Me.Btn_Graph_RetV_Click
                AddHandler Btn_Graph_RetH.Click, AddressOf Me.Btn_Graph_RetH_Click
                AddHandler Btn_Graph_LineV.Click, AddressOf Me.Btn_Graph_LineV_Click
                AddHandler Btn_Graph_LineH.Click, AddressOf Me.Btn_Graph_LineH_Click
                AddHandler Btn_Graph_LineO.Click, AddressOf Me.Btn_Graph_LineO_Click
                AddHandler Btn_Graph_Arrow.Click, AddressOf Me.Btn_Graph_Arrow_Click
                AddHandler Btn_Graph_ChannelRaff.Click, AddressOf Me.Btn_Graph_ChannelRaff_Click
                AddHandler Btn_Graph_ChannelTrend.Click, AddressOf Me.Btn_Graph_ChannelTrend_Click
                AddHandler Btn_Graph_Box.Click, AddressOf Me.Btn_Graph_Box_Click
                AddHandler Btn_Graph_Ellipse.Click, AddressOf Me.Btn_Graph_Ellipse_Click
                AddHandler Btn_Graph_Text.Click, AddressOf Me.Btn_Graph_Text_Click
                AddHandler Btn_Graph_Move.Click, AddressOf Me.Btn_Graph_Move_Click
                AddHandler Btn_Graph_Modify.Click, AddressOf Me.Btn_Graph_Modify_Click
                AddHandler Btn_Graph_Delete.Click, AddressOf Me.Btn_Graph_Delete_Click
                AddHandler Btn_Graph_Font.Click, AddressOf Me.Btn_Graph_Font_Click
                AddHandler Btn_Graph_Color.Click, AddressOf Me.Btn_Graph_Color_Click
                ' All five width items share one handler, which reads the width from the text of
                ' the clicked item.
                AddHandler TSMI_Graph_LineWidth1.Click, AddressOf Me.TSMI_Graph_LineWidth_Click
                AddHandler TSMI_Graph_LineWidth2.Click, AddressOf Me.TSMI_Graph_LineWidth_Click
                AddHandler TSMI_Graph_LineWidth3.Click, AddressOf Me.TSMI_Graph_LineWidth_Click
                AddHandler TSMI_Graph_LineWidth4.Click, AddressOf Me.TSMI_Graph_LineWidth_Click
                AddHandler TSMI_Graph_LineWidth5.Click, AddressOf Me.TSMI_Graph_LineWidth_Click
                ' All five dash-style items share one handler, which tells them apart by the Tag
                ' that Presentation_ToolGraph puts on each.
                AddHandler TSMI_Graph_LineSolid.Click, AddressOf Me.TSMI_Graph_LineType_Click
                AddHandler TSMI_Graph_LineDash.Click, AddressOf Me.TSMI_Graph_LineType_Click
                AddHandler TSMI_Graph_LineDot.Click, AddressOf Me.TSMI_Graph_LineType_Click
                AddHandler TSMI_Graph_LineDashDot.Click, AddressOf Me.TSMI_Graph_LineType_Click
                AddHandler TSMI_Graph_LineDashDotDot.Click, AddressOf Me.TSMI_Graph_LineType_Click
            End If
        Catch ex As Exception
            ' Any failure is shown to the user with its stack trace and then swallowed, so the
            ' caller carries on.
            oMsg.ShowDialog(ex.Message & vbNewLine & ex.StackTrace, stError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the toolbar captions from the text that oRM returns for each key, matching items by
    ''' Name. It returns False on the first exception, which can leave the captions half translated.
    ''' </summary>
    Public Function Translate_ToolGraph(ByVal oF_ToolGraph As F_ToolGraph) As Boolean
        Dim Item As ToolStripItem
        Dim ToolStripDDBI As ToolStripDropDownItem
        Try
            ' Items that match no case, such as separators, are left as they are.
            For Each Item In oF_ToolGraph.Tool_Graph.Items
                Select Case Item.Name
                    Case oF_ToolGraph.Btn_Graph_Text.Name
                        Item.Text = oRM.GetString("mn_GraphText")
                    Case oF_ToolGraph.Btn_Graph_Ellipse.Name
                        Item.Text = oRM.GetString("mn_GraphEllipse")
                    Case oF_ToolGraph.Btn_Graph_Box.Name
                        Item.Text = oRM.GetString("mn_GraphBox")
                    Case oF_ToolGraph.Btn_Graph_ChannelTrend.Name
                        Item.Text = oRM.GetString("mn_GraphChannelTrend")
                    Case oF_ToolGraph.Btn_Graph_ChannelRaff.Name
                        Item.Text = oRM.GetString("mn_GraphChannelRaff")
                    Case oF_ToolGraph.Btn_Graph_Arrow.Name
                        Item.Text = oRM.GetString("mn_GraphArrow")
                    Case oF_ToolGraph.Btn_Graph_LineO.Name
                        Item.Text = oRM.GetString("mn_GraphLineO")
                    Case oF_ToolGraph.Btn_Graph_LineH.Name
                        Item.Text = oRM.GetString("mn_GraphLineH")
                    Case oF_ToolGraph.Btn_Graph_LineV.Name
                        Item.Text = oRM.GetString("mn_GraphLineV")
                    Case oF_ToolGraph.Btn_Graph_Move.Name
                        Item.Text = oRM.GetString("mn_GraphMove")
                    Case oF_ToolGraph.Btn_Graph_Modify.Name
                        Item.Text = oRM.GetString("mn_GraphModify")
                    Case oF_ToolGraph.Btn_Graph_Delete.Name
                        Item.Text = oRM.GetString("mn_GraphDelete")
                    Case oF_ToolGraph.Btn_Graph_Font.Name
                        ' Font, Color and the two drop-down buttons get only a tooltip, because
                        ' their Text or image shows the current choice: the width and dash-style
                        ' handlers write the chosen value into the drop-down button's Text.
                        Item.ToolTipText = oRM.GetString("mn_GraphFont")
                    Case oF_ToolGraph.Btn_Graph_RetH.Name
                        Item.Text = oRM.GetString("mn_GraphLineHRet")
                    Case oF_ToolGraph.Btn_Graph_RetV.Name
                        Item.Text = oRM.GetString("mn_GraphLineVRet")
                    Case oF_ToolGraph.Btn_Graph_Color.Name
                        Item.ToolTipText = oRM.GetString("mn_GraphColor")
                    Case oF_ToolGraph.TSDDB_Graph_LineWidth.Name
                        Item.ToolTipText = oRM.GetString("mn_GraphLineWidth")
                    Case oF_ToolGraph.TSDDB_Graph_LineType.Name
                        Item.ToolTipText = oRM.GetString("mn_GraphLineType")
                        ' The index-based captions assume the drop-down order Solid, Dash, Dot,
                        ' DashDot, DashDotDot, the same order Presentation_ToolGraph uses for the
                        ' Tags.
                        ToolStripDDBI = CType(Item, ToolStripDropDownItem)
                        ToolStripDDBI.DropDownItems(0).Text = oRM.GetString("mn_GraphLineSolid")
                        ToolStripDDBI.DropDownItems(1).Text = oRM.GetString("mn_GraphLineDash")
                        ToolStripDDBI.DropDownItems(2).Text = oRM.GetString("mn_GraphLineDot")
                        ToolStripDDBI.DropDownItems(3).Text = oRM.GetString("mn_GraphLineDashDot")
                        ' Fewer than five drop-down items raise an out-of-range exception here,
                        ' and the function then returns False.
                        ToolStripDDBI.DropDownItems(4).Text = oRM.GetString("mn_GraphLineDashDotDot")
                End Select
            Next
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Applies the font and icons, stamps each dash-style item with its DashStyle, then builds the
    ''' initial GraphTools state and selects the default width and dash style. It returns False on
    ''' any exception, and the later steps are then skipped.
    ''' </summary>
    Public Function Presentation_ToolGraph(ByVal oF_ToolGraph As F_ToolGraph) As Boolean
        Dim Item As ToolStripItem
        Dim oGraphTools As GraphTools
        Dim ToolStripDDBI As ToolStripDropDownItem
        Try
            ' The toolbar uses the main font; the text tool's font is derived from it further
            ' down.
            oF_ToolGraph.Font = oFontMain
            ' Icons are taken by key from the graph-tool image list; a missing key gives no image
            ' and does not raise an error.
            For Each Item In oF_ToolGraph.Tool_Graph.Items
                Select Case Item.Name
                    Case oF_ToolGraph.Btn_Graph_Text.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_text.ico")
                    Case oF_ToolGraph.Btn_Graph_Ellipse.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_ellipse.ico")
                    Case oF_ToolGraph.Btn_Graph_Box.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_rectangle.ico")
                    Case oF_ToolGraph.Btn_Graph_ChannelTrend.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_channeltrend.ico")
                    Case oF_ToolGraph.Btn_Graph_ChannelRaff.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_channelraff.ico")
                    Case oF_ToolGraph.Btn_Graph_Arrow.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_arrow.ico")
                    Case oF_ToolGraph.Btn_Graph_LineO.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_lineo.ico")
                    Case oF_ToolGraph.Btn_Graph_LineH.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_lineh.ico")
                    Case oF_ToolGraph.Btn_Graph_LineV.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_linev.ico")
                    Case oF_ToolGraph.Btn_Graph_Move.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_graphmove.ico")
                    Case oF_ToolGraph.Btn_Graph_Modify.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_graphmodify.ico")
                    Case oF_ToolGraph.Btn_Graph_Delete.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_graphdelete.ico")
                    Case oF_ToolGraph.Btn_Graph_Font.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_font.ico")
                    Case oF_ToolGraph.Btn_Graph_RetH.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_reticuleh.ico")
                    Case oF_ToolGraph.Btn_Graph_RetV.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_reticulev.ico")
                    Case oF_ToolGraph.Btn_Graph_Color.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_color.ico")
                    Case oF_ToolGraph.TSDDB_Graph_LineWidth.Name
                        Item.Image = oIcon.ImageList_graphtool.Images("icon_linewidth.ico")
                    Case oF_ToolGraph.TSDDB_Graph_LineType.Name
                        ToolStripDDBI = CType(Item, ToolStripDropDownItem)
                        ToolStripDDBI.DropDownItems(0).Image = oIcon.ImageList_graphtool.Images("icon_linesolid.ico")
                        ' The DashStyle values Solid through DashDotDot are 0 to 4 in
                        ' System.Drawing, and TSMI_Graph_LineType_Click matches on CInt of this
                        ' Tag. For example, DashDot is stored here, read back as 3, and mapped to
                        ' DashDot again.
                        ToolStripDDBI.DropDownItems(0).Tag = System.Drawing.Drawing2D.DashStyle.Solid
                        ToolStripDDBI.DropDownItems(1).Image = oIcon.ImageList_graphtool.Images("icon_linedash.ico")
                        ToolStripDDBI.DropDownItems(1).Tag = System.Drawing.Drawing2D.DashStyle.Dash
                        ToolStripDDBI.DropDownItems(2).Image = oIcon.ImageList_graphtool.Images("icon_linedot.ico")
                        ToolStripDDBI.DropDownItems(2).Tag = System.Drawing.Drawing2D.DashStyle.Dot
                        ToolStripDDBI.DropDownItems(3).Image = oIcon.ImageList_graphtool.Images("icon_linedashdot.ico")
                        ToolStripDDBI.DropDownItems(3).Tag = System.Drawing.Drawing2D.DashStyle.DashDot
                        ToolStripDDBI.DropDownItems(4).Image = oIcon.ImageList_graphtool.Images("icon_linedashdotdot.ico")
                        ToolStripDDBI.DropDownItems(4).Tag = System.Drawing.Drawing2D.DashStyle.DashDotDot
                End Select
            Next
            TooltipOnGraph.AutoPopDelay = 10000
            ' The Tag must hold GraphTools before the two handler calls below, because both read
            ' and write Tool_Graph.Tag.
            oGraphTools = New GraphTools
            ' No drawing tool is active at start, which matches every tool button being unchecked.
            oGraphTools.oGraphObj = GraphObject.NoObject
            oGraphTools.oColor = ColorTextControl
            ' The default text font is the main font at the same face and style, 4 points larger;
            ' for example, 9 pt becomes 13 pt.
            oGraphTools.oFont = New Font(oFontMain.Name, oFontMain.Size + 4, oFontMain.Style)
            oF_ToolGraph.Tool_Graph.Tag = oGraphTools
            ' Calls the width handler as if the second width item had been clicked, so the
            ' starting width is whatever that item's text parses to, and the drop-down button
            ' shows it.
            oF_ToolGraph.TSMI_Graph_LineWidth_Click(oF_ToolGraph.TSMI_Graph_LineWidth2)
            ' Runs after the Tag loop above, because the handler reads the DashStyle from the
            ' item's Tag.
            oF_ToolGraph.TSMI_Graph_LineType_Click(oF_ToolGraph.TSMI_Graph_LineSolid)
            ' Paints the colour button with the starting colour, so it matches oGraphTools.oColor.
            oF_ToolGraph.Btn_Graph_Color.BackColor = ColorTextControl
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try
    End Function

    '-----------------------------------------------
    '   Routine pour toute la gestion de la toolbox
    '------------------------------------------------
    Private Sub Btn_Graph_Click(ByVal oBtn As ToolStripButton)
        Dim Item As ToolStripItem
        Dim oGraphTools As GraphTools
        Try
            For Each Item In Tool_Graph.Items
                With Item
                    ' Cases with empty bodies act as a filter: a matching item drops through to
                    ' the unchecking code after the Select, and any other item (crosshairs, font,
                    ' colour, drop-downs, separators) is skipped by Continue For.
                    Select Case True
                        Case .Name = Me.Btn_Graph_Arrow.Name
                        Case .Name = Me.Btn_Graph_Box.Name
                        Case .Name = Me.Btn_Graph_ChannelRaff.Name
                        Case .Name = Me.Btn_Graph_ChannelTrend.Name
                        Case .Name = Me.Btn_Graph_Delete.Name
                        Case .Name = Me.Btn_Graph_Ellipse.Name
                        Case .Name = Me.Btn_Graph_LineH.Name
                        Case .Name = Me.Btn_Graph_LineO.Name
                        Case .Name = Me.Btn_Graph_LineV.Name
                        Case .Name = Me.Btn_Graph_Modify.Name
                        Case .Name = Me.Btn_Graph_Move.Name
                        Case .Name = Me.Btn_Graph_Text.Name
                        Case Else
                            Continue For
                    End Select
                    If (oBtn IsNot Item) Then
                        ' The cast relies on every filtered item being a ToolStripButton. Checking
                        ' first avoids writing CheckState when the value would not change.
                        If CType(Item, ToolStripButton).CheckState <> CheckState.Unchecked Then
                            CType(Item, ToolStripButton).CheckState = CheckState.Unchecked
                        End If
                    End If
                End With
            Next
            oGraphTools = Tool_Graph.Tag
            ' Example: Box is checked and the user clicks Ellipse. Box is unchecked above, Ellipse
            ' is checked, and the mode becomes Ellipse. Clicking Ellipse again unchecks it and
            ' takes the Else branch.
            If oBtn.CheckState = CheckState.Checked Then
                Select Case oBtn.Name
                    Case Me.Btn_Graph_LineV.Name
                        oGraphTools.oGraphObj = GraphObject.LineV
                    Case Me.Btn_Graph_LineH.Name
                        oGraphTools.oGraphObj = GraphObject.LineH
                    Case Me.Btn_Graph_LineO.Name
                        ' Several buttons map to modes with other names: LineO gives LineVH,
                        ' ChannelRaff gives RegChannelIn, and ChannelTrend gives RegChannelOut.
                        oGraphTools.oGraphObj = GraphObject.LineVH
                    Case Me.Btn_Graph_ChannelRaff.Name
                        oGraphTools.oGraphObj = GraphObject.RegChannelIn
                    Case Me.Btn_Graph_ChannelTrend.Name
                        oGraphTools.oGraphObj = GraphObject.RegChannelOut
                    Case Me.Btn_Graph_Arrow.Name
                        oGraphTools.oGraphObj = GraphObject.Arrow
                    Case Me.Btn_Graph_Box.Name
                        oGraphTools.oGraphObj = GraphObject.Rectangle
                    Case Me.Btn_Graph_Ellipse.Name
                        oGraphTools.oGraphObj = GraphObject.Ellipse
                    Case Me.Btn_Graph_Text.Name
                        oGraphTools.oGraphObj = GraphObject.GraphTextCaption
                    Case Me.Btn_Graph_Move.Name
                        oGraphTools.oGraphObj = GraphObject.CursorMove
                    Case Me.Btn_Graph_Modify.Name
                        oGraphTools.oGraphObj = GraphObject.MouseObject
                    Case Me.Btn_Graph_Delete.Name
                        oGraphTools.oGraphObj = GraphObject.DeleteObject
                End Select
            Else
                ' With no tool checked, the mode goes back to NoObject, the crosshair display is
                ' turned back on, and any move or build in progress is dropped.
                oGraphTools.oGraphObj = GraphObject.NoObject
                bDisplayGraphReticule = True
                oGraphObjectInMove = Nothing
                oGraphObjectInBuild = Nothing
            End If
            Tool_Graph.Tag = oGraphTools
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & vbNewLine & ex.StackTrace, stError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the font dialog preset to the current text font. Only OK stores the new font in the
    ''' shared state; Cancel leaves it as it was.
    ''' </summary>
    Private Sub Btn_Graph_Font_Click(ByVal oF_ToolGraph As Form, ByVal oBtn As ToolStripButton)
        Dim ToolStrip As ToolStrip
        Dim oGraphTools As GraphTools
        Try
            ' The button's Owner is the toolbar, whose Tag holds the shared GraphTools.
            ToolStrip = oBtn.Owner
            oGraphTools = ToolStrip.Tag
            With oFontDialog
                .Font = oGraphTools.oFont
                .FontMustExist = True
            End With
            If oFontDialog.ShowDialog = DialogResult.OK Then
                ' Repaints the form the dialog covered before the new font is stored.
                oF_ToolGraph.Refresh()
                oGraphTools.oFont = oFontDialog.Font
                ToolStrip.Tag = oGraphTools
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & vbNewLine & ex.StackTrace, stError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the colour dialog with the current colour, the custom-colour panel open, and any
    ''' colour allowed. On OK it stores the colour and paints the button with it, so the button
    ''' always shows the active colour.
    ''' </summary>
    Private Sub Btn_Graph_Color_Click(ByVal oF_ToolGraph As Form, ByVal oBtn As ToolStripButton)
        Dim ToolStrip As ToolStrip
        Dim oGraphTools As GraphTools
        Try
            ToolStrip = oBtn.Owner
            oGraphTools = ToolStrip.Tag
            With oColorDialog
                .Color = oGraphTools.oColor
                .FullOpen = True
                .AnyColor = True
            End With
            If oColorDialog.ShowDialog = DialogResult.OK Then
                ' Handles pending messages so the area the dialog covered is repainted before the
                ' state is updated.
                Application.DoEvents()
                oGraphTools.oColor = oColorDialog.Color
                ToolStrip.Tag = oGraphTools
                oBtn.BackColor = oGraphTools.oColor
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & vbNewLine & ex.StackTrace, stError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the line width by parsing the clicked menu item's text as an integer. Text that is not
    ''' a number throws, and the error is shown while the width stays as it was.
    ''' </summary>
    Private Sub TSMI_Graph_LineWidth_Click(ByVal oTSMI As ToolStripMenuItem)
        Dim ToolStripI As ToolStripItem
        Dim ToolStripDDB As ToolStrip
        Dim oGraphTools As GraphTools
        Try
            ' OwnerItem is the width drop-down button, and its Owner is the toolbar, which carries
            ' the GraphTools Tag.
            ToolStripI = oTSMI.OwnerItem
            ToolStripDDB = ToolStripI.Owner
            oGraphTools = ToolStripDDB.Tag
            oGraphTools.iLineWidth = CInt(oTSMI.Text)
            ToolStripDDB.Tag = oGraphTools
            ' The drop-down button shows the chosen width as its caption.
            ToolStripI.Text = oTSMI.Text
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & vbNewLine & ex.StackTrace, stError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the dash style from the clicked item's Tag, then copies that item's icon to the
    ''' drop-down button and sets its caption to the style's name.
    ''' </summary>
    Private Sub TSMI_Graph_LineType_Click(ByVal oTSMI As ToolStripMenuItem)
        Dim ToolStripI As ToolStripItem
        Dim ToolStripDDB As ToolStrip
        Dim oGraphTools As GraphTools
        Dim sTemp As String
        Try
            ToolStripI = oTSMI.OwnerItem
            ToolStripDDB = ToolStripI.Owner
            oGraphTools = ToolStripDDB.Tag
            sTemp = String.Empty
            ' Tags 0 to 4 are the DashStyle values set in Presentation_ToolGraph; any other Tag
            ' leaves oLineType as it was.
            Select Case CInt(oTSMI.Tag)
                Case 0
                    oGraphTools.oLineType = Drawing2D.DashStyle.Solid
                    sTemp = oRM.GetString("mn_GraphLineSolid")
                Case 1
                    oGraphTools.oLineType = Drawing2D.DashStyle.Dash
                    sTemp = oRM.GetString("mn_GraphLineDash")
                Case 2
                    oGraphTools.oLineType = Drawing2D.DashStyle.Dot
                    sTemp = oRM.GetString("mn_GraphLineDot")
                Case 3
                    oGraphTools.oLineType = Drawing2D.DashStyle.DashDot
                    sTemp = oRM.GetString("mn_GraphLineDashDot")
                Case 4
                    oGraphTools.oLineType = Drawing2D.DashStyle.DashDotDot
                    sTemp = oRM.GetString("mn_GraphLineDashDotDot")
            End Select
            ToolStripDDB.Tag = oGraphTools
            ToolStripI.Image = oTSMI.Image
            ToolStripI.Text = sTemp
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & vbNewLine & ex.StackTrace, stError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The crosshair toggles are outside the exclusive tool group, so they can be on together with
    ''' any drawing tool.
    ''' </summary>
    Private Sub Btn_Graph_RetV_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (CType(sender, ToolStripButton).CheckState = CheckState.Checked) Then
                bGraphReticuleV = True
            Else
                bGraphReticuleV = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & vbNewLine & ex.StackTrace, stError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_Graph_RetH_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (CType(sender, ToolStripButton).CheckState = CheckState.Checked) Then
                bGraphReticuleH = True
            Else
                bGraphReticuleH = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & vbNewLine & ex.StackTrace, stError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The wrappers below adapt the click-event signature to the shared routines; each passes its
    ''' own button field rather than the sender.
    ''' </summary>
    Private Sub Btn_Graph_LineV_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_LineV)
    End Sub

    Private Sub Btn_Graph_LineH_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_LineH)
    End Sub

    Private Sub Btn_Graph_LineO_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Btn_Graph_LineO)
    End Sub

    Private Sub Btn_Graph_Arrow_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_Arrow)
    End Sub

    Private Sub Btn_Graph_ChannelRaff_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_ChannelRaff)
    End Sub

    Private Sub Btn_Graph_ChannelTrend_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_ChannelTrend)
    End Sub

    Private Sub Btn_Graph_Box_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_Box)
    End Sub

    Private Sub Btn_Graph_Ellipse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_Ellipse)
    End Sub

    Private Sub Btn_Graph_Text_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_Text)
    End Sub

    Private Sub Btn_Graph_Move_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_Move)
    End Sub

    Private Sub Btn_Graph_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_Modify)
    End Sub

    Private Sub Btn_Graph_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Click(Me.Btn_Graph_Delete)
    End Sub

    ''' <summary>
    ''' This overload has the event signature, so AddressOf in Handler_ToolGraph binds to it; it
    ''' passes the form and the clicked button to the dialog overload.
    ''' </summary>
    Private Sub Btn_Graph_Font_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Font_Click(Me, CType(sender, ToolStripButton))
    End Sub

    Private Sub Btn_Graph_Color_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_Graph_Color_Click(Me, CType(sender, ToolStripButton))
    End Sub

    ''' <summary>
    ''' Passes the sender on as a menu item, so the same routine serves the five width items and the
    ''' default call in Presentation_ToolGraph.
    ''' </summary>
    Private Sub TSMI_Graph_LineWidth_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TSMI_Graph_LineWidth_Click(CType(sender, ToolStripMenuItem))
    End Sub

    ''' <summary>
    ''' Works the same way for the five dash-style items; the routine tells them apart by Tag, not
    ''' by sender identity.
    ''' </summary>
    Private Sub TSMI_Graph_LineType_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TSMI_Graph_LineType_Click(CType(sender, ToolStripMenuItem))
    End Sub


End Class
