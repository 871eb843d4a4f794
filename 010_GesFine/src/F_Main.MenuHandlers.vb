' Menu handlers for the main form. Each one reads shared state held by BddMod and then does one of
' four things: opens a child form, starts an import, copies the database file, or rewrites the
' dashboard layout. The handlers that touch the database first call Get_StatusImport and refuse,
' with an information dialog, while an import flag is set, so copying or replacing the database
' cannot overlap an import. Settings are read and written as key/value pairs through
' GetXml_KeyString and SetXml_KeyValue, and user texts come from oRM. Replacing the database is
' handed to SharedContext.Worker, with the chosen file passed as the worker argument.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices


Imports GesFineClass
Imports GesFineIcon
Imports GesFineBdd
Imports GesFineMsg
Imports PluginUIInterface
Imports System.Data.SQLite


Partial Public Class F_Main
    Inherits System.Windows.Forms.Form


#Region "Layout"
    ''' <summary>
    ''' Removes the rightmost dashboard panel together with the column before it, but only when that
    ''' panel is empty, and spreads its percent width over the panels that remain. Panels sit at
    ''' even column indices (0, 2, 4...). SharedContext.IsRunning is set while the layout changes,
    ''' and both the normal path and the Catch clear it.
    ''' </summary>
    Private Sub RemoveDashboardColumn(sender As System.Object, e As System.EventArgs)
        Dim oFlow As FlowLayoutPanel
        Dim dWidth As Double
        Dim dTotal As Double
        Dim sgLast As Single
        Dim stWidths As String
        Dim iCol As Integer
        Dim iLoop As Integer
        Dim oControl As Control
        Dim iPanel As Integer

        Try
            ' The last column must hold a FlowLayoutPanel in row 0; CType throws for any other
            ' control, and the Catch reports it.
            oFlow = CType(DashboardLayoutPanel.GetControlFromPosition(DashboardLayoutPanel.ColumnCount - 1, 0), FlowLayoutPanel)
            If oFlow.Controls.Count = 0 Then
                SharedContext.IsRunning = True
                ' Width of the column about to go, rounded to two decimals; it is the share
                ' redistributed below.
                sgLast = CSng(Math.Round(DashboardLayoutPanel.ColumnStyles(DashboardLayoutPanel.ColumnCount - 1).Width, 2))
                stWidths = String.Empty

                'Share the width of the last column between the others
                For iCol = 0 To DashboardLayoutPanel.ColumnCount - 3
                    ' Only percent-sized columns are rescaled and written to stWidths; other
                    ' columns keep their size. The loop stops at ColumnCount - 3, so the two
                    ' columns being removed are skipped.
                    If DashboardLayoutPanel.ColumnStyles(iCol).SizeType = SizeType.Percent Then
                        If iCol < DashboardLayoutPanel.ColumnCount - 3 Then
                            ' Each earlier percent column grows by the factor 1 + sgLast * ((n +
                            ' 1) / 2) / ((n - 1) / 2) / 100, where n is ColumnCount. Example: n =
                            ' 5 and sgLast = 40 give 1 + 40 * 3 / 2 / 100 = 1.6, so a column at 30
                            ' becomes 48.
                            dWidth = Math.Round(DashboardLayoutPanel.ColumnStyles(iCol).Width * (1 + sgLast * ((DashboardLayoutPanel.ColumnCount + 1) / 2) / ((DashboardLayoutPanel.ColumnCount - 1) / 2) / 100), 2)
                            dTotal += dWidth
                        Else
                            ' The percent column at ColumnCount - 3 takes whatever is left, so the
                            ' rescaled widths add up to exactly 100 despite rounding. In the
                            ' example above, if column 2 is the only other percent column, it
                            ' becomes 100 - 48 = 52.
                            dWidth = 100 - dTotal
                        End If
                        DashboardLayoutPanel.ColumnStyles(iCol).Width = CSng(dWidth)
                        ' stWidths collects the new widths in column order, joined by a decoded
                        ' delimiter. It uses the invariant culture so the decimal point does not
                        ' depend on the user's locale, and it is saved to settings at the end.
                        If stWidths = String.Empty Then
                            stWidths = dWidth.ToString(CultureInfo.InvariantCulture)
                        Else
                            stWidths = stWidths & StringDecoder.DecodeString(-1934160325) & dWidth.ToString(CultureInfo.InvariantCulture)
                        End If
                    End If
                Next

                'Remove the two last columns
                For iLoop = 0 To 1
                    ' Takes the control at column index Controls.Count - 1 in row 0; when every
                    ' column holds one control, this is the current last column. ColumnCount is
                    ' lowered after each removal so the second pass reaches the new last column.
                    oControl = DashboardLayoutPanel.GetControlFromPosition(DashboardLayoutPanel.Controls.Count - 1, 0)
                    DashboardLayoutPanel.Controls.Remove(oControl)
                    oControl.Dispose()
                    oControl = Nothing
                    DashboardLayoutPanel.ColumnCount = DashboardLayoutPanel.ColumnCount - 1
                Next

                ' Re-lays out each remaining panel at columns 0, 2, 4 and so on. With 3 columns
                ' left, CInt((3 + 1) / 2) = 2, so the panels at columns 0 and 2 are rearranged.
                For iPanel = 1 To CInt((DashboardLayoutPanel.ColumnCount + 1) / 2)
                    ArrangeDashboardRow(CType(DashboardLayoutPanel.GetControlFromPosition(iPanel * 2 - 2, 0), FlowLayoutPanel))
                Next

                SharedContext.IsRunning = False
                ' The widths are saved under a decoded settings key only after the columns have
                ' been removed and the panels rearranged.
                GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934159503), stWidths, String.Empty)
            Else
                ' A panel that still holds controls is never removed; the user gets an information
                ' dialog instead.
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218807)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140304)), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Clears the busy flag so a failure part-way through does not leave it set.
            SharedContext.IsRunning = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Plugin"
    ''' <summary>
    ''' Toggles the clicked item's check mark and keeps a stored list of item texts in step with it.
    ''' Unchecking adds the item's text to the list, and checking removes it. Ctrl_IfListsJoined
    ''' decides whether the text is already in the list, so a present entry is not appended again.
    ''' This method only updates the setting and shows a dialog.
    ''' </summary>
    Public Sub MI_Plugin_Click(sender As System.Object, e As System.EventArgs)
        Dim oItem As ToolStripMenuItem
        Dim stList As String
        Dim stNew As String
        Dim aItems() As String
        Dim iItem As Integer

        Try
            ' An empty string is the fallback when the key is missing.
            stList = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934101241), String.Empty)
            oItem = CType(sender, ToolStripMenuItem)

            If oItem.Checked = True Then
                oItem.Checked = False
                If GesFineBdd.BddMod.Ctrl_IfListsJoined(oItem.Text, stList, String.Empty) = False Then
                    ' An empty list takes the text alone, so the stored value does not start with
                    ' the delimiter.
                    If stList = String.Empty Then
                        GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934101241), oItem.Text, String.Empty)
                    Else
                        GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934101241), stList & StringDecoder.DecodeString(-1934142888) & oItem.Text, String.Empty)
                    End If
                End If
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218754)), StringDecoder.DecodeString(-1934141200), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                oItem.Checked = True
                If GesFineBdd.BddMod.Ctrl_IfListsJoined(oItem.Text, stList, String.Empty) = True Then
                    ' The list is split on commas and rebuilt without every entry equal to the
                    ' item text, so repeated entries are dropped as well. Each kept entry is
                    ' prefixed with the decoded delimiter.
                    aItems = stList.Split(","c)
                    stNew = String.Empty
                    For iItem = 0 To aItems.Length - 1
                        If aItems(iItem) <> oItem.Text Then
                            stNew = stNew & StringDecoder.DecodeString(-1934142888) & aItems(iItem)
                        End If
                    Next
                    If stNew <> String.Empty Then
                        ' Drops the first character placed in front of the first kept entry; if no
                        ' entry is kept, the empty string is stored.
                        stNew = stNew.Substring(1)
                    End If
                    GesFineBdd.BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934101241), stNew, String.Empty)
                End If
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218779)), StringDecoder.DecodeString(-1934141200), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Import DB"

