Imports System.Reflection

' Members of BddMod that only the dialogs of 010_GesFine use (F_Setup, F_About, F_Cur, F_Selector, FormatSelectForm,
' SourceEditorForm, InterestCalculatorForm, MonthScheduleForm, LicenseForm, DownloadForm).
Partial Public Module BddMod

#Region "Captions and button prefixes"

    ''' <summary>The prefix of a button's text that makes its first letter the access key.</summary>
    Public Const CHAR_AND As String = "&"
    Public Const chrShortcut As String = CHAR_AND
    Public Const VBB As String = CHAR_AND
    Public Const AccessKey_Mnemonics As String = CHAR_AND
    ''' <summary>The prefix of a button's text that gives it no access key.</summary>
    Public Const cTextWithoutHotKey As String = ""
    Public Const CHAR_PERCENT As String = "%"
    ''' <summary>Caption of the error messages of the dialogs.</summary>
    Public Const MSG_ERROR_GESFINE As String = StMsgBoxErrorTitle
    Public Const C_LANG_MESSAGEBOX_ERROR As String = StMsgBoxErrorTitle

#End Region

#Region "F_About"

    ''' <summary>The public IP address found by the About dialog (kept for the session).</summary>
    Public stIP As String = String.Empty

    ''' <summary>Settings keys read by the About dialog.</summary>
    Public NotInheritable Class DefaultComConfigXML
        Public NotInheritable Class IO
            ''' <summary>The folder of the private copy of the database.</summary>
            Public Const BddPrivate As String = "BddPrivate"
        End Class
        Public NotInheritable Class Generic
            ''' <summary>True: the network is checked before the internet is used.</summary>
            Public Const CheckInternetConnect As String = "CheckInternetConnect"
        End Class
    End Class

    ''' <summary>The title and version of the program, for example "GesFine 1.0.0.0".</summary>
    Public Function GetAssemblyAttributeTitleVersion() As String
        Dim oAssembly As Assembly = If(Assembly.GetEntryAssembly(), GetType(BddMod).Assembly)
        Dim oTitle As AssemblyTitleAttribute = CType(Attribute.GetCustomAttribute(oAssembly, GetType(AssemblyTitleAttribute)), AssemblyTitleAttribute)
        Dim stTitle As String = If(oTitle IsNot Nothing AndAlso oTitle.Title <> String.Empty, oTitle.Title, oAssembly.GetName().Name)
        Return stTitle & " " & oAssembly.GetName().Version.ToString()
    End Function

#End Region

#Region "F_Selector"

    ''' <summary>Text keys of the selector's tabs and entries; the action keys are also the names of their links.</summary>
    Public Const C_NAME_LABEL_COMMON_WORK As String = "Selector_Work"
    Public Const C_NAME_UPDATE As String = "Selector_Update"
    Public Const C_NAME_COMMON_SHOW As String = "Selector_Show"
    Public Const C_NAME_COMMON_ACTIONS As String = "Selector_Actions"
    Public Const C_NAME_ACTION_ADD_CS As String = "Selector_ActionAddCS"
    Public Const C_NAME_ACTION_IMPORT_BY_IE_BD As String = "Selector_ActionImportByIE"
    Public Const C_NAME_ACTION_ADD_TREASURER_IN_CS_PROFIL As String = "Selector_ActionInterestCalculator"
    Public Const C_NAME_ACTION_ADD_DS_TO_CALENDAR As String = "Selector_ActionAddToCalendar"
    Public Const C_NAME_ACTION_EMAIL_PLUGIN As String = "Selector_Email"
    Public Const C_NAME_ACTION_EMAIL_TREASURER_CS_PROFIL As String = "Selector_ActionMonthSchedule"
    ''' <summary>The add-ons (not part of this program) that some selector actions open.</summary>
    Public Const C_NAME_PLUGIN_EMAIL As String = "Email"
    Public Const C_NAME_PLUGIN_UPDATE As String = "Update"
    Public Const C_NAME_PLUGIN_BACKUPRESTORE As String = "BackupRestore"

#End Region

