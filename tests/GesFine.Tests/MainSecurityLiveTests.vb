Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The live list (023): Load_Main, run through the form's own delegate as PluginClass runs it, copies into S_MAIN
''' the S_LIVE rows of the securities ticked in the watch list (the securities panel 038, which it asks as
''' "Treeview_WatchMarket_GesFine.DLL"), newest first, and the grid shows them; a click on a sortable header orders
''' them again. (PluginClass.ReturnPlugin stops at the hidden property name GesFineMsg.Sql_DoubleBuffered.)
''' </summary>
Public Class MainSecurityLiveTests
    Implements IDisposable

    Private ReadOnly oHosts As New List(Of Form)

    ' What the tests put in the shared data sets and the plug-in table is taken out again.
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each oHost As Form In oHosts
            oHost.Dispose()
        Next
        Update_PluginReset()
        If oDataSetMain.Tables.Contains("S_MAIN") Then oDataSetMain.Tables.Remove("S_MAIN")
        If oDataSetLive.Tables.Contains("S_LIVE") Then oDataSetLive.Tables.Remove("S_LIVE")
    End Sub

    ''' <summary>S_LIVE with the securities 11, 12 (newest) and 13, the watch list 1 with 11 and 13 ticked; the list shown and loaded.</summary>
    Private Function Show_LiveList() As MainSecurityLive.F_SLive
        New_Database()
        Dim oLive As New DataTable("S_LIVE")
        oLive.Columns.Add("SECU_ID", GetType(Integer))
        oLive.Columns.Add("VALUE_ID", GetType(Integer))
        oLive.Columns.Add("DATE_GLOBAL_ORDER", GetType(Date))
        oLive.Columns.Add("SUBCLASS_ID", GetType(Integer))
        For Each stColumn As String In {"SECU_DESC", "SECU_ISIN", "SECU_CODE"}
            oLive.Columns.Add(stColumn, GetType(String))
        Next
        For Each stColumn As String In {"VALUE_LAST", "VALUE_OPEN", "VALUE_CLOSE", "VALUE_VARIATION", "VALUE_HIGH", "VALUE_LOW", "VALUE_PREVIOUS", "VALUE_VOLUME"}
            oLive.Columns.Add(stColumn, GetType(Decimal))
        Next
        oLive.Columns.Add("VALUE_DATE_LAST", GetType(Date))
        oLive.Columns.Add("STOCK_IN_P", GetType(Boolean))
        oLive.Columns.Add("ALERT", GetType(Object))
        oLive.Columns.Add("DICROUND", GetType(Integer))
        oLive.Columns.Add("DICCURRENCY", GetType(Integer))
        oLive.Rows.Add(11, 1, Date.Today.AddDays(-2), 0, "Bonds", "FR0000000011", "BND", 101.5D, 100D, 100D, 1.5D, 102D, 99D, 100D, 1000D, Date.Today, False, DBNull.Value, 2, 2)
        oLive.Rows.Add(12, 2, Date.Today, 0, "Shares", "FR0000000012", "SHR", 20D, 21D, 21D, -4.76D, 21D, 19D, 21D, 500D, Date.Today, True, DBNull.Value, 2, 2)
        oLive.Rows.Add(13, 3, Date.Today.AddDays(-1), 0, "Other", "FR0000000013", "OTH", 5D, 5D, 5D, 0D, 5D, 5D, 5D, 10D, Date.Today, DBNull.Value, DBNull.Value, 2, 2)
        If oDataSetLive.Tables.Contains("S_LIVE") Then oDataSetLive.Tables.Remove("S_LIVE")
        oDataSetLive.Tables.Add(oLive)
        If oDataSetMain.Tables.Contains("S_MAIN") Then oDataSetMain.Tables.Remove("S_MAIN")

        ' The panels the list asks for, as the main window shows them: the classification panel loaded, the securities
        ' panel given its watch list (its own load reads the lists with hidden SQL, see SelectSecurityTests).
        Dim oClass As PluginUIInterface.IPlugin = Get_Plugin("Treeview_SubClassToDisplayAll_GesFine.dll", True)
        oHosts.Add(Show_Plugin(oClass))
        Quiet(Sub() oClass.LoadDataAll(0))
        Dim oWatch As PluginUIInterface.IPlugin = Get_Plugin("Treeview_WatchMarket_GesFine.DLL", True)
        oHosts.Add(Show_Plugin(oWatch))
        Dim oList As New TreeNode("Watched") With {.Name = "1", .Tag = New SecurityList With {.iIdList = 1}, .Checked = True}
        For Each iId As Integer In {11, 12, 13}
            oList.Nodes.Add(New TreeNode(iId.ToString) With {.Name = iId.ToString, .Tag = New SecurityStock With {.iIdSecurity = iId}, .Checked = (iId <> 12)})
        Next
        CType(oWatch.ReturnControlOfItems(), TreeView).Nodes.Add(oList)

        Dim oForm As New MainSecurityLive.F_SLive
        oForm.Handler_F_SLive()
        Assert.Empty(RunClosingDialogs(Sub()
                                           oForm.Show()
                                           oForm.LoadMainDelegate.Invoke(RefreshType.All)
                                       End Sub))
        Return oForm
    End Function

    Private Shared Function IdsShown() As Integer()
        Return oDataSetMain.Tables("S_MAIN").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("SECU_ID"))).ToArray
    End Function

    <Fact>
    Public Sub LoadMain_ListsOnlyTheTickedSecuritiesOfTheWatchList_NewestFirst()
        Using oForm As MainSecurityLive.F_SLive = Show_LiveList()
            Assert.Equal({13, 11}, IdsShown())
            Dim oGrid As DataGridView = oForm.GetDataGrid()
            Assert.Equal(2, oGrid.RowCount)
            Assert.Equal("Other", oGrid.Rows(0).Cells("DGV_S_Live_f_d").Value)
            Assert.Equal(13, oGrid.Rows(0).Cells("DGV_S_Live_id_s").Value)
        End Using
    End Sub

    <Fact>
    Public Sub HeaderClick_OnASortableColumn_ReordersTheRows()
        Using oForm As MainSecurityLive.F_SLive = Show_LiveList()
            Dim oGrid As DataGridView = oForm.GetDataGrid()
            Dim iColumn As Integer = oGrid.Columns("DGV_S_Live_f_g").Index
            Dim oClick As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Assert.Empty(RunClosingDialogs(Sub() oClick.Invoke(oGrid, New Object() {New DataGridViewCellMouseEventArgs(iColumn, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})))
            Assert.Equal(SortOrder.Ascending, oGrid.Columns(iColumn).HeaderCell.SortGlyphDirection)
            ' By the variation: 13 (0 %) before 11 (1.5 %), then the other way round.
            Assert.Equal({13, 11}, IdsShown())
            Assert.Empty(RunClosingDialogs(Sub() oClick.Invoke(oGrid, New Object() {New DataGridViewCellMouseEventArgs(iColumn, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})))
            Assert.Equal(SortOrder.Descending, oGrid.Columns(iColumn).HeaderCell.SortGlyphDirection)
            Assert.Equal({11, 13}, IdsShown())
            Assert.Equal(2, oGrid.RowCount)
        End Using
    End Sub

    ''' <summary>The reset button has the panels tick everything again (038: all the list's securities) and lists them all.</summary>
    <Fact>
    Public Sub ResetButton_TicksTheWholeWatchListAgain_AndListsItAll()
        Using oForm As MainSecurityLive.F_SLive = Show_LiveList()
            Quiet(Sub() Find(Of ToolStrip)(oForm, "Tool_S_Live").Items("Btn_S_Live_Erase").PerformClick())
            Assert.Equal({12, 13, 11}, IdsShown())
            Assert.Equal(3, oForm.GetDataGrid().RowCount)
        End Using
    End Sub

    ''' <summary>The column reset asks first: answered No, the saved layout is kept.</summary>
    <Fact>
    Public Sub ColumnReset_AnsweredNo_KeepsTheSavedLayout()
        Using oForm As MainSecurityLive.F_SLive = Show_LiveList()
            SetXml_KeyValue("SLiveStock_List", "saved", "Livestock_List_GesFine.DLL")
            Dim oMenu As ToolStripMenuItem = CType(CType(Find(Of ToolStrip)(oForm, "Tool_S_Live").Items("TSMI_S_LiveColumn"), ToolStripDropDownItem).DropDownItems("TSMI_S_LiveColumnReset"), ToolStripMenuItem)

            Assert.Empty(Run_WithDialogs(Sub() oMenu.PerformClick(), Answer(DialogResult.No)))

            Assert.Equal("saved", GetXml_KeyString(XmlDocReference, "SLiveStock_List", "Livestock_List_GesFine.DLL"))
        End Using
    End Sub

    ''' <summary>The column menu opens the main program's column dialog (F_Col); a column taken out there is saved in the list's setting and hidden.</summary>
    <Fact>
    Public Sub ColumnMenu_TakesAColumnOutInTheColumnDialog_SavedAndHidden()
        Dim oMain As New GesFine.F_Main
        Try
            Using oForm As MainSecurityLive.F_SLive = Show_LiveList()
                ' The main window the dialog belongs to (made after the list's load: its status bar has no window yet).
                oMain.CreateControl()
                GesFine.SharedContext.MainForm = oMain
                Dim oGrid As DataGridView = oForm.GetDataGrid()
                ' The layout PluginClass.OpenForm writes when the saved one does not fit the grid.
                SetXml_KeyValue("SLiveStock_List", DGV_Reset_DisplayColumn(oGrid.Columns, oForm.GetHiddenIndexColumn().Index), "Livestock_List_GesFine.DLL")
                Dim oMenu As ToolStripMenuItem = CType(CType(Find(Of ToolStrip)(oForm, "Tool_S_Live").Items("TSMI_S_LiveColumn"), ToolStripDropDownItem).DropDownItems("TSMI_S_LiveColumnDisplay"), ToolStripMenuItem)
                Dim stFirst As String = Nothing
                Assert.Empty(Run_WithDialogs(Sub() oMenu.PerformClick(),
                                             Sub(oDialog As Form)
                                                 Dim oList As DataGridView = Find(Of DataGridView)(oDialog, "DGV_Column")
                                                 stFirst = oList.Rows(0).Cells("DGV_Column_f_d").Value.ToString
                                                 oList.ClearSelection()
                                                 oList.Rows(0).Selected = True
                                                 Find(Of Button)(oDialog, "Btn_ColumnDeselect").PerformClick()
                                                 Find(Of Button)(oDialog, "OK").PerformClick()
                                             End Sub))
                Dim oHidden As DataGridViewColumn = oGrid.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.HeaderText = stFirst)
                Assert.False(oHidden.Visible)
                Assert.StartsWith(Boolean.FalseString & ";", GetXml_KeyString(XmlDocReference, "SLiveStock_List", "Livestock_List_GesFine.DLL").Split("|"c)(oHidden.Index))
            End Using
        Finally
            oMain.Dispose()
            GesFine.SharedContext.MainForm = Nothing
        End Try
    End Sub

End Class
