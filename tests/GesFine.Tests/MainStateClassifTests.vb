Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>The statement by classification (028) as the host shows it: its form and its chart in a host window.</summary>
Public Class MainStateClassifTests
    Implements IDisposable

    Private ReadOnly oHost As New Form With {.Size = New Size(900, 600)}
    Private ReadOnly oPlugin As PluginUIInterface.IPlugin
    Private ReadOnly oChart As Control

    Public Sub New()
        SelectFixture.New_Database()
        oPlugin = Get_Plugin("MainStateClassif")
        Assert.NotNull(oPlugin)
        ' Showing it loads it when no load is in progress (its combos' events, which may come a moment later): the load
        ' then stops with its own message at the member written in no file (README, 028); no other message is shown.
        Assert.All(SelectFixture.Run_WithDialogs(Sub()
                                                     oHost.Controls.Add(oPlugin.ReturnPlugin())
                                                     oPlugin.ReturnPlugin().Dock = DockStyle.Fill
                                                     oHost.Show()
                                                     Dim dEnd As Date = Date.Now.AddSeconds(1)
                                                     While Date.Now < dEnd
                                                         Application.DoEvents()
                                                     End While
                                                 End Sub), Sub(stMessage) Assert.StartsWith(S_PluginName & "  Object reference not set", stMessage))
        oChart = CType(oPlugin.ReturnControlOfItems(), Control)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oHost.Dispose()
        Update_PluginReset()
    End Sub

    <Fact>
    Public Sub Copy_CopiesTheChartAndSaysSo()
        Dim stMessage As String = Nothing
        Dim oCopy As ToolStripItem = oChart.ContextMenuStrip.Items("CopyMenuItem")
        Assert.Empty(SelectFixture.Run_WithDialogs(Sub() oCopy.PerformClick(), Sub(oForm)
                                                                                 stMessage = oForm.Text
                                                                                 SelectFixture.Answer(DialogResult.OK)(oForm)
                                                                             End Sub))
        Assert.Equal(oRM.GetString("A_SMSCMenu_Copy"), stMessage)
    End Sub

    <Fact>
    Public Sub Load_FindsTheClassificationPanelUnderTheFolderPathItAsks()
        ' LoadMain asks the panel of the classifications (034) as the run folder joined with its name.
        Assert.IsType(Of SelectClassification.PluginClass)(Get_Plugin(IO.Path.Combine(GesFineBdd.BddMod.oPlugin.Info.DirectoryPath, S_PluginNameStateC), True))
    End Sub

End Class
