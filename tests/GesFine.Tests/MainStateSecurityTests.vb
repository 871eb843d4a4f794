Imports GesFineBdd.BddMod
Imports Xunit

Public Class MainStateSecurityTests

    <Fact>
    Public Sub ReturnPlugin_BuildsTheReportWithTheSortStoredInTheSettings()
        SelectCategoryTests.New_Database()
        SetXml_KeyValue("A_State_SecuritySort", 3, MainStateSecurity.NameSub)
        Using oHost As New Form
            Dim oPlugin As New MainStateSecurity.PluginClass
            Dim shown = RunClosingDialogs(Sub()
                                              oHost.Controls.Add(oPlugin.ReturnPlugin())
                                              oHost.Show()
                                          End Sub)
            Assert.Empty(shown)
            Dim oToolStrip As ToolStrip = CType(oPlugin.Controls.Find("Tool_StateS", True)(0), ToolStrip)
            Dim oSort As ToolStripComboBox = CType(oToolStrip.Items("TSCB_StateS_Sort"), ToolStripComboBox)
            Assert.Equal(5, oSort.Items.Count)
            Assert.Equal(3, oSort.SelectedIndex)
        End Using
    End Sub

End Class