#Region "F_Setup"

    ''' <summary>The add-on (not part of this program) asked for the third parties' reference and first-add flag.</summary>
    Public Const AC_PLUGINNAME As String = ""
    Public Const AC_PLUGINFILE As String = "ThirdParty.dll"
    Public Const AC_PLUGINFILEUI As String = "ThirdPartyUI.dll"
    Public Const AC_PLUGINMAINCLASS As String = "ThirdParty.PluginClass"
    Public Const AC_PLUGINMETH_GETTHIRDPARTYREFADD As String = "GetThirdPartyRefAdd"
    Public Const AC_PLUGINMETH_GETFIRSTTHIRDPARTYADD As String = "GetFirstThirdPartyAdd"
    ''' <summary>The third parties' name and reference columns, and the transactions that refer to them.</summary>
    Public Const AC_FIELD_THIRD_PARTY_NAME As String = "NameCrypted"
    Public Const AC_FIELD_THIRD_PARTY_REFERENCE As String = "Id"
    Public Const AC_TABLE_INVOICE As String = "AccountBook"
    Public Const AC_FIELD_INVOICE_THIRDPARTY_REFERENCE As String = "IdThirdParty"
    ''' <summary>The first column's value of the only row that a query with no result gives.</summary>
    Public Const AC_NODATA As String = "NODATA"
    ''' <summary>The keyword that starts the data of an export file, and that file's name.</summary>
    Public Const AC_NEWKEYWORD As String = "NEW"
    Public Const AC_EXPORTFANDCfile As String = "ThirdPartyNotUsed.txt"

    ''' <summary>The refresh frequencies of the live prices, in minutes.</summary>
    Public ReadOnly C_PRICELIVE_FREQUENCIES As Integer() = {10, 20, 30}

    ''' <summary>
    ''' Fills oComboBox (table stTable of oDataSetMain: Value in minutes, Name) with the refresh frequencies of the live
    ''' prices and selects iSelected (else the first). bInProgress is raised meanwhile.
    ''' </summary>
    Public Sub Get_PriceLiveFrequencyCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iSelected As Integer, ByRef bInProgress As Boolean)
        If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
        Dim oTable As DataTable = oDataSetMain.Tables.Add(stTable)
        oTable.Columns.Add("Value", GetType(Integer))
        oTable.Columns.Add("Name", GetType(String))
        For Each iMinutes As Integer In C_PRICELIVE_FREQUENCIES
            oTable.Rows.Add(iMinutes, String.Format(If(oRM.GetString("PriceLiveFrequency_Minutes"), "{0} min"), iMinutes))
        Next
        Set_ComboFromTable(oComboBox, oTable, "Name", "Value", iSelected, bInProgress)
    End Sub

    ''' <summary>Marks every import as stopped (ImportStatus). True when done.</summary>
    Public Function Reset_StatusImport(ByVal oConnectionBdd As System.Data.SQLite.SQLiteConnection) As Boolean
        Return ExecuteSQLNonQuery("UPDATE ImportStatus SET Running = 0;", oConnectionBdd, True, True)
    End Function

#End Region

#Region "F_Cur"

    ''' <summary>The reference currency of the program: its row of TableCurrencyDefault and its managed currency, which takes no source.</summary>
    Public Const cIDCurrencyDefault As String = "EUR"
    ''' <summary>Delimiters of the list of currencies removed at once (SQL list: 'A','B').</summary>
    Public Const cBeginItem As String = "'"
    Public Const cBeginItemAdditem As String = ",'"
    Public Const cEndItem As String = "'"
    ''' <summary>The suffix of the flags' image keys (ImageListCountry keys are Country + code).</summary>
    Public Const ext_Image As String = ""
    ''' <summary>The calendar add-on (not part of this program) asked whether its currency window is open.</summary>
    Public Const s_FunctionDLLStaticGetIntPtrEnabled As String = "GesFineCalendar.FunctionDLLStatic"
    Public Const i_sCalendar_FunctionPCurrencyExistingHandle As String = "PCurrencyExistingHandle"
    Public Const i_sCalendar_FunctionPCurrencyExistingGetFormByHandle As String = "PCurrencyExistingGetFormByHandle"

    ''' <summary>The languages of the country names of TableCountry (id_lg).</summary>
    Public Enum CountryTable
        nm_fr = 1
        nm_en = 2
    End Enum

    ''' <summary>A managed currency changed in F_Cur, waiting to be written (UpdateKind: insert, update or delete).</summary>
    Public Structure Currency
        Public stIDCurrency As String
        Public stIDCountry As String
        Public stCountry As String
        Public iIDSource As Integer
        Public UpdateKind As UpdateType
    End Structure

    ''' <summary>
    ''' The SQL that writes the pending changes of the managed currencies (TableCurrencyManaged): an insert adds the
    ''' currency, an update sets its source, a delete removes the currencies listed in stIDCurrency ('A','B').
    ''' </summary>
    Public Function Get_SQLUpdateCurrency(ByVal arPending As ArrayList) As String
        Dim oSQL As New System.Text.StringBuilder
        If arPending Is Nothing Then Return String.Empty
        For Each oCurrency As Currency In arPending
            Dim stSource As String = If(oCurrency.iIDSource > 0, oCurrency.iIDSource.ToString(), "NULL")
            Select Case oCurrency.UpdateKind
                Case UpdateType.Insert
                    oSQL.AppendLine("INSERT OR REPLACE INTO TableCurrencyManaged (id_cy, id_cn, id_sd) VALUES ('" & SQLQuoteSecure(oCurrency.stIDCurrency) & "', " &
                                    If(IsNumeric(oCurrency.stIDCountry), oCurrency.stIDCountry, "NULL") & ", " & stSource & ");")
                Case UpdateType.Update
                    oSQL.AppendLine("UPDATE TableCurrencyManaged SET id_sd=" & stSource & " WHERE id_cy='" & SQLQuoteSecure(oCurrency.stIDCurrency) & "';")
                Case UpdateType.Delete
                    oSQL.AppendLine("DELETE FROM TableCurrencyManaged WHERE id_cy IN (" & oCurrency.stIDCurrency & ");")
            End Select
        Next
        Return oSQL.ToString().TrimEnd()
    End Function

