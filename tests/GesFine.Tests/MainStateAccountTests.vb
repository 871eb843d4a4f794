Imports GesFineBdd.BddMod
Imports Xunit

Public Class MainStateAccountTests

    <Fact>
    Public Sub DisplayChoice_OffersNarrowAndWideAndSavesTheChoice()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oPlugin As New MainStateAccount.PluginClass
            Dim shown = RunClosingDialogs(Sub()
                                              oHost.Controls.Add(oPlugin.ReturnPlugin())
                                              oHost.Show()
                                          End Sub)
            Assert.Empty(shown)
            Dim oToolStrip As ToolStrip = CType(oPlugin.Controls.Find("Tool_StateA", True)(0), ToolStrip)
            Dim oDisplay As ToolStripComboBox = CType(oToolStrip.Items("TSCB_StateDisplay"), ToolStripComboBox)
            Assert.Equal(2, oDisplay.Items.Count)
            Assert.Equal(0, oDisplay.SelectedIndex)
            shown = RunClosingDialogs(Sub() oDisplay.SelectedIndex = 1)
            Assert.Empty(shown)
            Assert.Equal(1, GetXml_KeyInteger(XmlDocReference, "Account", MainStateAccount.StateAVariable.PluginNameMain))
        End Using
    End Sub

End Class
