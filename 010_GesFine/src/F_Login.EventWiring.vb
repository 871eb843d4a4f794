' Connects the login form's controls, lifecycle events and background workers to their handlers,
' and fills control captions with strings looked up through oRM. WireEvents must run only once per
' form instance, because AddHandler does not drop duplicates and a second call would make each
' handler fire twice. Both methods depend on the shared flag bLoadingGesFine, which adds extra
' worker subscriptions and picks a different quit caption.
Imports GesFineBdd

Partial Class F_Login
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If any AddHandler throws, the handlers attached before it stay attached and the rest are
    ''' skipped.
    ''' </summary>
    Private Sub WireEvents()
        Try
            AddHandler Me.Shown, AddressOf OnLoginFormShown
            AddHandler Me.FormClosing, AddressOf HandleFormClosing
            AddHandler Me.FormClosed, AddressOf LogLoginState
            AddHandler ButtonOk.Click, AddressOf OnLoginButtonClick
            AddHandler ButtonQuit.Click, AddressOf OnLoginFormClosed
            AddHandler CheckBoxDisplayPassword.CheckedChanged, AddressOf OnShowPasswordChanged
            AddHandler TextBoxPassword.TextChanged, AddressOf OnPasswordTextChanged
            AddHandler TextBoxDirectory.TextChanged, AddressOf OnLoginPathTextChanged
            AddHandler TextBoxDirectory.Validated, AddressOf OnCreateFolderChecked
            AddHandler TextBoxPassword.KeyPress, AddressOf OnKeyPressEnterNext
            AddHandler CheckBoxDisplayPassword.KeyDown, AddressOf OnKeyDownEnterToTab
            AddHandler TextBoxDirectory.KeyPress, AddressOf OnKeyPressEnterAdvance
            AddHandler ButtonDirectory.Click, AddressOf OnBrowseButtonClick
            AddHandler RadioButtonDataBaseNew.CheckedChanged, AddressOf OnFileOptionChanged
            AddHandler RadioButtonDataBaseExisting.CheckedChanged, AddressOf OnFolderOptionChanged
            ' The same two handlers are attached to the form and to the picture and label controls
            ' on top of it. Child controls take mouse events instead of their parent, so without
            ' these lines, pressing on them would never reach the form's handlers.
            AddHandler Me.MouseDown, AddressOf OnFormMouseDown
            AddHandler Me.MouseMove, AddressOf OnFormMouseMove
            AddHandler PictureBack.MouseDown, AddressOf OnFormMouseDown
            AddHandler PictureBack.MouseMove, AddressOf OnFormMouseMove
            AddHandler LabelLog1.MouseDown, AddressOf OnFormMouseDown
            AddHandler LabelLog1.MouseMove, AddressOf OnFormMouseMove
            AddHandler LabelLog2.MouseDown, AddressOf OnFormMouseDown
            AddHandler LabelLog2.MouseMove, AddressOf OnFormMouseMove
            AddHandler PictureLogo.MouseDown, AddressOf OnFormMouseDown
            AddHandler PictureLogo.MouseMove, AddressOf OnFormMouseMove
            ' _loginWorker's work, progress and completion events are handled by this form's own
            ' loader methods.
            AddHandler _loginWorker.DoWork, AddressOf OnLoaderDoWork
            AddHandler _loginWorker.ProgressChanged, AddressOf OnLoaderProgressChanged
            AddHandler _loginWorker.RunWorkerCompleted, AddressOf OnLoaderRunWorkerCompleted
            ' Only when bLoadingGesFine is set, all three events of SharedContext.Worker are
            ' routed to the single FormCallbacks.OnWorkerEvent handler.
            If bLoadingGesFine Then
                AddHandler SharedContext.Worker.DoWork, AddressOf FormCallbacks.OnWorkerEvent
                AddHandler SharedContext.Worker.ProgressChanged, AddressOf FormCallbacks.OnWorkerEvent
                AddHandler SharedContext.Worker.RunWorkerCompleted, AddressOf FormCallbacks.OnWorkerEvent
            End If
        Catch ex As Exception
            ' The error dialog shows the message and stack trace with OK as the only button.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the captions on the form passed as e, not necessarily Me. It returns False on the first
    ''' exception, and captions assigned before that point keep their new text.
    ''' </summary>
    Private Function LocalizeControls(ByVal e As F_Login) As Boolean
        Try
            With e
                ' The quit button gets one of two resource keys, depending on bLoadingGesFine.
                If bLoadingGesFine Then
                    .ButtonQuit.Text = StringDecoder.DecodeString(-1934160104) + oRM.GetString(StringDecoder.DecodeString(-1934098728))
                Else
                    .ButtonQuit.Text = StringDecoder.DecodeString(-1934160104) + oRM.GetString(StringDecoder.DecodeString(-1934160125))
                End If
                .ButtonOk.Text = StringDecoder.DecodeString(-1934160104) + oRM.GetString(StringDecoder.DecodeString(-1934160112))
                .LabelPassword.Text = oRM.GetString(StringDecoder.DecodeString(-1934098739))
                .CheckBoxDisplayPassword.Text = oRM.GetString(StringDecoder.DecodeString(-1934098703))
                .LabelDirectory.Text = oRM.GetString(StringDecoder.DecodeString(-1934098790))
                .GroupBoxOptionInstall.Text = oRM.GetString(StringDecoder.DecodeString(-1934098803))
                ' Both radio buttons get SpaceEx(3) in front of their captions.
                .RadioButtonDataBaseNew.Text = SpaceEx(3) + oRM.GetString(StringDecoder.DecodeString(-1934098761))
                .RadioButtonDataBaseExisting.Text = SpaceEx(3) + oRM.GetString(StringDecoder.DecodeString(-1934102181))
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
