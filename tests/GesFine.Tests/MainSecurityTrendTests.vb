Imports GesFineBdd.BddMod
Imports Xunit

Public Class MainSecurityTrendTests

    ''' <summary>
    ''' The trend form as PluginClass.Ctrl_Display builds it (graph toolbar in the lower panel, grid view first), its
    ''' combos loaded as the host's LoadDataAll does: the plug-in itself stops on the hidden name of the grid property
    ''' it sets by reflection (Messages.ap(1433802220)).
    ''' </summary>
    Private Shared Function Show_Trend(ByVal oHost As Form) As MainSecurityTrend.F_STrend
        ' The combos' tables of a form of an earlier test would still be bound to that form.
        For Each stTable As String In {"ClassificationCombo", "SecurityIndiceCombo"}
            If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
        Next
        Dim oTrend As New MainSecurityTrend.F_STrend With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill}
        oHost.Size = New Size(1000, 600)
        oHost.Controls.Add(oTrend)
        oTrend.oToolGraph = New ToolGraph.ToolGraphEx With {.Height = 25, .Dock = DockStyle.Bottom}
        C(Of SplitContainer)(oTrend, "MainSplit").Panel2.Controls.Add(oTrend.oToolGraph)
        MainSecurityTrend.SecurityTrendVariable.bGlobalInProgress = True
        C(Of ToolStripButton)(oTrend, "GrowthButton").CheckState = CheckState.Checked
        MainSecurityTrend.SecurityTrendVariable.bGlobalInProgress = False
        C(Of ZedGraph.ZedGraphControl)(oTrend, "TrendChart").Visible = False
        oTrend.oToolGraph.Visible = False
        oTrend.Handler_F_STrend()
        oTrend.Translate_F_STrend(oTrend)
        oTrend.Presentation_F_STrend(oTrend)
        oTrend.Show()
        oHost.Show()
        Application.DoEvents()
        Assert.Empty(RunClosingDialogs(Sub() oTrend.Invoke(oTrend.LoadParameterDelegate)))
        Return oTrend
    End Function

    ''' <summary>A control of the trend form by its field name (the designer's Friend fields).</summary>
    Private Shared Function C(Of T)(ByVal oTrend As MainSecurityTrend.F_STrend, ByVal stField As String) As T
        Return CType(GetType(MainSecurityTrend.F_STrend).GetProperty(stField, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(oTrend), T)
    End Function

    ''' <summary>The comparison button shows the chart and its graph toolbar in place of the growth grid, and back.</summary>
    <Fact>
    Public Sub ComparisonButton_ShowsTheChartInPlaceOfTheGrid()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oTrend = Show_Trend(oHost)
            ' The chart's data (tables Security and ModifiedTrendParameters2, engine names PS_*) is not in this
            ' program: the chart counts as up to date, so the switch redraws nothing.
            MainSecurityTrend.SecurityTrendSetting.bNeedUpdateModTrendGraph = False

            Assert.Empty(RunClosingDialogs(Sub() C(Of ToolStripButton)(oTrend, "ComparisonButton").PerformClick()))

            Assert.Equal(2, MainSecurityTrend.SecurityTrendSetting.IndexOfSubPlugin)
            Assert.True(C(Of ZedGraph.ZedGraphControl)(oTrend, "TrendChart").Visible)
            Assert.True(oTrend.oToolGraph.Visible)
            Assert.False(C(Of DataGridView)(oTrend, "TrendGrid").Visible)
            Assert.Equal(CheckState.Unchecked, C(Of ToolStripButton)(oTrend, "GrowthButton").CheckState)
        End Using
    End Sub

    ''' <summary>Choosing a security as reference index makes it the one the grid and the chart compare with.</summary>
    <Fact>
    Public Sub ReferenceIndex_IsTheChosenSecurity()
        SelectCategoryTests.New_Database()
        Assert.True(ExecuteSQLNonQuery("INSERT INTO tblSecurity (SecurityID, Code) VALUES (7, 'CAC40')", oConnection, False, False))
        Using oHost As New Form
            Dim oTrend = Show_Trend(oHost)
            Dim oCombo As ComboBox = C(Of ComboBox)(oTrend, "ReferenceIndexCombo")

            Assert.Empty(RunClosingDialogs(Sub() oCombo.SelectedIndex = oCombo.FindStringExact("CAC40")))

            Assert.Equal(7, MainSecurityTrend.SecurityTrendSetting.iIdIndiceRef)
            Assert.True(MainSecurityTrend.SecurityTrendSetting.bNeedUpdateModTrendGraph)
        End Using
    End Sub

    ''' <summary>
    ''' Choosing the length of the period saves it and moves the start date back from the end date. (The growth grid
    ''' then reloads: its tables and columns are hidden names, so that load shows the program's error message.)
    ''' </summary>
    <Fact>
    Public Sub Period_IsSaved_AndMovesTheStartDate()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oTrend = Show_Trend(oHost)
            Dim oDateMin As ComboBox = C(Of ComboBox)(oTrend, "DateMinCombo")

            RunClosingDialogs(Sub() oDateMin.SelectedValue = CInt(CalendarDateMinFromDateMax.ThreeMonths))

            Assert.Equal(CInt(CalendarDateMinFromDateMax.ThreeMonths), GetXml_KeyInteger(XmlDocReference, "CalendarDateMinFromDateMaxCombo", "MainSecurityTrend"))
            Assert.Equal(Get_DateMin(C(Of DateTimePicker)(oTrend, "EndDatePicker").Value.Date, CalendarDateMinFromDateMax.ThreeMonths), C(Of DateTimePicker)(oTrend, "StartDatePicker").Value.Date)
        End Using
    End Sub

End Class
