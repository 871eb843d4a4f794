Imports AdvancedDataGridView
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The account state report (027) as the host opens it (Get_Plugin, ReturnPlugin, LoadDataAll), on the accounts
''' ticked in the account panel (032) of the holder ticked in the holder panel (035), with transactions written
''' by the program's own routine (Add_TransactionCurrent).
''' </summary>
Public Class MainStateAccountTests
    Implements IDisposable

    ''' <summary>
    ''' The account panel is built directly rather than through Get_Plugin. Set_PluginMade then
    ''' registers it, so the report works with this instance and its ticks.
    ''' </summary>
    Private ReadOnly oAccounts As New SelectAccount.PluginClass
    Private ReadOnly oAccountsHost As Form
    Private oPlugin As PluginUIInterface.IPlugin
    Private oHost As Form

    Public Sub New()
        New_Database()
        ' Multi mode lets the panel tick accounts one by one.
        SelectAccount.AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi
        ' The holder's encrypted name is read back because Add_Account builds each account's Auth
        ' mark from its first 9 characters.
        Dim stHolder As String = CStr(Scalar("SELECT NameCrypted FROM Holder WHERE IdHolder = " & C_HOLDER))
        Add_Account(stHolder, 1, "Current")
        Add_Account(stHolder, 2, "Savings")
        oAccountsHost = Show_Plugin(oAccounts)
        Quiet(Sub() oAccounts.LoadDataAll(0))
        ' Only the first account under the first node is ticked, so the report shows "Current" and
        ' never the Savings account.
        Quiet(Sub() CType(oAccounts.ReturnControlOfItems(), TreeView).Nodes(0).Nodes(0).Checked = True)
        Set_PluginMade("SelectAccount", oAccounts)
        ' Account 1 gets +100 ten days ago, -30 five days ago and +50 five days ahead. Its balance
        ' today is 70, and 120 counting the later credit. Account 2's 999 is never ticked.
        Add_Transaction(1, 100D, -10)
        Add_Transaction(1, -30D, -5)
        Add_Transaction(1, 50D, 5)
        Add_Transaction(2, 999D, -5)
        ' Without this row, the reference currency is not among the managed currencies.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TableCurrencyManaged (id_cy) VALUES ('" & Get_CurrencyRefIso() & "')", oConnection, False))
        ' The report opens on the narrow layout (the settings outlive a test).
        SetXml_KeyValue("Account", 0, MainStateAccount.StateAVariable.PluginNameMain)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' oHost stays Nothing until Open runs, hence the check. The account panel's host always
        ' exists, because the constructor creates it.
        If oHost IsNot Nothing Then oHost.Dispose()
        oAccountsHost.Dispose()
        Update_PluginReset()
    End Sub

    ''' <summary>An account of the kind eKind in the reference currency with 2 decimals (Account) and a holder's link to it as the account panel writes it (crypted name, place, Auth mark).</summary>
    Friend Shared Sub Add_Account(ByVal stHolderCrypted As String, ByVal iIdAccount As Integer, ByVal stName As String, Optional ByVal eKind As AType = AType.Compte_courant)
        ' Both inserts share the parameters, so Account and TA_account store the same encrypted
        ' name.
        Dim stName_ As String = New GesFineClass.EncryptData(Get_StringId(), Get_StringId()).EncryptData(stName)
        Dim oParam As New ParametersSQL
        oParam.Add("@account", stName_)
        ' The Auth key joins the holder id, the first 9 characters of the holder's encrypted name,
        ' the account id and the first 9 characters of the encrypted account name. Substring
        ' throws if either string has fewer than 9 characters.
        oParam.Add("@auth", New GesFineClass.EncryptData(Get_StringId(), C_HOLDER & stHolderCrypted.Substring(0, 9) & iIdAccount & stName_.Substring(0, 9)).EncryptData("bAuth"))
        oParam.Add("@currency", Get_CurrencyRefIso())
        oParam.Add("@kind", CInt(eKind), DbType.Int32)
        ' Sit takes the reference currency and IdKind takes eKind. IdCurrent and AlertLow are both
        ' 2.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO Account (IdAccount, DesHolderCrypted, IdCurrent, AlertLow, Sit, IdKind) VALUES (" & iIdAccount & ", @account, 2, 2, @currency, @kind)", oConnection, False, False, False, oParam))
        ' Affichage takes the account id, so the accounts appear in id order.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage, Auth) VALUES (" & iIdAccount & ", " & C_HOLDER & ", @account, " & iIdAccount & ", @auth)", oConnection, False, False, False, oParam))
    End Sub

    Private Shared Sub Add_Transaction(ByVal iIdAccount As Integer, ByVal dcAmount As Decimal, ByVal iDays As Integer)
        ' dDateReal is today shifted by iDays, so a negative iDays dates the transaction in the
        ' past and a positive one in the future.
        Add_TransactionCurrent(New Transaction With {.iIdAccount = iIdAccount, .dcAmount = dcAmount, .dDateReal = Date.Today.AddDays(iDays)}, True)
    End Sub

    Private Sub Open()
        ' The main program is loaded, as when it hosts the plug-in (its class ForPlugin serves the reflection calls).
        Assert.NotNull(GetType(GesFine.ForPlugin))
        oPlugin = CType(Get_Plugin("MainStateAccount", True), PluginUIInterface.IPlugin)
        oHost = Show_Plugin(oPlugin)
        oHost.Size = New Size(900, 500)
        ' Quiet lets the first load run through any message it raises.
        Quiet(Sub() oPlugin.LoadDataAll(0))
    End Sub

    Private ReadOnly Property Grid As TreeGridView
        Get
            Return CType(oPlugin.ReturnControlOfItems(), TreeGridView)
        End Get
    End Property

    Private Function Cell(ByVal oNode As TreeGridNode, ByVal stColumn As String) As String
        ' The column is looked up by its name each time, so the lookup does not depend on the
        ' column order of the active layout.
        Return CStr(oNode.Cells(Grid.Columns(stColumn).Index).Value)
    End Function

    Private Function Tool() As ToolStrip
        Return Find(Of ToolStrip)(oHost, "Tool_StateA")
    End Function

    <Fact>
    Public Sub Load_ShowsTheTickedAccountWithItsBalanceAndLaterCredit()
        Open()

        ' The holder's node is the grid's third top node, and it holds the one ticked account.
        Dim oHolderNode As TreeGridNode = Grid.Nodes(2)
        Assert.Equal(1, oHolderNode.Nodes.Count)
        Dim oAccount As TreeGridNode = oHolderNode.Nodes(0)
        Assert.Equal("Current", CStr(oAccount.Cells(0).Value))
        Assert.Equal(1, CType(oAccount.Tag, MainStateAccount.StateAVariable.StateATag).strAccount.iIdAccount)
        ' 70 = 100 - 30, the transactions up to today. The +50 dated five days ahead appears as
        ' the later credit.
        Assert.Contains(FormatNumber_Transaction(70D, 2, 2, True, False), Cell(oAccount, "TGVA_Balance"))
        Assert.Contains(FormatNumber_Transaction(50D, 2, 2, True, False), Cell(oAccount, "TGVA_Credit"))
        ' 120 = 70 + 50: this balance counts the later credit too.
        Assert.Contains(FormatNumber_Transaction(120D, 2, 2, True, False), Cell(oAccount, "TGVA_BalanceN2"))
    End Sub

    <Fact>
    Public Sub Load_AnAccountInACurrencyWithoutRate_ShowsItsBalanceWithoutError()
        Assert.True(ExecuteSQLNonQuery("UPDATE Account SET Sit = 'USD' WHERE IdAccount = 1", oConnection, False))
        ' The account panel is loaded again and account 1 ticked again after the currency change,
        ' before the report opens.
        Quiet(Sub() oAccounts.LoadDataAll(0))
        Quiet(Sub() CType(oAccounts.ReturnControlOfItems(), TreeView).Nodes(0).Nodes(0).Checked = True)

        Open()

        Dim oAccount As TreeGridNode = Grid.Nodes(2).Nodes(0)
        Assert.Equal("USD", Cell(oAccount, "TGVA_Currency"))
        ' The balance is still 70, shown in the account's own currency although USD has no rate.
        Assert.Contains(FormatNumber_Transaction(70D, 2, 2, True, False), Cell(oAccount, "TGVA_Balance"))
    End Sub

    <Fact>
    Public Sub DisplayChoice_OffersNarrowAndWideAndSavesTheChoice()
        Open()
        Dim oDisplay As ToolStripComboBox = CType(Tool().Items("TSCB_StateDisplay"), ToolStripComboBox)
        Assert.Equal(2, oDisplay.Items.Count)
        ' Index 0 is the narrow layout, which the constructor saved as the choice.
        Assert.Equal(0, oDisplay.SelectedIndex)

        Quiet(Sub() oDisplay.SelectedIndex = 1)

        ' The choice is written under the key Account, the one the constructor resets.
        Assert.Equal(1, GetXml_KeyInteger(XmlDocReference, "Account", MainStateAccount.StateAVariable.PluginNameMain))
    End Sub

    <Fact>
    Public Sub ColumnReset_WritesBackTheDefaultOfTheActiveLayoutAndAppliesIt()
        Open()
        ' Blanking the saved narrow layout and widening column 0 means the test passes only if the
        ' reset both writes the default back and applies its width of 180.
        SetXml_KeyValue("StateAccountNarrow", String.Empty, MainStateAccount.StateAVariable.PluginNameMain)
        Grid.Columns(0).Width = 300
        Dim oColumn As ToolStripDropDownButton = CType(Tool().Items("TSMI_State_Column"), ToolStripDropDownButton)

        Quiet(Sub() oColumn.DropDownItems("TSMI_State_ColumnReset").PerformClick())

        Assert.Equal(MainStateAccount.ColumnDefault.StateAccountNarrow, GetXml_KeyString(XmlDocReference, "StateAccountNarrow", MainStateAccount.StateAVariable.PluginNameMain))
        Assert.Equal(180, Grid.Columns(0).Width)
    End Sub

    <Fact>
    Public Sub PrintPreview_ShowsTheGridUnderTheTitleTyped()
        Open()
        Dim oPrint As ToolStripDropDownButton = CType(Tool().Items("TSMI_Print"), ToolStripDropDownButton)
        CType(oPrint.DropDownItems("TSMI_PrintName"), ToolStripTextBox).Text = "My accounts"
        Dim oShown As New List(Of Form)
        ' Under Mono the preview's page rendering shows a status window first: each window shown is noted and closed.
        Dim oClose As Action(Of Form) = Sub(oForm)
                                            oShown.Add(oForm)
                                            oForm.Close()
                                        End Sub

        ' Three Close callbacks cover up to three windows. Single then requires exactly one print
        ' preview among them.
        Assert.Empty(Run_WithDialogs(Sub() oPrint.DropDownItems("TSMI_PrintPreview").PerformClick(), oClose, oClose, oClose))

        Dim oPreview As PrintPreviewDialog = Assert.Single(oShown.OfType(Of PrintPreviewDialog))
        ' The preview's document takes its name from the title typed in the print menu.
        Assert.Equal("My accounts", oPreview.Document.DocumentName)
    End Sub

    <Fact>
    Public Sub ColumnDisplay_OpensTheMainProgramsColumnDialogOnTheActiveLayout()
        Open()
        ' The main window, whose status bar the dialog uses (its handle made, as when it is on screen).
        GesFine.SharedContext.MainForm = New GesFine.F_Main
        ' Reading Handle creates the window's handle.
        Assert.NotEqual(IntPtr.Zero, GesFine.SharedContext.MainForm.Handle)
        Try
            Dim oColumn As ToolStripDropDownButton = CType(Tool().Items("TSMI_State_Column"), ToolStripDropDownButton)
            ' The layouts' defaults that the plug-in writes on its first start are under hidden keys: the reset writes them.
            Quiet(Sub() oColumn.DropDownItems("TSMI_State_ColumnReset").PerformClick())
            Dim oBoards As ComboBox = Nothing

            Assert.Empty(Run_WithDialogs(Sub() oColumn.DropDownItems("TSMI_State_ColumnDisplay").PerformClick(), Sub(oForm)
                                                                                                                   ' IsType fails the test unless the window is the
                                                                                                                   ' main program's column dialog.
                                                                                                                   oBoards = Find(Of ComboBox)(Assert.IsType(Of GesFine.F_Col)(oForm), "CB_Board")
                                                                                                                   oForm.Close()
                                                                                                               End Sub))

            ' The dialog offers the report's two layouts and starts on the active narrow one.
            Assert.Equal(2, oBoards.Items.Count)
            Assert.Equal(0, oBoards.SelectedIndex)
        Finally
            ' The main window is disposed and cleared in Finally, so it does not outlive a failed
            ' test.
            GesFine.SharedContext.MainForm.Dispose()
            GesFine.SharedContext.MainForm = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub ReferenceDate_ChosenShowsTheBalanceOfThatDay()
        Open()
        ' Single requires the tool strip to host exactly one DateTimePicker.
        Dim oDate As DateTimePicker = Tool().Items.OfType(Of ToolStripControlHost).Select(Function(h) h.Control).OfType(Of DateTimePicker).Single

        Quiet(Sub()
                  ' The date is changed while the picker has focus, then focus moves to the grid
                  ' and DoEvents processes the pending messages, as when a user edits the date.
                  oDate.Focus()
                  oDate.Value = Date.Today.AddDays(-7)
                  Grid.Focus()
                  Application.DoEvents()
              End Sub)

        Dim oAccount As TreeGridNode = Grid.Nodes(2).Nodes(0)
        ' Seven days ago only the +100 from ten days back had happened, so the balance is 100. The
        ' -30 from five days back, later than that date, shows as a debit.
        Assert.Contains(FormatNumber_Transaction(100D, 2, 2, True, False), Cell(oAccount, "TGVA_Balance"))
        Assert.Contains(FormatNumber_Transaction(-30D, 2, 2, True, False), Cell(oAccount, "TGVA_Debit"))
    End Sub

End Class
