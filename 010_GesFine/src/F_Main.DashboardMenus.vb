' Lets the user drag dashboard tiles between columns, lay out each column, add columns, and switch
' the main menu toggles on and off. While edit mode is on, MouseMove moves a tile's host form over
' ContentPanel and records its position in _panelX/_panelY. MouseUp then drops the tile into the
' FlowLayoutPanel under that position. It rewrites each affected tile's "column|order|…" entry
' under ksDashboardLineXml and calls ArrangeDashboardRow. In DashboardLayoutPanel, tile column n
' (1-based) sits at grid column (n-1)*2, with splitter panels between columns. Several menu items
' use a non-null Image as their checked state, and their settings are saved with SetXml_KeyValue.
' SharedContext.IsRunning turns off the SizeChanged re-layout while a batch of changes runs.
Imports System.Globalization
Imports System.IO
Imports Microsoft.Win32

Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class F_Main
    Inherits Form

    ''' <summary>
    ''' Moves the dragged tile by adding the pointer position to the stored panel origin and
    ''' subtracting _dragStartX/_dragStartY. It stores the new origin only when the tile stays
    ''' within bounds, so MouseUp always reads the last accepted position.
    ''' </summary>
    Public Sub Plugin_DashBoard_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            ' A non-null image on DashboardEditMenuItem marks dashboard edit mode; dragging works only then.
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso DashboardEditMenuItem.Image IsNot Nothing Then

                ' The control's own form is the tile; the form that parents it is what moves on
                ' screen and what MouseUp re-parents.
                Dim oForm As Form = DirectCast(DirectCast(sender, Control).FindForm.Parent, Form)

                Dim iCurrentPositionX As Integer
                Dim iCurrentPositionY As Integer

                ' A label reports e.X/e.Y relative to itself, so its Location is added to put the
                ' pointer in the same coordinates as the other senders.
                If TypeOf sender Is Label Then
                    iCurrentPositionX = e.X + DirectCast(sender, Label).Location.X
                    iCurrentPositionY = e.Y + DirectCast(sender, Label).Location.Y
                Else
                    iCurrentPositionX = e.X
                    iCurrentPositionY = e.Y
                End If

                ' Worked example: _panelX 100, pointer at 25, _dragStartX 10 gives 115; the tile
                ' follows the pointer with the grab offset kept.
                Dim iNewPositionX As Integer = _panelX + iCurrentPositionX - _dragStartX
                Dim iNewPositionY As Integer = _panelY + iCurrentPositionY - _dragStartY

                ' limit to the dashboard panel surface to avoid scrollbar in DashBoard
                If iNewPositionX + oForm.Width * 0.5 - PluginDashboardMarginScale >= 0 AndAlso _
                        iNewPositionX + oForm.Width * 0.5 + PluginDashboardMarginScale <= ContentPanel.Width - 3 AndAlso _
                        iNewPositionY >= 0 AndAlso _
                        iNewPositionY + 30 <= ContentPanel.Height - 4 Then

                    ' The accepted position is in ContentPanel coordinates and is converted to
                    ' screen coordinates before being assigned to the form's Location.
                    oForm.Location = ContentPanel.PointToScreen(New Point(iNewPositionX, iNewPositionY))

                    _panelX = iNewPositionX
                    _panelY = iNewPositionY
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Drops the tile on mouse release in edit mode. The target is the column under the tile's
    ''' horizontal centre, 15 pixels below its top. Stored order numbers are rewritten for the
    ''' target and origin columns; with no column found, the tile goes back to its recorded place.
    ''' </summary>
    Public Sub Plugin_DashBoard_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso DashboardEditMenuItem.Image IsNot Nothing Then

                '----

                Dim oForm As Form = DirectCast(DirectCast(sender, Control).FindForm.Parent, Form)

                ' The form's Tag is a string array whose element 0 is the key of its dashboard
                ' entry. The entry splits on '|' into column number (1-based), two-digit order and
                ' one more field.
                Dim Plugin_Line() As String = CType(oForm.Tag, String())

                Dim Plugin_DashBoardLine_Xml As String = GetXml_KeyString(XmlDocReference, _
                                                                ksDashboardLineXml, _
                                                                Plugin_Line(0))
                Dim DashBoardLine() As String = Plugin_DashBoardLine_Xml.Split("|"c)

                '----

                Dim Child_Control As Control = DashboardLayoutPanel.GetChildAtPoint(New Point(CInt(_panelX + oForm.Width / 2), _panelY + 15))

                ' A point that lands on a splitter strip, which is PluginDashboardMarginScale
                ' wide, is retried that many pixels to the left so it can hit the column beside
                ' it.
                If Not TypeOf Child_Control Is FlowLayoutPanel Then
                    Child_Control = DashboardLayoutPanel.GetChildAtPoint(New Point(CInt(_panelX + oForm.Width / 2) - PluginDashboardMarginScale, _panelY + 15))
                End If

                '----

                If TypeOf Child_Control Is FlowLayoutPanel Then

                    ' iCurrentPositionY turns the drop point into the column's own coordinates,
                    ' after allowing for the column's top and margin.
                    Dim Child_FlowLayoutPanel As FlowLayoutPanel = DirectCast(Child_Control, FlowLayoutPanel)

                    '----

                    Dim iPicture As Integer

                    '----

                    Dim iCurrentPositionY As Integer = _panelY + 15 - (Child_FlowLayoutPanel.Location.Y + PluginDashboardMarginScale)

                    '----

                    Dim bControlLocationFound As Boolean = False

                    ' The insertion index is that of the first tile whose vertical midpoint lies
                    ' below the drop point. Example: tiles at Y 0 and 110, each 100 high, and a
                    ' drop at 120 give midpoints 50 and 160, so index 1.
                    For Each oControl As Control In Child_FlowLayoutPanel.Controls

                        If oControl.Location.Y + oControl.Height / 2 > iCurrentPositionY Then
                            iPicture = Child_FlowLayoutPanel.Controls.IndexOf(oControl)
                            bControlLocationFound = True
                            Exit For
                        End If

                    Next

                    ' A drop below every tile's midpoint appends the tile at the end.
                    If bControlLocationFound = False Then
                        iPicture = Child_FlowLayoutPanel.Controls.Count
                    End If

                    '----

                    oForm.FormBorderStyle = FormBorderStyle.None
                    ' The tile becomes a borderless, opaque child again; TopLevel must be False
                    ' before a Form can be added to another control's Controls.
                    oForm.Opacity = 1
                    oForm.TopLevel = False
                    Child_FlowLayoutPanel.Controls.Add(oForm)

                    ' SetChildIndex sets the tile's position in the flow order, which decides
                    ' where it appears in the column.
                    Child_FlowLayoutPanel.Controls.SetChildIndex(oForm, iPicture)

                    '----

                    If String.Compare(CType(DashboardLayoutPanel.GetColumn(Child_FlowLayoutPanel) / 2 + 1, String), DashBoardLine(0), True) <> 0 Then 'if it is moved or not

                        ' Runs only when the target column differs from the stored one. Every tile
                        ' in the target column gets column number grid/2+1 (grid column 4 gives
                        ' column 3) and order ii+1 as two digits ("01", "02").
                        For ii As Integer = 0 To Child_FlowLayoutPanel.Controls.Count - 1

                            Dim Plugin_Info_Xml As String
                            Dim Plugin_Info() As String

                            Plugin_Line = CType(Child_FlowLayoutPanel.Controls(ii).Tag, String())
                            Plugin_Info_Xml = GetXml_KeyString(XmlDocReference, _
                                                                ksDashboardLineXml, _
                                                                Plugin_Line(0))

                            '----

                            Plugin_Info = Plugin_Info_Xml.Split("|"c)

                            '----

                            If Plugin_Info.Length > 2 Then

                                ' Only entries with at least three fields are rewritten, keeping
                                ' the third field; fields after the third are dropped, and shorter
                                ' entries are left as they are.
                                Plugin_Info(0) = CType(DashboardLayoutPanel.GetColumn(Child_FlowLayoutPanel) / 2 + 1, String)
                                Plugin_Info(1) = (ii + 1).ToString("D2")

                                SetXml_KeyValue(ksDashboardLineXml, _
                                                Plugin_Info(0) + "|" + Plugin_Info(1) + "|" + Plugin_Info(2), _
                                                Plugin_Line(0))
                            End If

                        Next

                        '----

                        Call ArrangeDashboardRow(Child_FlowLayoutPanel)

                    End If

                    '----

                    Dim Child_FlowLayoutPanel_Origin As FlowLayoutPanel = CType(DashboardLayoutPanel.GetControlFromPosition(CInt(DashBoardLine(0)) * 2 - 2, 0), FlowLayoutPanel)

                    ' The origin column is found at grid column DashBoardLine(0)*2-2 and
                    ' renumbered from 01 so its order has no gaps. When the tile stayed in the
                    ' same column, this loop is what stores its new order.
                    For ii As Integer = 0 To Child_FlowLayoutPanel_Origin.Controls.Count - 1

                        Dim Plugin_Info_Xml As String
                        Dim Plugin_Info() As String

                        Plugin_Line = CType(Child_FlowLayoutPanel_Origin.Controls(ii).Tag, String())
                        Plugin_Info_Xml = GetXml_KeyString(XmlDocReference, _
                                                            ksDashboardLineXml, _
                                                            Plugin_Line(0))

                        '----

                        Plugin_Info = Plugin_Info_Xml.Split("|"c)

                        '----

                        If Plugin_Info.Length > 2 Then

                            Plugin_Info(0) = DashBoardLine(0)
                            Plugin_Info(1) = (ii + 1).ToString("D2")

                            SetXml_KeyValue(ksDashboardLineXml, _
                                            Plugin_Info(0) + "|" + Plugin_Info(1) + "|" + Plugin_Info(2), _
                                            Plugin_Line(0))
                        End If

                    Next

                Else

                    ' With no column under the drop point, the tile goes back into its recorded
                    ' column at its recorded order, found in the Controls collection at index
                    ' (n-1)*2.
                    oForm.TopLevel = False
                    oForm.Opacity = 1

                    DashboardLayoutPanel.Controls((CInt(DashBoardLine(0)) - 1) * 2).Controls.Add(oForm)
                    DashboardLayoutPanel.Controls((CInt(DashBoardLine(0)) - 1) * 2).Controls.SetChildIndex(oForm, CInt(DashBoardLine(1)) - 1)

                End If
                '----

                Activate()
            End If

        Catch ex As Exception
            ' IsRunning is cleared so a failure does not leave SizeChanged re-layout turned off.
            SharedContext.IsRunning = False
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Re-lays out a column after a resize, except while the application is loading or a batch
    ''' operation has set IsRunning.
    ''' </summary>
    Public Sub FLP_Dashboard_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If bLoadingGesFine = False AndAlso _
            SharedContext.IsRunning = False Then
            SharedContext.MainForm.ArrangeDashboardRow(DirectCast(sender, FlowLayoutPanel))
        End If

    End Sub

    ''' <summary>
    ''' Shares the column's height among its tiles and sets their widths. Element 1 of each tile's
    ''' Tag is its height weight: 0 keeps the tile's current height, and a positive value gives it a
    ''' proportional share. SuspendLayout/ResumeLayout make the column lay out once for all these
    ''' changes.
    ''' </summary>
    Private Sub ArrangeDashboardRow(ByVal e As Windows.Forms.FlowLayoutPanel)

        Try
            If e IsNot Nothing Then

                e.SuspendLayout()

                '-----

                Dim iPercentHeight As Integer = 0
                Dim iHeightGlobal As Integer = 0

                ' iHeightGlobal is the full stacked height with margins; iPercentHeight is the
                ' part that belongs to weighted tiles, also with margins.
                For Each oCTL As Windows.Forms.Control In e.Controls
                    Dim Control_Info() As Object = CType(oCTL.Tag, Object())
                    If CType(Control_Info(1), Integer) = 0 Then
                        iHeightGlobal += oCTL.Height + PluginDashboardMarginScale
                    Else
                        iHeightGlobal += CType(Control_Info(1), Integer) + PluginDashboardMarginScale
                        iPercentHeight += CType(Control_Info(1), Integer) + PluginDashboardMarginScale
                    End If
                Next

                '-----

                Dim iScrollWidth As Integer

                '-----

                If iHeightGlobal > e.Height Then
                    ' When the tiles overflow, the column scrolls, 20 pixels are kept back for the
                    ' scrollbar, and each weighted tile takes its weight as a pixel height.
                    e.AutoScroll = True
                    iScrollWidth = 20
                    If iPercentHeight > 0 Then
                        For Each oCTL As Windows.Forms.Control In e.Controls
                            Dim Control_Info() As Object = CType(oCTL.Tag, Object())
                            If CType(Control_Info(1), Integer) > 0 Then
                                oCTL.Height = CType(Control_Info(1), Integer)
                            End If
                        Next
                    End If
                Else
                    e.AutoScroll = False
                    If iPercentHeight > 0 Then
                        For Each oCTL As Windows.Forms.Control In e.Controls
                            Dim Control_Info() As Object = CType(oCTL.Tag, Object())
                            If CType(Control_Info(1), Integer) > 0 Then
                                ' The space left after fixed tiles,
                                ' e.Height-(iHeightGlobal-iPercentHeight), is shared in proportion
                                ' to weight plus margin. Example: height 600, margin 10, a fixed
                                ' tile of 190, and weights 100 and 200 give 400 to share. The
                                ' tiles get CInt(137.5)-10=128 and CInt(262.5)-10=252, which fills
                                ' exactly 600.
                                oCTL.Height = CInt(((e.Height - iHeightGlobal + iPercentHeight) * (CType(Control_Info(1), Integer) + PluginDashboardMarginScale)) / iPercentHeight) - PluginDashboardMarginScale
                            End If
                        Next
                    End If
                End If

                '-----

                For Each oCTL As Windows.Forms.Control In e.Controls
                    ' Every tile spans the column width minus the scrollbar allowance; the width
                    ' is assigned again if reading it back gives a different value.
                    oCTL.Width = e.Width - iScrollWidth
                    If oCTL.Width <> e.Width - iScrollWidth Then
                        oCTL.Width = e.Width - iScrollWidth
                    End If
                Next

                '-----

                e.ResumeLayout()

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a LicenseForm through its Open method; errors are shown in the common error dialog.
    ''' </summary>
    Private Sub OpenListForm(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Dim Frm As LicenseForm = New LicenseForm()
            Frm.Open()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Switches auto-start; a null AutoStartMenuItem.Image means it is off now. Turning it on
    ''' writes ksProfil under ksKeyRegWindows for the current user, only when the database file's
    ''' folder differs from the startup folder.
    ''' </summary>
    Private Sub ToggleAutoStart(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim oRegKey As RegistryKey = Nothing

        Try

            oRegKey = Registry.CurrentUser.OpenSubKey(ksKeyRegWindows, RegistryKeyPermissionCheck.ReadWriteSubTree)
            Dim oComSys As New ComSystem

            '-----

            If AutoStartMenuItem.Image Is Nothing Then

                If stPathFileDB IsNot Nothing AndAlso _
                    stPathFileDB <> String.Empty AndAlso _
                    Path.GetDirectoryName(stPathFileDB) <> Application.StartupPath Then
                    ' The registry value points to ksMainGesFineExeFile in the current directory,
                    ' not the startup path.
                    oRegKey.SetValue(ksProfil, Path.Combine(System.Environment.CurrentDirectory, ksMainGesFineExeFile))
                End If

                Dim sError As String = String.Empty
                ' The checked image is set only when RunProcess returns True; otherwise the
                ' message it put in sError is shown.
                Dim bRetValue As Boolean = oComSys.RunProcess(Path.Combine(Environment.CurrentDirectory, ksMainGesFineExeFile), _
                                                                    String.Empty, _
                                                                    sError)

                If bRetValue = True Then
                    AutoStartMenuItem.Image = oIcon.ImageList_generic.Images(iIconDefault)
                Else
                    oMsg.ShowDialog(sError, oRM.GetString(ksErrorStartExe), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                If stPathFileDB IsNot Nothing AndAlso _
                    stPathFileDB <> String.Empty AndAlso _
                    Path.GetDirectoryName(stPathFileDB) <> Application.StartupPath Then
                    ' The False argument makes DeleteValue do nothing when the value is missing,
                    ' instead of throwing.
                    oRegKey.DeleteValue(ksProfil, False)
                End If
                ' Turning it off also passes the exe name to KillProcess and clears the checked
                ' image.
                oComSys.KillProcess(ksMainGesFineExeFile)
                AutoStartMenuItem.Image = Nothing
            End If

            '-----

            If oRegKey IsNot Nothing Then oRegKey.Close()
            ' Setting the reference to Nothing after closing means the Finally block does not
            ' close the key again; Finally still closes it when an exception skips this point.
            oRegKey = Nothing

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
            If oRegKey IsNot Nothing Then oRegKey.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Flips the stored ksFullScreenXml flag, and the menu image mirrors the new value; only the
    ''' setting and the icon change here.
    ''' </summary>
    Private Sub ToggleFullScreen(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If GetXml_KeyBoolean(XmlDocReference, ksFullScreenXml) = True Then
                FullScreenMenuItem.Image = Nothing
                SetXml_KeyValue(ksFullScreenXml, False)
            Else
                FullScreenMenuItem.Image = oIcon.ImageList_generic.Images(iIconDefault)
                SetXml_KeyValue(ksFullScreenXml, True)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Flips ksMenuMaximized and collapses or expands MainSplitContainer.Panel1 to match. Text,
    ''' icon and shortcut also switch: Ctrl+Right while collapsed, Ctrl+Left while expanded.
    ''' </summary>
    Private Sub ToggleMenuPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            '-----

            If GetXml_KeyBoolean(XmlDocReference, ksMenuMaximized) = True Then
                MenuPanelMenuItem.Text = oRM.GetString(ksMenu_Hide)
                MenuPanelMenuItem.Image = oIcon.ImageList_generic.Images(iIconSearch)
                MenuPanelMenuItem.ShortcutKeys = Keys.Control Or Keys.Right
                SetXml_KeyValue(ksMenuMaximized, False)
                MainSplitContainer.Panel1Collapsed = True
            Else
                MenuPanelMenuItem.Text = oRM.GetString(ksMenu_Show)
                MenuPanelMenuItem.ShortcutKeys = Keys.Control Or Keys.Left
                MenuPanelMenuItem.Image = oIcon.ImageList_generic.Images(iIconSearch24)
                SetXml_KeyValue(ksMenuMaximized, True)
                MainSplitContainer.Panel1Collapsed = False
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Flips the stored flag in the ksList section and shows or hides row 0 of SelectLayoutPanel.
    ''' Hiding sets the row height to 0; showing restores it from a stored integer.
    ''' </summary>
    Private Sub ToggleHeaderRow(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If GetXml_KeyBoolean(XmlDocReference, ksList, StringDecoder.DecodeString(-1934101785)) = True Then
                DisplayBookmarkMenuItem.Image = Nothing
                SetXml_KeyValue(ksList, False, StringDecoder.DecodeString(-1934101785))
                SharedContext.MainForm.SelectLayoutPanel.RowStyles(0).Height = 0
                Exit Sub
            Else
                DisplayBookmarkMenuItem.Image = oIcon.ImageList_generic.Images(iIconDefault)
                SetXml_KeyValue(ksList, True, StringDecoder.DecodeString(-1934101785))
                SharedContext.MainForm.SelectLayoutPanel.RowStyles(0).Height = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934101136), StringDecoder.DecodeString(-1934101785))
                ' Showing the row also forces the menu panel open, applying the same state as
                ' ToggleMenuPanel's expanded branch.
                If GetXml_KeyBoolean(XmlDocReference, ksMenuMaximized) = False Then
                    SetXml_KeyValue(ksMenuMaximized, True)
                    SharedContext.MainForm.MenuPanelMenuItem.Text = oRM.GetString(ksMenu_Show)
                    SharedContext.MainForm.MainSplitContainer.Panel1Collapsed = False
                    SharedContext.MainForm.MenuPanelMenuItem.ShortcutKeys = Keys.Control Or Keys.Left
                    SharedContext.MainForm.MenuPanelMenuItem.Image = oIcon.ImageList_generic.Images(iIconSearch24)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Switches dashboard edit mode, which the drag handlers check through
    ''' DashboardEditMenuItem.Image. It enables or disables the column menu items to match and
    ''' passes the new state to each dashboard plug-in.
    ''' </summary>
    Private Sub ToggleCursorMode(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Dim bEnable As Boolean

            '-----

            If DashboardEditMenuItem.Image Is Nothing Then
                DashboardEditMenuItem.Image = oIcon.ImageList_generic.Images(iIconDefault)
                AddColumnMenuItem.Enabled = True
                RemoveColumnMenuItem.Enabled = True
                bEnable = True
            Else
                DashboardEditMenuItem.Image = Nothing
                AddColumnMenuItem.Enabled = False
                RemoveColumnMenuItem.Enabled = False
                bEnable = False
            End If

            '-----

            Dim rows() As DataRow
            ' The Select on the shared plug-in table runs under oLock_T_Plugin; the returned rows
            ' are used after the lock is released.
            SyncLock (oLock_T_Plugin)
                rows = oDataSetMain.Tables(sTablePlugin).Select("Type=" & CType(eGesFineClass.ePluginType.DashBoard, String))
            End SyncLock

            Dim Row As DataRow
            For Each Row In rows

                ' Only dashboard plugins are told the new edit mode.
                ' The plug-in table holds the object of a tile once made; one not made yet is not shown.
                If TypeOf Row(sCTProperty) Is PluginUIInterface.IPlugin Then DirectCast(Row(sCTProperty), PluginUIInterface.IPlugin).ChangeCursor(bEnable)

            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one tile column as two grid columns: a fixed-width splitter column and a percent-width
    ''' column holding a new FlowLayoutPanel. (ColumnCount+1)/2 is the current number of tile
    ''' columns, so adding stops at 9.
    ''' </summary>
    Private Sub AddDashboardColumn(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Dim dTotal As Double
            Dim dWidth_Temp As Double

            If CType((DashboardLayoutPanel.ColumnCount + 1) / 2, Double) < 9 Then

                ' IsRunning stays True while columns change so FLP_Dashboard_SizeChanged does not
                ' re-lay out each column part-way; every column is arranged at the end.
                SharedContext.IsRunning = True

                DashboardLayoutPanel.ColumnCount = DashboardLayoutPanel.ColumnCount + 1

                DashboardLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, PluginDashboardMarginScale))

                Dim oSplitter As New Panel
                oSplitter.Margin = New Padding(0)
                oSplitter.Size = New Size(PluginDashboardMarginScale, DashboardLayoutPanel.Height)
                oSplitter.Dock = DockStyle.Left
                oSplitter.Cursor = Cursors.VSplit

                ' The splitter gets its mouse handlers so it can be dragged to resize the columns
                ' next to it.
                AddHandler oSplitter.MouseDown, AddressOf Panel_DashBoardSeparator_MouseDown
                AddHandler oSplitter.MouseMove, AddressOf Panel_DashBoardSeparator_MouseMove
                AddHandler oSplitter.MouseUp, AddressOf Panel_DashBoardSeparator_MouseUp

                DashboardLayoutPanel.Controls.Add(oSplitter, DashboardLayoutPanel.ColumnCount - 1, 0)

                Dim sTemp As String = String.Empty
                For ii As Integer = 0 To DashboardLayoutPanel.ColumnCount - 1
                    If DashboardLayoutPanel.ColumnStyles(ii).SizeType = SizeType.Percent Then
                        ' Existing percent columns shrink by k/(k+1), where k is the old column
                        ' count. Example: two columns at 50 become 33.33 each, and the new column
                        ' takes 100-66.66, about 33.34.
                        dWidth_Temp = Math.Round(DashboardLayoutPanel.ColumnStyles(ii).Width * (1 - 100.0 / ((DashboardLayoutPanel.ColumnCount / 2) + 1) / 100), 2)
                        DashboardLayoutPanel.ColumnStyles(ii).Width = CSng(dWidth_Temp)
                        dTotal += dWidth_Temp
                        If sTemp = String.Empty Then
                            ' Widths are written with the invariant culture so the stored
                            ' "33.33|33.33|33.34" list always uses '.' whatever the locale.
                            sTemp = dWidth_Temp.ToString(CultureInfo.InvariantCulture)
                        Else
                            sTemp += "|" + dWidth_Temp.ToString(CultureInfo.InvariantCulture)
                        End If
                    End If
                Next

                DashboardLayoutPanel.ColumnCount = DashboardLayoutPanel.ColumnCount + 1

                DashboardLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, CSng(100 - dTotal)))
                sTemp += "|" + (100 - dTotal).ToString(CultureInfo.InvariantCulture)

                '-----

                Dim oFlowLayoutPanel As New FlowLayoutPanel
                oFlowLayoutPanel.Margin = New Padding(0)
                oFlowLayoutPanel.FlowDirection = FlowDirection.LeftToRight
                oFlowLayoutPanel.AutoScroll = False
                oFlowLayoutPanel.Dock = DockStyle.Fill

                AddHandler oFlowLayoutPanel.SizeChanged, AddressOf FLP_Dashboard_SizeChanged

                DashboardLayoutPanel.Controls.Add(oFlowLayoutPanel, DashboardLayoutPanel.ColumnCount - 1, 0)

                ' After the second increment ColumnCount is odd, so (ColumnCount+1)/2 is the new
                ' column count and ii*2-2 is each column's grid index.
                For ii As Integer = 1 To CInt((DashboardLayoutPanel.ColumnCount + 1) / 2)
                    ArrangeDashboardRow(DirectCast(DashboardLayoutPanel.GetControlFromPosition(ii * 2 - 2, 0), FlowLayoutPanel))
                Next

                SharedContext.IsRunning = False

                '-----

                SetXml_KeyValue(ksDashboardPercentXml, sTemp)

            Else
                ' At the limit, only an information message is shown and the layout is left
                ' unchanged.
                oMsg.ShowDialog(oRM.GetString(ksDashBoard_Arbitrary_Limit), oRM.GetString(ksInformation), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            SharedContext.IsRunning = False
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, sName_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

End Class
