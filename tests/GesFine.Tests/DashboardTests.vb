Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The dashboard tiles (002 to 007), each asked from the plug-in table of the run folder as the main window asks it
''' (Get_Plugin) and shown in a window: the data they load and the entries they write.
''' </summary>
Public Class DashboardTests
    Implements IDisposable

    ''' <summary>
    ''' Window hosting the tile under test; set by Show_Tile and disposed in Dispose only when it
    ''' was set.
    ''' </summary>
    Private oHost As Form
    ''' <summary>
    ''' Window of the account panel, set only by the tests that call Show_AccountPanel.
    ''' </summary>
    Private oAccountHost As Form

    Public Sub New()
        ' Each test starts on a fresh database.
        New_Database()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If oHost IsNot Nothing Then oHost.Dispose()
        If oAccountHost IsNot Nothing Then oAccountHost.Dispose()
        ' The account panel's mode is a shared static setting; it goes back to Multi so that the
        ' next test starts from the same mode.
        SelectAccount.AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi
        Update_PluginReset()
    End Sub

    ''' <summary>The tile of the key in the plug-in table, made, shown and loaded (no message on the way).</summary>
    Private Function Show_Tile(ByVal stKey As String) As Form
        ' Asked as the main window asks it, so the tile comes from the plug-in table of the run
        ' folder rather than being built here.
        Dim oTile As PluginUIInterface.IPlugin = Get_Plugin(stKey)
        Assert.Empty(Run_WithDialogs(Sub()
                                         oHost = Show_Plugin(oTile)
                                         ' RefreshType.All makes one full load, run inside
                                         ' Run_WithDialogs so that any message window fails the
                                         ' assertion.
                                         oTile.LoadDataAll(CInt(RefreshType.All))
                                     End Sub))
        ' The tile's content form is the first control of the plug-in's form; the tests find their
        ' controls on it by name.
        Return CType(oTile.ReturnPlugin().Controls(0), Form)
    End Function

    ''' <summary>A plug-in that hands out a tree (the security-list panel as the MyList tile reads it).</summary>
    Private Sub Add_TreePanel(ByVal stKey As String, ByVal oTree As TreeView)
        ' Registered under stKey so that a tile asking Get_Plugin for that key gets this tree.
        Set_PluginMade(stKey, New TreePanel(oTree))
    End Sub

    ''' <summary>The account panel (032) as the main window shows it: the accounts (id, name, currency) of the holder C_HOLDER, ticked in its tree.</summary>
    Private Sub Show_AccountPanel(ParamArray aoAccounts As Object()())
        ' Both shared static settings are set here: multi mode and archived accounts hidden.
        SelectAccount.AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi
        SelectAccount.AccountSetting.DisplayArchivedAccount = False
        ' The holder's name is encrypted with the default id key and an empty second key; INSERT
        ' OR REPLACE overwrites any holder row already there for C_HOLDER.
        Dim stHolder As String = New GesFineClass.EncryptData(Get_StringId(), String.Empty).EncryptData("Holder")
        ExecuteSQLNonQuery("INSERT OR REPLACE INTO Holder (IdHolder, NameCrypted, PasswordCrypted) VALUES (" & C_HOLDER & ", '" & stHolder & "', '')", oConnection, False)
        For Each oAccount As Object() In aoAccounts
            ' Each account is given as {id, name, currency code}; its name is encrypted with the
            ' id key given twice.
            Dim stName As String = New GesFineClass.EncryptData(Get_StringId(), Get_StringId()).EncryptData(CStr(oAccount(1)))
            Dim oParam As New GesFineBdd.ParametersSQL
            oParam.Add("@account", stName)
            ' The authorisation text is encrypted under a key built from the holder id, the first
            ' 9 characters of the crypted holder name, the account id and the first 9 characters
            ' of the crypted account name, so it must follow both encryptions above, and each
            ' crypted text needs at least 9 characters.
            oParam.Add("@auth", New GesFineClass.EncryptData(Get_StringId(), C_HOLDER & stHolder.Substring(0, 9) & oAccount(0).ToString & stName.Substring(0, 9)).EncryptData("bAuth"))
            oParam.Add("@currency", CStr(oAccount(2)))
            ' The account id is also its display order (Affichage); each insert must succeed or
            ' the test stops here.
            Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage, Auth) VALUES (" & oAccount(0).ToString & ", " & C_HOLDER & ", @account, " & oAccount(0).ToString & ", @auth)", oConnection, False, False, False, oParam))
            ' Account holds the same crypted name, with the currency code in Sit.
            Assert.True(ExecuteSQLNonQuery("INSERT INTO Account (IdAccount, DesHolderCrypted, Sit) VALUES (" & oAccount(0).ToString & ", @account, @currency)", oConnection, False, False, False, oParam))
        Next
        Dim oPanel As New SelectAccount.PluginClass
        Set_PluginMade("SelectAccount", oPanel)
        oAccountHost = Show_Plugin(oPanel)
        Quiet(Sub() oPanel.LoadDataAll(0))
        ' In single mode a tick adds the account to the ticked ones (in multi mode a tick unticks the others).
        Quiet(Sub() oPanel.ApplyMultiModeTicking(MultiOrSingleMode.Single, Nothing))
        ' The accounts are the children of the first root node, in the order given.
        Dim oTree As TreeView = CType(oPanel.ReturnControlOfItems(), TreeView)
        For iAccount As Integer = 0 To aoAccounts.Length - 1
            ' A copy per pass gives each lambda its own index rather than the shared loop
            ' variable.
            Dim i As Integer = iAccount
            Quiet(Sub() oTree.Nodes(0).Nodes(i).Checked = True)
        Next
    End Sub

    <Fact>
    Public Sub EventNote_AddedEventIsSavedAndListed()
        Dim oTile As Form = Show_Tile("DashboardEventNote")

        ' Btn_EV_Add opens the event dialog; the second handler fills wording, criticality and
        ' deadline.
        Assert.Empty(Run_WithDialogs(Sub() Find(Of ToolStrip)(oTile, "Tool_EventNote").Items("Btn_EV_Add").PerformClick(),
                                     Sub(oDialog)
                                         Find(Of TextBox)(oDialog, "TB_Wording").Text = "Pay the tax"
                                         ' Index 2 of the criticality list, which the check below
                                         ' expects stored as criticality 3 (the index plus one).
                                         Find(Of ComboBox)(oDialog, "CB_Criticality").SelectedIndex = 2
                                         Find(Of DateTimePicker)(oDialog, "DTP_DeadLine").Value = Date.Today
                                         Find(Of Button)(oDialog, "OK").PerformClick()
                                         ' The dialog stays open for the next event; it is closed.
                                         Find(Of Button)(oDialog, "Cancel").PerformClick()
                                     End Sub))

        ' One event of type 2 and holder C_HOLDER with criticality 3.
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM EventNote WHERE Event_id_f_ty = 2 AND Event_id_f_hol = " & C_HOLDER & " AND Event_id_f_cr = 3"))
        Dim oGrid As DataGridView = Find(Of DataGridView)(oTile, "DGV_EV")
        Assert.Equal(1, oGrid.RowCount)
        ' The grid shows the new event's wording in its DGV_EV_f_d column.
        Assert.Equal("Pay the tax", oGrid.Rows(0).Cells("DGV_EV_f_d").Value)
    End Sub

    <Fact>
    Public Sub EventNote_EventWithoutWordingGetsTheMessage()
        Dim oTile As Form = Show_Tile("DashboardEventNote")
        Dim stMessage As String = String.Empty

        ' The handlers answer the windows in the order they appear: open the dialog, press OK with
        ' nothing filled in, read and close the message, then cancel the dialog still open.
        Assert.Empty(Run_WithDialogs(Sub() Find(Of ToolStrip)(oTile, "Tool_EventNote").Items("Btn_EV_Add").PerformClick(),
                                     Sub(oDialog) Find(Of Button)(oDialog, "OK").PerformClick(),
                                     Sub(oMessage)
                                         ' The message's text is gathered from the children of its
                                         ' top-level controls, joined by spaces.
                                         stMessage = String.Join(" ", oMessage.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)).Select(Function(c) c.Text))
                                         Answer(DialogResult.OK)(oMessage)
                                     End Sub,
                                     Sub(oDialog) Find(Of Button)(oDialog, "Cancel").PerformClick()))

        ' The message must contain the resource text about wording and criticality.
        Assert.Contains(oRM.GetString("KeyEventNoteWordingCriticityRequire"), stMessage)
        ' Rows of type 3 are left out, so only an event saved by the empty OK would be counted.
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM EventNote WHERE Event_id_f_ty <> 3"))
    End Sub

    <Fact>
    Public Sub EventNote_NoteIsSavedAndReadBack()
        Dim oTile As Form = Show_Tile("DashboardEventNote")
        Dim oNote As RichTextBox = Find(Of RichTextBox)(oTile, "RTB_NotePad")

        ' The note is saved when the box is validated, so ValidateChildren stands for the user
        ' leaving it.
        oNote.Text = "Call the bank on Monday"
        Assert.Empty(Run_WithDialogs(Sub() oTile.ValidateChildren()))
        ' The box is emptied and reloaded through LoadData1, so the text seen afterward can only
        ' come from the database.
        oNote.Text = String.Empty
        Assert.Empty(Run_WithDialogs(Sub() Get_Plugin("DashboardEventNote").LoadData1(0)))

        ' The reloaded text is compared trimmed.
        Assert.Equal("Call the bank on Monday", oNote.Text.Trim)
    End Sub

    <Fact>
    Public Sub Info_ShowsTheNextImportOfTheSecuritiesButCash()
        ' Two securities with a next import date each; the second is of the cash type.
        ExecuteSQLNonQuery("INSERT INTO tblSecurity (SecurityID, Code, SourceID, Type) VALUES (1, 'ABC', 1, 0), (2, 'CASH', 1, " & SecurityTypeCash & ");" &
                           "INSERT INTO tblPriceImport (SecurityID, PriceDateNext) VALUES (1, '2024-05-01 00:00:00'), (2, '2024-06-01 00:00:00');", oConnection)

        Dim oTile As Form = Show_Tile("DashboardInfo")

        ' Expected: the day after the stored next import of the non-cash security, in short form,
        ' while the cash security's later date is ignored; and today in long form.
        Assert.Equal(String.Format(oRM.GetString("L_Import"), New Date(2024, 5, 2).ToShortDateString), Find(Of Label)(oTile, "L_DateImport").Text)
        Assert.Equal(String.Format(oRM.GetString("L_Today"), Date.Today.ToLongDateString), Find(Of Label)(oTile, "L_DateToday").Text)
    End Sub

    <Fact>
    Public Sub Currency_ShowsTheRateAndItsChange()
        ' The last two bank-open working days before today, so that rates exist on the days the
        ' tile compares whatever day the test runs.
        Dim dLast As Date = Get_DateLastWorkingDay(Date.Today.AddDays(-1), Globalization.CultureInfo.CurrentCulture, WorkingDayType.BankOpen)
        Dim dBefore As Date = Get_DateLastWorkingDay(dLast.AddDays(-1), Globalization.CultureInfo.CurrentCulture, WorkingDayType.BankOpen)
        ' EUR stays at 1.0 on both days; USD goes from 1.08 to 1.1.
        For Each oRate As Object() In {New Object() {"EUR", dBefore, 1.0}, New Object() {"EUR", dLast, 1.0}, New Object() {"USD", dBefore, 1.08}, New Object() {"USD", dLast, 1.1}}
            Add_CurrencyValue(New CurrencyValue With {.stIdCurrency = CStr(oRate(0)), .dDate = CDate(oRate(1)), .dbValue = CDbl(oRate(2))}, True)
        Next

        Dim oTile As Form = Show_Tile("DashboardCurrency")

        ' One line in the list: the pair EUR/USD.
        Assert.Equal(1, Find(Of ListView)(oTile, "LV_Currency").VirtualListSize)
        Dim oRow As DataRow = oDataSetMain.Tables(_cTableCurrencyVirtual).Rows(0)
        Assert.Equal("EUR/USD", oRow("Currency"))
        Assert.Equal(dLast.ToShortDateString, oRow(_cFieldDateLast))
        ' The change (1.1 - 1.08) / 1.08 is about 1.85 percent, shown rounded as +2.
        Assert.Equal("+2", oRow(_cFieldPercent))
    End Sub

    <Fact>
    Public Sub Account_ShowsTheBalancesInTheReferenceCurrency()
        ' Two accounts of holder C_HOLDER: 1 in EUR, 2 in USD.
        Show_AccountPanel(New Object() {1, "Current", "EUR"}, New Object() {2, "Dollar", "USD"})
        ' USD at 1.25 yesterday, the rate the holder's total is converted with.
        Add_CurrencyValue(New CurrencyValue With {.stIdCurrency = "USD", .dDate = Date.Today.AddDays(-1), .dbValue = 1.25}, True)
        ' Lines given as {account, value, optional archive flag}; a third item writes F_Archive =
        ' 1.
        For Each oLine As Object() In {New Object() {1, 500}, New Object() {1, -120}, New Object() {2, 100}, New Object() {2, 900, 1}}
            ExecuteSQLNonQuery("INSERT INTO T_Transaction (F_Holder, F_Account, F_DateOperation, F_Value, F_Archive) VALUES (" & C_HOLDER & ", " & oLine(0) & ", '" & FormatDate_DateToBdd(Date.Today) & "', " & oLine(1) & ", " & If(oLine.Length > 2, 1, 0) & ")", oConnection)
        Next

        Dim oTile As Form = Show_Tile("DashboardAccount")

        Assert.Equal(4, Find(Of ListView)(oTile, "LV_Account").VirtualListSize)
        Dim oLines As DataTable = oDataSetMain.Tables(TlRedondance)
        ' Account 1: 500 - 120 = 380. Account 2: 100 only, the archived 900 not counted.
        Assert.Equal(380.0, CDbl(oLines.Rows.Find(1)(KeyDBalance)))
        Assert.Equal(100.0, CDbl(oLines.Rows.Find(2)(KeyDBalance)))
        ' The holder's total is in the reference currency (EUR): 380 + 100 / 1.25.
        Assert.Equal(460.0, CDbl(oLines.Rows.Find(Integer.MaxValue)(KeyDBalance)))
    End Sub

    <Fact>
    Public Sub Category_DrawsTheLargestExpensesOfTheCategory()
        Show_AccountPanel(New Object() {1, "Current", "EUR"})
        ' The graph's settings name holder C_HOLDER, and the key 0 is set to 5, the F_Category
        ' given to every line below.
        SetXml_KeyValue("AccountHolderActive", C_HOLDER & ";-1", "CategoryGraph")
        SetXml_KeyValue("0", 5)
        ' Category and subcategory names are stored encrypted with key 0.
        Dim stCategory As String = Encrypt(0, "Home")
        ' Rent twice (-120 and -7, 127 in all), Power once (-30).
        For Each oLine As Object() In {New Object() {-120.0, "Rent"}, New Object() {-30.0, "Power"}, New Object() {-7.0, "Rent"}}
            ' The value is written in the invariant culture so the SQL always gets a dot as
            ' decimal separator.
            ExecuteSQLNonQuery("INSERT INTO T_Transaction (F_Holder, F_Account, F_DateOperation, F_Value, F_Category, F_SubCategory, CategoryDecrypted, SubCategoryDecrypted) VALUES (" &
                               C_HOLDER & ", 1, '" & FormatDate_DateToBdd(Date.Today) & "', " & CDbl(oLine(0)).ToString(Globalization.CultureInfo.InvariantCulture) & ", 5, 9, '" & stCategory & "', '" & Encrypt(0, CStr(oLine(1))) & "')", oConnection)
        Next

        Dim oTile As Form = Show_Tile("DashboardCategory")

        Dim oPane As ZedGraph.GraphPane = Find(Of ZedGraph.ZedGraphControl)(oTile, "Graph_Cat").MasterPane.PaneList(0)
        ' Three curves, the first two being the subcategories by their total, largest first: Rent
        ' (127) before Power (30), each labelled category + subcategory.
        Assert.Equal(3, oPane.CurveList.Count)
        Assert.Equal("Home + Rent", oPane.CurveList(0).Label.Text)
        Assert.Equal("Home + Power", oPane.CurveList(1).Label.Text)
    End Sub

    <Fact>
    Public Sub MyList_ShowsTheSecuritiesOfTheList()
        ' A tree as the security-list panel hands it: list node 4 Watched, with securities 11 and
        ' 12 as children, each carried in its node's Tag.
        Dim oTree As New TreeView
        Dim oList As TreeNode = oTree.Nodes.Add("4", "Watched")
        oList.Tag = New SecurityList With {.iIdList = 4, .stList = "Watched", .eSList = SList.MyList}
        For Each iIdSecurity As Integer In {11, 12}
            oList.Nodes.Add(iIdSecurity.ToString).Tag = New SecurityStock With {.iIdSecurity = iIdSecurity}
        Next
        Add_TreePanel(PluginName.TreeListName, oTree)
        ' The tile opens the last list used, 4.
        SetXml_KeyValue(Define.sIdLastList, 4, Define.sMsgTitle)
        ' The live detail table the tile reads, built with the columns it needs.
        Dim oLive As New DataTable(Define.sTblLiveDetail)
        oLive.Columns.Add(_Extend.Col_Id, GetType(Integer))
        oLive.Columns.Add(_Extend.Col_Security, GetType(String))
        For Each stColumn As String In {_Extend.Col_Value, _Extend.Col_ValuePrevious, _Extend.Col_ValueAccess}
            oLive.Columns.Add(stColumn, GetType(Decimal))
        Next
        oLive.Columns.Add(_Extend.Col_NumberOfDecimal, GetType(Integer))
        oLive.Columns.Add(_Extend.Col_IdCurrency, GetType(Integer))
        oLive.Columns.Add(_Extend.Col_Date, GetType(Date))
        oLive.Columns.Add(_Extend.Col_DateTimeFound, GetType(Boolean))
        ' Security 13 has live data but is not in the list.
        oLive.Rows.Add(11, "Bonds", 101.5, 100, 1.5, 2, 2, Date.Today, False)
        oLive.Rows.Add(12, "Shares", 20, 21, -4.76, 2, 2, Date.Today, False)
        oLive.Rows.Add(13, "Other", 5, 5, 0, 2, 2, Date.Today, False)
        ' A table of that name left by an earlier test is replaced.
        If oDataSetLive.Tables.Contains(oLive.TableName) Then oDataSetLive.Tables.Remove(oLive.TableName)
        oDataSetLive.Tables.Add(oLive)

        Dim oTile As Form = Show_Tile("DashboardMyList")

        Assert.Equal("Watched", Find(Of ToolStrip)(oTile, "ToolStrip_MyList").Items.OfType(Of ToolStripComboBox)().First(Function(c) c.Name = "TSC_MyList").Text)
        ' Only the list's two securities are shown; 13 is dropped.
        Assert.Equal(2, Find(Of ListView)(oTile, "LV_MyList").VirtualListSize)
        ' Rows come in the list's order.
        Assert.Equal({"Bonds", "Shares"}, oDataSetMain.Tables(Define.sTblMyList).Rows.Cast(Of DataRow).Select(Function(r) r(_Extend.Col_Security).ToString).ToArray)
    End Sub

    ''' <summary>Against the day of last use (the reference's second choice), a security with no price on that day is left out.</summary>
    <Fact>
    Public Sub MyList_AgainstTheLastUse_ListsTheSecuritiesWithAPrice_WithTheTimeOfTheirQuote()
        Dim oTree As New TreeView
        Dim oList As TreeNode = oTree.Nodes.Add("4", "Watched")
        oList.Tag = New SecurityList With {.iIdList = 4, .stList = "Watched", .eSList = SList.MyList}
        For Each iIdSecurity As Integer In {11, 12}
            oList.Nodes.Add(iIdSecurity.ToString).Tag = New SecurityStock With {.iIdSecurity = iIdSecurity}
        Next
        Add_TreePanel(PluginName.TreeListName, oTree)
        SetXml_KeyValue(Define.sIdLastList, 4, Define.sMsgTitle)
        ' Reference choice 1, and only security 11 has a price stored for yesterday.
        SetXml_KeyValue(Define.sDateLastReference, 1, Define.sMsgTitle)
        ExecuteSQLNonQuery("INSERT INTO SecurityPrice (IdSecurity, Date, Value) VALUES (11, '" & FormatDate_DateToBdd(Date.Today.AddDays(-1)) & "', 100)", oConnection)
        Dim oLive As New DataTable(Define.sTblLiveDetail)
        oLive.Columns.Add(_Extend.Col_Id, GetType(Integer))
        oLive.Columns.Add(_Extend.Col_Security, GetType(String))
        For Each stColumn As String In {_Extend.Col_Value, _Extend.Col_ValuePrevious, _Extend.Col_ValueAccess}
            oLive.Columns.Add(stColumn, GetType(Decimal))
        Next
        oLive.Columns.Add(_Extend.Col_NumberOfDecimal, GetType(Integer))
        oLive.Columns.Add(_Extend.Col_IdCurrency, GetType(Integer))
        oLive.Columns.Add(_Extend.Col_Date, GetType(Date))
        oLive.Columns.Add(_Extend.Col_DateTimeFound, GetType(Boolean))
        ' Quote at 10:00 today; DateTimeFound is True and the previous values are left null.
        Dim dQuote As Date = Date.Today.AddHours(10)
        oLive.Rows.Add(11, "Bonds", 101.5, DBNull.Value, DBNull.Value, 2, 2, dQuote, True)
        oLive.Rows.Add(12, "Shares", 20, DBNull.Value, DBNull.Value, 2, 2, dQuote, True)
        If oDataSetLive.Tables.Contains(oLive.TableName) Then oDataSetLive.Tables.Remove(oLive.TableName)
        oDataSetLive.Tables.Add(oLive)

        Dim oTile As Form = Show_Tile("DashboardMyList")

        Dim oView As ListView = Find(Of ListView)(oTile, "LV_MyList")
        ' Security 12, with no price on the reference day, is left out.
        Assert.Equal(1, oView.VirtualListSize)
        Assert.Equal("Bonds", oView.Items(0).Text)
        ' With a time found, the second column shows the quote's short date, two spaces, then its
        ' short time.
        Assert.Equal(dQuote.ToShortDateString() & SpaceEx(2) & dQuote.ToShortTimeString(), oView.Items(0).SubItems(1).Text)
    End Sub

End Class

''' <summary>A plug-in as the tiles and the bookmarks ask it: its tree (ReturnControlOfItems), its nodes (ReturnAllItems), the parameters it was given (ApplyParameters).</summary>
Friend Class TreePanel
    Implements PluginUIInterface.IPlugin
    ''' <summary>
    ''' The tree handed out by ReturnControlOfItems, and by ReturnAllItems as its node collection.
    ''' </summary>
    Private ReadOnly oTree As TreeView
    Public Sub New(ByVal oTree As TreeView)
        Me.oTree = oTree
    End Sub
    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        Return oTree.Nodes
    End Function
    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        Return oTree
    End Function
    ''' <summary>
    ''' Every member apart from the tree, its nodes and ApplyParameters does nothing, returning
    ''' Nothing, an empty string or False.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function
    ''' <summary>
    ''' ReturnPlugin gives Nothing, so this panel has no form of its own.
    ''' </summary>
    Public Function ReturnPlugin() As Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Nothing
    End Function
    Public Sub LoadDataAll(ByVal i As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
    End Sub
    Public Sub LoadData1(ByVal i As Integer) Implements PluginUIInterface.IPlugin.LoadData1
    End Sub
    Public Sub LoadData2(ByVal i As Integer) Implements PluginUIInterface.IPlugin.LoadData2
    End Sub
    Public Sub LoadDataNo(ByVal i As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
    End Sub
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
    End Sub
    ''' <summary>
    ''' The last text given to ApplyParameters, Nothing until it is called; the bookmark click test
    ''' reads it.
    ''' </summary>
    Public stParameters As String
    Public Sub ApplyParameters(ByVal s As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        stParameters = s
    End Sub
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return ""
    End Function
    Public Function ReturnParametersSaved(ByVal i As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return ""
    End Function
    Public Sub DefineParametersSaved(ByVal i As Integer, ByVal s As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
    End Sub
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return ""
    End Function
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        Return Nothing
    End Function
    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return ""
    End Function
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return ""
    End Function
    Public Sub SelectSubMainPlugin(ByVal i As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
    End Sub
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return ""
    End Function
    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return ""
    End Function
    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function
    Public Sub ApplyMultiModeTicking(ByVal i As Integer, ByVal o As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
    End Sub
    Public Function OpenForm1(ByVal o As Object, ByVal h As IntPtr, ByVal a As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Return Nothing
    End Function
    Public Function OpenForm2(ByVal o As Object, ByVal h As IntPtr, ByVal a As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function
    Public Function OpenForm3(ByVal o As Object, ByVal h As IntPtr, ByVal a As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function
    Public Sub ChangeCursor(ByVal b As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
    End Sub
    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg As Object() = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function
End Class
