Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One ToolTip serves every control it is given, so AutoPopDelay set in Translate_F_SGraph
    ''' applies to all of them. It must be assigned before Translate_F_SGraph runs. Otherwise its
    ''' first use throws, and the function returns False with the later captions untranslated.
    ''' </summary>
    Private hp As System.Windows.Forms.ToolTip

    Public Sub Handler_F_SGraph()

        Try

            ' Control.Created becomes True once the form's handle exists, so this wiring runs only
            ' before the form is first shown. Each call made before that adds every handler again,
            ' and the handlers then fire once per call. A call made after showing wires nothing.
            If Created = False Then

                ' Load is wired here, so this method has to run before the form is shown, or
                ' F_SGraph_Load never runs.
                AddHandler Me.Load, AddressOf F_SGraph_Load
                AddHandler Me.FormClosing, AddressOf F_SGraph_FormClosing
                AddHandler Me.FormClosed, AddressOf F_SGraph_FormClosed
                AddHandler Me.Resize, AddressOf F_SGraph_Resize

                AddHandler ContextMenuStripGrid.Opening, AddressOf ContextMenuStripGrid_Opening
                AddHandler ContextMenuStripGrid.Closed, AddressOf ContextMenuStripGrid_Closed
                AddHandler DataGridViewPrice.CellValueNeeded, AddressOf DataGridViewPrice_CellValueNeeded
                AddHandler DataGridViewPrice.CellFormatting, AddressOf DataGridViewPrice_CellFormatting
                AddHandler DataGridViewPrice.CellDoubleClick, AddressOf DataGridViewPrice_CellDoubleClick
                AddHandler DataGridViewPrice.MouseDown, AddressOf DataGridViewPrice_MouseDown
                AddHandler DataGridViewPrice.LostFocus, AddressOf DataGridViewPrice_LostFocus
                AddHandler HourToolStripMenuItem.Click, AddressOf HourToolStripMenuItem_Click
                AddHandler MinuteToolStripMenuItem.Click, AddressOf MinuteToolStripMenuItem_Click
                AddHandler DataGridViewPrice.ColumnWidthChanged, AddressOf DataGridViewPrice_ColumnWidthChanged
                AddHandler DataGridViewPrice.ColumnDisplayIndexChanged, AddressOf DataGridViewPrice_ColumnDisplayIndexChanged
                AddHandler PriceOnlineToolStripComboBox.SelectedIndexChanged, AddressOf PriceOnlineToolStripComboBox_SelectedIndexChanged
                AddHandler TSGroupingToolStripComboBox.SelectedIndexChanged, AddressOf TSGroupingToolStripComboBox_SelectedIndexChanged
                AddHandler HowToCalculateToolStripMenuItem.Click, AddressOf HowToCalculateToolStripMenuItem_Click
                AddHandler ColorToolStripMenuItem.DropDownOpening, AddressOf ColorToolStripMenuItem_DropDownOpening
                AddHandler LineColorToolStripMenuItem.Click, AddressOf LineColorToolStripMenuItem_Click
                AddHandler BarColorToolStripMenuItem.Click, AddressOf BarColorToolStripMenuItem_Click
                AddHandler AreaColorToolStripMenuItem.Click, AddressOf AreaColorToolStripMenuItem_Click
                AddHandler DividendToolStripMenuItem.Click, AddressOf DividendToolStripMenuItem_Click
                AddHandler RatioToolStripMenuItem.Click, AddressOf RatioToolStripMenuItem_Click
                AddHandler FrequencyToolStripMenuItem.Click, AddressOf FrequencyToolStripMenuItem_Click
                AddHandler SplitToolStripMenuItem.Click, AddressOf SplitToolStripMenuItem_Click
                AddHandler ComboBoxDateMin.SelectedIndexChanged, AddressOf ComboBoxDateMin_SelectedIndexChanged
                AddHandler ComboBoxDateMax.SelectedIndexChanged, AddressOf ComboBoxDateMax_SelectedIndexChanged
                AddHandler DateTimePickerMin.Validated, AddressOf DateTimePickerMin_Validated
                AddHandler DateTimePickerMax.Validated, AddressOf DateTimePickerMax_Validated
                AddHandler DateTimePickerMin.ValueChanged, AddressOf DateTimePickerMin_ValueChanged
                AddHandler DateTimePickerMax.ValueChanged, AddressOf DateTimePickerMax_ValueChanged
                AddHandler DateTimePickerMin.DropDown, AddressOf DateTimePickerMin_DropDown
                AddHandler DateTimePickerMax.DropDown, AddressOf DateTimePickerMax_DropDown
                AddHandler DateTimePickerMin.CloseUp, AddressOf DateTimePickerMin_CloseUp
                AddHandler DateTimePickerMax.CloseUp, AddressOf DateTimePickerMax_CloseUp
                AddHandler DateTimePickerMin.KeyPress, AddressOf DateTimePickerMin_KeyPress
                AddHandler DateTimePickerMax.KeyPress, AddressOf DateTimePickerMax_KeyPress
                AddHandler EarningForecastToolStripMenuItem.Click, AddressOf EarningForecastToolStripMenuItem_Click
                AddHandler ButtonClose.Click, AddressOf ButtonClose_Click
                AddHandler SplitContainerMain.SplitterMoved, AddressOf SplitContainerMain_SplitterMoved
                AddHandler FileToolStripMenuItem.Click, AddressOf FileToolStripMenuItem_Click
                AddHandler EditToolStripMenuItem.Click, AddressOf EditToolStripMenuItem_Click
                AddHandler FormShowToolStripMenuItem.Click, AddressOf FormShowToolStripMenuItem_Click
                AddHandler FormShowDefaultToolStripMenuItem.Click, AddressOf FormShowDefaultToolStripMenuItem_Click
                AddHandler ComboBoxPriceGraphType.SelectedIndexChanged, AddressOf ComboBoxPriceGraphType_SelectedIndexChanged
                AddHandler ComboBoxPriceGraphType.KeyDown, AddressOf ComboBoxPriceGraphType_KeyDown
                AddHandler ComboBoxPriceGraphDisplay.SelectedIndexChanged, AddressOf ComboBoxPriceGraphDisplay_SelectedIndexChanged
                AddHandler ComboBoxPriceGraphDisplay.KeyDown, AddressOf ComboBoxPriceGraphDisplay_KeyDown
                AddHandler ComboBoxPriceGraphIndicatorMain.SelectedIndexChanged, AddressOf ComboBoxPriceGraphIndicatorMain_SelectedIndexChanged
                AddHandler ComboBoxPriceGraphIndicatorMain.KeyDown, AddressOf ComboBoxPriceGraphIndicatorMain_KeyDown
                AddHandler ComboBoxPriceGraphIndicatorSec.SelectedIndexChanged, AddressOf ComboBoxPriceGraphIndicatorSec_SelectedIndexChanged
                AddHandler ComboBoxPriceGraphIndicatorSec.KeyDown, AddressOf ComboBoxPriceGraphIndicatorSec_KeyDown
                AddHandler ComboBoxPriceGraphOtherType.SelectedIndexChanged, AddressOf ComboBoxPriceGraphOtherType_SelectedIndexChanged
                AddHandler ComboBoxPriceGraphOtherType.KeyDown, AddressOf ComboBoxPriceGraphOtherType_KeyDown
                AddHandler ComboBoxPriceGraphOtherSec.SelectedIndexChanged, AddressOf ComboBoxPriceGraphOtherSec_SelectedIndexChanged
                AddHandler ComboBoxPriceGraphOtherSec.KeyDown, AddressOf ComboBoxPriceGraphOtherSec_KeyDown
                AddHandler ComboBoxPriceGraphComparison.SelectedIndexChanged, AddressOf ComboBoxPriceGraphComparison_SelectedIndexChanged
                AddHandler ComboBoxPriceGraphComparison.KeyDown, AddressOf ComboBoxPriceGraphComparison_KeyDown
                AddHandler NumericParam1.ValueChanged, AddressOf NumericParam1_ValueChanged
                AddHandler NumericParam1.KeyDown, AddressOf NumericParam1_KeyDown
                AddHandler NumericParam1.Enter, AddressOf NumericParam1_Enter
                AddHandler NumericParam2.ValueChanged, AddressOf NumericParam2_ValueChanged
                AddHandler NumericParam2.KeyDown, AddressOf NumericParam2_KeyDown
                AddHandler NumericParam2.Enter, AddressOf NumericParam2_Enter
                AddHandler NumericParam3.ValueChanged, AddressOf NumericParam3_ValueChanged
                AddHandler NumericParam3.KeyDown, AddressOf NumericParam3_KeyDown
                AddHandler NumericParam3.Enter, AddressOf NumericParam3_Enter
                AddHandler NumericParam4.ValueChanged, AddressOf NumericParam4_ValueChanged
                AddHandler NumericParam4.KeyDown, AddressOf NumericParam4_KeyDown
                AddHandler NumericParam4.Enter, AddressOf NumericParam4_Enter
                AddHandler NumericParam5.ValueChanged, AddressOf NumericParam5_ValueChanged
                AddHandler NumericParam5.KeyDown, AddressOf NumericParam5_KeyDown
                AddHandler NumericParam5.Enter, AddressOf NumericParam5_Enter
                AddHandler NumericParam6.ValueChanged, AddressOf NumericParam6_ValueChanged
                AddHandler NumericParam6.KeyDown, AddressOf NumericParam6_KeyDown
                AddHandler NumericParam6.Enter, AddressOf NumericParam6_Enter
                AddHandler NumericParam7.ValueChanged, AddressOf NumericParam7_ValueChanged
                AddHandler NumericParam7.KeyDown, AddressOf NumericParam7_KeyDown
                AddHandler NumericParam7.Enter, AddressOf NumericParam7_Enter
                AddHandler NumericParam8.ValueChanged, AddressOf NumericParam8_ValueChanged
                AddHandler NumericParam8.KeyDown, AddressOf NumericParam8_KeyDown
                AddHandler NumericParam8.Enter, AddressOf NumericParam8_Enter
                AddHandler NumericParam9.ValueChanged, AddressOf NumericParam9_ValueChanged
                AddHandler NumericParam9.KeyDown, AddressOf NumericParam9_KeyDown
                AddHandler NumericParam9.Enter, AddressOf NumericParam9_Enter
                AddHandler NumericParam10.ValueChanged, AddressOf NumericParam10_ValueChanged
                AddHandler NumericParam10.KeyDown, AddressOf NumericParam10_KeyDown
                AddHandler NumericParam10.Enter, AddressOf NumericParam10_Enter
                AddHandler NumericParam11.ValueChanged, AddressOf NumericParam11_ValueChanged
                AddHandler NumericParam11.KeyDown, AddressOf NumericParam11_KeyDown
                AddHandler NumericParam11.Enter, AddressOf NumericParam11_Enter
                AddHandler NumericParam12.ValueChanged, AddressOf NumericParam12_ValueChanged
                AddHandler NumericParam12.KeyDown, AddressOf NumericParam12_KeyDown
                AddHandler NumericParam12.Enter, AddressOf NumericParam12_Enter
                AddHandler NumericParam13.ValueChanged, AddressOf NumericParam13_ValueChanged
                AddHandler NumericParam13.KeyDown, AddressOf NumericParam13_KeyDown
                AddHandler NumericParam13.Enter, AddressOf NumericParam13_Enter
                AddHandler NumericParam14.ValueChanged, AddressOf NumericParam14_ValueChanged
                AddHandler NumericParam14.KeyDown, AddressOf NumericParam14_KeyDown
                AddHandler NumericParam14.Enter, AddressOf NumericParam14_Enter
                AddHandler NumericParam15.ValueChanged, AddressOf NumericParam15_ValueChanged
                AddHandler NumericParam15.KeyDown, AddressOf NumericParam15_KeyDown
                AddHandler NumericParam15.Enter, AddressOf NumericParam15_Enter
                AddHandler ZedGraphControlMain.ContextMenuBuilder, AddressOf ZedGraphControlMain_ContextMenuBuilder
                AddHandler ZedGraphControlMain.PointValueEvent, AddressOf ZedGraphControlMain_PointValueEvent
                AddHandler ZedGraphControlMain.MouseMove, AddressOf ZedGraphControlMain_MouseMove
                AddHandler ZedGraphControlMain.MouseDownEvent, AddressOf ZedGraphControlMain_MouseDownEvent
                AddHandler ZedGraphControlMain.MouseUpEvent, AddressOf ZedGraphControlMain_MouseUpEvent
                AddHandler ZedGraphControlMain.Resize, AddressOf ZedGraphControlMain_Resize
                AddHandler ZedGraphControlMain.ZoomEvent, AddressOf ZedGraphControlMain_ZoomEvent
                AddHandler ButtonOption1.Click, AddressOf ButtonOption1_Click
                AddHandler ButtonOption2.Click, AddressOf ButtonOption2_Click
                AddHandler ButtonOption3.Click, AddressOf ButtonOption3_Click

            End If

        Catch exc As Exception
            ' An exception leaves every AddHandler after the failing one unwired. The form stays
            ' open and only this dialog reports the failure, with the message and stack trace.
            GesFineBdd.BddMod.oMsg.ShowDialog(exc.Message & Environment.NewLine & exc.StackTrace, "SGraph", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the captions, tooltips and grid headers of oF_SGraph in the user's language, and fills
    ''' its combos from the saved choices in the "SGraph" section. Returns True only when every step
    ''' succeeds. Any exception returns False without a message, and every control after the failing
    ''' step keeps its caption.
    ''' </summary>
    Public Function Translate_F_SGraph(ByVal oF_SGraph As F_SGraph, ByVal iIdSecurity As Integer, ByVal bMainForm As Boolean) As Boolean

        Try

            oF_SGraph.LabelMainGraph.Text = GesFineBdd.BddMod.oRM.GetString("sPriceGraph_EsMainGraph_FGraph")

            '--Ts GroupingCombo
            GesFineBdd.BddMod.Get_TSGroupingByCombo(oF_SGraph.TSGroupingToolStripComboBox.ComboBox, GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "TSGrouping", "SGraph"), SecurityManageVariable.bGlobalInProgress)

            oF_SGraph.HowToCalculateToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sDate_LastUpdate_HowToCalculate_UCGroupAndAgenda")
            oF_SGraph.LastUpdateToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sSecurityDetail_LastUpdate_SecurityDetailForm")

            oF_SGraph.HourToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sDate_Hour_FGraphByCode")
            oF_SGraph.MinuteToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sDate_Minute_FGraphByCode")

            oF_SGraph.ColorToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sFVariableColor")
            oF_SGraph.LineColorToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("LineColorToolStripMenuItem")
            oF_SGraph.BarColorToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("BarColorToolStripMenuItem")
            oF_SGraph.AreaColorToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sAreaColor_FSGraph")
            oF_SGraph.DividendToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sDividend_RightClick_FSGraph")
            oF_SGraph.DividendQuantityToolStripItem.ToolTipText = GesFineBdd.BddMod.oRM.GetString("sDivQtt_FSGraph")
            oF_SGraph.SplitToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sSplit_RightClick_FSGraph")
            oF_SGraph.EarningForecastToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sEarningForecast_RightClick_FSGraph")
            oF_SGraph.RatioToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("sRatio_RightClick_FSGraph")
            oF_SGraph.VenueToolStripLabel.Text = GesFineBdd.BddMod.oRM.GetString("sFVenueCombo")

            GesFineBdd.BddMod.Get_PriceOnlineCombo(oF_SGraph.PriceOnlineToolStripComboBox.ComboBox, GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "iPriceOnline", "SGraph"), SecurityManageVariable.bGlobalInProgress)

            oF_SGraph.FrequencyToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("Frequency")
            oF_SGraph.ButtonClose.Text = GesFineBdd.BddMod.oRM.GetString("sToolTip_sGraph_Close")
            ' This is the parameter, not the field of the same name, so the value passed in
            ' decides whether the close button gets this tooltip. The tooltip belongs to the
            ' instance whose method runs, which need not be oF_SGraph.
            If bMainForm = True Then
                hp.SetToolTip(oF_SGraph.ButtonClose, GesFineBdd.BddMod.oRM.GetString("sExpandReduce_SGraph_Close"))
            End If

            'SelectionMode
            oF_SGraph.LabelSelectionMode.Text = GesFineBdd.BddMod.oRM.GetString("sSelectionMode")

            oF_SGraph.LabelDateMin.Text = GesFineBdd.BddMod.oRM.GetString("sSelectionMode_Date_Min")

            Dim sIdSecurity As String = ""
            If bMainForm = False Then
                sIdSecurity = iIdSecurity.ToString
            End If

            ' The saved integers are converted to the enums without a range check. Both values are
            ' read once and given to the combos and the pickers below, so the combos and the
            ' pickers start from the same choice.
            Dim oDateMinEnum As GesFineBdd.BddMod.CalendarDateMinFromDateMax = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "iSelectionModeType_DateMin", "SGraph")
            Dim oDateMaxEnum As GesFineBdd.BddMod.CalendarDateMaxFromToday = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "iSelectionModeType_DateMax", "SGraph")

            'DateMinCombo
            GesFineBdd.BddMod.Get_DateMinCombo(oF_SGraph.ComboBoxDateMin, "sSelectionMode_Date_Min", oDateMinEnum, SecurityManageVariable.bGlobalInProgress)

            'DateMax Combo
            GesFineBdd.BddMod.Get_DateMaxCombo(oF_SGraph.ComboBoxDateMax, "sSelectionMode_Date_Max", oDateMaxEnum, SecurityManageVariable.bGlobalInProgress)

            'DateMaxDTP
            GesFineBdd.BddMod.Get_DateMaxDTP(oF_SGraph.DateTimePickerMin, oDateMinEnum, oF_SGraph.DateTimePickerMax, oDateMaxEnum, SecurityManageVariable.bGlobalInProgress, False)

            '"Price per share"
            oF_SGraph.LabelPriceType.Text = GesFineBdd.BddMod.oRM.GetString("sPriceGraph_FSGraph_lPriceType")

            'Tooltip sGraph_PriceGraphDisplay
            hp.AutoPopDelay = 10000
            ' The delay set just above is in milliseconds, so 10000 keeps a tooltip up for 10
            ' seconds. It also covers the close button tooltip set earlier on the same ToolTip.
            hp.SetToolTip(oF_SGraph.ComboBoxPriceGraphDisplay, GesFineBdd.BddMod.oRM.GetString("sPriceGraphDisplay_FSGraph"))

            oF_SGraph.LabelComboChoice.Text = GesFineBdd.BddMod.oRM.GetString("sComboChoice_GraphPrice")

            'combo PriceGraphDisplay, GraphType,GraphIndicator,OtherType..
            Dim sListXML As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "sPriceGraphDisplay", "SGraph")
            ' The saved list must hold at least seven fields separated by ";", one per combo below
            ' in this order. Each field must be integer text. For example, "0;1;0;3;0;0;1" gives
            ' oXmlValue(3) = "3", which is converted to PGraphIndicator value 3. Fewer fields, or
            ' a field that is not a number, throws in the lines below. The function then returns
            ' False, and the grid headers and top menu stay untranslated.
            Dim oXmlValue As String() = sListXML.Split(";"c)
            ' Each name ends with the security id, so each security gets its own name. For
            ' iIdSecurity = 42 this gives "sPriceGraph_FSGraph_PriceGraphDisplay_0_42", and
            ' "sPriceGraph_FSGraph_PriceGraphType_42" on the next line. Only this first name has
            ' "_0_" before the id.
            GesFineBdd.BddMod.Get_PriceGraphDisplayCombo(oF_SGraph.ComboBoxPriceGraphDisplay, "sPriceGraph_FSGraph_PriceGraphDisplay_0_" & CStr(iIdSecurity), CType(oXmlValue(0), GesFineBdd.BddMod.PGraphType), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphTypeCombo(oF_SGraph.ComboBoxPriceGraphType, "sPriceGraph_FSGraph_PriceGraphType_" & CStr(iIdSecurity), CType(oXmlValue(1), GesFineBdd.BddMod.PGraphType), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphIndicatorCombo(oF_SGraph.ComboBoxPriceGraphIndicatorMain, "sPriceGraph_FSGraph_PriceGraphIndicatorMain_" & CStr(iIdSecurity), CType(oXmlValue(2), GesFineBdd.BddMod.PGraphIndicator), SecurityManageVariable.bGlobalInProgress)
            ' The main and secondary indicator combos use the same filler. Only the name and the
            ' saved field (2 or 3) differ.
            GesFineBdd.BddMod.Get_PriceGraphIndicatorCombo(oF_SGraph.ComboBoxPriceGraphIndicatorSec, "sPriceGraph_FSGraph_PriceGraphIndicatorSec_" & CStr(iIdSecurity), CType(oXmlValue(3), GesFineBdd.BddMod.PGraphIndicator), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphOtherCombo(oF_SGraph.ComboBoxPriceGraphOtherType, "sPriceGraph_FSGraph_PriceGraphOtherType_" & CStr(iIdSecurity), CType(oXmlValue(4), GesFineBdd.BddMod.PGraphOther), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphOtherCombo(oF_SGraph.ComboBoxPriceGraphOtherSec, "sPriceGraph_FSGraph_PriceGraphOtherSec_" & CStr(iIdSecurity), CType(oXmlValue(5), GesFineBdd.BddMod.PGraphOther), SecurityManageVariable.bGlobalInProgress)
            ' The comparison combo is filled by the same filler as the two "other" combos. It
            ' reads the seventh saved field, oXmlValue(6).
            GesFineBdd.BddMod.Get_PriceGraphOtherCombo(oF_SGraph.ComboBoxPriceGraphComparison, "sPriceGraph_FSGraph_PriceGraphComparison_" & CStr(iIdSecurity), CType(oXmlValue(6), GesFineBdd.BddMod.PGraphOther), SecurityManageVariable.bGlobalInProgress)

            ' Converting Nothing to the enum gives its default, the member with value 0.
            Translate_F_grid_PriceGraph(oF_SGraph, CType(Nothing, GesFineBdd.BddMod.PGraphPrice))

            'DataGridView
            oF_SGraph.DataGridViewPrice.Columns.Item(oF_SGraph.DataGridViewPrice.Name & "_lPriceHigh").HeaderText = GesFineBdd.BddMod.oRM.GetString("sPriceMaxShort")
            ' Columns are found by the grid's Name plus a suffix, such as
            ' "DataGridViewPrice_lPriceLow". Renaming the grid or a column makes the lookup fail
            ' and throw, which ends the function with False.
            oF_SGraph.DataGridViewPrice.Columns.Item(oF_SGraph.DataGridViewPrice.Name & "_lPriceLow").HeaderText = GesFineBdd.BddMod.oRM.GetString("sPriceMinShort")

            oF_SGraph.DataGridViewPrice.Columns.Item(oF_SGraph.DataGridViewPrice.Name & "_lVarVWAP").HeaderText = GesFineBdd.BddMod.oRM.GetString("sVarVWAP")

            oF_SGraph.DataGridViewPrice.Columns.Item(oF_SGraph.DataGridViewPrice.Name & "_lEPS").HeaderText = GesFineBdd.BddMod.oRM.GetString("sEPS_MSecurityDetail")
            oF_SGraph.DataGridViewPrice.Columns.Item(oF_SGraph.DataGridViewPrice.Name & "_lPER").HeaderText = GesFineBdd.BddMod.oRM.GetString("sPE_MSecurityDetail")
            oF_SGraph.DataGridViewPrice.Columns.Item(oF_SGraph.DataGridViewPrice.Name & "_lDPS").HeaderText = GesFineBdd.BddMod.oRM.GetString("sDPS__MSecurityDetail")
            oF_SGraph.DataGridViewPrice.Columns.Item(oF_SGraph.DataGridViewPrice.Name & "_lPCF").HeaderText = GesFineBdd.BddMod.oRM.GetString("sPCF__MSecurityDetail")

            oF_SGraph.DataGridViewPrice.Columns.Item(oF_SGraph.DataGridViewPrice.Name & "_lDividendDateEx").HeaderText = GesFineBdd.BddMod.oRM.GetString("sDividendDateEx_MSecurityDetail")

            '----   TOP MENU

            oF_SGraph.FileToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("File")
            ' The top menu captions are set last, so a failure in any earlier step leaves File,
            ' Edit and both FormShow items untranslated.
            oF_SGraph.EditToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("Edit")
            oF_SGraph.FormShowToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("FormShow")
            oF_SGraph.FormShowDefaultToolStripMenuItem.Text = GesFineBdd.BddMod.oRM.GetString("FormShowDefault")


            ' True is reached only when no step above has thrown.
            Translate_F_SGraph = True
        Catch exc As Exception
            ' Callers get only this flag. The exception itself is not shown or kept, unlike in
            ' Handler_F_SGraph.
            Translate_F_SGraph = False
        End Try

    End Function



End Class
