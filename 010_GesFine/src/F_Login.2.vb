Imports GesFineBdd

Partial Class F_Login
    Inherits System.Windows.Forms.Form

    Private Sub WireEvents()
        ' If any AddHandler throws, the handlers after it stay unattached and the form opens only
        ' partly wired; the message box then shows the error text and stack trace.
        Try
            AddHandler Me.Shown, AddressOf OnLoginFormShown
            AddHandler Me.FormClosing, AddressOf HandleFormClosing
            AddHandler Me.FormClosed, AddressOf LogLoginState
            AddHandler OK.Click, AddressOf OnLoginButtonClick
            AddHandler Quit.Click, AddressOf OnLoginFormClosed
            AddHandler CB_DisplayPassword.CheckedChanged, AddressOf OnShowPasswordChanged
            AddHandler TB_Password.TextChanged, AddressOf OnPasswordTextChanged
            AddHandler TB_Directory.TextChanged, AddressOf OnLoginPathTextChanged
            ' Validated fires only when focus leaves the box and validation is not cancelled, so
            ' the folder check does not run on every keystroke.
            AddHandler TB_Directory.Validated, AddressOf OnCreateFolderChecked
            AddHandler TB_Password.KeyPress, AddressOf OnKeyPressEnterNext
            AddHandler CB_DisplayPassword.KeyDown, AddressOf OnKeyDownEnterToTab
            AddHandler TB_Directory.KeyPress, AddressOf OnKeyPressEnterAdvance
            AddHandler B_Directory.Click, AddressOf OnBrowseButtonClick
            AddHandler RB_DataBaseNew.CheckedChanged, AddressOf OnFileOptionChanged
            AddHandler RB_DataBaseExisting.CheckedChanged, AddressOf OnFolderOptionChanged
            ' The form, background picture, both labels and logo share the same mouse handlers, so
            ' pressing on any of them behaves the same.
            AddHandler Me.MouseDown, AddressOf OnFormMouseDown
            AddHandler Me.MouseMove, AddressOf OnFormMouseMove
            AddHandler PB_Back.MouseDown, AddressOf OnFormMouseDown
            AddHandler PB_Back.MouseMove, AddressOf OnFormMouseMove
            AddHandler L_Log1.MouseDown, AddressOf OnFormMouseDown
            AddHandler L_Log1.MouseMove, AddressOf OnFormMouseMove
            AddHandler L_Log2.MouseDown, AddressOf OnFormMouseDown
            AddHandler L_Log2.MouseMove, AddressOf OnFormMouseMove
            AddHandler PB_Logo.MouseDown, AddressOf OnFormMouseDown
            AddHandler PB_Logo.MouseMove, AddressOf OnFormMouseMove
            ' _loginWorker must already be created before this runs. AddHandler on a Nothing field
            ' throws, which lands in the Catch and skips the remaining handlers.
            AddHandler _loginWorker.DoWork, AddressOf OnLoaderDoWork
            AddHandler _loginWorker.ProgressChanged, AddressOf OnLoaderProgressChanged
            AddHandler _loginWorker.RunWorkerCompleted, AddressOf OnLoaderRunWorkerCompleted
            ' The shared worker's events are only hooked while bLoadingGesFine is set. All three
            ' events go to one callback, which has to tell them apart by their argument type.
            If bLoadingGesFine Then
                AddHandler SharedContext.Worker.DoWork, AddressOf FormCallbacks.OnWorkerEvent
                AddHandler SharedContext.Worker.ProgressChanged, AddressOf FormCallbacks.OnWorkerEvent
                AddHandler SharedContext.Worker.RunWorkerCompleted, AddressOf FormCallbacks.OnWorkerEvent
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False on the first failing caption. Captions set before the failure stay changed, so
    ''' the caller can get a partly translated form.
    ''' </summary>
    Private Function LocalizeControls(ByVal e As F_Login) As Boolean
        Try
            With e
                ' The Quit caption uses a different resource key depending on bLoadingGesFine. OK
                ' uses one key in both cases.
                If bLoadingGesFine Then
                    .Quit.Text = StringDecoder.DecodeString(-1934160104) + oRM.GetString(StringDecoder.DecodeString(-1934098728))
                Else
                    .Quit.Text = StringDecoder.DecodeString(-1934160104) + oRM.GetString(StringDecoder.DecodeString(-1934160125))
                End If
                .OK.Text = StringDecoder.DecodeString(-1934160104) + oRM.GetString(StringDecoder.DecodeString(-1934160112))
                .L_Password.Text = oRM.GetString(StringDecoder.DecodeString(-1934098739))
                .CB_DisplayPassword.Text = oRM.GetString(StringDecoder.DecodeString(-1934098703))
                .L_Directory.Text = oRM.GetString(StringDecoder.DecodeString(-1934098790))
                .GP_OptionInstall.Text = oRM.GetString(StringDecoder.DecodeString(-1934098803))
                .RB_DataBaseNew.Text = SpaceEx(3) + oRM.GetString(StringDecoder.DecodeString(-1934098761))
                .RB_DataBaseExisting.Text = SpaceEx(3) + oRM.GetString(StringDecoder.DecodeString(-1934102181))
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
