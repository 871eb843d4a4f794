' Handles the events of the notification window. It supplies DgvWait's cell values, images,
' colours and one column's tooltips from the NotificationsHolder table, and it reacts to the
' close, refresh, move, archive, launch, setup and exit buttons. Close and refresh follow the same
' sequence: stop TimClear, mark NotifyState closed, leave move mode and remember the tray icon,
' then either ShowAlert after Load_Data succeeds or UpdateNotifyIcon after it fails. bn_move_Click
' sets bMoveMode, close and refresh clear it, and the drag handlers save the window position only
' while it is set. Handlers trap their exceptions and show the message and stack trace through
' oMsg.
Option Strict Off
Option Explicit On

Imports GesFineClass
Imports System.Windows.Forms
Imports System.Text
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form location captured when a left-button drag starts, then updated after each move so the
    ''' next offset is measured from the new position.
    ''' </summary>
    Private iFormX As Integer
    Private iFormY As Integer
    ''' <summary>
    ''' Mouse position, relative to the pressed control, at the start of the drag.
    ''' </summary>
    Private iMouseX As Integer
    Private iMouseY As Integer
    ''' <summary>
    ''' True between entering move mode in bn_move_Click and a close, refresh or second move click;
    ''' MoveForm_MouseUp persists the position only while it is set.
    ''' </summary>
    Private bMoveMode As Boolean
    ''' <summary>
    ''' Set on left-button press and cleared on a left-button release made in move mode.
    ''' </summary>
    Private bMoving As Boolean
    Private bRefreshRequested As Boolean

    ''' <summary>
    ''' Supplies each cell's value from the table "NotificationsHolder", with grid row N read from table row N. A row
    ''' index past the table's end leaves the cell untouched.
    ''' </summary>
    Private Sub dt_CellFormatting(ByVal e As Object, ByVal ds As System.Windows.Forms.DataGridViewCellValueEventArgs)

        ' Stays at its default Color value if the cy column holds anything other than 1, 2 or 3,
        ' and that value is still assigned to the row's ForeColor.
        Dim dColor As Color
        Dim drListe As DataRow
        Dim oEx As Exception

        ' The catch reuses the oEx declared above instead of declaring a new variable.
        Try

            If (oDataSetMain.Tables("NotificationsHolder") IsNot Nothing) Then

                If (ds.RowIndex < oDataSetMain.Tables("NotificationsHolder").Rows.Count) Then

                    drListe = oDataSetMain.Tables("NotificationsHolder").Rows(ds.RowIndex)

                    ' Dispatches on the column's name, so a column that matches none of these
                    ' cases gets no value.
                    Select Case DgvWait.Columns(ds.ColumnIndex).Name

                        Case IconCol.Name

                            ' Uses the normal icon set when the cu date is later than today or bx
                            ' is not 2. For example, cu tomorrow with bx = 2 takes this branch,
                            ' while cu today with bx = 2 takes the Else branch.
                            If (CDate(drListe(ComGesFineDbParams.cu)) > Date.Today OrElse CInt(drListe(ComGesFineDbParams.bx)) <> 2) Then

                                ' Any cz value outside 0 to 7 matches no case and leaves the cell
                                ' without an image.
                                Select Case CInt(drListe(ComGesFineDbParams.cz))

                                    Case 0
                                        ds.Value = ImageList1.Images(b.l)

                                    Case 1
                                        ds.Value = ImageList1.Images(b.jz)

                                    ' For cz values 3 and 4 a second column, cx, refines the
                                    ' image: 1 and 2 each have their own image, and any other
                                    ' value or DBNull falls back to a shared default.
                                    Case 3

                                        If (drListe(ComGesFineDbParams.cx) IsNot DBNull.Value) Then

                                            Select Case CInt(drListe(ComGesFineDbParams.cx))

                                                Case 1
                                                    ds.Value = ImageList1.Images(b.ky)

                                                Case 2
                                                    ds.Value = ImageList1.Images(b.kx)

                                                Case Else
                                                    ds.Value = ImageList1.Images(b.kz)

                                            End Select

                                        Else
                                            ds.Value = ImageList1.Images(b.kz)

                                        End If

                                    Case 4

                                        If (drListe(ComGesFineDbParams.cx) IsNot DBNull.Value) Then

                                            Select Case CInt(drListe(ComGesFineDbParams.cx))

                                                Case 1
                                                    ds.Value = ImageList1.Images(b.k)

                                                Case 2
                                                    ds.Value = ImageList1.Images(b.l2)

                                                Case Else
                                                    ds.Value = ImageList1.Images(b.l4)
                                            End Select

                                        Else
                                            ds.Value = ImageList1.Images(b.l4)
                                        End If

                                    Case 6
                                        ds.Value = ImageList1.Images(b.l0)

                                    Case 5
                                        ds.Value = ImageList1.Images(b.k3)

                                    Case 2
                                        ds.Value = ImageList1.Images(b.k4)

                                    Case 7
                                        ds.Value = ImageList1.Images(b.n6)

                                End Select

                            Else

                                ' Every cz value from 0 to 6 shares one image and 7 has its own;
                                ' other values set nothing.
                                Select Case CInt(drListe(ComGesFineDbParams.cz))

                                    Case 0, 1, 2, 3, 4, 5, 6
                                        ds.Value = ImageList1.Images(b.mf)

                                    Case 7
                                        ds.Value = ImageList1.Images(b.me)
                                End Select

                            End If

                        Case DtcrCol.Name

                            ' Groups the cd value into three bands (0, 1 to 6, 7 to 9), each with
                            ' one image; values outside 0 to 9 leave the cell empty.
                            Select Case CInt(drListe(ComGesFineDbParams.cd))

                                Case 0
                                    ds.Value = ImageList1.Images(b.k2)

                                Case 1, 2, 3, 4, 5, 6
                                    ds.Value = ImageList1.Images(b.k1)

                                Case 7, 8, 9
                                    ds.Value = ImageList1.Images(b.k0)

                            End Select


                        Case NumaffCol.Name

                            ' Puts r on the first line and aa below it, each preceded by the
                            ' SpaceEx(10) padding. Every newline inside aa gets the same padding,
                            ' so all continuation lines stay aligned.
                            ds.Value = drListe(ComGesFineDbParams.r).ToString & Environment.NewLine & SpaceEx(10) & drListe(ComGesFineDbParams.aa).ToString.Replace(Environment.NewLine, Environment.NewLine & SpaceEx(10))
                            If (CInt(drListe(ComGesFineDbParams.bx)) <> 2) Then

                                ' Supplying this column's value also styles other parts of the
                                ' row: here it bolds the DcrCol cell, and below it sets the whole
                                ' row's text colour.
                                DgvWait.Rows(ds.RowIndex).Cells(DcrCol.Index).Style.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

                            End If

                            ' Uses the same condition as the icon choice, so rows that get the
                            ' normal icon colour their text from cy and the others use the dark
                            ' value colour.
                            If (CDate(drListe(ComGesFineDbParams.cu)) > Date.Today OrElse CInt(drListe(ComGesFineDbParams.bx)) <> 2) Then

                                Select Case CInt(drListe(ComGesFineDbParams.cy))

                                    Case 1
                                        dColor = GesFineColor.ColorTextValue

                                    Case 2
                                        dColor = GesFineColor.ColorTextSelect

                                    Case 3
                                        dColor = GesFineColor.ColorTextDebit

                                End Select

                            Else
                                dColor = GesFineColor.ColorTextValueDark
                            End If

                            DgvWait.Rows(ds.RowIndex).DefaultCellStyle.ForeColor = dColor


                        Case DcrCol.Name
                            ' Shows the cu timestamp on two lines, short date first and then short
                            ' time, in the current culture's formats.
                            ds.Value = CDate(drListe(ComGesFineDbParams.cu)).ToShortDateString & Environment.NewLine & CDate(drListe(ComGesFineDbParams.cu)).ToShortTimeString


                        Case DlmtCol.Name
                            ds.Value = CInt(drListe(ComGesFineDbParams.cw))

                    End Select

                End If

            End If

        Catch oEx

            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace)

        End Try

    End Sub

    Private Sub dt_CellToolTipTextNeeded(ByVal e As Object, ByVal ds As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)

        Dim drListe As DataRow

        Try

            ' Tooltips are produced only for the DtcrCol column, only for real cells (non-negative
            ' indexes), and only when NoToolTips is off.
            If NotifyOptions.NoToolTips = False AndAlso ds.RowIndex >= 0 AndAlso ds.ColumnIndex >= 0 AndAlso ds.ColumnIndex = DtcrCol.Index Then
                If (oDataSetMain.Tables("NotificationsHolder") IsNot Nothing) Then
                    If (ds.RowIndex < oDataSetMain.Tables("NotificationsHolder").Rows.Count) Then

                        drListe = oDataSetMain.Tables("NotificationsHolder").Rows(ds.RowIndex)

                        ' Mirrors the cd bands used for the DtcrCol images, except that here only
                        ' 7 and 8 share a text; 9 or any other value leaves the tooltip unset.
                        Select Case CInt(drListe(ComGesFineDbParams.cd))

                            Case 0
                                ds.ToolTipText = oRM.GetString(a.jl)

                            Case 1, 2, 3, 4, 5, 6
                                ds.ToolTipText = oRM.GetString(a.je)

                            Case 7, 8
                                ds.ToolTipText = oRM.GetString(a.jj)
                        End Select

                    End If
                End If

            End If

        Catch oEx As Exception

            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace)

        End Try

    End Sub


    Private Sub pn_Move_MouseUp(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)

        ' A left click on the move panel acts as the close button, but only while LbStop is
        ' enabled.
        If (LbStop.Enabled AndAlso ds.Button = MouseButtons.Left) Then
            bn_close_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub AlertShow(ByVal e As Object, ByVal ds As System.EventArgs)

        ' Starts the hide from the current opacity as a percentage, so an Opacity of 0.85 passes
        ' 85.
        HideAlert(NotificationStatus.Normal, CInt(Me.Opacity * 100))

    End Sub

    Private Sub bn_close_Click(ByVal e As Object, ByVal ds As System.EventArgs)

        Try

            ' If the alert is already marked closed, this just hides it; otherwise it runs a
            ' reload.
            If (NotifyState.Closed()) Then
                AlertShow(Nothing, Nothing)

            Else
                TimClear.Stop()
                NotifyState.Closed(True)
                bMoveMode = False
                bRefreshRequested = True
                Dim oIconOld As System.Drawing.Icon = NtfIMain.Icon
                ' Shows the searching icon only when the configured minute count equals the
                ' timer's interval in minutes. For example, a key of 5 with an Interval of 300000
                ' ms gives 300000 / 60000 = 5, so they match.
                If (GetXml_KeyInteger(XmlDocReference, C_XN.TimerReceiptDisconnected, String.Empty) = TimClear.Interval / 60000) Then
                    NtfIMain.Icon = My.Resources.IconSearching
                End If
                With New ComSystem
                    ' The first Load_Data argument is whether the process named by ComShared.gv is
                    ' running. On success the refresh alert is shown visibly at 99 and the saved
                    ' icon is put back; on failure UpdateNotifyIcon chooses the icon instead.
                    If (Load_Data(.ExistProcess(ComShared.gv), True, False)) Then
                        ShowAlert(NotificationDisplay.Refresh, True, 99)
                        NtfIMain.Icon = oIconOld

                    Else
                        UpdateNotifyIcon()
                    End If
                End With
            End If

        Catch oEx As Exception
            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace)

        End Try

    End Sub

    Private Sub bn_refresh_Click(ByVal e As Object, ByVal ds As System.EventArgs)

        Try

            Dim bShow As Boolean = True

            ' Refreshing while the alert is closed reloads the data but passes bShow = False to
            ' ShowAlert, so nothing is shown.
            If (NotifyState.Closed()) Then
                bShow = False
            End If

            ' Move mode is hidden first, so the refresh does not leave the window in its draggable
            ' state.
            If (bMoveMode) Then
                AlertShow(Nothing, Nothing)
            End If

            TimClear.Stop()
            NotifyState.Closed(True)
            bMoveMode = False
            bRefreshRequested = True
            Dim oIconOld As System.Drawing.Icon = NtfIMain.Icon
            NtfIMain.Icon = My.Resources.IconSearching
            ' Unlike the close path, this always shows the searching icon and always passes True
            ' as the first Load_Data argument.
            If (Load_Data(True, True, True)) Then
                ShowAlert(NotificationDisplay.Refresh, bShow, 99)
                NtfIMain.Icon = oIconOld

            Else
                UpdateNotifyIcon()
            End If

        Catch oEx As Exception
            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace)
        End Try

    End Sub

    Private Sub bn_move_Click(ByVal e As Object, ByVal ds As System.EventArgs)
        ' Toggles move mode. A second click hides the window with Close status, and the first
        ' clears the closed flag and shows the window at 85.
        If (bMoveMode) Then
            HideAlert(NotificationStatus.Close, CInt(Me.Opacity * 100))
        Else
            NotifyState.Closed(False)
            bMoveMode = True
            ShowAlert(NotificationDisplay.Move, True, 85)
        End If
    End Sub

    Private Sub bn_enable_circuit_Click(ByVal e As Object, ByVal ds As System.EventArgs)
        ' Toggles the IsArchived setting. Clearing it re-arms TimClear from the
        ' TimerReceiptDisconnected minutes (for example, 5 gives 5 * 60 * 1000 = 300000 ms), and
        ' setting it stops the timer.
        If (GetXml_KeyBoolean(XmlDocReference, C_XN.IsArchived, String.Empty)) Then

            SetXml_KeyValue(C_XN.IsArchived, False, String.Empty)

            TimClear.Interval = GetXml_KeyInteger(XmlDocReference, C_XN.TimerReceiptDisconnected, String.Empty) * 60 * 1000

            TimClear.Start()

        Else
            SetXml_KeyValue(C_XN.IsArchived, True, String.Empty)
            TimClear.Stop()

        End If

        ' Runs after the toggle so the connection check and toolbar state see the new setting.
        Connexion_Check()
        RefreshToolStripState(Nothing, Nothing)

    End Sub

    Private Sub bn_gesfine_Click(ByVal e As Object, ByVal ds As System.EventArgs)
        Try

            With New ComSystem

                ' Starts the program from the common Programs folder joined with ComShared.fx when
                ' no process named gv exists. Otherwise it activates the window whose title is gv
                ' with fz removed.
                If (.ExistProcess(ComShared.gv) = False) Then
                    .RunProcess(Environment.GetFolderPath(Environment.SpecialFolder.CommonPrograms) & ComShared.fx, String.Empty, String.Empty)
                Else
                    AppActivate(ComShared.gv.Replace(ComShared.fz, String.Empty))
                End If

            End With

        Catch oEx As Exception
            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace)

        End Try
    End Sub

    Private Sub bn_setup_Click(ByVal e As Object, ByVal ds As System.EventArgs)
        Try

            With New F_Setup
                .Open()
            End With

        Catch oEx As Exception
            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace)

        End Try
    End Sub

    Private Sub bn_exit_Click(ByVal e As Object, ByVal ds As System.EventArgs)
        Try
            ' Closes the form and then ends the message loop so the whole application exits, not
            ' just this window.
            Me.Close()
            System.Windows.Forms.Application.Exit()

        Catch oEx As Exception
            oMsg.ShowDialog(oEx.Message & Environment.NewLine & oEx.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' Every tick stops TimClear, so that timer fires at most once per start.
    ''' </summary>
    Private Sub tm_mg_Tick(ByVal e As Object, ByVal ds As System.EventArgs)
        TimClear.Stop()
    End Sub

    Private Sub dt_Scroll(ByVal e As Object, ByVal ds As System.Windows.Forms.ScrollEventArgs)
        TimClear.Stop()
    End Sub

    Private Sub dt_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        TimClear.Stop()
        ' Turning MultiSelect off and then on again leaves the grid in multi-select mode; each of
        ' these four grid handlers does the same after stopping TimClear.
        DgvWait.MultiSelect = False
        DgvWait.MultiSelect = True
    End Sub

    Private Sub dt_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        TimClear.Stop()
        DgvWait.MultiSelect = False
        DgvWait.MultiSelect = True
    End Sub

    Private Sub dt_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        TimClear.Stop()
        DgvWait.MultiSelect = False
        DgvWait.MultiSelect = True
    End Sub

    Private Sub dt_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        TimClear.Stop()
        DgvWait.MultiSelect = False
        DgvWait.MultiSelect = True
    End Sub

    Private Sub MoveForm_MouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Only the left button starts a drag; other buttons leave the recorded positions
        ' unchanged.
        If e.Button = MouseButtons.Left Then
            bMoving = True
            iMouseX = e.Location.X
            iMouseY = e.Location.Y
            iFormX = Me.Location.X
            iFormY = Me.Location.Y
        End If

    End Sub

    Private Sub MoveForm_MouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = MouseButtons.Left Then

            ' Moves the form by how far the mouse has travelled since the press. Because e.X and
            ' e.Y are relative to a control that moves with the form, the press point stays the
            ' reference. For example, a form at (100,50) pressed at (10,10) with the mouse now at
            ' (15,12) goes to (105,52).
            Me.Location = New System.Drawing.Point(iFormX + e.X - iMouseX, iFormY + e.Y - iMouseY)

            iFormX = Me.Location.X
            iFormY = Me.Location.Y

        End If

    End Sub

    Private Sub MoveForm_MouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Only a left-button release made in move mode saves the new location to the PositionX and
        ' PositionY keys and shows the move alert again with False.
        If (e.Button = MouseButtons.Left AndAlso bMoveMode) Then
            bMoving = False
            SetXml_KeyValue(C_XN.PositionX, Me.Location.X, String.Empty)
            SetXml_KeyValue(C_XN.PositionY, Me.Location.Y, String.Empty)
            ShowAlert(NotificationDisplay.Move, False, 85)
        End If

    End Sub


    ''' <summary>
    ''' The move panel, refresh panel and refresh picture each forward their mouse events to the
    ''' shared drag handlers, so a drag can start from any of them.
    ''' </summary>
    Private Sub pn_Move_MouseDown(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseDown(ds)

    End Sub
    Private Sub pn_Move_MouseMove(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseMove(ds)

    End Sub
    Private Sub pn_Move_MouseUp_2(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseUp(ds)

    End Sub

    Private Sub pn_refresh_MouseDown(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseDown(ds)

    End Sub
    Private Sub pn_refresh_MouseMove(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseMove(ds)

    End Sub
    Private Sub pn_refresh_MouseUp(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseUp(ds)

    End Sub

    Private Sub pb_refresh_MouseDown(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseDown(ds)

    End Sub
    Private Sub pb_refresh_MouseMove(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseMove(ds)

    End Sub
    Private Sub pb_refresh_MouseUp(ByVal e As Object, ByVal ds As System.Windows.Forms.MouseEventArgs)
        MoveForm_MouseUp(ds)

    End Sub

End Class
