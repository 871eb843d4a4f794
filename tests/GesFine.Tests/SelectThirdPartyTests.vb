Imports GesFineBdd.BddMod
Imports Xunit

Public Class SelectThirdPartyTests
    Implements IDisposable

    ''' <summary>
    ''' Created directly; the ThirdParty key test registers it before looking it up.
    ''' </summary>
    Private ReadOnly oPlugin As New SelectThirdParty.PluginClass
    Private ReadOnly oHost As Form

    Public Sub New()
        New_Database()
        ' Accounts 1 and 2 of the ticked holder, account 3 of another holder (the holders' links of the account panel).
        ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder) VALUES (1, " & C_HOLDER & "), (2, " & C_HOLDER & "), (3, " & C_HOLDER + 1 & ")", oConnection, False)
        ' On the new database these rows get Ids 1 to 5 in this order. Later tests use this: Shop
        ' is 1 and 2, and Bakery is 4.
        Add_ThirdParty(1, False, "Shop")
        ' Same name as row 1 on another account of the holder, so the two rows show as one leaf
        ' carrying both ids.
        Add_ThirdParty(2, False, "Shop")
        Add_ThirdParty(1, True, "Employer")
        Add_ThirdParty(1, False, "Bakery")
        ' Account 3 belongs to another holder, so this name never shows.
        Add_ThirdParty(3, False, "Elsewhere")
        oHost = Show_Plugin(oPlugin)
        Quiet(Sub() oPlugin.LoadDataAll(0))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oHost.Dispose()
        Update_PluginReset()
    End Sub

    Private Shared Sub Add_ThirdParty(ByVal iIdAccount As Integer, ByVal bCredit As Boolean, ByVal stName As String)
        Dim oParam As New GesFineBdd.ParametersSQL
        oParam.Add("@Account", iIdAccount, DbType.Int32)
        oParam.Add("@Credit", bCredit, DbType.Boolean)
        ' Encrypted with the account id as key, which is why the rename check encrypts with
        ' account 1.
        oParam.Add("@Name", Encrypt(iIdAccount, stName))
        Assert.True(ExecuteSQLNonQuery("INSERT INTO ThirdPartyMoneyTable (IdAccount, Credit, NameCrypted) VALUES (@Account, @Credit, @Name)", oConnection, False, False, False, oParam))
    End Sub

    Private ReadOnly Property Tree As TreeView
        Get
            Return CType(oPlugin.ReturnControlOfItems(), TreeView)
        End Get
    End Property

    Private Function Leaf(ByVal stText As String) As TreeNode
        ' Looks only at the second level, under the Debit and Credit roots. "(no third party)"
        ' appears under both, so Single would throw for it.
        Return Tree.Nodes.Cast(Of TreeNode).SelectMany(Function(r) r.Nodes.Cast(Of TreeNode)).Single(Function(n) n.Text = stText)
    End Function

    Private Sub Click(ByVal stButton As String)
        ' Clicks a Tool_TP button with the dialogs silenced by Quiet.
        Quiet(Sub() Find(Of ToolStrip)(oHost, "Tool_TP").Items(stButton).PerformClick())
    End Sub

    <Fact>
    Public Sub Load_GroupsTheHoldersThirdPartiesByNameUnderDebitAndCredit()
        ' The roots are keyed by the Credit flag written as text ("False" for Debit, "True" for
        ' Credit), as the next lines use.
        Assert.Equal({"Debit", "Credit"}, Tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        ' Each list starts with "(no third party)", then the names in alphabetical order.
        Assert.Equal({"(no third party)", "Bakery", "Shop"}, Tree.Nodes("False").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Assert.Equal({"(no third party)", "Employer"}, Tree.Nodes("True").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        ' Both Shop rows end up on one leaf.
        Assert.Equal({1, 2}, CType(Leaf("Shop").Tag, ThirdParty).iIdThirdParty)
        Assert.True(Leaf("Shop").Checked)
    End Sub

    <Fact>
    Public Sub Untick_StaysUnticked_AndTheHostGetsTheFewUntickedIds()
        Quiet(Sub() Leaf("Shop").Checked = False)

        Assert.False(Leaf("Shop").Checked)
        Dim stChecked As String = Nothing
        Dim aoChecked As ThirdParty() = CType(oPlugin.ReturnCheckedItem(stChecked), ThirdParty())
        ' With one leaf unticked, the host gets that leaf's ids, not the ticked ones.
        Assert.Equal("1,2|D", stChecked)
        ' Five leaves minus Shop leave four ticked entries.
        Assert.Equal(4, aoChecked.Length)
    End Sub

    <Fact>
    Public Sub ApplyParameters_TicksOnlyTheListedThirdParties()
        ' Only Shop carries ids 1 and 2, so every other leaf ends up unticked.
        Quiet(Sub() oPlugin.ApplyParameters("TP/1,2|NODATA"))

        Assert.True(Leaf("Shop").Checked)
        Assert.False(Leaf("Bakery").Checked)
        Assert.False(Leaf("Employer").Checked)
    End Sub

    <Fact>
    Public Sub NoCheck_UnticksAll_AndAllCheck_TicksAllAgain()
        ' With nothing ticked the string is "ALLDATA", and with everything ticked it is "NODATA".
        ' The same ByRef variable is reused for both reads.
        Click("Btn_TP_NoCheck")
        Dim stChecked As String = Nothing
        oPlugin.ReturnCheckedItem(stChecked)
        Assert.Equal("ALLDATA", stChecked)

        Click("Btn_TP_AllCheck")
        oPlugin.ReturnCheckedItem(stChecked)
        Assert.Equal("NODATA", stChecked)
    End Sub

    <Fact>
    Public Sub Modify_RenamesTheThirdPartyWithItsAccountsKey()
        ' Bakery is the row with Id 4 on account 1.
        Tree.SelectedNode = Leaf("Bakery")

        Assert.Empty(Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_TP").Items("Btn_TP_Modify").PerformClick(),
                                     Sub(oForm)
                                         ' The rename dialog has a single TextBox, and its
                                         ' AcceptButton confirms.
                                         oForm.Controls.OfType(Of TextBox).Single().Text = "Baker"
                                         CType(oForm.AcceptButton, Button).PerformClick()
                                     End Sub))

        Assert.Equal(Encrypt(1, "Baker"), Scalar("SELECT NameCrypted FROM ThirdPartyMoneyTable WHERE Id = 4"))
        ' Index 1 under Debit: "Baker" still sorts after "(no third party)" and before "Shop", so
        ' the renamed node keeps its place.
        Assert.Equal("Baker", Tree.Nodes("False").Nodes(1).Text)
    End Sub

    <Fact>
    Public Sub Modify_AnEntryWithAnAddress_OpensTheAddressBooksContactDialog()
        Add_Address(New Address With {.iIdHolder = C_HOLDER, .stNameDecrypted = "Martin"}, True)
        ' Links Bakery (Id 4) to the newest Address row, the one just added, and the reload lets
        ' the plugin see the link.
        ExecuteSQLNonQuery("UPDATE ThirdPartyMoneyTable SET IdAddress = (SELECT MAX(Id) FROM Address) WHERE Id = 4", oConnection, False)
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Tree.SelectedNode = Leaf("Bakery")
        Dim stShown As String = Nothing

        Assert.Empty(Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_TP").Items("Btn_TP_Modify").PerformClick(),
                                     Sub(oForm)
                                         ' The contact dialog shows the address's decrypted name,
                                         ' not the third party's name; it is then cancelled
                                         ' without saving.
                                         stShown = Find(Of TextBox)(oForm, "TB_Name").Text
                                         Find(Of Button)(oForm, "Cancel").PerformClick()
                                     End Sub))

        Assert.Equal("Martin", stShown)
    End Sub

    ''' <summary>As 012 and 017 ask through the key "ThirdParty": all ticked or not; 017's ResetData ticks all.</summary>
    <Fact>
    Public Sub HostAsksUnderItsKey_WhetherAllAreTicked_AndResetDataTicksAll()
        ' Registered first, so Get_Plugin("ThirdParty", False) returns this instance and its tree.
        Set_PluginMade("SelectThirdParty", oPlugin)
        Dim oAsked As PluginUIInterface.IPlugin = Get_Plugin("ThirdParty", False)
        Dim oTree As TreeView = CType(oAsked.ReturnControlOfItems(), TreeView)
        Assert.True(Treeview_CtrlAllCheckUnCheck(True, oTree.Nodes, 1))

        Quiet(Sub() Leaf("Shop").Checked = False)
        Assert.False(Treeview_CtrlAllCheckUnCheck(True, oTree.Nodes, 1))

        Quiet(Sub() oAsked.ResetData())
        Assert.True(Treeview_CtrlAllCheckUnCheck(True, oTree.Nodes, 1))
    End Sub

    <Fact>
    Public Sub Expand_OpensTheDebitAndCreditLists_AndCollapseClosesThem()
        Click("Btn_TP_Expand")
        ' Only the two roots are checked; the leaves have no children to expand.
        Assert.True(Tree.Nodes.Cast(Of TreeNode).All(Function(n) n.IsExpanded))

        Click("Btn_TP_Collapse")
        Assert.True(Tree.Nodes.Cast(Of TreeNode).All(Function(n) Not n.IsExpanded))
    End Sub

    <Fact>
    Public Sub Purge_DropsTheThirdPartiesOfAGoneAccount()
        ' Account 2 disappears while its third-party row remains, which is what Purge looks for.
        ExecuteSQLNonQuery("DELETE FROM TA_account WHERE id_account = 2", oConnection, False)

        Quiet(Sub() Tree.ContextMenuStrip.Items("TSMI_TP_Purge").PerformClick())

        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM ThirdPartyMoneyTable WHERE IdAccount = 2"))
        ' The Shop leaf now carries only account 1's id, so the tree was rebuilt after the purge.
        Assert.Equal({1}, CType(Leaf("Shop").Tag, ThirdParty).iIdThirdParty)
    End Sub

End Class
