Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>The security charts (022): the followed-securities panel, its chart form, the gain calculator and the price dialog.</summary>
Public Class MainSecurityGraphTests
    Implements IDisposable

    Private ReadOnly oPlugin As PluginUIInterface.IPlugin
    Private ReadOnly oHost As Form

    Public Sub New()
        New_Database()
        oPlugin = Get_Plugin("MainSecurityGraph", True)
        oHost = Show_Plugin(oPlugin)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) TypeOf f Is MainSecurityGraph.F_CG).ToList()
            oForm.Close()
        Next
        oHost.Dispose()
        Update_PluginReset()
    End Sub

    ''' <summary>A field or control of a form by its name (the designer's Friend fields).</summary>
    Private Shared Function M(Of T)(ByVal oObject As Object, ByVal stName As String) As T
        Dim oFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim oProperty = oObject.GetType().GetProperty(stName, oFlags)
        Return CType(If(oProperty IsNot Nothing, oProperty.GetValue(oObject), oObject.GetType().GetField(stName, oFlags).GetValue(oObject)), T)
    End Function

    Private ReadOnly Property Follow As MainSecurityGraph.F_SFollow
        Get
            Return M(Of MainSecurityGraph.F_SFollow)(oPlugin, "oF_SFollow")
        End Get
    End Property

    Private Shared Function Open_GainCalculator() As MainSecurityGraph.F_CG
        Return Application.OpenForms.OfType(Of MainSecurityGraph.F_CG).Single()
    End Function

    <Fact>
    Public Sub Select_PluginMain_ShowsTheFollowedPanelWithTheChartFormInTheMainWindow()
        Dim oMain As New GesFine.F_Main
        oMain.CreateControl()
        GesFine.SharedContext.MainForm = oMain
        Try
            Quiet(Sub() Select_PluginMain("MainSecurityGraph", True, Nothing))

            Assert.Same(oPlugin.ReturnPlugin(), GesFine.ForPlugin.F_Main_Panel_MainPlugin_Return().Controls(0))
            Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
            Assert.Same(M(Of SplitContainer)(Follow, "Split_S_Followed1").Panel1, oGraph.Parent)
            Assert.IsType(Of ZedGraph.ZedGraphControl)(M(Of Object)(oGraph, "graphique"))
            Assert.Same(M(Of SplitContainer)(oGraph, "SplitContainerOption").Panel1, oGraph.oToolGraph.Parent)
        Finally
            GesFine.SharedContext.MainForm = Nothing
            oMain.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub OpenForm2_GainCalculator_ComputesTheGainAndTheBreakEvenPriceFromThePricesTyped()
        Quiet(Sub() oPlugin.OpenForm2(FormType.Main, oHost.Handle, Nothing))
        Dim oCG As MainSecurityGraph.F_CG = Open_GainCalculator()
        Find(Of NumericUpDown)(oCG, "NUD_PriceBuying2").Value = 100
        Find(Of NumericUpDown)(oCG, "NUD_PriceSale").Value = 110

        Assert.Equal(10D, Decimal.Parse(Find(Of TextBox)(oCG, "TB_Gain").Text.TrimEnd("%"c)))
        Assert.Equal(110D, Decimal.Parse(Find(Of TextBox)(oCG, "TB_PriceBuyingToGain0").Text))
    End Sub

    <Fact>
    Public Sub FollowedTreeMenu_PerfoSoldBought_OpensTheGainCalculator()
        Quiet(Sub() M(Of ToolStripMenuItem)(Follow, "TSMI_TS_PerfoSoldBought").PerformClick())
        Assert.NotNull(Open_GainCalculator())
    End Sub

    <Fact>
    Public Sub PriceMenu_AddsThePriceTypedInTheDialogToThePriceTable()
        Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
        oGraph.strSecurity = New SecurityStock With {.iIdSecurity = 5, .stName = "ACME", .iDecimalMaxPrice = 2, .iDecimalDisplayPrice = 2}
        Dim oType As Action(Of Form) = Sub(oDialog)
                                           Find(Of DateTimePicker)(oDialog, "DTP_Date").Value = New Date(2026, 3, 2)
                                           Find(Of NumericUpDown)(oDialog, "NUD_Opening").Value = 12
                                           Find(Of NumericUpDown)(oDialog, "NUD_Higher").Value = 13
                                           Find(Of NumericUpDown)(oDialog, "NUD_Lower").Value = 11.5D
                                           Find(Of NumericUpDown)(oDialog, "NUD_Closing").Value = 12.5D
                                           Find(Of Button)(oDialog, "OK").PerformClick()
                                           Find(Of Button)(oDialog, "Cancel").PerformClick()
                                       End Sub
        Assert.Empty(Run_WithDialogs(Sub() M(Of ToolStripMenuItem)(oGraph, "TSMI_UnZoom").PerformClick(), oType))

        Assert.Equal(12.5D, Convert.ToDecimal(Scalar("SELECT dbClose FROM T_Price WHERE iIdSecurity = 5 AND dDate = '2026-03-02 00:00:00'")))
    End Sub

    <Fact>
    Public Sub PriceDialog_RefusesAPriceWithoutClosing_AndSavesNothing()
        Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
        oGraph.strSecurity = New SecurityStock With {.iIdSecurity = 5, .stName = "ACME", .iDecimalMaxPrice = 2, .iDecimalDisplayPrice = 2}
        Dim oType As Action(Of Form) = Sub(oDialog)
                                           Find(Of NumericUpDown)(oDialog, "NUD_Opening").Value = 12
                                           Find(Of Button)(oDialog, "OK").PerformClick()
                                       End Sub
        Dim oMessages As List(Of String) = Run_WithDialogs(Sub() M(Of ToolStripMenuItem)(oGraph, "TSMI_UnZoom").PerformClick(), oType, Answer(DialogResult.OK), Sub(oDialog) Find(Of Button)(oDialog, "Cancel").PerformClick())

        Assert.Empty(oMessages)
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM T_Price"))
    End Sub

    <Fact>
    Public Sub ApplyParameters_SetsTheStopPeriod_AndReturnParametersSelectedGivesItBackWithTheIndicatorChoices()
        Quiet(Sub() oPlugin.ApplyParameters(strTagFGND & "|Graph/" & CstTSIndicatorDefault_STOP & "=7," & CstTSIndicatorDefault_RSI & "=14"))

        Dim astCouples As String() = oPlugin.ReturnParametersSelected().Split(";"c)

        Assert.Equal(26, astCouples.Length)
        Assert.Contains(CstTSIndicatorDefault_STOP & "=7", astCouples)
        Assert.Contains(CstTSIndicatorDefault_RSI & "=14", astCouples)
        Assert.Contains(strTagSelectedStop & "=0", astCouples)
    End Sub

    <Fact>
    Public Sub GroupingCombo_BuildsTheFollowedTree_WhichTheHostReadsAsTheItemsControl()
        Dim oGrouping As ToolStripComboBox = M(Of ToolStripComboBox)(Follow.oF_SGraph, "ToolStripGroupe")
        Assert.Null(oPlugin.ReturnControlOfItems())

        Quiet(Sub() oGrouping.SelectedIndex = 2)

        Dim oTree As AdvancedDataGridView.TreeGridView = Assert.IsType(Of AdvancedDataGridView.TreeGridView)(oPlugin.ReturnControlOfItems())
        Assert.Equal(oGrouping.SelectedItem.ToString(), oTree.Columns(0).HeaderText)
        Assert.Same(oTree.Nodes, oPlugin.ReturnAllItems())
    End Sub

    <Fact>
    Public Sub ReloadUserInterface_TranslatesTheFollowedPanelAndItsMenu()
        Quiet(Sub() oPlugin.ReloadUserInterface())

        Assert.Equal("Expand", M(Of ToolStripMenuItem)(Follow, "TSMI_TS_Expand").Text)
        Assert.Equal("Followed securities", M(Of Label)(Follow, "L_S_Followed_TS").Text)
    End Sub

    <Fact>
    Public Sub FollowedTitleClick_HidesTheChartZone_AndKeepsTheChoiceInTheSettings()
        Dim oSplit As SplitContainer = M(Of SplitContainer)(Follow, "Split_S_Followed1")
        Dim bHidden As Boolean = oSplit.Panel1Collapsed

        Quiet(Sub() M(Of Label)(Follow, "L_S_Followed_TS").GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(M(Of Label)(Follow, "L_S_Followed_TS"), {EventArgs.Empty}))

        Assert.Equal(Not bHidden, oSplit.Panel1Collapsed)
        Assert.Equal(Not bHidden, GetXml_KeyBoolean(XmlDocReference, SubNode_Splitter1_DisplayGraphInHideKey, G_STR))
    End Sub

End Class
