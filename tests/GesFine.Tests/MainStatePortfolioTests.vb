Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>The portfolio statement (029) as the host shows it: the plug-in of the registry in a host window.</summary>
Public Class MainStatePortfolioTests
    Implements IDisposable

    ''' <summary>
    ''' Window that hosts the plug-in's control, so the control is created and shown as it is in the
    ''' program; it is disposed after each test.
    ''' </summary>
    Private ReadOnly oHost As New Form
    Private ReadOnly oPlugin As PluginUIInterface.IPlugin
    ''' <summary>
    ''' The report's tool strip, found once after the host is shown; the tests reach the live combo,
    ''' the column menu and the print menu through it.
    ''' </summary>
    Private ReadOnly oTool As ToolStrip

    Public Sub New()
        ' The plug-in runs inside the main program, whose ForPlugin it calls (status bar, dialogs): it is loaded.
        GetType(GesFine.ForPlugin).Assembly.GetTypes()
        SelectFixture.New_Database()
        oPlugin = Get_Plugin("MainStatePortfolio")
        Assert.NotNull(oPlugin)
        SelectFixture.Quiet(Sub()
                                oHost.Controls.Add(oPlugin.ReturnPlugin())
                                oHost.Show()
                            End Sub)
        oTool = SelectFixture.Find(Of ToolStrip)(oPlugin.ReturnPlugin(), "Tool_StatePF")
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for each test and calls Dispose after it, so every test gets the
    ''' database New_Database builds and a window of its own.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        oHost.Dispose()
        Update_PluginReset()
    End Sub

    ''' <summary>
    ''' Loads every part of the report, then takes the control the plug-in returns for its items as
    ''' the tree grid the tests check.
    ''' </summary>
    Private Function Load_Grid() As AdvancedDataGridView.TreeGridView
        SelectFixture.Quiet(Sub() oPlugin.LoadDataAll(CInt(RefreshType.All)))
        Return CType(oPlugin.ReturnControlOfItems(), AdvancedDataGridView.TreeGridView)
    End Function

    <Fact>
    Public Sub LoadDataAll_BuildsTheGridWithTheSavedColumns()
        Dim oGrid As AdvancedDataGridView.TreeGridView = Load_Grid()
        Assert.Equal(11, oGrid.Columns.Count)
        Assert.Equal(oRM.GetString("PFGrid_PFGridMktValue"), oGrid.Columns("PFGridMktValue").HeaderText)
        ' The setting holds one entry per column separated by '|', each with ';'-separated fields
        ' whose third (index 2) is the width; the first entry's width must equal the grid's first
        ' column.
        Dim astFirst As String() = GetXml_KeyString(XmlDocReference, "pfcolumn", "StatePortFolio").Split("|"c)(0).Split(";"c)
        Assert.Equal(CInt(astFirst(2)), oGrid.Columns(0).Width)
    End Sub

    <Fact>
    Public Sub ColumnWidth_IsSavedInTheSettings()
        Dim oGrid As AdvancedDataGridView.TreeGridView = Load_Grid()
        ' Widening column 3 to 133 must rewrite field 2 of entry 3 of the same setting at once.
        SelectFixture.Quiet(Sub() oGrid.Columns(3).Width = 133)
        Assert.Equal("133", GetXml_KeyString(XmlDocReference, "pfcolumn", "StatePortFolio").Split("|"c)(3).Split(";"c)(2))
    End Sub

    <Fact>
    Public Sub LiveChoice_IsSavedAndTheGridLoadedAgain()
        Load_Grid()
        ' Index 1 of the live combo must be written as live = 1 in the StatePortFolio section, and
        ' the items control is still a tree grid after the reload.
        SelectFixture.Quiet(Sub() CType(oTool.Items("TSCB_StatePF_Live"), ToolStripComboBox).SelectedIndex = 1)
        Assert.Equal(1, GetXml_KeyInteger(XmlDocReference, "live", "StatePortFolio"))
        Assert.IsType(Of AdvancedDataGridView.TreeGridView)(oPlugin.ReturnControlOfItems())
    End Sub

    <Fact>
    Public Sub ColumnReset_WritesBackTheDefaultColumnsOfTheReport()
        ' The saved default, read before it is blanked, is what the reset must write back; its 11
        ' entries match the grid's 11 columns.
        Dim stDefault As String = GetXml_KeyString(XmlDocReference, "pfcolumn", "StatePortFolio")
        Assert.Equal(11, stDefault.Split("|"c).Length)
        SetXml_KeyValue("pfcolumn", String.Empty, "StatePortFolio")
        Dim oColumn As ToolStripDropDownButton = CType(oTool.Items("TSMI_StatePFColumn"), ToolStripDropDownButton)
        SelectFixture.Quiet(Sub() oColumn.DropDownItems("TSMI_StatePFColumnReset").PerformClick())
        Assert.Equal(stDefault, GetXml_KeyString(XmlDocReference, "pfcolumn", "StatePortFolio"))
    End Sub

    <Fact>
    Public Sub ApplyParameters_ChoosesThePricesAndTheDateThatReturnParametersSelectedGivesBack()
        ' Parameters take the form section/key=value,key=value; the date is written in the
        ' database's date format.
        Dim stParameters As String = "StatePortFolio/live=1,datereference=" & FormatDate_DateToBdd(New Date(2024, 3, 15))
        SelectFixture.Quiet(Sub() oPlugin.ApplyParameters(stParameters))
        Assert.Equal(1, CType(oTool.Items("TSCB_StatePF_Live"), ToolStripComboBox).SelectedIndex)
        Assert.Equal(New Date(2024, 3, 15), CType(oPlugin.ReturnPlugin().Controls(0), MainStatePortfolio.F_StatePF).oDTP_DateReference.Value.Date)
        ' The string given back must equal the one applied, so the keys, their order and the date
        ' format all survive the round trip.
        Assert.Equal(stParameters, oPlugin.ReturnParametersSelected())
    End Sub

    <Fact>
    Public Sub PageSetup_OpensThePageSetupDialog()
        Dim oPrint As ToolStripDropDownButton = CType(oTool.Items("TSMI_Print"), ToolStripDropDownButton)
        Dim oShown As New List(Of Form)
        ' Run_WithDialogs hands each form that opens to the handler, which closes it; no message
        ' may be returned and exactly one form must have opened.
        Assert.Empty(SelectFixture.Run_WithDialogs(Sub() oPrint.DropDownItems("TSMI_PageSetup").PerformClick(), Sub(oForm)
                                                                                                                   oShown.Add(oForm)
                                                                                                                   oForm.Close()
                                                                                                               End Sub))
        Assert.Single(oShown)
    End Sub

End Class
