Imports System.Data.SQLite
Imports System.Globalization
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Win32

' What the main program (010_GesFine) asks of the data layer: its files and settings keys, the database
' file and its creation from the schema, the registry, the start-up settings (culture, font, scales), the
' import status and the network helpers.
Partial Public Module BddMod

#Region "Files, keys and texts of the main program"

    ''' <summary>The database file, its settings file, its log and the journal SQLite keeps beside it.</summary>
    Public Const NomFicDb As String = "GesFine.db"
    Public Const NomFicSetting As String = "Settings.xml"
    Public Const NomFicLog As String = "GesFine.log"
    Public Const NomFicSocketSQLite As String = "GesFine.db-journal"
    ''' <summary>The name of a new database and of the folder proposed for it (in the user's documents).</summary>
    Public Const stDatabaseDefault As String = NomFicDb
    Public Const stDatabaseDir As String = "GesFine"
    ''' <summary>The file filter added to the title of the open-database dialog.</summary>
    Public Const stDDSonFile As String = " (" & NomFicDb & ")"
    ''' <summary>The registry key of the program (HKEY_CURRENT_USER) and its value holding the database path.</summary>
    Public Const RegKeyProgram As String = "Software\GesFine"
    Public Const KeyNameDb As String = "PathFileDB"
    ''' <summary>The program's name, used as a title and as a log category.</summary>
    Public Const StTitrePgrm As String = "GesFine"
    Public Const StMsgBoxErrorTitle As String = "GesFine - Error"
    Public Const stFormText As String = "GesFine"
    Public Const sName_Error As String = StMsgBoxErrorTitle
    ''' <summary>The culture used when the user's culture has no texts.</summary>
    Public ReadOnly EnglishCulture As CultureInfo = CultureInfo.GetCultureInfo("en-US")

    ''' <summary>Log categories and lines of the login (F_Login.WriteLog).</summary>
    Public Const cslg_CheckData As String = "CheckData"
    Public Const cslg_File_NotExist As String = "The database file does not exist"
    Public Const cslg_Directory_NoExist As String = "The folder does not exist"
    Public Const cslg_OpenFirstTime As String = "Existing database opened for the first time"
    Public Const cslg_CheckFails As String = "Wrong password"
    Public Const stPIP_System As String = "System"
    Public Const stPIP_Actions As String = "Actions"
    Public Const stPIA_PreLoadGesFine As String = "Login closed before GesFine was loaded"

    ''' <summary>The plug-in told that the session changed (the event and notification tile).</summary>
    Public Const stPIP_Notify As String = "DashboardEventNote"
    ''' <summary>The plug-in keeping the passwords (folder and file), its password kinds and the subs that lock it.</summary>
    Public Const stPDesktop As String = ""
    Public Const stPDesktopFile As String = "MainPass.dll"
    Public Const stPIN_System As String = "System"
    Public Const stPIN_Edit As String = "Edit"
    Public Const stSub_LockPrivateSetting As String = "LockPrivateSetting"
    Public Const stSub_Txt_NewPassword_Set As String = "Txt_NewPassword_Set"
    Public Const stSub_Txt_ConfirmPassword_Set As String = "Txt_ConfirmPassword_Set"
    Public Const stSub_LockPasswordNotify As String = "LockPasswordNotify"
    ''' <summary>The plug-in asked at closing of the login whether it is loaded (its folder, file, class).</summary>
    Public Const NameNamespaceClassPlugin As String = ""
    Public Const NameDllPlugin As String = "DashboardEventNote.dll"
    Public Const NameFunctionCheckPluginLoaded As String = "PluginClass"

    ''' <summary>Settings keys of the main window.</summary>
    Public Const ksFullScreenXml As String = "FullScreen"
    Public Const ksMenuMaximized As String = "MenuMaximized"
    Public Const ksDashboardLineXml As String = "DashboardLine"
    Public Const ksDashboardPercentXml As String = "DashboardPercent"
    Public Const ksList As String = "List"
    ''' <summary>Text keys of the main window.</summary>
    Public Const ksMenu_Show As String = "Menu_Show"
    Public Const ksMenu_Hide As String = "Menu_Hide"
    Public Const ksInformation As String = "Information"
    Public Const ksDashBoard_Arbitrary_Limit As String = "DashBoard_Arbitrary_Limit"
    Public Const ksErrorStartExe As String = "ErrorStartExe"
    ''' <summary>The registry key run at log-on, the value for the notifier, and its program.</summary>
    Public Const ksKeyRegWindows As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Public Const ksProfil As String = "GesFineNotify"
    Public Const ksMainGesFineExeFile As String = "GesFineNotify.exe"
    ''' <summary>Image keys of oIcon.ImageList_generic used by the main window and the login.</summary>
    Public Const iIconDefault As String = "icon_menuchecked.ico"
    Public Const iIconSearch As String = "icon_search.ico"
    Public Const iIconSearch24 As String = "icon_search.ico"
    Public Const VI_Infobulles As String = "icon_info.ico"
    ''' <summary>The image of the login form shown while a password is typed.</summary>
    Public Const LI_Enter_Password As String = "sqlc_edit_24.png"
    ''' <summary>The column of the plug-in table holding the plug-in object.</summary>
    Public Const sCTProperty As String = C_COLUMN_PLUGIN_OBJECT

    ''' <summary>Flags of the start: under Mono, under Unix, from a console.</summary>
    Public bRunUnderMono As Boolean = False
    Public bRunUnderUnix As Boolean = False
    Public bConsole As Boolean = False
    ''' <summary>A live import runs; the live prices must be read again.</summary>
    Public bImportLive As Boolean = False
    Public bNeedUpdateDataPriceOfLive As Boolean = False

    ''' <summary>The widths of the status bar's three labels (Set_ScaleVariableDisplay).</summary>
    Public StatusMainTS1Scale As Integer = 300
    Public StatusMainTS2Scale As Integer = 150
    Public StatusMainTS3Scale As Integer = 150

    Public oOpenFileDialog As New OpenFileDialog
    Public oSaveFileDialog As New SaveFileDialog
    Public oFolderBrowserDialog As New FolderBrowserDialog

    ''' <summary>How a plug-in's data must be refreshed (plug-in table).</summary>
    Public Enum PluginUpdate
        None = 0
        Data = 1
        All = 2
    End Enum

    ''' <summary>An item of the main window's tool bar (the plug-in path).</summary>
    Public Structure SelectorItem
        Public ilevel As Integer
        Public bGrouping As Boolean
        Public stItem As String
        Public oBackColor1 As Color
        Public oBackColor2 As Color
    End Structure

    ''' <summary>Named constants of the main program (BddMod.Constants.X).</summary>
    Public NotInheritable Class Constants
        ''' <summary>Settings keys of the backups.</summary>
        Public Const XML_KEY_DATABASERFC838 As String = "DatabaseFolder"
        Public Const XML_KEY_BACKUPDIRECTORY As String = "BackupDirectory"
        Public Const XML_KEY_KEEPBACKUPFIRTDAYMONTH As String = "KeepBackupFirstDayMonth"
        Public Const XML_KEY_MONTHDURATION As String = "BackupDuration"
        Public Const XML_KEY_CREATEBACKUPEVERYDAY As String = "CreateBackupEveryDay"
        Public Const XML_KEY_CREATEBACKUPMONTHLY As String = "CreateBackupMonthly"
        Public Const XML_KEY_DAYCREATEBACKUP As String = "DayCreateBackup"
        Public Const XML_KEY_ID_UTILISATEUR As String = "IdUser"
        Public Const FOLDER_BACKUP As String = "Backup"
        Public Const FILENAME_ACCESS_BDD_COCKPIT As String = NomFicDb
        Public Const FILENAME_ACCESS_BDD_COCKPIT_SQLITE As String = NomFicDb
        Public Const FILENAME_EXTENSION_DB_COCKPIT As String = ".db"
        Public Const FILEFOLDER_RENAME_PROGRESS As String = "~"
        Public Const FORMAT_DATE_YYYYMMDD As String = "yyyyMMdd"
        Public Const SIGN_DOT As String = "."
        Public Const SIGN_UNDERSCORE As String = "_"
        Public Const MSG_TIT_F_LOGIN As String = "GesFine"
        Public Const PLUGIN_DB_COCKPIT As String = "SelectHolder"
        ''' <summary>The mail sender plug-in, and the request sent to the mail service.</summary>
        Public Const PLUG_MAIL_SEND_WS As String = "MailSend.dll"
        Public Const PLUG_MAIL_SEND_WS_CLASS As String = "MailSend"
        Public Const PLUG_MAIL_SEND_WS_FUNCTION_GET_MAILSERVER As String = "Get_MailServer"
        Public Const HEADER_CONTENT_TYPE As String = "Content-Type"
        Public Const HEADER_CONTENT_TYPE_VALUE As String = "application/x-www-form-urlencoded"
        Public Const PARAMS_KEY_SERVER_NAME As String = "server="
        Public Const PARAMS_KEY_SERVER_PORT As String = "&port="
        Public Const KEY_API_URL_MAIL As String = "ApiUrlMail"
        Public Const METHOD_POST As String = "POST"
    End Class

    ''' <summary>Texts of the mail test (BddMod.GesFineMsg.X): {0} server, {1} port, {2} reply.</summary>
    Public NotInheritable Class GesFineMsg
        Public Const MSG_ERROR_PREFIXAPENDTOSUBJECT As String = "GesFine mail test"
        Public Const MSG_ERROR_SEND_MAIL As String = "Server: {0}" & ControlChars.CrLf & "Port: {1}" & ControlChars.CrLf & "Reply: {2}"
        Public Const MSG_ERROR_SEND_MAIL_TITLE As String = "GesFine - Mail"
    End Class

#End Region

#Region "Database file"

    ''' <summary>The connection string of a database file.</summary>
    Public Function Get_ConnectionString(ByVal stPathFile As String) As String
        Return New SQLiteConnectionStringBuilder With {.DataSource = stPathFile, .Version = 3, .FailIfMissing = False}.ConnectionString
    End Function

    ''' <summary>The database file of a connection (String.Empty when none).</summary>
    Public Function Get_FileBddFromConnectionString(ByVal oConnectionBdd As SQLiteConnection) As String
        If oConnectionBdd Is Nothing OrElse String.IsNullOrEmpty(oConnectionBdd.ConnectionString) Then Return String.Empty
        Return New SQLiteConnectionStringBuilder(oConnectionBdd.ConnectionString).DataSource
    End Function

    ''' <summary>
    ''' Makes stPathFile the database of the program: stPathFileDB, the settings file beside it (stPathSetting),
    ''' the path kept in the registry, and oConnection on it.
    ''' </summary>
    Public Sub Set_stPathFileDB(ByVal stPathFile As String)
        stPathFileDB = stPathFile
        stPathSetting = Path.Combine(Path.GetDirectoryName(stPathFile), NomFicSetting)
        SetReg_KeyString(KeyNameDb, stPathFile)
        If oConnection Is Nothing Then oConnection = New SQLiteConnection
        If oConnection.State <> ConnectionState.Closed Then oConnection.Close()
        oConnection.ConnectionString = Get_ConnectionString(stPathFile)
    End Sub

    ''' <summary>Forgets the database: no path, none in the registry, the connection closed.</summary>
    Public Sub Reset_stPathFileDB()
        stPathFileDB = String.Empty
        SetReg_KeyString(KeyNameDb, String.Empty)
        If oConnection IsNot Nothing AndAlso oConnection.State <> ConnectionState.Closed Then oConnection.Close()
    End Sub

    ''' <summary>The text of the database schema shipped with the data layer (Schema\GesFine.sql).</summary>
    Public Function Get_SchemaScript() As String
        Using oStream As Stream = GetType(BddMod).Assembly.GetManifestResourceStream("GesFineBdd.GesFine.sql")
            Using oReader As New StreamReader(oStream)
                Return oReader.ReadToEnd()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Builds a new database on oConnectionBdd: the schema shipped with the data layer in one transaction, then
    ''' stSQL (the caller's own statements); a statement of stSQL that SQLite refuses is written to the log and
    ''' the others go on. True when the schema is in place.
    ''' </summary>
    Public Function ExecuteBuildDataBase(ByVal stSQL As String, ByVal oConnectionBdd As SQLiteConnection) As Boolean
        If Not ExecuteSQLNonQuery(Get_SchemaScript(), oConnectionBdd, True, True, True) Then Return False
        For Each stStatement As String In If(stSQL, String.Empty).Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
            Dim stError As String = String.Empty
            If Not ExecuteSQLNonQuery(stStatement, oConnectionBdd, False, True, False, Nothing, stError) Then Set_LogWrite("ExecuteBuildDataBase", stError & Environment.NewLine & stStatement, False)
        Next
        Return True
    End Function

    ''' <summary>The header of the log files: date, program, system and database.</summary>
    Public Function Get_LogHeader() As String
        Return "Date: " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & Environment.NewLine &
               "Program: " & StTitrePgrm & " " & GetType(BddMod).Assembly.GetName.Version.ToString & Environment.NewLine &
               "System: " & Environment.OSVersion.VersionString & " / " & Environment.Version.ToString & Environment.NewLine &
               "Database: " & stPathFileDB & Environment.NewLine
    End Function

#End Region

#Region "Registry"

    ''' <summary>A value of the program's registry key, stDefault when missing.</summary>
    Public Function GetReg_KeyString(ByVal stName As String, ByVal stDefault As String) As String
        Using oKey As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKeyProgram)
            If oKey Is Nothing Then Return stDefault
            Return CStr(oKey.GetValue(stName, stDefault))
        End Using
    End Function

    ''' <summary>Writes a value of the program's registry key (removes it when empty).</summary>
    Public Sub SetReg_KeyString(ByVal stName As String, ByVal stValue As String)
        Using oKey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKeyProgram)
            If String.IsNullOrEmpty(stValue) Then oKey.DeleteValue(stName, False) Else oKey.SetValue(stName, stValue)
        End Using
    End Sub

    ''' <summary>
    ''' Creates the settings node of this user and machine (stPathXmlUserAndMachine) and moves there the
    ''' settings an older version kept in the registry key of the program (all but the database path).
    ''' </summary>
    Public Sub ConvertAndPurgeParameters_RegToXml(ByVal stPathXml As String)
        Dim oNode As Xml.XmlNode = XmlDocReference
        For Each stStep As String In stPathXml.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim oChild As Xml.XmlNode = oNode.Item(stStep)
            If oChild Is Nothing Then oChild = oNode.AppendChild(XmlDocReference.CreateElement(stStep))
            oNode = oChild
        Next
        Using oKey As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKeyProgram, True)
            If oKey Is Nothing Then Return
            For Each stName As String In oKey.GetValueNames()
                If stName = KeyNameDb Then Continue For
                SetXml_KeyValue(stName, oKey.GetValue(stName), String.Empty)
                oKey.DeleteValue(stName, False)
            Next
        End Using
    End Sub

#End Region

#Region "Start-up settings"

    ''' <summary>True when the program has texts for the culture (the neutral texts serve every culture).</summary>
    Public Function Ctrl_Exist_Culture(ByVal oCulture As CultureInfo) As Boolean
        Return oCulture IsNot Nothing AndAlso Not oCulture.Equals(CultureInfo.InvariantCulture) AndAlso oRM.GetResourceSet(oCulture, True, True) IsNot Nothing
    End Function

    ''' <summary>Sets the culture of the program (formats and texts) from its LCID; 0 (no language saved) keeps the current one.</summary>
    Public Sub Set_LCID(ByVal iLCID As Integer)
        If iLCID = 0 Then Exit Sub
        Dim oCulture As CultureInfo = CultureInfo.GetCultureInfo(iLCID)
        Threading.Thread.CurrentThread.CurrentCulture = oCulture
        Threading.Thread.CurrentThread.CurrentUICulture = oCulture
        CultureInfo.DefaultThreadCurrentCulture = oCulture
        CultureInfo.DefaultThreadCurrentUICulture = oCulture
    End Sub

    ''' <summary>Sets the program's font from its settings text (FontConverter, invariant); keeps it when the text is not a font.</summary>
    Public Sub Set_FontMain(ByVal stFont As String)
        Try
            Dim oFont As Font = TryCast(New FontConverter().ConvertFromInvariantString(stFont), Font)
            If oFont IsNot Nothing Then oFontMain = oFont
        Catch ex As Exception
            ' Not a font: the default font stays.
        End Try
    End Sub

    ''' <summary>
    ''' The sizes of the main window's parts (status labels, dashboard and select panels) at the display's
    ''' scale: the form's font height against the 13 pixels it was designed at.
    ''' </summary>
    Public Sub Set_ScaleVariableDisplay(ByVal oForm As Form)
        Dim sgScale As Single = oForm.CurrentAutoScaleDimensions.Height / 13.0F
        StatusMainTS1Scale = CInt(300 * sgScale)
        StatusMainTS2Scale = CInt(150 * sgScale)
        StatusMainTS3Scale = CInt(150 * sgScale)
        PluginDashboardHeightLineScale = CInt(17 * sgScale)
        PluginDashboardHeightHeadScale = CInt(22 * sgScale)
        PluginDashboardHeightDefaultScale = CInt(150 * sgScale)
        PluginDashboardMarginScale = CInt(3 * sgScale)
        PluginDashboardWidthMinScale = CInt(200 * sgScale)
        PluginSelectHeightScale = CInt(200 * sgScale)
    End Sub

    Public Function Get_BooleanReverse(ByVal bValue As Boolean) As Boolean
        Return Not bValue
    End Function

    ''' <summary>The one-way form in which the passwords are kept (SHA-256, Base64); empty for an empty password.</summary>
    Public Function Get_EncryptPassword(ByVal stPassword As String) As String
        If String.IsNullOrEmpty(stPassword) Then Return String.Empty
        Using oSha As SHA256 = SHA256.Create()
            Return Convert.ToBase64String(oSha.ComputeHash(Text.Encoding.UTF8.GetBytes(stPassword)))
        End Using
    End Function

    ''' <summary>Keeps the session (holder) that the notifier shows.</summary>
    Public Sub SetXml_IdSessionNotify(ByVal iIdSession As Integer)
        SetXml_KeyValue("IdSessionNotify", iIdSession, String.Empty)
    End Sub

    ''' <summary>Makes a combo's drop-down as wide as its widest item (and the combo itself when bResize).</summary>
    Public Sub Set_ComboWidth(ByVal oCombo As ComboBox, ByVal bResize As Boolean)
        Dim iWidth As Integer = 0
        For Each oItem As Object In oCombo.Items
            iWidth = Math.Max(iWidth, TextRenderer.MeasureText(oCombo.GetItemText(oItem), oCombo.Font).Width)
        Next
        iWidth += SystemInformation.VerticalScrollBarWidth
        oCombo.DropDownWidth = Math.Max(iWidth, oCombo.Width)
        If bResize Then oCombo.Width = iWidth
    End Sub

    ''' <summary>
    ''' The working day nearest dDate: dDate itself on a working day, else the next one, or the previous one for
    ''' TypeWorkingDay_Code_DayNegative and PreviousWorkingday. Saturdays and Sundays are not worked.
    ''' </summary>
    Public Function Get_DateNextWorkingDay(ByVal dDate As Date, ByVal oCulture As CultureInfo, ByVal oType As WorkingDayType) As Date
        Dim iStep As Integer = If(oType = WorkingDayType.TypeWorkingDay_Code_DayNegative OrElse oType = WorkingDayType.PreviousWorkingday, -1, 1)
        Do While dDate.DayOfWeek = DayOfWeek.Saturday OrElse dDate.DayOfWeek = DayOfWeek.Sunday
            dDate = dDate.AddDays(iStep)
        Loop
        Return dDate
    End Function

#End Region

#Region "Import status and network"

    ''' <summary>Which imports run now (table ImportStatus: one row a kind, Running 1 or 0).</summary>
    Public Function Get_StatusImport(ByVal oConnectionBdd As SQLiteConnection, ByVal oDataSet As DataSet) As StatutImport
        Dim oStatut As New StatutImport
        If oConnectionBdd Is Nothing OrElse String.IsNullOrEmpty(oConnectionBdd.ConnectionString) Then Return oStatut
        LoadTableBddInTableDts("ImportStatus", "SELECT Kind, Running FROM ImportStatus", oConnectionBdd, oDataSet, Nothing)
        For Each oRow As DataRow In oDataSet.Tables("ImportStatus").Rows
            Dim bRunning As Boolean = CInt(oRow("Running")) <> 0
            Select Case CType(CInt(oRow("Kind")), ImportType)
                Case ImportType.DB, ImportType.Transaction, ImportType.Standard : oStatut.bImportData = oStatut.bImportData OrElse bRunning
                Case ImportType.Currency : oStatut.bImportCurrency = oStatut.bImportCurrency OrElse bRunning
                Case ImportType.Online, ImportType.Security : oStatut.bImportPrice = oStatut.bImportPrice OrElse bRunning
                Case ImportType.EngineInstance : oStatut.bImportIndice = oStatut.bImportIndice OrElse bRunning
            End Select
        Next
        Return oStatut
    End Function

    ''' <summary>Marks an import of a kind as running (bRunning) or done.</summary>
    Public Sub Set_StatusImport(ByVal bRunning As Boolean, ByVal oKind As ImportType, ByVal oConnectionBdd As SQLiteConnection)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@kind", CInt(oKind), DbType.Int32)
        oParameters.Add("@running", If(bRunning, 1, 0), DbType.Int32)
        ExecuteSQLNonQuery("INSERT OR REPLACE INTO ImportStatus (Kind, Running) VALUES (@kind, @running)", oConnectionBdd, True, True, False, oParameters)
    End Sub

    Public Delegate Sub LogNetONOFFDelegateHandler(ByVal oStrip As StatusStrip, ByVal oImageList As ImageList, ByVal bOn As Boolean, ByVal oImportType As ImportType)
    Public LogNetONOFFDelegate As New LogNetONOFFDelegateHandler(AddressOf LogNetONOFF)

    ''' <summary>Shows in the status bar's last label whether the program is on the network (bOn) for an import.</summary>
    Public Sub LogNetONOFF(ByVal oStrip As StatusStrip, ByVal oImageList As ImageList, ByVal bOn As Boolean, ByVal oImportType As ImportType)
        If oStrip Is Nothing OrElse oStrip.Items.Count = 0 Then Return
        Dim oLabel As ToolStripItem = oStrip.Items(oStrip.Items.Count - 1)
        If oImageList IsNot Nothing AndAlso oImageList.Images.Count > 1 Then oLabel.Image = oImageList.Images(If(bOn, 1, 0))
        oLabel.ToolTipText = If(bOn, oImportType.ToString, String.Empty)
        If bNet Then Set_LogWrite("Net", oImportType.ToString & If(bOn, " ON", " OFF"), False)
    End Sub

    Public Delegate Sub TSBarProgressDelegateHandler(ByVal oForm As Form, ByVal oStrip As StatusStrip, ByVal iStep As Integer, ByVal iValue As Integer, ByVal iValueMax As Integer, ByVal stText As String, ByVal bChangeText As Boolean, ByVal stTextPrevious As String, ByVal bDisplayPercent As Boolean)
    Public TSBarProgressDelegate As New TSBarProgressDelegateHandler(AddressOf TSBarProgress)

    ''' <summary>
    ''' The progress bar of the status strip: iValue of iValueMax (hidden again when iStep is 0); the first
    ''' label shows stText (with the percentage when bDisplayPercent) when bChangeText, else stTextPrevious.
    ''' </summary>
    Public Sub TSBarProgress(ByVal oForm As Form, ByVal oStrip As StatusStrip, ByVal iStep As Integer, ByVal iValue As Integer, ByVal iValueMax As Integer, ByVal stText As String, ByVal bChangeText As Boolean, ByVal stTextPrevious As String, ByVal bDisplayPercent As Boolean)
        Dim oBar As ToolStripProgressBar = Nothing
        For Each oItem As ToolStripItem In oStrip.Items
            If TypeOf oItem Is ToolStripProgressBar Then oBar = CType(oItem, ToolStripProgressBar) : Exit For
        Next
        If oBar IsNot Nothing Then
            oBar.Visible = iStep <> 0
            oBar.Maximum = Math.Max(1, iValueMax)
            oBar.Value = Math.Max(0, Math.Min(iValue, oBar.Maximum))
        End If
        If oStrip.Items.Count > 0 Then
            Dim stShown As String = If(bChangeText, stText, stTextPrevious)
            If bDisplayPercent AndAlso iValueMax > 0 Then stShown &= " " & (100 * iValue \ iValueMax).ToString(CultureInfo.InvariantCulture) & " %"
            oStrip.Items(0).Text = stShown
        End If
        oStrip.Refresh()
    End Sub

#End Region

End Module

Namespace Ressources

    ''' <summary>Constants of the program's texts (GesFineBdd.Ressources.Constants.X).</summary>
    Public NotInheritable Class Constants
        Public Const APP_NAME As String = "GesFine"
    End Class

End Namespace
