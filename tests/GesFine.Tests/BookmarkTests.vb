Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>The bookmark panel (001): adding, renaming, deleting a bookmark of the current view, and the holder's default.</summary>
Public Class BookmarkTests
    Implements IDisposable

    ''' <summary>
    ''' Key of the view the bookmarks are taken from: the constructor makes it the selected main
    ''' view, and the tests find it both as a group node's name and as the stored PluginKey.
    ''' </summary>
    Private Const C_PLUGIN As String = "MainCurrency"
    Private oPlugin As Bookmark.PluginClass
    Private oHost As Form

    ''' <summary>
    ''' A real main window, made with the test class and disposed in Dispose once the shared
    ''' reference to it is cleared.
    ''' </summary>
    Private ReadOnly oMain As New GesFine.F_Main

    Public Sub New()
        New_Database()
        ' The main window, as the program has it after its start: the bookmark's click shows its view there.
        oMain.CreateControl()
        GesFine.SharedContext.MainForm = oMain
        ' A bookmark is saved for whichever main view is selected, so this is what makes the
        ' stored PluginKey equal C_PLUGIN in the tests below.
        stPluginMainSelected = C_PLUGIN
        ' The plug-in is made, shown and loaded inside Run_WithDialogs, which hands back the text
        ' of every message window that appeared; the empty list asserted next means the first load
        ' raised none.
        Dim oMessages As List(Of String) = Run_WithDialogs(Sub()
                                                              oPlugin = New Bookmark.PluginClass
                                                              oHost = Show_Plugin(oPlugin)
                                                              oPlugin.LoadDataAll(0)
                                                          End Sub)
        Assert.Empty(oMessages)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oHost.Dispose()
        ' The shared globals are put back as a test without the bookmark panel expects them: no
        ' selected view and no main window.
        stPluginMainSelected = String.Empty
        GesFine.SharedContext.MainForm = Nothing
        oMain.Dispose()
    End Sub

    Private ReadOnly Property Tree As TreeView
        Get
            ' Read from the plug-in at each use rather than kept in a field.
            Return CType(oPlugin.ReturnControlOfItems(), TreeView)
        End Get
    End Property

    ''' <summary>Adds a bookmark through the panel's Add button and its dialog (name and notes typed in).</summary>
    Private Function Add_Bookmark(ByVal stName As String, ByVal stNotes As String) As List(Of String)
        ' The first action clicks Add, which opens the dialog; the second is run on that dialog
        ' once it is shown. The name is typed into the combo's text rather than picked from its
        ' list.
        Return Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_B").Items("Btn_B_Add").PerformClick(),
                               Sub(oDialog)
                                   Find(Of ComboBox)(oDialog, "CB_Combo").Text = stName
                                   Find(Of TextBox)(oDialog, "TB_Notes").Text = stNotes
                                   Find(Of Button)(oDialog, "OK").PerformClick()
                               End Sub)
    End Function

    <Fact>
    Public Sub Add_SavesTheViewAndListsIt()
        ' An empty list means adding raised no message.
        Assert.Empty(Add_Bookmark("Dollar rates", "since May"))

        Assert.Equal("Dollar rates", Scalar("SELECT Text FROM Bookmark WHERE IdHolder = " & C_HOLDER & " AND PluginKey = '" & C_PLUGIN & "'"))
        ' The notes are kept crypted with the holder's keys.
        Assert.Equal("since May", Encrypt_Reverse(Scalar("SELECT NotesCrypted FROM Bookmark").ToString))

        ' Read back from the database: the view's group holds the bookmark, the holder's home view comes first.
        Assert.Empty(Run_WithDialogs(Sub() oPlugin.LoadDataAll(0)))
        ' After the reload the first group is the holder's home view (PLGNMDFRNM), though no
        ' bookmark was stored for it; the view's group is found by its key and its bookmark is
        ' read from the node's Tag.
        Assert.Equal(PLGNMDFRNM, Tree.Nodes(0).Name)
        Dim oBookmark As GesFineBdd.BddMod.Bookmark = CType(Tree.Nodes(C_PLUGIN).Nodes(0).Tag, GesFineBdd.BddMod.Bookmark)
        Assert.Equal("Dollar rates", oBookmark.stText)
        Assert.Equal("since May", oBookmark.stNotesDecrypted)
    End Sub

    <Fact>
    Public Sub Load_GroupsTheBookmarksByView()
        ' Four rows: three of holder C_HOLDER spread over two views, and one of the next holder,
        ' which must not appear.
        ExecuteSQLNonQuery("INSERT INTO Bookmark (IdHolder, PluginKey, Text) VALUES (" & C_HOLDER & ", 'MainCurrency', 'Dollar'), (" & C_HOLDER & ", 'MainLoan', 'House'), (" & C_HOLDER & ", 'MainCurrency', 'Pound'), (" & C_HOLDER + 1 & ", 'MainLoan', 'Car')", oConnection)

        Assert.Empty(Run_WithDialogs(Sub() oPlugin.LoadDataAll(0)))

        ' Expected: the home view's group, then one group per view; in MainCurrency the bookmarks
        ' come in the order inserted, and Car of the other holder is in no group.
        Assert.Equal({PLGNMDFRNM, "MainCurrency", "MainLoan"}, Tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Name).ToArray)
        Assert.Equal({"Dollar", "Pound"}, Tree.Nodes("MainCurrency").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Assert.Equal({"House"}, Tree.Nodes("MainLoan").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
    End Sub

    <Fact>
    Public Sub Click_OpensTheSavedView()
        ' A TreePanel registered as the view MainTestView records the parameters the bookmark
        ' hands to it.
        Dim oView As New TreePanel(New TreeView)
        ' The plug-in table row carries the TreePanel instance, so opening the bookmark's view
        ' reaches it rather than a built plug-in.
        Get_PluginTable().Rows.Add("MainTestView", 1, "", "", 0, "", "", oView, 0)
        ' Parameters hold the text the view is to receive when the bookmark is opened.
        ExecuteSQLNonQuery("INSERT INTO Bookmark (IdHolder, PluginKey, Text, Parameters) VALUES (" & C_HOLDER & ", 'MainTestView', 'Dollar', 'MainCurrency|MainCurrency/Currency=USD')", oConnection)
        Assert.Empty(Run_WithDialogs(Sub() oPlugin.LoadDataAll(0)))
        Dim oNode As TreeNode = Tree.Nodes("MainTestView").Nodes(0)

        ' The click is sent through TreeView's protected OnNodeMouseClick by reflection, as a left
        ' click on the node's row: X is the tree's indent plus 20 so that it falls past the
        ' indent, Y is the node's top.
        Assert.Empty(Run_WithDialogs(Sub() GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Tree, {New TreeNodeMouseClickEventArgs(oNode, MouseButtons.Left, 1, Tree.Indent + 20, oNode.Bounds.Y)})))

        ' The view got the stored parameters unchanged, and the clicked bookmark's name is kept in
        ' the shared stNameOfSelectedBookmark.
        Assert.Equal("MainCurrency|MainCurrency/Currency=USD", oView.stParameters)
        Assert.Equal("Dollar", stNameOfSelectedBookmark)
    End Sub

    <Fact>
    Public Sub Modify_RenamesTheBookmark()
        Add_Bookmark("Rates", String.Empty)
        ' Modify, Delete and the holder-default command act on the tree's selected node, so the
        ' bookmark is selected first.
        Tree.SelectedNode = Tree.Nodes(C_PLUGIN).Nodes(0)

        Assert.Empty(Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_B").Items("Btn_B_Modify").PerformClick(),
                                     Sub(oDialog)
                                         ' The rename dialog takes the new name in TB_Enter.
                                         Find(Of TextBox)(oDialog, "TB_Enter").Text = "Rates of 2024"
                                         Find(Of Button)(oDialog, "OK").PerformClick()
                                     End Sub))

        Assert.Equal("Rates of 2024", Scalar("SELECT Text FROM Bookmark"))
        Assert.Equal("Rates of 2024", Tree.Nodes(C_PLUGIN).Nodes(0).Text)
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheBookmarkAndItsEmptyGroup()
        Add_Bookmark("Rates", String.Empty)
        Tree.SelectedNode = Tree.Nodes(C_PLUGIN).Nodes(0)

        ' Answer(DialogResult.Yes) confirms the delete question.
        Assert.Empty(Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_B").Items("Btn_B_Delete").PerformClick(), Answer(DialogResult.Yes)))

        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM Bookmark"))
        ' With its last bookmark gone the group node itself is removed; Nodes(key) gives Nothing
        ' for an absent key.
        Assert.Null(Tree.Nodes(C_PLUGIN))
    End Sub

    <Fact>
    Public Sub HolderDefault_IsReadBackAsTheHoldersView()
        Add_Bookmark("Rates", String.Empty)
        Tree.SelectedNode = Tree.Nodes(C_PLUGIN).Nodes(0)

        ' The holder-default command sits on the tree's context menu; the window it shows is
        ' answered OK.
        Dim oMenu As ContextMenuStrip = Tree.ContextMenuStrip
        Assert.Empty(Run_WithDialogs(Sub() oMenu.Items("TSMI_B_HolderDefault").PerformClick(), Answer(DialogResult.OK)))

        ' The holder's default is read back as an id, then the bookmark of that id.
        Dim oDefault As GesFineBdd.BddMod.Bookmark = Get_BookmarkFromId(Get_BookmarkDefaultFromHolder(C_HOLDER), C_HOLDER)
        Assert.Equal(C_PLUGIN, oDefault.stKeyPlugin)
        Assert.Equal("Rates", oDefault.stText)
    End Sub

    Private Function Encrypt_Reverse(ByVal stCrypted As String) As String
        ' Builds the cipher from the keys of holder 0 and of C_HOLDER, the pair the add test
        ' expects the notes were encrypted with, and decrypts with it.
        Return New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(C_HOLDER, Integer.MaxValue)).DecryptData(stCrypted)
    End Function

End Class
