' Sets up the main window's localized text, icons, fonts and sizes, and handles its interactive
' layout: picking the poll interval, moving the plugin splitter, dragging dashboard column
' separators and detaching dashboard plugins into floating windows. Translate_F_Main and
' Presentation_F_Main return True on success and False as soon as any step throws, which leaves
' the later steps undone. Settings are read and written with SetXml_KeyValue and GetXml_KeyInteger
' under keys returned by StringDecoder.DecodeString. The three separator handlers make up one
' drag: MouseDown stores the column, start X and bounds in the panel's Tag and in the _panelX and
' _dragStartX fields, MouseMove reads them to move the panel, and MouseUp turns the final offset
' into new column percentages and saves them. Each event handler shows any exception in oMsg with
' its stack trace instead of rethrowing it.
Imports GesFineBdd.BddMod
Imports PluginUIInterface

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

#Region "Private Variable"

#End Region

    ''' <summary>
    ''' Sets each menu item's caption and tooltip from the resource manager oRM. Each lookup key
    ''' comes from StringDecoder.DecodeString. The assignments run in order, so if one throws, the
    ''' items after it keep their earlier text and the function returns False.
    ''' </summary>
    Public Function Translate_F_Main() As Boolean
        Try

            MainForm.FileMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216600))
            MainForm.QuitMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216680))
            MainForm.QuitMenuItem.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934216643))
            MainForm.LicenseMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216495))
            MainForm.LicenseMenuItem.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934216456))
            MainForm.FullScreenMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216552))
            MainForm.FullScreenMenuItem.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934216563))
            MainForm.FullScreenMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216521))
            MainForm.ViewMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216537))
            MainForm.DisplayBookmarkMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215864))
            MainForm.DashboardMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215819))
            MainForm.DashboardEditMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215919))
            MainForm.AddColumnMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215886))
            MainForm.RemoveColumnMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215735))
            MainForm.MenuEntry41.Text = oRM.GetString(StringDecoder.DecodeString(-1934215700))
            MainForm.DatabaseMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215806))
            MainForm.ImportDatabaseFromMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215756))
            MainForm.ImportDatabaseToMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216100))
            MainForm.ImportMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216124))
            MainForm.ImportCurrencyMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216074))
            MainForm.ImportPriceMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216176))
            MainForm.ImportPriceLiveMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216135))
            MainForm.ImportPriceFileMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216158))
            MainForm.ImportCurrencyFileMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215992))
            MainForm.ToolsMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215939))
            MainForm.FormatDetailMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934110033))
            MainForm.SourceEditorMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215964))
            MainForm.CurrencyMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934155313))
            MainForm.ColorMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934160217))
            MainForm.NewDatabaseMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216059))
            MainForm.SetupMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934216010))
            MainForm.ShowHelpMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215335))
            MainForm.CheckUpdatesMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934107828))
            MainForm.WebsiteMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215351))
            MainForm.DonateMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215301))
            MainForm.AboutMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934215315))
            MainForm.StatusLabelFour.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934215396))
            MainForm.Interval10MenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934103945))
            MainForm.Interval20MenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934104046))
            MainForm.Interval30MenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934104013))
            ' The toolbar caption is padded with SpaceEx(4) on both sides, so the label shows the
            ' translated text with four spaces around it.
            MainForm.ToolBarLabel.Text = SpaceEx(4) & oRM.GetString(StringDecoder.DecodeString(-1934217135)) & SpaceEx(4)

            Translate_F_Main = True
        Catch ex As Exception
            Translate_F_Main = False
        End Try
    End Function

    ''' <summary>
    ''' Applies the shared icon and font to the main form, sets the control widths from the scale
    ''' values, checks one registry value, and assigns menu images by key from the shared image
    ''' lists. The final toolbar font depends on oFontMain, so that font has to be set before this
    ''' runs.
    ''' </summary>
    Public Function Presentation_F_Main() As Boolean
        Try

            MainForm.Icon = oIconLogoGesFine
            MainForm.Font = oFontMain

            ' Width is 13/6 of the current auto-scale width. For example, a scale width of 7 gives
            ' 13*7/6 ≈ 15.17, which is stored as 15 pixels.
            MainForm.HistoryComboBox.Width = 13 * MainForm.CurrentAutoScaleDimensions.Width / 6
            MainForm.StatusLabelOne.Width = StatusMainTS1Scale
            MainForm.StatusLabelTwo.Width = StatusMainTS2Scale
            MainForm.StatusLabelThree.Width = StatusMainTS3Scale

            Dim Key As Microsoft.Win32.RegistryKey
            ' OpenSubKey returns Nothing when the subkey is absent, and the check below then skips
            ' the write. The ReadWriteSubTree permission is needed for the SetValue call.
            Key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringDecoder.DecodeString(-1934215368), Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
            If Key IsNot Nothing Then
                ' GetValue falls back to String.Empty when the value is missing, so a missing
                ' value also counts as different. The value is written as a string only when it
                ' does not already match.
                If Key.GetValue(StringDecoder.DecodeString(-1934215387), String.Empty).ToString <> StringDecoder.DecodeString(-1934215222) Then
                    Key.SetValue(StringDecoder.DecodeString(-1934215387), StringDecoder.DecodeString(-1934215222), Microsoft.Win32.RegistryValueKind.String)
                End If
            End If

            MainForm.FullScreenMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215176))
            MainForm.ImportDatabaseFromMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215188))
            MainForm.ImportDatabaseToMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215278))
            MainForm.ImportPriceMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215240))
            MainForm.ImportCurrencyMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215259))
            MainForm.ImportPriceFileMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934109431))
            ' Both file import items use the same image key, so they show the same picture.
            MainForm.ImportCurrencyFileMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934109431))
            MainForm.FormatDetailMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934100329))
            MainForm.SourceEditorMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215613))
            MainForm.CurrencyMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934108935))
            MainForm.ColorMenuItem.Image = oIcon.ImageList_edit.Images.Item(StringDecoder.DecodeString(-1934215575))
            MainForm.SetupMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215650))
            MainForm.ShowHelpMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215675))
            MainForm.AboutMenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215639))
            MainForm.HistoryBackMenuItem.Image = oIcon.ImageList_nav.Images.Item(StringDecoder.DecodeString(-1934215459))
            MainForm.HistoryForwardMenuItem.Image = oIcon.ImageList_nav.Images.Item(StringDecoder.DecodeString(-1934215483))
            MainForm.MenuEntry39.ForeColor = GesFineBdd.GesFineColor.ColorTextControl
            MainForm.StatusLabelFour.Image = oIcon.ImageList_connection.Images.Item(StringDecoder.DecodeString(-1934215447))
            MainForm.Interval10MenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215521))
            MainForm.Interval20MenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934215494))

            MainForm.Interval30MenuItem.Image = oIcon.ImageList_generic.Images.Item(StringDecoder.DecodeString(-1934218917))


            ' Keeps the second splitter panel at least 500 pixels wide.
            MainForm.MainSplitContainer.Panel2MinSize = 500

            ' Builds a new font one point larger than the main font, keeping its existing style
            ' and adding Bold.
            MainForm.ToolBarLabel.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size + 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            Presentation_F_Main = True
        Catch ex As Exception
            Presentation_F_Main = False
        End Try
    End Function

    ''' <summary>
    ''' Handles the 10-minute interval choice. It copies that item's image and caption to the
    ''' interval button, saves 10 to the settings, and resets the poll timer from the saved value.
    ''' </summary>
    Private Sub SelectInterval10(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateIntervalButton.Image = Interval10MenuItem.Image
            MainForm.UpdateIntervalButton.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934103970)) & Environment.NewLine & StringDecoder.DecodeString(-1934103937) & SpaceEx(1) & oRM.GetString(StringDecoder.DecodeString(-1934103945))
            ' The value is saved before the timer is set because the next line reads it back from
            ' XmlDocReference instead of using the literal.
            SetXml_KeyValue(StringDecoder.DecodeString(-1934104413), 10, String.Empty)

            ' Converts minutes to milliseconds, so 10 becomes 10*60*1000 = 600000.
            PollTimer.Interval = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty) * 60 * 1000

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as SelectInterval10 but for 20 minutes, which gives a timer interval of
    ''' 20*60*1000 = 1200000 ms.
    ''' </summary>
    Private Sub SelectInterval20(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateIntervalButton.Image = Interval20MenuItem.Image
            MainForm.UpdateIntervalButton.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934103970)) & Environment.NewLine & StringDecoder.DecodeString(-1934103937) & SpaceEx(1) & oRM.GetString(StringDecoder.DecodeString(-1934104046))
            SetXml_KeyValue(StringDecoder.DecodeString(-1934104413), 20, String.Empty)

            PollTimer.Interval = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty) * 60 * 1000

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as SelectInterval10 but for 30 minutes, which gives a timer interval of
    ''' 30*60*1000 = 1800000 ms.
    ''' </summary>
    Private Sub SelectInterval30(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateIntervalButton.Image = Interval30MenuItem.Image
            MainForm.UpdateIntervalButton.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934103970)) & Environment.NewLine & StringDecoder.DecodeString(-1934103937) & SpaceEx(1) & oRM.GetString(StringDecoder.DecodeString(-1934104013))
            SetXml_KeyValue(StringDecoder.DecodeString(-1934104413), 30, String.Empty)

            PollTimer.Interval = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty) * 60 * 1000

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the main splitter moves: saves the new distance and makes the plugin rows in
    ''' SelectLayoutPanel lay out again.
    ''' </summary>
    Private Sub OnPluginSplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        Try

            ' The new splitter distance is saved first, so it is kept even if the relayout below
            ' throws.
            SetXml_KeyValue(StringDecoder.DecodeString(-1934102510), MainSplitContainer.SplitterDistance, String.Empty)

            ' The panel stays hidden while its rows are changed one by one, and it is shown again
            ' only at the end of the try block. If an error occurs, it is left hidden.
            SelectLayoutPanel.Hide()

            Dim IsZero As Boolean = False

            ' Only rows with an absolute size are touched. Setting SizeType to Percent and then
            ' back to Absolute marks each row style as changed without changing its final type.
            For i As Integer = 0 To SelectLayoutPanel.RowStyles.Count - 1

                If SelectLayoutPanel.RowStyles(i).SizeType = Windows.Forms.SizeType.Absolute Then
                    IsZero = False
                    ' A row with height 0 temporarily gets PluginSelectHeightScale during the
                    ' toggle and is set back to 0 afterwards. Because of this, the row stays at
                    ' zero height once the loop ends.
                    If SelectLayoutPanel.RowStyles(i).Height = 0 Then
                        IsZero = True
                        SelectLayoutPanel.RowStyles(i).Height = PluginSelectHeightScale
                    End If
                    SelectLayoutPanel.RowStyles(i).SizeType = Windows.Forms.SizeType.Percent
                    SelectLayoutPanel.RowStyles(i).SizeType = Windows.Forms.SizeType.Absolute
                    If IsZero Then
                        SelectLayoutPanel.RowStyles(i).Height = 0
                    End If
                End If

            Next

            Dim CurrentDataRowArray() As DataRow
            SyncLock oLock_T_Plugin
                ' The lock covers only the DataTable.Select call. The loop below works on the
                ' returned DataRow array outside the lock. The filter is a decoded prefix followed
                ' by "0".
                CurrentDataRowArray = oDataSetMain.Tables(StringDecoder.DecodeString(-1934142864)).Select(StringDecoder.DecodeString(-1934101887) & CStr(0))
            End SyncLock

            For Each CurrentDataRow As DataRow In CurrentDataRowArray
                ' Each matching row holds its plugin object in one column, which is cast to
                ' IPlugin and asked for ReturnControl(0). An item that is not an IPlugin throws
                ' and ends the loop.
                DirectCast(CurrentDataRow.Item(StringDecoder.DecodeString(-1934159549)), IPlugin).ReturnControl(0)
            Next

            SelectLayoutPanel.Show()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a separator drag with the left button. The separator must be in row 0 with a control
    ''' on each side, in columns column-1 and column+1. Without those neighbours,
    ''' GetControlFromPosition returns Nothing and the exception goes to oMsg.
    ''' </summary>
    Public Sub Panel_DashBoardSeparator_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim CurrentSplitPanel As Panel = DirectCast(sender, Panel)

                Dim _currentColumn As Integer = DashboardLayoutPanel.GetColumn(CurrentSplitPanel)
                Dim _tmpInt1 As Integer = CurrentSplitPanel.Location.X
                Dim _tmpInt2 As Integer = DashboardLayoutPanel.GetControlFromPosition(_currentColumn - 1, 0).Location.X
                ' min is the distance from the left neighbour's X to the separator's X. For
                ' example, a separator at 300 and a left control at 100 give min = 200.
                Dim min As Integer = _tmpInt1 - _tmpInt2
                Dim _tmpFLP As Control = DashboardLayoutPanel.GetControlFromPosition(_currentColumn + 1, 0)
                _tmpInt2 = _tmpFLP.Location.X
                Dim _tmpInt3 As Integer = _tmpInt2 + _tmpFLP.Width
                _tmpInt1 = _tmpInt3 - CurrentSplitPanel.Location.X
                ' max runs from the separator to the right edge of the right neighbour, less the
                ' margin. For example, a right control at 310 that is 290 wide ends at 600, and
                ' 600-300 minus a margin of 10 gives 290.
                Dim max As Integer = _tmpInt1 - PluginDashboardMarginScale

                Me._panelX = CurrentSplitPanel.Location.X
                Me._dragStartX = e.Location.X

                ' The Tag carries {column, start X, min, max} to MouseMove and MouseUp. Both
                ' handlers cast it back to Integer() and read it by index.
                CurrentSplitPanel.Tag = New Integer() {_currentColumn, Me._panelX, min, max}

                ' The panel is undocked and sized by hand so it can be placed freely at the top
                ' margin while it is dragged.
                CurrentSplitPanel.Dock = DockStyle.None
                CurrentSplitPanel.Height = DashboardLayoutPanel.Height - PluginDashboardMarginScale

                CurrentSplitPanel.Location = New Point(Me._panelX, PluginDashboardMarginScale)

                ' A 50% hatch image over the control colour makes the dragged separator look
                ' different while it moves.
                Dim bmp As New Bitmap(CurrentSplitPanel.Width, CurrentSplitPanel.Height, Imaging.PixelFormat.Format32bppArgb)
                Dim g As Graphics = Graphics.FromImage(bmp)

                g.FillRectangle(New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent50, SystemColors.Control), New Rectangle(0, 0, CurrentSplitPanel.Width, CurrentSplitPanel.Height))
                g.Dispose()
                CurrentSplitPanel.BackgroundImage = bmp

                ' Adding the panel to ContentPanel takes it out of DashboardLayoutPanel, because a
                ' control has only one parent. BringToFront then draws it above the columns.
                ContentPanel.Controls.Add(CurrentSplitPanel)
                CurrentSplitPanel.BringToFront()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the separator panel during a left-button drag, but only inside the bounds that
    ''' MouseDown stored in its Tag.
    ''' </summary>
    Public Sub Panel_DashBoardSeparator_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim CurrentSplitPanel As Panel = DirectCast(sender, Panel)
                Dim _tmpIntA() As Integer = DirectCast(CurrentSplitPanel.Tag, Integer())

                Dim oldX As Integer = _tmpIntA(1)
                Dim min As Integer = _tmpIntA(2)
                Dim max As Integer = _tmpIntA(3)

                ' e.X is relative to the panel, which itself moves. Adding it to the current
                ' _panelX and subtracting the start offset keeps the grab point under the cursor.
                Dim newX As Integer = Me._panelX + e.X - Me._dragStartX

                ' Leaves 25 pixels at each end. With oldX 300, min 200 and max 290, a move is
                ' accepted only when 125 < newX < 565. Moves outside that range are ignored and
                ' the panel stays at its last accepted spot.
                If newX > oldX - min + 25 AndAlso newX < oldX + max - 25 Then
                    CurrentSplitPanel.Location = New Point(newX, PluginDashboardMarginScale)

                    Me._panelX = newX
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the drag by resizing the two neighbouring percentage columns, putting the separator
    ''' back into its column, rearranging both rows and saving all column widths.
    ''' </summary>
    Public Sub Panel_DashBoardSeparator_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim CurrentSplitPanel As Panel = DirectCast(sender, Panel)
                Dim _tmpIntA() As Integer = DirectCast(CurrentSplitPanel.Tag, Integer())

                Dim column As Integer = _tmpIntA(0)
                Dim oldX As Integer = _tmpIntA(1)
                Dim min As Integer = _tmpIntA(2)

                ' The two widths are added together first, so the right column can take whatever
                ' is left and their total stays the same.
                Dim WidthSum = DashboardLayoutPanel.ColumnStyles(column - 1).Width + DashboardLayoutPanel.ColumnStyles(column + 1).Width

                DashboardLayoutPanel.SuspendLayout()
                ' IsRunning stays True while the column styles are changed. The catch block resets
                ' it so it is never left set after an error.
                IsRunning = True

                ' Scales the left width by how far the panel moved compared with the left column's
                ' pixel span min, rounded to two decimals. For example, a width of 40 with oldX
                ' 300, panel X 350 and min 200 gives 40*1.25 = 50.
                DashboardLayoutPanel.ColumnStyles(column - 1).Width = Math.Round(DashboardLayoutPanel.ColumnStyles(column - 1).Width * (1 + (Me._panelX - oldX) / min), 2)
                ' Continuing the example: with a sum of 70 and a new left width of 50, the right
                ' column becomes 20.
                DashboardLayoutPanel.ColumnStyles(column + 1).Width = WidthSum - DashboardLayoutPanel.ColumnStyles(column - 1).Width


                IsRunning = False

                ' Adding the panel back at its column takes it out of ContentPanel. It is docked
                ' left again and its hatch image is removed.
                DashboardLayoutPanel.Controls.Add(CurrentSplitPanel, column, 0)
                CurrentSplitPanel.Dock = DockStyle.Left
                CurrentSplitPanel.BackgroundImage = Nothing

                ' Both neighbouring rows are rearranged before ResumeLayout, so their contents fit
                ' the new widths in a single layout pass.
                Me.ArrangeDashboardRow(DirectCast(DashboardLayoutPanel.GetControlFromPosition(column - 1, 0), FlowLayoutPanel))
                Me.ArrangeDashboardRow(DirectCast(DashboardLayoutPanel.GetControlFromPosition(column + 1, 0), FlowLayoutPanel))
                DashboardLayoutPanel.ResumeLayout()

                Dim SetVal As String = String.Empty
                ' Joins the width of every percentage column, in column order, with the decoded
                ' separator. The invariant culture keeps the decimal mark the same whatever the
                ' user's locale is.
                For _i As Integer = 0 To DashboardLayoutPanel.ColumnCount - 1
                    If DashboardLayoutPanel.ColumnStyles(_i).SizeType = SizeType.Percent Then
                        If SetVal = String.Empty Then
                            SetVal = DashboardLayoutPanel.ColumnStyles(_i).Width.ToString(System.Globalization.CultureInfo.InvariantCulture)
                        Else
                            SetVal &= StringDecoder.DecodeString(-1934160325) & DashboardLayoutPanel.ColumnStyles(_i).Width.ToString(System.Globalization.CultureInfo.InvariantCulture)
                        End If
                    End If
                Next
                SetXml_KeyValue(StringDecoder.DecodeString(-1934159503), SetVal, String.Empty)
            End If
        Catch ex As Exception
            IsRunning = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches a plugin panel from its dashboard row into a floating tool window. It acts only on
    ''' a left click, while DashboardEditMenuItem shows an image, and when the plugin's form sits in a
    ''' FlowLayoutPanel.
    ''' </summary>
    Public Sub Plugin_DashBoard_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If DashboardEditMenuItem.Image IsNot Nothing Then
                    ' The sender's own form is hosted inside another form, and that outer form is
                    ' the one detached. A sender whose form has no parent Form makes the cast
                    ' fail, and the error is shown by oMsg.
                    Dim CurrentForm As Form = DirectCast(DirectCast(sender, Control).FindForm.Parent, Form)

                    If TypeOf CurrentForm.Parent Is Windows.Forms.FlowLayoutPanel Then
                        Dim CurrentFlp As Windows.Forms.FlowLayoutPanel = DirectCast(CurrentForm.Parent, Windows.Forms.FlowLayoutPanel)
                        ' A label reports mouse positions relative to itself, so its Location is
                        ' added to give an offset within its container.
                        If TypeOf sender Is Windows.Forms.Label Then
                            Me._dragStartX = e.Location.X + DirectCast(sender, Label).Location.X
                            Me._dragStartY = e.Location.Y + DirectCast(sender, Label).Location.Y
                        Else
                            Me._dragStartX = e.Location.X
                            Me._dragStartY = e.Location.Y
                        End If
                        Me._panelX = CurrentFlp.Location.X
                        ' The floating window starts at the row's X, and its Y is the row's Y plus
                        ' the form's offset plus the margin, both relative to ContentPanel.
                        Me._panelY = CurrentFlp.Location.Y + CurrentForm.Location.Y + PluginDashboardMarginScale


                        ' The form is hidden, detached from the row, and then made a top-level
                        ' tool window at 85% opacity. It is shown again only after these changes.
                        CurrentFlp.SuspendLayout()
                        CurrentForm.Visible = False
                        CurrentForm.Parent = Nothing
                        ' The position is converted to screen coordinates because a top-level form
                        ' is placed on the screen, not inside ContentPanel.
                        CurrentForm.Location = ContentPanel.PointToScreen(New Point(Me._panelX, Me._panelY))
                        CurrentForm.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                        CurrentForm.TopLevel = True
                        CurrentForm.Opacity = 0.85
                        CurrentForm.Visible = True

                        ' Rearranges the row after the form has left it, so the remaining plugins
                        ' close up the gap before layout resumes.
                        ArrangeDashboardRow(CurrentFlp)
                        CurrentFlp.ResumeLayout()

                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


End Class
