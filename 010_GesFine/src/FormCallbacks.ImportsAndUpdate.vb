Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Globalization
Imports System.IO
Imports GesFineBdd

' What the main window and the login hand on: the start log, the update check, the imports (each marks its
' kind running in the import status while the plug-ins read the data again), the import of another database
' file (SharedContext.Worker) and the versions shown by F_About.
Partial Public Module FormCallbacks

#Region "Main window"

    ''' <summary>Shows the main window again after a change of its settings (fonts, texts, colours), bFlag: the plug-ins too.</summary>
    Private Sub RefreshMainForm(ByVal pForm As GesFine.F_Main, ByVal pFlag As Boolean)
        pForm.Presentation_F_Main()
        pForm.Translate_F_Main()
        If pFlag Then
            For Each oRow As DataRow In BddMod.Get_PluginTable().Select()
                Dim oPlugin As PluginUIInterface.IPlugin = TryCast(If(IsDBNull(oRow(BddMod.C_COLUMN_PLUGIN_OBJECT)), Nothing, oRow(BddMod.C_COLUMN_PLUGIN_OBJECT)), PluginUIInterface.IPlugin)
                If oPlugin IsNot Nothing Then oPlugin.ReloadUserInterface()
            Next
        End If
    End Sub

    ''' <summary>
    ''' The main window can be used (bEnabled) or shows that the database changes: menus, tool bar and plug-in
    ''' panel are disabled and the wait cursor shown.
    ''' </summary>
    Public Sub SetAndDisplay_ModeDesign(ByVal pForm As GesFine.F_Main, ByVal bEnabled As Boolean)
        pForm.MainMenu.Enabled = bEnabled
        pForm.ToolBar.Enabled = bEnabled
        pForm.MainSplitContainer.Enabled = bEnabled
        pForm.Cursor = If(bEnabled, Cursors.Default, Cursors.WaitCursor)
    End Sub

    ''' <summary>Writes a step of the start with the time since it began (when the log is on; no timer: the time is left out).</summary>
    Public Sub LogStep(ByVal oTimer As Stopwatch, ByVal stStep As String)
        If Not BddMod.bLog Then Return
        Dim stTime As String = If(oTimer Is Nothing, String.Empty, oTimer.ElapsedMilliseconds.ToString(CultureInfo.InvariantCulture) & " ms ")
        BddMod.Set_LogWrite(BddMod.StTitrePgrm, stTime & stStep, False)
    End Sub

#End Region