#Region "Import DB From"
    ''' <summary>
    ''' Copies the current database file (stPathFileDB) to a fixed file name inside a folder read
    ''' from settings, replacing any earlier copy. It runs only while no import flag is set, and it
    ''' raises the DB import flag for its duration so the other handlers refuse to start. Every exit
    ''' path, including the Catch, lowers the flag again.
    ''' </summary>
    Private Sub ImportDatabaseFile(sender As System.Object, e As System.EventArgs)
        Dim oStatut As GesFineBdd.BddMod.StatutImport
        Dim StPathFileSource As String
        Dim stErr As String

        Try
            oStatut = GesFineBdd.BddMod.Get_StatusImport(GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain)

            If oStatut.bImportData = False AndAlso oStatut.bImportCurrency = False AndAlso oStatut.bImportPrice = False AndAlso oStatut.bImportIndice = False Then
                ' DoEvents lets pending window messages be handled before the status bar text
                ' appears.
                Call Application.DoEvents()
                GesFineBdd.BddMod.TSEnter(Me, StatusBar, GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218871)), True)
                GesFineBdd.BddMod.Set_StatusImport(True, GesFineBdd.BddMod.ImportType.DB, GesFineBdd.BddMod.oConnection)

                StPathFileSource = System.IO.Path.Combine(GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934161013), String.Empty), StringDecoder.DecodeString(-1934158961))

                ' An existing copy is deleted first. If the delete fails, the flag is reset, the
                ' status bar is cleared and the method stops before copying.
                If GesFineBdd.BddMod.oFileFolder.FileExists(StPathFileSource) = True Then
                    'Delete previous TempFile
                    If GesFineBdd.BddMod.oFileFolder.FileDelete(StPathFileSource, String.Empty) = False Then
                        Call GesFineBdd.BddMod.Set_StatusImport(False, GesFineBdd.BddMod.ImportType.DB, GesFineBdd.BddMod.oConnection)
                        GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218819)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140394)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GesFineBdd.BddMod.TSReset(Me, StatusBar, True)
                        Exit Sub
                    End If
                End If

                stErr = String.Empty
                ' stErr starts empty and is shown under the failure text when FileCopy returns
                ' False.
                If GesFineBdd.BddMod.oFileFolder.FileCopy(GesFineBdd.BddMod.stPathFileDB, StPathFileSource, stErr) = True Then
                    ' On success the dialog shows the full destination path.
                    GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218844)) & System.Environment.NewLine & System.Environment.NewLine & StPathFileSource, GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140394)), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218819)) & System.Environment.NewLine & System.Environment.NewLine & stErr, GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140394)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                Call GesFineBdd.BddMod.Set_StatusImport(False, GesFineBdd.BddMod.ImportType.DB, GesFineBdd.BddMod.oConnection)
                GesFineBdd.BddMod.TSReset(Me, StatusBar, True)
            Else
                'Error can't import when other Import
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140566)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140394)), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Call GesFineBdd.BddMod.Set_StatusImport(False, GesFineBdd.BddMod.ImportType.DB, GesFineBdd.BddMod.oConnection)
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
#End Region

