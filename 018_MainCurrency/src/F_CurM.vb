' Shows the exchange rate of one currency against another over a chosen date range, as a
' virtual-mode grid and a ZedGraph line chart. Handler_F_CurM wires every control event once,
' before the form is created. Translate_F_CurM and Presentation_F_CurM then apply texts, fonts,
' icons and colours, and LoadParameter picks the two currencies. After that, LoadMain queries the
' rates into the shared BddMod.oDataSetMain table "CurrencyValue", which CellValueNeeded reads row
' by row. LoadMain also passes that data to Set_GraphLine and sends a min/max/open/last summary to
' the currency plugin. While CurrencyVariable.bGlobalInProgress is True, most handlers do nothing,
' so code can set combos and pickers without starting reloads. Context-menu edits change the
' database directly and then refresh through BddMod.Update_PluginData.
Imports PluginUIInterface
Imports ZedGraph
Imports ToolGraph
Imports GesFineClass
Imports GesFineBdd
Imports GesFineIcon
Imports GesFineMsg

Public Class F_CurM
#Region "Declaration des variables"
    ''' <summary>
    ''' Set when a date picker's value changes through user action. The Validated handlers reload
    ''' only while it is True and clear it afterwards, so validating a picker whose value did not
    ''' change does nothing.
    ''' </summary>
    Private eDate_GotFocus As Boolean = False
    ''' <summary>
    ''' Not assigned in this class. LoadMain, Set_GraphLine and every mouse, zoom and resize handler
    ''' dereference it, so it has to be set before any of them runs.
    ''' </summary>
    Public oToolGraph As ToolGraph.ToolGraphEx
#End Region

#Region "Declaration des delegate"
    ''' <summary>
    ''' Public delegate fields expose four entry points to callers outside the class. Translate and
    ''' Presentation take the form instance as a parameter and style that instance rather than Me.
    ''' </summary>
    Delegate Sub Translate_F_CurMDelegateHandler(ByVal oF_CurM As F_CurM)
    ''' <summary>
    ''' Translate_F_CurM is a Function returning Boolean. VB's relaxed delegate conversion lets it
    ''' bind to this Sub delegate, and the result is discarded.
    ''' </summary>
    Public Translate_F_CurMDelegate As New Translate_F_CurMDelegateHandler(AddressOf Translate_F_CurM)

    Delegate Sub Presentation_F_CurMDelegateHandler(ByVal oF_CurM As F_CurM)
    Public Presentation_F_CurMDelegate As New Presentation_F_CurMDelegateHandler(AddressOf Presentation_F_CurM)

    Delegate Sub LoadParameterDelegateHandler()
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf LoadParameter)

    Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As GesFineBdd.BddMod.RefreshType)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMain)
#End Region

#Region "Traitement realise le session WindowState du form"
    ''' <summary>
    ''' Subscribes only while Created is False. Once the form exists, a second call adds nothing,
    ''' which keeps every handler from firing twice. It must therefore run before the form is shown,
    ''' or no handler is attached.
    ''' </summary>
    Public Sub Handler_F_CurM()
        Try
            If Me.Created = False Then
                AddHandler Me.GotFocus, AddressOf F_CurM_GotFocus

                AddHandler GridContextMenu.Opening, AddressOf ContextMenu_Cur_Opening
                AddHandler GridContextMenu.Closed, AddressOf ContextMenu_Cur_Closed
                AddHandler CurrencyGrid.CellValueNeeded, AddressOf DGV_S_Currency_CellValueNeeded
                AddHandler CurrencyGrid.CellFormatting, AddressOf DGV_S_Currency_CellFormatting
                AddHandler CurrencyGrid.CellDoubleClick, AddressOf DGV_S_Currency_CellDoubleClick
                AddHandler DisplayBoardButton.Click, AddressOf Btn_S_CurrencyDisplayBoard_Click
                AddHandler ConverterButton.Click, AddressOf Btn_S_CurrencyConverter_Click
                AddHandler CurrencyCombo.SelectedIndexChanged, AddressOf CB_S_Currency_SelectedIndexChanged
                AddHandler DefaultCurrencyCombo.SelectedIndexChanged, AddressOf CB_S_CurrencyDefault_SelectedIndexChanged
                AddHandler CurrencyCombo.KeyDown, AddressOf CB_S_Currency_KeyDown
                AddHandler DefaultCurrencyCombo.KeyDown, AddressOf CB_S_CurrencyDefault_KeyDown
                AddHandler SwapButton.Click, AddressOf Btn_Swap_Click
                AddHandler DateMinCombo.SelectedIndexChanged, AddressOf CB_S_Cur_DateMin_SelectedIndexChanged
                AddHandler DateMaxCombo.SelectedIndexChanged, AddressOf CB_S_Cur_DateMax_SelectedIndexChanged
                ' Both pickers use KeyPress to turn Enter into Tab. The
                ' ValueChanged/DropDown/CloseUp trio below decides when a date edit counts as a
                ' user change.
                AddHandler FromPicker.KeyPress, AddressOf F_KeyPress
                AddHandler ToPicker.KeyPress, AddressOf T_KeyPress
                AddHandler FromPicker.Validated, AddressOf DTP_S_Currency_From_Validated
                AddHandler ToPicker.Validated, AddressOf DTP_S_Currency_To_Validated
                AddHandler FromPicker.ValueChanged, AddressOf DTP_S_Currency_From_ValueChanged
                AddHandler ToPicker.ValueChanged, AddressOf DTP_S_Currency_To_ValueChanged
                ' DropDown detaches ValueChanged and CloseUp re-attaches it. Each pairing leaves
                ' exactly one subscription, provided the two events alternate.
                AddHandler FromPicker.DropDown, AddressOf DTP_S_Currency_From_DropDown
                AddHandler ToPicker.DropDown, AddressOf DTP_S_Currency_To_DropDown
                AddHandler FromPicker.CloseUp, AddressOf DTP_S_Currency_From_CloseUp
                AddHandler ToPicker.CloseUp, AddressOf DTP_S_Currency_To_CloseUp
                AddHandler ModifyItem.Click, AddressOf TSMI_Cur_Modify_Click
                AddHandler AddItem.Click, AddressOf TSMI_Cur_Add_Click
                AddHandler DeleteItem.Click, AddressOf TSMI_Cur_Delete_Click
                AddHandler DeleteAllItem.Click, AddressOf TSMI_Cur_DeleteAll_Click
                AddHandler CurrencyGrid.MouseDown, AddressOf DGV_S_Currency_MouseDown
                AddHandler CurrencyGrid.LostFocus, AddressOf DGV_S_Currency_LostFocus
                AddHandler GraphControl.ContextMenuBuilder, AddressOf Graph_S_Currency_ContextMenuBuilder
                AddHandler GraphControl.PointValueEvent, AddressOf Graph_S_Currency_PointValueEvent
                AddHandler GraphControl.MouseMove, AddressOf Graph_S_Currency_MouseMove
                AddHandler GraphControl.MouseDownEvent, AddressOf Graph_S_Currency_MouseDownEvent
                AddHandler GraphControl.MouseUpEvent, AddressOf Graph_S_Currency_MouseUpEvent
                AddHandler GraphControl.Resize, AddressOf Graph_S_Currency_Resize
                AddHandler GraphControl.ZoomEvent, AddressOf Graph_S_Currency_ZoomEvent
                AddHandler ColumnDisplayItem.Click, AddressOf TSMI_S_CurrencyColumnDisplay_Click
                AddHandler ColumnResetItem.Click, AddressOf TSMI_S_CurrencyColumnReset_Click
                AddHandler CurrencyGrid.ColumnWidthChanged, AddressOf DGV_S_Currency_ColumnWidthChanged
                AddHandler CurrencyGrid.ColumnDisplayIndexChanged, AddressOf DGV_S_Currency_ColumnDisplayIndexChanged
                AddHandler CalcButton.Click, AddressOf Btn_S_CurrencyCalc_Click

            End If
        Catch ex As Exception
            ' Every catch block in this form reports the same way: the message and stack trace go
            ' into a modal dialog titled with the plugin name, and execution continues.
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Translation des items dans la langue courante"
    ''' <summary>
    ''' Fills every caption from the resource manager and rebuilds the period combos and pickers
    ''' from the saved selection. Returns True on success; any exception is swallowed and returns
    ''' False.
    ''' </summary>
    Public Function Translate_F_CurM(ByVal oF_CurM As F_CurM) As Boolean
        Try
            oF_CurM.CalcButton.Text = BddMod.oRM.GetString("BT_Calculator")
            oF_CurM.ColumnMenuButton.Text = BddMod.oRM.GetString("PT_ColumnToDisplay")
            oF_CurM.ColumnDisplayItem.Text = BddMod.oRM.GetString("PT_S_CurColumnDisplay")
            oF_CurM.ColumnResetItem.Text = BddMod.oRM.GetString("PT_S_CurColumnReset")
            oF_CurM.PeriodLabel.Text = BddMod.oRM.GetString("DT_AnalysisPeriod")
            oF_CurM.FromLabel.Text = BddMod.oRM.GetString("MC_From")
            oF_CurM.ToLabel.Text = BddMod.oRM.GetString("MC_To")

            ' These saved indices pick the entries of the start and end period combos.
            ' Get_DateMaxDTP receives both indices and both pickers so it can set the two dates
            ' together.
            Dim iDateMinSelect As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Period_DateMin", My.Resources.PT_Plugin)
            Dim iDateMaxSelect As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Period_DateMax", My.Resources.PT_Plugin)
            BddMod.Get_DateMinCombo(oF_CurM.DateMinCombo, "PT_S_CurDateMin", iDateMinSelect, CurrencyVariable.bGlobalInProgress)
            BddMod.Get_DateMaxCombo(oF_CurM.DateMaxCombo, "PT_S_CurDateMax", iDateMaxSelect, CurrencyVariable.bGlobalInProgress)
            BddMod.Get_DateMaxDTP(oF_CurM.FromPicker, iDateMinSelect, oF_CurM.ToPicker, iDateMaxSelect, CurrencyVariable.bGlobalInProgress, False)

            oF_CurM.CurrencyLabel.Text = BddMod.oRM.GetString("MC_Currency")
            oF_CurM.DefaultLabel.Text = BddMod.oRM.GetString("PT_CurrenciesConvertedIn")

            ' A Static local in an instance method exists once per form instance. Repeated
            ' translations reuse one ToolTip instead of creating a new one each time, and
            ' AutoPopDelay keeps the tip up for 10 seconds.
            Static oToolTipCurrencyDisplay As ToolTip = New ToolTip()
            oToolTipCurrencyDisplay.AutoPopDelay = 10000
            oToolTipCurrencyDisplay.SetToolTip(oF_CurM.SwapButton, BddMod.oRM.GetString("PT_ToolTipCurExchangeDisplay"))

            oF_CurM.DisplayBoardButton.Text = BddMod.oRM.GetString("PT_ShowBoard")
            oF_CurM.ConverterButton.Text = BddMod.oRM.GetString("PT_Converter")
            oF_CurM.DateColumn.HeaderText = BddMod.oRM.GetString("DG_Date")
            oF_CurM.ValueColumn.HeaderText = BddMod.oRM.GetString("PT_Rate")
            oF_CurM.PercentColumn.HeaderText = BddMod.oRM.GetString("PT_VariationInPercent")
            oF_CurM.ModifyItem.Text = BddMod.oRM.GetString("PT_ModifyValue")
            oF_CurM.AddItem.Text = BddMod.oRM.GetString("PT_CreateValue")
            oF_CurM.DeleteItem.Text = BddMod.oRM.GetString("PT_DeleteValue")
            oF_CurM.DeleteAllItem.Text = BddMod.oRM.GetString("PT_DeleteValueAll")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Application de la presentation"
    ''' <summary>
    ''' Applies the main font, panel scaling, icons and colours. Returns True on success; any
    ''' exception is swallowed and returns False.
    ''' </summary>
    Public Function Presentation_F_CurM(ByVal oF_CurM As F_CurM) As Boolean
        Try
            oF_CurM.Font = BddMod.oFontMain

            BddMod.Set_ScalePanel(oF_CurM, oF_CurM.Controls, Nothing)

            oF_CurM.CalcButton.Image = BddMod.oIcon.ImageList_generic.Images("icon_calc.ico")
            oF_CurM.ColumnMenuButton.Image = BddMod.oIcon.ImageList_generic.Images("icon_columns.ico")
            oF_CurM.ColumnMenuButton.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_CurM.ConverterButton.Image = BddMod.oIcon.ImageList_generic.Images("icon_convertamount.ico")
            oF_CurM.DisplayBoardButton.Image = BddMod.oIcon.ImageList_generic.Images("icon_board.ico")
            oF_CurM.SwapButton.Image = BddMod.oIcon.ImageList_generic.Images("icon_swap.ico")
            oF_CurM.GraphSplit.Panel1.ForeColor = GesFineColor.ColorTextControl

            ' Keeps the main font's face and size and adds Underline to its style.
            oF_CurM.PeriodLabel.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Underline))

            oF_CurM.CurrencyInfoLabel.ForeColor = GesFineColor.ColorTextSelect
            ' One point larger than the main font, with Bold added to its style.
            oF_CurM.CurrencyInfoLabel.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size + 1, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            oF_CurM.GraphControl.MasterPane.Border.Color = GesFineColor.ColorGraphBack
            oF_CurM.CurrencyGrid.ForeColor = GesFineColor.ColorText
            oF_CurM.DateColumn.DefaultCellStyle.ForeColor = GesFineColor.ColorText
            oF_CurM.ValueColumn.DefaultCellStyle.ForeColor = GesFineColor.ColorTextValue
            BddMod.Presentation_DGVReadOnly(oF_CurM.CurrencyGrid)
            oF_CurM.DateColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_CurM.ValueColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_CurM.PercentColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Re-runs the plugin table refresh in Multi mode only when the window handle exists
            ' and the master pane holds exactly one pane, which is the state Set_GraphLine leaves.
            If oF_CurM.IsHandleCreated = True Then
                If oF_CurM.GraphControl.MasterPane.PaneList.Count = 1 Then
                    Call BddMod.Update_PluginTables(My.Resources.PT_Plugin, False, BddMod.MultiOrSingleMode.Multi)
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Colours the pane and sets axis font sizes, and is called only after Set_GraphLine has
    ''' configured a chart with data. The label size is the main font's pixel Height minus 2; for a
    ''' Height of 15 that is 13. Both Y axes get identical settings so the two sides match. The X
    ''' axis gets only tick colours and font settings.
    ''' </summary>
    Private Sub Graph_S_Currency_zgc_GraphPaneFontChange(ByVal pane As ZedGraph.GraphPane)
        Try

            With pane
                .Fill.Color = GesFineColor.ColorGraphBack
                .Margin.Top = 15

                .Chart.Fill.Type = ZedGraph.FillType.Solid
                .Chart.Fill.Color = GesFineColor.ColorGraphBackChart
                .Chart.Border.Color = GesFineColor.ColorGraphAxis

                With .XAxis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With

                With .YAxis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With

                With .Y2Axis
                    .Scale.FontSpec.Size = BddMod.oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With

            End With
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only while the form is alive and created. Each currency is resolved in order: the
    ''' cached CurrencySetting value, then the XML key, then the currency plugin's GetLocaleCurrency
    ''' result.
    ''' </summary>
    Private Sub LoadParameter()
        Try
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created = True Then

                If CurrencySetting.CurrencyDefault = String.Empty Then
                    CurrencySetting.CurrencyDefault = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "Currency_Default", My.Resources.PT_Plugin)
                    If CurrencySetting.CurrencyDefault = String.Empty Then
                        ' Loads the currency plugin library from the application directory and
                        ' calls its static CurrencyStatic.GetLocaleCurrency with no argument.
                        CurrencySetting.CurrencyDefault = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll"), "CurrencyStatic", "GetLocaleCurrency", Nothing).ToString
                    End If
                End If

                If CurrencySetting.Currency = String.Empty Then
                    CurrencySetting.Currency = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "Currency", My.Resources.PT_Plugin)
                    If CurrencySetting.Currency = String.Empty Then
                        CurrencySetting.Currency = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll"), "CurrencyStatic", "GetLocaleCurrency", Nothing).ToString
                    End If
                End If

                ' Both combos are filled with the same arguments except the code to select. The
                ' two lines after this read back what each combo actually selected, so the cached
                ' settings match the screen. If a combo has no selection, SelectedItem.ToString
                ' throws and the catch reports it.
                Call BddMod.Get_CurrencyCombo(Me.DefaultCurrencyCombo, False, CurrencySetting.CurrencyDefault, CurrencyVariable.bGlobalInProgress)
                Call BddMod.Get_CurrencyCombo(Me.CurrencyCombo, False, CurrencySetting.Currency, CurrencyVariable.bGlobalInProgress)

                CurrencySetting.CurrencyDefault = DefaultCurrencyCombo.SelectedItem.ToString
                CurrencySetting.Currency = CurrencyCombo.SelectedItem.ToString

            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid data, the chart and the summary line. It runs only while the form is alive
    ''' and created, and only when the graph helper allows loading into GraphControl.
    ''' </summary>
    Private Sub LoadMain(ByVal oRefreshType As BddMod.RefreshType)
        Dim dbValueDefault As Double
        Dim dbValue As Double
        Try
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created = True AndAlso oToolGraph.Ctrl_IfLoadEvenIfExistGraphObject(GraphControl) = True Then

                Dim sDllPathDissociate As String = System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll")

                ' Asks the plugin to set up its grid column with the localized rate header before
                ' the data is reloaded.
                Call BddMod.Run_SubStaticFromPlugin(sDllPathDissociate, "CurrencyStatic", "Set_ColumnDataGridView", BddMod.oRM.GetString("DG_Rate"), True)

                ' Sentinel starting values. If no row is read, they stay unchanged and the summary
                ' line further down is left blank.
                Dim dbValueMin As Double = Double.MaxValue
                Dim dbValueMax As Double = Double.MinValue

                ' Needs a selection in both combos. Otherwise the grid is emptied and an empty
                ' curve is drawn.
                If DefaultCurrencyCombo.SelectedIndex > -1 AndAlso CurrencyCombo.SelectedIndex > -1 Then

                    Dim stDateMin As String = BddMod.FormatDate_DateToBdd(Me.FromPicker.Value)
                    Dim stDateMax As String = BddMod.FormatDate_DateToBdd(Me.ToPicker.Value)

                    ' Self-joins CurrencyValue on Date. Alias c is the selected currency and d is
                    ' the default one, and each row's Value is c.Value / d.Value. For example,
                    ' 1.10 / 0.88 gives 1.25. Only dates holding a value for both currencies
                    ' appear, both date bounds are inclusive, and rows come newest first.
                    Dim stSQL As String = "SELECT c.IdCurrency,c.Date,c.Value / d.Value AS Value FROM CurrencyValue c INNER JOIN CurrencyValue d ON d.Date = c.Date WHERE c.IdCurrency = " & BddMod.Chr_Security & Me.CurrencyCombo.SelectedItem.ToString & BddMod.Chr_Security & " AND c.Date >= " & BddMod.Chr_Security & stDateMin & BddMod.Chr_Security & " AND c.Date <= " & BddMod.Chr_Security & stDateMax & BddMod.Chr_Security & " AND d.IdCurrency = " & BddMod.Chr_Security & Me.DefaultCurrencyCombo.SelectedItem.ToString & BddMod.Chr_Security & " AND d.Date >= " & BddMod.Chr_Security & stDateMin & BddMod.Chr_Security & " AND d.Date <= " & BddMod.Chr_Security & stDateMax & BddMod.Chr_Security & " ORDER BY c.Date DESC"
                    ' The result goes into the shared dataset as table "CurrencyValue", which
                    ' CellValueNeeded, the delete handlers and DGV_Get_DataRowSelected all read.
                    BddMod.LoadTableBddInTableDts("CurrencyValue", stSQL, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                    ' Date becomes the primary key. Duplicate dates in the result make this
                    ' assignment throw, and the catch reports it.
                    BddMod.oDataSetMain.Tables("CurrencyValue").PrimaryKey = {BddMod.oDataSetMain.Tables("CurrencyValue").Columns("Date")}

                    ' The info label is filled only when both currency codes are non-empty;
                    ' otherwise it is cleared.
                    If Me.DefaultCurrencyCombo.SelectedItem.ToString <> String.Empty AndAlso Me.CurrencyCombo.SelectedItem.ToString <> String.Empty Then
                        CurrencyInfoLabel.Text = "PT_NameCurrencyPeriod" & Me.DefaultCurrencyCombo.SelectedItem.ToString & "PT_NameCurrencyPeriodTo" & Me.CurrencyCombo.SelectedItem.ToString
                    Else
                        CurrencyInfoLabel.Text = String.Empty
                    End If

                    Dim iRowNumber As Integer = 0
                    ' The arrays are sized to the row count, so zero rows give empty arrays. Rows
                    ' arrive newest first, and index Count-1-iRowNumber stores them oldest first.
                    ' With rows D3, D2, D1, row 0 (D3) lands at index 2 and row 2 (D1) at index 0.
                    Dim ardbDateConvert(BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1) As Double
                    Dim ardbValue(BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1) As Double

                    For Each oDataRow As DataRow In BddMod.oDataSetMain.Tables("CurrencyValue").Rows
                        ' The X values are OLE Automation date numbers.
                        ardbDateConvert(BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1 - iRowNumber) = CDate(oDataRow.Item("Date")).ToOADate
                        ' Rewrites the row's Value with the number rounded to the significant
                        ' digits set by PrecisionValue. From here on, the graph, the grid and the
                        ' Modify dialog all work with this rounded value.
                        oDataRow.Item("Value") = BddMod.FormatNumber_DigitDisplay(CDec(oDataRow.Item("Value")), BddMod.NbDecimalDigitSignificant(CDec(oDataRow.Item("Value")), BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "PrecisionValue", String.Empty)))
                        ardbValue(BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1 - iRowNumber) = CDbl(oDataRow.Item("Value"))

                        ' Tracks the lowest and highest rounded values, which set the Y-axis range
                        ' and the Min/Max in the summary.
                        If ardbValue(BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1 - iRowNumber) < dbValueMin Then
                            dbValueMin = ardbValue(BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1 - iRowNumber)
                        End If
                        If ardbValue(BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1 - iRowNumber) > dbValueMax Then
                            dbValueMax = ardbValue(BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1 - iRowNumber)
                        End If

                        iRowNumber = iRowNumber + 1
                    Next

                    Call Set_GraphLine(ardbDateConvert, ardbValue, dbValueMin, dbValueMax)

                    ' Index 0 is the oldest value (Open) and the last index is the newest (Last).
                    ' With a single point, both stay 0.
                    If ardbValue.Length > 1 Then
                        dbValueDefault = ardbValue(0)
                        dbValue = ardbValue(ardbValue.Length - 1)
                    End If

                    ' Setting RowCount to zero first makes the virtual grid drop every row, so
                    ' CellValueNeeded fires again even when the new count equals the old one.
                    Me.CurrencyGrid.RowCount = 0
                    Me.CurrencyGrid.RowCount = BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count
                    ' Clears the selection the grid gives its first visible cell after
                    ' repopulating.
                    If Me.CurrencyGrid.FirstDisplayedCell Is Nothing = False Then
                        Me.CurrencyGrid.FirstDisplayedCell.Selected = False
                    End If

                Else

                    ' The no-selection path still builds an empty pane, so the chart never keeps a
                    ' stale curve.
                    Me.CurrencyGrid.RowCount = 0
                    Dim ardbDateEmpty As Double() = New Double() {}
                    Dim ardbValueEmpty As Double() = New Double() {}

                    Call Set_GraphLine(ardbDateEmpty, ardbValueEmpty, dbValueMin, dbValueMax)

                End If

                ' The control's Tag carries the range and the open/last values with the graph
                ' type, for code that reads the graph later.
                Dim typeGraph As New BddMod.GraphTag
                typeGraph.oGraphType = BddMod.GraphType.CurrencyGraph
                typeGraph.dbMin = dbValueMin
                typeGraph.dbMax = dbValueMax
                typeGraph.dbBegin = dbValueDefault
                typeGraph.dbEnd = dbValue

                Me.GraphControl.Tag = typeGraph

                Dim stCar As String = BddMod.SpaceEx(1)
                Dim stLabelInfoGraph As String
                ' AndAlso binds tighter than OrElse. The summary is blank when either sentinel was
                ' never replaced, or when min and max are both zero.
                If typeGraph.dbMin = Double.MaxValue OrElse typeGraph.dbMax = Double.MinValue OrElse typeGraph.dbMin = 0 AndAlso typeGraph.dbMax = 0 Then
                    stLabelInfoGraph = String.Empty
                Else
                    ' Min, Max, Open and Last use fixed formatting arguments. The difference End -
                    ' Begin uses the significant-digit count from PrecisionValue, as the grid
                    ' does.
                    stLabelInfoGraph = BddMod.SpaceEx(1) & BddMod.oRM.GetString("DT_Min") & BddMod.SpaceEx(1) & ":" & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(typeGraph.dbMin), 15, 0, True, False) & BddMod.SpaceEx(4) & BddMod.oRM.GetString("DT_Max") & BddMod.SpaceEx(1) & ":" & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(typeGraph.dbMax), 15, 0, True, False) & BddMod.SpaceEx(4) & BddMod.oRM.GetString("DT_Open") & BddMod.SpaceEx(1) & ":" & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(typeGraph.dbBegin), 15, 0, True, False) & BddMod.SpaceEx(4) & BddMod.oRM.GetString("DT_Last") & BddMod.SpaceEx(1) & ":" & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(typeGraph.dbEnd), 15, 0, True, False) & BddMod.SpaceEx(4) & BddMod.oRM.GetString("DT_Difference") & BddMod.SpaceEx(1) & ":" & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(typeGraph.dbEnd - typeGraph.dbBegin), BddMod.NbDecimalDigitSignificant(CDec(typeGraph.dbEnd - typeGraph.dbBegin), BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "PrecisionValue", String.Empty)), 0, True, False)
                    ' The percentage is (End - Begin) / |Begin| * 100 with two decimals; Begin
                    ' 1.20 and End 1.26 give 5.00. The absolute value makes a rise positive even
                    ' when Begin is negative. A Begin of 0 skips the part, since the division
                    ' would not give a finite number.
                    If typeGraph.dbBegin <> 0 Then
                        stLabelInfoGraph &= BddMod.SpaceEx(1) & "MC_Variation" & BddMod.SpaceEx(1) & BddMod.FormatNumber_Transaction(CDec(((typeGraph.dbEnd - typeGraph.dbBegin) / System.Math.Abs(typeGraph.dbBegin)) * 100), 2, 2, True, False) & "_Pourcent" & BddMod.SpaceEx(1) & "PT_In"
                    End If
                End If

                ' Hands the summary text and a one-space separator to the plugin, then asks the
                ' plugin to refresh the currency graph.
                Call BddMod.Run_SubStaticFromPlugin(sDllPathDissociate, "CurrencyStatic", "Set_InfoGraph_CounterValue", My.Resources.PT_Plugin, stLabelInfoGraph, stCar)
                Call BddMod.Run_SubStaticFromPlugin(sDllPathDissociate, "CurrencyStatic", "Graph_Currency_Update", True)

            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces every pane with one new pane holding a single curve. The full axis setup is applied
    ''' only when the chart has something to show.
    ''' </summary>
    Private Sub Set_GraphLine(ByVal ardbDate As Double(), ByVal ardbValue As Double(), ByVal dbValueMin As Double, ByVal dbValueMax As Double)
        Try
            GraphControl.MasterPane.PaneList.Clear()
            Dim myPane As New GraphPane

            GraphControl.MasterPane.PaneList.Add(myPane)
            ' The pane is inset one pixel on every side. Graph_S_Currency_Resize reapplies the
            ' same rectangle.
            myPane.Rect = New Rectangle(1, 1, GraphControl.Width - 2, GraphControl.Height - 2)
            Dim myCurveValue As LineItem = myPane.AddCurve(My.Resources.DT_S_GraphBoard_Value, ardbDate, ardbValue, GesFineColor.ColorGraphLineValue, ZedGraph.SymbolType.None)
            myCurveValue.Line.Width = 1.0F
            ' ForwardStep holds each value flat until the next point and then jumps; NonStep joins
            ' points directly. The same key is toggled from the graph menu.
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseStep", My.Resources.PT_Plugin) = True Then
                myCurveValue.Line.StepType = ZedGraph.StepType.ForwardStep
            Else
                myCurveValue.Line.StepType = ZedGraph.StepType.NonStep
            End If
            GraphControl.IsShowPointValues = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseValue", My.Resources.PT_Plugin)

            ' Equal selected indices in the two combos are treated as the same currency, and a
            ' series needs at least two points. Otherwise the pane is purged instead of styled.
            If DefaultCurrencyCombo.SelectedIndex <> CurrencyCombo.SelectedIndex AndAlso ardbDate.Length > 1 Then
                With myPane

                    .Legend.IsVisible = False
                    .Title.IsVisible = False
                    .Border.IsVisible = False
                    .Chart.Border.IsVisible = True
                    .IsFontsScaled = False

                    With .XAxis 'DATE
                        ' DateAsOrdinal places points at positions 1..n and uses the dates only as
                        ' labels, so gaps between dates take no horizontal space.
                        .Type = ZedGraph.AxisType.DateAsOrdinal

                        .MinorTic.IsOpposite = False
                        .MinorTic.IsInside = False
                        .MinorTic.IsOutside = False

                        .Scale.FontSpec.IsBold = False
                        .Scale.FontSpec.Angle = 0

                        .Scale.IsPreventLabelOverlap = True 'Empeche chevauchement date 

                        ' Leaves right-hand margin of about 2% of the points, and at least one
                        ' slot. For n = 10: ceil(9 * 1.02) = 10, which is not above 10, so Max =
                        ' 11. For n = 200: ceil(199 * 1.02) = 203, so Max = 203.
                        Dim iScaleMax As Integer = System.Math.Ceiling((ardbDate.Length - 1) * 1.02)
                        If iScaleMax <= ardbDate.Length Then
                            .Scale.Max = ardbDate.Length + 1
                        Else
                            .Scale.Max = iScaleMax
                        End If

                        .Scale.MinAuto = True
                    End With

                    With .YAxis  'AXE Y
                        .MinorTic.IsOpposite = True
                        .MajorTic.IsOpposite = True
                        .Scale.FontSpec.IsBold = False

                        ' Pads 10% of the span above and 7% below; min 1.00 and max 1.20 give
                        ' 0.986 to 1.22. A flat series has no span, so it is scaled instead: 1.25
                        ' gives 1.1625 to 1.375.
                        If dbValueMin <> dbValueMax Then
                            .Scale.Max = dbValueMax + (dbValueMax - dbValueMin) * 0.1
                            .Scale.Min = dbValueMin - (dbValueMax - dbValueMin) * 0.07
                        Else
                            .Scale.Max = dbValueMax * 1.1
                            .Scale.Min = dbValueMin * 0.93
                        End If

                        ' With Mag fixed at 0, labels show plain values instead of a power-of-ten
                        ' multiplier.
                        .Scale.Mag = 0
                    End With

                    ' The right axis copies the left axis range, so it must be set after the Y
                    ' axis. Its major grid is drawn dashed, one pixel on and one off.
                    With .Y2Axis
                        .IsVisible = True
                        .MinorTic.IsOpposite = True
                        .MajorTic.IsOpposite = True
                        .Scale.FontSpec.IsBold = False
                        .MajorGrid.IsVisible = True
                        .MajorGrid.DashOn = 1
                        .MajorGrid.DashOff = 1
                        .Scale.Max = myPane.YAxis.Scale.Max
                        .Scale.Min = myPane.YAxis.Scale.Min
                        .Scale.Mag = 0
                    End With
                End With

                ' Colours and font sizes are applied last, over the axis setup above.
                Call Graph_S_Currency_zgc_GraphPaneFontChange(myPane)
            Else
                Call BddMod.Graph_PurgeGraph(myPane)
            End If
            ' Lets the graph helper readjust the view to the newly built pane.
            Call oToolGraph.Graph_ZoomEvent(GraphControl, False)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The grid runs in virtual mode. Row index e.RowIndex maps directly to the dataset row, newest
    ''' first, and nothing is supplied while bGlobalInProgress is set or the row is beyond the
    ''' table.
    ''' </summary>
    Private Sub DGV_S_Currency_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            If CurrencyVariable.bGlobalInProgress = False Then

                If BddMod.oDataSetMain.Tables("CurrencyValue") Is Nothing = False AndAlso e.RowIndex < BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count Then

                    Dim oCurrencyDataRow As DataRow = BddMod.oDataSetMain.Tables("CurrencyValue").Rows(e.RowIndex)

                    Select Case e.ColumnIndex
                        Case Me.DateColumn.Index
                            e.Value = CDate(oCurrencyDataRow.Item("Date")).ToShortDateString
                        Case Me.ValueColumn.Index
                            e.Value = BddMod.FormatNumber_DigitDisplay(CDec(oCurrencyDataRow.Item("Value")), BddMod.NbDecimalDigitSignificant(CDec(oCurrencyDataRow.Item("Value")), BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "PrecisionValue", String.Empty)))
                        ' Because rows are newest first, the previous value is at RowIndex + 1.
                        ' For 1.26 after 1.20, (1.26 - 1.20) / 1.20 = 0.05 shows as 5. The oldest
                        ' row has no predecessor and stays empty, and a zero previous value makes
                        ' the Decimal division throw into the catch.
                        Case Me.PercentColumn.Index
                            If e.RowIndex < BddMod.oDataSetMain.Tables("CurrencyValue").Rows.Count - 1 Then
                                Dim oCurrencyPreviousDataRow As DataRow = BddMod.oDataSetMain.Tables("CurrencyValue").Rows(e.RowIndex + 1)
                                Dim dbVariation As Decimal
                                dbVariation = (CDec(oCurrencyDataRow.Item("Value")) - CDec(oCurrencyPreviousDataRow.Item("Value"))) / CDec(oCurrencyPreviousDataRow.Item("Value"))
                                e.Value = (System.Math.Round(dbVariation * 100, 2)).ToString("_ForamatNbr2Dec")
                            Else
                                e.Value = String.Empty
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Only the variation column gets the shared foreground-colour rule, applied through
    ''' DGVFormatting_CellForecolor.
    ''' </summary>
    Private Sub DGV_S_Currency_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        If CurrencyVariable.bGlobalInProgress = False Then
            Select Case e.ColumnIndex
                Case Me.PercentColumn.Index
                    Call BddMod.DGVFormatting_CellForecolor(e)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A double click opens the same edit path as the Modify menu item.
    ''' </summary>
    Private Sub DGV_S_Currency_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Call DGV_S_Currency_Modify()
    End Sub

    ''' <summary>
    ''' Editing is offered only when the default currency is EUR. If the shown currency is also EUR,
    ''' only Add and Delete All are enabled. Otherwise Add and Delete All are on, and Modify and
    ''' Delete also need a selected row. Any other default disables all four.
    ''' </summary>
    Private Sub ContextMenu_Cur_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try

            If DefaultCurrencyCombo.SelectedItem.ToString = "EUR" Then
                If CurrencyCombo.SelectedItem.ToString <> "EUR" Then
                    AddItem.Enabled = True
                    DeleteAllItem.Enabled = True
                    If CurrencyGrid.SelectedRows.Count > 0 Then
                        ModifyItem.Enabled = True
                        DeleteItem.Enabled = True
                    Else
                        ModifyItem.Enabled = False
                        DeleteItem.Enabled = False
                    End If
                Else
                    ModifyItem.Enabled = False
                    AddItem.Enabled = True
                    DeleteItem.Enabled = False
                    DeleteAllItem.Enabled = True
                End If
            Else
                ModifyItem.Enabled = False
                AddItem.Enabled = False
                DeleteItem.Enabled = False
                DeleteAllItem.Enabled = False
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Pumps pending window messages as soon as the grid menu closes.
    ''' </summary>
    Private Sub ContextMenu_Cur_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds the shared graph menu first, then inserts the two currency-specific checked items at
    ''' positions 6 and 7. Each item is looked up again by Name to attach its click, and the shared
    ''' mouse Y-value item also gets a click handler here.
    ''' </summary>
    Private Sub Graph_S_Currency_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        Try
            Call BddMod.Graph_ContextMenu(menuStrip, BddMod.oIcon.ImageList_graphmenu, "Point_StackPrevent")

            Dim typeMenu As System.Windows.Forms.ToolStripItem

            '########################
            '# Start Specific Graph
            '########################
            Dim oCurrencyGraphShowPointValue As New System.Windows.Forms.ToolStripMenuItem
            oCurrencyGraphShowPointValue.Name = My.Resources.C_Currency_ColumnsFormName_IsCurrencyGraphMouseValue
            oCurrencyGraphShowPointValue.Text = BddMod.oRM.GetString("MN_IsCurrencyGraphMouseValue")
            oCurrencyGraphShowPointValue.Image = BddMod.oIcon.ImageList_graphmenu.Images("icon_reticule.ico")
            ' The check state of this item follows IsCurrencyGraphMouseLine, the same key its
            ' click handler toggles.
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseLine", My.Resources.PT_Plugin) = True Then
                oCurrencyGraphShowPointValue.CheckState = CheckState.Checked
            Else
                oCurrencyGraphShowPointValue.CheckState = CheckState.Unchecked
            End If

            ' Inserting at 6 requires the shared menu to already hold at least six items. These
            ' items are created on every build, so each copy gets exactly one handler.
            menuStrip.Items.Insert(6, oCurrencyGraphShowPointValue)
            typeMenu = menuStrip.Items(My.Resources.C_Currency_ColumnsFormName_IsCurrencyGraphMouseValue)
            AddHandler typeMenu.Click, AddressOf TSMI_Graph_S_Currency_IsCurrencyGraphMouseValue_Click

            Dim oCurrencyGraphStepMouse As New System.Windows.Forms.ToolStripMenuItem
            oCurrencyGraphStepMouse.Name = My.Resources.C_Currency_ColumnsFormName_IsCurrencyGraphMouseStep
            oCurrencyGraphStepMouse.Text = BddMod.oRM.GetString("MN_IsCurrencyGraphMouseStep")
            oCurrencyGraphStepMouse.Image = BddMod.oIcon.ImageList_graphmenu.Images("icon_graphstepcurve.ico")
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseStep", My.Resources.PT_Plugin) = True Then
                oCurrencyGraphStepMouse.CheckState = CheckState.Checked
            Else
                oCurrencyGraphStepMouse.CheckState = CheckState.Unchecked
            End If

            menuStrip.Items.Insert(7, oCurrencyGraphStepMouse)
            typeMenu = menuStrip.Items(My.Resources.C_Currency_ColumnsFormName_IsCurrencyGraphMouseStep)
            AddHandler typeMenu.Click, AddressOf TSMI_Graph_S_Currency_IsCurrencyGraphMouseStep_Click

            typeMenu = menuStrip.Items(BddMod.Name_GraphMouseYValue)
            AddHandler typeMenu.Click, AddressOf TSMI_Graph_S_Currency_IsPointValue_Click
            '########################
            '# End Specific Graph
            '########################

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Turning point values on also turns the mouse line off and clears its drawing, so the two
    ''' modes are never both on. Turning them off only updates the saved key.
    ''' </summary>
    Private Sub TSMI_Graph_S_Currency_IsPointValue_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseValue", My.Resources.PT_Plugin) = True Then
            BddMod.SetXml_KeyValue("IsCurrencyGraphMouseValue", False, My.Resources.PT_Plugin)
        Else
            BddMod.SetXml_KeyValue("IsCurrencyGraphMouseValue", True, My.Resources.PT_Plugin)
            BddMod.SetXml_KeyValue("IsCurrencyGraphMouseLine", False, My.Resources.PT_Plugin)
            BddMod.Graph_Clear(GraphControl.GraphPane)
            GraphControl.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the mouse-line mode. Turning it off clears what was drawn; turning it on switches
    ''' off point values, both in settings and on the control.
    ''' </summary>
    Private Sub TSMI_Graph_S_Currency_IsCurrencyGraphMouseValue_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseLine", My.Resources.PT_Plugin) = True Then
            BddMod.SetXml_KeyValue("IsCurrencyGraphMouseLine", False, My.Resources.PT_Plugin)
            BddMod.Graph_Clear(GraphControl.GraphPane)
            GraphControl.Invalidate()
        Else
            BddMod.SetXml_KeyValue("IsCurrencyGraphMouseLine", True, My.Resources.PT_Plugin)
            BddMod.SetXml_KeyValue("IsCurrencyGraphMouseValue", False, My.Resources.PT_Plugin)
            GraphControl.IsShowPointValues = False
        End If
    End Sub

    ''' <summary>
    ''' Flips the saved step setting, then reads it back and applies it to the existing curve. The
    ''' curve is found by its label, so the chart is not rebuilt. If no curve has that label, only
    ''' the setting changes.
    ''' </summary>
    Private Sub TSMI_Graph_S_Currency_IsCurrencyGraphMouseStep_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseStep", My.Resources.PT_Plugin) = True Then
                BddMod.SetXml_KeyValue("IsCurrencyGraphMouseStep", False, My.Resources.PT_Plugin)
            Else
                BddMod.SetXml_KeyValue("IsCurrencyGraphMouseStep", True, My.Resources.PT_Plugin)
            End If

            If GraphControl.GraphPane.CurveList(My.Resources.DT_S_GraphBoard_Value) Is Nothing = False Then
                Dim myCurveValue As LineItem = CType(GraphControl.GraphPane.CurveList(My.Resources.DT_S_GraphBoard_Value), LineItem)
                If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseStep", My.Resources.PT_Plugin) = True Then
                    myCurveValue.Line.StepType = ZedGraph.StepType.ForwardStep
                Else
                    myCurveValue.Line.StepType = ZedGraph.StepType.NonStep
                End If
                GraphControl.Invalidate()
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the plugin's status label on every move and passes it to the graph helper together
    ''' with the current mouse-line setting.
    ''' </summary>
    Private Sub Graph_S_Currency_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim oToolStripStatusControlLabel As ToolStripStatusLabel = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll"), "CurrencyStatic", "PT_S_ControlLabel", Nothing)

        Call oToolGraph.Graph_MouseMove(GraphControl, oToolStripStatusControlLabel, e, BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseLine", My.Resources.PT_Plugin), True, False, False)
    End Sub

    ''' <summary>
    ''' Returning False tells ZedGraph the event was not fully handled, so its own zoom and pan
    ''' handling still runs.
    ''' </summary>
    Private Function Graph_S_Currency_MouseDownEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Call oToolGraph.Graph_MouseDownEvent(sender, e, BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsCurrencyGraphMouseLine", My.Resources.PT_Plugin))
        Return False
    End Function

    Private Function Graph_S_Currency_MouseUpEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Call oToolGraph.Graph_MouseUpEvent(sender, e)
        Return False
    End Function

    ''' <summary>
    ''' Acts only when three levels of ParentForm exist; the null-conditional chain stops at the
    ''' first missing one. It then resizes pane 0 with the same one-pixel inset that Set_GraphLine
    ''' uses.
    ''' </summary>
    Private Sub Graph_S_Currency_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If GraphControl.ParentForm?.ParentForm?.ParentForm Is Nothing = False Then
                If Me.GraphControl.MasterPane.PaneList.Count > 0 Then
                    Me.GraphControl.MasterPane.PaneList(0).Rect = New Rectangle(1, 1, GraphControl.Width - 2, GraphControl.Height - 2)
                End If
                Call oToolGraph.Graph_Resize(GraphControl)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Graph_S_Currency_ZoomEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal oldState As ZedGraph.ZoomState, ByVal newState As ZedGraph.ZoomState)
        Call oToolGraph.Graph_ZoomEvent(sender, False)
    End Sub

    ''' <summary>
    ''' Uses the same three-level parent test as Resize before re-running the zoom adjustment.
    ''' </summary>
    Private Sub F_CurM_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If GraphControl.ParentForm?.ParentForm?.ParentForm Is Nothing = False Then
            Call oToolGraph.Graph_ZoomEvent(GraphControl, False)
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected row into a CurrencyValue structure and opens F_CurV in Modify mode. The
    ''' Value is the display-rounded number written by LoadMain. bNeedUpdateData is read after the
    ''' dialog returns, so a reload happens only if Modify sets it through the argument.
    ''' </summary>
    Private Sub DGV_S_Currency_Modify()
        Try
            Dim typeCurrencyValue As BddMod.CurrencyValue
            Dim oCurrencyDataRow As DataRow = BddMod.DGV_Get_DataRowSelected(CurrencyGrid, "CurrencyValue")
            If oCurrencyDataRow Is Nothing = False Then
                typeCurrencyValue.stIdCurrency = oCurrencyDataRow.Item("IdCurrency").ToString
                typeCurrencyValue.dDate = CDate(oCurrencyDataRow.Item("Date"))
                typeCurrencyValue.dbValue = CDbl(oCurrencyDataRow.Item("Value"))
                typeCurrencyValue.bNeedUpdateData = False

                Dim frmCurView As New F_CurV
                frmCurView.eFormType = BddMod.FormType.Modify
                frmCurView.oHandleParent = Me.Handle
                ' Grid deselection on LostFocus is suspended while the dialog has focus, so the
                ' edited row stays selected. It is restored on both the normal and the exception
                ' path.
                CurrencyVariable.bDeSelectOnLostFocusMain = False
                frmCurView.Modify(typeCurrencyValue)
                CurrencyVariable.bDeSelectOnLostFocusMain = True
                Application.DoEvents()

                If typeCurrencyValue.bNeedUpdateData = True Then
                    ' The scroll position is saved before the full refresh and restored only while
                    ' it still falls inside the new row count.
                    Dim iOldScrollBar As Integer = Me.CurrencyGrid.FirstDisplayedScrollingRowIndex
                    Call BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)
                    If iOldScrollBar < Me.CurrencyGrid.Rows.Count AndAlso Me.CurrencyGrid.Rows.Count > 0 Then
                        Me.CurrencyGrid.FirstDisplayedScrollingRowIndex = iOldScrollBar
                    End If
                End If
            End If
        Catch ex As Exception
            CurrencyVariable.bDeSelectOnLostFocusMain = True
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TSMI_Cur_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call DGV_S_Currency_Modify()
    End Sub

    ''' <summary>
    ''' Only the currency code is filled in before F_CurV opens in Add mode. After a successful add,
    ''' missing EUR values are filled in before the full refresh.
    ''' </summary>
    Private Sub TSMI_Cur_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim typeCurrencyValue As BddMod.CurrencyValue
        Try
            typeCurrencyValue.stIdCurrency = Me.CurrencyCombo.SelectedItem.ToString()

            Dim frmCurView As New F_CurV
            frmCurView.eFormType = BddMod.FormType.Add
            frmCurView.oHandleParent = Me.Handle
            Call frmCurView.Add(typeCurrencyValue)
            Application.DoEvents()

            If typeCurrencyValue.bNeedUpdateData = True Then
                Call BddMod.Add_CurrencyEURValueMissing(BddMod.oConnection, BddMod.oDataSetMain)
                Call BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected rate after a Yes/No prompt whose default is No. iRowSelected receives
    ''' the selected row's index, and after the reload that index is reselected, now showing the
    ''' next older row.
    ''' </summary>
    Private Sub TSMI_Cur_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim iRowSelected As Integer
        Try
            Dim oCurrencyDataRow As DataRow = BddMod.DGV_Get_DataRowSelected(CurrencyGrid, "CurrencyValue", iRowSelected)
            If oCurrencyDataRow Is Nothing = False Then
                CurrencyVariable.bDeSelectOnLostFocusMain = False
                If BddMod.oMsg.ShowDialog(String.Format(BddMod.oRM.GetString("PT_DeleteConfirmCur"), CDate(oCurrencyDataRow.Item("Date")).ToShortDateString), BddMod.oRM.GetString("Currency"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim sDllPathDissociate As String = System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll")
                    Call BddMod.Run_SubStaticFromPlugin(sDllPathDissociate, "CurrencyStatic", "Set_ColumnDataGridView", BddMod.oRM.GetString("DG_Rate"), True)

                    ' The row's IdCurrency is the selected currency, column c of the LoadMain
                    ' query. The date goes through the same database formatting used when
                    ' querying.
                    Dim stSQL As String = "DELETE FROM CurrencyValue WHERE IdCurrency = " & BddMod.Chr_Security & oCurrencyDataRow.Item("IdCurrency").ToString & BddMod.Chr_Security & " AND Date = " & BddMod.Chr_Security & BddMod.FormatDate_DateToBdd(CDate(oCurrencyDataRow.Item("Date"))) & BddMod.Chr_Security
                    BddMod.ExecuteSQLNonQuery(stSQL, BddMod.oConnection, True, True, True, Nothing, String.Empty)

                    ' After deleting a EUR value, missing EUR values are filled in again before
                    ' the refresh.
                    If oCurrencyDataRow.Item("IdCurrency").ToString = "EUR" Then
                        BddMod.Add_CurrencyEURValueMissing(BddMod.oConnection, BddMod.oDataSetMain)
                    End If
                    Dim iOldScrollBar As Integer = Me.CurrencyGrid.FirstDisplayedScrollingRowIndex
                    Call BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)
                    ' FirstDisplayedScrollingRowIndex is -1 when the grid had no rows, so
                    ' restoring is skipped in that case.
                    If iOldScrollBar > -1 AndAlso Me.CurrencyGrid.Rows.Count > 0 Then
                        Me.CurrencyGrid.FirstDisplayedScrollingRowIndex = iOldScrollBar
                    End If
                    If iRowSelected < Me.CurrencyGrid.Rows.Count Then Me.CurrencyGrid.Rows(iRowSelected).Selected = True
                End If
                CurrencyVariable.bDeSelectOnLostFocusMain = True
            End If
        Catch ex As Exception
            CurrencyVariable.bDeSelectOnLostFocusMain = True
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, removes every stored value of the selected currency, then refreshes all
    ''' plugin data.
    ''' </summary>
    Private Sub TSMI_Cur_DeleteAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BddMod.oMsg.ShowDialog(String.Format(BddMod.oRM.GetString("PT_DeleteConfirmAllCur"), Me.CurrencyCombo.SelectedItem.ToString), BddMod.oRM.GetString("Currency"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim sDllPathDissociate As String = System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll")
                Call BddMod.Run_SubStaticFromPlugin(sDllPathDissociate, "CurrencyStatic", "Set_ColumnDataGridView", BddMod.oRM.GetString("DG_Rate"), True)

                Dim stSQL As String = "DELETE FROM CurrencyValue WHERE IdCurrency = " & BddMod.Chr_Security & Me.CurrencyCombo.SelectedItem.ToString & BddMod.Chr_Security
                BddMod.ExecuteSQLNonQuery(stSQL, BddMod.oConnection, True, True, True, Nothing, String.Empty)
                Call BddMod.Update_PluginData(BddMod.RefreshType.All, String.Empty)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_S_Currency_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Call BddMod.DGV_SelectMouseRight(CurrencyGrid, e)
    End Sub

    ''' <summary>
    ''' Switching MultiSelect off and back on clears the grid's selection when it loses focus,
    ''' unless a dialog opened from this form has suspended that.
    ''' </summary>
    Private Sub DGV_S_Currency_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If CurrencyVariable.bDeSelectOnLostFocusMain = True Then
            CurrencyGrid.MultiSelect = False
            CurrencyGrid.MultiSelect = True
        End If
    End Sub

    ''' <summary>
    ''' Saves board visibility and collapses or shows the right panel. The info label is then sized
    ''' to the space left, less 5 pixels.
    ''' </summary>
    Private Sub Btn_S_CurrencyDisplayBoard_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.DisplayBoardButton.CheckState = CheckState.Checked Then
                BddMod.SetXml_KeyValue("IsCurrencyBoardVisible", True, My.Resources.PT_Plugin)
                BoardSplit.Panel2Collapsed = False
                Me.CurrencyInfoLabel.Width = BoardSplit.SplitterDistance - 5
            Else
                BddMod.SetXml_KeyValue("IsCurrencyBoardVisible", False, My.Resources.PT_Plugin)
                BoardSplit.Panel2Collapsed = True
                Me.CurrencyInfoLabel.Width = BoardSplit.Panel1.Width - 5
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The plugin returns the handle of an open converter window, or IntPtr.Zero if none is open.
    ''' With Zero a new F_CurC is opened; otherwise the existing window is looked up from its handle
    ''' and selected, so only one converter is shown.
    ''' </summary>
    Private Sub Btn_S_CurrencyConverter_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oF_Calculatrice As Object = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll"), "CurrencyStatic", "Get_Calculatrice", "F_CurC")
            If CType(oF_Calculatrice, IntPtr) = IntPtr.Zero Then
                Dim fCalc As New F_CurC
                fCalc.oHandleParent = Me.Handle
                fCalc.Open()
            Else
                Dim oForm As Object = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll"), "CurrencyStatic", "StayHotCalculator", CType(oF_Calculatrice, IntPtr))
                If oForm Is Nothing = False Then
                    CType(oForm, System.Windows.Forms.Form).Select()
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' A user change is saved to the XML settings and to the cached CurrencySetting before the
    ''' reload. Changes made while bGlobalInProgress is set are ignored.
    ''' </summary>
    Private Sub CB_S_Currency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CurrencyVariable.bGlobalInProgress = False Then
            BddMod.SetXml_KeyValue("Currency", Me.CurrencyCombo.SelectedItem.ToString, My.Resources.PT_Plugin)
            CurrencySetting.Currency = Me.CurrencyCombo.SelectedItem.ToString
            Call LoadMain(BddMod.RefreshType.All)
        End If
    End Sub

    Private Sub CB_S_Currency_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Same save-then-reload sequence as the other currency combo, for the currency the rates are
    ''' converted into.
    ''' </summary>
    Private Sub CB_S_CurrencyDefault_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CurrencyVariable.bGlobalInProgress = False Then
            BddMod.SetXml_KeyValue("Currency_Default", Me.DefaultCurrencyCombo.SelectedItem.ToString, My.Resources.PT_Plugin)
            CurrencySetting.CurrencyDefault = Me.DefaultCurrencyCombo.SelectedItem.ToString
            Call LoadMain(BddMod.RefreshType.All)
        End If
    End Sub

    Private Sub CB_S_CurrencyDefault_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Writes the swapped codes to settings first and then selects them in the combos while
    ''' bGlobalInProgress is set, so neither SelectedIndexChanged reloads. The cache is then updated
    ''' and a single LoadMain runs. The catch clears the flag so handlers are not left disabled.
    ''' </summary>
    Private Sub Btn_Swap_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            BddMod.SetXml_KeyValue("Currency", Me.DefaultCurrencyCombo.SelectedItem.ToString, My.Resources.PT_Plugin)
            BddMod.SetXml_KeyValue("Currency_Default", Me.CurrencyCombo.SelectedItem.ToString, My.Resources.PT_Plugin)

            CurrencyVariable.bGlobalInProgress = True
            Me.CurrencyCombo.SelectedItem = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "Currency", My.Resources.PT_Plugin)
            Me.DefaultCurrencyCombo.SelectedItem = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "Currency_Default", My.Resources.PT_Plugin)
            CurrencyVariable.bGlobalInProgress = False
            CurrencySetting.Currency = Me.CurrencyCombo.SelectedItem.ToString
            CurrencySetting.CurrencyDefault = Me.DefaultCurrencyCombo.SelectedItem.ToString

            Call LoadMain(BddMod.RefreshType.All)
        Catch ex As Exception
            CurrencyVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the chosen start period, recomputes the From picker from it and reloads.
    ''' bGlobalInProgress is False at this point and is passed as such.
    ''' </summary>
    Private Sub CB_S_Cur_DateMin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If CurrencyVariable.bGlobalInProgress = False Then
                BddMod.SetXml_KeyValue("Period_DateMin", CInt(DateMinCombo.SelectedValue), My.Resources.PT_Plugin)
                Call BddMod.Get_DateMinDTP(FromPicker, CInt(DateMinCombo.SelectedValue), ToPicker, CurrencyVariable.bGlobalInProgress, False)
                Call LoadMain(BddMod.RefreshType.All)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_S_Cur_DateMax_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If CurrencyVariable.bGlobalInProgress = False Then
                BddMod.SetXml_KeyValue("Period_DateMax", CInt(DateMaxCombo.SelectedValue), My.Resources.PT_Plugin)
                ' The end-period recalculation takes both combo values, so the From date is set
                ' again at the same time.
                Call BddMod.Get_DateMaxDTP(FromPicker, CInt(DateMinCombo.SelectedValue), ToPicker, CInt(DateMaxCombo.SelectedValue), CurrencyVariable.bGlobalInProgress, False)
                Call LoadMain(BddMod.RefreshType.All)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only after a user change. If From is later than To, From is pulled back to To's date.
    ''' The period combo is then set to its first entry while the flag is on, so its handler does
    ''' not move the pickers again. Then the data is reloaded and the change flag is cleared.
    ''' </summary>
    Private Sub DTP_S_Currency_From_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If CurrencyVariable.bGlobalInProgress = False AndAlso eDate_GotFocus = True Then
                CurrencyVariable.bGlobalInProgress = True
                If FromPicker.Value.Date > ToPicker.Value.Date Then
                    FromPicker.Value = ToPicker.Value.Date
                End If
                DateMinCombo.SelectedIndex = 0
                DateMinCombo.Refresh()
                CurrencyVariable.bGlobalInProgress = False

                Call LoadMain(BddMod.RefreshType.All)
                eDate_GotFocus = False
            End If
        Catch ex As Exception
            CurrencyVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the From handler. To is clamped up to From when earlier, and after resetting the
    ''' end-period combo, From is recomputed from the start-period combo before the reload.
    ''' </summary>
    Private Sub DTP_S_Currency_To_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If CurrencyVariable.bGlobalInProgress = False AndAlso eDate_GotFocus = True Then
                CurrencyVariable.bGlobalInProgress = True
                If ToPicker.Value.Date < FromPicker.Value.Date Then
                    ToPicker.Value = FromPicker.Value.Date
                End If
                DateMaxCombo.SelectedIndex = 0
                DateMaxCombo.Refresh()
                CurrencyVariable.bGlobalInProgress = False

                Call BddMod.Get_DateMinDTP(FromPicker, CInt(DateMinCombo.SelectedValue), ToPicker, CurrencyVariable.bGlobalInProgress, False)
                Call LoadMain(BddMod.RefreshType.All)
                eDate_GotFocus = False
            End If
        Catch ex As Exception
            CurrencyVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Marks a pending user edit only outside programmatic updates, so dates set by code never
    ''' trigger a reload.
    ''' </summary>
    Private Sub DTP_S_Currency_From_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CurrencyVariable.bGlobalInProgress = False Then
            eDate_GotFocus = True
        End If
    End Sub

    Private Sub DTP_S_Currency_To_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CurrencyVariable.bGlobalInProgress = False Then
            eDate_GotFocus = True
        End If
    End Sub

    ''' <summary>
    ''' Re-attaches the ValueChanged handler removed on DropDown. It then marks the edit and
    ''' validates at once, because picking in the calendar does not raise Validated by itself.
    ''' </summary>
    Private Sub DTP_S_Currency_From_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddHandler FromPicker.ValueChanged, AddressOf DTP_S_Currency_From_ValueChanged
        eDate_GotFocus = True
        DTP_S_Currency_From_Validated(Nothing, Nothing)
    End Sub

    Private Sub DTP_S_Currency_To_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddHandler ToPicker.ValueChanged, AddressOf DTP_S_Currency_To_ValueChanged
        eDate_GotFocus = True
        DTP_S_Currency_To_Validated(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' While the calendar is open, value changes are ignored, so browsing months does not mark an
    ''' edit.
    ''' </summary>
    Private Sub DTP_S_Currency_From_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler FromPicker.ValueChanged, AddressOf DTP_S_Currency_From_ValueChanged
    End Sub

    Private Sub DTP_S_Currency_To_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler ToPicker.ValueChanged, AddressOf DTP_S_Currency_To_ValueChanged
    End Sub

    ''' <summary>
    ''' Enter in either picker moves focus on like Tab.
    ''' </summary>
    Private Sub F_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub T_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call BddMod.TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Packs the grid's columns, the settings key and the saved layout string into one ListColumns
    ''' entry under key 0. The plugin's column-chooser dialog receives it together with this form's
    ''' handle.
    ''' </summary>
    Private Sub TSMI_S_CurrencyColumnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim oListColumns As System.Collections.SortedList = New System.Collections.SortedList
            Dim typeListColumns As BddMod.ListColumns

            typeListColumns.stPluginName = My.Resources.PT_Plugin
            typeListColumns.stBoardName = BddMod.oRM.GetString("Currency")
            typeListColumns.oColumns = {CurrencyGrid.Columns}
            typeListColumns.stKeyRegistry = "ColumnOrderCurrency"
            typeListColumns.stColumnSetting = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "ColumnOrderCurrency", My.Resources.PT_Plugin)
            typeListColumns.iColumnBeginIndexAlwaysInvisible = -1
            oListColumns.Add(0, typeListColumns)
            Call BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.oMainApp.Info.DirectoryPath, "GesFinePT.Currency.dll"), "CurrencyStatic", "Presentation_F_AnaListColumns", Me.Handle, oListColumns, 0)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the default column layout and applies it to the grid at once.
    ''' </summary>
    Private Sub TSMI_S_CurrencyColumnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            BddMod.SetXml_KeyValue("ColumnOrderCurrency", ColumnDefault.Currency, My.Resources.PT_Plugin)
            BddMod.DGV_Apply_DisplayColumn(CurrencyGrid.Columns, ColumnDefault.Currency, CurrencyVariable.bGlobalInProgress)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.PT_Plugin, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Ignored during programmatic changes, so applying a layout does not write it back. The saved
    ''' layout string is passed with this column's index and new width, then saved again.
    ''' </summary>
    Private Sub DGV_S_Currency_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        If CurrencyVariable.bGlobalInProgress = False Then
            Dim stAnaColSet_CurrencyDefault As String = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "ColumnOrderCurrency", My.Resources.PT_Plugin)
            BddMod.DGV_Set_DisplayColumnWidth(stAnaColSet_CurrencyDefault, e.Column.Index, e.Column.Width)
            BddMod.SetXml_KeyValue("ColumnOrderCurrency", stAnaColSet_CurrencyDefault, My.Resources.PT_Plugin)
        End If
    End Sub

    ''' <summary>
    ''' Same read-pass-save sequence as the width handler, for column display order.
    ''' </summary>
    Private Sub DGV_S_Currency_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        If CurrencyVariable.bGlobalInProgress = False Then
            Dim stAnaColSet_CurrencyDefault As String = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "ColumnOrderCurrency", My.Resources.PT_Plugin)
            BddMod.DGV_Set_DisplayColumnIndex(CurrencyGrid.Columns, stAnaColSet_CurrencyDefault)
            BddMod.SetXml_KeyValue("ColumnOrderCurrency", stAnaColSet_CurrencyDefault, My.Resources.PT_Plugin)
        End If
    End Sub

    ''' <summary>
    ''' Opens the calculator through the shared helper.
    ''' </summary>
    Private Sub Btn_S_CurrencyCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BddMod.Run_Calc()
    End Sub

End Class