#Region "Update"

    ''' <summary>The settings key holding the address of the text that gives the newest version of the program.</summary>
    Private Const KEY_UPDATE_URL As String = "UpdateUrl"

    ''' <summary>
    ''' True when a newer version of the program is published: the text at the address of the settings key
    ''' UpdateUrl is the newest version, then the address to download it, on two lines; stUrl receives that
    ''' address. No internet (bInternet False) or no address: False. When bShowMessage, "no update" is said.
    ''' </summary>
    Public Function CheckForUpdate(ByVal bInternet As Boolean, ByVal bShowMessage As Boolean, ByRef stUrl As String) As Boolean
        Dim stAddress As String = BddMod.GetXml_KeyString(BddMod.XmlDocReference, KEY_UPDATE_URL, String.Empty)
        Dim bNewer As Boolean = False
        If bInternet AndAlso stAddress <> String.Empty Then
            Try
                Using oClient As New Net.WebClient
                    BddMod.Set_WebClientConfig(oClient)
                    Dim astLines As String() = oClient.DownloadString(stAddress).Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                    Dim oVersion As Version = Nothing
                    If astLines.Length > 1 AndAlso Version.TryParse(astLines(0).Trim, oVersion) AndAlso oVersion > GetType(FormCallbacks).Assembly.GetName.Version Then
                        stUrl = astLines(1).Trim
                        bNewer = True
                    End If
                End Using
            Catch ex As Exception
                BddMod.Set_LogWrite("Update", ex.Message, False)
            End Try
        End If
        If Not bNewer AndAlso bShowMessage Then BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("UpdateNone"), BddMod.StTitrePgrm, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return bNewer
    End Function

    ''' <summary>Opens the download address of the newer version.</summary>
    Public Sub RunUpdate(ByVal oHandle As IntPtr, ByVal stUrl As String)
        If String.IsNullOrEmpty(stUrl) Then Return
        Process.Start(New ProcessStartInfo(stUrl) With {.UseShellExecute = True})
    End Sub

#End Region

#Region "Imports"

    ''' <summary>
    ''' After iDelay ms (on a timer), runs the imports that are not running yet (oStatutImport): data, currencies,
    ''' prices and indices; with bCheckInternet the internet is checked first and nothing runs without it.
    ''' bLive: the live prices too.
    ''' </summary>
    Public Sub ScheduleImport(ByVal oStatutImport As BddMod.StatutImport, ByVal iDelay As Integer, ByVal bCheckInternet As Boolean, ByVal bInternetOpen As Boolean, ByVal stPathFileDB As String, Optional ByVal bLive As Boolean = True)
        Dim oTimer As Threading.Timer = Nothing
        oTimer = New Threading.Timer(Sub()
                                         oTimer.Dispose()
                                         If bCheckInternet AndAlso Not BddMod.CheckInternetConnection(True, Nothing) Then Return
                                         If Not oStatutImport.bImportCurrency Then Run_Import(BddMod.ImportType.Currency)
                                         If Not oStatutImport.bImportPrice Then Run_Import(BddMod.ImportType.Online)
                                         If Not oStatutImport.bImportIndice Then Run_Import(BddMod.ImportType.EngineInstance)
                                         If bLive AndAlso Not BddMod.bImportLive Then Run_Import(BddMod.ImportType.Security)
                                     End Sub, Nothing, Math.Max(0, iDelay), Threading.Timeout.Infinite)
    End Sub

    ''' <summary>The user's imports (menus of the main window and plug-ins).</summary>
    Public Sub ImportCurrencyByUser()
        Run_Import(BddMod.ImportType.Currency)
    End Sub

    Public Sub ImportPriceByUser()
        Run_Import(BddMod.ImportType.Online)
    End Sub

    Public Sub ImportPriceLiveByUser()
        Run_Import(BddMod.ImportType.Security)
    End Sub

    ''' <summary>The indices of stListIndice (";"-separated ids).</summary>
    Public Sub ImportSecurityIndiceByUser(ByVal stListIndice As String)
        Run_Import(BddMod.ImportType.EngineInstance)
    End Sub

    Public Sub ImportSecurityIndiceThread(ByVal oStatutImport As BddMod.StatutImport, ByVal iDelay As Integer, ByVal bCheckInternet As Boolean, ByVal bInternetOpen As Boolean, ByVal stPathFileDB As String, ByVal stListIndice As String)
        If Not oStatutImport.bImportIndice Then ScheduleImport(New BddMod.StatutImport With {.bImportCurrency = True, .bImportPrice = True, .bImportData = True}, iDelay, bCheckInternet, bInternetOpen, stPathFileDB, False)
    End Sub

    ''' <summary>The import of prices (ImportPriceFromFile) or of currencies (ImportCurrencyFromFile) from a file the user picks.</summary>
    Public Sub ImportPriceFromFile(ByVal oHandle As IntPtr)
        If Pick_ImportFile() Then Run_Import(BddMod.ImportType.Online)
    End Sub

    Public Sub ImportCurrencyFromFile(ByVal oHandle As IntPtr)
        If Pick_ImportFile() Then Run_Import(BddMod.ImportType.Currency)
    End Sub

    Private Function Pick_ImportFile() As Boolean
        BddMod.oOpenFileDialog.Filter = "CSV (*.csv)|*.csv|*.*|*.*"
        BddMod.oOpenFileDialog.FileName = String.Empty
        Return BddMod.oOpenFileDialog.ShowDialog() = DialogResult.OK
    End Function

    ''' <summary>
    ''' An import of one kind (BddMod's imports of rates, prices, live prices): marked running in the import status
    ''' (and on the status bar) while it runs and the plug-ins read their data again, then marked done. One at a time a kind.
    ''' </summary>
    Private Sub Run_Import(ByVal oKind As BddMod.ImportType)
        If SharedContext.MainForm Is Nothing OrElse SharedContext.MainForm.IsDisposed OrElse AppState.NoDatabaseUpdate() Then Return
        Dim oStatut As BddMod.StatutImport = BddMod.Get_StatusImport(BddMod.oConnection, New DataSet)
        If oStatut.bImportData OrElse (oKind = BddMod.ImportType.Currency AndAlso oStatut.bImportCurrency) OrElse (oKind = BddMod.ImportType.Online AndAlso oStatut.bImportPrice) Then Return
        BddMod.Set_StatusImport(True, oKind, BddMod.oConnection)
        If oKind = BddMod.ImportType.Security Then BddMod.bImportLive = True
        Try
            ForPlugin.F_Main_LogNetONOFF(True, oKind)
            ' The errors are shown to the user's imports (on the window's thread), logged for the scheduled ones.
            Dim bShowMessage As Boolean = Not SharedContext.MainForm.InvokeRequired
            Select Case oKind
                Case BddMod.ImportType.Currency
                    BddMod.ImportCurrencyValue(Nothing, Nothing, Nothing, Nothing, SharedContext.MainForm, 0, False, False, True, BddMod.oConnection, BddMod.oDataSetMain, Nothing, bShowMessage)
                Case BddMod.ImportType.Online
                    BddMod.ImportPriceValue(Nothing, Nothing, Nothing, Nothing, SharedContext.MainForm, 0, False, False, True, BddMod.oConnection, BddMod.oDataSetMain, True, bShowMessage)
                Case BddMod.ImportType.Security
                    Dim bAutoUpdate As Boolean = False
                    BddMod.ImportPriceLive(Nothing, Nothing, Nothing, Nothing, SharedContext.MainForm, 0, False, False, True, BddMod.oConnection, BddMod.oDataSetMain, BddMod.oDataSetLive, Nothing, bAutoUpdate, False, bShowMessage)
            End Select
            SharedContext.MainForm.Invoke(New Action(Sub() BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)))
        Finally
            ForPlugin.F_Main_LogNetONOFF(False, oKind)
            If oKind = BddMod.ImportType.Security Then BddMod.bImportLive = False
            BddMod.Set_StatusImport(False, oKind, BddMod.oConnection)
        End Try
    End Sub

#End Region

#Region "Import of another database file (SharedContext.Worker)"

    ''' <summary>
    ''' The events of SharedContext.Worker, which imports another database file: DoWork gets {form, file}: the
    ''' file takes the place of the open database (the open one is kept beside it with ".bak"); on completion the
    ''' plug-ins start again on it and the form (the main window or the login) gets its state back.
    ''' </summary>
    Public Sub OnWorkerEvent(ByVal sender As Object, ByVal e As EventArgs)
        If TypeOf e Is DoWorkEventArgs Then
            Dim oArgs As Object() = CType(CType(e, DoWorkEventArgs).Argument, Object())
            Dim stFile As String = CStr(oArgs(1))
            If String.Compare(stFile, BddMod.stPathFileDB, True) <> 0 Then
                SQLiteConnection.ClearAllPools()
                If BddMod.oConnection IsNot Nothing Then BddMod.oConnection.Close()
                If File.Exists(BddMod.stPathFileDB) Then File.Copy(BddMod.stPathFileDB, BddMod.stPathFileDB & ".bak", True)
                File.Copy(stFile, BddMod.stPathFileDB, True)
            End If
            CType(e, DoWorkEventArgs).Result = oArgs(0)
        ElseIf TypeOf e Is RunWorkerCompletedEventArgs Then
            Dim oCompleted As RunWorkerCompletedEventArgs = CType(e, RunWorkerCompletedEventArgs)
            If oCompleted.Error IsNot Nothing Then BddMod.oMsg.ShowDialog(oCompleted.Error.Message, BddMod.StMsgBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim oMain As GesFine.F_Main = TryCast(If(oCompleted.Error Is Nothing, oCompleted.Result, Nothing), GesFine.F_Main)
            If oMain Is Nothing Then oMain = SharedContext.MainForm
            BddMod.Update_PluginReset()
            BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)
            If oMain IsNot Nothing AndAlso Not oMain.IsDisposed Then
                SetAndDisplay_ModeDesign(oMain, True)
                BddMod.TSReset(oMain, oMain.StatusBar, True)
            End If
        End If
    End Sub

