Imports System.Reflection
Imports AdvancedDataGridView
Imports Xunit

Public Class MainBudgetProvTests

    ''' <summary>A control of the form (its WithEvents members are Friend).</summary>
    Private Shared Function Member(ByVal oForm As Object, ByVal stName As String) As Object
        Return oForm.GetType().GetProperty(stName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(oForm)
    End Function

    ''' <summary>The tree menu (ChartMenuItemTwo / ChartMenuItemOne, wired by Handler_F_BP) expands the budget grid one
    ''' level, then collapses it again.</summary>
    <Fact>
    Public Sub TreeMenu_ExpandsThenCollapsesTheBudgetGridOneLevel()
        Using oForm As New MainBudgetProv.BudgetProvisionForm
            oForm.Handler_F_BP()
            Dim oTGV As TreeGridView = GesFineBdd.BddMod.TGV_BuildTGVBP()
            CType(Member(oForm, "MainPanel"), Panel).Controls.Add(oTGV)
            Dim oTop As TreeGridNode = oTGV.Nodes.Add("Expenses")
            oTop.Nodes.Add("Food").Nodes.Add("January")

            CType(Member(oForm, "ChartMenuItemTwo"), ToolStripMenuItem).PerformClick()
            Assert.True(oTop.IsExpanded)
            Assert.False(oTop.Nodes(0).IsExpanded)

            CType(Member(oForm, "ChartMenuItemOne"), ToolStripMenuItem).PerformClick()
            Assert.False(oTop.IsExpanded)
        End Using
    End Sub

End Class
