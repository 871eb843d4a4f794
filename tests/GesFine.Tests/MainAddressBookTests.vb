Imports GesFineBdd.BddMod
Imports Xunit

' The address book (014): its form in the main window, the contact dialog (from its toolbar and through OpenForm1 as
' 012, 015 and 039 call it), the classifications and the search criteria the host saves.
Public Class MainAddressBookTests

    ''' <summary>
    ''' Reads the column from the first row Scalar returns. Each caller has exactly one Address row.
    ''' </summary>
    Private Shared Function Saved(ByVal stColumn As String) As String
        Return SelectFixture.Scalar("SELECT " & stColumn & " FROM Address").ToString
    End Function

    ''' <summary>
    ''' The control's own text, then its descendants' texts depth-first, joined by spaces. A
    ''' message's body is found this way whichever child label holds it.
    ''' </summary>
    Private Shared Function Texts(ByVal oControl As Control) As String
        Return oControl.Text & " " & String.Join(" ", oControl.Controls.Cast(Of Control).Select(Function(c) Texts(c)))
    End Function

    <Fact>
    Public Sub AddressBook_IsInTheRegistry_UnderTheCallersKeys_AndSelectPluginMainShowsItInTheMainWindow()
        SelectFixture.New_Database()
        ' A real main window with its handle created but never shown. It is set as the shared main
        ' form because Select_PluginMain places the plugin in that window's panel, which the
        ' Parent assertion checks.
        Dim oMain As New GesFine.F_Main
        oMain.CreateControl()
        GesFine.SharedContext.MainForm = oMain
        Try
            ' The list's own query is hidden (TextLookup): its messages are closed here.
            RunClosingDialogs(Sub() Select_PluginMain("MainAddressBook", True, Nothing))
            Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin("MainAddressBook", False)
            Assert.IsType(Of MainAddressBook.PluginClass)(oPlugin)
            Assert.Same(GesFine.ForPlugin.F_Main_Panel_MainPlugin_Return(), oPlugin.ReturnPlugin().Parent)
            ' Each of the three keys returns the very same instance (Assert.Same), not a new
            ' plugin.
            For Each stKey As String In New String() {"316", "NM_FORM_ADDRESS", "c_ModName_PluginIdentity"}
                Assert.Same(oPlugin, Get_Plugin(stKey, False))
            Next
        Finally
            ' Done in Finally, so a failed assertion still resets the registry and drops the main
            ' window before the next test.
            Update_PluginReset()
            GesFine.SharedContext.MainForm = Nothing
            oMain.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub NewContact_FromTheToolbar_IsSavedCryptedForTheTickedHolder()
        SelectFixture.New_Database()
        Dim oPlugin As New MainAddressBook.PluginClass
        Using oHost As Form = SelectFixture.Show_Plugin(oPlugin)
            ' Run_WithDialogs returns the messages no handler took. OK saves the contact, and
            ' Cancel then closes the dialog that stays open after the save.
            Dim oUnexpected = SelectFixture.Run_WithDialogs(
                Sub() SelectFixture.Find(Of ToolStrip)(oHost, "TS_AdBM").Items("PS_Sauver").PerformClick(),
                Sub(oDialog)
                    SelectFixture.Find(Of TextBox)(oDialog, "TB_Name").Text = "Dupont"
                    SelectFixture.Find(Of TextBox)(oDialog, "TB_City").Text = "Lyon"
                    SelectFixture.Find(Of TextBox)(oDialog, "TB_Mail").Text = "jd@example.org"
                    SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick()
                    SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
                End Sub)
            Assert.Empty(oUnexpected)
        End Using
        ' The contact belongs to C_HOLDER. Each field is stored crypted under that holder's key,
        ' and SelectFixture.Encrypt gives the exact same text for the same holder and value.
        Assert.Equal(SelectFixture.C_HOLDER.ToString, Saved("IdHolder"))
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, "Dupont"), Saved("NameX"))
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, "Lyon"), Saved("CityX"))
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, "jd@example.org"), Saved("MailX"))
    End Sub

    <Fact>
    Public Sub NewContact_WithoutName_GetsTheProgramsMessage_AndIsNotSaved()
        SelectFixture.New_Database()
        Dim oPlugin As New MainAddressBook.PluginClass
        Dim stMessage As String = Nothing
        ' Three handlers, taken in this order: the contact dialog, the message it raises, and the
        ' dialog again once the message is closed.
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() oPlugin.OpenForm1(FormType.Insert, IntPtr.Zero, New Object() {New Address With {.iIdHolder = SelectFixture.C_HOLDER}, True}),
            Sub(oDialog)
                SelectFixture.Find(Of TextBox)(oDialog, "TB_City").Text = "Lyon"
                ' OK is posted with BeginInvoke so this handler returns before the modal message
                ' appears. The next handler can then receive that message.
                oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick()))
            End Sub,
            Sub(oMessage)
                stMessage = Texts(oMessage)
                SelectFixture.Answer(DialogResult.OK)(oMessage)
            End Sub,
            Sub(oDialog) SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick())
        Assert.Empty(oUnexpected)
        ' The expected text comes from the resources (oRM), so the test matches in any culture.
        Assert.Contains(oRM.GetString("NAME_OBLIGATORY"), stMessage)
        Assert.Equal(0, CInt(SelectFixture.Scalar("SELECT COUNT(*) FROM Address")))
    End Sub

    <Fact>
    Public Sub NewContact_NamedLikeAnotherOfTheHolder_IsRefusedWithTheProgramsMessage()
        SelectFixture.New_Database()
        ' The holder already has "Martin"; the new name is typed as "martin". The refusal
        ' therefore shows the duplicate check ignores case.
        Add_Address(New Address With {.iIdHolder = SelectFixture.C_HOLDER, .stNameDecrypted = "Martin"}, True)
        Dim oPlugin As New MainAddressBook.PluginClass
        Dim stMessage As String = Nothing
        Dim stNameLeft As String = Nothing
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() oPlugin.OpenForm1(FormType.Insert, IntPtr.Zero, New Object() {New Address With {.iIdHolder = SelectFixture.C_HOLDER}, True}),
            Sub(oDialog)
                Dim oName As TextBox = SelectFixture.Find(Of TextBox)(oDialog, "TB_Name")
                oName.Focus()
                oName.Text = "martin"
                ' No OK is clicked. Moving the focus from the name to the city is what raises the
                ' duplicate message.
                oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of TextBox)(oDialog, "TB_City").Focus()))
            End Sub,
            Sub(oMessage)
                stMessage = Texts(oMessage)
                SelectFixture.Answer(DialogResult.OK)(oMessage)
            End Sub,
            Sub(oDialog)
                stNameLeft = SelectFixture.Find(Of TextBox)(oDialog, "TB_Name").Text
                SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
            End Sub)
        Assert.Empty(oUnexpected)
        Assert.Contains(oRM.GetString("ERROR_DUPLICATE_NAME_ADDRESS"), stMessage)
        ' After the refusal the name box is emptied, and the table still holds only the first
        ' contact.
        Assert.Equal(String.Empty, stNameLeft)
        Assert.Equal(1, CInt(SelectFixture.Scalar("SELECT COUNT(*) FROM Address")))
    End Sub

    <Fact>
    Public Sub NewContact_TypedAgainAfterItsSaveInTheSameDialog_IsRefusedAsADuplicate()
        SelectFixture.New_Database()
        Dim oPlugin As New MainAddressBook.PluginClass
        Dim stMessage As String = Nothing
        Dim stNameLeft As String = Nothing
        ' The session's address table (Get_AddressList) takes each saved contact: none is kept from another test.
        Dim oSession As DataTable = oDataSetMain.Tables(Get_TableName_ADDRESS())
        ' The session table may not exist yet, hence the Nothing check.
        If oSession IsNot Nothing Then oSession.Clear()
        Try
            Using oHost As Form = SelectFixture.Show_Plugin(oPlugin)
                ' The toolbar's dialog stays open after each save, for the next contact.
                Dim oUnexpected = SelectFixture.Run_WithDialogs(
                    Sub() SelectFixture.Find(Of ToolStrip)(oHost, "TS_AdBM").Items("PS_Sauver").PerformClick(),
                    Sub(oDialog)
                        Dim oName As TextBox = SelectFixture.Find(Of TextBox)(oDialog, "TB_Name")
                        oName.Text = "Dupont"
                        ' The first "Dupont" is saved here. The same name is then typed again in
                        ' the same dialog, and leaving the name box must raise the duplicate
                        ' message.
                        SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick()
                        oName.Focus()
                        oName.Text = "Dupont"
                        oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of TextBox)(oDialog, "TB_City").Focus()))
                    End Sub,
                    Sub(oMessage)
                        stMessage = Texts(oMessage)
                        SelectFixture.Answer(DialogResult.OK)(oMessage)
                    End Sub,
                    Sub(oDialog)
                        stNameLeft = SelectFixture.Find(Of TextBox)(oDialog, "TB_Name").Text
                        SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
                    End Sub)
                Assert.Empty(oUnexpected)
            End Using
        Finally
            ' Read again in Finally, because the table may have been created during the test.
            oSession = oDataSetMain.Tables(Get_TableName_ADDRESS())
            If oSession IsNot Nothing Then oSession.Clear()
        End Try
        Assert.Contains(oRM.GetString("ERROR_DUPLICATE_NAME_ADDRESS"), stMessage)
        Assert.Equal(String.Empty, stNameLeft)
        Assert.Equal(1, CInt(SelectFixture.Scalar("SELECT COUNT(*) FROM Address")))
    End Sub

    <Fact>
    Public Sub ModifyContact_ThroughOpenForm1_ShowsTheSavedContact_AndWritesTheChangeBack()
        SelectFixture.New_Database()
        Dim oPlugin As New MainAddressBook.PluginClass
        Add_Address(New Address With {.iIdHolder = SelectFixture.C_HOLDER, .stNameDecrypted = "Martin", .stCityDecrypted = "Lyon"}, True)
        ' The contact is read back through Get_AddressFromId, so the dialog gets it as the program
        ' loads it, not as the test built it.
        Dim oAddress As Address = Get_AddressFromId(CInt(SelectFixture.Scalar("SELECT Id FROM Address")))
        Dim stCityShown As String = Nothing
        ' As 015 opens it (MAIN_FORM_MODIFY), the changes written by the dialog.
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() oPlugin.OpenForm1(FormType.MAIN_FORM_MODIFY, IntPtr.Zero, New Object() {oAddress, True}),
            Sub(oDialog)
                stCityShown = SelectFixture.Find(Of TextBox)(oDialog, "TB_City").Text
                SelectFixture.Find(Of TextBox)(oDialog, "TB_City").Text = "Paris"
                SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick()
            End Sub)
        Assert.Empty(oUnexpected)
        ' The dialog showed the stored city. After OK the new city is written back, crypted, while
        ' the untouched name keeps its stored value.
        Assert.Equal("Lyon", stCityShown)
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, "Paris"), Saved("CityX"))
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, "Martin"), Saved("NameX"))
    End Sub

    <Fact>
    Public Sub Classification_AddedFromTheContactDialog_IsSavedForTheHolder_AndOffered()
        SelectFixture.New_Database()
        Dim oPlugin As New MainAddressBook.PluginClass
        Dim astOffered As String() = Nothing
        Dim oUnexpected = SelectFixture.Run_WithDialogs(
            Sub() oPlugin.OpenForm1(FormType.Insert, IntPtr.Zero, New Object() {New Address With {.iIdHolder = SelectFixture.C_HOLDER}, True}),
            Sub(oDialog) oDialog.BeginInvoke(New Action(Sub() SelectFixture.Find(Of Button)(oDialog, "Btn_ClassificationAdd").PerformClick())),
            Sub(oKind)
                SelectFixture.Find(Of TextBox)(oKind, "TB_Kind").Text = "Friends"
                SelectFixture.Find(Of Button)(oKind, "OK").PerformClick()
            End Sub,
            Sub(oDialog)
                Dim oCombo As ComboBox = SelectFixture.Find(Of ComboBox)(oDialog, "CB_Classification")
                astOffered = oCombo.Items.Cast(Of Object).Select(Function(o) oCombo.GetItemText(o)).ToArray
                SelectFixture.Find(Of Button)(oDialog, "Cancel").PerformClick()
            End Sub)
        Assert.Empty(oUnexpected)
        ' The combo offers an empty first item, then the new classification.
        Assert.Equal({"", "Friends"}, astOffered)
        ' The classification is stored crypted under the holder's key, in a row of that holder.
        Assert.Equal(SelectFixture.Encrypt(SelectFixture.C_HOLDER, "Friends"), SelectFixture.Scalar("SELECT NameX FROM AddressClassification WHERE IdHolder = " & SelectFixture.C_HOLDER))
    End Sub

    <Fact>
    Public Sub SearchCriteria_ReturnedToTheHost_AreAppliedBackByIt()
        SelectFixture.New_Database()
        Dim oPlugin As New MainAddressBook.PluginClass
        Using oHost As Form = SelectFixture.Show_Plugin(oPlugin)
            Dim oSearch As TextBox = SelectFixture.Find(Of TextBox)(oHost, "PS_RechFab")
            oSearch.Text = "Dupont"
            ' The search text is captured in the parameter string. It is then cleared and applied
            ' back, and "Dupont" must reappear, so the box's text survives the round trip through
            ' the host.
            Dim stParameters As String = oPlugin.ReturnParametersSelected()
            oSearch.Text = String.Empty
            SelectFixture.Quiet(Sub() oPlugin.ApplyParameters(stParameters))
            Assert.Equal("Dupont", oSearch.Text)
        End Using
    End Sub

End Class