#Region "Import DB To"
    ''' <summary>
    ''' Lets the user pick a database file and hands it to SharedContext.Worker, which runs
    ''' asynchronously. Besides the four import flags, a running live import (bImportLive) also
    ''' blocks this handler. The warning dialog defaults to No, so pressing Enter cancels.
    ''' </summary>
    Private Sub ChooseImportFile(sender As System.Object, e As System.EventArgs)
        Dim oStatut As GesFineBdd.BddMod.StatutImport
        Dim Result As DialogResult

        Try
            oStatut = GesFineBdd.BddMod.Get_StatusImport(GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain)

            If oStatut.bImportData = False AndAlso oStatut.bImportCurrency = False AndAlso oStatut.bImportPrice = False AndAlso oStatut.bImportIndice = False AndAlso GesFineBdd.BddMod.bImportLive = False Then
                Result = GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934219190)) & System.Environment.NewLine & System.Environment.NewLine & GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934219150)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140394)), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

                If Result = DialogResult.Yes Then
                    Call Application.DoEvents()
                    With GesFineBdd.BddMod.oOpenFileDialog
                        .Title = GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934219238))

                        'Init directory
                        If .InitialDirectory = String.Empty Then
                            .InitialDirectory = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934161013), String.Empty)
                        End If

                        .Filter = GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934100828))
                        .FileName = String.Empty
                        .Multiselect = False
                        .CheckFileExists = True
                        .CheckPathExists = True
                        .ValidateNames = True
                        .AddExtension = True
                    End With

                    If GesFineBdd.BddMod.oOpenFileDialog.ShowDialog() = DialogResult.OK Then
                        Call Application.DoEvents()
                        'Parameters Init
                        GesFineBdd.BddMod.oOpenFileDialog.InitialDirectory = Path.GetDirectoryName(GesFineBdd.BddMod.oOpenFileDialog.FileName)

                        ' Case-insensitive comparison with the open database path. Choosing the
                        ' file already in use shows an error instead of starting the worker.
                        If String.Compare(GesFineBdd.BddMod.oOpenFileDialog.FileName, GesFineBdd.BddMod.stPathFileDB, True) <> 0 Then
                            ' If the worker is already running, this click does nothing and shows
                            ' no message, because RunWorkerAsync throws on a busy
                            ' BackgroundWorker.
                            If SharedContext.Worker.IsBusy = True Then
                                Exit Sub
                            End If

                            GesFineBdd.BddMod.TSEnter(Me, StatusBar, GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934219250)), True)
                            ' Design mode is turned off before the worker starts. The worker
                            ' receives an Object array holding this form and then the file name,
                            ' so the code reading e.Argument must expect that order.
                            Call FormCallbacks.SetAndDisplay_ModeDesign(Me, False)
                            SharedContext.Worker.RunWorkerAsync(New Object() {Me, GesFineBdd.BddMod.oOpenFileDialog.FileName})
                        Else
                            GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934219214)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140394)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                End If
            Else
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140566)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140394)), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Any exception clears the DB import flag before the error dialog.
            GesFineBdd.BddMod.Set_StatusImport(False, GesFineBdd.BddMod.ImportType.DB, GesFineBdd.BddMod.oConnection)
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#End Region

#Region "Display"
    ''' <summary>
    ''' These five handlers only flush pending window messages with DoEvents and forward to
    ''' FormCallbacks. They have no Try block, so an exception from the callback is not caught here.
    ''' The two file-based imports pass this form's window handle.
    ''' </summary>
    Private Sub ImportCurrencies(sender As System.Object, e As System.EventArgs)
        Application.DoEvents()
        FormCallbacks.ImportCurrencyByUser()
    End Sub

    Private Sub ImportPrices(sender As System.Object, e As System.EventArgs)
        Application.DoEvents()
        FormCallbacks.ImportPriceByUser()
    End Sub

    Private Sub ImportLivePrices(sender As System.Object, e As System.EventArgs)
        Application.DoEvents()
        FormCallbacks.ImportPriceLiveByUser()
    End Sub

    Private Sub ImportPricesFromFile(sender As System.Object, e As System.EventArgs)
        Application.DoEvents()
        FormCallbacks.ImportPriceFromFile(Me.Handle)
    End Sub

    Private Sub ImportCurrenciesFromFile(sender As System.Object, e As System.EventArgs)
        Application.DoEvents()
        FormCallbacks.ImportCurrencyFromFile(Me.Handle)
    End Sub
