Imports GesFine
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The members of the library that the parts call for their work (GesFineBdd): the imports of rates, prices and live
''' prices from a source described in the program's settings (here the quote server of stubs/quote-server on a free
''' loopback port), the budget provisions, the securities' transactions and splits.
''' </summary>
Public Class LibraryMembersTests
    Implements IDisposable

    Private ReadOnly oServer As Net.HttpListener
    Private ReadOnly iIdSource As Integer

    Public Sub New()
        New_Database()
        stPathFileDB = oConnection.FileName
        Dim iPort As Integer
        oServer = Start_QuoteServer(iPort)
        ' The source and its format as the source and format editors save them.
        Dim oFormat As New FormatImport With {.stName = "Quotes", .oKind = FormatDataType.Price, .stExtension = "csv", .bStartRow = True,
            .oFieldSeparator = FormatFieldSeparator.Semicolon, .stTextSeparator = String.Empty,
            .oListOfColumns = {FormatColumn.cst_Int_ColumnReference, FormatColumn.cst_Int_ColumnDateCreation, FormatColumn.cst_Int_ColumnValue}}
        AddModify_FormatImport(oFormat, True)
        Dim oSource As New Source With {.stName = "Quote server", .oSourceImportedData = SourceImportedData.ClosingPrice, .oSourceReference = SourceReference.Code,
            .iEncoding = 65001, .stURL = "http://127.0.0.1:" & iPort & "/quotes", .stParametersString = "code={0}&from={1}&to={2}",
            .oSourceMethod = SourceMethod.Get, .oSourceContentType = SourceContentType.Text, .iIdFormat = oFormat.iIdFormat, .oSourceIdentification = SourceIdentification.Aucun,
            .strListOfParameters = {New SourceParameter With {.iIndex = 0, .oParameter = SourceParameterType.Code},
                                    New SourceParameter With {.iIndex = 1, .oParameter = SourceParameterType.DateBegin},
                                    New SourceParameter With {.iIndex = 2, .oParameter = SourceParameterType.DateEnd}}}
        AddModify_Source(oSource)
        iIdSource = oSource.iIdSource
        SharedContext.MainForm = New F_Main
        Dim oHandle As IntPtr = SharedContext.MainForm.Handle
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oServer.Stop()
        SharedContext.MainForm.Dispose()
        SharedContext.MainForm = Nothing
        Update_PluginReset()
    End Sub

    ''' <summary>The server's value of a code on a day: 1 + (sum of its characters mod 97) / 100 + day / 10000.</summary>
    Private Shared Function Quote(ByVal iSumMod97 As Integer, ByVal dDate As Date) As Double
        Return 1 + iSumMod97 / 100 + dDate.Day / 10000
    End Function

    ''' <summary>The security 5 (code ABC: 198 mod 97 = 4) whose prices come from the source.</summary>
    Private Sub Add_Security()
        ExecuteSQLNonQuery("INSERT INTO tblSecurity (SecurityID, Code, SourceID, Type) VALUES (5, 'ABC', " & iIdSource & ", 0)", oConnection)
    End Sub

    ''' <summary>
    ''' The notifier's check (Load_Notifications) with the daily import on (its settings key, hidden: 1473716583) imports the
    ''' rates and prices up to today (not yet done today), then the live prices into its data set; what follows reads a table under a
    ''' hidden name (1473721624) and stops there with a message.
    ''' </summary>
    <Fact>
    Public Sub NotifyDailyImport_StoresTheRatesAndPricesTheSourceGives()
        Dim oCurrency As New Currency With {.stIDCurrency = "USD", .stIDCountry = "840", .iIDSource = iIdSource, .UpdateKind = UpdateType.Insert}
        ExecuteSQLNonQuery(Get_SQLUpdateCurrency(New ArrayList From {oCurrency}), oConnection)
        Add_Security()
        SetXml_KeyValue("TimerMainInterval", 3)
        SetXml_KeyValue("LiquidationInterval", 25)
        SetXml_KeyValue("1473716583", True)

        Run_WithDialogs(Sub()
                            Using oForm As New GesFineNotify.F_Main
                                GetType(GesFineNotify.F_Main).GetMethod("Load_Notifications", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oForm, {False})
                            End Using
                        End Sub)

        Assert.Equal(Quote(42, Date.Today), CDbl(Scalar("SELECT Value FROM CurrencyValue WHERE IdCurrency = 'USD'")), 6)
        Assert.Equal(Quote(4, Date.Today), CDbl(Scalar("SELECT Value FROM SecurityPrice WHERE IdSecurity = 5")), 6)
        Assert.Equal(CDec(Quote(4, Date.Today)), CDec(oDataSetMain.Tables(Define.sTblLiveDetail).Rows.Find(5)(_Extend.Col_Value)))
        oDataSetMain.Tables.Remove(Define.sTblLiveDetail)
    End Sub

    <Fact>
    Public Sub ImportCurrencyByUser_StoresTheRatesTheSourceGives_SinceTheLastOne()
        Dim oCurrency As New Currency With {.stIDCurrency = "USD", .stIDCountry = "840", .iIDSource = iIdSource, .UpdateKind = UpdateType.Insert}
        ExecuteSQLNonQuery(Get_SQLUpdateCurrency(New ArrayList From {oCurrency}), oConnection)
        Add_CurrencyValue(New CurrencyValue With {.stIdCurrency = "USD", .dDate = Date.Today.AddDays(-2), .dbValue = 9}, True)

        Quiet(Sub() ForPlugin.F_Main_ImportCurrencyByUser())

        Dim oTable As New DataSet
        LoadTableBddInTableDts("Rates", "SELECT Date, Value FROM CurrencyValue WHERE IdCurrency = 'USD' ORDER BY Date", oConnection, oTable)
        Assert.Equal(3, oTable.Tables("Rates").Rows.Count)
        Assert.Equal(9.0, CDbl(oTable.Tables("Rates").Rows(0)("Value")))
        Assert.Equal(Quote(42, Date.Today.AddDays(-1)), CDbl(oTable.Tables("Rates").Rows(1)("Value")), 6)
        Assert.Equal(Quote(42, Date.Today), CDbl(oTable.Tables("Rates").Rows(2)("Value")), 6)
        Assert.False(Get_StatusImport(oConnection, New DataSet).bImportCurrency)
    End Sub

    <Fact>
    Public Sub ImportPriceByUser_StoresTodaysPriceAndTheDateOfTheLastImport()
        Add_Security()

        Quiet(Sub() ForPlugin.F_Main_ImportPriceByUser())

        Assert.Equal(Quote(4, Date.Today), CDbl(Scalar("SELECT Value FROM SecurityPrice WHERE IdSecurity = 5 AND Date = '" & FormatDate_DateToBdd(Date.Today) & "'")), 6)
        Assert.Equal(Date.Today, CDate(Scalar("SELECT PriceDateNext FROM tblPriceImport WHERE SecurityID = 5")))
    End Sub

    <Fact>
    Public Sub ImportPriceLiveByUser_PutsTodaysPriceInTheLiveTable()
        Add_Security()
        If oDataSetLive.Tables.Contains(Define.sTblLiveDetail) Then oDataSetLive.Tables.Remove(Define.sTblLiveDetail)

        Quiet(Sub() ForPlugin.F_Main_ImportPriceLiveByUser())

        Dim oRow As DataRow = oDataSetLive.Tables(Define.sTblLiveDetail).Rows.Find(5)
        oDataSetLive.Tables.Remove(Define.sTblLiveDetail)
        Assert.Equal(CDec(Quote(4, Date.Today)), CDec(oRow(_Extend.Col_Value)))
        Assert.Equal(Date.Today, CDate(oRow(_Extend.Col_Date)))
        Assert.Null(Scalar("SELECT Value FROM SecurityPrice WHERE IdSecurity = 5"))
    End Sub

    ''' <summary>
    ''' A budget provision of the holder (its row as the plan dialog writes it, whose own SQL is hidden) is listed in the
    ''' combo and read back; a month amount added as the grid adds it is stored with its note crypted.
    ''' </summary>
    <Fact>
    Public Sub BudgetProv_ListedInTheCombo_AndItsAmountAdded()
        ExecuteSQLNonQuery("INSERT INTO BudgetProv (iIdHolder, iYear, stListAccount, stDesignationCrypted) VALUES (" & C_HOLDER & ", 2026, '4,9', '" & Encrypt(C_HOLDER, "Home") & "')", oConnection)
        Dim iIdBudget As Integer = CInt(Scalar("SELECT MAX(iIdBudget) FROM BudgetProv"))
        Using oCombo As New ComboBox
            Using oForm As New Form
                oForm.Controls.Add(oCombo)
                oForm.CreateControl()
                Dim bInProgress As Boolean
                Get_BudgetProvCombo(oCombo, C_HOLDER, "BudgetProvCombo", iIdBudget, bInProgress)
                Assert.Equal(iIdBudget, CInt(oCombo.SelectedValue))
                Assert.Equal("Home (2026)", oCombo.Text)
                Dim oBP As BPHolder = Get_BudgetProvisionalStructureFromDataRow(oDataSetMain.Tables("BudgetProvCombo").Rows(0))
                Assert.Equal("4,9", oBP.stListAccount)
                Assert.Equal("Home", oBP.stDesignationDecrypted)
            End Using
        End Using
        oDataSetMain.Tables.Remove("BudgetProvCombo")

        Assert.NotEqual(String.Empty, Add_TransactionBudgetProv(New BPTransaction With {.iIdBudget = iIdBudget, .iIdHolder = C_HOLDER, .iMonth = 3, .iIdCat = 12, .bSubCat = True, .dcAmount = 150.5D, .stNoteDecrypted = "rent"}, True))

        Assert.Equal(150.5, CDbl(Scalar("SELECT dcAmount FROM BudgetProvAmount WHERE iIdBudget = " & iIdBudget & " AND iMonth = 3 AND iIdCategory = 12 AND bSubCategory = 1")))
        Assert.Equal(Encrypt(C_HOLDER, "rent"), Scalar("SELECT stNoteCrypted FROM BudgetProvAmount"))
    End Sub

    ''' <summary>The security 5 of the account 4 of the holder: bought 10 at 20 (200 paid, note "broker"), sold 4 at 25 (100 received), both paid cash, as 026 writes them.</summary>
    Private Sub Add_SecurityTransactions()
        ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder) VALUES (4, " & C_HOLDER & ")", oConnection)
        For Each oTSO As TransactionSecurityOrigin In {New TransactionSecurityOrigin With {.iIdSecurity = 5, .iIdAccount = 4, .oStatus = TSStatus.Buy, .oTSPayment = TSPayment.Cash, .dDate = Date.Today.AddDays(-10), .dcNb = 10, .dcValue = 20, .dcAmount = 200, .stNoteDecrypted = "broker"},
                                                      New TransactionSecurityOrigin With {.iIdSecurity = 5, .iIdAccount = 4, .oStatus = TSStatus.Sell, .oTSPayment = TSPayment.Cash, .dDate = Date.Today.AddDays(-5), .dcNb = 4, .dcValue = 25, .dcAmount = 100, .stNoteDecrypted = String.Empty}}
            ExecuteSQLNonQuery(Add_SecurityTransactionOrigin(oTSO, False), oConnection)
        Next
        ExecuteSQLNonQuery("INSERT INTO SecurityPrice (IdSecurity, Date, Value) VALUES (5, '" & FormatDate_DateToBdd(Date.Today.AddDays(-1)) & "', 28), (5, '" & FormatDate_DateToBdd(Date.Today) & "', 30)", oConnection)
    End Sub

    ''' <summary>The holder's transactions built as the parts build them after a change: the position held today (6 left), its balance at today's price and its gain over the net amount paid; the report slots of the position; the quantity held at a date.</summary>
    <Fact>
    Public Sub SecurityTSBuild_BuildsThePositions_WhoseBalanceAndGainAreComputed()
        Add_SecurityTransactions()

        SecurityTSBuild(0, C_HOLDER, "TS_Position", "TS_Transaction", Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)

        Assert.Equal(2, oDataSetMain.Tables("TS_Transaction").Rows.Count)
        Dim oPosition As DataRow = oDataSetMain.Tables("TS_Position").Rows(0)
        Assert.Equal(6D, CDec(oPosition("NbSecurity")))
        Assert.Equal(180D, Get_TSBalanceOrGain(False, oPosition, Date.Today, 1D, 1D, 2))
        Assert.Equal(80D, Get_TSBalanceOrGain(True, oPosition, Date.Today, 1D, 1D, 2))
        Assert.Equal(-120D, Get_TSBalanceOrGain(False, oDataSetMain.Tables("TS_Transaction").Rows(1), Date.Today, 1D, 1D, 2))
        Dim dcNb, dcValue, dcPrice, dcDay As Decimal
        SecurityTSCalcul(oDataSetMain.Tables("TS_Transaction").Select(), True, "SecurityView", Date.Today, Nothing, dcNb, Nothing, dcValue, Nothing, Nothing, Nothing, dcPrice, Nothing, dcDay, Nothing, Nothing, Nothing, Nothing)
        Assert.Equal({6D, 180D, 30D, 0.0714D}, {dcNb, dcValue, dcPrice, Math.Round(dcDay, 4)})
        Dim dcCumul As Decimal = 0D
        For Each oTS As DataRow In oDataSetMain.Tables("TS_Transaction").Rows
            Get_TSOCalculValueCumul(Date.Today.AddDays(-6), True, oTS, dcCumul, 0D, 0D, 0D, Nothing, 1, 1)
        Next
        Assert.Equal(10D, dcCumul)
        oDataSetMain.Tables.Remove("TS_Position")
        oDataSetMain.Tables.Remove("TS_Transaction")
    End Sub

    ''' <summary>The default payment of an account is the one its security transactions use (with their count); their notes are listed for the holder.</summary>
    <Fact>
    Public Sub TSOPaymentDefault_AndNoteList_ComeFromTheAccountsTransactions()
        Add_SecurityTransactions()
        Dim iNb As Integer

        Assert.Equal(TSPayment.Cash, Get_TSOPaymentDefault("4", iNb))
        Assert.Equal(2, iNb)
        Assert.Equal(TSPayment.None, Get_TSOPaymentDefault("9", iNb))
        Get_TSO_NoteList(True, C_HOLDER)
        Assert.Equal("broker", oDataSetMain.Tables("TSO_NoteList").Rows(0)("Note"))
        Assert.Equal(1, oDataSetMain.Tables("TSO_NoteList").Rows.Count)
    End Sub

    ''' <summary>A split in the columns the security dialog (038) writes is read again by Get_Split.</summary>
    <Fact>
    Public Sub GetSplit_ReadsTheSplitsOfTheSecurities()
        ExecuteSQLNonQuery("INSERT INTO T_SecuritySplit (ID_Security, SecuritySplit_CreateDate, SecuritySplit_CreateUser, SecuritySplit_Type, SecuritySplit_Rate) VALUES (5, '" & FormatDate_DateToBdd(Date.Today.AddYears(-3)) & "', 5, 2, '2')", oConnection)

        Get_Split()

        Assert.Equal(5, CInt(oDataSetMain.Tables(SecuritySplit.Name).Rows(0)("ID_Security")))
        oDataSetMain.Tables.Remove(SecuritySplit.Name)
    End Sub

    ''' <summary>Before a security is deleted (038): its transactions and the index lists holding it are counted; a list added by name is found by its name.</summary>
    <Fact>
    Public Sub SecurityDeleteChecks_CountItsTransactionsAndIndexLists()
        Add_SecurityTransactions()
        ExecuteSQLNonQuery(String.Concat("INSERT INTO T_Security_List (Currency_Name, Security_List_Active) VALUES ('", SQLQuoteSecure("Master"), "',", Get_BoolToSQL(True), ")"), oConnection)
        Dim iIdList As Integer = Get_SecurityIdListFromBdd("Master")
        ExecuteSQLNonQuery("INSERT INTO SecurityListItem (IdList, IdSecurity) VALUES (" & iIdList & ", 5)", oConnection)

        Assert.True(iIdList > 0)
        Assert.Equal(2, Ctrl_IfExistTSO(5))
        Assert.Equal(1, Ctrl_IfSecurityIsInIndice(5))
        Assert.Equal(0, Ctrl_IfSecurityIsInIndice(6))
    End Sub

    ''' <summary>The portfolio statement (029) loads the holder's security transactions (SecurityTSLoad) and shows the account and its security, valued at today's price (6 held at 30).</summary>
    <Fact>
    Public Sub SecurityTSLoad_FillsThePortfolioGridOf029()
        Add_SecurityTransactions()
        Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin("MainStatePortfolio")
        Using oHost As New Form
            Quiet(Sub()
                      oHost.Controls.Add(oPlugin.ReturnPlugin())
                      oHost.Show()
                      oPlugin.LoadDataAll(CInt(RefreshType.All))
                  End Sub)
            Dim oGrid As AdvancedDataGridView.TreeGridView = CType(oPlugin.ReturnControlOfItems(), AdvancedDataGridView.TreeGridView)
            Dim oAccount As AdvancedDataGridView.TreeGridNode = oGrid.Nodes(0).Nodes.Single()
            Assert.Equal(4, CType(oAccount.Tag, TSTag).strAccount.iIdAccount)
            Assert.Equal(5, CType(oAccount.Nodes.Single().Tag, TSTag).strSecurity.iIdSecurity)
            Assert.Equal(180D, CDec(oAccount.Nodes(0).Cells(oGrid.Columns("PFGridMktValueEval").Index).Value))
            Assert.Equal({200D, 100D}, {CDec(oAccount.Nodes(0).Cells(oGrid.Columns("PFGridBuyAmount").Index).Value), CDec(oAccount.Nodes(0).Cells(oGrid.Columns("PFGridSellAmount").Index).Value)})
        End Using
    End Sub

    ''' <summary>The performance tree (024) of the loaded transactions: the account, its security bought 200, sold 100 plus 6 held at 30, and the account's sums.</summary>
    <Fact>
    Public Sub TGV_BuildTreeTSPerfo_BuildsTheAccountAndItsSecurityWithTheirAmounts()
        Add_SecurityTransactions()
        SecurityTSLoad(Nothing, Nothing, RefreshType.All, "TD", "TSStock", 0, False, String.Empty, False, String.Empty, Date.Today, True, Nothing, False)
        Dim oTGV As AdvancedDataGridView.TreeGridView = TGV_BuildTGVTS()
        Using oHost As New Form
            oHost.Controls.Add(oTGV)
            TGV_BuildTreeTSPerfo(oTGV, oTGV.Nodes, PerfoTSGroupingBy.ByMarket, Date.Today, "TD", String.Empty, Nothing, New ArrayList)
            TGV_CalculTSOp1(oTGV, oTGV.Nodes, True, True, "TD", "TSStock")
            TGV_CalculTSRegroup1(oTGV, oTGV.Nodes, 1, Date.Today, True, True)
            Dim oTag As TSTag = CType(oTGV.Nodes.Single().Tag, TSTag)
            Assert.Equal({200D, 280D}, {oTag.strTS.dcBuyAmount, oTag.strTS.dcSellAmount})
            Assert.Equal(5, CType(oTGV.Nodes(0).Nodes.Single().Tag, TSTag).strSecurity.iIdSecurity)
        End Using
        oDataSetMain.Tables.Remove("TD")
        oDataSetMain.Tables.Remove("TSStock")
    End Sub

    ''' <summary>The followed-securities tree (022) of the security 5 grouped by currency: one group, the account under it with its amounts.</summary>
    <Fact>
    Public Sub TGV_BuildTreeTSFollowed_PutsTheAccountsOfTheSecurityUnderTheirGroup()
        Add_SecurityTransactions()
        Dim oTGV As AdvancedDataGridView.TreeGridView = TGV_BuildTGVTS()
        Using oHost As New Form
            oHost.Controls.Add(oTGV)
            TGV_BuildTreeTSFollowed(oTGV, oTGV.Nodes, TSGroupingBy.TagAccountDevise, Date.Today, New SecurityStock With {.iIdSecurity = 5, .stName = "ABC"}, STR_PastMonthPerf, New ArrayList)
            Dim oTag As TSTag = CType(oTGV.Nodes.Single().Nodes.Single().Tag, TSTag)
            Assert.Equal({4, 5}, {oTag.strAccount.iIdAccount, oTag.strSecurity.iIdSecurity})
            Assert.Equal({200D, 280D}, {oTag.strTS.dcBuyAmount, oTag.strTS.dcSellAmount})
        End Using
    End Sub

    ''' <summary>The gain tree (021) by security: the security, its account under it with the gain of today (280 - 200), summed into the security's node.</summary>
    <Fact>
    Public Sub TGV_BuildTreeGainPR_ShowsTheGainOfEachAccountAndSecurity()
        Add_SecurityTransactions()
        Dim oTGV As AdvancedDataGridView.TreeGridView = TGV_BuildTGVGainPR()
        Using oHost As New Form
            oHost.Controls.Add(oTGV)
            TGV_BuildTreeGainPR(oTGV, oTGV.Nodes, GainPRGroupingBy.Security, "Title_GainPR", "EUR", {New SecurityStock With {.iIdSecurity = 5, .stName = "ABC"}}, New ArrayList)
            TGV_CalculGainPRRegroup1(oTGV, oTGV.Nodes, 1, "Title_GainPR", Date.Today, Date.Today)
            Assert.Equal(4, CType(oTGV.Nodes.Single().Nodes.Single().Tag, SGTag).strAccount.iIdAccount)
            Assert.Equal(80D, CDec(oTGV.Nodes(0).Cells(oTGV.Columns("LastDayGain").Index).Value))
        End Using
    End Sub

End Class
