Imports GesFineBdd.BddMod
Imports Xunit

Public Class MainSecurityPerfoTests

    ''' <summary>ReturnPlugin docks the report, fills the grouping combo and replaces the missing column layout by the default.</summary>
    <Fact>
    Public Sub ReturnPlugin_ShowsTheReportAndStoresTheDefaultColumnLayout()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oPlugin As New MainSecurityPerfo.PluginClass
            ' RunClosingDialogs closes each window the action raises and returns them, so an empty
            ' list means docking and showing the plug-in raised no message.
            Dim shown = RunClosingDialogs(Sub()
                                              oHost.Controls.Add(oPlugin.ReturnPlugin())
                                              oHost.Show()
                                          End Sub)
            Assert.Empty(shown)
            ' The nested search (Find with True) reaches the tool strip wherever it sits in the
            ' plug-in's control tree. Indexing (0) throws if no control has that name.
            Dim oGroup As ToolStripComboBox = CType(CType(oPlugin.Controls.Find("Tool_S_Perfo", True)(0), ToolStrip).Items("TSCB_S_PerfoGroup"), ToolStripComboBox)
            Assert.Equal(5, oGroup.Items.Count)
            ' The markers > and < require the default layout to be the whole text of an element in
            ' XmlDocReference, not just part of a longer value.
            Assert.Contains(">" & MainSecurityPerfo.ColumnDefault.PerfoTS & "<", XmlDocReference.OuterXml)
        End Using
    End Sub

    ''' <summary>The view returned by ReturnParametersSelected is applied back by ApplyParameters (grouping and date).</summary>
    <Fact>
    Public Sub ReturnParametersSelected_IsAppliedBackByApplyParameters()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oPlugin As New MainSecurityPerfo.PluginClass
            oHost.Controls.Add(oPlugin.ReturnPlugin())
            oHost.Show()
            Dim oForm As MainSecurityPerfo.F_SPerfo = CType(oPlugin.Controls(0), MainSecurityPerfo.F_SPerfo)
            Dim oGroup As ToolStripComboBox = CType(CType(oForm.Controls.Find("Tool_S_Perfo", True)(0), ToolStrip).Items("TSCB_S_PerfoGroup"), ToolStripComboBox)
            ' The in-progress flag is raised only around the two changes and lowered again, so
            ' ReturnParametersSelected reads the view with the flag in its normal state.
            MainSecurityPerfo.SecurityPerfoVariable.bGlobalInProgress = True
            oGroup.SelectedIndex = 2
            oForm.oDTP_DateReference.Value = New Date(2020, 3, 15)
            MainSecurityPerfo.SecurityPerfoVariable.bGlobalInProgress = False
            ' stView now holds grouping index 2 and the date 15 March 2020.
            Dim stView As String = oPlugin.ReturnParametersSelected()

            MainSecurityPerfo.SecurityPerfoVariable.bGlobalInProgress = True
            ' The controls are moved away from the saved view, so the asserts below pass only if
            ' ApplyParameters restores both values from stView.
            oGroup.SelectedIndex = 0
            oForm.oDTP_DateReference.Value = Date.Today
            MainSecurityPerfo.SecurityPerfoVariable.bGlobalInProgress = False
            Dim shown = RunClosingDialogs(Sub() oPlugin.ApplyParameters(stView))

            Assert.Empty(shown)
            Assert.Equal(2, oGroup.SelectedIndex)
            ' .Date compares the day only, since the picker's value can carry a time.
            Assert.Equal(New Date(2020, 3, 15), oForm.oDTP_DateReference.Value.Date)
        End Using
    End Sub

End Class
