Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>The security charts (022): the followed-securities panel, its chart form, the gain calculator and the price dialog.</summary>
Public Class MainSecurityGraphTests
    Implements IDisposable

    Private ReadOnly oPlugin As PluginUIInterface.IPlugin
    Private ReadOnly oHost As Form

    ''' <summary>
    ''' Each test gets its own instance of this class, so each starts from a new database with the
    ''' plug-in loaded and shown. The database must exist before Get_Plugin and Show_Plugin run.
    ''' </summary>
    Public Sub New()
        New_Database()
        oPlugin = Get_Plugin("MainSecurityGraph", True)
        oHost = Show_Plugin(oPlugin)
    End Sub

    ''' <summary>
    ''' Undoes what a test may leave behind, in this order: any gain calculator windows still open,
    ''' the host window, then the plug-in table. The split table is dropped last so the next test's
    ''' chart has to read its splits again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first, because closing a form removes it from Application.OpenForms
        ' while the loop is still running.
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) TypeOf f Is MainSecurityGraph.F_CG).ToList()
            oForm.Close()
        Next
        oHost.Dispose()
        Update_PluginReset()
        ' The splits the chart read once and kept.
        If oDataSetMain.Tables.Contains("SELECT_SPLIT_FOR_GRAPH") Then oDataSetMain.Tables.Remove("SELECT_SPLIT_FOR_GRAPH")
    End Sub

    ''' <summary>A field or control of a form by its name (the designer's Friend fields).</summary>
    Private Shared Function M(Of T)(ByVal oObject As Object, ByVal stName As String) As T
        ' Instance, Public and NonPublic together reach the designer's Friend members as well as
        ' public ones.
        Dim oFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        ' Controls declared WithEvents are reached as properties in Visual Basic, so the property
        ' is tried first. Plain fields fall through to GetField. A name that matches neither gives
        ' Nothing from GetField, and the call then throws NullReferenceException.
        Dim oProperty = oObject.GetType().GetProperty(stName, oFlags)
        Return CType(If(oProperty IsNot Nothing, oProperty.GetValue(oObject), oObject.GetType().GetField(stName, oFlags).GetValue(oObject)), T)
    End Function

    ''' <summary>
    ''' Read again on every use, so it always returns the followed panel the plug-in holds at that
    ''' moment.
    ''' </summary>
    Private ReadOnly Property Follow As MainSecurityGraph.F_SFollow
        Get
            Return M(Of MainSecurityGraph.F_SFollow)(oPlugin, "oF_SFollow")
        End Get
    End Property

    ''' <summary>
    ''' Single throws if no calculator is open or if more than one is. That is why Dispose closes
    ''' every one of them between tests.
    ''' </summary>
    Private Shared Function Open_GainCalculator() As MainSecurityGraph.F_CG
        Return Application.OpenForms.OfType(Of MainSecurityGraph.F_CG).Single()
    End Function

    <Fact>
    Public Sub Select_PluginMain_ShowsTheFollowedPanelWithTheChartFormInTheMainWindow()
        ' A real main window with a handle, so that Select_PluginMain can place the plug-in in its
        ' main panel.
        Dim oMain As New GesFine.F_Main
        oMain.CreateControl()
        ' Cleared again in Finally, so later tests never see this window as the shared main form.
        GesFine.SharedContext.MainForm = oMain
        Try
            Quiet(Sub() Select_PluginMain("MainSecurityGraph", True, Nothing))

            ' The host panel's first control must be the very control that ReturnPlugin hands out,
            ' not a copy of it.
            Assert.Same(oPlugin.ReturnPlugin(), GesFine.ForPlugin.F_Main_Panel_MainPlugin_Return().Controls(0))
            Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
            ' The chart form sits in the first panel of the followed split. Its toolbar sits in
            ' the first panel of its own option split.
            Assert.Same(M(Of SplitContainer)(Follow, "Split_S_Followed1").Panel1, oGraph.Parent)
            Assert.IsType(Of ZedGraph.ZedGraphControl)(M(Of Object)(oGraph, "graphique"))
            Assert.Same(M(Of SplitContainer)(oGraph, "SplitContainerOption").Panel1, oGraph.oToolGraph.Parent)
        Finally
            GesFine.SharedContext.MainForm = Nothing
            oMain.Dispose()
        End Try
    End Sub

    ''' <summary>The followed panel with its chart form, outside the plug-in's window (no form above it): a resize of the chart throws nothing.</summary>
    <Fact>
    Public Sub GraphResize_WithTheFollowedPanelOutsideThePluginWindow_ThrowsNothing()
        Using oFollow As New MainSecurityGraph.F_SFollow
            ' A Form must have TopLevel set to False before it can be added to a control
            ' collection; otherwise WinForms throws ArgumentException.
            Dim oGraph As New MainSecurityGraph.F_SGraph With {.TopLevel = False}
            M(Of SplitContainer)(oFollow, "Split_S_Followed1").Panel1.Controls.Add(oGraph)
            oGraph.Handler_F_SGraph()
            Dim oChart As ZedGraph.ZedGraphControl = M(Of ZedGraph.ZedGraphControl)(oGraph, "graphique")
            ' OnResize is protected, so it is called through reflection. The test passes as long
            ' as no exception comes out of the resize.
            GetType(Control).GetMethod("OnResize", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oChart, {EventArgs.Empty})
        End Using
    End Sub

    <Fact>
    Public Sub OpenForm2_GainCalculator_ComputesTheGainAndTheBreakEvenPriceFromThePricesTyped()
        ' With FormType.Main, OpenForm2 opens the gain calculator as a separate open form.
        Quiet(Sub() oPlugin.OpenForm2(FormType.Main, oHost.Handle, Nothing))
        Dim oCG As MainSecurityGraph.F_CG = Open_GainCalculator()
        ' Bought at 100 and sold at 110, the gain box reads 10 followed by a percent sign. TrimEnd
        ' strips the sign before the number is parsed.
        Find(Of NumericUpDown)(oCG, "NUD_PriceBuying2").Value = 100
        Find(Of NumericUpDown)(oCG, "NUD_PriceSale").Value = 110

        Assert.Equal(10D, Decimal.Parse(Find(Of TextBox)(oCG, "TB_Gain").Text.TrimEnd("%"c)))
        Assert.Equal(110D, Decimal.Parse(Find(Of TextBox)(oCG, "TB_PriceBuyingToGain0").Text))
    End Sub

    <Fact>
    Public Sub FollowedTreeMenu_PerfoSoldBought_OpensTheGainCalculator()
        ' Clicking the menu item is enough to open the calculator; Open_GainCalculator then checks
        ' that exactly one is open.
        Quiet(Sub() M(Of ToolStripMenuItem)(Follow, "TSMI_TS_PerfoSoldBought").PerformClick())
        Assert.NotNull(Open_GainCalculator())
    End Sub

    <Fact>
    Public Sub PriceMenu_AddsThePriceTypedInTheDialogToThePriceTable()
        Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
        ' The price dialog saves under this security's id (5), which the query below filters on.
        oGraph.strSecurity = New SecurityStock With {.iIdSecurity = 5, .stName = "ACME", .iDecimalMaxPrice = 2, .iDecimalDisplayPrice = 2}
        ' Fills every price field and presses OK, then Cancel, all in the same handler for the
        ' dialog.
        Dim oType As Action(Of Form) = Sub(oDialog)
                                           Find(Of DateTimePicker)(oDialog, "DTP_Date").Value = New Date(2026, 3, 2)
                                           Find(Of NumericUpDown)(oDialog, "NUD_Opening").Value = 12
                                           Find(Of NumericUpDown)(oDialog, "NUD_Higher").Value = 13
                                           Find(Of NumericUpDown)(oDialog, "NUD_Lower").Value = 11.5D
                                           Find(Of NumericUpDown)(oDialog, "NUD_Closing").Value = 12.5D
                                           Find(Of Button)(oDialog, "OK").PerformClick()
                                           Find(Of Button)(oDialog, "Cancel").PerformClick()
                                       End Sub
        ' TSMI_UnZoom is the item that leads to the price dialog here. An empty list means no
        ' other message appeared.
        Assert.Empty(Run_WithDialogs(Sub() M(Of ToolStripMenuItem)(oGraph, "TSMI_UnZoom").PerformClick(), oType))

        ' dDate is compared as text, so the literal must use exactly the format the dialog stores.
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
        ' Only the opening price is typed. The refusal is answered with OK and the dialog is then
        ' cancelled, and the count of 0 rows shows nothing reached T_Price.
        Dim oMessages As List(Of String) = Run_WithDialogs(Sub() M(Of ToolStripMenuItem)(oGraph, "TSMI_UnZoom").PerformClick(), oType, Answer(DialogResult.OK), Sub(oDialog) Find(Of Button)(oDialog, "Cancel").PerformClick())

        Assert.Empty(oMessages)
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM T_Price"))
    End Sub

    <Fact>
    Public Sub PriceDialog_RefusesAHighBelowTheOpening_AndSavesNothing()
        Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
        oGraph.strSecurity = New SecurityStock With {.iIdSecurity = 5, .stName = "ACME", .iDecimalMaxPrice = 2, .iDecimalDisplayPrice = 2}
        Dim oType As Action(Of Form) = Sub(oDialog)
                                           Find(Of DateTimePicker)(oDialog, "DTP_Date").Value = New Date(2026, 3, 2)
                                           Find(Of NumericUpDown)(oDialog, "NUD_Opening").Value = 12
                                           ' A high of 11 below an opening of 12 is the one rule
                                           ' broken here; the low 10 and close 11 are otherwise
                                           ' consistent with it.
                                           Find(Of NumericUpDown)(oDialog, "NUD_Higher").Value = 11
                                           Find(Of NumericUpDown)(oDialog, "NUD_Lower").Value = 10
                                           Find(Of NumericUpDown)(oDialog, "NUD_Closing").Value = 11
                                           Find(Of Button)(oDialog, "OK").PerformClick()
                                       End Sub
        Dim oMessages As List(Of String) = Run_WithDialogs(Sub() M(Of ToolStripMenuItem)(oGraph, "TSMI_UnZoom").PerformClick(), oType, Answer(DialogResult.OK), Sub(oDialog) Find(Of Button)(oDialog, "Cancel").PerformClick())

        Assert.Empty(oMessages)
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM T_Price"))
    End Sub

    <Fact>
    Public Sub ApplyParameters_SetsTheStopPeriod_AndReturnParametersSelectedGivesItBackWithTheIndicatorChoices()
        ' The parameter string is the tag, a pipe, Graph, a slash, then comma-separated key=value
        ' pairs: here a stop of 7 and an RSI of 14.
        Quiet(Sub() oPlugin.ApplyParameters(strTagFGND & "|Graph/" & CstTSIndicatorDefault_STOP & "=7," & CstTSIndicatorDefault_RSI & "=14"))

        Dim stSelected As String = oPlugin.ReturnParametersSelected()
        ' Everything after the first slash, split on commas, gives one key=value pair per entry.
        Dim astCouples As String() = stSelected.Substring(stSelected.IndexOf("/"c) + 1).Split(","c)

        Assert.StartsWith(strTagFGND & "/", stSelected)
        ' All 26 pairs come back, not just the two that were applied: every indicator choice is
        ' written out.
        Assert.Equal(26, astCouples.Length)
        Assert.Contains(CstTSIndicatorDefault_STOP & "=7", astCouples)
        Assert.Contains(CstTSIndicatorDefault_RSI & "=14", astCouples)
        Assert.Contains(strTagSelectedStop & "=0", astCouples)

        ' What the history kept is given back to ApplyParameters when the user comes back.
        M(Of NumericUpDown)(Follow.oF_SGraph, "TxtVariable1").Value = 3
        ' TxtVariable1 is changed to 3 first, so reading 7 afterwards proves that the stop value
        ' was put back from the string.
        Quiet(Sub() oPlugin.ApplyParameters(stSelected))
        Assert.Equal(7D, M(Of NumericUpDown)(Follow.oF_SGraph, "TxtVariable1").Value)
    End Sub

    <Fact>
    Public Sub GroupingCombo_BuildsTheFollowedTree_WhichTheHostReadsAsTheItemsControl()
        Dim oGrouping As ToolStripComboBox = M(Of ToolStripComboBox)(Follow.oF_SGraph, "ToolStripGroupe")
        ' Before any grouping is chosen the host gets no items control.
        Assert.Null(oPlugin.ReturnControlOfItems())

        Quiet(Sub() oGrouping.SelectedIndex = 2)

        ' Choosing a grouping builds the tree. Its first column header repeats the grouping's
        ' text, and ReturnAllItems hands out that tree's own Nodes collection.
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
        ' The starting state is read first, so the test only checks that the click toggles it,
        ' whatever the default is.
        Dim bHidden As Boolean = oSplit.Panel1Collapsed

        ' OnClick is protected on Label and is raised through reflection.
        Quiet(Sub() M(Of Label)(Follow, "L_S_Followed_TS").GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(M(Of Label)(Follow, "L_S_Followed_TS"), {EventArgs.Empty}))

        Assert.Equal(Not bHidden, oSplit.Panel1Collapsed)
        ' The new collapsed state is also written to the settings under G_STR, so it is kept for
        ' the next session.
        Assert.Equal(Not bHidden, GetXml_KeyBoolean(XmlDocReference, SubNode_Splitter1_DisplayGraphInHideKey, G_STR))
    End Sub

    <Fact>
    Public Sub PriceFormatMenu_DrawsTheSecurityPricesOfTheChosenPeriodOnTheChart()
        Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
        oGraph.strSecurity = New SecurityStock With {.iIdSecurity = 5, .stName = "ACME", .iDecimalMaxPrice = 2, .iDecimalDisplayPrice = 2}
        ' Three closes: 2 and 3 March fall inside the period set below, while 1 April falls after
        ' its end.
        For Each oRow In {({"2026-03-02 00:00:00", "12.5"}), ({"2026-03-03 00:00:00", "13"}), ({"2026-04-01 00:00:00", "20"})}
            ExecuteSQLNonQuery("INSERT INTO T_Price (iIdSecurity, dDate, dbOpen, dbHigh, dbLow, dbClose) VALUES (5, '" & oRow(0) & "', 1, 1, 1, " & oRow(1) & ")", oConnection)
        Next
        M(Of DateTimePicker)(oGraph, "TxtDate2").Value = New Date(2026, 3, 31)
        M(Of DateTimePicker)(oGraph, "TxtDate1").Value = New Date(2026, 3, 1)

        ' The transactions, splits and alerts tables the chart reads next have hidden names (f.ao) that nothing loads.
        Run_WithDialogs(Sub() M(Of ToolStripMenuItem)(oGraph, "ToolStripMenuItem3").PerformClick())

        Dim oPane As ZedGraph.GraphPane = M(Of ZedGraph.ZedGraphControl)(oGraph, "graphique").MasterPane.PaneList(0)
        ' Only 12.5 and 13 are drawn; the April close of 20 is left out, and the grid shows the
        ' same two rows.
        Assert.Equal({12.5, 13.0}, Enumerable.Range(0, oPane.CurveList(0).Points.Count).Select(Function(i) oPane.CurveList(0).Points(i).Y).ToArray())
        Assert.Equal(2, M(Of DataGridView)(oGraph, "dgv_Donnees").RowCount)
    End Sub

    <Fact>
    Public Sub PriceFormatMenu_ScalesOnlyThePricesBeforeASplit()
        Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
        oGraph.strSecurity = New SecurityStock With {.iIdSecurity = 5, .stName = "ACME", .iDecimalMaxPrice = 2, .iDecimalDisplayPrice = 2}
        For Each oRow In {({"2026-03-02 00:00:00", "12.5"}), ({"2026-03-03 00:00:00", "13"})}
            ExecuteSQLNonQuery("INSERT INTO T_Price (iIdSecurity, dDate, dbOpen, dbHigh, dbLow, dbClose) VALUES (5, '" & oRow(0) & "', 1, 1, 1, " & oRow(1) & ")", oConnection)
        Next
        ' A split on 3 March with a quotient of 2, where bisrevsplit is 0.
        ExecuteSQLNonQuery("INSERT INTO SELECT_SPLIT_FOR_GRAPH (idsecurity, dDate, bisrevsplit, dquotient) VALUES (5, '2026-03-03 00:00:00', 0, 2)", oConnection)
        M(Of DateTimePicker)(oGraph, "TxtDate2").Value = New Date(2026, 3, 31)
        M(Of DateTimePicker)(oGraph, "TxtDate1").Value = New Date(2026, 3, 1)

        Run_WithDialogs(Sub() M(Of ToolStripMenuItem)(oGraph, "ToolStripMenuItem3").PerformClick())

        ' The closing prices that the price grid (dgv_Donnees, virtual) shows, oldest first.
        Dim oShown As DataTable = oDataSetMain.Tables.Cast(Of DataTable).Single(Function(t) t.TableName.EndsWith(TABLE_SUFFIX_TABLEVIEWER) AndAlso t.Columns.Contains("isSplited"))
        ' Worked through: the 2 March close of 12.5 comes before the split, so it is doubled to
        ' 25. The 3 March close of 13, on the split date itself, stays as it is.
        Assert.Equal({25.0, 13.0}, oShown.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("fClose"))).ToArray())
    End Sub

    <Fact>
    Public Sub OtherPaneCombo_RSI_DrawsTheIndicatorPaneUnderThePrices()
        Dim oGraph As MainSecurityGraph.F_SGraph = Follow.oF_SGraph
        oGraph.strSecurity = New SecurityStock With {.iIdSecurity = 5, .stName = "ACME", .iDecimalMaxPrice = 2, .iDecimalDisplayPrice = 2}
        For i As Integer = 1 To 20
            ' The closes cycle through 11, 12, 10 as i Mod 3 goes 1, 2, 0, giving twenty changing
            ' prices for the indicator to work on.
            ExecuteSQLNonQuery("INSERT INTO T_Price (iIdSecurity, dDate, dbOpen, dbHigh, dbLow, dbClose) VALUES (5, '" & FormatDate_DateToBdd(New Date(2026, 3, i)) & "', 1, 1, 1, " & (10 + (i Mod 3)) & ")", oConnection)
        Next
        M(Of DateTimePicker)(oGraph, "TxtDate2").Value = New Date(2026, 3, 31)
        M(Of DateTimePicker)(oGraph, "TxtDate1").Value = New Date(2026, 3, 1)
        ' The chart combos are filled from the saved choices (none are saved on a new database).
        SetXml_KeyValue("sPriceGraphDisplay", "0;0;0;0;0;0;0", "SGraph")
        Quiet(Sub() oPlugin.ReloadUserInterface())
        M(Of NumericUpDown)(oGraph, "TxtVariable7").Value = 5
        M(Of NumericUpDown)(oGraph, "TxtVariable8").Value = 30

        ' Choosing RSI in this combo only sets the lower pane; the menu click on the next line
        ' draws it.
        Run_WithDialogs(Sub() M(Of ComboBox)(oGraph, "CmbCouleur4").SelectedValue = CInt(PGraphOther.RSI))
        Run_WithDialogs(Sub() M(Of ToolStripMenuItem)(oGraph, "ToolStripMenuItem3").PerformClick())

        Dim oPanes = M(Of ZedGraph.ZedGraphControl)(oGraph, "graphique").MasterPane.PaneList
        ' The indicator pane is found by its Tag. Single fails if no pane, or more than one,
        ' carries that tag.
        Dim oRsi As ZedGraph.GraphPane = oPanes.Single(Function(p) CInt(p.Tag) = CInt(PGraphPrice.PANE_INDEX))
        ' Index 1 means the pane sits directly after the first pane, which is the price pane.
        Assert.Equal(1, oPanes.IndexOf(oRsi))
        Assert.NotEmpty(oRsi.CurveList)
    End Sub

End Class
