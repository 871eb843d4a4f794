' Drives the login screen: it sets the default database choice and path, reacts to the requested
' login type, loads application data once the login succeeds, and then either opens the main form,
' waits for new input or exits the application. Each step checks _loginWorker.IsBusy: while the
' background worker runs, output goes through ReportProgress as a four-slot array (display text,
' log text, a LoginStatus or Nothing, an image or Nothing); otherwise the step writes the labels,
' the logo and _logNote directly. The methods share eLoginStatus, eLoginType and bLoadingGesFine.
' LoginDataUpdate and LoginLoadCheck both return at once when ChangeDBRequested is set, and
' HandleLoginType routes a LoginAskFileNotFound status to LoginLoadCheck.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports GesFineBdd
Imports GesFineClass
Imports PluginUIInterface

Partial Public Class F_Login
    Inherits Form

    ''' <summary>
    ''' Picks the existing-database option only when a folder is already known and no database file
    ''' path is set; every other case falls back to a new database under My Documents. Any error is
    ''' shown in a dialog and the application exits, so the login cannot go on with a half-prepared
    ''' form.
    ''' </summary>
    Private Sub InitializeLoginForm()
        Try
            ' Progress values rise through the flow (25 here, then 40 to 43, 50, 60), so the
            ' worker's receiver can tell which step sent each report.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(25, New Object() {BddMod.oRM.GetString("93"), Global.StringDecoder.DecodeString(-1934106286), Nothing, Nothing})
            End If

            ' Both values are compared with String.Empty, so a folder of Nothing also counts as
            ' empty in this VB comparison and leads to the new-database branch.
            If Not AppState.stPathFolder = String.Empty AndAlso BddMod.stPathFileDB = String.Empty Then
                Me.RadioButtonDataBaseExisting.Checked = True
                Me.TextBoxDirectory.Text = AppState.stPathFolder
            Else
                Me.RadioButtonDataBaseNew.Checked = True
                Me.TextBoxDirectory.Text = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, Global.StringDecoder.DecodeString(-1934141200))
            End If

            ' Scales the design height of 336 by the current font height over 13. For example, a
            ' font height of 26 gives 336 * 26 / 13 = 672, and a font height of 13 leaves it at
            ' 336.
            Me.Height = 336 * Me.CurrentAutoScaleDimensions.Height / 13
            Me.Refresh()
            ' The minimum size stays in unscaled pixels, so on a scaled display the form can be
            ' shrunk below the height set above.
            Me.MinimumSize = New Size(535, 336)

        Catch ex As Exception
            ' The exception text goes to slot 1 of the progress array, the slot the normal path
            ' uses for log text.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(25, New Object() {String.Empty, ex.Message & System.Environment.NewLine & ex.StackTrace, Nothing, Nothing})
            End If
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, Global.StringDecoder.DecodeString(-1934141124), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
            ' Exit runs after the modal dialog closes, so the user sees the error before the
            ' application stops.
            System.Windows.Forms.Application.Exit()
        End Try
    End Sub

    'Récupération des données

    Public Sub LoginDataUpdate()
        ' Loads every data set the main form needs after a successful login, in a fixed order:
        ' obsolete plugin data is purged, the chronology and future expense tables are filled, the
        ' plugin found under the decoded key loads all its data, the third-party, address and note
        ' lists are built, currency, split and printing data are refreshed, periodic and
        ' paid-account transactions are added, and the start tab is chosen. The outcome is
        ' reported as LoginSuccess or LoginFailed, through the worker or through
        ' LoginStatusChanged.
        Try
            ' Nothing is loaded while the user still has to supply a file or has asked to switch
            ' database; the caller has to clear those statuses first.
            If eLoginStatus = BddMod.LoginStatus.LoginAskFileNotFound OrElse eLoginStatus = BddMod.LoginStatus.ChangeDBRequested Then Exit Sub

            ' Logs this step against the shared timer.
            FormCallbacks.LogStep(SharedContext.Timer, Global.StringDecoder.DecodeString(-1934106251))

            ' Without the worker, the same message is shown with DisplayLog and recorded with
            ' WriteLog, so the log reads the same in both modes.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(40, New Object() {BddMod.oRM.GetString("95"), Global.StringDecoder.DecodeString(-1934106360), Nothing, Nothing})
            Else
                DisplayLog(BddMod.oRM.GetString("95"))
                WriteLog(Global.StringDecoder.DecodeString(-1934106315), Global.StringDecoder.DecodeString(-1934106360))
            End If

            'Check s'il y a des données plugin devenu obsolètes.
            Purge_ThirdPartyNotMoreUsed()

            'Récupération des données pour les tables CodeChron et AnalChron
            'Chargement des données FutureExpenseIncome
            CallbackHub.Set_CodeChronTable()
            CallbackHub.Set_AnalysisChronologyTable()
            ' FutureExpenseIncome is loaded after the two chronology tables and before any list
            ' below that uses the plugin transaction id.
            CallbackHub.Set_FutureExpenseIncome()

            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(41, New Object() {BddMod.oRM.GetString("96"), String.Empty, Nothing, Nothing})
            Else
                DisplayLog(BddMod.oRM.GetString("96"))
            End If

            'Load Plugin Unknow Dataset
            CType(Get_Plugin(Global.StringDecoder.DecodeString(-1934140696), True), IPlugin).LoadDataAll(0)

            ' The plugin table row is changed only while oLock_T_Plugin is held. Setting its
            ' update flag to None and calling AcceptChanges leaves the row unmodified, so later
            ' change tracking does not pick it up. If Rows.Find returns Nothing, the next line
            ' throws and the whole load reports LoginFailed.
            SyncLock BddMod.oLock_T_Plugin
                Dim drAnal As DataRow =
                    BddMod.oDataSetMain.Tables(Global.StringDecoder.DecodeString(-1934142864)).Rows.Find(Global.StringDecoder.DecodeString(-1934140696))

                drAnal.Item(Global.StringDecoder.DecodeString(-1934101998)) = BddMod.PluginUpdate.None
                drAnal.AcceptChanges()
            End SyncLock

            '1) Params xml file
            Dim intIdAbo As Integer = GetXml_KeyInteger(XmlDocReference, Global.StringDecoder.DecodeString(-1934140047), String.Empty)
            '2) Params plugin transaction
            Dim intIdPluginTr As Integer =
                Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Global.StringDecoder.DecodeString(-1934140060)), Global.StringDecoder.DecodeString(-1934140150)),
                                             Global.StringDecoder.DecodeString(-1934140109),
                                             Global.StringDecoder.DecodeString(-1934140121),
                                             Nothing)

            '3) Params plugin sharewaresponsor
            Dim bDisplayAds As Boolean =
                Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Global.StringDecoder.DecodeString(-1934140060)), Global.StringDecoder.DecodeString(-1934139967)),
                                            Global.StringDecoder.DecodeString(-1934140109),
                                            Global.StringDecoder.DecodeString(-1934139927),
                                            Nothing)

            'Create the Third Party list
            Get_ThirdPartyList(bDisplayAds, intIdPluginTr)

            'Create the address list
            Get_AddressList(intIdPluginTr)

            'Create the Bank Cheque Note list
            Get_TC_ChequeNoteList(bDisplayAds, intIdPluginTr)

            ' Same inputs as the cheque note list: the ads flag and plugin transaction id read
            ' from the two plugin assemblies just above.
            Get_TCP_NoteList(bDisplayAds, intIdPluginTr)

            ' Last of the note lists. All three lists get bDisplayAds and intIdPluginTr in the
            ' same order.
            Get_TSO_NoteList(bDisplayAds, intIdPluginTr)

            ' The default currency is set before the currency table, split, printing profile and
            ' transaction updates that follow, so they all run after the change.
            ItemRegistry.ChangeDefaultCurrency(Get_CurrencyDefault())

            'Update if needed the Currency Datatable.
            Set_CurrencyDatatable()

            'Update if needed the Split Datatable.
            Get_Split()

            'Update if needed the Printing Profile Datatable.
            PrintingProfiles_LoadData()

            'Add transaction from "TransactionPeriodic" after last update
            UpdateTransactionPeriodic(intIdAbo, intIdPluginTr, CultureInfo.CurrentCulture, bLoadingGesFine)

            'Add transaction from "PaidAccount" after last update
            UpdatePaidAccount(intIdAbo, intIdPluginTr, CultureInfo.CurrentCulture, bLoadingGesFine, False)

            ' The end moment is one day after today's midnight minus one minute, which is 23:59
            ' today. The subscription id and plugin transaction id are the same values used for
            ' the periodic and paid-account updates above.
            SecurityTSBuild(intIdAbo, intIdPluginTr, Global.StringDecoder.DecodeString(-1934140024), Global.StringDecoder.DecodeString(-1934139982), Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)

            ' action_Bookmark starts as Nothing and is given to HistoryReset. Its iIdBookmark
            ' after that call decides which tab opens.
            Dim action_Bookmark As BddMod.Bookmark = Nothing
            SharedContext.MainForm.HistoryReset(intIdPluginTr, action_Bookmark)
            ' A positive id means a stored bookmark exists. Its plugin tab is activated and all
            ' plugin data is refreshed before that plugin is selected with the stored parameters.
            If action_Bookmark.iIdBookmark > 0 Then

                ItemRegistry.ChangeActiveTab(action_Bookmark.stKeyPlugin)
                Update_PluginData(BddMod.RefreshType.All, String.Empty)
                Select_PluginMain(action_Bookmark.stKeyPlugin, True, action_Bookmark.stParameters)

            Else
                ' With no bookmark, the tab under the decoded key opens with no parameters, and no
                ' full data refresh is requested.
                ItemRegistry.ChangeActiveTab(Global.StringDecoder.DecodeString(-1934140304))
                Select_PluginMain(Global.StringDecoder.DecodeString(-1934140304), True, Nothing)

                'Initialisation du sélecteur à inconnu
                Expand_PluginSelect(Global.StringDecoder.DecodeString(-1934140696), False)
            End If

            ' On success the status travels in slot 2 of the progress array. Without the worker,
            ' LoginStatusChanged is called directly instead.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(42, New Object() {String.Empty, Global.StringDecoder.DecodeString(-1934106159), BddMod.LoginStatus.LoginSuccess, Nothing})
            Else
                WriteLog(Global.StringDecoder.DecodeString(-1934106172), Global.StringDecoder.DecodeString(-1934106159))
                LoginStatusChanged(BddMod.LoginStatus.LoginSuccess)
            End If

        Catch ex As Exception
            ' Every failure in the sequence ends here with LoginFailed, whichever step threw.
            ' Steps that already ran are not rolled back.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(43, New Object() {BddMod.oRM.GetString("102"), ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.LoginStatus.LoginFailed, Nothing})
            Else
                DisplayLog(BddMod.oRM.GetString("102"))
                WriteLog(Global.StringDecoder.DecodeString(-1934106144), ex.Message & System.Environment.NewLine & ex.StackTrace)
                LoginStatusChanged(BddMod.LoginStatus.LoginFailed)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for the kind of credential eLoginType asks for. Each case shows a
    ''' decrypted name in resource string 97, then puts focus in the password box. The
    ''' RequestPasswordDBEncryption case goes to LoginLoadCheck when no password is stored. On an
    ''' error, the plugin under the decoded key is reset and refreshed, or the application exits if
    ''' that plugin cannot be obtained.
    ''' </summary>
    Private Sub HandleLoginType()
        Try
            ' A database change request stops this step before any login type is handled.
            If eLoginStatus = BddMod.LoginStatus.ChangeDBRequested Then Exit Sub


            ' When the requested file was not found, LoginLoadCheck picks the follow-up (warning,
            ' exit or new input) instead of this method.
            If eLoginStatus = BddMod.LoginStatus.LoginAskFileNotFound Then
                LoginLoadCheck()
                Exit Sub
            End If

            Select Case eLoginType
                Case BddMod.LoginType.RequestPasswordDBEncryption
                    'Récupération du mot de passe mémorisé
                    FormCallbacks.LogStep(SharedContext.Timer, Global.StringDecoder.DecodeString(-1934106213))

                    ' Reads a stored value from a static function in a plugin assembly in the
                    ' application folder. An empty result sends the flow straight to
                    ' LoginLoadCheck.
                    Dim stPassword As String =
                        Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Global.StringDecoder.DecodeString(-1934140060)), Global.StringDecoder.DecodeString(-1934140150)),
                                                     Global.StringDecoder.DecodeString(-1934140109),
                                                     Global.StringDecoder.DecodeString(-1934101079),
                                                     Nothing).ToString

                    If Not stPassword = String.Empty Then

                        'Déchiffrement du mot de passe memorisé
                        Dim objEncrypt As EncryptData = New EncryptData(Get_StringId(0, Integer.MaxValue), stPassword)
                        ' The second plugin value is decrypted with an EncryptData built from
                        ' Get_StringId(0, Integer.MaxValue) and the value read above. The result
                        ' is shown in uppercase in two progress messages.
                        Dim stPasswordPaste As String =
                            Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Global.StringDecoder.DecodeString(-1934140060)), Global.StringDecoder.DecodeString(-1934140150)),
                                                         Global.StringDecoder.DecodeString(-1934140109),
                                                         Global.StringDecoder.DecodeString(-1934106229),
                                                         Nothing).ToString
                        Dim stPasswordDecrypted As String = objEncrypt.DecryptData(stPasswordPaste)

                        If _loginWorker.IsBusy Then
                            ' Slot 1 carries the literal "NoDBPassword" here, and slot 3 carries
                            ' the key image.
                            _loginWorker.ReportProgress(50, New Object() {String.Format(BddMod.oRM.GetString("97"),
                                                                              stPasswordDecrypted.ToUpper), "NoDBPassword", Nothing,
                                                                              Me.ImageListLogin.Images("Key")})
                        End If
                        ' Shrinks the form to a design height of 240, scaled the same way as in
                        ' InitializeLoginForm. At font height 13 the height is exactly 240.
                        Me.MinimumSize = New Size(535, 240)
                        Me.Height = 240 * Me.CurrentAutoScaleDimensions.Height / 13

                        Me.TextBoxPassword.Select()

                        If _loginWorker.IsBusy Then
                            _loginWorker.ReportProgress(50, New Object() {String.Format(BddMod.oRM.GetString("194"),
                                                                              stPasswordDecrypted.ToUpper),
                                                                              String.Empty, Nothing, Nothing})
                        End If

                        ' Setting TopMost and clearing it at once brings the form to the front
                        ' without keeping it above other windows.
                        Me.TopMost = True
                        Me.Activate()
                        Me.TopMost = False
                    Else
                        LoginLoadCheck()
                    End If
                ' The decrypted value is built and reported only while the worker runs. Without
                ' the worker, this case only focuses the password box.
                Case BddMod.LoginType.RequestPasswordDBLogin
                    If _loginWorker.IsBusy Then
                        Dim objEncryptLogin As New EncryptData(Get_StringId(0, Integer.MaxValue),
                                                               Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Global.StringDecoder.DecodeString(-1934140060)), Global.StringDecoder.DecodeString(-1934140150)),
                                                                                            Global.StringDecoder.DecodeString(-1934140109),
                                                                                            Global.StringDecoder.DecodeString(-1934101079),
                                                                                            Nothing).ToString)
                        _loginWorker.ReportProgress(50, New Object() {String.Format(BddMod.oRM.GetString("97"),
                                                                          objEncryptLogin.DecryptData(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Global.StringDecoder.DecodeString(-1934140060)), Global.StringDecoder.DecodeString(-1934140150)),
                                                                                                                                   Global.StringDecoder.DecodeString(-1934140109),
                                                                                                                                   Global.StringDecoder.DecodeString(-1934106229),
                                                                                                                                   Nothing).ToString).ToUpper),
                                                                                                                                   String.Empty, Nothing,
                                                                                                                                   Me.ImageListLogin.Images("Key")})
                    End If

                    Me.TextBoxPassword.Select()

                ' The name shown comes from the plugin's selected item, cast to BddMod.Holder. A
                ' different item type makes the cast throw, and the Catch block handles it.
                Case BddMod.LoginType.AskPluginDB
                    If _loginWorker.IsBusy Then
                        _loginWorker.ReportProgress(50, New Object() {String.Format(BddMod.oRM.GetString("97"), CType(CType(Get_Plugin(Global.StringDecoder.DecodeString(-1934140696), True), IPlugin).ReturnSelectedItem(), BddMod.Holder).stNameDecrypted.ToUpper),
                                            String.Empty, Nothing, Me.ImageListLogin.Images("Key")})
                    End If
                    Me.TextBoxPassword.Select()

                ' Same pattern as the database login case, but with different plugin function keys
                ' for the stored value and the value to decrypt.
                Case BddMod.LoginType.RequestPasswordUser
                    If _loginWorker.IsBusy Then
                        Dim stResult As String =
                            Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Global.StringDecoder.DecodeString(-1934140060)), Global.StringDecoder.DecodeString(-1934140150)),
                                                         Global.StringDecoder.DecodeString(-1934140109),
                                                         Global.StringDecoder.DecodeString(-1934100574),
                                                         Nothing).ToString
                        Dim stResultEncrypted As New EncryptData(Get_StringId(0, Integer.MaxValue), stResult)

                        _loginWorker.ReportProgress(50, New Object() {String.Format(BddMod.oRM.GetString("97"),
                                                                          stResultEncrypted.DecryptData(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Global.StringDecoder.DecodeString(-1934140060)), Global.StringDecoder.DecodeString(-1934140150)),
                                                                                                                                     Global.StringDecoder.DecodeString(-1934140109),
                                                                                                                                     Global.StringDecoder.DecodeString(-1934106507),
                                                                                                                                     Nothing).ToString).ToUpper),
                                                                                                                                     String.Empty, Nothing,
                                                                                                                                     Me.ImageListLogin.Images("Key")})
                    End If
                    Me.TextBoxPassword.Select()
            End Select

        Catch ex As Exception
            ' Passing False to Get_Plugin here differs from the True used elsewhere. A Nothing
            ' result is handled by exiting the application.
            Dim objPlugin As Object = Get_Plugin(Global.StringDecoder.DecodeString(-1934140696), False)
            If Not objPlugin Is Nothing Then
                CType(objPlugin, IPlugin).ResetData()
                Update_PluginData(BddMod.RefreshType.All, String.Empty)
            Else
                System.Windows.Forms.Application.Exit()
            End If

            ' The error text is only reported to the worker. Without the worker, the Catch block
            ' shows nothing and falls through after the reset or exit.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(51, New Object() {String.Empty, ex.Message & System.Environment.NewLine & ex.StackTrace, Nothing, Nothing})
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the status left by the earlier steps. Success or failure shows a check or cross
    ''' image, then opens the main form when bLoadingGesFine is set and closes this form. A missing
    ''' file either asks again for input (resetting the status to LoginSuccess) or shows a warning
    ''' for five seconds and exits, depending on the login type.
    ''' </summary>
    Public Sub LoginLoadCheck()
        Try
            If eLoginStatus = BddMod.LoginStatus.ChangeDBRequested Then Exit Sub

            Select Case eLoginStatus
                Case BddMod.LoginStatus.LoginSuccess, BddMod.LoginStatus.LoginFailed
                    Dim objImage As Image
                    ' The image is chosen once and used by both the worker report and the direct
                    ' PictureLogo update.
                    If eLoginStatus = BddMod.LoginStatus.LoginSuccess Then objImage = Me.ImageListLogin.Images("Check") _
                    Else objImage = Me.ImageListLogin.Images("Cross")

                    If _loginWorker.IsBusy Then
                        _loginWorker.ReportProgress(60, New Object() {String.Empty, Global.StringDecoder.DecodeString(-1934106604), Nothing, objImage})
                        ' DoEvents pumps pending window messages on the calling thread before the
                        ' pause below.
                        Application.DoEvents()
                    Else
                        Me.PictureLogo.Image = objImage
                        Me.PictureLogo.Refresh()
                        WriteLog("", Global.StringDecoder.DecodeString(-1934106604))
                    End If

                    ' Blocks the calling thread for half a second before the main form is shown
                    ' and this form closes.
                    Thread.Sleep(500)

                    ' Only during application loading is the main form prepared here. It is shown
                    ' with this form's opacity at 0, so only the main form is visible before this
                    ' form closes.
                    If bLoadingGesFine = True Then
                        SharedContext.MainForm.SelectLayoutPanel.Hide()

                        ' The dashboard panel is hidden only when the content panel holds exactly
                        ' one control.
                        If SharedContext.MainForm.ContentPanel.Controls.Count = 1 Then SharedContext.MainForm.DashboardLayoutPanel.Hide()

                        ' The main form opens maximized only when the XML setting read here is
                        ' True.
                        If GetXml_KeyBoolean(XmlDocReference, Global.StringDecoder.DecodeString(-1934104138), String.Empty) = True Then SharedContext.MainForm.WindowState = FormWindowState.Maximized
                        Me.Opacity = 0

                        SharedContext.MainForm.Show()
                    End If

                    'Je ferme et dispose le formulaire de Login
                    Me.Close()
                    ' Dispose follows Close, so this form cannot be reused after the login ends.
                    Me.Dispose()
                ' LoginAskFileNotFound leads to three outcomes: ask for the password again, ask
                ' for a database file, or exit.
                Case BddMod.LoginStatus.LoginAskFileNotFound
                    Select Case eLoginType
                        Case BddMod.LoginType.RequestPasswordDBLogin, BddMod.LoginType.AskPluginDB, BddMod.LoginType.RequestPasswordUser
                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(60, New Object() {String.Empty, String.Empty, Nothing, Me.ImageListLogin.Images(Global.StringDecoder.DecodeString(-1934099007))})
                                Application.DoEvents()
                            Else
                                Me.PictureLogo.Image = Me.ImageListLogin.Images(Global.StringDecoder.DecodeString(-1934099007))
                                Me.PictureLogo.Refresh()
                            End If

                            Me.TextBoxPassword.Text = String.Empty
                            Me.TextBoxPassword.Select()
                            ' Setting the status back to LoginSuccess means the next
                            ' LoginDataUpdate or HandleLoginType call no longer stops on
                            ' LoginAskFileNotFound.
                            eLoginStatus = BddMod.LoginStatus.LoginSuccess

                        ' During application loading a missing database file ends the application.
                        ' Otherwise focus moves to the directory button so another file can be
                        ' chosen.
                        Case BddMod.LoginType.AskDataBaseFile
                            If bLoadingGesFine = True Then
                                If _loginWorker.IsBusy Then
                                    _loginWorker.ReportProgress(60, New Object() {String.Empty, Global.StringDecoder.DecodeString(-1934106588), Nothing, Me.ImageListLogin.Images("Warning")})
                                    Application.DoEvents()
                                Else
                                    Me.PictureLogo.Image = Me.ImageListLogin.Images("Warning")
                                    Me.PictureLogo.Refresh()
                                    WriteLog("", Global.StringDecoder.DecodeString(-1934106588))
                                End If

                                ' Blocks for five seconds so the warning stays on screen before
                                ' the form closes and the application exits.
                                Thread.Sleep(5000)

                                Me.Close()
                                Me.Dispose()
                                System.Windows.Forms.Application.Exit()
                            Else
                                Me.ButtonDirectory.Select()
                                eLoginStatus = BddMod.LoginStatus.LoginSuccess
                            End If

                        ' For an encrypted database with a missing file there is no retry path.
                        ' The warning is shown and the application always exits.
                        Case BddMod.LoginType.RequestPasswordDBEncryption
                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(60, New Object() {String.Empty, Global.StringDecoder.DecodeString(-1934106588), Nothing, Me.ImageListLogin.Images("Warning")})
                                Application.DoEvents()
                            Else
                                Me.PictureLogo.Image = Me.ImageListLogin.Images("Warning")
                                Me.PictureLogo.Refresh()
                                WriteLog("", Global.StringDecoder.DecodeString(-1934106588))
                            End If

                            Thread.Sleep(5000)

                            'Je ferme et dispose le formulaire de Login
                            Me.Close()
                            Me.Dispose()
                            System.Windows.Forms.Application.Exit()
                    End Select

            End Select
        Catch ex As Exception
            ' Without the worker, the error is written to the log and shown in a dialog. With the
            ' worker, it is only reported through ReportProgress.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(61, New Object() {String.Empty, ex.Message & System.Environment.NewLine & ex.StackTrace, Nothing, Nothing})
            Else
                WriteLog(Global.StringDecoder.DecodeString(-1934106424), ex.Message & System.Environment.NewLine & ex.StackTrace)
                BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, Global.StringDecoder.DecodeString(-1934141124), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
            End If
        End Try
    End Sub

    'Fonction permettant d'afficher le formulaire suivant le choix de création de fichier ou sélection d'un fichier.
#Region "Login Form Window DataBase file"
    ''' <summary>
    ''' Resets the path box from the selected radio button, not from the stored paths. The existing
    ''' option reuses AppState.stPathFolder, and the new option uses the same My Documents path as
    ''' InitializeLoginForm. The logo is also reset to the default image.
    ''' </summary>
    Private Sub RefreshPathDisplay()
        Try
            If Me.RadioButtonDataBaseExisting.Checked = True Then
                Me.TextBoxDirectory.Text = AppState.stPathFolder
            Else
                Me.TextBoxDirectory.Text = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, Global.StringDecoder.DecodeString(-1934141200))
            End If

            Me.PictureLogo.Image = Me.ImageListLogin.Images("GesFine")
            Me.PictureLogo.Refresh()

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, Global.StringDecoder.DecodeString(-1934141124), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Displaying Log text"
    ''' <summary>
    ''' Keeps a two-line scrolling log, where an empty label counts as a free slot. For example,
    ''' with "A" and "B" already shown, a new line "C" moves "B" to the first label, clears the
    ''' second, pauses 75 ms and animates "C" into the second. Passing an empty line leaves its
    ''' label looking free for the next call.
    ''' </summary>
    Public Sub DisplayLog(ByVal stLine As String)
        Try
            If Me.LabelLog1.Text = String.Empty Then
                AnimateLabelText(Me.LabelLog1, stLine)
            Else
                If Me.LabelLog2.Text = String.Empty Then
                    AnimateLabelText(Me.LabelLog2, stLine)
                Else
                    Me.LabelLog1.Text = Me.LabelLog2.Text
                    Me.LabelLog2.Text = String.Empty

                    Me.LabelLog1.Refresh()
                    Me.LabelLog2.Refresh()
                    Me.Refresh()
                    Thread.Sleep(75)

                    AnimateLabelText(Me.LabelLog2, stLine)
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, Global.StringDecoder.DecodeString(-1934141124), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Fades the text from grey to white in three steps of 75 ms, so each call blocks the calling
    ''' thread for about 225 ms. Refresh forces a repaint at each step, so the fade is visible even
    ''' though the thread is blocked.
    ''' </summary>
    Private Sub AnimateLabelText(ByVal e As Label, ByVal stLine As String)
        Try
            e.ForeColor = Color.FromArgb(40, 40, 40)
            e.Text = stLine
            e.ForeColor = Color.FromArgb(140, 140, 140)
            e.Refresh()
            Thread.Sleep(75)

            e.ForeColor = Color.FromArgb(200, 200, 200)
            e.Refresh()
            Thread.Sleep(75)

            e.ForeColor = Color.White
            e.Refresh()
            Thread.Sleep(75)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, Global.StringDecoder.DecodeString(-1934141124), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub
#End Region

    'Ajoute au fichier Log de l'écran de Login une ligne de log renseignée
    Public Sub WriteLog(ByVal stNum As String, ByVal stLine As String)
        ' Appends only when bLog is True. Lines are joined with Environment.NewLine in the form
        ' "GF_Login - Num:[n] - text". For example, stNum "" and "done" give "GF_Login - Num:[] -
        ' done". _logNote grows for as long as the form lives.
        Try
            If bLog = True Then
                If Not _logNote = String.Empty Then
                    _logNote = _logNote & System.Environment.NewLine & String.Format("GF_Login - Num:[{0}]", stNum) & " - " & stLine
                Else
                    _logNote = String.Format("GF_Login - Num:[{0}]", stNum) & " - " & stLine
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, Global.StringDecoder.DecodeString(-1934141124), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

End Class
