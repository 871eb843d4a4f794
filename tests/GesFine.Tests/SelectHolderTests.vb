Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' Its Add_Holder is also called by SelectFixture to write holder C_HOLDER.
''' </summary>
Public Class SelectHolderTests

    ''' <summary>Adds a holder row as the holder dialog saves it: the name crypted with the password's secure form.</summary>
    Friend Shared Sub Add_Holder(ByVal iId As Integer, ByVal stName As String, ByVal stPassword As String)
        ' The password's secure form is both stored as PasswordCrypted and used as the second key
        ' that crypts the name.
        Dim stPassCrypted As String = Get_EncryptPassword(stPassword)
        Dim oParameters As New GesFineBdd.ParametersSQL
        oParameters.Add("@Id", iId, DbType.Int32)
        oParameters.Add("@Name", New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), stPassCrypted).EncryptData(stName))
        oParameters.Add("@Pass", stPassCrypted)
        ' Archived is 0 and SortOrder takes the id; the test stops if the insert fails.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO Holder (IdHolder, NameCrypted, PasswordCrypted, Archived, IdSessionLoginNotify, SortOrder) VALUES (@Id, @Name, @Pass, 0, 0, @Id);", oConnection, False, False, False, oParameters))
    End Sub

    ''' <summary>The holder panel as the main window hosts it, with the holders Anna (password "secret") and Bob (none).</summary>
    Private Shared Function New_Panel(ByVal oHost As Form) As SelectHolder.PluginClass
        ' The category tests' New_Database: a fresh file and empty settings.
        SelectCategoryTests.New_Database()
        SetXml_KeyValue("IdSessionNotify", 1, String.Empty)
        ' The holder settings are static; they are reset so no default holder or password is
        ' carried over from another test.
        SelectHolder.HolderSetting.IdHolderDefault = 0
        SelectHolder.HolderSetting.HolderDefaultCrypted = String.Empty
        SelectHolder.HolderSetting.PasswordDefaultCrypted = String.Empty
        ' Anna, id 1, has the password "secret"; Bob, id 2, has none.
        Add_Holder(1, "Anna", "secret")
        Add_Holder(2, "Bob", String.Empty)
        Dim oPlugin As New SelectHolder.PluginClass
        oHost.Size = New Size(300, 400)
        oHost.Controls.Add(oPlugin)
        oPlugin.Dock = DockStyle.Fill
        oHost.Show()
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
        Return oPlugin
    End Function

    Private Shared Function Get_Node(ByVal oPlugin As SelectHolder.PluginClass, ByVal stName As String) As TreeNode
        ' The first root node with that text; none throws InvalidOperationException.
        Return CType(oPlugin.ReturnControlOfItems(), TreeView).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = stName)
    End Function

    ''' <summary>Ticks the protected holder and answers its password prompt with stPassword (OK), then Cancel if still open.</summary>
    Private Shared Function Check_Holder(ByVal oPlugin As SelectHolder.PluginClass, ByVal stPassword As String) As List(Of String)
        Dim astMessages As New List(Of String)
        ' Ticking Anna opens HolderLoginForm; any other dialog, such as the wrong-password
        ' message, is closed and its text returned.
        SelectCategoryTests.Run_WithDialog(Of SelectHolder.HolderLoginForm)(
            Sub() Get_Node(oPlugin, "Anna").Checked = True,
            Sub(oLogin)
                oLogin.PasswordTextBox.Text = stPassword
                oLogin.OkButton.PerformClick()
                ' A DialogResult still None after OK means the login form stayed open; Cancel then
                ' closes it.
                If oLogin.DialogResult = DialogResult.None Then oLogin.CancelButton_.PerformClick()
            End Sub, astMessages)
        Return astMessages
    End Function

    <Fact>
    Public Sub ProtectedHolder_WithAWrongPassword_IsNotMadeActive()
        Using oHost As New Form
            Dim oPlugin As SelectHolder.PluginClass = New_Panel(oHost)
            Dim astMessages As List(Of String) = Check_Holder(oPlugin, "guess")

            ' Contains lets other messages be shown besides WrongPassword.
            Assert.Contains(oRM.GetString("WrongPassword"), astMessages)
            ' No holder became the default, and Anna's tick was taken back.
            Assert.Equal(0, SelectHolder.HolderSetting.IdHolderDefault)
            Assert.False(Get_Node(oPlugin, "Anna").Checked)
            ' With no holder ticked the plug-in returns Nothing.
            Assert.Null(oPlugin.ReturnCheckedItem(Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub ProtectedHolder_WithItsPassword_BecomesTheActiveHolderOfTheSession()
        Using oHost As New Form
            Dim oPlugin As SelectHolder.PluginClass = New_Panel(oHost)
            ' The right password shows no message at all.
            Assert.Empty(Check_Holder(oPlugin, "secret"))

            ' Anna's id is now the default holder, and only her node is ticked.
            Assert.Equal(1, SelectHolder.HolderSetting.IdHolderDefault)
            Assert.True(Get_Node(oPlugin, "Anna").Checked)
            Assert.False(Get_Node(oPlugin, "Bob").Checked)
            Assert.Equal(1, CType(oPlugin.ReturnCheckedItem(Nothing), Holder).iIdHolder)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteHolder_FromTheMenu_RemovesItsRow()
        Using oHost As New Form
            Dim oPlugin As SelectHolder.PluginClass = New_Panel(oHost)
            Dim oTree As TreeView = CType(oPlugin.ReturnControlOfItems(), TreeView)
            oTree.SelectedNode = Get_Node(oPlugin, "Bob")
            ' Bob has no password; DialogResult.Yes is passed as the answer to the delete
            ' question.
            Dim shown As List(Of String) = RunClosingDialogs(Sub() oTree.ContextMenuStrip.Items("TSMI_H_Delete").PerformClick(), DialogResult.Yes)

            ' Exactly one dialog, the delete question, was shown.
            Assert.Single(shown)
            ' One Holder row is left, and the tree lists only Anna.
            Assert.Equal(1, Get_NbRecordTableNoInDataset(Nothing, Nothing, "Holder"))
            Assert.Equal({"Anna"}, oTree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        End Using
    End Sub

End Class
