Imports GesFineBdd.BddMod
Imports Xunit

Public Class MainSecurityGainTests

    ''' <summary>The gain plug-in as the main window hosts it (ReturnPlugin in a host window, then LoadDataAll).</summary>
    Private Shared Function Show_Gain(ByVal oHost As Form, ByVal oPlugin As MainSecurityGain.PluginClass) As Form
        SelectCategoryTests.New_Database()
        Assert.Empty(RunClosingDialogs(Sub()
                                           oHost.Size = New Size(1000, 600)
                                           oHost.Controls.Add(oPlugin.ReturnPlugin())
                                           oHost.Show()
                                           oPlugin.LoadDataAll(CInt(RefreshType.All))
                                       End Sub))
        Return CType(oPlugin.Controls(0), Form)
    End Function

    Private Shared Function Item(Of T As ToolStripItem)(ByVal oForm As Form, ByVal stName As String) As T
        Return CType(CType(oForm.Controls.Find("TSMain", True)(0), ToolStrip).Items(stName), T)
    End Function

    ''' <summary>ReturnPlugin shows the gain curve first, fills the choices of the toolbar and stores the default settings.</summary>
    <Fact>
    Public Sub ReturnPlugin_ShowsTheCurveView_AndStoresTheDefaultSettings()
        Using oHost As New Form
            Dim oPlugin As New MainSecurityGain.PluginClass
            Dim oForm As Form = Show_Gain(oHost, oPlugin)
            Assert.Equal(CheckState.Checked, Item(Of ToolStripButton)(oForm, "TS_bt_Delta_Graph").CheckState)
            Assert.Equal([Enum].GetNames(GetType(GainPRGroupingBy)).Length, Item(Of ToolStripComboBox)(oForm, "TS_cbInflation").Items.Count)
            Assert.Equal([Enum].GetNames(GetType(SGDataGain)).Length, Item(Of ToolStripComboBox)(oForm, "TS_cbExtend").Items.Count)
            Assert.Equal("170", GetXml_KeyString(XmlDocReference, "stGraphXValue", "MainSecurityGain"))
            Assert.True(GetXml_KeyBoolean(XmlDocReference, MainSecurityGain.SecurityGainSetting.Parameter7Bool, "MainSecurityGain"))
        End Using
    End Sub

    ''' <summary>The host switches between the curve (1) and the grid (2): the grid panel and the toolbar follow.</summary>
    <Fact>
    Public Sub SelectSubMainPlugin_SwitchesBetweenTheCurveAndTheGrid()
        Using oHost As New Form
            Dim oPlugin As New MainSecurityGain.PluginClass
            Dim oForm As Form = Show_Gain(oHost, oPlugin)
            Dim oGridPanel As Panel = CType(oForm.Controls.Find("Panel2", True)(0), Panel)

            Assert.Empty(RunClosingDialogs(Sub() oPlugin.SelectSubMainPlugin(2)))
            Assert.Equal(2, MainSecurityGain.SecurityGainSetting.IndexOfSubPlugin)
            Assert.True(oGridPanel.Visible)
            Assert.False(Item(Of ToolStripComboBox)(oForm, "TS_cb_Min").Available)

            Assert.Empty(RunClosingDialogs(Sub() oPlugin.SelectSubMainPlugin(1)))
            Assert.Equal(1, MainSecurityGain.SecurityGainSetting.IndexOfSubPlugin)
            Assert.False(oGridPanel.Visible)
            Assert.True(Item(Of ToolStripComboBox)(oForm, "TS_cb_Min").Available)
        End Using
    End Sub

    ''' <summary>The period read by ReturnParametersSelected (the host's history) is put back by ApplyParameters.</summary>
    <Fact>
    Public Sub ReturnParametersSelected_IsAppliedBackByApplyParameters()
        Using oHost As New Form
            Dim oPlugin As New MainSecurityGain.PluginClass
            Dim oForm As Form = Show_Gain(oHost, oPlugin)
            Dim oStart As DateTimePicker = CType(oForm.Controls.Find("Tpick2", True)(0), DateTimePicker)
            Dim oEnd As DateTimePicker = CType(oForm.Controls.Find("tpick", True)(0), DateTimePicker)
            MainSecurityGain.SecurityGainVariable.bGlobalInProgress = True
            oStart.Value = New Date(2020, 3, 2)
            oEnd.Value = New Date(2020, 9, 30)
            MainSecurityGain.SecurityGainVariable.bGlobalInProgress = False
            Dim stView As String = oPlugin.ReturnParametersSelected()

            MainSecurityGain.SecurityGainVariable.bGlobalInProgress = True
            oStart.Value = New Date(2021, 1, 1)
            oEnd.Value = New Date(2021, 2, 1)
            MainSecurityGain.SecurityGainVariable.bGlobalInProgress = False
            Assert.Empty(RunClosingDialogs(Sub() oPlugin.ApplyParameters(stView)))

            Assert.Equal(New Date(2020, 3, 2), oStart.Value.Date)
            Assert.Equal(New Date(2020, 9, 30), oEnd.Value.Date)
        End Using
    End Sub

    ''' <summary>
    ''' Choosing the length of the period saves it and moves the start date back from the end date. (The curve then
    ''' reloads: the plug-ins it asks for its currency are hidden names, so that load shows the program's error message.)
    ''' </summary>
    <Fact>
    Public Sub Period_IsSaved_AndMovesTheStartDate()
        Using oHost As New Form
            Dim oPlugin As New MainSecurityGain.PluginClass
            Dim oForm As Form = Show_Gain(oHost, oPlugin)
            Dim oPeriod As ComboBox = CType(oForm.Controls.Find("d_Cmb_Month2", True)(0), ComboBox)

            RunClosingDialogs(Sub() oPeriod.SelectedValue = CInt(CalendarDateMinFromDateMax.ThreeMonths))

            Assert.Equal(CInt(CalendarDateMinFromDateMax.ThreeMonths), GetXml_KeyInteger(XmlDocReference, "XMLkey_Global_USETimeMinIndex", "MainSecurityGain"))
            Assert.Equal(Get_DateMin(CType(oForm.Controls.Find("tpick", True)(0), DateTimePicker).Value.Date, CalendarDateMinFromDateMax.ThreeMonths), CType(oForm.Controls.Find("Tpick2", True)(0), DateTimePicker).Value.Date)
        End Using
    End Sub

    ''' <summary>The saved length of the period fills the length combo, the saved end the end combo and the end date.</summary>
    <Fact>
    Public Sub SavedPeriod_FillsTheLengthAndTheEndCombos()
        Using oHost As New Form
            Dim oPlugin As New MainSecurityGain.PluginClass
            Dim oForm As Form = Show_Gain(oHost, oPlugin)
            SetXml_KeyValue("_s_WDateMinLong", CInt(CalendarDateMinFromDateMax.ThreeMonths), "MainSecurityGain")
            SetXml_KeyValue("_s_WDateMaxLong", CInt(CalendarDateMaxFromToday.Yesterday), "MainSecurityGain")

            Assert.Empty(RunClosingDialogs(Sub() oPlugin.ReloadUserInterface()))

            Assert.Equal(CInt(CalendarDateMinFromDateMax.ThreeMonths), CInt(CType(oForm.Controls.Find("d_Cmb_Month2", True)(0), ComboBox).SelectedValue))
            Assert.Equal(CInt(CalendarDateMaxFromToday.Yesterday), CInt(CType(oForm.Controls.Find("d_Cmb_Month", True)(0), ComboBox).SelectedValue))
            Assert.Equal(Date.Today.AddDays(-1), CType(oForm.Controls.Find("tpick", True)(0), DateTimePicker).Value.Date)
        End Using
    End Sub

    ''' <summary>The gain form outside the plug-in's window (no parent form): a resize of its chart shows no error.</summary>
    <Fact>
    Public Sub ChartResize_WithoutParentForm_ShowsNoError()
        Using oForm As New MainSecurityGain.F_SG
            oForm.Handler_F_SG()
            Assert.Empty(RunClosingDialogs(Sub() oForm.Controls.Find("Chart", True)(0).Width += 10))
        End Using
    End Sub

End Class
