' Runs the main window from first display to exit. The Shown handler finishes the layout and
' attaches every other handler through WireEventHandlers. It then starts two timers and takes one
' of three paths: it runs an update, warns that the database could not be loaded, or finishes a
' normal start. RefreshTimer's handler watches a plugin-reported flag, reloads the year check and
' does the once-a-day refresh. PollTimer's handler reschedules imports at an interval taken from
' settings. On close, the dates are stored in the XML settings, SQL updates run on the shared
' connection, the timers are disposed and the application exits. The shared state is the dataset,
' the connection, the settings document and the loading flag kept in BddMod.
Imports System.Data.SQLite

Partial Public Class F_Main
    Inherits Form

    ''' <summary>
    ''' Update address passed to CheckForUpdate at start-up; it reaches RunUpdate only when that
    ''' same call returned True into _isRunning.
    ''' </summary>
    Private _updateUrl As String

    ''' <summary>
    ''' Bound to Shown rather than Load, so this runs once the window is first displayed. Any
    ''' exception clears the loading flag and is shown in a dialog, leaving the form open.
    ''' </summary>
    Private Sub OnMainFormLoad(ByVal e As Object, ByVal [as] As EventArgs) Handles Me.Shown
        Try
            FormCallbacks.LogStep(SharedContext.Timer, StringDecoder.DecodeString(-1934217166))
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Row 0 is skipped. Each absolute row with a positive height is switched to Percent
            ' and straight back to Absolute, so its final SizeType is unchanged and only the
            ' layout change is triggered.
            For d = 1 To SelectLayoutPanel.RowStyles.Count - 1
                If SelectLayoutPanel.RowStyles(d).Height > 0 AndAlso SelectLayoutPanel.RowStyles(d).SizeType = SizeType.Absolute Then
                    SelectLayoutPanel.RowStyles(d).SizeType = SizeType.Percent
                    SelectLayoutPanel.RowStyles(d).SizeType = SizeType.Absolute
                End If
            Next

            TSL_Item_Get_Image(SharedContext.MainForm.ToolBarLabel, False, False, GesFineBdd.GesFineColor.ColorBackBookmark, GesFineBdd.GesFineColor.ColorBackBookmark)

            ' Rows.Find looks up the plugin table by its primary key, so ReturnControl(0) is
            ' called only when that plugin is registered.
            If GesFineBdd.BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934142864)).Rows.Find(StringDecoder.DecodeString(-1934101031)) IsNot Nothing Then
                CType(GesFineBdd.BddMod.Get_Plugin(StringDecoder.DecodeString(-1934101031), True), PluginUIInterface.IPlugin).ReturnControl(0)
            End If

            ' The loading flag is cleared before the timers start; while it is True,
            ' OnDatabaseCheckTick does nothing. The catch block clears it as well, so a failed
            ' start does not leave the tick handler idle for good.
            GesFineBdd.BddMod.bLoadingGesFine = False

            ' The dashboard rows are arranged in two full passes. Only even column indexes are
            ' sent to ArrangeDashboardRow.
            For d As Integer = 1 To 2
                ' The upper bound uses CInt, which rounds halves to even. ColumnCount 5 gives
                ' (5+1)/2 = 3, so columns 0, 2 and 4 are arranged. ColumnCount 4 gives 2.5, which
                ' rounds to 2, so columns 0 and 2 are arranged.
                For z As Integer = 1 To CInt((SharedContext.MainForm.DashboardLayoutPanel.ColumnCount + 1) / 2)
                    SharedContext.MainForm.ArrangeDashboardRow(CType(SharedContext.MainForm.DashboardLayoutPanel.GetControlFromPosition(z * 2 - 2, 0), FlowLayoutPanel))
                Next
            Next

            DashboardLayoutPanel.Select()
            Me.Text = StringDecoder.DecodeString(-1934141200)
            SelectLayoutPanel.Show()
            ' The dashboard is shown only when ContentPanel holds exactly one control.
            If ContentPanel.Controls.Count = 1 Then DashboardLayoutPanel.Show()

            ' Lets pending paint and layout messages run so the panels appear before the handlers
            ' are attached and the timers start.
            Application.DoEvents()

            ' Must come before the two Start calls below. The Tick, FormClosing and FormClosed
            ' handlers are attached only here, so the timers have no effect until this runs.
            SharedContext.MainForm.WireEventHandlers()

            ' RefreshTimer checks the database state every 10 seconds.
            RefreshTimer.Interval = 10000
            RefreshTimer.Start()

            ' PollTimer starts at one second. Its first tick may replace this interval with a
            ' value in minutes read from settings.
            PollTimer.Interval = 1000
            PollTimer.Start()

            ' The start-up update check runs only when this boolean setting is on. A True result
            ' from CheckForUpdate goes into _isRunning, which blocks import scheduling and sends
            ' control to RunUpdate below.
            If GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104531), String.Empty) Then
                GesFineBdd.BddMod.TSEnter(Me, StatusBar, GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934141436)), True)

                Dim bInternetAvailable As Boolean = GesFineBdd.BddMod.CheckInternetConnection(False, Nothing, StringDecoder.DecodeString(-1934217182))
                _isRunning = FormCallbacks.CheckForUpdate(bInternetAvailable, False, _updateUrl)
            End If

            ' After the last start-up log step, the shared timer is cleared, so it covers only the
            ' start-up sequence.
            FormCallbacks.LogStep(SharedContext.Timer, StringDecoder.DecodeString(-1934217011))
            SharedContext.Timer = Nothing

            ' Imports are scheduled only when database updates are allowed and no update is about
            ' to run. The two calls differ in their second argument (8000 against 20000), and the
            ' second call leaves the last parameter at its default.
            If Not AppState.NoDatabaseUpdate() AndAlso Not _isRunning Then
                Dim eStatusImport As GesFineBdd.BddMod.StatutImport = GesFineBdd.BddMod.Get_StatusImport(GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain)
                FormCallbacks.ScheduleImport(eStatusImport, 8000, True, False, GesFineBdd.BddMod.stPathFileDB, False)
                FormCallbacks.ScheduleImport(eStatusImport, 20000, True, False, GesFineBdd.BddMod.stPathFileDB)
            End If

            ' The update branch takes priority. When it runs, neither the database warning nor the
            ' auto-start and search-folder steps below are reached.
            If _isRunning Then
                Application.DoEvents()
                FormCallbacks.RunUpdate(Me.Handle, _updateUrl)

            Else
                ' When the database cannot be updated, the warning is shown first. A second update
                ' check then runs with its second argument set to True. The user is asked before
                ' RunUpdate, and the default button is No.
                If AppState.NoDatabaseUpdate() Then
                    Application.DoEvents()
                    GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216965)), StringDecoder.DecodeString(-1934141200), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Attention - Impossible to load database during GesFine execution.
                    '             Retry at the next launch.
                    Dim sUrlAutoUpdate As String = String.Empty
                    If FormCallbacks.CheckForUpdate(GesFineBdd.BddMod.CheckInternetConnection(False, Nothing, StringDecoder.DecodeString(-1934217182)), True, sUrlAutoUpdate) Then
                        If GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216985)) + Environment.NewLine + Environment.NewLine + GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934107785)), StringDecoder.DecodeString(-1934141200), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            ' GesFine has been updated on the Internet.
                            ' Do you want to download the update?
                            Application.DoEvents()
                            FormCallbacks.RunUpdate(Me.Handle, sUrlAutoUpdate)
                        End If

                    Else
                        ' The three import menu items are enabled only when that second check
                        ' finds no update.
                        ImportCurrencyMenuItem.Enabled = True
                        ImportPriceLiveMenuItem.Enabled = True
                        ImportPriceMenuItem.Enabled = True
                    End If

                Else
                    ' The auto-start item's image serves as its on/off state. The helper process
                    ' is started only if it is not already running. Its path is built from the
                    ' current working directory, while the plugin paths elsewhere use the
                    ' application directory.
                    If AutoStartMenuItem.Image IsNot Nothing Then
                        Dim oComSystem As New GesFineClass.ComSystem
                        If Not oComSystem.ExistProcess(StringDecoder.DecodeString(-1934103838)) Then oComSystem.RunProcess(IO.Path.Combine(Environment.CurrentDirectory, StringDecoder.DecodeString(-1934103838)), String.Empty, String.Empty)
                    End If

                    ' When this plugin reports no items, its search-folder form opens, owned by
                    ' this window's handle.
                    If CType(GesFineBdd.BddMod.Get_Plugin(StringDecoder.DecodeString(-1934140696), True), PluginUIInterface.IPlugin).ReturnAllItems().Count = 0 Then CType(GesFineBdd.BddMod.Get_Plugin(StringDecoder.DecodeString(-1934140696), True), PluginUIInterface.IPlugin).OpenForm1(GesFineBdd.BddMod.FormType.TypeForm_Code_SearchFolder, Me.Handle, Nothing)
                End If
            End If

            ' Reached on every path that does not throw, including after RunUpdate, and resets the
            ' status bar set by TSEnter.
            GesFineBdd.BddMod.TSReset(Me, StatusBar, True)

        Catch ex As Exception
            GesFineBdd.BddMod.bLoadingGesFine = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Raised before FormClosed. Invoke runs WorkCallback synchronously, so the close continues
    ''' only after the callback returns.
    ''' </summary>
    Private Sub OnMainFormClosing(ByVal e As Object, ByVal [as] As FormClosingEventArgs)
        Invoke(CallbackHub.WorkCallback)
    End Sub

    ''' <summary>
    ''' Attached in WireEventHandlers. Settings are saved only when a settings path is known. The
    ''' database updates run only if the database file exists. Both the normal path and the catch
    ''' path end in Application.Exit.
    ''' </summary>
    Public Sub F_Main_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            If GesFineBdd.BddMod.stPathSetting IsNot Nothing AndAlso GesFineBdd.BddMod.stPathSetting <> String.Empty Then
                ' Store the last execution
                Dim dLast As Date = GesFineBdd.BddMod.GetXml_KeyDate(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104563), String.Empty)

                ' The stored last-run date is copied to the second key only when it is before
                ' today and Get_DateNextWorkingDay returns it unchanged for the backward
                ' working-day type. Otherwise that key keeps its earlier value.
                If Not (dLast >= Date.Today) AndAlso dLast = GesFineBdd.BddMod.Get_DateNextWorkingDay(dLast, Globalization.CultureInfo.CurrentCulture, GesFineBdd.BddMod.WorkingDayType.TypeWorkingDay_Code_DayNegative) Then
                    GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934104517), GesFineBdd.BddMod.FormatDate_DateToBdd(dLast), String.Empty)
                End If

                ' The order matters: the old last-run date has to be read and copied above before
                ' this line overwrites the key with today.
                GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934104563), GesFineBdd.BddMod.FormatDate_DateToBdd(Date.Today), String.Empty)

                ' False truncates the settings file, and the whole document is written again as
                ' UTF-8; Encoding.UTF8 also writes a byte-order mark.
                Using oStreamWriter As New IO.StreamWriter(GesFineBdd.BddMod.stPathSetting, False, System.Text.Encoding.UTF8)
                    GesFineBdd.BddMod.XmlDocReference.Save(oStreamWriter)
                End Using
            End If

            Dim stFileDB As String = GesFineBdd.BddMod.Get_FileBddFromConnectionString(GesFineBdd.BddMod.oConnection)
            If GesFineBdd.BddMod.oFileFolder.FileExists(stFileDB) Then
                If GesFineBdd.BddMod.oConnection.DataSource IsNot Nothing Then
                    ' The statement embeds the integer setting that OnDatabaseCheckTick compares
                    ' with the year read from the database.
                    Dim stRequestSQL As String = StringDecoder.DecodeString(-1934217085) + CStr(GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934140047), String.Empty)) + StringDecoder.DecodeString(-1934140497)
                    GesFineBdd.BddMod.ExecuteSQLNonQuery(stRequestSQL, GesFineBdd.BddMod.oConnection, True, False, False, Nothing, String.Empty)
                End If

                ' Two static functions are called from plugin assemblies in a folder under the
                ' application directory. The first reads the flag that gates the update. The
                ' second, in a different file, gives the year that ends the statement.
                If CBool(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, StringDecoder.DecodeString(-1934140060)), StringDecoder.DecodeString(-1934139967)), StringDecoder.DecodeString(-1934140109), StringDecoder.DecodeString(-1934139927), Nothing)) Then
                    Dim iYear As Integer = CInt(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, StringDecoder.DecodeString(-1934140060)), StringDecoder.DecodeString(-1934140150)), StringDecoder.DecodeString(-1934140109), StringDecoder.DecodeString(-1934140121), Nothing))
                    ' The statement alternates fixed text with seven boolean literals, three False
                    ' and then four True, each formatted by Get_BoolToSQL, and ends with the year.
                    Dim stRequestSQL As String = StringDecoder.DecodeString(-1934216353) + GesFineBdd.BddMod.Get_BoolToSQL(False) +
                                                  StringDecoder.DecodeString(-1934216323) + GesFineBdd.BddMod.Get_BoolToSQL(False) +
                                                  StringDecoder.DecodeString(-1934216341) + GesFineBdd.BddMod.Get_BoolToSQL(False) +
                                                  StringDecoder.DecodeString(-1934216423) + GesFineBdd.BddMod.Get_BoolToSQL(True) +
                                                  StringDecoder.DecodeString(-1934216437) + GesFineBdd.BddMod.Get_BoolToSQL(True) +
                                                  StringDecoder.DecodeString(-1934216390) + GesFineBdd.BddMod.Get_BoolToSQL(True) +
                                                  StringDecoder.DecodeString(-1934216406) + GesFineBdd.BddMod.Get_BoolToSQL(True) +
                                                  StringDecoder.DecodeString(-1934216230) + CStr(iYear) + StringDecoder.DecodeString(-1934140497)
                    GesFineBdd.BddMod.ExecuteSQLNonQuery(stRequestSQL, GesFineBdd.BddMod.oConnection, True, False, False, Nothing, String.Empty)
                End If
            End If

            ' The timers are stopped and disposed before the dataset and connection references are
            ' cleared. This keeps any later tick from running against Nothing.
            RefreshTimer.Stop()
            RefreshTimer.Dispose()

            PollTimer.Stop()
            PollTimer.Dispose()

            GesFineBdd.BddMod.oDataSetMain = Nothing
            GesFineBdd.BddMod.oConnection = Nothing

            Application.Exit()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
            Application.Exit()
        End Try
    End Sub

    ''' <summary>
    ''' Form.ResizeEnd is also raised when a move ends, so both position and size are written under
    ''' four separate keys each time.
    ''' </summary>
    Private Sub OnFormResizeEnd(ByVal e As Object, ByVal [as] As EventArgs)
        Try
            GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934102443), Me.Location.X, String.Empty)
            GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934102458), Me.Location.Y, String.Empty)
            GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934102100), Me.Width, String.Empty)
            GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934102140), Me.Height, String.Empty)
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The timer is stopped for the length of the work and started again at the end. This keeps
    ''' ticks from building up while modal dialogs or long plugin calls run, and it only happens
    ''' when the plugin flag checked below is True.
    ''' </summary>
    Private Sub OnDatabaseCheckTick(ByVal e As Object, ByVal [as] As EventArgs)
        Try
            If Not GesFineBdd.BddMod.bLoadingGesFine Then
                If CBool(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, StringDecoder.DecodeString(-1934140060)), StringDecoder.DecodeString(-1934140150)), StringDecoder.DecodeString(-1934140109), StringDecoder.DecodeString(-1934216242), Nothing)) Then
                    RefreshTimer.Stop()

                    ' The rest of this handler needs the database file. If the file is missing,
                    ' the user is told and the application exits.
                    Dim stFileDB As String = GesFineBdd.BddMod.Get_FileBddFromConnectionString(GesFineBdd.BddMod.oConnection)
                    If GesFineBdd.BddMod.oFileFolder.FileExists(stFileDB) Then
                        ' Everything below, including the daily refresh, is skipped while the
                        ' background worker is busy. That means a busy tick also delays the
                        ' day-change check.
                        If SharedContext.Worker.IsBusy = False Then
                            Dim iYear As Integer = CInt(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, StringDecoder.DecodeString(-1934140060)), StringDecoder.DecodeString(-1934140150)), StringDecoder.DecodeString(-1934140109), StringDecoder.DecodeString(-1934140121), Nothing))
                            ' A year of 0 or less from the plugin skips the year comparison and
                            ' the year-based updates, but the plugins are still refreshed on a day
                            ' change.
                            If iYear > 0 Then
                                ' The year comparison runs only when no data import is in
                                ' progress.
                                If GesFineBdd.BddMod.Get_StatusImport(GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain).bImportData = False Then
                                    Dim stRequestSQL As String = StringDecoder.DecodeString(-1934216211) + CStr(iYear) + StringDecoder.DecodeString(-1934144291)
                                    GesFineBdd.BddMod.LoadTableBddInTableDts(StringDecoder.DecodeString(-1934216316), stRequestSQL, GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain, Nothing)

                                    If GesFineBdd.BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934216316)) IsNot Nothing _
                                      AndAlso GesFineBdd.BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934216316)).Rows.Count > 0 Then
                                        ' The year is read from the first row of the temporary
                                        ' table. A dialog and a full plugin reset follow when it
                                        ' differs from the stored year setting or is 0. For
                                        ' example, a stored 2023 against a loaded 2024 triggers
                                        ' the reset.
                                        Dim iYearLastUpdate As Integer = CInt(GesFineBdd.BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934216316)).Rows(0).Item(StringDecoder.DecodeString(-1934214779)))
                                        If iYearLastUpdate <> GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934140047), String.Empty) OrElse iYearLastUpdate = 0 Then
                                            GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216277)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216609)), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            ' StepCallback runs synchronously on the UI thread
                                            ' after the user closes the dialog. Only then are the
                                            ' plugins reset, the main plugin selected and one
                                            ' plugin expanded.
                                            Invoke(CallbackHub.StepCallback)
                                            ' Refresh plugins
                                            GesFineBdd.BddMod.Update_PluginReset()
                                            GesFineBdd.BddMod.Select_PluginMain(StringDecoder.DecodeString(-1934140304), True, Nothing)
                                            GesFineBdd.BddMod.Expand_PluginSelect(StringDecoder.DecodeString(-1934140696), True)
                                        End If
                                    End If

                                    ' The temporary table is dropped from the shared dataset after
                                    ' each check, so every tick loads fresh rows under the same
                                    ' name.
                                    GesFineBdd.BddMod.oDataSetMain.Tables.Remove(StringDecoder.DecodeString(-1934216316))
                                End If
                            End If

                            ' Runs at most once per calendar day. The date is stored before the
                            ' work starts, so if anything below throws, the refresh is not retried
                            ' until the next day.
                            If Date.Compare(AppState.GetLastCheckDate(), Date.Today) <> 0 Then
                                AppState.SetLastCheckDate(Date.Today)

                                Dim t_Plugin() As DataRow
                                ' The row array is copied under the plugin-table lock.
                                ' ReloadDateToday is then called on each plugin outside the lock,
                                ' which keeps the lock short.
                                SyncLock GesFineBdd.BddMod.oLock_T_Plugin
                                    t_Plugin = GesFineBdd.BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934142864)).Select()
                                End SyncLock
                                For Each oDataRow As DataRow In t_Plugin
                                    CType(oDataRow.Item(StringDecoder.DecodeString(-1934159549)), PluginUIInterface.IPlugin).ReloadDateToday()
                                Next

                                If iYear > 0 Then
                                    Dim iYearCurrent As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934140047), String.Empty)
                                    GesFineBdd.BddMod.UpdateTransactionPeriodic(iYearCurrent, iYear, Globalization.CultureInfo.CurrentCulture, GesFineBdd.BddMod.bLoadingGesFine)
                                    GesFineBdd.BddMod.UpdatePaidAccount(iYearCurrent, iYear, Globalization.CultureInfo.CurrentCulture, GesFineBdd.BddMod.bLoadingGesFine, False)
                                    ' Date.Today.AddDays(1).AddMinutes(-1) is 23:59 today. For
                                    ' example, on the 5th it gives the 5th at 23:59.
                                    GesFineBdd.BddMod.SecurityTSBuild(iYearCurrent, iYear, StringDecoder.DecodeString(-1934140024), StringDecoder.DecodeString(-1934139982), Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)
                                End If

                                GesFineBdd.BddMod.Update_PluginReset()
                                GesFineBdd.BddMod.Update_PluginData(GesFineBdd.BddMod.RefreshType.All, String.Empty)

                                Dim eStatusImport As GesFineBdd.BddMod.StatutImport = GesFineBdd.BddMod.Get_StatusImport(GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain)
                                ' Random.Next excludes its upper bound. The first import delay is
                                ' therefore 2000 to 299999 and the second 60000 to 299999, which
                                ' spreads the two imports at random.
                                Dim oRnd As New Random
                                FormCallbacks.ScheduleImport(eStatusImport, oRnd.Next(2000, 300000), True, False, stFileDB, False)
                                FormCallbacks.ScheduleImport(eStatusImport, oRnd.Next(60000, 300000), True, False, stFileDB)
                            End If
                        End If
                    Else
                        ' Internal error. Database - Main not found
                        ' GesFine will be closed.
                        GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216630)), StringDecoder.DecodeString(-1934141200), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.Exit()
                    End If

                    ' Only reached after the handler completes without an exception, including the
                    ' branch that has just called Application.Exit.
                    RefreshTimer.Start()
                End If
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' CanRefresh gates the whole tick. When the setting is positive, its minutes are turned into
    ''' milliseconds: 5 gives 5 × 60 × 1000 = 300000. Zero or a negative value keeps the current
    ''' interval, which is 1000 on the first tick. An import is then scheduled with a delay of 0.
    ''' </summary>
    Private Sub OnPeriodicRefreshTick(ByVal e As Object, ByVal [as] As EventArgs)
        Try
            If AppState.CanRefresh() Then
                Dim minuteAutoUpdateTransaction = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty)
                ' PUT THE TIMER RETRIEVING THE EXCHANGE RATE CURRENCY IN THE MINUTES

                If minuteAutoUpdateTransaction > 0 Then
                    PollTimer.Interval = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty) * 60 * 1000
                End If

                FormCallbacks.ScheduleImport(GesFineBdd.BddMod.Get_StatusImport(GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain), 0, True, False, GesFineBdd.BddMod.stPathFileDB)
            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Called once from OnMainFormLoad. AddHandler does not remove earlier bindings, so a second
    ''' call would attach every handler twice, and each event, tick or click would run its handler
    ''' twice.
    ''' </summary>
    Private Sub WireEventHandlers()
        Try
            AddHandler Me.FormClosing, New FormClosingEventHandler(AddressOf Me.OnMainFormClosing)
            AddHandler Me.FormClosed, AddressOf F_Main_FormClosed
            AddHandler Me.ResizeEnd, AddressOf OnFormResizeEnd
            ' The timer ticks are attached here, so OnDatabaseCheckTick and OnPeriodicRefreshTick
            ' only run after load has reached WireEventHandlers.
            AddHandler RefreshTimer.Tick, AddressOf OnDatabaseCheckTick
            AddHandler PollTimer.Tick, AddressOf OnPeriodicRefreshTick
            AddHandler MainSplitContainer.SplitterMoved, New SplitterEventHandler(AddressOf Me.OnPluginSplitterMoved)
            AddHandler ToolBar.ItemClicked, New ToolStripItemClickedEventHandler(AddressOf Me.OnToolStripItemClicked)
            AddHandler ToolBar.Resize, AddressOf HighlightCurrentItem
            AddHandler ToolBarLabel.MouseDown, New MouseEventHandler(AddressOf Me.ShowSelectorPanel)
            AddHandler ToolBarLabel.MouseMove, New MouseEventHandler(AddressOf Me.OnItemMouseEnter)
            AddHandler ToolBarLabel.MouseLeave, AddressOf OnItemMouseLeave
            AddHandler LicenseMenuItem.Click, AddressOf OpenListForm
            AddHandler AutoStartMenuItem.Click, AddressOf ToggleAutoStart
            AddHandler FullScreenMenuItem.Click, AddressOf ToggleFullScreen
            AddHandler QuitMenuItem.Click, AddressOf CloseForm
            AddHandler DisplayBookmarkMenuItem.Click, AddressOf ToggleHeaderRow
            AddHandler MenuPanelMenuItem.Click, AddressOf ToggleMenuPanel
            AddHandler DashboardEditMenuItem.Click, AddressOf ToggleCursorMode
            AddHandler AddColumnMenuItem.Click, AddressOf AddDashboardColumn
            AddHandler RemoveColumnMenuItem.Click, AddressOf RemoveDashboardColumn
            AddHandler ImportDatabaseFromMenuItem.Click, AddressOf ImportDatabaseFile
            AddHandler ImportDatabaseToMenuItem.Click, AddressOf ChooseImportFile
            AddHandler ImportCurrencyMenuItem.Click, AddressOf ImportCurrencies
            AddHandler ImportPriceMenuItem.Click, AddressOf ImportPrices
            AddHandler ImportPriceLiveMenuItem.Click, AddressOf ImportLivePrices
            AddHandler ImportPriceFileMenuItem.Click, AddressOf ImportPricesFromFile
            AddHandler ImportCurrencyFileMenuItem.Click, AddressOf ImportCurrenciesFromFile
            AddHandler FormatDetailMenuItem.Click, AddressOf OpenFiForm
            AddHandler SourceEditorMenuItem.Click, AddressOf OpenSdForm
            AddHandler CurrencyMenuItem.Click, AddressOf OpenCurrencyForm
            AddHandler ColorMenuItem.Click, AddressOf OpenColorForm
            AddHandler NewDatabaseMenuItem.Click, AddressOf LoginAndInitialize
            AddHandler SetupMenuItem.Click, AddressOf OpenSetupForm
            AddHandler ShowHelpMenuItem.Click, AddressOf OpenHelp
            AddHandler CheckUpdatesMenuItem.Click, AddressOf CheckForUpdates
            AddHandler WebsiteMenuItem.Click, AddressOf OpenWebsite
            AddHandler DonateMenuItem.Click, AddressOf OpenDonateForm
            AddHandler AboutMenuItem.Click, AddressOf OpenAboutForm
            AddHandler SendErrorReportMenuItem.Click, AddressOf UploadAndShowResult
            ' The keyboard history items and the toolbar history items share the same two
            ' handlers.
            AddHandler HistoryBackKeyMenuItem.Click, AddressOf SelectNextItem
            AddHandler HistoryForwardKeyMenuItem.Click, AddressOf SelectPreviousItem
            AddHandler HistoryBackMenuItem.Click, AddressOf SelectNextItem
            AddHandler HistoryForwardMenuItem.Click, AddressOf SelectPreviousItem
            ' Changing the history combo selection runs the selected plugin, including when the
            ' selection is changed from code.
            AddHandler HistoryComboBox.SelectedIndexChanged, AddressOf RunSelectedPlugin
            AddHandler Interval10MenuItem.Click, AddressOf SelectInterval10
            AddHandler Interval20MenuItem.Click, AddressOf SelectInterval20
            AddHandler Interval30MenuItem.Click, AddressOf SelectInterval30

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
