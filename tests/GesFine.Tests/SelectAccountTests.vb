Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The account panel (032): the accounts of the ticked holder (TA_account) under their holder (TA_holder, a view of
''' Holder), ticked, reordered and deleted through the panel, and read by the other plug-ins (ReturnCheckedItem).
''' </summary>
Public Class SelectAccountTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own plug-in,
    ''' host form and database from the constructor, and Dispose runs after it.
    ''' </summary>
    Private ReadOnly oPlugin As New SelectAccount.PluginClass
    Private ReadOnly oHost As Form

    ''' <summary>
    ''' The account settings are static, so they are set again for each test: multi-tick mode,
    ''' archived accounts hidden.
    ''' </summary>
    Public Sub New()
        New_Database()
        SelectAccount.AccountSetting.oMultiOrSingleMode = MultiOrSingleMode.Multi
        SelectAccount.AccountSetting.DisplayArchivedAccount = False
        ' Add_Account builds each account's Auth key from the first 9 characters of this crypted
        ' name, so the same string is passed to it.
        Dim stHolder As String = New GesFineClass.EncryptData(Get_StringId(), String.Empty).EncryptData("Alice")
        ' INSERT OR REPLACE because New_Database already wrote holder C_HOLDER as "Holder" for the
        ' holder panel; replacing the row makes the account tree's root read "Alice".
        ExecuteSQLNonQuery("INSERT OR REPLACE INTO Holder (IdHolder, NameCrypted, PasswordCrypted) VALUES (" & C_HOLDER & ", '" & stHolder & "', '')", oConnection, False)
        ' The last argument goes to Affichage, the place in the list: 1, 2, 3 give the order
        ' Current, Savings, Card that the tests start from.
        Add_Account(stHolder, 1, "Current", 1)
        Add_Account(stHolder, 2, "Savings", 2)
        Add_Account(stHolder, 3, "Card", 3)
        oHost = Show_Plugin(oPlugin)
        ' The load must open no dialog; the tests then read the tree it filled.
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oHost.Dispose()
    End Sub

    ''' <summary>A holder's link to an account as the program writes it: crypted name, place, and the Auth mark.</summary>
    Private Shared Sub Add_Account(ByVal stHolderCrypted As String, ByVal iIdAccount As Integer, ByVal stName As String, ByVal iOrder As Integer)
        Dim stName_ As String = New GesFineClass.EncryptData(Get_StringId(), Get_StringId()).EncryptData(stName)
        ' The key joins C_HOLDER, the first 9 characters of the crypted holder name, the account
        ' id and the first 9 characters of the crypted account name: for account 2 it is "7", 9
        ' characters, "2", 9 characters. Substring throws if either crypted text is shorter than 9
        ' characters.
        Dim stAuth As String = New GesFineClass.EncryptData(Get_StringId(), C_HOLDER & stHolderCrypted.Substring(0, 9) & iIdAccount & stName_.Substring(0, 9)).EncryptData("bAuth")
        Dim oParam As New ParametersSQL
        oParam.Add("@account", stName_)
        oParam.Add("@auth", stAuth)
        ' The crypted texts go in as parameters; the id is fixed so the tests can query rows by
        ' id_account.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage, Auth) VALUES (" & iIdAccount & ", " & C_HOLDER & ", @account, " & iOrder & ", @auth)", oConnection, False, False, False, oParam))
    End Sub

    ''' <summary>
    ''' Read from the plug-in on each use; the cast throws if its item control is not a TreeView.
    ''' </summary>
    Private ReadOnly Property Tree As TreeView
        Get
            Return CType(oPlugin.ReturnControlOfItems(), TreeView)
        End Get
    End Property

    ''' <summary>
    ''' The texts of the children of the first root node, the holder, in tree order.
    ''' </summary>
    Private Function Accounts() As String()
        Return Tree.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
    End Function

    ''' <summary>
    ''' Items(stItem) looks the menu item up by name; an unknown name gives Nothing and the click
    ''' throws.
    ''' </summary>
    Private Sub Menu(ByVal stItem As String)
        Tree.ContextMenuStrip.Items(stItem).PerformClick()
    End Sub

    <Fact>
    Public Sub Tick_IsReturnedToTheOtherPlugins_AndReadBackFromTheDatabase()
        Assert.Equal("Alice", Tree.Nodes(0).Text)
        Assert.Equal({"Current", "Savings", "Card"}, Accounts())

        ' Setting Checked from code raises the tree's check events as a user's tick does; Nodes(1)
        ' is Savings, id 2.
        Assert.Empty(RunClosingDialogs(Sub() Tree.Nodes(0).Nodes(1).Checked = True))

        Dim stChecked As String = Nothing
        Dim aoAccounts As AccountHolder() = CType(oPlugin.ReturnCheckedItem(stChecked), AccountHolder())
        Assert.Equal({2}, aoAccounts.Select(Function(a) a.iIdAccount).ToArray)
        ' The text handed with the items starts with the ticked id, 2, then a slash and a resource
        ' key.
        Assert.Equal("2/comGESFINEuiSELECTAccountCheckedTheseAccounts", stChecked)
        ' ExecuteScalar gives the first column of the first row, and SQLite integers come back as
        ' Long, hence 2L.
        Assert.Equal(2L, Scalar("SELECT id_account FROM TA_account WHERE Checked = 1"))

        ' The reload rebuilds the ticks from the Checked column, so Savings is ticked again.
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
        Assert.Equal({False, True, False}, Tree.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Checked).ToArray)
    End Sub

    <Fact>
    Public Sub SingleMode_CheckAll_TicksEveryAccountOfTheHolderOnly()
        ' Account 9 of holder 8 (C_HOLDER + 1 is added before the & joins), to show that check-all
        ' stays within the ticked holder.
        ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, Affichage) VALUES (9, " & C_HOLDER + 1 & ", 1)", oConnection, False)
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.ApplyMultiModeTicking(MultiOrSingleMode.Single, Nothing)))

        Assert.Empty(RunClosingDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_A").Items("Btn_A_AllCheck").PerformClick()))

        Dim stChecked As String = Nothing
        Assert.Equal(3, CType(oPlugin.ReturnCheckedItem(stChecked), AccountHolder()).Length)
        Assert.Equal("comGESFINEuiSELECTAccountCheckedAllAccounts", stChecked)
        ' In single mode the tick is kept in SingleChecked rather than in Checked: all 3 accounts
        ' of holder 7 and none of holder 8.
        Assert.Equal(3L, Scalar("SELECT COUNT(*) FROM TA_account WHERE SingleChecked = 1 AND id_holder = " & C_HOLDER))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM TA_account WHERE SingleChecked = 1 AND id_holder <> " & C_HOLDER))
    End Sub

    <Fact>
    Public Sub SwitchToSingleMode_KeepsTheTickShown()
        Assert.Empty(RunClosingDialogs(Sub() Tree.Nodes(0).Nodes(1).Checked = True))

        Assert.Empty(RunClosingDialogs(Sub() oPlugin.ApplyMultiModeTicking(MultiOrSingleMode.Single, Nothing)))

        ' The switch keeps Savings ticked on screen and writes it to SingleChecked.
        Assert.Equal({False, True, False}, Tree.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Checked).ToArray)
        Assert.Equal(2L, Scalar("SELECT id_account FROM TA_account WHERE SingleChecked = 1"))
    End Sub

    <Fact>
    Public Sub MoveDown_SwapsThePlaces_AndTheOrderStaysAfterATick()
        ' Down acts on the selected node, here Current at place 1.
        Tree.SelectedNode = Tree.Nodes(0).Nodes(0)

        ' Ticking Card after the move writes to the database; the reload then shows whether the
        ' swapped order survived that write.
        Assert.Empty(RunClosingDialogs(Sub()
                                           Menu("TSMI_A_Down")
                                           Tree.Nodes(0).Nodes(2).Checked = True
                                           oPlugin.LoadDataAll(0)
                                       End Sub))

        Assert.Equal({"Savings", "Current", "Card"}, Accounts())
    End Sub

    <Fact>
    Public Sub Delete_OfTheOnlyHolderRemovesTheAccount_AfterTheConfirmation()
        ' Savings, id 2.
        Tree.SelectedNode = Tree.Nodes(0).Nodes(1)

        ' Answer(Yes) presses Yes in the first dialog; any further dialog is closed and its text
        ' returned, which fails Assert.Empty.
        Assert.Empty(Run_WithDialogs(Sub() Menu("TSMI_A_Delete"), Answer(DialogResult.Yes)))

        Assert.Equal({"Current", "Card"}, Accounts())
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM TA_account WHERE id_account = 2"))
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
        Assert.Equal({"Current", "Card"}, Accounts())
    End Sub

    <Fact>
    Public Sub Delete_KeepsTheHolderEventsOfTheOtherAccounts()
        ' One event for account 2 and one for account 3, both of holder C_HOLDER.
        ExecuteSQLNonQuery("INSERT INTO TW_event (id_holder, id_holder_dest, id_account, presence) VALUES (" & C_HOLDER & ", " & C_HOLDER & ", 2, 1), (" & C_HOLDER & ", " & C_HOLDER & ", 3, 1)", oConnection, False)
        Tree.SelectedNode = Tree.Nodes(0).Nodes(1)

        Assert.Empty(Run_WithDialogs(Sub() Menu("TSMI_A_Delete"), Answer(DialogResult.Yes)))

        ' The event row left is expected to be that of account 3.
        Assert.Equal(3L, Scalar("SELECT id_account FROM TW_event"))
    End Sub

    <Fact>
    Public Sub ShowArchived_ListsTheArchivedAccountToo_UntilHiddenAgain()
        ' Card is archived; with DisplayArchivedAccount False from the constructor the reload
        ' hides it.
        ExecuteSQLNonQuery("UPDATE TA_account SET Archiver = 1 WHERE id_account = 3", oConnection, False)
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
        Assert.Equal({"Current", "Savings"}, Accounts())

        ' The menu item toggles: the first click lists Card, the second hides it again.
        Assert.Empty(RunClosingDialogs(Sub() Menu("TSMI_A_ShowArchived")))
        Assert.Equal({"Current", "Savings", "Card"}, Accounts())

        Assert.Empty(RunClosingDialogs(Sub() Menu("TSMI_A_ShowArchived")))
        Assert.Equal({"Current", "Savings"}, Accounts())
    End Sub

End Class
