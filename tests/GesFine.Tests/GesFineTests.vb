Imports Xunit

' The main program (010): the main window shows the plug-ins through the registry.
Public Class GesFineTests

    ''' <summary>
    ''' Select_PluginMain puts the plug-in's form in the main window's plug-in panel, in front; the next one
    ''' selected comes in front of it, and selecting the first again brings it back.
    ''' </summary>
    <Fact>
    Public Sub Select_PluginMain_ShowsThePluginFormInTheMainWindowPanel()
        Dim oMain As New GesFine.F_Main
        oMain.CreateControl()
        GesFine.SharedContext.MainForm = oMain
        Try
            Dim oPanel As Panel = GesFine.ForPlugin.F_Main_Panel_MainPlugin_Return()

            GesFineBdd.BddMod.Select_PluginMain("SelectCategory", True, Nothing)
            Dim oFirst As Form = GesFineBdd.BddMod.Get_Plugin("SelectCategory", False).ReturnPlugin()
            Assert.Same(oPanel, oFirst.Parent)
            Assert.Same(oFirst, oPanel.Controls(0))
            Assert.False(oFirst.TopLevel)

            GesFineBdd.BddMod.Select_PluginMain("SelectLoan", True, Nothing)
            Dim oSecond As Form = GesFineBdd.BddMod.Get_Plugin("SelectLoan", False).ReturnPlugin()
            Assert.Same(oSecond, oPanel.Controls(0))
            Assert.Equal("SelectLoan", GesFineBdd.BddMod.stPluginMainSelected)

            GesFineBdd.BddMod.Select_PluginMain("SelectCategory", True, Nothing)
            Assert.Same(oFirst, oPanel.Controls(0))
        Finally
            GesFineBdd.BddMod.Update_PluginReset()
            GesFine.SharedContext.MainForm = Nothing
            oMain.Dispose()
        End Try
    End Sub

End Class
