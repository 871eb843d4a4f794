Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>Budget against real (017): the plug-in as the host opens it from the registry, and its view buttons.</summary>
Public Class MainBudgetRealTests
    Implements IDisposable

    Private ReadOnly oHosts As New List(Of Form)
    Private ReadOnly oPlugin As PluginUIInterface.IPlugin

    Public Sub New()
        New_Database()
        oPlugin = Get_Plugin("MainBudgetReal", True)
        Assert.NotNull(oPlugin)
        Quiet(Sub() oHosts.Add(Show_Plugin(oPlugin)))
        Quiet(Sub() oPlugin.LoadDataAll(RefreshType.All))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oHosts.ForEach(Sub(o) o.Dispose())
        Update_PluginReset()
    End Sub

    <Fact>
    Public Sub Open_ShowsTheDesignersFormWithItsGraphAndSynthesisGrid()
        Assert.IsType(Of ZedGraph.ZedGraphControl)(Find(Of Control)(oHosts(0), "Graph_BR"))
        Assert.IsType(Of DataGridView)(Find(Of Control)(oHosts(0), "DGV_BR_Synthesis"))
        Assert.Equal("MainBudgetReal", Get_PluginRow("MainBudgetReal")(0).ToString)
    End Sub

    <Fact>
    Public Sub ViewButtons_ShowTheGraphByPeriodThenTheGridAgain()
        Dim oBar As ToolStrip = Find(Of ToolStrip)(oHosts(0), "ToolStrip1")
        Dim oGridView As ToolStripButton = CType(oBar.Items("Tbn_open"), ToolStripButton)
        Dim oPeriodView As ToolStripButton = CType(oBar.Items("Tbn_Save"), ToolStripButton)

        ' The period view's query stops with its message (Views_SendTheirQueries).
        Run_WithDialogs(Sub() oPeriodView.PerformClick())
        Assert.True(oPeriodView.Checked)
        Assert.True(Find(Of Control)(oHosts(0), "Graph_BR").Visible)
        Assert.False(Find(Of SplitContainer)(oHosts(0), "SplitContName").Visible)
        Assert.StartsWith("2", oPlugin.ReturnIndexAndDisplayNamesOfSubPlugin())

        Quiet(Sub() oGridView.PerformClick())
        Assert.True(oGridView.Checked)
        Assert.False(oPeriodView.Checked)
        Assert.True(Find(Of SplitContainer)(oHosts(0), "SplitContName").Visible)
        Assert.False(Find(Of Control)(oHosts(0), "Graph_BR").Visible)
        Assert.StartsWith("1", oPlugin.ReturnIndexAndDisplayNamesOfSubPlugin())
    End Sub

    <Fact>
    Public Sub PeriodPreset_MovesTheStartPickerAYearBeforeTheEndPicker()
        Dim oPreset As ComboBox = Find(Of ComboBox)(oHosts(0), "Cbx_dimension")
        Dim oFrom As DateTimePicker = Find(Of DateTimePicker)(oHosts(0), "Dt_Debut")
        Dim oTo As DateTimePicker = Find(Of DateTimePicker)(oHosts(0), "Dt_Fin")
        Assert.Equal([Enum].GetValues(GetType(CalendarDateMinFromDateMax)).Length, oPreset.Items.Count)

        Quiet(Sub() oPreset.SelectedValue = CInt(CalendarDateMinFromDateMax.OneYear))

        Dim dStart As Date = oTo.Value.Date.AddYears(-1)
        Assert.Equal(New Date(dStart.Year, dStart.Month, 1), oFrom.Value.Date)
    End Sub

    ''' <summary>
    ''' Each view shown sends its query when the host reloads it, and stops at the database's error: the graph by
    ''' period's reads the tables Transactions/TransactionsSplit of another schema; the graph by category's SQL is
    ''' hidden; with an account ticked in the account panel (its multi-account mode) the grid's, written for another
    ''' database (Transactions/Compte, IIf, dates unquoted), stops at its syntax (README).
    ''' </summary>
    <Fact>
    Public Sub Views_SendTheirQueries()
        Dim oBar As ToolStrip = Find(Of ToolStrip)(oHosts(0), "ToolStrip1")
        Dim Show_View As Action(Of String, String) = Sub(stButton, stError)
                                                         Run_WithDialogs(Sub() oBar.Items(stButton).PerformClick())
                                                         Dim astMessages As List(Of String) = Run_WithDialogs(Sub() oPlugin.LoadDataAll(RefreshType.All))
                                                         Assert.NotEmpty(astMessages)
                                                         Assert.All(astMessages, Sub(stMessage) Assert.Contains(stError, stMessage))
                                                     End Sub
        Show_View("Tbn_Save", "no such table: TransactionsSplit")
        Show_View("Tbn_plot", "SQL logic error")

        ' The holder's account, ticked (the account panel's own rows: no screen of this part makes them).
        MainAccountGraphTests.Add_TickedAccount()
        Dim oAccounts As New SelectAccount.PluginClass
        Set_PluginMade("SelectAccount", oAccounts)
        oHosts.Add(Show_Plugin(oAccounts))
        Quiet(Sub() oAccounts.LoadDataAll(0))

        Show_View("Tbn_open", "SQL logic error")
    End Sub

    <Fact>
    Public Sub ByCategoryPeriodView_DrawsOneFreshPaneInsideTheGraph()
        Dim oGraph As ZedGraph.ZedGraphControl = Find(Of ZedGraph.ZedGraphControl)(oHosts(0), "Graph_BR")
        Dim oBar As ToolStrip = Find(Of ToolStrip)(oHosts(0), "ToolStrip1")
        Dim oPaneBefore As ZedGraph.GraphPane = oGraph.GraphPane

        Quiet(Sub() CType(oBar.Items("Tbn_Calc"), ToolStripButton).PerformClick())

        Assert.Equal(1, oGraph.MasterPane.PaneList.Count)
        Assert.NotSame(oPaneBefore, oGraph.MasterPane.PaneList(0))
        Assert.Equal(New RectangleF(1, 1, oGraph.Width - 2, oGraph.Height - 2), oGraph.MasterPane.PaneList(0).Rect)
    End Sub

    ''' <summary>Grouped by quarter, a graph point's tooltip names the quarter of the point's month.</summary>
    <Fact>
    Public Sub QuarterTooltip_NamesTheQuarterOfThePointsMonth()
        Dim oForm As Form = Find(Of Control)(oHosts(0), "Graph_BR").FindForm()
        Dim Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each stRadio As String In {"rb_DailyDisplay", "rb_MonthDisplay", "rb_QuaterDisplay"}
            CType(oForm.GetType().GetField(stRadio, Hidden).GetValue(oForm), RadioButton).Checked = (stRadio = "rb_QuaterDisplay")
        Next
        Dim Get_Text As Func(Of Date, String) = Function(d) CStr(oForm.GetType().GetMethod("Get_TooltipTextDate", Hidden).Invoke(oForm, {CDec(d.ToOADate)}))

        Assert.EndsWith("1 - 2024", Get_Text(New Date(2024, 2, 15)))
        Assert.EndsWith("4 - 2024", Get_Text(New Date(2024, 12, 1)))
    End Sub

    ''' <summary>A party name typed in the graph's filter box, brackets and all, selects that party's id.</summary>
    <Fact>
    Public Sub PartyFilter_SelectsThePartyOfTheTypedName()
        Dim oForm As Form = Find(Of Control)(oHosts(0), "Graph_BR").FindForm()
        Dim Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim oParty As New DataTable(DbTableName.A_PARTY)
        oParty.Columns.Add(DbCol.PerID, GetType(Integer))
        oParty.Columns.Add(DbCol.REF, GetType(String))
        oParty.Rows.Add(5, "Smith")
        oParty.Rows.Add(6, "Shop [Paris]")
        oDataSetMain.Tables.Add(oParty)
        Try
            oForm.GetType().GetField("txt_FilterPartyName", Hidden).SetValue(oForm, New TextBox With {.Text = "Shop [Paris]"})
            Dim aoArgs As Object() = {String.Empty}
            Quiet(Sub() oForm.GetType().GetMethod("Get_Criteria_Where", Hidden).Invoke(oForm, aoArgs))
            Assert.Equal("6", aoArgs(0))
        Finally
            oDataSetMain.Tables.Remove(oParty)
        End Try
    End Sub

End Class
