Imports GesFineBdd

Public Class DownloadForm
    ''' <summary>
    ''' These four fields hold the window's base size and the cursor position captured when a drag
    ''' starts. The size pair is applied by Open right after SetBackColor runs.
    ''' </summary>
    Dim iXSizeNotFormatted As Integer
    Dim iYSizeNotFormatted As Integer
    Dim iMousePosXNotFormatted As Integer
    Dim iMousePosYNotFormatted As Integer

    ''' <summary>
    ''' A single WebClient is reused across calls to Open. Its progress and completion events drive
    ''' every label and progress-bar update on the form.
    ''' </summary>
    Dim WebClientVar As New Net.WebClient
    Dim stDLURL As String
    Dim stDLDestinationFile As String
    Dim stDLFileName As String
    ''' <summary>
    ''' Measures the time since the download started. The progress handler stops it while reading
    ''' the elapsed time and then restarts it, so the speed and remaining-time figures are based on
    ''' total time since Open.
    ''' </summary>
    Dim stpFile As Stopwatch = New Stopwatch
    ''' <summary>
    ''' These are the form's screen location at drag start. F_DL_MouseMove updates them after each
    ''' move.
    ''' </summary>
    Dim iXPosNotFormatted As Integer
    Dim iYPosNotFormatted As Integer

    'Note : les événements sont définis pour modifier l'interface utilisateur car
    'les thread ne peuvent pas modifier l'interface utilisateur, seul les thread
    'créés peuvent modifier l'interface utilisateur.

    Public eDLType As BddMod.DLType
    ''' <summary>
    ''' Handed to CloseFormTopMost on both FormClosing and FormClosed.
    ''' </summary>
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' Configures the form, starts the asynchronous download and then blocks in ShowDialog. For the
    ''' Update type, oInputData is turned into the file tag used for the URL, the destination file
    ''' name and the follow-up request.
    ''' </summary>
    Public Sub Open(oInputData As Object)
        Try
            Form_Event()
            Changelanguage(Me)
            SetBackColor(Me)
            ' MinimumSize is set equal to Size, so the window cannot shrink below its scaled base
            ' size.
            Me.Size = New System.Drawing.Size(iXSizeNotFormatted, iYSizeNotFormatted)
            Me.MinimumSize = New System.Drawing.Size(iXSizeNotFormatted, iYSizeNotFormatted)

            ' ProgressPercentage ranges from 0 to 100, which matches this 0–100 range, so it can
            ' be assigned to Value directly.
            DownloadBar.Step = 1
            DownloadBar.Minimum = 0
            DownloadBar.Maximum = 100

            Set_WebClientConfig(WebClientVar)
            ' The handlers are attached before DownloadFileAsync, so the first progress event is
            ' not missed.
            AddHandler WebClientVar.DownloadProgressChanged, AddressOf WebClientDownloadProgressChanged
            AddHandler WebClientVar.DownloadFileCompleted, AddressOf WebClientDownloadComplete

            Dim ValidFileName As Uri = Nothing
            ' Only the Update case sets the URL and the destination path. Any other type leaves
            ' ValidFileName as Nothing.
            Select Case eDLType
                Case BddMod.DLType.Update
                    'release
                    TitleLabel.Text = oRM.GetString("FDL_ReleaseDownload")
                    NotesLabel.Text = oRM.GetString("FDL_ReleaseNotes") + System.Environment.NewLine + oRM.GetString("FDL_Download")
                    'on sauvegarder le tag
                    stDLFileName = oInputData.ToString
                    ' For example, a tag "X" gives "UpdateNewX.update", and the destination file
                    ' becomes "UpdateNewX.update.zip".
                    stDLURL = "UpdateNew" + stDLFileName + ".update"
                    ' If the installer exists beside the executable, the zip is written next to
                    ' the database file. Otherwise it goes into the application's subfolder of the
                    ' temp directory.
                    If BddMod.oFileFolder.FileExists(IO.Path.Combine(Application.StartupPath, BddMod.Application_Installer)) Then
                        stDLDestinationFile = IO.Path.Combine(IO.Path.GetDirectoryName(BddMod.stPathFileDB), stDLURL + ".zip")
                    Else
                        stDLDestinationFile = IO.Path.Combine(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, BddMod.Temp_Folder), stDLURL + ".zip")
                    End If

                    ValidFileName = New Uri("https://updates.example/files/" + stDLFileName)
            End Select


            'création dossier si inéxistant
            If Not BddMod.oFileFolder.DirectoryExists(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, BddMod.Temp_Folder)) Then
                ' The temp subfolder is created when missing. A leftover destination file is
                ' deleted only when that folder already existed.
                BddMod.oFileFolder.DirectoryCreate(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, BddMod.Temp_Folder))
            Else
                'supprésion fichier si existant
                If BddMod.oFileFolder.FileExists(stDLDestinationFile) Then
                    BddMod.oFileFolder.FileDelete(stDLDestinationFile, String.Empty)
                End If
            End If

            ' Because the download is asynchronous, Open continues straight on. WebClient raises
            ' its events on the UI synchronization context captured here, so the handlers can
            ' update controls.
            WebClientVar.DownloadFileAsync(ValidFileName, stDLDestinationFile)
            LogNetONOFF(SharedContext.MainForm.StatusBar, BddMod.oIcon.ImageList_connection, True, BddMod.ImportType.Online)
            'on recommence la mesure
            stpFile.Reset()
            stpFile.Start()
            ' ShowDialog blocks until the form is closed by Cancel, by the completion handler or
            ' by the user.
            Me.ShowDialog()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "FMain_Mode_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Form_Event()
        Try
            ' Handlers are attached only while the form has not yet been created. This keeps a
            ' second call to Open from subscribing them twice.
            If Not Me.Created Then
                'Form
                AddHandler Me.FormClosing, AddressOf F_DL_FormClosing
                AddHandler Me.FormClosed, AddressOf F_DL_FormClosed
                AddHandler CancelButton.Click, AddressOf Canceltransfer
                AddHandler Me.MouseDown, AddressOf F_DL_MouseDown
                AddHandler Me.MouseMove, AddressOf F_DL_MouseMove

                AddHandler TitleLabel.MouseDown, AddressOf L_Title_MouseDown
                AddHandler TitleLabel.MouseMove, AddressOf L_Title_MouseMove

                AddHandler ProgressLabel.MouseDown, AddressOf L_Progress_MouseDown
                AddHandler ProgressLabel.MouseMove, AddressOf L_Progress_MouseMove

                AddHandler PercentLabel.MouseDown, AddressOf L_Percent_MouseDown
                AddHandler PercentLabel.MouseMove, AddressOf L_Percent_MouseMove

                AddHandler DownloadBar.MouseDown, AddressOf PB_Download_MouseDown
                AddHandler DownloadBar.MouseMove, AddressOf PB_Download_MouseMove

                AddHandler SpeedLabel.MouseDown, AddressOf L_Speed_MouseDown
                AddHandler SpeedLabel.MouseMove, AddressOf L_Speed_MouseMove

                AddHandler QuantityLabel.MouseDown, AddressOf L_Quantity_MouseDown
                AddHandler QuantityLabel.MouseMove, AddressOf L_Quantity_MouseMove

                AddHandler NotesLabel.MouseDown, AddressOf L_Notes_MouseDown
                AddHandler NotesLabel.MouseMove, AddressOf L_Notes_MouseMove

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "FMain_Mode_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Function Changelanguage(frm As DownloadForm) As Boolean
        Try

            frm.ProgressLabel.Text = oRM.GetString("FDL_Progress")
            frm.SpeedLabel.Text = oRM.GetString("FDL_speed")
            ' The AccessKey_Mnemonics prefix is placed in front of the translated Cancel caption.
            frm.CancelButton.Text = AccessKey_Mnemonics & oRM.GetString("FDL_Cancel")

            Changelanguage = True
        Catch ex As Exception
            Changelanguage = False
        End Try
    End Function
    Private Function SetBackColor(frm As DownloadForm) As Boolean
        Try
            frm.Font = oFontMain
            Set_ScalePanel(frm, frm.Controls, Nothing)
            ' The form is scaled from a 450 by 200 base size, and the two size fields are passed
            ' in. Open applies those fields immediately afterwards, so this call must come before
            ' the sizing.
            Set_ScaleVariableForm(frm, 450, 200, iXSizeNotFormatted, iYSizeNotFormatted)
            frm.TitleLabel.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.PercentLabel.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.NotesLabel.ForeColor = GesFineColor.ColorTextControl

            SetBackColor = True
        Catch ex As Exception
            SetBackColor = False
        End Try
    End Function
    Private Sub F_DL_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' CloseFormTopMost is called with True while closing and again with False once the form is
        ' closed.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub
    Private Sub F_DL_FormClosed(sender As Object, e As FormClosedEventArgs)
        CloseFormTopMost(sender, oHandleParent, False)
    End Sub
    Private Sub Canceltransfer(sender As Object, e As EventArgs)
        Try
            ' Cancelling makes the completion handler run with Cancelled set. That path switches
            ' the connection indicator off, resets the status bar and re-enables the main menus.
            WebClientVar.CancelAsync()
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "FMain_Mode_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub WebClientDownloadProgressChanged(sender As Object, e As Net.DownloadProgressChangedEventArgs)
        Try
            DownloadBar.Value = e.ProgressPercentage
            ' The total size is shown in whole KB. For example, 1,536,000 bytes gives Floor(1500)
            ' = 1500 KB.
            PercentLabel.Text = CStr(e.ProgressPercentage) & " % " & oRM.GetString("FDL_Percent") & SpaceEx(1) & Math.Floor(CDbl(e.TotalBytesToReceive) / 1024) & " KB"

            stpFile.Stop()
            ' Both later divisions use BytesReceived or the elapsed milliseconds as a divisor, so
            ' nothing is computed until both are positive.
            If e.BytesReceived > 0 AndAlso stpFile.ElapsedMilliseconds > 0 Then
                ' Bytes per millisecond is displayed as KB/s. For example, 512,000 bytes after
                ' 4,000 ms shows 128 KB/s. The remaining time scales the elapsed milliseconds by
                ' the bytes still to come and divides by 1024. Continuing the example with a total
                ' of 1,024,000 bytes, (512,000 / 512,000) × 4,000 / 1024 = 3.9, floored to 3 and
                ' passed to FormatSToHMS.
                QuantityLabel.Text = Math.Round(e.BytesReceived / (stpFile.ElapsedMilliseconds), 2) & " KB/s - " & FormatSToHMS(CInt(Math.Floor((e.TotalBytesToReceive - e.BytesReceived) / e.BytesReceived * stpFile.ElapsedMilliseconds / 1024)))
            End If
            stpFile.Start()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "FMain_Mode_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' This handler is the single exit point of a download and has three outcomes. On success it
    ''' finishes the update. On an error it closes the form and reports the error. On cancel it only
    ''' resets the status. Both non-success paths re-enable the three main-menu entries.
    ''' </summary>
    Private Sub WebClientDownloadComplete(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        Try
            stpFile.Stop()

            If Not e.Cancelled AndAlso e.Error Is Nothing Then
                Select Case eDLType
                    Case BddMod.DLType.Update
                        ' On success the tag is requested again, the connection indicator is
                        ' switched off and the dialog is closed. The downloaded file is then
                        ' launched through the shell, and the main form is closed.
                        WebClientVar.DownloadString("TagVersionImport" + stDLFileName)
                        LogNetONOFF(SharedContext.MainForm.StatusBar, BddMod.oIcon.ImageList_connection, False, BddMod.ImportType.Online)
                        Me.Close()
                        Process.Start(stDLDestinationFile)
                        SharedContext.MainForm.Close()
                End Select
            Else
                If Not e.Cancelled AndAlso e.Error IsNot Nothing Then
                    LogNetONOFF(SharedContext.MainForm.StatusBar, BddMod.oIcon.ImageList_connection, False, BddMod.ImportType.Online)
                    TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
                    ' The dialog is closed before the error message is shown, so the message does
                    ' not appear over the progress window.
                    Me.Close()
                    oMsg.ShowDialog(e.Error.Message + System.Environment.NewLine + System.Environment.NewLine + oRM.GetString("FDL_LastError"), oRM.GetString("FDL_ReleaseDownload"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    LogNetONOFF(SharedContext.MainForm.StatusBar, BddMod.oIcon.ImageList_connection, False, BddMod.ImportType.Online)
                    TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
                End If
                SharedContext.MainForm.MainMenu.Enabled = True
                SharedContext.MainForm.ImportDatabaseFromMenuItem.Enabled = True
                SharedContext.MainForm.CheckUpdatesMenuItem.Enabled = True
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message, BddMod.Temp_Folder, MessageBoxButtons.OK, MessageBoxIcon.Error)
            TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
        End Try
    End Sub
    ''' <summary>
    ''' A drag starts only on the left button. It records the cursor position relative to the
    ''' control that received the event, together with the form's current screen location.
    ''' </summary>
    Private Sub F_DL_MouseDown(state As MouseEventArgs)
        If state.Button = MouseButtons.Left Then
            iMousePosXNotFormatted = state.Location.X
            iMousePosYNotFormatted = state.Location.Y
            iXPosNotFormatted = Me.Location.X
            iYPosNotFormatted = Me.Location.Y
        End If
    End Sub
    Private Sub F_DL_MouseMove(state As MouseEventArgs)
        If state.Button = MouseButtons.Left Then
            ' The form moves by the cursor's offset from its starting position inside the control.
            ' For example, a press at X = 10 with the form at X = 100, followed by a move to X =
            ' 15, puts the form at 105. The control then moves with the form, so the cursor reads
            ' X = 10 again and the start offset can stay unchanged.
            Me.Location = New Point(iXPosNotFormatted + state.X - iMousePosXNotFormatted, iYPosNotFormatted + state.Y - iMousePosYNotFormatted)
            iXPosNotFormatted = Me.Location.X
            iYPosNotFormatted = Me.Location.Y
        End If
    End Sub

    ''' <summary>
    ''' This and the wrappers below route every label's and the progress bar's mouse events to the
    ''' same drag logic. As a result, pressing anywhere on the borderless content drags the whole
    ''' window.
    ''' </summary>
    Private Sub F_DL_MouseDown(sender As Object, e As MouseEventArgs)
        F_DL_MouseDown(e)
    End Sub
    Private Sub F_DL_MouseMove(sender As Object, e As MouseEventArgs)
        F_DL_MouseMove(e)
    End Sub

    Private Sub L_Title_MouseDown(sender As Object, e As MouseEventArgs)
        F_DL_MouseDown(e)
    End Sub
    Private Sub L_Title_MouseMove(sender As Object, e As MouseEventArgs)
        F_DL_MouseMove(e)
    End Sub

    Private Sub L_Progress_MouseDown(sender As Object, e As MouseEventArgs)
        F_DL_MouseDown(e)
    End Sub
    Private Sub L_Progress_MouseMove(sender As Object, e As MouseEventArgs)
        F_DL_MouseMove(e)
    End Sub

    Private Sub L_Percent_MouseDown(sender As Object, e As MouseEventArgs)
        F_DL_MouseDown(e)
    End Sub
    Private Sub L_Percent_MouseMove(sender As Object, e As MouseEventArgs)
        F_DL_MouseMove(e)
    End Sub

    Private Sub PB_Download_MouseDown(sender As Object, e As MouseEventArgs)
        F_DL_MouseDown(e)
    End Sub
    Private Sub PB_Download_MouseMove(sender As Object, e As MouseEventArgs)
        F_DL_MouseMove(e)
    End Sub

    Private Sub L_Speed_MouseDown(sender As Object, e As MouseEventArgs)
        F_DL_MouseDown(e)
    End Sub
    Private Sub L_Speed_MouseMove(sender As Object, e As MouseEventArgs)
        F_DL_MouseMove(e)
    End Sub

    Private Sub L_Quantity_MouseDown(sender As Object, e As MouseEventArgs)
        F_DL_MouseDown(e)
    End Sub
    Private Sub L_Quantity_MouseMove(sender As Object, e As MouseEventArgs)
        F_DL_MouseMove(e)
    End Sub

    Private Sub L_Notes_MouseDown(sender As Object, e As MouseEventArgs)
        F_DL_MouseDown(e)
    End Sub
    Private Sub L_Notes_MouseMove(sender As Object, e As MouseEventArgs)
        F_DL_MouseMove(e)
    End Sub

End Class