#End Region

#Region "Versions"

    ''' <summary>The version of a database (SQLite user_version), String.Empty when it cannot be read.</summary>
    Public Function GetDBVersion(ByVal stPathFile As String, ByVal oDataSet As DataSet) As String
        Try
            If Not File.Exists(stPathFile) Then Return String.Empty
            Using oConnectionDB As New SQLiteConnection(BddMod.Get_ConnectionString(stPathFile))
                oConnectionDB.Open()
                Using oCommand As New SQLiteCommand("PRAGMA user_version", oConnectionDB)
                    Return Convert.ToString(oCommand.ExecuteScalar(), CultureInfo.InvariantCulture)
                End Using
            End Using
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Public Function GetSQLiteVersion() As String
        Return SQLiteConnection.SQLiteVersion
    End Function

    ''' <summary>The header of the log files.</summary>
    Public Function GetFileHeader() As String
        Return BddMod.Get_LogHeader()
    End Function

    ''' <summary>Sends the log to the author (the mail program of the system, the log as its text) and empties it.</summary>
    Public Sub Send_mailAndDelLog(ByVal oHandle As Object)
        Dim stLog As String = IO.Path.Combine(IO.Path.GetDirectoryName(BddMod.stPathSetting), BddMod.NomFicLog)
        If Not File.Exists(stLog) Then Return
        Dim stBody As String = Uri.EscapeDataString(File.ReadAllText(stLog))
        Process.Start(New ProcessStartInfo("mailto:?subject=" & Uri.EscapeDataString(BddMod.StTitrePgrm & " log") & "&body=" & stBody) With {.UseShellExecute = True})
        File.Delete(stLog)
    End Sub

#End Region

End Module
