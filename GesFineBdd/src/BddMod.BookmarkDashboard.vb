Imports System.Data.SQLite
Imports System.Globalization

' Members of BddMod that the bookmark panel (001_Bookmark) and the dashboard tiles (002_DashboardAccount,
' 003_DashboardCategory, 004_DashboardCurrency, 005_DashboardEventNote, 006_DashboardInfo, 007_DashboardMyList)
' use: their tables and columns, the keys of their settings and texts, and the helpers that only they call.
Partial Public Module BddMod

#Region "Dashboard (002 to 007)"

    ''' <summary>The routine of the main program that lays out a dashboard column again (ForPlugin).</summary>
    Public Const FC_DASHBOARD_AJUSTSIZE As String = "F_Main_FLP_Dashboard_AjustSize"

    ''' <summary>The active holder (the one ticked in the holder panel): Get_IdHolderChecked, asked by name as the parts ask it.</summary>
    Public Const HOLDER_DLL As String = cFile_PluginDllBdd
    Public Const HOLDER_CLASS As String = cNamespace_BddMod
    Public Const HOLDER_SELECTED As String = "Get_IdHolderChecked"

#End Region

#Region "Virtual lists of the tiles (002, 004, 007)"

    ''' <summary>
    ''' Gives a column the width of its header text, as ColumnHeader.AutoResize(HeaderSize) does under .NET: Mono
    ''' sizes a column of width -2 to its items too, which a list in virtual mode cannot list (InvalidOperationException).
    ''' </summary>
    Public Sub Set_ColumnWidthFromHeader(ByVal oColumn As ColumnHeader)
        Dim oFont As Font = If(oColumn.ListView IsNot Nothing, oColumn.ListView.Font, oFontMain)
        oColumn.Width = TextRenderer.MeasureText(If(oColumn.Text, String.Empty), oFont).Width + 12
    End Sub

#End Region