#End Region

#Region "Forms"
    ''' <summary>
    ''' Opens the detail form for FormatDataType.Data with 0 as the second argument. Like every
    ''' child form in this region, it gets this form's handle through oHandleParent before Open is
    ''' called.
    ''' </summary>
    Private Sub OpenFiForm(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            Dim oF_FI As New FormatDetailForm
            oF_FI.oHandleParent = Me.Handle
            oF_FI.Open(GesFineBdd.BddMod.FormatDataType.Data, 0)
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OpenSdForm(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            Dim oF_SD As New SourceEditorForm
            oF_SD.oHandleParent = Me.Handle
            oF_SD.Open()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Only the data and currency import flags block this form; bImportPrice, bImportIndice and
    ''' bImportLive do not.
    ''' </summary>
    Private Sub OpenCurrencyForm(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            Dim oStatut As GesFineBdd.BddMod.StatutImport = GesFineBdd.BddMod.Get_StatusImport(GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain)
            If oStatut.bImportData = False AndAlso oStatut.bImportCurrency = False Then
                Dim oF_Cur As New F_Cur
                oF_Cur.oHandleParent = Me.Handle
                oF_Cur.Open()
            Else
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140566)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934156992)), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OpenColorForm(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            Dim oF_Color As New F_Color
            oF_Color.oHandleParent = Me.Handle
            oF_Color.Open()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "New DB"
    ''' <summary>
    ''' Shows the login dialog, then prepares the session for whatever path is left in stPathFileDB.
    ''' If that file does not exist, the path and connection string fall back to the default
    ''' database and nothing else runs. Otherwise it tests a connection to the default database,
    ''' executes a command built around a stored integer, resets history, runs SecurityTSBuild and
    ''' may open the plugin form. The attribute stops the JIT from inlining or optimising this
    ''' method.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Private Sub LoginAndInitialize(sender As System.Object, e As System.EventArgs)
        Dim oStatut As GesFineBdd.BddMod.StatutImport
        Dim iTaking As Integer
        Dim OF_Login As F_Login
        Dim CurrentTaking As Integer
        Dim oConnectionTest As SQLiteConnection
        Dim csCmd As String
        Dim stErr As String
        Dim oBookmark As GesFineBdd.BddMod.Bookmark

        Try
            oStatut = GesFineBdd.BddMod.Get_StatusImport(GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain)

            If oStatut.bImportData = False AndAlso oStatut.bImportCurrency = False AndAlso oStatut.bImportPrice = False AndAlso oStatut.bImportIndice = False AndAlso GesFineBdd.BddMod.bImportLive = False Then
                ' Invoke runs WorkCallback synchronously on the UI thread before the login.
                Me.Invoke(CallbackHub.WorkCallback)

                'Check file size for do some optimise
                Call AppState.CheckFileSize(GesFineBdd.BddMod.stPathFileDB)

                'Reinit Default Connexion
                iTaking = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, StringDecoder.DecodeString(-1934140047), String.Empty)
                ' The path is reset before the login form opens, so the existence test below
                ' depends on what the login step leaves in stPathFileDB.
                Call GesFineBdd.BddMod.Reset_stPathFileDB()
                OF_Login = New F_Login
                OF_Login.StartPosition = FormStartPosition.CenterParent
                OF_Login.oHandleParent = Me.Handle
                OF_Login.TopMost = True
                ' ShowDialog blocks until the login form closes.
                OF_Login.ShowDialog()
                Call Application.DoEvents()

                'Test if is New or Open
                If GesFineBdd.BddMod.oFileFolder.FileExists(GesFineBdd.BddMod.stPathFileDB) = False Then
                    ' When no file exists at the path, the default database path is used and only
                    ' the connection string is rebuilt.
                    Call GesFineBdd.BddMod.Set_stPathFileDB(AppState.GetDefaultDatabasePath())
                    GesFineBdd.BddMod.oConnection.ConnectionString = GesFineBdd.BddMod.Get_ConnectionString(GesFineBdd.BddMod.stPathFileDB)
                Else
                    oConnectionTest = New SQLiteConnection
                    oConnectionTest.ConnectionString = GesFineBdd.BddMod.Get_ConnectionString(AppState.GetDefaultDatabasePath())

                    ' Opening and closing the test connection makes a failure to reach the default
                    ' database raise here, before any SQL runs; the Catch reports it.
                    oConnectionTest.Open()
                    oConnectionTest.Close()

                    ' The stored integer iTaking is inserted between two decoded command
                    ' fragments, and stErr is passed in empty.
                    csCmd = StringDecoder.DecodeString(-1934217085) & CStr(iTaking) & StringDecoder.DecodeString(-1934140497)
                    stErr = String.Empty
                    GesFineBdd.BddMod.ExecuteSQLNonQuery(csCmd, oConnectionTest, True, True, False, Nothing, stErr)
                    oConnectionTest = Nothing

                    'Write default taking
                    CurrentTaking = CInt(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(ProjectServices.GetApplication().Info.DirectoryPath, StringDecoder.DecodeString(-1934140060)), StringDecoder.DecodeString(-1934140150)), StringDecoder.DecodeString(-1934140109), StringDecoder.DecodeString(-1934140121), Nothing))

                    ' oBookmark is never assigned in this method, so HistoryReset receives a
                    ' default-valued Bookmark.
                    Call HistoryReset(CurrentTaking, oBookmark)
                    ' The date argument is today plus one day minus one minute, which is 23:59
                    ' today. Both iTaking and CurrentTaking are passed.
                    GesFineBdd.BddMod.SecurityTSBuild(iTaking, CurrentTaking, StringDecoder.DecodeString(-1934140024), StringDecoder.DecodeString(-1934139982), Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)
                    ' The live table is removed only when it exists, because Remove by name throws
                    ' for a missing table. bNeedUpdateDataPriceOfLive then requests a reload of
                    ' live prices.
                    If GesFineBdd.BddMod.oDataSetLive.Tables(StringDecoder.DecodeString(-1934140321)) Is Nothing = False Then
                        GesFineBdd.BddMod.oDataSetLive.Tables.Remove(StringDecoder.DecodeString(-1934140321))
                    End If
                    GesFineBdd.BddMod.bNeedUpdateDataPriceOfLive = True

                    Call AppState.EnableIhmControls(True)
                    ' Sets the poll timer to one second.
                    PollTimer.Interval = 1000
                    'Open Plugin
                    If CType(GesFineBdd.BddMod.Get_Plugin(StringDecoder.DecodeString(-1934140696), True), PluginUIInterface.IPlugin).ReturnAllItems().Count = 0 Then
                        CType(GesFineBdd.BddMod.Get_Plugin(StringDecoder.DecodeString(-1934140696), True), PluginUIInterface.IPlugin).OpenForm1(GesFineBdd.BddMod.FormType.Instrument, Me.Handle, Nothing)
                    End If
                End If

                ' These three import items are enabled after every login that gets this far,
                ' including the fallback branch.
                ImportCurrencyMenuItem.Enabled = True
                ImportPriceMenuItem.Enabled = True
                ImportPriceLiveMenuItem.Enabled = True
            Else
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140566)), GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140394)), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Option"

