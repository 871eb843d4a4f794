Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The print profiles (F_Prt) and the column chooser (F_Col) of the main program, opened through ForPlugin as the
''' plug-ins open them (023: Run_SubStaticFromPlugin on GesFine.exe's ForPlugin), on a new database.
''' </summary>
Public Class PrintColumnTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets its own main form,
    ''' and Dispose frees it.
    ''' </summary>
    Private ReadOnly oMain As New GesFine.F_Main

    Public Sub New()
        ' The new database is made before the form is touched, so the constructor's later steps
        ' and every test work on it.
        New_Database()
        oMain.CreateControl()
        ' The form becomes the shared main form only after its control is created, and Dispose
        ' clears it again so that no later test sees this instance.
        GesFine.SharedContext.MainForm = oMain
    End Sub

    ''' <summary>
    ''' Teardown undoes the constructor: the form is disposed and unset as the shared main form,
    ''' then Update_PluginReset runs before the next test's constructor.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        oMain.Dispose()
        GesFine.SharedContext.MainForm = Nothing
        Update_PluginReset()
    End Sub

    Private Shared Sub Run_ForPlugin(ByVal stMethod As String, ByVal ParamArray aoArgs() As Object)
        ' The executable's path is built from the folder of the assembly that holds ForPlugin, and
        ' the static method named by stMethod in GFForPluginClass is then run with aoArgs.
        Run_SubStaticFromPlugin(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(GesFine.ForPlugin).Assembly.Location), GFExeName), GFForPluginClass, stMethod, aoArgs)
    End Sub

    ''' <summary>
    ''' Each call makes a fresh, unhosted grid whose four columns have the same name and header; the
    ''' chooser test finds Note and Category by these names.
    ''' </summary>
    Private Shared Function New_Grid() As DataGridView
        Dim oGrid As New DataGridView
        For Each stName As String In {"Date", "Amount", "Note", "Category"}
            oGrid.Columns.Add(stName, stName)
        Next
        Return oGrid
    End Function

    ''' <summary>
    ''' A profile saved in one opening is listed in the next; each opening starts as after a start of the program, the
    ''' profiles in the database only (the session load that reads them, F_Login.LoginFlow.vb, stops earlier).
    ''' </summary>
    <Fact>
    Public Sub PrintProfiles_OpenWithNoMessage_AndListThePluginsSavedProfiles()
        Dim oGrid As DataGridView = New_Grid()
        Dim stLive As String = "Livestock_List_GesFine.DLL"
        ' The cached profile table is dropped so that the opening must read the profiles back from
        ' the database.
        If oDataSetMain.Tables.Contains(C_PrtProfile) Then oDataSetMain.Tables.Remove(C_PrtProfile)
        Dim oOpen As Action = Sub() Run_ForPlugin("F_Prt_ShowDialog", oMain.Handle, stLive, "Live", oGrid.Columns, PrintingProfiles_GetItemChecked(Nothing))

        ' Run_WithDialogs runs oOpen, passes the dialog it shows to the handler, and returns the
        ' messages shown, which must be none.
        Assert.Empty(Run_WithDialogs(oOpen, Sub(oDialog As Form)
                                                Find(Of ToolStrip)(oDialog, "ProfileToolStrip").Items("AddProfileButton").PerformClick()
                                                Dim oTree As TreeView = Find(Of TreeView)(oDialog, "ProfileTree")
                                                ' The label edit is ended with cancel, then the text
                                                ' is set directly.
                                                oTree.SelectedNode.EndEdit(True)
                                                oTree.SelectedNode.Text = "Monthly"
                                                Find(Of Button)(oDialog, "SaveButton").PerformClick()
                                                oDialog.Close()
                                            End Sub))
        ' The table is dropped again after the save, so the second opening lists what the save
        ' wrote and not the rows left by the first opening.
        If oDataSetMain.Tables.Contains(C_PrtProfile) Then oDataSetMain.Tables.Remove(C_PrtProfile)
        Dim astListed As String() = Nothing
        Assert.Empty(Run_WithDialogs(oOpen, Sub(oDialog As Form)
                                                ' Only the tree's top-level nodes are read.
                                                astListed = Find(Of TreeView)(oDialog, "ProfileTree").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
                                                oDialog.Close()
                                            End Sub))

        ' The database is new, so the single saved profile is the only one listed.
        Assert.Equal({"Monthly"}, astListed)
    End Sub

    ''' <summary>
    ''' A column chosen for a new profile, its content picked in the list as a user picks it, first edit after opening (it
    ''' showed two messages under Mono): the profile saved keeps it, read when the dialog is opened again.
    ''' </summary>
    <Fact>
    Public Sub PrintProfile_ContentPickedInTheList_IsTheColumnsContent()
        If oDataSetMain.Tables.Contains(C_PrtProfile) Then oDataSetMain.Tables.Remove(C_PrtProfile)
        ' New_Grid runs each time oOpen runs, so each opening gets its own columns.
        Dim oOpen As Action = Sub() Run_ForPlugin("F_Prt_ShowDialog", oMain.Handle, "Livestock_List_GesFine.DLL", "Live", New_Grid().Columns, PrintingProfiles_GetItemChecked(Nothing))
        Assert.Empty(Run_WithDialogs(oOpen, Sub(oDialog As Form)
                                                Find(Of ToolStrip)(oDialog, "ProfileToolStrip").Items("AddProfileButton").PerformClick()
                                                Find(Of TreeView)(oDialog, "ProfileTree").SelectedNode.EndEdit(True)
                                                Find(Of DataGridView)(oDialog, "AvailableColumnsGrid").Rows(0).Selected = True
                                                ' The new profile starts with no printed columns, so
                                                ' the moved column becomes row 0 of the printed
                                                ' grid, the row that is read back later.
                                                Find(Of Button)(oDialog, "SelectColumnButton").PerformClick()
                                                ' The content is picked through the cell's editor,
                                                ' with the enum passed as its Integer value.
                                                SelectFixture.Choose(Find(Of DataGridView)(oDialog, "PrintedColumnsGrid").Rows(0).Cells("PrintContentColumn"), Sub(c) c.SelectedValue = CInt(PrintContent.Duration))
                                                Find(Of Button)(oDialog, "SaveButton").PerformClick()
                                                oDialog.Close()
                                            End Sub))
        ' The table is dropped again, so the reopened dialog reads the saved profile.
        If oDataSetMain.Tables.Contains(C_PrtProfile) Then oDataSetMain.Tables.Remove(C_PrtProfile)
        Dim oContent As Object = Nothing
        Assert.Empty(Run_WithDialogs(oOpen, Sub(oDialog As Form)
                                                ' The row's Tag holds the column's parameters.
                                                ' Because oContent is an Object, the check at the
                                                ' end passes only if the stored value is a boxed
                                                ' PrintContent and not a plain Integer.
                                                oContent = CType(Find(Of DataGridView)(oDialog, "PrintedColumnsGrid").Rows(0).Tag, PrintingColumnParameters).oPrintcontent
                                                oDialog.Close()
                                            End Sub))

        Assert.Equal(PrintContent.Duration, oContent)
    End Sub

    ''' <summary>Note taken out and Category moved up in the chooser: after OK the grid shows Date, Category, Amount.</summary>
    <Fact>
    Public Sub ColumnChooser_OK_ShowsTheColumnsInTheChosenOrder()
        Dim oGrid As DataGridView = New_Grid()
        Dim oHost As New Form
        oHost.Controls.Add(oGrid)
        ' The grid sits on a shown form, as a board's grid does while the chooser edits it.
        oHost.Show()
        Try
            Dim oBoard As New ListColumns With {.stPluginName = "Livestock_List_GesFine.DLL", .stBoardName = "Live", .oColumns = {oGrid.Columns}, .stKeyRegistry = "PrintColumnTests",
                                                .stColumnSetting = DGV_Reset_DisplayColumn(oGrid.Columns, -1), .iColumnBeginIndexAlwaysInvisible = -1}
            ' The board is stored under key 0, the same key passed to F_Col_ShowDialog.
            Dim oBoards As New SortedList From {{0, oBoard}}
            Assert.Empty(Run_WithDialogs(Sub() Run_ForPlugin("F_Col_ShowDialog", oMain.Handle, oBoards, 0),
                                         Sub(oDialog As Form)
                                             Dim oList As DataGridView = Find(Of DataGridView)(oDialog, "DGV_Column")
                                             ' oRow finds a chooser row by the column name in
                                             ' DGV_Column_f_d; First throws if no row matches.
                                             Dim oRow As Func(Of String, DataGridViewRow) = Function(st) oList.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("DGV_Column_f_d").Value) = st)
                                             ' The selection is cleared so that only Note is taken
                                             ' out.
                                             oList.ClearSelection()
                                             oRow("Note").Selected = True
                                             Find(Of Button)(oDialog, "Btn_ColumnDeselect").PerformClick()
                                             ' Category is made the current cell before Up is
                                             ' pressed.
                                             oList.CurrentCell = oRow("Category").Cells("DGV_Column_f_d")
                                             Find(Of Button)(oDialog, "Btn_ColumnUp").PerformClick()
                                             Find(Of Button)(oDialog, "OK").PerformClick()
                                         End Sub))

            ' The start is Date, Amount, Note, Category; taking out Note gives Date, Amount,
            ' Category, and moving Category up gives Date, Category, Amount. Only visible columns
            ' are compared, sorted by DisplayIndex.
            Assert.Equal({"Date", "Category", "Amount"}, oGrid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.Name).ToArray)
        Finally
            ' The host is disposed in Finally, so a failed assertion does not leave the form open;
            ' disposing it also disposes the grid it holds.
            oHost.Dispose()
        End Try
    End Sub

End Class
