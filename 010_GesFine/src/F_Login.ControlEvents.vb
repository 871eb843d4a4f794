' Runs the login form's interactive behaviour: the OK button validates input according to the
' current login mode (first start with an existing or new database, connection, settings, row edit
' or delete), and the form-closed handler performs mode-specific cleanup before closing. The
' form-level fields eLoginType and eLoginStatus steer nearly every handler, and each outcome is
' reported through LoginStatusChanged, DisplayLog and WriteLog. A background worker runs a fixed
' sequence of delegates per mode, each marshalled to the UI thread and awaited before the next.
' Errors from that worker are packed into a four-item array that OnLoaderProgressChanged unpacks.
' The remaining handlers update the logo, open browse dialogs, turn Enter into focus movement and
' let the form be dragged with the left mouse button.
Imports System.IO
Imports System.ComponentModel
Imports GesFineBdd
Imports GesFineClass
Imports GesFineMsg
Imports GesFineIcon
Imports PluginUIInterface

Partial Public Class F_Login
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' Form Y position captured when a left-button drag starts and updated after every move, so
    ''' DragFormTo always offsets from the current position.
    ''' </summary>
    Private _formStartY As Integer

#Region "Delegate"

#End Region

#End Region

#Region "Load"

    ''' <summary>
    ''' Validates the login for the current eLoginType and reports the result through
    ''' LoginStatusChanged; LoginLoadCheck runs afterwards in every mode that does not throw, and
    ''' any exception is both logged and shown.
    ''' </summary>
    Private Sub OnLoginButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Cursor.Current = Cursors.WaitCursor

            ' A failed status from an earlier attempt is reset to Success and the logo cleared, so
            ' each click starts from a neutral state.
            If eLoginStatus = BddMod.LoginStatus.Failed Then
                eLoginStatus = BddMod.LoginStatus.Success
                PictureLogo.Image = Nothing
                PictureLogo.Refresh()
            End If

            Select Case eLoginType

                Case BddMod.LoginType.First_Login
                    If RadioButtonDataBaseExisting.Checked = True Then
                        'Existing Database
                        If TextBoxDirectory.Text <> String.Empty Then
                            ' Existing-database checks run in order: path not empty, parent
                            ' directory exists, a file with the default database name exists in
                            ' that directory, the entered file exists, and its file name equals
                            ' the default name ignoring case. For example "C:\Data\copy.db" fails
                            ' the last check even when the default file sits in C:\Data, and
                            ' reports file-not-found.
                            If oFileFolder.DirectoryExists(System.IO.Path.GetDirectoryName(TextBoxDirectory.Text)) Then
                                If oFileFolder.FileExists(Path.Combine(System.IO.Path.GetDirectoryName(TextBoxDirectory.Text), stDatabaseDefault)) Then
                                    If oFileFolder.FileExists(TextBoxDirectory.Text) Then
                                        If String.Compare(System.IO.Path.GetFileName(TextBoxDirectory.Text), stDatabaseDefault, True) = 0 Then
                                            Dim stMessage As String = String.Empty
                                            ' CheckVersion result 0 accepts the database directly,
                                            ' 1 asks the user to confirm first, and any other
                                            ' value is treated as a failure.
                                            Select Case CheckVersion(
                                                TextBoxDirectory.Text, False, stMessage)
                                                Case 0
                                                    BddMod.Set_stPathFileDB(TextBoxDirectory.Text)
                                                    If oFileFolder.FileExists(BddMod.stPathSetting) Then
                                                        ' A settings file that fails to load is reported,
                                                        ' but ApplyStartupSettings still runs afterwards.
                                                        Try
                                                            XmlDocReference.Load(stPathSetting)
                                                        Catch ex As Exception
                                                            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
                                                        End Try
                                                        ApplyStartupSettings()
                                                    End If
                                                    WriteLog(cslg_CheckData, cslg_OpenFirstTime)
                                                    LoginStatusChanged(BddMod.LoginStatus.Success)
                                                Case 1
                                                    If oMsg.ShowDialog(oRM.GetString("stDialogLoginDB"), stDatabaseDir, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                        BddMod.Set_stPathFileDB(TextBoxDirectory.Text)
                                                        If oFileFolder.FileExists(BddMod.stPathSetting) Then
                                                            Try
                                                                XmlDocReference.Load(stPathSetting)
                                                            Catch ex As Exception
                                                                oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
                                                            End Try
                                                            ApplyStartupSettings()
                                                        End If
                                                        WriteLog(cslg_CheckData, "Existing BDD")
                                                        LoginStatusChanged(BddMod.LoginStatus.Success)
                                                        ' Switching to Connexion here makes the plugin-reset
                                                        ' condition after the branch true no matter what
                                                        ' status results.
                                                        eLoginType = BddMod.LoginType.Connexion
                                                    Else
                                                        WriteLog(cslg_CheckData, "Cancel Existing BDD")
                                                        DisplayLog(oRM.GetString("msgStartingGesFine_Cancel"))
                                                        LoginStatusChanged(BddMod.LoginStatus.Failed)
                                                    End If
                                                Case Else
                                                    WriteLog(cslg_CheckData, "LoginValueChanged Error")
                                                    DisplayLog(oRM.GetString("FileFolder_NotFound"))
                                                    DisplayLog(oRM.GetString("Database_Setup"))
                                                    LoginStatusChanged(BddMod.LoginStatus.Failed)
                                            End Select
                                        Else
                                            WriteLog(cslg_CheckData, cslg_File_NotExist)
                                            DisplayLog(oRM.GetString("FileFolder_NotFound"))
                                            LoginStatusChanged(BddMod.LoginStatus.Failed)

                                        End If
                                    Else
                                        WriteLog(cslg_CheckData, cslg_File_NotExist)
                                        DisplayLog(oRM.GetString("FileFolder_NotFound"))
                                        LoginStatusChanged(BddMod.LoginStatus.Failed)
                                    End If
                                Else
                                    WriteLog(cslg_CheckData, cslg_File_NotExist)
                                    DisplayLog(oRM.GetString("FileFolder_NotFound"))
                                    LoginStatusChanged(BddMod.LoginStatus.Failed)
                                End If
                            Else
                                WriteLog(cslg_CheckData, cslg_Directory_NoExist)
                                DisplayLog(oRM.GetString("stDir_NoExist"))
                                LoginStatusChanged(BddMod.LoginStatus.Failed)
                            End If
                        Else
                            WriteLog(cslg_CheckData, cslg_File_NotExist)
                            DisplayLog(oRM.GetString("FileFolder_NotFound"))
                            LoginStatusChanged(BddMod.LoginStatus.Failed)
                        End If
                    Else
                        'New Database
                        Dim DirectoryCreated As Boolean = False
                        ' A missing directory is created only when it is exactly My Documents
                        ' combined with stDatabaseDir (case-insensitive); any other missing path
                        ' fails with directory-not-found. An existing directory is used as is.
                        If oFileFolder.DirectoryExists(TextBoxDirectory.Text) = False Then
                            If String.Compare(TextBoxDirectory.Text, Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, stDatabaseDir), True) = 0 Then
                                If oFileFolder.DirectoryCreate(Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, stDatabaseDir)) Then
                                    DirectoryCreated = True
                                Else
                                    DirectoryCreated = False
                                    LoginStatusChanged(BddMod.LoginStatus.Failed)
                                End If
                            Else
                                WriteLog(cslg_CheckData, cslg_Directory_NoExist)
                                DisplayLog(oRM.GetString("stDir_NoExist"))
                                LoginStatusChanged(BddMod.LoginStatus.Failed)
                            End If
                        Else
                            DirectoryCreated = True
                        End If
                        If DirectoryCreated = True Then

                            ' The new database file is always named stDatabaseDefault inside the
                            ' chosen directory.
                            If TryBuildDatabase(Path.Combine(TextBoxDirectory.Text, stDatabaseDefault), True) = True Then
                                LoginStatusChanged(BddMod.LoginStatus.Success)
                            Else
                                LoginStatusChanged(BddMod.LoginStatus.Failed)
                            End If
                        End If
                    End If

                    ' Backup rotation, validation and session loading run after both the existing
                    ' and the new database branches, whether or not they failed.
                    RunBackupRotation()
                    ValidateDatabase()
                    LoginDataSession()
                    ' Plugins are reset when the login did not fail, or when the mode has become
                    ' Connexion.
                    If eLoginStatus <> BddMod.LoginStatus.Failed OrElse eLoginType = BddMod.LoginType.Connexion Then
                        CType(Get_Plugin(stPIP_Notify, True), IPlugin).ResetData()
                        Update_PluginReset()
                    End If
                    LoginDataUpdate()
                    ' Pumps pending window messages so the UI redraws before LoginLoadCheck.
                    Application.DoEvents()

                Case BddMod.LoginType.Connexion
                    ' The stored password is read by calling the static Get_Password function from
                    ' the desktop plugin assembly with the system PIN key, then compared with the
                    ' encrypted form of the typed text. A match does nothing inside this case.
                    Dim stVerifPassword As String = Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, stPDesktop), stPDesktopFile), "Get_Password", stPIN_System, Nothing).ToString
                    If stVerifPassword <> Get_EncryptPassword(TextBoxPassword.Text) Then
                        DisplayLog(oRM.GetString("stErrorPassword"))
                        WriteLog(stPIP_System, cslg_CheckFails)
                        ' A wrong password in connection mode sets Refresh_Pic rather than Failed.
                        LoginStatusChanged(BddMod.LoginStatus.Refresh_Pic)

                        ' The first time a connection password is wrong, the Info_ConnexionPrivee
                        ' flag is stored as True and the main form's menu panel is expanded with
                        ' its preference caption, Ctrl+Left shortcut and icon; later failures skip
                        ' this block because the flag is already set.
                        If GetXml_KeyBoolean(XmlDocReference, "Info_ConnexionPrivee", String.Empty) = False Then
                            SetXml_KeyValue("Info_ConnexionPrivee", True, String.Empty)

                            SharedContext.MainForm.MenuPanelMenuItem.Text = oRM.GetString("Helps_Info_Pref")
                            SharedContext.MainForm.MainSplitContainer.Panel1Collapsed = False
                            SharedContext.MainForm.MenuPanelMenuItem.ShortcutKeys = Keys.Control Or Keys.Left
                            SharedContext.MainForm.MenuPanelMenuItem.Image = oIcon.ImageList_generic.Images.Item(VI_Infobulles)
                        End If

                        CType(Get_Plugin(stPIP_Notify, True), IPlugin).ResetData()
                        Update_PluginData(BddMod.RefreshType.Reset, String.Empty)
                    End If
                Case BddMod.LoginType.Setting
                    ' Settings access checks the same system PIN password as connection mode but
                    ' only marks the status as Failed on mismatch.
                    Dim stVerifPassword As String = Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, stPDesktop), stPDesktopFile), "Get_Password", stPIN_System, Nothing).ToString
                    If stVerifPassword <> Get_EncryptPassword(TextBoxPassword.Text) Then
                        DisplayLog(oRM.GetString("stErrorPassword"))
                        LoginStatusChanged(BddMod.LoginStatus.Failed)
                    End If
                Case BddMod.LoginType.Edit_Row, BddMod.LoginType.Delete_Row
                    ' Row editing and deletion are checked against the password stored under
                    ' stPIN_Edit instead of the system PIN.
                    Dim stVerifPassword As String = Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, stPDesktop), stPDesktopFile), "Get_Password", stPIN_Edit, Nothing).ToString
                    If stVerifPassword <> Get_EncryptPassword(TextBoxPassword.Text) Then
                        DisplayLog(oRM.GetString("stErrorPassword"))
                        LoginStatusChanged(BddMod.LoginStatus.Failed)
                    End If
            End Select

            LoginLoadCheck()

        Catch ex As Exception
            WriteLog(stPIP_System, ex.Message & Environment.NewLine & ex.StackTrace)
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Methodes - Procedures"

    ''' <summary>
    ''' Performs mode-specific cleanup, shows the closing logo, logs the preload action, waits 500
    ''' ms on the UI thread, then closes and disposes the form.
    ''' </summary>
    Private Sub OnLoginFormClosed(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Cursor.Current = Cursors.WaitCursor

            Select Case eLoginType
                Case BddMod.LoginType.First_Login
                    ' During first login, closing the form while the application is still loading
                    ' ends the application.
                    If bLoadingGesFine = True Then
                        Application.Exit()
                    End If
                Case BddMod.LoginType.Connexion
                    SharedContext.MainForm.F_Main_FormClosed(Nothing, Nothing)
                Case BddMod.LoginType.Setting
                    ' Leaving settings mode relocks the private settings, clears both new-password
                    ' text fields in the desktop plugin and resets the session notify id to 0.
                    Run_SubStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, stPDesktop), stPDesktopFile), "Get_Password", stSub_LockPrivateSetting, New Object() {0})
                    Run_SubStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, stPDesktop), stPDesktopFile), "Get_Password", stSub_Txt_NewPassword_Set, New Object() {String.Empty})
                    Run_SubStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, stPDesktop), stPDesktopFile), "Get_Password", stSub_Txt_ConfirmPassword_Set, New Object() {String.Empty})
                    SetXml_IdSessionNotify(0)
                Case BddMod.LoginType.Edit_Row, BddMod.LoginType.Delete_Row
                    ' Row edit or delete mode relocks password notification by passing an empty
                    ' string to the plugin.
                    Run_SubStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, stPDesktop), stPDesktopFile), "Get_Password", stSub_LockPasswordNotify, New Object() {String.Empty})
            End Select

            PictureLogo.Image = ImageListLogin.Images("85")
            PictureLogo.Refresh()

            WriteLog(stPIP_Actions, stPIA_PreLoadGesFine)

            ' The 500 ms pause keeps the closing logo visible before the form disappears.
            Threading.Thread.Sleep(500)
            Me.Close()
            Me.Dispose()

        Catch ex As Exception
            WriteLog(stPIP_Actions, ex.Message & Environment.NewLine & ex.StackTrace)
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On an error while loading, the application is ended so that startup does not
            ' continue past a broken login form.
            If bLoadingGesFine = True Then
                Application.Exit()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Hiding the password masks it with the system character; showing it clears the field first,
    ''' so the user must retype it while it is visible.
    ''' </summary>
    Private Sub OnShowPasswordChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If CheckBoxDisplayPassword.Checked = False Then
                TextBoxPassword.PasswordChar = "*"c
                TextBoxPassword.UseSystemPasswordChar = True
            Else
                TextBoxPassword.Text = String.Empty
                TextBoxPassword.PasswordChar = ControlChars.NullChar
                TextBoxPassword.UseSystemPasswordChar = False
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' The enter-password logo appears only once the field contains text; clearing it leaves the
    ''' current image in place.
    ''' </summary>
    Private Sub OnPasswordTextChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If TextBoxPassword.Text <> String.Empty Then
                PictureLogo.Image = ImageListLogin.Images(LI_Enter_Password)
                PictureLogo.Refresh()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' In first-login mode only a refresh happens; the enter-password image is set for the other
    ''' modes only.
    ''' </summary>
    Private Sub OnLoginPathTextChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If TextBoxDirectory.Text <> String.Empty Then
                If eLoginType <> BddMod.LoginType.First_Login Then
                    PictureLogo.Image = ImageListLogin.Images(LI_Enter_Password)
                End If
                PictureLogo.Refresh()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' With the new-database option selected and a path entered, a missing directory is created
    ''' right away instead of waiting for the OK button.
    ''' </summary>
    Private Sub OnCreateFolderChecked(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If TextBoxDirectory.Text <> String.Empty Then
                If RadioButtonDataBaseNew.Checked = True Then
                    If oFileFolder.DirectoryExists(TextBoxDirectory.Text) = False Then
                        oFileFolder.DirectoryCreate(TextBoxDirectory.Text)
                    End If
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Character 13 is the Enter key; marking it handled suppresses the default key handling, then
    ''' selecting the OK button and sending Tab moves focus to the control after ButtonOk in tab
    ''' order.
    ''' </summary>
    Private Sub OnKeyPressEnterNext(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Try
            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True
                ButtonOk.Select()
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Key-down handling is handed to CB_KeyEnterToTab, which receives the event args directly.
    ''' </summary>
    Private Sub OnKeyDownEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)

        CB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' Applies the same Enter handling as OnKeyPressEnterNext, for the controls wired to this
    ''' handler.
    ''' </summary>
    Private Sub OnKeyPressEnterAdvance(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Try
            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True
                ButtonOk.Select()
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' The dialog depends on the radio choice: an existing database is picked as a file, a new one
    ''' as a folder, and the chosen path replaces the text box content only when the user confirms.
    ''' </summary>
    Private Sub OnBrowseButtonClick(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If RadioButtonDataBaseExisting.Checked = True Then
                With oOpenFileDialog
                    .Title = oRM.GetString("stDialog_Database_Select_File") & stDDSonFile
                    ' The file dialog opens in the folder of the current database path when one is
                    ' set, with the default database name prefilled and the file required to
                    ' exist.
                    If BddMod.stPathFileDB <> String.Empty Then
                        .InitialDirectory = System.IO.Path.GetDirectoryName(BddMod.stPathFileDB)
                    End If
                    .Filter = oRM.GetString("About_Zip_Compress_ASCII")
                    .FileName = stDatabaseDefault
                    .Multiselect = False
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .ValidateNames = True
                    .AddExtension = True
                End With

                If oOpenFileDialog.ShowDialog() = DialogResult.OK Then
                    Application.DoEvents()
                    TextBoxDirectory.Text = oOpenFileDialog.FileName
                End If
            Else
                With oFolderBrowserDialog
                    .Description = oRM.GetString("stDialog_Select_Dir") & Environment.NewLine & oRM.GetString("stDialog_Database_Select_Dir_Ex")
                    .RootFolder = Environment.SpecialFolder.Desktop
                    .ShowNewFolderButton = True
                    ' The folder dialog starts at the typed directory if it exists, otherwise at
                    ' My Documents.
                    If oFileFolder.DirectoryExists(TextBoxDirectory.Text) = True Then
                        .SelectedPath = TextBoxDirectory.Text
                    Else
                        .SelectedPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    End If
                End With

                If oFolderBrowserDialog.ShowDialog() = DialogResult.OK Then
                    Application.DoEvents()
                    TextBoxDirectory.Text = oFolderBrowserDialog.SelectedPath
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

    ''' <summary>
    ''' RefreshPathDisplay runs only while the new-database option is the checked one when the event
    ''' fires.
    ''' </summary>
    Private Sub OnFileOptionChanged(ByVal sender As Object, ByVal e As EventArgs)

        If RadioButtonDataBaseNew.Checked = True Then
            RefreshPathDisplay()
        End If

    End Sub

    ''' <summary>
    ''' RefreshPathDisplay runs only while the existing-database option is the checked one when the
    ''' event fires.
    ''' </summary>
    Private Sub OnFolderOptionChanged(ByVal sender As Object, ByVal e As EventArgs)

        If RadioButtonDataBaseExisting.Checked = True Then
            RefreshPathDisplay()
        End If

    End Sub

    ''' <summary>
    ''' Stores the mouse position inside the form in _mouseStartX and _loginCount, and the form's
    ''' screen position in _failedAttempts and _formStartY; only a left-button press starts a drag.
    ''' </summary>
    Private Sub BeginFormDrag(ByVal e As MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            _mouseStartX = e.Location.X
            _loginCount = e.Location.Y
            _failedAttempts = Me.Location.X
            _formStartY = Me.Location.Y
        End If

    End Sub

    ''' <summary>
    ''' New position is the stored form position plus the mouse offset from the press point.
    ''' Example: form at (100,200), press at (10,10), mouse moves to (15,12), so the form moves to
    ''' (105,202). Because e.X and e.Y are relative to the form, the pointer ends up back at the
    ''' press point after the move, so storing the new location keeps each step to the fresh delta.
    ''' </summary>
    Private Sub DragFormTo(ByVal e As MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Location = New Point(_failedAttempts + e.X - _mouseStartX, _formStartY + e.Y - _loginCount)
            _failedAttempts = Me.Location.X
            _formStartY = Me.Location.Y
        End If

    End Sub

    Private Sub OnFormMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        BeginFormDrag(e)

    End Sub

    Private Sub OnFormMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        DragFormTo(e)

    End Sub

#End Region

#Region "Event"

    ''' <summary>
    ''' Runs on the worker thread; each BeginInvoke followed by EndInvoke executes a delegate on the
    ''' UI thread and blocks until it finishes, so the steps run strictly in order.
    ''' </summary>
    Private Sub OnLoaderDoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)

        Try
            Cursor.Current = Cursors.WaitCursor

            Dim asyncResult As IAsyncResult

            Select Case eLoginType

                ' First login runs the action, settings, data-check and data-setup steps.
                Case BddMod.LoginType.First_Login
                    asyncResult = Me.BeginInvoke(_actionCallback)
                    Me.EndInvoke(asyncResult)

                    asyncResult = Me.BeginInvoke(_loadSettingsDelegate)
                    Me.EndInvoke(asyncResult)

                    asyncResult = Me.BeginInvoke(_checkDataDelegate)
                    Me.EndInvoke(asyncResult)

                    asyncResult = Me.BeginInvoke(LoginDataSetupDelegate)
                    Me.EndInvoke(asyncResult)

                ' Connection mode adds close and load steps, calls LoginDataSession directly on
                ' the worker thread, runs the data update, then shows password input unless the
                ' status is Failed, in which case the load check runs instead.
                Case BddMod.LoginType.Connexion
                    asyncResult = Me.BeginInvoke(_actionCallback)
                    Me.EndInvoke(asyncResult)

                    asyncResult = Me.BeginInvoke(_loadSettingsDelegate)
                    Me.EndInvoke(asyncResult)

                    asyncResult = Me.BeginInvoke(_checkDataDelegate)
                    Me.EndInvoke(asyncResult)

                    asyncResult = Me.BeginInvoke(_closeCallback)
                    Me.EndInvoke(asyncResult)

                    asyncResult = Me.BeginInvoke(_loadCallback)
                    Me.EndInvoke(asyncResult)

                    LoginDataSession()

                    asyncResult = Me.BeginInvoke(_dataUpdateCallback)
                    Me.EndInvoke(asyncResult)
                    If eLoginStatus <> BddMod.LoginStatus.Failed Then
                        asyncResult = Me.BeginInvoke(LoginInputPassDelegate)
                        Me.EndInvoke(asyncResult)
                    Else
                        asyncResult = Me.BeginInvoke(LoginLoadCheckDelegate)
                        Me.EndInvoke(asyncResult)
                    End If

                ' Settings and row modes only prompt for the password.
                Case BddMod.LoginType.Setting, BddMod.LoginType.Edit_Row, BddMod.LoginType.Delete_Row
                    asyncResult = Me.BeginInvoke(LoginInputPassDelegate)
                    Me.EndInvoke(asyncResult)

            End Select

        Catch ex As Exception
            ' Errors are sent as progress 5 with the array {display message, log message, status,
            ' bitmap}; here only the log message is filled, so the handler only writes a log
            ' entry.
            If _loginWorker.IsBusy = True Then
                _loginWorker.ReportProgress(5, New Object() {String.Empty, ex.Message & Environment.NewLine & ex.StackTrace, Nothing, Nothing})
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Unpacks the four-item array sent with ReportProgress, acting on each item only when it is
    ''' set; the progress percentage becomes the first argument of WriteLog.
    ''' </summary>
    Private Sub OnLoaderProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)

        Try
            Dim DataProgressChanged As Object() = e.UserState
            Dim DisplayMessage As String = DataProgressChanged(0).ToString
            Dim WriteMessage As String = DataProgressChanged(1).ToString
            ' This local hides the form's eLoginStatus field; a Nothing status converts to 0 and
            ' is skipped on the next line.
            Dim eLoginStatus As BddMod.LoginStatus = DataProgressChanged(2)
            Dim bmpPicture As Bitmap = DataProgressChanged(3)

            If eLoginStatus <> 0 Then LoginStatusChanged(eLoginStatus)

            If bmpPicture IsNot Nothing Then
                PictureLogo.Image = bmpPicture
                PictureLogo.Refresh()
            End If

            If DisplayMessage <> String.Empty Then DisplayLog(DisplayMessage)

            If WriteMessage <> String.Empty Then WriteLog(e.ProgressPercentage.ToString, WriteMessage)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stFormText, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Shows an error only when the DoWork handler ended with an exception it did not catch itself.
    ''' </summary>
    Private Sub OnLoaderRunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

        If e.Error IsNot Nothing Then
            oMsg.ShowDialog(e.Error.Message, stFormText, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

#End Region

End Class