#End Region

#Region "FormatSelectForm"

    Public Const FILTER_PATTERN_BEGIN As String = " (*."
    Public Const FILTER_PATTERN_SEPARATOR As String = ")|*."
    Public Const ICONGENERIC_Format2 As String = "icon_sourceformat.ico"
    ''' <summary>The data tables of the account and security combos of an export.</summary>
    Public Const TAB_SECURITY_ACCOUNT As String = "FIS_SecurityAccount"
    Public Const TAB_SECURITY As String = "FIS_Security"
    ''' <summary>Settings keys: the format used last for each import, and the folder of the last file.</summary>
    Public Const XML_SECTION_LATESTFORMATHISTORICPRICE As String = "LatestFormatHistoricPrice"
    Public Const XML_SECTION_LATESTFORMATTRANSACTION As String = "LatestFormatTransaction"
    Public Const XML_SECTION_LATESTFORMATSECURITY As String = "LatestFormatSecurity"
    Public Const XML_SECTION_LATESTFORMATOBJPOSITION As String = "LatestFormatObjPosition"
    Public Const XML_SECTION_LASTESTFORMATPRICES As String = "LatestFormatPrices"
    Public Const XML_SECTION_LATESTFOLDERADDFILE As String = "LatestFolderAddFile"

    ''' <summary>
    ''' Fills oComboBox (table stTable of oDataSetMain: SecurityID, Code) with the securities (tblSecurity), an empty
    ''' entry first when bEmpty, and selects iIdSelected (else the first). The schema holds no positions by account,
    ''' so iIdAccount does not narrow the list.
    ''' </summary>
    Public Sub Get_SecurityInPortfolioCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bEmpty As Boolean, ByVal iIdAccount As Integer, ByVal iIdSelected As Integer, ByRef bInProgress As Boolean)
        If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
        LoadTableBddInTableDts(stTable, "SELECT SecurityID, Code FROM tblSecurity ORDER BY Code;", oConnection, oDataSetMain)
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        If bEmpty Then
            oTable.PrimaryKey = Nothing
            For Each oColumn As DataColumn In oTable.Columns
                oColumn.ReadOnly = False : oColumn.AutoIncrement = False : oColumn.AllowDBNull = True
            Next
            Dim oRow As DataRow = oTable.NewRow
            oRow("SecurityID") = 0 : oRow("Code") = String.Empty
            oTable.Rows.InsertAt(oRow, 0)
        End If
        Set_ComboFromTable(oComboBox, oTable, "Code", "SecurityID", iIdSelected, bInProgress)
    End Sub

#End Region

#Region "SourceEditorForm"

    ''' <summary>Image keys (oIcon.ImageList_sourceformat) of the sources tree.</summary>
    Public Const CST_TVI_SOCIETY As String = "icon_sourceformat.ico"
    Public Const CST_TVI_SOCIETY_DESAC As String = "icon_code.ico"
    Public Const CST_TVI_ACTION As String = "icon_price.ico"
    Public Const CST_TVI_UNIVERS As String = "icon_securitygroupindice.ico"
    Public Const CST_TVI_ACTION_PRIVILEGE As String = "icon_currency.ico"
    Public Const CST_TVI_ACTION_DESAC As String = "icon_transactionsecurity.ico"
    Public Const CST_TVI_CITY As String = "icon_address.ico"

