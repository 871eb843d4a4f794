Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' Each test gets a new database with two markers of channel C_HOLDER and one of channel C_HOLDER +
''' 1. The plugin is registered, shown on a host form and loaded. Dispose closes the host and calls
''' Update_PluginReset, so no test sees another test's form or registration.
''' </summary>
Public Class SelectMarkerTests
    Implements IDisposable

    ''' <summary>
    ''' Registered under C_PLUGIN_MARKER in the constructor. The tests that go through
    ''' Get_Plugin("Marker", False) rely on getting this instance's tree back, since they untick
    ''' nodes here and read the result there.
    ''' </summary>
    Private ReadOnly oPlugin As New SelectMarker.PluginClass
    Private ReadOnly oHost As Form

    Public Sub New()
        ' The database must exist first, because Add_Marker writes through oConnection.
        New_Database()
        Set_PluginMade(C_PLUGIN_MARKER, oPlugin)
        ' The markers are inserted before LoadDataAll, so the first load already lists them. The
        ' third one, on channel C_HOLDER + 1, is there to show that a load of this channel leaves
        ' it out.
        Add_Marker("Work", Color.Red, C_HOLDER)
        Add_Marker("Holidays", Color.Blue, C_HOLDER)
        Add_Marker("Other holder's", Color.Green, C_HOLDER + 1)
        ' Show_Plugin runs before the load so that the toolbar and tree are hosted on a form the
        ' tests can search with Find.
        oHost = Show_Plugin(oPlugin)
        Quiet(Sub() oPlugin.LoadDataAll(0))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oHost.Dispose()
        Update_PluginReset()
    End Sub

    ''' <summary>A marker of the channel iChannel (its name crypted with the channel's key).</summary>
    Private Shared Sub Add_Marker(ByVal stName As String, ByVal oColor As Color, ByVal iChannel As Integer)
        ' The name is encrypted with the channel number as key, so the same name on two channels
        ' gives two different stored values.
        Dim oParam As New GesFineBdd.ParametersSQL
        oParam.Add("@Name", Encrypt(iChannel, stName))
        oParam.Add("@Color", oColor.ToArgb(), DbType.Int32)
        oParam.Add("@Channel", iChannel, DbType.Int32)
        ' Both statements run as one batch: last_insert_rowid() in the second is the SQLite id of
        ' the t_SelectMarker row just added, which links it to the channel with element 0.
        ' Assert.True stops the setup if ExecuteSQLNonQuery reports a failure.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO t_SelectMarker (name_crypt, color) VALUES (@Name, @Color);INSERT INTO r_SelectMarker (idmrk, idele, idchannel) VALUES (last_insert_rowid(), 0, @Channel);", oConnection, False, False, True, oParam))
    End Sub

    Private ReadOnly Property Tree As TreeView
        Get
            ' Read again on each use, so after a reload the tests see the tree the plugin
            ' currently returns.
            Return CType(oPlugin.ReturnControlOfItems(), TreeView)
        End Get
    End Property

    Private Function Texts() As String()
        ' Only top-level nodes are read; the markers sit at that level beside the "All markers"
        ' root.
        Return Tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
    End Function

    Private Function Node(ByVal stText As String) As TreeNode
        ' Single throws when no node or several nodes carry the text, so the names used in a test
        ' must be unique at the top level.
        Return Tree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = stText)
    End Function

    ''' <summary>Fills the marker dialog with a name; OK.</summary>
    Private Shared Function Fill_Marker(ByVal stName As String) As Action(Of Form)
        ' Builds a handler for Run_WithDialogs: it types the name into TB_Marker and presses OK on
        ' whichever dialog it is given.
        Return Sub(oForm)
                   Find(Of TextBox)(oForm, "TB_Marker").Text = stName
                   Find(Of Button)(oForm, "OK").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub Load_ListsTheChannelsMarkersByName_AllTicked_WithTheirColour()
        ' "Other holder's" is missing because its channel is C_HOLDER + 1. The names follow "All
        ' markers" in alphabetical order: Holidays before Work.
        Assert.Equal({"All markers", "Holidays", "Work"}, Texts())
        Assert.True(Tree.Nodes.Cast(Of TreeNode).All(Function(n) n.Checked))
        ' The image key is the colour's ARGB integer written as text, and the image list must hold
        ' an image under that same key.
        Assert.Equal(Color.Red.ToArgb().ToString, Node("Work").ImageKey)
        Assert.True(Tree.ImageList.Images.ContainsKey(Color.Red.ToArgb().ToString))
    End Sub

    ''' <summary>As 012 and 017 ask through the key "Marker": all ticked or not; 017's ResetData ticks all.</summary>
    <Fact>
    Public Sub HostAsksUnderItsKey_WhetherAllAreTicked_AndResetDataTicksAll()
        Dim oAsked As PluginUIInterface.IPlugin = Get_Plugin("Marker", False)
        Dim oTree As TreeView = CType(oAsked.ReturnControlOfItems(), TreeView)
        Assert.True(Treeview_CtrlAllCheckUnCheck(True, oTree.Nodes, 0))

        ' The untick is made on oPlugin's tree but is seen through oTree below, so both are the
        ' same control.
        Quiet(Sub() Node("Work").Checked = False)
        Assert.False(Treeview_CtrlAllCheckUnCheck(True, oTree.Nodes, 0))

        ' ResetData is called through the interface, as the host would call it.
        Quiet(Sub() oAsked.ResetData())
        Assert.True(Treeview_CtrlAllCheckUnCheck(True, oTree.Nodes, 0))
    End Sub

    ''' <summary>As the other parts ask through the key "Marker": the ticked markers (not the root) and their ids.</summary>
    <Fact>
    Public Sub CheckedItems_AreTheTickedMarkers_AndTheirIds()
        ' A third marker of the holder's channel; the reload gives it a node before the tick is
        ' changed.
        Add_Marker("Car", Color.Green, C_HOLDER)
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Quiet(Sub() Node("Holidays").Checked = False)

        Dim stChecked As String = Nothing
        Dim aoMarkers As Marker() = CType(Get_Plugin("Marker", False).ReturnCheckedItem(stChecked), Marker())
        ' The ticked markers come back in tree order (Car, Work), Holidays is dropped and the "All
        ' markers" root is never included.
        Assert.Equal({"Car", "Work"}, aoMarkers.Select(Function(m) m.stNameDecrypted).ToArray)
        ' The ByRef string holds the same markers' ids, in the same order, joined by commas with
        ' no spaces.
        Assert.Equal(CType(Node("Car").Tag, Marker).iIdMarker & "," & CType(Node("Work").Tag, Marker).iIdMarker, stChecked)
    End Sub

    <Fact>
    Public Sub Untick_StaysUnticked_AndNoCheckAllCheckTickEveryMarker()
        ' Unticking one marker must not be undone by the tree's handling of the root.
        Quiet(Sub() Node("Work").Checked = False)
        Assert.False(Node("Work").Checked)

        ' After NoCheck every node, root included, is unticked; AllCheck then ticks them all
        ' again.
        Quiet(Sub() Find(Of ToolStrip)(oHost, "Tool_Marker").Items("Btn_Marker_NoCheck").PerformClick())
        Assert.True(Tree.Nodes.Cast(Of TreeNode).All(Function(n) Not n.Checked))
        Quiet(Sub() Find(Of ToolStrip)(oHost, "Tool_Marker").Items("Btn_Marker_AllCheck").PerformClick())
        Assert.True(Tree.Nodes.Cast(Of TreeNode).All(Function(n) n.Checked))
    End Sub

    <Fact>
    Public Sub Add_StoresTheMarkerOfTheChannel_AndShowsItAfterAReload()
        ' Add opens the marker dialog, Fill_Marker types "Car" and presses OK, and nothing is left
        ' over from Run_WithDialogs.
        Assert.Empty(Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_Marker").Items("Btn_Marker_Add").PerformClick(), Fill_Marker("Car")))

        ' The new node is ticked at once, without a reload.
        Assert.True(Node("Car").Checked)
        ' Exactly one stored marker is linked to C_HOLDER with the name encrypted under that
        ' channel's key. The encrypted text is placed inside the SQL quotes.
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM r_SelectMarker r JOIN t_SelectMarker t ON t.idmrk = r.idmrk WHERE r.idchannel = " & C_HOLDER & " AND t.name_crypt = '" & Encrypt(C_HOLDER, "Car") & "'"))
        Quiet(Sub() oPlugin.LoadDataAll(0))
        ' After the reload, Car takes its alphabetical place ahead of Holidays.
        Assert.Equal({"All markers", "Car", "Holidays", "Work"}, Texts())
    End Sub

    <Fact>
    Public Sub Add_RefusesTheNameOfAnotherMarker()
        ' "work" differs from the stored "Work" only in case and is still refused. The message is
        ' answered with OK, and the dialog, still open, is then cancelled.
        Dim oLeft As List(Of String) = Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_Marker").Items("Btn_Marker_Add").PerformClick(),
                                                       Fill_Marker("work"), Answer(DialogResult.OK),
                                                       Sub(oForm) Find(Of Button)(oForm, "Cancel").PerformClick())
        Assert.Empty(oLeft)
        ' Still three rows across both channels, so nothing was inserted.
        Assert.Equal(3L, Scalar("SELECT COUNT(*) FROM t_SelectMarker"))
    End Sub

    <Fact>
    Public Sub Modify_RenamesTheSelectedMarker()
        ' Modify acts on the selected node, so a node must be selected before the click.
        Tree.SelectedNode = Node("Work")
        Dim stShown As String = Nothing

        Assert.Empty(Run_WithDialogs(Sub() Find(Of ToolStrip)(oHost, "Tool_Marker").Items("Btn_Marker_Modify").PerformClick(),
                                     Sub(oForm)
                                         stShown = Find(Of TextBox)(oForm, "TB_Marker").Text
                                         Fill_Marker("Job")(oForm)
                                     End Sub))

        ' The dialog opens with the marker's current name.
        Assert.Equal("Work", stShown)
        ' The row is re-encrypted under C_HOLDER's key. Node("Job") also proves the tree node was
        ' renamed in place, keeping its Marker tag.
        Assert.Equal(Encrypt(C_HOLDER, "Job"), Scalar("SELECT name_crypt FROM t_SelectMarker WHERE idmrk = " & CType(Node("Job").Tag, Marker).iIdMarker))
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheMarkerAndItsLinksAfterTheQuestion()
        Tree.SelectedNode = Node("Work")
        ' The id is read before deleting, because the node and its tag go away.
        Dim iIdMarker As Integer = CType(Node("Work").Tag, Marker).iIdMarker

        ' Delete is reached through the tree's context menu, and the confirmation is answered Yes.
        Assert.Empty(Run_WithDialogs(Sub() Tree.ContextMenuStrip.Items("TSMI_Marker_Delete").PerformClick(), Answer(DialogResult.Yes)))

        Assert.Equal({"All markers", "Holidays"}, Texts())
        ' Both the links and the marker row itself are gone.
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM r_SelectMarker WHERE idmrk = " & iIdMarker))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM t_SelectMarker WHERE idmrk = " & iIdMarker))
    End Sub

    <Fact>
    Public Sub Merge_MovesTheLinksToTheMarkerChosenInThePicker()
        Tree.SelectedNode = Node("Work")
        Dim iIdWork As Integer = CType(Node("Work").Tag, Marker).iIdMarker
        Dim iIdHolidays As Integer = CType(Node("Holidays").Tag, Marker).iIdMarker
        ' A second link of Work, to element 5, so Work has two links before the merge.
        ExecuteSQLNonQuery("INSERT INTO r_SelectMarker (idmrk, idele, idchannel) VALUES (" & iIdWork & ", 5, " & C_HOLDER & ")", oConnection, False)

        Assert.Empty(Run_WithDialogs(Sub() Tree.ContextMenuStrip.Items("TSMI_Marker_Merge").PerformClick(),
                                     Sub(oForm)
                                         ' The picker's combo is given the Holidays id, then OK,
                                         ' then the confirmation is answered Yes.
                                         Find(Of ComboBox)(oForm, "CB_Combo").SelectedValue = iIdHolidays
                                         Find(Of Button)(oForm, "OK").PerformClick()
                                     End Sub,
                                     Answer(DialogResult.Yes)))

        Assert.Equal({"All markers", "Holidays"}, Texts())
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM t_SelectMarker WHERE idmrk = " & iIdWork))
        ' Holidays now holds its own link plus the one moved from Work's element 5, hence 2.
        ' Work's first link, to element 0, would otherwise make a duplicate.
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM r_SelectMarker WHERE idmrk = " & iIdHolidays))
    End Sub

End Class
