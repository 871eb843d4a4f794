Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' Tests of the MainPass plug-in, run through its login dialog, its toolbar and its grid. Each test
''' starts from SelectFixture.New_Database, so ids and row counts begin from an empty Pass and
''' LoginPass, and Add_Kind and Add_Login seed the rows a test needs.
''' </summary>
Public Class MainPassTests

    ''' <summary>
    ''' Adds a kind for the fixture's holder with its name stored as given, unlike the encrypted
    ''' names of Add_Login. It returns MAX(Kind_Id), which is the row just inserted while the test's
    ''' inserts are the only ones made on its new database.
    ''' </summary>
    Private Shared Function Add_Kind(ByVal stName As String) As Integer
        Dim oParameters As New GesFineBdd.ParametersSQL
        oParameters.Add("@Name", stName)
        oParameters.Add("@Holder", SelectFixture.C_HOLDER, DbType.Int32)
        ' ExecuteSQLNonQuery reports success as a Boolean, so a failed insert stops the test here
        ' rather than in a later assertion.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO LoginPass (Kind_IdHolder, Kind_Name) VALUES (@Holder, @Name)", oConnection, False, False, False, oParameters))
        Return CInt(SelectFixture.Scalar("SELECT MAX(Kind_Id) FROM LoginPass"))
    End Function

    ''' <summary>
    ''' Seeds a login as the plug-in stores one, with its name and user login encrypted under the
    ''' holder. It sets no Pass_UserPass, so seeded logins carry only a name, a kind and a login.
    ''' </summary>
    Private Shared Sub Add_Login(ByVal iIdKind As Integer, ByVal stName As String)
        Dim oParameters As New GesFineBdd.ParametersSQL
        oParameters.Add("@Holder", SelectFixture.C_HOLDER, DbType.Int32)
        oParameters.Add("@Kind", iIdKind, DbType.Int32)
        oParameters.Add("@Name", SelectFixture.Encrypt(SelectFixture.C_HOLDER, stName))
        oParameters.Add("@Login", SelectFixture.Encrypt(SelectFixture.C_HOLDER, "jdoe"))
        Assert.True(ExecuteSQLNonQuery("INSERT INTO Pass (Pass_IdHolder, Pass_IdKind, Pass_Name, Pass_UserLogin) VALUES (@Holder, @Kind, @Name, @Login)", oConnection, False, False, False, oParameters))
    End Sub

    <Fact>
    Public Sub NewLogin_IsSavedCrypted_AndTheModifyDialogShowsItsPasswordBack()
        SelectFixture.New_Database()
        Dim iIdKind As Integer = Add_Kind("Bank")
        Dim oPlugin As New MainPass.PluginClass

        Dim oNew As New LoginPass With {.iIdHolder = SelectFixture.C_HOLDER}
        ' OK is the step that saves, as the single Pass row checked below shows; Cancel then ends
        ' the dialog so Run_WithDialogs can return.
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() oPlugin.OpenForm1(FormType.Add, IntPtr.Zero, New Object() {oNew}),
            Sub(oDialog)
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Designation").Text = "My bank"
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Login").Text = "jdoe"
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Password").Text = "s3cret!"
                SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick()
                SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
            End Sub)
        Assert.Empty(oUnexpected)

        Dim oTable As New DataSet
        LoadTableBddInTableDts("Saved", "SELECT * FROM Pass", oConnection, oTable)
        ' Assert.Single both proves that exactly one login was saved and hands back that row.
        Dim oRow As DataRow = Assert.Single(oTable.Tables("Saved").Rows.Cast(Of DataRow))
        Assert.Equal(SelectFixture.C_HOLDER, CInt(oRow("Pass_IdHolder")))
        Assert.Equal(iIdKind, CInt(oRow("Pass_IdKind")))
        ' The plain password must not reach the table. The next two checks show the stored text
        ' equals Encrypt for the same holder, so encryption gives the same output for the same
        ' holder and text.
        Assert.NotEqual("s3cret!", oRow("Pass_UserPass").ToString)
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, "My bank"), oRow("Pass_Name").ToString)
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, "s3cret!"), oRow("Pass_UserPass").ToString)

        ' The login is built as the host would pass it to Modify: the name and login decrypted,
        ' the password still as stored. The dialog must decrypt it itself to show "s3cret!".
        Dim oSaved As New LoginPass With {.iIdLoginPass = CInt(oRow("Pass_Id")), .iIdHolder = SelectFixture.C_HOLDER, .iIdKind = iIdKind,
                                          .stNameDecrypted = "My bank", .stLoginDecrypted = "jdoe", .stPassCrypted = oRow("Pass_UserPass").ToString}
        ' Captured inside the answer because the box can only be read while the dialog is open,
        ' before Cancel closes it.
        Dim stPasswordShown As String = Nothing
        oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() oPlugin.OpenForm1(FormType.Modify, IntPtr.Zero, New Object() {oSaved}),
            Sub(oDialog)
                stPasswordShown = SelectFixture.Find(Of TextBox)(oDialog, "TB_Password").Text
                SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
            End Sub)
        Assert.Empty(oUnexpected)
        Assert.Equal("s3cret!", stPasswordShown)
    End Sub

    ''' <summary>A password is saved as typed, its leading and trailing spaces included.</summary>
    <Fact>
    Public Sub NewLogin_KeepsTheSpacesOfItsPassword()
        SelectFixture.New_Database()
        Add_Kind("Bank")
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() Call New MainPass.PluginClass().OpenForm1(FormType.Add, IntPtr.Zero, New Object() {New LoginPass With {.iIdHolder = SelectFixture.C_HOLDER}}),
            Sub(oDialog)
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Designation").Text = "My bank"
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Login").Text = "jdoe"
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Password").Text = " open sesame "
                SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick()
                SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
            End Sub)
        Assert.Empty(oUnexpected)
        ' The stored value is compared with the encryption of the untrimmed text, so any trimming
        ' before saving would make the two differ.
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, " open sesame "), SelectFixture.Scalar("SELECT Pass_UserPass FROM Pass").ToString)
    End Sub

    <Fact>
    Public Sub NewLogin_WithoutKind_IsRefusedWithTheProgramsMessage()
        ' No kind is added, so the dialog has no kind to give the new login.
        SelectFixture.New_Database()
        Dim oPlugin As New MainPass.PluginClass
        ' Three answers in turn: the form filled with OK deferred, the refusal message
        ' acknowledged, then the form cancelled.
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() oPlugin.OpenForm1(FormType.Add, IntPtr.Zero, New Object() {New LoginPass With {.iIdHolder = SelectFixture.C_HOLDER}}),
            Sub(oDialog)
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Designation").Text = "Mail"
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Login").Text = "me"
                ' Clicked once this answer has returned: the message box it opens is the next dialog.
                oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick()))
            End Sub,
            SelectFixture.Answer(DialogResult.OK),
            Sub(oDialog) SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick())
        Assert.Empty(oUnexpected)
        ' The refusal must leave Pass empty.
        Assert.Equal(0, CInt(SelectFixture.Scalar("SELECT COUNT(*) FROM Pass")))
    End Sub

    <Fact>
    Public Sub PasswordBook_InTheMainWindow_ListsTheHoldersLoginsDecrypted_AndTheSearchKeepsTheMatchingOnes()
        SelectFixture.New_Database()
        Dim iIdKind As Integer = Add_Kind("Web")
        Add_Login(iIdKind, "Bank")
        Add_Login(iIdKind, "Forum")
        ' The plug-in is placed into the main window registered in SharedContext, which is why the
        ' form is created and its handle made first.
        Dim oMain As New GesFine.F_Main
        oMain.CreateControl()
        GesFine.SharedContext.MainForm = oMain
        Try
            SelectFixture.Quiet(Sub() Select_PluginMain("MainPass", True, Nothing))
            Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin("MainPass", False)
            ' Proves that Select_PluginMain parented the plug-in's control to the main window's
            ' plug-in panel.
            Assert.Same(GesFine.ForPlugin.F_Main_Panel_MainPlugin_Return(), oPlugin.ReturnPlugin().Parent)
            SelectFixture.Quiet(Sub() oPlugin.LoadDataAll(RefreshType.All))
            Dim oGrid As DataGridView = CType(oPlugin.ReturnControlOfItems(), DataGridView)
            ' The grid lists the names decrypted, in the seeded order Bank then Forum.
            Assert.Equal({"Bank", "Forum"}, oGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("TxtBx_Name").Value.ToString))
            Assert.Equal("Web", oGrid.Rows(0).Cells("TxtBx_Kind").Value.ToString)

            ' The lower-case "for" keeps "Forum", so the search is not case-sensitive.
            SelectFixture.Quiet(Sub() SelectFixture.Find(Of ToolStrip)(oPlugin.ReturnPlugin(), "Tool_Pass").Items("TxtBx_GlobalSearch").Text = "for")

            Assert.Equal({"Forum"}, oGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("TxtBx_Name").Value.ToString))
        Finally
            Update_PluginReset()
            GesFine.SharedContext.MainForm = Nothing
            oMain.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub KindAddedFromTheLoginDialog_IsSavedForTheHolder_AndSelected()
        SelectFixture.New_Database()
        Dim oPlugin As New MainPass.PluginClass
        Using oHost As Form = SelectFixture.Show_Plugin(oPlugin)
            Dim stKindShown As String = Nothing
            ' The toolbar's Add opens the login dialog. Its kind button is clicked after the
            ' answer returns, so the input box is the next dialog. Once the input is confirmed,
            ' the login dialog is answered again to read the kind it selected.
            Dim oUnexpected = SelectFixture.Run_WithDialogs(
                Sub() SelectFixture.Find(Of ToolStrip)(oHost, "Tool_Pass").Items("Btn_Pass_Add").PerformClick(),
                Sub(oDialog) oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of Button)(oDialog, "Btn_KindAdd").PerformClick())),
                Sub(oInput)
                    SelectFixture.Find(Of TextBox)(oInput, "TB_Input").Text = "Games"
                    SelectFixture.Find(Of Button)(oInput, "OK").PerformClick()
                End Sub,
                Sub(oDialog)
                    stKindShown = SelectFixture.Find(Of ComboBox)(oDialog, "CB_Kind").Text
                    SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
                End Sub)
            Assert.Empty(oUnexpected)
            Assert.Equal("Games", stKindShown)
            ' The kind name is compared as plain text: kinds are stored unencrypted and under the
            ' holder.
            Assert.Equal("Games", SelectFixture.Scalar("SELECT Kind_Name FROM LoginPass WHERE Kind_IdHolder = " & SelectFixture.C_HOLDER))
        End Using
    End Sub

    <Fact>
    Public Sub PasswordBook_KindFilterKeepsTheLoginsOfTheKind_AndEraseShowsThemAll()
        SelectFixture.New_Database()
        Dim iIdWeb As Integer = Add_Kind("Web")
        Add_Login(iIdWeb, "Forum")
        ' A second kind, Bank, holds Account, so the filter has a login to leave out.
        Add_Login(Add_Kind("Bank"), "Account")
        Dim oPlugin As New MainPass.PluginClass
        Using oHost As Form = SelectFixture.Show_Plugin(oPlugin)
            SelectFixture.Quiet(Sub() oPlugin.LoadDataAll(RefreshType.All))
            Dim oGrid As DataGridView = CType(oPlugin.ReturnControlOfItems(), DataGridView)
            Dim oTools As ToolStrip = SelectFixture.Find(Of ToolStrip)(oHost, "Tool_Pass")
            ' A function rather than a value, so each call reads the grid as the last filter left
            ' it.
            Dim Names = Function() oGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("TxtBx_Name").Value.ToString).ToArray

            ' FindStringExact gives the index of the exact entry "Bank"; setting SelectedIndex is
            ' what applies the filter.
            SelectFixture.Quiet(Sub() CType(oTools.Items("Cb_Pass_Kind"), ToolStripComboBox).SelectedIndex = CType(oTools.Items("Cb_Pass_Kind"), ToolStripComboBox).FindStringExact("Bank"))
            Assert.Equal({"Account"}, Names())
            ' The host reads the selected login.
            Assert.Equal("Account", CType(oPlugin.ReturnSelectedItem(), DataRow)("Pass_Name").ToString)

            SelectFixture.Quiet(Sub() oTools.Items("Btn_Pass_Erase").PerformClick())
            ' Erase drops the kind filter, and both logins come back in their seeded order.
            Assert.Equal({"Forum", "Account"}, Names())
        End Using
    End Sub

    <Fact>
    Public Sub KindDeletedFromTheLoginDialog_IsRemovedAfterTheQuestion()
        SelectFixture.New_Database()
        Add_Kind("Games")
        Dim oPlugin As New MainPass.PluginClass
        Using oHost As Form = SelectFixture.Show_Plugin(oPlugin)
            ' The delete is deferred like the add above, so its confirmation is the next dialog;
            ' it is answered Yes before the form is cancelled.
            Dim oUnexpected = SelectFixture.Run_WithDialogs(
                Sub() SelectFixture.Find(Of ToolStrip)(oHost, "Tool_Pass").Items("Btn_Pass_Add").PerformClick(),
                Sub(oDialog) oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of Button)(oDialog, "Btn_KindDel").PerformClick())),
                SelectFixture.Answer(DialogResult.Yes),
                Sub(oDialog) SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick())
            Assert.Empty(oUnexpected)
            ' COUNT comes back from the database as a Long, so the expected value is written 0L
            ' for Equal to match it.
            Assert.Equal(0L, SelectFixture.Scalar("SELECT COUNT(*) FROM LoginPass"))
        End Using
    End Sub

    <Fact>
    Public Sub NewLogin_UnderANameTheHolderHas_IsRefusedWithTheProgramsMessage()
        SelectFixture.New_Database()
        ' The holder already has a login named "Bank".
        Add_Login(Add_Kind("Web"), "Bank")
        Dim oPlugin As New MainPass.PluginClass
        Dim stNameLeft As String = Nothing
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() oPlugin.OpenForm1(FormType.Add, IntPtr.Zero, New Object() {New LoginPass With {.iIdHolder = SelectFixture.C_HOLDER}}),
            Sub(oDialog)
                ' The lower-case "bank" is still refused, so the name check ignores case.
                SelectFixture.Find(Of TextBox)(oDialog, "TB_Designation").Text = "bank"
                ' Leaving the name box checks it; the message box it opens is the next dialog.
                oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of TextBox)(oDialog, "TB_Login").Select()))
            End Sub,
            SelectFixture.Answer(DialogResult.OK),
            Sub(oDialog)
                stNameLeft = SelectFixture.Find(Of TextBox)(oDialog, "TB_Designation").Text
                SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
            End Sub)
        Assert.Empty(oUnexpected)
        ' After the message, the dialog empties the name box rather than keeping the duplicate.
        Assert.Equal(String.Empty, stNameLeft)
    End Sub

End Class
