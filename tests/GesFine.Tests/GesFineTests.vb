Imports System.Reflection
Imports Xunit

' The main program (010): the main window shows the plug-ins through the registry, and its history steps back.
Public Class GesFineTests

    ''' <summary>
    ''' Select_PluginMain puts the plug-in's form in the main window's plug-in panel and records the visit; the
    ''' menu entry "previous" (as F_Main wires it) shows the plug-in seen before again.
    ''' </summary>
    <Fact>
    Public Sub Select_PluginMain_ShowsThePluginInTheMainWindow_AndPreviousStepsBack()
        Dim oMain As New GesFine.F_Main
        oMain.CreateControl()
        Assert.NotEqual(IntPtr.Zero, oMain.Handle)
        GesFine.SharedContext.MainForm = oMain
        Try
            GesFine.ItemRegistry.Items.Add(New String() {"Home", String.Empty})
            ' F_Main's own wiring of its menus (run at the end of its Shown handler).
            GetType(GesFine.F_Main).GetMethod("WireEventHandlers", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oMain, Nothing)

            GesFineBdd.BddMod.Select_PluginMain("SelectCategory", True, Nothing)
            Dim oFirst As Form = GesFineBdd.BddMod.Get_Plugin("SelectCategory", False).ReturnPlugin()
            Assert.Same(GesFine.ForPlugin.F_Main_Panel_MainPlugin_Return(), oFirst.Parent)
            Assert.True(oFirst.Visible)

            GesFineBdd.BddMod.Select_PluginMain("SelectLoan", True, Nothing)
            Dim oSecond As Form = GesFineBdd.BddMod.Get_Plugin("SelectLoan", False).ReturnPlugin()
            Assert.True(oSecond.Visible)
            Assert.False(oFirst.Visible)
            Assert.Equal("SelectLoan", GesFine.ItemRegistry.HistoryCurrent)

            Dim oPrevious As ToolStripMenuItem = CType(GetType(GesFine.F_Main).GetProperty("MenuEntry01", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oMain), ToolStripMenuItem)
            Assert.True(oPrevious.Enabled)
            oPrevious.PerformClick()

            Assert.Equal("SelectCategory", GesFine.ItemRegistry.HistoryCurrent)
            Assert.True(oFirst.Visible)
            Assert.False(oSecond.Visible)
        Finally
            GesFineBdd.BddMod.Update_PluginReset()
            GesFine.ItemRegistry.Items.Clear()
            GesFine.SharedContext.MainForm = Nothing
            oMain.Dispose()
        End Try
    End Sub

End Class