#Region "001_Bookmark"

    ''' <summary>The section of the panel's settings, the key of its title and its messages' caption.</summary>
    Public Const PRGM As String = "Bookmark"
    Public Const MsgError As String = "Bookmark"

    ''' <summary>The bookmarks: one row per saved view of a plug-in (key and parameters) of a holder.</summary>
    Public Const TB_BOOKMARKS As String = "Bookmark"
    Public Const TB_BOOKMARKS_IDMAX As String = TB_BOOKMARKS
    Public Const BookmarkField As String = TB_BOOKMARKS
    Public Const BK_ID As String = "IdBookmark"
    Public Const BK_TEXT As String = "Text"
    Public Const BK_PARAMETERS As String = "Parameters"
    Public Const BK_NOTESCRYPTED As String = "NotesCrypted"
    Public Const PLGNM_KEY As String = "PluginKey"
    Public Const PLGNM_HOLDER As String = "IdHolder"
    ''' <summary>The bookmark of the combo of F_Enter (a table of oDataSetMain only).</summary>
    Public Const TableNameBookmark As String = "BookmarkCombo"

    ''' <summary>The last bookmark opened of each main plug-in, per session (IdSessionNotify).</summary>
    Public Const TB_PLUGINMAIN As String = "PluginMain"
    Public Const BK_LASTSELECTED As String = "IdBookmarkLast"
    Public Const SQL_JOIN_LASTSELECTED As String = " AND " & TB_PLUGINMAIN & ".IdSession = "
    Public Const XML_LASTSELECTED_ID As String = "IdSessionNotify"

    ''' <summary>The holder's default bookmark: a column of the holder's row (NULL for the default holder view).</summary>
    Public Const TB_PARAMETERS As String = "Holder"
    Public Const PARAM_ID As String = "IdHolder"
    Public Const PARAM_VALUE As String = "IdBookmarkDefault"

    ''' <summary>The plug-in table and the column whose last "|" item is the text key of a plug-in's name.</summary>
    Public Const TB_PLUGINS As String = C_TABLE_PLUGIN
    Public Const PLGN_FTNM As String = C_COLUMN_PLUGIN_MENU_1

    ''' <summary>The node of the holder's default view (no bookmark), always first in the tree.</summary>
    Public Const PLGNMDFRNM As String = "HolderDefaultView"

    ''' <summary>The name of the bookmark opened last, offered as the name of what the plug-ins print or save.</summary>
    Public stNameOfSelectedBookmark As String = String.Empty

    Public Const XML_BMP_VALUE As String = "DisplayBookmarkPanel"
    Public Const XML_PLUGINSELECT_SIZE As String = "PanelHeight"

    Public Const LBL_ADD As String = "Bookmark_Add"
    Public Const LBL_MODIFY As String = "Bookmark_Modify"
    Public Const LBL_DELETE As String = "Bookmark_Delete"
    Public Const LBL_COLLAPSE As String = "Bookmark_Collapse"
    Public Const LBL_EXPAND As String = "Bookmark_Expand"
    Public Const LBL_DEFAULT_HOLDER As String = "Bookmark_DefaultHolder"
    Public Const MSG_EXPLAIN_SELECT_BOOKMARK As String = "Bookmark_MsgSelectBookmark"
    Public Const MSG_EXPLAIN_SELECT_HOLDER As String = "Bookmark_MsgSelectHolder"
    Public Const MSG_CONFIRM_DELETE_OF As String = "Bookmark_MsgConfirmDelete"
    Public Const MSG_PARAMETER_DEFAULT_BOOKMARK_ASSOCIATED As String = "Bookmark_MsgDefaultAssociated"
    Public Const MESSAGE_LOADING_2 As String = "Bookmark_Loading"

    ''' <summary>Images of oIcon.ImageList_b (tree) and indexes in oIcon.ImageList_generic (buttons).</summary>
    Public Const IMG_PLGN As String = "icon_bookmarklevel0.ico"
    Public Const IMG_BOOKMARK As String = "icon_bookmarklevel1.ico"
    Public Const IMAGEINDEXADDUP As Integer = 20
    Public Const IMAGEINDEXDELETEUP As Integer = 21
    Public Const IMAGEINDEXMODIFY As Integer = 22
    Public Const IMAGEINDEXCOLLAPSEUP As Integer = 0
    Public Const IMAGEINDEXEXPANDUP As Integer = 1

    ''' <summary>The pieces of the panel's SQL.</summary>
    Public Const SQL_INSERT_IN As String = "INSERT INTO "
    Public Const SQL_UPDATE As String = "UPDATE "
    Public Const SQL_DELETE_IN As String = "DELETE FROM "
    Public Const SQL_SET As String = " SET "
    Public Const SQL_WHERE As String = " WHERE "
    Public Const SQL_VALUES As String = " VALUES "
    Public Const SQL_EQUAL As String = " = "
    Public Const SQL_COMMA As String = ", "
    Public Const SQL_SEMICOLON As String = ";"
    Public Const SQL_NULL As String = "NULL"
    Public Const SQL_APOSTROPHE As String = "'"
    Public Const CHAR_APOSTROPHE As String = "'"
    Public Const SQL_PARENTHESIS_START As String = " ("
    Public Const SQL_PARENTHESIS_END As String = ")"

    ''' <summary>The active holder (see HOLDER_CLASS), asked by name.</summary>
    Public Const DIR_PLUGIN_BOOKMARK As String = ""
    Public Const CLASS_HOLDER As String = HOLDER_DLL
    Public Const NMSPC_PLUG_BOOKMARK As String = HOLDER_CLASS
    Public Const CLASS_HOLDER_GETSELECTED As String = HOLDER_SELECTED

    ''' <summary>The main window, through the main program's ForPlugin.</summary>
    Public Const DIR_PLUGIN_GENERALVARIABLES As String = GFExeName
    Public Const NMSPC_PLUG_GENERALVARIABLES As String = GFForPluginClass
    Public Const FC_GENERALVARIABLES_MAIN As String = "F_Main_TLP_Select_Return"
    Public Const FC_GENERALVARIABLES_SPLIT As String = "F_Main_Split_SelectMain_Return"
    Public Const FC_GENERALVARIABLES_BTN_BOOKMARK As String = "F_Main_MI_DisplayBookmark_Return"
    Public Const FC_GENERALVARIABLES_MODIFYVALUENOTES As String = "F_Main_TSEnter"
    Public Const FC_GENERALVARIABLES_SHOWHIDE_NOTES As String = "F_Main_TSReset"

    ''' <summary>The key of the plug-in shown in the main window; PLGNMDFRNM for the holder's default view (none).</summary>
    Public Function Get_PluginMainSelected() As String
        If String.IsNullOrEmpty(stPluginMainSelected) Then Return PLGNMDFRNM
        Return stPluginMainSelected
    End Function

    ''' <summary>
    ''' Fills the combo of F_Enter with the bookmarks of the plug-in stKeyPlugin shown in the tree (value: the
    ''' bookmark's id, text: its name), through the table stTable of oDataSetMain. iIdSelected is selected (none
    ''' when 0); bTextFree lets a new name be typed. bInProgress is set while the combo fills.
    ''' </summary>
    Public Sub Get_BookmarkCombo(ByVal oTreeView As TreeView, ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal stKeyPlugin As String, ByVal iIdSelected As Integer, ByVal bTextFree As Boolean, ByRef bInProgress As Boolean)
        bInProgress = True
        Try
            Dim oTable As DataTable
            If oDataSetMain.Tables.Contains(stTable) Then
                oTable = oDataSetMain.Tables(stTable)
                oTable.Clear()
            Else
                oTable = oDataSetMain.Tables.Add(stTable)
                oTable.Columns.Add(BK_ID, GetType(Integer))
                oTable.Columns.Add(BK_TEXT, GetType(String))
            End If
            If oTreeView.Nodes(stKeyPlugin) IsNot Nothing Then
                For Each oNode As TreeNode In oTreeView.Nodes(stKeyPlugin).Nodes
                    oTable.Rows.Add(CType(oNode.Tag, Bookmark).iIdBookmark, oNode.Text)
                Next
            End If
            oComboBox.DropDownStyle = If(bTextFree, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            oComboBox.DataSource = oTable
            oComboBox.DisplayMember = BK_TEXT
            oComboBox.ValueMember = BK_ID
            If iIdSelected > 0 Then
                oComboBox.SelectedValue = iIdSelected
            Else
                oComboBox.SelectedIndex = -1
                oComboBox.Text = String.Empty
            End If
        Finally
            bInProgress = False
        End Try
    End Sub

    ''' <summary>The default bookmark of a holder (0 when it is the holder's default view).</summary>
    Public Function Get_BookmarkDefaultFromHolder(ByVal iIdHolder As Integer) As Integer
        Dim oParameters As New ParametersSQL
        oParameters.Add("@IdHolder", iIdHolder, DbType.Int32)
        Dim oDataSet As New DataSet
        LoadTableBddInTableDts(TB_PARAMETERS, "SELECT " & PARAM_VALUE & " FROM " & TB_PARAMETERS & " WHERE " & PARAM_ID & " = @IdHolder", oConnection, oDataSet, oParameters)
        Dim oTable As DataTable = oDataSet.Tables(TB_PARAMETERS)
        If oTable.Rows.Count = 0 OrElse IsDBNull(oTable.Rows(0)(PARAM_VALUE)) Then Return 0
        Return Convert.ToInt32(oTable.Rows(0)(PARAM_VALUE), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The bookmark iIdBookmark of a holder; the holder's default view when there is none (id 0).</summary>
    Public Function Get_BookmarkFromId(ByVal iIdBookmark As Integer, ByVal iIdHolder As Integer) As Bookmark
        Dim oBookmark As New Bookmark
        oBookmark.iIdHolder = iIdHolder
        oBookmark.stKeyPlugin = PLGNMDFRNM
        oBookmark.stText = oRM.GetString(PLGNMDFRNM)
        oBookmark.stParameters = String.Empty
        oBookmark.stNotesCrypted = String.Empty
        oBookmark.stNotesDecrypted = String.Empty
        If iIdBookmark <= 0 Then Return oBookmark
        Dim oParameters As New ParametersSQL
        oParameters.Add("@IdBookmark", iIdBookmark, DbType.Int32)
        oParameters.Add("@IdHolder", iIdHolder, DbType.Int32)
        Dim oDataSet As New DataSet
        LoadTableBddInTableDts(TB_BOOKMARKS, "SELECT * FROM " & TB_BOOKMARKS & " WHERE " & BK_ID & " = @IdBookmark AND " & PLGNM_HOLDER & " = @IdHolder", oConnection, oDataSet, oParameters)
        Dim oTable As DataTable = oDataSet.Tables(TB_BOOKMARKS)
        If oTable.Rows.Count = 0 Then Return oBookmark
        Dim oRow As DataRow = oTable.Rows(0)
        oBookmark.iIdBookmark = iIdBookmark
        oBookmark.stKeyPlugin = oRow(PLGNM_KEY).ToString
        oBookmark.stText = oRow(BK_TEXT).ToString
        oBookmark.stParameters = oRow(BK_PARAMETERS).ToString
        oBookmark.stNotesCrypted = oRow(BK_NOTESCRYPTED).ToString
        If oBookmark.stNotesCrypted <> String.Empty Then
            oBookmark.stNotesDecrypted = New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdHolder, Integer.MaxValue)).DecryptData(oBookmark.stNotesCrypted)
        End If
        Return oBookmark
    End Function

#End Region


#Region "002_DashboardAccount"

    ''' <summary>Tables of oDataSetMain: the tile's lines, the balances, the securities' lines, the currencies' last rates.</summary>
    Public Const TlRedondance As String = "DashboardAccount"
    Public Const TlAccount As String = "DashboardAccountBalance"
    Public Const TlTransaction As String = "DashboardAccountSecurity"
    Public Const TlCurrency As String = "DashboardAccountCurrency"
    ''' <summary>Their columns.</summary>
    Public Const KeyIdAccount As String = "IdAccount"
    Public Const KeyName As String = "Name"
    Public Const KeyDispDec As String = "NbDecimalDisplay"
    Public Const KeyNbDec As String = "NbDecimalMax"
    Public Const KeyIsoCurr As String = "IdCurrency"
    Public Const KeyAlert1 As String = "Alert1"
    Public Const KeyAlert2 As String = "Alert2"
    Public Const KeyAlert3 As String = "Alert3"
    Public Const KeyMode As String = "Kind"
    Public Const KeyLastDate As String = "DateLast"
    Public Const KeyLastDateTS As String = "DateLastTS"
    Public Const KeyIdAType As String = "IdKind"
    Public Const KeyDBalance As String = "Balance"
    Public Const KeyDayOpeBalance As String = "DayOpeBalance"
    Public Const KeyDayOpeBalanceDate As String = "DayOpeBalanceDate"
    ''' <summary>The settings key of the session (user) whose securities are loaded.</summary>
    Public Const KeyIdUser As String = XML_LASTSELECTED_ID
    ''' <summary>The balance of each account up to today (@DateEnd: tomorrow), from its transactions.</summary>
    Public Const QuerySelectAccount As String = "SELECT F_Account AS " & KeyIdAccount & ", SUM(F_Value) AS " & KeyDayOpeBalance & ", MAX(F_DateOperation) AS " & KeyDayOpeBalanceDate &
                                                " FROM T_Transaction WHERE F_Archive = 0 AND F_DateOperation < @DateEnd GROUP BY F_Account"
    ''' <summary>The filter and order of the securities' lines of an account (TlTransaction).</summary>
    Public Const QuerySecurity_IdAccountEqual As String = KeyIdAccount & " = "
    Public Const QueryOptOrder_Date As String = KeyLastDateTS & " ASC"
    ''' <summary>The plug-ins the tile asks or opens, and the parameters of an account for the account book.</summary>
    Public Const PluginAccountTree As String = "SelectAccount"
    Public Const PluginAccount As String = "MainAccountBook"
    Public Const PluginTransaction As String = "MainAccountBook"
    Public Const PluginTransfer As String = "MainSecurityTS"
    Public Const QueryIdAccountEqual As String = PluginTransaction & "|" & PluginTransaction & "/IdAccount="
    Public Const KeyAndLast As String = ""
    ''' <summary>The reference currency and the decimals of the totals, asked by name (functions of BddMod below).</summary>
    Public Const PluginCurrency As String = ""
    Public Const PluginUIInterface_DLL As String = cFile_PluginDllBdd
    Public Const PluginCurrencyGain_DLL As String = cFile_PluginDllBdd
    Public Const PluginParameters As String = cFile_PluginDllBdd
    Public Const PluginUIInterface_class As String = cNamespace_BddMod
    ''' <summary>Images of oIcon.ImageList_flag, by the balance against the account's alerts.</summary>
    Public Const AccountImage_AccessRed As String = "icon_flagred.ico"
    Public Const AccountImage_AccessOrange As String = "icon_flagviolet.ico"
    Public Const AccountImage_AccessYellow As String = "icon_flagyellow.ico"
    Public Const AccountImage_AccessGreen As String = "icon_flaggreen.ico"
    Public Const AccountImage_AccessUnknown As String = "icon_flaggrey.ico"

    ''' <summary>
    ''' The accounts whose securities must be loaded (SecurityTSLoad): those ticked in the account panel (032), one item
    ''' an account {its id, its name}, and their ids in stList ("id, id"); none ticked or no panel: an empty list and
    ''' stList empty (every account).
    ''' </summary>
    Public Function Get_AccountListSecurityCheck(ByRef stList As String) As ArrayList
        Dim alAccounts As New ArrayList
        Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin("SelectAccount", False)
        Dim oAccounts As Object = If(oPlugin Is Nothing, Nothing, oPlugin.ReturnCheckedItem(String.Empty))
        If TypeOf oAccounts Is AccountHolder() Then
            For Each oAccount As AccountHolder In CType(oAccounts, AccountHolder())
                alAccounts.Add(New Object() {oAccount.iIdAccount, oAccount.stNameDecrypted})
            Next
        End If
        stList = String.Join(", ", alAccounts.Cast(Of Object()).Select(Function(o) o(0).ToString))
        Return alAccounts
    End Function

    ''' <summary>The id (TableCurrency.id_cn) of the reference currency; 0 when it is not in the table.</summary>
    Public Function Get_CurrencyRef() As Integer
        Dim oParameters As New ParametersSQL
        oParameters.Add("@IdCurrency", Get_CurrencyRefIso())
        Dim oDataSet As New DataSet
        LoadTableBddInTableDts("CurrencyRef", "SELECT id_cn FROM TableCurrency WHERE id_cy = @IdCurrency", oConnection, oDataSet, oParameters)
        If oDataSet.Tables("CurrencyRef").Rows.Count = 0 Then Return 0
        Return Convert.ToInt32(oDataSet.Tables("CurrencyRef").Rows(0)(0), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The decimals shown in the totals of the accounts (in the reference currency).</summary>
    Public Function Get_CurrentGainIdAccount() As Integer
        Return 2
    End Function

    ''' <summary>The decimals kept in the totals of the accounts (in the reference currency).</summary>
    Public Function Get_CurrentGainIdCat() As Integer
        Return 2
    End Function

    ''' <summary>
    ''' Loads in oDataSetMain.Tables(stTable) the last rate (column Balance, KeyDBalance, against the reference currency) of each
    ''' currency on or before dDate, its key the currency (IdCurrency); the reference currency is 1.
    ''' </summary>
    Public Sub Get_CurrencyLast(ByVal stTable As String, ByVal dDate As Date)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Date", FormatDate_DateToBdd(dDate.Date.AddDays(1)))
        oParameters.Add("@Ref", Get_CurrencyRefIso())
        LoadTableBddInTableDts(stTable, "SELECT c.IdCurrency AS IdCurrency, c.Value AS " & KeyDBalance & " FROM CurrencyValue c WHERE c.IdCurrency <> @Ref AND c.Date = " &
                               "(SELECT MAX(d.Date) FROM CurrencyValue d WHERE d.IdCurrency = c.IdCurrency AND d.Date < @Date) UNION SELECT @Ref, 1", oConnection, oDataSetMain, oParameters)
        oDataSetMain.Tables(stTable).PrimaryKey = New DataColumn() {oDataSetMain.Tables(stTable).Columns("IdCurrency")}
    End Sub

#End Region

#Region "003_DashboardCategory"

    ''' <summary>The colour of each subcategory in the category graphs (kept for the session), and the draw of new ones.</summary>
    Public slColorSubCat As New SortedList(Of String, Color)
    Public oRandomColorCat As New Random

#End Region

#Region "004_DashboardCurrency"

    ''' <summary>The tile's settings section and messages' caption, and the currency plug-in it opens.</summary>
    Public Const sGesFine As String = "DashboardCurrency"
    Public Const sIdentifiantCurrency As String = "MainCurrency"
    Public Const cKeyIdentifiantSearch As String = sIdentifiantCurrency & "|" & sIdentifiantCurrency & "/Currency="
    Public Const cKeyNameSearch As String = ",CurrencyDefault="
    ''' <summary>The reference currency, asked by name (Get_CurrencyRefIso of BddMod).</summary>
    Public Const sAssembly_Currency As String = cFile_PluginDllBdd
    Public Const cModule_Currency As String = cNamespace_BddMod
    Public Const cFunction_Symbol As String = "Get_CurrencyRefIso"
    ''' <summary>The rates (CurrencyValue): the last date of each currency, and the rates of two currencies on two dates.</summary>
    Public Const sTableCurrencyRef As String = "DashboardCurrencyRef"
    Public Const sTableCurrencyValue As String = "DashboardCurrencyValue"
    Public Const _cTableCurrencyVirtual As String = "DashboardCurrency"
    Public Const cKeySymbol As String = "IdCurrency"
    Public Const _cFieldDate As String = "Date"
    Public Const _cFieldValue As String = "Value"
    Public Const _cFieldDateMax As String = "DateMax"
    Public Const _cFieldDateLast As String = "DateLast"
    Public Const _cFieldReferenceSymbol As String = "Rate"
    Public Const _cFieldPercent As String = "Percent"
    Public Const cKeySlash As String = "/"
    Public Const _cSqlVariableRefDay As String = "SELECT IdCurrency, MAX(Date) AS DateMax FROM CurrencyValue WHERE Date <= '"
    Public Const _cSqlOrderByDescSymbol As String = "' GROUP BY IdCurrency ORDER BY IdCurrency DESC"
    Public Const _cSqlSymbol As String = "SELECT IdCurrency, Date, Value FROM CurrencyValue WHERE (IdCurrency = '"
    Public Const _cSqlAndDifferentSymbol As String = "' OR IdCurrency = '"
    Public Const _cSqlGroupAndDate As String = "') AND (Date = '"
    Public Const _cSqlOrDate As String = "' OR Date = '"
    Public Const _cSqlClassicEnd As String = "')"
    ''' <summary>Text keys of the columns, and the settings of the reference date and of the decimals shown.</summary>
    Public Const cKeyDate As String = "DashboardCurrency_Date"
    Public Const cKeyValue As String = "DashboardCurrency_Rate"
    Public Const cKeyPercent As String = "DashboardCurrency_Percent"
    Public Const _cKeyDate As String = "DateReference"
    Public Const _cKeyValue As String = "PrecisionValue"
    ''' <summary>Images of oIcon.ImageList_growth.</summary>
    Public Const _cIconCreditSmall As String = "icon_increase.ico"
    Public Const _cIconEqualSmall As String = "icon_egal.ico"
    Public Const _cIconDebitSmall As String = "icon_decrease.ico"

    ''' <summary>The reference currency (the one whose rate is 1): its ISO code.</summary>
    Public Function Get_CurrencyRefIso() As String
        Return cCurrencySymbol
    End Function

    ''' <summary>
    ''' Fills a combo with the reference dates of a change (index 0: the working day before the last rate;
    ''' index 1: the working day before the last use of the program) and selects iIndex.
    ''' </summary>
    Public Sub Get_DateLastReferenceUseCombo(ByVal oComboBox As ComboBox, ByVal oImportType As ImportType, ByVal iIndex As Integer, ByRef bInProgress As Boolean)
        bInProgress = True
        Try
            oComboBox.Items.Clear()
            oComboBox.Items.Add(oRM.GetString("DateReference_LastWorkingDay"))
            oComboBox.Items.Add(oRM.GetString("DateReference_LastUse"))
            oComboBox.SelectedIndex = If(iIndex >= 0 AndAlso iIndex < oComboBox.Items.Count, iIndex, 0)
        Finally
            bInProgress = False
        End Try
    End Sub

    ''' <summary>The last working day on or before dDate: Saturday and Sunday are not (banks are closed).</summary>
    Public Function Get_DateLastWorkingDay(ByVal dDate As Date, ByVal oCulture As CultureInfo, ByVal eWorkingDayType As WorkingDayType) As Date
        Dim dDay As Date = dDate.Date
        While dDay.DayOfWeek = DayOfWeek.Saturday OrElse dDay.DayOfWeek = DayOfWeek.Sunday
            dDay = dDay.AddDays(-1)
        End While
        Return dDay
    End Function

    ''' <summary>The day the program was last used before today (settings key DateLastUse), today when never.</summary>
    Public Function Get_DateLastReferenceUse() As Date
        Dim dDate As Date = GetXml_KeyDate(XmlDocReference, "DateLastUse")
        If dDate = Date.MinValue OrElse dDate > Date.Today Then Return Date.Today
        Return dDate.Date
    End Function

#End Region

#Region "005_DashboardEventNote"

    ''' <summary>
    ''' The events and notes (EventNote): type 1 for an event of a transaction (Event_id_ref), 2 for an event,
    ''' 3 for the holder's note (Note_f_tx); title and texts crypted with the holder's keys.
    ''' </summary>
    Public Const CpnBddTbNm As String = "EventNote"
    Public Const CpnBddTbNmNote As String = CpnBddTbNm
    Public Const cTbEventNote As String = CpnBddTbNm
    Public Const cFieldTbEvtNte_IdEventNote As String = "Event_id"
    Public Const cFieldTbEvtNte_IdHolder As String = "Event_id_f_hol"
    Public Const cFieldTbEvtNte_IdReference As String = "Event_id_ref"
    ''' <summary>Tables of oDataSetMain: the events loaded, those shown, the note, the event edited.</summary>
    Public Const CpnDTBTbNm As String = "EventNoteDashboard"
    Public Const CpnDTBTbNmSort As String = "EventNoteDashboardSort"
    Public Const CpnDTBTbNmNote As String = "EventNoteNotePad"
    Public Const sTbEventNote As String = "EventNoteEdit"
    ''' <summary>The filter of the events shown (no note) and their order.</summary>
    Public Const CpnbddCt As String = "Event_id_f_ty <> 3"
    Public Const CpntriTS As String = "Event_f_dl ASC"
    ''' <summary>The settings key of the dashboard whose events are shown (Event_id_f_dsp).</summary>
    Public Const CpnStNmFil As String = "EventNoteDisplay"
    ''' <summary>A note to import, beside the database file.</summary>
    Public Const CpnFileNotePad As String = "NotePad.rtf"
    ''' <summary>The active holder (see HOLDER_CLASS), asked by name.</summary>
    Public Const stSousRepPlug As String = ""
    Public Const stFicDllPlug As String = HOLDER_DLL
    Public Const stNspPlug As String = HOLDER_CLASS
    Public Const CpnEnmHolder As String = HOLDER_SELECTED
    ''' <summary>The wait text of the main window's status bar (ForPlugin.F_Main_TSEnter / F_Main_TSReset).</summary>
    Public Const CpnSousRepWaiting As String = GFExeName
    Public Const CpnFicDllWaiting As String = GFForPluginClass
    Public Const CpnMetWaiting As String = "F_Main_TSEnter"
    Public Const CpnMetWaitingClose As String = "F_Main_TSReset"
    Public Const sXmlEventNoteFileName As String = GFExeName
    Public Const sXmlSubParamPlugin As String = GFForPluginClass
    Public Const cFuncName_EventNote_FormStatus_Edit As String = "F_Main_TSEnter"
    Public Const cSubName_SetRepositoryVariablesInTmp As String = "F_Main_TSReset"
    ''' <summary>The tools DLL that the title of the event dialog asks (not part of GesFine's sources).</summary>
    Public Const sPCGesFineTools As String = "GesFineTools"
    Public Const sIDGesFineTools As String = "GesFineTools.dll"
    Public Const cXmlSubParamPlugin As String = "GesFineTools.Tools"
    Public Const cFuncName_GetHardwareAccountData As String = "GetHardwareAccountData"
    Public Const cFuncName_GetEventNoteData As String = "GetEventNoteData"
    ''' <summary>The table of oDataSetMain behind the criticality combo.</summary>
    Public Const CN_Criticality As String = "Criticality"
    Public Const MsgTitle_Error As String = "GesFine"
    Public Const cShortcutAffectationText As String = " : "
    Public Const cShortcutClickLaunch As String = "&"

    ''' <summary>One event to write, and how (UpdateType.Insert or UpdateType.Update).</summary>
    Public Structure EventNotificationUpd
        Public strEvent As EventNotification
        Public UpdateKind As UpdateType
    End Structure

    ''' <summary>Fills a combo with the criticalities of an event (Information, Important, Vigilance: 1 to 3) through the table stTable of oDataSetMain and selects oCriticality.</summary>
    Public Sub Get_CriticityCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oCriticality As Object, ByRef bInProgress As Boolean)
        bInProgress = True
        Try
            Dim oTable As DataTable
            If oDataSetMain.Tables.Contains(stTable) Then
                oTable = oDataSetMain.Tables(stTable)
                oTable.Clear()
            Else
                oTable = oDataSetMain.Tables.Add(stTable)
                oTable.Columns.Add("Value", GetType(Integer))
                oTable.Columns.Add("Text", GetType(String))
            End If
            For Each eCriticality As Criticality In New Criticality() {Criticality.Information, Criticality.Important, Criticality.Vigilance}
                oTable.Rows.Add(CInt(eCriticality), oRM.GetString("Criticality_" & eCriticality.ToString))
            Next
            oComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            oComboBox.DataSource = oTable
            oComboBox.DisplayMember = "Text"
            oComboBox.ValueMember = "Value"
            If oCriticality IsNot Nothing AndAlso CInt(oCriticality) > 0 Then
                oComboBox.SelectedValue = CInt(oCriticality)
            Else
                oComboBox.SelectedIndex = -1
            End If
        Finally
            bInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' The SQL that writes the events of the list (EventNotificationUpd): an INSERT or an UPDATE of EventNote each,
    ''' title and text crypted with the keys of the event's holder.
    ''' </summary>
    Public Function Get_SQLUpdateEvent(ByVal alEvent As ArrayList) As String
        Dim oSQL As New Text.StringBuilder
        For Each oUpd As EventNotificationUpd In alEvent
            Dim oEvent As EventNotification = oUpd.strEvent
            Dim oEncrypt As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oEvent.iIdHolder, Integer.MaxValue))
            Dim stTitle As String = Get_SQLText(oEncrypt.EncryptData(oEvent.stTitleDecrypted))
            Dim stText As String = If(String.IsNullOrEmpty(oEvent.stTextDecrypted), "NULL", Get_SQLText(oEncrypt.EncryptData(oEvent.stTextDecrypted)))
            Dim stDeadline As String = Get_SQLText(FormatDate_DateToBdd(oEvent.dDeadline.Date))
            Dim iType As Integer = If(oEvent.oType Is Nothing, CInt(EventNotificationType.Event), CInt(oEvent.oType))
            Dim stReference As String = If(oEvent.iIdReference > 0, oEvent.iIdReference.ToString(CultureInfo.InvariantCulture), "NULL")
            Dim iCriticality As Integer = If(oEvent.oCriticality Is Nothing, 0, CInt(oEvent.oCriticality))
            Dim iStatus As Integer = If(oEvent.oStatus Is Nothing, 0, CInt(oEvent.oStatus))
            Select Case oUpd.UpdateKind
                Case UpdateType.Insert
                    oSQL.Append("INSERT INTO " & cTbEventNote & " (Event_id_f_ty, Event_id_f_cr, Event_id_ref, Event_id_f_hol, Event_id_f_dsp, Event_f_dl, Event_f_tx, Event_f_dd, Event_f_ndj, Event_f_st) VALUES (" &
                                 iType & ", " & iCriticality & ", " & stReference & ", " & oEvent.iIdHolder & ", " & GetXml_KeyInteger(XmlDocReference, CpnStNmFil) & ", " &
                                 stDeadline & ", " & stTitle & ", " & stText & ", " & oEvent.iDaysForNotification & ", " & iStatus & ");")
                Case UpdateType.Update
                    oSQL.Append("UPDATE " & cTbEventNote & " SET Event_id_f_cr = " & iCriticality & ", Event_f_dl = " & stDeadline & ", Event_f_tx = " & stTitle &
                                 ", Event_f_dd = " & stText & ", Event_f_ndj = " & oEvent.iDaysForNotification & ", Event_f_st = " & iStatus &
                                 " WHERE " & cFieldTbEvtNte_IdEventNote & " = " & oEvent.iIdEvent & ";")
            End Select
        Next
        Return oSQL.ToString
    End Function

    ''' <summary>The step of the note's indent, in pixels at the program's font.</summary>
    Public NotePadIndentValueScale As Integer = 20

    ''' <summary>A style with oStyleSwitch switched: added when oStyle lacks it, removed when it has it.</summary>
    Public Function Set_FontStyleAddRemove(ByVal oStyle As FontStyle, ByVal oStyleSwitch As FontStyle) As FontStyle
        Return oStyle Xor oStyleSwitch
    End Function

    ''' <summary>A text as an SQL literal (quotes doubled).</summary>
    Private Function Get_SQLText(ByVal stText As String) As String
        Return "'" & If(stText, String.Empty).Replace("'", "''") & "'"
    End Function

#End Region

#Region "006_DashboardInfo"

    ''' <summary>The kind of security (tblSecurity.Type) that has no price to import: cash.</summary>
    Public Const SecurityTypeCash As Integer = 1

#End Region

#Region "007_DashboardMyList"

    ''' <summary>The names of the tile "my list": settings, tables, images, and the plug-in it opens.</summary>
    Public Class Define
        Public Const sMsgTitle As String = "DashboardMyList"
        Public Const sDateLastReference As String = "DateReference"
        Public Const sIdLastList As String = "IdLastList"
        Public Const sTblMyList As String = "DashboardMyList"
        ''' <summary>The securities' live prices (oDataSetLive), as the live plug-in keeps them.</summary>
        Public Const sTblLiveDetail As String = "S_LIVE"
        Public Const sTblLiveDetailComputed As String = "DashboardMyListComputed"
        Public Const sKeyImageGrowthUp As String = "icon_increase.ico"
        Public Const sKeyImageGrowthFlat As String = "icon_egal.ico"
        Public Const sKeyImageGrowthDown As String = "icon_decrease.ico"
        Public Const sKeyRootList As String = "MainSecurityLive"
        Public Const sKeyIdList As String = sKeyRootList & "|" & sKeyRootList & "/IdList="
        Public Const sEventShowMyList As String = ",IdSecurity="
        Public Const sIsSecurity As String = ""
        ''' <summary>The routine of the main program that lays out a dashboard column again.</summary>
        Public Const PluginDashboardDll As String = GFExeName
        Public Const sPluginDashboardNameSpace As String = "GesFine"
        Public Const sPluginDashboardClass As String = "ForPlugin"
        Public Const sPluginDashboardDisposeFlowLayoutPanel As String = FC_DASHBOARD_AJUSTSIZE
    End Class

    ''' <summary>The columns of the live prices table (Define.sTblLiveDetail) that the tile reads.</summary>
    Public Class _Extend
        Public Const Col_Id As String = "SECU_ID"
        Public Const Col_Security As String = "SECU_NAME"
        Public Const Col_Date As String = "SECU_DATE"
        Public Const Col_DateTimeFound As String = "SECU_DATETIMEFOUND"
        Public Const Col_Value As String = "SECU_VALUE"
        Public Const Col_ValuePrevious As String = "SECU_VALUEPREVIOUS"
        Public Const Col_ValueAccess As String = "SECU_GROWTH"
        Public Const Col_NumberOfDecimal As String = "SECU_NBDECIMAL"
        Public Const Col_IdCurrency As String = "SECU_NBDECIMALDISPLAY"
    End Class

    ''' <summary>The prices of the securities (one a day), from which the tile computes a change.</summary>
    Public Const TB_SECURITYPRICE As String = "SecurityPrice"

    ''' <summary>
    ''' For the rows of stTable (oDataSetTarget) whose security is in stListIdSecurity ("1, 2"): the last price on
    ''' or before dDateReference (_Extend.Col_ValuePrevious, from the database) and the change of the price since
    ''' then in % (_Extend.Col_ValueAccess). Rows without such a price keep both empty.
    ''' </summary>
    Public Sub Update_PricePreviousAndGrowth(ByVal stListIdSecurity As String, ByVal dDateReference As Date, ByVal bFromDataSet As Boolean, ByVal stTable As String, ByVal oConnectionBdd As SQLiteConnection, ByVal oDataSetSource As DataSet, ByVal oDataSetTarget As DataSet)
        Dim oTable As DataTable = oDataSetTarget.Tables(stTable)
        If oTable Is Nothing OrElse String.IsNullOrEmpty(stListIdSecurity) Then Return
        For Each stColumn As String In New String() {_Extend.Col_ValuePrevious, _Extend.Col_ValueAccess}
            If Not oTable.Columns.Contains(stColumn) Then oTable.Columns.Add(stColumn, GetType(Decimal))
        Next
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Date", FormatDate_DateToBdd(dDateReference.Date))
        Dim oData As New DataSet
        LoadTableBddInTableDts(TB_SECURITYPRICE, "SELECT p.IdSecurity, p.Value FROM " & TB_SECURITYPRICE & " p WHERE p.IdSecurity IN (" & String.Join(",", Array.ConvertAll(stListIdSecurity.Split(","c), Function(st) CInt(st.Trim).ToString(CultureInfo.InvariantCulture))) & ")" &
                               " AND p.Date = (SELECT MAX(q.Date) FROM " & TB_SECURITYPRICE & " q WHERE q.IdSecurity = p.IdSecurity AND q.Date <= @Date)", oConnectionBdd, oData, oParameters)
        For Each oRow As DataRow In oTable.Rows
            Dim oPrice() As DataRow = oData.Tables(TB_SECURITYPRICE).Select("IdSecurity = " & CInt(oRow(_Extend.Col_Id)).ToString(CultureInfo.InvariantCulture))
            If oPrice.Length = 0 OrElse IsDBNull(oPrice(0)("Value")) Then
                oRow(_Extend.Col_ValuePrevious) = DBNull.Value
                oRow(_Extend.Col_ValueAccess) = DBNull.Value
            Else
                Dim dcPrevious As Decimal = CDec(oPrice(0)("Value"))
                oRow(_Extend.Col_ValuePrevious) = dcPrevious
                If dcPrevious <> 0 AndAlso Not IsDBNull(oRow(_Extend.Col_Value)) Then
                    oRow(_Extend.Col_ValueAccess) = Math.Round((CDec(oRow(_Extend.Col_Value)) - dcPrevious) * 100 / dcPrevious, 2)
                Else
                    oRow(_Extend.Col_ValueAccess) = DBNull.Value
                End If
            End If
        Next
    End Sub

    ''' <summary>The plug-ins that the tile asks by name.</summary>
    Public Class PluginName
        ''' <summary>The security lists (their tree: lists, then their securities).</summary>
        Public Const TreeListName As String = "SelectSecurity"
    End Class

#End Region

End Module
