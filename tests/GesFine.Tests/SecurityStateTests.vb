Imports AdvancedDataGridView
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The securities' results on one input, made as a new user makes it: the holder, the accounts Broker (of the kind whose
''' balance the account state takes from its securities) and Bank, Broker ticked in the account panel; the securities
''' ACME and BETA with their prices (ACME 28 yesterday and 30 today, BETA 45 today); then, in 026's buy/sell dialog,
''' 10 ACME bought at 20 and 5 BETA at 40 a week ago, 4 ACME sold at 25 three days ago (each trade's price is stored
''' for its day, so today's prices stay).
''' </summary>
Public Class SecurityStateTests
    Implements IDisposable

    Private ReadOnly oAccounts As New SelectAccount.PluginClass
    Private ReadOnly oAccountsHost As Form
    Private oHost As Form

    Public Sub New()
        New_Database()
        SelectAccount.AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi
        Dim stHolder As String = CStr(Scalar("SELECT NameCrypted FROM Holder WHERE IdHolder = " & C_HOLDER))
        ' The account dialog stops at hidden strings (see 032): the accounts are inserted by SQL.
        MainStateAccountTests.Add_Account(stHolder, 1, "Broker", AType.Credit)
        MainStateAccountTests.Add_Account(stHolder, 2, "Bank")
        oAccountsHost = Show_Plugin(oAccounts)
        Quiet(Sub() oAccounts.LoadDataAll(0))
        Quiet(Sub() CType(oAccounts.ReturnControlOfItems(), TreeView).Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).First(Function(n) CType(n.Tag, AccountHolder).iIdAccount = 1).Checked = True)
        Set_PluginMade("SelectAccount", oAccounts)
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TableCurrencyManaged (id_cy) VALUES ('" & Get_CurrencyRefIso() & "')", oConnection, False))
        ' The securities' and prices' screens (038, 022) stop at hidden strings: the securities and prices are inserted by SQL.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO tblSecurity (SecurityID, Code) VALUES (5, 'ACME'), (6, 'BETA');" &
                                       "INSERT INTO SecurityPrice (IdSecurity, Date, Value) VALUES (5, '" & Day(-1) & "', 28), (5, '" & Day(0) & "', 30), (6, '" & Day(0) & "', 45)", oConnection, False, False, False))
        Trade(False, "ACME", 10, 20, -7)
        Trade(False, "BETA", 5, 40, -7)
        Trade(True, "ACME", 4, 25, -3)
        ' The report of 027 opens on the narrow layout (the settings outlive a test).
        SetXml_KeyValue("Account", 0, MainStateAccount.StateAVariable.PluginNameMain)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If oHost IsNot Nothing Then oHost.Dispose()
        oAccountsHost.Dispose()
        Update_PluginReset()
    End Sub

    Private Shared Function Day(ByVal iDays As Integer) As String
        Return FormatDate_DateToBdd(Date.Today.AddDays(iDays))
    End Function

    ''' <summary>
    ''' A buy (or a sale) of Broker (or the account iAccount) entered in 026's dialog as its toolbar opens it; after the
    ''' save, the read-back of its id stops at a hidden string with a message, then the dialog is closed.
    ''' </summary>
    Private Shared Sub Trade(ByVal bSell As Boolean, ByVal stSecurity As String, ByVal dcNb As Decimal, ByVal dcPrice As Decimal, ByVal iDays As Integer, Optional ByVal iAccount As Integer = 1)
        Run_WithDialogs(Sub() Get_Plugin("MainSecurityTS", True).OpenForm1(FormType.FTAdd, IntPtr.Zero, New Object() {New TransactionSecurityOrigin With {.iIdAccount = iAccount}}),
                        Sub(oForm)
                            Find(Of RadioButton)(oForm, If(bSell, "RadioSell", "RadioBuy")).Checked = True
                            Dim oSecurity As ComboBox = Find(Of ComboBox)(oForm, "cbx_ItemType")
                            oSecurity.SelectedIndex = oSecurity.FindStringExact(stSecurity)
                            Find(Of DateTimePicker)(oForm, "dtp_expiration").Value = Date.Today.AddDays(iDays)
                            Find(Of NumericUpDown)(oForm, "udc_totalqty").Value = dcNb
                            Find(Of NumericUpDown)(oForm, "udc_iceberg").Value = dcPrice
                            Find(Of NumericUpDown)(oForm, "nud_stpprice").Value = dcNb * dcPrice
                            Find(Of Button)(oForm, "btn_buy").PerformClick()
                        End Sub, Sub(oForm) oForm.Close(), Sub(oForm) oForm.Close())
    End Sub

    Private Function Open(ByVal stKey As String) As PluginUIInterface.IPlugin
        ' The main program is loaded, as when it hosts the plug-in (its class ForPlugin serves the reflection calls).
        Assert.NotNull(GetType(GesFine.ForPlugin))
        Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin(stKey, True)
        oHost = Show_Plugin(oPlugin)
        oHost.Size = New Size(900, 500)
        Quiet(Sub() oPlugin.LoadDataAll(CInt(RefreshType.All)))
        Return oPlugin
    End Function

    Private Shared Function Get_Nodes(ByVal oNodes As TreeGridNodeCollection) As IEnumerable(Of TreeGridNode)
        Return oNodes.Cast(Of TreeGridNode).SelectMany(Function(n) {n}.Concat(Get_Nodes(n.Nodes)))
    End Function

    <Fact>
    Public Sub BuySell026_StoresEachTradesPriceForItsSecurityAndDay()
        LoadTableBddInTableDts("Price_Test", "SELECT IdSecurity, Date, Value FROM SecurityPrice ORDER BY IdSecurity, Date", oConnection, oDataSetMain)
        Assert.Equal({"5 " & Day(-7) & " 20", "5 " & Day(-3) & " 25", "5 " & Day(-1) & " 28", "5 " & Day(0) & " 30", "6 " & Day(-7) & " 40", "6 " & Day(0) & " 45"},
                     oDataSetMain.Tables("Price_Test").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString & " " & CDec(r(2)).ToString(Globalization.CultureInfo.InvariantCulture)).ToArray)
    End Sub

    ''' <summary>Bank, not ticked, also holds BETA: left out.</summary>
    <Fact>
    Public Sub Portfolio029_ShowsEachSecurityByNameWithItsPurchasesSalesAndValue()
        Trade(False, "BETA", 3, 40, -2, 2)
        Dim oGrid As TreeGridView = CType(Open("MainStatePortfolio").ReturnControlOfItems(), TreeGridView)
        Dim oCell As Func(Of TreeGridNode, String, String) = Function(n, stColumn) CDec(n.Cells(oGrid.Columns(stColumn).Index).Value).ToString(Globalization.CultureInfo.InvariantCulture)
        Assert.Equal({"ACME -200 100 180", "BETA -200 0 225"},
                     Get_Nodes(oGrid.Nodes).Where(Function(n) n.Level = 3).Select(Function(n) n.Cells(0).Value.ToString & " " & oCell(n, "PFGridBuyAmount") & " " & oCell(n, "PFGridSellAmount") & " " & oCell(n, "PFGridMktValue")).ToArray)
    End Sub

    ''' <summary>Bank, not ticked, also holds BETA: left out, the chart's title names Broker only.</summary>
    <Fact>
    Public Sub StateSecurity030_ChartShowsTheSecuritiesOfTheTickedAccountWithTheirValues()
        Trade(False, "BETA", 3, 40, -2, 2)
        Open("MainStateSecurity")
        Dim oPanes As ZedGraph.PaneList = Find(Of ZedGraph.ZedGraphControl)(oHost, "Graph_StateS").MasterPane.PaneList
        Assert.Equal("Broker", oPanes(2).Title.Text)
        Dim oPane As ZedGraph.GraphPane = oPanes(0)
        Dim oBalance As ZedGraph.CurveItem = oPane.CurveList("Balance")
        Dim astShown As String() = Enumerable.Range(0, oBalance.Points.Count).Where(Function(i) oPane.YAxis.Scale.TextLabels(i) IsNot Nothing).Select(Function(i) oPane.YAxis.Scale.TextLabels(i) & " " & oBalance.Points(i).X).ToArray
        Assert.Equal({"ACME 180", "BETA 225"}, astShown.Select(Function(st) st.Split(" "c)(0) & " " & st.Split(" "c).Last).OrderBy(Function(st) st).ToArray)
    End Sub

    ''' <summary>The right pane: ACME's unit cost (10 bought at 20) and its change over a day (28 to 30: 7.14 %).</summary>
    <Fact>
    Public Sub StateSecurity030_RightPaneShowsTheUnitCostAndTheChangeOverADay()
        Open("MainStateSecurity")
        Dim oPanes As ZedGraph.PaneList = Find(Of ZedGraph.ZedGraphControl)(oHost, "Graph_StateS").MasterPane.PaneList
        Dim i As Integer = Array.FindIndex(oPanes(0).YAxis.Scale.TextLabels, Function(st) st IsNot Nothing AndAlso st.StartsWith("ACME"))
        Assert.Equal(20.0, oPanes(1).CurveList("Credit").Points(i).X)
        Assert.Contains(Environment.NewLine & 7.14.ToString("#,##0.00") & " %", oPanes(1).Y2Axis.Scale.TextLabels(i))
    End Sub

    <Fact>
    Public Sub StateAccount027_BrokerRowShowsTheSecuritiesBalance()
        Dim oGrid As TreeGridView = CType(Open("MainStateAccount").ReturnControlOfItems(), TreeGridView)
        Dim oBroker As TreeGridNode = Get_Nodes(oGrid.Nodes).Single(Function(n) n.Level = 2 AndAlso CStr(n.Cells(0).Value) = "Broker")
        Assert.Contains(FormatNumber_Transaction(405D, 2, 2, True, False), CStr(oBroker.Cells(oGrid.Columns("TGVA_Balance").Index).Value))
    End Sub

    ''' <summary>021's curve stops at a hidden string before it asks its gains (see the README): they are asked as its load asks them.</summary>
    <Fact>
    Public Sub Gain021_ValuesOfTheTotalComeFromTheTradesAndPrices()
        Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin("MainSecurityGain", True)
        Dim oForm As MainSecurityGain.F_SG = CType(oPlugin.ReturnPlugin().Controls(0), MainSecurityGain.F_SG)
        Dim aoArgs As Object() = {RefreshType.All, 2, 0, String.Empty, True, String.Empty, Get_CurrencyRefIso(), Date.Today.AddDays(-10), Date.Today, 0.0, 0.0, 0.0, 0.0, Nothing, Nothing, 0D}
        GetType(MainSecurityGain.F_SG).GetMethod("LoadValueModGainDefaut", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oForm, aoArgs)
        ' Gains: a week ago 0 (bought at the day's prices), 3 days ago 6 x 25 - 100 = 50, yesterday 6 x 28 - 100 = 68,
        ' today ACME 6 x 30 - 100 = 80 and BETA 5 x 45 - 200 = 25.
        Assert.Equal({-10, -7, -3, -1, 0}, CType(aoArgs(13), Double()).Select(Function(db) (Date.FromOADate(db) - Date.Today).Days).ToArray)
        Assert.Equal({0.0, 0.0, 50.0, 68.0, 105.0}, CType(aoArgs(14), Double()))
        Assert.Equal({0.0, 105.0, 0.0, 105.0, 300D}, {aoArgs(9), aoArgs(10), aoArgs(11), aoArgs(12), aoArgs(15)})
    End Sub

End Class
