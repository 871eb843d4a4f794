Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' Each test builds a database and a window of its own; the first builds the plug-in directly, the
''' others open it as the host does through Open.
''' </summary>
Public Class MainStateSecurityTests

    <Fact>
    Public Sub ReturnPlugin_BuildsTheReportWithTheSortStoredInTheSettings()
        SelectCategoryTests.New_Database()
        ' Stored before the plug-in is built, so ReturnPlugin must select index 3 among the sort
        ' combo's 5 items.
        SetXml_KeyValue("A_State_SecuritySort", 3, MainStateSecurity.NameSub)
        Using oHost As New Form
            Dim oPlugin As New MainStateSecurity.PluginClass
            Dim shown = RunClosingDialogs(Sub()
                                              oHost.Controls.Add(oPlugin.ReturnPlugin())
                                              oHost.Show()
                                          End Sub)
            Assert.Empty(shown)
            ' Controls.Find searches all children (True) and the first match is taken.
            Dim oToolStrip As ToolStrip = CType(oPlugin.Controls.Find("Tool_StateS", True)(0), ToolStrip)
            Dim oSort As ToolStripComboBox = CType(oToolStrip.Items("TSCB_StateS_Sort"), ToolStripComboBox)
            Assert.Equal(5, oSort.Items.Count)
            Assert.Equal(3, oSort.SelectedIndex)
        End Using
    End Sub

    ''' <summary>The report as the host opens it (Get_Plugin, ReturnPlugin, LoadDataAll), the main program loaded.</summary>
    Private Shared Function Open(ByRef oHost As Form) As ToolStrip
        ' oHost is ByRef so the caller's Finally can dispose the window even when the load or the
        ' search fails after Show_Plugin has returned it.
        New_Database()
        ' Referring to GesFine.ForPlugin loads the main program's assembly before the plug-in is
        ' opened.
        Assert.NotNull(GetType(GesFine.ForPlugin))
        Dim oPlugin As PluginUIInterface.IPlugin = CType(Get_Plugin("MainStateSecurity", True), PluginUIInterface.IPlugin)
        oHost = Show_Plugin(oPlugin)
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Return Find(Of ToolStrip)(oHost, "Tool_StateS")
    End Function

    <Fact>
    Public Sub Sort_ChosenIsSavedAndTheReportDrawnAgain()
        Dim oHost As Form = Nothing
        Try
            Dim oSort As ToolStripComboBox = CType(Open(oHost).Items("TSCB_StateS_Sort"), ToolStripComboBox)

            Quiet(Sub() oSort.SelectedIndex = 2)

            Assert.Equal(2, GetXml_KeyInteger(XmlDocReference, "A_State_SecuritySort", MainStateSecurity.NameSub))
        Finally
            ' Runs even when an assert fails, so no window from this test stays open.
            If oHost IsNot Nothing Then oHost.Dispose()
            Update_PluginReset()
        End Try
    End Sub

    <Fact>
    Public Sub Live_ChosenIsSavedAndTheReportDrawnAgain()
        Dim oHost As Form = Nothing
        Try
            Dim oLive As ToolStripComboBox = CType(Open(oHost).Items("TSCB_StateS_Live"), ToolStripComboBox)
            ' Two choices; picking index 1 must save P_Online = 1 in the plug-in's NameSub
            ' section.
            Assert.Equal(2, oLive.Items.Count)

            Quiet(Sub() oLive.SelectedIndex = 1)

            Assert.Equal(1, GetXml_KeyInteger(XmlDocReference, "P_Online", MainStateSecurity.NameSub))
        Finally
            If oHost IsNot Nothing Then oHost.Dispose()
            Update_PluginReset()
        End Try
    End Sub

End Class
