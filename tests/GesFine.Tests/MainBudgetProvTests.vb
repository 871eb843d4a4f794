Imports System.Reflection
Imports AdvancedDataGridView
Imports Xunit

Public Class MainBudgetProvTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        GesFineBdd.BddMod.Update_PluginReset()
    End Sub

    ''' <summary>A control of the form (its WithEvents members are Friend).</summary>
    Private Shared Function Member(ByVal oForm As Object, ByVal stName As String) As Object
        Return oForm.GetType().GetProperty(stName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(oForm)
    End Function

    ''' <summary>The tree menu (M_BP_Expand / M_BP_Collapse, wired by Handler_F_BP) expands the budget grid one
    ''' level, then collapses it again.</summary>
    <Fact>
    Public Sub TreeMenu_ExpandsThenCollapsesTheBudgetGridOneLevel()
        Using oForm As New MainBudgetProv.BudgetProvisionForm
            oForm.Handler_F_BP()
            Dim oTGV As TreeGridView = GesFineBdd.BddMod.TGV_BuildTGVBP()
            CType(Member(oForm, "MainPanel"), Panel).Controls.Add(oTGV)
            Dim oTop As TreeGridNode = oTGV.Nodes.Add("Expenses")
            oTop.Nodes.Add("Food").Nodes.Add("January")

            CType(Member(oForm, "M_BP_Expand"), ToolStripMenuItem).PerformClick()
            Assert.True(oTop.IsExpanded)
            Assert.False(oTop.Nodes(0).IsExpanded)

            CType(Member(oForm, "M_BP_Collapse"), ToolStripMenuItem).PerformClick()
            Assert.False(oTop.IsExpanded)
        End Using
    End Sub

    ''' <summary>The host opens the plug-in as the main window does (Get_Plugin, ReturnPlugin, LoadDataAll) on a new
    ''' database with the holder ticked: no message, and the budget tree grid is what it hands to the other parts.</summary>
    <Fact>
    Public Sub Host_OpensItOnANewDatabase_WithItsBudgetTreeGrid()
        SelectFixture.New_Database()
        Dim oPlugin As PluginUIInterface.IPlugin = CType(GesFineBdd.BddMod.Get_Plugin("MainBudgetProv", True), PluginUIInterface.IPlugin)
        Using oHost As Form = SelectFixture.Show_Plugin(oPlugin)
            SelectFixture.Quiet(Sub() oPlugin.LoadDataAll(0))
            Assert.IsType(Of TreeGridView)(oPlugin.ReturnControlOfItems())
        End Using
    End Sub

    ''' <summary>The graph toggle (Btn_BP_Graph) shows the chart, and the host then reads the graph's criteria
    ''' (ReturnParametersSelected splits Get_GraphCriteria on its own separator).</summary>
    <Fact>
    Public Sub GraphButton_ShowsTheChart_AndTheHostReadsItsCriteria()
        SelectFixture.New_Database()
        Dim oPlugin As PluginUIInterface.IPlugin = CType(GesFineBdd.BddMod.Get_Plugin("MainBudgetProv", True), PluginUIInterface.IPlugin)
        Using oHost As Form = SelectFixture.Show_Plugin(oPlugin)
            SelectFixture.Quiet(Sub() oPlugin.LoadDataAll(0))
            Dim oForm As Control = oPlugin.ReturnPlugin().Controls(0)

            SelectFixture.Quiet(Sub() CType(Member(oForm, "Btn_BP_Graph"), ToolStripButton).PerformClick())

            Assert.True(CType(Member(oForm, "ChartControl"), Control).Visible)
            Assert.NotEmpty(oPlugin.ReturnParametersSelected())
        End Using
    End Sub

End Class