#Region "Setup"
    ''' <summary>
    ''' Opens the setup form with this window's handle as oHandleParent.
    ''' </summary>
    Private Sub OpenSetupForm(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            Dim oF_Setup As New F_Setup
            oF_Setup.oHandleParent = Me.Handle
            oF_Setup.Open()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "View Help"
    ''' <summary>
    ''' With no help namespace configured, the user gets a warning; otherwise a decoded key sequence
    ''' is sent to the active window through SendKeys. Errors here show only the message, without a
    ''' stack trace.
    ''' </summary>
    Private Sub OpenHelp(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            If HelpSupport.HelpNamespace = String.Empty Then
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934099961)), StringDecoder.DecodeString(-1934141200), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                SendKeys.Send(StringDecoder.DecodeString(-1934099923))
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message, StringDecoder.DecodeString(-1934141200), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "View Update"
    ''' <summary>
    ''' The result of CheckInternetConnection is passed to CheckForUpdate. Because of AndAlso, the
    ''' Yes/No question (default No) appears only when CheckForUpdate returns True. RunUpdate runs
    ''' only on Yes and receives stReturn as it stands after CheckForUpdate.
    ''' </summary>
    Private Sub CheckForUpdates(sender As System.Object, e As System.EventArgs)
        Dim stReturn As String
        Dim bRunUpdater As Boolean

        Try
            Application.DoEvents()
            stReturn = String.Empty
            bRunUpdater = GesFineBdd.BddMod.CheckInternetConnection(False, Nothing, StringDecoder.DecodeString(-1934217182))

            If FormCallbacks.CheckForUpdate(bRunUpdater, True, stReturn) = True AndAlso GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216985)) & System.Environment.NewLine & System.Environment.NewLine & GesFineBdd.BddMod.oRM.GetString(StringDecoder.DecodeString(-1934107785)), StringDecoder.DecodeString(-1934141200), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                'Start Updater
                Application.DoEvents()
                FormCallbacks.RunUpdate(Me.Handle, stReturn)
            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "View Web"

    ''' <summary>
    ''' Process.Start opens a decoded target through the shell; a failure shows only the message.
    ''' </summary>
    Private Sub OpenWebsite(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            Process.Start(StringDecoder.DecodeString(-1934219044))
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message, StringDecoder.DecodeString(-1934141200), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#End Region

#Region "Donate"
    ''' <summary>
    ''' Donate and About follow the same pattern: create the form, set oHandleParent to this
    ''' window's handle, then call Open.
    ''' </summary>
    Private Sub OpenDonateForm(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            Dim o_F_Donate As New F_Donate
            o_F_Donate.oHandleParent = Me.Handle
            o_F_Donate.Open()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "About"
    Private Sub OpenAboutForm(sender As System.Object, e As System.EventArgs)
        Try
            Application.DoEvents()
            Dim O_F_About As New F_About
            O_F_About.oHandleParent = Me.Handle
            O_F_About.Open()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region


End Class
