Imports GesFineBdd
Imports GesFineBdd.BddMod

''' <summary>
''' The account graph screen: the balance (or the movements) of the accounts ticked in the account panel between two
''' dates, by day, week or month, drawn with ZedGraph; the plug-in docks the 040 graph toolbar under it.
''' </summary>
Public Class AccountGraphForm
    Inherits Form

    ''' <summary>
    ''' Every handler in this class checks this field for Nothing before calling it, so until
    ''' something outside assigns the toolbar, the chart's resize, mouse and zoom events reach only
    ''' ZedGraph.
    ''' </summary>
    Public oToolGraph As ToolGraph.ToolGraphEx

    ''' <summary>
    ''' FixedPanel.Panel1 keeps the criteria strip at its height when the form is resized, so only
    ''' the chart grows or shrinks.
    ''' </summary>
    Private ReadOnly GraphSplitter As New SplitContainer With {.Orientation = Orientation.Horizontal, .FixedPanel = FixedPanel.Panel1, .Dock = DockStyle.Fill}
    Private ReadOnly Flp_Criteria As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = True}
    Private ReadOnly CB_DateMin As New ComboBox With {.Name = "CB_DateMin", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 110}
    Private ReadOnly DTP_DateMin As New DateTimePicker With {.Name = "DTP_DateMin", .Format = DateTimePickerFormat.Short, .Width = 100}
    Private ReadOnly CB_DateMax As New ComboBox With {.Name = "CB_DateMax", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 110}
    Private ReadOnly DTP_DateMax As New DateTimePicker With {.Name = "DTP_DateMax", .Format = DateTimePickerFormat.Short, .Width = 100}
    Private ReadOnly CB_Data As New ComboBox With {.Name = "CB_Data", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 110}
    Private ReadOnly CB_Grouping As New ComboBox With {.Name = "CB_Grouping", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 90}
    Private ReadOnly CB_Live As New ComboBox With {.Name = "CB_Live", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 90}
    Private ReadOnly ChkB_GlobalCurveOnly As New CheckBox With {.Name = "ChkB_GlobalCurveOnly", .AutoSize = True}
    Private ReadOnly Btn_TC_Erase As New Button With {.Name = "Btn_TC_Erase", .AutoSize = True}
    Private ReadOnly Zed_Graph As New ZedGraph.ZedGraphControl With {.Name = "Zed_Graph", .Dock = DockStyle.Fill}
    Private ReadOnly HelpProvider As New HelpProvider

    ''' <summary>
    ''' These delegate types and the fields below let code outside the form call its private
    ''' loaders, translation and reset through this instance; the constructor points each field at
    ''' its own method.
    ''' </summary>
    Public Delegate Sub LoadParameterDelegateType()
    Public Delegate Sub LoadMainDelegateType(ByVal oRefreshType As RefreshType)
    Public Delegate Function FormDelegateType(ByVal oF_AGM As AccountGraphForm) As Boolean
    Public Delegate Sub EnableMultiAccountDelegateType()
    Public Delegate Sub ClickDelegateType(ByVal sender As Object, ByVal e As EventArgs)

    Public LoadParameterDelegate As LoadParameterDelegateType
    Public LoadMainDelegate As LoadMainDelegateType
    Public Translate_F_AGMDelegate As FormDelegateType
    Public Presentation_F_AGMDelegate As FormDelegateType
    Public EnableMultiAccountDelegate As EnableMultiAccountDelegateType
    Public Btn_TC_Erase_ClickDelegate As ClickDelegateType

    ''' <summary>
    ''' The event handlers are not attached here but in Handler_F_AGM, so the LoadParameter call at
    ''' the end of the constructor fills the date criteria without drawing anything.
    ''' </summary>
    Public Sub New()
        ' The order of this array is the order in which the flow panel lays the criteria out,
        ' wrapping to a new row when the strip is too narrow.
        Flp_Criteria.Controls.AddRange(New Control() {CB_DateMin, DTP_DateMin, CB_DateMax, DTP_DateMax, CB_Data, CB_Grouping, CB_Live, ChkB_GlobalCurveOnly, Btn_TC_Erase})
        GraphSplitter.Panel1.Controls.Add(Flp_Criteria)
        GraphSplitter.Panel2.Controls.Add(Zed_Graph)
        Controls.Add(GraphSplitter)
        GraphSplitter.SplitterDistance = 60
        LoadParameterDelegate = AddressOf LoadParameter
        LoadMainDelegate = AddressOf LoadMain
        Translate_F_AGMDelegate = AddressOf Translate_F_AGM
        Presentation_F_AGMDelegate = AddressOf Presentation_F_AGM
        EnableMultiAccountDelegate = AddressOf EnableMultiAccount
        Btn_TC_Erase_ClickDelegate = AddressOf Btn_TC_Erase_Click
        ' The multi-account setting is read before anything is drawn, because Get_AccountsChecked
        ' trims the account list by it.
        AccountGraphSetting.EnableMultiAccount = GetXml_KeyBoolean(XmlDocReference, "AccountGraphEnableMultiAccount", "")
        LoadParameter()
    End Sub

    Public Function GetGraphSplitter() As SplitContainer
        Return GraphSplitter
    End Function

    Public Function GetGlobalCurveOnlyCheckBox() As CheckBox
        Return ChkB_GlobalCurveOnly
    End Function

    Public Function GetHelpProvider() As HelpProvider
        Return HelpProvider
    End Function

    Public Function GetGraphDateMinCombo() As ComboBox
        Return CB_DateMin
    End Function

    Public Function GetGraphDateMaxCombo() As ComboBox
        Return CB_DateMax
    End Function

    Public Function GetGraphDateMinPicker() As DateTimePicker
        Return DTP_DateMin
    End Function

    Public Function GetGraphDateMaxPicker() As DateTimePicker
        Return DTP_DateMax
    End Function

    Public Function GetDataCombo() As ComboBox
        Return CB_Data
    End Function

    Public Function GetGroupingCombo() As ComboBox
        Return CB_Grouping
    End Function

    Public Function GetLiveCombo() As ComboBox
        Return CB_Live
    End Function

    Public Function GetGraphControl() As ZedGraph.ZedGraphControl
        Return Zed_Graph
    End Function

    ''' <summary>A criterion changed by the user redraws the graph.</summary>
    Public Sub Handler_F_AGM()
        ' The date combos first recompute the pickers from the chosen preset and then redraw, so
        ' LoadMain reads the new dates.
        AddHandler CB_DateMin.SelectedIndexChanged, Sub()
                                                        If AccountGraphVariable.bGlobalInProgress Then Exit Sub
                                                        Get_DateMinDTP(DTP_DateMin, CInt(CB_DateMin.SelectedValue), DTP_DateMax, AccountGraphVariable.bGlobalInProgress, False)
                                                        LoadMain(RefreshType.WithDataOnly)
                                                    End Sub
        AddHandler CB_DateMax.SelectedIndexChanged, Sub()
                                                        If AccountGraphVariable.bGlobalInProgress Then Exit Sub
                                                        ' The end preset is applied with the start preset as
                                                        ' well, so a start given relative to the end moves
                                                        ' with it.
                                                        Get_DateMaxDTP(DTP_DateMin, CInt(CB_DateMin.SelectedValue), DTP_DateMax, CInt(CB_DateMax.SelectedValue), AccountGraphVariable.bGlobalInProgress, False)
                                                        LoadMain(RefreshType.WithDataOnly)
                                                    End Sub
        ' The pickers and the three display combos share Criteria_Changed, which only redraws the
        ' chart.
        For Each oControl As Control In New Control() {DTP_DateMin, DTP_DateMax}
            AddHandler CType(oControl, DateTimePicker).ValueChanged, AddressOf Criteria_Changed
        Next
        For Each oCombo As ComboBox In New ComboBox() {CB_Data, CB_Grouping, CB_Live}
            AddHandler oCombo.SelectedIndexChanged, AddressOf Criteria_Changed
        Next
        AddHandler ChkB_GlobalCurveOnly.CheckedChanged, Sub()
                                                            If AccountGraphVariable.bGlobalInProgress Then Exit Sub
                                                            ' The box's state is written to the settings before
                                                            ' the redraw, so it is kept for the next session.
                                                            SetXml_KeyValue("AccountGraphSynchronizeSubPlugin", ChkB_GlobalCurveOnly.Checked, "")
                                                            LoadMain(RefreshType.WithDataOnly)
                                                        End Sub
        AddHandler Btn_TC_Erase.Click, AddressOf Btn_TC_Erase_Click
        AddHandler Zed_Graph.Resize, Sub() If oToolGraph IsNot Nothing Then oToolGraph.Graph_Resize(Zed_Graph)
        AddHandler Zed_Graph.MouseMove, Sub(sender As Object, e As MouseEventArgs) If oToolGraph IsNot Nothing Then oToolGraph.Graph_MouseMove(Zed_Graph, Nothing, e, False, True, False, False)
        AddHandler Zed_Graph.MouseDownEvent, AddressOf Zed_Graph_MouseDownEvent
        AddHandler Zed_Graph.MouseUpEvent, AddressOf Zed_Graph_MouseUpEvent
        ' Only the toolbar hears of zoom changes; the old and new zoom states are not used here.
        AddHandler Zed_Graph.ZoomEvent, Sub(sender As ZedGraph.ZedGraphControl, oOld As ZedGraph.ZoomState, oNew As ZedGraph.ZoomState) If oToolGraph IsNot Nothing Then oToolGraph.Graph_ZoomEvent(sender, False)
    End Sub

    ''' <summary>The chart's clicks go to the 040 toolbar (its drawing tools); False lets ZedGraph carry on.</summary>
    Private Function Zed_Graph_MouseDownEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As MouseEventArgs) As Boolean
        If oToolGraph IsNot Nothing Then oToolGraph.Graph_MouseDownEvent(sender, e, False)
        Return False
    End Function

    Private Function Zed_Graph_MouseUpEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As MouseEventArgs) As Boolean
        If oToolGraph IsNot Nothing Then oToolGraph.Graph_MouseUpEvent(sender, e)
        Return False
    End Function

    Private Sub Criteria_Changed(ByVal sender As Object, ByVal e As EventArgs)
        If AccountGraphVariable.bGlobalInProgress Then Exit Sub
        LoadMain(RefreshType.WithDataOnly)
    End Sub

    ''' <summary>
    ''' Fill_Combo keeps each combo's selected index, so translating again while the form is open
    ''' changes the texts but not the chosen data, grouping or display, and triggers no redraw.
    ''' </summary>
    Public Function Translate_F_AGM(ByVal oF_AGM As AccountGraphForm) As Boolean
        With oF_AGM
            .Text = oRM.GetString("AccountGraph_Title")
            .ChkB_GlobalCurveOnly.Text = oRM.GetString("AccountGraph_GlobalCurveOnly")
            .Btn_TC_Erase.Text = oRM.GetString("AccountGraph_Erase")
            Fill_Combo(.CB_Data, {"AccountGraph_DataBalance", "AccountGraph_DataMovement"})
            Fill_Combo(.CB_Grouping, {"AccountGraph_GroupingDay", "AccountGraph_GroupingWeek", "AccountGraph_GroupingMonth"})
            Fill_Combo(.CB_Live, {"AccountGraph_LiveLine", "AccountGraph_LiveBar"})
        End With
        Return True
    End Function

    Public Function Presentation_F_AGM(ByVal oF_AGM As AccountGraphForm) As Boolean
        If oFontMain IsNot Nothing Then oF_AGM.Font = oFontMain
        Return True
    End Function

    ''' <summary>The items of a combo from their text keys, the selected index kept.</summary>
    Private Sub Fill_Combo(ByVal oCombo As ComboBox, ByVal astKeys As String())
        ' An empty combo has SelectedIndex -1, which becomes 0, so the first fill selects the
        ' first item. A kept index past the end of a shorter list is clamped: index 2 with two new
        ' items becomes 1.
        Dim iIndex As Integer = Math.Max(0, oCombo.SelectedIndex)
        ' The previous flag value is restored instead of False, so a caller that has already
        ' raised the flag, such as Btn_TC_Erase_Click, keeps it raised until it lowers it itself.
        Dim bBefore As Boolean = AccountGraphVariable.bGlobalInProgress
        AccountGraphVariable.bGlobalInProgress = True
        oCombo.Items.Clear()
        For Each stKey As String In astKeys
            oCombo.Items.Add(oRM.GetString(stKey))
        Next
        oCombo.SelectedIndex = Math.Min(iIndex, oCombo.Items.Count - 1)
        AccountGraphVariable.bGlobalInProgress = bBefore
    End Sub

    ''' <summary>The date criteria from the settings (AccountGraphDateDbMin / AccountGraphDateDbMax), the pickers set from them.</summary>
    Private Sub LoadParameter()
        ' The flag is restored after the three date calls, so whatever they do with it,
        ' LoadParameter leaves it as it found it.
        Dim bBefore As Boolean = AccountGraphVariable.bGlobalInProgress
        Get_DateMinCombo(CB_DateMin, "AccountGraphDateDbMin", Get_DateMinSetting(), AccountGraphVariable.bGlobalInProgress)
        Get_DateMaxCombo(CB_DateMax, "AccountGraphDateDbMax", Get_DateMaxSetting(), AccountGraphVariable.bGlobalInProgress)
        ' Get_DateMaxDTP receives both presets and both pickers, so one call sets the start and
        ' end pickers together.
        Get_DateMaxDTP(DTP_DateMin, CInt(CB_DateMin.SelectedValue), DTP_DateMax, CInt(CB_DateMax.SelectedValue), AccountGraphVariable.bGlobalInProgress, False)
        AccountGraphVariable.bGlobalInProgress = bBefore
    End Sub

    ''' <summary>The settings keep 0 to 2: a custom start, one month or one year before the end.</summary>
    Private Function Get_DateMinSetting() As Integer
        ' A stored value outside 0 to 2 is clamped before indexing the array: 5 gives OneYear and
        ' -1 gives Custom. The enum value is returned as an Integer for Get_DateMinCombo.
        Return {CalendarDateMinFromDateMax.Custom, CalendarDateMinFromDateMax.OneMonth, CalendarDateMinFromDateMax.OneYear}(Math.Max(0, Math.Min(2, GetXml_KeyInteger(XmlDocReference, "AccountGraphDateDbMin", ""))))
    End Function

    ''' <summary>The settings keep 0 to 2: a custom end, today or the end of last month.</summary>
    Private Function Get_DateMaxSetting() As Integer
        Return {CalendarDateMaxFromToday.Custom, CalendarDateMaxFromToday.Today, CalendarDateMaxFromToday.EndOfLastMonth}(Math.Max(0, Math.Min(2, GetXml_KeyInteger(XmlDocReference, "AccountGraphDateDbMax", ""))))
    End Function

    ''' <summary>The accounts ticked in the account panel (the first one only unless several accounts are asked for).</summary>
    Private Function Get_AccountsChecked() As AccountHolder()
        ' When the account panel plug-in is not found, or its checked items are not an
        ' AccountHolder array, the list is empty and LoadMain draws an empty chart.
        Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin("SelectAccount", False)
        If oPlugin Is Nothing Then Return New AccountHolder() {}
        Dim oAccounts As Object = oPlugin.ReturnCheckedItem(String.Empty)
        Dim aoAccounts As AccountHolder() = If(TryCast(oAccounts, AccountHolder()), New AccountHolder() {})
        ' With several accounts turned off, only the first checked account is kept, whatever order
        ' the panel returns.
        If Not AccountGraphSetting.EnableMultiAccount AndAlso aoAccounts.Length > 1 Then aoAccounts = {aoAccounts(0)}
        Return aoAccounts
    End Function

    ''' <summary>The start of the period (day, week or month) of a date.</summary>
    Private Function Get_PeriodStart(ByVal dDate As Date) As Date
        Select Case CB_Grouping.SelectedIndex
            Case 1
                ' The week starts on Monday. For a Sunday, DayOfWeek is 0, so (7 + 0 - 1) Mod 7 =
                ' 6 days back; for a Wednesday, (7 + 3 - 1) Mod 7 = 2 days back.
                Return dDate.Date.AddDays(-((7 + dDate.DayOfWeek - DayOfWeek.Monday) Mod 7))
            Case 2
                ' Building a new Date also drops the time of day, as the other cases do through
                ' .Date.
                Return New Date(dDate.Year, dDate.Month, 1)
            Case Else
                Return dDate.Date
        End Select
    End Function

    ''' <summary>
    ''' Draws a curve for each ticked account (or their sum only, when the global curve is ticked): its balance at the
    ''' end of each period between the two dates, or the sum of its transactions in each period.
    ''' </summary>
    Private Sub LoadMain(ByVal oRefreshType As RefreshType)
        If AccountGraphVariable.bGlobalInProgress Then Exit Sub
        Dim oPane As ZedGraph.GraphPane = Zed_Graph.GraphPane
        oPane.CurveList.Clear()
        oPane.Title.Text = Text
        oPane.XAxis.Type = ZedGraph.AxisType.Date
        oPane.XAxis.Title.Text = String.Empty
        oPane.YAxis.Title.Text = String.Empty
        Dim dMin As Date = DTP_DateMin.Value.Date
        Dim dMax As Date = DTP_DateMax.Value.Date
        ' The test is "<= 0", so an empty data combo (-1) draws balances, like the first item.
        Dim bBalance As Boolean = CB_Data.SelectedIndex <= 0
        Dim oCurves As New List(Of KeyValuePair(Of String, SortedList(Of Date, Decimal)))
        For Each oAccount As AccountHolder In Get_AccountsChecked()
            Dim oValues As New SortedList(Of Date, Decimal)
            ' The starting balance is taken on the day before the start date, so the transactions
            ' loaded from the start date on are added to it without being counted twice.
            Dim dcBalance As Decimal = If(bBalance, Get_TCBalanceAtDate(oAccount.iIdAccount, dMin.AddDays(-1)), 0D)
            ' The keys are the period starts from the period of the start date to the end date, so
            ' the first key can fall before the start date. Weekly from Wednesday the 10th to
            ' Monday the 22nd gives the keys Monday the 8th, 15th and 22nd.
            Dim dPeriod As Date = Get_PeriodStart(dMin)
            Do While dPeriod <= dMax
                oValues(dPeriod) = If(bBalance, dcBalance, 0D)
                ' The step is added first and the result is brought back to its period start. Any
                ' grouping index other than 1 or 2, including -1, steps by one day.
                dPeriod = Get_PeriodStart(If(CB_Grouping.SelectedIndex = 2, dPeriod.AddMonths(1), If(CB_Grouping.SelectedIndex = 1, dPeriod.AddDays(7), dPeriod.AddDays(1))))
            Loop
            Dim oParameters As New ParametersSQL
            oParameters.Add("@account", oAccount.iIdAccount, DbType.Int32)
            oParameters.Add("@min", FormatDate_DateToBdd(dMin))
            oParameters.Add("@max", FormatDate_DateToBdd(dMax))
            ' Each account's transactions in the date range are loaded into a work table of the
            ' shared data set, sorted by date.
            LoadTableBddInTableDts("AccountGraph_TC", "SELECT dDateReal, dcAmount FROM [transaction] WHERE idAccount = @account AND dDateReal >= @min AND dDateReal <= @max ORDER BY dDateReal", oConnection, oDataSetMain, oParameters)
            For Each oRow As DataRow In oDataSetMain.Tables("AccountGraph_TC").Rows
                ' The date column may come back as a Date or as text in the database format, so
                ' both forms are read.
                Dim dDate As Date = If(TypeOf oRow(0) Is Date, CDate(oRow(0)), FormatDate_BddToDate(oRow(0).ToString))
                Dim dcAmount As Decimal = Convert.ToDecimal(oRow(1))
                ' A movement counts in its own period; a balance changes from its period on.
                For Each dKey As Date In oValues.Keys.ToList
                    ' With an opening balance of 100 and a transaction of -30 on Thursday the
                    ' 18th, in weeks, the keys for the 15th and 22nd become 70 and the key for the
                    ' 8th stays 100. For movements, only the key for the 15th gets -30.
                    If If(bBalance, dKey >= Get_PeriodStart(dDate), dKey = Get_PeriodStart(dDate)) Then oValues(dKey) += dcAmount
                Next
            Next
            ' The work table is dropped after each account, so none of it stays in the shared data
            ' set once the chart is drawn.
            oDataSetMain.Tables.Remove("AccountGraph_TC")
            oCurves.Add(New KeyValuePair(Of String, SortedList(Of Date, Decimal))(oAccount.stNameDecrypted, oValues))
        Next
        ' With one account, the box changes nothing, and the curve keeps the account's name.
        If ChkB_GlobalCurveOnly.Checked AndAlso oCurves.Count > 1 Then
            Dim oSum As New SortedList(Of Date, Decimal)
            For Each oCurve In oCurves
                For Each oPoint In oCurve.Value
                    ' All the accounts share the same dates, grouping and so the same keys, so the
                    ' sum adds matching periods; ContainsKey only covers the first curve.
                    oSum(oPoint.Key) = If(oSum.ContainsKey(oPoint.Key), oSum(oPoint.Key), 0D) + oPoint.Value
                Next
            Next
            oCurves = New List(Of KeyValuePair(Of String, SortedList(Of Date, Decimal))) From {New KeyValuePair(Of String, SortedList(Of Date, Decimal))(oRM.GetString("AccountGraph_GlobalCurveOnly"), oSum)}
        End If
        ' Colours repeat after six curves: the seventh curve (i = 6) is blue again.
        Dim aoColors As Color() = {Color.Blue, Color.Red, Color.Green, Color.DarkOrange, Color.Purple, Color.Brown}
        For i As Integer = 0 To oCurves.Count - 1
            Dim oPoints As New ZedGraph.PointPairList
            For Each oPoint In oCurves(i).Value
                ' XDate turns the date into the number that the Date axis type set above expects.
                oPoints.Add(New ZedGraph.XDate(oPoint.Key), CDbl(oPoint.Value))
            Next
            ' Only index 1 draws bars; any other index, including -1 for an empty combo, draws
            ' lines.
            If CB_Live.SelectedIndex = 1 Then
                oPane.AddBar(oCurves(i).Key, oPoints, aoColors(i Mod aoColors.Length))
            Else
                oPane.AddCurve(oCurves(i).Key, oPoints, aoColors(i Mod aoColors.Length), ZedGraph.SymbolType.None)
            End If
        Next
        ' AxisChange recomputes the scales for the new points, and Invalidate then repaints the
        ' control.
        Zed_Graph.AxisChange()
        Zed_Graph.Invalidate()
    End Sub

    ''' <summary>Switches between one curve for each ticked account and the first account only (kept in the settings).</summary>
    Private Sub EnableMultiAccount()
        ' The setting is saved each time it is switched, so the constructor finds it again in the
        ' next session.
        AccountGraphSetting.EnableMultiAccount = Not AccountGraphSetting.EnableMultiAccount
        SetXml_KeyValue("AccountGraphEnableMultiAccount", AccountGraphSetting.EnableMultiAccount, "")
        LoadMain(RefreshType.WithDataOnly)
    End Sub

    ''' <summary>Puts the criteria back to the saved dates, the balance by day as a line, and redraws.</summary>
    Private Sub Btn_TC_Erase_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim bBefore As Boolean = AccountGraphVariable.bGlobalInProgress
        ' The flag is raised so that the three index changes below do not each redraw the chart;
        ' the single redraw happens at the end.
        AccountGraphVariable.bGlobalInProgress = True
        CB_Data.SelectedIndex = 0
        CB_Grouping.SelectedIndex = 0
        CB_Live.SelectedIndex = 0
        ' Clearing the third party drops any limit given by the view parameters. The global-curve
        ' box is left as it is.
        AccountGraphSetting.stThirdparty = String.Empty
        AccountGraphVariable.bGlobalInProgress = bBefore
        ' LoadParameter sets the dates back from the saved presets, and only after the flag is
        ' lowered does LoadMain redraw with every criterion reset.
        LoadParameter()
        LoadMain(RefreshType.WithDataOnly)
    End Sub

End Class