#End Region

#Region "InterestCalculatorForm, LicenseForm, DownloadForm"

    ''' <summary>A duration in seconds as hours:minutes:seconds, for example 3725 gives "01:02:05".</summary>
    Public Function FormatSToHMS(ByVal iSeconds As Integer) As String
        Dim oSpan As TimeSpan = TimeSpan.FromSeconds(Math.Max(0, iSeconds))
        Return String.Format("{0:00}:{1:00}:{2:00}", Math.Floor(oSpan.TotalHours), oSpan.Minutes, oSpan.Seconds)
    End Function

    ''' <summary>Settings key of the annual rate of the savings plan simulation.</summary>
    Public Const XML_NODE_SIMULATION_SAVINGS_PLAN As String = "SimulationSavingsPlanRate"

    ''' <summary>The table of the registered mail and licence (one row) and its columns.</summary>
    Public Const NAME_TABLE_ADMIN As String = "T_Admin"
    Public Const NAME_COLUMN_PASS As String = "stPass"
    Public Const NAME_COLUMN_USER As String = "stUser"

    ''' <summary>The installer of the program, and the temporary folder its download goes to.</summary>
    Public Const Application_Installer As String = "GesFineSetup.exe"
    Public Const Temp_Folder As String = "GesFine"

#End Region

#Region "F_Color"

    ''' <summary>Whether a colour is a back colour or a text colour.</summary>
    Public Enum ColorType
        c_Back
        c_Text
    End Enum

    ''' <summary>What a colour belongs to: the theme of the grids and forms, the graphs, or the graphs' reticule.</summary>
    Public Enum ColorNature
        c_Theme
        c_Graph
        c_Reticule
    End Enum

    ''' <summary>Which text colour of a row the item shows (none, the first or the second).</summary>
    Public Enum ColorTextType
        c_None
        c_First
        c_Second
    End Enum

    ''' <summary>One colour of the colour dialog: its settings key, text key, kind and the colours it shows.</summary>
    Public Structure ColorItem
        Public stKey As String
        Public stRMKey As String
        Public oColorNature As ColorNature
        Public oColorType As ColorType
        Public oColorText As ColorTextType
        Public ForeColor As Color
        Public BackColor As Color
        ''' <summary>The item starts a new group of rows.</summary>
        Public NewLine As Boolean
    End Structure

#End Region

#Region "F_Col"

    ''' <summary>
    ''' Fills oComboBox (table stTable of oDataSetMain: Index, Name) with the boards of slBoard (index -> ListColumns,
    ''' shown by stBoardName) and selects the board iIndexSelected (else the first). bInProgress is raised meanwhile.
    ''' </summary>
    Public Sub Get_BoardCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal slBoard As SortedList, ByVal iIndexSelected As Integer, ByRef bInProgress As Boolean)
        If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
        Dim oTable As DataTable = oDataSetMain.Tables.Add(stTable)
        oTable.Columns.Add("Index", GetType(Integer))
        oTable.Columns.Add("Name", GetType(String))
        If slBoard IsNot Nothing Then
            For i As Integer = 0 To slBoard.Count - 1
                oTable.Rows.Add(CInt(slBoard.GetKey(i)), CType(slBoard.GetByIndex(i), ListColumns).stBoardName)
            Next
        End If
        Set_ComboFromTable(oComboBox, oTable, "Name", "Index", iIndexSelected, bInProgress)
    End Sub

#End Region

    ' Binds oComboBox to oTable and selects the row whose stValue is oSelected (else the first row).
    Private Sub Set_ComboFromTable(ByVal oComboBox As ComboBox, ByVal oTable As DataTable, ByVal stDisplay As String, ByVal stValue As String, ByVal oSelected As Object, ByRef bInProgress As Boolean)
        Dim bBefore As Boolean = bInProgress
        bInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = stDisplay
            oComboBox.ValueMember = stValue
            oComboBox.DataSource = oTable
            oComboBox.SelectedIndex = If(oTable.Rows.Count > 0, 0, -1)
            For i As Integer = 0 To oTable.Rows.Count - 1
                If oTable.Rows(i)(stValue).ToString() = Convert.ToString(oSelected) Then oComboBox.SelectedIndex = i : Exit For
            Next
        Finally
            bInProgress = bBefore
        End Try
    End Sub

    ''' <summary>Kind of a database connection id (F_Setup keeps two, unused).</summary>
    Public Enum ConnectionIdType
        None
    End Enum

End Module
